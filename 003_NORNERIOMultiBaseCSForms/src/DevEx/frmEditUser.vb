' Edits a single user account in a dialog and writes the changes back through a clsUser object.
' The GUID_User property picks the record, and the Application setter fills the combo lists and
' button images. On Shown, RefreshData copies the user into the inputs and loads the origin list
' and both log grids, then RefreshDesign applies group defaults, locks and the current view mode.
' Header buttons switch between a rights view and two log views, and the chosen mode is kept as a
' registry setting. Application must be set before the form loads or is shown, since most members
' use _App, and OK saves only after every check passes.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class frmEditUser

#Region "Konstanten"
    ''' <summary>
    ''' Registry section shared by the form's size and position, the stored view mode and, with a
    ''' suffix, the layouts of both log grids.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditUser"
#End Region

#Region "Felder"
    ''' <summary>
    ''' Stays Nothing until the Application property is assigned. Load, Closing and InitForm return
    ''' early while it is Nothing; the data and design methods expect it to be set.
    ''' </summary>
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Held in the standard format produced by FormatGUID_Std; the User property compares against
    ''' it to decide when to rebuild the cached user object.
    ''' </summary>
    Private _GUID_User As String = ""
    ''' <summary>
    ''' Cache for the User property; set to Nothing whenever Application changes so the next access
    ''' builds it again against the new context.
    ''' </summary>
    Private _User As MultiBaseCS.BaseClasses.clsUser = Nothing
    ''' <summary>
    ''' Blocks cboUserGroup_ValueChanged until RefreshData has filled every control, so setting the
    ''' group combo while loading does not run RefreshDesign halfway. ClearData and the Application
    ''' setter reset it to False.
    ''' </summary>
    Private _IsLoaded As Boolean = False
    ''' <summary>
    ''' True only inside KopfknopfDruecken, so the Checked/Unchecked events raised by code are
    ''' ignored by Kopfschaltflaeche_Umschalten.
    ''' </summary>
    Private _SetzeKopfknoepfe As Boolean = False
#End Region

#Region "Felder: Kopfknöpfe"
    ''' <summary>
    ''' Buttons in the header of the Root group. The three mode buttons are check buttons; the
    ''' directory import button and the public directory marker are plain buttons.
    ''' </summary>
    Private _cmdAddUserPublicDirectory As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdOffiziell As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdModeRights As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdModeLoginLog As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdModeEditLog As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
#End Region

#Region "Felder: Knöpfe Herkünfte"
    ''' <summary>
    ''' Buttons in the header of grpHerkuenfte that add one origin, remove the selected origin or
    ''' remove all origins from the user.
    ''' </summary>
    Private _cmdHerkunftAdd As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdHerkunftDelete As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdHerkunftClear As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Builds the clsUser on first access and builds it again whenever its GUID no longer matches
    ''' _GUID_User. After GUID_User is set to another value, the next access therefore discards the
    ''' old instance with any unsaved changes and loads the new record.
    ''' </summary>
    Private ReadOnly Property User() As BaseClasses.clsUser
        Get
            If _User Is Nothing Then
                _User = New BaseClasses.clsUser(_App, _GUID_User)
            End If
            If clsGlobalFunctions.GUID_Equal(_GUID_User, _User.GUID_User) = False Then
                _User = New BaseClasses.clsUser(_App, _GUID_User)
            End If
            Return _User
        End Get
    End Property

    ''' <summary>
    ''' Setting the context drops the cached user, marks the data as not loaded and runs InitForm,
    ''' so assigning it again refills the combo lists and button images.
    ''' </summary>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            _User = Nothing
            _IsLoaded = False
            Call Me.InitForm()
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns the standard format. The setter swaps an empty GUID for a freshly
    ''' generated one, trims the rest, and then clears all inputs through ClearData, which also sets
    ''' _IsLoaded back to False.
    ''' </summary>
    Public Property GUID_User As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_User)
        End Get
        Set(value As String)
            If clsGlobalFunctions.GUID_Empty(value) = True Then
                _GUID_User = clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString)
            Else
                _GUID_User = clsGlobalFunctions.FormatGUID_Std(value.Trim)
            End If
            Call Me.ClearData()
        End Set
    End Property
#End Region

#Region "Initialisierung"
    ''' <summary>
    ''' Header buttons are created here, before any Application is known; their images and
    ''' visibility are set later in InitForm.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()
        ' All buttons start hidden because NeuerKopfknopf sets Visible to False.
        Call Me.Kopfschaltflaechen_Init()
        'Auto-Accept in diesem Dialog deaktivieren
        MyBase.AutoAcceptButton = False

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' A non-Nothing _cmdModeRights means the buttons already exist, so a second call does not add
    ''' duplicate buttons or attach the handlers twice.
    ''' </summary>
    Private Sub Kopfschaltflaechen_Init()
        If _cmdModeRights Is Nothing = False Then Exit Sub

        _cmdAddUserPublicDirectory = Me.NeuerKopfknopf("Benutzer aus öffentlichem Verzeichnis hinzufügen", False)
        _cmdOffiziell = Me.NeuerKopfknopf("Benutzer aus öffentlichem Verzeichnis", False)
        _cmdModeRights = Me.NeuerKopfknopf("Benutzerrechte verwalten", True)
        _cmdModeLoginLog = Me.NeuerKopfknopf("Anmeldeprotokoll", True)
        _cmdModeEditLog = Me.NeuerKopfknopf("Protokoll der Änderungen der Benutzereinstellungen", True)

        Me.Root.CustomHeaderButtons.Add(_cmdAddUserPublicDirectory)
        Me.Root.CustomHeaderButtons.Add(_cmdOffiziell)
        Me.Root.CustomHeaderButtons.Add(_cmdModeRights)
        Me.Root.CustomHeaderButtons.Add(_cmdModeLoginLog)
        Me.Root.CustomHeaderButtons.Add(_cmdModeEditLog)
        ' One click handler serves every Root header button, and checking and unchecking both go
        ' to the same toggle handler.
        AddHandler Me.Root.CustomButtonClick, AddressOf Kopfschaltflaeche_Click
        AddHandler Me.Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Umschalten
        AddHandler Me.Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Umschalten

        ' The origin buttons use the same factory but are added to grpHerkuenfte and get their own
        ' click handler.
        _cmdHerkunftAdd = Me.NeuerKopfknopf("Herkunft hinzufügen", False)
        _cmdHerkunftDelete = Me.NeuerKopfknopf("Ausgewählte Herkunft entfernen", False)
        _cmdHerkunftClear = Me.NeuerKopfknopf("Alle Herkünfte entfernen", False)

        Me.grpHerkuenfte.CustomHeaderButtons.Add(_cmdHerkunftAdd)
        Me.grpHerkuenfte.CustomHeaderButtons.Add(_cmdHerkunftDelete)
        Me.grpHerkuenfte.CustomHeaderButtons.Add(_cmdHerkunftClear)
        AddHandler Me.grpHerkuenfte.CustomButtonClick, AddressOf Herkunftsschaltflaeche_Click
    End Sub

    ''' <summary>
    ''' Creates a hidden, image-only button whose text serves as both caption and tooltip; with
    ''' Umschalter True it gets the check-button style so it stays pressed.
    ''' </summary>
    Private Function NeuerKopfknopf(Hinweis As String, Umschalter As Boolean) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        Dim oKnopf As New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        With oKnopf
            .Caption = Hinweis
            .ToolTip = Hinweis
            .UseCaption = False
            .UseImage = True
            .Visible = False
            If Umschalter = True Then
                .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
            End If
        End With
        Return oKnopf
    End Function

    ''' <summary>
    ''' Setting Checked raises CustomButtonChecked or CustomButtonUnchecked. The flag makes
    ''' Kopfschaltflaeche_Umschalten ignore that event; without it, RefreshDesign would reach itself
    ''' again through the handler for every button it presses.
    ''' </summary>
    Private Sub KopfknopfDruecken(Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Gedrueckt As Boolean)
        If Knopf Is Nothing = True Then Exit Sub

        _SetzeKopfknoepfe = True
        Knopf.Checked = Gedrueckt
        _SetzeKopfknoepfe = False
    End Sub
