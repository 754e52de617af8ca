''' <summary>
''' Lets the user set one detail value on a whole set of records at once, where the value belongs
''' either to a catalogue field keyed by a numeric ID_UF or to a free-text field keyed by its name
''' (UserItem). The caller adds record GUIDs with Add_GUID_Daten, may preset ID_UF, UserItem and
''' EditFieldsLocked, and then calls RefreshForm, which fills the field chooser through FillFields
''' and selects a field. The ValueChanged handler of the chooser calls FillValues, which shapes the
''' value control to the field's data type and prefills it. Apply, OK and Enter all reach SaveData,
''' which drops locked records and records without edit rights, stores a clsDetail for each
''' remaining record, reports problems and raises BeobachtungenEdited. The categories derived from
''' the GUIDs decide which catalogue fields are offered and which category id each stored detail
''' gets.
''' </summary>
Public Class frmEditDetail

#Region "Events"

    ''' <summary>
    ''' Raised by SaveData after every run that did not stop on a comma-name mismatch (ERROR2),
    ''' including runs where some stores failed.
    ''' </summary>
    Public Event BeobachtungenEdited()

#End Region

#Region "Properties"

    ''' <summary>
    ''' Defaults to a new instance; every query, lock check and dataset refresh in the form goes
    ''' through its Database and NetObjects members.
    ''' </summary>
    Public Property Application As New BaseClasses.clsApplication
    ''' <summary>
    ''' GUIDs of the records being edited, normalised by Add_GUID_Daten; when the list is empty,
    ''' RefreshForm returns at once and FillValues shows only an empty text box.
    ''' </summary>
    Public Property GUID_Daten As New List(Of String)
    ''' <summary>
    ''' Catalogue field to preselect; 0 together with an empty UserItem means nothing is
    ''' preselected, and RefreshForm then offers the "-1" placeholder entry.
    ''' </summary>
    Public Property ID_UF As Integer = 0
    ''' <summary>
    ''' Free-text field name to preselect; RefreshForm uses it only when ID_UF is 0.
    ''' </summary>
    Public Property UserItem As String = ""

    ''' <summary>
    ''' The setter also makes cboDetailField read-only, and RefreshForm reads the flag to put focus
    ''' on the value control instead of on the field chooser.
    ''' </summary>
    Public Property EditFieldsLocked() As Boolean
        Get
            Return _EditFieldsLocked
        End Get
        Set(ByVal Value As Boolean)
            _EditFieldsLocked = Value
            cboDetailField.IsReadOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' Joins the GUIDs into the body of a SQL IN list, each formatted by FormatGUID for the current
    ''' connection, so two GUIDs give "g1,g2" with each g a formatted literal. A comma goes in front
    ''' of every entry except the first, which is detected by the builder still being empty. An
    ''' empty list yields "", and every caller tests for that to skip its query. On an exception the
    ''' entries joined so far are returned.
    ''' </summary>
    Private ReadOnly Property GUID_Daten_SQL() As String
        Get
            Dim TMP As New System.Text.StringBuilder
            If GUID_Daten.Count = 0 Then Return ""
            Try
                For Each GUID As String In GUID_Daten
                    If TMP.ToString = "" Then
                        TMP.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True))
                    Else
                        TMP.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True))
                    End If
                Next
            Catch ex As Exception
            End Try
            Return TMP.ToString
        End Get
    End Property

    ''' <summary>
    ''' Distinct species categories (tblArten.ID_Kategorie) of the species referenced by the
    ''' selected records in tblDaten. Nothing is cached, so each read runs the query again. It
    ''' returns an empty list when there is no connection, when there are no GUIDs, or when an
    ''' exception occurs.
    ''' </summary>
    Private ReadOnly Property ID_Kategorie() As List(Of Integer)
        Get
            Dim RET As New List(Of Integer)
            Dim SQL As String
            Dim DS As DataSet
            Try
                If Application.Database.OLEDBConnection Is Nothing Then Return RET
                SQL = GUID_Daten_SQL
                If SQL.Trim = "" Then Return RET
                SQL = "SELECT DISTINCT(ID_Kategorie) FROM tblArten WHERE ID_Art IN (SELECT ID_Art FROM tblDaten WHERE GUID_Daten IN (" & SQL & "))"
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, 0, False, Nothing, True, 0)
                For Each TMP As DataRow In DS.Tables(0).Rows
                    ' An exception here ends the loop, and the ids gathered so far are returned.
                    RET.Add(CInt(TMP.Item("ID_Kategorie")))
                Next
            Catch ex As Exception
            End Try
            Return RET
        End Get
    End Property
