' Stand-in for OpenNETCF.Win32's registry: hands on to Mono's Microsoft.Win32 registry.
' The device keeps each write at once, so SetValue also flushes.
Namespace OpenNETCF.Win32

    Public NotInheritable Class Registry
        Public Shared ReadOnly CurrentUser As New RegistryKey(Microsoft.Win32.Registry.CurrentUser)
        Public Shared ReadOnly LocalMachine As New RegistryKey(Microsoft.Win32.Registry.LocalMachine)
        Public Shared ReadOnly ClassesRoot As New RegistryKey(Microsoft.Win32.Registry.ClassesRoot)
    End Class

    Public Class RegistryKey
        Private ReadOnly Key As Microsoft.Win32.RegistryKey

        Friend Sub New(ByVal key As Microsoft.Win32.RegistryKey)
            Me.Key = key
        End Sub

        ' Nothing when the key is absent.
        Private Shared Function Wrap(ByVal key As Microsoft.Win32.RegistryKey) As RegistryKey
            If key Is Nothing Then Return Nothing
            Return New RegistryKey(key)
        End Function

        Public Function CreateSubKey(ByVal name As String) As RegistryKey
            Return Wrap(Key.CreateSubKey(name))
        End Function

        Public Function OpenSubKey(ByVal name As String, Optional ByVal writable As Boolean = False) As RegistryKey
            Return Wrap(Key.OpenSubKey(name, writable))
        End Function

        Public Function GetValue(ByVal name As String) As Object
            Return Key.GetValue(name)
        End Function

        Public Sub SetValue(ByVal name As String, ByVal value As Object)
            Key.SetValue(name, value)
            Key.Flush()
        End Sub

        Public ReadOnly Property ValueCount() As Integer
            Get
                Return Key.ValueCount
            End Get
        End Property

        Public Sub Close()
            Key.Close()
        End Sub
    End Class

End Namespace
