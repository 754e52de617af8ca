' Builds the beaver-survey and user analyses of ctlAnalysis, plus a helper that aggregates
' observation rows into per-area, per-species entries. Analysis_Benutzer and
' Analysis_Biberrevierliste each query the database, copy the rows into a new DataTable and hand
' it to FillGrid, while updating the shared _Progress dialog and checking _WorkState for a cancel
' request. Analysis_Biberbestandserfassung_Bezeichnung keeps one shape file open in
' _Biber_ShapeFile between calls, together with its EPSG code in _Biber_ShapeFile_EPSG.
' Analysis_Biberbestandserfassung_Close releases that file, and the cancel paths call it.
' Analysis_Gebietsliste_Add_Dataset adds to a dictionary and a GUID list that the caller passes in
' and keeps between calls.
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Collections
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Grouping
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports Microsoft.VisualBasic.FileIO
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class ctlAnalysis
  Inherits System.Windows.Forms.UserControl

#Region " Declarations "


#End Region

#Region " Sonstiges"

  ''' <summary>
  ''' Returns the value of the Biber_ShapeField attribute of the first Polygon or MultiPolygon
  ''' feature that contains the given WGS84 point. Any missing setting, missing file, missing
  ''' column, unknown projection, failed projection or miss returns an empty string rather than an
  ''' error.
  ''' </summary>
  Private Function Analysis_Biberbestandserfassung_Bezeichnung(ByVal xWGS84 As Double, ByVal yWGS84 As Double) As String


    If Biber_ShapeFilePath.Trim = "" Then Return ""
    If Biber_ShapeField.Trim = "" Then Return ""

    If System.IO.File.Exists(Me.Biber_ShapeFilePath) = False Then Return ""

    ' The opened shape file is cached between calls. It is reopened only when the configured path
    ' differs after trimming and ignoring case, and the EPSG code is reset so it is read again for
    ' the new file.
    If _Biber_ShapeFile Is Nothing Then
      _Biber_ShapeFile_EPSG = 0
      _Biber_ShapeFile = DirectCast(FeatureSet.Open(Me.Biber_ShapeFilePath), DotSpatial.Data.Shapefile)
    Else
      If _Biber_ShapeFile.Filename.Trim.ToLower <> Me.Biber_ShapeFilePath.Trim.ToLower Then
        _Biber_ShapeFile.Close()
        _Biber_ShapeFile = Nothing
        _Biber_ShapeFile_EPSG = 0
        _Biber_ShapeFile = DirectCast(FeatureSet.Open(Me.Biber_ShapeFilePath), DotSpatial.Data.Shapefile)
      End If
    End If

    ' The attribute column must exist in the file's table; otherwise every lookup on this file
    ' would fail when reading the row.
    If _Biber_ShapeFile.DataTable.Columns.Contains(Biber_ShapeField) = False Then Return ""


    Dim oCO As Standard.GIS.clsCoordinateSystem
    ' The coordinate system is read from the ESRI .prj file only once per opened file. A result of
    ' 0 means it could not be determined, and the lookup then gives up.
    If _Biber_ShapeFile_EPSG = 0 Then
      oCO = New clsCoordinateSystem
      oCO.FromESRIPRJFile(_Biber_ShapeFilePath)
      _Biber_ShapeFile_EPSG = oCO.EPSG
    End If

    If _Biber_ShapeFile_EPSG = 0 Then Return ""

    Dim xWGS841, yWGS841 As Double

    ' A second corner 0.00001 degrees north-east of the point turns the single point into a tiny
    ' rectangle that the extent-based Select below can use.
    xWGS841 = xWGS84 + 0.00001
    yWGS841 = yWGS84 + 0.00001

    ' Shape files in another system get both corners converted from EPSG 4326. The extent and the
    ' containment test below use these same variables, so they are expected to hold shape-file
    ' coordinates after the calls.
    If _Biber_ShapeFile_EPSG <> 4326 Then
      If _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, 4326, _Biber_ShapeFile_EPSG) = False Then Return ""
      If _App.NetObjects.Projection.ProjectPoint(xWGS841, yWGS841, 4326, _Biber_ShapeFile_EPSG) = False Then Return ""
    End If

    Dim oExtend As New Extent(xWGS84, yWGS84, xWGS841, yWGS841)
    ' Select only returns candidates whose bounding boxes meet the small extent. The exact
    ' point-in-polygon test follows in the loop.
    Dim oFeatures As List(Of IFeature) = _Biber_ShapeFile.Select(oExtend)
    If oFeatures.Count = 0 Then Return ""

    Dim oPolygon As NetTopologySuite.Geometries.Polygon
    Dim oMultiPolygon As NetTopologySuite.Geometries.MultiPolygon

    Dim strValue As String

    ' Features are checked in the order Select returns them, and the first containing one wins.
    ' Geometries other than Polygon or MultiPolygon are skipped.
    For Each oFeature As DotSpatial.Data.Feature In oFeatures
      If TypeOf (oFeature.Geometry) Is NetTopologySuite.Geometries.Polygon Then
        oPolygon = DirectCast(oFeature.Geometry, NetTopologySuite.Geometries.Polygon)
        If oPolygon.Contains(_App.NetObjects.CreatePoint(xWGS84, yWGS84)) Then
          strValue = CType(oFeature.DataRow.Item(_Biber_ShapeField), String)
          strValue = ReplaceSZ(strValue)
          Return strValue
        End If
      ElseIf TypeOf (oFeature.Geometry) Is NetTopologySuite.Geometries.MultiPolygon Then
        oMultiPolygon = DirectCast(oFeature.Geometry, NetTopologySuite.Geometries.MultiPolygon)
        If oMultiPolygon.Contains(_App.NetObjects.CreatePoint(xWGS84, yWGS84)) Then
          strValue = CType(oFeature.DataRow.Item(_Biber_ShapeField), String)
          strValue = ReplaceSZ(strValue)
          Return strValue
        End If
      End If

    Next

    Return ""

  End Function

  ''' <summary>
  ''' Closes and disposes the cached shape file and clears the reference, so the next lookup opens
  ''' the file again.
  ''' </summary>
  Private Sub Analysis_Biberbestandserfassung_Close()
    If _Biber_ShapeFile IsNot Nothing Then _Biber_ShapeFile.Close()
    If _Biber_ShapeFile IsNot Nothing Then _Biber_ShapeFile.Dispose()
    _Biber_ShapeFile = Nothing
  End Sub

