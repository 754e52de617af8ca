' Implements a dialog for picking Windows users and groups from this computer, a workgroup
' computer or a domain. A computer or domain chosen in cboComputer is parsed by
' SetSearchProperties into mDomaene and mDomaeneType. SearchUsers then loads the matching
' directory entries into mDatatable, and SetFilterText shows that table in the grid through a
' BindingSource filtered by txtSearch. After the dialog closes, callers read the selected rows
' through SelectedUsers, SelectedUserName and SelectedUserType. SelectedComputer only sets a name
' that the Shown handler uses once to choose the starting entry.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsNetworkInformation
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Ressourcen16

Public Class frmUserManagement

#Region "Enumerationen"

    Public Enum eDomainType
        LocalComputer = 1
        WorkgroupComputer = 2
        Domain = 3
    End Enum

    Public Enum eUserType
        Users = 1
        Groups = 2
        DomainUsers = 3
        DomainGroups = 4
    End Enum

#End Region

#Region "Private Member"

    ''' <summary>
    ''' Holds one row per directory entry. It is created once in CreateDataGrid and cleared and
    ''' refilled by each SearchUsers call.
    ''' </summary>
    Private mDatatable As DataTable = Nothing
    Private mMultiSelect As Boolean = True
    Private mDomaene As String
    ''' <summary>
    ''' Starts at 0, which matches no member, so SearchUsers loads nothing until SetSearchProperties
    ''' recognises a kind in the combo text.
    ''' </summary>
    Private mDomaeneType As eDomainType
    Private mInitComputer As String

#End Region

    ''' <summary>
    ''' The getter returns the name parsed from the combo text. The setter only stores a start name
    ''' that frmUserManagement_Shown reads, so setting it after the form is shown changes nothing.
    ''' </summary>
    Public Property SelectedComputer As String
        Get
            Return mDomaene
        End Get
        Set(ByVal value As String)
            SetInitComputer(value)
        End Set
    End Property

