' Stand-in for OpenNETCF's ButtonEx: a Button that takes its active colours while it is pressed.
Namespace OpenNETCF.Drawing

    ''' <summary>
    ''' Only MiddleCenter is defined here, whereas OpenNETCF's ContentAlignment offers the full set
    ''' of alignments.
    ''' </summary>
    Public Enum ContentAlignment
        MiddleCenter = System.Drawing.ContentAlignment.MiddleCenter
    End Enum

End Namespace

Namespace OpenNETCF.Windows.Forms

    Public Class ButtonEx
        Inherits System.Windows.Forms.Button

        Public Property ActiveBackColor As System.Drawing.Color
        Public Property ActiveForeColor As System.Drawing.Color

        Private IdleBackColor, IdleForeColor As System.Drawing.Color

        Public Shadows Property ImageAlign() As OpenNETCF.Drawing.ContentAlignment
            Get
                Return CType(MyBase.ImageAlign, OpenNETCF.Drawing.ContentAlignment)
            End Get
            Set(ByVal value As OpenNETCF.Drawing.ContentAlignment)
                MyBase.ImageAlign = CType(value, System.Drawing.ContentAlignment)
            End Set
        End Property

        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            IdleBackColor = BackColor
            IdleForeColor = ForeColor
            BackColor = ActiveBackColor
            ForeColor = ActiveForeColor
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            BackColor = IdleBackColor
            ForeColor = IdleForeColor
            MyBase.OnMouseUp(e)
        End Sub
    End Class

End Namespace
