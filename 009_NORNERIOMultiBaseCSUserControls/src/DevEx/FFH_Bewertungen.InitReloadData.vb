' Sets up and refreshes a user control that shows data for a study area (Ort_UG) and an optional
' sub-area (Ort_TF), with an info grid, a map and two assessment grids. InitControl runs once,
' guarded by _IsInit. It configures the map viewer and both grids, then calls ContextMenu_Init,
' which sends every menu entry to the single Menu_Clicked handler. ReloadData rebuilds the
' location panel, the map, both assessment grids and the buttons in that order, then records
' DataKey in _Last_DataKey. RefreshData_Ort disposes the cached _Ort_UG and _Ort_TF objects and
' redraws only the location panel and the map. In both paths ReloadData_Ortsdaten, which reads the
' Ort_UG and Ort_TF properties, runs before ReloadData_Map, which reads the fields _Ort_UG and
' _Ort_TF.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Imports NetTopologySuite.Geometries

Namespace DevEx
  Partial Public Class FFH_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region " Konstanten / Menüs / Toolstrip "

    ''' <summary>
    ''' Builds five context menus: map, edit, observation, the Bewertungen grid menu and the
    ''' Gesamtbewertung grid menu. Every entry uses Menu_Clicked as its handler, so the constant
    ''' passed as the second argument is all that tells the entries apart. Keep each constant unique
    ''' when adding entries. InitControl calls this behind its _IsInit guard.
    ''' </summary>
    Private Sub ContextMenu_Init()

      ' The map, edit and observation menus are created with the control itself as owner. The two
      ' list menus further down are created for their grids instead.
      _ContextMenu_Map = _MenuHelferMap.MenueAnlegen(Me)
      _ContextMenu_Map = _MenuHelferMap.MenueAnlegen(Me)

      ' The study-area and sub-area display entries differ only in their constant, cCMenu_Map_UG
      ' versus cCMenu_Map_TG.
      _MenuHelferMap.EintragAnlegen(_ContextMenu_Map, cCMenu_Map_UG, "Untersuchungsgebiet anzeigen", Nothing, "Untersuchungsgebiet anzeigen", AddressOf Menu_Clicked)
      _MenuHelferMap.EintragAnlegen(_ContextMenu_Map, cCMenu_Map_TG, "Teilgebiet anzeigen", Nothing, "Teilgebiet anzeigen", AddressOf Menu_Clicked)


      _ContextMenu_Edit = _MenuHelferEdit.MenueAnlegen(Me)
      _ContextMenu_Edit = _MenuHelferEdit.MenueAnlegen(Me)

      _MenuHelferEdit.EintragAnlegen(_ContextMenu_Edit, cCMenu_Edit_UG, "Untersuchungsgebiet bearbeiten", Nothing, "Untersuchungsgebiet bearbeiten", AddressOf Menu_Clicked)
      _MenuHelferEdit.EintragAnlegen(_ContextMenu_Edit, cCMenu_Edit_TG, "Teilgebiet bearbeiten", Nothing, "Teilgebiet bearbeiten", AddressOf Menu_Clicked)


      _ContextMenu_Beobachtung = _MenuHelferBeobachtung.MenueAnlegen(Me)
      _ContextMenu_Beobachtung = _MenuHelferBeobachtung.MenueAnlegen(Me)

      ' The study-area block has three direct entries: a normal observation, a negative record and
      ' a species that was not mapped. A category submenu follows them.
      _MenuHelferBeobachtung.EintragAnlegen(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_UG_FFH, "Beobachtung zum Untersuchungsgebiet erfassen", Nothing, "Beobachtung zum Untersuchungsgebiet erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_UG_FFH_Negativnachweis, "Negativnachweis zum Untersuchungsgebiet erfassen", Nothing, "Negativnachweis zum Untersuchungsgebiet erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_UG_FFH_NichtKartiert, "Nicht kartierte Art zum Untersuchungsgebiet erfassen", Nothing, "Nicht kartierte Art zum Untersuchungsgebiet erfassen", AddressOf Menu_Clicked)

      ' UntermenuAnlegen returns the submenu item. The seven category entries below are added to
      ' that item, not to the top-level menu. Each Kategorie_1 to Kategorie_7 constant is paired
      ' with one label and one 16x16 icon.
      Dim _menuItem_UG_Beibeobachtung As DevExpress.Utils.Menu.DXSubMenuItem = _MenuHelferBeobachtung.UntermenuAnlegen(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung, "Beibeobachtung zum Untersuchungsgebiet erfassen", Nothing)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_UG_Beibeobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_1, "Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Amphi_1_16x16_32Bit), "Amphibien/Reptilien als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_UG_Beibeobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_2, "Fische", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Fish_1_16x16_32Bit), "Fische als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_UG_Beibeobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_3, "Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mammal_1_16x16_32Bit), "Säugetiere als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_UG_Beibeobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_4, "Vögel", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.bird_1_16x16_32Bit), "Vögel als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_UG_Beibeobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_5, "Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.wirbellose_1_16x16_32Bit), "Wirbellose als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_UG_Beibeobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_6, "Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.plants_1_16x16_32Bit), "Pflanzen als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_UG_Beibeobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_7, "Pilze", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Pilz_1_16x16_32Bit), "Pilze als Beibeobachtung erfassen", AddressOf Menu_Clicked)

      ' Called after the study-area entries and before the sub-area entries, which splits the
      ' observation menu into these two blocks.
      _MenuHelferBeobachtung.TrennerSetzen(0)

      ' The sub-area block mirrors the study-area block entry for entry. Its constants are
      ' separate, which is the only way Menu_Clicked can know which area the user meant.
      _MenuHelferBeobachtung.EintragAnlegen(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_TG_FFH, "Beobachtung zum Teilgebiet hinzufügen", Nothing, "Beobachtung zum Teilgebiet hinzufügen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_TG_FFH_Negativnachweis, "Negativnachweis zum Teilgebiet erfassen", Nothing, "Negativnachweis zum Teilgebiet erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_TG_FFH_NichtKartiert, "Nicht kartierte Art zum Teilgebiet erfassen", Nothing, "Nicht kartierte Art zum Teilgebiet erfassen", AddressOf Menu_Clicked)

      ' Second category submenu, using the same labels and icons as the study-area one but the TG
      ' category constants.
      Dim _menuItem_TG_Beibeobachtung As DevExpress.Utils.Menu.DXSubMenuItem = _MenuHelferBeobachtung.UntermenuAnlegen(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung, "Beibeobachtung zum Teilgebiet erfassen", Nothing)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_TG_Beibeobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_1, "Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Amphi_1_16x16_32Bit), "Amphibien/Reptilien als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_TG_Beibeobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_2, "Fische", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Fish_1_16x16_32Bit), "Fische als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_TG_Beibeobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_3, "Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mammal_1_16x16_32Bit), "Säugetiere als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_TG_Beibeobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_4, "Vögel", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.bird_1_16x16_32Bit), "Vögel als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_TG_Beibeobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_5, "Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.wirbellose_1_16x16_32Bit), "Wirbellose als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_TG_Beibeobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_6, "Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.plants_1_16x16_32Bit), "Pflanzen als Beibeobachtung erfassen", AddressOf Menu_Clicked)
      _MenuHelferBeobachtung.EintragAnlegen(_menuItem_TG_Beibeobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_7, "Pilze", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Pilz_1_16x16_32Bit), "Pilze als Beibeobachtung erfassen", AddressOf Menu_Clicked)

      ' Row menu for the assessment grid: edit the expert justification or the remark, show
      ' feature or assessment info, show the change log, or delete the feature's data.
      _ContextMenu_List = _MenuHelferList.MenueAnlegen(DataGrid_Bewertungen)
      _ContextMenu_List = _MenuHelferList.MenueAnlegen(DataGrid_Bewertungen)

      _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Edit_Gutachterlich_Begruendung, "Begründung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Begruendung_1_16x16_32Bit), "Begründung für gutachterliche Bewertung bearbeiten", AddressOf Menu_Clicked)
      _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Edit_Bemerkung, "Bemerkung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.bemerkung_1_16x16_32Bit), "Bemerkung bearbeiten", AddressOf Menu_Clicked)
      _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Show_ParameterInfos, "Merkmalsinformationen anzeigen", Nothing, "Merkmalsinformationen anzeigen", AddressOf Menu_Clicked)
      _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Show_ParameterBewertungsInfo, "Bewertungsinformationen anzeigen", Nothing, "Bewertungsinformationen anzeigen", AddressOf Menu_Clicked)
      _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Show_Logs, "Änderungsprotokoll für das Merkmal anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.log_1_16x16_32Bit), "Änderungsprotokoll für das Merkmal anzeigen", AddressOf Menu_Clicked)
      _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Delete_Bewertung, "Daten zum Merkmal löschen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.delete_1_16x16_32Bit), "Daten zum Merkmal löschen", AddressOf Menu_Clicked)

      ' Assigning ContextMenuDev attaches the menu to the grid. Without this line the menu is
      ' built but never shown.
      DataGrid_Bewertungen.ContextMenuDev = _ContextMenu_List

      ' The overall-assessment grid gets its own menu with a single justification entry. Its
      ' constant differs from the one in the Bewertungen menu, so Menu_Clicked can tell the two
      ' grids apart.
      _ContextMenu_List_Gesamtbewertung = _MenuHelferList_Gesamtbewertung.MenueAnlegen(DataGrid_Gesamtbewertung)
      _ContextMenu_List_Gesamtbewertung = _MenuHelferList_Gesamtbewertung.MenueAnlegen(DataGrid_Gesamtbewertung)

      _MenuHelferList_Gesamtbewertung.EintragAnlegen(_ContextMenu_List_Gesamtbewertung, cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung, "Begründung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Begruendung_1_16x16_32Bit), "Begründung für gutachterliche Bewertung bearbeiten", AddressOf Menu_Clicked)

      DataGrid_Gesamtbewertung.ContextMenuDev = _ContextMenu_List_Gesamtbewertung

    End Sub

#End Region

#Region " Init- / Reload- / Refresh-Funktionen "

    ''' <summary>
    ''' Returns without doing anything while _App is unset, because the grid and map settings below
    ''' read options from _App. Later calls after a completed run also return at once. _IsInit is
    ''' set only on the last line, so a run that throws part way can be retried.
    ''' </summary>
    Private Sub InitControl()

      If _App Is Nothing Then Return
      If _IsInit Then Return

      SetzeKopfsymbole()

      ' The study-area error button stays hidden until ReloadData_Ortsdaten finds check errors.
      cmdHasErrorsOrt.Visible = False
      cmdHasErrorsOrt.Enabled = True

      cmdHasErrorsBewertungen.Visible = False
      cmdHasErrorsBewertungen.Enabled = True

      MapViewer.Dock = DockStyle.Fill
      ' The map viewer fills its container and receives the application object together with
      ' cRegistryName.
      MapViewer.SetApplication(_App, cRegistryName)

      With PropertyGridEx
      End With

      ' Assessment grid: column layout, sizes and filters are fixed, only one row can be selected,
      ' and cells can be edited. Horizontal scrolling is off. Vertical scrolling keeps the grid's
      ' default, unlike the overall-assessment grid below.
      With DataGrid_Bewertungen
        .AllowUserEditColumnPositions = False
        .AllowUserResizeColumns = False
        .AllowUserResizeRows = False
        .AllowUserFilterColumns = False

        .ShowRowHeaders = False

        .MultiSelect = False
        .IsCanEditCell = True

        .BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus
        .RahmenSichtbar = False

        .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
        .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        .SelectionBackColor = _App.System.SelectionColor
      End With

      ' The overall-assessment grid has both scrollbars switched off. Apart from that it uses the
      ' same fixed, single-selection, editable setup and the same font, size and selection colour
      ' from the options.
      With DataGrid_Gesamtbewertung
        .AllowUserEditColumnPositions = False
        .AllowUserResizeColumns = False
        .AllowUserResizeRows = False
        .AllowUserFilterColumns = False

        .ShowRowHeaders = False

        .MultiSelect = False
        .IsCanEditCell = True

        .BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus
        .BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus
        .RahmenSichtbar = False

        .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
        .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        .SelectionBackColor = _App.System.SelectionColor
      End With

      ' Placeholder texts that stay until a year, species and study area have been chosen and the
      ' data is loaded.
      BewertungenTitel = "Zusatzinformationen und Merkmale"

      grpBewertungen.Text = "keine Auswahl für Jahr, Art oder Untersuchungsgebiet"

      cmdCopy.ToolTip = "Bewertungsdaten aus einem anderen Jahr übernehmen"

      ' Builds the menus once the grids are configured; ContextMenu_Init also attaches the two
      ' list menus to these grids.
      ContextMenu_Init()

      RefreshButtons()
      _IsInit = True
    End Sub

    ''' <summary>
    ''' Clears the cached location objects so the study and sub-area are read fresh. The ?. skips
    ''' Dispose when nothing is cached. Only the location panel and the map are rebuilt here; the
    ''' assessment grids, the buttons and _Last_DataKey are left as they are.
    ''' </summary>
    Public Sub RefreshData_Ort()

      _Ort_UG?.Dispose()
      _Ort_UG = Nothing

      _Ort_TF?.Dispose()
      _Ort_TF = Nothing

      ReloadData_Ortsdaten()
      ReloadData_Map()

    End Sub
    ''' <summary>
    ''' Full reload in a fixed order: location info, map, assessment grid (with True), overall
    ''' assessment, then buttons. Cursor.Current shows a wait cursor for the duration.
    ''' </summary>
    Public Sub ReloadData()

      Cursor.Current = Cursors.WaitCursor

      ReloadData_Ortsdaten()
      ReloadData_Map()

      ReloadData_Bewertungen(True)
      ReloadData_Gesamtbewertung()

      RefreshButtons()

      ' Moving the splitter up by one and back down by one leaves its position unchanged. The two
      ' Refresh calls in between make its panels lay out again.
      SplitterOrt.SplitterPosition += 1
      SplitterOrt.Refresh()
      SplitterOrt.SplitterPosition -= 1
      SplitterOrt.Refresh()

      cmdCopy.Visible = True

      ' Records the DataKey this reload was done for. It is set only after every step above has
      ' finished.
      _Last_DataKey = DataKey

      ' Cursor.Current alone does not clear wait cursors set on individual controls. The wait
      ' flags and cursors of the location group, the splitter and the property grid are therefore
      ' reset one by one.
      grpOrtsInfos.UseWaitCursor = False
      SplitterOrt.UseWaitCursor = False
      SplitterOrt.UseWaitCursor = False
      SplitterOrt.Panel1.UseWaitCursor = False
      grpOrtsInfos.UseWaitCursor = False
      PropertyGridEx.UseWaitCursor = False

      grpOrtsInfos.Cursor = Cursors.Default
      SplitterOrt.Cursor = Cursors.Default
      SplitterOrt.Cursor = Cursors.Default
      SplitterOrt.Panel1.Cursor = Cursors.Default
      grpOrtsInfos.Cursor = Cursors.Default
      PropertyGridEx.Cursor = Cursors.Default

      Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region " Private Funktionen "

    ''' <summary>
    ''' Runs the location check for the study area and fills the property grid. Error messages are
    ''' joined by CRLF into the error button's tooltip and into _Ortsfehler; for example, messages A
    ''' and B become A, CRLF, B. _Ortsfehler is cleared first, so no old text remains when there is
    ''' no study area or no error.
    ''' </summary>
    Private Sub ReloadData_Ortsdaten()

      Dim _ErrorItems As List(Of clsFunctions.udtCheckFFHItems) = New List(Of clsFunctions.udtCheckFFHItems)
      Dim _ErrorText As New StringBuilder

      Dim _ErbebXML As String = ""

      _Ortsfehler = ""

      ' Without a study area, _ErrorItems stays the empty list created above. The "Anzahl Fehler"
      ' row therefore cannot appear.
      If Ort_UG Is Nothing Then
        cmdHasErrorsOrt.Visible = False
      Else
        _ErrorItems = _App.NetObjects.Functions.CheckFFHOrt(_App, Ort_UG.GUID_Ort)

        If _ErrorItems.Count = 0 Then
          cmdHasErrorsOrt.Visible = False
        Else
          For Each _ErrorItem As clsFunctions.udtCheckFFHItems In _ErrorItems
            ' The CRLF goes in before every message except the first, so there is no leading or
            ' trailing line break.
            If _ErrorText.Length > 0 Then _ErrorText.Append(vbCrLf)
            _ErrorText.Append(_ErrorItem.ErrorMessage)
          Next

          cmdHasErrorsOrt.Visible = True
          cmdHasErrorsOrt.ToolTip = _ErrorText.ToString
          _Ortsfehler = _ErrorText.ToString
        End If
      End If


      ' UG / TG

      PropertyGridEx.ClearRows()

      ' Layout is suspended while rows are added. It resumes together with a refresh at the end of
      ' the method.
      With PropertyGridEx
        .SuspendLayout()
        .Font = _App.Optionen.ViewSettings.ListFont
      End With

      ' Each row gets its label, its value and the category text. The category text groups the
      ' rows, so study-area rows and sub-area rows appear as separate sections.
      If Ort_UG Is Nothing = False Then
        With PropertyGridEx
          .AddRow("Ortsbezeichnung", Ort_UG.Ortsbezeichnung, True, "Informationen zum Untersuchungsgebiet", "", True)
          .AddRow("Synonyme", Ort_UG.Synonyme, True, "Informationen zum Untersuchungsgebiet", "", True)
          .AddRow("Nummer", Ort_UG.Nummer, True, "Informationen zum Untersuchungsgebiet", "", True)
          ' MTB is nullable. An empty string is shown when it has no value, so the MTB row is
          ' always present.
          If Ort_UG.MTB.HasValue Then
            .AddRow("MTB", Ort_UG.MTB, True, "Informationen zum Untersuchungsgebiet", "", True)
          Else
            .AddRow("MTB", "", True, "Informationen zum Untersuchungsgebiet", "", True)
          End If
          .AddRow("Quadrant", Ort_UG.MTBQ_Text, True, "Informationen zum Untersuchungsgebiet", "", True)
          .AddRow("Bemerkung", Ort_UG.Bemerkung, True, "Informationen zum Untersuchungsgebiet", "", True)
          ' The error count is added only to the study-area section, and only when the check above
          ' returned at least one item.
          If _ErrorItems.Count > 0 Then
            .AddRow("Anzahl Fehler", _ErrorItems.Count, True, "Informationen zum Untersuchungsgebiet", "", True)
          End If

          .AddRow("Lagebeschreibung", Ort_UG.Details.GetWertText(eORTSDetail.Rauminfo_1312.Lagebeschreibung_128).Trim, True, "Informationen zum Untersuchungsgebiet", "", True)

          ' The Erloschen detail is a code that the Select below maps: blank is treated as "0",
          ' "0" shows an empty value, "2" shows "Nein" and "1" shows "Ja" with details. Any other
          ' code adds no Erloschen row.
          _ErbebXML = Ort_UG.Details.GetWert(eORTSDetail.Rauminfo_1312.Erloschen_87)

          If _ErbebXML.Trim = "" Then _ErbebXML = "0"

          Select Case _ErbebXML.Trim
            Case "0"
              .AddRow("Erloschen", "", True, "Informationen zum Untersuchungsgebiet", "", True)

            Case "2"
              .AddRow("Erloschen", "Nein", True, "Informationen zum Untersuchungsgebiet", "", True)

            Case "1"
              ' The builder still holds the joined error messages. They were already copied to the
              ' tooltip and _Ortsfehler, so it is cleared and reused for the details.
              _ErrorText.Clear()

              _ErbebXML = Ort_UG.Details.GetWertText(eORTSDetail.Rauminfo_1312.Erlosch_Grund_123).Trim
              If _ErbebXML.Trim <> "" Then _ErrorText.Append(_ErbebXML)

              _ErbebXML = Ort_UG.Details.GetWertText(eORTSDetail.Rauminfo_1312.Erlosch_Datum_86).Trim
              ' The date is added only when IsDate accepts it, with "; " after a reason. With
              ' reason R and a valid date D the row reads "Ja (R; D)", with only D "Ja (D)", and
              ' with neither just "Ja".
              If IsDate(_ErbebXML) Then
                If _ErrorText.Length > 0 Then _ErrorText.Append("; ")
                _ErrorText.Append(_ErbebXML)
              End If

              If _ErrorText.Length > 0 Then
                .AddRow("Erloschen", "Ja (" & _ErrorText.ToString & ")", True, "Informationen zum Untersuchungsgebiet", "", True)
              Else
                .AddRow("Erloschen", "Ja", True, "Informationen zum Untersuchungsgebiet", "", True)
              End If

          End Select

        End With

      End If

      ' Sub-area section with the same rows as the study area, but without an error count, since
      ' the location check above runs only for the study area.
      If Ort_TF Is Nothing = False Then
        With PropertyGridEx
          .AddRow("Ortsbezeichnung", Ort_TF.Ortsbezeichnung, True, "Informationen zum Teilgebiet", "", True)
          .AddRow("Synonyme", Ort_TF.Synonyme, True, "Informationen zum Teilgebiet", "", True)
          .AddRow("Nummer", Ort_TF.Nummer, True, "Informationen zum Teilgebiet", "", True)
          If Ort_TF.MTB.HasValue Then
            .AddRow("MTB", Ort_TF.MTB, True, "Informationen zum Teilgebiet", "", True)
          Else
            .AddRow("MTB", "", True, "Informationen zum Teilgebiet", "", True)
          End If
          .AddRow("Quadrant", Ort_TF.MTBQ_Text, True, "Informationen zum Teilgebiet", "", True)
          .AddRow("Bemerkung", Ort_TF.Bemerkung, True, "Informationen zum Teilgebiet", "", True)

          .AddRow("Lagebeschreibung", Ort_TF.Details.GetWertText(eORTSDetail.Rauminfo_1312.Lagebeschreibung_128).Trim, True, "Informationen zum Teilgebiet", "", True)

          _ErbebXML = Ort_TF.Details.GetWert(eORTSDetail.Rauminfo_1312.Erloschen_87)

          If _ErbebXML.Trim = "" Then _ErbebXML = "0"

          Select Case _ErbebXML.Trim
            Case "0"
              .AddRow("Erloschen", "", True, "Informationen zum Teilgebiet", "", True)

            Case "2"
              .AddRow("Erloschen", "Nein", True, "Informationen zum Teilgebiet", "", True)

            Case "1"
              _ErrorText.Clear()

              _ErbebXML = Ort_TF.Details.GetWertText(eORTSDetail.Rauminfo_1312.Erlosch_Grund_123).Trim
              If _ErbebXML.Trim <> "" Then _ErrorText.Append(_ErbebXML)

              _ErbebXML = Ort_TF.Details.GetWertText(eORTSDetail.Rauminfo_1312.Erlosch_Datum_86).Trim
              If IsDate(_ErbebXML) Then
                If _ErrorText.Length > 0 Then _ErrorText.Append("; ")
                _ErrorText.Append(_ErbebXML)
              End If

              If _ErrorText.Length > 0 Then
                .AddRow("Erloschen", "Ja (" & _ErrorText.ToString & ")", True, "Informationen zum Teilgebiet", "", True)
              Else
                .AddRow("Erloschen", "Ja", True, "Informationen zum Teilgebiet", "", True)
              End If

          End Select
        End With
        ' The group title names the sub-area only when one is present.
        grpOrtsInfos.Text = "Informationen zum Untersuchungsgebiet / Teilgebiet"
      Else
        grpOrtsInfos.Text = "Informationen zum Untersuchungsgebiet"

      End If

      ' Matches the SuspendLayout above, so the added rows are laid out and drawn once.
      With PropertyGridEx
        .ResumeLayout(True)
        .Refresh()
      End With

      ' Raised after every reload of this panel, even when neither area exists and the grid stays
      ' empty.
      RaiseEvent OrtsdatenGeladen()

    End Sub

    ''' <summary>
    ''' Clears the map, then shows a single location: the sub-area's geometry if there is one,
    ''' otherwise the study area's. The WGS84 coordinates and the GUID handed to AddBeobachtung come
    ''' from the same object as the geometry.
    ''' </summary>
    Private Sub ReloadData_Map()

      ' Positionen setzen
      Dim _Geometry As Geometry = Nothing
      Dim _xWGS84 As Double
      Dim _yWGS84 As Double
      Dim _GUID_Ort As String = ""

      With MapViewer
        .SuspendLayout()
        .ClearOverlays()
        .ClearFundpunkt()
      End With

      ' The sub-area is used only when the cached _Ort_TF object exists and GUID_Ort_TF is not
      ' empty.
      If _Ort_TF Is Nothing = False AndAlso clsGlobalFunctions.GUID_Empty(GUID_Ort_TF) = False Then
        _GUID_Ort = _Ort_TF.GUID_Ort
        _Geometry = _Ort_TF.Geometry
        _xWGS84 = _Ort_TF.xWGS84
        _yWGS84 = _Ort_TF.yWGS84

      End If

      ' The study area is also the fallback when a sub-area exists but its Geometry is Nothing.
      If _Geometry Is Nothing Then
        If _Ort_UG Is Nothing = False AndAlso clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) = False Then
          _GUID_Ort = _Ort_UG.GUID_Ort
          _Geometry = _Ort_UG.Geometry
          _xWGS84 = _Ort_UG.xWGS84
          _yWGS84 = _Ort_UG.yWGS84
        End If
      End If

      ' Without any geometry the map stays cleared, but the zoom and refresh below still run.
      If _Geometry Is Nothing = False Then
        MapViewer.AddBeobachtung(_xWGS84, _yWGS84, _GUID_Ort, _Geometry)
      End If

      ' ZoomToGeometries fits the view to what was added. ResumeLayout pairs with the
      ' SuspendLayout at the start of the method.
      With MapViewer
        .ZoomToGeometries()
        .RefreshMap(False, False)
        .ResumeLayout(True)
        .Refresh()

      End With

    End Sub

#End Region

  End Class

End Namespace
