Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditUser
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
        Me.txtUserName = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtLogin = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtDomainUser = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAbteilung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txteMail = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtTelefon = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboUserGroup = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtKennwort1 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtKennwort2 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkChangePWD = New DevExpress.XtraEditors.CheckEdit()
        Me.txtUserSQL = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkDisableUserSQL = New DevExpress.XtraEditors.CheckEdit()
        Me.chkImport = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExport = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportMBCS = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHMonitoring = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOnlyProtected = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoIntern = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoFalse = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSQLSelect = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSQLUpdate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEditKorrekturItems = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDisableHerausgabe = New DevExpress.XtraEditors.CheckEdit()
        Me.cboListCount = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboHerkunftModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.lstHerkuenfte = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.GridGroupingControlLoginLogs = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.GridGroupingControlEditLogs = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpLinks = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpBenutzer = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUserName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLogin = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDomainUser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAbteilung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemeMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTelefon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUserGroup = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpKennwort = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemKennwort1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKennwort2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangePWD = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpUserSQL = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUserSQL = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDisableUserSQL = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpRechts = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpRechte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemImport = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExport = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportMBCS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHMonitoring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOnlyProtected = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoIntern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoFalse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSQLSelect = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSQLUpdate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEditKorrekturItems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDisableHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemListCount = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunftModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRechte = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.grpHerkuenfte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemHerkuenfte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpLoginLogs = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLoginLogs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpEditLogs = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemEditLogs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDomainUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txteMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUserGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKennwort1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKennwort2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangePWD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisableUserSQL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportMBCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHMonitoring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnlyProtected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoIntern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoFalse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSQLSelect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSQLUpdate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEditKorrekturItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisableHerausgabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboListCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHerkunftModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDomainUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemeMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKennwort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKennwort1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKennwort2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangePWD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUserSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDisableUserSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRechte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportMBCS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOnlyProtected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoFalse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSQLSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSQLUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEditKorrekturItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDisableHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunftModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRechte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpHerkuenfte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkuenfte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLoginLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLoginLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEditLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEditLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtUserName)
        Me.LayoutMain.Controls.Add(Me.txtLogin)
        Me.LayoutMain.Controls.Add(Me.txtDomainUser)
        Me.LayoutMain.Controls.Add(Me.txtAbteilung)
        Me.LayoutMain.Controls.Add(Me.txteMail)
        Me.LayoutMain.Controls.Add(Me.txtTelefon)
        Me.LayoutMain.Controls.Add(Me.cboUserGroup)
        Me.LayoutMain.Controls.Add(Me.txtKennwort1)
        Me.LayoutMain.Controls.Add(Me.txtKennwort2)
        Me.LayoutMain.Controls.Add(Me.chkChangePWD)
        Me.LayoutMain.Controls.Add(Me.txtUserSQL)
        Me.LayoutMain.Controls.Add(Me.chkDisableUserSQL)
        Me.LayoutMain.Controls.Add(Me.chkImport)
        Me.LayoutMain.Controls.Add(Me.chkExport)
        Me.LayoutMain.Controls.Add(Me.chkExportMBCS)
        Me.LayoutMain.Controls.Add(Me.chkFFHMonitoring)
        Me.LayoutMain.Controls.Add(Me.chkOnlyProtected)
        Me.LayoutMain.Controls.Add(Me.chkNoIntern)
        Me.LayoutMain.Controls.Add(Me.chkNoFalse)
        Me.LayoutMain.Controls.Add(Me.chkSQLSelect)
        Me.LayoutMain.Controls.Add(Me.chkSQLUpdate)
        Me.LayoutMain.Controls.Add(Me.chkEditKorrekturItems)
        Me.LayoutMain.Controls.Add(Me.chkDisableHerausgabe)
        Me.LayoutMain.Controls.Add(Me.cboListCount)
        Me.LayoutMain.Controls.Add(Me.cboHerkunftModus)
        Me.LayoutMain.Controls.Add(Me.lstHerkuenfte)
        Me.LayoutMain.Controls.Add(Me.GridGroupingControlLoginLogs)
        Me.LayoutMain.Controls.Add(Me.GridGroupingControlEditLogs)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(994, 580)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleDescription = "Der vollständige Name des Benutzers."
        Me.txtUserName.AccessibleName = "Vollständiger Name"
        Me.txtUserName.Location = New System.Drawing.Point(150, 40)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.MaxLength = 255
        Me.txtUserName.Size = New System.Drawing.Size(340, 21)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtLogin
        '
        Me.txtLogin.AccessibleDescription = "Der Name, mit dem sich der Benutzer anmeldet."
        Me.txtLogin.AccessibleName = "Anmeldename"
        Me.txtLogin.Location = New System.Drawing.Point(150, 65)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.MaxLength = 255
        Me.txtLogin.Size = New System.Drawing.Size(340, 21)
        Me.txtLogin.TabIndex = 1
        Me.txtLogin.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtDomainUser
        '
        Me.txtDomainUser.AccessibleDescription = "Das Windows-Konto, mit dem sich der Benutzer ohne Kennwort anmelden kann."
        Me.txtDomainUser.AccessibleName = "Windows-Benutzer"
        Me.txtDomainUser.Location = New System.Drawing.Point(150, 90)
        Me.txtDomainUser.Name = "txtDomainUser"
        Me.txtDomainUser.Size = New System.Drawing.Size(340, 21)
        Me.txtDomainUser.TabIndex = 2
        Me.txtDomainUser.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtAbteilung
        '
        Me.txtAbteilung.AccessibleDescription = "Die Abteilung, der der Benutzer angehört."
        Me.txtAbteilung.AccessibleName = "Abteilung"
        Me.txtAbteilung.Location = New System.Drawing.Point(150, 115)
        Me.txtAbteilung.Name = "txtAbteilung"
        Me.txtAbteilung.MaxLength = 255
        Me.txtAbteilung.Size = New System.Drawing.Size(340, 21)
        Me.txtAbteilung.TabIndex = 3
        Me.txtAbteilung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txteMail
        '
        Me.txteMail.AccessibleDescription = "Die E-Mail-Adresse des Benutzers."
        Me.txteMail.AccessibleName = "E-Mail-Adresse"
        Me.txteMail.Location = New System.Drawing.Point(150, 140)
        Me.txteMail.Name = "txteMail"
        Me.txteMail.MaxLength = 255
        Me.txteMail.Size = New System.Drawing.Size(340, 21)
        Me.txteMail.TabIndex = 4
        Me.txteMail.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtTelefon
        '
        Me.txtTelefon.AccessibleDescription = "Die Rufnummer des Benutzers."
        Me.txtTelefon.AccessibleName = "Telefon"
        Me.txtTelefon.Location = New System.Drawing.Point(150, 165)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.MaxLength = 255
        Me.txtTelefon.Size = New System.Drawing.Size(340, 21)
        Me.txtTelefon.TabIndex = 5
        Me.txtTelefon.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'cboUserGroup
        '
        Me.cboUserGroup.AccessibleDescription = "Die Gruppe, aus der sich die Grundrechte des Benutzers ergeben."
        Me.cboUserGroup.AccessibleName = "Benutzergruppe"
        Me.cboUserGroup.Location = New System.Drawing.Point(150, 190)
        Me.cboUserGroup.Name = "cboUserGroup"
        Me.cboUserGroup.Size = New System.Drawing.Size(340, 21)
        Me.cboUserGroup.TabIndex = 6
        Me.cboUserGroup.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        '
        'txtKennwort1
        '
        Me.txtKennwort1.AccessibleDescription = "Das neue Kennwort des Benutzers."
        Me.txtKennwort1.AccessibleName = "Kennwort"
        Me.txtKennwort1.Location = New System.Drawing.Point(150, 215)
        Me.txtKennwort1.Name = "txtKennwort1"
        Me.txtKennwort1.Size = New System.Drawing.Size(340, 21)
        Me.txtKennwort1.TabIndex = 7
        Me.txtKennwort1.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtKennwort2
        '
        Me.txtKennwort2.AccessibleDescription = "Das neue Kennwort zur Kontrolle ein zweites Mal."
        Me.txtKennwort2.AccessibleName = "Kennwort (Wiederholung)"
        Me.txtKennwort2.Location = New System.Drawing.Point(150, 240)
        Me.txtKennwort2.Name = "txtKennwort2"
        Me.txtKennwort2.Size = New System.Drawing.Size(340, 21)
        Me.txtKennwort2.TabIndex = 8
        Me.txtKennwort2.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'chkChangePWD
        '
        Me.chkChangePWD.AccessibleDescription = "Verlangt vom Benutzer ein neues Kennwort bei der nächsten Anmeldung."
        Me.chkChangePWD.AccessibleName = "Benutzer muss Kennwort bei der nächsten Anmeldung ändern"
        Me.chkChangePWD.Location = New System.Drawing.Point(150, 265)
        Me.chkChangePWD.Name = "chkChangePWD"
        Me.chkChangePWD.Properties.Caption = "Benutzer muss Kennwort bei der nächsten Anmeldung ändern"
        Me.chkChangePWD.Size = New System.Drawing.Size(340, 20)
        Me.chkChangePWD.TabIndex = 9
        '
        'txtUserSQL
        '
        Me.txtUserSQL.AccessibleDescription = "Die Bedingung, die die Listenansicht des Benutzers einschränkt."
        Me.txtUserSQL.AccessibleName = "Benutzer SQL-Filter"
        Me.txtUserSQL.IsMultiLine = True
        Me.txtUserSQL.Location = New System.Drawing.Point(150, 290)
        Me.txtUserSQL.Name = "txtUserSQL"
        Me.txtUserSQL.MaxLength = 4000
        Me.txtUserSQL.Size = New System.Drawing.Size(460, 100)
        Me.txtUserSQL.TabIndex = 10
        Me.txtUserSQL.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'chkDisableUserSQL
        '
        Me.chkDisableUserSQL.AccessibleDescription = "Erlaubt dem Benutzer, den SQL-Filter selbst abzuschalten."
        Me.chkDisableUserSQL.AccessibleName = "Benutzer kann SQL-Filter deaktivieren"
        Me.chkDisableUserSQL.Location = New System.Drawing.Point(150, 454)
        Me.chkDisableUserSQL.Name = "chkDisableUserSQL"
        Me.chkDisableUserSQL.Properties.Caption = "Benutzer kann SQL-Filter &deaktivieren"
        Me.chkDisableUserSQL.Size = New System.Drawing.Size(340, 20)
        Me.chkDisableUserSQL.TabIndex = 11
        '
        'chkImport
        '
        Me.chkImport.AccessibleDescription = "Erlaubt dem Benutzer, Datenbanken einzulesen."
        Me.chkImport.AccessibleName = "Import von Datenbanken gestatten"
        Me.chkImport.Location = New System.Drawing.Point(150, 479)
        Me.chkImport.Name = "chkImport"
        Me.chkImport.Properties.Caption = "&Import von Datenbanken gestatten"
        Me.chkImport.Size = New System.Drawing.Size(340, 20)
        Me.chkImport.TabIndex = 12
        '
        'chkExport
        '
        Me.chkExport.AccessibleDescription = "Erlaubt dem Benutzer, Daten auszugeben."
        Me.chkExport.AccessibleName = "Export von Daten gestatten"
        Me.chkExport.Location = New System.Drawing.Point(150, 504)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Properties.Caption = "&Export von Daten gestatten"
        Me.chkExport.Size = New System.Drawing.Size(340, 20)
        Me.chkExport.TabIndex = 13
        '
        'chkExportMBCS
        '
        Me.chkExportMBCS.AccessibleDescription = "Erlaubt dem Benutzer, Daten im MultiBaseCS-Format auszugeben."
        Me.chkExportMBCS.AccessibleName = "Export von MultiBaseCS-Daten gestatten"
        Me.chkExportMBCS.Location = New System.Drawing.Point(150, 529)
        Me.chkExportMBCS.Name = "chkExportMBCS"
        Me.chkExportMBCS.Properties.Caption = "Export von &MultiBaseCS-Daten gestatten"
        Me.chkExportMBCS.Size = New System.Drawing.Size(340, 20)
        Me.chkExportMBCS.TabIndex = 14
        '
        'chkFFHMonitoring
        '
        Me.chkFFHMonitoring.AccessibleDescription = "Erlaubt dem Benutzer, Daten des FFH-Monitorings zu bearbeiten."
        Me.chkFFHMonitoring.AccessibleName = "FFH-Monitoring gestatten"
        Me.chkFFHMonitoring.Location = New System.Drawing.Point(150, 554)
        Me.chkFFHMonitoring.Name = "chkFFHMonitoring"
        Me.chkFFHMonitoring.Properties.Caption = "&FFH-Monitoring gestatten"
        Me.chkFFHMonitoring.Size = New System.Drawing.Size(340, 20)
        Me.chkFFHMonitoring.TabIndex = 15
        '
        'chkOnlyProtected
        '
        Me.chkOnlyProtected.AccessibleDescription = "Zeigt dem Benutzer nur Beobachtungen geschützter Arten."
        Me.chkOnlyProtected.AccessibleName = "Ausschließlich geschützte Arten anzeigen"
        Me.chkOnlyProtected.Location = New System.Drawing.Point(150, 579)
        Me.chkOnlyProtected.Name = "chkOnlyProtected"
        Me.chkOnlyProtected.Properties.Caption = "Ausschließlich &geschützte Arten anzeigen"
        Me.chkOnlyProtected.Size = New System.Drawing.Size(340, 20)
        Me.chkOnlyProtected.TabIndex = 16
        '
        'chkNoIntern
        '
        Me.chkNoIntern.AccessibleDescription = "Blendet dem Benutzer die als intern gekennzeichneten Datensätze aus."
        Me.chkNoIntern.AccessibleName = "Keine als »Intern« marktierten Datensätze anzeigen"
        Me.chkNoIntern.Location = New System.Drawing.Point(150, 604)
        Me.chkNoIntern.Name = "chkNoIntern"
        Me.chkNoIntern.Properties.Caption = "Keine als »Intern« mar&ktierten Datensätze anzeigen"
        Me.chkNoIntern.Size = New System.Drawing.Size(340, 20)
        Me.chkNoIntern.TabIndex = 17
        '
        'chkNoFalse
        '
        Me.chkNoFalse.AccessibleDescription = "Blendet dem Benutzer die als falsch gekennzeichneten Datensätze aus."
        Me.chkNoFalse.AccessibleName = "Keine als »Falsch« marktierten Datensätze anzeigen"
        Me.chkNoFalse.Location = New System.Drawing.Point(150, 629)
        Me.chkNoFalse.Name = "chkNoFalse"
        Me.chkNoFalse.Properties.Caption = "Keine als »Falsch« mark&tierten Datensätze anzeigen"
        Me.chkNoFalse.Size = New System.Drawing.Size(340, 20)
        Me.chkNoFalse.TabIndex = 18
        '
        'chkSQLSelect
        '
        Me.chkSQLSelect.AccessibleDescription = "Erlaubt dem Benutzer, eigene SQL-Abfragen auszuführen."
        Me.chkSQLSelect.AccessibleName = "SQL-Select-Statements gestatten"
        Me.chkSQLSelect.Location = New System.Drawing.Point(150, 654)
        Me.chkSQLSelect.Name = "chkSQLSelect"
        Me.chkSQLSelect.Properties.Caption = "SQL-&Select-Statements gestatten"
        Me.chkSQLSelect.Size = New System.Drawing.Size(340, 20)
        Me.chkSQLSelect.TabIndex = 19
        '
        'chkSQLUpdate
        '
        Me.chkSQLUpdate.AccessibleDescription = "Erlaubt dem Benutzer, eigene SQL-Änderungen auszuführen."
        Me.chkSQLUpdate.AccessibleName = "SQL-Update-Statements gestatten"
        Me.chkSQLUpdate.Location = New System.Drawing.Point(150, 679)
        Me.chkSQLUpdate.Name = "chkSQLUpdate"
        Me.chkSQLUpdate.Properties.Caption = "SQL-&Update-Statements gestatten"
        Me.chkSQLUpdate.Size = New System.Drawing.Size(340, 20)
        Me.chkSQLUpdate.TabIndex = 20
        '
        'chkEditKorrekturItems
        '
        Me.chkEditKorrekturItems.AccessibleDescription = "Erlaubt dem Benutzer, alle Korrekturelemente zu bearbeiten."
        Me.chkEditKorrekturItems.AccessibleName = "Alle Korrekturelemente bearbeiten"
        Me.chkEditKorrekturItems.Location = New System.Drawing.Point(150, 704)
        Me.chkEditKorrekturItems.Name = "chkEditKorrekturItems"
        Me.chkEditKorrekturItems.Properties.Caption = "Alle Korrekturelemente &bearbeiten"
        Me.chkEditKorrekturItems.Size = New System.Drawing.Size(340, 20)
        Me.chkEditKorrekturItems.TabIndex = 21
        '
        'chkDisableHerausgabe
        '
        Me.chkDisableHerausgabe.AccessibleDescription = "Erlaubt dem Benutzer, Herausgabe und Verwendung abzuschalten."
        Me.chkDisableHerausgabe.AccessibleName = "Benutzer kann die Nutzung von Herausgabe und Verwendung deaktivieren"
        Me.chkDisableHerausgabe.Location = New System.Drawing.Point(150, 729)
        Me.chkDisableHerausgabe.Name = "chkDisableHerausgabe"
        Me.chkDisableHerausgabe.Properties.Caption = "Benutzer kann die Nutzung von &Herausgabe und Verwendung deaktivieren"
        Me.chkDisableHerausgabe.Size = New System.Drawing.Size(340, 20)
        Me.chkDisableHerausgabe.TabIndex = 22
        '
        'cboListCount
        '
        Me.cboListCount.AccessibleDescription = "Begrenzt die Zahl der Beobachtungen, die die Liste des Benutzers zeigt."
        Me.cboListCount.AccessibleName = "Maximale Anzahl Beobachtungen in der Liste"
        Me.cboListCount.Location = New System.Drawing.Point(150, 754)
        Me.cboListCount.Name = "cboListCount"
        Me.cboListCount.Size = New System.Drawing.Size(340, 21)
        Me.cboListCount.TabIndex = 23
        Me.cboListCount.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        '
        'cboHerkunftModus
        '
        Me.cboHerkunftModus.AccessibleDescription = "Legt fest, wie die Herkünfte die Bearbeitungsrechte des Benutzers einschränken."
        Me.cboHerkunftModus.AccessibleName = "Modus für Bearbeitungsrechte nach Herkunft"
        Me.cboHerkunftModus.Location = New System.Drawing.Point(150, 779)
        Me.cboHerkunftModus.Name = "cboHerkunftModus"
        Me.cboHerkunftModus.Size = New System.Drawing.Size(340, 21)
        Me.cboHerkunftModus.TabIndex = 24
        Me.cboHerkunftModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        '
        'lstHerkuenfte
        '
        Me.lstHerkuenfte.AccessibleDescription = "Die Herkünfte, für die der Benutzer Bearbeitungsrechte hat."
        Me.lstHerkuenfte.AccessibleName = "Herkünfte für Bearbeitungsrechte"
        Me.lstHerkuenfte.Location = New System.Drawing.Point(510, 40)
        Me.lstHerkuenfte.Name = "lstHerkuenfte"
        Me.lstHerkuenfte.Size = New System.Drawing.Size(460, 190)
        Me.lstHerkuenfte.TabIndex = 25
        '
        'GridGroupingControlLoginLogs
        '
        Me.GridGroupingControlLoginLogs.AccessibleDescription = "Die An- und Abmeldungen des Benutzers."
        Me.GridGroupingControlLoginLogs.AccessibleName = "Anmeldeprotokoll"
        Me.GridGroupingControlLoginLogs.Location = New System.Drawing.Point(510, 40)
        Me.GridGroupingControlLoginLogs.Name = "GridGroupingControlLoginLogs"
        Me.GridGroupingControlLoginLogs.Size = New System.Drawing.Size(460, 560)
        Me.GridGroupingControlLoginLogs.TabIndex = 26
        '
        'GridGroupingControlEditLogs
        '
        Me.GridGroupingControlEditLogs.AccessibleDescription = "Die Änderungen an den Einstellungen des Benutzers."
        Me.GridGroupingControlEditLogs.AccessibleName = "Protokoll der Änderungen"
        Me.GridGroupingControlEditLogs.Location = New System.Drawing.Point(510, 40)
        Me.GridGroupingControlEditLogs.Name = "GridGroupingControlEditLogs"
        Me.GridGroupingControlEditLogs.Size = New System.Drawing.Size(460, 560)
        Me.GridGroupingControlEditLogs.TabIndex = 27
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpLinks, Me.grpRechts})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(994, 580)
        Me.Root.Text = "Benutzer"
        Me.Root.TextVisible = True
        '
        'grpLinks
        '
        Me.grpLinks.GroupBordersVisible = False
        Me.grpLinks.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpBenutzer, Me.grpKennwort, Me.grpUserSQL})
        Me.grpLinks.Location = New System.Drawing.Point(0, 0)
        Me.grpLinks.Name = "grpLinks"
        Me.grpLinks.Size = New System.Drawing.Size(487, 560)
        Me.grpLinks.TextVisible = False
        '
        'grpBenutzer
        '
        Me.grpBenutzer.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpBenutzer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUserName, Me.itemLogin, Me.itemDomainUser, Me.itemAbteilung, Me.itemeMail, Me.itemTelefon, Me.itemUserGroup})
        Me.grpBenutzer.Location = New System.Drawing.Point(0, 0)
        Me.grpBenutzer.Name = "grpBenutzer"
        Me.grpBenutzer.Size = New System.Drawing.Size(487, 200)
        Me.grpBenutzer.Text = "Benutzerinformationen"
        '
        'itemUserName
        '
        Me.itemUserName.Control = Me.txtUserName
        Me.itemUserName.Location = New System.Drawing.Point(0, 0)
        Me.itemUserName.Name = "itemUserName"
        Me.itemUserName.Size = New System.Drawing.Size(467, 25)
        Me.itemUserName.Text = "&Vollständiger Name"
        '
        'itemLogin
        '
        Me.itemLogin.Control = Me.txtLogin
        Me.itemLogin.Location = New System.Drawing.Point(0, 25)
        Me.itemLogin.Name = "itemLogin"
        Me.itemLogin.Size = New System.Drawing.Size(467, 25)
        Me.itemLogin.Text = "&Anmeldename"
        '
        'itemDomainUser
        '
        Me.itemDomainUser.Control = Me.txtDomainUser
        Me.itemDomainUser.Location = New System.Drawing.Point(0, 50)
        Me.itemDomainUser.Name = "itemDomainUser"
        Me.itemDomainUser.Size = New System.Drawing.Size(467, 25)
        Me.itemDomainUser.Text = "&Windows-Benutzer"
        '
        'itemAbteilung
        '
        Me.itemAbteilung.Control = Me.txtAbteilung
        Me.itemAbteilung.Location = New System.Drawing.Point(0, 75)
        Me.itemAbteilung.Name = "itemAbteilung"
        Me.itemAbteilung.Size = New System.Drawing.Size(467, 25)
        Me.itemAbteilung.Text = "A&bteilung"
        '
        'itemeMail
        '
        Me.itemeMail.Control = Me.txteMail
        Me.itemeMail.Location = New System.Drawing.Point(0, 100)
        Me.itemeMail.Name = "itemeMail"
        Me.itemeMail.Size = New System.Drawing.Size(467, 25)
        Me.itemeMail.Text = "&E-Mail-Adresse"
        '
        'itemTelefon
        '
        Me.itemTelefon.Control = Me.txtTelefon
        Me.itemTelefon.Location = New System.Drawing.Point(0, 125)
        Me.itemTelefon.Name = "itemTelefon"
        Me.itemTelefon.Size = New System.Drawing.Size(467, 25)
        Me.itemTelefon.Text = "&Telefon"
        '
        'itemUserGroup
        '
        Me.itemUserGroup.Control = Me.cboUserGroup
        Me.itemUserGroup.Location = New System.Drawing.Point(0, 150)
        Me.itemUserGroup.Name = "itemUserGroup"
        Me.itemUserGroup.Size = New System.Drawing.Size(467, 25)
        Me.itemUserGroup.Text = "Benutzer&gruppe"
        '
        'grpKennwort
        '
        Me.grpKennwort.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpKennwort.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKennwort1, Me.itemKennwort2, Me.itemChangePWD})
        Me.grpKennwort.Location = New System.Drawing.Point(0, 200)
        Me.grpKennwort.Name = "grpKennwort"
        Me.grpKennwort.Size = New System.Drawing.Size(487, 105)
        Me.grpKennwort.Text = "Neues Kennwort setzen"
        '
        'itemKennwort1
        '
        Me.itemKennwort1.Control = Me.txtKennwort1
        Me.itemKennwort1.Location = New System.Drawing.Point(0, 0)
        Me.itemKennwort1.Name = "itemKennwort1"
        Me.itemKennwort1.Size = New System.Drawing.Size(467, 25)
        Me.itemKennwort1.Text = "&Kennwort"
        '
        'itemKennwort2
        '
        Me.itemKennwort2.Control = Me.txtKennwort2
        Me.itemKennwort2.Location = New System.Drawing.Point(0, 25)
        Me.itemKennwort2.Name = "itemKennwort2"
        Me.itemKennwort2.Size = New System.Drawing.Size(467, 25)
        Me.itemKennwort2.Text = "Kennwort (&Wiederholung)"
        '
        'itemChangePWD
        '
        Me.itemChangePWD.Control = Me.chkChangePWD
        Me.itemChangePWD.Location = New System.Drawing.Point(0, 50)
        Me.itemChangePWD.Name = "itemChangePWD"
        Me.itemChangePWD.Size = New System.Drawing.Size(467, 24)
        Me.itemChangePWD.TextVisible = False
        '
        'grpUserSQL
        '
        Me.grpUserSQL.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpUserSQL.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUserSQL, Me.itemDisableUserSQL})
        Me.grpUserSQL.Location = New System.Drawing.Point(0, 305)
        Me.grpUserSQL.Name = "grpUserSQL"
        Me.grpUserSQL.Size = New System.Drawing.Size(487, 200)
        Me.grpUserSQL.Text = "Benutzer SQL-Filter (Listenansicht)"
        '
        'itemUserSQL
        '
        Me.itemUserSQL.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemUserSQL.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemUserSQL.Control = Me.txtUserSQL
        Me.itemUserSQL.Location = New System.Drawing.Point(0, 0)
        Me.itemUserSQL.Name = "itemUserSQL"
        Me.itemUserSQL.Size = New System.Drawing.Size(467, 140)
        Me.itemUserSQL.TextVisible = False
        '
        'itemDisableUserSQL
        '
        Me.itemDisableUserSQL.Control = Me.chkDisableUserSQL
        Me.itemDisableUserSQL.Location = New System.Drawing.Point(0, 180)
        Me.itemDisableUserSQL.Name = "itemDisableUserSQL"
        Me.itemDisableUserSQL.Size = New System.Drawing.Size(467, 24)
        Me.itemDisableUserSQL.TextVisible = False
        '
        'grpRechts
        '
        Me.grpRechts.GroupBordersVisible = False
        Me.grpRechts.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpRechte, Me.grpHerkuenfte, Me.grpLoginLogs, Me.grpEditLogs})
        Me.grpRechts.Location = New System.Drawing.Point(487, 0)
        Me.grpRechts.Name = "grpRechts"
        Me.grpRechts.Size = New System.Drawing.Size(487, 560)
        Me.grpRechts.TextVisible = False
        '
        'grpRechte
        '
        Me.grpRechte.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpRechte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemImport, Me.itemExport, Me.itemExportMBCS, Me.itemFFHMonitoring, Me.itemOnlyProtected, Me.itemNoIntern, Me.itemNoFalse, Me.itemSQLSelect, Me.itemSQLUpdate, Me.itemEditKorrekturItems, Me.itemDisableHerausgabe, Me.itemListCount, Me.itemHerkunftModus, Me.spaceRechte})
        Me.grpRechte.Location = New System.Drawing.Point(0, 0)
        Me.grpRechte.Name = "grpRechte"
        Me.grpRechte.Size = New System.Drawing.Size(487, 360)
        Me.grpRechte.Text = "Weitere Benutzerrechte"
        '
        'itemImport
        '
        Me.itemImport.Control = Me.chkImport
        Me.itemImport.Location = New System.Drawing.Point(0, 0)
        Me.itemImport.Name = "itemImport"
        Me.itemImport.Size = New System.Drawing.Size(467, 24)
        Me.itemImport.TextVisible = False
        '
        'itemExport
        '
        Me.itemExport.Control = Me.chkExport
        Me.itemExport.Location = New System.Drawing.Point(0, 24)
        Me.itemExport.Name = "itemExport"
        Me.itemExport.Size = New System.Drawing.Size(467, 24)
        Me.itemExport.TextVisible = False
        '
        'itemExportMBCS
        '
        Me.itemExportMBCS.Control = Me.chkExportMBCS
        Me.itemExportMBCS.Location = New System.Drawing.Point(0, 48)
        Me.itemExportMBCS.Name = "itemExportMBCS"
        Me.itemExportMBCS.Size = New System.Drawing.Size(467, 24)
        Me.itemExportMBCS.TextVisible = False
        '
        'itemFFHMonitoring
        '
        Me.itemFFHMonitoring.Control = Me.chkFFHMonitoring
        Me.itemFFHMonitoring.Location = New System.Drawing.Point(0, 72)
        Me.itemFFHMonitoring.Name = "itemFFHMonitoring"
        Me.itemFFHMonitoring.Size = New System.Drawing.Size(467, 24)
        Me.itemFFHMonitoring.TextVisible = False
        '
        'itemOnlyProtected
        '
        Me.itemOnlyProtected.Control = Me.chkOnlyProtected
        Me.itemOnlyProtected.Location = New System.Drawing.Point(0, 96)
        Me.itemOnlyProtected.Name = "itemOnlyProtected"
        Me.itemOnlyProtected.Size = New System.Drawing.Size(467, 24)
        Me.itemOnlyProtected.TextVisible = False
        '
        'itemNoIntern
        '
        Me.itemNoIntern.Control = Me.chkNoIntern
        Me.itemNoIntern.Location = New System.Drawing.Point(0, 120)
        Me.itemNoIntern.Name = "itemNoIntern"
        Me.itemNoIntern.Size = New System.Drawing.Size(467, 24)
        Me.itemNoIntern.TextVisible = False
        '
        'itemNoFalse
        '
        Me.itemNoFalse.Control = Me.chkNoFalse
        Me.itemNoFalse.Location = New System.Drawing.Point(0, 144)
        Me.itemNoFalse.Name = "itemNoFalse"
        Me.itemNoFalse.Size = New System.Drawing.Size(467, 24)
        Me.itemNoFalse.TextVisible = False
        '
        'itemSQLSelect
        '
        Me.itemSQLSelect.Control = Me.chkSQLSelect
        Me.itemSQLSelect.Location = New System.Drawing.Point(0, 168)
        Me.itemSQLSelect.Name = "itemSQLSelect"
        Me.itemSQLSelect.Size = New System.Drawing.Size(467, 24)
        Me.itemSQLSelect.TextVisible = False
        '
        'itemSQLUpdate
        '
        Me.itemSQLUpdate.Control = Me.chkSQLUpdate
        Me.itemSQLUpdate.Location = New System.Drawing.Point(0, 192)
        Me.itemSQLUpdate.Name = "itemSQLUpdate"
        Me.itemSQLUpdate.Size = New System.Drawing.Size(467, 24)
        Me.itemSQLUpdate.TextVisible = False
        '
        'itemEditKorrekturItems
        '
        Me.itemEditKorrekturItems.Control = Me.chkEditKorrekturItems
        Me.itemEditKorrekturItems.Location = New System.Drawing.Point(0, 216)
        Me.itemEditKorrekturItems.Name = "itemEditKorrekturItems"
        Me.itemEditKorrekturItems.Size = New System.Drawing.Size(467, 24)
        Me.itemEditKorrekturItems.TextVisible = False
        '
        'itemDisableHerausgabe
        '
        Me.itemDisableHerausgabe.Control = Me.chkDisableHerausgabe
        Me.itemDisableHerausgabe.Location = New System.Drawing.Point(0, 240)
        Me.itemDisableHerausgabe.Name = "itemDisableHerausgabe"
        Me.itemDisableHerausgabe.Size = New System.Drawing.Size(467, 24)
        Me.itemDisableHerausgabe.TextVisible = False
        '
        'itemListCount
        '
        Me.itemListCount.Control = Me.cboListCount
        Me.itemListCount.Location = New System.Drawing.Point(0, 264)
        Me.itemListCount.Name = "itemListCount"
        Me.itemListCount.Size = New System.Drawing.Size(467, 25)
        Me.itemListCount.Text = "Ma&ximale Anzahl Beobachtungen in der Liste"
        '
        'itemHerkunftModus
        '
        Me.itemHerkunftModus.Control = Me.cboHerkunftModus
        Me.itemHerkunftModus.Location = New System.Drawing.Point(0, 289)
        Me.itemHerkunftModus.Name = "itemHerkunftModus"
        Me.itemHerkunftModus.Size = New System.Drawing.Size(467, 25)
        Me.itemHerkunftModus.Text = "Modus für Bearbeitungsrechte nach Her&kunft"
        '
        'spaceRechte
        '
        Me.spaceRechte.AllowHotTrack = False
        Me.spaceRechte.Location = New System.Drawing.Point(0, 314)
        Me.spaceRechte.Name = "spaceRechte"
        Me.spaceRechte.Size = New System.Drawing.Size(467, 10)
        '
        'grpHerkuenfte
        '
        Me.grpHerkuenfte.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpHerkuenfte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemHerkuenfte})
        Me.grpHerkuenfte.Location = New System.Drawing.Point(0, 360)
        Me.grpHerkuenfte.Name = "grpHerkuenfte"
        Me.grpHerkuenfte.Size = New System.Drawing.Size(487, 200)
        Me.grpHerkuenfte.Text = "Herkünfte für Bearbeitungsrechte"
        '
        'itemHerkuenfte
        '
        Me.itemHerkuenfte.Control = Me.lstHerkuenfte
        Me.itemHerkuenfte.Location = New System.Drawing.Point(0, 0)
        Me.itemHerkuenfte.Name = "itemHerkuenfte"
        Me.itemHerkuenfte.Size = New System.Drawing.Size(467, 200)
        Me.itemHerkuenfte.TextVisible = False
        Me.itemHerkuenfte.MinSize = New System.Drawing.Size(0, 80)
        Me.itemHerkuenfte.MaxSize = System.Drawing.Size.Empty
        Me.itemHerkuenfte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        '
        'grpLoginLogs
        '
        Me.grpLoginLogs.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpLoginLogs.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLoginLogs})
        Me.grpLoginLogs.Location = New System.Drawing.Point(0, 0)
        Me.grpLoginLogs.Name = "grpLoginLogs"
        Me.grpLoginLogs.Size = New System.Drawing.Size(487, 560)
        Me.grpLoginLogs.Text = "Anmeldeprotokoll"
        Me.grpLoginLogs.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemLoginLogs
        '
        Me.itemLoginLogs.Control = Me.GridGroupingControlLoginLogs
        Me.itemLoginLogs.Location = New System.Drawing.Point(0, 0)
        Me.itemLoginLogs.Name = "itemLoginLogs"
        Me.itemLoginLogs.Size = New System.Drawing.Size(467, 600)
        Me.itemLoginLogs.TextVisible = False
        '
        'grpEditLogs
        '
        Me.grpEditLogs.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpEditLogs.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEditLogs})
        Me.grpEditLogs.Location = New System.Drawing.Point(0, 0)
        Me.grpEditLogs.Name = "grpEditLogs"
        Me.grpEditLogs.Size = New System.Drawing.Size(487, 560)
        Me.grpEditLogs.Text = "Protokoll der Änderungen"
        Me.grpEditLogs.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemEditLogs
        '
        Me.itemEditLogs.Control = Me.GridGroupingControlEditLogs
        Me.itemEditLogs.Location = New System.Drawing.Point(0, 0)
        Me.itemEditLogs.Name = "itemEditLogs"
        Me.itemEditLogs.Size = New System.Drawing.Size(467, 600)
        Me.itemEditLogs.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Speichern, Verwerfen und für die Hilfe."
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
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 580)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(994, 38)
        Me.FormFooter.TabIndex = 28
        '
        'frmEditUser
        '
        Me.AccessibleDescription = "Dialog zum Bearbeiten eines Benutzers, seiner Rechte und seiner Protokolle."
        Me.AccessibleName = "Benutzer bearbeiten"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 618)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzer bearbeiten"
        CType(Me.itemEditLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEditLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLoginLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLoginLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkuenfte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpHerkuenfte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRechte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunftModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDisableHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEditKorrekturItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSQLUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSQLSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoFalse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoIntern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOnlyProtected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportMBCS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRechte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDisableUserSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUserSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangePWD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKennwort2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKennwort1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKennwort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemeMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDomainUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHerkunftModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboListCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisableHerausgabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEditKorrekturItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSQLUpdate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSQLSelect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoFalse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoIntern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnlyProtected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHMonitoring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportMBCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisableUserSQL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangePWD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKennwort2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKennwort1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUserGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txteMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDomainUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents grpLinks As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBenutzer As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemUserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtLogin As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemLogin As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDomainUser As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemDomainUser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAbteilung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAbteilung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txteMail As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemeMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtTelefon As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemTelefon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboUserGroup As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemUserGroup As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKennwort As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtKennwort1 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtKennwort2 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemKennwort1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKennwort2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkChangePWD As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemChangePWD As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpUserSQL As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtUserSQL As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemUserSQL As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkDisableUserSQL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemDisableUserSQL As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpRechts As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpRechte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents chkImport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemImport As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemExport As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkExportMBCS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemExportMBCS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkFFHMonitoring As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemFFHMonitoring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkOnlyProtected As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemOnlyProtected As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkNoIntern As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoIntern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkNoFalse As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemNoFalse As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkSQLSelect As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemSQLSelect As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkSQLUpdate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemSQLUpdate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkEditKorrekturItems As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemEditKorrekturItems As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkDisableHerausgabe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemDisableHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboListCount As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemListCount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboHerkunftModus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemHerkunftModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRechte As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpHerkuenfte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lstHerkuenfte As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents itemHerkuenfte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpLoginLogs As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GridGroupingControlLoginLogs As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemLoginLogs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpEditLogs As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GridGroupingControlEditLogs As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemEditLogs As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
