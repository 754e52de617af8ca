' Checks the tour explorer helper on a machine with no map installed. Codes join a country letter
' and a version with an underscore. Lookups give empty results, and loading raises
' NoMapLoadedException with its German messages.
Imports NORNERIO.Standard.TourExplorer

Public Class Part020Tests

    <Fact>
    Public Sub TourExplorer_CodeNamesCountryAndVersion()
        Dim t As New clsTourExplorer
        Assert.Equal("CH_8", t.MagicMapCode(8, clsTourExplorer.eCountry.Schweiz))
        Assert.Equal("A_7", t.MagicMapCode(7, clsTourExplorer.eCountry.Österreich))
        ' Country value 9 is not a member of eCountry, and the code falls back to the "D" prefix.
        Assert.Equal("D_5", t.MagicMapCode(5, CType(9, clsTourExplorer.eCountry)))
    End Sub

    <Fact>
    Public Sub TourExplorer_NotInstalled_ReportsNothingAndRefusesToLoad()
        Dim t As New clsTourExplorer
        Assert.Empty(t.GetAllVersions())
        Assert.Equal("", t.GetInstallDir(8))
        Dim ex = Assert.Throws(Of NoMapLoadedException)(Function() t.SetMapActiveDir())
        Assert.Equal("Konnte keine Karte laden!", ex.Message)
    End Sub

    <Fact>
    Public Sub TourExplorer_BadCodeThrowsNoMapLoaded()
        Dim t As New clsTourExplorer
        ' A code with no underscore, or with a version that is not a number, is refused with the
        ' same exception as a missing installation.
        Assert.Throws(Of NoMapLoadedException)(Function() t.SetMapActiveDirByCode("D"))
        Assert.Throws(Of NoMapLoadedException)(Function() t.SetMapActiveDirByCode("D_x"))
        Assert.Equal("Es wurde noch keine Karte gewählt.", New NoMapLoadedException().Message)
    End Sub

End Class
