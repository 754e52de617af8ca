''' <summary>
''' Supplies the marker images for pin kinds to the WebTile Markierung control. Anmelden registers
''' BildFuer as the control's symbol source. BildFuer loads icons through a shared resource object
''' that is created on first use.
''' </summary>
Public NotInheritable Class clsMarkerSymbole
    Private Sub New()
        ' Hilfsklasse: Instanziierung vermeiden

    End Sub
    Private Shared _RessourcenFiles As RessourcenFiles.clsRessourcen = Nothing
    Private Shared _Angemeldet As Boolean = False
    Public Shared Sub Anmelden()
        ' Repeated calls return here, so the delegate is assigned only once.
        If _Angemeldet = True Then Exit Sub
        NORNERIO.Standard.WebTile.Steuerung.Markierung.SymbolQuelle = AddressOf BildFuer
        _Angemeldet = True
    End Sub
    Public Shared Function BildFuer(Art As NORNERIO.Standard.WebTile.Steuerung.Nadelart) As Image
        Select Case Art
            Case NORNERIO.Standard.WebTile.Steuerung.Nadelart.Blume_Ohne_Farbe
                Return RessourcenFiles.GetImage(Global.NORNERIO.Standard.RessourcenFiles.eIcons32.Flower_White)

            Case NORNERIO.Standard.WebTile.Steuerung.Nadelart.Markierung_Klassisch
                Return RessourcenFiles.GetImage(Global.NORNERIO.Standard.RessourcenFiles.eIcons32.LocationPin)

        End Select
        ' Pin kinds without a case get no image.
        Return Nothing
    End Function
    Private Shared ReadOnly Property RessourcenFiles As RessourcenFiles.clsRessourcen
        Get
            ' Created on first access and reused for every later image request.
            If _RessourcenFiles Is Nothing Then _RessourcenFiles = New RessourcenFiles.clsRessourcen
            Return _RessourcenFiles
        End Get
    End Property

End Class
