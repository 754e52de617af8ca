' Part of a DevExpress user control that shows and edits the Bewertungen of one LRT at one Ort. It
' keeps the Ort context-menu entries enabled only while the matching Ort GUID is set, and sizes
' the splitter so the Gesamtbewertung grid fits its rows. It also copies Bewertungsmerkmale from
' an earlier Berichtszeitraum, shows the change log of a criterion, builds an aggregation dialog
' from the grid rows, toggles display options and reports Ort and Bewertung errors. Height fitting
' runs directly from resize and row-count events and again later through BeginInvoke. These calls
' share the flags _HoeheLaeuft and _HoeheNachgereicht and the retry counter _HoeheVersuche.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils.Menu
Imports Standard = NORNERIO.Standard
Imports StdBase = NORNERIO.Standard.BaseClasses
Imports StdDialogs = NORNERIO.Standard.Dialogs
Imports StdComps = NORNERIO.Standard.Components
Imports StdExtensions = NORNERIO.Standard.Components.Extensions
Imports StdCtrlsDevEx = NORNERIO.Standard.Controls.DevEx
Imports StdFormsDevEx = NORNERIO.Standard.Components.Forms.DevEx


Namespace DevEx
Partial Public Class FFHLRT_Bewertungen
  Inherits Standard.Controls.DevEx.ctlBase

#Region "Ortskontextmenü"

  ''' <summary>
  ''' Returns Nothing while no edit menu exists. Otherwise the enabled state is refreshed first, so
  ''' a caller that shows the menu itself still sees entries that match the current Ort GUIDs.
  ''' </summary>
  Public Function BearbeitenMenue() As DXPopupMenu
    If _ContextMenu_Edit Is Nothing Then
      Return Nothing
    Else
      OrtsmenuesFreigeben()
      Return _ContextMenu_Edit
    End If
  End Function

  Private Sub Map_BeforePopup(ByVal sender As System.Object, ByVal e As EventArgs) Handles _ContextMenu_Map.BeforePopup
    OrtsmenuesFreigeben()
  End Sub

  Private Sub Edit_BeforePopup(ByVal sender As System.Object, ByVal e As EventArgs) Handles _ContextMenu_Edit.BeforePopup
    OrtsmenuesFreigeben()
  End Sub

  ''' <summary>
  ''' The UG entries in both menus follow GUID_Ort_UG, and the TG entries follow GUID_Ort_TF. Both
  ''' popups call this from BeforePopup, so the state is recomputed each time a menu opens.
  ''' </summary>
  Private Sub OrtsmenuesFreigeben()
    Dim bUGGesetzt As Boolean = OrtGesetzt(GUID_Ort_UG)
    Dim bTFGesetzt As Boolean = OrtGesetzt(GUID_Ort_TF)
    _MenuHelferMap.Eintrag(cCMenu_Map_UG).Enabled = bUGGesetzt
    _MenuHelferMap.Eintrag(cCMenu_Map_TG).Enabled = bTFGesetzt
    _MenuHelferEdit.Eintrag(cCMenu_Edit_UG).Enabled = bUGGesetzt
    _MenuHelferEdit.Eintrag(cCMenu_Edit_TG).Enabled = bTFGesetzt
  End Sub

  Private Overloads Function OrtGesetzt(ByVal sGUID As String) As Boolean
    ' Nothing, a blank string and the text of Guid.Empty all count as "not set". Every other value
    ' counts as set.
    If sGUID Is Nothing OrElse sGUID.Trim = "" OrElse StdComps.clsGlobalFunctions.GUID_Equal(sGUID, Guid.Empty.ToString) Then
      Return False
    Else
      Return True
    End If
  End Function

#End Region

