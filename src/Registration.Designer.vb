Partial Class Registration

#Region " Windows Form Designer generated code "

	'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Registration))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ButtonEx1 = New OpenNETCF.Windows.Forms.ButtonEx
        Me.Label4 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 51)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 80)
        Me.Label1.Size = New System.Drawing.Size(216, 16)
        Me.Label1.Text = "Registrado a:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(88, 104)
        Me.TextBox1.Size = New System.Drawing.Size(88, 22)
        Me.TextBox1.Text = "TextBox1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 104)
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.Text = "Llave: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 224)
        Me.Label3.Size = New System.Drawing.Size(208, 16)
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Visible = False
        '
        'ButtonEx1
        '
        Me.ButtonEx1.ActiveBackColor = System.Drawing.Color.Navy
        Me.ButtonEx1.ActiveForeColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.ButtonEx1.BackColor = System.Drawing.Color.Blue
        Me.ButtonEx1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ButtonEx1.ForeColor = System.Drawing.Color.Yellow
        Me.ButtonEx1.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonEx1.Location = New System.Drawing.Point(64, 144)
        Me.ButtonEx1.Size = New System.Drawing.Size(112, 32)
        Me.ButtonEx1.Text = "ButtonEx1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 192)
        Me.Label4.Size = New System.Drawing.Size(232, 24)
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Registration
        '
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ButtonEx1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "Registration"

    End Sub
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		MyBase.Dispose(disposing)
	End Sub

#End Region

#Region "Windows CE Form Properties"

	Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonEx1 As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

#End Region

End Class
