<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditQueryMultiValues
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelValues = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstSearchValues = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.HeaderValues = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdSearchItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAddItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cboRelation = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.PanelValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelValues.SuspendLayout()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.PanelValues)
        Me.KryptonPanel1.Controls.Add(Me.cboRelation)
        Me.KryptonPanel1.Controls.Add(Me.lblSuchfeld)
        Me.KryptonPanel1.Controls.Add(Me.cboSuchfeld)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeader)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(497, 368)
        Me.KryptonPanel1.TabIndex = 18
        '
        'PanelValues
        '
        Me.PanelValues.Controls.Add(Me.lstSearchValues)
        Me.PanelValues.Controls.Add(Me.HeaderValues)
        Me.PanelValues.Location = New System.Drawing.Point(12, 90)
        Me.PanelValues.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.PanelValues.Name = "PanelValues"
        Me.PanelValues.Size = New System.Drawing.Size(471, 271)
        Me.PanelValues.TabIndex = 28
        '
        'lstSearchValues
        '
        Me.lstSearchValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSearchValues.Location = New System.Drawing.Point(0, 26)
        Me.lstSearchValues.Name = "lstSearchValues"
        Me.lstSearchValues.Size = New System.Drawing.Size(471, 245)
        Me.lstSearchValues.Sorted = True
        Me.lstSearchValues.TabIndex = 23
        '
        'HeaderValues
        '
        Me.HeaderValues.AllowButtonSpecToolTips = True
        Me.HeaderValues.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdSearchItems, Me.cmdAddItems, Me.cmdRemoveItems, Me.cmdClearItems})
        Me.HeaderValues.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderValues.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderValues.Location = New System.Drawing.Point(0, 0)
        Me.HeaderValues.Name = "HeaderValues"
        Me.HeaderValues.Size = New System.Drawing.Size(471, 26)
        Me.HeaderValues.TabIndex = 27
        Me.HeaderValues.Values.Description = ""
        Me.HeaderValues.Values.Heading = "Vorhandene Suchwerte"
        Me.HeaderValues.Values.Image = Nothing
        '
        'cmdSearchItems
        '
        Me.cmdSearchItems.ToolTipTitle = "Neue Suchwerte hinzufügen"
        Me.cmdSearchItems.UniqueName = "5F2DD583577F4C4C62AEA51843860DDA"
        '
        'cmdAddItems
        '
        Me.cmdAddItems.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdAddItems.ToolTipTitle = "Neue Suchwerte hinzufügen (Text)"
        Me.cmdAddItems.UniqueName = "377DBCCF692D4E65C2A1B58993EFB333"
        '
        'cmdRemoveItems
        '
        Me.cmdRemoveItems.ToolTipTitle = "Ausgewählte Suchwerte löschen"
        Me.cmdRemoveItems.UniqueName = "52F2C2D2C91246104381885958068F1E"
        '
        'cmdClearItems
        '
        Me.cmdClearItems.ToolTipTitle = "Alle Suchwerte löschen"
        Me.cmdClearItems.UniqueName = "E59AB0E599AF4A7499B1654E672983C3"
        '
        'cboRelation
        '
        Me.cboRelation.AllowedChars = ""
        Me.cboRelation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRelation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRelation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboRelation.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRelation.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboRelation.ButtonTabStop = False
        Me.cboRelation.ButtonToolTip = ""
        Me.cboRelation.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboRelation.ContextMenuInt = Nothing
        Me.cboRelation.DisplayMember = ""
        Me.cboRelation.DisplayText = ""
        Me.cboRelation.EingabeToolTip = ""
        Me.cboRelation.ForeColor = System.Drawing.Color.Coral
        Me.cboRelation.IsButtonEnabled = True
        Me.cboRelation.IsButtonVisible = False
        Me.cboRelation.IsCheckForDistinctValues = True
        Me.cboRelation.IsCheckForListItems = False
        Me.cboRelation.IsDisableEvents = False
        Me.cboRelation.IsLabelBold = False
        Me.cboRelation.IsLabelVisible = True
        Me.cboRelation.IsMultiLine = False
        Me.cboRelation.IsReadOnly = False
        Me.cboRelation.IsShowActiveBackColor = False
        Me.cboRelation.IsSorted = True
        Me.cboRelation.Label = "Relation"
        Me.cboRelation.LabelWidth = 75
        Me.cboRelation.Location = New System.Drawing.Point(10, 62)
        Me.cboRelation.Margin = New System.Windows.Forms.Padding(1)
        Me.cboRelation.MaxLength = 0
        Me.cboRelation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRelation.Name = "cboRelation"
        Me.cboRelation.OLEDBConnection = Nothing
        Me.cboRelation.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRelation.SelectOnFocus = True
        Me.cboRelation.SelectSQL = ""
        Me.cboRelation.Size = New System.Drawing.Size(473, 21)
        Me.cboRelation.TabIndex = 26
        Me.cboRelation.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRelation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRelation.TextBackColor = System.Drawing.Color.White
        Me.cboRelation.TextColor = System.Drawing.Color.Black
        Me.cboRelation.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRelation.Type = NORNERIO.Standard.Controls.Eingabe.eType.Dropdown
        Me.cboRelation.Value = ""
        Me.cboRelation.ValueMember = ""
        '
        'lblSuchfeld
        '
        Me.lblSuchfeld.Location = New System.Drawing.Point(12, 37)
        Me.lblSuchfeld.Name = "lblSuchfeld"
        Me.lblSuchfeld.Size = New System.Drawing.Size(57, 20)
        Me.lblSuchfeld.TabIndex = 25
        Me.lblSuchfeld.Values.Text = "Suchfeld"
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.DropDownWidth = 398
        Me.cboSuchfeld.Location = New System.Drawing.Point(86, 36)
        Me.cboSuchfeld.Margin = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Size = New System.Drawing.Size(397, 21)
        Me.cboSuchfeld.TabIndex = 24
        Me.cboSuchfeld.Text = "KryptonComboBox1"
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(497, 31)
        Me.KryptonHeader.TabIndex = 19
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Filter definieren"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = False
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 368)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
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
        Me.FormFooter.Size = New System.Drawing.Size(497, 38)
        Me.FormFooter.TabIndex = 0
        '
        'frmEditQueryMultiValues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 406)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditQueryMultiValues"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.PanelValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelValues.ResumeLayout(False)
        Me.PanelValues.PerformLayout()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lstSearchValues As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents lblSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents cboRelation As Standard.Controls.Eingabe
    Friend WithEvents PanelValues As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderValues As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdSearchItems As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAddItems As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRemoveItems As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdClearItems As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
