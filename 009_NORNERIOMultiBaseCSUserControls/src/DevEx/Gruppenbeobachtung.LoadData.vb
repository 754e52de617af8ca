' Loads a group of observations into this control, builds the grid list for it, and edits or
' copies its member records. LoadData is the central path. It first stores the group currently
' shown, then works out what the requested group id means: it clears the form, starts a new group
' under a fresh GUID, or binds the base record to the first stored row of an existing group. It
' then refreshes the list, the data and the design, and raises GroupChanged. The delete and detach
' routines confirm once, walk the given GUIDs with one reused record object, store each one and
' reload the list. The members share state through _BeobachtungGroupBasis, _Beobachtungen and
' _ColSelection.
Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    '*************************************************************
    ' Registry-Werte speichern/lesen
    Private Const cRegistryName As String = "UserControls.Gruppenbeobachtung"
    '*************************************************************
    '*************************************************************
    ' Spalten-Name der Kategorie-Icons merken

    '******************************************************************

    Public Sub ShowColumnSelector()
        ' The wait cursor covers building the column list and is set back at the end of this sub,
        ' before the dialog opens modally.
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ' The selection form is created on first use and reused afterwards. ClearTypes empties it
        ' so that repeated calls do not add the same type twice.
        If _ColSelection Is Nothing Then _ColSelection = New frmColumnSelection
        _ColSelection.ClearTypes()

        ' The observation collection may not exist yet if RefreshList has never run. It is created
        ' with the same dataset type that RefreshList uses.
        If _Beobachtungen Is Nothing Then
            _Beobachtungen = New BaseClasses.clsBeobachtungen(_App)
            _Beobachtungen.DatasetTyp = BaseClasses.clsBeobachtungen.eDatasetTyp.StdFelderGruppenbeobachtung
        End If

        ' Joins the standard field names into one upper-case, trimmed, pipe-separated default. For
        ' example, the fields "Art" and " datum " give "ART|DATUM".
        Dim AllFields As New Text.StringBuilder
        For Each sFieldName As String In _Beobachtungen.StdFields
            If AllFields.ToString = "" Then AllFields.Append(sFieldName.ToString.Trim.ToUpper) Else AllFields.Append("|" & sFieldName.ToString.Trim.ToUpper)
        Next
        ' Reads the saved column list for this control. When no "Columns" value is stored, the
        ' standard fields built above are used instead.
        Dim Columns_Registry As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", AllFields.ToString)
        Dim Columns_Registry_Array As String() = Columns_Registry.Split("|"c)

        With _ColSelection
            .AddType("Gruppenbeobachtung", Nothing)
            ' Every non-blank field from AllFields becomes a column entry. An entry is marked only
            ' when its name appears in the saved list, compared trimmed and case-insensitively, so
            ' "datum" matches a saved "DATUM".
            For Each sAllFieldsName As String In _Beobachtungen.AllFields
                If sAllFieldsName.Trim = "" Then Continue For
                Dim NewColumn As Boolean = False
                For Each RegistryName As String In Columns_Registry_Array
                    If RegistryName.ToUpper.Trim = sAllFieldsName.ToUpper.Trim Then
                        NewColumn = True
                        Exit For
                    End If
                Next
                .AddTypeColumn("Gruppenbeobachtung", _Beobachtungen.GetFieldCaption(sAllFieldsName.Trim), sAllFieldsName.Trim.ToUpper, NewColumn)
            Next
        End With

        With _ColSelection
            ' FillTypes runs only after all columns have been added. Only then is the single type
            ' selected.
            .FillTypes()
            .SelectedType = "Gruppenbeobachtung"
        End With

        Me.Cursor = Cursors.Default

        _ColSelection.ShowDialog(Me)

        Me.Cursor = Cursors.Default
    End Sub

    Public Sub DeleteSelectedBeobachtungen()
        ' Deleting is refused entirely while the group cannot be edited, and also when no grid row
        ' is selected.
        If CanEditGroup = False Then Exit Sub

        Dim Arr_GUIDs As New List(Of String)
        If Me.GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()
        ' Reads GUID_Daten from each selected row. The value is passed through NZ with an empty
        ' fallback and formatted by FormatGUID_Std before it is collected.
        For i As Integer = 0 To Me.GridGroupingControl.AnzahlAusgewaehlt - 1
            Arr_GUIDs.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Me.GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString))
        Next i
        Me.Cursor = Cursors.Default
        Me.Refresh()
        ' Nothing is passed on when no GUIDs were collected. DeleteBeobachtung checks the count
        ' again because it can also be called directly.
        If Arr_GUIDs.Count = 0 Then Exit Sub
        DeleteBeobachtung(Arr_GUIDs)
    End Sub

    Private Sub DeleteBeobachtung(ByVal GUIDs_Daten As List(Of String))
        If GUIDs_Daten.Count = 0 Then Exit Sub
        If CanEditGroup = False Then Exit Sub

        Dim ObjAddr As BaseClasses.clsBeobachtung = Nothing

        ' A single record gets singular wording and several get plural wording. Any answer other
        ' than Yes leaves before any record is touched.
        Select Case GUIDs_Daten.Count
            Case 1
                If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung löschen?", "Möchten Sie diese Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
            Case Else
                If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen löschen?", "Möchten Sie diese Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        End Select

        ' One clsBeobachtung object is constructed for the first GUID. Each later GUID is set on
        ' that same object instead of creating a new one.
        For Each sGUID_Daten As String In GUIDs_Daten
            If ObjAddr Is Nothing Then
                ObjAddr = New BaseClasses.clsBeobachtung(_App, sGUID_Daten)
            Else
                ObjAddr.GUID_Daten = sGUID_Daten
            End If
            ' Rights are checked per record against its GUID_User, and records without the
            ' Entfernen right are skipped without a message. Removal sets Flag_Trash and stores
            ' the record rather than deleting the row.
            If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.Entfernen, ObjAddr.GUID_User, "", "") = True Then
                ObjAddr.Flag_Trash = True
                ObjAddr.Store(True)
            End If
        Next

        ' The dataset is reset and reread so that the grid reflects the stored changes.
        RefreshList(True)
    End Sub

    Private Sub ResolveFromGroup(ByVal GUIDs_Daten As List(Of String))
        ' Detaching follows the same confirm-and-loop pattern as deleting. Unlike deleting, it
        ' does no per-record rights check.
        If GUIDs_Daten.Count = 0 Then Exit Sub
        If CanEditGroup = False Then Exit Sub

        Dim ObjAddr As BaseClasses.clsBeobachtung = Nothing

        Select Case GUIDs_Daten.Count
            Case 1
                If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung von der Gruppe lösen?", "Möchten Sie diese Beobachtung wirklich von der Gruppe lösen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
            Case Else
                If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen von der Gruppe lösen?", "Möchten Sie diese Beobachtungen wirklich von der Gruppe lösen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        End Select

        For Each sGUID_Daten As String In GUIDs_Daten
            If ObjAddr Is Nothing Then
                ObjAddr = New BaseClasses.clsBeobachtung(_App, sGUID_Daten)
            Else
                ObjAddr.GUID_Daten = sGUID_Daten
            End If
            ' Clearing GUID_Group and storing the record takes it out of this group. RefreshList
            ' then reloads with the group filter, so the record drops out of the list.
            ObjAddr.GUID_Group = ""
            ObjAddr.Store(True)
        Next
        RefreshList(True)
    End Sub
    Public Sub ReloadData(Optional CancelSave As Boolean = False)
        ' Does nothing when no base record is loaded or its group id is blank. Otherwise it forces
        ' a full reload of the same group, with combos and dataset.
        If _BeobachtungGroupBasis Is Nothing Then Exit Sub
        If _BeobachtungGroupBasis.GUID_Group.Trim = "" Then Exit Sub
        LoadData(_BeobachtungGroupBasis.GUID_Group, Force:=True, CancelSave:=CancelSave, ReloadCombos:=True, ReloadDataset:=True, CreateNewGroup:=False)
    End Sub
    ''' <summary>
    ''' Die Daten einer Gruppe laden bzw. eine neue Gruppe anlegen
    ''' </summary>
    ''' <param name="GUID_Group">Die eindeutige Gruppen-ID (gefüllt) bzw. "" bei fehlender GUID (bzw. einer Erstellung einer neuen Gruppe)</param>
    ''' <param name="Force">Daten neu laden unabhängig vom vorherigen Inhalt</param>
    ''' <param name="CancelSave">Der Datensatz soll nicht gespeichert werden, sondern die Position verlassen - auch wenn sich die Änderungen nicht überprüfen lassen (z.B. ein Teil nicht im Zugriff sitzt)</param>
    ''' <param name="ReloadCombos">Die Kombinationsfelder neu laden</param>
    ''' <param name="ReloadDataset">Die Beobachtungs-Auswahlliste aus der Datenbank nachaden und die Daten neu einlesen</param>
    ''' <param name="CreateNewGroup">DEPRECATED</param>
    ''' <remarks></remarks>
    Private Sub LoadData(ByVal GUID_Group As String, Optional ByVal Force As Boolean = False, Optional ByVal CancelSave As Boolean = False, Optional ByVal ReloadCombos As Boolean = False, Optional ByVal ReloadDataset As Boolean = False, Optional ByVal CreateNewGroup As Boolean = False)
        ' Flow: skip an unchanged group, save the current one unless CancelSave is set, resolve
        ' the id, then clear, create or bind the base record. After that it refreshes the views,
        ' raises GroupChanged and records the load time.
        Dim ErrorMsg As String = ""
        Dim Now_, Now2_ As Date
        Dim GUID_Daten As String
        UseWaitCursor = True
        Cursor = Cursors.Default
        ' The start time is used at the end of this sub for _Ladezeit.
        Now_ = Now
        '**********************************************
        If _BeobachtungGroupBasis IsNot Nothing Then
            ' Requesting the group that is already loaded is a no-op unless Force is set.
            ' GUID_Equal does the id comparison.
            If Standard.Components.clsGlobalFunctions.GUID_Equal(_BeobachtungGroupBasis.GUID_Group, GUID_Group) And Force = False Then
                UseWaitCursor = False
                Cursor = Cursors.Default
                Exit Sub
            End If
            '**********************************************
            If CancelSave = False Then
                ' Unless CancelSave is set, the current group must be stored first. If that fails,
                ' StoreData's message is shown and the old group stays loaded.
                If StoreData(False, ErrorMsg) = False Then
                    UseWaitCursor = False
                    Cursor = Cursors.Default
                    Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Gruppe nicht gespeichert", ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If
            '**********************************************
            'Daten sind unveränderte und sauber geschlossen!
        End If
        '**********************************************
        CloseCombos()
        '**********************************************
        '((((((((( Neu( ))))))))))))
        If GUID_Group.Trim <> "" And CreateNewGroup = False Then
            ' Hier prüfen, ob bei einer vermeintlichen Neuanlage einer Gruppe das Gruppen-Dataset einen Teil der Datensätze enthalten
            ' kann. Dies soll z.B. verhindern, dass ein mit [Neu] erstellter Datensatz, versehentlich bei [Speichern] mit einem
            ' bestehenden bereits gefüllten Datensatz überschrieben wird.
            If Functions.GetFirstGUID_Daten_From_GUID_Group(_App, GUID_Group).Trim = "" Then
                ' A group id with no stored records is treated as blank and so clears the form.
                ' For example, reloading a GUID created below for a group that was never saved
                ' ends up in the clearing branch.
                GUID_Group = ""
            End If
        End If
        '**********************************************
        If GUID_Group.Trim = "" And CreateNewGroup = False Then
            '((((((((( Der erste Datensatz (ohne Inhalt) )))))))))))
            _BeobachtungGroupBasis = Nothing
            ' This branch handles a blank id without CreateNewGroup. It drops the base record,
            ' clears the form and refreshes, then leaves without raising GroupChanged or setting
            ' _Ladezeit.
            ClearForm()
            '---------------------------------------------------------------
            RefreshDesign()
            RefreshEnabled()
            RefreshBackColors()
            RefreshList(ReloadDataset)
            UseWaitCursor = False
            Cursor = Cursors.Default
            Exit Sub
        End If
        '**********************************************
        If GUID_Group.Trim = "" Then
            '((((((((( Eine neu zu erstellende Gruppe (ohne Inhalt) )))))))))))
            If _BeobachtungGroupBasis Is Nothing Then
                ' Reached only when the id is blank and CreateNewGroup is True, because a blank id
                ' otherwise exits above. The new base record starts without GUID_Daten.
                _BeobachtungGroupBasis = New BaseClasses.clsBeobachtung(_App, "")
            Else
                ' The previous group id is kept in _GUID_Group_Prev before the base record is
                ' repointed.
                _GUID_Group_Prev = _BeobachtungGroupBasis.GUID_Group
                _BeobachtungGroupBasis.GUID_Daten = ""
            End If
            ' The new group gets a fresh GUID here. Its record is not stored by this sub.
            _BeobachtungGroupBasis.GUID_Group = System.Guid.NewGuid.ToString
            '----------------------------------------------------------------
            LoadPreserveDataFromRegistry()
            '----------------------------------------------------------------
        Else
            '((((((((( Eine bisher bestehende Gruppe (mit Inhalt) )))))))))))
            GUID_Daten = Functions.GetFirstGUID_Daten_From_GUID_Group(_App, GUID_Group)
            '-----------------------------------------------------------------------------------------------------------
            If _BeobachtungGroupBasis Is Nothing Then
                ' For an existing group, the base record is the first stored row that
                ' GetFirstGUID_Daten_From_GUID_Group returns. An existing object is reused by
                ' setting GUID_Daten on it.
                _BeobachtungGroupBasis = New BaseClasses.clsBeobachtung(_App, GUID_Daten)
            Else
                _GUID_Group_Prev = _BeobachtungGroupBasis.GUID_Group
                _BeobachtungGroupBasis.GUID_Daten = GUID_Daten
            End If
            '-------------------------------------------------------------------------------------
        End If
        ' Defaults are applied only when the base record has no GUID_Daten, which means a new
        ' group.
        If _BeobachtungGroupBasis.GUID_Daten.Trim = "" Then
            If Optionen.Actions.UseDefaultBeobachter = True Then
                ' The default observer and origin are set only when DCount finds their GUIDs in
                ' tblBeobachter and tblHerkunft, so a default id that no longer exists is ignored.
                ' Quelle and Flag_Service are copied without any lookup.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" + Standard.Components.clsGlobalFunctions.FormatGUID(Optionen.Actions.GUID_DefaultBeobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                    _BeobachtungGroupBasis.GUID_Beobachter = Optionen.Actions.GUID_DefaultBeobachter.Trim
                End If
            End If
            If Optionen.Actions.UseDefaultHerkunft = True Then
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblHerkunft", "GUID_Herkunft=" + Standard.Components.clsGlobalFunctions.FormatGUID(Optionen.Actions.GUID_DefaultHerkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                    _BeobachtungGroupBasis.GUID_Herkunft = Optionen.Actions.GUID_DefaultHerkunft.Trim
                End If
            End If
            If Optionen.Actions.UseDefaultQuelle = True Then
                _BeobachtungGroupBasis.Quelle = Optionen.Actions.DefaultQuelle.Trim
            End If
            If Optionen.Actions.UseDefaultFlagService = True Then
                _BeobachtungGroupBasis.Flag_Service = Optionen.Actions.DefaultFlagService
            End If
        End If
        '**********************************************
        RefreshList(ReloadDataset)
        ' The data is refreshed after the list. ReloadCombos decides whether the combo boxes are
        ' reloaded.
        RefreshData(ReloadCombos)
        '**********************************************
        RefreshDesign()
        RefreshBackColors()
        '**********************************************
        RaiseEvent GroupChanged()
        '**********************************************
        Now2_ = Now
        If _App.Version.Entwicklung = True Then
            ' The load time is kept only in development builds, in seconds rounded to four places.
            ' For example, 1234.56789 ms becomes 1.2346.
            _Ladezeit = CStr(Math.Round(CDbl(Now2_.Subtract(Now_).TotalMilliseconds / 1000), 4))
        Else
            _Ladezeit = ""
        End If
        ' The header is refreshed after _Ladezeit has been set or cleared.
        RefreshHeaderAllgemein()
        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub
    Public Sub RefreshList(Optional ByVal ReloadDataset As Boolean = False)
        '*****************************************************************
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        Dim Ds_Daten As System.Data.DataSet
        ' The current selection is saved before the grid is rebound, so it can be reselected at
        ' the end.
        Dim SelectedItem As String = List_GUID_Daten_Selected
        '*********************************************************************************
        If _Beobachtungen Is Nothing Then
            _Beobachtungen = New BaseClasses.clsBeobachtungen(_App)
            _Beobachtungen.DatasetTyp = BaseClasses.clsBeobachtungen.eDatasetTyp.StdFelderGruppenbeobachtung
            GridGroupingControl.SetStdColumns(_Beobachtungen.StdFields)
            GridGroupingControl.SetAllColumns(_Beobachtungen.AllFields)
            GridGroupingControl.ColumnCaptions = _Beobachtungen.ColumnCaptions
        End If
        ' Reset makes the next Dataset access read the data again. This is what ReloadDataset=True
        ' relies on after stores.
        If ReloadDataset Then _Beobachtungen.Reset()
        '---------------------------------------------------------------------------------
        _Beobachtungen.WhereClause = "GUID_Group=" + Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, _App.Database.OLEDBConnection, ",", True)
        Ds_Daten = _Beobachtungen.Dataset
        ' When no dataset is returned, the grid keeps its previous source and the stored selection
        ' is not reapplied.
        If Ds_Daten Is Nothing Then Exit Sub
        '--------------------------------------------------------------------------------
        SetGridOptions()
        '---------------------------------------------------------------------------------
        GridGroupingControl.SetDataSource(Ds_Daten.Tables(0), True, True)
        Me.GridGroupingControl.Refresh()
        '********************************************************************************************
        _FieldName_GUID_Daten = GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")
        _FieldName_Aenderungsschutz = GridGroupingControl.Column_DataBaseFieldName("Änderungsschutz")
        _FieldName_ID_Qualitaet = GridGroupingControl.Column_DataBaseFieldName("ID_Qualitaet")
        _FieldName_ID_Kategorie = GridGroupingControl.Column_DataBaseFieldName("ID_Kategorie")
        '*****************************************************************
        ' 1. Spalte mit Icon verknüpfen
        _KategorieIconsField = FirstVisibleField
        GridGroupingControl.SpalteBildliste(FirstVisibleField) = _ImageList_KategorieIcons

        List_Select_Item(SelectedItem)
    End Sub
    Public Function Group_Store(Optional ByVal DoReloadData As Boolean = False, Optional ByRef ErrorMsg As String = "") As Boolean
        ' Returns True when no group is loaded, because there is nothing to store.
        If _BeobachtungGroupBasis Is Nothing Then Return True
        Group_Store = StoreData(False, ErrorMsg)
        If Group_Store = True And DoReloadData = True Then
            ' After a successful store, the same group is reloaded with CancelSave, since it has
            ' just been saved. Combos and the dataset are not reloaded.
            LoadData(GUID_Group, Force:=True, CancelSave:=True, ReloadCombos:=False, ReloadDataset:=False, CreateNewGroup:=False)
        End If
    End Function
    Public Sub Group_Copy()
        Dim NewGroup As String
        Dim sRightsError As String = ""

        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' The copy silently does nothing when there is no application, no connection, or the
        ' version limit has been reached.
        If _App.Version.IsLimitReached = True Then Exit Sub

        If GUID_Group.Trim = "" Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Gruppenbeobachtung geladen", "Es wurde bisher keine Gruppenbeobachtung geladen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        '******************************************************************
        'Rechte prüfen
        If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.Schreiben, "", sRightsError, "") = False Then
            ' Write rights are checked without an owner id. A refusal shows the rights message
            ' returned by the check.
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", sRightsError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        '*******************************************************************
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        Me.Refresh()

        ' The copy is made by Functions.Copy_Gruppenbeobachtung. A blank result is treated as
        ' failure.
        NewGroup = Functions.Copy_Gruppenbeobachtung(_App, GUID_Group)

        Cursor = Cursors.Default
        UseWaitCursor = False

        If NewGroup.Trim = "" Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Gruppenbeobachtung nicht kopiert", "Die Gruppenbeobachtung konnte nicht kopiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Zur Kopie wechseln?", "Die Gruppenbeobachtung wurde kopiert." + vbCrLf + vbCrLf + "Möchten Sie nun zu dieser Kopie wechseln?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
            ' When the user agrees, the GUID_Group property is set to the copy's id. Otherwise the
            ' original group stays current.
            GUID_Group = NewGroup
        End If

        ' The cursor is set back again here so that both the Yes and the No path end with the
        ' default cursor.
        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub
End Class
End Namespace
