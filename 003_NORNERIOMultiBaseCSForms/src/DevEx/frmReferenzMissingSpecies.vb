' Lists unprocessed species reports in a read-only grid and lets the user open a single report in
' an edit dialog. RefreshData takes a passed table, or else fetches one through ReferenzEditor,
' and hands it to SimpleFilterBar. The filter bar returns a BindingSource, and GridGroupingEx is
' bound to it; each later filter change rebinds the grid through BindingSourceChanged. The header
' button, the context menu and a double-click all lead to EditSelectedItem, which reloads the list
' only after the dialog raised CloseForm_OK. Application and ReferenzEditor must be set before
' RefreshData runs, because it reads the application options and may call the editor.
Imports NORNERIO.MultiBaseCS.BaseClasses


Namespace DevEx
Public Class frmReferenzMissingSpecies


    ''' <summary>
    ''' Handed to GridGroupingEx.RegistryName in RefreshData.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmReferenzMissingSpecies"

    ' Kennung der Kopfschaltfläche
    Private Const cKnopfBearbeiten As String = "Bearbeiten"

    ' Kontextmenü-Kennungen
    Private Const cCMenu_Bearbeiten As Integer = 1001
    Private Const cCMenu_Kopieren As Integer = 1002

    Private Const cKartenrand As Integer = 8


    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _DataTable As DataTable = Nothing

    ' Kontextmenu-Zusatzklasse
    Private ReadOnly _MenuHelfer As New Standard.DevEx.clsContextMenu
    Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing

    ''' <summary>
    ''' Declared WithEvents so the dialog's CloseForm_OK and CloseForm_Cancel events reach the
    ''' handlers below; it is set only while EditSelectedItem shows the dialog.
    ''' </summary>
    Private WithEvents _Form As frmEditReferenzMissingSpecies = Nothing
    ''' <summary>
    ''' Reset before each dialog and set by the CloseForm_OK handler; EditSelectedItem reloads the
    ''' list only when it is True.
    ''' </summary>
    Private _Abgeschlossen As Boolean = False


    <System.ComponentModel.Browsable(False)>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored, so once an application is set it can't be cleared.
            If value Is Nothing Then Return
            _App = value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            ' There is no Nothing check here, unlike Application; RefreshData without a table
            ' dereferences this editor.
            _RefEditor = value
        End Set
    End Property


    Public Sub New()

        InitializeComponent()

        ' Runs after InitializeComponent, because both helpers use designer controls (Root,
        ' GridGroupingEx).
        KopfschaltflaecheAnlegen()
        ContextMenu_Init()
        Standard.Controls.DevEx.Fusszeile.Einrichten(lblTreffer)

    End Sub


    ''' <summary>
    ''' Pins the filter item to the filter bar's minimum height and makes the group 8 pixels taller.
    ''' For example, a minimum height of 30 gives an item of 30 and a group of 38. If the height is
    ''' not yet positive, nothing changes.
    ''' </summary>
    Private Sub UebernehmeMasse()
        Dim iHohe As Integer = SimpleFilterBar.MinimumSize.Height
        If iHohe <= 0 Then Return
        LayoutMain.BeginUpdate()

        itemFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemFilter.MinSize = New Size(0, iHohe)
        itemFilter.MaxSize = New Size(0, iHohe)
        Dim iGruppeHoehe As Integer = iHohe + 8

        grpFilter.MinSize = New Size(0, iGruppeHoehe)
        grpFilter.MaxSize = New Size(0, iGruppeHoehe)
        LayoutMain.EndUpdate()
    End Sub


    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        UebernehmeMasse()

        If IsHandleCreated Then
            ' Runs the sizing once more through the message queue, after the current load
            ' processing. The IsHandleCreated check is needed because BeginInvoke requires a
            ' window handle.
            BeginInvoke(CType(Sub() UebernehmeMasse(), System.Windows.Forms.MethodInvoker))
        End If
    End Sub


    Private Sub KopfschaltflaecheAnlegen()
        Dim objResources16 As New Standard.RessourcenFiles.clsRessourcen
        Dim objImageIcon As New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions
        objImageIcon.Image = objResources16.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.EditorAktualisierenKompakt)
        ' The last string argument is the button's tag; Root_CustomButtonClick compares it with
        ' cKnopfBearbeiten to recognise this button.
        Root.CustomHeaderButtons.Add(New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, objImageIcon, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Artmeldung bearbeiten", -1, True, Nothing, True, False, True, cKnopfBearbeiten, -1))
    End Sub


    Private Sub ContextMenu_Init()
        ' Entries appear in creation order: copy, a separator, then edit.
        _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingEx)

        Dim objResources As New Standard.RessourcenFiles.clsRessourcen
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Kopieren, "Kopieren", objResources.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ZwischenablageKopieren), "Kopiert den Wert der Zelle in die Zwischenablage", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Bearbeiten, "Artmeldung bearbeiten", objResources.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.EditorAktualisierenKompakt), "Markierte Artmeldung bearbeiten", AddressOf Menu_Clicked)

        GridGroupingEx.ContextMenuDev = _ContextMenu
    End Sub


    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Select Case CInt(NORNERIO.Standard.DevEx.clsContextMenu.KennungVon(sender))
            Case cCMenu_Bearbeiten
                EditSelectedItem()

            Case cCMenu_Kopieren
                ' An empty cell value is skipped; Clipboard.SetText throws on an empty string.
                If GridGroupingEx.LastContextMenuValue.Length = 0 Then Return
                System.Windows.Forms.Clipboard.SetText(GridGroupingEx.LastContextMenuValue)

        End Select
    End Sub


    Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
        ' Updated every time the menu opens. Edit needs exactly one selected row, and copy needs a
        ' non-empty cell value under the mouse.
        _MenuHelfer.Eintrag(cCMenu_Bearbeiten).Enabled = (GridGroupingEx.AnzahlAusgewaehlt = 1)
        _MenuHelfer.Eintrag(cCMenu_Kopieren).Enabled = (GridGroupingEx.LastContextMenuValue.Length > 0)
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
        Dim objGroupButton As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = TryCast(e.Button, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)

        If objGroupButton Is Nothing Then Return
        ' TryCast yields Nothing for a tag that isn't a string, so such buttons are ignored.
        If TryCast(objGroupButton.Tag, String) = cKnopfBearbeiten Then
            EditSelectedItem()
        End If
    End Sub


    ''' <summary>
    ''' Called on every RefreshData and reads _App options, so _App must be set. MultiSelect False
    ''' keeps the selection to at most one row, which is what EditSelectedItem checks for.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True

            .MultiSelect = False
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            ' allg.... Optionen:
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .BreiteAusfuellen = Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Automatisch
            .ShowColumnHeaders = True
            .ShowRowHeaders = False

            .SortierenErlaubt = True
            .IsShowFilterBar = False

            ' Listendarstellung:
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

        End With

    End Sub

    Public Sub RefreshData(Optional Tabelle As DataTable = Nothing)

        Try
            ' Laden der Daten:
            Dim strFilter As String = SimpleFilterBar.FilterText
            ' The old table is released first; if loading then throws, _DataTable stays Nothing.
            _DataTable?.Dispose()
            _DataTable = Nothing
            ' When no table is passed, the data is fetched again through ReferenzEditor.
            _DataTable = If(Tabelle, ReferenzEditor.Server_GetMissingSpeciesData())

            With SimpleFilterBar
                ' Captions and excluded columns are rebuilt on each call and match the grid's
                ' lists below, so the filter bar and the grid hide the same columns.
                .FieldCaptions.Clear()
                .FieldCaptions.Add("User_Name", "Melder")

                .ExcludeColumns.Clear()
                .ExcludeColumns.Add("ID_MissingSpecies")
                .ExcludeColumns.Add("Art_Deutsch")
                .ExcludeColumns.Add("Art_Wissenschaftlich")
                .ExcludeColumns.Add("Autor")
                .ExcludeColumns.Add("ID_Kategorie")
                .ExcludeColumns.Add("ID_Gruppe")
                .ExcludeColumns.Add("ID_Untergruppe")
                .ExcludeColumns.Add("ID_Art")
                .ExcludeColumns.Add("Editor_Bemerkung")
                .ExcludeColumns.Add("User_EMail")
                .ExcludeColumns.Add("User_Telefon")
                .ExcludeColumns.Add("IsClosed")
                .ExcludeColumns.Add("Date_Create")

                .SetDataTable(_DataTable, False)
                ' With ReturnBindingSource set, the filter bar supplies the BindingSource that the
                ' grid is bound to below.
                .ReturnBindingSource = True
            End With

            ' Grid befüllen:
            SetGridOptions()
            With GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                .ExcludeColumns.Add("ID_MissingSpecies")
                .ExcludeColumns.Add("Art_Deutsch")
                .ExcludeColumns.Add("Art_Wissenschaftlich")
                .ExcludeColumns.Add("Autor")
                .ExcludeColumns.Add("ID_Kategorie")
                .ExcludeColumns.Add("ID_Gruppe")
                .ExcludeColumns.Add("ID_Untergruppe")
                .ExcludeColumns.Add("ID_Art")
                .ExcludeColumns.Add("Editor_Bemerkung")
                .ExcludeColumns.Add("User_EMail")
                .ExcludeColumns.Add("User_Telefon")
                .ExcludeColumns.Add("IsClosed")
                .ExcludeColumns.Add("Date_Create")

                .ColumnCaptions_Set("User_Name", "Melder")

                ' The matching EndUpdate is in Finally, so the grid is refreshed and the count
                ' updated even when loading fails.
                .BeginUpdate()

                SimpleFilterBar.FilterText = strFilter
                .SetDataSource(SimpleFilterBar.BindingSource, True, True)

            End With

            SimpleFilterBar.SetFocusToFilterText()

        Catch ex As Exception
            ' The original error is kept as the inner exception; callers such as EditSelectedItem
            ' show only this message.
            Throw New Exception("Die unbearbeiteten Artmeldungen konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)

        Finally
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()
            TrefferzahlAnzeigen()
        End Try

    End Sub


    ''' <summary>
    ''' Uses the filtered row count, so the footer follows the filter. For example, 0 shows "Keine
    ''' Artmeldungen", 1 uses the singular, and 1234 is formatted by FormatTausendertrennzeichen
    ''' before the plural word.
    ''' </summary>
    Private Sub TrefferzahlAnzeigen()
        If lblTreffer Is Nothing Then Return
        Select Case GridGroupingEx.AnzahlZeilenGefiltert
            Case 0 : lblTreffer.Text = "Keine Artmeldungen"
            Case 1 : lblTreffer.Text = "1 Artmeldung"
            Case Else : lblTreffer.Text = NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(GridGroupingEx.AnzahlZeilenGefiltert) & " Artmeldungen"
        End Select
    End Sub


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Closing through the footer's cancel button still reports OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub EditSelectedItem()

        ' Runs only with exactly one selected row, which is why all three triggers can call it
        ' without checking first.
        If Not GridGroupingEx.AnzahlAusgewaehlt = 1 Then Return

        _Abgeschlossen = False
        _Form = New DevEx.frmEditReferenzMissingSpecies

        Try
            With _Form
                .Application = _App
                .ReferenzEditor = _RefEditor
                ' The selected row is passed in, and the dialog works on that record.
                .DataRecordMissingSpecies = GridGroupingEx.AusgewaehlteZeile(0)
                .ShowDialog(Me)
            End With

        Finally
            ' Disposed in Finally so the dialog is released even if ShowDialog throws; clearing
            ' _Form also disconnects its event handlers.
            _Form.Dispose()
            _Form = Nothing

        End Try

        ' A cancelled dialog leaves the flag False and the list is not reloaded.
        If Not _Abgeschlossen Then Return

        Try
            RefreshData(Nothing)
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.Forms", "frmReferenzMissingSpecies", "EditSelectedItem", 0, 0, "", False)
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                               "Liste nicht neu geladen",
                                                               "Die Artmeldung wurde abgeschlossen, die Liste konnte aber nicht neu geladen werden." & vbCrLf & vbCrLf & ex.Message,
                                                               _App.Version.AppTitle,
                                                               Windows.Forms.MessageBoxButtons.OK,
                                                               Windows.Forms.MessageBoxIcon.Warning,
                                                               Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try

    End Sub


    ''' <summary>
    ''' Any mouse button and any cell start editing; the selection check happens in
    ''' EditSelectedItem.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub


    Private Sub frmReferenzMissingSpecies_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Releases the table and any dialog that is still open when the form closes.
        _DataTable?.Dispose()
        _DataTable = Nothing

        _Form?.Dispose()
        _Form = Nothing
    End Sub


    ''' <summary>
    ''' Raised when the filter bar produces a new BindingSource, for example after a filter change.
    ''' The grid is rebound inside an update block and the hit count is refreshed.
    ''' </summary>
    Private Sub SimpleFilterBar_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        With GridGroupingEx
            .BeginUpdate()
            .SetDataSource(BindingSource, False, True)
            .EndUpdate(True)
            .Refresh()
        End With

        TrefferzahlAnzeigen()
    End Sub


    ''' <summary>
    ''' Marks the edit as completed and then closes the dialog, which ends ShowDialog in
    ''' EditSelectedItem so that it reloads the list.
    ''' </summary>
    Private Sub _Form_RefreshData() Handles _Form.CloseForm_OK
        _Abgeschlossen = True
        _Form?.Close()
    End Sub

    Private Sub _Form_CloseForm_Cancel() Handles _Form.CloseForm_Cancel
        ' Closes the dialog without setting the flag, so no reload follows.
        _Form?.Close()
    End Sub


    Private Sub frmReferenzMissingSpecies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus is set again once the form is visible, so typing goes straight into the filter
        ' field.
        SimpleFilterBar.SetFocusToFilterText()
    End Sub

    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Releases a dialog that might still be referenced when the form is disposed; normally
        ' _Form is already Nothing here.
        _Form?.Dispose()
    End Sub

End Class
End Namespace
