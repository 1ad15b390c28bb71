''' <summary>
''' Checks what Main shows and preselects at start-up on an unregistered copy. On an English ROM the
''' labels, buttons and menus are in English, the list holds Default and Black, and Default is
''' selected; the About menu item opens one modal About dialog, which Dismiss closes. When a black
''' skin file is already live and no colour is stored, Main selects Black and writes 1 to the
''' settings key. The second Main then reads a stored 5, past the two-entry demo list, and still
''' selects Black.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub EnglishRomShowsEnglishTextsAndTheDemoColours()
        Device.Lay("Letter Recognizer")
        Using main As New KeySkin.Main
            main.Show()
            Assert.Equal("Select the Skin Color", main.Label1.Text)
            Assert.Equal("To Activate a Soft Reset is Needed.", main.Label2.Text)
            Assert.Equal("Activate", main.ButtonEx1.Text)
            Assert.Equal("Undo", main.ButtonEx2.Text)
            Assert.Equal({"Exit", "Registration", "About"}, {main.MenuItem2.Text, main.MenuItem3.Text, main.MenuItem4.Text})
            Assert.Equal({"Default", "Black"}, main.ComboBox1.Items.Cast(Of String)())
            Assert.Equal(0, main.ComboBox1.SelectedIndex)

            Dim dialogs = Device.Dismiss(Sub() main.MenuItem4.PerformClick())
            Dim about = Assert.IsType(Of KeySkin.About)(Assert.Single(dialogs))
            Assert.StartsWith("KeySkin", about.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LiveSkinWithoutStoredColourOrColourBeyondTheDemoListSelectsBlack()
        Device.Lay("Letter Recognizer")
        IO.File.WriteAllText("/Windows/msim.dll.0409.mui", "negro-msim.dll.0409.mui")
        Using main As New KeySkin.Main
            main.Show()
            Assert.Equal(1, main.ComboBox1.SelectedIndex)
        End Using
        Dim settings = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Device.Settings, True)
        Assert.Equal(1, settings.GetValue("Color"))

        settings.SetValue("Color", 5)
        Using main As New KeySkin.Main
            main.Show()
            Assert.Equal(1, main.ComboBox1.SelectedIndex)
        End Using
    End Sub

End Class
