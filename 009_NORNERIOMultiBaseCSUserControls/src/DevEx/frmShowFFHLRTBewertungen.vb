' Shows, read-only, the stored assessments (Bewertungen) for one location (GUID_Ort), one habitat
' type (ID_LRT) and one Bundesland, one year at a time. Assigning Application runs Init, which
' restores the window and sets up the grid; changing GUID_Ort, ID_LRT or Bundesland runs
' RefreshData, which fills the year combo from the database and then calls RefreshList to load
' that year's rows into the grid. RefreshList hands over to RefreshRowStyle, which styles the rows
' in two passes and ends in RefreshStatusBar, whose summary depends on whether the location is a
' monitoring area. _LoadingInProgress stops the combo's ValueChanged handler from reloading while
' the combo is being refilled. _SetztKnopfSelbst stops header-button changes made by code from
' being treated as user clicks. Application must be set before the other properties, because the
' loading code uses _App without checking it.
#Region "Imports"
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.XtraEditors.ButtonsPanelControl
#End Region

Namespace DevEx
Public Class frmShowFFHLRTBewertungen

#Region "Private Constants"
  ''' <summary>
  ''' Registry key under which both the window state and the IsShowParameterInfos switch are stored.
  ''' </summary>
  Private Const cRegistryName As String = "UserControls.frmShowFFHLRTBewertungen"
  ''' <summary>
  ''' Fixed pixel width of the Artenliste_Anzahl column.
  ''' </summary>
  Private Const cBreiteArtenspalte As Integer = 56
  ''' <summary>
  ''' Fixed pixel width shared by the two assessment text columns.
  ''' </summary>
  Private Const cBreiteBewertungsspalte As Integer = 90
  ''' <summary>
  ''' Fill weights for Kriterium and Wert_Grid; because the two are equal, these columns split the
  ''' width left over by the fixed columns half and half.
  ''' </summary>
  Private Const cGewicht_Kriterium As Integer = 50
  Private Const cGewicht_Wert As Integer = 50
#End Region

#Region "Private Members (cls)"
  Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing
#End Region

#Region "Private Members (Fields)"
  Private _GUID_Ort As String = ""
  Private _ID_LRT As Integer = 0
  Private _Bundesland As Standard.BaseClasses.Enums.eBundeslaender = Standard.BaseClasses.Enums.eBundeslaender.Unknown
#End Region

#Region "Private Members (Dictionaries)"
  ''' <summary>
  ''' Maps each ID_KBSLRT in the current grid to the species IDs returned for that row's
  ''' GUID_Bewertung; RefreshList rebuilds it and passes it to the second row-style pass.
  ''' </summary>
  Private _IDs_LRTArten As New Dictionary(Of Integer, List(Of Integer))
#End Region

#Region "Private Members (DataTables)"
  ''' <summary>
  ''' The table currently bound to the grid; RefreshList disposes it before building the next one.
  ''' </summary>
  Private _DataTable As DataTable = Nothing
#End Region
  
#Region "Private Flags"
  ''' <summary>
  ''' True while RefreshData or RefreshList refill the combo or the grid, so
  ''' cboSelection_ValueChanged ignores the value changes they cause.
  ''' </summary>
  Private _LoadingInProgress As Boolean = False
#End Region

#Region "Private Members (Kopfknöpfe)"
  ''' <summary>
  ''' Check-style header button that toggles the parameter-info panel; CreateHeaderButtons creates
  ''' it once, and SetzeKopfsymbole gives it its image only after _App is known.
  ''' </summary>
  Private cmdShowParameterInfos As GroupBoxButton = Nothing
#End Region

#Region "Public Events"

#End Region

#Region "Private Events"

#End Region

#Region "Constructor"
  Public Sub New()
    MyBase.New()
    InitializeComponent()
    
    ' Runs after InitializeComponent because the button is added to grpAuswahl, which must already
    ' exist.
    Call CreateHeaderButtons()
  End Sub
#End Region