#Region "Höhe Texte und Gesamtbewertung"

  ''' <summary>
  ''' Queues one deferred call to HoeheGesamtbewertungAnpassen behind the pending window messages.
  ''' It needs a window handle, because BeginInvoke cannot post without one. _HoeheNachgereicht
  ''' merges repeated requests into a single pending call. The flag is cleared before the deferred
  ''' call runs, so that call may queue another one. The flag is also cleared when posting fails, so
  ''' later requests are not blocked.
  ''' </summary>
  Private Sub HoeheGesamtbewertungNachreichen()
    If Not IsHandleCreated Then Exit Sub
    If _HoeheNachgereicht Then Exit Sub
    _HoeheNachgereicht = True
    Try
      BeginInvoke(New Action(Sub()
                               _HoeheNachgereicht = False
                               HoeheGesamtbewertungAnpassen()
                             End Sub))
    Catch ex As Exception
      _HoeheNachgereicht = False
    End Try
  End Sub

  Private Sub DataGrid_Gesamtbewertung_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles DataGrid_Gesamtbewertung.Resize
    HoeheGesamtbewertungAnpassen()
  End Sub

  ''' <summary>
  ''' Führt die Layouttänze durch
  ''' </summary>
  Private Sub LayoutNachziehen()
    ' The padding is changed twice and ends where it started. Each change forces the panel to redo
    ' its layout, which assigning an unchanged value would not do.
    SplitterGrid.Panel2.Padding = New Padding(0, 0, 1, 0)
    SplitterGrid.Panel2.Padding = New Padding(0, 0, 0, 0)
  End Sub

  Private Sub DataGrid_Gesamtbewertung_ZeilenzahlGeaendert() Handles DataGrid_Gesamtbewertung.ZeilenzahlGeaendert
    ' The height is fitted now and again after the grid has processed the new rows, when
    ' BenoetigteHoehe may have changed.
    HoeheGesamtbewertungAnpassen()
    HoeheGesamtbewertungNachreichen()
  End Sub

  Private Sub SplitterGrid_Resize(sender As Object, e As EventArgs) Handles SplitterGrid.Resize
    HoeheGesamtbewertungAnpassen()
  End Sub

  ''' <summary>
  ''' Passt die Höhe der Gesamtbewertungen den Datenmengen an
  ''' </summary>
  Private Sub HoeheGesamtbewertungAnpassen()
    ' Setting SplitterPosition raises resize events that call back into this method. This flag
    ' stops that re-entry.
    If _HoeheLaeuft Then Exit Sub
    If Not PanelSichtbar(SplitterGrid, 2) Then Exit Sub

    ' The unmodified required height is kept so it can be compared with the real grid height
    ' further down.
    Dim iGewHoeheSoll = DataGrid_Gesamtbewertung.BenoetigteHoehe
    Dim iGewHoehe = iGewHoeheSoll

    ' Ggf. Rand berücksichtigen
    If iGewHoehe <= 0 Then
      ' A required height of zero or less means the grid has not measured its rows yet. The method
      ' retries later, at most five times, and the counter is reset only once a fit leaves enough
      ' room.
      If _HoeheVersuche < 5 Then
        _HoeheVersuche += 1
        HoeheGesamtbewertungNachreichen()
      End If
      Exit Sub
    Else
      ' The border is the group box height minus the grid height. For example, a group of 180
      ' around a grid of 150 adds 30 to the target height.
      Dim iRand = grpGesamtbewertung.Height - DataGrid_Gesamtbewertung.Height
      If iRand > 0 Then iGewHoehe += iRand
    End If

    ' Sicherstellen, dass GRID GEW größer als LinienHöhe 
    Dim iHoeheSonder = SplitterGrid.Height - iGewHoehe - SplitterGrid.SplitterBounds.Height
    Dim iMinHoehe = LogicalToDeviceUnits(cMindesthoeheBewertungen)
    Dim iSonderZuKlein = iHoeheSonder < iMinHoehe

    If iSonderZuKlein Then
      ' Caps the grid so the other panel keeps its minimum. With the numbers above and a minimum
      ' of 100, the target becomes 400 - 100 - 5 = 295.
      iGewHoehe = SplitterGrid.Height - iMinHoehe - SplitterGrid.SplitterBounds.Height
      If _HoeheVersuche < 5 Then
        _HoeheVersuche += 1
        HoeheGesamtbewertungNachreichen()
      End If
    Else
      _HoeheVersuche = 0
    End If

    ' A vertical scrollbar is only offered when the grid was capped and so cannot show every row.
    ' The property is written only when it differs from the current value.
    Dim eZeigeScrollbar = If(iSonderZuKlein, StdCtrlsDevEx.GridEx.eBildlauf.BeiBedarf, StdCtrlsDevEx.GridEx.eBildlauf.Aus)
    If DataGrid_Gesamtbewertung.BildlaufSenkrecht <> eZeigeScrollbar Then
      DataGrid_Gesamtbewertung.BildlaufSenkrecht = eZeigeScrollbar
    End If

    ' A target of zero or less happens when the splitter is smaller than the minimum plus the bar.
    ' In that case the splitter is left alone.
    If iGewHoehe > 0 Then
      If iGewHoehe = SplitterGrid.SplitterPosition Then
        ' The position is already right, but the grid is still shorter than it needs to be, so
        ' only a layout pass is forced.
        If DataGrid_Gesamtbewertung.Height < iGewHoeheSoll Then LayoutNachziehen()
      Else
        Try
          ' The Try/Finally clears the guard even if setting the position throws.
          _HoeheLaeuft = True
          SplitterGrid.SplitterPosition = iGewHoehe
          LayoutNachziehen()
        Finally
          _HoeheLaeuft = False
        End Try
      End If
    End If
  End Sub

  Private Sub FFH_Bewertungen_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
    ' Same double padding change as in LayoutNachziehen, here on Panel1, followed by a deferred
    ' height fit.
    SplitterGrid.Panel1.Padding = New Padding(0, 0, 1, 0)
    SplitterGrid.Panel1.Padding = New Padding(0, 0, 0, 0)
    HoeheGesamtbewertungNachreichen()
  End Sub

#End Region

#Region "Copy Bewertungen"

  Private Sub cmdCopy_Click()
    CopyBewertungen()
  End Sub

  ''' <summary>
  ''' Saves pending edits first and offers the earlier Berichtszeiträume that have Bewertungen for
  ''' this LRT and Ort. After the user picks one and confirms any overwrite, it copies into _Jahr,
  ''' reloads the grid and reports the counts.
  ''' </summary>
  Public Sub CopyBewertungen()
    Dim dsJahre As DataSet
    Dim iJahr As Integer
    Dim sbSQL As New System.Text.StringBuilder
    Dim lstJahre As New SortedSet(Of Integer)
    Store(True)
    Dim eRegion As clsEnums.eBioGeogrRegion
    Dim iArtenNichtUebernommen As Integer
    Dim sMeldung As String

    Using dlgInput As New StdCtrlsDevEx.frmInput()
      With dlgInput
        .IsHeaderVisible = True
        .Text = _App.Version.AppTitle
        .HeaderText = "Bewertungsmerkmale übernehmen"
        .InputType = StdCtrlsDevEx.frmInput.eInputType.ComboBox
        .ClearItems()
      End With

      sbSQL.Append("SELECT DISTINCT tblFFHLRTBewertung.Jahr AS Jahr FROM tblFFHLRTBewertung ")
      sbSQL.Append("LEFT OUTER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
      sbSQL.Append("WHERE ")
      sbSQL.Append("tblFFHKBSLRT.ID_LRT=" & ID_LRT & " AND tblFFHLRTBewertung.GUID_Ort=" & StdComps.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True))
      ' The flag column name is built from the Bundesland number, so only criteria flagged for the
      ' current Bundesland and visible are counted.
      sbSQL.Append("AND tblFFHKBSLRT.Flag_" & CInt(Application.System.Bundesland) & "=1 ")
      sbSQL.Append("AND tblFFHKBSLRT.Flag_Visible=1 ")
      sbSQL.Append("ORDER BY tblFFHLRTBewertung.Jahr")
      dsJahre = _App.Database.GetDataset(sbSQL.ToString)

      For Each drJahr As DataRow In dsJahre.Tables(0).Rows
        iJahr = CInt(StdComps.clsGlobalFunctions.NZ(drJahr("Jahr"), 0))
        ' Each year is mapped to the end year of its Berichtszeitraum. Several years of one period
        ' therefore collapse into one entry, and the SortedSet keeps the entries ascending.
        iJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr)
        If lstJahre.Contains(iJahr) Then Continue For
        ' The period that contains the year being edited is skipped, because it would copy onto
        ' itself.
        If iJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr) Then Continue For
        lstJahre.Add(iJahr)
      Next
      dsJahre.Dispose()

      For Each iJahr In lstJahre
        dlgInput.AddItem(iJahr, "aus Berichtszeitraum " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(iJahr) & " bis " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr) & " übernehmen")
      Next

      ' Preselects the latest period. On an empty set, ElementAtOrDefault(-1) yields 0, so the
      ' value becomes "0".
      dlgInput.Value = CStr(lstJahre.ElementAtOrDefault(lstJahre.Count - 1))
      If dlgInput.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub
      iJahr = CInt(dlgInput.Value)
    End Using

    ' This checks the target year _Jahr, not the chosen source year.
    If _App.NetObjects.Functions.Exist_tblFFHLRTBewertung(_App, ID_LRT, GUID_Ort, _Jahr) Then
      If StdCtrlsDevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Vorhandene Daten ersetzen?", "Für das angegebene Jahr sind bereits Daten in der Datenbank enthalten." & vbCrLf & vbCrLf & "Möchten Sie diese Daten wirklich ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
    End If

    eRegion = Ort.BioGeoReg_ID_Ort_FFH_BfN
    ' Uses the region of the Ort's BfN assignment and falls back to the region derived from
    ' coordinates when that one is Unbekannt.
    If eRegion = clsEnums.eBioGeogrRegion.Unbekannt Then eRegion = Ort.BioGeoReg_Coords

    iArtenNichtUebernommen = 0
    Dim iAnzahl As Integer = _App.NetObjects.Functions.Copy_tblFFHLRTBewertungen(_App, ID_LRT, GUID_Ort, iJahr, _Jahr, Application.System.Bundesland, eRegion, iArtenNichtUebernommen)
    ' Reloaded before the message so the grid already shows the copied rows.
    ReloadData()

    Select Case iAnzahl
      Case 0
        sMeldung = "Es konnte kein Bewertungsmerkmal übernommen werden."
      Case 1
        sMeldung = "Es wurde 1 Bewertungsmerkmal übernommen."
      Case Else
        sMeldung = "Es wurden " & iAnzahl & " Bewertungsmerkmale übernommen."
    End Select

    Select Case iArtenNichtUebernommen
      Case 0
      Case 1
        sMeldung &= vbCrLf & vbCrLf & "Es konnte 1 Art nicht übernommen werden, da sie in diesem Berichtszeitraum nicht gültig ist."
      Case Else
        sMeldung = sMeldung & vbCrLf & vbCrLf & "Es konnten " & iArtenNichtUebernommen & " Arten nicht übernommen werden, da sie in diesem Berichtszeitraum nicht gültig sind."
    End Select

    StdCtrlsDevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Bewertungsmerkmale übernommen", sMeldung, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
  End Sub

