Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents gris As System.Windows.Forms.PictureBox
    Friend WithEvents amarillo As System.Windows.Forms.PictureBox
    Friend WithEvents celeste As System.Windows.Forms.PictureBox
    Friend WithEvents naranja As System.Windows.Forms.PictureBox
    Friend WithEvents rojo As System.Windows.Forms.PictureBox
    Friend WithEvents rosa As System.Windows.Forms.PictureBox
    Friend WithEvents verde As System.Windows.Forms.PictureBox
    Friend WithEvents violeta As System.Windows.Forms.PictureBox
    Friend WithEvents negro As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonEx1 As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents ButtonEx2 As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents defaultskin As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Main))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.gris = New System.Windows.Forms.PictureBox
        Me.amarillo = New System.Windows.Forms.PictureBox
        Me.celeste = New System.Windows.Forms.PictureBox
        Me.naranja = New System.Windows.Forms.PictureBox
        Me.rojo = New System.Windows.Forms.PictureBox
        Me.rosa = New System.Windows.Forms.PictureBox
        Me.verde = New System.Windows.Forms.PictureBox
        Me.violeta = New System.Windows.Forms.PictureBox
        Me.negro = New System.Windows.Forms.PictureBox
        Me.ButtonEx1 = New OpenNETCF.Windows.Forms.ButtonEx
        Me.ButtonEx2 = New OpenNETCF.Windows.Forms.ButtonEx
        Me.Label2 = New System.Windows.Forms.Label
        Me.defaultskin = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Menu"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Registrar"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Créditos"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Salir"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 64)
        Me.Label1.Size = New System.Drawing.Size(176, 16)
        Me.Label1.Text = "Selecione el Color de la Piel"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(48, 88)
        Me.ComboBox1.Size = New System.Drawing.Size(152, 22)
        '
        'gris
        '
        Me.gris.Image = CType(resources.GetObject("gris.Image"), System.Drawing.Image)
        Me.gris.Location = New System.Drawing.Point(48, 128)
        Me.gris.Size = New System.Drawing.Size(150, 50)
        '
        'amarillo
        '
        Me.amarillo.Image = CType(resources.GetObject("amarillo.Image"), System.Drawing.Image)
        Me.amarillo.Location = New System.Drawing.Point(48, 128)
        Me.amarillo.Size = New System.Drawing.Size(150, 50)
        '
        'celeste
        '
        Me.celeste.Image = CType(resources.GetObject("celeste.Image"), System.Drawing.Image)
        Me.celeste.Location = New System.Drawing.Point(48, 128)
        Me.celeste.Size = New System.Drawing.Size(150, 50)
        '
        'naranja
        '
        Me.naranja.Image = CType(resources.GetObject("naranja.Image"), System.Drawing.Image)
        Me.naranja.Location = New System.Drawing.Point(48, 128)
        Me.naranja.Size = New System.Drawing.Size(150, 50)
        '
        'rojo
        '
        Me.rojo.Image = CType(resources.GetObject("rojo.Image"), System.Drawing.Image)
        Me.rojo.Location = New System.Drawing.Point(48, 128)
        Me.rojo.Size = New System.Drawing.Size(150, 50)
        '
        'rosa
        '
        Me.rosa.Image = CType(resources.GetObject("rosa.Image"), System.Drawing.Image)
        Me.rosa.Location = New System.Drawing.Point(48, 128)
        Me.rosa.Size = New System.Drawing.Size(150, 50)
        '
        'verde
        '
        Me.verde.Image = CType(resources.GetObject("verde.Image"), System.Drawing.Image)
        Me.verde.Location = New System.Drawing.Point(48, 128)
        Me.verde.Size = New System.Drawing.Size(150, 50)
        '
        'violeta
        '
        Me.violeta.Image = CType(resources.GetObject("violeta.Image"), System.Drawing.Image)
        Me.violeta.Location = New System.Drawing.Point(48, 128)
        Me.violeta.Size = New System.Drawing.Size(150, 50)
        '
        'negro
        '
        Me.negro.Image = CType(resources.GetObject("negro.Image"), System.Drawing.Image)
        Me.negro.Location = New System.Drawing.Point(48, 128)
        Me.negro.Size = New System.Drawing.Size(150, 50)
        '
        'ButtonEx1
        '
        Me.ButtonEx1.ActiveBackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.ButtonEx1.ActiveForeColor = System.Drawing.Color.Black
        Me.ButtonEx1.BackColor = System.Drawing.Color.FromArgb(0, 192, 192)
        Me.ButtonEx1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonEx1.ForeColor = System.Drawing.Color.Navy
        Me.ButtonEx1.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonEx1.Location = New System.Drawing.Point(40, 192)
        Me.ButtonEx1.Size = New System.Drawing.Size(72, 24)
        Me.ButtonEx1.Text = "Activar"
        '
        'ButtonEx2
        '
        Me.ButtonEx2.ActiveBackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.ButtonEx2.ActiveForeColor = System.Drawing.Color.Black
        Me.ButtonEx2.BackColor = System.Drawing.Color.FromArgb(0, 192, 192)
        Me.ButtonEx2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonEx2.ForeColor = System.Drawing.Color.Navy
        Me.ButtonEx2.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonEx2.Location = New System.Drawing.Point(128, 192)
        Me.ButtonEx2.Size = New System.Drawing.Size(72, 24)
        Me.ButtonEx2.Text = "Desactivar"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 232)
        Me.Label2.Size = New System.Drawing.Size(216, 16)
        Me.Label2.Text = "Para activar se necesita un Soft Reset"
        '
        'defaultskin
        '
        Me.defaultskin.Image = CType(resources.GetObject("defaultskin.Image"), System.Drawing.Image)
        Me.defaultskin.Location = New System.Drawing.Point(48, 128)
        Me.defaultskin.Size = New System.Drawing.Size(150, 50)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 49)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(208, 248)
        Me.Label3.Size = New System.Drawing.Size(32, 8)
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Visible = False
        '
        'Main
        '
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.defaultskin)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonEx2)
        Me.Controls.Add(Me.ButtonEx1)
        Me.Controls.Add(Me.negro)
        Me.Controls.Add(Me.violeta)
        Me.Controls.Add(Me.verde)
        Me.Controls.Add(Me.rosa)
        Me.Controls.Add(Me.rojo)
        Me.Controls.Add(Me.naranja)
        Me.Controls.Add(Me.celeste)
        Me.Controls.Add(Me.amarillo)
        Me.Controls.Add(Me.gris)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "KeySkin"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class
