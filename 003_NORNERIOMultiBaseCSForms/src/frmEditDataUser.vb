' Applies one chosen user-table setting to a batch of user records at once. The caller fills the
' target list through GUID_User or Add_GUID_User, can preset the field with Init_EditDataField and
' lock it with EditFieldsLocked, then shows the form. On Shown, users outside DatenbankAdmin_4 are
' turned away; otherwise FillFields builds the field list and FillValues sets up the matching
' value editor. Apply and OK run CheckDataForApply and then SaveData, which reads and normalizes
' the value, splits the GUIDs into comma lists bounded by the database's maximum query length, and
' hands each chunk to SaveDataEx for the UPDATE statements. After a save, DataSaved is raised and
' _HasSaved is set, so a later Cancel still returns OK.
Imports System.Text
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmEditDataUser

    ''' <summary>
    ''' Source and module identifiers passed to every AddErrorLog call in this form, so log entries
    ''' can be traced back here.
    ''' </summary>
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditDataUser"


#Region "Public Events"

    ''' <summary>
    ''' Raised at the end of every SaveData run that reaches its success branch, whether started by
    ''' Apply, by OK or by a direct call to SaveData.
    ''' </summary>
    Public Event DataSaved()

#End Region

#Region "Private Vars"

#Region "- physical Vars -"

    ''' <summary>
    ''' Application context behind every database call, user group check and message box title. It
    ''' must be assigned before the form is shown, because Shown reads _App.User at once.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Target users. Add_GUID_User normalizes each entry through FormatGUID_Std, but the GUID_User
    ''' setter stores whatever list it is given as is.
    ''' </summary>
    Private _GUID_User As New List(Of String)
    ''' <summary>
    ''' Set by SaveData after a completed save and read by the Cancel handler, so that closing after
    ''' an Apply still reports OK to the caller.
    ''' </summary>
    Private _HasSaved As Boolean = False
    ''' <summary>
    ''' Kept in step with cboField.IsReadOnly by the property setter and reapplied by FillFields
    ''' after it rebuilds the combo.
    ''' </summary>
    Private _EditFieldsLocked As Boolean = False
    ''' <summary>
    ''' Field that FillFields preselects in cboField. NONE leaves the placeholder entry selected.
    ''' </summary>
    Private _Init_EditDataField As clsEnums.eEditDataFieldUser = clsEnums.eEditDataFieldUser.NONE

#End Region

