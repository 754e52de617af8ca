' A dialog for viewing and editing one correction entry, or for creating many identical entries
' for lists of observation and location GUIDs. The caller sets one of the GUID properties and
' Application; Application fills the status list, and the Shown event runs RefreshData, which
' loads or creates the element, fills the controls and sets title and button states through
' CanEdit and HatRecht. OK and Apply call Store, which validates with CanStore and then either
' saves the single element or runs MehrfachAnlegen over the distinct GUIDs. The GUID setters clear
' each other's state, so only one mode is active at a time. _Speichert and _HasSaved control
' re-entry and the result returned on closing.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
''' <summary>
''' Application must be assigned before the form is shown, because RefreshData and the rights checks
''' use _App without testing it for Nothing.
''' </summary>
Public Class frmEditKorrekturElement
    Inherits Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Stays Nothing until the Application property is set; InitForm returns early in that case.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Rebuilt by RefreshData on every Shown event, so it is Nothing before the form is first
    ''' shown; HatRecht tests for that.
    ''' </summary>
    Private _KorrekturElement As clsKorrekturElement

    ' Wahlweise Beobachtungen und/oder Orte: je Liste eine Mehrfachanlage (je eigener Korrektureintrag)
    Private _GUIDs_Daten As New List(Of String)
    ''' <summary>
    ''' Either list, or both together, switches the form into batch mode (see IstMehrfachanlage).
    ''' </summary>
    Private _GUIDs_Ort As New List(Of String)
    ''' <summary>
    ''' The single-record references are used only while both lists are empty; every GUID setter
    ''' resets the fields it does not own.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Private _GUID_Ort As String = ""
    Private _GUID_KorrekturElement As String = ""
    ''' <summary>
    ''' Set after a successful Apply, so OnFormClosing can report OK even when the dialog is later
    ''' closed with Cancel.
    ''' </summary>
    Private _HasSaved As Boolean = False
    ''' <summary>
    ''' Cached result of CanEdit, so SchaltflaechenSperren can restore OK and Apply to the right
    ''' state after a batch save.
    ''' </summary>
    Private _DarfAendern As Boolean = False
    ''' <summary>
    ''' True only while MehrfachAnlegen runs; it blocks a second OK click reached through DoEvents
    ''' and blocks closing by the user.
    ''' </summary>
    Private _Speichert As Boolean = False

    Public Sub New()
        MyBase.New()

        ' Set before InitializeComponent so the flag has a defined value even if designer code
        ' reads it.
        NurAnsehen = False

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Honoured only for single editing: CanEdit ignores it in batch mode, so a read-only caller
    ''' can still create new entries for a selection.
    ''' </summary>
    Public Property NurAnsehen As Boolean

    ''' <summary>
    ''' Rights are checked first, so Grund carries the rights message when both checks fail; the
    ''' read-only message is set only when rights pass.
    ''' </summary>
    Private Function CanEdit(ByRef Grund As String) As Boolean
        If HatRecht(Grund) = False Then
            Return False
        End If

        If NurAnsehen AndAlso IstMehrfachanlage = False Then
            Grund = "Der Datensatz ist schreibgeschützt; der Korrektureintrag lässt sich nur ansehen."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Checks run in a fixed order: batch rights, missing element, completed entry owned by someone
    ''' else, then the data record and finally the location. An entry with a data GUID is judged by
    ''' that record alone, because that branch always returns before the location branch. An entry
    ''' with neither GUID is allowed.
    ''' </summary>
    Private Function HatRecht(ByRef Grund As String) As Boolean
        Dim GUID_Herkunft As String = ""

        ' Cleared first so that a True result always leaves an empty reason for RefreshButtons.
        Grund = ""

        ' Mehrfachanlage: Neuanlage je ausgewähltem Datensatz – erlaubt sind Benutzergruppen oberhalb von
        ' Erfasser und User mit EditKorrekturItems.
        If IstMehrfachanlage Then
            ' This relies on the enum order: only groups strictly above Erfasser pass.
            If _App.User.UserGroup > clsEnums.eUserGroup.Erfasser_2 Then Return True
            If _App.User.EditKorrekturItems Then Return True
            Grund = "Sie besitzen keine Berechtigung, Korrektureinträge anzulegen."
            Return False
        End If

        ' Happens when rights are queried before RefreshData has built the element.
        If _KorrekturElement Is Nothing Then
            Grund = "Sie besitzen keine Berechtigung, diesen Korrektureintrag zu bearbeiten."
            Return False
        End If

        ' An owner ID of zero or less means the entry has no owner, so even a completed entry
        ' stays editable by anyone with record rights.
        If _KorrekturElement.ID_Owner > 0 Then
            If _KorrekturElement.ID_Status = clsEnums.eKorrekturElementStatus.Abgeschlossen Then
                If _App.UserRights.ID_Owner <> _KorrekturElement.ID_Owner Then
                    ' Abgeschlossener Korrektureintrag: ändern kann ihn nur sein Eigentümer.
                    Grund = "Der Korrektureintrag ist abgeschlossen; ändern kann ihn nur sein Eigentümer."
                    Return False
                End If
            End If
        End If

        ' Prüfen, mit welchem User wir das evtl. anpassen dürfen.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(_KorrekturElement.GUID_Daten) = False Then
            ' A record locked by another session blocks editing, whatever rights the user has.
            If _App.NetObjects.LockItems.Item_Locked(_KorrekturElement.GUID_Daten) Then
                Grund = "Der Datensatz wird gerade von einem anderen Benutzer bearbeitet."
                Return False
            Else
                ' Reads the record's GUID_Herkunft from tblDaten; NZ turns a missing row or a null
                ' into an empty string, which is then passed to HasRights as the origin.
                GUID_Herkunft = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                                                          "GUID_Herkunft",
                                                                                                          "tblDaten",
                                                                                                          "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(_KorrekturElement.GUID_Daten, _App.Database.OLEDBConnection, ",", True),
                                                                                                          _App.Database.CommandTimeOut,
                                                                                                          _App.Database.OLEDBTransaction,
                                                                                                          False), "").ToString
                ' Edit rights are checked against the user who owns the data record, as returned
                ' by GetGUID_User; EditKorrekturItems is a fallback that grants editing without
                ' record rights.
                If _App.User.HasRights(eUserRights.eEdit, _App.User.GetGUID_User(_KorrekturElement.GUID_Daten, clsUser.eTableType.Daten), "", GUID_Herkunft) Then
                    Return True
                ElseIf _App.User.EditKorrekturItems Then
                    ' Benutzer darf Korrekturen bearbeiten.
                    Return True
                Else
                    Grund = "Sie besitzen keine Berechtigung, diesen Korrektureintrag zu bearbeiten."
                    Return False
                End If
            End If
        End If

        ' Reached only when the entry has no data GUID; the location rights (eEditOrt) need no
        ' origin value.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(_KorrekturElement.GUID_Ort) = False Then
            If _App.NetObjects.LockItems.Item_Locked(_KorrekturElement.GUID_Ort) Then
                Grund = "Der Datensatz wird gerade von einem anderen Benutzer bearbeitet."
                Return False
            Else
                If _App.User.HasRights(eUserRights.eEditOrt, _App.User.GetGUID_User(_KorrekturElement.GUID_Ort, clsUser.eTableType.Orte), "", "") Then
                    Return True
                ElseIf _App.User.EditKorrekturItems Then
                    ' Benutzer darf Korrekturen bearbeiten.
                    Return True
                Else
                    Grund = "Sie besitzen keine Berechtigung, diesen Korrektureintrag zu bearbeiten."
                    Return False
                End If
            End If
        End If

        ' No referenced record means nothing to lock or check, so the entry is editable.
        Return True
    End Function

    ''' <summary>
    ''' The trimmed dropdown value, or an empty string when it is null; CanStore rejects anything
    ''' that is not numeric.
    ''' </summary>
    Private ReadOnly Property StatusWert As String
        Get
            Return CStr(Standard.Components.clsGlobalFunctions.NZ(txtStatus.Value, "")).Trim
        End Get
    End Property

    '''<summary>Liste der GUIDs der zu berücksichtigenden Beobachtungen. Nach dem Zuweisen
    '''erfolgen Eingabe und Speichern als Mehrfachanlage, dabei werden State (Status) und Info
    '''gleichermaßen für alle in der Liste enthaltenen Objekte übernommen. Doppelte Einträge werden
    '''als einmalig gezählt.</summary>
    Public Property GUIDs_Daten() As List(Of String)
        Get
            ' Returns the live list, so a caller that adds items to it turns on batch mode without
            ' going through the setter.
            Return _GUIDs_Daten
        End Get
        Set(ByVal value As List(Of String))
            ' Nothing becomes an empty list, so the Count in IstMehrfachanlage and the Clear calls
            ' in the other setters can rely on a list being there.
            If value Is Nothing Then value = New List(Of String)

            ' The caller's list object is kept, not copied, so later changes to it by the caller
            ' are seen by the form.
            _GUIDs_Daten = value
            ' _GUIDs_Ort is left as it is, so data and location lists can be combined in one
            ' batch.
            _GUID_Daten = ""
            _GUID_Ort = ""
            _GUID_KorrekturElement = ""
        End Set
    End Property

    ''' <summary>
    ''' The result goes through FormatGUID_Std; in batch mode it is the first list entry, which
    ''' RefreshData copies onto the placeholder element that a batch save never stores.
    ''' </summary>
    Public Property GUID_Daten() As String
        Get
            If _GUIDs_Daten Is Nothing Then
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
            ElseIf _GUIDs_Daten.Count = 0 Then
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
            Else
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUIDs_Daten(0))
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning a single data GUID ends batch mode by emptying both lists.
            _GUIDs_Daten.Clear()
            _GUID_Daten = value
            _GUIDs_Ort.Clear()
            _GUID_Ort = ""
            _GUID_KorrekturElement = ""
        End Set
    End Property

    '''<summary>Liste der GUIDs der zu berücksichtigenden Orte. Wie bei GUIDs_Daten werden Eingabe
    '''und Speichern als Mehrfachanlage durchgeführt. Doppelte Einträge werden als einmalig gezählt.</summary>
    Public Property GUIDs_Ort() As List(Of String)
        Get
            ' Like GUIDs_Daten, the returned list is live.
            Return _GUIDs_Ort
        End Get
        Set(ByVal value As List(Of String))
            If value Is Nothing Then value = New List(Of String)

            ' Keeps _GUIDs_Daten for the same reason as the data setter keeps the location list.
            _GUIDs_Ort = value
            _GUID_Ort = ""
            _GUID_Daten = ""
            _GUID_KorrekturElement = ""
        End Set
    End Property

    ''' <summary>
    ''' Unlike GUID_Daten, the getter returns an empty string while the location list has entries,
    ''' so the batch placeholder element gets no location reference.
    ''' </summary>
    Public Property GUID_Ort() As String
        Get
            If _GUIDs_Ort Is Nothing Then
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
            ElseIf _GUIDs_Ort.Count = 0 Then
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' A single location reference excludes every other reference, including a single data
            ' GUID.
            _GUID_Ort = value
            _GUIDs_Ort.Clear()
            _GUIDs_Daten.Clear()
            _GUID_Daten = ""
            _GUID_KorrekturElement = ""
        End Set
    End Property

    Public Property GUID_KorrekturElement() As String
        Get
            Return _GUID_KorrekturElement
        End Get
        Set(ByVal value As String)
            ' An existing entry carries its own references once loaded, so every caller-supplied
            ' reference is dropped.
            _GUID_KorrekturElement = value
            _GUID_Daten = ""
            _GUID_Ort = ""
            _GUIDs_Daten.Clear()
            _GUIDs_Ort.Clear()
        End Set
    End Property

    Public Property Application As clsApplication
        Set(ByVal value As clsApplication)
            _App = value

            ' Each assignment repopulates the status dropdown at once; RefreshData later picks the
            ' element's real status.
            InitForm()
        End Set
        Get
            Return _App
        End Get
    End Property

    Private Sub InitForm()
        Dim DisplayMember As New List(Of String)

        If _App Is Nothing Then Exit Sub

        ' The GUID item is hidden only while it still belongs to the layout.
        If itemGUIDKorrekturElement.Parent IsNot Nothing Then itemGUIDKorrekturElement.HideToCustomization()

        ' Bearbeitungsstatus
        DisplayMember.Clear()
        ' The dataset's display column is the single visible column of the status dropdown.
        DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus))
        With txtStatus
            .Type = FilterTextBox.eType.DropDownList
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus, False, 0, eAddInType.Unbekannt, "", ""),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus),
                          DisplayMember)

            ' Preselects status value "0" until RefreshData writes the element's actual status.
            .Value = "0" ' Status anzeigen
            .Refresh()
        End With
    End Sub

    Private Sub RefreshData()
        ' An empty GUID_KorrekturElement yields a new entry, which the branch below treats as
        ' unsaved.
        _KorrekturElement = New clsKorrekturElement(_App, GUID_KorrekturElement)

        ' Resets every control before filling, so nothing from an earlier Shown event remains.
        ClearData()

        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_KorrekturElement) Then
            ' Neuer Eintrag
            With _KorrekturElement
                ' A new entry belongs to the current user, which also lets it pass the
                ' completed-status owner check in CanStore.
                .ID_Owner = _App.UserRights.ID_Owner
                .GUID_Daten = GUID_Daten
                .GUID_Ort = GUID_Ort
            End With
            txtGUIDKorrekturElement.Value = "Neuer Eintrag"
        Else
            ' Bestehender Eintrag
            ' GUID nun immer anzeigen, auch für normale User
            txtGUIDKorrekturElement.Value = _KorrekturElement.GUID_KorrekturElement
        End If

        With _KorrekturElement
            txtBemerkung.Value = .Bemerkung
            txtKorrekturInfo.Value = .KorrekturInfo
            ' The enum is written as its integer text to match the dropdown's value member, e.g. a
            ' status of value 2 becomes "2".
            txtStatus.Value = CStr(CInt(.ID_Status))

            If _KorrekturElement.ID_Owner > 0 Then
                ' The owner's display name comes from the Bearbeiter memory data, looked up by
                ' owner ID in the original language.
                txtEigentuemer.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Bearbeiter,
                                                                              CStr(_KorrekturElement.ID_Owner),
                                                                              clsEnums.eSprache.Original)
            Else
                txtEigentuemer.Value = "- kein Eigentümer -"
            End If
        End With

        ' Title and button states depend on the loaded element, so both run last.
        Ueberschrift()
        RefreshButtons()
    End Sub

    Private Sub Ueberschrift()
        Dim Beschreibung As String = ""
        Dim IstNeu As Boolean

        ' An element without a GUID counts as new; after Apply stores it, the entry's GUID is
        ' shown and the title is rebuilt.
        IstNeu = _KorrekturElement Is Nothing OrElse Standard.Components.clsGlobalFunctions.GUID_Empty(_KorrekturElement.GUID_KorrekturElement)
        If IstMehrfachanlage Then
            Me.Text = "Korrektureinträge für " + MehrfachBeschreibung() + " anlegen"
            Me.AccessibleName = Me.Text
            Root.Text = "Neue Korrektureinträge"
        Else
            If Not IstNeu Then
                ' CrLf is replaced before lone Lf, so "a" CrLf "b" becomes "a b" with one space. A
                ' 75-character text is cut to its first 60 characters, with trailing spaces
                ' trimmed, and " …" is appended.
                Beschreibung = _KorrekturElement.KorrekturInfo.Replace(ControlChars.CrLf, " ").Replace(ControlChars.Lf, " ").Trim
                If Beschreibung.Length > 60 Then Beschreibung = Beschreibung.Substring(0, 60).TrimEnd + " …"
            End If

            BearbeitungTitelSetzen(Root, "Korrektureintrag", "Neuer Korrektureintrag", IstNeu, Beschreibung)
        End If
    End Sub

    '''<summary>Ob mehrere Daten- und/oder Orte-Objekte zur Mehrfachanlage bekannt gemacht wurden</summary>
    Private ReadOnly Property IstMehrfachanlage As Boolean
        Get
            ' Batch mode starts as soon as either list has any item, even when Kennungen would
            ' discard every one of them; such a batch creates nothing.
            Return _GUIDs_Daten.Count + _GUIDs_Ort.Count > 0
        End Get
    End Property

    '''<summary>Für Mehrfachanlage: die zu berücksichtigenden objektbezogenen GUIDs (doppelte Einträge und
    '''gleichzeitig objektlose Einträge fallen weg)</summary>
    Private Shared Function Kennungen(Liste As List(Of String)) As List(Of String)
        ' Normalises each GUID with FormatGUID_Std, drops empty GUIDs and removes duplicates
        ' ignoring case, so two entries that differ only in letter case count once.
        Return Liste.Select(Function(s) Standard.Components.clsGlobalFunctions.FormatGUID_Std(s)).
            Where(Function(s) Standard.Components.clsGlobalFunctions.GUID_Empty(s) = False).
            Distinct(System.StringComparer.OrdinalIgnoreCase).ToList
    End Function

    '''<summary>Kurzbeschreibung zur Überschrift und Bestätigung: «3 Beobachtungen», «2 Orte», …</summary>
    Private Function MehrfachBeschreibung() As String
        ' Counts are taken after removing duplicates: 3 and 0 give "3 Beobachtungen", 1 and 0 give
        ' "1 Beobachtung", 0 and 2 give "2 Orte", 2 and 1 give "3 Datensätze", and 0 and 0 give "0
        ' Beobachtungen".
        Dim NBeob As Integer = Kennungen(_GUIDs_Daten).Count
        Dim NOrt As Integer = Kennungen(_GUIDs_Ort).Count

        If NOrt = 0 Then
            Return NBeob & If(NBeob = 1, " Beobachtung", " Beobachtungen")
        ElseIf NBeob = 0 Then
            Return NOrt & If(NOrt = 1, " Ort", " Orte")
        Else
            Return (NBeob + NOrt) & " Datensätze"
        End If
    End Function

    Private Sub RefreshButtons()
        Dim Grund As String = ""
        Dim DarfAendern As Boolean = False
        Dim InfoBestehend As Boolean = False

        DarfAendern = CanEdit(Grund)
        ' Stored so that SchaltflaechenSperren can re-enable the buttons only when editing is
        ' allowed.
        _DarfAendern = DarfAendern

        FormFooter.OKButtonEnabled = DarfAendern
        FormFooter.ApplyButtonEnabled = DarfAendern
        ' Übernehmen nur für Einfachanlage sinnvoll
        FormFooter.ApplyButtonVisible = Not IstMehrfachanlage

        ' The GUID and owner fields are always read-only, whatever the rights.
        txtGUIDKorrekturElement.IsReadOnly = True
        txtEigentuemer.IsReadOnly = True
        txtStatus.IsReadOnly = Not DarfAendern
        txtBemerkung.IsReadOnly = Not DarfAendern
        txtKorrekturInfo.IsReadOnly = Not DarfAendern

        ' Gehört der Eintrag nicht dem aktuellen User, bleibt die Korrektur-Info schreibgeschützt;
        ' Status und Bemerkung lassen sich weiterhin anpassen.
        If DarfAendern AndAlso Not IstMehrfachanlage AndAlso _KorrekturElement IsNot Nothing Then
            If _KorrekturElement.ID_Owner > 0 Then
                If _App.UserRights.ID_Owner <> _KorrekturElement.ID_Owner Then
                    txtKorrekturInfo.IsReadOnly = True
                    InfoBestehend = True
                    Grund = "Den Korrektureintrag selbst kann nur sein Eigentümer ändern; Status und Bemerkung sind frei."
                End If
            End If
        End If

        ' The first argument is true only for full editing; the partial case passes its own reason
        ' and the InfoBestehend flag instead of the no-rights message.
        KeinRechtAnzeigen(DarfAendern AndAlso Not InfoBestehend,
                          Grund,
                          "Sie besitzen keine Berechtigung, diesen Korrektureintrag zu bearbeiten.",
                          InfoBestehend)

        ' The correction text is marked as mandatory only while it can be edited.
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtKorrekturInfo, Not txtKorrekturInfo.IsReadOnly)
    End Sub

    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtEigentuemer.Value = ""
        txtGUIDKorrekturElement.Value = ""
        txtKorrekturInfo.Value = ""
        ' "0" matches the default status chosen in InitForm.
        txtStatus.Value = "0"
    End Sub

    ''' <summary>
    ''' The same lock and rights rules as the data branch of HatRecht, applied to one GUID at a time
    ''' and without a message; an empty GUID yields False.
    ''' </summary>
    Private Function CanStore_Beobachtung(GUID_Daten As String) As Boolean
        Dim GUID_Herkunft As String = ""

        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
            If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then
                Return False
            Else
                GUID_Herkunft = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                                                          "GUID_Herkunft",
                                                                                                          "tblDaten",
                                                                                                          "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True),
                                                                                                          _App.Database.CommandTimeOut,
                                                                                                          _App.Database.OLEDBTransaction,
                                                                                                          False), "").ToString
                If _App.User.HasRights(eUserRights.eEdit, _App.User.GetGUID_User(GUID_Daten, clsUser.eTableType.Daten), "", GUID_Herkunft) Then
                    Return True
                Else
                    ' Benutzer darf Korrekturen bearbeiten.
                    Return _App.User.EditKorrekturItems
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Location counterpart of CanStore_Beobachtung: a lock blocks, and without eEditOrt rights
    ''' only EditKorrekturItems allows storing.
    ''' </summary>
    Private Function CanStore_Ort(GUID_Ort As String) As Boolean
        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = False Then
            If _App.NetObjects.LockItems.Item_Locked(GUID_Ort) Then
                Return False
            Else
                If _App.User.HasRights(eUserRights.eEditOrt, _App.User.GetGUID_User(GUID_Ort, clsUser.eTableType.Orte), "", "") Then
                    Return True
                Else
                    ' Benutzer darf Korrekturen bearbeiten.
                    Return _App.User.EditKorrekturItems
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Checks run in order: correction text, status, Oracle lengths, completed-status ownership.
    ''' The first failure shows its message, focuses the field and returns False.
    ''' </summary>
    Private Function CanStore() As Boolean
        ' Text made only of whitespace counts as missing.
        If txtKorrekturInfo.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Korrektureintrag angegeben", "Bitte geben Sie den Korrektureintrag an.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            txtKorrekturInfo.Focus()
            Return False
        ElseIf Standard.BaseClasses.clsGlobalFunctions.IsNumber(StatusWert) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Status ausgewählt", "Bitte wählen Sie den Status des Korrektureintrags.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            txtStatus.Focus()
            Return False
        ElseIf OracleTextZuLang(txtKorrekturInfo, "Der Korrektureintrag") Then
            Return False
        ElseIf OracleTextZuLang(txtBemerkung, "Die Bemerkung") Then
            Return False
        Else
            ' CType turns the numeric status text into the enum value.
            Select Case CType(StatusWert, clsEnums.eKorrekturElementStatus)
                Case clsEnums.eKorrekturElementStatus.Abgeschlossen
                    ' Datensatz mit Status 'abgeschlossen' darf nicht von einem anderen Benutzer als den Besitzer bearbeitet werden
                    If _KorrekturElement.ID_Owner > 0 Then
                        If _App.UserRights.ID_Owner <> _KorrekturElement.ID_Owner Then
                            _App.ShowMsgBox_Error("Status nicht erlaubt",
                                                  "Sie können diesen Korrektureintrag nicht auf den Status «Abgeschlossen» setzen, da Sie nicht der Eigentümer des Korrektureintrages sind.")
                            Return False
                        End If
                    End If
            End Select

            Return True
        End If
    End Function

    '''<summary>Metadaten für Oracle haben max. 4000 Zeichen. Sind sie zu lang, wird gemeldet und True zurückgegeben.</summary>
    Private Function OracleTextZuLang(Feld As Standard.Controls.DevEx.EingabeTextMemo, Bezeichnung As String) As Boolean
        ' The length check applies only to Oracle; other database systems accept the text
        ' unchecked here.
        If _App.Database.DBMS <> Standard.BaseClasses.Enums.eDBMS.eOracle Then
            Return False
        ElseIf MultiBaseCS.BaseClasses.clsGlobalFunctions.IsOracleTextZuLang(Feld.Value) = False Then
            Return False
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Text zu lang", Bezeichnung & " ist für die Oracle-Datenbank zu lang. Bitte kürzen Sie den Text.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Feld.Focus()
            Return True
        End If
    End Function

    Private Function Store() As Boolean
        If CanStore() = False Then Return False

        ' A batch save leaves _KorrekturElement unchanged and builds a separate element for each
        ' record.
        If IstMehrfachanlage Then Return MehrfachAnlegen()

        With _KorrekturElement
            .Bemerkung = txtBemerkung.Value.Trim
            .KorrekturInfo = txtKorrekturInfo.Value.Trim

            ' CanStore has already confirmed the status is numeric; the test keeps the previous
            ' status otherwise.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StatusWert) Then
                .ID_Status = CType(CInt(StatusWert), clsEnums.eKorrekturElementStatus)
            End If

            If .Store() = False Then
                ' WurdeGeloescht separates an entry deleted by someone else, which is not
                ' re-created, from a general save failure.
                If .WurdeGeloescht Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Korrektureintrag gelöscht", "Der Korrektureintrag wurde inzwischen von einem anderen Benutzer gelöscht und wird nicht wieder angelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Else
                    clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
                Return False
            End If
        End With

        Return True
    End Function

    '''<summary>Neuanlage von Korrekturelementen für die ausgewählten Datensätze: je Element der ausgewählten
    '''Liste ein Korrektureintrag, mit identischem Text, Bemerkung und Status. Tabu sind gesperrte Datensätze
    '''und solche ohne Berechtigung zum Bearbeiten.
    '''True zurückgeben, wenn für mindestens einen Datensatz ein Korrektureintrag angelegt wurde.</summary>
    Private Function MehrfachAnlegen() As Boolean
        Dim Info As String
        Dim Bemerkung As String
        Dim Status As Integer
        Dim DatenKennungen As List(Of String)
        Dim OrtKennungen As List(Of String)
        Dim Anzahl As Integer
        Dim Angelegt As Integer
        Dim Uebersprungen As Integer
        Dim Fehler As Integer

        ' Text, remark and status are read once, so every entry in the batch gets the same values.
        Info = txtKorrekturInfo.Value.Trim
        Bemerkung = txtBemerkung.Value.Trim
        Status = CInt(StatusWert)
        DatenKennungen = Kennungen(_GUIDs_Daten)
        OrtKennungen = Kennungen(_GUIDs_Ort)
        ' Anzahl counts distinct, non-empty GUIDs, matching the totals in MehrfachBeschreibung.
        Anzahl = DatenKennungen.Count + OrtKennungen.Count
        Angelegt = 0
        Uebersprungen = 0
        Fehler = 0

        ' The layout and buttons are disabled and _Speichert is set before the loop, because
        ' DoEvents in EintragAnlegen keeps processing UI events.
        _Speichert = True
        Me.LayoutMain.Enabled = False
        SchaltflaechenSperren(True)

        With FormFooter
            .ProgressMinimum = 0
            ' Math.Max keeps the progress maximum above the minimum when there are no records.
            .ProgressMaximum = Math.Max(1, Anzahl)
            .ProgressValue = 0
            .ProgressStep = 1
            .ProgressVisible = True
        End With

        Try
            ' Rights and locks are checked for each record just before its entry is created, so a
            ' record locked after the dialog opened is skipped.
            For Each Kennung As String In DatenKennungen ' objektbezogene Beobachtungseinträge
                EintragAnlegen(Kennung, "", Info, Bemerkung, Status, CanStore_Beobachtung(Kennung),
                               Angelegt, Uebersprungen, Fehler)
            Next
            For Each Kennung As String In OrtKennungen ' objektbezogene Ortseinträge
                EintragAnlegen("", Kennung, Info, Bemerkung, Status, CanStore_Ort(Kennung),
                               Angelegt, Uebersprungen, Fehler)
            Next
        Finally
            ' Runs even when a save throws, so the form never stays locked.
            FormFooter.ProgressVisible = False
            SchaltflaechenSperren(False)
            Me.LayoutMain.Enabled = True
            _Speichert = False
        End Try

        ' A summary appears only when something was skipped or failed; for 5 records with 3
        ' created, 1 skipped and 1 failed it reports "3 von 5" plus one line for each problem.
        If Uebersprungen + Fehler > 0 Then
            Dim msg As String

            msg = "Für " & Angelegt & " von " & Anzahl & " Datensätzen wurde ein Korrektureintrag angelegt."
            If Uebersprungen > 0 Then
                msg += ControlChars.CrLf & Uebersprungen & " übersprungen: gesperrt oder ohne Berechtigung."
            End If
            If Fehler > 0 Then
                msg += ControlChars.CrLf & Fehler & " konnten nicht gespeichert werden."
            End If

            clsTaskDialog.ZeigeMeldung(Nothing, "Korrektureinträge angelegt", msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        ' False keeps the dialog open: when nothing was created, including an empty batch where no
        ' message appears.
        Return Angelegt > 0
    End Function

    ''' <summary>
    ''' Each call raises exactly one of the three counters and then advances the progress bar by one
    ''' step.
    ''' </summary>
    Private Sub EintragAnlegen(GUID_Daten As String, GUID_Ort As String, Text As String, Bemerkung As String,
                               Status As Integer, Darf As Boolean, ByRef Angelegt As Integer, ByRef Uebersprungen As Integer,
                               ByRef Fehler As Integer)
        Dim KE As clsKorrekturElement

        If Darf = False Then
            Uebersprungen += 1
        Else
            ' An empty GUID creates a new element, as in RefreshData.
            KE = New clsKorrekturElement(Application, "")
            With KE
                .ID_Owner = _App.UserRights.ID_Owner
                .GUID_Daten = GUID_Daten
                .GUID_Ort = GUID_Ort
                .Bemerkung = Bemerkung
                .KorrekturInfo = Text
                .ID_Status = CType(Status, clsEnums.eKorrekturElementStatus)

                If .Store() Then
                    Angelegt += 1
                Else
                    Fehler += 1
                End If
            End With
        End If

        FormFooter.ProgressPerformStep()
        ' Lets the progress bar repaint during a long batch; this is why _Speichert guards OK and
        ' closing.
        Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub SchaltflaechenSperren(Sperren As Boolean)
        ' Releasing the lock restores OK and Apply only if CanEdit allowed editing; Cancel depends
        ' on the lock alone.
        FormFooter.OKButtonEnabled = Not Sperren AndAlso _DarfAendern
        FormFooter.ApplyButtonEnabled = Not Sperren AndAlso _DarfAendern
        FormFooter.CancelButtonEnabled = Not Sperren
    End Sub

#Region " Form View"

    Private Sub frmEditKorrekturElement_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Data is loaded on each Shown event, after Application and the GUIDs have been set by the
        ' caller.
        RefreshData()

        txtKorrekturInfo.Focus()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Ignores clicks that arrive through DoEvents while a batch save is running.
        If _Speichert Then Exit Sub
        If Store() = False Then Exit Sub

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        ' Apply is hidden in batch mode; this guard also ignores the click should the event still
        ' fire.
        If IstMehrfachanlage Then Exit Sub
        If Store() = False Then Exit Sub

        ' Marks the dialog as saved, so a later Cancel still returns OK to the caller.
        _HasSaved = True
        txtGUIDKorrekturElement.Value = _KorrekturElement.GUID_KorrekturElement
        Ueberschrift()
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Only closing by the user is refused during a batch; other close reasons go through.
        If _Speichert AndAlso e.CloseReason = CloseReason.UserClosing Then
            ' Speichervorgang nicht unterbrechen
            e.Cancel = True
            Exit Sub
        End If

        ' After an Apply, any close returns OK so the caller knows data was stored.
        If _HasSaved AndAlso DialogResult <> Windows.Forms.DialogResult.OK Then
            ' Bereits übernommen, daher mit OK beenden
            DialogResult = Windows.Forms.DialogResult.OK
        End If

        MyBase.OnFormClosing(e)
    End Sub

#End Region

End Class
End Namespace
