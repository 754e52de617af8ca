<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiGPXObject
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer
        Me.Page_GPXFile = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox
        Me.lblGPXFileStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtGPXFile = New NORNERIO.Standard.Controls.EingabeStyle
        Me.Page_Elementauswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.grp_1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox
        Me.lst_Objects = New NORNERIO.Standard.Controls.ImageListBoxStyle
        Me.opt_Points = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.opt_List = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox
        Me.chk_CloseLines = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_GPXFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_GPXFile.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Page_Elementauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Elementauswahl.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.grp_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_1.Panel.SuspendLayout()
        Me.grp_1.SuspendLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.Panel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.IsBackStageButton = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(247, 369)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.IsBackStageButton = False
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(167, 369)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.IsBackStageButton = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(402, 369)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.IsBackStageButton = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(402, 302)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.NextButton.IsBackStageButton = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(322, 369)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_GPXFile
        Me.WizardControl.Size = New System.Drawing.Size(482, 397)
        Me.WizardControl.TabIndex = 1
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_GPXFile, Me.Page_Elementauswahl}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(411, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(482, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(130, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "GPX-Datei auswählen"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(237, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Wählen Sie eine GPX-Datei als Datenquelle aus."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_GPXFile)
        Me.WizardContainer.Controls.Add(Me.Page_Elementauswahl)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(482, 286)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_GPXFile
        '
        Me.Page_GPXFile.BackEnabled = False
        Me.Page_GPXFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_GPXFile.CancelOverFinish = False
        Me.Page_GPXFile.Controls.Add(Me.KryptonPanel1)
        Me.Page_GPXFile.Description = "Wählen Sie eine GPX-Datei als Datenquelle aus."
        Me.Page_GPXFile.FinishEnabled = False
        Me.Page_GPXFile.FullPage = False
        Me.Page_GPXFile.HelpEnabled = False
        Me.Page_GPXFile.HelpVisible = False
        Me.Page_GPXFile.LayoutName = "Card1"
        Me.Page_GPXFile.Location = New System.Drawing.Point(0, 0)
        Me.Page_GPXFile.Name = "Page_GPXFile"
        Me.Page_GPXFile.NextPage = Nothing
        Me.Page_GPXFile.PreviousPage = Nothing
        Me.Page_GPXFile.Size = New System.Drawing.Size(482, 286)
        Me.Page_GPXFile.TabIndex = 0
        Me.Page_GPXFile.Title = "GPX-Datei auswählen"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(482, 286)
        Me.KryptonPanel1.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.GroupBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.lblGPXFileStatus)
        Me.GroupBox1.Panel.Controls.Add(Me.txtGPXFile)
        Me.GroupBox1.Size = New System.Drawing.Size(458, 268)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.Values.Heading = "GPX-Datei auswählen"
        '
        'lblGPXFileStatus
        '
        Me.lblGPXFileStatus.Location = New System.Drawing.Point(11, 40)
        Me.lblGPXFileStatus.Name = "lblGPXFileStatus"
        Me.lblGPXFileStatus.Size = New System.Drawing.Size(46, 20)
        Me.lblGPXFileStatus.TabIndex = 1
        Me.lblGPXFileStatus.Values.Text = "Label1"
        '
        'txtGPXFile
        '
        Me.txtGPXFile.AllowedChars = ""
        Me.txtGPXFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGPXFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGPXFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dialog
        Me.txtGPXFile.ButtonTabStop = False
        Me.txtGPXFile.ButtonToolTip = ""
        Me.txtGPXFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Name
        Me.txtGPXFile.Datasource = Nothing
        Me.txtGPXFile.DisplayMember = ""
        Me.txtGPXFile.DisplayText = ""
        Me.txtGPXFile.EingabeToolTip = ""
        Me.txtGPXFile.IsButtonEnabled = True
        Me.txtGPXFile.IsButtonVisible = True
        Me.txtGPXFile.IsCheckForDistinctValues = True
        Me.txtGPXFile.IsCheckForListItems = False
        Me.txtGPXFile.IsLabelBold = False
        Me.txtGPXFile.IsLabelVisible = False
        Me.txtGPXFile.IsMultiLine = False
        Me.txtGPXFile.IsReadOnly = False
        Me.txtGPXFile.IsShowActiveBackColor = False
        Me.txtGPXFile.IsSorted = True
        Me.txtGPXFile.Label = "Label1"
        Me.txtGPXFile.LabelWidth = 120
        Me.txtGPXFile.Location = New System.Drawing.Point(11, 15)
        Me.txtGPXFile.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGPXFile.MaxLength = 32767
        Me.txtGPXFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGPXFile.Name = "txtGPXFile"
        Me.txtGPXFile.OLEDBConnection = Nothing
        Me.txtGPXFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGPXFile.SelectOnFocus = True
        Me.txtGPXFile.SelectSQL = ""
        Me.txtGPXFile.Size = New System.Drawing.Size(431, 21)
        Me.txtGPXFile.TabIndex = 0
        Me.txtGPXFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGPXFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGPXFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGPXFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Dateityp_3
        Me.txtGPXFile.UseSystemPasswortChar = False
        Me.txtGPXFile.Value = ""
        Me.txtGPXFile.ValueMember = ""
        '
        'Page_Elementauswahl
        '
        Me.Page_Elementauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Elementauswahl.CancelOverFinish = False
        Me.Page_Elementauswahl.Controls.Add(Me.KryptonPanel2)
        Me.Page_Elementauswahl.Description = "Wählen Sie die zu verwendenden Elemente aus."
        Me.Page_Elementauswahl.FullPage = False
        Me.Page_Elementauswahl.HelpVisible = False
        Me.Page_Elementauswahl.LayoutName = "Card2"
        Me.Page_Elementauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Elementauswahl.Name = "Page_Elementauswahl"
        Me.Page_Elementauswahl.NextEnabled = False
        Me.Page_Elementauswahl.NextPage = Nothing
        Me.Page_Elementauswahl.PreviousPage = Nothing
        Me.Page_Elementauswahl.Size = New System.Drawing.Size(482, 286)
        Me.Page_Elementauswahl.TabIndex = 2
        Me.Page_Elementauswahl.Title = "Elementauswahl"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.grp_1)
        Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(482, 286)
        Me.KryptonPanel2.TabIndex = 4
        '
        'grp_1
        '
        Me.grp_1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_1.GroupBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.grp_1.Location = New System.Drawing.Point(12, 6)
        Me.grp_1.Name = "grp_1"
        '
        'grp_1.Panel
        '
        Me.grp_1.Panel.Controls.Add(Me.lst_Objects)
        Me.grp_1.Panel.Controls.Add(Me.opt_Points)
        Me.grp_1.Panel.Controls.Add(Me.opt_List)
        Me.grp_1.Size = New System.Drawing.Size(458, 194)
        Me.grp_1.TabIndex = 4
        Me.grp_1.Values.Heading = "Elementauswahl"
        '
        'lst_Objects
        '
        Me.lst_Objects.FormattingEnabled = True
        Me.lst_Objects.ImageList = Nothing
        Me.lst_Objects.Location = New System.Drawing.Point(11, 29)
        Me.lst_Objects.Name = "lst_Objects"
        Me.lst_Objects.Size = New System.Drawing.Size(431, 107)
        Me.lst_Objects.TabIndex = 3
        '
        'opt_Points
        '
        Me.opt_Points.Location = New System.Drawing.Point(11, 142)
        Me.opt_Points.Name = "opt_Points"
        Me.opt_Points.Size = New System.Drawing.Size(337, 20)
        Me.opt_Points.TabIndex = 2
        Me.opt_Points.Values.Text = "Enthaltene Punktobjekte zu einem Linienobjekt verbinden"
        '
        'opt_List
        '
        Me.opt_List.Checked = True
        Me.opt_List.Location = New System.Drawing.Point(11, 3)
        Me.opt_List.Name = "opt_List"
        Me.opt_List.Size = New System.Drawing.Size(155, 20)
        Me.opt_List.TabIndex = 1
        Me.opt_List.Values.Text = "GPX-Element auswählen"
        '
        'GroupBox2
        '
        Me.GroupBox2.GroupBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 206)
        Me.GroupBox2.Name = "GroupBox2"
        '
        'GroupBox2.Panel
        '
        Me.GroupBox2.Panel.Controls.Add(Me.chk_CloseLines)
        Me.GroupBox2.Size = New System.Drawing.Size(458, 66)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.Values.Heading = "Geometrieanpassung"
        '
        'chk_CloseLines
        '
        Me.chk_CloseLines.Location = New System.Drawing.Point(11, 3)
        Me.chk_CloseLines.Name = "chk_CloseLines"
        Me.chk_CloseLines.Size = New System.Drawing.Size(262, 20)
        Me.chk_CloseLines.TabIndex = 0
        Me.chk_CloseLines.Values.Text = "Linienobjekte zu Polygonobjekten schließen"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'frmAssiGPXObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 397)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiGPXObject"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GPX-Datei-Element auswählen"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_GPXFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_GPXFile.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        Me.GroupBox1.Panel.PerformLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Page_Elementauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Elementauswahl.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.grp_1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_1.Panel.ResumeLayout(False)
        Me.grp_1.Panel.PerformLayout()
        CType(Me.grp_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_1.ResumeLayout(False)
        CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.Panel.ResumeLayout(False)
        Me.GroupBox2.Panel.PerformLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_GPXFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents Page_Elementauswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents grp_1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtGPXFile As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblGPXFileStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents chk_CloseLines As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents opt_Points As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents opt_List As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents lst_Objects As NORNERIO.Standard.Controls.ImageListBoxStyle
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
End Class