#Region "Private Properties"
  Private ReadOnly Property IDs_LRTArten As Dictionary(Of Integer, List(Of Integer))
    Get
      Return _IDs_LRTArten
    End Get
  End Property

#End Region

#Region "Public Properties"
  Public Property Application As MultiBaseCS.BaseClasses.clsApplication
    Get
      Return _App
    End Get
    Set(value As MultiBaseCS.BaseClasses.clsApplication)
      ' Every assignment reruns Init, which reads _App directly, so the value must not be Nothing;
      ' Init loads no rows, and the grid fills only when GUID_Ort, ID_LRT or Bundesland change.
      _App = value
      Call Me.Init()
    End Set
  End Property
  
  Private ReadOnly Property IsMonitoringUG As Boolean
    Get
      If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return False
      ' The location counts as a monitoring area when at least one tblGeometrieOrtstypen row links
      ' it to the MonitoringUG type; the query runs on every read, so RefreshData and each
      ' RefreshStatusBar call go to the database again.
      If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen",
                                       "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND " &
                                       "ID_Ortstyp=" & Standard.BaseClasses.Enums.eOrtstyp.MonitoringUG,
                                       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False) > 0 Then

        Return True
      End If

      Return False
    End Get
  End Property

  Public Property IsShowParameterInfos As Boolean
    Get
      If _App Is Nothing Then Return False

      ' Stored as "1" or "0" with "0" as the default, so a missing entry reads as False; before
      ' Application is set the value is always False.
      Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", "0"))
    End Get
    Set(bShowParameterInfos As Boolean)
      If _App Is Nothing Then Return
      
      ' Persists the choice, then applies it at once; RefreshDesign also brings the button's
      ' checked state into line.
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", CStr(IIf(bShowParameterInfos, "1", "0")))
      Call RefreshDesign()
    End Set
  End Property

  Public Property Bundesland As Standard.BaseClasses.Enums.eBundeslaender
    Get
      Return _Bundesland
    End Get
    Set(eBundesland As Standard.BaseClasses.Enums.eBundeslaender)
      ' Returns early when the value is unchanged so no reload happens; the GUID_Ort and ID_LRT
      ' setters follow the same rule.
      If _Bundesland = eBundesland Then Return
      _Bundesland = eBundesland
      Call RefreshData()
    End Set
  End Property   
 
  Public Property GUID_Ort As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
    End Get
    Set(value As String)
      ' Compares with GUID_Equal rather than plain string equality, so the same GUID in another
      ' notation does not trigger a reload.
      If clsGlobalFunctions.GUID_Equal(_GUID_Ort, value) Then Return
      _GUID_Ort = value

      Call RefreshData()
    End Set
  End Property

  Public Property ID_LRT As Integer
    Get
      Return _ID_LRT
    End Get
    Set(eLRT As Integer)
      If _ID_LRT = eLRT Then Return
      _ID_LRT = eLRT
      Call RefreshData()
    End Set
  End Property
  
  Public Sub Init()
    Call SetzeKopfsymbole()

    ' Restores the saved size and position; when nothing is saved it falls back to 900 by 600,
    ' centred on the screen.
    _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
    Text = "Bewertungen des Lebensraumtyps"

    ' Only the Cancel button stays visible, and it just closes the form.
    FormFooter.OKButtonVisible = False
    FormFooter.ApplyButtonVisible = False

    cmdShowParameterInfos.ToolTip = "Merkmalsinformationen anzeigen"
    ' The grid is display-only: no editing, no column moving, no resizing and no filtering; a
    ' horizontal scroll bar appears only when needed.
    With DataGrid_Bewertungen
      .AllowUserEditColumnPositions = False
      .AllowUserResizeColumns = False
      .AllowUserResizeRows = False
      .AllowUserFilterColumns = False
      .ShowRowHeaders = False
      .MultiSelect = False
      .IsReadOnly = True
      .IsCanEditCell = False
      .IsToolTipVisible = True
      .BildlaufWaagerecht = GridEx.eBildlauf.BeiBedarf

      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
    End With
    
    Call RefreshDesign()
  End Sub

  ''' <summary>
  ''' setzen Design neu abhängig von Kopfknopf-"Set-Status"-(Schalter)
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub RefreshDesign()
    ' Panel 2 of SplitterGrid is the parameter-info panel; hiding it leaves only Panel1 on screen.
    If Me.IsShowParameterInfos Then
      PanelSichtbarSetzen(SplitterGrid, 2, True)

      KnopfSetzen(cmdShowParameterInfos, True)
    Else
      PanelSichtbarSetzen(SplitterGrid, 2, False)

      KnopfSetzen(cmdShowParameterInfos, False)
    End If
  End Sub
  
  Private Sub RefreshData()
    Dim DS As DataSet
    Dim strSQL As New StringBuilder
    
    Dim IDs_DataType As String = ""
    
    ' Set before the early return so that clearing the combo cannot trigger RefreshList.
    _LoadingInProgress = True
    ' No year can be queried without both a habitat type and a location, so the combo is emptied
    ' and the caption explains why.
    If ID_LRT = 0 OrElse clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
      Me.cboSelection.Clear()
      grpAuswahl.Text = "keine Auswahl für Jahr, LRT oder Untersuchungsgebiet"
      Call RefreshStatusBar()
      _LoadingInProgress = False
      Return
    End If
    
    ' Location name for the caption; it is an empty string when the lookup yields no value.
    Dim strOrt As String = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie",
                                                                      "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True),
                                                                      _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))

    ' Caption reads "<habitat type text>; <location name>", and the habitat type text comes from
    ' the in-memory lookup in German.
    grpAuswahl.Text = Beschriftung.Wortgetreu(_App.NetObjects.MemoryData.GetValue(MultiBaseCS.BaseClasses.clsMemoryData.eMemoryDataType.eFFHLRT, CStr(_ID_LRT), eSprache.German) & "; " & strOrt)
    
    ' The data types allowed in the year query depend on the location kind: monitoring areas use
    ' the longer list, all other locations use 6, 8, 9, 11, 12, 14, 15 and 17.
    If IsMonitoringUG Then
      IDs_DataType = "1,2,3,4,5,6,7,9,10,12,13,15,16,18,19,20,21,22,23,24,25,26"
    Else
      IDs_DataType = "6,8,9,11,12,14,15,17"
    End If

    ' Collects each year that has at least one assessment for this habitat type and location whose
    ' criterion passes the filters. Because the WHERE clause tests tblFFHKBSLRT columns,
    ' assessments without a matching criterion drop out, just as with an inner join.
    strSQL.Append("SELECT DISTINCT tblFFHLRTBewertung.Jahr AS Jahr FROM tblFFHLRTBewertung ")
    strSQL.Append("LEFT OUTER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
    strSQL.Append("WHERE ")
    strSQL.Append("tblFFHKBSLRT.ID_LRT=" & ID_LRT & " AND " &
                  "tblFFHLRTBewertung.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " " &
                  "AND tblFFHKBSLRT.ID_KBSLRT > 0 ")
    ' The state flag column is chosen by the enum's integer value; for example, a Bundesland value
    ' of 3 tests Flag_3.
    strSQL.Append("AND tblFFHKBSLRT.Flag_" & CInt(Bundesland) & "=1 ")
    strSQL.Append("AND tblFFHKBSLRT.Flag_Visible=1 AND tblFFHKBSLRT.ID_DataType IN (" & IDs_DataType & ") ")
    
    ' Years come back in ascending order, and the combo lists them in that order.
    strSQL.Append("ORDER BY tblFFHLRTBewertung.Jahr")

    Me.cboSelection.Clear()
    DS = _App.Database.GetDataset(strSQL.ToString)
    For Each row As DataRow In DS.Tables(0).Rows
      ' The year serves as both the item value and its text; a null year becomes 0.
      cboSelection.AddItem(CInt(clsGlobalFunctions.NZ(row.Item("Jahr"), 0)), CStr(CInt(clsGlobalFunctions.NZ(row.Item("Jahr"), 0))), "", Nothing)
    Next
    DS.Dispose()
    DS = Nothing

    ' RefreshList reads whatever value the combo holds after this call; if that value is not
    ' numeric, the grid is emptied.
    cboSelection.SetFirstValue()
    
    ' Called directly because _LoadingInProgress suppressed the ValueChanged handler while the
    ' combo was being filled.
    Call Me.RefreshList()
    
    _LoadingInProgress = False
  End Sub

  Private Sub RefreshList()
    Dim Jahr As Integer = 0
    Dim IDs_KBSLRT As List(Of Integer)
    
    Dim strJahr As String = cboSelection.Value
    ' An empty or non-numeric combo value leaves Jahr at 0.
    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(strJahr.Trim) Then
      Jahr = CInt(strJahr.Trim)
    End If

    ' Set here as well because the ValueChanged handler also calls this method directly, outside
    ' RefreshData.
    _LoadingInProgress = True

    ' The old table is released on both branches before it is replaced.
    _DataTable?.Dispose()
    _DataTable = Nothing

    ' With no year, an empty table is bound and the species map is cleared, so no stale lists
    ' reach the row styling.
    If Jahr = 0 Then
      IDs_LRTArten.Clear()
      DataGrid_Bewertungen.SetDataSource(New DataTable, False, False)
      Call RefreshStatusBar()
      _LoadingInProgress = False
      Return
    End If
    
    ' Loads the raw assessments for this habitat type, location, year and Bundesland;
    ' CreateFFHLRTDataTable then shapes them into the grid table, after which the dataset is no
    ' longer needed.
    Dim DS As DataSet = _
      Application.NetObjects.Functions.GetFFHLRTBewertungenDataset( _
        Application,
        ID_LRT, GUID_Ort, Jahr, Bundesland,
        False, True, True, False)

    _DataTable = Application.NetObjects.Functions.CreateFFHLRTDataTable(Application, DS, Jahr, True)
    
    DS?.Dispose()
    DS = Nothing

    ' Only rows with both a species list ID and a criterion ID get an entry; Dictionary.Add throws
    ' an ArgumentException if two such rows carry the same ID_KBSLRT.
    IDs_LRTArten.Clear()
    For Each Row As DataRow In _DataTable.Rows
      If CInt(clsGlobalFunctions.NZ(Row.Item("ID_LRTArtenliste"), 0)) = 0 Then
        Continue For
      End If
      If CInt(clsGlobalFunctions.NZ(Row.Item("ID_KBSLRT"), 0)) = 0 Then
        Continue For
      End If
      IDs_KBSLRT = _
        _App.NetObjects.Functions.GetFFHLRTBewertungArten(_App, clsGlobalFunctions.NZ(Row.Item("GUID_Bewertung"), "").ToString)
      IDs_LRTArten.Add(CInt(clsGlobalFunctions.NZ(Row.Item("ID_KBSLRT"), 0)), IDs_KBSLRT)
    Next
    
    '#### Grid hinzufügen ###
    With DataGrid_Bewertungen
      .SetDataSource(_DataTable, False, False)

      .SpalteBildliste("Img_Status") = MultiBaseCS.BaseClasses.clsFunctions.FFHBilder()
      .SpalteBildliste("Img_Gutachterlich_Begruendung") = MultiBaseCS.BaseClasses.clsFunctions.FFHBilder()
      .SpalteBildliste("Img_Bemerkung") = MultiBaseCS.BaseClasses.clsFunctions.FFHBilder()

      .SpalteKopfbild("Img_Gutachterlich_Begruendung") = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.TextBubbleLeft)
      .SpalteKopfbild("Img_Bemerkung") = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.TextBubble)

      ' Hidden columns stay in the bound table and can still be read through Wert;
      ' RefreshStatusBar relies on this for ID_DataType and the two rating columns.
      .SpalteSichtbar("ID_KBSLRT") = False
      .SpalteSichtbar("ID_KBSLRTGruppe") = False
      .SpalteSichtbar("ID_Mapping") = False
      .SpalteSichtbar("ID_DataType") = False
      .SpalteSichtbar("IDs_Required") = False
      .SpalteSichtbar("ID_LRTArtenliste") = False
      .SpalteSichtbar("Grenze_A") = False
      .SpalteSichtbar("Grenze_C") = False
      .SpalteSichtbar("A_Bedeutung") = False
      .SpalteSichtbar("B_Bedeutung") = False
      .SpalteSichtbar("C_Bedeutung") = False
      .SpalteSichtbar("A") = False
      .SpalteSichtbar("B") = False
      .SpalteSichtbar("C") = False
      .SpalteSichtbar("Kriterium_Info") = False
      .SpalteSichtbar("Wert_DB") = False
      .SpalteSichtbar("Bewertung_DB") = False
      .SpalteSichtbar("Bewertung_Grid") = False
      .SpalteSichtbar("Bewertung_Gutachterlich_DB") = False
      .SpalteSichtbar("Bewertung_Gutachterlich_Grid") = False
      .SpalteSichtbar("Bemerkung_DB") = False
      .SpalteSichtbar("Bemerkung_Grid") = False
      .SpalteSichtbar("Gutachterlich_Begruendung_DB") = False
      .SpalteSichtbar("Gutachterlich_Begruendung_Grid") = False
      .SpalteSichtbar("Einheit") = False
      .SpalteSichtbar("GUID_Beobachter") = False
      .SpalteSichtbar("GUID_Bewertung") = False
      .SpalteSichtbar("Anzahl_logs") = False
      .SpalteSichtbar("ID_RequiredGroup") = False
      .SpalteSichtbar("Flag_Begruendung") = False
      .SpalteSichtbar("Flag_Veraltet") = False
      
      .SpalteUeberschrift("Bewertung_Text") = "Bewertung"
      .SpalteUeberschrift("Bewertung_Gutachterlich_Text") = "Gutachterlich"
      .SpalteUeberschrift("Wert_Grid") = "Wert"
      .SpalteUeberschrift("Artenliste_Anzahl") = "Arten"
      .SpalteUeberschrift("Img_Bundesland") = ""
      .SpalteUeberschrift("Img_Gutachterlich_Begruendung") = ""
      .SpalteUeberschrift("Img_Bemerkung") = ""
      .SpalteUeberschrift("Img_Status") = ""
      
      ' Icon columns are fixed at 40 pixels wide.
      .SpalteBreiteFest("Img_Bundesland") = 40
      .SpalteBreiteFest("Img_Gutachterlich_Begruendung") = 40
      .SpalteBreiteFest("Img_Bemerkung") = 40
      .SpalteBreiteFest("Img_Status") = 40
      .SpalteBreiteFest("Artenliste_Anzahl") = cBreiteArtenspalte
      .SpalteBreiteFest("Bewertung_Text") = cBreiteBewertungsspalte
      .SpalteBreiteFest("Bewertung_Gutachterlich_Text") = cBreiteBewertungsspalte

      .SpalteFuellgewicht("Kriterium") = cGewicht_Kriterium
      .SpalteFuellgewicht("Wert_Grid") = cGewicht_Wert
      
      ' Sorting is switched off on every visible column, so the rows keep the order in which the
      ' table delivers them.
      .SpalteSortierenErlaubt("Img_Bundesland") = False
      .SpalteSortierenErlaubt("Img_Gutachterlich_Begruendung") = False
      .SpalteSortierenErlaubt("Img_Bemerkung") = False
      .SpalteSortierenErlaubt("Img_Status") = False
      .SpalteSortierenErlaubt("Artenliste_Anzahl") = False
      .SpalteSortierenErlaubt("Kriterium") = False
      .SpalteSortierenErlaubt("Bewertung_Text") = False
      .SpalteSortierenErlaubt("Bewertung_Gutachterlich_Text") = False
      .SpalteSortierenErlaubt("Wert_Grid") = False
    End With
    
    ' Styling must follow binding because it works row by row through the grid.
    Call Me.RefreshRowStyle()
    
    _LoadingInProgress = False
  End Sub

  Private Sub cboSelection_ValueChanged(Sender As Object) Handles cboSelection.ValueChanged
    If _LoadingInProgress Then Return
    Call RefreshList()
  End Sub
  
  ''' <summary>
  ''' Returns the ID_KBSLRT of each grid row that GetFFHRowStatusIsFilled reports as filled, in grid
  ''' order; rows with ID 0 are skipped, and the list may be empty.
  ''' </summary>
  Private Function GetFilledIDKBSLRT() As List(Of Integer)
    Dim ID_KBSLRT As Integer
    Dim List As New List(Of Integer)

    For iRow As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
      ID_KBSLRT = CInt(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iRow, "ID_KBSLRT"), 0))
      If ID_KBSLRT = 0 Then Continue For

      If _App.NetObjects.Functions.GetFFHRowStatusIsFilled(DataGrid_Bewertungen.Zeile(iRow).Row) Then
        List.Add(ID_KBSLRT)
      End If
    Next

    Return List
  End Function

  ''' <summary>
  ''' Styles every grid row twice. The first pass gets no extra information. The second pass gets
  ''' the list of filled criteria and the species map, because a row may depend on rows further down
  ''' the grid.
  ''' </summary>
  Private Sub RefreshRowStyle()
    Dim IDs_KBSLRT_Filled As List(Of Integer)

    For iRow As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
      _App.NetObjects.Functions.RefreshFFHLRTRowStyle(_App, DataGrid_Bewertungen, iRow, Nothing, Nothing, False)
    Next

    ' Computed between the two passes, so the list sees every row as the first pass left it.
    IDs_KBSLRT_Filled = GetFilledIDKBSLRT()

    For iRow As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
      _App.NetObjects.Functions.RefreshFFHLRTRowStyle(_App, DataGrid_Bewertungen, iRow, IDs_KBSLRT_Filled, IDs_LRTArten, False)
    Next

    ' The summary is recomputed and the grid repainted once the styles have changed.
    Call RefreshStatusBar()
    DataGrid_Bewertungen.Refresh()
  End Sub

  ''' <summary>
  ''' The info bar shows the first selected row; it is cleared when nothing is selected or the index
  ''' is negative.
  ''' </summary>
  Private Sub DataGrid_Bewertungen_SelectionChanged() Handles DataGrid_Bewertungen.SelectionChanged
    Dim iRow As Integer

    If DataGrid_Bewertungen.AnzahlAusgewaehlt = 0 Then
      _App.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
    Else
      iRow = DataGrid_Bewertungen.AusgewaehlterZeilenindex(0)
      If iRow < 0 Then
        _App.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
      Else
        _App.NetObjects.Functions.RefreshFFHInfoData(InfoBar, DataGrid_Bewertungen.Zeile(iRow).Row)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Writes a summary into the grpBewertungen caption; outside monitoring areas the summary is only
  ''' a row count with a singular or plural form.
  ''' </summary>
  Public Sub RefreshStatusBar()
    Dim Score As Integer
    Dim iCount As Integer = 0
    Dim iCountValue As Integer = 0
    Dim iMin As Integer = 0
    Dim iMax As Integer = 0
    Dim iSum As Integer = 0
    Dim dAvg As Double

    If Not Me.IsMonitoringUG Then
      Select Case DataGrid_Bewertungen.AnzahlZeilen
        Case 0
          BewertungenStand = "keine Merkmale"
        Case 1
          BewertungenStand = "1 Merkmal"
        Case Else
          BewertungenStand = CStr(DataGrid_Bewertungen.AnzahlZeilen) & " Merkmale"
      End Select

      Exit Sub
    End If

    If DataGrid_Bewertungen.AnzahlZeilen = 0 Then
      BewertungenStand = "keine Merkmale, keine Bewertungen"
      Exit Sub
    End If

    For iRow As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
      ' Rows with data types 6 through 17 are left out of both counts; only the remaining rows
      ' count as Merkmale.
      Select Case CType(CInt(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iRow, "ID_DataType"), 0)), eFFHDataType)
        Case CType(6, eFFHDataType) To CType(17, eFFHDataType)
          Continue For
      End Select

      iCount += 1

      ' The expert (gutachterlich) rating takes precedence; below 1 it falls back to the computed
      ' rating, and a row that is 0 in both counts as a Merkmal but not as an assessment.
      Score = CInt(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iRow, "Bewertung_Gutachterlich_Grid"), 0))
      If Score < 1 Then
        Score = CInt(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iRow, "Bewertung_Grid"), 0))
      End If
      If Score > 0 Then
        iCountValue += 1
        iSum += Score
        If Score > iMax Then iMax = Score
        ' An iMin of 0 means no value has been seen yet.
        If Score < iMin Or iMin = 0 Then iMin = Score
      End If
    Next

    If iCountValue > 0 Then
      dAvg = iSum / iCountValue
    End If

    ' Example: expert ratings 2, 0, 0 with computed ratings 1, 1, 0 give scores 2, 1 and none, so
    ' iCount is 3 and iCountValue is 2, with average 1.5 and iMax 2. The result is "3 Merkmale, 2
    ' Bewertungen (Durchschnitt: 1.5; Schlechtester Wert: 2)", with the decimal separator taken
    ' from the current culture.
    If iCountValue = 0 Then
      BewertungenStand = CStr(iCount) & " Merkmale, keine Bewertungen"
    ElseIf iCountValue = 1 Then
      BewertungenStand = CStr(iCount) & " Merkmale, " & "1 Bewertung (Durchschnitt: " & CStr(Math.Round(dAvg, 1)) & "; " & "Schlechtester Wert: " & CStr(iMax) & ")"
    Else
      BewertungenStand = CStr(iCount) & " Merkmale, " & CStr(iCountValue) & " Bewertungen (Durchschnitt: " & CStr(Math.Round(dAvg, 1)) & "; " & "Schlechtester Wert: " & CStr(iMax) & ")"
    End If
  End Sub

#End Region

#Region "FormFooter"
  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    Me.Close()
  End Sub
#End Region

#Region "WindowState -> Speichern"
  ''' <summary>
  ''' Saves the window state under cRegistryName so Init can restore it next time; this is skipped
  ''' when Application was never set.
  ''' </summary>
  Private Sub frmShowFFHBewertungen_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
    If _App Is Nothing Then Return

    _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
  End Sub
#End Region

#Region "Kopfknopf"
  Private Sub cmdShowParameterInfos_Click()
    ' Toggles the persisted switch; the property setter saves it and redraws the layout.
    Me.IsShowParameterInfos = Not Me.IsShowParameterInfos
  End Sub
#End Region

#Region "Form Shown"
  Private Sub frmShowFFHLRTBewertungen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' Restyles the rows once the form is on screen, after any loading that the property setters
    ' triggered before it was shown.
    Call RefreshRowStyle()
  End Sub
#End Region

#Region "Private Methods"
  Private WriteOnly Property BewertungenStand As String
    Set(value As String)
      ' Appending "" turns Nothing into an empty caption.
      grpBewertungen.Text = value & ""
    End Set
  End Property

  Private Sub CreateHeaderButtons()
    ' The guard makes repeated calls harmless, so the button and its handlers are only ever added
    ' once.
    If cmdShowParameterInfos IsNot Nothing Then Return

    'Kopfknopf Parameterinfos anzeigen
    cmdShowParameterInfos = NeuerKopfknopf("Merkmalsinformationen anzeigen", True)

    'Knöpfe dem Panel "oben rechts" zuweisen
    grpAuswahl.CustomHeaderButtons.Clear()
    grpAuswahl.CustomHeaderButtons.Add(cmdShowParameterInfos)

    ' Click, Checked and Unchecked all go to one handler, which ignores events raised while
    ' KnopfSetzen is changing the state.
    AddHandler grpAuswahl.CustomButtonClick, AddressOf HeaderButton_Click
    AddHandler grpAuswahl.CustomButtonChecked, AddressOf HeaderButton_Click
    AddHandler grpAuswahl.CustomButtonUnchecked, AddressOf HeaderButton_Click
  End Sub

  ''' <summary>
  ''' The caption doubles as the tooltip but is not shown, because only the image is displayed; when
  ''' bUmschalter is set, the button uses the CheckButton style so it keeps a checked state.
  ''' </summary>
  Private Function NeuerKopfknopf(sToolTip As String, bUmschalter As Boolean) As GroupBoxButton
    Dim cmdKnopf As New GroupBoxButton

    With cmdKnopf
      .Caption = sToolTip
      .ToolTip = sToolTip
      .UseCaption = False '<- Umschalten auf bilder anzeigen
      .UseImage = True
      .Visible = True
      If bUmschalter Then .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
    End With

    Return cmdKnopf
  End Function

  ''' <summary>
  ''' True only while KnopfSetzen is changing a button's checked state.
  ''' </summary>
  Private _SetztKnopfSelbst As Boolean = False
  Private Sub HeaderButton_Click(ByVal sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
    If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

    'Reaktion auf das Click-Event ausstellen, wenn die Änderung nicht durch den Benutzer erfolgte
    If _SetztKnopfSelbst = True Then Exit Sub

    ' Only the parameter-info button triggers an action; any other button is ignored.
    If e.Button Is cmdShowParameterInfos Then
      cmdShowParameterInfos_Click()
    End If
  End Sub

  Private Function PanelSichtbar(oSplitter As DevExpress.XtraEditors.SplitContainerControl, iPanel As Integer) As Boolean
    If oSplitter Is Nothing Then Return False
    If iPanel = 1 Then
      Return Not (oSplitter.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2)
    Else
      Return Not (oSplitter.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1)
    End If
  End Function

  ''' <summary>
  ''' Showing a panel sets Both; hiding panel 1 leaves Panel2 alone, and hiding any other panel
  ''' leaves Panel1 alone; the property is assigned only when the value actually changes.
  ''' </summary>
  Private Sub PanelSichtbarSetzen(oSplitter As DevExpress.XtraEditors.SplitContainerControl, iPanel As Integer, bSichtbar As Boolean)
    If oSplitter Is Nothing Then Exit Sub
    Dim eFall As DevExpress.XtraEditors.SplitPanelVisibility
    If bSichtbar Then
      eFall = DevExpress.XtraEditors.SplitPanelVisibility.Both
    Else
      If iPanel = 1 Then
        eFall = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
      Else
        eFall = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
      End If

    End If
    If oSplitter.PanelVisibility <> eFall Then
      oSplitter.PanelVisibility = eFall
    End If
  End Sub

  ''' <summary>
  ''' Needs both _App's image resources and the button; if either is missing it does nothing, which
  ''' is why Init calls it.
  ''' </summary>
  Private Sub SetzeKopfsymbole()
    If _App Is Nothing Then Return
    If cmdShowParameterInfos Is Nothing Then Exit Sub

    cmdShowParameterInfos.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Info)
  End Sub

  ''' <summary>
  ''' Nothing happens when the state already matches. The Try/Finally resets the flag even if the
  ''' setter throws, so later user clicks are not ignored for good.
  ''' </summary>
  Private Sub KnopfSetzen(oKnopf As GroupBoxButton, bChecked As Boolean)
    If oKnopf Is Nothing Then Exit Sub
    If oKnopf.Checked = bChecked Then Exit Sub

    Try
      _SetztKnopfSelbst = True
      oKnopf.Checked = bChecked
    Finally
      _SetztKnopfSelbst = False
    End Try
  End Sub
#End Region

End Class
End Namespace
