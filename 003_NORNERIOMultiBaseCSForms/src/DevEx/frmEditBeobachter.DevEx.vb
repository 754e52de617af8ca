' Edits an observer record (_Beobachter) in a form that handles licence editing, BirdBase group
' membership, a display-mode context menu, DPI-aware storage of column widths, lock and "official"
' status changes, and taking over an observer from the public directory. Most actions first check
' _Beobachter.CanEdit, change the observer through its own methods, and then refill the affected
' grid or call RefreshButtons. Actions that change stored state set _DialogResult to OK, and the
' Closing handler copies that value into the form's DialogResult so the caller can tell something
' changed. The licence dialog _EditLizenz is created on first use, reused afterwards and disposed
' together with the form.
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsStatistikfunktionen
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars

Namespace DevEx
Partial Public Class frmEditBeobachter
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region " Modulvariablen "

    ''' <summary>
    ''' Values start at 1, so the later members are 2, 3 and 4. BirdBase_Gruppenmitglieder has a
    ''' menu entry but is hidden in every case ContextMenu_Vorbereiten handles.
    ''' </summary>
    Public Enum eDisplayMode
        Details = 1
        BirdBase_Lizenzen
        BirdBase_Gruppenmitglieder
        BirdBase_Gruppenzuordnung
    End Enum

#End Region

#Region " Kontextmenü-Konstanten "

    ' Kontextmenü Anzeigemodus 

#End Region

#Region " Lizenzen "

    Private Sub EditSelectedLizenz()

        If Not _Beobachter.CanEdit Then Exit Sub

        ' Editing needs exactly one selected row; zero or several selected rows do nothing.
        If GridGroupingControlLizenzen.AnzahlAusgewaehlt <> 1 Then Exit Sub

        Dim GUID As String = GridGroupingControlLizenzen.SelectedValuesList("GUID_BeobachterLizenz").Item(0)

        If Not clsGlobalFunctions.IsGUID(GUID) Then Exit Sub

        ' The dialog is created only once and kept for later edits; the Disposed handler releases
        ' it.
        If _EditLizenz Is Nothing Then
            _EditLizenz = New frmEditLizenz
            _EditLizenz.Application = _App
        End If

        ' Licences are keyed by GUID, and GUID_Equal is used for the comparison so that
        ' differences in how the GUID text is written do not matter.
        For Each P As KeyValuePair(Of String, clsBeobachterLizenz) In _Beobachter.Lizenzen

            If clsGlobalFunctions.GUID_Equal(GUID, P.Key) Then
                _EditLizenz.Lizenz = P.Value
                ' Cancelling leaves the observer untouched and skips the grid refresh below.
                If Not _EditLizenz.ShowDialog(Me) = DialogResult.OK Then Exit Sub
                Exit For
            End If

        Next P

        ' The values edited in the dialog are written back through LizenzEdit, and then the grid
        ' is rebuilt from the observer.
        With _EditLizenz.Lizenz
            _Beobachter.LizenzEdit(GUID, .DatumStart, .DatumEnde, .ID_Bundesland, .Bemerkung)
        End With

        FillGridLizenzen()

    End Sub

#End Region

