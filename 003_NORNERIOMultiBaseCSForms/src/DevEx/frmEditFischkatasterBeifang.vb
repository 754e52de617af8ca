' Shows one Beifang record (a clsBeobachtung) in a dialog where its lookup values, counts, mass
' and remark can be edited, and stores it against the survey set in Aufnahme. The caller assigns
' Application first, which builds the lock header button and restores the window. Next it sets
' Aufnahme, calls SetData with the record GUID and species ID, and then calls RefreshForm.
' RefreshForm loads the four check-list boxes through CheckCombo, copies the record into the text
' boxes, and sets read-only state and required-field marks. On OK, StoreData copies the boxes into
' the cached object through WriteDataToBeobachtung, validates it with CanStore, stores it and
' adopts the new GUID.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl

Namespace DevEx
Public Class frmEditFischkatasterBeifang

#Region "Deklarationen"

    ''' <summary>
    ''' Registry key for the window size and position; RestoreFormStatus in InitForm and
    ''' SaveFormStatus in the Closing handler must use the same name, or the saved layout is never
    ''' found again.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditFischkatasterBeifang"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditFischkatasterBeifang"

    ''' <summary>
    ''' Set only through the Application property, and dereferenced by nearly every member, so it
    ''' must be assigned before SetData, RefreshForm or any of the edit-state properties are read.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Lazily built by the Beobachtung property and set back to Nothing whenever Aufnahme or
    ''' Application is assigned, so the next access rebuilds it from _GUID_Daten.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing
    Private _Aufnahme As clsAufnahme = Nothing
    ''' <summary>
    ''' Keeps the form-status restore in InitForm to a single run even when Application is assigned
    ''' more than once.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _LoadingInProgress As Boolean = False
    ''' <summary>
    ''' Only blocks editing of saved records; CanEditBeobachtung does not consult it for a new one.
    ''' </summary>
    Private _IsWriteProtected As Boolean = False
    Private _IsLocked As Boolean = False

    ''' <summary>
    ''' Raw GUID from SetData, replaced by the stored object's GUID after a successful save; empty
    ''' means the dialog is creating a new record.
    ''' </summary>
    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' Holds the normalized GUID for which a lock was found, so FillDataLocked can skip the lookup;
    ''' it is set only on a positive result and is cleared by SetData.
    ''' </summary>
    Private _GUID_Daten_Locked As String = ""

    Private _ID_Art As Integer = 0
    ''' <summary>
    ''' Derived from the species in SetData; it filters the Einheit, Verhalten and Reproduktion
    ''' lookup lists and is stored in their Tag to detect a category change.
    ''' </summary>
    Private _ID_Kategorie As clsEnums.eKategorie = clsEnums.eKategorie.Fische

    ''' <summary>
    ''' Re-entrancy flag: true while KopfknopfSetzen changes the button, so the Checked/Unchecked
    ''' handler ignores changes made by code.
    ''' </summary>
    Private _SetzeKopfknoepfe As Boolean = False

    ' Kopfknöpfe
    Private _cmdLock As GroupBoxButton = Nothing

#End Region

