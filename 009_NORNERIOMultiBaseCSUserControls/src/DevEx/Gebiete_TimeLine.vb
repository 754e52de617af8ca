' Shows the documentation (timeline) entries of one Ort in a read-only grid and lets the user add,
' edit, delete and export them through header buttons, a context menu and double click. Assigning
' Application stores the app, clears Ort and runs InitForm, which configures the grid and builds
' the menu and buttons, so it must come before anything else. The host then sets Ort and calls
' RefreshGrid, which binds the first table of Ort.TimeLine. Edits go through the
' frmEditTimeLineItem dialog and deletes through clsOrtTimeLineData; afterwards the grid is
' reloaded and ItemAdded or ItemDeleted is raised.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraGrid.Views.Base

Namespace DevEx


Partial Public Class Gebiete_TimeLine
	Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

	''' <summary>
	''' Registry key under which the grid keeps its layout and the export dialog remembers its last
	''' file.
	''' </summary>
	Private Const cRegistryName = "UserControls.Gebiete_TimeLine"

	Private _App As clsApplication = Nothing
	''' <summary>
	''' Mirrors Root.TextVisible and is changed only through IsToolbarVisible.
	''' </summary>
	Private _IsToolbarVisible As Boolean = True
  ''' <summary>
  ''' Keys of the header buttons: Kopfschaltflaechen_Init creates the buttons with them, and
  ''' Root_CustomButtonClick and RefreshButtons find the buttons by the same strings.
  ''' </summary>
  Private Const cKnopf_Add = "Hinzufuegen"
  Private Const cKnopf_Edit = "Bearbeiten"
  Private Const cKnopf_Delete = "Entfernen"
  Private Const cKnopf_Export = "Export"
  ''' <summary>
  ''' Keeps the created menu entries so DataGrid_TimeLine_ContextMenuOeffnet can look them up by
  ''' their numeric key.
  ''' </summary>
  Private ReadOnly _MenuHelfer As New clsContextMenu
  Private _ContextMenu As DXPopupMenu = Nothing

  Public Event ItemAdded()
  Public Event ItemDeleted()

  ''' <summary>
  ''' Numeric keys of the context-menu entries; Menu_Clicked reads the key back from the clicked
  ''' entry and switches on it.
  ''' </summary>
  Private Const cCMenu_AddNew As Integer = 200001
  Private Const cCMenu_Edit As Integer = 200002
  Private Const cCMenu_Delete As Integer = 200003

  Public Sub New()
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
  End Sub

	Public Property IsToolbarVisible As Boolean
		Get
			Return _IsToolbarVisible
		End Get
		Set(value As Boolean)
			_IsToolbarVisible = value
      Root.TextVisible = value
    End Set
	End Property

	''' <summary>
	''' False when no Ort is set or its GUID is empty, otherwise the answer of Ort.CanEdit called
	''' with an empty string.
	''' </summary>
	Private ReadOnly Property CanEdit As Boolean
		Get
			If Ort Is Nothing Then
				Return False
			ElseIf GUID_Empty(Ort.GUID_Ort) Then
				Return False
			Else
				Return Ort.CanEdit("")
			End If
		End Get
	End Property

	''' <summary>
	''' Works on GUID_GeometrieTimeLine of the first selected row; the getter returns an empty
	''' string when nothing is selected.
	''' </summary>
	Public Property Selected_GUID As String
		Get
			If DataGrid_TimeLine.AnzahlAusgewaehlt = 0 Then
				Return ""
			Else
				Return NZ(DataGrid_TimeLine.AusgewaehlterWert(0, "GUID_GeometrieTimeLine"), "").ToString
			End If
		End Get
		Set(value As String)
			' A blank value leaves the current selection untouched.
			If value.Trim = "" Then Exit Property

			For i = 0 To DataGrid_TimeLine.AnzahlZeilen - 1
				' Both sides are trimmed and lower-cased, so "AB12 " matches "ab12".
				If NZ(DataGrid_TimeLine.Wert(i, "GUID_GeometrieTimeLine"), "").ToString.Trim.ToLower = value.Trim.ToLower Then
					DataGrid_TimeLine.ZeileAuswaehlen(i, False)
					Exit Property
				End If
			Next

			' Reached only when no row matched; the first row is selected instead.
			DataGrid_TimeLine.ZeileAuswaehlen(0, False)
		End Set
  End Property
  ''' <summary>
  ''' Assigning sets Ort to Nothing and calls InitForm, so Ort must be assigned after Application.
  ''' </summary>
  Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Get
      Return _App
    End Get
    Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
      _App = value
      Ort = Nothing
      InitForm()
    End Set
  End Property

  ''' <summary>
  ''' Assigning does not reload the grid; RefreshGrid has to be called.
  ''' </summary>
  Public Property Ort As NORNERIO.MultiBaseCS.BaseClasses.clsOrt

  ''' <summary>
  ''' Needs _App set, since the icons come from its resource files.
  ''' </summary>
  Private Sub Kopfschaltflaechen_Init()
    With _App.NetObjects.RessourcenFiles
      Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Neu), "Neuen Dokumentationseintrag hinzufügen", cKnopf_Add)
      Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.bearbeiten), "Ausgewählten Dokumentationseintrag bearbeiten", cKnopf_Edit)
      Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.löschen), "Ausgewählte Dokumentationseinträge löschen", cKnopf_Delete)
      Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.ExportXLSX), "Daten als Excel-Datei exportieren", cKnopf_Export)
    End With
  End Sub

  ''' <summary>
  ''' Add, Edit and Delete run only while CanEdit holds; Export runs regardless of edit rights.
  ''' </summary>
  Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
  Dim Kennung As String

  'Button ermitteln: Kennung auslesen und dem entsprechend die Afktion starten.
  Kennung = Kopfschaltflaechen.KennungVon(e)
    Select Case Kennung
      Case cKnopf_Add
        If CanEdit Then
          AddNewItem()
        End If
      Case cKnopf_Edit
        If CanEdit Then
          EditSelectedItem()
        End If
      Case cKnopf_Delete
        If CanEdit Then
          DeleteSelectedItems()
        End If
      Case cKnopf_Export
        ExportToXLS()
    End Select
  End Sub

  ''' <summary>
  ''' Returns at once while no Application is set; otherwise applies the app's colours, fonts and
  ''' sizes to the grid, then builds the context menu and the header buttons.
  ''' </summary>
  Private Sub InitForm()
  '
  ' Kopfschaltflächen initialisieren
  '
    If _App Is Nothing Then Exit Sub

    With DataGrid_TimeLine
			.AppTitle = _App.Version.AppTitle
			.RegistryName = cRegistryName
			' Cells are never edited in place; all changes go through the edit dialog.
			.IsReadOnly = True
			.IsUseAutoColumnWidths = True
			.BreiteAusfuellen = GridEx.eBreiteAusfuellen.Immer
			.AllowUserResizeRows = False

			.InternContextmenuOnHeaders_Enabled = True
			.InternContextmenuOnHeaders_ShowColumnSelector = True
			.InternContextmenuOnHeaders_ShowRemoveColumn = True

			.SelectionBackColor = _App.System.SelectionColor

			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont

			.AlternatingRowColor = _App.System.AlternatingRowColor

			'Aktuell nicht benötigte Spalten ausblenden:
			.ExcludeColumns.Add("GUID_Ort")
			.ExcludeColumns.Add("ID_TimeLineTyp")

      ' Removing first lets InitForm run again without adding the caption key twice.
      If .ColumnCaptions.ContainsKey("TimeLineTyp") Then .ColumnCaptions.Remove("TimeLineTyp")
      .ColumnCaptions.Add("TimeLineTyp", "Art der Dokumentation")

      .IsUseInternColumnSelection = True
      .IsUseInternColumnRemove = True
    End With

    ContextMenu_Init()
    Kopfschaltflaechen_Init()
  End Sub

  ''' <summary>
  ''' All three entries call Menu_Clicked, which tells them apart by their numeric key.
  ''' </summary>
  Private Sub ContextMenu_Init()
    _ContextMenu = _MenuHelfer.MenueAnlegen(DataGrid_TimeLine)

    _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_AddNew, "Dokumentationseintrag hinzufügen", Nothing, "Dokumentationseintrag hinzufügen...", AddressOf Menu_Clicked)
    _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit, "Dokumentationseintrag bearbeiten", Nothing, "Dokumentationseintrag bearbeiten...", AddressOf Menu_Clicked)
    _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Delete, "Dokumentationseintrag löschen", Nothing, "Dokumentationseintrag löschen", AddressOf Menu_Clicked)

    DataGrid_TimeLine.ContextMenuDev = _ContextMenu
  End Sub

  ''' <summary>
  ''' Run on each RefreshGrid so changed application options show on the next reload.
  ''' </summary>
  Private Sub SetGridOptions()
  '
  ' Detailoptionen für Darstellung des Grids setzen
  '
    With DataGrid_TimeLine
      .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
      .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
    End With
  End Sub

  ''' <summary>
  ''' Row-count changes matter too, because the Export button depends on the number of rows.
  ''' </summary>
  Private Sub Gitter_AuswahlGeaendert() Handles DataGrid_TimeLine.SelectionChanged, DataGrid_TimeLine.ZeilenzahlGeaendert
    RefreshButtons()
  End Sub

  ''' <summary>
  ''' Example: CanEdit true, three rows, two selected gives Add, Delete and Export enabled and Edit
  ''' disabled, since Edit needs exactly one selected row.
  ''' </summary>
  Public Sub RefreshButtons()
    Dim b As Boolean = CanEdit
    Kopfschaltflaechen.Freigeben(Root, cKnopf_Add, b)
    Kopfschaltflaechen.Freigeben(Root, cKnopf_Edit, b AndAlso DataGrid_TimeLine.AnzahlAusgewaehlt = 1)
    Kopfschaltflaechen.Freigeben(Root, cKnopf_Delete, b AndAlso DataGrid_TimeLine.AnzahlAusgewaehlt > 0)
    Kopfschaltflaechen.Freigeben(Root, cKnopf_Export, DataGrid_TimeLine.AnzahlZeilen > 0)
  End Sub

  ''' <summary>
  ''' Does nothing while Ort is unset; the data binding sits between BeginUpdate and EndUpdate, and
  ''' the buttons are refreshed last because the row count may have changed.
  ''' </summary>
  Public Sub RefreshGrid()
  '
  ' Detaildaten aktualisieren
  '
    If Ort Is Nothing Then Exit Sub

    SetGridOptions()

    With DataGrid_TimeLine
      .IsReadOnly = True

      .BeginUpdate()

      .SetDataSource(Ort.TimeLine.Tables(0), False, True)
    End With

    DataGrid_TimeLine.EndUpdate(True)

    DataGrid_TimeLine.Refresh()
    DataGrid_TimeLine.SpaltenkoepfeLesbarMachen()

    RefreshButtons()
  End Sub

  Public Sub AddNewItem()
    If Not CanEdit Then Exit Sub

    If GUID_Empty(Ort.GUID_Ort) Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Ort noch nicht gespeichert", "Dieser Ort wurde noch nicht gespeichert." & vbNewLine & "Sie müssen den Ort zunächst speichern, bevor Sie Dokumentationseinträge hinzufügen können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
      Exit Sub
    End If

    ' An empty GUID makes the dialog create a new entry, preset with the current Ort.
    Using db As New frmEditTimeLineItem(_App, "")
      With db
        .Init_GUID_Ort = Ort.GUID_Ort
        .IsReadOnly = Not CanEdit
      End With

      ' On cancel the grid, selection and events stay untouched.
      If db.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
      RefreshGrid()
      ' Selects the new entry after the reload; if its GUID is not found, the first row is
      ' selected.
      Selected_GUID = db.GUID_GeometrieTimeLine
    End Using

    RaiseEvent ItemAdded()
  End Sub

  ''' <summary>
  ''' Opens the dialog read-only when CanEdit is false, so it also serves for viewing; the grid is
  ''' reloaded only on OK.
  ''' </summary>
  Private Sub EditData(ByVal GUID_GeometrieTimeLine As String)
    Using db As New frmEditTimeLineItem(_App, GUID_GeometrieTimeLine)
      db.IsReadOnly = Not CanEdit

      If db.ShowDialog(Me) = DialogResult.OK Then
        RefreshGrid()
      End If
    End Using
  End Sub

  ''' <summary>
  ''' Deletes a single entry and does not reload the grid; callers reload once after their loop. Ort
  ''' must be set.
  ''' </summary>
  Private Sub DeleteData(ByVal sGUID As String)
  Dim oData As clsOrtTimeLineData

    If GUID_Empty(Ort.GUID_Ort) Then Exit Sub

    oData = New clsOrtTimeLineData(_App, sGUID)
    oData.Delete()
  End Sub

  Private Sub Menu_Clicked(sender As Object, e As EventArgs)
  '
  ' Konstext-Menü Ereignis verarbeiten
  '
  Dim oTag As Object = Nothing
  Dim sGUID As String

    oTag = clsContextMenu.KennungVon(sender)
    ' A clicked entry without a numeric key is ignored.
    If Not IsNumber(oTag) Then Exit Sub

    Select Case CInt(oTag)
      Case cCMenu_AddNew
        AddNewItem()
      Case cCMenu_Delete
        If Not CanEdit Then Exit Sub
        If DataGrid_TimeLine.AnzahlAusgewaehlt = 0 Then Exit Sub

        ' Only the wording of the question depends on whether one or several rows are selected.
        Select Case DataGrid_TimeLine.AnzahlAusgewaehlt
          Case 1
            If clsTaskDialog.ZeigeMeldung(Nothing, "Dokumentationseintrag löschen?", "Möchten Sie wirklich den markierten Dokumentationseintrag löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
          Case Else
            If clsTaskDialog.ZeigeMeldung(Nothing, "Dokumentationseinträge löschen?", "Möchten Sie wirklich alle markierten Dokumentationseinträge löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        End Select

        ' Blank GUIDs are skipped, and the grid is reloaded only once after all deletions.
        For as_pos As Integer = 0 To DataGrid_TimeLine.AnzahlAusgewaehlt - 1
          sGUID = NZ(DataGrid_TimeLine.AusgewaehlterWert(as_pos, "GUID_GeometrieTimeLine"), "").ToString
          If sGUID.Trim <> "" Then
            DeleteData(sGUID)
          End If
        Next

        RefreshGrid()

        RaiseEvent ItemDeleted()
      ' No CanEdit check here, because EditData opens the dialog read-only when editing is not
      ' allowed.
      Case cCMenu_Edit
        sGUID = NZ(DataGrid_TimeLine.AusgewaehlterWert(0, "GUID_GeometrieTimeLine"), "").ToString
        If sGUID.Trim = "" Then Exit Sub

        EditData(sGUID)
    End Select
  End Sub

  ''' <summary>
  ''' Works on the first selected row even when several rows are selected.
  ''' </summary>
  Public Sub EditSelectedItem()
  Dim sGUID As String

    If DataGrid_TimeLine.AnzahlAusgewaehlt = 0 Then Exit Sub

    sGUID = NZ(DataGrid_TimeLine.AusgewaehlterWert(0, "GUID_GeometrieTimeLine"), "").ToString
    If sGUID.Trim = "" Then Exit Sub

    EditData(sGUID)
  End Sub

  ''' <summary>
  ''' Same steps as the menu delete, but always asks the question worded for several entries.
  ''' </summary>
  Public Sub DeleteSelectedItems()
  Dim sGUID As String

    If Not CanEdit Then Exit Sub
    If DataGrid_TimeLine.AnzahlAusgewaehlt = 0 Then Exit Sub

    If clsTaskDialog.ZeigeMeldung(Nothing, "Dokumentationseinträge löschen?", "Möchten Sie wirklich alle markierten Dokumentationseinträge löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

    For as_pos As Integer = 0 To DataGrid_TimeLine.AnzahlAusgewaehlt - 1
      sGUID = NZ(DataGrid_TimeLine.AusgewaehlterWert(as_pos, "GUID_GeometrieTimeLine"), "").ToString
      If sGUID.Trim <> "" Then
        DeleteData(sGUID)
      End If
    Next

    RefreshGrid()

    RaiseEvent ItemDeleted()
  End Sub

  ''' <summary>
  ''' Runs before the menu opens; when editing is not allowed, the Edit entry is renamed to a "show"
  ''' caption because the dialog will open read-only.
  ''' </summary>
  Private Sub DataGrid_TimeLine_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles DataGrid_TimeLine.ContextMenuOeffnet
    _MenuHelfer.Eintrag(cCMenu_AddNew).Enabled = CanEdit
    _MenuHelfer.Eintrag(cCMenu_Edit).Enabled = DataGrid_TimeLine.AnzahlAusgewaehlt = 1

    If Not CanEdit Then
      _MenuHelfer.Eintrag(cCMenu_Edit).Caption = "Dokumentationseintrag anzeigen"
    Else
      _MenuHelfer.Eintrag(cCMenu_Edit).Caption = "Dokumentationseintrag bearbeiten"
    End If

    _MenuHelfer.Eintrag(cCMenu_Delete).Enabled = CanEdit And DataGrid_TimeLine.AnzahlAusgewaehlt > 0
  End Sub

  ''' <summary>
  ''' Does nothing on an empty grid; the save dialog remembers the last file under cRegistryName and
  ''' offers xlsx as filter 1, and the data is written to the sheet "Dokumentation".
  ''' </summary>
  Public Sub ExportToXLS()
  Dim Dateiname As String = ""

    If DataGrid_TimeLine.AnzahlZeilen = 0 Then Exit Sub

    Dateiname = _App.ShowSaveFileDialog("Daten speichern", cRegistryName, "LastTimeLineExportXLSFile", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods", 1, ".xlsx", "Dokumentation.xlsx")
    DataGrid_TimeLine.ExportToXLSX(Dateiname, "Dokumentation")
  End Sub

  ''' <summary>
  ''' In .NET custom date formats "/" stands for the current culture's date separator, so the output
  ''' depends on the user's locale.
  ''' </summary>
  Private Sub DataGrid_TimeLine_ZelleFormatieren(e As ZellFormatEventArgs) Handles DataGrid_TimeLine.ZelleFormatieren
    If e.Spaltentyp Is Type.GetType("System.DateTime") OrElse e.Spaltentyp Is Type.GetType("System.Date") Then
      e.Format = "dd/MM/yyyy"
    End If
  End Sub

  ''' <summary>
  ''' Edits the first selected row, not the row given by RowIndex.
  ''' </summary>
  Private Sub DataGrid_TimeLine_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_TimeLine.CellDoubleClick
  Dim sGUID As String

    If DataGrid_TimeLine.AnzahlAusgewaehlt = 0 Then Exit Sub

    sGUID = NZ(DataGrid_TimeLine.AusgewaehlterWert(0, "GUID_GeometrieTimeLine"), "").ToString
    If sGUID.Trim = "" Then Exit Sub

    EditData(sGUID)
  End Sub
End Class
End Namespace