#Region "Public Property"

    ''' <summary>
    ''' Builds a new collection from every selected row whose DomainUser and Group flags match
    ''' UserType. Domain kinds get the domain prefix: with combo text "SALES (Domäne)", a selected
    ''' group "Admins" is returned as "SALES\Admins" for DomainGroups.
    ''' </summary>
    Default ReadOnly Property SelectedUsers(ByVal UserType As eUserType) As Collection
        Get
            Dim colSelected As New Collection
            Dim Domaene As String
            Dim Computer As String

            ' Same "Name (kind)" parsing as SetSearchProperties, but without a Try. The kind
            ' part is read only when the combo text contains "(".
            Dim splitstr As String() = Split(cboComputer.Text.ToString.Trim, "(")

            Domaene = splitstr(0).ToString.Trim
            If splitstr.Length > 1 Then Computer = splitstr(1).ToString.Replace(")", "").Trim.ToUpper

            For i As Integer = 0 To DataGridView.SelectedRows.Count - 1


                Select Case UserType

                    Case eUserType.DomainGroups

                        If CBool(DataGridView.SelectedRows(i).Cells("DomainUser").Value) = True And CBool(DataGridView.SelectedRows(i).Cells("Group").Value.ToString) = True Then
                            colSelected.Add(Domaene & "\" & DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
                        End If

                    Case eUserType.DomainUsers

                        If CBool(DataGridView.SelectedRows(i).Cells("DomainUser").Value) = True And CBool(DataGridView.SelectedRows(i).Cells("Group").Value.ToString) = False Then
                            colSelected.Add(Domaene & "\" & DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
                        End If

                    Case eUserType.Groups

                        If CBool(DataGridView.SelectedRows(i).Cells("DomainUser").Value) = False And CBool(DataGridView.SelectedRows(i).Cells("Group").Value.ToString) = True Then
                            colSelected.Add(DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
                        End If

                    Case eUserType.Users

                        If CBool(DataGridView.SelectedRows(i).Cells("DomainUser").Value) = False And CBool(DataGridView.SelectedRows(i).Cells("Group").Value.ToString) = False Then
                            colSelected.Add(DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
                        End If
                    ' Only reached for a value outside the four members, which returns every
                    ' selected name without a prefix.
                    Case Else
                        colSelected.Add(DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)

                End Select

            Next

            Return colSelected
        End Get
    End Property

    ReadOnly Property DomainType As eDomainType
        Get
            Return mDomaeneType
        End Get
    End Property

    ''' <summary>
    ''' Returns the trimmed name of the first selected row, or an empty string when no row is
    ''' selected.
    ''' </summary>
    ReadOnly Property SelectedUserName As String
        Get
            For i As Integer = 0 To DataGridView.SelectedRows.Count - 1
                Return DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim
            Next
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Reads only the first selected row, comparing the Boolean cells as text with "False". With no
    ''' selection it falls back to Users.
    ''' </summary>
    ReadOnly Property SelectedUserType As eUserType
        Get
            For i As Integer = 0 To DataGridView.SelectedRows.Count - 1

                If DataGridView.SelectedRows(i).Cells("Group").Value.ToString = "False" Then
                    If DataGridView.SelectedRows(i).Cells("Domainuser").Value.ToString = "False" Then
                        Return eUserType.Users
                    Else
                        Return eUserType.DomainUsers
                    End If
                Else
                    If DataGridView.SelectedRows(i).Cells("Domainuser").Value.ToString = "False" Then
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
    ''' The value is applied to the grid in CreateDataGrid and again on every search, so a change
    ''' made after construction takes effect at the next search.
    ''' </summary>
    Public Property MultiSelect As Boolean
        Get
            Return mMultiSelect
        End Get
        Set(ByVal value As Boolean)
            mMultiSelect = value
        End Set
    End Property

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' The help file is wired up only when AppHelpPath names an existing file. Otherwise
    ''' HelpTopicId is ignored.
    ''' </summary>
    Public Sub New(Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        If IO.File.Exists(AppHelpPath) Then
            With HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        CreateDataGrid()
        Me.Text = "Windows Benutzer suchen"
    End Sub

#End Region

#Region "Private Methodes"

    ''' <summary>
    ''' Defines the five read-only columns of mDatatable and sets the grid's layout. The table is
    ''' bound to the grid only later, in SetFilterText.
    ''' </summary>
    Private Sub CreateDataGrid()

        mDatatable = New DataTable

        Dim newColumn As DataColumn = New DataColumn

        With newColumn
            .DataType = Type.GetType("System.String")
            .ColumnName = "GUID_User"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(newColumn)


        newColumn = New DataColumn

        With newColumn
            ' A byte array column, which the grid shows as an image column when it generates its
            ' columns from the bound table.
            .DataType = Type.GetType("System.Byte[]")
            .ColumnName = "Img"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(newColumn)

        newColumn = New DataColumn

        With newColumn
            .DataType = Type.GetType("System.String")
            .ColumnName = "User"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(newColumn)

        newColumn = New DataColumn

        With newColumn
            .DataType = Type.GetType("System.Boolean")
            .ColumnName = "Domainuser"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(newColumn)

        newColumn = New DataColumn

        With newColumn
            .DataType = Type.GetType("System.Boolean")
            .ColumnName = "Group"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(newColumn)

        With DataGridView
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = mMultiSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowDrop = False
        End With

    End Sub

    ''' <summary>
    ''' Clears the table, asks clsWindowsUserManagement for users and groups of the current kind,
    ''' and adds one row per DirectoryEntry. It then rebinds the filter and formats the grid.
    ''' </summary>
    Private Sub SearchUsers()

        Dim Usermngt As New clsWindowsUserManagement
        Dim res As New clsRessources

        Dim col As New Collection
        Dim oUser As DirectoryServices.DirectoryEntry
        Dim oRow As DataRow

        cboComputer.Refresh()
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ' Hiding the grid and pumping messages keeps it from repainting while the rows are cleared
        ' and refilled.
        DataGridView.Visible = False
        Application.DoEvents()

        mDatatable.Rows.Clear()

        ' With no parsed name the table stays empty and the grid is shown again with no rows.
        If mDomaene = "" Then
            DataGridView.Visible = True
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Select Case mDomaeneType

            Case eDomainType.LocalComputer
                col = Usermngt.GetAllLocalUsers(BaseClasses.Enums.eWindowsUserType.UsersAndGroups)

            Case eDomainType.WorkgroupComputer
                col = Usermngt.GetAllComputerUsers(mDomaene, BaseClasses.Enums.eWindowsUserType.UsersAndGroups)

            Case eDomainType.Domain
                col = Usermngt.GetAllDomainUsers(mDomaene, BaseClasses.Enums.eWindowsUserType.UsersAndGroups)

        End Select

        ' The collection is 1-based. An entry that throws while being read is skipped, and its row
        ' is not added.
        For i As Integer = 1 To col.Count
            Try

                oUser = TryCast(col.Item(i), DirectoryServices.DirectoryEntry)

                If oUser IsNot Nothing Then

                    oRow = mDatatable.NewRow

                    With oRow
                        .Item("GUID_User") = oUser.Guid
                        .Item("User") = oUser.Name.Replace("CN=", "")
                        ' Entries whose schema class is neither USER nor GROUP get no image and no
                        ' Group value.
                        Select Case oUser.SchemaClassName.ToUpper
                            Case "USER"
                                .Item("Img") = res.GetArray(eIcons.User, System.Drawing.Imaging.ImageFormat.Png)
                                ' 0 and 1 are stored into the Boolean column, where they become
                                ' False and True.
                                .Item("Group") = 0
                            Case "GROUP"
                                .Item("Img") = res.GetArray(eIcons.Group, System.Drawing.Imaging.ImageFormat.Png)
                                .Item("Group") = 1
                        End Select

                        If mDomaeneType = eDomainType.Domain Then
                            .Item("Domainuser") = 1
                        Else
                            .Item("Domainuser") = 0
                        End If

                    End With

                    mDatatable.Rows.Add(oRow)

                End If

            Catch ex As Exception

            Finally
                ' Each entry is disposed once its values have been copied, whether or not the row
                ' was added.
                If oUser IsNot Nothing Then oUser.Dispose()
            End Try

        Next

        ' Must come before the column settings, because on the first search this is where the grid
        ' is bound and its columns are created.
        SetFilterText()

        With DataGridView
            .MultiSelect = mMultiSelect
            .Columns("GUID_User").Visible = False
            .Columns("Domainuser").Visible = False
            .Columns("Group").Visible = False
            .Columns("Img").Width = 30
            .Columns("Img").HeaderText = ""
            .Columns("User").HeaderText = "Benutzer / Gruppe"
            .Sort(.Columns("User"), System.ComponentModel.ListSortDirection.Ascending)
        End With

        DataGridView.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Private Events"

    ''' <summary>
    ''' Chooses the starting combo entry. Setting SelectedItem raises SelectedIndexChanged, which
    ''' runs the first search.
    ''' </summary>
    Private Sub frmUserManagement_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        Application.DoEvents()

        If mInitComputer = "" Then

            cboComputer.Items.Add(My.Computer.Name & " (dieser Computer)")
            cboComputer.SelectedItem = cboComputer.Items.Item(0)

        Else

            If mInitComputer.Trim.ToLower = My.Computer.Name.Trim.ToLower Then

                cboComputer.Items.Add(My.Computer.Name & " (dieser Computer)")
                cboComputer.SelectedItem = cboComputer.Items.Item(0)

            Else
                ' Fills the list without selecting, so only the matching entry below triggers a
                ' search.
                Me.FillAllComputers(False)
                Dim curFound As Boolean = False
                For i As Integer = 0 To cboComputer.Items.Count - 1

                    ' Case-insensitive prefix match, so "pc01" selects "PC01
                    ' (Arbeitsgruppencomputer)".
                    If cboComputer.Items.Item(i).ToString.ToLower.StartsWith(mInitComputer.Trim.ToLower) Then

                        cboComputer.SelectedItem = cboComputer.Items.Item(i)
                        curFound = True
                        Exit For

                    End If

                Next

                ' When no entry matches, the first entry in sorted order is used.
                If curFound = False And cboComputer.Items.Count > 0 Then
                    cboComputer.SelectedItem = cboComputer.Items.Item(0)
                End If
            End If

        End If

    End Sub

    Public Sub SetInitComputer(ByVal Computer As String)

        mInitComputer = Computer

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUser.Click
        SetSearchProperties()
        SearchUsers()
    End Sub

    ''' <summary>
    ''' Parses "Name (kind)" from the combo text. Without "(" the second index throws and is caught.
    ''' mDomaene is then already set, but mDomaeneType keeps its old value, as it also does for an
    ''' unknown kind.
    ''' </summary>
    Private Sub SetSearchProperties()

        Try
            Dim Computer As String

            Dim splitstr As String() = Split(cboComputer.Text.ToString.Trim, "(")

            mDomaene = splitstr(0).ToString.Trim
            Computer = splitstr(1).ToString.Replace(")", "").Trim.ToUpper

            Select Case Computer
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
    ''' Rebuilds the combo from the machine's join status: this computer plus other workgroup
    ''' computers, or this computer plus the known domains. Any exception stops the fill and keeps
    ''' what was added so far.
    ''' </summary>
    Private Sub FillAllComputers(Optional ByVal SelectFirst As Boolean = True)

        Dim colI As Collection
        Dim oComputer As DirectoryServices.DirectoryEntry
        Dim User As New clsWindowsUserManagement
        Dim ni As New clsNetworkInformation(Environment.MachineName)
        Me.Cursor = Cursors.WaitCursor

        cboComputer.Items.Clear()
        cboComputer.Text = ""

        Try

            If ni.Status = JoinStatus.WorkstationJoined Then

                colI = User.GetAllCurrentWorkgroupComputers()
                cboComputer.Items.Add(Environment.MachineName & " (dieser Computer)")

                If colI.Count > 0 Then

                    For p As Integer = 1 To colI.Count

                        oComputer = TryCast(colI.Item(p), DirectoryServices.DirectoryEntry)
                        If oComputer IsNot Nothing Then
                            ' Leaves out this machine, since it is already listed as "dieser
                            ' Computer".
                            If oComputer.Name.Trim.ToUpper <> My.Computer.Name.Trim.ToUpper Then
                                cboComputer.Items.Add(oComputer.Name & " (Arbeitsgruppencomputer)")
                            End If
                        End If
                    Next

                End If

            ElseIf ni.Status = JoinStatus.DomainJoined Then

                colI = User.GetDomains
                cboComputer.Items.Add(Environment.MachineName & " (dieser Computer)")

                If colI.Count > 0 Then

                    For p As Integer = 1 To colI.Count
                        cboComputer.Items.Add(colI(p).ToString.Trim & " (Domäne)")
                    Next

                End If

            End If
        Catch

        End Try

        Me.Cursor = Cursors.Default
        ' Sorting happens after filling, so index 0 is the alphabetically first entry and not
        ' necessarily this computer. Selecting it runs a search through SelectedIndexChanged.
        cboComputer.Sorted = True
        If cboComputer.Items.Count > 0 And SelectFirst = True Then
            cboComputer.SelectedIndex = 0
        End If

    End Sub

    Private Sub btnAllComputer_Click(sender As System.Object, e As System.EventArgs) Handles btnComputer.Click
        FillAllComputers()
    End Sub

    Private Sub cboComputer_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboComputer.SelectedIndexChanged
        SetSearchProperties()
        SearchUsers()
    End Sub

    ''' <summary>
    ''' Binds mDatatable through a BindingSource on the first call, then applies a LIKE filter on
    ''' the User column built from the search box.
    ''' </summary>
    Private Sub SetFilterText()

        Dim bs As BindingSource = TryCast(DataGridView.DataSource, BindingSource)
        Dim sWhere As String = ""
        Dim scurText As String = txtSearch.Text.Trim

        If scurText <> "" Then
            Dim sEscaped As New System.Text.StringBuilder
            ' Brackets, "*" and "%" are wrapped in brackets so they match literally, and a quote
            ' is doubled. For example, a'b* becomes User LIKE '%a''b[*]%'.
            For Each ch As Char In scurText
                Select Case ch
                    Case "["c, "]"c, "*"c, "%"c
                        sEscaped.Append("[").Append(ch).Append("]")
                    Case "'"c
                        sEscaped.Append("''")
                    Case Else
                        sEscaped.Append(ch)
                End Select
            Next
            sWhere = "User LIKE '%" & sEscaped.ToString & "%'"
        End If

        If bs Is Nothing Then
            bs = New BindingSource
            bs.DataSource = mDatatable
            DataGridView.DataSource = bs
        End If
        ' An empty string removes the filter, so every loaded row is shown.
        bs.Filter = sWhere

        ' Selects the first visible row after each filter change, so the Selected properties
        ' return a row without a click.
        If bs.Count > 0 Then
            DataGridView.Rows(0).Selected = True
        End If

    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        SetFilterText()
    End Sub

    Private Sub btnUebernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUebernehmen.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A double-click accepts the dialog at once, the same way btnUebernehmen does.
    ''' </summary>
    Private Sub DataGridView_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView.CellDoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
