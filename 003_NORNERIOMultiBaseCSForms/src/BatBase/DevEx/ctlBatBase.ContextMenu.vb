' Part of the ctlBatBase user control that wires up its header buttons, status bar and two context
' menus, and carries out the actions behind them. Every menu entry and header button carries an
' identifier constant. Clicks are resolved back to that identifier and dispatched through a Select
' Case, either in the group click handlers or in MenueAktion. Grid actions read the GUID_Daten
' column of the selected GridGroupingControl rows, while Beringung actions use
' Beringung_GUID_Daten. Actions that change data usually reset _Beringungen or its Dataset and
' then call RefreshForm and RefreshDetails. CreateContextMenu depends on _App being set, because
' the menu icons come from _App.NetObjects.
#Region "Imports"
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraBars.Docking2010
#End Region

Namespace BatBase.DevEx

  Partial Public Class ctlBatBase
    Inherits Standard.Controls.DevEx.ctlBase

#Region "Konstruktor"

    ''' <summary>
    ''' Every backing field gets a defined starting value before InitializeComponent runs. The two
    ''' menu helpers are created here, but the menus themselves are only built later in
    ''' CreateContextMenu, once _App is available.
    ''' </summary>
    Public Sub New()
      _frmEditBatBaseWiederfund = Nothing
      _Karten = Nothing
      _Map = Nothing
      _App = Nothing
      _Beringungen = Nothing
      _BatBaseFunctions = Nothing
      _ArtDisplayModus = clsEnums.eArtDisplayModus.Deutsch
      _LoadInProgress = False
      _SelectionInProgress = False
      _IsNewBeringung = False
      _NavigationInProgress = False
      _HasChanged = False
      _IsLocked = False
      _IsInit = False
      _Filter_Ringnummer = ""
      _MenuHelferDataGridView = New Standard.DevEx.clsContextMenu
      _MenuHelferBeringung = New Standard.DevEx.clsContextMenu
      _ContextMenu_DataGridView = Nothing
      _ContextMenu_Beringung = Nothing
      _ColSelection = Nothing
      Filter_Ringnummer_Wildcards = True

      InitializeComponent()

      ' BuildBars hands Me.components to clsBars, so it comes after InitializeComponent, which in
      ' the WinForms designer pattern is where that container is created.
      BuildBars()

      ' Adds 4 to the left and top padding of the root layout group and zeroes the right padding
      ' and right spacing, leaving the bottom unchanged; a left padding of 2 becomes 6.
      With Root
        .Padding = New DevExpress.XtraLayout.Utils.Padding(.Padding.Left + 4, 0, .Padding.Top + 4, .Padding.Bottom)
        .Spacing = New DevExpress.XtraLayout.Utils.Padding(.Spacing.Left, 0, .Spacing.Top, .Spacing.Bottom)
      End With

      ' Two-item selector where 1 stands for "Ja" and 2 for "Nein". It starts at 2, and
      ' MenueAktion switches it to 1 after a Beringung card is mailed successfully.
      With txtKarteGesendet
        .Clear()
        .AddItem(1, "Ja", "", Nothing)
        .AddItem(2, "Nein", "", Nothing)
        .IsButtonVisible = False
        .Value = 2
      End With

      ' Each header button is registered with a tag constant. The CustomButtonClick handlers below
      ' read that tag back through KennungVon to decide which action runs.
      Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Beringungsort in Karte anzeigen", cKnopf_ShowInMapBeringung)
      Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Flugstrecke in Karte anzeigen", cKnopf_ShowInMapFlugstrecke)
      Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpWiederfunde, Nothing, "Neuen Wiederfund erfassen", cKnopf_AddWiederfund)
      Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpWiederfunde, Nothing, "Datenpflege für diese Ringnummer", cKnopf_Datenpflege)
      Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpWiederfunde, Nothing, "Spaltenkonfiguration", cKnopf_ColumnSelector)
      Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpWiederfunde, Nothing, "Liste neu laden", cKnopf_ReloadList)
    End Sub

#End Region

#Region "Control-Events"

#Region "grpAllgemein"
    ''' <summary>
    ''' Both map actions are guarded here: the Beringung map opens only when a Beringung exists, and
    ''' the flight path is skipped when its length is exactly 0.0. The matching context-menu entries
    ''' in MenueAktion call the same methods without these checks.
    ''' </summary>
    Private Sub grpAllgemein_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpAllgemein.CustomButtonClick
      Dim strTag As String = Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
      Select Case strTag
        Case cKnopf_ShowInMapBeringung
          If (_Beringungen.HasBeringung) Then
            ShowInMap_Beringung()
          End If
        Case cKnopf_ShowInMapFlugstrecke
          If (_Beringungen.Flugstrecke_Laenge = 0.0) Then Return
          ShowInMap_Flugstrecke()
      End Select
    End Sub

