' Shows a dialog that lists the Windows users and groups of the local computer, a workgroup
' computer or a domain, filters them by name and lets the caller read back the chosen entries. The
' computer combo box holds entries of the form "Name (kind)". SetSearchProperties splits the
' current entry into mDomaene and mDomaeneType. SearchUsers then loads matching directory entries
' into mDatatable, and SetFilterText binds a name-filtered view of that table to the grid. After
' OK or a double-click, the Selected* properties read the chosen rows straight from the grid.
Option Explicit On

Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.DevEx
Imports System.DirectoryServices
Imports System.IO
Imports System.Security.Principal
Imports NORNERIO.Standard.BaseClasses

Namespace Components.Forms.DevEx
''' <summary>
''' Zeig einen Dialog zum Suchen und Auswählen von Windows-Usern an
''' </summary>
Public Class frmUserManagement

#Region "Variablen"

    ''' <summary>
    ''' Holds every entry found by the last search. It is created once in CreateDataGrid, cleared at
    ''' the start of each search and only shown through the filtered BindingSource built in
    ''' SetFilterText.
    ''' </summary>
    Private mDatatable As DataTable = Nothing
    ''' <summary>
    ''' The grid takes this value once in CreateDataGrid and again on every search. A change after
    ''' construction therefore shows only after the next search.
    ''' </summary>
    Private mMultiSelect As Boolean = True
    Private mDomaene As String 'Die Domäne oder der Computer, die / der abgefragt werden soll
    Private mDomaeneType As eDomainType 'Typ der Domäne bzw. des Computers, die / der abgefragt werden soll
    Private mInitComputer As String 'Welcher Computer soll von Anfang an abgefragt werden?
    Private Enum eBenutzerBild
        Benutzer
        Gruppe
    End Enum

    ''' <summary>
    ''' Shared by all dialog instances and built once by BenutzerBilder. Image 0 is the user icon
    ''' and image 1 the group icon, matching the values SearchUsers writes into the Img column.
    ''' </summary>
    Private Shared _BenutzerBilder As ImageList = Nothing

