Imports System.IO

' Members of the web map page that its menu and map projects call and no file declares, written from those calls.
Partial Public Class MapView

    Private Const cGeodatenFilter As String = "Geodaten (*.shp;*.gpkg;*.gpx;*.kml;*.kmz)|*.shp;*.gpkg;*.gpx;*.kml;*.kmz"

    ''' <summary>
    ''' "Geodaten hinzufügen": the user picks shape files, GeoPackages, GPX and KML files, which are added as map layers
    ''' the way dropped files are. True when at least one was added.
    ''' </summary>
    Public Function Add_Geodaten() As Boolean
        Dim Added As Boolean = False
        Using dlg As New OpenFileDialog With {.Filter = cGeodatenFilter, .Multiselect = True, .CheckFileExists = True, .Title = "Geodaten hinzufügen"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return False
            For Each Datei In dlg.FileNames
                If IstGeodatei(Datei) AndAlso Add_Geodatei(Datei) Then Added = True
            Next
        End Using
        Return Added
    End Function

    ''' <summary>The project dialogs open in the folder of the project last opened or saved.</summary>
    Private Sub Projekt_DialogVorbelegen(dlg As FileDialog)
        Dim Letzte As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastKartenProjekt", "")
        If Letzte.Trim = "" Then Exit Sub
        dlg.InitialDirectory = Path.GetDirectoryName(Letzte)
        dlg.FileName = Path.GetFileName(Letzte)
    End Sub

    ''' <summary>
    ''' The data file of a project layer: its stored path, else its path relative to the project file (the project was
    ''' moved together with its data); "" when neither exists.
    ''' </summary>
    Private Function Projekt_DateiFinden(oEbene As clsKartenprojektEbene, Projektdatei As String) As String
        If oEbene.Datei.Trim <> "" AndAlso File.Exists(oEbene.Datei) Then Return oEbene.Datei
        If oEbene.DateiRelativ.Trim = "" Then Return ""
        Dim Datei = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(Projektdatei)), oEbene.DateiRelativ))
        Return If(File.Exists(Datei), Datei, "")
    End Function

End Class