#Region "Eigenschaften"

    ''' <summary>
    '''     Gibt an, ob die Beobachtung bearbeitet werden kann.
    ''' </summary>
    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            ' Checks run in this order: the file database must be writable, an object must exist,
            ' and then new and saved records follow different rules.
            If Not _App.CanEditFileDataBase Then Return False
            If Beobachtung Is Nothing Then Return False

            If Beobachtung_IsNew Then
                ' A new record only needs the general ObjectEdit right, with empty owner and
                ' origin arguments.
                Return _App.User.HasRights(clsEnums.eUserRights.ObjectEdit, "", "", "")
            Else
                ' Write protection and a lock block saved records before the owner-based FileWrite
                ' right is asked, using the record's user GUID and Herkunft GUID.
                If IsWriteProtected Then Return False
                If IsLocked Then Return False

                Return _App.User.HasRights(clsEnums.eUserRights.FileWrite, Beobachtung.GUID_User, "",
                    Beobachtung.GUID_Herkunft)
            End If
        End Get
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
    End Property

    ''' <summary>
    '''     GUID des Objektes.
    ''' </summary>
    Public ReadOnly Property GUID_Daten As String
        Get
            ' Returns the normalized form of _GUID_Daten; lock lookups and comparisons in
            ' FillDataLocked use this form, not the raw field.
            Return FormatGUID_Std(_GUID_Daten)
        End Get
    End Property

    ''' <summary>
    '''     Gibt an, ob das Objekt gesperrt ist.
    ''' </summary>
    Public ReadOnly Property IsLocked As Boolean
        Get
            ' An unsaved record is never reported as locked, and no lock lookup is made for it.
            If GUID_Empty(GUID_Daten) Then Return False

            ' FillDataLocked refreshes _IsLocked only when the GUID differs from the cached locked
            ' GUID.
            FillDataLocked()
            Return _IsLocked
        End Get
    End Property

    Public ReadOnly Property Beobachtung_IsNew As Boolean
        Get
            ' Reading Beobachtung here creates the cached object on first use, so this property
            ' also needs _App to be set.
            If Beobachtung Is Nothing Then Return False
            ' New means the object's own GUID is empty, not the form's; after a store the object
            ' carries the generated GUID and the record counts as saved.
            If Not GUID_Empty(Beobachtung.GUID_Daten) Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    '''     Liefert die Beobachtung.
    ''' </summary>
    Private ReadOnly Property Beobachtung As clsBeobachtung
        Get
            ' Marks the object as fresh or re-targeted, so the registry defaults below are written
            ' once rather than on every read.
            Dim bDefaults As Boolean = False
            If _Beobachtung Is Nothing Then
                ' Built from _GUID_Daten; with an empty GUID this gives the unsaved object that
                ' the dialog then fills.
                _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
                bDefaults = True
            Else
                ' SetData may have switched records since the object was built; the object is
                ' reused and pointed at the new GUID, which counts as fresh.
                If Not GUID_Equal(_GUID_Daten, _Beobachtung.GUID_Daten) Then
                    _Beobachtung.GUID_Daten = _GUID_Daten
                    bDefaults = True
                End If
            End If

            ' This block runs on every access while the record has no GUID. The registry defaults
            ' for Herausgabe, Verwendung and Qualität are written only when the object is created
            ' or its GUID changes. A setting that is not numeric leaves the field as it was.
            If GUID_Empty(_Beobachtung.GUID_Daten) Then
                ' The category is reapplied on every read while unsaved, so a species change
                ' through SetData carries over into a new record.
                _Beobachtung.ID_Kategorie = _ID_Kategorie

                ' The setting is read twice, once for the numeric test and once for the
                ' assignment; the fallback "0" is used when the key is absent.
                If bDefaults AndAlso IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                        "UserControls.Fischkataster", "Default_Herausgabe", "0")) Then
                    _Beobachtung.ID_Herausgabegenauigkeit =
                        _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                            "UserControls.Fischkataster", "Default_Herausgabe", "0")
                End If

                If bDefaults AndAlso IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                        "UserControls.Fischkataster", "Default_Verwendung", "0")) Then
                    _Beobachtung.ID_Verwendung =
                        _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                            "UserControls.Fischkataster", "Default_Verwendung", "0")
                End If

                If bDefaults AndAlso IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                        "UserControls.Fischkataster", "Default_Qualitaet", "0")) Then
                    _Beobachtung.ID_Qualitaet =
                        _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                            "UserControls.Fischkataster", "Default_Qualitaet", "0")
                End If
            End If

            Return _Beobachtung
        End Get
    End Property

    Public Property Aufnahme As clsAufnahme
        Get
            Return _Aufnahme
        End Get
        Set(value As clsAufnahme)
            ' Dropping the cached object forces the next Beobachtung read to rebuild it for the
            ' newly assigned survey context.
            _Aufnahme = value
            _Beobachtung = Nothing
        End Set
    End Property

    ''' <summary>
    '''     Instanz der Applikation.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value

            ' The cache is cleared before InitForm, so no object built with a previous application
            ' instance survives.
            _Beobachtung = Nothing
            InitForm()
        End Set
    End Property


    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(value As Boolean)
            _IsWriteProtected = value
        End Set
    End Property

#End Region

#Region "Kopfknöpfe"

    ''' <summary>
    '''     Kopfknöpfe initialisieren.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Init()
        ' Guard that keeps the button from being created and the two handlers from being attached
        ' more than once.
        If _cmdLock IsNot Nothing Then Return

        Dim oButton As GroupBoxButton

        _cmdLock = New GroupBoxButton

        oButton = _cmdLock
        oButton.Caption = "Änderungsschutz"
        oButton.ToolTip = "Änderungsschutz"
        oButton.UseCaption = False
        oButton.UseImage = True
        ' Stays hidden until RefreshEnabled finds a saved record; new records never show it.
        oButton.Visible = False
        ' As a check button, a click raises CustomButtonChecked or CustomButtonUnchecked on Root,
        ' depending on the new state.
        oButton.Style = ButtonStyle.CheckButton

        Root.CustomHeaderButtons.Add(_cmdLock)

        ' Both events go to the same handler, because either direction only needs the edit state
        ' re-evaluated.
        AddHandler Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Umschalten
        AddHandler Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Umschalten
    End Sub

    ''' <summary>
    '''     Kopfknöpfe setzen.
    ''' </summary>
    Private Sub KopfknopfSetzen(Sichtbar As Boolean, Gedrueckt As Boolean)
        If _cmdLock Is Nothing Then Return

        ' Setting Checked below raises the same Checked/Unchecked events as a click, so the flag
        ' must be raised first and lowered afterwards.
        _SetzeKopfknoepfe = True

        _cmdLock.Visible = Sichtbar
        _cmdLock.Checked = Gedrueckt

        _SetzeKopfknoepfe = False
    End Sub

    ''' <summary>
    '''     Schaltfläche im Kopf wurde umgeschaltet.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Umschalten(sender As Object, e As BaseButtonEventArgs)
        ' Ignores events raised by KopfknopfSetzen, which would otherwise call RefreshEnabled
        ' again from inside RefreshEnabled.
        If _SetzeKopfknoepfe Then Return

        If e Is Nothing OrElse e.Button Is Nothing Then Return

        ' A click changes no lock; RefreshEnabled sets Checked back from IsLocked, so the button
        ' always mirrors the lock store after a click.
        If e.Button Is _cmdLock Then
            RefreshEnabled()
        End If
    End Sub

