' A Windows Forms dialog that lets the user pick a computer or domain in a combo box, lists that
' target's Windows users and groups in a grid, narrows the grid by a search text and hands the
' selected rows back to the caller. The combo text in the form "Name (kind)" connects the parts:
' FillAllComputers and the Shown handler write entries in that form, and SetSearchProperties and
' SelectedUsers split them again. Choosing an entry or clicking the user button runs
' SetSearchProperties and then SearchUsers, which refills mDatatable from
' clsWindowsUserManagement. SetFilterText then binds the table through a BindingSource with a LIKE
' filter. After the dialog closes with OK, callers read SelectedUsers, SelectedUserName and
' SelectedUserType, which all read the grid's SelectedRows.
Imports System.Drawing.Imaging
Imports System.DirectoryServices
Imports System.Security.Principal
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports System.ComponentModel
Imports NORNERIO.Standard.Ressourcen16

Public Class frmUserManagementStyle

#Region "Properties"

    ''' <summary>
    ''' Private Variable
    ''' </summary>
    Private mDatatable As DataTable = Nothing

    ''' <summary>
    ''' Private Variable
    ''' </summary>
    Private mMultiSelect As Boolean = True

    ''' <summary>
    ''' Private Eigenschaft
    ''' </summary>
    Private mDomaene As String
    ''' <summary>
    ''' Private Eigenschaft
    ''' </summary>
    Private mDomaeneType As eDomainType
    ''' <summary>
    ''' Private Eigenschaft
    ''' </summary>
    Private mInitComputer As String

#End Region

#Region "Public Enums"

    ''' <summary>
    ''' Domain Types for the Usermangement Form
    ''' </summary>
    Enum eDomainType
        ''' <summary>
        ''' Local Computer
        ''' </summary>
        LocalComputer = 1
        ''' <summary>
        ''' Computer in a Workgroup
        ''' </summary>
        WorkgroupComputer = 2
        ''' <summary>
        ''' Domain User
        ''' </summary>
        Domain = 3
    End Enum

    ''' <summary>
    ''' Typ des WindowsUsers. Benutzer oder Gruppe
    ''' </summary>
    Enum eUserType
        ''' <summary>
        ''' User
        ''' </summary>
        Users = 1
        ''' <summary>
        ''' Group
        ''' </summary>
        Groups = 2
        ''' <summary>
        ''' All Domain Users
        ''' </summary>
        DomainUsers = 3
        ''' <summary>
        ''' All Domain Groups
        ''' </summary>
        DomainGroups = 4
    End Enum

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Gets the selected computer in the search textbox
    ''' </summary>
    Public Property SelectedComputer() As String
        Get
            ' Returns the name parsed by the last SetSearchProperties, not the value given to the
            ' setter.
            Return mDomaene
        End Get
        Set(ByVal value As String)
            ' Only stores the preselection, so it has an effect only when set before the dialog is
            ' shown.
            SetInitComputer(value)
        End Set
    End Property

    ''' <summary>
    ''' Get all selected Users or group of the searchresult grid
    ''' </summary>
    ''' <param name="UserType">Typ der zurückzugebenden Einträge</param>
    Public ReadOnly Property SelectedUsers(ByVal UserType As eUserType) As Collection
        Get
            Dim Tmp() As String
            Dim sDomain As String
            Dim sDomainType As String
            Dim objAllNames As New Collection

            ' Reads the combo text as "Name (kind)". Domain entries are
            ' returned as "Name\User" and local or workgroup entries as the bare user cell.
            Tmp = Split(cboComputer.Text.ToString().Trim(), "(")
            ' For "SRV01 (Domäne)" the split gives "SRV01 " and "Domäne)", so sDomain is "SRV01";
            ' the current combo text is read, not mDomaene.
            sDomain = Tmp(0).ToString.Trim
            If Tmp.Length > 1 Then sDomainType = Tmp(1).ToString.Replace(")", "").Trim.ToUpper

            ' Each selected row is sorted into a bucket by its DomainUser and Group flags; domain
            ' buckets get the parsed name and a backslash put in front, local buckets get the bare
            ' User cell.
            For icount As Integer = 0 To Me.DataGridView.SelectedRows.Count - 1
                Select Case UserType
                    Case eUserType.DomainGroups
                        ' The Group cell is turned into its text and then converted, so the stored
                        ' values "True" and "False" become Booleans again.
                        If CType(Me.DataGridView.SelectedRows(icount).Cells("DomainUser").Value, Boolean) = True _
                            And CType(Me.DataGridView.SelectedRows(icount).Cells("Group").Value.ToString, Boolean) = True Then
                            objAllNames.Add(sDomain & "\" & Me.DataGridView.SelectedRows(icount).Cells("User").Value.ToString.Trim)
                        End If
                    Case eUserType.DomainUsers
                        If CType(Me.DataGridView.SelectedRows(icount).Cells("DomainUser").Value, Boolean) = True _
                            And CType(Me.DataGridView.SelectedRows(icount).Cells("Group").Value.ToString, Boolean) = False Then
                            objAllNames.Add(sDomain & "\" & Me.DataGridView.SelectedRows(icount).Cells("User").Value.ToString.Trim)
                        End If
                    Case eUserType.Groups
                        If CType(Me.DataGridView.SelectedRows(icount).Cells("DomainUser").Value, Boolean) = False _
                            And CType(Me.DataGridView.SelectedRows(icount).Cells("Group").Value.ToString, Boolean) = True Then
                            objAllNames.Add(Me.DataGridView.SelectedRows(icount).Cells("User").Value.ToString.Trim)
                        End If
                    Case eUserType.Users
                        If CType(Me.DataGridView.SelectedRows(icount).Cells("DomainUser").Value, Boolean) = False _
                            And CType(Me.DataGridView.SelectedRows(icount).Cells("Group").Value.ToString, Boolean) = False Then
                            objAllNames.Add(Me.DataGridView.SelectedRows(icount).Cells("User").Value.ToString.Trim)
                        End If
                    ' Reached only with a value outside the four declared members; it returns
                    ' every selected row unfiltered.
                    Case Else
                        objAllNames.Add(Me.DataGridView.SelectedRows(icount).Cells("User").Value.ToString.Trim)
                End Select
            Next

            Return objAllNames
        End Get
    End Property

    ''' <summary>
    ''' Gets the DomainTpye of the selected computer
    ''' </summary>
    Public ReadOnly Property DomainType() As eDomainType
        Get
            Return mDomaeneType
        End Get
    End Property

    ''' <summary>
    ''' Will rückgaben von derletzten gespeicherten ausgewählten Benutzer (ohne Domäne)
    ''' </summary>
    Public ReadOnly Property SelectedUserName() As String
        Get
            ' Returns the User cell of the first selected row, which SearchUsers filled with the
            ' account name translated from the SID; with no selection the result is "".
            For icount As Integer = 0 To Me.DataGridView.SelectedRows.Count - 1
                Return Me.DataGridView.SelectedRows(icount).Cells("User").Value.ToString.Trim
            Next
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Will rückgaben von derletzten gespeicherten ausgewählten Typ (Benutzer oder Gruppe)
    ''' </summary>
    Public ReadOnly Property SelectedUserType() As eUserType
        Get
            For icount As Integer = 0 To Me.DataGridView.SelectedRows.Count - 1
                ' Compares the cell text with "False"; only the first selected row decides, and
                ' with no selection the result falls through to Users.
                If Me.DataGridView.SelectedRows(icount).Cells("Group").Value.ToString = Boolean.FalseString Then
                    If Me.DataGridView.SelectedRows(icount).Cells("Domainuser").Value.ToString = Boolean.FalseString Then
                        Return eUserType.Users
                    Else
                        Return eUserType.DomainUsers
                    End If
                Else
                    If Me.DataGridView.SelectedRows(icount).Cells("Domainuser").Value.ToString = Boolean.FalseString Then
                        Return eUserType.Groups
                    Else
                        Return eUserType.DomainGroups
                    End If
                End If
            Next
            Return eUserType.Users
        End Get
    End Property

    ''' <summary>
    ''' Set or Get if the DataGridView is Multiselect
    ''' </summary>
    Public Property MultiSelect() As Boolean
        Get
            Return mMultiSelect
        End Get
        Set(ByVal value As Boolean)
            ' Only stored; the grid picks it up in CreateDataGrid or after the next search.
            mMultiSelect = value
        End Set
    End Property

#End Region

#Region "Constructor Destructor"

    ''' <summary>
    ''' Erstellt eine Instanz der Klasse Usermanagmentdialog
    ''' </summary>
    ''' <param name="AppHelpPath">Pfad der Hilfedatei</param>
    ''' <param name="HelpTopicId">Topic-ID in der Hilfedatei</param>
    Sub New(Optional AppHelpPath As String = "", Optional HelpTopicId As String = "")

        ' Dieser Aufruf ist für Designer erforderlich.
        InitializeComponent()


        'will add a Help TopicID to the dialog. The Values came from the calling Application
        If IO.File.Exists(AppHelpPath) Then
            ' Help is wired only when the given file exists, so an empty or wrong path leaves the
            ' HelpProvider unset.
            With Me.HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        'reset the datagrid
        CreateDataGrid()

        ' CreateDataGrid above must run before any search, because SearchUsers and SetFilterText
        ' both use mDatatable.
        Me.Text = "Windows Benutzer suchen"
        Me.ToolTip1.SetToolTip(Me.btnComputer, "Alle Computer anzeigen")
        Me.ToolTip1.SetToolTip(Me.btnUser, "Alle Benutzer anzeigen")
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Kreiert notwendige DataTable 
    ''' </summary>
    Private Sub CreateDataGrid()
        Dim objColumn As DataColumn

        ' These column names are the keys used by SearchUsers, by the Selected properties and by
        ' the "User LIKE" filter.
        mDatatable = New DataTable

        objColumn = New DataColumn
        With objColumn
            .DataType = Type.GetType("System.String")
            .ColumnName = "GUID_User"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(objColumn)

        objColumn = New DataColumn
        With objColumn
            ' Holds PNG bytes; a DataGridView bound to a byte array column shows it as an image
            ' column.
            .DataType = Type.GetType("System.Byte[]")
            .ColumnName = "Img"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(objColumn)

        objColumn = New DataColumn
        With objColumn
            .DataType = Type.GetType("System.String")
            .ColumnName = "User"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(objColumn)

        objColumn = New DataColumn
        With objColumn
            .DataType = Type.GetType("System.Boolean")
            .ColumnName = "Domainuser"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(objColumn)

        objColumn = New DataColumn
        With objColumn
            .DataType = Type.GetType("System.Boolean")
            .ColumnName = "Group"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(objColumn)

        ' Only grid behaviour is set here; the columns appear later, when SetFilterText binds the
        ' table.
        With Me.DataGridView
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            ' Full row selection is needed because every Selected property reads SelectedRows.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = mMultiSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowDrop = False
        End With
    End Sub

    ''' <summary>
    ''' Searchs for Users or Groups and filled the searchresult grid
    ''' </summary>
    Private Sub SearchUsers()
        Dim oSuserHelper As New clsWindowsUserManagement
        Dim objAllUsers As New Collection

        Dim objUserEntry As DirectoryEntry
        Dim rowIndex As DataRow
        Dim objgraySid() As Byte
        Dim objNTUser As NTAccount
        Dim objSID As SecurityIdentifier
        Dim objProprties As PropertyValueCollection
        Dim arrIcon16 As New clsRessources

        ''cursor auf wartecursor setzen und suchdialog deaktivieren
        cboComputer.Refresh()
        Me.Cursor = Cursors.WaitCursor
        ' The wait cursor and the hidden grid, with the DoEvents calls after them, let pending
        ' paint messages run before the blocking directory query.
        Me.Refresh()

        ''benutzer in grid löschen
        Me.DataGridView.Visible = False
        Application.DoEvents()
        Application.DoEvents()
        ' The rows are cleared before the empty-name exit, so an empty name leaves an empty grid.
        Me.mDatatable.Rows.Clear()

        If mDomaene = "" Then
            Me.DataGridView.Visible = True
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' With an unknown kind, none of the cases runs and objAllUsers stays the empty collection
        ' created above.
        Select Case mDomaeneType
            Case eDomainType.LocalComputer
                objAllUsers = oSuserHelper.GetAllLocalUsers(Enums.eWindowsUserType.UsersAndGroups)
            Case eDomainType.WorkgroupComputer
                objAllUsers = oSuserHelper.GetAllComputerUsers(mDomaene, Enums.eWindowsUserType.UsersAndGroups)
            Case eDomainType.Domain
                objAllUsers = oSuserHelper.GetAllDomainUsers(mDomaene, Enums.eWindowsUserType.UsersAndGroups)
        End Select

        ' VB Collection indexes start at 1.
        For icount As Integer = 1 To objAllUsers.Count

            ' A failure on one entry, such as a missing objectsid or a SID that cannot be
            ' translated, drops only that entry; the row is added last, so half-filled rows never
            ' reach the table.
            Try
                objUserEntry = TryCast(objAllUsers.Item(icount), DirectoryEntry)
                If objUserEntry IsNot Nothing Then
                    rowIndex = mDatatable.NewRow

                    With rowIndex
                        Try
                            ' The Guid is stored in a string column, so it is held as its text
                            ' form.
                            .Item("GUID_User") = objUserEntry.Guid
                        Catch ex As Exception
                            .Item("GUID_User") = ""
                        End Try

                        objProprties = objUserEntry.Properties("objectsid")
                        ' The first value of objectsid is the binary SID, read from offset 0.
                        objgraySid = TryCast(objProprties(0), Byte())
                        objSID = New SecurityIdentifier(objgraySid, 0)
                        ' Translate resolves the SID to an account name and throws when it cannot
                        ' be mapped; the outer Catch then skips the entry.
                        objNTUser = TryCast(objSID.Translate(GetType(NTAccount)), NTAccount)

                        .Item("User") = objNTUser.Value

                        ' Schema classes other than user and group leave Img and Group unset.
                        Select Case objUserEntry.SchemaClassName.ToUpper
                            Case "USER"
                                .Item("Img") = arrIcon16.GetArray(eIcons.Benutzer, ImageFormat.Png)
                                ' 0 and 1 are converted to False and True by the Boolean column.
                                .Item("Group") = 0
                            Case "GROUP"
                                .Item("Img") = arrIcon16.GetArray(eIcons.Group, ImageFormat.Png)
                                .Item("Group") = 1
                        End Select

                        ' The domain flag comes from the search target's kind, not from the entry
                        ' itself.
                        If mDomaeneType = eDomainType.Domain Then
                            .Item("Domainuser") = 1
                        Else
                            .Item("Domainuser") = 0
                        End If
                    End With

                    mDatatable.Rows.Add(rowIndex)
                End If
            Catch ex As Exception

            Finally
                ' Each entry is disposed whether or not its row was added.
                If objUserEntry IsNot Nothing Then objUserEntry.Dispose()
            End Try


        Next

        ' Rebinds the refreshed table, applies the current search text and selects the first row.
        Call SetFilterText()

        With Me.DataGridView
            ' The grid columns exist only after binding, so visibility and header texts can be set
            ' only after SetFilterText.
            .MultiSelect = mMultiSelect

            ''' Sichtbare Spalten definieren
            'Setzt den Titel der Columns
            .Columns("GUID_User").Visible = False

            .Columns("Domainuser").Visible = False

            .Columns("Group").Visible = False

            .Columns("Img").Width = 30
            .Columns("Img").HeaderText = ""

            .Columns("User").HeaderText = "Benutzer / Gruppe"

            .Sort(.Columns("User"), System.ComponentModel.ListSortDirection.Ascending)
        End With

        'anzeige nicht löschen aktivieren
        Me.DataGridView.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Setzt den Computer, der beim Anzeigen des Dialogs vorausgewählt wird
    ''' </summary>
    Public Sub SetInitComputer(ByVal Computer As String)
        ' Nothing else happens until the Shown handler reads this value.
        mInitComputer = Computer
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Startet Suche nach neuen Benutzer und aktualisiert grid 
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnUser.Click

        ' The combo text must be parsed before the search, because SearchUsers reads mDomaene and
        ' mDomaeneType.
        SetSearchProperties()
        SearchUsers()

    End Sub

    ''' <summary>
    ''' Setzt Search Properties
    ''' </summary>
    Private Sub SetSearchProperties()
        Dim Tmp() As String
        Dim sDomainType As String

        Try
            ' "PC01 (dieser Computer)" gives mDomaene "PC01" and kind "DIESER COMPUTER", which is
            ' LocalComputer. Text without "(" makes Tmp(1) throw, leaving the whole text as
            ' mDomaene and the kind unchanged.
            Tmp = Split(cboComputer.Text.ToString().Trim(), "(")
            mDomaene = Tmp(0).ToString.Trim
            sDomainType = Tmp(1).ToString.Replace(")", "").Trim.ToUpper
            ' Matches the upper-case forms of the suffixes written by FillAllComputers and the
            ' Shown handler, for example "Domäne" becomes "DOMÄNE".
            Select Case sDomainType
                Case "DIESER COMPUTER"
                    mDomaeneType = eDomainType.LocalComputer
                Case "ARBEITSGRUPPENCOMPUTER"
                    mDomaeneType = eDomainType.WorkgroupComputer
                Case "DOMÄNE"
                    mDomaeneType = eDomainType.Domain
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Action: Füllt nur Computerliste mit allen Arbeitsgruppencomputer und Domain
    ''' </summary>
    Private Sub FillAllComputers(Optional ByVal SelectFirst As Boolean = True)
        Dim objAllComputer As Collection
        Dim objComputer As DirectoryEntry
        Dim objComputerHelper As New clsWindowsUserManagement
        ' The local machine's join status decides whether workgroup computers or domains are
        ' listed.
        Dim objNetInfo As New clsNetworkInformation(Environment.MachineName)
        Dim icount As Integer

        'cursor auf wartecursor setzen
        Me.Cursor = Cursors.WaitCursor

        ''suchdialogkomponenten löschen
        cboComputer.Items.Clear()
        cboComputer.Text = ""

        Try
            If objNetInfo.Status = clsNetworkInformation.JoinStatus.Workgroup Then
                objAllComputer = objComputerHelper.GetAllCurrentWorkgroupComputers()
                ' The local machine is always added; a failure below keeps whatever was added
                ' before it.
                cboComputer.Items.Add(Environment.MachineName & " (dieser Computer)")

                If objAllComputer.Count > 0 Then
                    For icount = 1 To objAllComputer.Count
                        objComputer = TryCast(objAllComputer.Item(icount), DirectoryEntry)
                        If objComputer IsNot Nothing Then
                            ' The own machine is skipped here because it was already added as
                            ' "dieser Computer".
                            If objComputer.Name.Trim.ToUpper <> My.Computer.Name.Trim.ToUpper Then
                                cboComputer.Items.Add(objComputer.Name & " (Arbeitsgruppencomputer)")
                            End If
                        End If
                    Next
                End If
            ElseIf objNetInfo.Status = clsNetworkInformation.JoinStatus.Domain Then
                ' On a domain member the list holds domain names rather than computers.
                objAllComputer = objComputerHelper.GetDomains()
                cboComputer.Items.Add(Environment.MachineName & " (dieser Computer)")

                If objAllComputer.Count > 0 Then
                    For icount = 1 To objAllComputer.Count
                        cboComputer.Items.Add(objAllComputer.Item(icount).ToString.Trim & " (Domäne)")
                    Next
                End If
            Else
            End If
        Catch ex As Exception
        End Try

        'cursor auf normal
        Me.Cursor = Cursors.Default
        ' Sorting reorders the entries alphabetically, so index 0 below is the alphabetically
        ' first entry, not necessarily the local machine.
        cboComputer.Sorted = True

        If cboComputer.Items.Count > 0 And SelectFirst = True Then
            ' Selecting an entry raises SelectedIndexChanged, which starts a search on it.
            cboComputer.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' ComputerSuche
    ''' </summary>
    Private Sub btnAllComputer_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnComputer.Click

        ' SelectFirst defaults to True, so filling the list also starts a search on the first
        ' entry.
        FillAllComputers()

    End Sub

    ''' <summary>
    ''' startet die Benutzer Suche nach änderung der Suchdomäne
    ''' </summary>
    Private Sub cboComputer_SelectedIndexChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles cboComputer.SelectedIndexChanged
        ' Runs for user choices and for selections set in code, such as in the Shown handler.
        SetSearchProperties()
        SearchUsers()
    End Sub

    ''' <summary>
    ''' setzt Filter text in Datatable (Gridview)
    ''' </summary>
    Private Sub SetFilterText()
        Dim objdatasource As BindingSource = TryCast(DataGridView.DataSource, BindingSource)
        ' An existing BindingSource on the grid is reused; a new one is made only on the first
        ' binding.
        If objdatasource Is Nothing Then objdatasource = New BindingSource
        Dim sFilterText As String = ""
        Dim sFilerStr As String

        sFilerStr = Me.txtSearch.Text.Trim

        ' Brackets neutralise the LIKE wildcards and quotes are doubled; for example, a*b'c
        ' becomes User LIKE '%a[*]b''c%'.
        If sFilerStr <> "" Then
            Dim sEscaped As New System.Text.StringBuilder
            For Each ch As Char In sFilerStr
                Select Case ch
                    Case "["c, "]"c, "*"c, "%"c
                        sEscaped.Append("[").Append(ch).Append("]")
                    Case "'"c
                        sEscaped.Append("''")
                    Case Else
                        sEscaped.Append(ch)
                End Select
            Next
            sFilterText = "User LIKE '%" & sEscaped.ToString & "%'"
        End If

        ' An empty filter shows every row.
        objdatasource.DataSource = mDatatable
        objdatasource.Filter = sFilterText

        ' Selecting the first visible row gives the Selected properties a default; an empty view
        ' selects nothing.
        If objdatasource.Count > 0 Then
            DataGridView.DataSource = objdatasource
            Me.DataGridView.Rows(0).Selected = True
        Else
            DataGridView.DataSource = objdatasource
        End If

    End Sub

    ''' <summary>
    ''' Will Filter anwenden wenn geändert
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles txtSearch.TextChanged

        ' Filters the rows already loaded on each text change, without a new directory query.
        SetFilterText()

    End Sub

    ''' <summary>
    ''' Will Dialoge abschließen und button user zurückgeben
    ''' </summary>
    Private Sub btnUebernehmen_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles btnUebernehmen.Click
        ' Callers read the Selected properties after the dialog returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' will dialoge abrechen
    ''' </summary>
    Private Sub button2_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' will dialoge abschließen und button user zurückgeben
    ''' </summary>
    Private Sub DataGridView_CellDoubleClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles DataGridView.CellDoubleClick
        ' Double-clicking closes with OK, like the accept button.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmUserManagement_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Shown

        ' Lets the form paint before the slow work below.
        Application.DoEvents()

        ' Without a preselection, only the local entry is added; selecting it starts a search on
        ' the local machine.
        If mInitComputer = "" Then
            cboComputer.Items.Add(My.Computer.Name & " (dieser Computer)")
            cboComputer.SelectedItem = cboComputer.Items(0)
            Exit Sub
        Else
            If mInitComputer.Trim.ToLower = My.Computer.Name.Trim.ToLower Then
                cboComputer.Items.Add(My.Computer.Name & " (dieser Computer)")
                cboComputer.SelectedItem = cboComputer.Items(0)
                Exit Sub
            Else
                ' The list is filled without selecting, so that the matching entry can be selected
                ' below instead.
                FillAllComputers(False)
                Dim GefundenBool As Boolean = False
                For iCount As Integer = 0 To cboComputer.Items.Count - 1
                    ' This is a case-insensitive prefix match: "PC01" matches "pc01
                    ' (arbeitsgruppencomputer)", and the first match in sorted order wins.
                    If cboComputer.Items(iCount).ToString.ToLower.StartsWith(mInitComputer.Trim.ToLower) Then
                        cboComputer.SelectedItem = cboComputer.Items(iCount)
                        GefundenBool = True
                        Exit For
                    End If
                Next

                ' Falls back to the first entry; with an empty list nothing is selected and the
                ' grid stays empty.
                If GefundenBool = False And cboComputer.Items.Count > 0 Then
                    cboComputer.SelectedItem = cboComputer.Items(0)
                End If
            End If
        End If
    End Sub

#End Region

End Class
