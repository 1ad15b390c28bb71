Partial Class About

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 80)
        Me.Label1.Size = New System.Drawing.Size(224, 32)
        Me.Label1.Text = "KeySkin 1.0"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'About
        '
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "About"

    End Sub

#End Region

    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