#End Region

#Region "Initialisierung: Kopfknöpfe"
    ''' <summary>
    ''' Only the directory import button and the public directory marker react to clicks; the mode
    ''' buttons are handled on check and uncheck.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing = True Then Exit Sub
        If e.Button Is Nothing = True Then Exit Sub

        If e.Button Is _cmdAddUserPublicDirectory Then
            Call Me.BenutzerAusVerzeichnis()
        End If

        If e.Button Is _cmdOffiziell Then
            Call Me.OffiziellerBenutzerHinweis()
        End If
    End Sub

    ''' <summary>
    ''' Checking and unchecking a mode button both select that button's mode. Clicking the already
    ''' pressed rights button raises Unchecked, Modus stays UserRights, and RefreshDesign presses it
    ''' again, so one mode button stays pressed.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Umschalten(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If _SetzeKopfknoepfe = True Then Exit Sub
        If e Is Nothing = True Then Exit Sub
        If e.Button Is Nothing = True Then Exit Sub

        If e.Button Is _cmdModeRights Then
            ' The setter writes the mode to the registry, and RefreshDesign reads it back through
            ' the getter to choose the visible groups.
            Me.Modus = eModus.UserRights
            Call Me.RefreshDesign()
        ElseIf e.Button Is _cmdModeLoginLog Then
            Me.Modus = eModus.UserLoginLogs
            Call Me.RefreshDesign()
        ElseIf e.Button Is _cmdModeEditLog Then
            Me.Modus = eModus.UserEditLogs
            Call Me.RefreshDesign()
        End If
    End Sub

    ''' <summary>
    ''' Sends each origin header button to its action; each action ends by rebuilding the origin
    ''' list.
    ''' </summary>
    Private Sub Herkunftsschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing = True Then Exit Sub
        If e.Button Is Nothing = True Then Exit Sub

        If e.Button Is _cmdHerkunftAdd Then
            Call Me.HerkunftHinzufuegen()

        ElseIf e.Button Is _cmdHerkunftDelete Then
            Call Me.HerkunftEntfernen()

        ElseIf e.Button Is _cmdHerkunftClear Then
            Call Me.HerkuenfteLeeren()

        End If
    End Sub
#End Region

#Region "Initialisierung: Eingabefelder etc."
    ''' <summary>
    ''' Returns UserRights while no context exists, for non-server applications and when login is
    ''' not used, so the log views appear only where the mode buttons are visible. Otherwise it
    ''' reads the stored setting with default "1", for example a stored "3" gives UserEditLogs.
    ''' </summary>
    Private Property Modus() As eModus
        Get ' Nicht abrufen, wenn noch keine Instanz da ist.
            If _App Is Nothing = True Then Return eModus.UserRights
            If _App.Version.AppType <> BaseClasses.clsEnums.eAppType.Server Then Return eModus.UserRights
            If Application.Optionen.UserManagementSettings.UseLogin = False Then Return eModus.UserRights
            ' A stored number outside 1 to 3 still converts to eModus, but then no Case in
            ' RefreshDesign matches it, and the group visibility stays as it was.
            Return CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Modus", "1")), eModus)
        End Get
        Set(value As eModus)
            ' Stored as the enum's integer text, for example UserLoginLogs is saved as "2".
            Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Modus", CStr(CInt(value)))
        End Set
    End Property

    ''' <summary>
    ''' Fills the combo lists and assigns the header button images; it depends on _App and does
    ''' nothing until Application is set.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing = True Then Exit Sub

        Me.Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Icon_BenutzerGruppe_Neu)

        ' Each item value is the row limit saved as MaxListe; the value 0 is the entry labelled
        ' for all records.
        With Me.cboListCount
            .Clear()
            .AddItem(0, "Alle Datensätze", "", Nothing)
            .AddItem(100, "100", "", Nothing)
            .AddItem(1000, "1000", "", Nothing)
            .AddItem(2000, "2000", "", Nothing)
            .AddItem(5000, "5000", "", Nothing)
            .AddItem(10000, "10000", "", Nothing)
            .AddItem(25000, "25000", "", Nothing)
            .AddItem(50000, "50000", "", Nothing)
            .AddItem(100000, "100000", "", Nothing)
        End With

        With Me.cboUserGroup
            .Clear()
            ' Kept unsorted so the groups appear from the database administrator down to user
            ' management, in the order of the calls below.
            .IsSorted = False 'Reihenfolge wie im Code
            .AddItem(CInt(eUserGroup.DatenbankAdmin_4), "Datenbankadministrator", "", Nothing)
            .AddItem(CInt(eUserGroup.Admin_3), "Administrator", "", Nothing)
            .AddItem(CInt(eUserGroup.Erfasser_2), "Erfasser", "", Nothing)
            .AddItem(CInt(eUserGroup.Gast_1), "Gast", "", Nothing)
            .AddItem(CInt(eUserGroup.Benutzerverwaltung_0), "Benutzerverwaltung", "", Nothing)
        End With

        With Me.cboHerkunftModus
            .Clear()
            ' Adds one entry for each eModeHerkunft value, using its enum description as the text.
            For Each eHerkunftModus As BaseClasses.clsEnums.eModeHerkunft In [Enum].GetValues(GetType(BaseClasses.clsEnums.eModeHerkunft))
                .AddItem(CInt(eHerkunftModus), BaseClasses.clsEnums.GetEnumDescription(eHerkunftModus), "", Nothing)
            Next eHerkunftModus
        End With

        ' Logins may contain ASCII letters, German umlauts and ß, digits, underscore, dot and
        ' space.
        Me.txtLogin.AllowedChars = "abcdefghijlkmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789äöüÄÖÜß_. "

        Me._cmdHerkunftAdd.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Toolbar_AddNew)
        Me._cmdHerkunftDelete.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Toolbar_Delete)
        Me._cmdHerkunftClear.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Toolbar_Clean)

        Me._cmdHerkunftAdd.Visible = True
        Me._cmdHerkunftDelete.Visible = True
        Me._cmdHerkunftClear.Visible = True

        Me._cmdAddUserPublicDirectory.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.UserRightCategorie_Seperator)
        Me._cmdOffiziell.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.UserRightCategorie_SepOffBenutzer)
        Me._cmdModeRights.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Window_Rechte)
        Me._cmdModeLoginLog.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Window_LogBenutzerAnmeldung)
        Me._cmdModeEditLog.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Window_LogBenutzerAenderungen)

        ' The mode buttons are shown only for a server application with login enabled, the same
        ' condition the Modus getter uses, so a hidden button never leaves a log view active.
        Me._cmdModeRights.Visible = False
        Me._cmdModeLoginLog.Visible = False
        Me._cmdModeEditLog.Visible = False

        If _App.Version.AppType = BaseClasses.clsEnums.eAppType.Server Then
            If Me.Application.Optionen.UserManagementSettings.UseLogin = True Then
                Me._cmdModeRights.Visible = True
                Me._cmdModeLoginLog.Visible = True
                Me._cmdModeEditLog.Visible = True
            End If
        End If
    End Sub
#End Region

#Region "Initialisierung: Daten"
    ''' <summary>
    ''' A user whose ID_User is 0 is treated as new; OK then requires a name, a login and a
    ''' password.
    ''' </summary>
    Private ReadOnly Property IstNeu As Boolean
        Get
            Return Me.User.ID_User = 0
        End Get
    End Property

    ''' <summary>
    ''' RefreshData must run before RefreshDesign, because RefreshDesign reads the group from
    ''' cboUserGroup and writes it into the user object. Both branches pass the same new-user title;
    ''' only the edit branch passes the user name.
    ''' </summary>
    Private Sub frmEditUser_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.IstNeu = True Then
            Call Me.BearbeitungTitelSetzen(Me.Root, "Benutzer",
                                           "Neuer Benutzer",
                                           True, "")
        Else
            Call Me.BearbeitungTitelSetzen(Me.Root, "Benutzer",
                                           "Neuer Benutzer",
                                           False,
                                           Me.User.UserName)
        End If
        Call Me.RefreshData()
        Call Me.RefreshDesign()
        Me.txtLogin.Focus()
    End Sub

    ''' <summary>
    ''' Restores size and position saved under cRegistryName, falling back to the current size,
    ''' centered on screen and in normal state.
    ''' </summary>
    Private Sub frmEditUser_Load(sender As Object, e As EventArgs) Handles Me.Load
        If _App Is Nothing = True Then Exit Sub
        Call _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName,
                                                 Me.Width, Me.Height, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
    End Sub

    ''' <summary>
    ''' Counterpart to Load: stores the window state under the same registry name when the form
    ''' closes.
    ''' </summary>
    Private Sub frmEditUser_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If _App Is Nothing = True Then Exit Sub
        Call _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Loads at most 10000 change records for this user, newest first. It joins tblUser on the
    ''' editing user's GUID to show who made each change, and picks the row-limit syntax by database
    ''' system: ROWNUM for Oracle, LIMIT for MySQL and PostgreSQL, TOP for the rest.
    ''' </summary>
    Private Sub RefreshEditLog()
        Dim oStb As New System.Text.StringBuilder
        Dim oDS As DataSet

        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                ' The ordering sits inside the subquery so that ROWNUM keeps the 10000 newest rows
                ' rather than any 10000 rows.
                oStb.Append("SELECT * FROM " &
                            "(SELECT FieldName AS FieldName, ValueOld AS ValueOld, ValueNew AS ValueNew," &
                            " ChangeDate AS Datum," &
                            " tblUserLog.DomainUser AS DomainUser," &
                            " tblUser.UserName AS UserName," &
                            " tblUser.Login AS Login" &
                            " FROM tblUserLog LEFT OUTER JOIN tblUser" &
                            " ON tblUserLog.GUID_UserEdit=tblUser.GUID_User" &
                            " WHERE tblUserLog.GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) &
                            " ORDER BY ChangeDate DESC) A" &
                            " WHERE ROWNUM <= 10000")

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                oStb.Append("SELECT FieldName AS FieldName, ValueOld AS ValueOld, ValueNew AS ValueNew," &
                            " ChangeDate AS Datum," &
                            " tblUserLog.DomainUser AS DomainUser," &
                            " tblUser.UserName AS UserName," &
                            " tblUser.Login AS Login" &
                            " FROM tblUserLog" &
                            " LEFT OUTER JOIN tblUser" &
                            " ON tblUserLog.GUID_UserEdit=tblUser.GUID_User" &
                            " WHERE tblUserLog.GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) &
                            " ORDER BY ChangeDate DESC" &
                            " LIMIT 10000")

            Case Else
                oStb.Append("SELECT TOP 10000 FieldName AS FieldName, ValueOld AS ValueOld, ValueNew AS ValueNew," &
                            " ChangeDate AS Datum," &
                            " tblUserLog.DomainUser AS DomainUser," &
                            " tblUser.UserName AS UserName," &
                            " tblUser.Login AS Login" &
                            " FROM tblUserLog" &
                            " LEFT OUTER JOIN tblUser" &
                            " ON tblUserLog.GUID_UserEdit=tblUser.GUID_User" &
                            " WHERE tblUserLog.GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) &
                            " ORDER BY ChangeDate DESC")
        End Select

        ' If the query returns no dataset or no table, the grid is left as it was, which after
        ' ClearData means empty.
        oDS = Me.Application.Database.GetDataset(oStb.ToString)

        If oDS Is Nothing = True Then Exit Sub
        If oDS.Tables.Count = 0 Then Exit Sub

        ' Where the editor has no user name, the login is shown instead, for example an empty
        ' UserName with Login "abc" shows "abc"; afterwards the Login column is dropped so only
        ' one editor column remains.
        For Each oRow As DataRow In oDS.Tables(0).Rows
            If clsGlobalFunctions.NZ(oRow.Item("UserName"), "").ToString.Trim = "" Then
                oRow.Item("UserName") = clsGlobalFunctions.NZ(oRow.Item("Login"), "").ToString.Trim
            End If
        Next oRow
        oDS.Tables(0).Columns.Remove("Login")

        ' Grid options are applied again on every refresh, before the captions and widths, so
        ' changed view settings take effect.
        Call Me.SetGridOptions()
        Me.GridGroupingControlEditLogs.ColumnCaptions.Clear()
        Me.GridGroupingControlEditLogs.ColumnCaptions.Add("Datum", "Datum & Uhrzeit")
        Me.GridGroupingControlEditLogs.ColumnCaptions.Add("DomainUser", "Windows-Benutzername")
        Me.GridGroupingControlEditLogs.ColumnCaptions.Add("UserName", "Benutzer")
        Me.GridGroupingControlEditLogs.ColumnCaptions.Add("FieldName", "Eigenschaft")
        Me.GridGroupingControlEditLogs.ColumnCaptions.Add("ValueOld", "Alter Wert")
        Me.GridGroupingControlEditLogs.ColumnCaptions.Add("ValueNew", "Neuer Wert")

        ' Fixed and minimum width of 141 keep the date-and-time column from being narrowed by the
        ' automatic column widths.
        Me.GridGroupingControlEditLogs.FixedColumnWidths_Set("Datum", 141)
        Me.GridGroupingControlEditLogs.MinimumColumnWidths_Set("Datum", 141)

        Call Me.GridGroupingControlEditLogs.SetDataSource(oDS.Tables(0), True, True)
    End Sub

    ''' <summary>
    ''' Loads at most 10000 login records for this user, newest first, with the same dialect split
    ''' as RefreshEditLog. An empty Aktion column is selected so that each row can be filled in with
    ''' a readable action afterwards.
    ''' </summary>
    Private Sub RefreshLoginLog()
        Dim oStb As New System.Text.StringBuilder
        Dim oDS As DataSet

        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                oStb.Append("SELECT * FROM " &
                            "(SELECT CAST(NULL AS VARCHAR2(50)) AS Aktion, ID_Action AS ID_Action," &
                            " Date_Action AS Datum, DomainUser AS DomainUser, MaschineName AS MaschineName" &
                            " FROM tblUserLogin" &
                            " WHERE GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) &
                            " ORDER BY Date_Action DESC) A" &
                            " WHERE ROWNUM <= 10000")

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                oStb.Append("SELECT '' AS Aktion, ID_Action AS ID_Action," &
                            " Date_Action AS Datum, DomainUser AS DomainUser, MaschineName AS MaschineName" &
                            " FROM tblUserLogin" &
                            " WHERE GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) &
                            " ORDER BY Date_Action DESC" &
                            " LIMIT 10000")

            Case Else
                oStb.Append("SELECT TOP 10000 '' AS Aktion, ID_Action AS ID_Action," &
                            " Date_Action AS Datum, DomainUser AS DomainUser, MaschineName AS MaschineName" &
                            " FROM tblUserLogin" &
                            " WHERE GUID_User=" & clsGlobalFunctions.FormatGUID(Me.GUID_User, _App.Database.OLEDBConnection, ",", True) &
                            " ORDER BY Date_Action DESC")
        End Select

        oDS = Me.Application.Database.GetDataset(oStb.ToString)

        If oDS Is Nothing = True Then Exit Sub
        If oDS.Tables.Count = 0 Then Exit Sub

        ' Action 1 becomes Anmelden, 2 becomes Abmelden, and any other code is shown as its
        ' number, with a null code shown as 0; then the ID_Action column is removed.
        For Each oRow As DataRow In oDS.Tables(0).Rows
            Select Case CInt(clsGlobalFunctions.NZ(oRow.Item("ID_Action"), 0))
                Case 1
                    oRow.Item("Aktion") = "Anmelden"
                Case 2
                    oRow.Item("Aktion") = "Abmelden"
                Case Else
                    oRow.Item("Aktion") = clsGlobalFunctions.NZ(oRow.Item("ID_Action"), 0)
            End Select
        Next oRow
        oDS.Tables(0).Columns.Remove("ID_Action")

        Call Me.SetGridOptions()
        Me.GridGroupingControlLoginLogs.ColumnCaptions.Clear()
        Me.GridGroupingControlLoginLogs.ColumnCaptions.Add("Datum", "Datum & Uhrzeit")
        Me.GridGroupingControlLoginLogs.ColumnCaptions.Add("DomainUser", "Windows-Benutzername")
        Me.GridGroupingControlLoginLogs.ColumnCaptions.Add("MaschineName", "Rechnername")

        ' Aktion has no caption entry, so it keeps its column name as header; its width is fixed
        ' at 80.
        Me.GridGroupingControlLoginLogs.FixedColumnWidths_Set("Aktion", 80)
        Me.GridGroupingControlLoginLogs.MinimumColumnWidths_Set("Aktion", 80)

        Me.GridGroupingControlLoginLogs.FixedColumnWidths_Set("Datum", 141)
        Me.GridGroupingControlLoginLogs.MinimumColumnWidths_Set("Datum", 141)

        Call Me.GridGroupingControlLoginLogs.SetDataSource(oDS.Tables(0), True, True)
    End Sub

    ''' <summary>
    ''' Both grids get the same read-only, filterless settings from the application options; the
    ''' different registry names keep each grid's saved layout separate.
    ''' </summary>
    Private Sub SetGridOptions()
        With Me.GridGroupingControlEditLogs
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName & "_GridGroupingControlEditLogs"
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

        With Me.GridGroupingControlLoginLogs
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName & "_GridGroupingControlLoginLogs"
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
    ''' Rebuilds the origin list from the user's assigned origins. A user with an empty origin gets
    ''' a placeholder entry tagged with the empty GUID, and the names of the others come from
    ''' tblHerkunft through the user's IN list. Rows with a blank name or GUID are skipped, and the
    ''' list is refreshed once inside BeginUpdate and EndUpdate.
    ''' </summary>
    Private Sub RefreshHerkuenfte()
        Dim oHerkuenfteDS As DataSet
        Dim oItem As NORNERIO.Standard.Controls.DevEx.ListItem

        Me.lstHerkuenfte.BeginUpdate()
        Me.lstHerkuenfte.Items.Clear()

        If Me.User.Herkunft_HasItems = True Then
            ' The empty GUID tag lets HerkunftEntfernen remove the placeholder entry in the same
            ' way as a real origin.
            If Me.User.Herkunft_Contains_Empty = True Then Me.lstHerkuenfte.Items.Add(New NORNERIO.Standard.Controls.DevEx.ListItem("- ohne Herkunftsangabe -") With {.Tag = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)})

            ' Runs only when Herkunft_HasItems is True; the IN list text comes straight from the
            ' user object.
            oHerkuenfteDS = _App.Database.GetDataset("SELECT Herkunft AS Herkunft, GUID_Herkunft AS GUID_Herkunft" &
                                                     " FROM tblHerkunft" &
                                                     " WHERE GUID_Herkunft IN (" & Me.User.Herkunft_GUID_Herkunft_IN_SQL & ")")

            If oHerkuenfteDS Is Nothing = False Then
                If oHerkuenfteDS.Tables.Count > 0 Then
                    For Each oRow As DataRow In oHerkuenfteDS.Tables(0).Rows
                        If clsGlobalFunctions.NZ(oRow.Item("Herkunft"), "").ToString.Trim = "" Then
                            'nichts
                        ElseIf clsGlobalFunctions.NZ(oRow.Item("GUID_Herkunft"), "").ToString.Trim = "" Then
                            'nichts
                        Else
                            oItem = New NORNERIO.Standard.Controls.DevEx.ListItem(clsGlobalFunctions.NZ(oRow.Item("Herkunft"), "").ToString.Trim)
                            ' The tag holds the GUID in standard format; HerkunftEntfernen passes
                            ' it to Herkunft_Remove.
                            oItem.Tag = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(oRow.Item("GUID_Herkunft"), "").ToString.Trim)
                            Me.lstHerkuenfte.Items.Add(oItem)
                        End If
                    Next oRow
                End If
            End If
        End If

        ' Preselecting the first entry gives the delete button a target without a click.
        If Me.lstHerkuenfte.Items.Count > 0 Then Me.lstHerkuenfte.SelectedIndex = 0

        Me.lstHerkuenfte.EndUpdate()
    End Sub

    ''' <summary>
    ''' Gibt die neuen Daten im Fenster aus.
    ''' </summary>
    Private Sub RefreshData()
        ' Copies every user field into its control. Combo values are set as the numeric text of
        ' the stored value, and both password fields are always emptied, so the stored password is
        ' never shown and an empty field on OK means no change.
        With Me.User
            'Datenansicht konstruieren (alle Eingabefelder befüllen)
            Me.txtAbteilung.Value = .Abteilung
            Me.txtDomainUser.Value = .DomainUser
            Me.txteMail.Value = .EMail
            Me.txtKennwort1.Value = ""
            Me.txtKennwort2.Value = ""
            Me.txtLogin.Value = .Login
            Me.txtTelefon.Value = .Telefon
            Me.txtUserName.Value = .UserName
            Me.cboUserGroup.Value = CStr(CInt(.UserGroup))
            Me.txtUserSQL.Value = .UserSQL

            Me.chkChangePWD.Checked = .ChangePWD
            Me.chkExport.Checked = .Export
            Me.chkExportMBCS.Checked = .ExportMBCS
            Me.chkFFHMonitoring.Checked = .FFHMonitoring
            Me.chkImport.Checked = .Import
            Me.chkNoIntern.Checked = .NoIntern
            Me.chkNoFalse.Checked = .NoFalse
            Me.chkOnlyProtected.Checked = .OnlyProtect
            Me.chkSQLSelect.Checked = .SQLSelect
            Me.chkSQLUpdate.Checked = .SQLUpdate

            Me.cboListCount.Value = CStr(.MaxListe)
            Me.cboHerkunftModus.Value = CStr(CInt(.Herkunft_Mode))

            Me.chkDisableUserSQL.Checked = .CanDisableUserSQL
            Me.chkDisableHerausgabe.Checked = .CanDisableHerausgabe
            Me.chkEditKorrekturItems.Checked = .EditKorrekturItems
        End With

        ' The origin list and both logs are reloaded here, so every RefreshData call also runs
        ' both log queries.
        Call Me.RefreshHerkuenfte()
        Call Me.RefreshEditLog()
        Call Me.RefreshLoginLog()
        ' Set only after all controls are filled, so the group combo's ValueChanged raised above
        ' did not trigger RefreshDesign.
        _IsLoaded = True
    End Sub
