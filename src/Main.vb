' Lets the user pick a skin color and applies it by swapping a resource file under \Windows, then
' soft-resetting the device. On load, Main_Load shows only the default preview, relabels the form
' for the ROM language, and runs checknew, which chains to checkrest and checkreg to set vCompleto
' from registry values and an owner-name checksum. vCompleto decides whether the combo box lists
' two entries or ten, and both the preview handler and the Activate handler map combo indexes
' differently in each mode. The chosen index is saved as the Color registry value, which
' CheckColor reads back to preselect the combo box on the next start.
Imports OpenNETCF.Win32

Partial Public Class Main

    ''' <summary>
    ''' Entry point: runs the message loop on a new Main form until it closes or Application.Exit is
    ''' called.
    ''' </summary>
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Main())
    End Sub

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Order matters here: cambialetreros and checknew run before the combo box is filled, because
    ''' checkreg inside checknew sets vCompleto, which picks between the two item lists below.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The ten skin controls act as mutually exclusive previews, one per combo index, and only
        ' defaultskin starts visible.
        defaultskin.Visible = True
        gris.Visible = False
        amarillo.Visible = False
        celeste.Visible = False
        naranja.Visible = False
        rojo.Visible = False
        rosa.Visible = False
        verde.Visible = False
        violeta.Visible = False
        negro.Visible = False

        mGeneral.Handango = False
        cambialetreros()
        checknew()


        ' In trial mode only two items exist, so index 1 means Black here, while in full mode
        ' index 1 means Grey and Black is index 9.
        If mGeneral.vCompleto = False Then

            Dim vLang As String
            vLang = CheckLang()
            If vLang = "SPA" Then
                ComboBox1.Items.Add("Predeterminado")
                ComboBox1.Items.Add("Negro")
            ElseIf vLang = "ENG" Then
                ComboBox1.Items.Add("Default")
                ComboBox1.Items.Add("Black")
            Else
                ' Any language other than SPA or ENG ends the application; cambialetreros has
                ' already shown this same message earlier in the load.
                MsgBox("Sorry, your ROM Language is not supported!", MsgBoxStyle.Information)
                System.Windows.Forms.Application.Exit()
            End If

        Else

            Dim vLang As String
            vLang = CheckLang()
            If vLang = "SPA" Then
                ComboBox1.Items.Add("Predeterminado")
                ComboBox1.Items.Add("Gris")
                ComboBox1.Items.Add("Amarillo")
                ComboBox1.Items.Add("Celeste")
                ComboBox1.Items.Add("Naranja")
                ComboBox1.Items.Add("Rojo")
                ComboBox1.Items.Add("Rosa")
                ComboBox1.Items.Add("Verde")
                ComboBox1.Items.Add("Violeta")
                ComboBox1.Items.Add("Negro")

            ElseIf vLang = "ENG" Then
                ComboBox1.Items.Add("Default")
                ComboBox1.Items.Add("Grey")
                ComboBox1.Items.Add("Yellow")
                ComboBox1.Items.Add("Blue Sky")
                ComboBox1.Items.Add("Orange")
                ComboBox1.Items.Add("Red")
                ComboBox1.Items.Add("Rose")
                ComboBox1.Items.Add("Green")
                ComboBox1.Items.Add("Violet")
                ComboBox1.Items.Add("Black")


            Else
                MsgBox("Sorry, your ROM Language is not supported!", MsgBoxStyle.Information)
                System.Windows.Forms.Application.Exit()
            End If


        End If


        ' CheckColor returns the stored Color value; if it is outside the item range (for example
        ' 5 in trial mode, where only indexes 0 and 1 exist) the setter throws and the catch falls
        ' back to index 1. A change of SelectedIndex also raises ComboBox1_SelectedIndexChanged,
        ' which updates the preview.
        Try
            ComboBox1.SelectedIndex = CheckColor()
        Catch TheEx As Exception
            ComboBox1.SelectedIndex = 1
        End Try

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Shows exactly one preview control for the selected index; the mapping depends on vCompleto
    ''' because trial mode lists only Default and Black. An index with no matching Case, such as -1,
    ''' leaves the previews as they are.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        If mGeneral.vCompleto = True Then


            Select Case ComboBox1.SelectedIndex
                Case 0

                    defaultskin.Visible = True
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = False


                Case 1
                    defaultskin.Visible = False
                    gris.Visible = True
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = False

                Case 2
                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = True
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = False

                Case 3
                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = True
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = False


                Case 4

                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = True
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = False

                Case 5
                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = True
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = False


                Case 6
                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = True
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = False

                Case 7
                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = True
                    violeta.Visible = False
                    negro.Visible = False

                Case 8
                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = True
                    negro.Visible = False

                Case 9
                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = True

            End Select

        Else

            ' Trial mapping: index 1 shows negro, matching the second entry (Black or Negro) added
            ' in Main_Load.
            Select Case ComboBox1.SelectedIndex
                Case 0

                    defaultskin.Visible = True
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = False

                Case 1
                    defaultskin.Visible = False
                    gris.Visible = False
                    amarillo.Visible = False
                    celeste.Visible = False
                    naranja.Visible = False
                    rojo.Visible = False
                    rosa.Visible = False
                    verde.Visible = False
                    violeta.Visible = False
                    negro.Visible = True

            End Select


        End If
    End Sub


    ''' <summary>
    ''' Applies the selected color: turns on the MUI Enable value, makes sure CleanW.exe is
    ''' extracted, extracts the colored resource for the ROM language into \Windows, renames it over
    ''' the live file, records the index as Color, and soft-resets the device.
    ''' </summary>
    Private Sub ButtonEx1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEx1.Click


        Dim keyLM As RegistryKey
        ' CreateSubKey opens the key when it already exists, so repeated activations just write
        ' Enable = 1 again.
        keyLM = Registry.LocalMachine.CreateSubKey("MUI")
        keyLM.SetValue("Enable", 1)
        keyLM.Close()

        ' keyskin.dll in the application folder is the archive source for both CleanW.exe and the
        ' per-color resource files; CleanW.exe is extracted only when it is not already in the
        ' startup folder.
        If System.IO.File.Exists(mGeneral.StartUpPath() & "\CleanW.exe") = True Then

        Else
            mGeneral.Unzip(mGeneral.AppPath() & "\keyskin.dll", mGeneral.StartUpPath, "CleanW.exe")
        End If

        Dim vLang As String
        vLang = CheckLang()
        Dim vFileO As String
        Dim vFileM As String
        ' vFileO is the name of the live resource file in \Windows for the ROM language, and the
        ' colored copy is named with a color prefix and a dash, e.g. ENG with index 5 gives
        ' rojo-msim.dll.0409.mui.
        If vLang = "ENG" Then
            vFileO = "msim.dll.0409.mui"
        ElseIf vLang = "SPA" Then
            vFileO = "msimes.dll.0c0a.mui"
        End If

        keyLM = Registry.CurrentUser.CreateSubKey("Software\PC Counselor KeySkin")



        ' Index 0 hands off to fUndo, which saves Color 0 and resets the device itself. For index
        ' 1 in trial mode the second item is Black, so the black file is used while Color is still
        ' saved as 1; CheckColor later returns 1 and Main_Load selects Black again.
        Select Case ComboBox1.SelectedIndex
            Case 0
                fUndo()
            Case 1
                If mGeneral.vCompleto = False Then
                    MsgBox("Trial")
                    vFileM = "negro" & "-" & vFileO
                Else
                    vFileM = "gris" & "-" & vFileO
                End If
                keyLM.SetValue("Color", 1)

            Case 2
                vFileM = "amarillo" & "-" & vFileO
                keyLM.SetValue("Color", 2)
            Case 3
                vFileM = "celeste" & "-" & vFileO
                keyLM.SetValue("Color", 3)
            Case 4
                vFileM = "naranja" & "-" & vFileO
                keyLM.SetValue("Color", 4)
            Case 5
                vFileM = "rojo" & "-" & vFileO
                keyLM.SetValue("Color", 5)
            Case 6
                vFileM = "rosa" & "-" & vFileO
                keyLM.SetValue("Color", 6)
            Case 7
                vFileM = "verde" & "-" & vFileO
                keyLM.SetValue("Color", 7)
            Case 8
                vFileM = "violeta" & "-" & vFileO
                keyLM.SetValue("Color", 8)
            Case 9
                vFileM = "negro" & "-" & vFileO
                keyLM.SetValue("Color", 9)
        End Select

        ' Extracts the chosen file into \Windows under its color-prefixed name, ready to be
        ' renamed over vFileO.
        mGeneral.Unzip(mGeneral.AppPath() & "\keyskin.dll", "\Windows", vFileM)

        ' File.Move will not overwrite an existing target, so the live file has to be moved aside
        ' before the new one is renamed into its place. A _temp.bak left from an earlier move is
        ' deleted first.
        Try
            System.IO.File.Delete("\Windows\" & "_temp.bak")
            ' Errors are swallowed, so when vFileO does not exist yet (the first activation, or
            ' after fUndo moved it aside) the move fails quietly and the rename below still runs.
            System.IO.File.Move("\Windows\" & vFileO, "\Windows\" & "_temp.bak")
        Catch TheEx As Exception
        End Try

        Try
            ' Renaming the extracted copy to vFileO puts the chosen color in place; any failure is
            ' ignored and the reset below still happens.
            System.IO.File.Move("\Windows\" & vFileM, "\Windows\" & vFileO)


        Catch TheEx As Exception
        End Try

        keyLM.Close()
        ' The swapped file only takes effect after a soft reset, as Label2 tells the user.
        ResetPocketPC()


    End Sub

    ''' <summary>
    ''' Undo has the same effect as activating index 0.
    ''' </summary>
    Private Sub ButtonEx2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEx2.Click
        fUndo()
    End Sub

    ''' <summary>
    ''' Reads RKey as an unsigned integer, so a missing value becomes 0. A value above 0 shows the
    ''' demo message before going on; the path that does not exit ends in checkrest, which leads to
    ''' checkreg and sets vCompleto.
    ''' </summary>
    Private Function checknew()


        Dim keyLM1 As RegistryKey
        keyLM1 = Registry.CurrentUser.CreateSubKey("Software\PC Counselor KeySkin")
        Dim vTemp As UInteger
        vTemp = keyLM1.GetValue("RKey")

        If Val(vTemp.ToString()) > 0 Then
            Dim vLang As String
            vLang = CheckLang()

            If vLang = "ENG" Then
                MsgBox("This is a Demo")
            ElseIf vLang = "SPA" Then
                MsgBox("Esto es un Demo")
            End If
            checkrest()
        ElseIf Val(vTemp.ToString) > RPNGen() Then
            Dim vLang As String
            vLang = CheckLang()

            If vLang = "ENG" Then
                MsgBox("Owner Information has changed at Start\Settings!")
            ElseIf vLang = "SPA" Then
                MsgBox("El Nombre del Propietario ha cambiado en Inicio/Configuraciones!")
            End If
            System.Windows.Forms.Application.Exit()

        Else
            checkrest()
        End If

    End Function

    ''' <summary>
    ''' Reads LongKST under Software\Microsoft and shows a language-specific message when it is
    ''' above 0; both branches then call checkreg.
    ''' </summary>
    Function checkrest()

        Dim keyLM As RegistryKey
        keyLM = Registry.CurrentUser.CreateSubKey("Software\Microsoft")
        Dim vValue1 As UInteger
        vValue1 = keyLM.GetValue("LongKST")

        If Val(vValue1.ToString()) > 0 Then
            Dim vLang As String
            vLang = CheckLang()

            If vLang = "ENG" Then
                MsgBox("Made by the creator of Tweaks2K2. The ultimate registry hacking Tool.")
            ElseIf vLang = "SPA" Then
                MsgBox("Diseñado por el creador de Tweaks2K2. La más segura herramienta para editar el Registro.")
            End If
            checkreg()
        Else
            checkreg()
        End If

    End Function

    ''' <summary>
    ''' Sets vCompleto to True only when RKey equals the RPNGen checksum of the owner name and
    ''' LongKST equals 1; a missing value reads as 0 and so gives False.
    ''' </summary>
    Function checkreg()
        Dim keyLM As RegistryKey
        keyLM = Registry.CurrentUser.CreateSubKey("Software\Microsoft")
        Dim vValue1 As UInteger
        vValue1 = keyLM.GetValue("LongKST")
        keyLM = Registry.CurrentUser.CreateSubKey("Software\PC Counselor KeySkin")
        Dim vTemp As UInteger
        vTemp = keyLM.GetValue("RKey")

        If Val(vTemp.ToString()) = RPNGen() And Val(vValue1.ToString()) = 1 Then
            vCompleto = True
        Else
            vCompleto = False
        End If

    End Function


    ''' <summary>
    ''' Returns the combo index to preselect from the stored Color value.
    ''' </summary>
    Function CheckColor() As Integer
        Dim keyLM1 As RegistryKey
        keyLM1 = Registry.CurrentUser.CreateSubKey("Software\PC Counselor KeySkin")
        Dim vTemp As UInteger
        vTemp = keyLM1.GetValue("Color")


        ' A live resource file in \Windows together with Color 0 (missing or reset) means a color
        ' is in place without a record, so index 1 is assumed, written back as Color 1, and
        ' selected directly.
        If (System.IO.File.Exists("\Windows\msim.dll.0409.mui") Or System.IO.File.Exists("\Windows\msimes.dll.0c0a.mui")) And (Val(vTemp.ToString()) = 0) Then
            keyLM1.SetValue("Color", 1)
            ComboBox1.SelectedIndex = 1
            Return 1
        Else
            Return CInt(Val(vTemp.ToString()))
        End If

    End Function

    ''' <summary>
    ''' Relabels the form for the ROM language; the Spanish branch changes only MenuItem1 and leaves
    ''' the other texts as they are.
    ''' </summary>
    Function cambialetreros()
        Dim vLang As String
        vLang = CheckLang()
        If vLang = "SPA" Then
            MenuItem1.Text = "Menú"
        ElseIf vLang = "ENG" Then
            Label1.Text = "Select the Skin Color"
            Label2.Text = "To Activate a Soft Reset is Needed."
            MenuItem2.Text = "Exit"

            ButtonEx1.Text = "Activate"
            ButtonEx2.Text = "Undo"
            MenuItem3.Text = "Registration"
            MenuItem4.Text = "About"

        Else
            MsgBox("Sorry, your ROM Language is not supported!", MsgBoxStyle.Information)
            System.Windows.Forms.Application.Exit()
        End If
    End Function


    ''' <summary>
    ''' Restores the default look by moving the live resource file for the ROM language aside to
    ''' _temp.bak, so none is left under the live name, then saves Color 0 and soft-resets.
    ''' CleanW.exe is extracted first when missing, as in ButtonEx1_Click.
    ''' </summary>
    Public Function fUndo()

        If System.IO.File.Exists(mGeneral.StartUpPath() & "\CleanW.exe") = True Then

        Else
            mGeneral.Unzip(mGeneral.AppPath() & "\keyskin.dll", mGeneral.StartUpPath, "CleanW.exe")
        End If


        Dim keyLM As RegistryKey
        Dim vLang As String
        vLang = CheckLang()
        ' File.Move will not overwrite an existing target, so a _temp.bak left from an earlier
        ' move is deleted first.
        System.IO.File.Delete("\Windows\" & "_temp.bak")
        ' Only the file for the current ROM language is moved; with neither SPA nor ENG, nothing
        ' is moved but Color is still reset to 0.
        If vLang = "ENG" Then
            If System.IO.File.Exists("\Windows\msim.dll.0409.mui") Then
                System.IO.File.Move("\Windows\" & "msim.dll.0409.mui", "\Windows\" & "_temp.bak")
            End If
        ElseIf vLang = "SPA" Then
            If System.IO.File.Exists("\Windows\msimes.dll.0c0a.mui") Then
                System.IO.File.Move("\Windows\" & "msimes.dll.0c0a.mui", "\Windows\" & "_temp.bak")
            End If

        End If

        keyLM = Registry.CurrentUser.CreateSubKey("Software\PC Counselor KeySkin")
        keyLM.SetValue("Color", 0)
        keyLM.Close()
        ResetPocketPC()

    End Function

    ''' <summary>
    ''' Shows the About dialog modally, clearing the form title while it is open and setting it back
    ''' to KeySkin afterward.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim oDialog As New About
        Dim vName As String = "KeySkin"
        Me.Text = ""
        oDialog.Text = vName
        oDialog.ShowDialog()
        oDialog.Close()
        Me.Text = vName
    End Sub

    ''' <summary>
    ''' Same pattern as MenuItem4_Click, for the Registration dialog.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim oDialog As New Registration
        Dim vName As String = "KeySkin"
        Me.Text = ""
        oDialog.Text = vName
        oDialog.ShowDialog()
        oDialog.Close()
        Me.Text = vName

    End Sub

    ''' <summary>
    ''' Derives a checksum from the device owner name, which checknew and checkreg compare with
    ''' RKey. Trailing spaces are dropped, names over 10 characters keep their first and last five,
    ''' and each character code is weighted by 40 minus 5 times its zero-based position.
    ''' </summary>
    Private Function RPNGen() As Long
        Dim Sum As Double = 0
        Dim tmpFinal As Long
        Dim Chr As Integer

        ' The owner name passes through Label3, so the text checked is whatever the label holds
        ' after assignment.
        Label3.Text = mGeneral.GetOwner
        Dim tmpName As String

        tmpName = Label3.Text.TrimEnd(" "c) ' Makes sure there are no spaces at the end
        ' For example, a 12-character name keeps characters 1 to 5 and 8 to 12, so the result
        ' always has at most 10 characters.
        If Len(tmpName) > 10 Then ' Makes sure that the name is not longer than 10 chars
            tmpName = Strings.Left(tmpName, 5) & Strings.Right(tmpName, 5)
        End If

        For b As Integer = 0 To Len(tmpName) - 1
            Chr = Asc(Mid(tmpName, b + 1, 1))
            ' For example, the name AB gives 65*40 + 66*35 = 2600 + 2310 = 4910. The weight drops
            ' to 0 at the ninth character and to -5 at the tenth, so those characters add nothing
            ' or subtract.
            Sum = Sum + (Chr * (40 - (b * 5)))
        Next
        ' Sum holds only whole numbers, so CLng returns it exactly.
        tmpFinal = CLng(Sum)
        Return tmpFinal
    End Function

End Class