#End Region

#Region "Initialisierung"

    ''' <summary>
    '''     Gibt die Textanzeige eines Feldes zurück.
    ''' </summary>
    Private Shared Function Werttext(Feld As FilterTextBox) As String
        ' Turns an empty box into "" so the Trim, IsNumber and Val calls in CanStore and
        ' WriteDataToBeobachtung never see Nothing; a Value of 5 gives "5".
        If Feld.Value Is Nothing Then
            Return ""
        Else
            Return Feld.Value.ToString
        End If
    End Function

    ''' <summary>
    '''     Initialisiert Formular und Steuerelemente.
    ''' </summary>
    Private Sub InitForm()
        ' Runs before the _IsInit check because it guards itself, and because the image assignment
        ' below needs _cmdLock to exist.
        Call Kopfschaltflaeche_Init()

        If _IsInit Then Return

        ' Restores the saved window layout; with nothing saved it falls back to 800 by 600,
        ' centered, in the normal window state.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 800, 600, -1, -1,
            FormStartPosition.CenterScreen, FormWindowState.Normal)

        _cmdLock.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Close)

        _IsInit = True
    End Sub


    ''' <summary>
    '''     Suche nach Wert im Combobezugsfeld, falls nicht vorhanden wird er hinzugefügt.
    '''     Achtung, im Listeintrag und im Watermark darf kein Wert stehen, der ID=0 hat.
    ''' </summary>
    Private Sub CheckCombo(oFilterTextBox As FilterTextBox, sValue As String)
        ' aFields names the columns handed to AddDataTable; each branch refills it with only the
        ' display member of its dataset.
        Dim aFields As New List(Of String)
        Dim sKriterien As String = ""
        Dim myFilterTextBox As FilterTextBox
        Dim myDataTable As DataTable

        ' Einheit
        If oFilterTextBox Is txtEinheit Then
            ' Tag records the category the list was built for; Nothing becomes 0 so the CInt
            ' comparison below cannot fail.
            If txtEinheit.Tag Is Nothing Then txtEinheit.Tag = 0

            ' A species from another category needs another list, so the table is dropped and
            ' rebuilt below with the new category filter.
            If CInt(txtEinheit.Tag) <> _ID_Kategorie Then txtEinheit.ClearDataTable()

            ' Rebuilds when the box has no table or the shared combo cache no longer holds this
            ' dataset, for example after RefreshForm(True) refreshed the cache.
            If txtEinheit.DataTable Is Nothing Or
                Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Einheit) Then
                aFields.Clear()
                aFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.
                        Einheit))

                With txtEinheit
                    .Type = FilterTextBox.eType.CheckList
                    .OwnerForm = ParentForm
                    ' StdDataTable is filtered by _ID_Kategorie, so only entries of the current
                    ' category are offered.
                    .AddDataTable(
                        _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.
                            Einheit, True, _ID_Kategorie, clsEnums.eAddInType.None, "", ""),
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
                        aFields)
                End With
            Else
                With txtEinheit
                    ' When the existing table is kept, ClearValues is applied to it before the
                    ' current value is checked against it.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable,
                        clsComboBoxDatasets.eComboDatasetTyp.Einheit)
                End With
            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable,
                clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) Then
                With txtEinheit
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable,
                        clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
                End With
            End If

            ' The value is set last so it can match a row that AddValue may just have inserted;
            ' Tag is updated to the category just loaded.
            With txtEinheit
                If .MustRefresh Then .Refresh()
                .Tag = CInt(_ID_Kategorie)
                .Value = sValue
            End With
        End If

        ' Verhalten
        If oFilterTextBox Is txtVerhalten Then
            If txtVerhalten.Tag Is Nothing Then txtVerhalten.Tag = 0

            If CInt(txtVerhalten.Tag) <> _ID_Kategorie Then txtVerhalten.ClearDataTable()

            If txtVerhalten.DataTable Is Nothing Or
                Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.VerhaltenData_Key) Then
                aFields.Clear()
                aFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.
                        VerhaltenData_Key))

                With txtVerhalten
                    .Type = FilterTextBox.eType.CheckList
                    .OwnerForm = ParentForm
                    .AddDataTable(
                        _App.NetObjects.ComboBoxDatasets.StdDataTable(
                            clsComboBoxDatasets.eComboDatasetTyp.VerhaltenData_Key, True, _ID_Kategorie,
                            clsEnums.eAddInType.None, "", ""),
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.
                            VerhaltenData_Key),
                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.
                            VerhaltenData_Key), aFields)
                End With
            Else
                With txtVerhalten
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable,
                        clsComboBoxDatasets.eComboDatasetTyp.VerhaltenData_Key)
                End With
            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable,
                clsComboBoxDatasets.eComboDatasetTyp.VerhaltenData_Key, sValue) Then
                With txtVerhalten
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable,
                        clsComboBoxDatasets.eComboDatasetTyp.VerhaltenData_Key, sValue)
                End With
            End If

            With txtVerhalten
                If .MustRefresh Then .Refresh()
                .Tag = CInt(_ID_Kategorie)
                .Value = sValue
            End With
        End If

        ' Qualität
        If oFilterTextBox Is txtQualitaet Then
            ' Qualität accepts only numbers; any other text is shown as "0".
            If Not IsNumber(sValue) Then sValue = "0"

            ' Unlike the other three lists, Qualität keeps no category in Tag; it is built with
            ' category 0 and rebuilt only when the table or cache is missing.
            If txtQualitaet.DataTable Is Nothing OrElse
                Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet_Key) Then
                aFields.Clear()
                aFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.
                        Qualitaet_Key))

                With txtQualitaet
                    .Type = FilterTextBox.eType.CheckList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                            clsComboBoxDatasets.eComboDatasetTyp.Qualitaet_Key, True, 0, clsEnums.eAddInType.None, "", ""),
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.
                            Qualitaet_Key),
                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.
                            Qualitaet_Key),
                        aFields)
                End With
            Else
                With txtQualitaet
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable,
                        clsComboBoxDatasets.eComboDatasetTyp.Qualitaet_Key)
                End With
            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable,
                clsComboBoxDatasets.eComboDatasetTyp.Qualitaet_Key, sValue) Then
                With txtQualitaet
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable,
                        clsComboBoxDatasets.eComboDatasetTyp.Qualitaet_Key, sValue)
                End With
            End If

            With txtQualitaet
                If .MustRefresh Then .Refresh()

                .Value = sValue
            End With
        End If

        ' Reproduktion
        If oFilterTextBox Is txtReproduktion Then
            ' Same pattern as Einheit: rebuilt when the category in Tag differs, filtered by
            ' _ID_Kategorie, and the value added if absent.
            If txtReproduktion.Tag Is Nothing Then txtReproduktion.Tag = 0

            If CInt(txtReproduktion.Tag) <> _ID_Kategorie Then txtReproduktion.ClearDataTable()

            If txtReproduktion.DataTable Is Nothing Or
                Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion) Then
                aFields.Clear()
                aFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.
                        Reproduktion))

                With txtReproduktion
                    .Type = FilterTextBox.eType.CheckList
                    .OwnerForm = ParentForm
                    .AddDataTable(
                        _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.
                            Reproduktion, True, _ID_Kategorie, clsEnums.eAddInType.None, "", ""),
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.
                            Reproduktion),
                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.
                            Reproduktion),
                        aFields)
                End With
            Else
                With txtReproduktion
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable,
                        clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
                End With
            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable,
                clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) Then
                With txtReproduktion
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable,
                        clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
                End With
            End If

            With txtReproduktion
                If .MustRefresh Then .Refresh()
                .Tag = CInt(_ID_Kategorie)
                .Value = sValue
            End With
        End If
    End Sub

    ''' <summary>
    ''' Called from RefreshForm for new records only; it resets the four lists to "0" and empties
    ''' the numeric fields.
    ''' </summary>
    Private Sub ClearForm()
        ' Listen löschen
        CheckCombo(txtQualitaet, "0")
        CheckCombo(txtReproduktion, "0")
        CheckCombo(txtVerhalten, "0")
        CheckCombo(txtEinheit, "0")

        ' Textfelder Löschen
        txtBemerkung.Text = ""
        txtAnzahlGesamt.Value = ""
        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""
        txtMasseKgGesamt.Value = ""
    End Sub

    ''' <summary>
    '''     Liest aus, ob das Objekt gesperrt ist.
    ''' </summary>
    Private Sub FillDataLocked()
        ' Skips the lookup when this GUID was already found locked; an unlocked GUID is never
        ' cached, so it is looked up again on each IsLocked read.
        If GUID_Equal(_GUID_Daten_Locked, GUID_Daten) Then Return

        ' The flag is reset first, so a GUID that is no longer locked reads as unlocked.
        _IsLocked = False

        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then
            _IsLocked = True

            _GUID_Daten_Locked = GUID_Daten
        Else
            '„LockItem“ ist nicht aktiv!
        End If
    End Sub

    ''' <summary>
    '''     Setzt die Daten.
    ''' </summary>
    Public Sub SetData(GUID_Daten As String, ID_Art As Integer)
        ' State is cleared before anything else, so the early return below leaves an empty GUID
        ' and species.
        _GUID_Daten = ""
        _ID_Art = 0

        ' Clearing the cached locked GUID forces a fresh lock lookup for the record being loaded.
        _GUID_Daten_Locked = ""

        ' With neither a GUID nor a species there is nothing to load; _ID_Kategorie then keeps its
        ' previous value.
        If GUID_Empty(GUID_Daten) AndAlso ID_Art = 0 Then Return

        ' For a saved record, the species stored in tblDaten takes precedence over the argument;
        ' NZ turns a missing row or null into 0.
        If Not GUID_Empty(GUID_Daten) Then _ID_Art = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
            "ID_Art", "tblDaten",
            "GUID_Daten=" + FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut,
            _App.Database.OLEDBTransaction, False), 0)
        ' The caller's species is used when there is no GUID or the lookup found none; SetData("",
        ' 123) ends with _ID_Art = 123.
        If _ID_Art = 0 Then _ID_Art = ID_Art

        _ID_Kategorie = Application.NetObjects.ArtData.ArtData(_ID_Art).ID_Kategorie
        ' The GUID is assigned last; the Beobachtung property notices the change on its next read
        ' and re-targets the cached object.
        _GUID_Daten = GUID_Daten
    End Sub

    ''' <summary>
    '''     Aktualisiert Formularfelder und füllt sie mit Inhalt.
    ''' </summary>
    Public Sub RefreshForm(Optional ReloadCombos As Boolean = False)
        If ReloadCombos Then
            ' Reloading refreshes the whole combo cache and empties all four tables, so each
            ' CheckCombo call rebuilds its list from the new data.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.None)

            txtQualitaet.ClearDataTable()
            txtVerhalten.ClearDataTable()
            txtReproduktion.ClearDataTable()
            txtEinheit.ClearDataTable()
        End If

        ' New records start from a cleared form, so values left over from an earlier record do not
        ' remain in the boxes.
        If Beobachtung_IsNew Then
            ClearForm()
        End If

        ' The order matters: values first, then edit state, lock button and title, then the
        ' required-field marks.
        RefreshData()
        RefreshEnabled()
        RefreshPflichtfelder()
    End Sub

    Private Sub RefreshData()
        ' Set while the controls are filled from the object and reset at the end.
        _LoadingInProgress = True

        If Beobachtung IsNot Nothing Then
            CheckCombo(txtVerhalten, Beobachtung.ID_Verhalten)
            CheckCombo(txtEinheit, Beobachtung.ID_Einheit)
            CheckCombo(txtQualitaet, Beobachtung.ID_Qualitaet)
            CheckCombo(txtReproduktion, Beobachtung.ID_Reproduktion)
        Else
            ' With no object the lists are reset to 0; the Integer is converted to the String
            ' parameter of CheckCombo.
            CheckCombo(txtVerhalten, 0)
            CheckCombo(txtEinheit, 0)
            CheckCombo(txtQualitaet, 0)
            CheckCombo(txtReproduktion, 0)
        End If

        ' Textfelder Löschen
        txtAnzahlGesamt.Value = ""
        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""
        txtMasseKgGesamt.Value = ""

        ' The total-count box shows AnzahlMin; WriteDataToBeobachtung writes the box back to
        ' AnzahlMin and clears AnzahlMax.
        If Beobachtung.AnzahlMin.HasValue Then txtAnzahlGesamt.Value = Beobachtung.AnzahlMin.Value
        If Beobachtung.AnzahlMaennlich.HasValue Then txtAnzahlMaennlich.Value = Beobachtung.AnzahlMaennlich.Value
        If Beobachtung.AnzahlWeiblich.HasValue Then txtAnzahlWeiblich.Value = Beobachtung.AnzahlWeiblich.Value
        If Beobachtung.Masse_kg_gesamt.HasValue Then txtMasseKgGesamt.Value = Beobachtung.Masse_kg_gesamt.Value

        txtBemerkung.Value = ""
        ' A remark made only of blanks shows as an empty box.
        If Not Beobachtung.Bemerkung.Trim = "" Then
            txtBemerkung.Value = Beobachtung.Bemerkung.Trim
        End If

        _LoadingInProgress = False
    End Sub

    Private Sub RefreshEnabled()
        ' The edit right is evaluated once, because it may query user rights and the lock store,
        ' and the result drives every control below.
        Dim ErzeugeNeu As Boolean = CanEditBeobachtung

        If Beobachtung_IsNew Then
            ' The title differs for new and saved records; both name the Beifang add-in type and
            ' the species' display text from ArtData.
            Root.Text = "Neuen Beifang erfassen (" + clsEnums.GetEnumDescription(clsEnums.eAddInType.Beifang) + "): " +
                        Beschriftung.Wortgetreu(_App.NetObjects.ArtData.ArtData(ID_Art).DisplayText)
        Else
            Root.Text = "Beifang bearbeiten (" + clsEnums.GetEnumDescription(clsEnums.eAddInType.Beifang) + "): " +
                        Beschriftung.Wortgetreu(_App.NetObjects.ArtData.ArtData(ID_Art).DisplayText)
        End If

        ' Kopfknöpfe
        If Not GUID_Empty(_GUID_Daten) Then
            If IsLocked Then
                KopfknopfSetzen(True, True)
                _cmdLock.ToolTip = "Änderungsschutz für diese Gruppe aktiv"
            Else
                KopfknopfSetzen(True, False)
                _cmdLock.ToolTip = "Änderungsschutz für diese Gruppe nicht aktiv"
            End If
        End If


        ' Lookup boxes lose both typing and their popup button when the record cannot be edited.
        txtVerhalten.IsReadOnly = Not ErzeugeNeu
        txtVerhalten.IsButtonEnabled = ErzeugeNeu
        txtQualitaet.IsReadOnly = Not ErzeugeNeu
        txtQualitaet.IsButtonEnabled = ErzeugeNeu
        txtReproduktion.IsReadOnly = Not ErzeugeNeu
        txtReproduktion.IsButtonEnabled = ErzeugeNeu
        txtEinheit.IsReadOnly = Not ErzeugeNeu
        txtEinheit.IsButtonEnabled = ErzeugeNeu

        txtBemerkung.IsReadOnly = Not ErzeugeNeu
        txtAnzahlGesamt.IsReadOnly = Not ErzeugeNeu
        txtAnzahlMaennlich.IsReadOnly = Not ErzeugeNeu
        txtAnzahlWeiblich.IsReadOnly = Not ErzeugeNeu
        txtMasseKgGesamt.IsReadOnly = Not ErzeugeNeu

        ' OK is enabled exactly when editing is allowed.
        If ErzeugeNeu Then FormFooter.OKButtonEnabled = True Else FormFooter.OKButtonEnabled = False
    End Sub

    Public Sub SetWaitCursor(WaitCursorEnabled As Boolean)
        If WaitCursorEnabled Then
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the cursor change show before the caller's long-running work starts.
            System.Windows.Forms.Application.DoEvents()
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

#End Region

#Region "Datenspeicherung"


    ''' <summary>
    '''     Überprüft, ob die Pflichtangaben eingegeben sind.
    ''' </summary>
    ''' <param name="oBeobachtung">Zu prüfende Beobachtung.</param>
    ''' <param name="Errors">Listet die fehlenden Werte auf.</param>
    ''' <returns>True, wenn keine Angaben fehlen.</returns>
    Private Function CanStore(oBeobachtung As clsBeobachtung, Optional ByRef Errors As List(Of String) = Nothing) _
        As Boolean
        Dim bBack As Boolean = True

        ' Callers may omit the list; a private one is created so the Add calls below always have a
        ' target.
        If Errors Is Nothing Then Errors = New List(Of String)

        ' Anzahl muss gefüllt sein
        If Application.Optionen.RequiredFields.Anzahl Then
            ' WriteDataToBeobachtung must have run before CanStore. The box is checked too, as an
            ' empty box is written to the object as 0.
            If Not Beobachtung.AnzahlMin.HasValue OrElse Not IsNumber(txtAnzahlGesamt.Value) Then
                Errors.Add("Bitte geben Sie eine Anzahl an.")

                bBack = False
            End If
        End If

        ' Einheit muss belegt sein
        If Application.Optionen.RequiredFields.Einheit Then
            ' Missing means the box is empty or "0" and, in addition, the record is unsaved or its
            ' stored ID differs from the box. A new record with "0" fails; a saved record whose
            ' ID_Einheit is 0 with a box of "0" passes.
            If (Werttext(txtEinheit).Trim = "" Or Werttext(txtEinheit).Trim = "0") _
                And (_Beobachtung.GUID_Daten.Trim = "" Or Not _Beobachtung.ID_Einheit = CInt(Val(Werttext(txtEinheit)))) Then
                Errors.Add("Bitte geben Sie eine Einheit an.")

                bBack = False
            End If
        End If

        ' Verhalten muss belegt sein
        If Application.Optionen.RequiredFields.Verhalten Then
            ' Same rule as Einheit, applied to Verhalten.
            If (Werttext(txtVerhalten).Trim = "" Or Werttext(txtVerhalten).Trim = "0") _
                And (_Beobachtung.GUID_Daten.Trim = "" Or Not _Beobachtung.ID_Verhalten = CInt(Val(Werttext(txtVerhalten)))) Then
                Errors.Add("Bitte geben Sie ein Verhalten an.")

                bBack = False
            End If
        End If

        ' Qualität muss belegt sein
        If Application.Optionen.RequiredFields.Qualitaet Then
            ' Same rule, but checked on the passed object with short-circuit operators, and the
            ' GUID is compared without Trim.
            If (Werttext(txtQualitaet).Trim = "" OrElse Werttext(txtQualitaet).Trim = "0") _
                AndAlso (oBeobachtung.GUID_Daten = "" OrElse Not oBeobachtung.ID_Qualitaet _
                                 =
                                 CInt(Val(Werttext(txtQualitaet).Trim))) Then
                Errors.Add("Bitte geben Sie eine Qualität an.")

                bBack = False
            End If
        End If

        ' Reproduktion muss belegt sein
        If Application.Optionen.RequiredFields.Reproduktion Then
            ' Same rule as Einheit, applied to Reproduktion.
            If (Werttext(txtReproduktion).Trim = "" Or Werttext(txtReproduktion).Trim = "0") _
                And (_Beobachtung.GUID_Daten.Trim = "" Or Not _Beobachtung.ID_Reproduktion = CInt(Val(Werttext(txtReproduktion)))) Then
                Errors.Add("Bitte geben Sie eine Reproduktion an.")

                bBack = False
            End If
        End If

        ' All rules run before returning, so Errors lists every missing field at once.
        Return bBack
    End Function


    ''' <summary>
    '''     Fügt die Inhalte aus dem Formular in die Klassen.
    ''' </summary>
    Private Function StoreData() As Boolean
        Dim aErrors As New List(Of String)
        Dim sErrorMessage As String

        Dim iAnzahl As Integer = 0
        Dim iOrdnung As Integer = 0

        SetWaitCursor(True)

        ' Open popups are closed before any box value is read.
        CloseCombos()

        ' Any non-numeric total, including an empty box, counts as 0.
        If IsNumber(txtAnzahlGesamt.Value) Then iAnzahl = txtAnzahlGesamt.Value

        ' Bemerkung, Merkmale und Ordnung gelten NICHT als Daten,
        ' bzw. nur als Hilfsdaten für Daten. Deshalb muss hier auch
        ' bei der Entscheidung, ob Daten gespeichert werden sollen,
        ' der Anzahlwert geprüft werden.
        If iAnzahl > 0 OrElse Not GUID_Empty(GUID_Daten) Then
            If Beobachtung Is Nothing Then
                SetWaitCursor(False)
                sErrorMessage = "Das Beobachtungsobjekt konnte nicht initialisiert werden."

                Return False
            End If

            ' A deleted record is left untouched and reported as success.
            If Beobachtung.IsDeleted Then
                SetWaitCursor(False)

                Return True
            End If
        End If

        ' Checked here as well, because StoreData must not write without rights regardless of who
        ' calls it.
        If Not CanEditBeobachtung Then
            SetWaitCursor(False)
            sErrorMessage = "Sie besitzen keine Berechtigung für diese Aktion."

            Return False
        End If

        ' Daten aus Feldern kopieren
        If Not WriteDataToBeobachtung() Then
            SetWaitCursor(False)
            sErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden."

            Return False
        End If

        If iAnzahl > 0 OrElse Not GUID_Empty(GUID_Daten) Then
            If Not CanStore(Beobachtung, aErrors) Then
                SetWaitCursor(False)
                ' All missing-field messages are joined with line breaks into one dialog.
                sErrorMessage = StringListToString(aErrors, "", "", True, "", vbCrLf)
                clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung kann nicht gespeichert werden", sErrorMessage,
                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
                    MessageBoxDefaultButton.Button1)

                Return False
            End If

            ' On failure the method returns False, and the OK handler keeps the dialog open.
            If Not Beobachtung.Store(True) Then
                SetWaitCursor(False)
                clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert",
                    "Die Beobachtung konnte nicht gespeichert werden.",
                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
                    MessageBoxDefaultButton.Button1)

                Return False
            End If

            ' Adopting the stored GUID makes later calls treat the record as saved, and IsLocked
            ' and the lock button then apply to it.
            _GUID_Daten = _Beobachtung.GUID_Daten
        End If

        SetWaitCursor(False)

        Return True
    End Function

    Private Function WriteDataToBeobachtung() As Boolean
        Dim iOrdnung As Integer = 0
        Dim iAnzahl As Integer = 0

        If IsNumber(txtAnzahlGesamt.Value) Then iAnzahl = txtAnzahlGesamt.Value

        ' Same condition as in StoreData: nothing is copied into the object for a new record
        ' without a count.
        If iAnzahl > 0 OrElse Not GUID_Empty(GUID_Daten) Then
            With Beobachtung
                .ID_AddIn = 26
                ' The survey supplies group, observer, date, place and coordinates, so Aufnahme
                ' and its Ort must be set whenever data is written.
                .GUID_Group = Aufnahme.GUID_Aufnahme
                .GUID_Beobachter = Aufnahme.GUID_Beobachter
                .Datum = Aufnahme.Datum
                .Set_GUID_Ort(Aufnahme.GUID_Ort, True)
                .SetNewFundpunkt(Aufnahme.xWGS84, Aufnahme.yWGS84, clsEnums.eToleranz.Mittel)
                .Ortsbezeichnung = Aufnahme.Ort.Ortsbezeichnung
                .Bemerkung = txtBemerkung.Value
                .GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.gut
            End With

            Beobachtung.ID_Art = ID_Art
            ' An empty count on a saved record is written as 0, which is why CanStore also checks
            ' the box itself.
            Beobachtung.AnzahlMin = iAnzahl
            Beobachtung.AnzahlMax = Nothing
            ' A lookup ID is overwritten only when its box holds a number; otherwise the object
            ' keeps its previous value.
            If IsNumber(Werttext(txtEinheit)) Then Beobachtung.ID_Einheit = Werttext(txtEinheit)
            If IsNumber(Werttext(txtVerhalten)) Then Beobachtung.ID_Verhalten = CInt(Werttext(txtVerhalten))
            If IsNumber(Werttext(txtQualitaet)) Then Beobachtung.ID_Qualitaet = Werttext(txtQualitaet)
            If IsNumber(Werttext(txtReproduktion)) Then Beobachtung.ID_Reproduktion = CInt(Werttext(txtReproduktion))

            ' An empty or non-numeric mass clears the stored mass instead of keeping the old one;
            ' the male and female counts below follow the same rule.
            If IsNumber(txtMasseKgGesamt.Value) Then
                Beobachtung.Masse_kg_gesamt = CDbl_DE(txtMasseKgGesamt.Value)
            Else
                Beobachtung.Masse_kg_gesamt = Nothing
            End If

            If IsNumber(txtAnzahlMaennlich.Value) Then
                Beobachtung.AnzahlMaennlich = CInt(txtAnzahlMaennlich.Value)
            Else
                Beobachtung.AnzahlMaennlich = Nothing
            End If

            If IsNumber(txtAnzahlWeiblich.Value) Then
                Beobachtung.AnzahlWeiblich = CInt(txtAnzahlWeiblich.Value)
            Else
                Beobachtung.AnzahlWeiblich = Nothing
            End If
        End If

        ' The single exit returns True, so the failure branch in StoreData is never taken for this
        ' method.
        Return True
    End Function

