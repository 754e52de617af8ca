Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditIniFile
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtDefaultConnectionString = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtDefaultConnectionStringLicense = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtDefaultConnectionReferenz = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtDefaultConnectionWebTileCache = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtDefaultWebFileTileCache = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.txtDefaultPicturePath = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.txtAdminConnectionReferenz = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtAdminConnectionWebTileCache = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtAdminWebFileTileCache = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.txtAdminPicturePath = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.chkNoAutoCheckUpdate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoSplashScreen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoDataBaseConnectionDialog = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoShowServerName = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoShowUserList = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoBrowserConnection = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoLastDataBaseList = New DevExpress.XtraEditors.CheckEdit()
        Me.lstDataBase = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.ctlProxy = New NORNERIO.Standard.Controls.DevEx.ProxySettings()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDefault = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDefaultConnectionString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDefaultConnectionStringLicense = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDefaultConnectionReferenz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDefaultConnectionWebTileCache = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDefaultWebFileTileCache = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDefaultPicturePath = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpAdmin = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAdminConnectionReferenz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAdminConnectionWebTileCache = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAdminWebFileTileCache = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAdminPicturePath = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpAdminSettings = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAdminZeile1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemNoAutoCheckUpdate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoSplashScreen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoDataBaseConnectionDialog = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoShowServerName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpAdminZeile2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAdminZeile3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAdminZeile4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemNoShowUserList = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoBrowserConnection = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoLastDataBaseList = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceAdmin = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.grpProxy = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemProxy = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpDatenbanken = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtDefaultConnectionString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultConnectionStringLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultConnectionReferenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultConnectionWebTileCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultWebFileTileCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultPicturePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdminConnectionReferenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdminConnectionWebTileCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdminWebFileTileCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdminPicturePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoAutoCheckUpdate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoSplashScreen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoDataBaseConnectionDialog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoShowServerName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoShowUserList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoBrowserConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoLastDataBaseList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDefaultConnectionString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDefaultConnectionStringLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDefaultConnectionReferenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDefaultConnectionWebTileCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDefaultWebFileTileCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDefaultPicturePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAdmin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAdminConnectionReferenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAdminConnectionWebTileCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAdminWebFileTileCache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAdminPicturePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAdminSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAdminZeile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoAutoCheckUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoSplashScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoDataBaseConnectionDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoShowServerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAdminZeile2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAdminZeile3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAdminZeile4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoShowUserList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoBrowserConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoLastDataBaseList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceAdmin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProxy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemProxy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenbanken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtDefaultConnectionString)
        Me.LayoutMain.Controls.Add(Me.txtDefaultConnectionStringLicense)
        Me.LayoutMain.Controls.Add(Me.txtDefaultConnectionReferenz)
        Me.LayoutMain.Controls.Add(Me.txtDefaultConnectionWebTileCache)
        Me.LayoutMain.Controls.Add(Me.txtDefaultWebFileTileCache)
        Me.LayoutMain.Controls.Add(Me.txtDefaultPicturePath)
        Me.LayoutMain.Controls.Add(Me.txtAdminConnectionReferenz)
        Me.LayoutMain.Controls.Add(Me.txtAdminConnectionWebTileCache)
        Me.LayoutMain.Controls.Add(Me.txtAdminWebFileTileCache)
        Me.LayoutMain.Controls.Add(Me.txtAdminPicturePath)
        Me.LayoutMain.Controls.Add(Me.chkNoAutoCheckUpdate)
        Me.LayoutMain.Controls.Add(Me.chkNoSplashScreen)
        Me.LayoutMain.Controls.Add(Me.chkNoDataBaseConnectionDialog)
        Me.LayoutMain.Controls.Add(Me.chkNoShowServerName)
        Me.LayoutMain.Controls.Add(Me.chkNoShowUserList)
        Me.LayoutMain.Controls.Add(Me.chkNoBrowserConnection)
        Me.LayoutMain.Controls.Add(Me.chkNoLastDataBaseList)
        Me.LayoutMain.Controls.Add(Me.lstDataBase)
        Me.LayoutMain.Controls.Add(Me.ctlProxy)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(884, 890)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtDefaultConnectionString
        '
        Me.txtDefaultConnectionString.AccessibleDescription = "Verbindungszeichenfolge der Artendatenbank. Die Schaltfläche öffnet den Verbindu" &
            "ngsdialog."
        Me.txtDefaultConnectionString.AccessibleName = "Connection-String (Datenbank)"
        Me.txtDefaultConnectionString.ButtonToolTip = "Verbindung zusammenstellen"
        Me.txtDefaultConnectionString.Location = New System.Drawing.Point(258, 43)
        Me.txtDefaultConnectionString.Name = "txtDefaultConnectionString"
        Me.txtDefaultConnectionString.Size = New System.Drawing.Size(602, 21)
        Me.txtDefaultConnectionString.TabIndex = 0
        '
        'txtDefaultConnectionStringLicense
        '
        Me.txtDefaultConnectionStringLicense.AccessibleDescription = "Verbindungszeichenfolge der Lizenzdatenbank. Die Schaltfläche öffnet den Verbindu" &
            "ngsdialog."
        Me.txtDefaultConnectionStringLicense.AccessibleName = "Connection-String (Lizenz-DB)"
        Me.txtDefaultConnectionStringLicense.ButtonToolTip = "Verbindung zusammenstellen"
        Me.txtDefaultConnectionStringLicense.Location = New System.Drawing.Point(258, 68)
        Me.txtDefaultConnectionStringLicense.Name = "txtDefaultConnectionStringLicense"
        Me.txtDefaultConnectionStringLicense.Size = New System.Drawing.Size(602, 21)
        Me.txtDefaultConnectionStringLicense.TabIndex = 1
        '
        'txtDefaultConnectionReferenz
        '
        Me.txtDefaultConnectionReferenz.AccessibleDescription = "Verbindungszeichenfolge der Referenzdatenbank. Die Schaltfläche öffnet den Verbi" &
            "ndungsdialog."
        Me.txtDefaultConnectionReferenz.AccessibleName = "Connection-String (Referenz-DB)"
        Me.txtDefaultConnectionReferenz.ButtonToolTip = "Verbindung zusammenstellen"
        Me.txtDefaultConnectionReferenz.Location = New System.Drawing.Point(258, 93)
        Me.txtDefaultConnectionReferenz.Name = "txtDefaultConnectionReferenz"
        Me.txtDefaultConnectionReferenz.Size = New System.Drawing.Size(602, 21)
        Me.txtDefaultConnectionReferenz.TabIndex = 2
        '
        'txtDefaultConnectionWebTileCache
        '
        Me.txtDefaultConnectionWebTileCache.AccessibleDescription = "Verbindungszeichenfolge der Datenbank für den Kartenkachel-Zwischenspeicher. Die" &
            " Schaltfläche öffnet den Verbindungsdialog."
        Me.txtDefaultConnectionWebTileCache.AccessibleName = "Connection-String (WebTileCache-DB)"
        Me.txtDefaultConnectionWebTileCache.ButtonToolTip = "Verbindung zusammenstellen"
        Me.txtDefaultConnectionWebTileCache.Location = New System.Drawing.Point(258, 118)
        Me.txtDefaultConnectionWebTileCache.Name = "txtDefaultConnectionWebTileCache"
        Me.txtDefaultConnectionWebTileCache.Size = New System.Drawing.Size(602, 21)
        Me.txtDefaultConnectionWebTileCache.TabIndex = 3
        '
        'txtDefaultWebFileTileCache
        '
        Me.txtDefaultWebFileTileCache.AccessibleDescription = "Verzeichnis des lokalen Zwischenspeichers für Kartenkacheln."
        Me.txtDefaultWebFileTileCache.AccessibleName = "Verzeichnis für Kartenkacheln"
        Me.txtDefaultWebFileTileCache.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.eOpenFolder
        Me.txtDefaultWebFileTileCache.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultWebFileTileCache.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultWebFileTileCache.Location = New System.Drawing.Point(258, 143)
        Me.txtDefaultWebFileTileCache.Name = "txtDefaultWebFileTileCache"
        Me.txtDefaultWebFileTileCache.Size = New System.Drawing.Size(602, 21)
        Me.txtDefaultWebFileTileCache.TabIndex = 4
        '
        'txtDefaultPicturePath
        '
        Me.txtDefaultPicturePath.AccessibleDescription = "Verzeichnis, in dem Bilder und Dokumente zu den Datensätzen liegen."
        Me.txtDefaultPicturePath.AccessibleName = "Verzeichnis für Bilder und Dokumente"
        Me.txtDefaultPicturePath.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.eOpenFolder
        Me.txtDefaultPicturePath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultPicturePath.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultPicturePath.Location = New System.Drawing.Point(258, 168)
        Me.txtDefaultPicturePath.Name = "txtDefaultPicturePath"
        Me.txtDefaultPicturePath.Size = New System.Drawing.Size(602, 21)
        Me.txtDefaultPicturePath.TabIndex = 5
        '
        'txtAdminConnectionReferenz
        '
        Me.txtAdminConnectionReferenz.AccessibleDescription = "Verbindungszeichenfolge der Referenzdatenbank für den Verwalter. Die Schaltfläche" &
            " öffnet den Verbindungsdialog."
        Me.txtAdminConnectionReferenz.AccessibleName = "Connection-String (Referenz-DB), Admin"
        Me.txtAdminConnectionReferenz.ButtonToolTip = "Verbindung zusammenstellen"
        Me.txtAdminConnectionReferenz.Location = New System.Drawing.Point(258, 251)
        Me.txtAdminConnectionReferenz.Name = "txtAdminConnectionReferenz"
        Me.txtAdminConnectionReferenz.Size = New System.Drawing.Size(602, 21)
        Me.txtAdminConnectionReferenz.TabIndex = 7
        '
        'txtAdminConnectionWebTileCache
        '
        Me.txtAdminConnectionWebTileCache.AccessibleDescription = "Verbindungszeichenfolge der Kartenkachel-Datenbank für den Verwalter. Die Schaltf" &
            "läche öffnet den Verbindungsdialog."
        Me.txtAdminConnectionWebTileCache.AccessibleName = "Connection-String (WebTileCache-DB), Admin"
        Me.txtAdminConnectionWebTileCache.ButtonToolTip = "Verbindung zusammenstellen"
        Me.txtAdminConnectionWebTileCache.Location = New System.Drawing.Point(258, 276)
        Me.txtAdminConnectionWebTileCache.Name = "txtAdminConnectionWebTileCache"
        Me.txtAdminConnectionWebTileCache.Size = New System.Drawing.Size(602, 21)
        Me.txtAdminConnectionWebTileCache.TabIndex = 8
        '
        'txtAdminWebFileTileCache
        '
        Me.txtAdminWebFileTileCache.AccessibleDescription = "Verzeichnis des lokalen Zwischenspeichers für Kartenkacheln, vom Verwalter vorgeg" &
            "eben."
        Me.txtAdminWebFileTileCache.AccessibleName = "Verzeichnis für Kartenkacheln, Admin"
        Me.txtAdminWebFileTileCache.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.eOpenFolder
        Me.txtAdminWebFileTileCache.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAdminWebFileTileCache.FileDialog_ShowNewFolderButton = True
        Me.txtAdminWebFileTileCache.Location = New System.Drawing.Point(258, 301)
        Me.txtAdminWebFileTileCache.Name = "txtAdminWebFileTileCache"
        Me.txtAdminWebFileTileCache.Size = New System.Drawing.Size(602, 21)
        Me.txtAdminWebFileTileCache.TabIndex = 9
        '
        'txtAdminPicturePath
        '
        Me.txtAdminPicturePath.AccessibleDescription = "Verzeichnis für Bilder und Dokumente des Verwalters."
        Me.txtAdminPicturePath.AccessibleName = "Verzeichnis für Bilder und Dokumente, Admin"
        Me.txtAdminPicturePath.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.eOpenFolder
        Me.txtAdminPicturePath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAdminPicturePath.FileDialog_ShowNewFolderButton = True
        Me.txtAdminPicturePath.Location = New System.Drawing.Point(258, 326)
        Me.txtAdminPicturePath.Name = "txtAdminPicturePath"
        Me.txtAdminPicturePath.Size = New System.Drawing.Size(602, 21)
        Me.txtAdminPicturePath.TabIndex = 10
        '
        'chkNoAutoCheckUpdate
        '
        Me.chkNoAutoCheckUpdate.AccessibleDescription = "Unterbindet die selbsttätige Suche nach Programmaktualisierungen."
        Me.chkNoAutoCheckUpdate.AccessibleName = "Keine automatische Suche nach Updates"
        Me.chkNoAutoCheckUpdate.Location = New System.Drawing.Point(24, 384)
        Me.chkNoAutoCheckUpdate.Name = "chkNoAutoCheckUpdate"
        Me.chkNoAutoCheckUpdate.Properties.Caption = "Keine automatische Suche nach Updates"
        Me.chkNoAutoCheckUpdate.Size = New System.Drawing.Size(406, 20)
        Me.chkNoAutoCheckUpdate.TabIndex = 11
        '
        'chkNoSplashScreen
        '
        Me.chkNoSplashScreen.AccessibleDescription = "Unterdrückt das Startbild."
        Me.chkNoSplashScreen.AccessibleName = "Kein Startbild"
        Me.chkNoSplashScreen.Location = New System.Drawing.Point(233, 384)
        Me.chkNoSplashScreen.Name = "chkNoSplashScreen"
        Me.chkNoSplashScreen.Properties.Caption = "Kein Startbild"
        Me.chkNoSplashScreen.Size = New System.Drawing.Size(406, 20)
        Me.chkNoSplashScreen.TabIndex = 12
        '
        'chkNoDataBaseConnectionDialog
        '
        Me.chkNoDataBaseConnectionDialog.AccessibleDescription = "Unterdrückt den Dialog zur Auswahl der Datenbankverbindung."
        Me.chkNoDataBaseConnectionDialog.AccessibleName = "Kein Verbindungsdialog beim Start"
        Me.chkNoDataBaseConnectionDialog.Location = New System.Drawing.Point(442, 384)
        Me.chkNoDataBaseConnectionDialog.Name = "chkNoDataBaseConnectionDialog"
        Me.chkNoDataBaseConnectionDialog.Properties.Caption = "Kein Verbindungsdialog beim Start"
        Me.chkNoDataBaseConnectionDialog.Size = New System.Drawing.Size(406, 20)
        Me.chkNoDataBaseConnectionDialog.TabIndex = 13
        '
        'chkNoShowServerName
        '
        Me.chkNoShowServerName.AccessibleDescription = "Blendet den Namen des Datenbankservers aus."
        Me.chkNoShowServerName.AccessibleName = "Datenbankserver nicht anzeigen"
        Me.chkNoShowServerName.Location = New System.Drawing.Point(651, 384)
        Me.chkNoShowServerName.Name = "chkNoShowServerName"
        Me.chkNoShowServerName.Properties.Caption = "Datenbankserver nicht anzeigen"
        Me.chkNoShowServerName.Size = New System.Drawing.Size(406, 20)
        Me.chkNoShowServerName.TabIndex = 14
        '
        'chkNoShowUserList
        '
        Me.chkNoShowUserList.AccessibleDescription = "Blendet die Liste der Benutzer bei der Anmeldung aus."
        Me.chkNoShowUserList.AccessibleName = "Keine Benutzerliste bei der Anmeldung"
        Me.chkNoShowUserList.Location = New System.Drawing.Point(24, 408)
        Me.chkNoShowUserList.Name = "chkNoShowUserList"
        Me.chkNoShowUserList.Properties.Caption = "Keine Benutzerliste bei der Anmeldung"
        Me.chkNoShowUserList.Size = New System.Drawing.Size(406, 20)
        Me.chkNoShowUserList.TabIndex = 15
        '
        'chkNoBrowserConnection
        '
        Me.chkNoBrowserConnection.AccessibleDescription = "Unterbindet Verbindungen, die das Programm über den Browser aufbaut."
        Me.chkNoBrowserConnection.AccessibleName = "Keine Webseite im Modul Browser"
        Me.chkNoBrowserConnection.Location = New System.Drawing.Point(233, 408)
        Me.chkNoBrowserConnection.Name = "chkNoBrowserConnection"
        Me.chkNoBrowserConnection.Properties.Caption = "Keine Webseite im Modul Browser"
        Me.chkNoBrowserConnection.Size = New System.Drawing.Size(406, 20)
        Me.chkNoBrowserConnection.TabIndex = 16
        '
        'chkNoLastDataBaseList
        '
        Me.chkNoLastDataBaseList.AccessibleDescription = "Führt die zuletzt geöffneten Datenbanken nicht mehr mit."
        Me.chkNoLastDataBaseList.AccessibleName = "Keine Liste der zuletzt geöffneten Datenbanken"
        Me.chkNoLastDataBaseList.Location = New System.Drawing.Point(442, 408)
        Me.chkNoLastDataBaseList.Name = "chkNoLastDataBaseList"
        Me.chkNoLastDataBaseList.Properties.Caption = "Keine Liste der zuletzt geöffneten Datenbanken"
        Me.chkNoLastDataBaseList.Size = New System.Drawing.Size(406, 20)
        Me.chkNoLastDataBaseList.TabIndex = 17
        '
        'ctlProxy
        '
        Me.ctlProxy.AccessibleDescription = "Proxy, über den das Programm ins Internet geht; ohne Auswahl gilt die Einstellun" &
            "g des Anwenders."
        Me.ctlProxy.AccessibleName = "Proxy"
        Me.ctlProxy.KeineAuswahlAnbieten = True
        Me.ctlProxy.Location = New System.Drawing.Point(24, 466)
        Me.ctlProxy.Name = "ctlProxy"
        Me.ctlProxy.Size = New System.Drawing.Size(406, 168)
        Me.ctlProxy.TabIndex = 18
        '
        'lstDataBase
        '
        Me.lstDataBase.AccessibleDescription = "Datenbankverbindungen, die beim Anmelden zur Auswahl stehen. Ein Doppelklick öff" &
            "net den Eintrag."
        Me.lstDataBase.AccessibleName = "Datenbankverbindungen"
        Me.lstDataBase.Location = New System.Drawing.Point(24, 574)
        Me.lstDataBase.Name = "lstDataBase"
        Me.lstDataBase.Size = New System.Drawing.Size(836, 225)
        Me.lstDataBase.Sorted = True
        Me.lstDataBase.TabIndex = 21
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDefault, Me.grpAdmin, Me.grpAdminSettings, Me.grpProxy, Me.grpDatenbanken})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(884, 890)
        Me.Root.Text = "Datei"
        Me.Root.TextVisible = True
        '
        'grpDefault
        '
        Me.grpDefault.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDefaultConnectionString, Me.itemDefaultConnectionStringLicense, Me.itemDefaultConnectionReferenz, Me.itemDefaultConnectionWebTileCache, Me.itemDefaultWebFileTileCache, Me.itemDefaultPicturePath})
        Me.grpDefault.Location = New System.Drawing.Point(0, 0)
        Me.grpDefault.Name = "grpDefault"
        Me.grpDefault.Size = New System.Drawing.Size(860, 200)
        Me.grpDefault.Text = "Default"
        '
        'itemDefaultConnectionString
        '
        Me.itemDefaultConnectionString.Control = Me.txtDefaultConnectionString
        Me.itemDefaultConnectionString.Location = New System.Drawing.Point(0, 0)
        Me.itemDefaultConnectionString.Name = "itemDefaultConnectionString"
        Me.itemDefaultConnectionString.Size = New System.Drawing.Size(836, 25)
        Me.itemDefaultConnectionString.Text = "Connection-String (&Datenbank)"
        '
        'itemDefaultConnectionStringLicense
        '
        Me.itemDefaultConnectionStringLicense.Control = Me.txtDefaultConnectionStringLicense
        Me.itemDefaultConnectionStringLicense.Location = New System.Drawing.Point(0, 25)
        Me.itemDefaultConnectionStringLicense.Name = "itemDefaultConnectionStringLicense"
        Me.itemDefaultConnectionStringLicense.Size = New System.Drawing.Size(836, 25)
        Me.itemDefaultConnectionStringLicense.Text = "Connection-String (&Lizenz-DB)"
        '
        'itemDefaultConnectionReferenz
        '
        Me.itemDefaultConnectionReferenz.Control = Me.txtDefaultConnectionReferenz
        Me.itemDefaultConnectionReferenz.Location = New System.Drawing.Point(0, 50)
        Me.itemDefaultConnectionReferenz.Name = "itemDefaultConnectionReferenz"
        Me.itemDefaultConnectionReferenz.Size = New System.Drawing.Size(836, 25)
        Me.itemDefaultConnectionReferenz.Text = "Connection-String (&Referenz-DB)"
        '
        'itemDefaultConnectionWebTileCache
        '
        Me.itemDefaultConnectionWebTileCache.Control = Me.txtDefaultConnectionWebTileCache
        Me.itemDefaultConnectionWebTileCache.Location = New System.Drawing.Point(0, 75)
        Me.itemDefaultConnectionWebTileCache.Name = "itemDefaultConnectionWebTileCache"
        Me.itemDefaultConnectionWebTileCache.Size = New System.Drawing.Size(836, 25)
        Me.itemDefaultConnectionWebTileCache.Text = "Connection-String (&WebTileCache-DB)"
        '
        'itemDefaultWebFileTileCache
        '
        Me.itemDefaultWebFileTileCache.Control = Me.txtDefaultWebFileTileCache
        Me.itemDefaultWebFileTileCache.Location = New System.Drawing.Point(0, 100)
        Me.itemDefaultWebFileTileCache.Name = "itemDefaultWebFileTileCache"
        Me.itemDefaultWebFileTileCache.Size = New System.Drawing.Size(836, 25)
        Me.itemDefaultWebFileTileCache.Text = "Verzeichnis für Kartenka&cheln"
        '
        'itemDefaultPicturePath
        '
        Me.itemDefaultPicturePath.Control = Me.txtDefaultPicturePath
        Me.itemDefaultPicturePath.Location = New System.Drawing.Point(0, 125)
        Me.itemDefaultPicturePath.Name = "itemDefaultPicturePath"
        Me.itemDefaultPicturePath.Size = New System.Drawing.Size(836, 25)
        Me.itemDefaultPicturePath.Text = "Verzeichnis für Bilder && Do&kumente"
        '
        'grpAdmin
        '
        Me.grpAdmin.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAdminConnectionReferenz, Me.itemAdminConnectionWebTileCache, Me.itemAdminWebFileTileCache, Me.itemAdminPicturePath})
        Me.grpAdmin.Location = New System.Drawing.Point(0, 200)
        Me.grpAdmin.Name = "grpAdmin"
        Me.grpAdmin.Size = New System.Drawing.Size(860, 125)
        Me.grpAdmin.Text = "Admin"
        '
        'itemAdminConnectionReferenz
        '
        Me.itemAdminConnectionReferenz.Control = Me.txtAdminConnectionReferenz
        Me.itemAdminConnectionReferenz.Location = New System.Drawing.Point(0, 0)
        Me.itemAdminConnectionReferenz.Name = "itemAdminConnectionReferenz"
        Me.itemAdminConnectionReferenz.Size = New System.Drawing.Size(836, 25)
        Me.itemAdminConnectionReferenz.Text = "Connection-String (Referen&z-DB)"
        '
        'itemAdminConnectionWebTileCache
        '
        Me.itemAdminConnectionWebTileCache.Control = Me.txtAdminConnectionWebTileCache
        Me.itemAdminConnectionWebTileCache.Location = New System.Drawing.Point(0, 25)
        Me.itemAdminConnectionWebTileCache.Name = "itemAdminConnectionWebTileCache"
        Me.itemAdminConnectionWebTileCache.Size = New System.Drawing.Size(836, 25)
        Me.itemAdminConnectionWebTileCache.Text = "Connection-String (WebTileCache-D&B)"
        '
        'itemAdminWebFileTileCache
        '
        Me.itemAdminWebFileTileCache.Control = Me.txtAdminWebFileTileCache
        Me.itemAdminWebFileTileCache.Location = New System.Drawing.Point(0, 50)
        Me.itemAdminWebFileTileCache.Name = "itemAdminWebFileTileCache"
        Me.itemAdminWebFileTileCache.Size = New System.Drawing.Size(836, 25)
        Me.itemAdminWebFileTileCache.Text = "Verzeichnis &für Kartenkacheln"
        '
        'itemAdminPicturePath
        '
        Me.itemAdminPicturePath.Control = Me.txtAdminPicturePath
        Me.itemAdminPicturePath.Location = New System.Drawing.Point(0, 75)
        Me.itemAdminPicturePath.Name = "itemAdminPicturePath"
        Me.itemAdminPicturePath.Size = New System.Drawing.Size(836, 25)
        Me.itemAdminPicturePath.Text = "Verzeichnis für Bild&er && Dokumente"
        '
        'grpAdminSettings
        '
        Me.grpAdminSettings.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAdminZeile1, Me.grpAdminZeile2, Me.grpAdminZeile3, Me.grpAdminZeile4})
        Me.grpAdminSettings.Location = New System.Drawing.Point(0, 325)
        Me.grpAdminSettings.Name = "grpAdminSettings"
        Me.grpAdminSettings.Size = New System.Drawing.Size(430, 230)
        Me.grpAdminSettings.Text = "Admin-Settings"
        '
        'grpAdminZeile1
        '
        Me.grpAdminZeile1.GroupBordersVisible = False
        Me.grpAdminZeile1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNoAutoCheckUpdate, Me.itemNoSplashScreen})
        Me.grpAdminZeile1.Location = New System.Drawing.Point(0, 0)
        Me.grpAdminZeile1.Name = "grpAdminZeile1"
        Me.grpAdminZeile1.Size = New System.Drawing.Size(406, 48)
        Me.grpAdminZeile1.TextVisible = False
        '
        'itemNoAutoCheckUpdate
        '
        Me.itemNoAutoCheckUpdate.Control = Me.chkNoAutoCheckUpdate
        Me.itemNoAutoCheckUpdate.Location = New System.Drawing.Point(0, 0)
        Me.itemNoAutoCheckUpdate.Name = "itemNoAutoCheckUpdate"
        Me.itemNoAutoCheckUpdate.Size = New System.Drawing.Size(406, 24)
        Me.itemNoAutoCheckUpdate.TextVisible = False
        '
        'itemNoSplashScreen
        '
        Me.itemNoSplashScreen.Control = Me.chkNoSplashScreen
        Me.itemNoSplashScreen.Location = New System.Drawing.Point(0, 24)
        Me.itemNoSplashScreen.Name = "itemNoSplashScreen"
        Me.itemNoSplashScreen.Size = New System.Drawing.Size(406, 24)
        Me.itemNoSplashScreen.TextVisible = False
        '
        'itemNoDataBaseConnectionDialog
        '
        Me.itemNoDataBaseConnectionDialog.Control = Me.chkNoDataBaseConnectionDialog
        Me.itemNoDataBaseConnectionDialog.Location = New System.Drawing.Point(0, 0)
        Me.itemNoDataBaseConnectionDialog.Name = "itemNoDataBaseConnectionDialog"
        Me.itemNoDataBaseConnectionDialog.Size = New System.Drawing.Size(406, 24)
        Me.itemNoDataBaseConnectionDialog.TextVisible = False
        '
        'itemNoShowServerName
        '
        Me.itemNoShowServerName.Control = Me.chkNoShowServerName
        Me.itemNoShowServerName.Location = New System.Drawing.Point(0, 24)
        Me.itemNoShowServerName.Name = "itemNoShowServerName"
        Me.itemNoShowServerName.Size = New System.Drawing.Size(406, 24)
        Me.itemNoShowServerName.TextVisible = False
        '
        'grpAdminZeile2
        '
        Me.grpAdminZeile2.GroupBordersVisible = False
        Me.grpAdminZeile2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNoDataBaseConnectionDialog, Me.itemNoShowServerName})
        Me.grpAdminZeile2.Location = New System.Drawing.Point(0, 48)
        Me.grpAdminZeile2.Name = "grpAdminZeile2"
        Me.grpAdminZeile2.Size = New System.Drawing.Size(406, 48)
        Me.grpAdminZeile2.TextVisible = False
        '
        'grpAdminZeile3
        '
        Me.grpAdminZeile3.GroupBordersVisible = False
        Me.grpAdminZeile3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNoShowUserList, Me.itemNoBrowserConnection})
        Me.grpAdminZeile3.Location = New System.Drawing.Point(0, 96)
        Me.grpAdminZeile3.Name = "grpAdminZeile3"
        Me.grpAdminZeile3.Size = New System.Drawing.Size(406, 48)
        Me.grpAdminZeile3.TextVisible = False
        '
        'grpAdminZeile4
        '
        Me.grpAdminZeile4.GroupBordersVisible = False
        Me.grpAdminZeile4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNoLastDataBaseList, Me.spaceAdmin})
        Me.grpAdminZeile4.Location = New System.Drawing.Point(0, 144)
        Me.grpAdminZeile4.Name = "grpAdminZeile4"
        Me.grpAdminZeile4.Size = New System.Drawing.Size(406, 48)
        Me.grpAdminZeile4.TextVisible = False
        '
        'itemNoShowUserList
        '
        Me.itemNoShowUserList.Control = Me.chkNoShowUserList
        Me.itemNoShowUserList.Location = New System.Drawing.Point(0, 0)
        Me.itemNoShowUserList.Name = "itemNoShowUserList"
        Me.itemNoShowUserList.Size = New System.Drawing.Size(406, 24)
        Me.itemNoShowUserList.TextVisible = False
        '
        'itemNoBrowserConnection
        '
        Me.itemNoBrowserConnection.Control = Me.chkNoBrowserConnection
        Me.itemNoBrowserConnection.Location = New System.Drawing.Point(0, 24)
        Me.itemNoBrowserConnection.Name = "itemNoBrowserConnection"
        Me.itemNoBrowserConnection.Size = New System.Drawing.Size(406, 24)
        Me.itemNoBrowserConnection.TextVisible = False
        '
        'itemNoLastDataBaseList
        '
        Me.itemNoLastDataBaseList.Control = Me.chkNoLastDataBaseList
        Me.itemNoLastDataBaseList.Location = New System.Drawing.Point(0, 0)
        Me.itemNoLastDataBaseList.Name = "itemNoLastDataBaseList"
        Me.itemNoLastDataBaseList.Size = New System.Drawing.Size(406, 24)
        Me.itemNoLastDataBaseList.TextVisible = False
        '
        'spaceAdmin
        '
        Me.spaceAdmin.AllowHotTrack = False
        Me.spaceAdmin.Location = New System.Drawing.Point(0, 24)
        Me.spaceAdmin.Name = "spaceAdmin"
        Me.spaceAdmin.Size = New System.Drawing.Size(406, 24)
        '
        'grpProxy
        '
        Me.grpProxy.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemProxy})
        Me.grpProxy.Location = New System.Drawing.Point(430, 325)
        Me.grpProxy.Name = "grpProxy"
        Me.grpProxy.Size = New System.Drawing.Size(430, 230)
        Me.grpProxy.Text = "Proxy"
        '
        'itemProxy
        '
        Me.itemProxy.Control = Me.ctlProxy
        Me.itemProxy.Location = New System.Drawing.Point(0, 0)
        Me.itemProxy.Name = "itemProxy"
        Me.itemProxy.Size = New System.Drawing.Size(406, 168)
        Me.itemProxy.TextVisible = False
        '
        'grpDatenbanken
        '
        Me.grpDatenbanken.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpDatenbanken.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDataBase})
        Me.grpDatenbanken.Location = New System.Drawing.Point(0, 555)
        Me.grpDatenbanken.Name = "grpDatenbanken"
        Me.grpDatenbanken.Size = New System.Drawing.Size(860, 299)
        Me.grpDatenbanken.Text = "Datenbankverbindungen"
        '
        'itemDataBase
        '
        Me.itemDataBase.Control = Me.lstDataBase
        Me.itemDataBase.Location = New System.Drawing.Point(0, 0)
        Me.itemDataBase.Name = "itemDataBase"
        Me.itemDataBase.Size = New System.Drawing.Size(836, 249)
        Me.itemDataBase.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Speichern oder Verwerfen der Ini-Datei."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 890)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(884, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditIniFile
        '
        Me.AccessibleDescription = "Dialog zum Bearbeiten der Konfigurationsdatei MultiBaseCS.ini."
        Me.AccessibleName = "Ini-Datei bearbeiten"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 928)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditIniFile"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ini-Datei bearbeiten"
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenbanken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemProxy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProxy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceAdmin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoLastDataBaseList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoBrowserConnection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoShowUserList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAdminZeile4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAdminZeile3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAdminZeile2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoShowServerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoDataBaseConnectionDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoSplashScreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoAutoCheckUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAdminZeile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAdminSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAdminPicturePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAdminWebFileTileCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAdminConnectionWebTileCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAdminConnectionReferenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAdmin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDefaultPicturePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDefaultWebFileTileCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDefaultConnectionWebTileCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDefaultConnectionReferenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDefaultConnectionStringLicense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDefaultConnectionString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoLastDataBaseList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoBrowserConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoShowUserList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoShowServerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoDataBaseConnectionDialog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoSplashScreen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoAutoCheckUpdate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdminPicturePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdminWebFileTileCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdminConnectionWebTileCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdminConnectionReferenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultPicturePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultWebFileTileCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultConnectionWebTileCache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultConnectionReferenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultConnectionStringLicense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultConnectionString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents grpDefault As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtDefaultConnectionString As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemDefaultConnectionString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDefaultConnectionStringLicense As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemDefaultConnectionStringLicense As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDefaultConnectionReferenz As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemDefaultConnectionReferenz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDefaultConnectionWebTileCache As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemDefaultConnectionWebTileCache As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDefaultWebFileTileCache As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents itemDefaultWebFileTileCache As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDefaultPicturePath As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents itemDefaultPicturePath As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpAdmin As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtAdminConnectionReferenz As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemAdminConnectionReferenz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAdminConnectionWebTileCache As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemAdminConnectionWebTileCache As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAdminWebFileTileCache As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents itemAdminWebFileTileCache As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAdminPicturePath As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents itemAdminPicturePath As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpAdminSettings As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAdminZeile1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents chkNoAutoCheckUpdate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoAutoCheckUpdate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkNoSplashScreen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoSplashScreen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkNoDataBaseConnectionDialog As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoDataBaseConnectionDialog As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkNoShowServerName As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoShowServerName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpAdminZeile2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAdminZeile3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAdminZeile4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents chkNoShowUserList As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoShowUserList As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkNoBrowserConnection As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoBrowserConnection As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkNoLastDataBaseList As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoLastDataBaseList As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceAdmin As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpProxy As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ctlProxy As NORNERIO.Standard.Controls.DevEx.ProxySettings
    Friend WithEvents itemProxy As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpDatenbanken As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lstDataBase As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