#End Region

#Region " Auswertungen "

  ''' <summary>
  ''' Lists every user that appears in tblDaten with their number of observations and shows the list
  ''' in the grid. Returns False for an unsupported DBMS, a failed query, no rows or a cancel.
  ''' </summary>
  Private Function Analysis_Benutzer() As Boolean

    ' Only SQL Server and PostgreSQL are accepted; every other DBMS stops with an error message.
    Select Case _App.Database.DBMS
      Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
      Case Else
        SetError("Diese Auswertung kann mit dieser Datenbank nicht erstellt werden.")
        Return False
    End Select


    If _ShowProgress = True Then
      _Progress = New Standard.Components.Forms.frmProgress(False)
      With _Progress
        .AllowCancel = True
        .Title = _App.Version.AppTitle
        .MinValue = 0
        .MaxValue = 100
        .Value = 0
        .Increment = 1
        .InfoText = "Benutzer werden abgefragt... Bitte warten..."
        .Show(_App.System.MainWindow)
        .Refresh()
      End With
    End If

    Dim strSQL As New System.Text.StringBuilder
    With strSQL

      ' Grouping is by tblDaten.GUID_User, so MIN only picks the single user name of each group.
      ' Count of GUID_User skips NULLs, so a group of observations without a user gets a count of
      ' 0.
      .Append("SELECT MIN(tblDaten.GUID_User) AS GUID_User, Count(tblDaten.GUID_User) AS Beobachtungen, MIN(tbluser.UserName) AS Benutzername ")
      .Append("FROM tblDaten ")
      .Append("LEFT OUTER JOIN tblUser ON tblDaten.GUID_User = tblUser.GUID_User ")
      .Append("GROUP BY tblDaten.GUID_User ")

    End With

    Dim oDataset As System.Data.DataSet

    oDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _
                                                 strSQL.ToString(), _
                                                 _App.Database.CommandTimeOut, False, _
                                                 _App.Database.OLEDBTransaction, False, 0)


    If oDataset Is Nothing Then
      If _Progress IsNot Nothing Then _Progress.CloseProgress()
      _Progress = Nothing
      Return False
    End If

    ' When the query returns no rows, a message box is shown here instead of SetError.
    If oDataset.Tables(0).Rows.Count = 0 Then
      If _Progress IsNot Nothing Then _Progress.CloseProgress()
      _Progress = Nothing
      MessageBox.Show("Es sind keine Benutzer für diese Auswertung vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return False
    End If

    ' The bar's maximum is reset to the row count, so each processed row advances it by one step.
    If _ShowProgress = True Then
      If _Progress IsNot Nothing Then
        With _Progress
          .MaxValue = oDataset.Tables(0).Rows.Count
          .Value = 0
          .InfoText = "Benutzer werden verarbeitet... Bitte warten..."
          .Refresh()
        End With
      End If
    End If

    Dim oD As New DataTable
    oD.Columns.Add(New DataColumn("GUID_Benutzer", System.Type.GetType("System.String")))
    oD.Columns.Add(New DataColumn("Benutzer", System.Type.GetType("System.String")))
    oD.Columns.Add(New DataColumn("Anzahl_Beobachtungen", System.Type.GetType("System.Int32")))

    Dim oRow As DataRow

    For Each oR_Dataset As DataRow In oDataset.Tables(0).Rows

      ' The cancel flag is checked before each row. On cancel the shape file and the progress
      ' dialog are released and _WorkState goes back to NoWork.
      If _WorkState = eWorkState.CancelQuestioned Then
        Analysis_Biberbestandserfassung_Close()
        If _Progress IsNot Nothing Then _Progress.CloseProgress()
        _Progress = Nothing
        _WorkState = eWorkState.NoWork
        Return False
      End If

      oRow = oD.NewRow
      oRow("GUID_Benutzer") = FormatGUID_Std(CType(NZ(oR_Dataset("GUID_User").ToString, ""), String))
      oRow("Benutzer") = NZ(oR_Dataset("Benutzername"), "")
      ' A user with no name, for example because no tblUser row joins, is shown as "unbekannter
      ' Benutzer".
      If oRow("Benutzer").ToString.Trim = "" Then oRow("Benutzer") = "unbekannter Benutzer"
      oRow("Anzahl_Beobachtungen") = NZ(oR_Dataset("Beobachtungen"), 0)
      oD.Rows.Add(oRow)

      If _ShowProgress Then
        If _Progress IsNot Nothing Then _Progress.PerformStep()
      End If

    Next

    If _Progress IsNot Nothing Then _Progress.CloseProgress()
    _Progress = Nothing

    'Das Aufbereiten der Daten ist ja durchgeführt, jetzt können die Daten dargestellt werden. 

    FillGrid(oD, False, False, Nothing)


    ' Only the count column gets a header with a space; the other columns keep their field names
    ' as headers.
    For Each oCD As GridColumnDescriptor In Me.GridGroupingControl.TableDescriptor.Columns
      Select Case oCD.Name
        Case "Anzahl_Beobachtungen"
          oCD.HeaderText = "Anzahl Beobachtungen"
      End Select
    Next

    Me.GridGroupingControl.EndUpdate(True)
    Me.GridGroupingControl.Invalidate()
    ' The first row is selected only when the grid has rows, to avoid selecting a row that does
    ' not exist.
    If GridGroupingControl.TableModel.RowCount > 0 Then Me.GridGroupingControl.SelectRow(0)

    Me.GridGroupingControl.Refresh()

    Return True
  End Function

  ''' <summary>
  ''' Lists every observation of the Biber_Jahr year with its territory, observer, status, occupancy
  ''' and counts, sorted by territory name in the grid. The return values follow the same rules as
  ''' Analysis_Benutzer.
  ''' </summary>
  Private Function Analysis_Biberrevierliste() As Boolean

    Select Case _App.Database.DBMS
      Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
      Case Else
        SetError("Diese Auswertung kann mit dieser Datenbank nicht erstellt werden.")
        Return False
    End Select


    If _ShowProgress = True Then
      _Progress = New Standard.Components.Forms.frmProgress(False)
      With _Progress
        .AllowCancel = True
        .Title = _App.Version.AppTitle
        .MinValue = 0
        .MaxValue = 100
        .Value = 0
        .Increment = 1
        .InfoText = "Orte werden abgefragt... Bitte warten..."
        .Show(_App.System.MainWindow)
        .Refresh()
      End With
    End If

    Dim strSQL As New System.Text.StringBuilder
    With strSQL

      .Append("SELECT tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblGeometrie.Nummer AS Nummer, tblBeobachter.Beobachter AS Beobachter, tblDaten.GUID_Daten AS GUID_Daten, ")
      .Append("tblDaten.Anzahl AS Anzahl, tblDaten.AnzahlJuvenil AS AnzahlJuvenil, tblDaten.AnzahlAdult AS AnzahlAdult, tblDaten.ID_AddIn AS ID_AddIn, tblDaten.Datum AS Datum, tblDaten.Jahr AS Jahr,")
      .Append("tblRevierstatus.Revierstatus AS Revierstatus, tblBesatz.Besatz AS Besatz ")
      .Append("FROM tblDaten ")
      ' The INNER JOIN drops observations without a matching place. The LEFT OUTER JOINs keep rows
      ' that lack an observer, status or occupancy, and those fields then come back NULL.
      .Append("INNER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort ")
      .Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
      .Append("LEFT OUTER JOIN tblRevierstatus ON tblDaten.ID_Revierstatus = tblRevierstatus.ID_Revierstatus ")
      .Append("LEFT OUTER JOIN tblBesatz ON tblDaten.ID_Besatz = tblBesatz.ID_Besatz ")

      ' The year is added to the SQL text as it stands, so Biber_Jahr must hold a plain number for
      ' the query to parse.
      .Append("WHERE (tblDaten.ID_AddIn = " & 1 & " AND tblDaten.Jahr = " & Biber_Jahr & ") ")

      .Append("ORDER BY tblGeometrie.Ortsbezeichnung, tblDaten.Datum ")

    End With

    Dim oDataset As System.Data.DataSet

    oDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _
                                                 strSQL.ToString(), _
                                                 _App.Database.CommandTimeOut, False, _
                                                 _App.Database.OLEDBTransaction, True, 0)

    If oDataset Is Nothing Then
      If _Progress IsNot Nothing Then _Progress.CloseProgress()
      _Progress = Nothing
      Return False
    End If

    ' Unlike Analysis_Benutzer, an empty result is reported through SetError.
    If oDataset.Tables(0).Rows.Count = 0 Then
      If _Progress IsNot Nothing Then _Progress.CloseProgress()
      _Progress = Nothing
      SetError("Es sind keine Orte für diese Auswertung vorhanden.")
      Return False
    End If

    If _ShowProgress = True Then
      If _Progress IsNot Nothing Then
        With _Progress
          .MaxValue = oDataset.Tables(0).Rows.Count
          .Value = 0
          .InfoText = "Orte werden verarbeitet... Bitte warten..."
          .Refresh()
        End With
      End If
    End If


    Dim oD As New DataTable
    oD.Columns.Add(New DataColumn("Biberrevier", System.Type.GetType("System.String")))
    oD.Columns.Add(New DataColumn("Reviernummer", System.Type.GetType("System.String")))
    oD.Columns.Add(New DataColumn("Beobachter", System.Type.GetType("System.String")))
    oD.Columns.Add(New DataColumn("Revierstatus", System.Type.GetType("System.String")))
    oD.Columns.Add(New DataColumn("Besatz", System.Type.GetType("System.String")))
    oD.Columns.Add(New DataColumn("Anzahl_gesamt", System.Type.GetType("System.Int32")))
    oD.Columns.Add(New DataColumn("Anzahl_diesjaehrig", System.Type.GetType("System.Int32")))
    oD.Columns.Add(New DataColumn("Anzahl_nicht_diesjaehrig", System.Type.GetType("System.Int32")))

    Dim oRow As DataRow


    For Each oR_Dataset As DataRow In oDataset.Tables(0).Rows

      If _WorkState = eWorkState.CancelQuestioned Then
        Analysis_Biberbestandserfassung_Close()
        If _Progress IsNot Nothing Then _Progress.CloseProgress()
        _Progress = Nothing
        _WorkState = eWorkState.NoWork
        Return False
      End If

      oRow = oD.NewRow

      oRow("Biberrevier") = NZ(oR_Dataset("Ortsbezeichnung"), "")
      oRow("Reviernummer") = NZ(oR_Dataset("Nummer"), "")
      oRow("Beobachter") = NZ(oR_Dataset("Beobachter"), "")

      oRow("Revierstatus") = NZ(oR_Dataset("Revierstatus"), "")
      oRow("Besatz") = NZ(oR_Dataset("Besatz"), "")

      'Anzahlen in Integer umwandeln
      oRow("Anzahl_gesamt") = Val(NZ(oR_Dataset("Anzahl"), 0))
      oRow("Anzahl_diesjaehrig") = Val(NZ(oR_Dataset("AnzahlJuvenil"), 0))
      oRow("Anzahl_nicht_diesjaehrig") = Val(NZ(oR_Dataset("AnzahlAdult"), 0))

      oD.Rows.Add(oRow)

      If _ShowProgress Then
        If _Progress IsNot Nothing Then _Progress.PerformStep()
      End If

    Next

    If _Progress IsNot Nothing Then _Progress.CloseProgress()
    _Progress = Nothing

    FillGrid(oD, False, False, Nothing)

    For Each oCD As GridColumnDescriptor In Me.GridGroupingControl.TableDescriptor.Columns
      Select Case oCD.Name
        Case "Anzahl_gesamt"
          oCD.HeaderText = "Anzahl gesamt"
        Case "Anzahl_diesjaehrig"
          oCD.HeaderText = "Anzahl diesjährig"
        Case "Anzahl_nicht_diesjaehrig"
          oCD.HeaderText = "Anzahl nicht diesjährig"
      End Select
    Next

    ' Sorting is added to the grid descriptor after FillGrid, so it orders the displayed rows by
    ' territory name on top of the SQL ordering by name and date.
    Me.GridGroupingControl.TableDescriptor.SortedColumns.Add("Biberrevier", System.ComponentModel.ListSortDirection.Ascending)

    If _Progress IsNot Nothing Then _Progress.CloseProgress()
    _Progress = Nothing

    Me.GridGroupingControl.EndUpdate(True)
    Me.GridGroupingControl.Invalidate()
    If GridGroupingControl.TableModel.RowCount > 0 Then Me.GridGroupingControl.SelectRow(0)

    Me.GridGroupingControl.Refresh()

    Return True

  End Function

  ''' <summary>
  ''' Adds each usable observation row of oDataset to oData, keyed by area value and species.
  ''' oGUIDs_Daten_Used is shared across calls, so an observation already counted for one area or
  ''' dataset is not counted again.
  ''' </summary>
  Private Sub Analysis_Gebietsliste_Add_Dataset(ByVal oDataset As System.Data.DataSet,
                                                ByVal oGeometry As NetTopologySuite.Geometries.Geometry,
                                                ByVal ShapeFieldValue As String,
                                                ByRef oGUIDs_Daten_Used As List(Of String),
                                                ByRef oData As Dictionary(Of String, udtGebietslisteData),
                                                ByVal PerformProgressStep As Boolean)

    Dim strGUID_Daten As String '# CHAR(32)
    Dim xWGS84 As Double
    Dim yWGS84 As Double
    Dim ID_Art As Integer
    Dim strCoord As String = ""
    Dim oCoords As New List(Of String)
    Dim blnValid As Boolean = False
    Dim strKey As String = ""
    Dim udtData As udtGebietslisteData

    ' When PerformProgressStep is set, every row that is not interrupted by a cancel advances the
    ' progress bar exactly once, whether it is skipped or counted.
    For Each oRow As DataRow In oDataset.Tables(0).Rows

      If _WorkState = eWorkState.CancelQuestioned Then Return

      'Wenn eine Geometry definiert wurde, jetzt nur die Punkte auswerten, die in der Geometry liegen

      strGUID_Daten = FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString())
      ' Rows without a GUID cannot be tracked in oGUIDs_Daten_Used and are skipped.
      If strGUID_Daten = "" Then
        If PerformProgressStep Then
          If _Progress IsNot Nothing Then _Progress.PerformStep()
        End If
        Continue For
      End If

      If oGUIDs_Daten_Used.Contains(strGUID_Daten) Then
        If PerformProgressStep Then
          If _Progress IsNot Nothing Then _Progress.PerformStep()
        End If
        Continue For
      End If


      xWGS84 = CDbl_DE(NZ(oRow("xWGS84"), 0))
      yWGS84 = CDbl_DE(NZ(oRow("yWGS84"), 0))
      ID_Art = CInt(CDbl_DE(NZ(oRow("ID_Art"), 0)))

      ' A point at 0/0 counts as having no coordinates. Rows without a species (ID_Art 0) are
      ' skipped as well.
      If xWGS84 = 0 And yWGS84 = 0 Then
        If PerformProgressStep Then
          If _Progress IsNot Nothing Then _Progress.PerformStep()
        End If
        Continue For
      End If
      If ID_Art = 0 Then
        If PerformProgressStep Then
          If _Progress IsNot Nothing Then _Progress.PerformStep()
        End If
        Continue For
      End If

      ' With no geometry, every remaining row is counted. With a geometry, a point counts if it
      ' lies on the boundary (distance 0) or inside it.
      If oGeometry IsNot Nothing Then
        blnValid = False

        'strCoord: Hier auf 8 Stellen gehen. mit 2 Stellen Punkte in einer Entfernung von 30 bis 40 Metern filtern
        strCoord = xWGS84.ToString("0.00000000") & "-" & yWGS84.ToString("0.00000000")
        ' oCoords is only read in this method, so this check only matters if the list holds
        ' entries.
        If oCoords.Contains(strCoord) Then
          'den Punkt gibt es schon. Hier reicht es, wenn der Punkt innerhalb der Geometry liegt
          blnValid = True
        End If
        If blnValid = False Then
          'Punt auf dem Polygonrad?
          If oGeometry.Distance(_App.NetObjects.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84))) = 0 Then
            blnValid = True
          End If
        End If

        If blnValid = False Then
          If oGeometry.Contains(_App.NetObjects.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84))) = True Then
            blnValid = True
          End If
        End If

        If blnValid = False Then
          If PerformProgressStep Then
            If _Progress IsNot Nothing Then _Progress.PerformStep()
          End If

          Continue For
        End If

      End If

      ' The GUID is recorded only once the row is actually counted, so rows outside the geometry
      ' stay available for a later call with another area.
      oGUIDs_Daten_Used.Add(strGUID_Daten)
      ' The key joins the trimmed, upper-cased area value and the species ID. For example, " Nord
      ' " with ID_Art 12 gives "NORD#12#", so values that differ only in case or spaces are
      ' merged.
      strKey = ShapeFieldValue.Trim.ToUpper & "#" & ID_Art & "#"

      ' A new entry starts at count 0, and the first row supplies the species names, author and
      ' code.
      If oData.ContainsKey(strKey) = False Then
        udtData = New udtGebietslisteData
        udtData.Anzahl = 0
        udtData.ID_Art = ID_Art
        udtData.Art_Deutsch = NZ(oRow("Art_Deutsch"), "")
        udtData.Art_Wissenschaftlich = NZ(oRow("Art_Wissenschaftlich"), "")
        udtData.Autor = NZ(oRow("Autor"), "")
        udtData.BfN_Code = NZ(oRow("BfN_Code"), "")
        udtData.ShapeFieldValue = ShapeFieldValue
        udtData.Nachweisjahre = New SortedList(Of Integer, Integer)
        udtData.Letzter_Fund = Nothing
        udtData.Letzter_Fund_Jahr = 0
        udtData.Max_Reproduktion = ""
        udtData.ID_Wertigkeit_Max = 0
      Else
        udtData = oData.Item(strKey)
        ' The existing entry is taken out here and added back with the same key at the end, so the
        ' updates always reach the dictionary whether or not the stored value is a copy.
        oData.Remove(strKey)
      End If

      udtData.Anzahl += 1

      ' Only a strictly higher value replaces the maximum, so on a tie the reproduction text of
      ' the earlier row stays.
      If CType(NZ(oRow("ID_Wertigkeit"), 0), Integer) > udtData.ID_Wertigkeit_Max Then
        udtData.ID_Wertigkeit_Max = NZ(oRow("ID_Wertigkeit"), 0)
        udtData.Max_Reproduktion = NZ(oRow("Reproduktion"), "")
      End If


      If CType(NZ(oRow("Jahr"), 0), Integer) > udtData.Letzter_Fund_Jahr Then udtData.Letzter_Fund_Jahr = NZ(oRow("Jahr"), 0)

      ' Each distinct year is stored once, as both key and value. A row without a year adds the
      ' year 0.
      If udtData.Nachweisjahre.ContainsKey(CType(NZ(oRow("Jahr"), 0), Integer)) = False Then
        udtData.Nachweisjahre.Add(CType(NZ(oRow("Jahr"), 0), Integer), CType(NZ(oRow("Jahr"), 0), Integer))
      End If

      ' Only rows whose date can be parsed update Letzter_Fund, which keeps the latest date seen.
      ' For example, 2019-05-03 replaces 2018-07-01 but not 2020-01-01.
      If IsDate(NZ(oRow("Datum"), "")) = True Then
        'Immer das aktuellste Datum ermitteln
        If udtData.Letzter_Fund Is Nothing Then
          udtData.Letzter_Fund = NZ(oRow("Datum"), "")
        Else
          If CDate(NZ(oRow("Datum"), "")) > udtData.Letzter_Fund.Value Then
            udtData.Letzter_Fund = NZ(oRow("Datum"), "")
          End If
        End If
      End If

      oData.Add(strKey, udtData)

      If PerformProgressStep Then
        If _Progress IsNot Nothing Then _Progress.PerformStep()
      End If


    Next
  End Sub

#End Region

End Class
