' Edits one Gewoelle-type clsAufnahme record in a set of input fields. RefreshData loads the
' record into the fields, each field's ValueChanged pushes every field back through
' WriteDataToAufnahme, and Store validates, saves the record and copies the shared values onto the
' first linked clsBeobachtung. Application must be set before the record is assigned, because
' GUID_Aufnahme does nothing and Store and RefreshData dereference _App without it. Switching to
' another record or turning on write protection stores pending edits first. Herkunft, Bestimmer
' and Sammlung are not kept on clsAufnahme; they live in private fields that are cleared with each
' record change and re-read from tblDaten.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsControls
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.Eingabe
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums


Public Class Zusatzmodule_Daten_Gewoelle

    Const cRegistryName As String = "UserControls.Zusatzmodule_Daten_Gewoelle"
    ''' <summary>
    ''' Raised when the location field's button is clicked. Nothing in this control sets GUID_Ort,
    ''' so the host must handle this event for CanStore to accept the record.
    ''' </summary>
    Public Event SearchOrt()

    ''' <summary>
    ''' Turning protection on stores first; on failure only a warning is shown, protection still
    ''' applies, and the unsaved values stay in the Aufnahme object behind read-only fields.
    ''' </summary>
    Public Property IsWriteProtected() As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal Value As Boolean)
            Dim bStore As Boolean = True
            Dim sError As String = ""

            ' Re-setting the same value would otherwise trigger a needless store and field
            ' refresh.
            If _IsWriteProtected = Value Then Exit Property

            If Value Then
                ' Must run while _IsWriteProtected is still False; afterwards CanEdit is False and
                ' Store would return True without saving anything.
                bStore = Store(False, sError)
                If bStore = False Then
                    If sError.Trim = "" Then sError = "Die Daten der Aufnahme konnten nicht gespeichert werden."
                    MessageBox.Show(sError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            _IsWriteProtected = Value
            ' Re-evaluates CanEdit, which now includes the new protection state, and locks or
            ' unlocks the fields.
            RefreshEnabled()
        End Set
    End Property

    Private _IsWriteProtected As Boolean = False

    ''' <summary>
    ''' Checks run cheapest first. A record with a non-blank GUID needs the eEdit right against its
    ''' owner GUID_User, while a blank-GUID record needs eAddNew. The reason text from HasRights is
    ''' discarded.
    ''' </summary>
    Public ReadOnly Property CanEdit() As Boolean
        Get
            Dim sNotAllowed As String = ""
            Dim oUser As clsUser

            If _App Is Nothing Then Return False
            If IsWriteProtected = True Then Return False
            If _App.CanEditFileDataBase = False Then Return False
            If _Aufnahme Is Nothing Then Return False

            If _Aufnahme.GUID_Aufnahme.Trim <> "" Then
                oUser = _App.User
                If oUser.HasRights(eUserRights.eEdit, _Aufnahme.GUID_User, sNotAllowed, "") = False Then Return False
            Else
                oUser = _App.User
                If oUser.HasRights(eUserRights.eAddNew, "", sNotAllowed, "") = False Then Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Holds the value taken from the field or from tblDaten, not from clsAufnahme; Store copies it
    ''' onto the linked observation.
    ''' </summary>
    Public ReadOnly Property GUID_Herkunft() As String
        Get
            Return _GUID_Herkunft
        End Get
    End Property
    Public ReadOnly Property GUID_Bestimmer() As String
        Get
            Return _GUID_Bestimmer
        End Get
    End Property
    Public ReadOnly Property GUID_Sammlung() As String
        Get
            Return _GUID_Sammlung
        End Get
    End Property
    ''' <summary>
    ''' Nothing is ignored. Assigning drops the current record without storing it, and Init rebuilds
    ''' the date menu.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            If Value Is Nothing Then Exit Property
            _App = Value
            _Aufnahme = Nothing
            Init()
        End Set
    End Property
    ''' <summary>
    ''' When a different, previously saved object is assigned, the old one is stored first; a failed
    ''' store only warns. The new record is not shown until the caller runs RefreshData.
    ''' </summary>
    Public Property Aufnahme() As clsAufnahme
        Get
            Return _Aufnahme
        End Get
        Set(ByVal Value As clsAufnahme)
            Dim bStore As Boolean = False
            Dim sError As String = ""

            If _Aufnahme Is Value = False And _Aufnahme IsNot Nothing Then
                If _Aufnahme.GUID_Aufnahme.Trim <> "" Then
                    bStore = Store(False, sError)
                    If bStore = False Then
                        If sError.Trim = "" Then sError = "Die Daten der Aufnahme konnten nicht gespeichert werden."
                        MessageBox.Show(sError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If

            ' Clearing these makes RefreshData read the new record's values from tblDaten instead
            ' of keeping the previous record's choices.
            _GUID_Herkunft = ""
            _GUID_Bestimmer = ""
            _GUID_Sammlung = ""

            _Aufnahme = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigning reuses the existing clsAufnahme object and only changes its GUID, creating an
    ''' object just on first use. Nothing happens while _App is Nothing.
    ''' </summary>
    Public Property GUID_Aufnahme() As String
        Get
            If _Aufnahme Is Nothing Then
                Return ""
            Else
                Return _Aufnahme.GUID_Aufnahme
            End If
        End Get
        Set(ByVal Value As String)
            Dim bStore As Boolean = False
            Dim sError As String = ""

            If _App Is Nothing Then Exit Property

            If _Aufnahme Is Nothing Then
                _Aufnahme = New clsAufnahme(_App, Value)
            Else
                ' An equal GUID, as judged by GUID_Equal, skips both the store and the GUID
                ' change.
                If BaseClasses.clsGlobalFunctions.GUID_Equal(_Aufnahme.GUID_Aufnahme, Value) = False Then
                    If _Aufnahme.GUID_Aufnahme.Trim <> "" Then
                        bStore = Store(False, sError)
                        If bStore = False Then
                            If sError.Trim = "" Then sError = "Die Daten der Aufnahme konnten nicht gespeichert werden."
                            MessageBox.Show(sError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                    ' Set only after Store, so the pending edits are saved under the old GUID.
                    _Aufnahme.GUID_Aufnahme = Value
                End If
            End If

            ' Cleared even when the GUID did not change, so the next RefreshData re-reads them
            ' from tblDaten.
            _GUID_Herkunft = ""
            _GUID_Bestimmer = ""
            _GUID_Sammlung = ""
        End Set
    End Property

    Private _App As clsApplication = Nothing
    Private _Aufnahme As clsAufnahme = Nothing
    ''' <summary>
    ''' True while RefreshData fills the fields, so the ValueChanged handler does not copy
    ''' half-loaded values back into the record.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' True when the Aufnahme had a full date when it was last loaded or stored.
    ''' </summary>
    Private _HadDatum As Boolean = False

    Private _GUID_Herkunft As String = ""
    Private _GUID_Bestimmer As String = ""
    Private _GUID_Sammlung As String = ""

#Region "ContextMenu_Datum"
    ''' <summary>
    ''' Opened by the date field's button, it offers today's date or the calendar dialog.
    ''' </summary>
    Private WithEvents _ContextMenu_Datum As New ContextMenuStrip
    ''' <summary>
    ''' These IDs serve as each menu item's name and Tag; Menu_Clicked maps the numeric Tag back to
    ''' the action, so the two values only need to differ.
    ''' </summary>
    Private Const cMenu_Datum_Heute As Integer = 100001
    Private Const cMenu_Datum_Calender As Integer = 100002
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Gathers every validation message instead of stopping at the first, except the permission
    ''' failure, which returns at once. A Nothing record returns False with no message.
    ''' </summary>
    Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean
        Dim Value As Boolean = True

        If _Aufnahme Is Nothing Then Return False
        If CanEdit = False Then
            Errors.Add("Sie besitzen keine Berechtigung für diese Aktion.")
            Return False
        End If

        ' A location is required for every store.
        If _Aufnahme.GUID_Ort.Trim = "" Then
            Errors.Add("Bitte wählen Sie einen Fundort aus.")
            Value = False
        End If

        ' A new record (empty GUID) always needs a valid date. A saved record needs one only if it
        ' had a full date when last loaded or stored, so a record kept without one can still be
        ' saved.
        If IsDate(txtDatum.Value) = False Then
            If BaseClasses.clsGlobalFunctions.GUID_Empty(_Aufnahme.GUID_Aufnahme) = True Then
                Errors.Add("Bitte wählen Sie ein Beobachtungsdatum aus.")
                Value = False
            Else
                If _HadDatum = True Then
                    Errors.Add("Bitte wählen Sie ein Beobachtungsdatum aus.")
                    Value = False
                End If
            End If
        End If

        Return Value
    End Function

    ''' <summary>
    ''' Runs on each Application assignment; CreateContextMenu clears its items first, so repeated
    ''' calls do not duplicate entries.
    ''' </summary>
    Private Sub Init()
        CreateContextMenu()

        ' Keeps the date text black when the field is read-only.
        txtDatum.TextReadOnlyColor = Color.Black
    End Sub

    ''' <summary>
    ''' Runs before menu actions, field writes and stores, so no dropdown stays open while values
    ''' are read or changed.
    ''' </summary>
    Public Sub CloseCombos()
        txtBeobachter.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtBeutegreifer.ClosePopup(False)

        txtBestimmer.ClosePopup(False)
        txtSammlung.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' Serves real menu clicks, which take the action ID from the sender's Tag, and direct calls
    ''' that pass sTag. A missing or non-numeric tag ends the call. Example: clicking the item
    ''' tagged 100002 reaches cMenu_Datum_Calender and opens the date picker.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal sTag As String = "")
        Dim oTag As Object = Nothing

        CloseCombos()


        If sTag.Trim = "" Then
            Dim oMenu As ToolStripMenuItem

            oMenu = TryCast(sender, ToolStripMenuItem)
            If oMenu IsNot Nothing Then
                oTag = oMenu.Tag
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) = False Then Exit Sub
        Else
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub
            oTag = sTag
        End If

        ' Processes pending window messages before the date is changed or a modal dialog opens.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(oTag)
            Case cMenu_Datum_Heute
                ' Rights are checked again here, since the menu can be shown while editing is not
                ' allowed.
                If CanEdit = False Then Exit Sub
                ' Uses the dd.MM.yyyy format that RefreshData writes and IsDate/CDate read back.
                txtDatum.Value = Now.Date.ToString("dd.MM.yyyy")
            Case cMenu_Datum_Calender
                If CanEdit = False Then Exit Sub
                ShowDatePicker()
        End Select
    End Sub

    ''' <summary>
    ''' Places the dialog under the date input: the field's location, treated as relative to this
    ''' control, is converted to screen coordinates, then moved right by LabelWidth - 4 and down by
    ''' Height + 42. Example: with LabelWidth 80 and Height 22, the offset is (76, 64).
    ''' </summary>
    Private Sub ShowDatePicker()
        Dim oForm As New frmDatePicker
        Dim oPoint As Point

        oPoint = Me.PointToScreen(txtDatum.Location)
        oPoint.Offset(txtDatum.LabelWidth - 4, txtDatum.Height + 42)
        With oForm
            .Location = oPoint
            ' Text that IsDate rejects leaves the picker's own default date in place.
            If IsDate(txtDatum.Value) = True Then
                .Datum = CDate(txtDatum.Value)
            End If
            If .ShowDialog(Me) = DialogResult.OK Then
                txtDatum.Value = oForm.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        oForm.Dispose()
    End Sub

    ''' <summary>
    ''' Both entries route to Menu_Clicked and carry their ID constant as Tag, text-only display and
    ''' a tooltip.
    ''' </summary>
    Private Sub CreateContextMenu()
        Dim oControls As New clsControls

        With _ContextMenu_Datum
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        oControls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None) 'Heute
        oControls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None) 'Kalender
    End Sub

    ''' <summary>
    ''' Copies every field into the record, even though only one field raised the change. It is
    ''' skipped while RefreshData is loading, and it always sets the type to Gewoelle.
    ''' </summary>
    Private Sub WriteDataToAufnahme()
        If _Aufnahme Is Nothing Then Exit Sub
        If _IsLoading = True Then Exit Sub

        CloseCombos()

        With _Aufnahme
            .ID_Aufnahmetyp = eAddInType.Gewoelle

            ' Any text IsDate rejects, an empty field included, clears the record's date.
            If IsDate(txtDatum.Value) = True Then
                .Datum = CDate(txtDatum.Value)
            Else
                .Datum = Nothing
            End If
            .GUID_Beobachter = txtBeobachter.Value
            .Bemerkung = txtBemerkung.Value

            ' A blank or non-numeric value leaves the previous ID_Art in place instead of clearing
            ' it.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBeutegreifer.Value) = True Then
                .ID_Art = CInt(txtBeutegreifer.Value)
            End If

            ' These three values go into private fields because clsAufnahme holds no such values
            ' here; Store passes them on to the linked observation.
            _GUID_Herkunft = txtHerkunft.Value
            _GUID_Sammlung = txtSammlung.Value
            _GUID_Bestimmer = txtBestimmer.Value
        End With
    End Sub

    ''' <summary>
    ''' Returns True without storing anything when CanEdit is False, so a read-only panel counts as
    ''' success. ErrorMsg is filled only when CanStore fails. When _Aufnahme.Store or the store of the
    ''' linked observation fails, it returns False with ErrorMsg untouched, and the callers then show
    ''' their generic message.
    ''' </summary>
    Public Function Store(ByVal DeleteIfNoBeobachtungen As Boolean, ByRef ErrorMsg As String) As Boolean
        Dim sGUID_Daten As String = ""
        Dim oBeobachtung As clsBeobachtung = Nothing
        Dim sGUID_Ort As String = ""
        Dim sErrors As New List(Of String)

        CloseCombos()

        ' A record the user may not edit counts as success, so callers that switch records or
        ' enable protection do not warn.
        If CanEdit = False Then Return True

        If CanStore(sErrors) = False Then
            ' Every collected message goes on its own line, joined with CRLF.
            ErrorMsg = BaseClasses.clsGlobalFunctions.StringListToString(sErrors, "", "", True, "", vbCrLf)
            Return False
        End If

        ' Writes the fields into the record again, so the record matches what is shown even if no
        ' ValueChanged fired since loading.
        WriteDataToAufnahme()

        If _Aufnahme.Store = False Then
            Return False
        Else
            ' Updated after a successful save, so once a full date is saved, later stores of this
            ' record require one.
            _HadDatum = _Aufnahme.Datum.HasValue
            ' Only the first tblDaten row of this record's group is updated; the location, date,
            ' observer, the three cached values and the type are copied onto it. The record itself
            ' stays saved when that observation's store fails and False is returned.
            sGUID_Daten = _App.NetObjects.Functions.GetFirstGUID_Daten_From_GUID_Group(_App, _Aufnahme.GUID_Aufnahme)
            If sGUID_Daten.Trim <> "" Then
                oBeobachtung = New clsBeobachtung(_App, sGUID_Daten)
                With oBeobachtung
                    .Set_GUID_Ort(_Aufnahme.GUID_Ort, False)
                    .Datum = _Aufnahme.Datum
                    .GUID_Beobachter = _Aufnahme.GUID_Beobachter
                    .GUID_Herkunft = Me.GUID_Herkunft
                    .GUID_Bestimmer = Me.GUID_Bestimmer
                    .GUID_Sammlung = Me.GUID_Sammlung
                    .ID_AddIn = _Aufnahme.ID_Aufnahmetyp
                    If .Store(True) = False Then Return False
                End With
            Else
                ' No linked observation and DeleteIfNoBeobachtungen set: the saved record is
                ' deleted and rebuilt in memory as a new one with a blank GUID, the same location
                ' and the current field values. From then on CanEdit asks for eAddNew and CanStore
                ' demands a date.
                If DeleteIfNoBeobachtungen = True Then
                    With _Aufnahme
                        ' The location is kept in a local so it can be put back after Delete and
                        ' the GUID reset.
                        sGUID_Ort = .GUID_Ort
                        .Delete()
                        .GUID_Aufnahme = ""
                        .GUID_Ort = sGUID_Ort
                        If IsDate(txtDatum.Value) = True Then
                            .Datum = CDate(txtDatum.Value)
                        Else
                            .Datum = Nothing
                        End If
                        .GUID_Beobachter = txtBeobachter.Value
                        .Bemerkung = txtBemerkung.Value
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBeutegreifer.Value) = True Then
                            .ID_Art = CInt(txtBeutegreifer.Value)
                        End If
                        ' The GUID is blank now, so RefreshData skips its three tblDaten lookups
                        ' and shows the rebuilt values.
                        RefreshData()
                    End With
                End If
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' The location name is always read-only; only its search button follows the rights. The other
    ''' fields become editable only when CanEdit is True.
    ''' </summary>
    Private Sub RefreshEnabled()
        Dim bCanEdit As Boolean = CanEdit

        txtOrtsbezeichnung.IsReadOnly = True

        txtBemerkung.IsReadOnly = Not bCanEdit

        txtBeobachter.IsReadOnly = Not bCanEdit
        txtDatum.IsReadOnly = Not bCanEdit
        txtHerkunft.IsReadOnly = Not bCanEdit
        txtBeutegreifer.IsReadOnly = Not bCanEdit

        txtSammlung.IsReadOnly = Not bCanEdit
        txtBestimmer.IsReadOnly = Not bCanEdit

        txtOrtsbezeichnung.IsButtonEnabled = bCanEdit
        txtBeobachter.IsButtonEnabled = bCanEdit
        txtDatum.IsButtonEnabled = bCanEdit
        txtHerkunft.IsButtonEnabled = bCanEdit
        txtBeutegreifer.IsButtonEnabled = bCanEdit
        txtBestimmer.IsButtonEnabled = bCanEdit
        txtSammlung.IsButtonEnabled = bCanEdit

        ' Overrides the date settings above: any type other than Textbox keeps the date locked
        ' whatever the rights, and the label switches to Monat/Jahr.
        If txtDatum.Type = eType.Textbox Then
            txtDatum.IsButtonEnabled = bCanEdit
            txtDatum.IsReadOnly = Not bCanEdit
            lblDatum.Text = "Datum"
        Else
            txtDatum.IsButtonEnabled = False
            txtDatum.IsReadOnly = True
            lblDatum.Text = "Monat/Jahr"
        End If
    End Sub
    ''' <summary>
    ''' Type is reset to Textbox, so the date label goes back to Datum before a new record is shown.
    ''' </summary>
    Private Sub ClearForm()
        txtBemerkung.Value = ""
        txtBeobachter.Value = ""
        txtBeutegreifer.Value = ""
        txtHerkunft.Value = ""
        txtSammlung.Value = ""
        txtBestimmer.Value = ""
        txtDatum.Type = eType.Textbox
        txtDatum.Value = ""

        txtOrtsbezeichnung.Value = ""

        RefreshEnabled()
    End Sub
    ''' <summary>
    ''' Reloads every field from the current record with _IsLoading set, so the resulting change
    ''' events do not write back. Calling it with no record leaves an empty form.
    ''' </summary>
    Public Sub RefreshData()
        Dim ID_Monat As Integer
        Dim ID_Jahr As Integer

        _IsLoading = True
        ' Taken from the record as loaded; CanStore uses it to decide whether a saved record must
        ' keep a full date.
        _HadDatum = _Aufnahme IsNot Nothing AndAlso _Aufnahme.Datum.HasValue

        ' Clearing happens while _IsLoading is True, so the emptied fields do not wipe the
        ' record's values.
        ClearForm()
        RefreshEnabled()

        If _Aufnahme Is Nothing Then
            _IsLoading = False
            Exit Sub
        End If

        Me.SuspendLayout()

        ' Looked up only for a saved record whose cached value is empty. A value already chosen in
        ' the field since the last record change survives a refresh. NZ turns a missing row or a
        ' null into an empty string.
        If _GUID_Herkunft.Trim = "" And _Aufnahme.GUID_Aufnahme.Trim <> "" Then
            _GUID_Herkunft = BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Herkunft", "tblDaten",
                                                            "GUID_Group=" & BaseClasses.clsGlobalFunctions.FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                            _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End If
        If _GUID_Sammlung.Trim = "" And _Aufnahme.GUID_Aufnahme.Trim <> "" Then
            _GUID_Sammlung = BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Sammlung", "tblDaten",
                                                            "GUID_Group=" & BaseClasses.clsGlobalFunctions.FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                            _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End If
        If _GUID_Bestimmer.Trim = "" And _Aufnahme.GUID_Aufnahme.Trim <> "" Then
            _GUID_Bestimmer = BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Bestimmer", "tblDaten",
                                                            "GUID_Group=" & BaseClasses.clsGlobalFunctions.FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                            _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End If

        If _Aufnahme.Ort IsNot Nothing Then
            txtOrtsbezeichnung.Value = _Aufnahme.Ort.Ortsbezeichnung
        End If
        ' A full date shows as dd.MM.yyyy. Without one, Monat and Jahr come from tblDaten: Monat 3
        ' and Jahr 2021 give "3/2021", Monat 0 gives "2021", and Jahr 0 leaves the field empty.
        ' Seven characters of digits and slashes fit "12/2021".
        If _Aufnahme.Datum IsNot Nothing Then
            txtDatum.Type = eType.Textbox
            txtDatum.Value = _Aufnahme.Datum.Value.ToString("dd.MM.yyyy")
        Else
            ID_Monat = CInt(BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Monat", "tblDaten",
                                                            "GUID_Group=" & BaseClasses.clsGlobalFunctions.FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                            _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
            ID_Jahr = CInt(BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Jahr", "tblDaten",
                                                            "GUID_Group=" & BaseClasses.clsGlobalFunctions.FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                            _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
            If ID_Jahr > 0 Then
                txtDatum.Type = eType.Textbox
                txtDatum.AllowedChars = "0123456789/"
                txtDatum.MaxLength = 7
                If ID_Monat > 0 Then
                    txtDatum.Value = ID_Monat & "/" & ID_Jahr
                Else
                    txtDatum.Value = ID_Jahr
                End If
            Else
                txtDatum.Type = eType.Textbox
                txtDatum.Value = ""
            End If
        End If

        ' ID_Art is an Integer and is converted implicitly to the String parameter.
        CheckCombo(txtBeobachter, _Aufnahme.GUID_Beobachter)
        CheckCombo(txtBeutegreifer, _Aufnahme.ID_Art)
        CheckCombo(txtHerkunft, _GUID_Herkunft)
        CheckCombo(txtSammlung, _GUID_Sammlung)
        CheckCombo(txtBestimmer, _GUID_Bestimmer)

        txtBemerkung.Value = _Aufnahme.Bemerkung

        txtOrtsbezeichnung.Focus()

        RefreshEnabled()

        ' Reset before layout resumes, so later user edits reach the record again.
        _IsLoading = False
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Binds a dropdown to its shared dataset on first use or when the cache no longer holds that
    ''' set; otherwise it resets the bound table's extra values. It then adds the current value if
    ''' the table lacks it, so that value can be selected and shown.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim oValues As New Generic.List(Of String)
        Dim sDisplayMember As String = ""

        If Control Is txtBeobachter Then
            ' A blank value becomes the empty GUID in standard format, so the dropdown selects a
            ' defined entry instead of nothing.
            If sValue.Trim = "" Then sValue = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            ' Beobachter and Bestimmer use the same dataset type, Beobachter.
            If txtBeobachter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False Then
                oValues.Clear()
                oValues.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With txtBeobachter
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                    _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), oValues)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If

            ' The control is refreshed before Value is set, so the value is matched against the
            ' current table rows.
            If txtBeobachter.MustRefresh = True Then txtBeobachter.Refresh()
            txtBeobachter.Value = sValue
        End If

        ' Uses the same Beobachter dataset as the observer field, including its display and value
        ' members.
        If Control Is txtBestimmer Then
            If sValue.Trim = "" Then sValue = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            If txtBestimmer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False Then
                oValues.Clear()
                oValues.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With txtBestimmer
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                    _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), oValues)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If

            If txtBestimmer.MustRefresh = True Then txtBestimmer.Refresh()
            txtBestimmer.Value = sValue
        End If

        ' Sammlung has its own dataset type but is bound the same way as the two person fields.
        If Control Is txtSammlung Then
            If sValue.Trim = "" Then sValue = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            If txtSammlung.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Sammlung) = False Then
                oValues.Clear()
                oValues.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung))
                With txtSammlung
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Sammlung),
                                    _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung),
                                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), oValues)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue)
            End If

            If txtSammlung.MustRefresh = True Then txtSammlung.Refresh()
            txtSammlung.Value = sValue
        End If

        If Control Is txtHerkunft Then
            If sValue.Trim = "" Then sValue = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            ' Herkunft uses the Herkunft set, not the Beobachter set of the collector fields.
            If txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft) = False Then
                oValues.Clear()
                oValues.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                With txtHerkunft
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                                    _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), oValues)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
            End If

            If txtHerkunft.MustRefresh = True Then txtHerkunft.Refresh()
            txtHerkunft.Value = sValue
        End If

        ' This field has no cache check and no empty-GUID substitution. Its display column is
        ' fixed to Art_User_Display and is set again on every call, together with the visible
        ' columns.
        If Control Is txtBeutegreifer Then
            sDisplayMember = "Art_User_Display"

            If txtBeutegreifer.DataTable Is Nothing Then
                oValues.Clear()
                oValues.Add(sDisplayMember)
                With txtBeutegreifer
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beutegreifer), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beutegreifer), oValues)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                oValues.Clear()
                oValues.Add(sDisplayMember)
                txtBeutegreifer.VisibleColumns = oValues
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeutegreifer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beutegreifer)
            End If
            ' Assigned only on a difference, so the control is not reconfigured needlessly.
            If txtBeutegreifer.DisplayMember <> sDisplayMember Then txtBeutegreifer.DisplayMember = sDisplayMember

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeutegreifer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beutegreifer, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeutegreifer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beutegreifer, sValue)
            End If
            With txtBeutegreifer
                If .MustRefresh = True Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
#End Region

#Region "Private Events"
    ''' <summary>
    ''' Picking the location is left to whoever handles SearchOrt.
    ''' </summary>
    Private Sub txtOrtsbezeichnung_ButtonClick() Handles txtOrtsbezeichnung.ButtonClick
        RaiseEvent SearchOrt()
    End Sub
    ''' <summary>
    ''' Opens the date menu at the mouse position.
    ''' </summary>
    Private Sub txtDatum_ButtonClick(ByVal Sender As Object) Handles txtDatum.ButtonClick
        _ContextMenu_Datum.Show(MousePosition)
    End Sub
    ''' <summary>
    ''' One handler for all editable fields; any change rewrites the whole field set into the
    ''' record, or does nothing while loading.
    ''' </summary>
    Private Sub Aufnahme_ValueChanged(ByVal Sender As Object) Handles txtDatum.ValueChanged, txtBeutegreifer.ValueChanged,
                                                                      txtBeobachter.ValueChanged, txtHerkunft.ValueChanged,
                                                                      txtBemerkung.ValueChanged,
                                                                      txtBestimmer.ValueChanged, txtSammlung.ValueChanged

        WriteDataToAufnahme()
    End Sub
#End Region

End Class
