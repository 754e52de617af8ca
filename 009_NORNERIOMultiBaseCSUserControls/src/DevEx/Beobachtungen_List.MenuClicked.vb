' Dispatches the list control's context-menu commands by reading the clicked DXMenuItem's Tag as
' an integer command ID and routing it through one Select Case. Most row commands read the
' GUID_Daten or GUID_Ort column of the selected grid rows and pass each value through
' FormatGUID_Std. They then either raise an event, most often EditItems with an edit mode, for the
' host to carry out, or call a helper of this partial class. Record deletion, bulk duplicate
' deletion and record editing first check a user right and show a warning dialog when it is
' refused. The 100000-range IDs mostly act on the filter bar and the query, and the 200000-range
' IDs act on rows, grouping, exports and the recycle bin.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Imports DevExpress.Utils.Menu

Imports NORNERIO.Standard.PDF

Namespace DevEx
    Partial Public Class Beobachtungen_List

#Region "Public functions"

        ''' <summary>
        ''' Perform Context-menu Action
        ''' </summary>
        Private Sub Menu_Clicked(sender As Object, e As EventArgs)

            ' Held as Object because a menu item's Tag can hold any value. It stays Nothing when
            ' the sender is not a DXMenuItem, and the IsNumber check below uses it to decide
            ' whether any command runs at all.
            Dim int_Tag As Object
            ' Working list of formatted GUIDs. Each case that uses it assigns a fresh List first,
            ' so no entries carry over from one click to the next or from one case to another.
            Dim lst_Str As List(Of String)
            ' Reused for several purposes: the rights-check message, a group GUID, an add-in ID,
            ' the filter column name and the text shown in dialogs. Cases that depend on it being
            ' blank reset it first.
            Dim str_Antw As String
            Dim str_GUID_Daten As String = ""
            ' Starts empty so that the map command 200016 still passes an empty place GUID when
            ' the grid has no GUID_Ort column.
            Dim str_GUID_Ort As String = ""
            Dim menuItem As DXMenuItem
            ' Shared index for all row loops. Each loop runs from 0 to the selected or filtered
            ' count minus 1, and every looping case has already returned when that count is 0.
            Dim i As Integer = 0
            int_Tag = Nothing

            str_Antw = ""

            ' TryCast yields Nothing instead of throwing when the click comes from something other
            ' than a DXMenuItem, which leaves int_Tag as Nothing.
            menuItem = TryCast(sender, DXMenuItem)
            If Not (menuItem Is Nothing) Then
                int_Tag = menuItem.Tag
            End If

            'Wert erfassen
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(int_Tag) = False Then Return

            'Aktion ausführen
            Select Case CInt(int_Tag)

                ' Opens the entry form for one record. Only a single selected row is accepted,
                ' because ShowEingabe carries exactly one GUID.
                Case 200004 'Bearbeiten
                    ' Zero rows or several rows both end the command here.
                    If Not GridGroupingControl.AnzahlAusgewaehlt = 1 Then Exit Sub
                    ' The column check keeps AusgewaehlterWert from being asked for a field the
                    ' current grid layout does not contain.
                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub
                    ' Index 0 is the first, and here the only, selected row. The cell value is
                    ' turned into a string and normalised with FormatGUID_Std before it is sent
                    ' on.
                    str_GUID_Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString())
                    RaiseEvent ShowEingabe(str_GUID_Daten)

                ' Shows the group that the selected record belongs to. It needs exactly one
                ' selected row and a GUID_Group column.
                Case 200005 'Zufallskartei anzeigen

                    If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                    If Not GridGroupingControl.Column_Contains("GUID_Group") Then Exit Sub
                    ' The raw group value is kept unformatted until it is known to be non-blank.
                    str_Antw = clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Group"), "").ToString()

                    ' A blank group cell returns without raising ShowGroup, so the host never
                    ' receives an empty group GUID.
                    If str_Antw.Trim = "" Then Return

                    RaiseEvent ShowGroup(clsGlobalFunctions.FormatGUID_Std(str_Antw))

                ' Opens the add-in specific input for one record. Both the GUID_Daten and ID_AddIn
                ' columns must exist, and the add-in ID must be numeric.
                Case 200006 'Artspezifische Eingabe

                    If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub
                    If Not GridGroupingControl.Column_Contains("ID_AddIn") Then Exit Sub
                    ' The record GUID is read and formatted before the add-in ID is validated, so
                    ' a failing ID check simply discards it.
                    str_GUID_Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString())
                    str_Antw = clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "ID_AddIn"), "").ToString()
                    If str_Antw.Trim = "" Then Exit Sub
                    ' Checking IsNumber before CInt keeps the conversion from failing on text. For
                    ' example, a cell holding 7 raises ShowAddIn(guid, 7), while an empty cell
                    ' already exits at the line above.
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(str_Antw) = False Then Exit Sub

                    RaiseEvent ShowAddIn(str_GUID_Daten, CInt(str_Antw))

                ' Copies the cell text that was captured when the context menu opened.
                ' Clipboard.SetText throws on an empty string, which is why a zero-length value
                ' returns first.
                Case 200003 'Kopieren

                    If GridGroupingControl.LastContextMenuValue.Length = 0 Then Return
                    Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

                Case 200076 'Feldinhalte kopieren
                    ' Copies field values of the selection by handing GUID_Daten to
                    ' CopyFieldValues as the key column name.
                    CopyFieldValues("GUID_Daten")

                ' Filters on the right-clicked cell. The column index stored when the menu opened
                ' is mapped to its column name, and the cell value becomes that column's
                ' filter-bar value.
                Case 200002 'Filter setzen

                    str_Antw = GridGroupingControl.SpaltenNamen(GridGroupingControl.LastContextMenuColIndex)
                    ' The stored cell value is converted to a string with CStr before it is set on
                    ' the filter bar.
                    GridGroupingControl.SetFilterBarValue(str_Antw, CStr(clsGlobalFunctions.NZ(GridGroupingControl.LastContextMenuValue, "")))
                    ' The flag is set before RefreshShowFilterBar so that the refresh displays the
                    ' bar that now holds the new value.
                    CanShowFilterBar = True
                    RefreshShowFilterBar()

                ' Deletes the selected records. There is no selection or column check here; only
                ' the deletedatasets right is checked before DeleteItems is raised for the host to
                ' handle.
                Case 200017 'Markierte Datensätze löschen

                    ' Cleared so that a message left by an earlier step cannot be shown as the
                    ' refusal text.
                    str_Antw = ""

                    ' str_Antw is passed to HasRights. When the result is False and the text is
                    ' still blank, a default no-permission text is used, so the warning dialog is
                    ' never empty.
                    If Application.User.HasRights(clsEnums.eUserRights.deletedatasets, "", str_Antw, "") = False Then

                        If str_Antw.Trim = "" Then str_Antw = "Sie besitzen keine Berechtigung für diese Aktion."

                        ' The warning is modal with a single OK button and carries the application
                        ' title, so the user must acknowledge it before the command ends.
                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", str_Antw, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub

                    End If

                    ' Reached only when the delete right was granted.
                    RaiseEvent DeleteItems()

                ' Creates labels. Every selected row contributes one formatted GUID, and the whole
                ' list goes to AddToEtiketten in a single call.
                Case 200018 'Etikett erzeugen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    ' A new list is built for each click, so earlier label requests are not
                    ' resent.
                    lst_Str = New List(Of String)
                    ' With three selected rows, i runs 0, 1, 2, and AusgewaehlterWert(i, ...)
                    ' reads the i-th entry of the selection. The list order is therefore the order
                    ' in which the grid indexes its selection.
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next
                    AddToEtiketten(lst_Str)

                ' Bulk-edit pattern used by many cases below: require a non-empty selection and a
                ' GUID_Daten column, collect every selected GUID, then raise EditItems with a
                ' mode. Here the mode is Delete with an empty value, field 0 and False.
                Case 200073 'Daten löschen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    ' The edit itself is done by whoever handles EditItems; no refresh or rights
                    ' check happens in this handler.
                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.Delete, "", 0, False)

                ' Same collection as 200073, but with the UnDelete mode.
                Case 200074 'Daten untilgen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.UnDelete, "", 0, False)


                ' Raises the SaveEnr mode for every selected GUID.
                Case 200058 'Zuordnen zu Artkartei

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.SaveEnr, "", 0, False)

                ' Raises the DeleteEnr mode for the selection, as the counterpart of 200058.
                Case 200059 'Zuordnung aufheben

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.DeleteEnr, "", 0, False)

                ' Raises the CancelOpenQuestion mode for every selected GUID.
                Case 200060 'Rückgängg

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.CancelOpenQuestion, "", 0, False)

                ' Unlike the list-based cases, the GUIDs go unformatted into a clsGUIDCollection
                ' built with _App. Duplikate_Remove gets False here and True in 200081, which is
                ' the only difference between the two commands.
                Case 200080 'Duplikate markierter Datensätze entfernen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub
                    str_Antw = ""
                    ' Declared inside the Case block, so each case that needs a collection gets
                    ' its own variable under the same name.
                    Dim colGUIDs As New clsGUIDCollection(_App)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        colGUIDs.Add(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString())
                    Next

                    ' Duplikate_Remove receives the whole collection at once rather than one GUID
                    ' at a time.
                    Duplikate_Remove(colGUIDs, False)
                    ' The list is reloaded after the duplicates work so the grid shows the changed
                    ' data. Every duplicates command ends with this same RefreshList call.
                    RefreshList(True, 5, False)

                ' Deletes duplicates of the selected rows. The selection and column guards run
                ' before the rights check, so the no-permission warning appears only when there is
                ' something to act on.
                Case 200096 'Doppelte markierte Datensätze löschen
                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub
                    str_Antw = ""
                    ' Uses the same deletedatasets right and default refusal text as the plain
                    ' delete command 200017.
                    If Application.User.HasRights(clsEnums.eUserRights.deletedatasets, "", str_Antw, "") = False Then
                        If str_Antw.Trim = "" Then str_Antw = "Sie besitzen keine Berechtigung für diese Aktion."
                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", str_Antw, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    ' Raw GUID_Daten values are added without FormatGUID_Std, the same as in the
                    ' other collection-based cases.
                    Dim colGUIDs As New clsGUIDCollection(_App)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        colGUIDs.Add(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString())
                    Next

                    ' Duplikate_Delete is reached only after the right was granted.
                    Duplikate_Delete(colGUIDs)
                    RefreshList(True, 5, False)

                ' Works like 200096 but on every row that passes the current grid filter instead
                ' of on the selection. An empty filtered view returns at once.
                Case 200097 'Doppelte gefilterte Datensätze löschen

                    ' Counting filtered rows rather than selected rows means nothing needs to be
                    ' selected for this command.
                    If GridGroupingControl.AnzahlZeilenGefiltert = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    str_Antw = ""
                    If Application.User.HasRights(clsEnums.eUserRights.deletedatasets, "", str_Antw, "") = False Then

                        If str_Antw.Trim = "" Then str_Antw = "Sie besitzen keine Berechtigung für diese Aktion."

                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", str_Antw, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub

                    End If

                    ' The rights check above must pass before any filtered row is read.
                    Dim colGUIDs As New clsGUIDCollection(_App)
                    For i = 0 To GridGroupingControl.AnzahlZeilenGefiltert - 1
                        ' The value returned by ZeilennummerAusGefilterter(i) is used as the row
                        ' argument of Wert. For example, if it returns 4 for i = 0, the GUID_Daten
                        ' of grid row 4 is collected first.
                        colGUIDs.Add(clsGlobalFunctions.NZ(GridGroupingControl.Wert(GridGroupingControl.ZeilennummerAusGefilterter(i), "GUID_Daten"), "").ToString())
                    Next


                    Duplikate_Delete(colGUIDs)

                    RefreshList(True, 5, False)

                ' Same collection as 200080; the only change is True as the second
                ' Duplikate_Remove argument.
                Case 200081 'Duplikate Markierter Datensätze deaktivieren

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub
                    str_Antw = ""
                    Dim colGUIDs As New clsGUIDCollection(_App)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        colGUIDs.Add(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString())
                    Next

                    Duplikate_Remove(colGUIDs, True)
                    RefreshList(True, 5, False)

                ' The group drop area is hidden before all groups are expanded. 200089 does the
                ' same before collapsing them.
                Case 200088 'Alle gruppierten Zeilen ausklappen

                    GridGroupingControl.ShowGroupDropArea = False
                    GridGroupingControl.GruppenAufklappen()

                Case 200089 'Alle gruppierten Zeilen einklappen

                    GridGroupingControl.ShowGroupDropArea = False
                    GridGroupingControl.GruppenZuklappen()

                ' Raises the OKFreigebenFreigeben mode for the selected GUIDs.
                Case 200052 'Copyright freigeben

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.OKFreigebenFreigeben, "", 0, False)

                ' Raises the CancelFreigabe mode for the selection, as the counterpart mode of
                ' 200052.
                Case 200063 'Copyrightfreigabe aufheben

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.CancelFreigabe, "", 0, False)

                ' Passes the unformatted selected GUIDs in a clsGUIDCollection to
                ' ResetCloudUpload. No event is raised and no list refresh follows here.
                Case 200053 'Clouddaten-Upload-Sperre aufheben

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    Dim colGUIDs As New clsGUIDCollection(_App)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        colGUIDs.Add(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString())
                    Next

                    ResetCloudUpload(colGUIDs)

                ' Same as 200053, but the collection goes to ResetCloudDownload.
                Case 200054 'Clouddaten-Download-Sperre aufheben

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    Dim colGUIDs As New clsGUIDCollection(_App)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        colGUIDs.Add(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString())
                    Next

                    ResetCloudDownload(colGUIDs)

                ' Raises the LOKKALSperren mode for the selection. 200025 raises LOKKALEntsperren
                ' with the same collection.
                Case 200024 'Markierte Datensätze sperren

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.LOKKALSperren, "", 0, False)

                ' Both IDs run the same code. After the selection and column guards, the
                ' writedatasets right is checked. Only the first selected row is then used, even
                ' when several rows are selected.
                Case 200055, 200056 'Repeat Artbeobacheung hinzufügen, Artbeobachtung bearbeiten

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    str_Antw = ""
                    ' This uses the write right, not the delete right checked by the deletion
                    ' commands.
                    If Application.User.HasRights(clsEnums.eUserRights.writedatasets, "", str_Antw, "") = False Then

                        If str_Antw.Trim = "" Then str_Antw = "Sie besitzen keine Berechtigung für diese Aktion."

                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", str_Antw, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub

                    End If

                    str_GUID_Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString())

                    ' CanEdit is called with True before EditBirdBaseItem is raised. A False
                    ' result ends the command here without a further message from this handler.
                    If CanEdit(str_GUID_Daten, True) = False Then Exit Sub

                    RaiseEvent EditBirdBaseItem(str_GUID_Daten)

                ' Raises the LOKKALEntsperren mode for the selection, as the counterpart of
                ' 200024.
                Case 200025 'Markierte Datensätze entsperren

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.LOKKALEntsperren, "", 0, False)

                ' The selected GUIDs go straight to SetKorrekturElemente instead of through an
                ' event.
                Case 200082 'Als Korrekturelement markieren

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    SetKorrekturElemente(lst_Str)

                ' Same collection as 200082, passed to AddLiteraturMapping.
                Case 200083 'Als Literaturkorrektureintrag markieren

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    AddLiteraturMapping(lst_Str)

                ' The column check runs before the count check. The ID_Art of the single selected
                ' row is converted with CInt and raised with ShowLiteraturArt.
                Case 200086 'Literaturart bearbeiten

                    If GridGroupingControl.Column_Contains("ID_Art") = False Then Exit Sub

                    If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub

                    RaiseEvent ShowLiteraturArt(CInt(GridGroupingControl.AusgewaehlterWert(0, "ID_Art")))

                ' CanEdit is called with False, and its result is passed along with the event. The
                ' host therefore receives the GUID together with the edit permission instead of
                ' the command being stopped.
                Case 200085 'Literaturbeobachtung bearbeiten

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub

                    str_GUID_Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString())
                    RaiseEvent ShowLiteraturBeobachtung(str_GUID_Daten, CanEdit(str_GUID_Daten, False))

                ' Raises the YesOrientierung mode for the selection.
                Case 200078 'Orientierungserfolg Ja

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.YesOrientierung, "", 0, False)

                ' This is the only bulk edit that passes a field, EnrID, and True as the last
                ' argument, with the NeuForm mode.
                Case 200029 'Übernehmen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.NeuForm, "", clsEnums.eEditDataField.EnrID, True)

                ' Raises the LiteraturMapping mode for the selection.
                Case 200048 'Zuordnen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.LiteraturMapping, "", 0, False)

                ' Raises the Skip mode for the selection.
                Case 200049 'Überspringen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.Skip, "", 0, False)

                ' Raises the FillUp mode for the selection.
                Case 200047 'Auffüllen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.FillUp, "", 0, False)

                ' Raises the LiteraturMappingNEW mode for the selection, which differs from 200048
                ' only in the mode.
                Case 200077 'Zuordnen und übernehmen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.LiteraturMappingNEW, "", 0, False)

                ' Raises the EditBestimmung mode for every selected GUID.
                Case 200050 'Bestimmung bearbeiten

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.EditBestimmung, "", 0, False)


                ' The place commands collect distinct, non-empty GUID_Ort values instead of one
                ' value per row. This one needs exactly one distinct place: rows with places A, A
                ' and empty give [A] and proceed, while rows with A and B give two entries and
                ' exit at the Count check.
                Case 200090 'Ortsmanager im Ortsmanager anzeigen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Ort") = False Then Exit Sub
                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1

                        ' Rows with an empty place GUID are skipped, so records without a place do
                        ' not count against the one-place rule.
                        If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()) Then Continue For

                        ' The Contains test uses the formatted value, the same form that is added
                        ' below, so a repeated place is recognised and kept only once.
                        If lst_Str.Contains(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString())) Then
                            Continue For
                        End If
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()))
                    Next
                    ' Either no place at all or more than one distinct place ends the command.
                    If lst_Str.Count <> 1 Then Exit Sub

                    ' CanEditOrt, called with True, must allow the place before EditOrt is raised.
                    If CanEditOrt(lst_Str(0), True) = False Then Exit Sub
                    RaiseEvent EditOrt(lst_Str(0))

                ' Uses the same distinct-place collection and one-place rule as 200090, but raises
                ' ShowOrt without an edit check.
                Case 200091 'Ortsmanager im Map-modul anzeigen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Ort") = False Then Exit Sub
                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1

                        If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()) Then Continue For

                        If lst_Str.Contains(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString())) Then
                            Continue For
                        End If

                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()))
                    Next

                    ' Several distinct places, or none, mean no single place can be shown, so the
                    ' command ends.
                    If lst_Str.Count <> 1 Then Exit Sub
                    RaiseEvent ShowOrt(lst_Str(0))

                ' The loop stops after the first non-empty place it adds. The list therefore holds
                ' at most one GUID, and the Count check below fails only when no selected row has
                ' a place.
                Case 200092 'Ortsmanager Geometry kopieren

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Ort") = False Then Exit Sub
                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1

                        If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()) Then Continue For

                        If lst_Str.Contains(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString())) Then
                            Continue For
                        End If

                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()))
                        If lst_Str.Count > 0 Then Exit For 'Nur eine Geometry copieren

                    Next

                    ' With at most one entry possible, this check ends the command only when every
                    ' selected row lacked a place.
                    If lst_Str.Count <> 1 Then Exit Sub
                    CopyGeometryWKT(lst_Str(0))


                ' Any number of distinct places is accepted here; only an empty list returns
                ' before SearchBeobachtungen.
                Case 200094 'Beobachtungssuche im selben Ortsmanager durchführen
                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Ort") = False Then Exit Sub
                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()) Then Continue For
                        If lst_Str.Contains(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString())) Then
                            Continue For
                        End If
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()))
                    Next

                    ' An empty list, where every selected row lacked a place, raises no search.
                    If lst_Str.Count = 0 Then Exit Sub
                    RaiseEvent SearchBeobachtungen(lst_Str)

                ' The distinct places are replaced by the result of GetAllChildOrte before the
                ' search, so the search receives that expanded list.
                Case 200095 'Beobachtungssuche mit Kindelementen im selben Ortsmanager durchführen
                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Ort") = False Then Exit Sub
                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()) Then Continue For
                        If lst_Str.Contains(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString())) Then
                            Continue For
                        End If
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()))
                    Next

                    If lst_Str.Count = 0 Then Exit Sub
                    ' The list variable is overwritten with the returned list, and that list is
                    ' what SearchBeobachtungen receives.
                    lst_Str = GetAllChildOrte(lst_Str, True, True)
                    RaiseEvent SearchBeobachtungen(lst_Str)

                ' The distinct places are written into the shared list named OrteUndGebiete under
                ' _App.NetObjects.ListOfItems. The event then receives that list name, not the
                ' GUIDs.
                Case 200093 'Orte anderen Map-Tools anzeigen
                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Ort") = False Then Exit Sub
                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()) Then Continue For
                        If lst_Str.Contains(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString())) Then
                            Continue For
                        End If
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Ort"), "").ToString()))
                    Next

                    If lst_Str.Count = 0 Then Exit Sub
                    ' The named list is cleared first so places from an earlier call do not mix
                    ' with the current selection.
                    _App.NetObjects.ListOfItems.ClearItems("OrteUndGebiete")
                    For Each str_GUID_Ort In lst_Str
                        ' Each GUID passes through FormatGUID_Std again on the way into the shared
                        ' list.
                        _App.NetObjects.ListOfItems.AddItem("OrteUndGebiete", clsGlobalFunctions.FormatGUID_Std(str_GUID_Ort))
                    Next
                    ' The shared list is read back after filling, and ShowInGmapMap is raised only
                    ' when it holds items.
                    If _App.NetObjects.ListOfItems.ListItems("OrteUndGebiete").Count = 0 Then Exit Sub
                    RaiseEvent ShowInGmapMap("OrteUndGebiete")

                ' Raises the Fraglich mode with value "1". 200033 raises the same mode with "0".
                Case 200032 'Fraglich ja

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.Fraglich, "1", 0, False)

                ' Same collection as 200032, with "0" as the value for the Fraglich mode.
                Case 200033 'Fraglich nein

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.Fraglich, "0", 0, False)

                ' Raises the EnstnachweisJA mode with value "0". 200068, 200067 and 200066 follow
                ' the same pattern with their own JA modes.
                Case 200065 'Erstnachweis ja

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.EnstnachweisJA, "0", 0, False)

                ' Raises the ProbeEntnommenJA mode with value "0".
                Case 200068 'Probenentnahme ja

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.ProbeEntnommenJA, "0", 0, False)

                ' The four DoWork_ commands from here on have no selection or column guard; each
                ' helper is called directly.
                Case 200069 'Zusatzdaten auffüllen

                    DoWork_UpdateZusatzData()

                Case 200099 'Wetterdaten zuordnen
                    DoWork_UpdateWetterdaten()

                Case 200100 'Höhen aktualisieren

                    DoWork_UpdateHoehe()

                Case 200101 'Ortsbezeichnung aktualisieren
                    DoWork_UpdateOrtsbezeichnung()

                ' Raises the RufnummerFestgestelltJA mode with value "0".
                Case 200067 'Rufnummer festgestellt - ja

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.RufnummerFestgestelltJA, "0", 0, False)

                ' Raises the SpracheFestgestelltJA mode with value "0".
                Case 200066 'Sprache festgestellt - ja

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.SpracheFestgestelltJA, "0", 0, False)

                ' The selected GUIDs are passed to FilesAdd.
                Case 200044 'Mit Datei verknüpfen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)

                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    FilesAdd(lst_Str)

                ' Same collection, passed to FilesSelect.
                Case 200045 'Dateien auflisten

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub
                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    FilesSelect(lst_Str)

                ' Raises the BookmarkChange mode with "1". 200036 raises it with "0".
                Case 200035 'Mit Ortskartei verknüpfen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.BookmarkChange, "1", 0, False)

                ' Same collection, raising BookmarkChange with "0".
                Case 200036 'Mit Ortskartei löst

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.BookmarkChange, "0", 0, False)

                ' Raises the KategorieGeprüft mode with "1". 200039 uses "0" with the same mode.
                Case 200038 'Kategorie geprüft und richtig

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.KategorieGeprüft, "1", 0, False)

                ' Raises the KategorieGeprüft mode with "0" for the selection.
                Case 200039 'Kategorie geprüft und falsch, ändern in ...

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next

                    RaiseEvent EditItems(lst_Str, clsEnums.eEditDataMode.KategorieGeprüft, "0", 0, False)

                ' Bookmarks are changed directly through _App.User.UserSettings for the
                ' Beobachtung entity. LesezeichenAktualisieren runs afterwards so the control
                ' reflects the change.
                Case 200007 'In Merkliste übernehmen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    lst_Str = New List(Of String)
                    For i = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lst_Str.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next
                    _App.User.UserSettings.BookmarksChangeList(lst_Str, clsEnums.eBookmarkEntity.Beobachtung)
                    LesezeichenAktualisieren()

                ' Needs exactly one selected row and a GUID_Daten column. GUID_Ort is optional and
                ' stays an empty string when that column is absent.
                Case 200016 'Karte anzeigen

                    If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub

                    str_GUID_Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString())

                    ' This is the only place where a missing GUID_Ort column does not end the
                    ' command.
                    If GridGroupingControl.Column_Contains("GUID_Ort") = True Then
                        str_GUID_Ort = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString())
                    End If

                    RaiseEvent ShowInMap(str_GUID_Daten, str_GUID_Ort)

                ' Only a non-empty selection is checked here; DoSpatialQueryFromSelectedItems
                ' reads the rows itself.
                Case 200087 'Datum und Geometry aus Ausgewählten zeilen extrahieren und als räumlichen Filter anwenden

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                    DoSpatialQueryFromSelectedItems()

                ' Requires all five columns GUID_Daten, ID_Art, Jahr, xWGS84 and yWGS84 before
                ' ShowInOverViewMap is raised with SelectedListItems. Any missing column ends the
                ' command.
                Case 200015 'Übersichtskarte anzeigen

                    If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                    If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Exit Sub
                    If GridGroupingControl.Column_Contains("ID_Art") = False Then Exit Sub

                    If GridGroupingControl.Column_Contains("Jahr") = False Then Exit Sub
                    If GridGroupingControl.Column_Contains("xWGS84") = False Then Exit Sub
                    If GridGroupingControl.Column_Contains("yWGS84") = False Then Exit Sub

                    RaiseEvent ShowInOverViewMap(SelectedListItems)

                ' Both exports pass an empty string as their only argument; 200061 calls ExportXML
                ' the same way.
                Case 200040 '"Excel mit Bildern"

                    ExportXLSX("")

                Case 200061

                    ExportXML("")


                ' The recycle-bin commands call their helpers with no guards in this handler.
                Case 200042 'Löschen

                    PapierkorbDeleteSelectedInt()

                Case 200041 'Wiederherstellen

                    PapierkorbRestoreSelected()

                ' The filter-bar commands test _FilterBar for Nothing, so they do nothing when no
                ' filter bar exists.
                Case 100003 'Syntaxhilfe

                    ' Replaces the filter text with the keyword WHERE as a starting point.
                    If _FilterBar IsNot Nothing Then _FilterBar.FilterText = "WHERE "

                Case 100012 'Kleine Schrift

                    ' Each of the three font commands sets one FilterBarEx size value on the bar.
                    If _FilterBar IsNot Nothing Then _FilterBar.FontSize = NORNERIO.Standard.Controls.DevEx.FilterBarEx.eFontSize.Small

                Case 100013 'Mittelgroße Schrift

                    If _FilterBar IsNot Nothing Then _FilterBar.FontSize = NORNERIO.Standard.Controls.DevEx.FilterBarEx.eFontSize.Medium

                Case 100014 'Große Schrift

                    If _FilterBar IsNot Nothing Then _FilterBar.FontSize = NORNERIO.Standard.Controls.DevEx.FilterBarEx.eFontSize.Big

                ' Flips the flag, then runs PrepareFilter so the filter uses the new setting.
                Case 100011 'Simple Syntax Hilfe

                    IsUseSimpleSyntaxHelp = Not IsUseSimpleSyntaxHelp

                    PrepareFilter()

                ' ClearCount runs before RecordsAll so the count is fetched again rather than
                ' reused. The result selects the message: -1, 0, 1 and any larger value each get
                ' their own text.
                Case 100001 'Anzahl im Filter

                    Beobachtungen.ClearCount()
                    ' The count is kept in a local variable so that one value drives both the case
                    ' choice and the displayed number.
                    Dim int_Anz As Integer = Beobachtungen.RecordsAll(15, False)
                    Select Case int_Anz
                        Case -1
                            str_Antw = "Die Trefferanzahl konnte nicht ermittelt werden."
                        Case 0
                            str_Antw = "Diese Abfrage liefert keine Treffer."
                        Case 1
                            str_Antw = "Vom aktiven Filter ist" & vbNewLine & vbNewLine & "1" & vbNewLine & vbNewLine & "Beobachtung betroffen."
                        Case Else
                            ' Counts above 1 go through FormatTausendertrennzeichen; for example,
                            ' 1234 is shown with its thousands separator between blank lines.
                            str_Antw = "Vom aktiven Filter sind" & vbNewLine & vbNewLine & clsGlobalFunctions.FormatTausendertrennzeichen(int_Anz) & vbNewLine & vbNewLine & "Beobachtungen betroffen."

                    End Select

                    Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Anzahl im Filter", str_Antw, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                ' Shows the current where clause in a read-only frmInputExt sized 600 by 400. A
                ' blank clause shows a warning instead.
                Case 100016 'Aktueller Filter

                    str_Antw = Beobachtungen.WhereClause
                    If str_Antw.Trim = "" Then
                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Filter ausgeführt", "Es wurde bisher kein Filter ausgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Else
                        ' Using disposes the form once the modal ShowDialog returns.
                        Using frm As New Standard.Components.Forms.DevEx.frmInputExt("Aktueller Filter", "Aktueller benutzerdefinierter Filter:", str_Antw)
                            With frm
                                .Size = New Size(600, 400)
                                .IsReadOnly = True
                                .IsSelectOnShow = False
                                .ShowDialog(Me)
                            End With

                        End Using
                    End If

                ' Uses the same dialog pattern for LastQueryString, in a larger 800 by 600 window.
                Case 100010 'SQL-Statement anzeigen

                    str_Antw = Beobachtungen.LastQueryString
                    If str_Antw.Trim = "" Then
                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein SQL-Ausdruck ausgeführt", "Es wurde bisher kein SQL-Statement ausgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Else
                        Using frm As New Standard.Components.Forms.DevEx.frmInputExt("SQL-Statement", "Zuletzt ausgeführtes SQL-Statement:", str_Antw)
                            With frm
                                .Size = New Size(800, 600)
                                .IsReadOnly = True
                                .IsSelectOnShow = False
                                .ShowDialog(Me)
                            End With

                        End Using
                    End If

                ' Loading, saving and showing SQL statements are left to the host through events.
                ' Saving passes the current filter text and requires a filter bar.
                Case 100006 'SQL-Statement laden

                    RaiseEvent SQLStatement_Load()

                Case 100007 'Sql-Statement speichern

                    If _FilterBar IsNot Nothing Then RaiseEvent SQLStatement_Save(_FilterBar.FilterText)

                Case 100004 'SQL Statement anzeigen

                    RaiseEvent SQLStatement_Show()

                ' Toggles the syntax correction setting, stores it, then applies the stored value
                ' to the filter bar and redraws with RefreshDesign.
                Case 100002 'Syntaxkorrektur

                    Optionen.AppSettings.SQLStatement_Synatxkorrektur = Not Optionen.AppSettings.SQLStatement_Synatxkorrektur
                    ' Store runs before the value is applied, so the bar always shows the setting
                    ' that was just saved.
                    Optionen.AppSettings.Store()
                    If _FilterBar IsNot Nothing Then _FilterBar.IsSyntaxCorrection = Optionen.AppSettings.SQLStatement_Synatxkorrektur
                    RefreshDesign()

                ' Resetting the filter is delegated entirely to ResetFilter.
                Case 100008 'Filter zurücksetzen

                    ResetFilter()

                ' Calls CreateKIPrompt directly, with no guards in this handler.
                Case 100017
                    CreateKIPrompt()
                ' Menu titles and the IDs listed below are matched but run no code. Clicking them
                ' ends the handler without any action, exactly as an unlisted ID would.
                Case 100005 'Express Filter (nur Menutitel)



                Case 100009 'Alle Filter zurücksetzen (nur Menutitel)


                Case 100015 '"Benutzerdefinierter Filter"

                Case 200008 'Kopieren (nur Menutitel)

                Case 200009 'Tabellenfelder und Formatierung

                Case 200010 'Sortierung anpassen

                Case 200011 'Abfragebereich anzeigen

                Case 200012 'Abfragebereich ausblenden

                Case 200013
                Case 200014
                Case 200019 'Als Pdf Drucken
                Case 200020
                Case 200021
                Case 200022
                Case 200023
                Case 200026
                Case 200027
                Case 200028
                Case 200030
                Case 200031
                Case 200034
                Case 200037
                Case 200043
                Case 200046
                Case 200051
                Case 200057
                Case 200062
                Case 200064
                Case 200070
                Case 200071
                Case 200072
                Case 200075
                Case 200079
                Case 200084
                Case 200098


            End Select

        End Sub

#End Region

    End Class

End Namespace
