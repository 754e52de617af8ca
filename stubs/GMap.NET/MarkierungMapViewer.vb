' Stand-in for NORNERIO.Standard.WebTile, written from this repository's callers (part 015 MapViewer).
Imports NORNERIO.Standard.WebTile.Geometrie

Namespace NORNERIO.Standard.WebTile.Steuerung

    Partial Public Class Markierung
        ''' <summary>A marker drawn with its own picture.</summary>
        Public Sub New(punkt As PunktLatLng, bild As Image)
            Me.New(punkt, Nadelart.Keine)
            Me.Bild = bild
        End Sub
    End Class

End Namespace
