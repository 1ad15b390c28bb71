Imports Microsoft.Win32

' The test process has no Coredll stand-in, so each job ends in DllNotFoundException at the reset,
' after its work is done.
Public Class SkinTests

    ''' <summary>
    ''' Each case pairs a recognizer name with the resource file that ROM language treats as live.
    ''' </summary>
    <Theory>
    <InlineData("Letter Recognizer", "msim.dll.0409.mui")>
    <InlineData("Reconocedor de letras", "msimes.dll.0c0a.mui")>
    Public Sub ActivateBlackSwapsInTheBlackSkinOverAnOldBackupAndTheNextStartSelectsIt(ByVal recognizer As String, ByVal live As String)
        Device.Lay(recognizer)
        ' The live file holds earlier content, and a stale backup already exists, so the move must
        ' overwrite it.
        IO.File.WriteAllText("/Windows/" & live, "earlier")
        IO.File.WriteAllText("/Windows/_temp.bak", "left from an earlier move")
        Using main As New KeySkin.Main
            main.Show()
            main.ComboBox1.SelectedIndex = 1
            ' The Throws check runs inside Dismiss so the timer closes the confirmation dialog
            ' shown before the reset; exactly one dialog is expected.
            Dim dialogs = Device.Dismiss(Sub() Assert.Throws(Of DllNotFoundException)(Sub() main.ButtonEx1.PerformClick()))
            Assert.Single(dialogs)
        End Using
        ' The live file now holds the black skin, and the backup below holds the former live
        ' content in place of the stale one.
        Assert.Equal("negro-" & live, IO.File.ReadAllText("/Windows/" & live))
        Assert.Equal("earlier", IO.File.ReadAllText("/Windows/_temp.bak"))
        ' Activation places CleanW.exe in the startup folder and stores colour 1 and MUI Enable 1.
        Assert.True(IO.File.Exists("/Windows/StartUp/CleanW.exe"))
        Assert.Equal(1, Registry.CurrentUser.OpenSubKey(Device.Settings).GetValue("Color"))
        Assert.Equal(1, Registry.LocalMachine.OpenSubKey("MUI").GetValue("Enable"))

        ' A fresh Main reads the stored colour 1 and preselects Black.
        Using again As New KeySkin.Main
            again.Show()
            Assert.Equal(1, again.ComboBox1.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub UndoMovesTheLiveFileAsideOverAnOldBackupAndStoresDefault()
        Device.Lay("Letter Recognizer")
        ' The live file holds the black skin content before Undo.
        IO.File.WriteAllText("/Windows/msim.dll.0409.mui", "negro-msim.dll.0409.mui")
        IO.File.WriteAllText("/Windows/_temp.bak", "left from an earlier move")
        Using main As New KeySkin.Main
            main.Show()
            ' Without a Dismiss wrapper, Undo must reach the reset without a modal dialog, or the
            ' test would block.
            Assert.Throws(Of DllNotFoundException)(Sub() main.ButtonEx2.PerformClick())
        End Using
        ' Undo moves the live file over the stale backup and stores colour 0, meaning Default.
        Assert.False(IO.File.Exists("/Windows/msim.dll.0409.mui"))
        Assert.Equal("negro-msim.dll.0409.mui", IO.File.ReadAllText("/Windows/_temp.bak"))
        Assert.Equal(0, Registry.CurrentUser.OpenSubKey(Device.Settings).GetValue("Color"))
    End Sub

End Class
