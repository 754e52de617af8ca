<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimpleFilterBar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SimpleFilterBar))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdWildCardModus = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.lblFilterText = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblFilterField = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelBasis = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtSuchtext = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PanelBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBasis.SuspendLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdWildCardModus})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(638, 31)
        Me.Header.TabIndex = 3
        Me.Header.TabStop = False
        Me.Header.Values.Heading = "KryptonHeader1"
        '
        'cmdWildCardModus
        '
        Me.cmdWildCardModus.Image = My.Resources.Resources._7079
        Me.cmdWildCardModus.ToolTipTitle = "Wildcard-Modus festlegen"
        Me.cmdWildCardModus.UniqueName = "A511D9D74BED4F8A169ECBACF116CEA4"
        Me.cmdWildCardModus.Visible = False
        '
        'lblFilterText
        '
        Me.lblFilterText.Location = New System.Drawing.Point(6, 9)
        Me.lblFilterText.Name = "lblFilterText"
        Me.lblFilterText.Size = New System.Drawing.Size(60, 20)
        Me.lblFilterText.TabIndex = 4
        Me.lblFilterText.TabStop = False
        Me.lblFilterText.Values.Text = "Suchtext:"
        '
        'lblFilterField
        '
        Me.lblFilterField.Location = New System.Drawing.Point(6, 36)
        Me.lblFilterField.Name = "lblFilterField"
        Me.lblFilterField.Size = New System.Drawing.Size(60, 20)
        Me.lblFilterField.TabIndex = 5
        Me.lblFilterField.TabStop = False
        Me.lblFilterField.Values.Text = "Suchfeld:"
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSuchfeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSuchfeld.DropDownWidth = 500
        Me.cboSuchfeld.FormattingEnabled = True
        Me.cboSuchfeld.Location = New System.Drawing.Point(108, 35)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Size = New System.Drawing.Size(448, 21)
        Me.cboSuchfeld.Sorted = True
        Me.cboSuchfeld.TabIndex = 1
        '
        'Timer
        '
        Me.Timer.Interval = 300
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PanelBasis)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(70, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel1.Size = New System.Drawing.Size(568, 68)
        Me.Panel1.TabIndex = 9
        '
        'PanelBasis
        '
        Me.PanelBasis.Controls.Add(Me.txtSuchtext)
        Me.PanelBasis.Controls.Add(Me.lblFilterText)
        Me.PanelBasis.Controls.Add(Me.cboSuchfeld)
        Me.PanelBasis.Controls.Add(Me.lblFilterField)
        Me.PanelBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBasis.Location = New System.Drawing.Point(0, 0)
        Me.PanelBasis.Name = "PanelBasis"
        Me.PanelBasis.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelBasis.Size = New System.Drawing.Size(568, 68)
        Me.PanelBasis.TabIndex = 6
        '
        'txtSuchtext
        '
        Me.txtSuchtext.AllowedChars = ""
        Me.txtSuchtext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuchtext.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSuchtext.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSuchtext.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSuchtext.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSuchtext.ButtonTabStop = False
        Me.txtSuchtext.ButtonToolTip = "Suche starten"
        Me.txtSuchtext.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSuchtext.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSuchtext.ContextMenuInt = Nothing
        Me.txtSuchtext.DisplayText = ""
        Me.txtSuchtext.EingabeToolTip = ""
        Me.txtSuchtext.ForeColor = System.Drawing.Color.Coral
        Me.txtSuchtext.IsButtonEnabled = True
        Me.txtSuchtext.IsButtonVisible = False
        Me.txtSuchtext.IsCheckForDistinctValues = True
        Me.txtSuchtext.IsCheckForListItems = False
        Me.txtSuchtext.IsDisableEvents = False
        Me.txtSuchtext.IsLabelBold = False
        Me.txtSuchtext.IsLabelVisible = False
        Me.txtSuchtext.IsMultiLine = False
        Me.txtSuchtext.IsReadOnly = False
        Me.txtSuchtext.IsShowActiveBackColor = False
        Me.txtSuchtext.IsSorted = True
        Me.txtSuchtext.Label = "Label1"
        Me.txtSuchtext.LabelWidth = 120
        Me.txtSuchtext.Location = New System.Drawing.Point(108, 9)
        Me.txtSuchtext.MaxLength = 32767
        Me.txtSuchtext.Name = "txtSuchtext"
        Me.txtSuchtext.OLEDBConnection = Nothing
        Me.txtSuchtext.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSuchtext.SelectOnFocus = True
        Me.txtSuchtext.SelectSQL = ""
        Me.txtSuchtext.Size = New System.Drawing.Size(448, 21)
        Me.txtSuchtext.TabIndex = 0
        Me.txtSuchtext.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSuchtext.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSuchtext.TextBackColor = System.Drawing.Color.White
        Me.txtSuchtext.TextColor = System.Drawing.Color.Black
        Me.txtSuchtext.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSuchtext.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSuchtext.Value = ""
        '
        'KryptonPanel
        '
        Me.KryptonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.KryptonPanel.Controls.Add(Me.PictureBox)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(70, 68)
        Me.KryptonPanel.TabIndex = 10
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox.BackgroundImage = CType(resources.GetObject("PictureBox.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(70, 68)
        Me.PictureBox.TabIndex = 8
        Me.PictureBox.TabStop = False
        '
        'SimpleFilterBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.Header)
        Me.Name = "SimpleFilterBar"
        Me.Size = New System.Drawing.Size(638, 99)
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PanelBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBasis.ResumeLayout(False)
        Me.PanelBasis.PerformLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblFilterText As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblFilterField As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelBasis As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdWildCardModus As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtSuchtext As Eingabe
End Class
