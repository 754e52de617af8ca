' Shows the tile cache state in the form's status bar and reacts when the map is moved. The eBars
' values identify the status bar slots passed to StatusBild and StatusHinweis. The map control's
' manager decides which icon and hint the cache slot gets. A map move resets the edit points when
' features are being edited, and always calls DienstwahlAnstossen.
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite.Geometries

Namespace DevEx
Partial Public Class  frmMapWebTile
  Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Felder"
#End Region 'Felder

#Region "Enumerationen"
  ''' <summary>
  ''' Only CacheDataBase is used here; the other values address the remaining status bar slots.
  ''' </summary>
  Private Enum eBars
    Connection = 1
    CacheDataBase = 2
    Referenzsystem = 3
    RasterItem = 4
    Coordinates = 5
    Map = 6
    Region = 7
    LetzteURL = 8
  End Enum  'eBars
#End Region 'Enumerationen

#Region "Delegates"
  Public Delegate Sub LoadedFirstMapEventHandler()
  Public Delegate Sub ApplyCoordinatesEventHandler()
  Public Delegate Sub ApplyGeometriesEventHandler()
#End Region 'Delegates

#Region "Ereignisbehandlungen"
  Private Sub RefreshStatusBar_Kachelspeicher()
    ' In NurMap access no cache is used, so the slot shows the disabled icon.
    If MapControl.Verwalter.Zugriff = Zugriffsart.NurMap Then
      StatusBild(eBars.CacheDataBase, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Database_Disabled))
      StatusHinweis(eBars.CacheDataBase, "Kartencache", "Kartencache wird nicht verwendet")
    Else

      ' TryCast yields Nothing for any storage that is not a DatenbankSpeicher, so such storage is
      ' reported as having no cache.
      Dim DatenBankSpeicher = TryCast(MapControl.Verwalter.Speicher, DatenbankSpeicher)
      If DatenBankSpeicher Is Nothing Then
        StatusBild(eBars.CacheDataBase, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Database_Disabled))
        StatusHinweis(eBars.CacheDataBase, "Kartencache", "Kein Kartencache festgelegt")
      Else
        Dim BildSchluessel As eIcons16
        Dim Datenkennung As String
        If DatenBankSpeicher.Dialekt Is SqlDialekt.Sqlite Then
          Dim DateiName = FileCacheFolder
          ' The backslash is added only when missing, so "C:\Cache" and "C:\Cache\" both become
          ' "C:\Cache\TileDBv3\Data.db".
          If DateiName.EndsWith("\") = False Then DateiName &= "\"
          DateiName &= "TileDBv3\Data.db"
          StatusBild(eBars.CacheDataBase, _App.NetObjects.RessourcenFiles.GetMimeImage(".sqlite"))
          StatusHinweis(eBars.CacheDataBase, "Kartencache", "Datei Kartencache: " & DateiName)
        Else
          If DatenBankSpeicher.Dialekt Is SqlDialekt.SqlServer Then
            BildSchluessel = eIcons16.Database_Server
            Datenkennung = "SQL Server Kartencache: "
          ElseIf DatenBankSpeicher.Dialekt Is SqlDialekt.Oracle Then
            BildSchluessel = eIcons16.Database_Oracle
            Datenkennung = "Oracle Kartencache: "
          ElseIf DatenBankSpeicher.Dialekt Is SqlDialekt.PostgreSql Then
            BildSchluessel = eIcons16.Database_Postgres
            Datenkennung = "PostGreSQL Kartencache: "
          Else
            ' An unknown dialect leaves the slot unchanged and exits before BildSchluessel and
            ' Datenkennung are used unassigned.
            Exit Sub
          End If
          StatusBild(eBars.CacheDataBase, _App.NetObjects.RessourcenFiles.GetImage(BildSchluessel))
          ' Server dialects show the connection text in place of a file path.
          StatusHinweis(eBars.CacheDataBase, "Kartencache", Datenkennung & ServerCacheConnectionStringText)
        End If
      End If
    End If
  End Sub  'RefreshStatusBar_Kachelspeicher
#End Region 'Ereignisbehandlungen
 

#Region "Methoden"

  Private Sub Map_Drag() Handles MapControl.LocationChanged
    Select Case True
      ' Select Case True runs the single Case only when its condition is true. Index -1 clears the
      ' selected edit point after the move, and Invalidate repaints the redrawn points.
      Case _MapFunction = clsMap.eMapFunction.EditFeatures
        _User_Edit_Point_Index = -1
        SetUserEditPoints()
        _User_Drawing = True
        MapControl.Invalidate()
    End Select
    ' This runs on every location change, whatever the map function.
    DienstwahlAnstossen()
  End Sub

#End Region 'Methoden

End Class
End Namespace
