' Backs a form for adding or editing one user: assigning Application builds the combo boxes, icons
' and mode buttons through InitForm, and assigning GUID_User picks the record and calls ClearData.
' When the form is shown, RefreshData copies the fields of a lazily built clsUser into the
' controls, then fills the origin list and the change-log and login-log grids. The members share
' _App, _GUID_User, _User and _IsLoaded, so Application must be set before the form is shown,
' because User, RefreshData and the log queries all read _App.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Text
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard
Imports ComponentFactory.Krypton.Navigator
Imports NORNERIO.Standard.Components

Partial Public Class frmEditUser
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Section name under which the Modus property reads and saves its per-form setting in the
    ''' application registry store.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditUser"


    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Changing the application drops the cached user and clears the loaded flag, so the
            ' next access to User rebuilds it against the new _App, and then the form controls are
            ' initialised again.
            _App = Value
            _User = Nothing
            _IsLoaded = False
            InitForm()
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the stored GUID in standard format. The setter replaces a value that
    ''' GUID_Empty reports as empty with a freshly generated GUID, so the form then works on a new
    ''' record.
    ''' </summary>
    Public Property GUID_User As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_User)
        End Get
        Set(ByVal Value As String)
            If clsGlobalFunctions.GUID_Empty(Value) = True Then
                _GUID_User = clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
            Else
                _GUID_User = clsGlobalFunctions.FormatGUID_Std(Value.Trim)
            End If
            ' Runs after every assignment, including one that generated a new GUID.
            ClearData()
        End Set
    End Property
    ''' <summary>
    ''' The clsUser is created lazily on first access. It is rebuilt whenever its GUID_User no
    ''' longer equals _GUID_User, so reassigning GUID_User never leaves a stale user object behind.
    ''' </summary>
    Private ReadOnly Property User As clsUser
        Get
            If _User Is Nothing Then
                _User = New clsUser(_App, _GUID_User)
            End If

            If clsGlobalFunctions.GUID_Equal(_GUID_User, _User.GUID_User) = False Then
                _User = New clsUser(_App, _GUID_User)
            End If

            Return _User
        End Get
    End Property

    ''' <summary>
    ''' The fields are reset before InitializeComponent. _GUID_User starts blank, and the Shown
    ''' handler tests that to choose the "add" heading.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _App = Nothing
        _GUID_User = ""
        _User = Nothing
        _IsLoaded = False

        ' Der Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Only this constructor hides the button. InitForm sets its image and tooltips but never
        ' makes it visible.
        cmdAddUserPublicDirectory.Visible = False
    End Sub

    ''' <summary>
    ''' The stored mode only applies on a server installation with login enabled. In every other
    ''' case, including when there is no application, the getter returns UserRights without touching
    ''' the registry. The setter has no guard and needs _App to be set.
    ''' </summary>
    Private Property Modus As eModus
        Get
            If _App Is Nothing Then Return eModus.UserRights
            If _App.Version.AppType <> clsEnums.eAppType.Server Then Return eModus.UserRights
            If Application.Optionen.UserManagementSettings.UseLogin = False Then Return eModus.UserRights

            ' Reads the saved value as text with a default of "1", then converts it to an integer
            ' and casts it to eModus.
            Return CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Modus", "1")), eModus)
        End Get
        Set(value As eModus)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Modus", CStr(CInt(value)))
        End Set
    End Property
    ''' <summary>
    ''' Fills the lookup combos, images and tooltips. It does nothing until an application is
    ''' assigned, because every resource and option comes from _App.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing Then Exit Sub

        Me.Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Benutzer_16)

        With cboListCount
            .Clear()
            ' The key 0 stands for all records, the other keys are the row counts shown.
            .AddItem(0, "Alle Datensätze")
            .AddItem(100, "100")
            .AddItem(1000, "1000")
            .AddItem(2000, "2000")
            .AddItem(5000, "5000")
            .AddItem(10000, "10000")
            .AddItem(25000, "25000")
            .AddItem(50000, "50000")
            .AddItem(100000, "100000")
        End With

        With cboUserGroup
            .Clear()
            ' Sorting is switched off so the groups stay in the order added, from database
            ' administrator down to user management.
            .IsSorted = False
            .AddItem(clsEnums.eUserGroup.DatenbankAdmin_4, "Datenbankadministrator")
            .AddItem(clsEnums.eUserGroup.Admin_3, "Administrator")
            .AddItem(clsEnums.eUserGroup.Erfasser_2, "Erfasser")
            .AddItem(clsEnums.eUserGroup.Gast_1, "Gast")
            .AddItem(clsEnums.eUserGroup.Benutzerverwaltung_0, "Benutzerverwaltung")
        End With

        With cboHerkunftModus
            .Clear()
            ' One entry per eModeHerkunft value, keyed by its integer and labelled with the enum
            ' description.
            For Each e As clsEnums.eModeHerkunft In [Enum].GetValues(GetType(clsEnums.eModeHerkunft))
                .AddItem(CInt(e), clsEnums.GetEnumDescription(e))
            Next
        End With


        Me.Size = New System.Drawing.Size(1000, 615)


        ' Login names are limited to ASCII letters, digits, German umlauts and ß, underscore, dot
        ' and space.
        txtLogin.AllowedChars = "abcdefghijlkmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789äöüÄÖÜß_. "


        cmdHerkunftAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Plus_16)
        cmdHerkunftDelete.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        cmdHerkunftClear.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Clear_16)

        cmdAddUserPublicDirectory.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Domian_Gruppe_16)
        cmdAddUserPublicDirectory.ToolTipTitle = "Benutzer aus öffentlichem Verzeichnis hinzufügen"
        cmdAddUserPublicDirectory.ToolTipBody = "Fügt einen Benutzer aus dem öffentlichem Verzeichnis von MultiBaseCS hinzu."
        cmdAddUserPublicDirectory.ToolTipImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Domian_Gruppe_32)


        cmdOffiziell.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MultiBase_16)
        cmdOffiziell.ToolTipTitle = "Benutzer aus öffentlichem Verzeichnis"


        cmdModeRights.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock_Open)
        cmdModeRights.ToolTipTitle = "Benutzerrechte verwalten"
        cmdModeRights.Visible = False
        cmdModeLoginLog.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Account_status_16)
        cmdModeLoginLog.ToolTipTitle = "Anmeldeprotokoll"
        cmdModeLoginLog.Visible = False
        cmdModeEditLog.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Account_edit_16)
        cmdModeEditLog.ToolTipTitle = "Protokoll der Änderungen der Benutzereinstellungen"
        cmdModeEditLog.Visible = False


        ' The three mode buttons are hidden above and shown here only under the same
        ' server-and-login condition that makes Modus read its stored value.
        If _App.Version.AppType = clsEnums.eAppType.Server Then
            If Application.Optionen.UserManagementSettings.UseLogin = True Then
                cmdModeRights.Visible = True
                cmdModeLoginLog.Visible = True
                cmdModeEditLog.Visible = True
            End If
        End If
    End Sub

    Private Sub frmEditUser_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The heading says "add" only while _GUID_User is still blank from the constructor,
        ' because any assignment through GUID_User stores a non-empty GUID.
        If _GUID_User.Trim = "" Then
            Header.Values.Heading = "Benutzer hinzufügen"
        Else
            Header.Values.Heading = "Benutzer bearbeiten"
        End If

        ' Data is loaded before RefreshDesign runs, so the design step sees filled controls.
        RefreshData()
        RefreshDesign()

        txtLogin.Focus()
    End Sub


    ''' <summary>
    ''' Loads at most 10000 change-log entries for the current user, newest first, into the edit-log
    ''' grid.
    ''' </summary>
    Private Sub RefreshEditLog()
        Dim ds As DataSet
        Dim strSQL As New StringBuilder

        ' The row cap is written per database system: an Oracle subquery filtered by ROWNUM, LIMIT
        ' for MySQL and PostgreSQL, and TOP for all others.
        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                ' The left outer join keeps log rows whose editing user has no match in tblUser.
                ' UserName and Login are then null for those rows.
                strSQL.Append("SELECT * FROM (" & _
                    "SELECT FieldName AS FieldName, " & _
                    "ValueOld AS ValueOld, " & _
                    "ValueNew AS ValueNew, " & _
                    "ChangeDate AS Datum, " & _
                    "tblUserLog.DomainUser AS DomainUser, " & _
                    "tblUser.UserName AS UserName, " & _
                    "tblUser.Login AS Login " & _
                    "FROM tblUserLog LEFT OUTER JOIN tblUser ON tblUserLog.GUID_UserEdit=tblUser.GUID_User " & _
                    "WHERE tblUserLog.GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) & " " & _
                    "ORDER BY ChangeDate DESC) A WHERE A.ROWNUM <= 10000")
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                strSQL.Append("SELECT FieldName AS FieldName, " & _
                    "ValueOld AS ValueOld, " & _
                    "ValueNew AS ValueNew, " & _
                    "ChangeDate AS Datum, " & _
                    "tblUserLog.DomainUser AS DomainUser, " & _
                    "tblUser.UserName AS UserName, " & _
                    "tblUser.Login AS Login " & _
                    "FROM tblUserLog LEFT OUTER JOIN tblUser ON tblUserLog.GUID_UserEdit=tblUser.GUID_User " & _
                    "WHERE tblUserLog.GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) & " " & _
                    "ORDER BY ChangeDate DESC LIMIT 10000")
            Case Else
                strSQL.Append("SELECT TOP 10000 FieldName AS FieldName, " & _
                    "ValueOld AS ValueOld, " & _
                    "ValueNew AS ValueNew, " & _
                    "ChangeDate AS Datum, " & _
                    "tblUserLog.DomainUser AS DomainUser, " & _
                    "tblUser.UserName AS UserName, " & _
                    "tblUser.Login AS Login " & _
                    "FROM tblUserLog LEFT OUTER JOIN tblUser ON tblUserLog.GUID_UserEdit=tblUser.GUID_User " & _
                    "WHERE tblUserLog.GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) & " " & _
                    "ORDER BY ChangeDate DESC")
        End Select

        ' Me.Application returns _App, so this is the same database connection as above.
        ds = Me.Application.Database.GetDataset(strSQL.ToString)
        For Each Row As DataRow In ds.Tables(0).Rows
            ' A blank display name falls back to the login. If both are null, UserName becomes an
            ' empty string.
            If clsGlobalFunctions.NZ(Row("UserName"), "").ToString.Trim = "" Then
                Row("UserName") = clsGlobalFunctions.NZ(Row("Login"), "").ToString.Trim
            End If
        Next
        ' Login is only needed for the fallback above, so it is dropped before binding and never
        ' appears in the grid.
        ds.Tables(0).Columns.Remove("Login")


        ' Both grids are configured again on every refresh, so the current view options apply
        ' before the data is bound.
        SetGridOptions()

        ' Captions are cleared first, so each refresh starts from the same caption set.
        GridGroupingControlEditLogs.ColumnCaptions.Clear()
        GridGroupingControlEditLogs.ColumnCaptions.Add("Datum", "Datum & Uhrzeit")
        GridGroupingControlEditLogs.ColumnCaptions.Add("DomainUser", "Windows-Benutzername")
        GridGroupingControlEditLogs.ColumnCaptions.Add("UserName", "Benutzer")
        GridGroupingControlEditLogs.ColumnCaptions.Add("FieldName", "Eigenschaft")
        GridGroupingControlEditLogs.ColumnCaptions.Add("ValueOld", "Alter Wert")
        GridGroupingControlEditLogs.ColumnCaptions.Add("ValueNew", "Neuer Wert")
        GridGroupingControlEditLogs.FixedColumnWidths_Set("Datum", 141)
        GridGroupingControlEditLogs.MinimumColumnWidths_Set("Datum", 141)


        GridGroupingControlEditLogs.SetDataSource(ds.Tables(0), True, True)
    End Sub
    ''' <summary>
    ''' Loads at most 10000 login and logout events for the current user, newest first, and
    ''' translates the action codes into text.
    ''' </summary>
    Private Sub RefreshLoginLog()
        Dim ds As DataSet
        Dim strSQL As New StringBuilder

        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                ' An empty Aktion column is selected so that each row has a text cell to fill in
                ' the loop below.
                strSQL.Append("SELECT * FROM (" & _
                    "SELECT '' AS Aktion, " & _
                    "ID_Action AS ID_Action, " & _
                    "Date_Action AS Datum, " & _
                    "DomainUser AS DomainUser, " & _
                    "MaschineName AS MaschineName " & _
                    "FROM tblUserLogin " & _
                    "WHERE GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) & " " & _
                    "ORDER BY Date_Action DESC) A WHERE A.ROWNUM <= 10000")
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                strSQL.Append("SELECT '' AS Aktion, " & _
                    "ID_Action AS ID_Action, " & _
                    "Date_Action AS Datum, " & _
                    "DomainUser AS DomainUser, " & _
                    "MaschineName AS MaschineName " & _
                    "FROM tblUserLogin " & _
                    "WHERE GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) & " " & _
                    "ORDER BY Date_Action DESC LIMIT 10000")
            Case Else
                strSQL.Append("SELECT TOP 10000 '' AS Aktion, " & _
                    "ID_Action AS ID_Action, " & _
                    "Date_Action AS Datum, " & _
                    "DomainUser AS DomainUser, " & _
                    "MaschineName AS MaschineName " & _
                    "FROM tblUserLogin " & _
                    "WHERE GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) & " " & _
                    "ORDER BY Date_Action DESC")
        End Select
        ds = Me.Application.Database.GetDataset(strSQL.ToString)

        For Each Row As DataRow In ds.Tables(0).Rows
            ' NZ turns a null code into 0. Code 1 becomes "Anmelden" and 2 becomes "Abmelden"; any
            ' other code, for example 7, is written into Aktion unchanged.
            Select Case clsGlobalFunctions.NZ(Row("ID_Action"), 0)
                Case 1 : Row("Aktion") = "Anmelden"
                Case 2 : Row("Aktion") = "Abmelden"
                Case Else : Row("Aktion") = clsGlobalFunctions.NZ(Row("ID_Action"), 0)
            End Select
        Next
        ' The numeric code is removed after the translation, so only the text column is shown.
        ds.Tables(0).Columns.Remove("ID_Action")


        SetGridOptions()

        GridGroupingControlLoginLogs.ColumnCaptions.Clear()
        GridGroupingControlLoginLogs.ColumnCaptions.Add("Datum", "Datum & Uhrzeit")
        GridGroupingControlLoginLogs.ColumnCaptions.Add("DomainUser", "Windows-Benutzername")
        GridGroupingControlLoginLogs.ColumnCaptions.Add("MaschineName", "Rechnername")
        GridGroupingControlLoginLogs.FixedColumnWidths_Set("Aktion", 80)
        GridGroupingControlLoginLogs.MinimumColumnWidths_Set("Aktion", 80)
        GridGroupingControlLoginLogs.FixedColumnWidths_Set("Datum", 141)
        GridGroupingControlLoginLogs.MinimumColumnWidths_Set("Datum", 141)

        GridGroupingControlLoginLogs.SetDataSource(ds.Tables(0), True, True)
    End Sub
    ''' <summary>
    ''' Both grids get identical view settings taken from the application options. Only RegistryName
    ''' differs, which keeps each grid's saved layout separate.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControlEditLogs
            .AppTitle = _App.Version.AppTitle
            .RegistryName = "Forms.frmEditUser_GridGroupingControlEditLogs"
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .IsUseAlternatingRowColor = Me.Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Me.Application.Optionen.AppSettings.IsShowGridLines
            .IsShowFilterBar = False
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .InternContextmenuOnHeaders_Enabled = True
            .IsUseInternColumnSelection = True
        End With
        With GridGroupingControlLoginLogs
            .AppTitle = _App.Version.AppTitle
            .RegistryName = "Forms.frmEditUser_GridGroupingControlLoginLogs"
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .IsUseAlternatingRowColor = Me.Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Me.Application.Optionen.AppSettings.IsShowGridLines
            .IsShowFilterBar = False
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .InternContextmenuOnHeaders_Enabled = True
            .IsUseInternColumnSelection = True
        End With
    End Sub

    ''' <summary>
    ''' Lists the user's origins by name, with the standard-formatted GUID held in each item's Tag.
    ''' </summary>
    Private Sub RefreshHerkuenfte()
        Dim dsHerkunft As DataSet
        Dim Item As ListViewItem

        ' The list is cleared inside Begin/EndUpdate, so a user without origins ends up with an
        ' empty list.
        lstHerkuenfte.BeginUpdate()
        lstHerkuenfte.Items.Clear()

        If User.Herkunft_HasItems Then
            ' The user's empty origin has no row in tblHerkunft, so it is shown as a placeholder
            ' item tagged with the formatted Guid.Empty.
            If User.Herkunft_Contains_Empty Then
                Item = New ListViewItem("- ohne Herkunftsangabe -")
                Item.Tag = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
                lstHerkuenfte.Items.Add(Item)
            End If
            ' The IN list comes from the user object. Only origins named there are looked up.
            dsHerkunft = _App.Database.GetDataset("SELECT Herkunft AS Herkunft, GUID_Herkunft AS GUID_Herkunft FROM tblHerkunft WHERE GUID_Herkunft IN (" & User.Herkunft_GUID_Herkunft_IN_SQL & ")")
            For Each row As DataRow In dsHerkunft.Tables(0).Rows
                ' Rows with a blank name or a blank GUID are skipped, so every item has both a
                ' label and a key.
                If clsGlobalFunctions.NZ(row("Herkunft"), "").ToString.Trim = "" Then Continue For
                If clsGlobalFunctions.NZ(row("GUID_Herkunft"), "").ToString.Trim = "" Then Continue For

                Item = New ListViewItem(clsGlobalFunctions.NZ(row("Herkunft"), "").ToString.Trim)
                Item.Tag = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(row("GUID_Herkunft"), "").ToString.Trim)
                lstHerkuenfte.Items.Add(Item)
            Next
            lstHerkuenfte.ValueMember = "Tag"
            lstHerkuenfte.DisplayMember = "Text"
        End If

        ' The first entry is preselected whenever at least one item was added.
        If lstHerkuenfte.Items.Count > 0 Then lstHerkuenfte.SelectedIndex = 0

        lstHerkuenfte.EndUpdate()
    End Sub
    ''' <summary>
    ''' Fills every edit control from the user, then loads the origins and both logs. _IsLoaded is
    ''' set last, so it stays False if any of these steps throws.
    ''' </summary>
    Private Sub RefreshData()
        With User
            txtAbteilung.Value = .Abteilung
            txtDomainUser.Value = .DomainUser
            txteMail.Value = .EMail
            ' Password fields always start empty and are never filled from the stored user.
            txtKennwort1.Value = ""
            txtKennwort2.Value = ""
            txtLogin.Value = .Login
            txtTelefon.Value = .Telefon
            txtUserName.Value = .UserName
            ' The group is written as the integer string of its enum value, to match the keys that
            ' InitForm used in cboUserGroup.
            cboUserGroup.Value = CStr(CInt(.UserGroup))
            txtUserSQL.Value = .UserSQL
        End With

        RefreshHerkuenfte()
        RefreshEditLog()
        RefreshLoginLog()

        _IsLoaded = True
    End Sub

End Class
