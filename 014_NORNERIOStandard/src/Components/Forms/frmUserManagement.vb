' A Windows Forms dialog lets the user pick a computer, workgroup machine or domain in cboComputer
' and lists its user and group accounts in a grid, narrowed by a search box. Choosing a combo
' entry runs SetSearchProperties, which parses the "Name (Art)" text into mDomaene and
' mDomaeneType, then SearchUsers, which fills mDatatable through clsWindowsUserManagement, and
' SetFilterText binds that table to the grid via a BindingSource. The caller stores a start
' computer through SelectedComputer before showing the form, and the Shown handler uses it to fill
' and select the combo, which starts the first search. After the dialog closes with OK, the caller
' reads the grid selection through SelectedUsers, SelectedUserName, SelectedUserType and
' DomainType.
Namespace Components.Forms
Partial Public Class frmUserManagement
  ''' <summary>
  ''' Holds one row per found account, with the columns built in CreateDataGrid; it is bound to the
  ''' grid only indirectly, through the BindingSource set up in SetFilterText.
  ''' </summary>
  Private mDatatable As DataTable = Nothing
  ''' <summary>
  ''' Copied onto the grid in CreateDataGrid and again on every search, so a change made after
  ''' construction takes effect at the next search.
  ''' </summary>
  Private mMultiSelect As Boolean = True
  ''' <summary>
  ''' Name part of the combo text, set by SetSearchProperties; an empty value makes SearchUsers
  ''' return with an empty grid.
  ''' </summary>
  Private mDomaene As String
  ''' <summary>
  ''' Chooses which lookup SearchUsers runs; it keeps its previous value when the combo suffix is
  ''' not recognised.
  ''' </summary>
  Private mDomaeneType As eDomainType
  ''' <summary>
  ''' Read only in the Shown handler, so it must be set before the form is shown to have any effect.
  ''' </summary>
  Private mInitComputer As String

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

  ''' <summary>
  ''' The getter returns the name parsed from the current combo text, while the setter only stores
  ''' the start computer, so reading right after setting still returns the earlier parsed name.
  ''' </summary>
  Property SelectedComputer() As String
    Get
      Return mDomaene
    End Get

    Set(value As String)
      SetInitComputer(value)
    End Set
  End Property

  ''' <summary>
  ''' Keeps only the selected rows whose hidden Domainuser and Group flags match UserType; domain
  ''' kinds are prefixed with the combo name, so with "SRV01 (Domäne)" a row "X" becomes "SRV01\X",
  ''' and any other UserType value returns every selected row.
  ''' </summary>
  ReadOnly Property SelectedUsers(ByVal UserType As eUserType) As Collection
    Get
      Dim tmp As New Collection
      Dim Computer As String

      ' The text looks like "Name (Art)", as written by FillAllComputers or the Shown handler.
      ' For "SRV01 (Domäne)", Computer is "SRV01".
      Dim tmpAry() As String = Split(cboComputer.Text.ToString.Trim, "(", -1, CompareMethod.Binary)
      Computer = tmpAry(0).ToString.Trim
      Dim ComputerTyp As String = If(tmpAry.Length > 1, tmpAry(1).ToString.Replace(")", "").Trim.ToUpper, "")

      For i As Integer = 0 To DataGridView.SelectedRows.Count - 1
        Select Case UserType
          Case eUserType.DomainGroups
            ' The flags are Boolean columns, so ToString yields "True" or "False", which CBool
            ' accepts; And evaluates both operands.
            If CBool(DataGridView.SelectedRows(i).Cells("DomainUser").Value) And CBool(DataGridView.SelectedRows(i).Cells("Group").Value.ToString) Then
              tmp.Add(Computer & "\" & DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
            End If
          Case eUserType.DomainUsers
            If CBool(DataGridView.SelectedRows(i).Cells("DomainUser").Value) And Not CBool(DataGridView.SelectedRows(i).Cells("Group").Value.ToString) Then
              tmp.Add(Computer & "\" & DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
            End If

          Case eUserType.Groups
            If Not CBool(DataGridView.SelectedRows(i).Cells("DomainUser").Value) And CBool(DataGridView.SelectedRows(i).Cells("Group").Value.ToString) Then
              tmp.Add(DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
            End If

          Case eUserType.Users
            If Not CBool(DataGridView.SelectedRows(i).Cells("DomainUser").Value) And Not CBool(DataGridView.SelectedRows(i).Cells("Group").Value.ToString) Then
              tmp.Add(DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
            End If

          Case Else
            tmp.Add(DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim)
        End Select
      Next

      Return tmp
    End Get
  End Property


  ReadOnly Property DomainType() As eDomainType
    Get
      Return mDomaeneType
    End Get
  End Property

  ''' <summary>
  ''' Returns the first entry of SelectedRows on the loop's first pass, or an empty string when no
  ''' row is selected.
  ''' </summary>
  ReadOnly Property SelectedUserName() As String
    Get
      For i As Integer = 0 To DataGridView.SelectedRows.Count - 1
        Return DataGridView.SelectedRows(i).Cells("User").Value.ToString.Trim
      Next

      Return ""
    End Get
  End Property

  ''' <summary>
  ''' Classifies the first selected row by the string form of its two flags, which is "True" or
  ''' "False" for the Boolean columns; with no selection it falls back to Users.
  ''' </summary>
  ReadOnly Property SelectedUserType() As eUserType
    Get
      For i As Integer = 0 To DataGridView.SelectedRows.Count - 1
        Dim Domain As String = DataGridView.SelectedRows(i).Cells("Domainuser").Value.ToString
        Dim Group As String = DataGridView.SelectedRows(i).Cells("Group").Value.ToString

        If Group = "0" OrElse Group = "False" Then
          If Domain = "0" OrElse Domain = "False" Then
            Return eUserType.Users
          Else
            Return eUserType.DomainUsers
          End If
        Else
          If Domain = "0" OrElse Domain = "False" Then
            Return eUserType.Groups
          Else
            Return eUserType.DomainGroups
          End If
        End If
      Next

      Return eUserType.Users
    End Get
  End Property

  Property MultiSelect As Boolean
    Get
      Return mMultiSelect
    End Get
    Set(value As Boolean)
      mMultiSelect = value
    End Set
  End Property


  ''' <summary>
  ''' Wires the help file only when the given path exists, then builds the table and grid settings
  ''' before any search can run.
  ''' </summary>
  Public Sub New(Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")
    InitializeComponent()

    If System.IO.File.Exists(AppHelpPath) = True Then
      With HelpProvider
        .HelpNamespace = AppHelpPath     'Helpfile setzen
        .SetHelpNavigator(Me, HelpNavigator.TopicId)
        .SetHelpKeyword(Me, HelpTopicId)
      End With
    End If

    CreateDataGrid()

    Me.Text = "Windows Benutzer suchen"

    ToolTip1.SetToolTip(btnComputer, "Alle Computer anzeigen")
    ToolTip1.SetToolTip(btnUser, "Alle Benutzer anzeigen")

  End Sub

  Public Sub New()
    InitializeComponent()
  End Sub


  ''' <summary>
  ''' All five columns are read-only; GUID_User, Domainuser and Group stay in the table for the
  ''' selection properties but are hidden in SearchUsers.
  ''' </summary>
  Private Sub CreateDataGrid()
    mDatatable = New DataTable
    Dim column As DataColumn

    'Nicht angezeigte Spalte
    column = New DataColumn()
    With column
      .DataType = Type.GetType("System.String")
      .ColumnName = "GUID_User"
      .ReadOnly = True
    End With
    mDatatable.Columns.Add(column)

    column = New DataColumn()
    With column
      .DataType = Type.GetType("System.Byte[]")
      .ColumnName = "Img"
      .ReadOnly = True
    End With
    mDatatable.Columns.Add(column)

    column = New DataColumn()
    With column
      .DataType = Type.GetType("System.String")
      .ColumnName = "User"
      .ReadOnly = True
    End With
    mDatatable.Columns.Add(column)

    'Nicht angezeigte Spalte
    column = New DataColumn()
    With column
      .DataType = Type.GetType("System.Boolean")
      .ColumnName = ("Domainuser")
      .ReadOnly = True
    End With
    mDatatable.Columns.Add(column)

    'Nicht angezeigte Spalte
    column = New DataColumn()
    With column
      .DataType = Type.GetType("System.Boolean")
      .ColumnName = ("Group")
      .ReadOnly = True
    End With
    mDatatable.Columns.Add(column)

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
  ''' Clears the table and hides the grid while loading, picks the lookup by mDomaeneType, and turns
  ''' each DirectoryEntry into a row.
  ''' </summary>
  Private Sub SearchUsers()
    Dim UserMngt As New clsWindowsUserManagement
    Dim Res As New RessourcenFiles.clsRessourcen
    Dim tmp As New Collection
    Dim tmpDE As System.DirectoryServices.DirectoryEntry
    Dim tmpSID As System.Security.Principal.SecurityIdentifier
    Dim tmpPV As System.DirectoryServices.PropertyValueCollection
    Dim tmpNA As System.Security.Principal.NTAccount
    Dim byteArraySID As Byte()
    Dim row As DataRow

    cboComputer.Refresh()

    Me.Cursor = Cursors.WaitCursor

    Me.Refresh()
    DataGridView.Visible = False
    Application.DoEvents()
    Application.DoEvents()
    mDatatable.Rows.Clear()

    'Ungültige Eingaben
    If mDomaene = "" Then
      ' Nothing to search for, so the grid is shown again empty and the wait cursor is reset.
      DataGridView.Visible = True
      Me.Cursor = Cursors.Default
      Exit Sub
    End If
    ' If no type was ever recognised, no case matches and tmp stays an empty collection, so the
    ' grid ends up empty.
    Select Case mDomaeneType
      Case eDomainType.LocalComputer
        tmp = UserMngt.GetAllLocalUsers(BaseClasses.Enums.eWindowsUserType.Users Or BaseClasses.Enums.eWindowsUserType.Groups)
      Case eDomainType.WorkgroupComputer
        tmp = UserMngt.GetAllComputerUsers(mDomaene, BaseClasses.Enums.eWindowsUserType.Users Or BaseClasses.Enums.eWindowsUserType.Groups)
      Case eDomainType.Domain
        tmp = UserMngt.GetAllDomainUsers(mDomaene, BaseClasses.Enums.eWindowsUserType.Users Or BaseClasses.Enums.eWindowsUserType.Groups)
    End Select

    ' Collection is 1-based, hence the loop from 1 to Count.
    For i As Integer = 1 To tmp.Count
      ' Each entry has its own Try, so a failure such as a missing objectsid or an untranslatable
      ' SID drops only that entry, because Rows.Add comes last; Finally always disposes the entry.
      Try
        tmpDE = TryCast(tmp.Item(i), System.DirectoryServices.DirectoryEntry)
        If tmpDE Is Nothing = False Then
          row = mDatatable.NewRow
          With row
            Try
              .Item("GUID_User") = tmpDE.Guid
            Catch ex As Exception
              .Item("GUID_User") = ""
            End Try
            ' The shown name comes from the first objectsid value: the SID bytes are turned into a
            ' SecurityIdentifier and translated to an NTAccount, whose Value has the form
            ' "DOMAIN\name".
            tmpPV = tmpDE.Properties("objectsid")
            byteArraySID = TryCast(tmpPV(0), Byte())
            tmpSID = New System.Security.Principal.SecurityIdentifier(byteArraySID, 0)
            tmpNA = TryCast(tmpSID.Translate(GetType(System.Security.Principal.NTAccount)), System.Security.Principal.NTAccount)
            .Item("User") = tmpNA.Value

            ' Only the schema classes user and group set the icon and the Group flag; any other
            ' class leaves both columns unset.
            Select Case tmpDE.SchemaClassName.ToUpper
              Case "USER"
                .Item("Img") = Res.GetArray(RessourcenFiles.eIcons16.User, Imaging.ImageFormat.Png)
                .Item("Group") = 0
              Case "GROUP"
                .Item("Img") = Res.GetArray(RessourcenFiles.eIcons16.Users, Imaging.ImageFormat.Png)
                .Item("Group") = 1
            End Select

            ' The domain flag comes from the kind of search, not from the entry itself.
            If mDomaeneType = eDomainType.Domain Then
              .Item("Domainuser") = 1
            Else
              .Item("Domainuser") = 0
            End If
          End With
          mDatatable.Rows.Add(row)
        End If

      Catch ex As Exception

      Finally
        If tmpDE Is Nothing = False Then tmpDE.Dispose()
      End Try
    Next

    ' Binding must happen before the column setup below, since the grid only generates its columns
    ' once its DataSource is set.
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

  ''' <summary>
  ''' An empty or local start name yields a single local entry; otherwise the full list is loaded
  ''' without auto-selection and the first entry starting with the name, case-insensitively, is
  ''' chosen, so "srv" matches "SRV01 (Arbeitsgruppencomputer)". Setting SelectedItem raises
  ''' SelectedIndexChanged, which starts the search.
  ''' </summary>
  Private Sub frmUserManagement_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    Application.DoEvents()

    If mInitComputer = "" Then
      cboComputer.Items.Add(My.Computer.Name & " (dieser Computer)")
      cboComputer.SelectedItem = cboComputer.Items.Item(0)
    Else
      If mInitComputer.Trim.ToLower = My.Computer.Name.Trim.ToLower Then
        cboComputer.Items.Add(My.Computer.Name & " (dieser Computer)")
        cboComputer.SelectedItem = cboComputer.Items.Item(0)
      Else
        FillAllComputers(False)

        Dim found As Boolean = False
        For i As Integer = 0 To cboComputer.Items.Count - 1
          If cboComputer.Items(i).ToString.ToLower.StartsWith(mInitComputer.Trim.ToLower) Then
            cboComputer.SelectedItem = cboComputer.Items(i)
            found = True
            Exit For
          End If
        Next

        If found = False AndAlso cboComputer.Items.Count > 0 Then
          cboComputer.SelectedItem = cboComputer.Items(0)
        End If
      End If
    End If
  End Sub

  Public Sub SetInitComputer(ByVal Computer As String)
    mInitComputer = Computer
  End Sub

  ''' <summary>
  ''' Re-parses the current combo text before searching, so a name typed into the combo can be
  ''' searched without picking a list entry.
  ''' </summary>
  Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnUser.Click
    SetSearchProperties()
    SearchUsers()
  End Sub

  ''' <summary>
  ''' Splits at "(": "PC7 (Arbeitsgruppencomputer)" gives mDomaene "PC7" and WorkgroupComputer. Text
  ''' without "(" makes tmp(1) throw after mDomaene is already set, so the type keeps its previous
  ''' value.
  ''' </summary>
  Private Sub SetSearchProperties()
    Try
      Dim tmp() As String = Split(cboComputer.Text.ToString.Trim, "(", -1, CompareMethod.Binary)
      Dim ComputerTyp As String
      mDomaene = tmp(0).ToString.Trim
      ComputerTyp = tmp(1).ToString.Replace(")", "").Trim.ToUpper

      Select Case ComputerTyp
        Case "DIESER COMPUTER"
          mDomaeneType = eDomainType.LocalComputer
        Case "ARBEITSGRUPPENCOMPUTER"
          mDomaeneType = eDomainType.WorkgroupComputer
        Case "DOMÄNE"
          mDomaeneType = eDomainType.Domain
      End Select

    Catch ex As Exception

    End Try
  End Sub


  ''' <summary>
  ''' Lists this machine plus either the other workgroup computers or the domains, depending on how
  ''' this machine is joined; for any other join status, or on an exception, the list keeps only
  ''' what was added so far.
  ''' </summary>
  Private Sub FillAllComputers(Optional ByVal SelectFirst As Boolean = True)
    Dim UserMngt As New clsWindowsUserManagement
    Dim tmpDE As System.DirectoryServices.DirectoryEntry
    Dim ni As New BaseClasses.clsNetworkInformation(System.Environment.MachineName)
    Dim tmp As Collection

    Me.Cursor = Cursors.WaitCursor
    cboComputer.Items.Clear()
    cboComputer.Text = ""

    Try
      Select Case ni.Status
        Case BaseClasses.clsNetworkInformation.JoinStatus.NetSetupWorkgroupName  'Workgroup/Arbeitsgruppe
          tmp = UserMngt.GetAllCurrentWorkgroupComputers()
          cboComputer.Items.Add(System.Environment.MachineName & " (dieser Computer)")

          If tmp.Count > 0 Then
            For i As Integer = 1 To tmp.Count
              tmpDE = TryCast(tmp.Item(i), System.DirectoryServices.DirectoryEntry)
              If tmpDE Is Nothing = False Then
                If tmpDE.Name.Trim.ToUpper = My.Computer.Name.Trim.ToUpper Then
                  '-> dieser Computer nicht hinzufügen
                Else
                  cboComputer.Items.Add(tmpDE.Name & " (Arbeitsgruppencomputer)")
                End If
              End If
            Next
          End If

        Case BaseClasses.clsNetworkInformation.JoinStatus.NetSetupDomainName 'Domain
          tmp = UserMngt.GetDomains()
          cboComputer.Items.Add(System.Environment.MachineName & " (dieser Computer)")

          If tmp.Count > 0 Then
            For i As Integer = 1 To tmp.Count
              cboComputer.Items.Add(tmp.Item(i).ToString.Trim & " (Domäne)")
            Next
          End If
      End Select

    Catch ex As Exception

    End Try

    Me.Cursor = Cursors.Default

    ' Sorting applies after all entries are added, so the local entry is not necessarily at index
    ' 0; selecting index 0 triggers a search through SelectedIndexChanged.
    cboComputer.Sorted = True

    If cboComputer.Items.Count > 0 And SelectFirst = True Then cboComputer.SelectedIndex = 0
  End Sub

  Private Sub btnAllComputer_Click(sender As Object, e As EventArgs) Handles btnComputer.Click
    FillAllComputers()
  End Sub

  Private Sub cboComputer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboComputer.SelectedIndexChanged
    SetSearchProperties()
    SearchUsers()
  End Sub

  ''' <summary>
  ''' Reuses the grid's BindingSource when present, so repeated calls only change its filter; a
  ''' search text of "50%" becomes the filter "User LIKE '%50[%]%'".
  ''' </summary>
  Private Sub SetFilterText()
    Dim bs As BindingSource = TryCast(DataGridView.DataSource, BindingSource)
    If bs Is Nothing Then bs = New BindingSource
    Dim strFilter As String = ""
    Dim SearchText As String = txtSearch.Text.Trim

    If SearchText = "" Then
      bs.DataSource = mDatatable
      bs.Filter = ""
    Else
      strFilter = "User LIKE '%" & EscapeLikeValue(SearchText) & "%'"
      bs.DataSource = mDatatable
      bs.Filter = strFilter
    End If

    If bs.Count > 0 Then
      DataGridView.DataSource = bs
      ' Preselecting the first row lets the selection properties return a value even if the user
      ' never clicks a row.
      DataGridView.Rows(0).Selected = True
    Else
      DataGridView.DataSource = bs
    End If
  End Sub

  ''' <summary>
  ''' Wraps the wildcard and bracket characters in brackets so they match literally in a DataColumn
  ''' LIKE expression, and doubles single quotes so "O'Neil" stays inside the quoted literal.
  ''' </summary>
  Private Function EscapeLikeValue(ByVal Value As String) As String
    Dim sb As New System.Text.StringBuilder
    For Each c As Char In Value
      Select Case c
        Case "["c, "]"c, "*"c, "%"c
          sb.Append("[").Append(c).Append("]")
        Case "'"c
          sb.Append("''")
        Case Else
          sb.Append(c)
      End Select
    Next
    Return sb.ToString
  End Function

  Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
    ' Only refilters the rows already loaded; the directory is not queried again.
    SetFilterText()
  End Sub

  Private Sub btnUebernehmen_Click(sender As Object, e As EventArgs) Handles btnUebernehmen.Click
    ' The caller is expected to read the selection properties after this OK result.
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub button2_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    ' Cancel closes the dialog without changing the grid, so the selection properties still
    ' reflect the current rows.
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub DataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView.CellDoubleClick
    ' A double-click on a cell accepts the dialog just like the OK button.
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub
End Class
End Namespace