#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Computer oder Domäne, die abgefragt werden soll.
    ''' Beim Setzen wird der Computer festgelegt, bei dem initial gesucht wird.
    ''' </summary>
    Public Property SelectedComputer As String
        Get
            ' Returns the location parsed by the last SetSearchProperties call, not the value
            ' given to the setter. Before the first parse it is Nothing.
            Return mDomaene
        End Get
        Set(ByVal Value As String)
            ' Only stores the initial computer; it takes effect when the dialog is shown.
            SetInitComputer(Value)
        End Set
    End Property

    ''' <summary>
    ''' Die ausgewählten Elemente des angegebenen Typs (Benutzer oder Gruppen)
    ''' </summary>
    Default Public ReadOnly Property SelectedUsers(ByVal UserType As eUserType) As Collection
        Get
            Dim mRet As New Collection
            Dim mComputer As String
            Dim mDomain As String

            ' Re-parses the combo text the same way SetSearchProperties does, e.g. "SRV01
            ' (Domäne)" splits into "SRV01 " and "Domäne)".
            Dim mSplitStr() As String = Split(cboComputer.Text.ToString.Trim, "(", )

            ' If the combo text has no "(", an empty collection is returned even when grid rows
            ' are selected.
            If mSplitStr.Length < 2 Then
                Return New Collection
            Else
                ' Results are returned as stored, since the names already carry their location
                ' prefix.
                mComputer = mSplitStr(0).ToString.Trim
                mDomain = mSplitStr(1).ToString.Replace(")", "").Trim.ToUpper
            End If

            'Die ausgewerteten Benutzer abfragen
            For Index As Integer = 0 To DataGridView.AnzahlAusgewaehlt - 1
                ' Each selected row is sorted by its two flags. For example, Domainuser True with
                ' Group False lands only in DomainUsers, and Domainuser False with Group True
                ' lands only in Groups.
                Select Case UserType
                    Case eUserType.DomainGroups
                        If CBool(DataGridView.AusgewaehlterWert(Index, "DomainUser")) And CBool(DataGridView.AusgewaehlterWert(Index, "Group").ToString) Then
                            mRet.Add(DataGridView.AusgewaehlterWert(Index, "User").ToString.Trim)
                        End If
                    Case eUserType.DomainUsers
                        If CBool(DataGridView.AusgewaehlterWert(Index, "DomainUser")) And Not CBool(DataGridView.AusgewaehlterWert(Index, "Group").ToString) Then
                            mRet.Add(DataGridView.AusgewaehlterWert(Index, "User").ToString.Trim)
                        End If
                    Case eUserType.Groups
                        If Not CBool(DataGridView.AusgewaehlterWert(Index, "DomainUser")) And CBool(DataGridView.AusgewaehlterWert(Index, "Group").ToString) Then
                            mRet.Add(DataGridView.AusgewaehlterWert(Index, "User").ToString.Trim)
                        End If
                    Case eUserType.Users
                        If Not CBool(DataGridView.AusgewaehlterWert(Index, "DomainUser")) And Not CBool(DataGridView.AusgewaehlterWert(Index, "Group").ToString) Then
                            mRet.Add(DataGridView.AusgewaehlterWert(Index, "User").ToString.Trim)
                        End If
                    Case Else
                        ' Any value outside the four enum members, such as 0, returns every
                        ' selected name whatever its flags.
                        mRet.Add(DataGridView.AusgewaehlterWert(Index, "User").ToString.Trim)
                End Select
            Next
            Return mRet

        End Get
    End Property

    ''' <summary>
    ''' Typ des gewählten Computers.
    ''' </summary>
    Public ReadOnly Property DomainType() As eDomainType
        Get
            Return mDomaeneType
        End Get
    End Property

    ''' <summary>
    ''' Aktuell selektierter Benutzer oder Gruppe
    ''' </summary>
    Public ReadOnly Property SelectedUserName() As String
        Get
            ' Only the first selected row is read. With no selection the loop does not run and ""
            ' is returned.
            For Index As Integer = 0 To DataGridView.AnzahlAusgewaehlt - 1
                Return DataGridView.AusgewaehlterWert(Index, "User").ToString.Trim
            Next
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Aktueller Benutzertyp
    ''' </summary>
    Public ReadOnly Property SelectedUserType() As eUserType
        Get
            'Die ausgewerteten Benutzer abfragen
            For Index As Integer = 0 To DataGridView.AnzahlAusgewaehlt - 1
                ' Compares the string form of the Boolean cells, so only a cell whose text is
                ' exactly "False" counts as a plain user or local entry. Only the first selected
                ' row decides; with no selection the result is Users.
                If DataGridView.AusgewaehlterWert(Index, "Group").ToString = "False" Then 'Normaler Benutzer
                    If DataGridView.AusgewaehlterWert(Index, "Domainuser").ToString = "False" Then 'Normaler Dialog-Benutzer
                        Return eUserType.Users
                    Else
                        Return eUserType.DomainUsers
                    End If
                Else
                    If DataGridView.AusgewaehlterWert(Index, "Domainuser").ToString = "False" Then 'Normale Dialog-Gruppe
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
    ''' Legt fest, ob mehrere Benutzer auswählbar sein sollen
    ''' </summary>
    Public Property MultiSelect() As Boolean
        Get
            Return mMultiSelect
        End Get
        Set(ByVal Value As Boolean)
            mMultiSelect = Value
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, welche Arten von "Benutzer" gefunden werden sollen
    ''' </summary>
    Enum eUserType
        ''' <summary>
        ''' None of the members is 0, so an unset or cast value falls into the Case Else branch of
        ''' SelectedUsers.
        ''' </summary>
        Users = 1
        Groups = 2
        DomainUsers = 3
        DomainGroups = 4
    End Enum

    ''' <summary>
    ''' Typ des abgefragten Computers
    ''' </summary>
    Enum eDomainType
        LocalComputer = 1   'lokaler Computer
        WorkgroupComputer = 2   'Arbeitsgruppencomputer
        Domain = 3  'Domainuser
    End Enum

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' The help file is wired up only when the given path exists. The grid and its table are built
    ''' before the first search can run. When the machine is not in a domain, the itemComputer
    ''' layout item is hidden.
    ''' </summary>
    Public Sub New(Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")

        Me.InitializeComponent()

        ' Hilfeeinstellungen setzen
        If File.Exists(AppHelpPath) Then
            With Me.HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        CreateDataGrid()

        Me.Text = "Windows-Benutzer suchen"

        SymboleSetzen()

        Fusszeile.Einrichten(Me.lblTreffer)
        If IstDomaene() = False Then
            Me.itemComputer.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

    End Sub

    ''' <summary>
    ''' Prüft, ob der eigene Computer in einer Domäne steckt oder nicht
    ''' </summary>
    Private Shared Function IstDomaene() As Boolean
        ' Any failure while reading the join status is treated as not being in a domain.
        Try
            Dim mNetInfo As New clsNetworkInformation(Environment.MachineName)
            Return mNetInfo.Status = clsNetworkInformation.JoinStatus.DomainJoined

        Catch
            Return False

        End Try
    End Function

    Public Sub New()
        ' Same as the main constructor with no help file and no help topic.
        Me.New("", "")
    End Sub