#Region "- virtual Vars -"

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' The setter writes to the combo straight away, so locking works whether it is set before or
    ''' after FillFields has run.
    ''' </summary>
    Public Property EditFieldsLocked() As Boolean
        Get
            Return _EditFieldsLocked
        End Get
        Set(ByVal Value As Boolean)
            _EditFieldsLocked = Value
            cboField.IsReadOnly = Value
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' Joins the stored GUIDs, each formatted for the current connection, into a comma-separated
    ''' list for an IN clause. For example, two entries give "g1,g2" in FormatGUID's quoting. An
    ''' empty list returns "", and FillValues treats "" as having no users to edit. An exception
    ''' during the loop ends it, and the part already built is returned.
    ''' </summary>
    Private ReadOnly Property GUID_User_SQL() As String
        Get
            Dim mSQL As New StringBuilder

            If _GUID_User.Count = 0 Then Return ""
            Try
                For Each strTemp As String In _GUID_User
                    ' An empty builder means the first entry, so no leading comma is written.
                    If mSQL.ToString() = "" Then
                        mSQL.Append(clsGlobalFunctions.FormatGUID(strTemp, _App.Database.OLEDBConnection, ","))
                    Else
                        mSQL.Append("," & clsGlobalFunctions.FormatGUID(strTemp, _App.Database.OLEDBConnection, ","))
                    End If
                Next
            Catch ex As Exception
            End Try
            Return mSQL.ToString()
        End Get
    End Property

    ''' <summary>
    ''' The getter hands out the live list, so changes made by the caller through it go straight
    ''' into the GUIDs that SaveData processes.
    ''' </summary>
    Public Property GUID_User() As List(Of String)
        Get
            Return _GUID_User
        End Get
        Set(ByVal Value As List(Of String))
            _GUID_User = Value
        End Set
    End Property

    Public Property Init_EditDataField() As clsEnums.eEditDataFieldUser
        Get
            Return _Init_EditDataField
        End Get
        Set(ByVal Value As clsEnums.eEditDataFieldUser)
            _Init_EditDataField = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the selected field from cboField. A non-numeric combo value maps to NONE; otherwise
    ''' the integer is converted to the enum by the implicit cast on return.
    ''' </summary>
    Public ReadOnly Property EditDataField() As clsEnums.eEditDataFieldUser
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboField.Value) = False Then Return clsEnums.eEditDataFieldUser.NONE
            Return CInt(cboField.Value)
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The footer progress bar stays hidden until SaveData needs it for batches of more than five
    ''' users.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        FormFooter.ProgressVisible = False

        ' Keeps the combo text black while it is read-only, so a locked, preset field stays easy
        ' to read.
        cboField.TextReadOnlyColor = Color.Black

        ' Limits what the free-text editor accepts. That editor is used for Abteilung and UserSQL,
        ' and in FillValues' fallback state.
        txtWertText.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890ÄÖÜäöüß€$().,;:?!#+*/ $§%&"

    End Sub

#End Region

#Region "Procedures"


    ''' <summary>
    ''' The GUID is normalized before it is stored. There is no duplicate check, so adding the same
    ''' GUID twice puts it twice into the IN lists.
    ''' </summary>
    Public Sub Add_GUID_User(ByVal GUID_User As String)

        _GUID_User.Add(clsGlobalFunctions.FormatGUID_Std(GUID_User))

    End Sub

    Public Sub Clear_GUID_User()

        _GUID_User.Clear()

    End Sub

    ''' <summary>
    ''' Every field currently follows the same rule: it is editable only by members of the
    ''' DatenbankAdmin_4 group.
    ''' </summary>
    Public Function AllowEditField(ByVal Field As clsEnums.eEditDataFieldUser) As Boolean

        Select Case Field
            Case Else
                ' Membership in DatenbankAdmin_4 is the only test. FillFields drops every field
                ' that fails it, so a user outside that group would see only the placeholder
                ' entry.
                If _App.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4 Then
                    Return True
                Else
                    Return False
                End If
        End Select

    End Function

    ''' <summary>
    ''' Returns the German label shown in cboField for each field. Any value without a case here
    ''' returns "", so a new enum member shows with an empty caption until a label is added.
    ''' </summary>
    Public Function EditDataFieldCaption(ByVal Field As clsEnums.eEditDataFieldUser) As String

        Select Case Field
            Case clsEnums.eEditDataFieldUser.Abteilung : Return "Abteilung"
            Case clsEnums.eEditDataFieldUser.BenutzerGruppe : Return "Benutzergruppe"
            Case clsEnums.eEditDataFieldUser.MaxCountListe : Return "Listenbegrenzung"
            Case clsEnums.eEditDataFieldUser.UserSQL : Return "Benutzer SQL-Filter"
            Case clsEnums.eEditDataFieldUser.AllowDeactivateUserSQL : Return "R: Benutzer SQL-Filter deaktivieren"
            Case clsEnums.eEditDataFieldUser.AllowDeactivateHerausgabe : Return "R: Herausgabe deaktivieren"
            Case clsEnums.eEditDataFieldUser.AllowSQLSelect : Return "R: SQL-SELECT gestatten"
            Case clsEnums.eEditDataFieldUser.AllowSQLUpdate : Return "R: SQL-UPDATE gestatten"
            Case clsEnums.eEditDataFieldUser.AllowEditKorrekturItems : Return "R: Alle Korrekturelemente bearbeiten"
            Case clsEnums.eEditDataFieldUser.AllowExport : Return "R: Export gestatten"
            Case clsEnums.eEditDataFieldUser.AllowExportMBCS : Return "R: Export gestatten (MBCS)"
            Case clsEnums.eEditDataFieldUser.AllowFFHMonitoring : Return "R: FFH-Monitoring gestatten"
            Case clsEnums.eEditDataFieldUser.AllowImport : Return "R: Import gestatten"
            Case clsEnums.eEditDataFieldUser.ShowNoFalse : Return "R: Keine »Falschen« anzeigen"
            Case clsEnums.eEditDataFieldUser.ShowNoIntern : Return "R: Keine »Internen« anzeigen"
            Case clsEnums.eEditDataFieldUser.ShowOnlyProtected : Return "R: Nur geschützte Arten anzeigen"
            Case clsEnums.eEditDataFieldUser.UseHerkuenfte : Return "Herkünfte: Modus"
            Case clsEnums.eEditDataFieldUser.Synchronisation : Return "Synchronisation"
            ' Same text as the placeholder that FillFields appends by hand at the end of the list.
            Case clsEnums.eEditDataFieldUser.NONE : Return "- Feld auswählen -"
            Case Else : Return ""
        End Select

    End Function


#Region "- FillValues / CheckData -"

    ''' <summary>
    ''' Resets the dialog to a fixed single-line layout, rebuilds the field combo from the enum, and
    ''' then loads the value editor through FillValues. Layout is suspended while the combo is
    ''' filled so it is redrawn only once.
    ''' </summary>
    Private Sub FillFields()

        cboField.SuspendLayout()
        Me.SuspendLayout()

        Me.Size = New Size(500, 174)

        txtWertText.IsMultiLine = False

        With cboField
            .Clear()
            ' Walks every member of the enum, so a new member appears in the list on its own once
            ' it passes AllowEditField.
            For Each iField As Integer In CType([Enum].GetValues(GetType(clsEnums.eEditDataFieldUser)), Integer())
                If AllowEditField(CType(iField, clsEnums.eEditDataFieldUser)) = False Then Continue For
                ' NONE is skipped here and added separately below, so the placeholder is always
                ' the last entry.
                If iField = CInt(clsEnums.eEditDataFieldUser.NONE) Then Continue For
                .AddItem(iField, EditDataFieldCaption(CType(iField, clsEnums.eEditDataFieldUser)), "", Nothing)
            Next
            .AddItem(CInt(clsEnums.eEditDataFieldUser.NONE), "- Feld auswählen -", "", Nothing)
            ' Preselects the field given through Init_EditDataField and applies the lock after the
            ' items exist.
            .Value = CInt(_Init_EditDataField)
            .IsReadOnly = EditFieldsLocked
        End With

        cboField.ResumeLayout()
        Me.ResumeLayout()

        ' Both editors stay locked until FillValues unlocks the one that fits the selected field.
        txtWert.IsReadOnly = True
        txtWertText.IsReadOnly = True
        FillValues()

    End Sub

    ''' <summary>
    ''' Sets up the value editor for the selected field. txtWertText serves free text and the
    ''' MaxCountListe list; txtWert, a filter box, serves lookup lists. The first Select decides
    ''' which control is visible and editable; the second loads the lookup table. mWert always
    ''' starts as "", so every lookup opens on "0" rather than on a value already stored for the
    ''' users.
    ''' </summary>
    Private Sub FillValues()

        Dim mGUIDs As New List(Of String)
        Dim mWert As String = ""

        Try
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor paint before the layout work starts.
            System.Windows.Forms.Application.DoEvents()
            Me.SuspendLayout()

            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True

            ' Stops when no real field is selected (value below 1), there is no open connection,
            ' or there are no target users. Only an empty, read-only text box is left visible.
            ' Exit Sub inside the Try still runs Finally, which restores layout and cursor.
            If cboField.Value < 1 OrElse _App.Database.OLEDBConnection Is Nothing OrElse Me.GUID_User_SQL = "" Then
                txtWertText.Value = ""
                txtWertText.Type = Eingabe.eType.Textbox
                txtWertText.Value = ""

                txtWertText.Visible = True
                txtWert.Visible = False
                Exit Sub
            End If

            ' The save buttons are enabled only once a usable field has been selected.
            FormFooter.ApplyButtonEnabled = True
            FormFooter.OKButtonEnabled = True

            Select Case CType(cboField.Value, clsEnums.eEditDataFieldUser)
                Case clsEnums.eEditDataFieldUser.Abteilung,
                        clsEnums.eEditDataFieldUser.UserSQL
                    txtWertText.Visible = True
                    txtWertText.IsButtonVisible = False
                    txtWert.Visible = False
                    txtWertText.IsReadOnly = False
                    txtWertText.Type = Eingabe.eType.Textbox
                    txtWertText.Clear()

                ' The list limit uses the text control as a fixed drop-down list. Entry 0 is a
                ' placeholder that SaveData rejects, and the other items carry their numeric limit
                ' as value, for example 1000 shown as "1.000".
                Case clsEnums.eEditDataFieldUser.MaxCountListe
                    txtWertText.Visible = True
                    txtWertText.IsButtonVisible = False
                    txtWert.Visible = False
                    txtWertText.IsReadOnly = False
                    txtWertText.IsSorted = False
                    txtWertText.Type = Eingabe.eType.DropDownList
                    txtWertText.Clear()
                    txtWertText.AddItem(0, "- keine Auswahl -")
                    txtWertText.AddItem(100, "100")
                    txtWertText.AddItem(1000, "1.000")
                    txtWertText.AddItem(2000, "2.000")
                    txtWertText.AddItem(5000, "5.000")
                    txtWertText.AddItem(10000, "10.000")
                    txtWertText.AddItem(25000, "25.000")
                    txtWertText.AddItem(50000, "50.000")
                    txtWertText.AddItem(100000, "100.000")
                    txtWertText.Value = 0

                ' The group and origin lookups stay unsorted, so entries keep the order of their
                ' data table; the yes/no flag list below is sorted.
                Case clsEnums.eEditDataFieldUser.BenutzerGruppe,
                        clsEnums.eEditDataFieldUser.UseHerkuenfte
                    txtWertText.Visible = False
                    txtWert.Visible = True
                    txtWert.IsReadOnly = False
                    txtWert.IsSorted = False

                Case clsEnums.eEditDataFieldUser.AllowSQLSelect,
                        clsEnums.eEditDataFieldUser.AllowSQLUpdate,
                        clsEnums.eEditDataFieldUser.AllowDeactivateUserSQL,
                        clsEnums.eEditDataFieldUser.AllowDeactivateHerausgabe,
                        clsEnums.eEditDataFieldUser.AllowEditKorrekturItems,
                        clsEnums.eEditDataFieldUser.AllowExport,
                        clsEnums.eEditDataFieldUser.AllowImport,
                        clsEnums.eEditDataFieldUser.AllowFFHMonitoring,
                        clsEnums.eEditDataFieldUser.ShowNoFalse,
                        clsEnums.eEditDataFieldUser.ShowNoIntern,
                        clsEnums.eEditDataFieldUser.ShowOnlyProtected,
                        clsEnums.eEditDataFieldUser.Synchronisation,
                        clsEnums.eEditDataFieldUser.AllowExportMBCS
                    txtWertText.Visible = False
                    txtWert.Visible = True
                    txtWert.IsReadOnly = False
                    txtWert.IsSorted = True

                ' Any field not listed gets an editable filter box, but the second Select loads no
                ' data for it.
                Case Else
                    txtWertText.Visible = False
                    txtWert.Visible = True
                    txtWert.IsReadOnly = False
            End Select

            ' Loads the lookup table that ComboBoxDatasets provides for the field type. Its
            ' display member is passed as the single column list, and the value member supplies
            ' the value behind each entry.
            Select Case CType(cboField.Value, clsEnums.eEditDataFieldUser)
                Case clsEnums.eEditDataFieldUser.BenutzerGruppe
                    ' mWert is still "" at this point, so this always preselects "0".
                    If mWert.Trim() = "" Then mWert = "0"
                    mGUIDs.Clear()
                    mGUIDs.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzergruppe))

                    With txtWert
                        .Type = FilterTextBox.eType.DropDownList
                        ' The popup of the filter box is owned by the form's parent form.
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Benutzergruppe, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzergruppe), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzergruppe), mGUIDs)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    txtWert.Refresh()

                    txtWert.Value = mWert

                ' Synchronisation uses its own lookup table instead of the yes/no table, and
                ' SaveDataEx stores its value through Flag_Service.
                Case clsEnums.eEditDataFieldUser.Synchronisation
                    If mWert.Trim() = "" Then mWert = "0"

                    mGUIDs.Clear()
                    mGUIDs.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))
                    With txtWert
                        .Type = FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), mGUIDs)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    txtWert.Refresh()

                    txtWert.Value = mWert

                Case clsEnums.eEditDataFieldUser.UseHerkuenfte
                    If mWert.Trim() = "" Then mWert = "0"

                    mGUIDs.Clear()
                    mGUIDs.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer_UseHerkuenfte))
                    With txtWert
                        .Type = FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Benutzer_UseHerkuenfte, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer_UseHerkuenfte), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer_UseHerkuenfte), mGUIDs)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    txtWert.Refresh()

                    txtWert.Value = mWert

                ' All permission and display flags share the JaNein table. SaveData later rewrites
                ' the value 2 from this table to "0" before storing it.
                Case clsEnums.eEditDataFieldUser.AllowDeactivateUserSQL,
                        clsEnums.eEditDataFieldUser.AllowDeactivateHerausgabe,
                        clsEnums.eEditDataFieldUser.AllowSQLSelect,
                        clsEnums.eEditDataFieldUser.AllowSQLUpdate,
                        clsEnums.eEditDataFieldUser.AllowEditKorrekturItems,
                        clsEnums.eEditDataFieldUser.AllowExport,
                        clsEnums.eEditDataFieldUser.AllowExportMBCS,
                        clsEnums.eEditDataFieldUser.AllowFFHMonitoring,
                        clsEnums.eEditDataFieldUser.AllowImport,
                        clsEnums.eEditDataFieldUser.ShowNoFalse,
                        clsEnums.eEditDataFieldUser.ShowNoIntern,
                        clsEnums.eEditDataFieldUser.ShowOnlyProtected
                    If mWert.Trim() = "" Then mWert = "0"

                    mGUIDs.Clear()
                    mGUIDs.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein))
                    With txtWert
                        .Type = FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.JaNein, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), mGUIDs)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    txtWert.Refresh()
                    txtWert.Value = mWert
            End Select

        Catch ex As Exception
            ' On any error, the message is logged and the form falls back to an empty, read-only
            ' text box, so no value can be entered for the failed field.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FillValues")

            txtWertText.Visible = True
            txtWert.Visible = False

            txtWertText.Value = ""
            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True
        Finally
            ' Runs on the early Exit Sub too, so the layout is always resumed and the wait cursor
            ' is always cleared.
            Me.ResumeLayout(True)

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' While the drop-down is open the change is ignored, so the editor is rebuilt once the choice
    ''' is committed and not on every intermediate value.
    ''' </summary>
    Private Sub cboDetailField_ValueChanged() Handles cboField.ValueChanged

        If cboField.IsDroppedDown = True Then Exit Sub
        FillValues()

    End Sub

    ''' <summary>
    ''' Validation shared by Apply and OK. It returns False without a message while the value popup
    ''' is open, rejects a field combo value of "0", and checks txtWert only while it is visible.
    ''' Values typed into txtWertText are checked later, in SaveData.
    ''' </summary>
    Private Function CheckDataForApply() As Boolean

        If txtWert.IsPopupOpen = True Then Return False

        If cboField.Value = "0" Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden:" & vbNewLine & vbNewLine & "Bitte wählen Sie ein Feld aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' The popup is closed first so that IsTextValid sees the committed text.
        txtWert.ClosePopup()
        If txtWert.Visible = True Then
            If txtWert.IsTextValid = False Then
                MessageBox.Show("Die Daten konnten nicht gespeichert werden:" & vbNewLine & vbNewLine & "Bitte wählen Sie einen Wert aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Apply saves but keeps the dialog open. A successful save sets _HasSaved, which changes what
    ''' a later Cancel returns.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick

        If CheckDataForApply() = True Then
            Call SaveData()
        End If

    End Sub

    ''' <summary>
    ''' Cancel returns OK if any save succeeded during this session, so the caller can tell that
    ''' data changed even without pressing OK.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        If _HasSaved = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Asks the user to confirm when the value would clear the field. For a numeric field this is a
    ''' non-numeric value; for a text field it is a blank value or a value equal to Guid.Empty. For
    ''' example, Abteilung "" prompts, while Abteilung "Sales" returns True at once. No means False
    ''' and Yes means True; all other values pass without a prompt.
    ''' </summary>
    Private Function CheckDeleteData(ByVal Value As String, ByVal IsFieldNumeric As Boolean) As Boolean

        If IsFieldNumeric = True Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.Yes Then
                    Return False
                Else
                    Return True
                End If
            End If
        Else
            If Value.Trim() = "" Then
                If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.Yes Then
                    Return False
                Else
                    Return True
                End If
            End If
            If clsGlobalFunctions.IsGUID(Value.Trim()) = True Then
                If clsGlobalFunctions.GUID_Equal(Value, Guid.Empty.ToString()) = True Then
                    If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.Yes Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End If

        Return True

    End Function

#End Region

#Region "- Save Data / SaveDataEx -"

#Region "-- SaveDataEx --"

    ''' <summary>
    ''' Writes one field for one chunk of users. GUIDs is the formatted comma list and DateChanged a
    ''' date literal already formatted for the connection. Text columns use a plain UPDATE, and all
    ''' other columns go through UpdateTableBinaryItem with the text converted by
    ''' TextStringToByteArray, followed by a separate Date_Changed update. Every statement runs on
    ''' the application's current connection and transaction.
    ''' </summary>
    Private Sub SaveDataEx(ByVal nEditDataField As clsEnums.eEditDataFieldUser, ByVal Value As String, ByVal GUIDs As String, ByVal DateChanged As String)

        Dim mSQL As String

        ' The drop-down placeholder text is compared without regard to case and stored as an empty
        ' value.
        If Value.Trim().ToLower() = "- keine Auswahl -".ToLower() Then Value = ""

        Select Case CType(nEditDataField, clsEnums.eEditDataFieldUser)
            ' A non-numeric value skips this chunk with nothing written. "0" clears Flag_Service
            ' only for rows where Date_Service_Upload IS NULL. Any other number goes through
            ' CBool, so "1" becomes True and is formatted by FormatBoolean for the connection.
            Case clsEnums.eEditDataFieldUser.Synchronisation
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                    Exit Sub
                ElseIf Value.Trim() = "0" Then
                    mSQL = "UPDATE tblUser SET Flag_Service=0, Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ") AND Date_Service_Upload IS NULL"
                Else
                    mSQL = "UPDATE tblUser SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            ' A blank value stores NULL; otherwise FormatValue quotes the text as a SQL Server
            ' literal.
            Case clsEnums.eEditDataFieldUser.Abteilung
                If Value.Trim() = "" Then
                    mSQL = "UPDATE tblUser SET Abteilung=NULL, Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                Else
                    mSQL = "UPDATE tblUser SET Abteilung=" & clsGlobalFunctions.FormatValue(Value, True, True, DBMS:=NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer) & ", Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.UserSQL
                If Value.Trim() = "" Then
                    mSQL = "UPDATE tblUser SET UserSQL=NULL, Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                Else
                    mSQL = "UPDATE tblUser SET UserSQL=" & clsGlobalFunctions.FormatValue(Value, True, True, DBMS:=NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer) & ", Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            ' The list limit is stored as text bytes, for example "1000", in MaxListe, and
            ' Date_Changed is then stamped with its own statement.
            Case clsEnums.eEditDataFieldUser.MaxCountListe
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "MaxListe", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            ' Both statements exclude the signed-in user's own row, so a group change never
            ' reaches the editor's own account, even when it is among the selected GUIDs.
            Case clsEnums.eEditDataFieldUser.BenutzerGruppe
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "UserGroup", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ") AND NOT GUID_User=" & clsGlobalFunctions.FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ","), Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ") AND NOT GUID_User=" & clsGlobalFunctions.FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",")
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            ' Each flag case below writes one column with the same pattern. A new flag needs a
            ' case here, one in both Select blocks of FillValues, and one in SaveData's value
            ' Select.
            Case clsEnums.eEditDataFieldUser.AllowDeactivateUserSQL
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "DisableUserSQL", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.AllowDeactivateHerausgabe
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "DisableHerausgabe", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.AllowSQLSelect
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "SQLSelect", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.AllowSQLUpdate
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "SQLUpdate", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.AllowExport
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "Export", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.AllowExportMBCS
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "ExportMBCS", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.AllowImport
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "Import", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.AllowEditKorrekturItems
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "EditKorrekturItems", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.AllowFFHMonitoring
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "FFHMonitoring", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.ShowNoFalse
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "NoFalse", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.ShowNoIntern
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "NoIntern", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.ShowOnlyProtected
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "OnlyProtect", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Case clsEnums.eEditDataFieldUser.UseHerkuenfte
                _App.NetObjects.Access.UpdateTableBinaryItem(Application.Database.OLEDBConnection, "tblUser", "UseHerkuenfte", clsGlobalFunctions.TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", Transaction:=Application.Database.OLEDBTransaction)
                mSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, mSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Works in two modes. Called with no arguments, it reads and checks the value from the
    ''' controls (dialog mode). With a DataField above NONE and IsIntern False, it takes NewValue
    ''' directly and skips every control check (mIsIntern True). It returns True after all chunks
    ''' are written, and the default False when a check fails. Exceptions are logged and thrown
    ''' again, wrapped in a new exception.
    ''' </summary>
    Public Function SaveData(Optional ByVal DataField As clsEnums.eEditDataFieldUser = clsEnums.eEditDataFieldUser.NONE, Optional ByVal NewValue As String = "", Optional ByVal IsIntern As Boolean = False) As Boolean

        Dim mIsIntern As Boolean = False
        Dim mPartialSaved As Boolean = False

        Dim PGBHeader As frmProgress = Nothing

        Dim mEditDataField As clsEnums.eEditDataFieldUser = clsEnums.eEditDataFieldUser.NONE
        Dim mSQL As New StringBuilder
        Dim mDateChanged As String = ""
        Dim mValue As String = ""

        Dim i As Integer

        Try

            ' The combo field is the default; a DataField passed by the caller replaces it.
            mEditDataField = Me.EditDataField

            If DataField > clsEnums.eEditDataFieldUser.NONE AndAlso IsIntern = False Then
                mEditDataField = DataField
                mIsIntern = True
            End If

            ' The footer buttons are disabled only in dialog mode. Finally re-enables them on
            ' every path, including Exit Function.
            If mIsIntern = False Then
                FormFooter.ApplyButtonEnabled = False
                FormFooter.OKButtonEnabled = False
                FormFooter.CancelButtonEnabled = False
            Else
                mValue = NewValue
            End If

            ' The timestamp is formatted once, so every chunk of one save gets the same
            ' Date_Changed.
            mDateChanged = clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection)

            If mIsIntern = False Then
                Select Case mEditDataField
                    Case clsEnums.eEditDataFieldUser.Abteilung, clsEnums.eEditDataFieldUser.UserSQL
                        ' string (0..255)
                        mValue = txtWertText.Value
                        ' Exit Function leaves the function's return value at its default, False,
                        ' and Finally re-enables the buttons.
                        If CheckDeleteData(mValue, False) = False Then Exit Function
                    Case clsEnums.eEditDataFieldUser.Synchronisation
                        ' bool (null, false, true)
                        mValue = txtWert.Value
                        If CheckDeleteData(mValue, True) = False Then Exit Function
                    Case clsEnums.eEditDataFieldUser.MaxCountListe
                        ' number (null)
                        mValue = txtWertText.Value
                        ' CDbl throws on text that is not a number; the Catch below logs this and
                        ' throws the wrapped exception. The value 0 is the list placeholder.
                        If CDbl(mValue) = 0 Then
                            MessageBox.Show("Bitte wählen Sie einen Wert aus der Liste.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If
                    Case clsEnums.eEditDataFieldUser.BenutzerGruppe,
                            clsEnums.eEditDataFieldUser.UseHerkuenfte
                        ' number -> string (null)
                        mValue = txtWert.Value
                        If CDbl(mValue) = 0 Then
                            MessageBox.Show("Bitte wählen Sie einen Wert aus der Liste.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If
                    Case clsEnums.eEditDataFieldUser.AllowDeactivateUserSQL,
                            clsEnums.eEditDataFieldUser.AllowDeactivateHerausgabe,
                            clsEnums.eEditDataFieldUser.AllowSQLSelect,
                            clsEnums.eEditDataFieldUser.AllowSQLUpdate,
                            clsEnums.eEditDataFieldUser.AllowEditKorrekturItems,
                            clsEnums.eEditDataFieldUser.AllowExport,
                            clsEnums.eEditDataFieldUser.AllowExportMBCS,
                            clsEnums.eEditDataFieldUser.AllowImport,
                            clsEnums.eEditDataFieldUser.AllowFFHMonitoring,
                            clsEnums.eEditDataFieldUser.ShowNoFalse,
                            clsEnums.eEditDataFieldUser.ShowNoIntern,
                            clsEnums.eEditDataFieldUser.ShowOnlyProtected
                        ' number -> string (null, also 2)
                        mValue = txtWert.Value
                        ' 0 is the unselected state. The choice 2 is rewritten to "0" before
                        ' storage; the other choices are stored as selected.
                        If CDbl(mValue) = 0 Then
                            MessageBox.Show("Bitte wählen Sie einen Wert aus der Liste.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        ElseIf CDbl(mValue) = 2 Then

                            ' null=1
                            ' false=2
                            ' true=3
                            mValue = "0"

                        End If
                End Select
            Else
                ' In direct-call mode the value is used as given, with no confirmation and no zero
                ' check.
                mValue = NewValue
            End If

            ' Progress is shown only for more than five users: a separate frmProgress window over
            ' the main window in direct-call mode, the footer bar in dialog mode.
            If _GUID_User.Count > 5 Then

                If mIsIntern = True Then
                    PGBHeader = New frmProgress(False, _App.Version.AppTitle)
                    With PGBHeader
                        .Value = 0
                        .MinValue = 0
                        .MaxValue = _GUID_User.Count
                        .Increment = 1

                        .Title = _App.Version.AppTitle
                        .InfoText = "Die Daten werden gespeichert... Bitte warten..."
                        .AllowCancel = False
                        .Show(_App.System.MainWindow)
                    End With
                Else
                    With FormFooter
                        .ProgressValue = 0
                        .ProgressMinimum = 0
                        .ProgressMaximum = _GUID_User.Count
                        .ProgressStep = 1
                        .ProgressVisible = True
                    End With
                End If
            End If

            ' Appends GUIDs to the comma list and flushes it to SaveDataEx when its length passes
            ' MaxQueryLength or the last GUID is reached. For example, three short GUIDs under the
            ' limit give one call at i = 2. The length is checked after each append, so a chunk
            ' can be one GUID longer than the limit.
            For i = 0 To _GUID_User.Count - 1

                If mSQL.ToString().Trim() = "" Then
                    mSQL.Append(clsGlobalFunctions.FormatGUID(_GUID_User.Item(i), _App.Database.OLEDBConnection, ","))
                Else
                    mSQL.Append("," & clsGlobalFunctions.FormatGUID(_GUID_User.Item(i), _App.Database.OLEDBConnection, ","))
                End If

                If mSQL.Length > _App.Database.MaxQueryLength Or i = _GUID_User.Count - 1 Then
                    SaveDataEx(mEditDataField, mValue, mSQL.ToString(), mDateChanged)
                    mSQL.Clear()
                End If

                If mIsIntern = True Then
                    If Not PGBHeader Is Nothing Then PGBHeader.PerformStep()
                Else
                    If FormFooter.ProgressVisible = True Then FormFooter.ProgressPerformStep()
                End If

            Next i

            ' The progress window is closed and the variable set to Nothing, so Finally does not
            ' close it a second time.
            If Not PGBHeader Is Nothing Then
                PGBHeader?.CloseProgress()
                PGBHeader = Nothing
            Else
                FormFooter.ProgressVisible = False
            End If

            If mPartialSaved = True Then

                ' Teile konnten nicht gespeichert werden.
                MessageBox.Show("Die Daten konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                RaiseEvent DataSaved()

                Me._HasSaved = True
                Return True

            Else

                ' DataSaved is raised before returning, so listeners can refresh while the dialog
                ' is still open.
                RaiseEvent DataSaved()

                Me._HasSaved = True
                Return True

            End If

        Catch ex As Exception
            ' The error is logged and thrown again with a German message. Neither button handler
            ' catches it, so it travels up through the click event.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "SaveData")
            Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
        Finally
            ' Also closes the progress window when an exception has left the loop part-way.
            If Not PGBHeader Is Nothing Then PGBHeader.CloseProgress()
            If mIsIntern = False Then
                FormFooter.ApplyButtonEnabled = True
                FormFooter.OKButtonEnabled = True
                FormFooter.CancelButtonEnabled = True
            End If
        End Try

    End Function

#End Region


#End Region

#Region "Event procedures"

    ''' <summary>
    ''' The dialog closes with OK only when SaveData returns True; after a failed check it stays
    ''' open for correction.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If CheckDataForApply() = True Then
            If SaveData() = True Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub


    ''' <summary>
    ''' The permission gate runs when the form is first shown. Users outside DatenbankAdmin_4 see a
    ''' message and the form closes before FillFields, so the field list is only ever built for
    ''' administrators.
    ''' </summary>
    Private Sub frmEditData_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If _App.User.UserGroup <> clsEnums.eUserGroup.DatenbankAdmin_4 Then
            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        Else
            FillFields()
            cboField.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Re-enables saving once the lookup popup closes; this pairs with the IsPopupOpen guard in
    ''' CheckDataForApply.
    ''' </summary>
    Private Sub txtWert_PopupClosed() Handles txtWert.PopupClosed
        FormFooter.ApplyButtonEnabled = True
        FormFooter.OKButtonEnabled = True
    End Sub

    ''' <summary>
    ''' Blocks Apply and OK while the lookup popup is open, so nothing is saved from a half-finished
    ''' selection.
    ''' </summary>
    Private Sub txtWert_PopupOpened() Handles txtWert.PopupOpened
        FormFooter.ApplyButtonEnabled = False
        FormFooter.OKButtonEnabled = False
    End Sub
#End Region

End Class
