' A Windows Forms dialog that checks a numeric key typed by the user against a number derived from
' the owner name returned by GetOwner. On load, ChangeLetreros picks English or Spanish captions
' through CheckLang, and the button reads "Registered" when vCompleto is set. ButtonEx1_Click
' cleans up the input, compares it with RPNGen, and on a match writes registry values under the
' current user and exits the application.
Option Strict Off
Option Explicit On

Public Class Registration
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Registration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = ""

        ChangeLetreros()
        Label4.Text = ""

        If vCompleto = True Then
            Select Case CheckLang()
                Case "ENG"
                    ButtonEx1.Text = "Registered"
                Case "SPA"
                    ButtonEx1.Text = "Registrado"
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Weights each character code by 40 minus five times its index: index 0 gets 40, index 8 gets
    ''' 0 and index 9 gets -5. Names over ten characters keep their first five and last five. For
    ''' example, "AB" gives 65*40 + 66*35 = 2600 + 2310 = 4910.
    ''' </summary>
    Private Function RPNGen() As Int64
        Dim RK As Double = 0
        Dim Cur As Integer
        Dim Ki As Int64
        Dim myA As String
        Dim q%

        ' Writes the owner into Label3 as a side effect, and the key is then read back from that
        ' label.
        Label3.Text = GetOwner()

        myA = Label3.Text.TrimEnd(Chr(32))
        If Len(myA) > 10 Then
            myA = Strings.Left(myA, 5) + Strings.Right(myA, 5)
        End If

        For q% = 0 To Len(myA) - 1
            Cur = Asc(Mid(myA, q% + 1, 1))
            RK = RK + (Cur * (40 - (q% * 5)))
        Next

        Ki = RK
        RPNGen = Ki
    End Function


    ''' <summary>
    ''' A language code other than ENG or SPA leaves the designer captions unchanged.
    ''' </summary>
    Public Function ChangeLetreros()


        Select Case CheckLang()
            Case "ENG"
                Label1.Text = "Registered to: " + GetOwner()
                Label2.Text = "Key:"
                ButtonEx1.Text = "Register"
            Case "SPA"
                Label1.Text = "Propietario: " + GetOwner()
                Label2.Text = "LLave:"
                ButtonEx1.Text = "Registrar"

        End Select

    End Function

    Private Sub ButtonEx1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEx1.Click
        Dim vSerial As String
        Dim vMsg2$, mdMsg$
        Dim RKr As OpenNETCF.Win32.RegistryKey
        vSerial = CreateSerial()

        ' Blank or non-numeric input becomes "0", so the Int calls below get a number.
        If Len(TextBox1.Text.Trim) = 0 Then
            TextBox1.Text = "0"
        End If

        If IsNumeric(TextBox1.Text.Clone) = False Then
            TextBox1.Text = "0"
        End If


        ' Entering 12345 exits before any key comparison.
        If Int(TextBox1.Text) = 12345 Then
            Application.Exit()
        End If

        ' RPNGen runs here and again when the key is saved, rewriting Label3 each time.
        If Int(TextBox1.Text) = RPNGen() Then

            'Guarda llave completa
            Select Case CheckLang()
                Case "ENG"
                    Label4.Text = "Thanks for Buying KeySkin!"
                Case "SPA"
                    Label4.Text = "Gracias por comprar KeySkin!"
            End Select

            RKr = OpenNETCF.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft")
            RKr.SetValue("LongKST", 1)

            RKr = OpenNETCF.Win32.Registry.CurrentUser.CreateSubKey("Software\PC Counselor KeySkin")
            RKr.SetValue("RKey", Convert.ToInt32(RPNGen()))

            Select Case CheckLang()
                Case "ENG"
                    vMsg2 = "To complete the " + vbCr + "process the application" + vbCr + "will be closed."
                    mdMsg = "Thanks!"
                Case "SPA"
                    vMsg2 = "Para terminar el proceso " + vbCr + "debemos cerrar el " + vbCr + "programa."
                    mdMsg = "¡Gracias!"
            End Select

            MessageBox.Show(vMsg2, mdMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Application.Exit()

        Else

            Select Case CheckLang()
                Case "ENG"
                    Label4.Text = "Invalid key."
                Case "SPA"
                    Label4.Text = "LLave no valida."
            End Select


        End If
        ' Only reached on a mismatch, because the matching branch exits the application.
        TextBox1.Text = ""

    End Sub
End Class
