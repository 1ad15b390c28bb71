Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Lays out the stand-in Pocket PC for a test: an unregistered copy, a ROM and an owner.
Friend Module Device

    ''' <summary>
    ''' Per-user settings key; the tests read the stored "Color" index under it.
    ''' </summary>
    Friend Const Settings As String = "Software\PC Counselor KeySkin"

    ''' <summary>
    ''' Resets shared state, because tests run one after another and the app reads and writes this
    ''' registry and the /Windows folder.
    ''' </summary>
    Friend Sub Lay(ByVal recognizer As String)
        ' Passing False makes a missing key no error, so Lay also works on the first run.
        Registry.CurrentUser.DeleteSubKeyTree(Settings, False)
        Registry.LocalMachine.DeleteSubKeyTree("MUI", False)
        ' VB gives the upper bound, so this is 684 bytes; the owner name is written at the start
        ' and the remaining bytes stay zero.
        Dim owner As Byte() = New Byte(683) {}
        System.Text.Encoding.Unicode.GetBytes("Test Owner").CopyTo(owner, 0)
        Registry.CurrentUser.CreateSubKey("ControlPanel\Owner").SetValue("Owner", owner)
        ' The recognizer name picks the ROM language; SkinTests pairs "Letter Recognizer" with
        ' msim.dll.0409.mui and the Spanish name with msimes.dll.0c0a.mui.
        Registry.ClassesRoot.CreateSubKey("CLSID\{42429690-ae04-11d0-a4f8-00aa00a749b9}").SetValue("Default", recognizer)
        IO.Directory.CreateDirectory("/Windows/StartUp")
        ' GetFiles does not recurse, so the StartUp subfolder survives and CleanW.exe inside it is
        ' removed on its own below.
        For Each name As String In IO.Directory.GetFiles("/Windows")
            IO.File.Delete(name)
        Next
        IO.File.Delete("/Windows/StartUp/CleanW.exe")
    End Sub

    ' Runs the action and closes each dialog that it shows; returns those dialogs.
    Friend Function Dismiss(ByVal action As Action) As List(Of Form)
        Dim shown As New List(Of Form)
        ' A Forms timer ticks on the UI thread only while a message loop runs, which here is the
        ' modal dialog's own loop inside action.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each dialog As Form In Application.OpenForms
                                        ' The shown list keeps a dialog that is still closing from
                                        ' being counted twice, and Exit For stops after one close,
                                        ' since closing a form changes OpenForms while it is being
                                        ' enumerated.
                                        If dialog.Modal AndAlso Not shown.Contains(dialog) Then
                                            shown.Add(dialog)
                                            dialog.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
        Finally
            ' Disposing in Finally stops the timer even when action throws, as the SkinTests jobs
            ' expect.
            closer.Dispose()
        End Try
        Return shown
    End Function

End Module