#End Region

#Region "frmUserManagement"


    Private Sub SymboleSetzen()
        Dim mRes As New clsRessourcen
        Me.IconOptions.ShowIcon = False
        Me.btnUser.ImageOptions.Image = mRes.GetImage(eIcons16.User)
        Me.btnComputer.ImageOptions.Image = mRes.GetImage(eIcons16.User_Monitor)
    End Sub

    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()

        ' Both button items are forced to a square of one row height. The search group is then
        ' pinned to 8 plus the heights of itemOrt and itemSuche; for example, 24 and 28 give a
        ' fixed height of 60.
        Dim mZeilenhoehe As Integer = clsLayoutZeilen.Zeilenhoehe(Me.Font)

        For Each mItem As DevExpress.XtraLayout.LayoutControlItem In {itemUser, itemComputer}
            clsLayoutZeilen.SetItemHeight(mItem, mZeilenhoehe)
            mItem.MinSize = New Size(mZeilenhoehe, mZeilenhoehe)
            mItem.MaxSize = New Size(mZeilenhoehe, mZeilenhoehe)
        Next

        Dim mMinHeight As Integer =
            8 + itemOrt.Height +
                itemSuche.Height

        grpSuche.MinSize = New Size(grpSuche.MinSize.Width, mMinHeight)
        grpSuche.MaxSize = New Size(grpSuche.MaxSize.Width, mMinHeight)

    End Sub

    ''' <summary>
    ''' Erzeugt Datatable und Datagridview
    ''' </summary>
    Private Sub CreateDataGrid()
        Dim mCol As DataColumn

        ' Five columns: GUID_User, Img (image index), User (account name), Domainuser and Group
        ' (flags). All are read-only, so SearchUsers fills each row completely before adding it to
        ' the table.
        mDatatable = New DataTable

        'Liste mit Benutzern (Vollständiger Benutzernamen eintragen)
        mCol = New DataColumn
        With mCol
            .DataType = System.Type.GetType("System.String")
            .ColumnName = "GUID_User"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(mCol)

        'Benutzerbild
        mCol = New DataColumn
        With mCol
            .DataType = System.Type.GetType("System.Int32")
            .ColumnName = "Img"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(mCol)

        mCol = New DataColumn
        With mCol
            .DataType = System.Type.GetType("System.String")
            .ColumnName = "User"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(mCol)

        mCol = New DataColumn
        With mCol
            .DataType = System.Type.GetType("System.Boolean")
            .ColumnName = "Domainuser"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(mCol)

        mCol = New DataColumn
        With mCol
            .DataType = System.Type.GetType("System.Boolean")
            .ColumnName = "Group"
            .ReadOnly = True
        End With
        mDatatable.Columns.Add(mCol)

        Dim mGrid As GridEx = Me.DataGridView
        With mGrid
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.BeiEinerSpalte
            .ShowRowHeaders = False
            .ShowColumnHeaders = True
            .MultiSelect = mMultiSelect
            .IsReadOnly = True
            .IsCanEditCell = False
            .AllowDrop = False

            ' Keeps the icon column narrow, at 40 pixels, while the grid's single-column fill mode
            ' lets the name column take the remaining width.
            .SpalteBreiteFest("Img") = 40
        End With
    End Sub

    ''' <summary>
    ''' Listet die Benutzer mit der gewünschten Domain, dem gewünschten Computer und dem angegebenen Namen
    ''' auf
    ''' </summary>
    Private Sub SearchUsers()

        Dim mUserMgt As New clsWindowsUserManagement
        Dim mRessourcen As New clsRessourcen
        Dim mUsers As New Collection

        ' The refreshes and the two DoEvents calls let the wait cursor and the hidden grid paint
        ' before the directory query blocks the UI thread.
        cboComputer.Refresh()

        'Cursor anzeigen
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Refresh()
        Me.DataGridView.Visible = False

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        ' Rows are cleared before the empty-location check, so an empty location leaves an empty
        ' table.
        mDatatable.Rows.Clear()

        If mDomaene = "" Then
            Me.DataGridView.Visible = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        ' If mDomaeneType matches none of the cases, mUsers stays the empty collection created
        ' above and no rows are added.
        Select Case mDomaeneType
            Case eDomainType.LocalComputer
                'Alle menschlichen Benutzer des lokalen Computers zurückgeben
                mUsers = mUserMgt.GetAllLocalUsers(Enums.eWindowsUserType.UsersAndGroups)
            Case eDomainType.WorkgroupComputer
                'Alle menschlichen Benutzer des angegebenen Computers zurückgeben
                mUsers = mUserMgt.GetAllComputerUsers(mDomaene, Enums.eWindowsUserType.UsersAndGroups)
            Case eDomainType.Domain
                'Nur Domain-Benutzer zurückgeben
                mUsers = mUserMgt.GetAllDomainUsers(mDomaene, Enums.eWindowsUserType.UsersAndGroups)

        End Select

        ' Visual Basic Collection indexes start at 1.
        For IndexUser As Integer = 1 To mUsers.Count

            Dim mRow As DataRow
            Dim entry As DirectoryEntry = Nothing
            Try
                ' Items that are not DirectoryEntry objects are skipped without a row.
                entry = TryCast(mUsers.Item(IndexUser), DirectoryEntry)

                If entry IsNot Nothing Then
                    'Add a row to the datatable:
                    mRow = mDatatable.NewRow
                    With mRow

                        'ist der Eintry ein User oder eine Gruppe ?
                        Try

                            .Item("GUID_User") = entry.Guid

                        Catch ex As Exception
                            ' If reading the Guid throws, the row keeps an empty string instead.
                            .Item("GUID_User") = ""

                        End Try
                        Dim propval As PropertyValueCollection
                        Dim sbytes As Byte()
                        Dim sid As SecurityIdentifier
                        Dim nt As NTAccount

                        ' The binary objectSid is turned into a SecurityIdentifier and translated
                        ' to an NTAccount, which gives the name in "DOMAIN\name" or
                        ' "COMPUTER\name" form. If the SID cannot be mapped,
                        ' IdentityNotMappedException is caught below and the entry is dropped
                        ' silently; other exceptions are not caught here.
                        propval = entry.Properties("objectsid")

                        sbytes = TryCast(propval.Item(0), Byte())
                        sid = New SecurityIdentifier(sbytes, 0)

                        nt = TryCast(sid.Translate(GetType(NTAccount)), NTAccount)

                        .Item("User") = nt.Value
                        ' Only the "user" and "group" schema classes set Img and Group. Any other
                        ' class leaves both as DBNull, which the cell formatter later shows as
                        ' image 0. The assigned 0 and 1 are stored as False and True in the
                        ' Boolean column.
                        Select Case entry.SchemaClassName.ToUpper
                            Case "USER"
                                .Item("Img") = 0
                                .Item("Group") = 0

                            Case "GROUP"
                                .Item("Img") = 1
                                .Item("Group") = 1

                        End Select

                        ' The Domainuser flag comes from the searched location type, not from the
                        ' entry itself.
                        If mDomaeneType = eDomainType.Domain Then
                            .Item("Domainuser") = 1

                        Else
                            .Item("Domainuser") = 0

                        End If

                    End With
                    mDatatable.Rows.Add(mRow)
                End If
            Catch ex As System.Security.Principal.IdentityNotMappedException

            Finally
                ' Every retrieved entry is disposed, including ones skipped by the exception
                ' handler.
                If entry IsNot Nothing Then entry.Dispose()
            End Try

        Next

        ' Rebinding through SetFilterText applies the current search text to the new results and
        ' updates the hit count.
        SetFilterText()

        With DataGridView
            .MultiSelect = mMultiSelect

            ' Column visibility, the image list and the headers are set after the rebind.
            .SpalteSichtbar("GUID_User") = False
            .SpalteSichtbar("Domainuser") = False
            .SpalteSichtbar("Group") = False

            .SpalteBildliste("Img") = BenutzerBilder()
            .SpalteUeberschrift("Img") = ""
            .SpalteUeberschrift("User") = "Benutzer / Gruppe"

            .SortierungAufheben()
            ' Sorts the list by User.
            .SortierenNach("User", False, False)
        End With
        DataGridView.Visible = True
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub DataGridView_ZelleFormatieren(e As ZellFormatEventArgs) Handles DataGridView.ZelleFormatieren
        ' The Img column shows only the icon: its text is blanked and the image index comes from
        ' the cell. A DBNull value becomes 0, the user icon.
        If e.Spaltenname = "Img" Then
            e.Anzeigewert = ""
            e.Bildnummer = CInt(clsGlobalFunctions.NZ(e.Wert("Img"), 0))
        End If
    End Sub

    ''' <summary>
    ''' Der Dialog wird angezeigt
    ''' </summary>
    Private Sub frmUserManagement_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        System.Windows.Forms.Application.DoEvents()
        ' With no initial computer, or one equal to this machine's name (ignoring case), only the
        ' local entry is offered and selected.
        If mInitComputer = "" Then
            Me.cboComputer.Properties.Items.Add(My.Computer.Name & " (dieser Computer)")
            Me.cboComputer.SelectedItem = Me.cboComputer.Properties.Items(0)

        ElseIf mInitComputer.Trim.ToLower = My.Computer.Name.Trim.ToLower Then
            Me.cboComputer.Properties.Items.Add(My.Computer.Name & " (dieser Computer)")
            Me.cboComputer.SelectedItem = Me.cboComputer.Properties.Items(0)
        Else
            ' Otherwise the full list is built without auto-selection, and the first entry whose
            ' text starts with the initial name is chosen. This is a prefix match, so "PC" would
            ' also match "PC01 (…)". If nothing matches, the first item is selected.
            FillAllComputers(False)
            Dim mGefunden As Boolean = False
            For Index As Integer = 0 To Me.cboComputer.Properties.Items.Count - 1
                If Me.cboComputer.Properties.Items(Index).ToString.ToLower.StartsWith(mInitComputer.Trim.ToLower) Then
                    Me.cboComputer.SelectedItem = Me.cboComputer.Properties.Items(Index)
                    mGefunden = True
                    Exit For
                End If
            Next
            If mGefunden = False AndAlso Me.cboComputer.Properties.Items.Count > 0 Then
                Me.cboComputer.SelectedItem = Me.cboComputer.Properties.Items(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setzt den Namen des Computers, bei dem initial gesucht werden soll
    ''' </summary>
    ''' <param name="Computer">Name des Computers</param>
    Public Sub SetInitComputer(ByVal Computer As String)
        mInitComputer = Computer
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUser.Click

        'Nach Benutzern suchen
        SetSearchProperties()
        SearchUsers()

    End Sub

    ''' <summary>
    ''' Initialisiert die Suchproperties
    ''' </summary>
    Private Sub SetSearchProperties()
        Dim mTyp As String

        Dim mSplitStr() As String = Split(cboComputer.Text.ToString.Trim, "(", )

        ' Example: "SRV01 (Arbeitsgruppencomputer)" gives mDomaene "SRV01" and the type
        ' "ARBEITSGRUPPENCOMPUTER".
        mDomaene = mSplitStr(0).ToString.Trim

        'Domain oder Workgroupcomputer
        If mSplitStr.Length < 2 Then
            ' Without a "(" suffix, mDomaene is still replaced but mDomaeneType keeps its previous
            ' value.
            Exit Sub
        Else
            mTyp = mSplitStr(1).ToString.Replace(")", "").Trim.ToUpper
        End If

        ' The labels must match the suffixes that FillAllComputers and the Shown handler write,
        ' upper-cased. An unknown label leaves the previous type in place.
        Select Case mTyp
            Case "DIESER COMPUTER"
                mDomaeneType = eDomainType.LocalComputer
            Case "ARBEITSGRUPPENCOMPUTER"
                mDomaeneType = eDomainType.WorkgroupComputer
            Case "DOMÄNE"
                mDomaeneType = eDomainType.Domain
        End Select
    End Sub

    ''' <summary>
    ''' Füllt die Combobox mit dem eigenen Computer und, je nach Netzwerk, mit dem Arbeitsgruppencomputer
    ''' oder den Domänen.
    ''' </summary>
    ''' <param name="SelectFirst">Wenn True, wird der erste Eintrag ausgewählt, sonst keiner.</param>
    Private Sub FillAllComputers(Optional ByVal SelectFirst As Boolean = True)
        Dim mCollComputer As Collection
        Dim mUserMgt As New clsWindowsUserManagement
        Dim mNetInfo As New clsNetworkInformation(Environment.MachineName)

        'Computer-Combobox leeren
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        ' The list and the text are cleared first, so a failure while reading network status
        ' leaves an empty combo box. The cursor is still reset in Finally, and the exception then
        ' propagates.
        Me.cboComputer.Properties.Items.Clear()
        Me.cboComputer.Text = ""
        Try
            If mNetInfo.Status = clsNetworkInformation.JoinStatus.WorkGroupJoined Then
                'Arbeitsgruppencomputer
                cboComputer.Properties.Items.Add(Environment.MachineName & " (dieser Computer)")
                ' In a workgroup, the only other computer offered is the initial computer, and
                ' only when it differs from this machine.
                If mInitComputer <> "" Then
                    If mInitComputer.Trim.ToUpper <> My.Computer.Name.Trim.ToUpper Then
                        cboComputer.Properties.Items.Add(mInitComputer.Trim & " (Arbeitsgruppencomputer)")
                    End If
                End If

            ElseIf mNetInfo.Status = clsNetworkInformation.JoinStatus.DomainJoined Then
                'Domain
                mCollComputer = mUserMgt.GetDomains
                'Liste mit Domänen
                'Zuerst den lokalen Computer
                cboComputer.Properties.Items.Add(Environment.MachineName & " (dieser Computer)")

                ' In a domain, each domain returned by GetDomains is added after the local entry
                ' with the "(Domäne)" suffix.
                If mCollComputer.Count > 0 Then

                    For Index As Integer = 1 To mCollComputer.Count
                        'Danach, die Ziel-Domäne
                        cboComputer.Properties.Items.Add(mCollComputer(Index).ToString.Trim & " (Domäne)")
                    Next
                End If


            End If


        Finally
            'Cursor zurücksetzen
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try

        ' Sorting is switched on before the optional selection of index 0.
        cboComputer.Properties.Sorted = True
        If Me.cboComputer.Properties.Items.Count > 0 And SelectFirst Then Me.cboComputer.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Rebuilds the computer list and selects its first entry.
    ''' </summary>
    Private Sub btnAllComputer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComputer.Click
        'Alle Computer anzeigen
        FillAllComputers()
    End Sub

    Private Sub cboComputer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboComputer.SelectedIndexChanged
        'Es wurde ein anderer Computer ausgewählt
        SetSearchProperties()
        SearchUsers()
    End Sub

    Private Sub SetFilterText()
        Dim mBs As New BindingSource
        Dim mFilter As String = ""
        Dim mSearchText As String = Me.txtSearch.Text.Trim

        ' LIKE wildcards and brackets are wrapped in brackets, and single quotes are doubled, so
        ' the text is matched literally. Example: "o'b*" becomes the filter "User LIKE
        ' '%o''b[*]%'".
        If mSearchText <> "" Then
            Dim mEscaped As New System.Text.StringBuilder
            For Each mChar As Char In mSearchText
                Select Case mChar
                    Case "["c, "]"c, "*"c, "%"c
                        mEscaped.Append("[").Append(mChar).Append("]")
                    Case "'"c
                        mEscaped.Append("''")
                    Case Else
                        mEscaped.Append(mChar)
                End Select
            Next
            ' The surrounding % makes this a contains-search on the account name.
            mFilter = "User LIKE '%" & mEscaped.ToString & "%'"
        Else
            'Kein Text enthalten, alle anzeigen
        End If

        mBs.DataSource = mDatatable
        mBs.Filter = mFilter

        ' A new BindingSource is bound on every call, including each keystroke in the search box.
        DataGridView.SetDataSource(mBs, False, False)

        ' The image list is assigned again after the rebind.
        DataGridView.SpalteBildliste("Img") = BenutzerBilder()
        ' The first row of the filtered view is selected, so SelectedUserName returns a value
        ' after any search with hits.
        If mBs.Count > 0 Then
            DataGridView.ZeileAuswaehlen(DataGridView.ZeilennummerAusGefilterter(0), False)
        End If

        ' The count uses the current culture's group separators, e.g. 1234 becomes "1,234 Treffer"
        ' in an English culture.
        Me.lblTreffer.Text = If(mBs.Count = 0, "Keine Treffer", mBs.Count.ToString("N0") & " Treffer")
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        'Name, nach dem gesucht werden soll, hat sich geändert
        SetFilterText()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Callers read the selection through the Selected* properties, which query the grid
        ' directly.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A double-click on any cell, with any mouse button, confirms the dialog the same way as OK.
    ''' </summary>
    Private Sub DataGridView_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGridView.CellDoubleClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Shared Function BenutzerBilder() As System.Windows.Forms.ImageList
        ' The image list is created lazily once and then reused. Its order (user, then users)
        ' gives the indexes 0 and 1 used by the Img column.
        If _BenutzerBilder Is Nothing Then
            Dim mRessourcen As New clsRessourcen
            _BenutzerBilder = mRessourcen.GetImageList({eIcons16.User, eIcons16.Users})
        End If
        Return _BenutzerBilder
    End Function


#End Region

End Class
End Namespace
