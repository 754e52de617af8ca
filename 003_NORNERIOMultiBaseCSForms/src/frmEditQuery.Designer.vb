<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditQuery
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditQuery))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkSearchChildArten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseRefTableValue = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.cboSuchwert = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSuchwert = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkWildcard = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboRelation = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 198)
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
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.chkSearchChildArten)
        Me.KryptonPanel1.Controls.Add(Me.chkUseRefTableValue)
        Me.KryptonPanel1.Controls.Add(Me.lblSuchfeld)
        Me.KryptonPanel1.Controls.Add(Me.cboSuchfeld)
        Me.KryptonPanel1.Controls.Add(Me.cboSuchwert)
        Me.KryptonPanel1.Controls.Add(Me.txtSuchwert)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeader)
        Me.KryptonPanel1.Controls.Add(Me.chkWildcard)
        Me.KryptonPanel1.Controls.Add(Me.cboRelation)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(497, 198)
        Me.KryptonPanel1.TabIndex = 18
        '
        'chkSearchChildArten
        '
        Me.chkSearchChildArten.Location = New System.Drawing.Point(87, 168)
        Me.chkSearchChildArten.Name = "chkSearchChildArten"
        Me.chkSearchChildArten.Size = New System.Drawing.Size(298, 20)
        Me.chkSearchChildArten.TabIndex = 8
        Me.chkSearchChildArten.Values.Text = "untergeordnete Arten und Synonyme einschließen"
        '
        'chkUseRefTableValue
        '
        Me.chkUseRefTableValue.Location = New System.Drawing.Point(87, 116)
        Me.chkUseRefTableValue.Name = "chkUseRefTableValue"
        Me.chkUseRefTableValue.Size = New System.Drawing.Size(213, 20)
        Me.chkUseRefTableValue.TabIndex = 6
        Me.chkUseRefTableValue.Values.Text = "Text statt Schlüsselwert verwenden"
        '
        'lblSuchfeld
        '
        Me.lblSuchfeld.Location = New System.Drawing.Point(14, 38)
        Me.lblSuchfeld.Name = "lblSuchfeld"
        Me.lblSuchfeld.Size = New System.Drawing.Size(57, 20)
        Me.lblSuchfeld.TabIndex = 1
        Me.lblSuchfeld.Values.Text = "Suchfeld"
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSuchfeld.DropDownWidth = 398
        Me.cboSuchfeld.Location = New System.Drawing.Point(87, 37)
        Me.cboSuchfeld.Margin = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Size = New System.Drawing.Size(397, 21)
        Me.cboSuchfeld.TabIndex = 2
        '
        'cboSuchwert
        '
        Me.cboSuchwert.AllowedChars = ""
        Me.cboSuchwert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSuchwert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSuchwert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSuchwert.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSuchwert.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSuchwert.ButtonTabStop = False
        Me.cboSuchwert.ButtonToolTip = ""
        Me.cboSuchwert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSuchwert.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboSuchwert.ContextMenuInt = Nothing
        Me.cboSuchwert.DisplayMember = ""
        Me.cboSuchwert.DisplayText = ""
        Me.cboSuchwert.DropDownWidth = 80
        Me.cboSuchwert.EingabeToolTip = ""
        Me.cboSuchwert.Einheit = "Label1"
        Me.cboSuchwert.EinheitWidth = 30
        Me.cboSuchwert.ForeColor = System.Drawing.Color.Coral
        Me.cboSuchwert.IsButtonEnabled = True
        Me.cboSuchwert.IsButtonVisible = False
        Me.cboSuchwert.IsCheckForDistinctValues = True
        Me.cboSuchwert.IsCheckForListItems = False
        Me.cboSuchwert.IsDisableEvents = False
        Me.cboSuchwert.IsEinheitVisible = False
        Me.cboSuchwert.IsLabelBold = False
        Me.cboSuchwert.IsLabelVisible = True
        Me.cboSuchwert.IsMultiLine = False
        Me.cboSuchwert.IsReadOnly = False
        Me.cboSuchwert.IsShowActiveBackColor = False
        Me.cboSuchwert.IsSorted = True
        Me.cboSuchwert.IsUseAdjustWidthComboBox = True
        Me.cboSuchwert.Label = "Suchwert"
        Me.cboSuchwert.LabelWidth = 75
        Me.cboSuchwert.Location = New System.Drawing.Point(12, 91)
        Me.cboSuchwert.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSuchwert.MaxLength = 0
        Me.cboSuchwert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSuchwert.Name = "cboSuchwert"
        Me.cboSuchwert.OLEDBConnection = Nothing
        Me.cboSuchwert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSuchwert.SelectOnFocus = True
        Me.cboSuchwert.SelectSQL = ""
        Me.cboSuchwert.Size = New System.Drawing.Size(473, 21)
        Me.cboSuchwert.TabIndex = 5
        Me.cboSuchwert.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSuchwert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSuchwert.TextBackColor = System.Drawing.Color.White
        Me.cboSuchwert.TextColor = System.Drawing.Color.Black
        Me.cboSuchwert.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSuchwert.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSuchwert.Value = ""
        Me.cboSuchwert.ValueMember = ""
        '
        'txtSuchwert
        '
        Me.txtSuchwert.ButtonTabStop = False
        Me.txtSuchwert.ButtonToolTip = ""
        Me.txtSuchwert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSuchwert.DataTable = Nothing
        Me.txtSuchwert.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSuchwert.DisplayMember = ""
        Me.txtSuchwert.ExcludeSearchColumns = CType(resources.GetObject("txtSuchwert.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSuchwert.IsButtonEnabled = True
        Me.txtSuchwert.IsClosePopupIfNone = True
        Me.txtSuchwert.IsLabelBold = False
        Me.txtSuchwert.IsLabelVisible = True
        Me.txtSuchwert.IsOpenPopupIfNone = True
        Me.txtSuchwert.IsReadOnly = False
        Me.txtSuchwert.IsResetTextOnValidate = True
        Me.txtSuchwert.IsShowActiveBackColor = False
        Me.txtSuchwert.IsShowAllIfNone = True
        Me.txtSuchwert.IsShowAllIfOnlyOneLeft = False
        Me.txtSuchwert.IsShowListToolTips = True
        Me.txtSuchwert.IsSorted = True
        Me.txtSuchwert.Label = "Suchwert"
        Me.txtSuchwert.LabelWidth = 75
        Me.txtSuchwert.ListTimerInterval = 200
        Me.txtSuchwert.ListToolTipsDelay = 1000
        Me.txtSuchwert.ListToolTipsPositionDelta_X = 10
        Me.txtSuchwert.ListToolTipsPositionDelta_Y = 24
        Me.txtSuchwert.Location = New System.Drawing.Point(12, 91)
        Me.txtSuchwert.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSuchwert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSuchwert.Name = "txtSuchwert"
        Me.txtSuchwert.OnlySearchColumns = CType(resources.GetObject("txtSuchwert.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSuchwert.OwnerForm = Nothing
        Me.txtSuchwert.PopupMinimumWidth = 300
        Me.txtSuchwert.SearchInText = True
        Me.txtSuchwert.SearchInValueMember = True
        Me.txtSuchwert.SearchOnlyDisplayMember = False
        Me.txtSuchwert.SelectOnFocus = True
        Me.txtSuchwert.Size = New System.Drawing.Size(473, 21)
        Me.txtSuchwert.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSuchwert.SortedColumn = ""
        Me.txtSuchwert.TabIndex = 4
        Me.txtSuchwert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSuchwert.TextBackColor = System.Drawing.Color.White
        Me.txtSuchwert.Ticks = CType(0, Long)
        Me.txtSuchwert.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtSuchwert.Value = ""
        Me.txtSuchwert.ValueMember = ""
        Me.txtSuchwert.VisibleColumns = CType(resources.GetObject("txtSuchwert.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSuchwert.WatermarkText = ""
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(497, 31)
        Me.KryptonHeader.TabIndex = 0
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Filter definieren"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'chkWildcard
        '
        Me.chkWildcard.Location = New System.Drawing.Point(87, 142)
        Me.chkWildcard.Name = "chkWildcard"
        Me.chkWildcard.Size = New System.Drawing.Size(185, 20)
        Me.chkWildcard.TabIndex = 7
        Me.chkWildcard.Values.Text = "mit Platzhalterzeichen suchen"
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
        Me.cboRelation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRelation.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboRelation.ContextMenuInt = Nothing
        Me.cboRelation.DisplayMember = ""
        Me.cboRelation.DisplayText = ""
        Me.cboRelation.DropDownWidth = 80
        Me.cboRelation.EingabeToolTip = ""
        Me.cboRelation.Einheit = "Label1"
        Me.cboRelation.EinheitWidth = 30
        Me.cboRelation.ForeColor = System.Drawing.Color.Coral
        Me.cboRelation.IsButtonEnabled = True
        Me.cboRelation.IsButtonVisible = False
        Me.cboRelation.IsCheckForDistinctValues = True
        Me.cboRelation.IsCheckForListItems = False
        Me.cboRelation.IsDisableEvents = False
        Me.cboRelation.IsEinheitVisible = False
        Me.cboRelation.IsLabelBold = False
        Me.cboRelation.IsLabelVisible = True
        Me.cboRelation.IsMultiLine = False
        Me.cboRelation.IsReadOnly = False
        Me.cboRelation.IsShowActiveBackColor = False
        Me.cboRelation.IsSorted = True
        Me.cboRelation.IsUseAdjustWidthComboBox = True
        Me.cboRelation.Label = "Relation"
        Me.cboRelation.LabelWidth = 75
        Me.cboRelation.Location = New System.Drawing.Point(12, 64)
        Me.cboRelation.Margin = New System.Windows.Forms.Padding(1)
        Me.cboRelation.MaxLength = 0
        Me.cboRelation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRelation.Name = "cboRelation"
        Me.cboRelation.OLEDBConnection = Nothing
        Me.cboRelation.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRelation.SelectOnFocus = True
        Me.cboRelation.SelectSQL = ""
        Me.cboRelation.Size = New System.Drawing.Size(473, 21)
        Me.cboRelation.TabIndex = 3
        Me.cboRelation.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRelation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRelation.TextBackColor = System.Drawing.Color.White
        Me.cboRelation.TextColor = System.Drawing.Color.Black
        Me.cboRelation.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRelation.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboRelation.Value = ""
        Me.cboRelation.ValueMember = ""
        '
        'frmEditQuery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 236)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditQuery"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkWildcard As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboRelation As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtSuchwert As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cboSuchwert As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents chkUseRefTableValue As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSearchChildArten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
