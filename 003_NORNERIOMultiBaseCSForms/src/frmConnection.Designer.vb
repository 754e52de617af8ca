<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConnection
	Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


	'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(disposing As Boolean)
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnection))
		Me.optFile = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
		Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
		Me.cmdOK = New ComponentFactory.Krypton.Toolkit.KryptonButton()
		Me.cmdHilfe = New ComponentFactory.Krypton.Toolkit.KryptonButton()
		Me.cmdToggle = New ComponentFactory.Krypton.Toolkit.KryptonButton()
		Me.KryptonHeaderGroup = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
		Me.optConnectionString = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
		Me.chkUseTraceLogs = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
		Me.txtConnectionString = New NORNERIO.Standard.Controls.Eingabe()
		Me.txtConnectionStringFilter = New NORNERIO.Standard.Controls.FilterTextBox()
		Me.cboCommandTimeOut = New NORNERIO.Standard.Controls.Eingabe()
		Me.chkUseFilterTextBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		CType(Me.KryptonHeaderGroup, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KryptonHeaderGroup.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonHeaderGroup.Panel.SuspendLayout()
		Me.KryptonHeaderGroup.SuspendLayout()
		Me.SuspendLayout()
		'
		'optFile
		'
		Me.optFile.Location = New System.Drawing.Point(12, 37)
		Me.optFile.Name = "optFile"
		Me.optFile.Size = New System.Drawing.Size(377, 20)
		Me.optFile.TabIndex = 1
		Me.optFile.Values.Text = "MultiBaseCS &Datei-Datenbank (schreibgeschützt) oder UDL-Datei"
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(387, 226)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(90, 25)
		Me.cmdCancel.TabIndex = 8
		Me.cmdCancel.Values.Text = "&Abbrechen"
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.Location = New System.Drawing.Point(291, 226)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(90, 25)
		Me.cmdOK.TabIndex = 7
		Me.cmdOK.Values.Text = "&OK"
		'
		'cmdHilfe
		'
		Me.cmdHilfe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdHilfe.Location = New System.Drawing.Point(12, 226)
		Me.cmdHilfe.Name = "cmdHilfe"
		Me.cmdHilfe.Size = New System.Drawing.Size(50, 25)
		Me.cmdHilfe.TabIndex = 5
		Me.cmdHilfe.Values.Text = "&Hilfe"
		'
		'cmdToggle
		'
		Me.cmdToggle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdToggle.Location = New System.Drawing.Point(138, 226)
		Me.cmdToggle.Name = "cmdToggle"
		Me.cmdToggle.Size = New System.Drawing.Size(147, 25)
		Me.cmdToggle.TabIndex = 6
		Me.cmdToggle.Values.Text = "&Weitere Einstellungen"
		'
		'KryptonHeaderGroup
		'
		Me.KryptonHeaderGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.KryptonHeaderGroup.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.KryptonHeaderGroup.HeaderVisibleSecondary = False
		Me.KryptonHeaderGroup.Location = New System.Drawing.Point(12, 14)
		Me.KryptonHeaderGroup.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
		Me.KryptonHeaderGroup.Name = "KryptonHeaderGroup"
		'
		'KryptonHeaderGroup.Panel
		'
		Me.KryptonHeaderGroup.Panel.Controls.Add(Me.optConnectionString)
		Me.KryptonHeaderGroup.Panel.Controls.Add(Me.optFile)
		Me.KryptonHeaderGroup.Size = New System.Drawing.Size(465, 96)
		Me.KryptonHeaderGroup.TabIndex = 0
		Me.KryptonHeaderGroup.ValuesPrimary.Heading = "Bitte wählen Sie die gewünschte Datenbankverbindung aus."
		Me.KryptonHeaderGroup.ValuesPrimary.Image = Nothing
		'
		'optConnectionString
		'
		Me.optConnectionString.AutoSize = False
		Me.optConnectionString.Location = New System.Drawing.Point(12, 11)
		Me.optConnectionString.Name = "optConnectionString"
		Me.optConnectionString.Size = New System.Drawing.Size(430, 20)
		Me.optConnectionString.TabIndex = 0
		Me.optConnectionString.Values.Text = "MultiBaseCS &Server-Datenbank"
		'
		'chkUseTraceLogs
		'
		Me.chkUseTraceLogs.Location = New System.Drawing.Point(19, 170)
		Me.chkUseTraceLogs.Name = "chkUseTraceLogs"
		Me.chkUseTraceLogs.Size = New System.Drawing.Size(229, 20)
		Me.chkUseTraceLogs.TabIndex = 3
		Me.chkUseTraceLogs.Values.Text = "Anwendungsereignisse &protokollieren"
		Me.chkUseTraceLogs.Visible = False
		'
		'txtFileName
		'
		Me.txtFileName.AccessibleName = ""
		Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtFileName.AllowDrop = True
		Me.txtFileName.AllowedChars = ""
		Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
		Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtFileName.ButtonImageUser = Nothing
		Me.txtFileName.ButtonTabStop = False
		Me.txtFileName.ButtonToolTip = "Dateidialog öffnen"
		Me.txtFileName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtFileName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtFileName.ContextMenuInt = Nothing
		Me.txtFileName.DisplayMember = ""
		Me.txtFileName.DisplayText = ""
		Me.txtFileName.DropDownWidth = 80
		Me.txtFileName.EingabeToolTip = ""
		Me.txtFileName.Einheit = "Label1"
		Me.txtFileName.EinheitWidth = 30
		Me.txtFileName.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtFileName.FileDialog_FilterIndex = 1
		Me.txtFileName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtFileName.FileDialog_ShowNewFolderButton = True
		Me.txtFileName.ForeColor = System.Drawing.Color.Coral
		Me.txtFileName.IsButtonEnabled = True
		Me.txtFileName.IsButtonVisible = True
		Me.txtFileName.IsCheckForDistinctValues = True
		Me.txtFileName.IsCheckForListItems = False
		Me.txtFileName.IsDisableEvents = False
		Me.txtFileName.IsEinheitVisible = False
		Me.txtFileName.IsLabelBold = False
		Me.txtFileName.IsLabelVisible = True
		Me.txtFileName.IsMultiLine = False
		Me.txtFileName.IsReadOnly = False
		Me.txtFileName.IsShowActiveBackColor = False
		Me.txtFileName.IsShowReadOnlyBackColor = True
		Me.txtFileName.IsSorted = True
		Me.txtFileName.IsUseAdjustWidthComboBox = True
		Me.txtFileName.Label = ""
		Me.txtFileName.LabelWidth = 0
		Me.txtFileName.Location = New System.Drawing.Point(12, 116)
		Me.txtFileName.MaxLength = 255
		Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtFileName.Name = "txtFileName"
		Me.txtFileName.OLEDBConnection = Nothing
		Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtFileName.SelectOnFocus = True
		Me.txtFileName.SelectSQL = ""
		Me.txtFileName.Size = New System.Drawing.Size(465, 21)
		Me.txtFileName.TabIndex = 1
		Me.txtFileName.TagExt = Nothing
		Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
		Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtFileName.TextBackColor = System.Drawing.Color.White
		Me.txtFileName.TextBorderColor = Nothing
		Me.txtFileName.TextColor = System.Drawing.Color.Black
		Me.txtFileName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Gray
		Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.FileOpen
		Me.txtFileName.Value = ""
		Me.txtFileName.ValueMember = ""
		'
		'txtConnectionString
		'
		Me.txtConnectionString.AccessibleName = ""
		Me.txtConnectionString.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
		Me.txtConnectionString.AllowedChars = ""
		Me.txtConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtConnectionString.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtConnectionString.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtConnectionString.BackGroundColor = System.Drawing.Color.Empty
		Me.txtConnectionString.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtConnectionString.ButtonImageUser = Nothing
		Me.txtConnectionString.ButtonTabStop = False
		Me.txtConnectionString.ButtonToolTip = ""
		Me.txtConnectionString.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtConnectionString.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtConnectionString.ContextMenuInt = Nothing
		Me.txtConnectionString.DisplayMember = ""
		Me.txtConnectionString.DisplayText = ""
		Me.txtConnectionString.DropDownWidth = 80
		Me.txtConnectionString.EingabeToolTip = ""
		Me.txtConnectionString.Einheit = "Label1"
		Me.txtConnectionString.EinheitWidth = 30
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
		Me.txtConnectionString.IsReadOnly = False
		Me.txtConnectionString.IsShowActiveBackColor = False
		Me.txtConnectionString.IsShowReadOnlyBackColor = True
		Me.txtConnectionString.IsSorted = True
		Me.txtConnectionString.IsUseAdjustWidthComboBox = True
		Me.txtConnectionString.Label = ""
		Me.txtConnectionString.LabelWidth = 0
		Me.txtConnectionString.Location = New System.Drawing.Point(12, 116)
		Me.txtConnectionString.MaxLength = 0
		Me.txtConnectionString.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtConnectionString.Name = "txtConnectionString"
		Me.txtConnectionString.OLEDBConnection = Nothing
		Me.txtConnectionString.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtConnectionString.SelectOnFocus = True
		Me.txtConnectionString.SelectSQL = ""
		Me.txtConnectionString.Size = New System.Drawing.Size(465, 21)
		Me.txtConnectionString.TabIndex = 1
		Me.txtConnectionString.TagExt = Nothing
		Me.txtConnectionString.TextActiveBackColor = System.Drawing.Color.White
		Me.txtConnectionString.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtConnectionString.TextBackColor = System.Drawing.Color.White
		Me.txtConnectionString.TextBorderColor = Nothing
		Me.txtConnectionString.TextColor = System.Drawing.Color.Black
		Me.txtConnectionString.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtConnectionString.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtConnectionString.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
		Me.txtConnectionString.Value = ""
		Me.txtConnectionString.ValueMember = ""
		'
		'txtConnectionStringFilter
		'
		Me.txtConnectionStringFilter.AccessibleName = "Beobachter"
		Me.txtConnectionStringFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
		Me.txtConnectionStringFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtConnectionStringFilter.ButtonTabStop = False
		Me.txtConnectionStringFilter.ButtonToolTip = "Datenbank auswählen..."
		Me.txtConnectionStringFilter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtConnectionStringFilter.DataFilter = ""
		Me.txtConnectionStringFilter.DataTable = Nothing
		Me.txtConnectionStringFilter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
		Me.txtConnectionStringFilter.DisplayMember = ""
		Me.txtConnectionStringFilter.ExcludeSearchColumns = CType(resources.GetObject("txtConnectionStringFilter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtConnectionStringFilter.InfoText = ""
		Me.txtConnectionStringFilter.IsButtonEnabled = True
		Me.txtConnectionStringFilter.IsClosePopupIfNone = True
		Me.txtConnectionStringFilter.IsLabelBold = False
		Me.txtConnectionStringFilter.IsLabelVisible = False
		Me.txtConnectionStringFilter.IsOpenPopupIfNone = True
		Me.txtConnectionStringFilter.IsReadOnly = False
		Me.txtConnectionStringFilter.IsResetTextOnValidate = True
		Me.txtConnectionStringFilter.IsShowActiveBackColor = False
		Me.txtConnectionStringFilter.IsShowAllIfNone = True
		Me.txtConnectionStringFilter.IsShowAllIfOnlyOneLeft = False
		Me.txtConnectionStringFilter.IsShowInfoTextTooltip = False
		Me.txtConnectionStringFilter.IsShowListToolTips = True
		Me.txtConnectionStringFilter.IsShowReadOnlyBackColor = True
		Me.txtConnectionStringFilter.IsSorted = True
		Me.txtConnectionStringFilter.Label = "Beobachter"
		Me.txtConnectionStringFilter.LabelWidth = 80
		Me.txtConnectionStringFilter.ListTimerInterval = 200
		Me.txtConnectionStringFilter.ListToolTipsDelay = 1000
		Me.txtConnectionStringFilter.ListToolTipsPositionDelta_X = 10
		Me.txtConnectionStringFilter.ListToolTipsPositionDelta_Y = 24
		Me.txtConnectionStringFilter.Location = New System.Drawing.Point(12, 116)
		Me.txtConnectionStringFilter.Margin = New System.Windows.Forms.Padding(0)
		Me.txtConnectionStringFilter.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtConnectionStringFilter.Name = "txtConnectionStringFilter"
		Me.txtConnectionStringFilter.OnlySearchColumns = CType(resources.GetObject("txtConnectionStringFilter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtConnectionStringFilter.OwnerForm = Nothing
		Me.txtConnectionStringFilter.PopupMinimumWidth = 300
		Me.txtConnectionStringFilter.SearchInText = True
		Me.txtConnectionStringFilter.SearchInValueMember = True
		Me.txtConnectionStringFilter.SearchOnlyDisplayMember = False
		Me.txtConnectionStringFilter.SelectOnFocus = True
		Me.txtConnectionStringFilter.Size = New System.Drawing.Size(465, 24)
		Me.txtConnectionStringFilter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
		Me.txtConnectionStringFilter.SortedColumn = ""
		Me.txtConnectionStringFilter.TabIndex = 1
		Me.txtConnectionStringFilter.TagExt = Nothing
		Me.txtConnectionStringFilter.TextActiveBackColor = System.Drawing.Color.White
		Me.txtConnectionStringFilter.TextBackColor = System.Drawing.Color.White
		Me.txtConnectionStringFilter.TextBorderColor = Nothing
		Me.txtConnectionStringFilter.TextColor = System.Drawing.Color.Black
		Me.txtConnectionStringFilter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtConnectionStringFilter.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtConnectionStringFilter.Ticks = CType(0, Long)
		Me.txtConnectionStringFilter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.NotSortableFilterListWithTextField
		Me.txtConnectionStringFilter.Value = ""
		Me.txtConnectionStringFilter.ValueMember = ""
		Me.txtConnectionStringFilter.VisibleColumns = CType(resources.GetObject("txtConnectionStringFilter.VisibleColumns"), System.Collections.Generic.List(Of String))
		Me.txtConnectionStringFilter.WatermarkText = ""
		'
		'cboCommandTimeOut
		'
		Me.cboCommandTimeOut.AccessibleName = "Command-TimeOut für Server-Anfragen"
		Me.cboCommandTimeOut.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
		Me.cboCommandTimeOut.AllowedChars = "0123456789"
		Me.cboCommandTimeOut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboCommandTimeOut.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboCommandTimeOut.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.cboCommandTimeOut.BackGroundColor = System.Drawing.Color.Empty
		Me.cboCommandTimeOut.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.cboCommandTimeOut.ButtonImageUser = Nothing
		Me.cboCommandTimeOut.ButtonTabStop = False
		Me.cboCommandTimeOut.ButtonToolTip = ""
		Me.cboCommandTimeOut.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cboCommandTimeOut.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.cboCommandTimeOut.ContextMenuInt = Nothing
		Me.cboCommandTimeOut.DisplayMember = ""
		Me.cboCommandTimeOut.DisplayText = ""
		Me.cboCommandTimeOut.DropDownWidth = 80
		Me.cboCommandTimeOut.EingabeToolTip = ""
		Me.cboCommandTimeOut.Einheit = "Label1"
		Me.cboCommandTimeOut.EinheitWidth = 30
		Me.cboCommandTimeOut.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.cboCommandTimeOut.FileDialog_FilterIndex = 1
		Me.cboCommandTimeOut.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.cboCommandTimeOut.FileDialog_ShowNewFolderButton = True
		Me.cboCommandTimeOut.ForeColor = System.Drawing.Color.Coral
		Me.cboCommandTimeOut.IsButtonEnabled = True
		Me.cboCommandTimeOut.IsButtonVisible = False
		Me.cboCommandTimeOut.IsCheckForDistinctValues = True
		Me.cboCommandTimeOut.IsCheckForListItems = False
		Me.cboCommandTimeOut.IsDisableEvents = False
		Me.cboCommandTimeOut.IsEinheitVisible = False
		Me.cboCommandTimeOut.IsLabelBold = False
		Me.cboCommandTimeOut.IsLabelVisible = True
		Me.cboCommandTimeOut.IsMultiLine = False
		Me.cboCommandTimeOut.IsReadOnly = False
		Me.cboCommandTimeOut.IsShowActiveBackColor = False
		Me.cboCommandTimeOut.IsShowReadOnlyBackColor = True
		Me.cboCommandTimeOut.IsSorted = True
		Me.cboCommandTimeOut.IsUseAdjustWidthComboBox = True
		Me.cboCommandTimeOut.Label = "&Command-TimeOut für Server-Anfragen"
		Me.cboCommandTimeOut.LabelWidth = 350
		Me.cboCommandTimeOut.Location = New System.Drawing.Point(12, 143)
		Me.cboCommandTimeOut.MaxLength = 0
		Me.cboCommandTimeOut.MinimumSize = New System.Drawing.Size(0, 21)
		Me.cboCommandTimeOut.Name = "cboCommandTimeOut"
		Me.cboCommandTimeOut.OLEDBConnection = Nothing
		Me.cboCommandTimeOut.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.cboCommandTimeOut.SelectOnFocus = True
		Me.cboCommandTimeOut.SelectSQL = ""
		Me.cboCommandTimeOut.Size = New System.Drawing.Size(465, 21)
		Me.cboCommandTimeOut.TabIndex = 2
		Me.cboCommandTimeOut.TagExt = Nothing
		Me.cboCommandTimeOut.TextActiveBackColor = System.Drawing.Color.White
		Me.cboCommandTimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.cboCommandTimeOut.TextBackColor = System.Drawing.Color.White
		Me.cboCommandTimeOut.TextBorderColor = Nothing
		Me.cboCommandTimeOut.TextColor = System.Drawing.Color.Black
		Me.cboCommandTimeOut.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.cboCommandTimeOut.TextReadOnlyColor = System.Drawing.Color.Gray
		Me.cboCommandTimeOut.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
		Me.cboCommandTimeOut.Value = ""
		Me.cboCommandTimeOut.ValueMember = ""
		Me.cboCommandTimeOut.Visible = False
		'
		'chkUseFilterTextBox
		'
		Me.chkUseFilterTextBox.Location = New System.Drawing.Point(19, 196)
		Me.chkUseFilterTextBox.Name = "chkUseFilterTextBox"
		Me.chkUseFilterTextBox.Size = New System.Drawing.Size(241, 20)
		Me.chkUseFilterTextBox.TabIndex = 4
		Me.chkUseFilterTextBox.Values.Text = "Datenbankauswahl mit &Filter verwenden"
		'
		'frmConnection
		'
		Me.AcceptButton = Me.cmdOK
		Me.AllowDrop = True
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(489, 263)
		Me.Controls.Add(Me.chkUseFilterTextBox)
		Me.Controls.Add(Me.chkUseTraceLogs)
		Me.Controls.Add(Me.KryptonHeaderGroup)
		Me.Controls.Add(Me.txtFileName)
		Me.Controls.Add(Me.txtConnectionString)
		Me.Controls.Add(Me.txtConnectionStringFilter)
		Me.Controls.Add(Me.cmdToggle)
		Me.Controls.Add(Me.cmdHilfe)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cboCommandTimeOut)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmConnection"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "MultiBaseCS - Datenbankverbindung festlegen"
		CType(Me.KryptonHeaderGroup.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonHeaderGroup.Panel.ResumeLayout(False)
		Me.KryptonHeaderGroup.Panel.PerformLayout()
		CType(Me.KryptonHeaderGroup, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonHeaderGroup.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
	Friend WithEvents cmdOK As ComponentFactory.Krypton.Toolkit.KryptonButton
	Friend WithEvents cmdHilfe As ComponentFactory.Krypton.Toolkit.KryptonButton
	Friend WithEvents cmdToggle As ComponentFactory.Krypton.Toolkit.KryptonButton
	Friend WithEvents txtFileName As Standard.Controls.Eingabe
	Friend WithEvents cboCommandTimeOut As Standard.Controls.Eingabe
	Friend WithEvents optFile As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents KryptonHeaderGroup As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
	Friend WithEvents optConnectionString As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents txtConnectionString As Standard.Controls.Eingabe
	Friend WithEvents chkUseTraceLogs As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
	Friend WithEvents txtConnectionStringFilter As Standard.Controls.FilterTextBox
	Friend WithEvents chkUseFilterTextBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