#End Region

#Region "Felder"

    ''' <summary>
    ''' Filled by SaveData with the GUIDs the lock service reports as locked, so the caller can read
    ''' them after saving.
    ''' </summary>
    Public ReadOnly Property GUID_Daten_Locked As List(Of String)
        Get
            Return _GUID_Daten_Locked
        End Get
    End Property

    ''' <summary>
    ''' Filled by SaveData with the GUIDs the caller has no edit right for.
    ''' </summary>
    Public ReadOnly Property GUID_Daten_NoRight As List(Of String)
        Get
            Return _GUID_Daten_NoRight
        End Get
    End Property

    ''' <summary>
    ''' Both lists are cleared and then replaced by the lists returned from the lock and edit-right
    ''' services at every SaveData run that gets past the field check.
    ''' </summary>
    Private _GUID_Daten_Locked As New List(Of String)
    Private _GUID_Daten_NoRight As New List(Of String)
    ''' <summary>
    ''' Set after a save that did not stop on a comma mismatch; Cancel then closes with
    ''' DialogResult.OK.
    ''' </summary>
    Private _HasSaved As Boolean = False
    Private _EditFieldsLocked As Boolean = False

#End Region

#Region "Constructors / Destructors"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The progress bar stays hidden until SaveData has more than five editable records.
        FormFooter.ProgressVisible = False
        cboDetailField.TextReadOnlyColor = Color.Black
    End Sub

#End Region

#Region "öffentliche Methoden"

    ''' <summary>
    ''' Each GUID goes through FormatGUID_Std before it is stored. Duplicates are not filtered, so a
    ''' GUID added twice is stored twice by SaveData.
    ''' </summary>
    Public Sub Add_GUID_Daten(ByVal GUID_Daten As String)
        Me.GUID_Daten.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
    End Sub

    Public Sub Clear_GUID_Daten()
        GUID_Daten.Clear()
    End Sub

#End Region

#Region "private Methoden"

    ''' <summary>
    ''' Fills cboDetailField with catalogue fields valid for every category of the selected records,
    ''' plus every free-text field name already in use. For categories 2 and 5 the condition becomes
    ''' "Flag_2=1 AND Flag_5=1 ", so only fields flagged for both categories qualify. With no
    ''' categories, only the free-text names are listed.
    ''' </summary>
    Private Sub FillFields(ByVal AddNewField As Boolean)
        Dim TMP1 As New System.Text.StringBuilder
        Dim SQL As String
        Dim DS As DataSet
        Dim ERG As Boolean
        For Each ID_Kat As Integer In ID_Kategorie
            If TMP1.ToString = "" Then
                TMP1.Append("Flag_" & ID_Kat.ToString & "=1 ")
            Else
                TMP1.Append("AND Flag_" & ID_Kat.ToString & "=1 ")
            End If
        Next
        If TMP1.ToString.Length > 0 Then
            ' The trailing space in the flag condition keeps " AND ID_UF NOT IN (43)" well formed.
            ' The union adds the distinct free-text names, which are stored with ID_UF=0.
            SQL = "SELECT UserField AS FieldName, ID_UF AS ID_UF FROM tblUserFields WHERE " & TMP1.ToString & " AND ID_UF NOT IN (43)" & " UNION " & "SELECT DISTINCT UserItem AS FieldName, ID_UF AS ID_UF FROM tblDetails WHERE ID_UF=0"
        Else
            SQL = "SELECT DISTINCT UserItem AS FieldName, ID_UF AS ID_UF FROM tblDetails WHERE ID_UF=0"
        End If
        ' The SQL text is passed through ReplaceFieldAlias for the connection's DBMS before it is
        ' run.
        SQL = Application.NetObjects.Access.ReplaceFieldAlias(SQL, Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection))
        DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, 0, False, Nothing, True, 0)
        cboDetailField.Clear()
        ' The base character set has no comma. A comma is allowed only when an existing free-text
        ' name already contains one, which ties in with the comma check in SaveData.
        Dim AllowedChars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_ ÄÖÜäöüß€@#0123456789"
        cboDetailField.AllowedChars = AllowedChars
        For Each TMP As DataRow In DS.Tables(0).Rows
            ' Catalogue rows have ID_UF>0; they are keyed by the id as text and shown with a "
            ' (VD)" suffix. Free-text rows use the name as both key and display text.
            If Standard.Components.clsGlobalFunctions.NZ(TMP.Item("ID_UF"), 0) > 0 Then
                ' Field 4 is offered only when all the selected records share exactly one
                ' category. Each time a field 4 row appears, ID_Kategorie queries the database
                ' again.
                Select Case TMP.Item("ID_UF")
                    Case "4"
                        ERG = (ID_Kategorie.Count = 1)
                    Case Else
                        ERG = True
                End Select
                If ERG Then cboDetailField.AddItem(Standard.Components.clsGlobalFunctions.NZ(TMP.Item("ID_UF"), 0).ToString, CStr(Standard.Components.clsGlobalFunctions.NZ(TMP.Item("FieldName") & " (VD)", "")), "", Nothing)
            Else
                Dim FieldName As String = Standard.Components.clsGlobalFunctions.NZ(TMP.Item("FieldName"), "").ToString
                If FieldName.Contains(",") Then
                    If Not AllowedChars.Contains(",") Then
                        AllowedChars = AllowedChars & ","
                    End If
                End If
                cboDetailField.AddItem(FieldName, FieldName, "", Nothing)
            End If
        Next
        cboDetailField.AllowedChars = AllowedChars
        ' The "-1" placeholder is added only when nothing is preselected; FillValues and SaveData
        ' both treat "-1" as "no field chosen".
        If AddNewField Then cboDetailField.AddItem("-1", "- Zusatzfeld auswählen oder neu hinzufügen -", "", Nothing)
    End Sub

    ''' <summary>
    ''' Configures the value input for the field selected in cboDetailField and prefills it with the
    ''' value the selected records share. Catalogue fields are shaped by their ID_DT, and free-text
    ''' fields get a dropdown of the values already used for that name.
    ''' </summary>
    Private Sub FillValues()
        Dim UID As String = cboDetailField.Value
        Dim UID_SQL As String = Replace(UID, "'", "''")
        Dim SQL As String
        Dim DS As DataSet
        Dim LIST As DataSet
        Dim Detail As BaseClasses.clsDetailField
        Dim IDArten As List(Of Integer)
        Dim ID_ART As Integer = 0
        Try
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Me.SuspendLayout()
            cboDetailValue.IsButtonVisible = False
            ' This is true when UID is "-1", when there is no connection, or when the GUID list is
            ' empty; any of these leaves a plain empty text box.
            If Not (Not UID = "-1" AndAlso Not Application.Database.OLEDBConnection Is Nothing) OrElse GUID_Daten_SQL = "" Then
                cboDetailValue.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
                cboDetailValue.Value = ""
                cboDetailValue.Visible = True
                txtDetailValue.Visible = False
                Exit Sub
            End If
            ' A numeric key means a catalogue field; any other text is a free-text field name.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(UID) Then
                ' HierÜberschrift = ID_UF
                IDArten = ID_Kategorie
                Detail = New BaseClasses.clsDetailField(Application, CInt(UID))
                ' Distinct values across the selected records. A value is prefilled only when
                ' there is exactly one; for example, records holding "A", "A" and "B" give two
                ' rows, so the input stays empty.
                SQL = "SELECT DISTINCT(Wert) FROM tblDetails WHERE ID_UF=" & Detail.ID_UF & " AND GUID_Daten IN (" & GUID_Daten_SQL & ")"
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, 0, False, Nothing, True, 0)
                ' ID_DT picks the input: 0/1 free text, 3 digits with comma or dot, 5 a date with
                ' a button, 7 a time, 9 a yes/no dropdown, 11 the field's reference list, and 13
                ' the species picker. Any other ID_DT leaves the controls as they were, apart from
                ' the hidden button.
                Select Case Detail.ID_DT
                    Case 0, 1
                        txtDetailValue.Visible = False
                        With cboDetailValue
                            .Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
                            .AllowedChars = ""
                            .IsButtonVisible = False
                            .Visible = True
                            If DS.Tables(0).Rows.Count = 1 Then
                                .Value = CStr(DS.Tables(0).Rows(0).Item("Wert"))
                            Else
                                .Value = ""
                            End If
                        End With
                    Case 3
                        txtDetailValue.Visible = False
                        With cboDetailValue
                            .Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
                            .AllowedChars = "0123456789,."
                            .IsButtonVisible = False
                            .Visible = True
                            If DS.Tables(0).Rows.Count = 1 Then
                                .Value = CStr(DS.Tables(0).Rows(0).Item("Wert"))
                            Else
                                .Value = ""
                            End If
                        End With
                    Case 5
                        txtDetailValue.Visible = False
                        With cboDetailValue
                            .Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
                            .AllowedChars = "0123456789."
                            .IsButtonVisible = True
                            .Visible = True
                            If DS.Tables(0).Rows.Count = 1 Then
                                ' The stored value is converted with CDate and shown in the short
                                ' date format.
                                .Value = FormatDateTime(CDate(DS.Tables(0).Rows(0).Item("Wert")), DateFormat.ShortDate)
                            Else
                                .Value = ""
                            End If
                        End With
                    Case 7
                        txtDetailValue.Visible = False
                        With cboDetailValue
                            .Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
                            .AllowedChars = "0123456789:."
                            .IsButtonVisible = False
                            .Visible = True
                            If DS.Tables(0).Rows.Count = 1 Then
                                .Value = FormatDateTime(CDate(DS.Tables(0).Rows(0).Item("Wert")), DateFormat.ShortTime)
                            Else
                                .Value = ""
                            End If
                        End With
                    Case 9
                        txtDetailValue.Visible = False
                        With cboDetailValue
                            .Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
                            .Clear()
                            .AddItem(1, "Ja", "", Nothing)
                            .AddItem(0, "Nein", "", Nothing)
                            .AddItem("", "- keine Auswahl -", "", Nothing)
                            .IsButtonVisible = False
                            .Visible = True
                            If DS.Tables(0).Rows.Count = 1 Then
                                ' A stored True maps to item key 1 and anything else to 0; records
                                ' with mixed or no values give "-1".
                                If DS.Tables(0).Rows(0).Item("Wert") = True Then
                                    .Value = CStr(1)
                                Else
                                    .Value = CStr(0)
                                End If
                            Else
                                .Value = CStr(-1)
                            End If
                        End With
                    Case 11
                        txtDetailValue.Visible = False
                        With cboDetailValue
                            .Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
                            ' The dropdown is filled from the field's reference list, with ID as
                            ' the key and Wert as the text; mixed or missing values select "0".
                            .SetDataSource(Detail.RefListDataset(True).Tables(0), "ID", "Wert")
                            .AllowedChars = ""
                            .IsButtonVisible = False
                            .Visible = True
                            If DS.Tables(0).Rows.Count = 1 Then
                                .Value = CStr(DS.Tables(0).Rows(0).Item("Wert"))
                            Else
                                .Value = CStr(0)
                            End If
                        End With
                    Case 13
                        ' Art
                        cboDetailValue.Visible = False
                        ' The stored text is resolved to a species id across all categories; the
                        ' id stays 0 when the values differ or cannot be resolved, and
                        ' CheckComboArt then loads the picker with that id.
                        ID_ART = 0
                        If DS.Tables(0).Rows.Count = 1 Then
                            Dim Art As New BaseClasses.clsArt(Application)
                            If Art.ArtFromString(CStr(DS.Tables(0).Rows(0).Item("Wert")), BaseClasses.clsEnums.eKategorie.Alle, False) Then ID_ART = Art.ID_Art
                        End If
                        CheckComboArt(ID_ART)
                        txtDetailValue.Visible = True
                End Select
            Else
                ' HierÜberschrift= UserField (String)
                Select Case Application.Database.DBMS
                    Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        SQL = "SELECT DISTINCT(Wert) AS Wert FROM tblDetails WHERE UPPER(UserItem)=UPPER('" & UID_SQL & "')"
                    Case Else
                        SQL = "SELECT DISTINCT(Wert) AS Wert FROM tblDetails WHERE UserItem='" & UID_SQL & "'"
                End Select
                LIST = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, 0, False, Nothing, True, 0)
                Select Case Application.Database.DBMS
                    Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        SQL = "SELECT DISTINCT(Wert) AS Wert FROM tblDetails WHERE UPPER(UserItem)=UPPER('" & UID_SQL & "') AND GUID_Daten IN (" & GUID_Daten_SQL & ")"
                    Case Else
                        SQL = "SELECT DISTINCT(Wert) AS Wert FROM tblDetails WHERE UserItem='" & UID_SQL & "' AND GUID_Daten IN (" & GUID_Daten_SQL & ")"
                End Select
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, 0, False, Nothing, True, 0)
                txtDetailValue.Visible = False
                With cboDetailValue
                    .AllowedChars = ""
                    .Visible = True
                    ' A name with no stored values gets a plain text box; otherwise an editable
                    ' dropdown is used, and it is prefilled with the trimmed value only when the
                    ' selected records share one value.
                    If LIST.Tables(0).Rows.Count = 0 Then
                        .Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
                        .Value = ""
                    Else
                        .Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
                        .SetDataSource(LIST.Tables(0), "Wert", "Wert")
                        .AllowedChars = ""
                        .Value = ""
                        If DS.Tables(0).Rows.Count = 1 Then .Value = DS.Tables(0).Rows(0).Item("Wert").ToString.Trim
                    End If
                End With
            End If
        Catch ex As Exception
            txtDetailValue.Visible = False
            cboDetailValue.Visible = True
            cboDetailValue.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            cboDetailValue.Value = ""
            KryptonHeader.Values.Heading = "Zusatzfeld hinzufügen"
        Finally
            ' This also runs on the early Exit Sub, so layout and cursor are always restored.
            Me.ResumeLayout()
            Cursor.Current = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the species list of txtDetailValue on every call: the list is cleared, the plant
    ''' dataset filtered by "ID_Art &lt; 9999991" is loaded, and the search is limited to the
    ''' display column. The given id is then selected, and 0 selects nothing.
    ''' </summary>
    Private Sub CheckComboArt(ByVal ID_Art As Integer)
        Dim FilterExpression As String = ""
        Dim OnlySearchColumns As New List(Of String)
        Dim DisplayMember As String = ""
        txtDetailValue.ClearDataTable()
        DisplayMember = "Art_User_Display"
        OnlySearchColumns.Clear()
        OnlySearchColumns.Add(DisplayMember)
        With txtDetailValue
            .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
            .OwnerForm = Me.ParentForm
            .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Pflanzen, True, 6, BaseClasses.clsEnums.eAddInType.Unbekannt, "ID_Art < 9999991", ""), DisplayMember, CStr(Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Pflanzen)), OnlySearchColumns)
            .IsShowAllIfOnlyOneLeft = True
        End With
        ' DisplayMember is reassigned only when it differs.
        If Not txtDetailValue.DisplayMember = DisplayMember Then txtDetailValue.DisplayMember = DisplayMember
        With txtDetailValue
            .ListTimerInterval = 400
            .Tag = FilterExpression
            ' The control is refreshed, when it reports MustRefresh, before the id is assigned.
            If .MustRefresh Then .Refresh()
            .Value = CStr(ID_Art)
        End With
    End Sub

    ''' <summary>
    ''' Public entry point that the caller runs after adding GUIDs. It fills the chooser, with the
    ''' placeholder when nothing is preset, selects the preset field and sets the focus.
    ''' </summary>
    Public Sub RefreshForm()
        If GUID_Daten.Count = 0 Then Exit Sub
        If ID_UF = 0 And UserItem = "" Then
            ' Zusatzfeld in Maske noch nicht ausgewählt
            FillFields(True)
            KryptonHeader.Values.Heading = "Zusatzfeld hinzufügen / bearbeiten"
            cboDetailField.Value = "-1"
        Else
            FillFields(False)
            If ID_UF > 0 Then
                ' ID_UF is assigned as an Integer and converted to the text key that FillFields
                ' stored.
                cboDetailField.Value = ID_UF
            Else
                cboDetailField.Value = UserItem
            End If
        End If
        If EditFieldsLocked Then
            cboDetailValue.Focus()
        Else
            cboDetailField.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Changes are ignored while the list is dropped down, so FillValues runs only once the choice
    ''' is committed. DoEvents first processes pending UI messages.
    ''' </summary>
    Private Sub cboDetailField_ValueChanged() Handles cboDetailField.ValueChanged
        If cboDetailField.IsDroppedDown Then Return
        System.Windows.Forms.Application.DoEvents()
        FillValues()
    End Sub

    ''' <summary>
    ''' Buttons are disabled during the save and re-enabled whatever the result; the form stays
    ''' open.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        FormFooter.ApplyButtonEnabled = False
        FormFooter.OKButtonEnabled = False
        FormFooter.CancelButtonEnabled = False
        SaveData()
        FormFooter.ApplyButtonEnabled = True
        FormFooter.OKButtonEnabled = True
        FormFooter.CancelButtonEnabled = True
    End Sub

    ''' <summary>
    ''' After an earlier successful Apply, Cancel still reports OK so the caller knows the data
    ''' changed.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        If _HasSaved Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the chosen field value on each selected record that is neither locked nor outside the
    ''' user's rights. It returns False when no field is chosen, when a store fails, or when a
    ''' comma-name mismatch occurs.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim DetailField As NORNERIO.MultiBaseCS.BaseClasses.clsDetailField
        Dim Rueckgabe As List(Of String) = New List(Of String)
        Dim Detail As NORNERIO.MultiBaseCS.BaseClasses.clsDetail
        Dim ERROR1 As Boolean = False
        Dim ERROR2 As Boolean = False
        Dim UserField As String
        Dim EditGUIDs As New List(Of String)
        Dim ERG_MSG As String = ""
        If cboDetailField.Value = "-1" Then
            Rueckgabe.Add("Es wurde kein Zusatzfeld ausgewählt")
            MessageBox.Show(NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(Rueckgabe, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbCrLf), Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        UserField = cboDetailField.Value
        ' Captured once so the loop does not query the categories again for each record.
        Dim ID_Kats As List(Of Integer) = ID_Kategorie
        ' Daten edititieren prüfen, ob Schreibrecht vorliegt
        _GUID_Daten_Locked.Clear()
        _GUID_Daten_NoRight.Clear()
        ' The GUID list is handed to the lock and edit-right services, and the blocked subsets are
        ' read back from them.
        Application.NetObjects.LockItems.Items(BaseClasses.clsEnums.eLockEntity.Beobachtungen) = GUID_Daten
        Application.NetObjects.EditableItems.Items(BaseClasses.clsEnums.eEditableEntity.Beobachtungen) = GUID_Daten
        _GUID_Daten_Locked = Application.NetObjects.LockItems.Locked_Items(BaseClasses.clsEnums.eLockEntity.Beobachtungen)
        _GUID_Daten_NoRight = Application.NetObjects.EditableItems.No_Editable_Items(BaseClasses.clsEnums.eLockEntity.Beobachtungen)
        For Each GUID As String In GUID_Daten
            ' For example, 10 GUIDs with 2 locked and 1 without rights (all different) leave 7
            ' records to store.
            If Not _GUID_Daten_Locked.Contains(GUID) AndAlso Not _GUID_Daten_NoRight.Contains(GUID) Then
                EditGUIDs.Add(GUID)
            End If
        Next
        If EditGUIDs.Count > 5 Then
            ' nur wenn mehr als 5 Beobachtungen markiert sind, Progressbar anzeigen
            With FormFooter
                .ProgressValue = 0
                .ProgressMinimum = 0
                .ProgressMaximum = GUID_Daten.Count
                .ProgressStep = 1
                .ProgressVisible = True
            End With
        End If
        ' Catalogue values are computed once. For ID_DT 13 the chosen species id is turned into
        ' its scientific name, which stays empty when no species is chosen; every other type takes
        ' the text of cboDetailValue.
        Dim DetailValue As String = ""
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboDetailField.Value) Then
            DetailField = New BaseClasses.clsDetailField(Application, CInt(cboDetailField.Value))
            Select Case DetailField.ID_DT
                Case 13
                    ' ID_Art
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtDetailValue.Value) Then
                        If CInt(txtDetailValue.Value) > 0 Then
                            DetailValue = Application.NetObjects.ArtData.ArtData(CInt(txtDetailValue.Value)).Art_Wissenschaftlich
                        End If
                    End If
                Case Else
                    DetailValue = cboDetailValue.Value
            End Select

        End If
        For Each GUID As String In EditGUIDs
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboDetailField.Value) Then
                ' es wurde ein Detail des Detailfeldekatalogs verwendet
                If ID_Kats.Count = 1 Then
                    Detail = New BaseClasses.clsDetail(Application, GUID, CInt(cboDetailField.Value), "", cboDetailValue.Value, ID_Kats(0))
                Else
                    Detail = New BaseClasses.clsDetail(Application, GUID, CInt(cboDetailField.Value), "", cboDetailValue.Value, 0)
                End If
                ' These assignments overwrite what the constructor set, so Wert is the computed
                ' DetailValue (the scientific name for species) and UserItem is empty.
                Detail.ID_UF = CInt(cboDetailField.Value)
                Detail.Wert = DetailValue
                Detail.UserItem = ""
                ' A failed store sets ERROR1, but the loop goes on with the next record.
                If Not Detail.Store(True) Then ERROR1 = True
            Else
                ' es ist ein neues / bereits existierendes Zusatzfeld editiert worden
                If ID_Kats.Count = 1 Then
                    Detail = New BaseClasses.clsDetail(Application, GUID, 0, cboDetailField.Value, cboDetailValue.Value, ID_Kats(0))
                Else
                    Detail = New BaseClasses.clsDetail(Application, GUID, 0, cboDetailField.Value, cboDetailValue.Value, 0)
                End If
                Detail.ID_UF = 0
                Detail.Wert = cboDetailValue.Value
                If cboDetailField.Value.Contains(",") Then
                    ' Komma im Feldnamen
                    ' muss identisch zum bestehenden Feldnamen sein; wenn nicht, nicht speichern
                    If Detail.UserItem.Trim = cboDetailField.Value.Trim Then
                        Detail.UserItem = cboDetailField.Value
                        If Not Detail.Store(True) Then ERROR1 = True
                    Else
                        ' Fehlermeldung ausgeben
                        ERROR1 = False
                        ERROR2 = True
                        Exit For
                    End If
                Else
                    If Not Detail.Store(True) Then ERROR1 = True
                End If
            End If
            If FormFooter.ProgressVisible Then FormFooter.ProgressPerformStep()
        Next
        FormFooter.ProgressVisible = False
        ' ERROR1 takes precedence over ERROR2. Without either, a summary of skipped records
        ' follows, with singular or plural wording; for example, 0 without rights and 3 locked
        ' give only the line "3 Beobachtungen im Änderungsschutz".
        If ERROR1 Then
            MessageBox.Show("Die Daten konnten nicht vollständig gespeichert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If ERROR2 Then
                MessageBox.Show("Die Daten konnten nicht gespeichert werden." & vbCrLf & vbCrLf & "Bitte verwenden Sie kein Komma im Feldnamen.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If _GUID_Daten_Locked.Count + _GUID_Daten_NoRight.Count > 0 Then
                    ' Hinweis ausgeben...

                    Select Case _GUID_Daten_NoRight.Count
                        Case 0
                        Case 1
                            ERG_MSG = ERG_MSG & "1 Beobachtung ohne Benutzerberechtigung" & vbCrLf
                        Case Else
                            ERG_MSG = ERG_MSG & _GUID_Daten_NoRight.Count & " Beobachtungen ohne Benutzerberechtigung" & vbCrLf
                    End Select
                    Select Case _GUID_Daten_Locked.Count
                        Case 0
                        Case 1
                            ERG_MSG = ERG_MSG & "1 Beobachtung im Änderungsschutz" & vbCrLf
                        Case Else
                            ERG_MSG = ERG_MSG & _GUID_Daten_Locked.Count & " Beobachtungen im Änderungsschutz" & vbCrLf
                    End Select
                    MessageBox.Show("Die Daten konnten nicht vollständig gespeichert werden:" & vbCrLf & vbCrLf & ERG_MSG, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End If
        ' Partial store failures still count as saved here; only a comma mismatch suppresses the
        ' event and the _HasSaved flag.
        If Not ERROR2 Then
            RaiseEvent BeobachtungenEdited()
            _HasSaved = True
        End If
        ' Both detail-field datasets are refreshed after every attempt that got past the field
        ' check.
        Application.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsGlobal)
        Application.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)
        ' Skipped locked or unauthorised records alone do not make the result False.
        Return Not (ERROR1 Or ERROR2)
    End Function

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        SaveFormData()
    End Sub

    ''' <summary>
    ''' Re-enables the footer buttons. Focus goes to the field chooser while the placeholder is
    ''' selected, and to the value otherwise.
    ''' </summary>
    Private Sub frmEditDetail_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        FormFooter.ApplyButtonEnabled = True
        FormFooter.OKButtonEnabled = True
        FormFooter.CancelButtonEnabled = True
        If cboDetailField.Value = "-1" Then
            cboDetailValue.ClearSelection()
            cboDetailField.Focus()
            cboDetailField.SelectAll()
        Else
            cboDetailField.ClearSelection()
            cboDetailValue.Focus()
            cboDetailValue.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the value control saves and closes the same way as OK; Handled stops further
    ''' processing of the key.
    ''' </summary>
    Private Sub cboDetailValue_ControlKeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDetailValue.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                SaveFormData()
        End Select
    End Sub

    ''' <summary>
    ''' Closes with OK only when SaveData reports full success; otherwise the buttons come back and
    ''' the form stays open so the input can be corrected.
    ''' </summary>
    Private Sub SaveFormData()
        FormFooter.ApplyButtonEnabled = False
        FormFooter.OKButtonEnabled = False
        FormFooter.CancelButtonEnabled = False
        If SaveData() Then
            FormFooter.ApplyButtonEnabled = True
            FormFooter.OKButtonEnabled = True
            FormFooter.CancelButtonEnabled = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            FormFooter.ApplyButtonEnabled = True
            FormFooter.OKButtonEnabled = True
            FormFooter.CancelButtonEnabled = True
        End If
    End Sub
#End Region

End Class
