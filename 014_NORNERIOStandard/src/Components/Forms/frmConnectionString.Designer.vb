Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectionString
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdGetConnectionString = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtConnectionStringEncrypted = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtConnectionString = New NORNERIO.Standard.Controls.Eingabe()
        Me.cmdCheckData = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cboCredentials = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPassword = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUsername = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtInitialCatalog = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDataSource = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboDataBaseType = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header_2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "Abbrechen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "OK (verschlüsselt)"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 277)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(646, 38)
        Me.FormFooter.TabIndex = 5
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.cmdGetConnectionString)
        Me.KryptonPanel1.Controls.Add(Me.txtConnectionStringEncrypted)
        Me.KryptonPanel1.Controls.Add(Me.txtConnectionString)
        Me.KryptonPanel1.Controls.Add(Me.cmdCheckData)
        Me.KryptonPanel1.Controls.Add(Me.cboCredentials)
        Me.KryptonPanel1.Controls.Add(Me.txtPassword)
        Me.KryptonPanel1.Controls.Add(Me.txtUsername)
        Me.KryptonPanel1.Controls.Add(Me.txtInitialCatalog)
        Me.KryptonPanel1.Controls.Add(Me.txtDataSource)
        Me.KryptonPanel1.Controls.Add(Me.cboDataBaseType)
        Me.KryptonPanel1.Controls.Add(Me.Header_2)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(646, 277)
        Me.KryptonPanel1.TabIndex = 0
        '
        'cmdGetConnectionString
        '
        Me.cmdGetConnectionString.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGetConnectionString.Location = New System.Drawing.Point(228, 246)
        Me.cmdGetConnectionString.Name = "cmdGetConnectionString"
        Me.cmdGetConnectionString.Size = New System.Drawing.Size(200, 25)
        Me.cmdGetConnectionString.TabIndex = 19
        Me.cmdGetConnectionString.Values.Text = "Connection-String erzeugen"
        '
        'txtConnectionStringEncrypted
        '
        Me.txtConnectionStringEncrypted.AllowedChars = ""
        Me.txtConnectionStringEncrypted.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionStringEncrypted.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtConnectionStringEncrypted.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtConnectionStringEncrypted.BackGroundColor = System.Drawing.Color.Empty
        Me.txtConnectionStringEncrypted.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtConnectionStringEncrypted.ButtonImageUser = Nothing
        Me.txtConnectionStringEncrypted.ButtonTabStop = False
        Me.txtConnectionStringEncrypted.ButtonToolTip = ""
        Me.txtConnectionStringEncrypted.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtConnectionStringEncrypted.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtConnectionStringEncrypted.ContextMenuInt = Nothing
        Me.txtConnectionStringEncrypted.DisplayMember = ""
        Me.txtConnectionStringEncrypted.DisplayText = ""
        Me.txtConnectionStringEncrypted.DropDownWidth = 80
        Me.txtConnectionStringEncrypted.EingabeToolTip = ""
        Me.txtConnectionStringEncrypted.Einheit = "Punkt"
        Me.txtConnectionStringEncrypted.EinheitWidth = 40
        Me.txtConnectionStringEncrypted.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtConnectionStringEncrypted.FileDialog_FilterIndex = 1
        Me.txtConnectionStringEncrypted.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtConnectionStringEncrypted.FileDialog_ShowNewFolderButton = True
        Me.txtConnectionStringEncrypted.ForeColor = System.Drawing.Color.Coral
        Me.txtConnectionStringEncrypted.IsButtonEnabled = True
        Me.txtConnectionStringEncrypted.IsButtonVisible = False
        Me.txtConnectionStringEncrypted.IsCheckForDistinctValues = True
        Me.txtConnectionStringEncrypted.IsCheckForListItems = False
        Me.txtConnectionStringEncrypted.IsDisableEvents = False
        Me.txtConnectionStringEncrypted.IsEinheitVisible = False
        Me.txtConnectionStringEncrypted.IsLabelBold = False
        Me.txtConnectionStringEncrypted.IsLabelVisible = True
        Me.txtConnectionStringEncrypted.IsMultiLine = False
        Me.txtConnectionStringEncrypted.IsReadOnly = True
        Me.txtConnectionStringEncrypted.IsShowActiveBackColor = False
        Me.txtConnectionStringEncrypted.IsShowReadOnlyBackColor = True
        Me.txtConnectionStringEncrypted.IsSorted = True
        Me.txtConnectionStringEncrypted.IsUseAdjustWidthComboBox = True
        Me.txtConnectionStringEncrypted.Label = "Connection-String (verschlüsselt)"
        Me.txtConnectionStringEncrypted.LabelWidth = 200
        Me.txtConnectionStringEncrypted.Location = New System.Drawing.Point(12, 217)
        Me.txtConnectionStringEncrypted.MaxLength = 32767
        Me.txtConnectionStringEncrypted.Name = "txtConnectionStringEncrypted"
        Me.txtConnectionStringEncrypted.OLEDBConnection = Nothing
        Me.txtConnectionStringEncrypted.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtConnectionStringEncrypted.SelectOnFocus = True
        Me.txtConnectionStringEncrypted.SelectSQL = ""
        Me.txtConnectionStringEncrypted.Size = New System.Drawing.Size(622, 21)
        Me.txtConnectionStringEncrypted.TabIndex = 18
        Me.txtConnectionStringEncrypted.TagExt = Nothing
        Me.txtConnectionStringEncrypted.TextActiveBackColor = System.Drawing.Color.White
        Me.txtConnectionStringEncrypted.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtConnectionStringEncrypted.TextBackColor = System.Drawing.Color.White
        Me.txtConnectionStringEncrypted.TextBorderColor = Nothing
        Me.txtConnectionStringEncrypted.TextColor = System.Drawing.Color.Black
        Me.txtConnectionStringEncrypted.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtConnectionStringEncrypted.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtConnectionStringEncrypted.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtConnectionStringEncrypted.Value = ""
        Me.txtConnectionStringEncrypted.ValueMember = ""
        '
        'txtConnectionString
        '
        Me.txtConnectionString.AllowedChars = ""
        Me.txtConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionString.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtConnectionString.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtConnectionString.BackGroundColor = System.Drawing.Color.Empty
        Me.txtConnectionString.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtConnectionString.ButtonImageUser = Nothing
        Me.txtConnectionString.ButtonTabStop = False
        Me.txtConnectionString.ButtonToolTip = ""
        Me.txtConnectionString.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtConnectionString.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtConnectionString.ContextMenuInt = Nothing
        Me.txtConnectionString.DisplayMember = ""
        Me.txtConnectionString.DisplayText = ""
        Me.txtConnectionString.DropDownWidth = 80
        Me.txtConnectionString.EingabeToolTip = ""
        Me.txtConnectionString.Einheit = "Punkt"
        Me.txtConnectionString.EinheitWidth = 40
        Me.txtConnectionString.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtConnectionString.FileDialog_FilterIndex = 1
        Me.txtConnectionString.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtConnectionString.FileDialog_ShowNewFolderButton = True
        Me.txtConnectionString.ForeColor = System.Drawing.Color.Coral
        Me.txtConnectionString.IsButtonEnabled = True
        Me.txtConnectionString.IsButtonVisible = False
        Me.txtConnectionString.IsCheckForDistinctValues = True
        Me.txtConnectionString.IsCheckForListItems = False
        Me.txtConnectionString.IsDisableEvents = False
        Me.txtConnectionString.IsEinheitVisible = False
        Me.txtConnectionString.IsLabelBold = False
        Me.txtConnectionString.IsLabelVisible = True
        Me.txtConnectionString.IsMultiLine = False
        Me.txtConnectionString.IsReadOnly = True
        Me.txtConnectionString.IsShowActiveBackColor = False
        Me.txtConnectionString.IsShowReadOnlyBackColor = True
        Me.txtConnectionString.IsSorted = True
        Me.txtConnectionString.IsUseAdjustWidthComboBox = True
        Me.txtConnectionString.Label = "Connection-String"
        Me.txtConnectionString.LabelWidth = 200
        Me.txtConnectionString.Location = New System.Drawing.Point(12, 190)
        Me.txtConnectionString.MaxLength = 32767
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.OLEDBConnection = Nothing
        Me.txtConnectionString.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtConnectionString.SelectOnFocus = True
        Me.txtConnectionString.SelectSQL = ""
        Me.txtConnectionString.Size = New System.Drawing.Size(622, 21)
        Me.txtConnectionString.TabIndex = 17
        Me.txtConnectionString.TagExt = Nothing
        Me.txtConnectionString.TextActiveBackColor = System.Drawing.Color.White
        Me.txtConnectionString.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtConnectionString.TextBackColor = System.Drawing.Color.White
        Me.txtConnectionString.TextBorderColor = Nothing
        Me.txtConnectionString.TextColor = System.Drawing.Color.Black
        Me.txtConnectionString.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtConnectionString.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtConnectionString.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtConnectionString.Value = ""
        Me.txtConnectionString.ValueMember = ""
        '
        'cmdCheckData
        '
        Me.cmdCheckData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckData.Location = New System.Drawing.Point(434, 246)
        Me.cmdCheckData.Name = "cmdCheckData"
        Me.cmdCheckData.Size = New System.Drawing.Size(200, 25)
        Me.cmdCheckData.TabIndex = 16
        Me.cmdCheckData.Values.Text = "Verbindung testen"
        '
        'cboCredentials
        '
        Me.cboCredentials.AllowedChars = ""
        Me.cboCredentials.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCredentials.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCredentials.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboCredentials.BackGroundColor = System.Drawing.Color.Empty
        Me.cboCredentials.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboCredentials.ButtonImageUser = Nothing
        Me.cboCredentials.ButtonTabStop = False
        Me.cboCredentials.ButtonToolTip = ""
        Me.cboCredentials.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCredentials.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboCredentials.ContextMenuInt = Nothing
        Me.cboCredentials.DisplayMember = ""
        Me.cboCredentials.DisplayText = ""
        Me.cboCredentials.DropDownWidth = 80
        Me.cboCredentials.EingabeToolTip = ""
        Me.cboCredentials.Einheit = "Label1"
        Me.cboCredentials.EinheitWidth = 30
        Me.cboCredentials.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboCredentials.FileDialog_FilterIndex = 1
        Me.cboCredentials.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboCredentials.FileDialog_ShowNewFolderButton = True
        Me.cboCredentials.ForeColor = System.Drawing.Color.Coral
        Me.cboCredentials.IsButtonEnabled = True
        Me.cboCredentials.IsButtonVisible = False
        Me.cboCredentials.IsCheckForDistinctValues = True
        Me.cboCredentials.IsCheckForListItems = False
        Me.cboCredentials.IsDisableEvents = False
        Me.cboCredentials.IsEinheitVisible = False
        Me.cboCredentials.IsLabelBold = False
        Me.cboCredentials.IsLabelVisible = True
        Me.cboCredentials.IsMultiLine = False
        Me.cboCredentials.IsReadOnly = False
        Me.cboCredentials.IsShowActiveBackColor = False
        Me.cboCredentials.IsShowReadOnlyBackColor = True
        Me.cboCredentials.IsSorted = True
        Me.cboCredentials.IsUseAdjustWidthComboBox = True
        Me.cboCredentials.Label = "Credentials"
        Me.cboCredentials.LabelWidth = 200
        Me.cboCredentials.Location = New System.Drawing.Point(12, 55)
        Me.cboCredentials.MaxLength = 0
        Me.cboCredentials.Name = "cboCredentials"
        Me.cboCredentials.OLEDBConnection = Nothing
        Me.cboCredentials.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboCredentials.SelectOnFocus = True
        Me.cboCredentials.SelectSQL = ""
        Me.cboCredentials.Size = New System.Drawing.Size(622, 21)
        Me.cboCredentials.TabIndex = 1
        Me.cboCredentials.TagExt = Nothing
        Me.cboCredentials.TextActiveBackColor = System.Drawing.Color.White
        Me.cboCredentials.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboCredentials.TextBackColor = System.Drawing.Color.White
        Me.cboCredentials.TextBorderColor = Nothing
        Me.cboCredentials.TextColor = System.Drawing.Color.Black
        Me.cboCredentials.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboCredentials.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboCredentials.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboCredentials.Value = ""
        Me.cboCredentials.ValueMember = ""
        '
        'txtPassword
        '
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPassword.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPassword.ButtonImageUser = Nothing
        Me.txtPassword.ButtonTabStop = False
        Me.txtPassword.ButtonToolTip = "Kennwort anzeigen"
        Me.txtPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPassword.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPassword.ContextMenuInt = Nothing
        Me.txtPassword.DisplayMember = ""
        Me.txtPassword.DisplayText = ""
        Me.txtPassword.DropDownWidth = 80
        Me.txtPassword.EingabeToolTip = ""
        Me.txtPassword.Einheit = "Punkt"
        Me.txtPassword.EinheitWidth = 40
        Me.txtPassword.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPassword.FileDialog_FilterIndex = 1
        Me.txtPassword.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPassword.FileDialog_ShowNewFolderButton = True
        Me.txtPassword.ForeColor = System.Drawing.Color.Coral
        Me.txtPassword.IsButtonEnabled = True
        Me.txtPassword.IsButtonVisible = True
        Me.txtPassword.IsCheckForDistinctValues = True
        Me.txtPassword.IsCheckForListItems = False
        Me.txtPassword.IsDisableEvents = False
        Me.txtPassword.IsEinheitVisible = False
        Me.txtPassword.IsLabelBold = False
        Me.txtPassword.IsLabelVisible = True
        Me.txtPassword.IsMultiLine = False
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.IsShowActiveBackColor = False
        Me.txtPassword.IsShowReadOnlyBackColor = True
        Me.txtPassword.IsSorted = True
        Me.txtPassword.IsUseAdjustWidthComboBox = True
        Me.txtPassword.Label = "Password"
        Me.txtPassword.LabelWidth = 200
        Me.txtPassword.Location = New System.Drawing.Point(12, 163)
        Me.txtPassword.MaxLength = 32767
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.OLEDBConnection = Nothing
        Me.txtPassword.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPassword.SelectOnFocus = True
        Me.txtPassword.SelectSQL = ""
        Me.txtPassword.Size = New System.Drawing.Size(622, 21)
        Me.txtPassword.TabIndex = 5
        Me.txtPassword.TagExt = Nothing
        Me.txtPassword.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.TextBackColor = System.Drawing.Color.White
        Me.txtPassword.TextBorderColor = Nothing
        Me.txtPassword.TextColor = System.Drawing.Color.Black
        Me.txtPassword.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPassword.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPassword.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtPassword.Value = ""
        Me.txtPassword.ValueMember = ""
        '
        'txtUsername
        '
        Me.txtUsername.AllowedChars = ""
        Me.txtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUsername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUsername.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUsername.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUsername.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUsername.ButtonImageUser = Nothing
        Me.txtUsername.ButtonTabStop = False
        Me.txtUsername.ButtonToolTip = ""
        Me.txtUsername.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUsername.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtUsername.ContextMenuInt = Nothing
        Me.txtUsername.DisplayMember = ""
        Me.txtUsername.DisplayText = ""
        Me.txtUsername.DropDownWidth = 80
        Me.txtUsername.EingabeToolTip = ""
        Me.txtUsername.Einheit = "Punkt"
        Me.txtUsername.EinheitWidth = 40
        Me.txtUsername.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtUsername.FileDialog_FilterIndex = 1
        Me.txtUsername.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtUsername.FileDialog_ShowNewFolderButton = True
        Me.txtUsername.ForeColor = System.Drawing.Color.Coral
        Me.txtUsername.IsButtonEnabled = True
        Me.txtUsername.IsButtonVisible = False
        Me.txtUsername.IsCheckForDistinctValues = True
        Me.txtUsername.IsCheckForListItems = False
        Me.txtUsername.IsDisableEvents = False
        Me.txtUsername.IsEinheitVisible = False
        Me.txtUsername.IsLabelBold = False
        Me.txtUsername.IsLabelVisible = True
        Me.txtUsername.IsMultiLine = False
        Me.txtUsername.IsReadOnly = False
        Me.txtUsername.IsShowActiveBackColor = False
        Me.txtUsername.IsShowReadOnlyBackColor = True
        Me.txtUsername.IsSorted = True
        Me.txtUsername.IsUseAdjustWidthComboBox = True
        Me.txtUsername.Label = "Username"
        Me.txtUsername.LabelWidth = 200
        Me.txtUsername.Location = New System.Drawing.Point(12, 136)
        Me.txtUsername.MaxLength = 32767
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.OLEDBConnection = Nothing
        Me.txtUsername.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUsername.SelectOnFocus = True
        Me.txtUsername.SelectSQL = ""
        Me.txtUsername.Size = New System.Drawing.Size(622, 21)
        Me.txtUsername.TabIndex = 4
        Me.txtUsername.TagExt = Nothing
        Me.txtUsername.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUsername.TextBackColor = System.Drawing.Color.White
        Me.txtUsername.TextBorderColor = Nothing
        Me.txtUsername.TextColor = System.Drawing.Color.Black
        Me.txtUsername.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUsername.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtUsername.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtUsername.Value = ""
        Me.txtUsername.ValueMember = ""
        '
        'txtInitialCatalog
        '
        Me.txtInitialCatalog.AllowedChars = ""
        Me.txtInitialCatalog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInitialCatalog.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtInitialCatalog.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtInitialCatalog.BackGroundColor = System.Drawing.Color.Empty
        Me.txtInitialCatalog.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtInitialCatalog.ButtonImageUser = Nothing
        Me.txtInitialCatalog.ButtonTabStop = False
        Me.txtInitialCatalog.ButtonToolTip = ""
        Me.txtInitialCatalog.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtInitialCatalog.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtInitialCatalog.ContextMenuInt = Nothing
        Me.txtInitialCatalog.DisplayMember = ""
        Me.txtInitialCatalog.DisplayText = ""
        Me.txtInitialCatalog.DropDownWidth = 80
        Me.txtInitialCatalog.EingabeToolTip = ""
        Me.txtInitialCatalog.Einheit = "Punkt"
        Me.txtInitialCatalog.EinheitWidth = 40
        Me.txtInitialCatalog.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtInitialCatalog.FileDialog_FilterIndex = 1
        Me.txtInitialCatalog.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtInitialCatalog.FileDialog_ShowNewFolderButton = True
        Me.txtInitialCatalog.ForeColor = System.Drawing.Color.Coral
        Me.txtInitialCatalog.IsButtonEnabled = True
        Me.txtInitialCatalog.IsButtonVisible = False
        Me.txtInitialCatalog.IsCheckForDistinctValues = True
        Me.txtInitialCatalog.IsCheckForListItems = False
        Me.txtInitialCatalog.IsDisableEvents = False
        Me.txtInitialCatalog.IsEinheitVisible = False
        Me.txtInitialCatalog.IsLabelBold = False
        Me.txtInitialCatalog.IsLabelVisible = True
        Me.txtInitialCatalog.IsMultiLine = False
        Me.txtInitialCatalog.IsReadOnly = False
        Me.txtInitialCatalog.IsShowActiveBackColor = False
        Me.txtInitialCatalog.IsShowReadOnlyBackColor = True
        Me.txtInitialCatalog.IsSorted = True
        Me.txtInitialCatalog.IsUseAdjustWidthComboBox = True
        Me.txtInitialCatalog.Label = "Initial Catalog"
        Me.txtInitialCatalog.LabelWidth = 200
        Me.txtInitialCatalog.Location = New System.Drawing.Point(12, 109)
        Me.txtInitialCatalog.MaxLength = 32767
        Me.txtInitialCatalog.Name = "txtInitialCatalog"
        Me.txtInitialCatalog.OLEDBConnection = Nothing
        Me.txtInitialCatalog.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtInitialCatalog.SelectOnFocus = True
        Me.txtInitialCatalog.SelectSQL = ""
        Me.txtInitialCatalog.Size = New System.Drawing.Size(622, 21)
        Me.txtInitialCatalog.TabIndex = 3
        Me.txtInitialCatalog.TagExt = Nothing
        Me.txtInitialCatalog.TextActiveBackColor = System.Drawing.Color.White
        Me.txtInitialCatalog.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInitialCatalog.TextBackColor = System.Drawing.Color.White
        Me.txtInitialCatalog.TextBorderColor = Nothing
        Me.txtInitialCatalog.TextColor = System.Drawing.Color.Black
        Me.txtInitialCatalog.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtInitialCatalog.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtInitialCatalog.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtInitialCatalog.Value = ""
        Me.txtInitialCatalog.ValueMember = ""
        '
        'txtDataSource
        '
        Me.txtDataSource.AllowedChars = ""
        Me.txtDataSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSource.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDataSource.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDataSource.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDataSource.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDataSource.ButtonImageUser = Nothing
        Me.txtDataSource.ButtonTabStop = False
        Me.txtDataSource.ButtonToolTip = ""
        Me.txtDataSource.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDataSource.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDataSource.ContextMenuInt = Nothing
        Me.txtDataSource.DisplayMember = ""
        Me.txtDataSource.DisplayText = ""
        Me.txtDataSource.DropDownWidth = 80
        Me.txtDataSource.EingabeToolTip = ""
        Me.txtDataSource.Einheit = "Punkt"
        Me.txtDataSource.EinheitWidth = 40
        Me.txtDataSource.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDataSource.FileDialog_FilterIndex = 1
        Me.txtDataSource.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDataSource.FileDialog_ShowNewFolderButton = True
        Me.txtDataSource.ForeColor = System.Drawing.Color.Coral
        Me.txtDataSource.IsButtonEnabled = True
        Me.txtDataSource.IsButtonVisible = False
        Me.txtDataSource.IsCheckForDistinctValues = True
        Me.txtDataSource.IsCheckForListItems = False
        Me.txtDataSource.IsDisableEvents = False
        Me.txtDataSource.IsEinheitVisible = False
        Me.txtDataSource.IsLabelBold = False
        Me.txtDataSource.IsLabelVisible = True
        Me.txtDataSource.IsMultiLine = False
        Me.txtDataSource.IsReadOnly = False
        Me.txtDataSource.IsShowActiveBackColor = False
        Me.txtDataSource.IsShowReadOnlyBackColor = True
        Me.txtDataSource.IsSorted = True
        Me.txtDataSource.IsUseAdjustWidthComboBox = True
        Me.txtDataSource.Label = "Data Source"
        Me.txtDataSource.LabelWidth = 200
        Me.txtDataSource.Location = New System.Drawing.Point(12, 82)
        Me.txtDataSource.MaxLength = 32767
        Me.txtDataSource.Name = "txtDataSource"
        Me.txtDataSource.OLEDBConnection = Nothing
        Me.txtDataSource.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDataSource.SelectOnFocus = True
        Me.txtDataSource.SelectSQL = ""
        Me.txtDataSource.Size = New System.Drawing.Size(622, 21)
        Me.txtDataSource.TabIndex = 2
        Me.txtDataSource.TagExt = Nothing
        Me.txtDataSource.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDataSource.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDataSource.TextBackColor = System.Drawing.Color.White
        Me.txtDataSource.TextBorderColor = Nothing
        Me.txtDataSource.TextColor = System.Drawing.Color.Black
        Me.txtDataSource.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDataSource.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDataSource.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtDataSource.Value = ""
        Me.txtDataSource.ValueMember = ""
        '
        'cboDataBaseType
        '
        Me.cboDataBaseType.AllowedChars = ""
        Me.cboDataBaseType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataBaseType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDataBaseType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDataBaseType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDataBaseType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboDataBaseType.ButtonImageUser = Nothing
        Me.cboDataBaseType.ButtonTabStop = False
        Me.cboDataBaseType.ButtonToolTip = ""
        Me.cboDataBaseType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDataBaseType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboDataBaseType.ContextMenuInt = Nothing
        Me.cboDataBaseType.DisplayMember = ""
        Me.cboDataBaseType.DisplayText = ""
        Me.cboDataBaseType.DropDownWidth = 80
        Me.cboDataBaseType.EingabeToolTip = ""
        Me.cboDataBaseType.Einheit = "Label1"
        Me.cboDataBaseType.EinheitWidth = 30
        Me.cboDataBaseType.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboDataBaseType.FileDialog_FilterIndex = 1
        Me.cboDataBaseType.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboDataBaseType.FileDialog_ShowNewFolderButton = True
        Me.cboDataBaseType.ForeColor = System.Drawing.Color.Coral
        Me.cboDataBaseType.IsButtonEnabled = True
        Me.cboDataBaseType.IsButtonVisible = False
        Me.cboDataBaseType.IsCheckForDistinctValues = True
        Me.cboDataBaseType.IsCheckForListItems = False
        Me.cboDataBaseType.IsDisableEvents = False
        Me.cboDataBaseType.IsEinheitVisible = False
        Me.cboDataBaseType.IsLabelBold = False
        Me.cboDataBaseType.IsLabelVisible = True
        Me.cboDataBaseType.IsMultiLine = False
        Me.cboDataBaseType.IsReadOnly = False
        Me.cboDataBaseType.IsShowActiveBackColor = False
        Me.cboDataBaseType.IsShowReadOnlyBackColor = True
        Me.cboDataBaseType.IsSorted = True
        Me.cboDataBaseType.IsUseAdjustWidthComboBox = True
        Me.cboDataBaseType.Label = "Datenbank-Typ"
        Me.cboDataBaseType.LabelWidth = 200
        Me.cboDataBaseType.Location = New System.Drawing.Point(12, 28)
        Me.cboDataBaseType.MaxLength = 0
        Me.cboDataBaseType.Name = "cboDataBaseType"
        Me.cboDataBaseType.OLEDBConnection = Nothing
        Me.cboDataBaseType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDataBaseType.SelectOnFocus = True
        Me.cboDataBaseType.SelectSQL = ""
        Me.cboDataBaseType.Size = New System.Drawing.Size(622, 21)
        Me.cboDataBaseType.TabIndex = 0
        Me.cboDataBaseType.TagExt = Nothing
        Me.cboDataBaseType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDataBaseType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDataBaseType.TextBackColor = System.Drawing.Color.White
        Me.cboDataBaseType.TextBorderColor = Nothing
        Me.cboDataBaseType.TextColor = System.Drawing.Color.Black
        Me.cboDataBaseType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDataBaseType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboDataBaseType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboDataBaseType.Value = ""
        Me.cboDataBaseType.ValueMember = ""
        '
        'Header_2
        '
        Me.Header_2.AllowButtonSpecToolTips = True
        Me.Header_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_2.Location = New System.Drawing.Point(0, 0)
        Me.Header_2.Name = "Header_2"
        Me.Header_2.Size = New System.Drawing.Size(646, 22)
        Me.Header_2.TabIndex = 15
        Me.Header_2.Values.Description = ""
        Me.Header_2.Values.Heading = "Verbindungseigenschaften"
        Me.Header_2.Values.Image = Nothing
        '
        'frmConnectionString
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 315)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectionString"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenbankverbindung konfigurieren"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cboCredentials As Controls.Eingabe
    Friend WithEvents txtPassword As Controls.Eingabe
    Friend WithEvents txtUsername As Controls.Eingabe
    Friend WithEvents txtInitialCatalog As Controls.Eingabe
    Friend WithEvents txtDataSource As Controls.Eingabe
    Friend WithEvents cboDataBaseType As Controls.Eingabe
    Friend WithEvents Header_2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCheckData As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdGetConnectionString As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtConnectionStringEncrypted As Controls.Eingabe
    Friend WithEvents txtConnectionString As Controls.Eingabe
    Friend WithEvents FormFooter As Controls.FormFooter
End Class
End Namespace
