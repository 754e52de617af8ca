' Stand-in for GMap.NET.WindowsForms (GMap.NET), written from this repository's callers: members the GMap viewer of part 015 calls.
Imports System.Drawing.Drawing2D

Namespace GMap.NET.WindowsForms

    Public Enum HelperLineOptions
        DontShow
        ShowAlways
        ShowOnModifierKey
    End Enum

    Partial Public Class GMapControl
        ''' <summary>Tile cache import (GMDB file): this stand-in loads no tiles and keeps no cache to fill, so it says so and imports nothing.</summary>
        Public Function ShowImportDialog() As Boolean
            MessageBox.Show("Der Kartenersatz hält keinen Kachel-Cache; es wird nichts importiert.", "GMap.NET", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Function

        ''' <summary>Tile cache export (GMDB file): this stand-in keeps no cached tiles, so it says so and exports nothing.</summary>
        Public Function ShowExportDialog() As Boolean
            MessageBox.Show("Der Kartenersatz hält keinen Kachel-Cache; es wird nichts exportiert.", "GMap.NET", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Function
    End Class

    Partial Public Class GMapRoute
        ''' <summary>True when the control pixel (x, y) lies on the line drawn with the given pen.</summary>
        Public Function IsInside(x As Integer, y As Integer, pen As Pen) As Boolean
            If Points.Count < 2 OrElse Overlay Is Nothing OrElse Overlay.Control Is Nothing Then Return False
            Using path As New GraphicsPath()
                path.AddLines(Points.Select(Function(p)
                                                Dim l = Overlay.Control.FromLatLngToLocal(p)
                                                Return New PointF(l.X, l.Y)
                                            End Function).ToArray())
                Return path.IsOutlineVisible(x, y, pen)
            End Using
        End Function
    End Class

End Namespace