#Region " Gruppen (BirdBase) "

    Private Sub AddGruppe_BirdBase()

        ' The Using block encloses the Try, so every Exit Sub inside still runs the Finally block,
        ' which resets the cursor before the search form is disposed.
        Using F As New frmListSearch

            Try

                If Not _Beobachter.CanEdit Then Exit Sub

                UseWaitCursor = True
                Cursor = Cursors.WaitCursor

                With _App.NetObjects.Functions
                    .SetStyle_ListSearch(F, _App)
                End With

                With F

                    ' These are columns of the BirdBase group table that the search box should not
                    ' match against.
                    .ExcludeSearchColumns.Clear()
                    .ExcludeSearchColumns.Add("Flag_Visible")
                    .ExcludeSearchColumns.Add("Flag_Deleted")
                    .ExcludeSearchColumns.Add("Flag_HomeZentrale")
                    .ExcludeSearchColumns.Add("ID_Personentyp")
                    .ExcludeSearchColumns.Add("Zentrale")
                    .ExcludeSearchColumns.Add("Euring")
                    .ExcludeSearchColumns.Add("STDTableRow")
                    .ExcludeSearchColumns.Add("ID_Beobachter")

                    .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Gruppen)

                    .IndexColumn = "GUID_Beobachter"

                    .HeaderTitle = "Gruppe hinzufügen"

                    .Text = "MultiBaseCS"

                    .ShowIndexColumn = False

                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("Beobachter")
                    .VisibleColumns.Add("Code_Beringer")

                    .MultiSelect = False

                End With

                ' The normal cursor is set back before the modal dialog opens, so the busy cursor
                ' only covers the setup above.
                Cursor = Cursors.Default

                If F.ShowDialog(Me) = DialogResult.OK Then

                    ' A confirmed dialog with nothing selected, or with a value that is not a
                    ' GUID, adds nothing.
                    If F.SelectedValues.Count = 0 Then Exit Sub

                    If Not clsGlobalFunctions.IsGUID(F.SelectedValue.ToString) Then Exit Sub

                    _Beobachter.GruppenAdd(F.SelectedValue.ToString)

                End If

                ' The grid is refilled whether or not a group was added.
                FillGridGruppen_BirdBase()

            Finally
                UseWaitCursor = False
                Cursor = Cursors.Default
            End Try
        End Using

    End Sub

    Private Sub ClearGruppen_BirdBase()

        Dim GUID As String

        If Not _Beobachter.CanEdit Then Exit Sub

        ' Every group key of the observer is passed to GruppenRemove, and the grid is then
        ' refilled once.
        For Each GUID In _Beobachter.Gruppen.Keys

            _Beobachter.GruppenRemove(GUID)

        Next

        FillGridGruppen_BirdBase()

    End Sub

    Private Sub RemoveSelectedGruppe_BirdBase()

        Dim GUID As String

        If Not _Beobachter.CanEdit Then Exit Sub

        For Each I As Standard.Controls.DevEx.ListItem In lstGruppe.SelectedItems

            ' Each list item carries the group GUID in its Tag; items whose Tag is not a valid
            ' GUID are skipped, not treated as errors.
            GUID = CType(I.Tag, String)
            If Not clsGlobalFunctions.IsGUID(GUID) Then Continue For

            _Beobachter.GruppenRemove(GUID)

        Next

        FillGridGruppen_BirdBase()

    End Sub

#End Region

#Region " Kontextmenü "

    Private Sub AnzeigemenueOeffnen()

        Dim Point As Point

        ' The popup opens near the top right of LayoutMain: 20 logical units in from the right
        ' edge and 24 down, both scaled to the current DPI. At 144 DPI, for example, that is 30
        ' and 36 pixels.
        Point = New Point(LayoutMain.Width - (LayoutMain.LogicalToDeviceUnits(20)), LayoutMain.LogicalToDeviceUnits(24))

        ContextMenu_Vorbereiten()

        _ContextMenu_DisplayMode.ShowPopup(LayoutMain, Point)

    End Sub

    Private Sub ContextMenu_Vorbereiten()

        ' All four entries are hidden first, so any person type without a Case below shows an
        ' empty menu.
        _Menue.Eintrag(cMenu_DisplayMode_Details).Visible = False
        _Menue.Eintrag(cMenu_DisplayMode_Gruppenmitglieder).Visible = False
        _Menue.Eintrag(cMenu_DisplayMode_Gruppenzuordnung).Visible = False
        _Menue.Eintrag(cMenu_DisplayMode_Lizenzen).Visible = False

        Select Case ID_Personentyp

            Case ePersonentyp.Unknown : Exit Sub

            Case ePersonentyp.BirdBase

                _Menue.Eintrag(cMenu_DisplayMode_Details).Visible = True
                _Menue.Eintrag(cMenu_DisplayMode_Gruppenzuordnung).Visible = True
                _Menue.Eintrag(cMenu_DisplayMode_Lizenzen).Visible = True

                ' Exactly one of the visible entries gets a tick, the one that matches the current
                ' DisplayMode.
                _Menue.HakenSetzen(cMenu_DisplayMode_Details, DisplayMode = eDisplayMode.Details)
                _Menue.HakenSetzen(cMenu_DisplayMode_Gruppenzuordnung, DisplayMode = eDisplayMode.BirdBase_Gruppenzuordnung)
                _Menue.HakenSetzen(cMenu_DisplayMode_Lizenzen, DisplayMode = eDisplayMode.BirdBase_Lizenzen)

        End Select

    End Sub

#End Region

#Region " Zellformatierungen Gridlizenzen "

    Private Sub GridGroupingControlLizenzen_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControlLizenzen.ZelleFormatieren

        ' Header cells are left alone, including their wrap setting.
        If e.IstZeilenkopf Then Exit Sub

        Select Case e.Spaltenname

            ' In a .NET date format the "/" is replaced by the date separator of the current
            ' culture.
            Case "DatumStart", "DatumEnde" : e.Format = "dd/MM/yyyy"

        End Select

        ' No data cell in the licence grid wraps its text.
        e.Umbrechen = False

    End Sub

