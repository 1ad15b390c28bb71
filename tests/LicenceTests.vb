' The tests stay on the unregistered copy.
Public Class LicenceTests

    <Fact>
    Public Sub DemoListsTwoColoursAndEachShowsItsOwnPreview()
        Device.Lay("Letter Recognizer")
        Using main As New KeySkin.Main
            main.Show()
            ' An unregistered copy lists two colours, Default and Black.
            Assert.Equal(2, main.ComboBox1.Items.Count)
            ' All ten preview controls; each selection should leave exactly one visible.
            Dim previews = {main.defaultskin, main.gris, main.amarillo, main.celeste, main.naranja, main.rojo, main.rosa, main.verde, main.violeta, main.negro}

            ' Index 1 is Black, so only the negro preview shows.
            main.ComboBox1.SelectedIndex = 1
            Assert.Equal({main.negro}, previews.Where(Function(p) p.Visible))

            ' Switching back checks that the black preview is hidden again, not merely that the
            ' default one appears.
            main.ComboBox1.SelectedIndex = 0
            Assert.Equal({main.defaultskin}, previews.Where(Function(p) p.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub WrongOrEmptyKeyIsInvalidAndClearsTheField()
        Device.Lay("Letter Recognizer")
        Using registration As New KeySkin.Registration
            registration.Show()
            ' A wrong key and an empty key must both be rejected.
            For Each key As String In {"1", ""}
                registration.TextBox1.Text = key
                registration.ButtonEx1.PerformClick()
                Assert.Equal("Invalid key.", registration.Label4.Text)
                Assert.Equal("", registration.TextBox1.Text)
                ' Clearing the label means the next pass proves the message was set again, not
                ' left over.
                registration.Label4.Text = ""
            Next
        End Using
    End Sub

End Class