#End Region

#Region "Design"
    ''' <summary>
    ''' Applies all editing rules for the group chosen in the combo. Each
    ''' GetUserGroupDefaultRightsData result of -1 leaves the matching control editable with its
    ''' current value; any other result forces the value and locks the control. For example, 0
    ''' leaves the box unchecked and disabled, and 1 leaves it checked and disabled. Fixed rights,
    ''' the admin account and public directory users then add further locks.
    ''' </summary>
    Private Sub RefreshDesign()
        Dim oGruppe As eUserGroup
        Dim iValue As Integer

        oGruppe = CType(CInt(Me.cboUserGroup.Value), eUserGroup)

        ' The chosen group is written into the in-memory user at once, before OK; Cancel closes
        ' without Store, so the change is not saved.
        Me.User.UserGroup = oGruppe

        ' Every call first resets the controls to editable so that locks from a previously chosen
        ' group do not remain.
        Me.txtUserName.IsReadOnly = False
        Me.txtLogin.IsReadOnly = False
        Me.cboUserGroup.IsReadOnly = False
        Me.cboListCount.IsReadOnly = False
        Me.cboListCount.Enabled = True
        ' The origin mode combo starts locked and is unlocked only when the UseHerkuenfte default
        ' below returns -1.
        Me.cboHerkunftModus.IsReadOnly = True
        Me.cboHerkunftModus.Enabled = False

        Me.chkNoFalse.Enabled = True
        Me.chkChangePWD.Enabled = True
        Me.chkSQLSelect.Enabled = True
        Me.chkSQLUpdate.Enabled = True
        Me.chkDisableUserSQL.Enabled = True
        Me.txtUserSQL.Enabled = True

        'admin-Nutzer: Name, Login und Gruppe sperren
        If Me.User.Login.Trim.ToLower = "admin" Then
            Me.txtLogin.IsReadOnly = True
            Me.txtUserName.IsReadOnly = True
            Me.cboUserGroup.IsReadOnly = True
        End If

        ' First of thirteen lookups that follow the same pattern: a value above -1 is forced into
        ' the control and locks it.
        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.DisableHerausgabe)
        If iValue > -1 Then
            Me.chkDisableHerausgabe.Checked = CBool(iValue)
            Me.chkDisableHerausgabe.Enabled = False
        Else
            Me.chkDisableHerausgabe.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.EditKorrekturItems)
        If iValue > -1 Then
            Me.chkEditKorrekturItems.Checked = CBool(iValue)
            Me.chkEditKorrekturItems.Enabled = False
        Else
            Me.chkEditKorrekturItems.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.Export)
        If iValue > -1 Then
            Me.chkExport.Checked = CBool(iValue)
            Me.chkExport.Enabled = False
        Else
            Me.chkExport.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.ExportMBCS)
        If iValue > -1 Then
            Me.chkExportMBCS.Checked = CBool(iValue)
            Me.chkExportMBCS.Enabled = False
        Else
            Me.chkExportMBCS.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.Import)
        If iValue > -1 Then
            Me.chkImport.Checked = CBool(iValue)
            Me.chkImport.Enabled = False
        Else
            Me.chkImport.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.FFHMonitoring)
        If iValue > -1 Then
            Me.chkFFHMonitoring.Checked = CBool(iValue)
            Me.chkFFHMonitoring.Enabled = False
        Else
            Me.chkFFHMonitoring.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.NoIntern)
        If iValue > -1 Then
            Me.chkNoIntern.Checked = CBool(iValue)
            Me.chkNoIntern.Enabled = False
        Else
            Me.chkNoIntern.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.NoFalse)
        If iValue > -1 Then
            Me.chkNoFalse.Checked = CBool(iValue)
            Me.chkNoFalse.Enabled = False
        Else
            Me.chkNoFalse.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.OnlyProtected)
        If iValue > -1 Then
            Me.chkOnlyProtected.Checked = CBool(iValue)
            Me.chkOnlyProtected.Enabled = False
        Else
            Me.chkOnlyProtected.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.SQLUpdate)
        If iValue > -1 Then
            Me.chkSQLUpdate.Checked = CBool(iValue)
            Me.chkSQLUpdate.Enabled = False
        Else
            Me.chkSQLUpdate.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.SQLSelect)
        If iValue > -1 Then
            Me.chkSQLSelect.Checked = CBool(iValue)
            Me.chkSQLSelect.Enabled = False
        Else
            Me.chkSQLSelect.Enabled = True
        End If

        ' Here the default is not a flag but an eModeHerkunft value, written into the combo as its
        ' number text.
        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.UseHerkuenfte)
        If iValue > -1 Then
            Me.cboHerkunftModus.IsReadOnly = True
            Me.cboHerkunftModus.Enabled = False
            Me.cboHerkunftModus.Value = CStr(iValue)
        Else
            Me.cboHerkunftModus.IsReadOnly = False
            Me.cboHerkunftModus.Enabled = True
        End If

        iValue = _App.User.GetUserGroupDefaultRightsData(oGruppe, eUserGroupDefaultData.ChangePWD)
        If iValue > -1 Then
            Me.chkChangePWD.Checked = CBool(iValue)
            Me.chkChangePWD.Enabled = False
        Else
            Me.chkChangePWD.Enabled = True
        End If

        ' The user-management group is fixed to a list limit of 100, cannot edit origins or the
        ' user SQL, and has the SQL-disable option unchecked. Every other group gets these
        ' controls back.
        Select Case oGruppe
            Case eUserGroup.Benutzerverwaltung_0
                Me.cboListCount.Value = CStr(100)
                Me.cboListCount.Enabled = False
                Me._cmdHerkunftAdd.Enabled = False
                Me._cmdHerkunftClear.Enabled = False
                Me._cmdHerkunftDelete.Enabled = False

                Me.txtUserSQL.IsReadOnly = True
                Me.chkDisableUserSQL.Checked = False
                Me.chkDisableUserSQL.Enabled = False
            Case Else
                Me.cboListCount.Enabled = True
                Me._cmdHerkunftAdd.Enabled = True
                Me._cmdHerkunftClear.Enabled = True
                Me._cmdHerkunftDelete.Enabled = True

                Me.txtUserSQL.IsReadOnly = False
                Me.chkDisableUserSQL.Enabled = True
        End Select

        ' When the rights are fixed, the stored user values replace the group defaults set above
        ' and all fifteen rights controls are disabled, whatever the group returned.
        If Me.User.RechteFestgelegt = True Then
            With Me.User
                Me.chkChangePWD.Checked = .ChangePWD
                Me.chkExport.Checked = .Export
                Me.chkExportMBCS.Checked = .ExportMBCS
                Me.chkFFHMonitoring.Checked = .FFHMonitoring
                Me.chkImport.Checked = .Import
                Me.chkNoIntern.Checked = .NoIntern
                Me.chkNoFalse.Checked = .NoFalse
                Me.chkOnlyProtected.Checked = .OnlyProtect
                Me.chkSQLSelect.Checked = .SQLSelect
                Me.chkSQLUpdate.Checked = .SQLUpdate
                Me.chkDisableUserSQL.Checked = .CanDisableUserSQL
                Me.chkDisableHerausgabe.Checked = .CanDisableHerausgabe
                Me.chkEditKorrekturItems.Checked = .EditKorrekturItems
                Me.cboListCount.Value = CStr(.MaxListe)
                Me.cboHerkunftModus.Value = CStr(CInt(.Herkunft_Mode))
            End With

            For Each ct In New System.Windows.Forms.Control() {Me.chkChangePWD,
                                                               Me.chkExport, Me.chkExportMBCS, Me.chkFFHMonitoring,
                                                               Me.chkImport, Me.chkNoIntern, Me.chkNoFalse,
                                                               Me.chkOnlyProtected, Me.chkSQLSelect, Me.chkSQLUpdate,
                                                               Me.chkDisableUserSQL, Me.chkDisableHerausgabe, Me.chkEditKorrekturItems,
                                                               Me.cboListCount, Me.cboHerkunftModus}
                ct.Enabled = False
            Next ct
        End If

        ' Importing from the public directory is offered only while the user is unsaved, the same
        ' condition BenutzerAusVerzeichnis checks.
        Me._cmdAddUserPublicDirectory.Visible = Me.User.ID_User = 0

        ' The name field's final state is set here and replaces the earlier settings: it is
        ' read-only for the admin login and for users whose ID_Owner is 1511, the value
        ' BenutzerAusVerzeichnis assigns.
        Dim bAdminUser As Boolean = Me.User.Login.Trim.ToLower = "admin"
        Dim bGlobalUser As Boolean = Me.User.ID_Owner = 1511
        Me.txtUserName.IsReadOnly = If(bAdminUser, True, bGlobalUser)

        ' Becomes True as soon as any of the thirteen group defaults is fixed; it only decides
        ' whether the hint about group-locked rights appears.
        Dim bKeineRechte As Boolean = False
        For Each iRecht As eUserGroupDefaultData In {eUserGroupDefaultData.DisableHerausgabe,
                                                     eUserGroupDefaultData.EditKorrekturItems,
                                                     eUserGroupDefaultData.Export,
                                                     eUserGroupDefaultData.ExportMBCS,
                                                     eUserGroupDefaultData.Import,
                                                     eUserGroupDefaultData.FFHMonitoring,
                                                     eUserGroupDefaultData.NoIntern,
                                                     eUserGroupDefaultData.NoFalse,
                                                     eUserGroupDefaultData.OnlyProtected,
                                                     eUserGroupDefaultData.SQLUpdate,
                                                     eUserGroupDefaultData.SQLSelect,
                                                     eUserGroupDefaultData.UseHerkuenfte,
                                                     eUserGroupDefaultData.ChangePWD}
            If _App.User.GetUserGroupDefaultRightsData(oGruppe, iRecht) > -1 Then
                bKeineRechte = True
                Exit For
            End If
        Next iRecht

        ' The hint sentences are joined with spaces; the first argument to KeinRechtAnzeigen is
        ' True only when no sentence applies. For an admin user the public-directory sentence is
        ' left out, since the admin sentence already covers the name.
        Dim lstHinweis As New List(Of String)
        If bAdminUser Then lstHinweis.Add("Name, Login und Gruppe des Benutzers ""admin"" sind fest.")
        If bGlobalUser Then
            If bAdminUser = False Then lstHinweis.Add("Der Name stammt aus dem öffentlichen Verzeichnis und ist gesperrt.")
        End If
        If Me.User.RechteFestgelegt = True Then
            lstHinweis.Add("Diese Ausgabe kennt keine Benutzerrechte; die Rechte sind fest.")
        ElseIf bKeineRechte Then
            lstHinweis.Add("Gesperrte Rechte gibt die Benutzergruppe vor.")
        End If
        MyBase.KeinRechtAnzeigen(lstHinweis.Count = 0, String.Join(" ", lstHinweis), "", True)

        ' The public directory marker is shown and pressed only for ID_Owner 1511, and hidden for
        ' every other owner value, including 0 and below.
        If Me.User.ID_Owner > 0 Then
            If Me.User.ID_Owner = 1511 Then
                Call KopfknopfDruecken(Me._cmdOffiziell, True)
                Me._cmdOffiziell.Visible = True
            Else
                Me._cmdOffiziell.Visible = False
            End If
        Else
            Me._cmdOffiziell.Visible = False
        End If

        ' Shows the groups for the stored mode and presses only its button; the presses go through
        ' KopfknopfDruecken so that the toggle handler does not fire again.
        Select Case Me.Modus
            Case eModus.UserRights
                Call Me.RechteSpalteZeigen(True, False, False)
                Call Me.KopfknopfDruecken(Me._cmdModeRights, True)
                Call Me.KopfknopfDruecken(Me._cmdModeLoginLog, False)
                Call Me.KopfknopfDruecken(Me._cmdModeEditLog, False)
            Case eModus.UserEditLogs
                Call Me.RechteSpalteZeigen(False, False, True)
                Call Me.KopfknopfDruecken(Me._cmdModeRights, False)
                Call Me.KopfknopfDruecken(Me._cmdModeLoginLog, False)
                Call Me.KopfknopfDruecken(Me._cmdModeEditLog, True)
            Case eModus.UserLoginLogs
                Call Me.RechteSpalteZeigen(False, True, False)
                Call Me.KopfknopfDruecken(Me._cmdModeRights, False)
                Call Me.KopfknopfDruecken(Me._cmdModeLoginLog, True)
                Call Me.KopfknopfDruecken(Me._cmdModeEditLog, False)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the rights and origin groups together, or one log group, and then trims the outer
    ''' spacing so the visible groups fill grpRechts without a gap. All four groups first get
    ''' grpBenutzer's spacing. The top spacing of the first visible group then shrinks by its Y
    ''' offset, and the bottom spacing of the last by the height left below it. Example: with a top
    ''' spacing of 10, a first group at Y 4 gets a top of 6, and one at Y 15 gets 0, because
    ''' Math.Max stops at zero.
    ''' </summary>
    Private Sub RechteSpalteZeigen(Rechte As Boolean, Anmeldungen As Boolean, Aenderungen As Boolean)
        Dim aeGruppen As DevExpress.XtraLayout.LayoutControlGroup() = New DevExpress.XtraLayout.LayoutControlGroup() {
            Me.grpRechte, Me.grpHerkuenfte, Me.grpLoginLogs, Me.grpEditLogs
        }
        Dim udtAbstand As DevExpress.XtraLayout.Utils.Padding = Me.grpBenutzer.Spacing

        Me.LayoutMain.BeginUpdate()
        Try
            Me.grpRechte.Visibility = Sichtbarkeit(Rechte)
            Me.grpHerkuenfte.Visibility = Sichtbarkeit(Rechte)
            Me.grpLoginLogs.Visibility = Sichtbarkeit(Anmeldungen)
            Me.grpEditLogs.Visibility = Sichtbarkeit(Aenderungen)

            ' Resetting every group, hidden ones included, undoes the trims of an earlier call so
            ' that repeated mode switches do not add up.
            For Each grpItem In aeGruppen
                grpItem.Spacing = udtAbstand
            Next grpItem

        Finally
            Me.LayoutMain.EndUpdate()
        End Try

        'Teste auf Lücken
        Dim lstSichtbar As List(Of DevExpress.XtraLayout.LayoutControlGroup) = aeGruppen.Where(Function(g) g.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always).ToList
        ' With every group hidden there is no first or last group to adjust.
        If lstSichtbar.Count = 0 Then Exit Sub

        Dim oErste As DevExpress.XtraLayout.LayoutControlGroup = lstSichtbar.OrderBy(Function(g) g.Y).First
        Dim oLetzte As DevExpress.XtraLayout.LayoutControlGroup = lstSichtbar.OrderBy(Function(g) g.Y + g.Height).Last
        Dim iWirdVerschoben As Integer = oErste.Y
        Dim iTotStrecke As Integer = Me.grpRechts.Height - (oLetzte.Y + oLetzte.Height)

        ' If the groups already sit flush at top and bottom, the second layout pass is skipped.
        If iWirdVerschoben = 0 AndAlso iTotStrecke = 0 Then Exit Sub
        Me.LayoutMain.BeginUpdate()
        Try
            Dim udtRandErste As DevExpress.XtraLayout.Utils.Padding = oErste.Spacing
            oErste.Spacing = New DevExpress.XtraLayout.Utils.Padding(udtRandErste.Left, udtRandErste.Right, Math.Max(0, udtAbstand.Top - iWirdVerschoben), udtRandErste.Bottom)
            Dim udtRandLetzte As DevExpress.XtraLayout.Utils.Padding = oLetzte.Spacing
            oLetzte.Spacing = New DevExpress.XtraLayout.Utils.Padding(udtRandLetzte.Left, udtRandLetzte.Right, udtRandLetzte.Top, Math.Max(0, udtAbstand.Bottom - iTotStrecke))
        Finally
            Me.LayoutMain.EndUpdate()
        End Try
    End Sub

    Private Shared Function Sichtbarkeit(Sichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Sichtbar = True Then Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always Else Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End Function
#End Region

#Region "Aktionen: Laden"
    ''' <summary>
    ''' Resets the inputs to the defaults for a new user: origin mode ReduceRights, a list limit of
    ''' 10000, the Erfasser group and only the correction-items option checked. _IsLoaded is cleared
    ''' first so that setting the group combo does not run RefreshDesign, and both grids lose their
    ''' data source.
    ''' </summary>
    Private Sub ClearData()
        _IsLoaded = False

        Me.txtAbteilung.Value = ""
        Me.txtDomainUser.Value = ""
        Me.txteMail.Value = ""
        Me.txtKennwort1.Value = ""
        Me.txtKennwort2.Value = ""
        Me.txtLogin.Value = ""
        Me.txtTelefon.Value = ""
        Me.txtUserName.Value = ""
        Me.txtUserSQL.Value = ""
        Me.chkDisableUserSQL.Checked = False
        Me.chkDisableHerausgabe.Checked = False
        Me.chkChangePWD.Checked = False
        Me.chkExport.Checked = False
        Me.chkExportMBCS.Checked = False
        Me.chkFFHMonitoring.Checked = False
        Me.chkImport.Checked = False
        Me.chkNoIntern.Checked = False
        Me.chkNoFalse.Checked = False
        Me.chkOnlyProtected.Checked = False
        Me.chkSQLSelect.Checked = False
        Me.chkSQLUpdate.Checked = False
        Me.chkEditKorrekturItems.Checked = True

        Me.cboHerkunftModus.Value = CStr(CInt(BaseClasses.clsEnums.eModeHerkunft.ReduceRights))
        Me.cboListCount.Value = CStr(10000)
        Me.cboUserGroup.Value = CStr(CInt(eUserGroup.Erfasser_2))

        Me.lstHerkuenfte.Items.Clear()
        Me.GridGroupingControlEditLogs.DataSource = Nothing
        Me.GridGroupingControlLoginLogs.DataSource = Nothing
    End Sub
#End Region

#Region "Aktionen: Speichern"
    ''' <summary>
    ''' Closes without Store; changes already made to the in-memory user, such as the group set by
    ''' RefreshDesign, are not saved.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reapplies the group defaults and locks only after loading has finished, so a user's choice
    ''' of group updates the checkboxes at once.
    ''' </summary>
    Private Sub cboUserGroup_ValueChanged() Handles cboUserGroup.ValueChanged
        If _IsLoaded = False Then Exit Sub
        Call Me.RefreshDesign()
    End Sub

    ''' <summary>
    ''' Checks the input in a fixed order and stops at the first failure with a message and focus on
    ''' the field concerned. New users need a name, a login and a password. Any entered password
    ''' must be typed the same in both fields, and the login must pass CanUseLoginMsg. The control
    ''' values are then copied onto the user and Store is called. Only a successful Store closes the
    ''' dialog with OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim strResult As String = ""

        'Eingabeprüfung
        If Me.IstNeu = True Then
            If Me.txtUserName.Value.Trim = "" Then
                Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Name angegeben",
                                                               "Es wurde kein vollständiger Name für den neuen Benutzer eingegeben." &
                                                               " Bitte geben Sie den vollständigen Namen für den Benutzer an.",
                                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txtUserName.Focus()
                Exit Sub
            End If
        End If
        If Me.IstNeu = True Then
            If Me.txtLogin.Value.Trim = "" Then
                Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Anmeldename angegeben",
                                                               "Es wurde kein Anmeldename für den neuen Benutzer eingegeben." &
                                                               " Bitte geben Sie den Anmeldename für den Benutzer an.",
                                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txtLogin.Focus()
                Exit Sub
            End If
        End If
        If Me.IstNeu = True Then
            If Me.txtKennwort1.Value.Trim = "" Then
                Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben",
                                                               "Es wurde kein Kennwort für den neuen Benutzer eingegeben." &
                                                               " Bitte geben Sie ein Kennwort für den Benutzer an.",
                                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txtKennwort1.Focus()
                Exit Sub
            End If
        End If
        ' The emptiness check for new users trims the password, while this comparison and the
        ' later save use the raw text.
        If Me.txtKennwort1.Value <> "" Then
            If Me.txtKennwort1.Value <> Me.txtKennwort2.Value Then
                Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kennwörter stimmen nicht überein",
                                                               "Die eingegebenen Kennwörter stimmen nicht überein." &
                                                               " Geben Sie das neue Kennwort in beide Textfelder ein.",
                                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                ' Only the repeat field is cleared, so the first entry stays for a second try.
                Me.txtKennwort2.Value = ""
                Me.txtKennwort2.Focus()
                Exit Sub
            End If
        End If
        ' Runs for existing users as well; any non-blank message counts as refusal and is shown as
        ' the reason.
        strResult = Me.User.CanUseLoginMsg(Me.txtLogin.Value.Trim)
        If strResult.Trim <> "" Then
            Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Anmeldename nicht verwendbar",
                                                           strResult,
                                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        'Speichern
        With Me.User
            ' An empty password field keeps the current password; the True argument to
            ' SetNewPassword is passed unchanged.
            If Me.txtKennwort1.Value <> "" Then
                .SetNewPassword(Me.txtKennwort1.Value, True)
            End If
            .Login = Me.txtLogin.Value.Trim
            .Abteilung = Me.txtAbteilung.Value.Trim
            .ChangePWD = Me.chkChangePWD.Checked
            ' Calls SetNewWindowsUser only when the name differs ignoring case and outer spaces,
            ' for example "A\B" and " a\b " count as equal and leave it untouched.
            If .DomainUser.Trim.ToLower <> Me.txtDomainUser.Value.Trim.ToLower Then
                .SetNewWindowsUser(Me.txtDomainUser.Value.Trim)
            End If
            .EMail = Me.txteMail.Value.Trim
            .Export = Me.chkExport.Checked
            .ExportMBCS = Me.chkExportMBCS.Checked
            .EditKorrekturItems = Me.chkEditKorrekturItems.Checked
            .FFHMonitoring = Me.chkFFHMonitoring.Checked
            .Import = Me.chkImport.Checked
            ' The combo value is the numeric text set in InitForm, for example "1000", which
            ' becomes MaxListe 1000.
            .MaxListe = CInt(Me.cboListCount.Value)
            .NoIntern = Me.chkNoIntern.Checked
            .NoFalse = Me.chkNoFalse.Checked
            .OnlyProtect = Me.chkOnlyProtected.Checked
            .SQLSelect = Me.chkSQLSelect.Checked
            .SQLUpdate = Me.chkSQLUpdate.Checked
            .Herkunft_Mode = CType(CInt(Me.cboHerkunftModus.Value), BaseClasses.clsEnums.eModeHerkunft)
            .Telefon = Me.txtTelefon.Value.Trim
            .UserSQL = Me.txtUserSQL.Value
            .CanDisableUserSQL = Me.chkDisableUserSQL.Checked
            .CanDisableHerausgabe = Me.chkDisableHerausgabe.Checked
            .UserGroup = CType(CInt(Me.cboUserGroup.Value), eUserGroup)
            ' The name of a user with ID_Owner 1511 is never overwritten, matching the read-only
            ' name field.
            If Not .ID_Owner = 1511 Then _
                .UserName = Me.txtUserName.Value.Trim
            ' Store reports failure text through strResult; on success the possibly changed GUID
            ' is copied back before the dialog closes.
            If .Store(strResult) = True Then
                _GUID_User = .GUID_User
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                ' Any reason from Store is placed after a blank line below the standard message.
                If strResult <> "" Then strResult = vbNewLine & vbNewLine & strResult
                Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert",
                                                               "Die Daten konnten nicht gespeichert werden." & strResult,
                                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Lets the user pick the Windows account from a dialog instead of typing it; the value is only
    ''' taken when that dialog ends with OK.
    ''' </summary>
    Private Sub txtDomainUser_ButtonClick() Handles txtDomainUser.ButtonClick
        Using oDLG As New NORNERIO.Standard.Components.Forms.DevEx.frmUserManagement
            If oDLG.ShowDialog(Me) = DialogResult.OK Then Me.txtDomainUser.Value = oDLG.SelectedUserName
        End Using
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        Call _App.System.ShowHelp(eHelpContext.Benutzerverwaltung, "")
    End Sub

    ''' <summary>
    ''' Shows the same help as the footer button; Cancel stops the form's built-in help mode.
    ''' </summary>
    Private Sub frmEditUser_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Call _App.System.ShowHelp(eHelpContext.Benutzerverwaltung, "")
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' The search dialog is created and disposed here, and HerkunftAuswaehlen fills and shows it.
    ''' </summary>
    Private Sub HerkunftHinzufuegen()
        Using dlgListSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
            Call HerkunftAuswaehlen(dlgListSearch)
        End Using
    End Sub

    ''' <summary>
    ''' Offers the origins not yet assigned to the user for multiple choice and adds each chosen
    ''' GUID, then rebuilds the list. The entry for no origin is offered only while the user lacks
    ''' it. It is added by changing the shared EmptyItemText just for the StdDataTable call and
    ''' restoring it right after, so other lists keep their own text.
    ''' </summary>
    Private Sub HerkunftAuswaehlen(oListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch)
        Dim vCols As New List(Of String)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        vCols.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

        _App.NetObjects.Functions.SetStyle_ListSearch(oListSearch, _App)
        With oListSearch
            If Me.User.Herkunft_Contains_Empty = True Then
                .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, False, 0, eAddInType.Unbekannt, "", "")
            Else
                Dim strOrg As String = _App.NetObjects.ComboBoxDatasets.EmptyItemText

                _App.NetObjects.ComboBoxDatasets.EmptyItemText = "- ohne Herkunftsangabe -"
                .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, eAddInType.Unbekannt, "", "")
                _App.NetObjects.ComboBoxDatasets.EmptyItemText = strOrg
            End If


            .IndexColumn = "GUID_Herkunft"

            .HeaderTitle = "Herkunft auswählen..."
            Select Case Application.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    ' For Access and SQL Server the braces are removed from the IN list before it
                    ' is used as the exclusion list; other database systems use the list
                    ' unchanged.
                    .Exclude = Me.User.Herkunft_GUID_Herkunft_IN_SQL.Replace("{", "").Replace("}", "").Trim
                Case Else
                    .Exclude = Me.User.Herkunft_GUID_Herkunft_IN_SQL
            End Select
            .Text = "Text"
            .ShowIndexColumn = False
            .VisibleColumns = vCols
            .MultiSelect = True
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' If the choice is cancelled the user stays unchanged; the wait cursor was already reset
        ' above.
        If oListSearch.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        For Each oID As Object In oListSearch.SelectedValues
            ' Values that are not GUIDs are skipped, so only well-formed origin keys reach
            ' Herkunft_Add.
            If clsGlobalFunctions.IsGUID(oID.ToString) = False Then Continue For
            Me.User.Herkunft_Add(oID.ToString)
        Next oID

        Call Me.RefreshHerkuenfte()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes every origin from the in-memory user; nothing is stored until OK.
    ''' </summary>
    Private Sub HerkuenfteLeeren()
        Me.User.Herkunft_Clear()

        Call Me.RefreshHerkuenfte()
    End Sub

    ''' <summary>
    ''' Removes the selected origin by the GUID kept in its tag, including the placeholder for no
    ''' origin; without a selection or with a tag that is not a GUID it does nothing.
    ''' </summary>
    Private Sub HerkunftEntfernen()
        Dim oItem As NORNERIO.Standard.Controls.DevEx.ListItem

        If Me.lstHerkuenfte.SelectedItems.Count = 0 Then Exit Sub

        oItem = TryCast(Me.lstHerkuenfte.SelectedItem, NORNERIO.Standard.Controls.DevEx.ListItem)

        If oItem Is Nothing = True Then Exit Sub
        If oItem.Tag Is Nothing = True Then Exit Sub
        If clsGlobalFunctions.IsGUID(CStr(oItem.Tag)) = False Then Exit Sub

        Me.User.Herkunft_Remove(oItem.Tag.ToString)

        Call Me.RefreshHerkuenfte()
    End Sub

    ''' <summary>
    ''' Only for unsaved users: takes an account chosen in the public directory search and makes it
    ''' the edited user. Setting GUID_User empties the inputs and makes User load the record with
    ''' that GUID. Name, login and e-mail are then filled in and ID_Owner is set to 1511, and the
    ''' title, data and design are refreshed. For surname X and given name Y, the name becomes "X,
    ''' Y" and the login "X".
    ''' </summary>
    Private Sub BenutzerAusVerzeichnis()
        If Me.User.ID_User <> 0 Then Exit Sub

        Dim oBenutzerdaten As Nullable(Of UserControls.DevEx.frmSearchUserAccount.udtBeobachterData)
        Using oDLG As New UserControls.DevEx.frmSearchUserAccount(Me.Application)
            oDLG.HeaderText = "Benutzer in öffentlichem Verzeichnis suchen"
            If oDLG.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            oBenutzerdaten = oDLG.BeobachterData
        End Using

        If oBenutzerdaten.HasValue = False Then Exit Sub

        ' If the account's GUID is empty, the GUID_User setter generates a new one instead.
        Me.GUID_User = oBenutzerdaten.Value.GUID_Beobachter
        With Me.User
            .UserName = oBenutzerdaten.Value.Nachname & ", " & oBenutzerdaten.Value.Vorname
            .Login = oBenutzerdaten.Value.Nachname
            .EMail = oBenutzerdaten.Value.EMail
            .ID_Owner = 1511
            '.Flag_Deleted = False ' clsUser (002) has no Flag_Deleted yet; a new user is not deleted anyway.
        End With

        Call Me.BearbeitungTitelSetzen(Me.Root, "Benutzer",
                                       "Neuer Benutzer",
                                       True, "")
        Call Me.RefreshData()
        Call Me.RefreshDesign()
    End Sub

    ''' <summary>
    ''' For a public directory user it first reapplies the design, which presses the marker button
    ''' again, and then explains that this status cannot be changed; for other users a click does
    ''' nothing.
    ''' </summary>
    Private Sub OffiziellerBenutzerHinweis()
        If Me.User.ID_Owner = 1511 Then
            Call Me.RefreshDesign()
            Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden",
                                                           "Dieser Benutzer stammt aus dem öffentlichen Verzeichnis von MultiBaseCS." & vbNewLine & vbNewLine &
                                                           "Sie können diesen Status nicht ändern.",
                                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The integer values are what the Modus property stores in the registry; 1 is the default it
    ''' falls back to.
    ''' </summary>
    Private Enum eModus As Integer
        UserRights = 1
        UserLoginLogs = 2
        UserEditLogs = 3
    End Enum

End Class
End Namespace
