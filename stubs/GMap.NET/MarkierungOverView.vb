' Stand-in for NORNERIO.Standard.WebTile (marker members the 009 overview map uses), written from this repository's callers.
Imports System.Drawing

Namespace NORNERIO.Standard.WebTile.Steuerung

    Partial Public Class Markierung

        Private _BildMittig As Boolean = True
        Private _Farbe As Color = Color.Empty

        ''' <summary>True: the picture is centred on the position; False: its lower edge sits on it (like a pin).</summary>
        Public Property BildMittig As Boolean
            Get
                Return _BildMittig
            End Get
            Set(value As Boolean)
                _BildMittig = value
                Versatz = If(value, Point.Empty, New Point(0, -Size.Height \ 2))
            End Set
        End Property

        ''' <summary>The colour of a ring marker; setting it draws the ring as the marker's picture.</summary>
        Public Property Farbe As Color
            Get
                Return _Farbe
            End Get
            Set(value As Color)
                _Farbe = value
                Dim Ring As New Bitmap(32, 32)
                Using g = Graphics.FromImage(Ring), Stift As New Pen(value, 3)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.DrawEllipse(Stift, 2, 2, 27, 27)
                End Using
                Bild = Ring
            End Set
        End Property

    End Class

End Namespace
