' Turns clicks on the observation list's context menu into actions, using the numeric ID stored in
' the clicked ToolStripMenuItem's Tag to pick a Case. Many record actions follow one pattern:
' check the selection count and that the needed column exists, collect GUID_Daten or GUID_Ort
' values from the selected rows, then raise an event such as EditItems or call a helper of this
' class. The 200xxx IDs act on grid rows, and the 100xxx IDs act on the filter bar, the query
' state held in Beobachtungen and the SQL display. Each guard returns silently, so an unmet
' precondition simply ends the click with no message, except where a rights check fails.
Imports System.Data.Common
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls.Forms
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports NetTopologySuite.Geometries
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping

Imports frmHomepage = NORNERIO.MultiBaseCS.UserControls.Forms.frmHomepage
Imports frmPrompt = NORNERIO.MultiBaseCS.UserControls.Forms.frmPrompt

Partial Public Class Beobachtungen_List
	Inherits UserControl

#Region "Events für Kontextmenü"

	''' <summary>
	''' Shared Click handler for the list's context menu items. The Tag of each item must hold its
	''' numeric menu ID, and that ID alone decides the action. The item's text plays no part.
	''' </summary>
	Private Sub Menu_Clicked(sender As Object, e As EventArgs)
		' Starts as Nothing so that a sender which is not a ToolStripMenuItem falls through to the
		' IsNumber test below.
		Dim MenuIDObj As Object = Nothing
		Dim Menu As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
		If Menu IsNot Nothing Then MenuIDObj = Menu.Tag
		' This guard must come before the Select, because CInt on a Tag that is not numeric would
		' throw an InvalidCastException instead of quietly ignoring the click.
		If Not IsNumber(MenuIDObj) Then Return
		' There is no Case Else, so any ID not listed here does nothing. A new menu item therefore
		' needs its own Case with the same numeric Tag.
		Select Case CInt(MenuIDObj)
			Case 200004		'Einzelansicht
				' Single-record actions need exactly one selected row. With zero or several rows
				' selected the click is ignored.
				If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return
				' The column test comes before the Item lookup, so a grid layout without
				' GUID_Daten ends the click instead of failing on the missing field.
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				' The raw cell value is normalised through FormatGUID_Std before it is handed on,
				' so event receivers get one uniform GUID form.
				Dim GUID As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString)
				RaiseEvent ShowEingabe(GUID)
			Case 200005		'zur Gruppe wechseln
				If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Group") Then Return
				' NZ replaces a null cell with an empty string before ToString. A record without a
				' group then reaches the blank check on the next line and stops there.
				Dim S As String = NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Group"), "").ToString
				' Trim means a value made only of spaces counts as no group and raises nothing.
				If S.Trim = "" Then Return
				RaiseEvent ShowGroup(FormatGUID_Std(S))
			Case 200006 'zum Zusatzmodul wechseln
				If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				' Both GUID_Daten and ID_AddIn must be present, because the event needs the record
				' GUID and the add-in number together.
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_AddIn") Then Return
				Dim GUID As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString)
				Dim S As String = NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("ID_AddIn"), "").ToString
				If S.Trim = "" Then Return
				' ID_AddIn is checked with IsNumber before CInt. For example, "12" raises
				' ShowAddIn(guid, 12), while a text such as "abc" returns here without raising
				' anything.
				If Not IsNumber(S) Then Return
				RaiseEvent ShowAddIn(GUID, CInt(S))
			Case 200003		'In Zwischenablage kopieren (Spaltenformat)
				' LastContextMenuValue holds the cell value captured when the menu opened.
				' Clipboard.SetText throws on an empty string, so an empty value must stop here.
				If GridGroupingControl.LastContextMenuValue.Length = 0 Then Return
				Clipboard.SetText(GridGroupingControl.LastContextMenuValue)
			Case 200076
				' Hands the GUID_Daten column name to CopyFieldValues, which decides which rows
				' are copied.
				CopyFieldValues("GUID_Daten")
			Case 200002		'Wert für piped Filter setzen
				' LastContextMenuColIndex is used as an index into VisibleColumns, not into all
				' columns. A hidden column left of the clicked cell therefore does not shift the
				' result.
				Dim ColName As String = GridGroupingControl.TableDescriptor.VisibleColumns(GridGroupingControl.LastContextMenuColIndex).Name
				' NZ guards against a null cell value before CStr, so the filter bar always
				' receives a string for the chosen column.
				GridGroupingControl.SetFilterBarValue(ColName, CStr(NZ(GridGroupingControl.LastContextMenuValue, "")))
				' The bar is allowed to show first, and then RefreshShowFilterBar applies that
				' state, so the value just set becomes visible to the user.
				CanShowFilterBar = True
				RefreshShowFilterBar()
			Case 200017		'Datensätze löschen
				Dim Fehler As String = ""
				' Deleting needs the eDelete right. If Fehler is still blank after the check, a
				' fixed German message takes its place, so the user never sees an empty message
				' box.
				If Not Application.User.HasRights(clsEnums.eUserRights.eDelete, "", Fehler, "") Then
					If Fehler.Trim = "" Then Fehler = "Sie besitzen keine Berechtigung für diese Aktion."
					MessageBox.Show(Fehler, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return
				End If
				' DeleteItems carries no record list. Only the rights check above runs here, and
				' the selection is neither counted nor read in this branch.
				RaiseEvent DeleteItems()
			Case 200018		'Etiketten
				' Multi-record actions need at least one selected row. Every selected row is then
				' included in selection order, so with three rows selected the list holds three
				' GUIDs.
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Unlike most neighbouring cases, no event is raised here; AddToEtiketten in this
				' class receives the collected GUIDs directly.
				AddToEtiketten(GUIDCol)
			Case 200073		'In Gruppenbeobachtung konvertieren
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' EditItems takes the GUID list, an edit mode, a preset value, the target field
				' and a final flag. The conversion cases below differ only in the mode and field
				' pair they pass.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Gruppenbeobachtung_Gruppe, "", clsEnums.eEditDataField.Gruppenbeobachtung_Gruppe, False)
			Case 200074		'In Einzelbeobachtungen konvertieren
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Same collection as the case above, but the mode and field are set to
				' Einzelbeobachtungen instead of Gruppe.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Gruppenbeobachtung_Einzelbeobachtungen, "", clsEnums.eEditDataField.Gruppenbeobachtung_Einzelbeobachtungen, False)
			Case 200058		'In Beobachtung konvertieren
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' The three conversions 200058, 200059 and 200060 each pass their own matching
				' Beobachtungstyp mode and field, with an empty preset value.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Beobachtungstyp_Positiv, "", clsEnums.eEditDataField.Beobachtungstyp_Positiv, False)
			Case 200059		'In Negativnachweis konvertieren
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Beobachtungstyp_Negativ, "", clsEnums.eEditDataField.Beobachtungstyp_Negativ, False)
			Case 200060		'In nicht kartierte Art konvertieren
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Beobachtungstyp_NichtKartiert, "", clsEnums.eEditDataField.Beobachtungstyp_NichtKartiert, False)
			Case 200080		'Duplikate entfernen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim Fehler As String = ""
				' clsGUIDCollection receives the raw cell text without FormatGUID_Std, unlike the
				' List(Of String) cases. Any normalising is left to the collection.
				Dim IDList As New clsGUIDCollection(_App)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					IDList.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString)
				Next
				' Passes False as the second argument, whereas case 200081 runs the same removal
				' with True. That flag is the only difference between the two.
				Duplikate_Remove(IDList, False)
				' RefreshList reloads the list after the duplicate change, so the grid shows the
				' new state of the records.
				RefreshList(True, 5, False)
			Case 200096		'Duplikate löschen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim Fehler As String = ""
				' Of the duplicate actions, only 200096 and 200097 check the eDelete right; 200080
				' and 200081 run without a rights check.
				If Not Application.User.HasRights(clsEnums.eUserRights.eDelete, "", Fehler, "") Then
					If Fehler.Trim = "" Then Fehler = "Sie besitzen keine Berechtigung für diese Aktion."
					MessageBox.Show(Fehler, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return
				End If
				Dim IDList As New clsGUIDCollection(_App)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					IDList.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString)
				Next
				' Duplikate_Delete runs on the selected rows, and the list is reloaded after it,
				' as in the other duplicate cases.
				Duplikate_Delete(IDList)
				RefreshList(True, 5, False)
			Case 200097		'Duplikate entfernen
				' This case works on FilteredRecords, meaning every row that passes the grid's
				' current filter, so the user does not have to select anything. With no rows left
				' by the filter it returns.
				If GridGroupingControl.Table.FilteredRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim Fehler As String = ""
				If Not Application.User.HasRights(clsEnums.eUserRights.eDelete, "", Fehler, "") Then
					If Fehler.Trim = "" Then Fehler = "Sie besitzen keine Berechtigung für diese Aktion."
					MessageBox.Show(Fehler, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return
				End If
				Dim IDList As New clsGUIDCollection(_App)
				For i As Integer = 0 To GridGroupingControl.Table.FilteredRecords.Count - 1
					' FilteredRecords are indexed by column name directly, without the
					' SelectedRecords(i).Record.GetData() step used elsewhere.
					IDList.Add(GridGroupingControl.Table.FilteredRecords(i)("GUID_Daten").ToString)
				Next
				Duplikate_Delete(IDList)
				RefreshList(True, 5, False)
			Case 200081		'Duplikate entfernen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim Fehler As String = ""
				Dim IDList As New clsGUIDCollection(_App)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					IDList.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString)
				Next
				' Same as 200080, except that the flag passed to Duplikate_Remove is True.
				Duplikate_Remove(IDList, True)
				RefreshList(True, 5, False)
			Case 200088		'Gruppierung ausklappen
				' The group drop area is hidden before all groups are expanded; the collapse case
				' below does the same before collapsing.
				GridGroupingControl.ShowGroupDropArea = False
				GridGroupingControl.Table.ExpandAllGroups()
			Case 200089		'Gruppierung zuklappen
				GridGroupingControl.ShowGroupDropArea = False
				GridGroupingControl.Table.CollapseAllGroups()
			Case 200052		'Für Synchronisation markieren
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Switching synchronisation on and off uses two modes on one Synchronisation
				' field, with the value "1" here and "0" in the next case.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.SynchronisationOn, "1", clsEnums.eEditDataField.Synchronisation, False)
			Case 200063		'Nicht für Synchronisation markieren
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.SynchronisationOff, "0", clsEnums.eEditDataField.Synchronisation, False)
			Case 200053		'Revalidate Cloud Upload
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				' The cloud reset helpers take a clsGUIDCollection of raw cell values rather than
				' a List(Of String).
				Dim GUIDCol As New clsGUIDCollection(_App)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString)
				Next
				' ResetCloudUpload is called directly; no event or rights check is involved.
				ResetCloudUpload(GUIDCol)
			Case 200054		'Reset Cloud Download
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New clsGUIDCollection(_App)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString)
				Next
				' ResetCloudDownload gets the same kind of collection as the upload reset above.
				ResetCloudDownload(GUIDCol)
			Case eMenu.cCMenu_List_EditData		'Beobachtungen bearbeiten: the wizard over the selected rows
				' This case takes its GUIDs from SelectedListItems_List and checks neither the
				' selection count nor the columns in this method. The wizard mode Edit_WithAssi is
				' given no preset field.
				RaiseEvent EditItems(SelectedListItems_List, clsEnums.eEditDataMode.Edit_WithAssi, "", clsEnums.eEditDataField.None, False)
			Case 200098		'Setzen-Taxon (200024 is the menu's "Beobachtungen bearbeiten", eMenu.cCMenu_List_EditData)
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Passes Nothing as the field argument, where most other calls pass an
				' eEditDataField value such as None.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.oeSetTaxon, "", Nothing, False)
			Case 200055, 200056		'Edit Einzelansicht
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim Fehler As String = ""
				' Opening a single record for editing needs the eEdit right, which is checked
				' before any GUID is read.
				If Not Application.User.HasRights(clsEnums.eUserRights.eEdit, "", Fehler, "") Then
					If Fehler.Trim = "" Then Fehler = "Sie besitzen keine Berechtigung für diese Aktion."
					MessageBox.Show(Fehler, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return
				End If
				' Although any number of rows may be selected, only the first selected record is
				' opened.
				Dim GUID As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString)
				' The event is raised only when CanEdit, called with True, approves the record;
				' otherwise nothing more happens here.
				If CanEdit(GUID, True) Then RaiseEvent EditBirdBaseItem(GUID)
			Case 200025		'Zusatzfelder bearbeiten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Opens the Details mode for all selected records, with no preset value and no
				' fixed field.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Details, "", clsEnums.eEditDataField.None, False)
			Case 200082		'Setzen-Karte KorrekturElemente
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' SetKorrekturElemente in this class receives the normalised GUIDs; no event is
				' raised.
				SetKorrekturElemente(GUIDCol)
			Case 200083		'Literatur-Mapping hinzufügen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' AddLiteraturMapping likewise works on the list directly.
				AddLiteraturMapping(GUIDCol)
			Case 200086		'ShowLiteraturArt
				' In this case and the next, the column is checked before the selection count, in
				' reverse of the order used elsewhere. The outcome is the same.
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Art") Then Return
				If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return
				' The species ID is passed as an Integer through CInt on the ID_Art cell of the
				' single selected row.
				RaiseEvent ShowLiteraturArt(CInt(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("ID_Art")))
			Case 200085		'ShowLiteraturBeobachtung
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return
				Dim GUID As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString)
				' The second event argument is the result of CanEdit with False, so the receiver
				' learns whether the record may be edited.
				RaiseEvent ShowLiteraturBeobachtung(GUID, CanEdit(GUID, False))
			Case 200078		'weitere Anzahlfelder bearbeiten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Anzahlen mode for the selected records, with no preset value and no fixed field.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Anzahlen, "", clsEnums.eEditDataField.None, False)
			Case 200029		'Bemerkung bearbeiten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' A value the user gives: the page opens the bulk-edit wizard preset to Bemerkung, the
				' field locked (True).
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Bemerkung, "", clsEnums.eEditDataField.Bemerkung, True)
			Case 200048		'Zu gespeicherten Orten konvertieren
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' OrteSpeichern mode carries no fixed field (None) and no preset value.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.OrteSpeichern, "", clsEnums.eEditDataField.None, False)
			Case 200049		'Ortszuordnung löschen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Deleting the place assignment targets the OrtszuordnungFest field with the final
				' flag False. The two assignment cases below pass True.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.OrtszuordnungLoeschen, "", clsEnums.eEditDataField.OrtszuordnungFest, False)
			Case 200047		'Neue Ortszuordnung setzen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Setting a new fixed place assignment passes True as the last argument, like the
				' Bemerkung case above.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.OrtszuordnungFest, "", clsEnums.eEditDataField.OrtszuordnungFest, True)
			Case 200077		'Neuen Basisort setzen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Basisort assignment uses its own matching mode and field, again with the flag
				' True.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.OrtszuordnungBasisort, "", clsEnums.eEditDataField.OrtszuordnungBasisort, True)
			Case 200050		'Basisorte bearbeiten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' BirdBaseReferenzort mode with no fixed field.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.BirdBaseReferenzort, "", clsEnums.eEditDataField.None, False)
			Case 200090		'Edit Ort
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Return
				Dim GUIDCol As New List(Of String)
				Dim GUID As String
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					' Rows with an empty GUID_Ort are skipped, and Contains removes repeats. For
					' example, places A, A and empty give the list [A], while A and B give two
					' entries.
					If GUID_Empty(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString) Then Continue For
					If GUIDCol.Contains(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)) Then Continue For
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))
				Next
				' Exactly one distinct place must remain. Selections that cover two places, or
				' only rows without a place, end here.
				If GUIDCol.Count <> 1 Then Return
				GUID = GUIDCol(0)
				' CanEditOrt with True must approve the place before EditOrt is raised.
				If Not CanEditOrt(GUID, True) Then Return
				RaiseEvent EditOrt(GUID)
			Case 200091		'Show Ort
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					If GUID_Empty(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString) Then Continue For
					If GUIDCol.Contains(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)) Then Continue For
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))
				Next
				If GUIDCol.Count <> 1 Then Return
				' Uses the same single-distinct-place rule as 200090, but raises ShowOrt without
				' an edit check.
				RaiseEvent ShowOrt(GUIDCol(0))
			Case 200092		'Open Gmap-Location
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					If GUID_Empty(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString) Then Continue For
					If GUIDCol.Contains(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)) Then Continue For
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))
					' Exit For stops after the first place is added, so the list never holds more
					' than one entry. With places A and B selected only A is used, and the count
					' check below fails only when every row lacks a place.
					If GUIDCol.Count > 0 Then Exit For
				Next
				If GUIDCol.Count <> 1 Then Return
				' CopyGeometryWKT receives the one place GUID found in the loop above.
				CopyGeometryWKT(GUIDCol(0))
			Case 200094		'Filter nach Ort
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Return
				Dim GUIDList As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					If GUID_Empty(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString) Then Continue For
					If GUIDList.Contains(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)) Then Continue For
					GUIDList.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))
				Next
				' Any number of distinct places is allowed here, as long as at least one non-empty
				' GUID_Ort was found.
				If GUIDList.Count = 0 Then Return
				RaiseEvent SearchBeobachtungen(GUIDList)
			Case 200095		'Filter nach Ort + AllOtherOrte
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Return
				Dim GUIDList As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					If GUID_Empty(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString) Then Continue For
					If GUIDList.Contains(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)) Then Continue For
					GUIDList.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))
				Next
				If GUIDList.Count = 0 Then Return
				' GetAllChildOrte replaces the list, so the search runs on what it returns for the
				' chosen places rather than on the places alone.
				GUIDList = GetAllChildOrte(GUIDList, True, True)
				RaiseEvent SearchBeobachtungen(GUIDList)


			Case 200093		'show all Orte in Gmap
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Return
				Dim GUIDList As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					If GUID_Empty(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString) Then Continue For
					If GUIDList.Contains(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)) Then Continue For
					GUIDList.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))
				Next

				If GUIDList.Count = 0 Then Return
				' The shared list "OrteUndGebiete" in _App.NetObjects.ListOfItems is cleared
				' first, so places from an earlier call do not stay on the map.
				_App.NetObjects.ListOfItems.ClearItems("OrteUndGebiete")
				For Each S As String In GUIDList
					' Each GUID goes through FormatGUID_Std again before it is added to the shared
					' list.
					_App.NetObjects.ListOfItems.AddItem("OrteUndGebiete", FormatGUID_Std(S))
				Next
				' The list is read back after filling. ShowInGmapMap is raised only if it actually
				' holds items, and it receives the list name rather than the GUIDs.
				If _App.NetObjects.ListOfItems.ListItems("OrteUndGebiete").Count = 0 Then Return
				RaiseEvent ShowInGmapMap("OrteUndGebiete")

			Case 200032		'Änderungsschutz einschalten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' On and off use the same mode and differ only in the value "1" or "0".
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.LockStatus, "1", clsEnums.eEditDataField.None, False)
			Case 200033		'Änderungsschutz ausschalten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Turning the lock off uses the same LockStatus mode as turning it on, with "0" in
				' place of "1".
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.LockStatus, "0", clsEnums.eEditDataField.None, False)
			Case 200065		'Flugstreckenberechnung zurücksetzen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' The reset cases each pass "0" as the value with their own mode and field pair;
				' this one uses DataValid for both.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.DataValid, "0", clsEnums.eEditDataField.DataValid, False)
			Case 200068		'Alles zurücksetzen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' AllValid mode is paired with the DataValidAll field.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.AllValid, "0", clsEnums.eEditDataField.DataValidAll, False)
			Case 200069		'Erstelle Kombinationen/buchbare Mengen etc
				' DoWork_UpdateZusatzData is started without any selection or column check.
				DoWork_UpdateZusatzData()
			Case 200067		'Druckstatus zurücksetzen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' DruckstatusValid mode and field, value "0".
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.DruckstatusValid, "0", clsEnums.eEditDataField.DruckstatusValid, False)
			Case 200066		'Fehlerprüfung zurücksetzen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' KorrekturDataValid mode and field, value "0".
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.KorrekturDataValid, "0", clsEnums.eEditDataField.KorrekturDataValid, False)
			Case 200044		'Bilder als Anhang hinzufügen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' FilesAdd in this class receives the selected record GUIDs.
				FilesAdd(GUIDCol)
			Case 200045		'Bilder in Bildergalerie anzeigen 
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim AktIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					AktIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' FilesSelect receives the same kind of list, built under the name AktIDCol.
				FilesSelect(AktIDCol)
			Case 200035		'Filtermarkierung einschalten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' On and off use one mode; the value "1" or "0" selects the marking.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Filtermarkierung, "1", clsEnums.eEditDataField.Filter, False)
			Case 200036		'Filtermarkierung ausschalten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Switching the filter marking off uses the same mode and Filter field as
				' switching it on.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Filtermarkierung, "0", clsEnums.eEditDataField.Filter, False)
			Case 200038		'Exportmarkierung einschalten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' On and off use one mode; the value "1" or "0" selects the marking.
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Exportmarkierung, "1", clsEnums.eEditDataField.Export, False)
			Case 200039		'Exportmarkierung ausschalten
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Switching the export marking off uses the Export field with "0".
				RaiseEvent EditItems(GUIDCol, clsEnums.eEditDataMode.Exportmarkierung, "0", clsEnums.eEditDataField.Export, False)
			Case 200007		'zu Lesezeichen hinzufügen 
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUIDCol As New List(Of String)
				For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
					GUIDCol.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
				Next
				' Hands the GUIDs to the user's settings as a bookmark list change for the
				' Beobachtungen entity, outside the EditItems path.
				_App.User.UserSettings.BookmarksChangeList(GUIDCol, clsEnums.eBookmarkEntity.Beobachtungen)
				' The grid is redrawn after the bookmark change.
				GridGroupingControl.Refresh()
			Case 200016		' auf Webkarte unter Hilfe öffnen
				If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				Dim GUID As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString)
				Dim GUID_Ort As String = ""
				' GUID_Ort is optional here. Without that column it stays blank and only
				' GUID_Daten identifies the record for ShowInMap.
				If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)
				RaiseEvent ShowInMap(GUID, GUID_Ort)
			Case 200087		'Räumliche Abfrage
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				' Only the selection count is checked; DoSpatialQueryFromSelectedItems reads the
				' selected rows itself.
				DoSpatialQueryFromSelectedItems()
			Case 200015		'In Kartenübersicht anzeigen
				If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Art") Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("Jahr") Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("xWGS84") Then Return
				If Not GridGroupingControl.TableDescriptor.Columns.Contains("yWGS84") Then Return
				' All five columns (GUID_Daten, ID_Art, Jahr, xWGS84, yWGS84) must be in the
				' table, or the overview map is not asked to show anything. The records come from
				' SelectedListItems.
				RaiseEvent ShowInOverViewMap(SelectedListItems)
			Case 200040		'Export XLSX
				' Both exports are called with an empty argument and take no selection check here.
				ExportXLSX("")
			Case 200061		'Export XML
				ExportXML("")
			Case 200042		'PapierkorbDeleteSelected
				' The recycle-bin delete goes to the internal variant PapierkorbDeleteSelectedInt,
				' while restore calls PapierkorbRestoreSelected.
				PapierkorbDeleteSelectedInt()
			Case 200041		'PapierkorbRestoreSelected
				PapierkorbRestoreSelected()

			Case 100003		'Filterleiste-EinfügenWhere
				' Each filter bar action first checks that _FilterBar exists. Here the filter text
				' is replaced with "WHERE ", dropping any text already typed.
				If _FilterBar IsNot Nothing Then _FilterBar.FilterText = "WHERE "
			Case 100012		'Filterleiste-FontSize Normal
				' The three size items map in order Normal to Small, Groß to Medium and Extra Groß
				' to Large.
				If _FilterBar IsNot Nothing Then _FilterBar.FontSize = FilterBar.eFontSize.Small
			Case 100013		'Filterleiste-FontSize Groß
				If _FilterBar IsNot Nothing Then _FilterBar.FontSize = FilterBar.eFontSize.Medium
			Case 100014		'Filterleiste-FontSize Extra Groß
				If _FilterBar IsNot Nothing Then _FilterBar.FontSize = FilterBar.eFontSize.Large
			Case 100011		'Choose Simple Syntax Help
				' Each click flips the simple-syntax help flag, and PrepareFilter then rebuilds
				' the filter with the new setting.
				IsUseSimpleSyntaxHelp = Not IsUseSimpleSyntaxHelp
				PrepareFilter()

			Case 100001		'Filterleiste-Treffer anzeigen
				' The count is cleared before RecordsAll is asked for the number of hits under the
				' active filter.
				Beobachtungen.ClearCount()
				Dim Hits As Integer = Beobachtungen.RecordsAll(15, False)
				Dim S As String
				' A result of -1 means no count could be found. For 0 and 1 fixed sentences are
				' used; larger counts, such as 2500, go through FormatTausendertrennzeichen before
				' being placed between blank lines.
				Select Case Hits
					Case -1
						S = "Die Trefferanzahl konnte nicht ermittelt werden."
					Case 0
						S = "Diese Abfrage liefert keine Treffer."
					Case 1
						S = "Vom aktiven Filter ist" & vbNewLine & vbNewLine & "1" & vbNewLine & vbNewLine & "Beobachtung betroffen."
					Case Else
						S = "Vom aktiven Filter sind" & vbNewLine & vbNewLine & FormatTausendertrennzeichen(Hits) & vbNewLine & vbNewLine & "Beobachtungen betroffen."
				End Select
				MessageBox.Show(S, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case 100016		'Where-Klausel anzeigen
				Dim sSQL As String = Beobachtungen.WhereClause
				' A blank WhereClause means no filter has run yet, and the user is told so instead
				' of seeing an empty dialog.
				If sSQL.Trim = "" Then
					MessageBox.Show("Es wurde bisher kein Filter ausgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return
				End If
				' frmInputExt serves only as a read-only viewer here: 600 by 400, text not
				' preselected, shown modally.
				Dim infrmX As New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "aktueller benutzerdefinierter Filter:", sSQL)
				With infrmX
					.Size = New Size(600, 400)
					.IsReadOnly = True
					.IsSelectOnShow = False
					.ShowDialog()
				End With
			Case 100010		'SQLStatement anzeigen
				Dim sSQL As String = Beobachtungen.LastQueryString
				' LastQueryString is checked the same way. The SQL viewer below is larger, at 800
				' by 600.
				If sSQL.Trim = "" Then
					MessageBox.Show("Es wurde bisher kein SQL-Statement ausgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return
				End If
				Dim infrmX As New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "zuletzt ausgeführtes SQL-Statement:", sSQL)
				With infrmX
					.Size = New Size(800, 600)
					.IsReadOnly = True
					.IsSelectOnShow = False
					.ShowDialog()
				End With
			Case 100006		'SQLStatement laden
				' Loading, saving and showing SQL statements are handed to whoever handles these
				' events; saving passes the current filter bar text.
				RaiseEvent SQLStatement_Load()
			Case 100007		'SQLStatement speichern
				' With no filter bar there is no text to save, so nothing is raised.
				If _FilterBar Is Nothing Then Return
				RaiseEvent SQLStatement_Save(_FilterBar.FilterText)
			Case 100004		'Anzeigen SQLStatement
				RaiseEvent SQLStatement_Show()
			Case 100002		'Filterleiste-Syntaxkorrektur
				' The syntax-correction setting is flipped and stored before it is copied to the
				' filter bar, and RefreshDesign then redraws with the new state.
				Optionen.AppSettings.SQLStatement_Synatxkorrektur = Not Optionen.AppSettings.SQLStatement_Synatxkorrektur
				Optionen.AppSettings.Store()
				If _FilterBar IsNot Nothing Then _FilterBar.IsSyntaxCorrection = Optionen.AppSettings.SQLStatement_Synatxkorrektur
				RefreshDesign()
			Case 100008
				' ResetFilter in this class clears the filter state.
				ResetFilter()

			Case 100017		'KI-Prompt erstellen
				' CreateKIPrompt runs without any selection or column check.
				CreateKIPrompt()

			' These filter IDs have empty branches, so clicking them does nothing.
			Case 100005		'Schriftgröße
			Case 100009		'Syntaxkorrkektur
			Case 100015		'Syntaxkorrkektur

			'~~~~ Button Only

			Case 200008		'---------- Seperator
			' The separator IDs below are listed so that every known ID has a Case. Each branch is
			' empty, and without Case Else an ID missing from this list would do nothing either.
			Case 200009		'---------- Seperator
			Case 200010		'---------- Seperator
			Case 200011		'---------- Seperator
			Case 200012		'---------- Seperator
			Case 200013		'---------- Seperator
			Case 200014		'---------- Seperator
			Case 200019		'---------- Seperator
			Case 200020		'---------- Seperator
			Case 200021		'---------- Seperator
			Case 200022		'---------- Seperator
			Case 200023		'---------- Seperator
			Case 200026		'---------- Seperator
			Case 200027		'---------- Seperator
			Case 200028		'---------- Seperator
			Case 200030		'---------- Seperator
			Case 200031		'---------- Seperator
			Case 200034		'---------- Seperator
			Case 200037		'---------- Seperator
			Case 200043		'---------- Seperator
			Case 200046		'---------- Seperator
			Case 200051		'---------- Seperator
			Case 200057		'---------- Seperator
			Case 200062		'---------- Seperator
			Case 200064		'---------- Seperator
			Case 200070		'---------- Seperator
			Case 200071		'---------- Seperator
			Case 200072		'---------- Seperator
			Case 200075		'---------- Seperator
			Case 200079		'---------- Seperator
			Case 200084		'---------- Seperator


		End Select
	End Sub

#End Region


End Class