#End Region

#Region "grpWiederfunde"

    ''' <summary>
    ''' Dispatches the Wiederfunde group's header buttons. Reloading rebuilds the grid with
    ''' FillDataGrid(True) before refreshing the detail area.
    ''' </summary>
    Private Sub grpWiederfunde_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpWiederfunde.CustomButtonClick
      Dim strTag As String = Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
      Select Case strTag
        Case cKnopf_AddWiederfund
          ' Starts a new Wiederfund for the ring number currently in the text box, with
          ' surrounding spaces removed.
          Wiederfund_Add(txtRingnummer.Value.Trim, 0, 0)
        Case cKnopf_Datenpflege
          UpdateZusatzData()
        Case cKnopf_ColumnSelector
          ShowColumnSelector()
        Case cKnopf_ReloadList
          FillDataGrid(True)
          RefreshDetails(False)
      End Select
    End Sub

#End Region

#End Region

#Region "Context-Menu"

    ''' <summary>
    ''' The _Bars check makes repeated calls harmless; only the first call creates the status bar
    ''' with its single label item.
    ''' </summary>
    Private Sub BuildBars()

      If _Bars IsNot Nothing Then Return

      _Bars = New Standard.DevEx.clsBars(Me, Me.components)

      Dim pStatusBar As DevExpress.XtraBars.Bar = _Bars.CreateStatusBar
      _Bars.AddStatus(pStatusBar, eBarItemTypes.label, eGlyphSizes.None, True, Nothing, "Anzahl der Wiederfunde")
    End Sub

    ''' <summary>
    ''' Builds two menus: one attached to the Wiederfund grid and one attached to the control
    ''' itself. Every entry routes to Menu_Clicked and is told apart only by its integer identifier.
    ''' The method returns before creating anything when _App is Nothing, because most entries take
    ''' their icon from _App.NetObjects.RessourcenFiles.
    ''' </summary>
    Private Sub CreateContextMenu()

      Dim pControls As New Standard.Components.clsControls
      If _App Is Nothing Then Exit Sub

      _ContextMenu_DataGridView = _MenuHelferDataGridView.MenueAnlegen(GridGroupingControl)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_New, "Neuer Wiederfund", Nothing, "Neuer Wiederfund", AddressOf Menu_Clicked)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Edit, "Wiederfund bearbeiten", Nothing, "Wiederfund bearbeiten", AddressOf Menu_Clicked)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Delete, "Wiederfund(e) löschen", Nothing, "Wiederfund löschen", AddressOf Menu_Clicked)

      _MenuHelferDataGridView.TrennerSetzen(0)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Duplicate, "Wiederfund duplizieren", Nothing, "Wiederfund duplizieren", AddressOf Menu_Clicked)

      _MenuHelferDataGridView.TrennerSetzen(0)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_ShowInMap, "In Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PinPin), "In Karte anzeigen", AddressOf Menu_Clicked)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Literatur, "Literaturzitate", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.doch), "Literaturzitate", AddressOf Menu_Clicked)

      _MenuHelferDataGridView.TrennerSetzen(0)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_eMail_Beringer, "Wiederfundkarte als PDF versenden (an Beringer)", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Adresse), "Wiederfundkarte als PDF versenden (an Beringer)", AddressOf Menu_Clicked)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_eMail_Finder, "Wiederfundkarte als PDF versenden (an Finder)", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Adresse), "Wiederfundkarte als PDF versenden (an Finder)", AddressOf Menu_Clicked)

      _MenuHelferDataGridView.TrennerSetzen(0)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_AddToStapel, "Wiederfundkarte zum Drucken markieren", Nothing, "Wiederfundkarte zum Drucken markieren", AddressOf Menu_Clicked)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_ClearStapel, "Markierte Karten löschen", Nothing, "Entfernt die markierten Karten aus dem Druckspeicher", AddressOf Menu_Clicked)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel, "Markierte Karten als PDF speichern", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PDF), "Markierte Karten als PDF speichern", AddressOf Menu_Clicked)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_PrintStapel, "Markierte Karten zum Drucken öffnen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Drucken), "Markierte Karten zum Drucken öffnen", AddressOf Menu_Clicked)

      _MenuHelferDataGridView.TrennerSetzen(0)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Change_Ringnummer, "Ringnummer ändern", Nothing, "Ringnummer für Wiederfund ändern", AddressOf Menu_Clicked)

      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Update_ZusatzData, "Datenpflege für diese Ringnummer", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Sync), "Datenpflege für diese Beringung", AddressOf Menu_Clicked)

      _MenuHelferDataGridView.TrennerSetzen(0)
      _MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Column_Selector, "Spaltenkonfiguration", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Einstellungen), "Spaltenkonfiguration", AddressOf Menu_Clicked)

      ' Attaching the menu to the grid's ContextMenuDev property is what makes it appear on the
      ' grid; creating it through the helper alone does not.
      GridGroupingControl.ContextMenuDev = _ContextMenu_DataGridView


      ' Attached to Me, this second menu covers the Beringung part of the control. Its entries
      ' reuse several identifiers' actions, such as the Stapel commands, that the grid menu also
      ' offers.
      _ContextMenu_Beringung = _MenuHelferBeringung.MenueAnlegen(Me)

      _MenuHelferBeringung.EintragAnlegen(_ContextMenu_Beringung, cMenu_Beringung_Karte_ShowInMap, "In Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PinPin), "In Karte anzeigen", AddressOf Menu_Clicked)
      _MenuHelferBeringung.EintragAnlegen(_ContextMenu_Beringung, cMenu_Beringung_Karte_ShowFlugstrecke, "Flugstrecke anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Flugstrecke), "Flugstrecke anzeigen", AddressOf Menu_Clicked)
      _MenuHelferBeringung.EintragAnlegen(_ContextMenu_Beringung, cMenu_Beringung_Karte_Literatur, "Literaturzitate", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.doch), "Literaturzitate", AddressOf Menu_Clicked)

      _MenuHelferBeringung.TrennerSetzen(0)
      _MenuHelferBeringung.EintragAnlegen(_ContextMenu_Beringung, cMenu_Beringung_Karte_eMail_Beringer, "Beringungskarte als PDF versenden", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Adresse), "Beringungskarte als PDF versenden", AddressOf Menu_Clicked)

      _MenuHelferBeringung.TrennerSetzen(0)
      _MenuHelferBeringung.EintragAnlegen(_ContextMenu_Beringung, cMenu_Beringung_Karte_AddToStapel, "Beringungskarte zum Drucken markieren", Nothing, "Beringungskarte zum Drucken markieren", AddressOf Menu_Clicked)
      _MenuHelferBeringung.EintragAnlegen(_ContextMenu_Beringung, cMenu_Beringung_Karte_Karte_ClearStapel, "Markierte Karten löschen", Nothing, "Entfernt die markierten Karten aus dem Druckspeicher", AddressOf Menu_Clicked)
      _MenuHelferBeringung.EintragAnlegen(_ContextMenu_Beringung, cMenu_Beringung_Karte_Karte_PDFFromStapel, "Markierte Karten als PDF speichern", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PDF), "Markierte Karten als PDF speichern", AddressOf Menu_Clicked)
      _MenuHelferBeringung.EintragAnlegen(_ContextMenu_Beringung, cMenu_Beringung_Karte_PrintStapel, "Markierte Karten zum Drucken öffnen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Drucken), "Markierte Karten zum Drucken öffnen", AddressOf Menu_Clicked)

    End Sub

    ''' <summary>
    ''' Both menus share this handler. The identifier stored on the clicked item is read back, and
    ''' anything IsNumber rejects is ignored. Otherwise it is passed to MenueAktion, whose Integer
    ''' parameter converts the Object value.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As System.EventArgs)
      Dim iKennung As Object

      iKennung = Standard.DevEx.clsContextMenu.KennungVon(sender)
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(iKennung) = False Then Exit Sub

      MenueAktion(iKennung)
    End Sub

    ''' <summary>
    ''' Central dispatcher for all context-menu identifiers. Grid actions that need one record
    ''' require exactly one selected row and a non-empty formatted GUID_Daten. Multi-row actions
    ''' loop over AnzahlAusgewaehlt and skip rows whose GUID is empty. Paired identifiers from the
    ''' grid menu and the Beringung menu share a Case where the action is the same.
    ''' </summary>
    Private Sub MenueAktion(ByVal nKennung As Integer)

      Dim strGUID_Daten As String

      Select Case nKennung

        Case cMenu_DataGrid_Wiederfund_New
          Wiederfund_Add(txtRingnummer.Value.Trim, 0, 0)

        Case cMenu_DataGrid_Wiederfund_Edit
          If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
          ' NZ turns a null cell into an empty string before FormatGUID_Std, so a row without
          ' GUID_Daten ends in the empty-string check below instead of failing.
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
          If strGUID_Daten.Trim = "" Then Exit Sub
          Wiederfund_Edit(strGUID_Daten)

        ' Deletion asks once, worded for one or several rows, with the second button as default.
        ' Each selected row is then marked as trash and stored, rather than being removed
        ' directly.
        Case cMenu_DataGrid_Wiederfund_Delete
          Select Case GridGroupingControl.AnzahlAusgewaehlt
            Case 0 : Exit Sub
            Case 1
              If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung löschen?", "Möchten Sie die markierte Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Case Else
              If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen löschen?", "Möchten Sie die markierten Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
          End Select
          Dim pBeobachtung As clsBeobachtung
          ' The upper bound of a VB For loop is evaluated once, so the selection count is fixed at
          ' the moment the loop starts.
          For X As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
            strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(X, "GUID_Daten"), "").ToString)
            If strGUID_Daten.Trim <> "" Then
              ' Rows locked in LockItems are skipped silently, so only part of a multi-row
              ' selection may be trashed.
              If _App.NetObjects.LockItems.Item_Locked(strGUID_Daten) Then Continue For
              pBeobachtung = New clsBeobachtung(_App, strGUID_Daten)
              pBeobachtung.Flag_Trash = True
              pBeobachtung.Store(True)
            End If
          Next
          ' Recomputes the additional data for every record of the current ring number. On SQL
          ' Server and SQL Server Express the filter wraps both sides in UPPER, as in
          ' UPPER(Ringnummer)=UPPER(<formatted value>); other DBMS get a plain equality.
          Select Case _App.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.SqlServer, Standard.BaseClasses.Enums.eDBMS.SqlServerExpress : BatBaseFunctions.UpdateZusatzData("UPPER(Ringnummer)=UPPER(" & Standard.Components.clsGlobalFunctions.FormatValue(_Beringungen.Ringnummer, True, True, "", _App.Database.DBMS, False, False, False) & ")", False, True, Nothing)
            Case Else : BatBaseFunctions.UpdateZusatzData("Ringnummer=" & Standard.Components.clsGlobalFunctions.FormatValue(_Beringungen.Ringnummer, True, True, "", _App.Database.DBMS, False, False, False), False, True, Nothing)
          End Select
          ' The cached Beringung data is reset before the grid is refilled, so the trashed rows do
          ' not reappear from stale data.
          _Beringungen.ResetData()
          FillDataGrid()

        Case cMenu_DataGrid_Wiederfund_Literatur
          If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
          If strGUID_Daten.Trim = "" Then Exit Sub
          ShowLiteraturzitate(strGUID_Daten, False)

        Case cMenu_Beringung_Karte_Literatur
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beringung_GUID_Daten)
          If strGUID_Daten.Trim = "" Then Exit Sub
          ShowLiteraturzitate(strGUID_Daten, False)

        ' Requires the AllowEditBatBaseOrte right and at least one selected row. The input dialog
        ' starts with the current ring number and accepts up to 255 characters. The new value is
        ' applied to each selected, unlocked Wiederfund, followed by a dataset reset and a full
        ' refresh.
        Case cMenu_DataGrid_Wiederfund_Change_Ringnummer
          If _App.UserRights.AllowEditBatBaseOrte = False Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
          ' The Using block disposes the dialog on every exit path, including the early Exit Sub
          ' when nothing is selected.
          Using frmInput As New Standard.Controls.DevEx.frmInput
            If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
            Dim strTitle As String = "Bitte geben Sie die neue Ringnummer ein."
            With frmInput
              .Title = _App.Version.AppTitle
              .Text = "Ringnummer ändern"
              .HeaderText = strTitle
              .MaxLength = 255
              .Value = _Beringungen.Ringnummer
              If .ShowDialog(Me) = DialogResult.OK Then
                Dim strValue As String = .Value
                For X As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                  strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(X, "GUID_Daten"), "").ToString)
                  If _App.NetObjects.LockItems.Item_Locked(strGUID_Daten) Then Continue For
                  If strGUID_Daten.Trim <> "" Then _Beringungen.ChangeRingnummer_Wiederfund(strGUID_Daten, strValue)
                Next
                _Beringungen.Dataset.ResetDataset()
                RefreshForm(False)
                RefreshDetails(False)
              End If
            End With
          End Using

        Case cMenu_DataGrid_Wiederfund_Duplicate
          If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
          If strGUID_Daten.Trim = "" Then Exit Sub
          Wiederfund_Duplicate(strGUID_Daten)

        Case cMenu_DataGrid_Wiederfund_ShowInMap
          If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
          If strGUID_Daten.Trim = "" Then Exit Sub
          ShowInMap_Wiederfund(strGUID_Daten)

        Case cMenu_Beringung_Karte_ShowInMap
          ShowInMap_Beringung()

        Case cMenu_Beringung_Karte_ShowFlugstrecke
          ShowInMap_Flugstrecke()

        ' The Boolean result of CreatePDF_eMail is not used here. The dataset is reset and the
        ' form refreshed in any case, so state changed by the mail step becomes visible.
        Case cMenu_DataGrid_Wiederfund_Karte_eMail_Beringer
          If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
          If strGUID_Daten.Trim = "" Then Exit Sub
          CreatePDF_eMail(strGUID_Daten)
          _Beringungen.Dataset.ResetDataset()
          RefreshForm(False)
          RefreshDetails(False)

        Case cMenu_Beringung_Karte_eMail_Beringer
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beringung_GUID_Daten)
          If strGUID_Daten.Trim = "" Then Exit Sub
          ' For the Beringung card, the "Karte gesendet" selector is set to 1 only when the mail
          ' call reports success.
          If CreatePDF_eMail(strGUID_Daten) Then txtKarteGesendet.Value = 1

        Case cMenu_DataGrid_Wiederfund_Karte_eMail_Finder
          If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
          If strGUID_Daten.Trim = "" Then Exit Sub
          ' The extra True argument selects the variant addressed to the finder, as opposed to the
          ' call above for the Beringer.
          CreatePDF_eMail(strGUID_Daten, True)
          _Beringungen.Dataset.ResetDataset()
          RefreshForm(False)
          RefreshDetails(False)

        ' Adds one card per selected row with a non-empty GUID to the print Stapel; nothing is
        ' printed until a Stapel action below runs.
        Case cMenu_DataGrid_Wiederfund_Karte_AddToStapel
          If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
          For X As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
            strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(X, "GUID_Daten"), "").ToString)
            If strGUID_Daten.Trim <> "" Then CreatePDF_AddToStapel(strGUID_Daten)
          Next

        Case cMenu_Beringung_Karte_AddToStapel
          strGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beringung_GUID_Daten)
          If strGUID_Daten.Trim <> "" Then CreatePDF_AddToStapel(strGUID_Daten)

        ' Both menus clear the same shared Stapel held by BatBaseKarten.
        Case cMenu_DataGrid_Wiederfund_Karte_ClearStapel, cMenu_Beringung_Karte_Karte_ClearStapel
          BatBaseKarten.ClearStapel()

        Case cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel, cMenu_Beringung_Karte_Karte_PDFFromStapel
          ' CreatePDF_Stapel(True) saves the marked cards as PDF, while the Print case below
          ' passes False to open them for printing. Both cases then reset the dataset and refresh
          ' the form.
          CreatePDF_Stapel(True)
          _Beringungen.Dataset.ResetDataset()
          RefreshForm(False)
          RefreshDetails(False)

        Case cMenu_DataGrid_Wiederfund_Karte_PrintStapel, cMenu_Beringung_Karte_PrintStapel
          CreatePDF_Stapel(False)
          _Beringungen.Dataset.ResetDataset()
          RefreshForm(False)
          RefreshDetails(False)

        Case cMenu_DataGrid_Wiederfund_Column_Selector
          ShowColumnSelector()

        Case cMenu_DataGrid_Update_ZusatzData
          UpdateZusatzData()

      End Select

    End Sub