#End Region

#Region "Pflichtfelder"

    Public Sub RefreshPflichtfelder()
        ' A field is marked only when marking is switched on in the view settings and the field is
        ' required in the options; both come from the same options CanStore reads.
        Dim bMarkRequiredControls As Boolean = Application.Optionen.ViewSettings.IsMarkRequiredControls
        Dim myRequiredFields = Application.Optionen.RequiredFields

        Call Pflichtfelder.Kennzeichnen(txtQualitaet, bMarkRequiredControls AndAlso myRequiredFields.Qualitaet)
        Call Pflichtfelder.Kennzeichnen(txtEinheit, bMarkRequiredControls AndAlso myRequiredFields.Einheit)
        Call Pflichtfelder.Kennzeichnen(txtVerhalten, bMarkRequiredControls AndAlso myRequiredFields.Verhalten)
        Call Pflichtfelder.Kennzeichnen(txtReproduktion,
            bMarkRequiredControls AndAlso myRequiredFields.Reproduktion)
        Call Pflichtfelder.Kennzeichnen(txtAnzahlGesamt, bMarkRequiredControls AndAlso myRequiredFields.Anzahl)
    End Sub

#End Region


    Public Sub CloseCombos()
        ' Closing the popups here lets StoreData and the Closing handler read or leave the boxes
        ' with no list open.
        txtQualitaet.ClosePopup(False)
        txtVerhalten.ClosePopup(False)
        txtReproduktion.ClosePopup(False)
        txtEinheit.ClosePopup(False)
    End Sub

#Region "Form Ereignisbehandlung"

    Private Sub frmEditFischkatasterBeifang_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Saves the window layout under the same key that InitForm restores from.
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        CloseCombos()
    End Sub

    ''' <summary>
    ''' Cancel closes the dialog without calling StoreData, so nothing is written.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel

        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' A read-only view closes with OK without storing, while a failed store returns early and
        ' keeps the dialog open.
        If CanEditBeobachtung Then
            If Not StoreData() Then Return
        End If

        DialogResult = DialogResult.OK

        Close()
    End Sub

    Private Sub frmEditFischkatasterBeifang_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The mass box gets focus only when OK is enabled, that is, when the record can be edited;
        ' otherwise focus goes to the footer.
        If FormFooter.OKButtonEnabled Then
            txtMasseKgGesamt.Focus()
        Else
            FormFooter.Focus()
        End If
    End Sub

#End Region
End Class
End Namespace
