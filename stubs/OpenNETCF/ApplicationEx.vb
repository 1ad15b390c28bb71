' Stand-ins for OpenNETCF's ApplicationEx.StartupPath and Environment.GetFolderPath.
Namespace OpenNETCF.Windows.Forms

    Public NotInheritable Class ApplicationEx
        ' The program's folder, without a closing separator.
        Public Shared ReadOnly Property StartupPath() As String
            Get
                Return System.AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar)
            End Get
        End Property
    End Class

End Namespace

Namespace OpenNETCF

    Public NotInheritable Class Environment
        Public Enum SpecialFolder
            Startup
        End Enum

        ' The Pocket PC's startup folder.
        Public Shared Function GetFolderPath(ByVal folder As SpecialFolder) As String
            Return "\Windows\StartUp"
        End Function
    End Class

End Namespace