#End Region

#Region "Löschmethoden"

    ''' <summary>
    ''' Deletes the current Beringung after several guards: editing must be allowed, the record must
    ''' not be new, _Beringungen must exist, and the ring number must be non-empty. Answering No to
    ''' the second question still deletes the Beringung, with blnWF_Delete_Also left False.
    ''' Afterwards the first record is loaded and the form refreshed, whatever Delete returned.
    ''' </summary>
    Public Sub Delete()

      Dim blnWF_Delete_Also As Boolean = False
      Dim blnOK As Boolean

      If CanEdit = False Then Exit Sub
      If Beringung_IsNew = True Then Exit Sub
      If _Beringungen Is Nothing Then Exit Sub
      If _Beringungen.Ringnummer.Trim = "" Then Exit Sub
      ' Unlike the Wiederfund deletion in MenueAktion, this confirmation defaults to the first
      ' button (Yes).
      If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beringung löschen?", "Möchten Sie diese Beringung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
      If _Beringungen.HasWiederfunde Then
        ' The question about also deleting Wiederfunde is shown only when HasWiederfunde is true.
        If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Wiederfunde ebenfalls löschen?", "Zu dieser Beringung sind Wiederfunde in der Datenbank vorhanden." & vbCrLf & "Möchten Sie diese ebenfalls löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then blnWF_Delete_Also = True
      End If
      blnOK = _Beringungen.Delete(blnWF_Delete_Also)

      _Beringungen.Load_First()
      RefreshForm(False)
      RefreshDetails(False)

    End Sub

#End Region

#Region "Zusatzdaten"

    ''' <summary>
    ''' Runs only when editing is allowed. The wait cursor is shown through both UseWaitCursor and
    ''' Cursor, and Application.DoEvents lets it paint before the work starts. Cached data is reset
    ''' first so that UpdateZusatzData and UpdateKorrekturData(True) work on fresh records. Details
    ''' and form are then refreshed, RingnummerChanged is raised for listeners, and the cursor is
    ''' restored, again with DoEvents.
    ''' </summary>
    Public Sub UpdateZusatzData()
      If CanEdit = False Then Exit Sub
      UseWaitCursor = True
      Cursor = Cursors.WaitCursor
      Application.DoEvents()
      _Beringungen.ResetData()
      _Beringungen.UpdateZusatzData()
      _Beringungen.UpdateKorrekturData(True)
      RefreshDetails(True)
      RefreshForm()
      RaiseEvent RingnummerChanged()
      UseWaitCursor = False
      Cursor = Cursors.Default
      Application.DoEvents()
    End Sub

#End Region

  End Class

End Namespace
