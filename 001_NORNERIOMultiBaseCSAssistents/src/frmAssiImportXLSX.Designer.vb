<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportXLSX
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.WizardControlPage1 = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optOrtszuordnung_Basisort = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optOrtszuordnung_Keine = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optOrtszuordnung_Referenz = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboDataTable = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.WizardControlPage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControlPage1.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.IsBackStageButton = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(249, 380)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.IsBackStageButton = False
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(169, 380)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.IsBackStageButton = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 380)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.IsBackStageButton = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(494, 359)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.NextButton.IsBackStageButton = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 380)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.WizardControlPage1
        Me.WizardControl.Size = New System.Drawing.Size(484, 408)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.WizardControlPage1}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(413, 4)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(61, 61)
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = False
        Me.PictureBox.Visible = False
        '
        'GradientPanel
        '
        Me.GradientPanel.BackColor = System.Drawing.SystemColors.Window
        Me.GradientPanel.Border3DStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.GradientPanel.BorderSides = System.Windows.Forms.Border3DSide.Bottom
        Me.GradientPanel.Controls.Add(Me.lblTitle)
        Me.GradientPanel.Controls.Add(Me.lblDescription)
        Me.GradientPanel.Controls.Add(Me.PictureBox)
        Me.GradientPanel.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel.Name = "GradientPanel"
        Me.GradientPanel.Size = New System.Drawing.Size(484, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(208, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "This is the title of the Wizard Page."
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(210, 15)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.WizardControlPage1)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(484, 297)
        Me.WizardContainer.TabIndex = 1
        '
        'WizardControlPage1
        '
        Me.WizardControlPage1.BackEnabled = False
        Me.WizardControlPage1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WizardControlPage1.CancelOverFinish = False
        Me.WizardControlPage1.Controls.Add(Me.KryptonPanel1)
        Me.WizardControlPage1.Description = "Wählen Sie eine Microsoft Excel-Datei für Ihren Import aus."
        Me.WizardControlPage1.FinishEnabled = False
        Me.WizardControlPage1.FullPage = False
        Me.WizardControlPage1.HelpEnabled = False
        Me.WizardControlPage1.HelpVisible = False
        Me.WizardControlPage1.LayoutName = "Card1"
        Me.WizardControlPage1.Location = New System.Drawing.Point(0, 0)
        Me.WizardControlPage1.Name = "WizardControlPage1"
        Me.WizardControlPage1.NextPage = Nothing
        Me.WizardControlPage1.PreviousPage = Nothing
        Me.WizardControlPage1.Size = New System.Drawing.Size(484, 297)
        Me.WizardControlPage1.TabIndex = 0
        Me.WizardControlPage1.Title = "Microsoft Excel-Datei auswählen"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 297)
        Me.KryptonPanel1.TabIndex = 3
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 116)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.optOrtszuordnung_Basisort)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.optOrtszuordnung_Keine)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.optOrtszuordnung_Referenz)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(460, 178)
        Me.KryptonHeaderGroup1.TabIndex = 24
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Ortszuordnung über Ortsbezeichnung oder GUID_Ort herstellen"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'optOrtszuordnung_Basisort
        '
        Me.optOrtszuordnung_Basisort.Location = New System.Drawing.Point(20, 69)
        Me.optOrtszuordnung_Basisort.Name = "optOrtszuordnung_Basisort"
        Me.optOrtszuordnung_Basisort.Size = New System.Drawing.Size(226, 20)
        Me.optOrtszuordnung_Basisort.TabIndex = 24
        Me.optOrtszuordnung_Basisort.Values.Text = "Ortszuordnung als Basisort herstellen"
        '
        'optOrtszuordnung_Keine
        '
        Me.optOrtszuordnung_Keine.Checked = True
        Me.optOrtszuordnung_Keine.Location = New System.Drawing.Point(20, 17)
        Me.optOrtszuordnung_Keine.Name = "optOrtszuordnung_Keine"
        Me.optOrtszuordnung_Keine.Size = New System.Drawing.Size(195, 20)
        Me.optOrtszuordnung_Keine.TabIndex = 22
        Me.optOrtszuordnung_Keine.Values.Text = "Keine Ortszuordnung herstellen"
        '
        'optOrtszuordnung_Referenz
        '
        Me.optOrtszuordnung_Referenz.Location = New System.Drawing.Point(20, 43)
        Me.optOrtszuordnung_Referenz.Name = "optOrtszuordnung_Referenz"
        Me.optOrtszuordnung_Referenz.Size = New System.Drawing.Size(193, 20)
        Me.optOrtszuordnung_Referenz.TabIndex = 23
        Me.optOrtszuordnung_Referenz.Values.Text = "Feste Ortszuordnung herstellen"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox1.HeaderVisibleSecondary = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.cboDataTable)
        Me.GroupBox1.Panel.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 104)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "Microsoft Excel-Datei auswählen"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'cboDataTable
        '
        Me.cboDataTable.AllowedChars = ""
        Me.cboDataTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataTable.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDataTable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDataTable.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDataTable.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboDataTable.ButtonTabStop = False
        Me.cboDataTable.ButtonToolTip = ""
        Me.cboDataTable.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDataTable.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboDataTable.ContextMenuInt = Nothing
        Me.cboDataTable.DisplayMember = ""
        Me.cboDataTable.DisplayText = ""
        Me.cboDataTable.EingabeToolTip = ""
        Me.cboDataTable.Einheit = "Label1"
        Me.cboDataTable.EinheitWidth = 30
        Me.cboDataTable.ForeColor = System.Drawing.Color.Coral
        Me.cboDataTable.IsButtonEnabled = True
        Me.cboDataTable.IsButtonVisible = False
        Me.cboDataTable.IsCheckForDistinctValues = True
        Me.cboDataTable.IsCheckForListItems = False
        Me.cboDataTable.IsDisableEvents = False
        Me.cboDataTable.IsEinheitVisible = False
        Me.cboDataTable.IsLabelBold = False
        Me.cboDataTable.IsLabelVisible = True
        Me.cboDataTable.IsMultiLine = False
        Me.cboDataTable.IsReadOnly = False
        Me.cboDataTable.IsShowActiveBackColor = False
        Me.cboDataTable.IsSorted = True
        Me.cboDataTable.Label = "Tabellenblatt"
        Me.cboDataTable.LabelWidth = 100
        Me.cboDataTable.Location = New System.Drawing.Point(11, 43)
        Me.cboDataTable.MaxLength = 0
        Me.cboDataTable.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDataTable.Name = "cboDataTable"
        Me.cboDataTable.OLEDBConnection = Nothing
        Me.cboDataTable.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDataTable.SelectOnFocus = True
        Me.cboDataTable.SelectSQL = ""
        Me.cboDataTable.Size = New System.Drawing.Size(431, 21)
        Me.cboDataTable.TabIndex = 4
        Me.cboDataTable.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDataTable.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDataTable.TextBackColor = System.Drawing.SystemColors.Window
        Me.cboDataTable.TextColor = System.Drawing.Color.Black
        Me.cboDataTable.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboDataTable.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboDataTable.Value = ""
        Me.cboDataTable.ValueMember = ""
        '
        'txtFileName
        '
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtFileName.ButtonTabStop = False
        Me.txtFileName.ButtonToolTip = ""
        Me.txtFileName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFileName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFileName.ContextMenuInt = Nothing
        Me.txtFileName.DisplayMember = ""
        Me.txtFileName.DisplayText = ""
        Me.txtFileName.EingabeToolTip = ""
        Me.txtFileName.Einheit = "Label1"
        Me.txtFileName.EinheitWidth = 30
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
        Me.txtFileName.IsReadOnly = True
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsSorted = True
        Me.txtFileName.Label = "Importdatei"
        Me.txtFileName.LabelWidth = 100
        Me.txtFileName.Location = New System.Drawing.Point(11, 16)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(431, 21)
        Me.txtFileName.TabIndex = 2
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'frmAssiImportXLSX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportXLSX"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Microsoft Excel-Datei importieren"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.WizardControlPage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControlPage1.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents WizardControlPage1 As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboDataTable As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optOrtszuordnung_Basisort As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optOrtszuordnung_Keine As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optOrtszuordnung_Referenz As ComponentFactory.Krypton.Toolkit.KryptonRadioButton

End Class