#End Region

#Region " SpeichernLesen "

    Private Sub frmEditBeobachter_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        ' The null-conditional call is needed because the licence dialog exists only if a licence
        ' was edited.
        _EditLizenz?.Dispose()

    End Sub

    Private Sub frmEditBeobachter_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Copies the result collected by the lock and status actions, so that changes made there
        ' show up as OK to the caller.
        DialogResult = _DialogResult

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        SpaltenbreitenSpeichern()

    End Sub

    Private Sub SpaltenbreitenSpeichern()

        ' Widths are stored only in the Normal window state, so sizes taken while maximised or
        ' minimised never overwrite the saved ones.
        If Not WindowState = FormWindowState.Normal Then Exit Sub

        SpaltenbreitenMerken()

        ' A width of zero or less is not written, which keeps the stored value from the previous
        ' session.
        If _BreiteLinks > 0 Then _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BreiteLinks", _BreiteLinks)
        If _BreiteRechts > 0 Then _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BreiteRechts", _BreiteRechts)

        ' The saved form width leaves out the right group and the splitter. For example, Width
        ' 1200 with grpRechts 400 and SplitterMitte 8 is stored as 792.
        If grpRechts.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
            ' Breite des Steuerelements Speichern 
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FormWidth", Width - grpRechts.Width - SplitterMitte.Width)
        End If

    End Sub

    Private Sub SpaltenbreitenLesen()

        _BreiteLinks = GespeicherteBreite("BreiteLinks")
        _BreiteRechts = GespeicherteBreite("BreiteRechts")

    End Sub

    ''' <summary>
    ''' Returns 0 when nothing is stored, because Return Nothing in an Integer function yields 0.
    ''' Otherwise the stored width is rescaled from the DPI saved under "FormDpi" to the current
    ''' DeviceDpi.
    ''' </summary>
    Private Function GespeicherteBreite(Name As String) As Integer

        Dim Breite As Integer
        Dim GespeicherteDpi As Integer

        Breite = Val(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, Name, "0"))
        If Breite <= 0 Then Return Nothing

        GespeicherteDpi = Val(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FormDpi", "0"))
        ' A missing or invalid DPI on either side, or equal DPI values, means the width is
        ' returned unscaled.
        If GespeicherteDpi <= 0 Then Return Breite
        If DeviceDpi <= 0 Then Return Breite
        If DeviceDpi = GespeicherteDpi Then Return Breite

        ' For example, 300 stored at 96 DPI becomes 300 * 144 / 96 = 450 at 144 DPI. The Double
        ' result is converted to Integer by rounding to even, so 312.5 becomes 312.
        Return (Breite * DeviceDpi) / GespeicherteDpi

    End Function

#End Region

#Region " LockStatus "

    Private Sub AenderungsschutzHinweis()

        SetNewLockStatus()

    End Sub

    ''' <summary>
    ''' Toggles the edit lock of the observer. Every early exit still calls RefreshButtons so the
    ''' buttons keep matching the unchanged state.
    ''' </summary>
    Private Sub SetNewLockStatus()

        ' MessageBox-Variablen
        Dim Message As String = ""
        ' This local variable hides the form's DialogResult property, so assigning to it inside
        ' this method does not close the form.
        Dim DialogResult As DialogResult
        Dim NewStatus As Boolean = False

        If _Beobachter Is Nothing Then RefreshButtons() : Exit Sub

        NewStatus = Not _Beobachter.IsLocked

        ' Observers without a GUID or without a database ID cannot be locked, and neither can
        ' users without the lock right in both UserRights and HasRights.
        If clsGlobalFunctions.GUID_Empty(_Beobachter.GUID_Beobachter) Then RefreshButtons() : Exit Sub

        If _Beobachter.ID_Beobachter = 0 Then RefreshButtons() : Exit Sub
        If Not _App.UserRights.AllowLockItems Then RefreshButtons() : Exit Sub

        If Not _App.User.HasRights(eUserRights.lockItems, "", "") Then
            RefreshButtons() : Exit Sub
        End If

        If NewStatus Then ' Änderungsschutz an
            ' Before locking, an editable form (not opened by a guest) must be saved. Answering
            ' No, or a failed Store, cancels the lock.
            If _Beobachter.CanEdit AndAlso Not IstGast Then

                Message = "Ihre Eingaben werden vorher gespeichert. Fortfahren?"

                ' TaskDialog
                DialogResult = clsTaskDialog.ZeigeMeldung(Nothing, "Eingaben speichern?", Message, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, Nothing)

                Select Case DialogResult

                    Case Windows.Forms.DialogResult.Yes
                        If Not Store(True) Then RefreshButtons() : Exit Sub

                    Case Else
                        RefreshButtons()
                        Exit Sub

                End Select

            End If

            Using F As New frmEditLockStatus

                With F
                    .Application = _App
                    .ID_Entity = eLockEntity.Beobachter
                    .GUIDs_Clear()
                    .GUID_Add(_Beobachter.GUID_Beobachter)
                End With

                ' Only a confirmed lock dialog marks the form result as OK.
                If F.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then _DialogResult = Windows.Forms.DialogResult.OK

            End Using

        Else    ' Änderungsschutz aus

            Message = "Möchten Sie den Änderungsschutz für diesen Beobachter wirklich ausschalten?"

            ' TaskDialog
            DialogResult = clsTaskDialog.ZeigeMeldung(Nothing, "Änderungsschutz ausschalten?", Message, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, Nothing)

            Select Case DialogResult

                Case Windows.Forms.DialogResult.Yes

                    UseWaitCursor = True

                    ' Try/Finally resets the wait cursor even if deleting the lock entry throws.
                    ' The exception itself still propagates, and in that case _DialogResult is not
                    ' set.
                    Try
                        _App.NetObjects.LockItems.Item_Delete(_Beobachter.GUID_Beobachter)
                    Finally
                        UseWaitCursor = False
                    End Try

                    _DialogResult = Windows.Forms.DialogResult.OK

                Case Else : RefreshButtons() : Exit Sub

            End Select

        End If

        RefreshButtons()

    End Sub

#End Region

#Region " Offiziell-Status "

    Private Sub OffiziellUmschalten()

        Dim ErrText As String = ""
        Dim NewOwner As Integer

        If _Beobachter Is Nothing Then RefreshButtons() : Exit Sub
        If clsGlobalFunctions.GUID_Empty(_Beobachter.GUID_Beobachter) Then RefreshButtons() : Exit Sub
        If _Beobachter.ID_Beobachter = 0 Then RefreshButtons() : Exit Sub

        ' The owner value 1511 is the one BeobachterAusVerzeichnis assigns to observers taken from
        ' the public directory, and here it blocks any status change.
        If _Beobachter.ID_Owner = 1511 Then
            RefreshButtons()
            clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", "Dieser Beobachter stammt aus dem öffentlichen Verzeichnis von MultiBaseCS." & vbNewLine & vbNewLine &
                                       "Sie können diesen Status nicht ändern.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing)
        Else

            ' CanEdit fills ErrText with the reason, and that text is shown to the user.
            If Not _Beobachter.CanEdit(ErrText, False) Then
                RefreshButtons()
                clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", ErrText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing)
                Exit Sub
            End If

            If OffiziellAenderbar(ErrText) Then

                ' The owner toggles: an owner of 0 becomes the user's ID_Owner, and any other
                ' owner becomes 0. For example, 0 with a user owner of 7 becomes 7, and 7 becomes
                ' 0.
                NewOwner = If(_Beobachter.ID_Owner = 0, _App.UserRights.ID_Owner, 0)

                If _Beobachter.OffiziellSpeichern(NewOwner) Then
                    _DialogResult = DialogResult.OK
                Else
                    clsTaskDialog.ZeigeMeldung(Nothing, "Status nicht gespeichert", "Der Status konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing)
                End If

            Else

                ' When OffiziellAenderbar refuses without giving a reason, nothing is shown.
                If ErrText <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", ErrText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing)

            End If

            RefreshButtons()

        End If

    End Sub

#End Region

#Region " Beobachter aus öffentlichem Verzeichnis holen "

    Private Sub BeobachterAusVerzeichnis()

        ' Taking over a directory entry is only possible for an observer that has not been stored
        ' yet (_ID_Beobachter = 0), after the form has finished loading, and not for guests.
        If _ID_Beobachter <> 0 Then Exit Sub
        If _Beobachter Is Nothing Then Exit Sub
        If Not _Geladen Then Exit Sub

        'Bearbeitungsrecht prüfen
        If IstGast Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing)
            Exit Sub
        End If

        Dim BeobachterData As frmSearchUserAccount.udtBeobachterData?

        Using F As New frmSearchUserAccount(Application)
            If F.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            BeobachterData = F.BeobachterData
        End Using


        ' A confirmed search can still return no data, and in that case nothing changes.
        If Not BeobachterData.HasValue Then Exit Sub

        ' The same directory GUID may exist only once among the non-deleted observers; a duplicate
        ' is refused outright.
        If BeobachterVorhanden(BeobachterData.Value.GUID_Beobachter) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Beobachter bereits vorhanden", "Dieser Beobachter aus dem öffentlichen Verzeichnis ist bereits vorhanden." & vbCrLf & vbCrLf &
                                       "Ein Beobachter aus dem öffentlichen Verzeichnis kann nur einmal übernommen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing)
            Exit Sub
        End If

        Dim Name As String = BeobachterData.Value.Nachname & ", " & BeobachterData.Value.Vorname

        ' A matching name on a different observer is only a warning, and the user may go ahead
        ' anyway.
        If AnzahlGleicherName(Name, BeobachterData.Value.GUID_Beobachter) > 0 Then
            If clsTaskDialog.ZeigeMeldung(Nothing, "Beobachter mit diesem Namen vorhanden", "Es ist bereits ein anderer Beobachter mit dem Namen «" & Name.Trim() & "» vorhanden." & vbCrLf & vbCrLf &
                                       "Möchten Sie den Beobachter trotzdem aus dem öffentlichen Verzeichnis übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, Nothing) _
                                            <> DialogResult.Yes Then Exit Sub
        End If

        With _Beobachter

            ' The directory GUID is assigned before WriteDataToBeobachter runs, and the directory
            ' fields set afterwards overwrite whatever that call wrote for them.
            .GUID_Beobachter = BeobachterData.Value.GUID_Beobachter

            WriteDataToBeobachter()

            .Beobachter = BeobachterData.Value.Nachname & ", " & BeobachterData.Value.Vorname
            .Vorname = BeobachterData.Value.Vorname
            .Nachname = BeobachterData.Value.Nachname
            .PLZ = BeobachterData.Value.PLZ
            .Ort = BeobachterData.Value.Ort
            .eMail = BeobachterData.Value.EMail
            .Institution = BeobachterData.Value.Institution
            ' Setting this owner value makes the observer unchangeable in OffiziellUmschalten.
            .ID_Owner = 1511
            ' The salutation text is trimmed and mapped to its ID through the in-memory lookup
            ' data.
            .ID_Anrede = _App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Anrede, BeobachterData.Value.Anrede.Trim())
            .Flag_Deleted = False
            .Flag_Visible = True
            .Clear_GUID_Replace()

        End With

        ' The form controls are updated to show the taken-over data as a new, visible observer
        ' with synchronisation reset to "0".
        BearbeitungTitelSetzen(Root, "Beobachter", "Neuer Beobachter", True, "")
        chkIsVisible.Checked = True
        txtGUIDBeobachter.Value = _Beobachter.GUID_Beobachter
        txtSynchronisation.Value = "0"
        RefreshData()
        RefreshButtons()

    End Sub

    Private Function BeobachterVorhanden(GUID As String) As Boolean

        ' An empty GUID never counts as present, so no query is run for it.
        If clsGlobalFunctions.GUID_Empty(GUID) Then Return False

        ' Counts rows with this GUID that are not flagged as deleted; any count above zero means
        ' the observer exists.
        Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True) & " AND NOT Flag_Deleted=1",
                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0

    End Function

    ''' <summary>
    ''' Counts non-deleted observers whose trimmed display name equals Name, leaving out the
    ''' observer with the given GUID so it is not counted against itself.
    ''' </summary>
    Private Function AnzahlGleicherName(Name As String, GUID As String) As Integer
        Dim Where As String
        Select Case _App.Database.DBMS
            ' On Access and SQL Server both sides are upper-cased, so "Meier, Anna" matches
            ' "MEIER, ANNA". Other DBMS compare the trimmed text exactly.
            Case eDBMS.Access, eDBMS.SQLServer
                Where = "RTRIM(LTRIM(UPPER(Beobachter)))=UPPER(" & clsGlobalFunctions.FormatValue(Name.Trim(), True, True, "", _App.Database.DBMS, False, False, False) & ")"
            Case Else
                Where = "RTRIM(LTRIM(Beobachter))=" & clsGlobalFunctions.FormatValue(Name.Trim(), True, True, "", _App.Database.DBMS, False, False, False)
        End Select
        Where &= " AND NOT Flag_Deleted=1"
        ' The exclusion is added only when a GUID is given; with an empty GUID every observer with
        ' that name is counted.
        If Not clsGlobalFunctions.GUID_Empty(GUID) Then Where &= " AND NOT GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True)
        Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", Where, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
    End Function

#End Region

End Class
End Namespace
