Imports System.Windows.Forms
Imports System.Drawing
''' <summary>
''' A panel that paints its own border in BorderColor. The default, Transparent, draws no visible
''' border.
''' </summary>
Public Class PanelEx
    Inherits Panel

    Private colorBorder As Color = Color.Transparent

    Public Sub New()

        MyBase.New()
        ' Set the UserPaint flag so that the panel will draw its own border.
        Me.SetStyle(ControlStyles.UserPaint, True)

    End Sub

    ''' <summary>
    ''' The border is drawn after the base painting, so it stays on top of the background.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Add a call to the base class's OnPaint method.
        MyBase.OnPaint(e)

        ' Create a pen that is custom color with a 2 pixel width and draw
        ' a rectangle to represent the border of the panel.
        Using borderPen As New Pen(colorBorder, 2)
            e.Graphics.DrawRectangle(borderPen, Me.ClientRectangle)
        End Using

    End Sub

    ' Add a Borders Property 
    Public Property BorderColor() As Color

        Get
            Return colorBorder

        End Get

        Set(ByVal value As Color)
            ' The new colour shows at the next repaint.
            colorBorder = value

        End Set

    End Property

End Class
