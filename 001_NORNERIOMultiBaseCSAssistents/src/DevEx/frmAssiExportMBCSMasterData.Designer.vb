Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportMBCSMasterData
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> _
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
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim GroupBoxButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim GroupBoxButtonImageOptions2 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Filename = New DevExpress.XtraWizard.WizardPage()
        Me.lcFilename = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.optMBS = New DevExpress.XtraEditors.CheckEdit()
        Me.optXML = New DevExpress.XtraEditors.CheckEdit()
        Me.rootFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMBS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemXML = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFilename = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_OnlineData = New DevExpress.XtraWizard.WizardPage()
        Me.lcOnlineData = New DevExpress.XtraLayout.LayoutControl()
        Me.txtStorageUserName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStorageEMail = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStoragePassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.txtStorageDescription = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.rootOnlineData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOnlineData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUserName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_MasterData = New DevExpress.XtraWizard.WizardPage()
        Me.lcMasterData = New DevExpress.XtraLayout.LayoutControl()
        Me.chkMasterDataBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataSammlung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataAtlas = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataOrte = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataRegionen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataLiteratur = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportDeletedMasterdata = New DevExpress.XtraEditors.CheckEdit()
        Me.rootMasterData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMasterData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAtlas = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegionen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLiteratur = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDeleted = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMasterData = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_LockStatus = New DevExpress.XtraWizard.WizardPage()
        Me.lcLockStatus = New DevExpress.XtraLayout.LayoutControl()
        Me.chkExportLockStatusOrteUndGebiete = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportLockStatusBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportLockStatusHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.rootLockStatus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpLockStatus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLockOrte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLockBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLockHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerLockStatus = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Filename.SuspendLayout()
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFilename.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMBS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optXML.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMBS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_OnlineData.SuspendLayout()
        CType(Me.lcOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOnlineData.SuspendLayout()
        CType(Me.txtStorageUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStorageEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStoragePassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStorageDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MasterData.SuspendLayout()
        CType(Me.lcMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMasterData.SuspendLayout()
        CType(Me.chkMasterDataBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataSammlung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataAtlas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataOrte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataRegionen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataLiteratur.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportDeletedMasterdata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAtlas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLiteratur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDeleted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_LockStatus.SuspendLayout()
        CType(Me.lcLockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcLockStatus.SuspendLayout()
        CType(Me.chkExportLockStatusOrteUndGebiete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportLockStatusBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportLockStatusHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootLockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLockOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLockBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLockHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerLockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export einer MultiBaseCS-Datenbank."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Filename)
        Me.WizardControl.Controls.Add(Me.Page_OnlineData)
        Me.WizardControl.Controls.Add(Me.Page_MasterData)
        Me.WizardControl.Controls.Add(Me.Page_LockStatus)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Filename, Me.Page_OnlineData, Me.Page_MasterData, Me.Page_LockStatus})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Filename
        '
        Me.Page_Filename.Controls.Add(Me.lcFilename)
        Me.Page_Filename.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.Page_Filename.Name = "Page_Filename"
        Me.Page_Filename.Size = New System.Drawing.Size(666, 353)
        Me.Page_Filename.Text = "Ausgabedatei festlegen"
        '
        'lcFilename
        '
        Me.lcFilename.Controls.Add(Me.txtFileName)
        Me.lcFilename.Controls.Add(Me.optMBS)
        Me.lcFilename.Controls.Add(Me.optXML)
        Me.lcFilename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFilename.Location = New System.Drawing.Point(0, 0)
        Me.lcFilename.Name = "lcFilename"
        Me.lcFilename.Root = Me.rootFilename
        Me.lcFilename.Size = New System.Drawing.Size(666, 353)
        Me.lcFilename.TabIndex = 0
        Me.lcFilename.Text = "lcFilename"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Datei, in die die Datenbank geschrieben wird."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Location = New System.Drawing.Point(190, 38)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.Size = New System.Drawing.Size(452, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'optMBS
        '
        Me.optMBS.AccessibleDescription = "Schreibt eine Datei im MultiBaseCS-Austauschformat."
        Me.optMBS.AccessibleName = "MultiBaseCS Austauschformat"
        Me.optMBS.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optMBS.EditValue = True
        Me.optMBS.Location = New System.Drawing.Point(26, 63)
        Me.optMBS.Name = "optMBS"
        Me.optMBS.Properties.Caption = "MultiBaseCS Austauschformat (*.m&bs)"
        Me.optMBS.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optMBS.Properties.RadioGroupIndex = 1
        Me.optMBS.Size = New System.Drawing.Size(616, 20)
        Me.optMBS.StyleController = Me.lcFilename
        Me.optMBS.TabIndex = 1
        '
        'optXML
        '
        Me.optXML.AccessibleDescription = "Schreibt eine XML-Datei."
        Me.optXML.AccessibleName = "MultiBaseCS XML-Datei"
        Me.optXML.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optXML.Location = New System.Drawing.Point(26, 88)
        Me.optXML.Name = "optXML"
        Me.optXML.Properties.Caption = "MultiBaseCS &XML-Datei (*.xml)"
        Me.optXML.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optXML.Properties.RadioGroupIndex = 1
        Me.optXML.Size = New System.Drawing.Size(616, 20)
        Me.optXML.StyleController = Me.lcFilename
        Me.optXML.TabIndex = 2
        '
        'rootFilename
        '
        Me.rootFilename.GroupBordersVisible = False
        Me.rootFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFilename})
        Me.rootFilename.Name = "rootFilename"
        Me.rootFilename.Size = New System.Drawing.Size(666, 353)
        Me.rootFilename.TextVisible = False
        '
        'grpFilename
        '
        Me.grpFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.itemMBS, Me.itemXML, Me.leerFilename})
        Me.grpFilename.Location = New System.Drawing.Point(0, 0)
        Me.grpFilename.Name = "grpFilename"
        Me.grpFilename.Size = New System.Drawing.Size(646, 333)
        Me.grpFilename.Text = "Ausgabedatei"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(622, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.Text = "&Ausgabedatei"
        '
        'itemMBS
        '
        Me.itemMBS.Control = Me.optMBS
        Me.itemMBS.Location = New System.Drawing.Point(0, 25)
        Me.itemMBS.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMBS.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMBS.Name = "itemMBS"
        Me.itemMBS.Size = New System.Drawing.Size(622, 25)
        Me.itemMBS.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMBS.TextVisible = False
        '
        'itemXML
        '
        Me.itemXML.Control = Me.optXML
        Me.itemXML.Location = New System.Drawing.Point(0, 50)
        Me.itemXML.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemXML.MinSize = New System.Drawing.Size(54, 25)
        Me.itemXML.Name = "itemXML"
        Me.itemXML.Size = New System.Drawing.Size(622, 25)
        Me.itemXML.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemXML.TextVisible = False
        '
        'leerFilename
        '
        Me.leerFilename.AllowHotTrack = False
        Me.leerFilename.Location = New System.Drawing.Point(0, 75)
        Me.leerFilename.Name = "leerFilename"
        Me.leerFilename.Size = New System.Drawing.Size(622, 208)
        '
        'Page_OnlineData
        '
        Me.Page_OnlineData.Controls.Add(Me.lcOnlineData)
        Me.Page_OnlineData.DescriptionText = "Geben Sie weitere Informationen zu Ihrem Datenexport an."
        Me.Page_OnlineData.Name = "Page_OnlineData"
        Me.Page_OnlineData.Size = New System.Drawing.Size(666, 353)
        Me.Page_OnlineData.Text = "Angaben zum Export"
        '
        'lcOnlineData
        '
        Me.lcOnlineData.Controls.Add(Me.txtStorageUserName)
        Me.lcOnlineData.Controls.Add(Me.txtStorageEMail)
        Me.lcOnlineData.Controls.Add(Me.txtStoragePassword)
        Me.lcOnlineData.Controls.Add(Me.txtStorageDescription)
        Me.lcOnlineData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOnlineData.Location = New System.Drawing.Point(0, 0)
        Me.lcOnlineData.Name = "lcOnlineData"
        Me.lcOnlineData.Root = Me.rootOnlineData
        Me.lcOnlineData.Size = New System.Drawing.Size(666, 353)
        Me.lcOnlineData.TabIndex = 0
        Me.lcOnlineData.Text = "lcOnlineData"
        '
        'txtStorageUserName
        '
        Me.txtStorageUserName.AccessibleDescription = "Ihr Name, der dem Datenpaket beigefügt wird."
        Me.txtStorageUserName.AccessibleName = "Ihr Name"
        Me.txtStorageUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageUserName.AllowedChars = ""
        Me.txtStorageUserName.Location = New System.Drawing.Point(190, 38)
        Me.txtStorageUserName.MaxLength = 0
        Me.txtStorageUserName.Name = "txtStorageUserName"
        Me.txtStorageUserName.SelectOnFocus = True
        Me.txtStorageUserName.Size = New System.Drawing.Size(452, 21)
        Me.txtStorageUserName.TabIndex = 0
        Me.txtStorageUserName.Value = ""
        '
        'txtStorageEMail
        '
        Me.txtStorageEMail.AccessibleDescription = "Ihre E-Mail-Adresse für Rückfragen zum Datenpaket."
        Me.txtStorageEMail.AccessibleName = "Ihre E-Mail-Adresse"
        Me.txtStorageEMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageEMail.AllowedChars = ""
        Me.txtStorageEMail.Location = New System.Drawing.Point(190, 63)
        Me.txtStorageEMail.MaxLength = 0
        Me.txtStorageEMail.Name = "txtStorageEMail"
        Me.txtStorageEMail.SelectOnFocus = True
        Me.txtStorageEMail.Size = New System.Drawing.Size(452, 21)
        Me.txtStorageEMail.TabIndex = 1
        Me.txtStorageEMail.Value = ""
        '
        'txtStoragePassword
        '
        Me.txtStoragePassword.AccessibleDescription = "Kennwort, mit dem das Datenpaket geschützt wird. Kann leer bleiben."
        Me.txtStoragePassword.AccessibleName = "Kennwort"
        Me.txtStoragePassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStoragePassword.AllowedChars = ""
        Me.txtStoragePassword.Location = New System.Drawing.Point(190, 88)
        Me.txtStoragePassword.MaxLength = 0
        Me.txtStoragePassword.Name = "txtStoragePassword"
        Me.txtStoragePassword.SelectOnFocus = True
        Me.txtStoragePassword.Size = New System.Drawing.Size(452, 21)
        Me.txtStoragePassword.TabIndex = 2
        Me.txtStoragePassword.Value = ""
        '
        'txtStorageDescription
        '
        Me.txtStorageDescription.AccessibleDescription = "Beschreibung des Inhalts Ihres Datenpaketes."
        Me.txtStorageDescription.AccessibleName = "Beschreibung"
        Me.txtStorageDescription.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageDescription.AllowedChars = ""
        Me.txtStorageDescription.Location = New System.Drawing.Point(190, 113)
        Me.txtStorageDescription.MaxLength = 0
        Me.txtStorageDescription.Name = "txtStorageDescription"
        Me.txtStorageDescription.SelectOnFocus = True
        Me.txtStorageDescription.Size = New System.Drawing.Size(452, 208)
        Me.txtStorageDescription.TabIndex = 3
        Me.txtStorageDescription.Value = ""
        '
        'rootOnlineData
        '
        Me.rootOnlineData.GroupBordersVisible = False
        Me.rootOnlineData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOnlineData})
        Me.rootOnlineData.Name = "rootOnlineData"
        Me.rootOnlineData.Size = New System.Drawing.Size(666, 353)
        Me.rootOnlineData.TextVisible = False
        '
        'grpOnlineData
        '
        Me.grpOnlineData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUserName, Me.itemEMail, Me.itemPassword, Me.itemDescription})
        Me.grpOnlineData.Location = New System.Drawing.Point(0, 0)
        Me.grpOnlineData.Name = "grpOnlineData"
        Me.grpOnlineData.Size = New System.Drawing.Size(646, 333)
        Me.grpOnlineData.Text = "Weitere Informationen zu diesem Export"
        '
        'itemUserName
        '
        Me.itemUserName.Control = Me.txtStorageUserName
        Me.itemUserName.Location = New System.Drawing.Point(0, 0)
        Me.itemUserName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUserName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUserName.Name = "itemUserName"
        Me.itemUserName.Size = New System.Drawing.Size(622, 25)
        Me.itemUserName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUserName.Text = "Ihr &Name"
        '
        'itemEMail
        '
        Me.itemEMail.Control = Me.txtStorageEMail
        Me.itemEMail.Location = New System.Drawing.Point(0, 25)
        Me.itemEMail.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEMail.MinSize = New System.Drawing.Size(54, 25)
        Me.itemEMail.Name = "itemEMail"
        Me.itemEMail.Size = New System.Drawing.Size(622, 25)
        Me.itemEMail.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEMail.Text = "Ihre &E-Mail-Adresse"
        '
        'itemPassword
        '
        Me.itemPassword.Control = Me.txtStoragePassword
        Me.itemPassword.Location = New System.Drawing.Point(0, 50)
        Me.itemPassword.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPassword.MinSize = New System.Drawing.Size(54, 25)
        Me.itemPassword.Name = "itemPassword"
        Me.itemPassword.Size = New System.Drawing.Size(622, 25)
        Me.itemPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPassword.Text = "&Kennwort (optional)"
        '
        'itemDescription
        '
        Me.itemDescription.Control = Me.txtStorageDescription
        Me.itemDescription.Location = New System.Drawing.Point(0, 75)
        Me.itemDescription.Name = "itemDescription"
        Me.itemDescription.Size = New System.Drawing.Size(622, 233)
        Me.itemDescription.Text = "&Beschreibung"
        '
        'Page_MasterData
        '
        Me.Page_MasterData.Controls.Add(Me.lcMasterData)
        Me.Page_MasterData.DescriptionText = "Legen Sie den Exportumfang der Stammdaten fest."
        Me.Page_MasterData.Name = "Page_MasterData"
        Me.Page_MasterData.Size = New System.Drawing.Size(666, 353)
        Me.Page_MasterData.Text = "Exportumfang festlegen"
        '
        'lcMasterData
        '
        Me.lcMasterData.Controls.Add(Me.chkMasterDataBeobachter)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataHerkunft)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataSammlung)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataAtlas)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataOrte)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataRegionen)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataLiteratur)
        Me.lcMasterData.Controls.Add(Me.chkExportDeletedMasterdata)
        Me.lcMasterData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMasterData.Location = New System.Drawing.Point(0, 0)
        Me.lcMasterData.Name = "lcMasterData"
        Me.lcMasterData.Root = Me.rootMasterData
        Me.lcMasterData.Size = New System.Drawing.Size(666, 353)
        Me.lcMasterData.TabIndex = 0
        Me.lcMasterData.Text = "lcMasterData"
        '
        'chkMasterDataBeobachter
        '
        Me.chkMasterDataBeobachter.AccessibleDescription = "Gibt alle enthaltenen Beobachter aus, nicht nur die markierten."
        Me.chkMasterDataBeobachter.AccessibleName = "Alle enthaltenen Beobachter exportieren"
        Me.chkMasterDataBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMasterDataBeobachter.Location = New System.Drawing.Point(26, 38)
        Me.chkMasterDataBeobachter.Name = "chkMasterDataBeobachter"
        Me.chkMasterDataBeobachter.Properties.Caption = "Alle enthaltenen Beobachter exportieren"
        Me.chkMasterDataBeobachter.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataBeobachter.StyleController = Me.lcMasterData
        Me.chkMasterDataBeobachter.TabIndex = 0
        '
        'chkMasterDataHerkunft
        '
        Me.chkMasterDataHerkunft.AccessibleDescription = "Gibt alle enthaltenen Herkünfte aus, nicht nur die markierten."
        Me.chkMasterDataHerkunft.AccessibleName = "Alle enthaltenen Herkünfte exportieren"
        Me.chkMasterDataHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMasterDataHerkunft.Location = New System.Drawing.Point(26, 63)
        Me.chkMasterDataHerkunft.Name = "chkMasterDataHerkunft"
        Me.chkMasterDataHerkunft.Properties.Caption = "Alle enthaltenen Herkünfte exportieren"
        Me.chkMasterDataHerkunft.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataHerkunft.StyleController = Me.lcMasterData
        Me.chkMasterDataHerkunft.TabIndex = 1
        '
        'chkMasterDataSammlung
        '
        Me.chkMasterDataSammlung.AccessibleDescription = "Gibt alle enthaltenen Sammlungen aus, nicht nur die markierten."
        Me.chkMasterDataSammlung.AccessibleName = "Alle enthaltenen Sammlungen exportieren"
        Me.chkMasterDataSammlung.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMasterDataSammlung.Location = New System.Drawing.Point(26, 88)
        Me.chkMasterDataSammlung.Name = "chkMasterDataSammlung"
        Me.chkMasterDataSammlung.Properties.Caption = "Alle enthaltenen Sammlungen exportieren"
        Me.chkMasterDataSammlung.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataSammlung.StyleController = Me.lcMasterData
        Me.chkMasterDataSammlung.TabIndex = 2
        '
        'chkMasterDataAtlas
        '
        Me.chkMasterDataAtlas.AccessibleDescription = "Gibt alle enthaltenen Atlanten aus, nicht nur die markierten."
        Me.chkMasterDataAtlas.AccessibleName = "Alle enthaltenen Atlanten exportieren"
        Me.chkMasterDataAtlas.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMasterDataAtlas.Location = New System.Drawing.Point(26, 113)
        Me.chkMasterDataAtlas.Name = "chkMasterDataAtlas"
        Me.chkMasterDataAtlas.Properties.Caption = "Alle enthaltenen Atlanten exportieren"
        Me.chkMasterDataAtlas.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataAtlas.StyleController = Me.lcMasterData
        Me.chkMasterDataAtlas.TabIndex = 3
        '
        'chkMasterDataOrte
        '
        Me.chkMasterDataOrte.AccessibleDescription = "Gibt alle enthaltenen Orte und Gebiete aus, nicht nur die markierten."
        Me.chkMasterDataOrte.AccessibleName = "Alle enthaltenen Orte und Gebiete exportieren"
        Me.chkMasterDataOrte.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMasterDataOrte.Location = New System.Drawing.Point(26, 138)
        Me.chkMasterDataOrte.Name = "chkMasterDataOrte"
        Me.chkMasterDataOrte.Properties.Caption = "Alle enthaltenen Orte und Gebiete exportieren"
        Me.chkMasterDataOrte.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataOrte.StyleController = Me.lcMasterData
        Me.chkMasterDataOrte.TabIndex = 4
        '
        'chkMasterDataRegionen
        '
        Me.chkMasterDataRegionen.AccessibleDescription = "Gibt alle enthaltenen räumlichen Einheiten aus, nicht nur die markierten."
        Me.chkMasterDataRegionen.AccessibleName = "Alle enthaltenen räumlichen Einheiten exportieren"
        Me.chkMasterDataRegionen.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMasterDataRegionen.Location = New System.Drawing.Point(26, 163)
        Me.chkMasterDataRegionen.Name = "chkMasterDataRegionen"
        Me.chkMasterDataRegionen.Properties.Caption = "Alle enthaltenen räumlichen Einheiten exportieren"
        Me.chkMasterDataRegionen.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataRegionen.StyleController = Me.lcMasterData
        Me.chkMasterDataRegionen.TabIndex = 5
        '
        'chkMasterDataLiteratur
        '
        Me.chkMasterDataLiteratur.AccessibleDescription = "Gibt alle enthaltenen Literaturangaben aus, nicht nur die markierten."
        Me.chkMasterDataLiteratur.AccessibleName = "Alle enthaltenen Literaturangaben exportieren"
        Me.chkMasterDataLiteratur.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMasterDataLiteratur.Location = New System.Drawing.Point(26, 188)
        Me.chkMasterDataLiteratur.Name = "chkMasterDataLiteratur"
        Me.chkMasterDataLiteratur.Properties.Caption = "Alle enthaltenen Literaturangaben exportieren"
        Me.chkMasterDataLiteratur.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataLiteratur.StyleController = Me.lcMasterData
        Me.chkMasterDataLiteratur.TabIndex = 6
        '
        'chkExportDeletedMasterdata
        '
        Me.chkExportDeletedMasterdata.AccessibleDescription = "Gibt auch gelöschte Stammdaten aus."
        Me.chkExportDeletedMasterdata.AccessibleName = "Gelöschte Stammdaten exportieren"
        Me.chkExportDeletedMasterdata.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkExportDeletedMasterdata.Location = New System.Drawing.Point(26, 213)
        Me.chkExportDeletedMasterdata.Name = "chkExportDeletedMasterdata"
        Me.chkExportDeletedMasterdata.Properties.Caption = "&Gelöschte Stammdaten exportieren"
        Me.chkExportDeletedMasterdata.Size = New System.Drawing.Size(616, 20)
        Me.chkExportDeletedMasterdata.StyleController = Me.lcMasterData
        Me.chkExportDeletedMasterdata.TabIndex = 7
        '
        'rootMasterData
        '
        Me.rootMasterData.GroupBordersVisible = False
        Me.rootMasterData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMasterData})
        Me.rootMasterData.Name = "rootMasterData"
        Me.rootMasterData.Size = New System.Drawing.Size(666, 353)
        Me.rootMasterData.TextVisible = False
        '
        'grpMasterData
        '
        GroupBoxButtonImageOptions1.ImageList = Nothing
        GroupBoxButtonImageOptions2.ImageList = Nothing
        Me.grpMasterData.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, GroupBoxButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle auswählen", -1, True, Nothing, True, False, True, "CheckAllStammdaten", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, GroupBoxButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle abwählen", -1, True, Nothing, True, False, True, "UncheckAllStammdaten", -1)})
        Me.grpMasterData.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpMasterData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeobachter, Me.itemHerkunft, Me.itemSammlung, Me.itemAtlas, Me.itemOrte, Me.itemRegionen, Me.itemLiteratur, Me.itemDeleted, Me.leerMasterData})
        Me.grpMasterData.Location = New System.Drawing.Point(0, 0)
        Me.grpMasterData.Name = "grpMasterData"
        Me.grpMasterData.Size = New System.Drawing.Size(646, 333)
        Me.grpMasterData.Text = "Stammdaten"
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.chkMasterDataBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.itemBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeobachter.TextVisible = False
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.chkMasterDataHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 25)
        Me.itemHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(622, 25)
        Me.itemHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHerkunft.TextVisible = False
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.chkMasterDataSammlung
        Me.itemSammlung.Location = New System.Drawing.Point(0, 50)
        Me.itemSammlung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSammlung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.Size = New System.Drawing.Size(622, 25)
        Me.itemSammlung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSammlung.TextVisible = False
        '
        'itemAtlas
        '
        Me.itemAtlas.Control = Me.chkMasterDataAtlas
        Me.itemAtlas.Location = New System.Drawing.Point(0, 75)
        Me.itemAtlas.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAtlas.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAtlas.Name = "itemAtlas"
        Me.itemAtlas.Size = New System.Drawing.Size(622, 25)
        Me.itemAtlas.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAtlas.TextVisible = False
        '
        'itemOrte
        '
        Me.itemOrte.Control = Me.chkMasterDataOrte
        Me.itemOrte.Location = New System.Drawing.Point(0, 100)
        Me.itemOrte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOrte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOrte.Name = "itemOrte"
        Me.itemOrte.Size = New System.Drawing.Size(622, 25)
        Me.itemOrte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOrte.TextVisible = False
        '
        'itemRegionen
        '
        Me.itemRegionen.Control = Me.chkMasterDataRegionen
        Me.itemRegionen.Location = New System.Drawing.Point(0, 125)
        Me.itemRegionen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRegionen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRegionen.Name = "itemRegionen"
        Me.itemRegionen.Size = New System.Drawing.Size(622, 25)
        Me.itemRegionen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRegionen.TextVisible = False
        '
        'itemLiteratur
        '
        Me.itemLiteratur.Control = Me.chkMasterDataLiteratur
        Me.itemLiteratur.Location = New System.Drawing.Point(0, 150)
        Me.itemLiteratur.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLiteratur.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLiteratur.Name = "itemLiteratur"
        Me.itemLiteratur.Size = New System.Drawing.Size(622, 25)
        Me.itemLiteratur.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLiteratur.TextVisible = False
        '
        'itemDeleted
        '
        Me.itemDeleted.Control = Me.chkExportDeletedMasterdata
        Me.itemDeleted.Location = New System.Drawing.Point(0, 175)
        Me.itemDeleted.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDeleted.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDeleted.Name = "itemDeleted"
        Me.itemDeleted.Size = New System.Drawing.Size(622, 25)
        Me.itemDeleted.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDeleted.TextVisible = False
        '
        'leerMasterData
        '
        Me.leerMasterData.AllowHotTrack = False
        Me.leerMasterData.Location = New System.Drawing.Point(0, 200)
        Me.leerMasterData.Name = "leerMasterData"
        Me.leerMasterData.Size = New System.Drawing.Size(622, 108)
        '
        'Page_LockStatus
        '
        Me.Page_LockStatus.Controls.Add(Me.lcLockStatus)
        Me.Page_LockStatus.DescriptionText = "Legen Sie fest, ob ein bestehender Änderungsschutz exportiert werden soll."
        Me.Page_LockStatus.Name = "Page_LockStatus"
        Me.Page_LockStatus.Size = New System.Drawing.Size(666, 353)
        Me.Page_LockStatus.Text = "Änderungsschutz festlegen"
        '
        'lcLockStatus
        '
        Me.lcLockStatus.Controls.Add(Me.chkExportLockStatusOrteUndGebiete)
        Me.lcLockStatus.Controls.Add(Me.chkExportLockStatusBeobachter)
        Me.lcLockStatus.Controls.Add(Me.chkExportLockStatusHerkunft)
        Me.lcLockStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcLockStatus.Location = New System.Drawing.Point(0, 0)
        Me.lcLockStatus.Name = "lcLockStatus"
        Me.lcLockStatus.Root = Me.rootLockStatus
        Me.lcLockStatus.Size = New System.Drawing.Size(666, 353)
        Me.lcLockStatus.TabIndex = 0
        Me.lcLockStatus.Text = "lcLockStatus"
        '
        'chkExportLockStatusOrteUndGebiete
        '
        Me.chkExportLockStatusOrteUndGebiete.AccessibleDescription = "Gibt den Änderungsschutz der Orte und Gebiete mit aus."
        Me.chkExportLockStatusOrteUndGebiete.AccessibleName = "Änderungsschutz für Orte und Gebiete exportieren"
        Me.chkExportLockStatusOrteUndGebiete.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkExportLockStatusOrteUndGebiete.Location = New System.Drawing.Point(26, 38)
        Me.chkExportLockStatusOrteUndGebiete.Name = "chkExportLockStatusOrteUndGebiete"
        Me.chkExportLockStatusOrteUndGebiete.Properties.Caption = "Änderungsschutz für &Orte und Gebiete exportieren"
        Me.chkExportLockStatusOrteUndGebiete.Size = New System.Drawing.Size(616, 20)
        Me.chkExportLockStatusOrteUndGebiete.StyleController = Me.lcLockStatus
        Me.chkExportLockStatusOrteUndGebiete.TabIndex = 0
        '
        'chkExportLockStatusBeobachter
        '
        Me.chkExportLockStatusBeobachter.AccessibleDescription = "Gibt den Änderungsschutz der Beobachter mit aus."
        Me.chkExportLockStatusBeobachter.AccessibleName = "Änderungsschutz für Beobachter exportieren"
        Me.chkExportLockStatusBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkExportLockStatusBeobachter.Location = New System.Drawing.Point(26, 63)
        Me.chkExportLockStatusBeobachter.Name = "chkExportLockStatusBeobachter"
        Me.chkExportLockStatusBeobachter.Properties.Caption = "Änderungsschutz für &Beobachter exportieren"
        Me.chkExportLockStatusBeobachter.Size = New System.Drawing.Size(616, 20)
        Me.chkExportLockStatusBeobachter.StyleController = Me.lcLockStatus
        Me.chkExportLockStatusBeobachter.TabIndex = 1
        '
        'chkExportLockStatusHerkunft
        '
        Me.chkExportLockStatusHerkunft.AccessibleDescription = "Gibt den Änderungsschutz der Herkünfte mit aus."
        Me.chkExportLockStatusHerkunft.AccessibleName = "Änderungsschutz für Herkünfte exportieren"
        Me.chkExportLockStatusHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkExportLockStatusHerkunft.Location = New System.Drawing.Point(26, 88)
        Me.chkExportLockStatusHerkunft.Name = "chkExportLockStatusHerkunft"
        Me.chkExportLockStatusHerkunft.Properties.Caption = "Änderungsschutz für &Herkünfte exportieren"
        Me.chkExportLockStatusHerkunft.Size = New System.Drawing.Size(616, 20)
        Me.chkExportLockStatusHerkunft.StyleController = Me.lcLockStatus
        Me.chkExportLockStatusHerkunft.TabIndex = 2
        '
        'rootLockStatus
        '
        Me.rootLockStatus.GroupBordersVisible = False
        Me.rootLockStatus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpLockStatus})
        Me.rootLockStatus.Name = "rootLockStatus"
        Me.rootLockStatus.Size = New System.Drawing.Size(666, 353)
        Me.rootLockStatus.TextVisible = False
        '
        'grpLockStatus
        '
        Me.grpLockStatus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLockOrte, Me.itemLockBeobachter, Me.itemLockHerkunft, Me.leerLockStatus})
        Me.grpLockStatus.Location = New System.Drawing.Point(0, 0)
        Me.grpLockStatus.Name = "grpLockStatus"
        Me.grpLockStatus.Size = New System.Drawing.Size(646, 333)
        Me.grpLockStatus.Text = "Änderungsschutz"
        '
        'itemLockOrte
        '
        Me.itemLockOrte.Control = Me.chkExportLockStatusOrteUndGebiete
        Me.itemLockOrte.Location = New System.Drawing.Point(0, 0)
        Me.itemLockOrte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLockOrte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLockOrte.Name = "itemLockOrte"
        Me.itemLockOrte.Size = New System.Drawing.Size(622, 25)
        Me.itemLockOrte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLockOrte.TextVisible = False
        '
        'itemLockBeobachter
        '
        Me.itemLockBeobachter.Control = Me.chkExportLockStatusBeobachter
        Me.itemLockBeobachter.Location = New System.Drawing.Point(0, 25)
        Me.itemLockBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLockBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLockBeobachter.Name = "itemLockBeobachter"
        Me.itemLockBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemLockBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLockBeobachter.TextVisible = False
        '
        'itemLockHerkunft
        '
        Me.itemLockHerkunft.Control = Me.chkExportLockStatusHerkunft
        Me.itemLockHerkunft.Location = New System.Drawing.Point(0, 50)
        Me.itemLockHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLockHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLockHerkunft.Name = "itemLockHerkunft"
        Me.itemLockHerkunft.Size = New System.Drawing.Size(622, 25)
        Me.itemLockHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLockHerkunft.TextVisible = False
        '
        'leerLockStatus
        '
        Me.leerLockStatus.AllowHotTrack = False
        Me.leerLockStatus.Location = New System.Drawing.Point(0, 75)
        Me.leerLockStatus.Name = "leerLockStatus"
        Me.leerLockStatus.Size = New System.Drawing.Size(622, 233)
        '
        'frmAssiExportMBCSMasterData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMBCSMasterData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stammdaten exportieren"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Filename.ResumeLayout(False)
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFilename.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMBS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optXML.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMBS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_OnlineData.ResumeLayout(False)
        CType(Me.lcOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOnlineData.ResumeLayout(False)
        CType(Me.txtStorageUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStorageEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStoragePassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStorageDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MasterData.ResumeLayout(False)
        CType(Me.lcMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMasterData.ResumeLayout(False)
        CType(Me.chkMasterDataBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataSammlung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataAtlas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataOrte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataRegionen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataLiteratur.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportDeletedMasterdata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAtlas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLiteratur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDeleted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_LockStatus.ResumeLayout(False)
        CType(Me.lcLockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcLockStatus.ResumeLayout(False)
        CType(Me.chkExportLockStatusOrteUndGebiete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportLockStatusBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportLockStatusHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootLockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLockOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLockBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLockHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerLockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Filename As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilename As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents optMBS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optXML As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootFilename As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFilename As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMBS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemXML As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFilename As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_OnlineData As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOnlineData As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtStorageUserName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtStorageEMail As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtStoragePassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents txtStorageDescription As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents rootOnlineData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOnlineData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_MasterData As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMasterData As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkMasterDataBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMasterDataHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMasterDataSammlung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMasterDataAtlas As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMasterDataOrte As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMasterDataRegionen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMasterDataLiteratur As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportDeletedMasterdata As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootMasterData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMasterData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAtlas As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRegionen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLiteratur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDeleted As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMasterData As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_LockStatus As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcLockStatus As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkExportLockStatusOrteUndGebiete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportLockStatusBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportLockStatusHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootLockStatus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpLockStatus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLockOrte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLockBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLockHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerLockStatus As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