#End Region

#Region "Logs"

  ''' <summary>
  ''' Shows the change log of the criterion in the given row, newest entry first, in a read-only
  ''' table dialog. Rows without a numeric ID_KBSLRT of at least 1 show nothing.
  ''' </summary>
  Public Sub ShowKBSLogs(ByVal Zeilennummer As Integer)
    Dim i2AS_KBSLRT As Integer = 0
    Dim sTitel As String = ""
    Dim datasetKriterien_Info As DataSet = Nothing
    If DataGrid_Bewertungen.Zeile(Zeilennummer).Row Is Nothing Then Exit Sub

    If StdBase.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBSLRT")) Then
      i2AS_KBSLRT = DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBSLRT")
    End If

    sTitel = CType(DataGrid_Bewertungen.Wert(Zeilennummer, "Kriterium"), String)

    If i2AS_KBSLRT < 1 Then Exit Sub
    datasetKriterien_Info = _App.Database.GetDataset("SELECT Datum AS Datum, LogText AS LogText FROM tblFFHKBSLRTLog WHERE ID_KBSLRT=" & CType(i2AS_KBSLRT, String) & " ORDER BY Datum DESC")

    If datasetKriterien_Info Is Nothing Then Exit Sub

    Using dlgShowTable As New StdFormsDevEx.frmShowTable()

      With dlgShowTable.GridGroupingEx
        .AppTitle = _App.Version.AppTitle
        .InternContextmenuOnHeaders_ShowColumnSelector = False
        .InternContextmenuOnHeaders_ShowRemoveColumn = False
        .InternContextmenuOnHeaders_Enabled = False
        .MultiSelect = True
        .IsUseAlternatingRowColor = True
        .IsUseGridLines = True
        .IsReadOnly = True
        .FixedColumnWidths_Set("Datum", 100)
        .ColumnCaptions_Set("LogText", "Protokolleintrag")
        ' The data source is bound between BeginUpdate and EndUpdate. Column widths are fitted
        ' afterwards, so they are based on the loaded rows.
        .BeginUpdate()
        .SetDataSource(datasetKriterien_Info.Tables(0), True, True)
        .EndUpdate(True)
        .Refresh()
        .SetColumnWidthsResizeToFit(500, True)
      End With

      ' A blank criterion name falls back to a fixed heading.
      If sTitel.Trim = "" Then sTitel = "Bewertungskriterium"
      With dlgShowTable
        .Text = "Änderungsprotokoll"
        .Heading = sTitel
        .AnzahlAnzeigen(datasetKriterien_Info.Tables(0).Rows.Count)
        .ShowDialog(Me)
      End With

    End Using
    datasetKriterien_Info.Dispose()

  End Sub

