' Dialog form for creating or editing one by-catch observation (Beifang) that belongs to a survey
' (Aufnahme). It shows the observation's behaviour, unit, quality and reproduction lists, its
' counts, mass and remark, and writes them back on OK. Application must be set before SetData,
' since SetData reads _App, and Aufnahme must be set before OK, since its fields are copied into
' the observation. SetData resolves the species and category, and the lazily built Beobachtung
' follows _GUID_Daten. RefreshForm fills the four FilterTextBox lists through CheckCombo, then
' applies read-only state from CanEditBeobachtung and the lock check, then colours the fields. On
' OK, StoreData copies the inputs, validates required fields through CanStore and stores the
' observation, keeping the dialog open when that fails.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmEditFischkatasterBeifang

    ''' <summary>
    ''' Registry key under which InitForm restores the window status and the Closing handler saves
    ''' it.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditFischkatasterBeifang"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditFischkatasterBeifang"

    ''' <summary>
    ''' Set only through the Application property. All database, registry, lock and combo calls go
    ''' through it, so it must be assigned before SetData or RefreshForm.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Built lazily by the Beobachtung property and reset to Nothing whenever Aufnahme or
    ''' Application is assigned.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing
    Private _Aufnahme As clsAufnahme = Nothing
    ''' <summary>
    ''' Guards InitForm, so the window status is restored and the lock image loaded only on the
    ''' first Application assignment.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _LoadingInProgress As Boolean = False
    Private _IsWriteProtected As Boolean = False
    ''' <summary>
    ''' Cached lock result, valid only while _GUID_Daten_Locked matches GUID_Daten; see
    ''' FillDataLocked.
    ''' </summary>
    Private _IsLocked As Boolean = False
    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' GUID for which _IsLocked was last found True. SetData clears it so the next IsLocked read
    ''' queries the lock list again.
    ''' </summary>
    Private _GUID_Daten_Locked As String = ""
    ''' <summary>
    ''' Species of the observation, taken from tblDaten or from the SetData argument. It drives the
    ''' header text and the ID_Art that is stored.
    ''' </summary>
    Private _ID_Art As Integer = 0
    ''' <summary>
    ''' Category that filters the unit, behaviour and reproduction lists and is given to new
    ''' observations. It stays Fische until SetData resolves a species.
    ''' </summary>
    Private _ID_Kategorie As clsEnums.eKategorie = clsEnums.eKategorie.Fische

    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            ' The checks run in order. A read-only database refuses everything. A new observation
            ' only needs add rights, while an existing one is refused when write-protected or
            ' locked before the edit right is checked against the record's user and origin.
            ' Reading Beobachtung here may create the observation and load its registry defaults.
            If _App.CanEditFileDataBase = False Then Return False
            If Beobachtung Is Nothing Then Return False
            If Beobachtung_IsNew = True Then
                Return _App.User.HasRights(clsEnums.eUserRights.eAddNew, "", "", "")
            Else
                If IsWriteProtected = True Then Return False
                If IsLocked = True Then Return False
                Return _App.User.HasRights(clsEnums.eUserRights.eEdit, Beobachtung.GUID_User, "", Beobachtung.GUID_Herkunft)
            End If
        End Get
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
    End Property

    Public ReadOnly Property GUID_Daten As String
        Get
            ' Callers and the lock check see the standardised form of the GUID; code inside the
            ' form compares the raw _GUID_Daten with GUID_Equal.
            Return FormatGUID_Std(_GUID_Daten)
        End Get
    End Property

    Public ReadOnly Property IsLocked As Boolean
        Get
            ' An unsaved observation has no GUID and is never reported as locked, so no lock
            ' lookup runs for it.
            If GUID_Empty(GUID_Daten) = True Then Return False
            FillDataLocked()
            Return _IsLocked
        End Get
    End Property

    Public ReadOnly Property Beobachtung_IsNew As Boolean
        Get
            ' Reading Beobachtung creates the object if needed, and its GUID follows _GUID_Daten.
            ' IsNew is therefore True whenever SetData received an empty GUID and nothing has been
            ' stored since.
            If Beobachtung Is Nothing Then Return False
            If GUID_Empty(Beobachtung.GUID_Daten) = False Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates the observation for _GUID_Daten and keeps its GUID in step with SetData.
    ''' While the GUID is empty, every read sets the category. The three registry defaults are
    ''' loaded only when the observation is created or its GUID changes, so values chosen since
    ''' are kept. A non-numeric registry value leaves the field unchanged.
    ''' </summary>
    Private ReadOnly Property Beobachtung As clsBeobachtung
        Get
            Dim bDefaults As Boolean = False
            If _Beobachtung Is Nothing Then
                _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
                bDefaults = True
            Else
                ' When SetData has moved the form to another GUID, the existing object is pointed
                ' at it instead of being rebuilt, and bDefaults is still raised.
                If GUID_Equal(_GUID_Daten, _Beobachtung.GUID_Daten) = False Then
                    _Beobachtung.GUID_Daten = _GUID_Daten
                    bDefaults = True
                End If
            End If
            If GUID_Empty(_Beobachtung.GUID_Daten) = True Then
                _Beobachtung.ID_Kategorie = _ID_Kategorie
                ' Each default is read from the registry twice, once to test that it is numeric
                ' and once to convert it, with "0" as the fallback when the setting is absent.
                If bDefaults AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Herausgabe", "0")) = True Then
                    _Beobachtung.ID_Herausgabegenauigkeit = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Herausgabe", "0"))
                End If
                If bDefaults AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Verwendung", "0")) = True Then
                    _Beobachtung.ID_Verwendung = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Verwendung", "0"))
                End If
                If bDefaults AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Qualitaet", "0")) = True Then
                    _Beobachtung.ID_Qualitaet = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Qualitaet", "0"))
                End If
            End If
            Return _Beobachtung
        End Get
    End Property

    Public Property Aufnahme As clsAufnahme
        Get
            Return _Aufnahme
        End Get
        Set(ByVal value As clsAufnahme)
            ' Dropping the cached observation makes the next Beobachtung read build a fresh object
            ' with the registry defaults.
            _Aufnahme = value
            _Beobachtung = Nothing
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' The observation built with the previous application object is discarded; InitForm
            ' then does its work only on the first assignment.
            _Beobachtung = Nothing
            Call InitForm()
        End Set
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            _IsWriteProtected = value
        End Set
    End Property

    Private Sub InitForm()
        ' ======================================================================================
        ' Das Form wird initialisiert.
        ' ======================================================================================

        If _IsInit = True Then Exit Sub

        ' The arguments give 800 x 600, position -1/-1, centre screen and normal state as the
        ' defaults handed to RestoreFormStatus.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 800, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        cmdLock.Image = Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Schloss)

        _IsInit = True
    End Sub

    Private Sub CheckCombo(ByVal oFilterTextBox As NORNERIO.Standard.Controls.FilterTextBox, ByVal sValue As String)
        ' ======================================================================================
        ' Die Combobox oFilterTextBox wird gefüllt und auf den Wert sValue gesetzt.
        ' ======================================================================================

        Dim slNotShow As New List(Of String)
        Dim sMember As String = ""

        ' For unit, behaviour and reproduction, the control's Tag remembers the category its list
        ' was built for. Tag is seeded with 0 so CInt has a number, and a category change clears
        ' the table so the list is rebuilt for the new category.
        If oFilterTextBox Is txtEinheit Then
            If txtEinheit.Tag Is Nothing Then txtEinheit.Tag = 0

            If CInt(txtEinheit.Tag) <> _ID_Kategorie Then
                txtEinheit.ClearDataTable()
            End If

            ' The list is rebuilt when there is no table or the shared dataset is no longer
            ' cached. Otherwise the existing table is kept and reset through ClearValues before
            ' the value check.
            If txtEinheit.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Einheit) = False Then
                slNotShow.Clear()
                ' slNotShow holds only the display member name and is handed to AddDataTable
                ' together with the table and its display and value members.
                slNotShow.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))
                With txtEinheit
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
                    .OwnerForm = Me.ParentForm
                    ' The table is requested with _ID_Kategorie, so the units offered depend on
                    ' the category of the species.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit, True, _ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), slNotShow)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit)
            End If
            ' When the value being set is not in the table, it is added, so the control can hold
            ' it.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
            End If
            With txtEinheit
                If .MustRefresh = True Then .Refresh()
                ' Tag is written after the list is settled, so the next call can detect a category
                ' change.
                .Tag = _ID_Kategorie
                .Value = sValue
            End With
        End If

        ' Same steps as the unit list, for the behaviour dataset.
        If oFilterTextBox Is txtVerhalten Then
            If txtVerhalten.Tag Is Nothing Then txtVerhalten.Tag = 0

            If CInt(txtVerhalten.Tag) <> _ID_Kategorie Then
                txtVerhalten.ClearDataTable()
            End If

            If txtVerhalten.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verhalten) = False Then
                slNotShow.Clear()
                slNotShow.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten))
                With txtVerhalten
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhalten, True, _ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), slNotShow)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue)
            End If
            With txtVerhalten
                If .MustRefresh = True Then .Refresh()
                .Tag = _ID_Kategorie
                .Value = sValue
            End With
        End If

        If oFilterTextBox Is txtQualitaet Then
            ' Quality does not depend on the category. Its list is built with category 0, no Tag
            ' is kept, and a non-numeric value is shown as 0, so an sValue of "" becomes "0".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = False Then sValue = "0"

            If txtQualitaet.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet) = False Then
                slNotShow.Clear()
                slNotShow.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                With txtQualitaet
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), slNotShow)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)
            End If
            With txtQualitaet
                If .MustRefresh = True Then .Refresh()
                .Value = sValue
            End With
        End If

        ' Same steps as the unit list, for the reproduction dataset.
        If oFilterTextBox Is txtReproduktion Then
            If txtReproduktion.Tag Is Nothing Then txtReproduktion.Tag = 0

            If CInt(txtReproduktion.Tag) <> _ID_Kategorie Then
                txtReproduktion.ClearDataTable()
            End If

            If txtReproduktion.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion) = False Then
                slNotShow.Clear()
                slNotShow.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))
                With txtReproduktion
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, _ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), slNotShow)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
            End If
            With txtReproduktion
                If .MustRefresh = True Then .Refresh()
                .Tag = _ID_Kategorie
                .Value = sValue
            End With
        End If

    End Sub

    ''' <summary>
    ''' Resets every input to empty, with all four lists set to 0. RefreshForm calls it only for a
    ''' new observation, just before RefreshData fills the controls.
    ''' </summary>
    Private Sub ClearForm()

        CheckCombo(txtQualitaet, "0")
        CheckCombo(txtReproduktion, "0")
        CheckCombo(txtVerhalten, "0")
        CheckCombo(txtEinheit, "0")

        txtBemerkung.Text = ""
        txtAnzahlGesamt.Value = ""
        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""
        txtMasseKgGesamt.Value = ""

    End Sub

    ''' <summary>
    ''' Only a True result is cached. Once record A is found locked, _GUID_Daten_Locked becomes A
    ''' and later reads return True without a query. An unlocked record B leaves the cache
    ''' unchanged, so every IsLocked read for it repeats Item_Locked.
    ''' </summary>
    Private Sub FillDataLocked()
        ' ========================================================================================================
        ' IsLocked wird gefüllt.
        ' ========================================================================================================

        ' IsLocked wurde bereits abgelegt?
        If GUID_Equal(_GUID_Daten_Locked, GUID_Daten) = True Then Exit Sub

        ' Reset first, so a record whose lock has been released reports False.
        _IsLocked = False

        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then
            _IsLocked = True
            _GUID_Daten_Locked = GUID_Daten
        Else
            ' IsLocked existiert nicht (mehr) ...
        End If

    End Sub

    ''' <summary>
    ''' Species, GUID and lock cache are cleared before anything else, so an early exit leaves the
    ''' form with no record. The cached observation is not cleared here; the next Beobachtung read
    ''' points it at the new GUID.
    ''' </summary>
    Public Sub SetData(ByVal GUID_Daten As String, ByVal ID_Art As Integer)
        ' ======================================================================================
        ' Das Form wird eingestellt auf die Daten mit der GUID GUID_Daten.
        ' ======================================================================================

        _GUID_Daten = ""
        _ID_Art = 0
        _GUID_Daten_Locked = ""

        ' With neither GUID nor species there is nothing to resolve, and _ID_Kategorie keeps its
        ' previous value.
        If GUID_Empty(GUID_Daten) = True And ID_Art = 0 Then Exit Sub

        If GUID_Empty(GUID_Daten) = False Then
            ' The species of an existing record comes from tblDaten; a missing row or NULL becomes
            ' 0 through NZ.
            _ID_Art = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0))
        End If
        ' The argument is used only when the lookup gave 0, so for a stored record the database
        ' species wins. Example: SetData(existing GUID, 7) where the row holds species 12 gives
        ' _ID_Art 12, while SetData("", 7) gives 7.
        If _ID_Art = 0 Then
            _ID_Art = ID_Art
        End If
        ' The category comes from the species data for _ID_Art. It then filters three of the lists
        ' and is assigned to new observations.
        _ID_Kategorie = CType(Application.NetObjects.ArtData.ArtData(_ID_Art).ID_Kategorie, clsEnums.eKategorie)

        ' Assigned last, so the Beobachtung getter sees the new GUID only after species and
        ' category are set.
        _GUID_Daten = GUID_Daten

    End Sub

    ''' <summary>
    ''' With ReloadCombos the shared combo datasets are refreshed and all four tables cleared, so
    ''' the CheckCombo calls that follow rebuild every list. Data, enabled state and colours are
    ''' then applied in that order.
    ''' </summary>
    Public Sub RefreshForm(Optional ByVal ReloadCombos As Boolean = False)
        ' ======================================================================================
        ' Das Formular wird refreshed.
        ' ======================================================================================

        If ReloadCombos = True Then
            ' Alle Comboboxen entfernen
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.auto)
            ' Datagridview neu aufbauen
            txtQualitaet.ClearDataTable()
            txtVerhalten.ClearDataTable()
            txtReproduktion.ClearDataTable()
            txtEinheit.ClearDataTable()
        End If

        ' A new observation's controls are blanked first; RefreshData then fills them from the
        ' object, including its registry defaults.
        If Beobachtung_IsNew = True Then
            Call ClearForm()
        End If
        Call RefreshData()

        Call RefreshEnabled()
        Call RefreshBackColors()

    End Sub

    Private Sub RefreshData()
        ' ======================================================================================
        ' Die Daten werden eingestellt.
        ' ======================================================================================

        _LoadingInProgress = True

        If Beobachtung Is Nothing = False Then
            ' Each list receives the observation's ID as text, so CheckCombo can add that value to
            ' the list when it is missing.
            CheckCombo(txtVerhalten, CStr(Beobachtung.ID_Verhalten))
            CheckCombo(txtEinheit, CStr(Beobachtung.ID_Einheit))
            CheckCombo(txtQualitaet, CStr(Beobachtung.ID_Qualitaet))
            CheckCombo(txtReproduktion, CStr(Beobachtung.ID_Reproduktion))
        Else
            CheckCombo(txtVerhalten, CStr(0))
            CheckCombo(txtEinheit, CStr(0))
            CheckCombo(txtQualitaet, CStr(0))
            CheckCombo(txtReproduktion, CStr(0))
        End If

        ' The numeric boxes are blanked first and filled only when the observation holds a value,
        ' so Nothing shows as an empty box rather than 0.
        txtAnzahlGesamt.Value = ""
        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""
        txtMasseKgGesamt.Value = ""
        If Beobachtung.AnzahlMin Is Nothing = False Then
            txtAnzahlGesamt.Value = CStr(Beobachtung.AnzahlMin)
        End If
        If Beobachtung.AnzahlMaennlich Is Nothing = False Then
            txtAnzahlMaennlich.Value = CStr(Beobachtung.AnzahlMaennlich)
        End If
        If Beobachtung.AnzahlWeiblich Is Nothing = False Then
            txtAnzahlWeiblich.Value = CStr(Beobachtung.AnzahlWeiblich)
        End If
        If Beobachtung.Masse_kg_gesamt Is Nothing = False Then
            txtMasseKgGesamt.Value = CStr(Beobachtung.Masse_kg_gesamt)
        End If

        txtBemerkung.Value = ""
        ' The remark is shown trimmed, and a blank remark leaves the box empty.
        If Beobachtung.Bemerkung.Trim <> "" Then
            txtBemerkung.Value = Beobachtung.Bemerkung.Trim
        End If

        _LoadingInProgress = False
    End Sub

    Private Sub RefreshEnabled()
        ' ======================================================================================
        ' Das Formular wird je nach Bearbeitungsstatus der Beobachtung enabled bzw. disabled.
        ' ======================================================================================

        Dim bWriteLocked As Boolean = CanEditBeobachtung

        ' bWriteLocked holds the result of CanEditBeobachtung, so True means the inputs are
        ' editable. The header switches between new and edit wording and names the species through
        ' ID_Art.
        If Beobachtung_IsNew = True Then
            KryptonHeader.Text = "Neuen Beifang erfassen (" & clsEnums.GetEnumDescription(clsEnums.eAddInType.Fischkataster_Beifaenge) & "): " & _App.NetObjects.ArtData.ArtData(ID_Art).DisplayText
        Else
            KryptonHeader.Text = "Beifang bearbeiten (" & clsEnums.GetEnumDescription(clsEnums.eAddInType.Fischkataster_Beifaenge) & "): " & _App.NetObjects.ArtData.ArtData(ID_Art).DisplayText
        End If

        ' The lock button appears only for stored records. Its check state mirrors IsLocked, with
        ' Unchecked meaning locked, and it is set again on every call, including the one from
        ' cmdLock_Click.
        If GUID_Empty(_GUID_Daten) = False Then
            If IsLocked = True Then
                cmdLock.Visible = True
                cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
                cmdLock.ToolTipTitle = "Änderungsschutz für diese Gruppe aktiv"
            Else
                cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
                cmdLock.ToolTipTitle = "Änderungsschutz für diese Gruppe nicht aktiv"
                cmdLock.Visible = True
            End If
        End If

        ' When editing is not allowed, every input becomes read-only and the list buttons are
        ' disabled.
        txtVerhalten.IsReadOnly = Not bWriteLocked
        txtVerhalten.IsButtonEnabled = bWriteLocked
        txtQualitaet.IsReadOnly = Not bWriteLocked
        txtQualitaet.IsButtonEnabled = bWriteLocked
        txtReproduktion.IsReadOnly = Not bWriteLocked
        txtReproduktion.IsButtonEnabled = bWriteLocked
        txtEinheit.IsReadOnly = Not bWriteLocked
        txtEinheit.IsButtonEnabled = bWriteLocked

        txtBemerkung.IsReadOnly = Not bWriteLocked

        txtAnzahlGesamt.IsReadOnly = Not bWriteLocked
        txtAnzahlMaennlich.IsReadOnly = Not bWriteLocked
        txtAnzahlWeiblich.IsReadOnly = Not bWriteLocked
        txtMasseKgGesamt.IsReadOnly = Not bWriteLocked

        ' OK is enabled exactly when editing is allowed, and the Shown handler uses this to choose
        ' where focus goes.
        If bWriteLocked = True Then
            FormFooter.OKButtonEnabled = True
        Else
            FormFooter.OKButtonEnabled = False
        End If

    End Sub

    Public Sub SetWaitCursor(ByVal WaitCursorEnabled As Boolean)
        ' ========================================================================================================
        ' Der WaitCursor wird eingestellt.
        ' ========================================================================================================

        If WaitCursorEnabled = True Then
            ' DoEvents lets the cursor change paint before the work that follows in StoreData.
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
        Else
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Each required-field option that is switched on in Application.Optionen adds one message when
    ''' its input is missing. All failures are collected rather than stopping at the first. Errors
    ''' is ByRef and is created when Nothing, so StoreData gets back the list it passed in.
    ''' </summary>
    Private Function CanStore(ByVal oBeobachtung As clsBeobachtung, Optional ByRef Errors As List(Of String) = Nothing)
        ' ============================================================================================================================================================================
        ' Überprüft, ob die Beobachtung geändert ist und alle Pflichtfelder ausgefüllt sind.
        ' ============================================================================================================================================================================

        Dim bResult As Boolean = True

        ' Initialisierungen
        If Errors Is Nothing = True Then Errors = New List(Of String)

        If Application.Optionen.RequiredFields.Anzahl = True Then
            ' The count fails when the observation has no AnzahlMin or the count box does not hold
            ' a number.
            If Beobachtung.AnzahlMin Is Nothing = True OrElse NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlGesamt.Value) = False Then
                Errors.Add("Bitte geben Sie eine Anzahl an.")
                bResult = False
            End If
        End If

        If Application.Optionen.RequiredFields.Einheit = True Then
            ' A unit counts as missing when the box is blank or 0 and either the observation is
            ' new or its stored unit differs from the box. Example: an existing record with
            ' ID_Einheit 0 and box "0" passes, since WriteDataToBeobachtung has just copied that
            ' 0, while a new record with box "0" fails.
            If (txtEinheit.Value.Trim = "" Or txtEinheit.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Einheit <> CInt(Val(txtEinheit.Value))) Then
                Errors.Add("Bitte geben Sie eine Einheit an.")
                bResult = False
            End If
        End If

        If Application.Optionen.RequiredFields.Verhalten = True Then
            ' Same rule as for the unit, applied to behaviour.
            If (txtVerhalten.Value.Trim = "" Or txtVerhalten.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Verhalten <> CInt(Val(txtVerhalten.Value))) Then
                Errors.Add("Bitte geben Sie ein Verhalten an.")
                bResult = False
            End If
        End If

        If Application.Optionen.RequiredFields.Qualitaet = True Then
            ' Same rule for quality, read from the passed oBeobachtung, which StoreData supplies
            ' as the form's own observation.
            If (txtQualitaet.Value.Trim = "" OrElse txtQualitaet.Value.Trim = "0") AndAlso
               (oBeobachtung.GUID_Daten = "" OrElse oBeobachtung.ID_Qualitaet <> CInt(Val(txtQualitaet.Value.Trim))) Then
                Errors.Add("Bitte geben Sie eine Qualität an.")
                bResult = False
            End If
        End If

        If Application.Optionen.RequiredFields.Reproduktion = True Then
            ' Same rule as for the unit, applied to reproduction.
            If (txtReproduktion.Value.Trim = "" Or txtReproduktion.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Reproduktion <> CInt(Val(txtReproduktion.Value))) Then
                Errors.Add("Bitte geben Sie eine Reproduktion an.")
                bResult = False
            End If
        End If

        ' Rückgabewert
        Return bResult
    End Function

    Private Function StoreData() As Boolean
        ' ======================================================================================
        ' Die Beobachtung wird gespeichert.
        ' Rückgabewert: True - Speichern erfolgreich; False - Speichern nicht erfolgreich
        ' ======================================================================================

        Dim slErrors As New List(Of String)
        Dim sErrors As String
        Dim iAnzahlGesamt As Integer = 0
        Dim iAnzahlMaennlich As Integer = 0

        SetWaitCursor(True)
        Call CloseCombos()
        ' The count decides whether anything is written. A new observation without a positive
        ' count is neither validated nor stored, yet StoreData still returns True and the dialog
        ' closes with OK. Example: a new record with an empty count box gives iAnzahlGesamt 0 and
        ' an empty GUID, so nothing is stored.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlGesamt.Value) = True Then
            iAnzahlGesamt = CInt(txtAnzahlGesamt.Value)
        End If
        If iAnzahlGesamt > 0 OrElse GUID_Empty(GUID_Daten) = False Then
            If Beobachtung Is Nothing Then
                SetWaitCursor(False)
                sErrors = "Das Beobachtungsobjekt konnte nicht initialisiert werden."
                Return False
            End If
            ' A deleted observation counts as success, so OK closes without writing.
            If Beobachtung.IsDeleted = True Then
                SetWaitCursor(False)
                ' Das ist Ok, wenn keine Daten mehr vorhanden sind ...
                Return True
            End If
        End If
        ' Permission is checked only after the deleted test, so a deleted record returns True
        ' before any rights are looked at.
        If CanEditBeobachtung = False Then
            SetWaitCursor(False)
            sErrors = "Sie besitzen keine Berechtigung für diese Aktion."
            Return False
        End If

        ' Beobachtungsdaten zuweisen ...
        If WriteDataToBeobachtung() = False Then
            SetWaitCursor(False)
            sErrors = "Die eingegebenen Daten konnten nicht übernommen werden."
            Return False
        End If

        ' Beobachtung speichern ...
        If iAnzahlGesamt > 0 OrElse GUID_Empty(GUID_Daten) = False Then
            ' Validation runs after the inputs have been copied into the observation, because
            ' CanStore compares the stored IDs with the boxes. All messages are shown together,
            ' one per line.
            If CanStore(Beobachtung, slErrors) = False Then
                SetWaitCursor(False)
                sErrors = StringListToString(slErrors, "", "", True, "", vbNewLine)
                MessageBox.Show(sErrors, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            ' When Store(True) fails, a warning is shown and the dialog stays open.
            If Beobachtung.Store(True) = False Then
                SetWaitCursor(False)
                MessageBox.Show("Die Beobachtung konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            ' The GUID of the stored record is adopted, so GUID_Daten, IsLocked and
            ' Beobachtung_IsNew now refer to it.
            _GUID_Daten = _Beobachtung.GUID_Daten
        End If

        SetWaitCursor(False)
        Return True
    End Function

    ''' <summary>
    ''' Copies the survey context and the inputs into the observation under the same
    ''' count-or-existing gate as StoreData, and it always returns True.
    ''' </summary>
    Private Function WriteDataToBeobachtung() As Boolean

        ' ======================================================================================
        ' Die eingegebenen Daten werden der Beobachtung zugewiesen.
        ' ======================================================================================

        Dim iAnzahlGesamt As Integer = 0
        Dim iAnzahlMaennlich As Integer = 0

        ' Die Werte aus Eingabe holen
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlGesamt.Value) = True Then
            iAnzahlGesamt = CInt(txtAnzahlGesamt.Value)
        End If
        If iAnzahlGesamt > 0 OrElse GUID_Empty(GUID_Daten) = False Then
            ' Die Daten in den Fischdaten ablegen
            With Beobachtung
                ' The survey context comes from Aufnahme, which must be set by now. Group,
                ' observer, date, place and place name follow the survey, and the count precision
                ' is fixed to Genau.
                .ID_AddIn = 26
                .GUID_Group = Aufnahme.GUID_Aufnahme
                .GUID_Beobachter = Aufnahme.GUID_Beobachter
                .Datum = Aufnahme.Datum
                .Set_GUID_Ort(Aufnahme.GUID_Ort, True)
                ' The find point takes the survey's WGS84 coordinates with the genau_bis_100_m
                ' tolerance.
                .SetNewFundpunkt(Aufnahme.xWGS84, Aufnahme.yWGS84, clsEnums.eToleranz.genau_bis_100_m)
                .Ortsbezeichnung = Aufnahme.Ort.Ortsbezeichnung
                .Bemerkung = txtBemerkung.Value
                .GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Genau
            End With
            ' Die Daten in den Fischdaten ablegen
            Beobachtung.ID_Art = ID_Art
            ' The total goes to AnzahlMin and AnzahlMax is cleared, so the count is stored as a
            ' single value rather than a range.
            Beobachtung.AnzahlMin = iAnzahlGesamt
            Beobachtung.AnzahlMax = Nothing
            ' The four list IDs are copied only when they are numeric; otherwise the observation
            ' keeps the ID it already had.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtEinheit.Value) = True Then
                Beobachtung.ID_Einheit = CInt(txtEinheit.Value)
            End If
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtVerhalten.Value) = True Then
                Beobachtung.ID_Verhalten = CInt(txtVerhalten.Value)
            End If
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtQualitaet.Value) = True Then
                Beobachtung.ID_Qualitaet = CInt(txtQualitaet.Value)
            End If
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtReproduktion.Value) = True Then
                Beobachtung.ID_Reproduktion = CInt(txtReproduktion.Value)
            End If

            ' Mass and the sex counts are set to Nothing when their box is not numeric, so
            ' emptying a box removes the stored value. Mass is parsed with CDbl_DE.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMasseKgGesamt.Value) = True Then
                Beobachtung.Masse_kg_gesamt = CDbl_DE(txtMasseKgGesamt.Value)
            Else
                Beobachtung.Masse_kg_gesamt = Nothing
            End If
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) = True Then
                Beobachtung.AnzahlMaennlich = CInt(txtAnzahlMaennlich.Value)
            Else
                Beobachtung.AnzahlMaennlich = Nothing
            End If
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) = True Then
                Beobachtung.AnzahlWeiblich = CInt(txtAnzahlWeiblich.Value)
            Else
                Beobachtung.AnzahlWeiblich = Nothing
            End If
        End If

        Return True

    End Function

    Private Sub RefreshBackColors()
        ' ========================================================================================================
        ' Die Eingabefelder werden je nach Einstellung formatiert.
        ' ========================================================================================================

        Dim bFillRequiredFields As Boolean = Application.Optionen.ViewSettings.IsMarkRequiredControls
        Dim bFillActiveControl As Boolean = Application.Optionen.ViewSettings.IsMarkActiveControl

        ' Required colouring needs both the global mark option and the field's own requirement. A
        ' required list stops showing the read-only colour, while the other lists go back to white
        ' and show it.
        If bFillRequiredFields = True AndAlso Application.Optionen.RequiredFields.Qualitaet = True Then
            txtQualitaet.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtQualitaet.IsShowReadOnlyBackColor = False
        Else
            txtQualitaet.TextBackColor = Color.White
            txtQualitaet.IsShowReadOnlyBackColor = True
        End If

        If bFillRequiredFields = True AndAlso Application.Optionen.RequiredFields.Einheit = True Then
            txtEinheit.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtEinheit.IsShowReadOnlyBackColor = False
        Else
            txtEinheit.TextBackColor = Color.White
            txtEinheit.IsShowReadOnlyBackColor = True
        End If

        If bFillRequiredFields = True AndAlso Application.Optionen.RequiredFields.Verhalten = True Then
            txtVerhalten.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtVerhalten.IsShowReadOnlyBackColor = False
        Else
            txtVerhalten.TextBackColor = Color.White
            txtVerhalten.IsShowReadOnlyBackColor = True
        End If

        If bFillRequiredFields = True AndAlso Application.Optionen.RequiredFields.Reproduktion = True Then
            txtReproduktion.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtReproduktion.IsShowReadOnlyBackColor = False
        Else
            txtReproduktion.TextBackColor = Color.White
            txtReproduktion.IsShowReadOnlyBackColor = True
        End If

        ' The total count gets only the required colour; its read-only colour setting is left as
        ' it is.
        If bFillRequiredFields = True AndAlso Application.Optionen.RequiredFields.Anzahl = True Then
            txtAnzahlGesamt.TextBackColor = _App.System.EingabeRequiredFieldColor
        Else
            txtAnzahlGesamt.TextBackColor = Color.White
        End If

        ' The single IsMarkActiveControl option switches active-field colouring on or off for all
        ' nine inputs.
        txtVerhalten.IsShowActiveBackColor = bFillActiveControl
        txtVerhalten.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtEinheit.IsShowActiveBackColor = bFillActiveControl
        txtEinheit.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtQualitaet.IsShowActiveBackColor = bFillActiveControl
        txtQualitaet.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtReproduktion.IsShowActiveBackColor = bFillActiveControl
        txtReproduktion.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahlGesamt.IsShowActiveBackColor = bFillActiveControl
        txtAnzahlGesamt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahlMaennlich.IsShowActiveBackColor = bFillActiveControl
        txtAnzahlMaennlich.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahlWeiblich.IsShowActiveBackColor = bFillActiveControl
        txtAnzahlWeiblich.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtMasseKgGesamt.IsShowActiveBackColor = bFillActiveControl
        txtMasseKgGesamt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBemerkung.IsShowActiveBackColor = bFillActiveControl
        txtBemerkung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

    End Sub

    ''' <summary>
    ''' Closes the popups of all four lists; it is called before storing and when the form closes.
    ''' </summary>
    Public Sub CloseCombos()
        ' ======================================================================================
        ' Alle Comboboxen des Forms werden geschlossen.
        ' ======================================================================================

        txtQualitaet.ClosePopup(False)
        txtVerhalten.ClosePopup(False)
        txtReproduktion.ClosePopup(False)
        txtEinheit.ClosePopup(False)

    End Sub

    ''' <summary>
    ''' Saves the window status under cRegistryName, the same key InitForm restores from, and then
    ''' closes any open list popups.
    ''' </summary>
    Private Sub frmEditFischkatasterBeifang_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' ======================================================================================
        ' Beim Beenden wird die Einstellung des Forms gespeichert.
        ' ======================================================================================

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
        Call CloseCombos()

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' ======================================================================================
        ' Das Form wird mit Cancel geschlossen.
        ' ======================================================================================

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Storing is tried only when editing is allowed. A failed store keeps the form open, while a
    ''' form that cannot be edited closes with OK without saving.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' ======================================================================================
        ' Das Form wird mit OK geschlossen.
        ' ======================================================================================

        If CanEditBeobachtung = True Then
            If StoreData() = False Then
                Exit Sub
            End If
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub frmEditFischkatasterBeifang_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus goes to the mass box when editing is possible, otherwise to the footer.
        If FormFooter.OKButtonEnabled = True Then
            txtMasseKgGesamt.Focus()
        Else
            FormFooter.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Re-evaluates the header, lock button and read-only state. The button's check state is set
    ''' again from IsLocked rather than kept from the click.
    ''' </summary>
    Private Sub cmdLock_Click(sender As Object, e As EventArgs) Handles cmdLock.Click
        Call RefreshEnabled()
    End Sub

End Class