#End Region

#Region "Buttons oben"

  ''' <summary>
  ''' Collects the grid rows into a clsFFHLRTAggregation and shows the resulting partial and overall
  ''' ratings in a dialog. Rows with ID_DataType 6 to 21 and the Gesamtbewertung row are left out.
  ''' The three group total rows also record their Gutachterlich rating and are still added.
  ''' </summary>
  Private Sub cmdAggregationBundesland_Click()
    Using dlgAggregation As New frmFFHLRTAggregation()
      Dim oAggregation As clsFFHLRTAggregation
      Dim iID_KBSLRT, iID_KBSLRTGruppe, iID_Mapping, iID_DataType, iBewertung, iBewertungGutachterlich As Integer
      Dim sIDsRequired As String = ""
      oAggregation = New clsFFHLRTAggregation

      For iZeile As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
        iID_DataType = CInt(StdComps.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iZeile, "ID_DataType"), 0))
        iID_KBSLRT = CInt(StdComps.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iZeile, "ID_KBSLRT"), 0))
        iID_KBSLRTGruppe = CInt(StdComps.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iZeile, "ID_KBSLRTGruppe"), 0))
        iID_Mapping = CInt(StdComps.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iZeile, "ID_Mapping"), 0))
        iBewertung = CInt(StdComps.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iZeile, "Bewertung_Grid"), 0))
        iBewertungGutachterlich = CInt(StdComps.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iZeile, "Bewertung_Gutachterlich_Grid"), 0))
        sIDsRequired = CStr(StdComps.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iZeile, "IDs_Required"), ""))
        ' A row without IDs_Required falls back to its own ID_KBSLRT.
        If sIDsRequired.Trim = "" Then sIDsRequired = iID_KBSLRT.ToString.Trim

        Select Case iID_DataType
          Case 6 To 21
            Continue For
        End Select

        ' The Case values are computed at run time and tried in order. The first ID that matches
        ' wins, and rows matching none are added unchanged.
        Select Case iID_KBSLRT
          Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
            oAggregation.Gutachterlich_Art = iBewertungGutachterlich
          Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
            oAggregation.Gutachterlich_Hab = iBewertungGutachterlich
          Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Beeintraechtigungen)
            oAggregation.Gutachterlich_Beein = iBewertungGutachterlich
          Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung)
            Continue For
        End Select

        oAggregation.AddBewertung(sIDsRequired, iID_KBSLRTGruppe, iID_DataType, iBewertung, iBewertungGutachterlich)
      Next

      With dlgAggregation
        .Application = _App
        ' The caption is the LRT text from MemoryData, with "; " and the UG Ortsbezeichnung
        ' appended when an UG Ort exists.
        .Caption = StdCtrlsDevEx.Beschriftung.Wortgetreu(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.FFHLRT, CStr(_ID_LRT), clsEnums.eSprache.German) & If(Ort_UG Is Nothing, "", "; " & Ort_UG.Ortsbezeichnung))
        .Bewertung_Arteninventar = oAggregation.BewertungArteninventar
        .Bewertung_Habitatstrukturen = oAggregation.BewertungHabitat
        .Bewertung_Beeintraechtigung = oAggregation.BewertungBeeintraechtigung
        .Bewertung_Gesamtbewertung = oAggregation.BewertungGesamt
        .RefreshGrid()
        .ShowDialog(Me)
      End With
    End Using
  End Sub

  Private Sub DataGrid_Bewertungen_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DataGrid_Bewertungen.MouseDown
    Dim oControls As StdComps.clsControls = New StdComps.clsControls
    oControls.SetMouseButtonSelection(sender, e)
  End Sub

  Private Sub cmdGesamtbewertungen_Click()
    IsShowGesamtbewertungen = Not IsShowGesamtbewertungen
  End Sub

  Private Sub cmdParameterInfos_Click()
    IsShowParameterInfos = Not IsShowParameterInfos
  End Sub

  Private Sub cmdShowPDF_Click()
    ShowFFHPDF()
  End Sub

  Private Sub cmdOtherData_Click()
    ShowOtherData()
  End Sub

  Private Sub cmdEmptyData_Click()
    IsShowEmptyParameters = Not IsShowEmptyParameters
  End Sub

  Private Sub cmdZusatzinfos_Click()
    IsShowZusatzinfos = Not IsShowZusatzinfos
  End Sub

  Private Sub DataGrid_Bewertungen_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles DataGrid_Bewertungen.CellDoubleClick
    ' Negative row indexes are skipped.
    If RowIndex < 0 Then Exit Sub
    ' Column names are trimmed and compared in lower case. Double-clicks on any other column do
    ' nothing.
    Select Case DataGrid_Bewertungen.ColumnName(ColumnIndex).Trim.ToLower
      Case "Artenliste_Anzahl".ToLower
        EditArten(RowIndex)
      Case "Img_Gutachterlich_Begruendung".ToLower
        EditGutachterlichBegruendung(RowIndex)
      Case "Img_Bemerkung".ToLower
        EditBemerkung(RowIndex)
      Case "Kriterium".ToLower
        ShowParameterBewertungsInfo(RowIndex)
    End Select
  End Sub

  Private Sub DataGrid_Gesamtbewertung_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles DataGrid_Gesamtbewertung.CellDoubleClick
    If RowIndex < 0 Then Exit Sub
    EditGutachterlichBegruendungGesamtbewertung(RowIndex)
  End Sub

  Private Sub DataGrid_Gesamtbewertung_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DataGrid_Gesamtbewertung.MouseDown
    Dim oControls As StdComps.clsControls = New StdComps.clsControls
    oControls.SetMouseButtonSelection(sender, e)
  End Sub

#End Region

#Region "Fehler und Gruppentitel"

  Private Sub cmdHasErrors_Click()
    ZeigeOrtsfehler()
  End Sub

  Public ReadOnly Property Ortsfehler As String
    Get
      Return _Ortsfehler
    End Get
  End Property

  Public Sub ZeigeOrtsfehler()
    ' Exits when there is no error text, so an empty message box is never shown.
    If _Ortsfehler.Trim = "" Then Exit Sub
    _App.ShowMsgBox_Error("Ortsangaben fehlerhaft", _Ortsfehler.Trim)
  End Sub

  Private Sub cmdHasErrorsBewertungen_Click()
    If Not cmdHasErrorsBewertungen.Visible Then Exit Sub
    ' The error text of the Bewertungen is kept in the button's Tag and is shown only while the
    ' button is visible.
    If CStr(cmdHasErrorsBewertungen.Tag).Trim = "" Then Exit Sub
    _App.ShowMsgBox_Error("Bewertungen fehlerhaft", CStr(cmdHasErrorsBewertungen.Tag).Trim)
  End Sub

  Private Sub _FormInfo_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles _FormInfo.Closed
    ' The closed info form is disposed and the reference cleared, so the next request builds a new
    ' form.
    If _FormInfo IsNot Nothing Then
      _FormInfo.Dispose()
      _FormInfo = Nothing
    End If
  End Sub

  Private WriteOnly Property BewertungenTitel As String
    Set(value As String)
      ' Nothing is stored as an empty string, and the group title is rebuilt on every assignment.
      _BewertungenTitel = If(value, "")
      ZeigeGruppentitel()
    End Set
  End Property

  Private WriteOnly Property BewertungenStand As String
    Set(value As String)
      _BewertungenStand = If(value, "")
      ZeigeGruppentitel()
    End Set
  End Property

  Private Sub ZeigeGruppentitel()
    If _BewertungenStand.Trim = "" Then
      grpBewertungen.Text = _BewertungenTitel
    Else
      ' Trimming removes spaces and dashes at both ends. For example, an empty title with Stand
      ' "X" gives "— X", which is trimmed to "X".
      grpBewertungen.Text = (_BewertungenTitel & " — " & _BewertungenStand).Trim(" "c, "—"c, " "c)
    End If
  End Sub

#End Region

End Class
End Namespace
