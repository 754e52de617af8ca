Imports System.ComponentModel
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenzCheckChildArtenEditArt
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
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(frmReferenzCheckChildArtenEditArt))
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtArtenTyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtArtDeutsch = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAutor = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.txtArtenTyp)
        Me.PanelMain.Controls.Add(Me.txtArtDeutsch)
        Me.PanelMain.Controls.Add(Me.txtAutor)
        Me.PanelMain.Controls.Add(Me.txtArtWissenschaftlich)
        Me.PanelMain.Controls.Add(Me.HeaderAllgemein)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelMain.Size = New System.Drawing.Size(514, 144)
        Me.PanelMain.TabIndex = 1
        '
        'txtArtenTyp
        '
        Me.txtArtenTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtenTyp.ButtonTabStop = False
        Me.txtArtenTyp.ButtonToolTip = "Taxon auswählen..."
        Me.txtArtenTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtenTyp.DataFilter = ""
        Me.txtArtenTyp.DataTable = Nothing
        Me.txtArtenTyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtArtenTyp.DisplayMember = ""
        Me.txtArtenTyp.ExcludeSearchColumns = CType(resources.GetObject("txtArtenTyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.InfoText = ""
        Me.txtArtenTyp.IsButtonEnabled = True
        Me.txtArtenTyp.IsClosePopupIfNone = True
        Me.txtArtenTyp.IsLabelBold = False
        Me.txtArtenTyp.IsLabelVisible = True
        Me.txtArtenTyp.IsOpenPopupIfNone = True
        Me.txtArtenTyp.IsReadOnly = False
        Me.txtArtenTyp.IsResetTextOnValidate = True
        Me.txtArtenTyp.IsShowActiveBackColor = False
        Me.txtArtenTyp.IsShowAllIfNone = True
        Me.txtArtenTyp.IsShowAllIfOnlyOneLeft = True
        Me.txtArtenTyp.IsShowInfoTextTooltip = False
        Me.txtArtenTyp.IsShowListToolTips = True
        Me.txtArtenTyp.IsShowReadOnlyBackColor = True
        Me.txtArtenTyp.IsSorted = True
        Me.txtArtenTyp.Label = "Taxon-Typ"
        Me.txtArtenTyp.LabelWidth = 160
        Me.txtArtenTyp.ListTimerInterval = 400
        Me.txtArtenTyp.ListToolTipsDelay = 1000
        Me.txtArtenTyp.ListToolTipsPositionDelta_X = 10
        Me.txtArtenTyp.ListToolTipsPositionDelta_Y = 24
        Me.txtArtenTyp.Location = New System.Drawing.Point(12, 111)
        Me.txtArtenTyp.Margin = New System.Windows.Forms.Padding(1)
        Me.txtArtenTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtenTyp.Name = "txtArtenTyp"
        Me.txtArtenTyp.OnlySearchColumns = CType(resources.GetObject("txtArtenTyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.OwnerForm = Nothing
        Me.txtArtenTyp.PopupMinimumWidth = 300
        Me.txtArtenTyp.SearchInText = True
        Me.txtArtenTyp.SearchInValueMember = True
        Me.txtArtenTyp.SearchOnlyDisplayMember = False
        Me.txtArtenTyp.SelectOnFocus = True
        Me.txtArtenTyp.Size = New System.Drawing.Size(490, 24)
        Me.txtArtenTyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArtenTyp.SortedColumn = ""
        Me.txtArtenTyp.TabIndex = 3
        Me.txtArtenTyp.TagExt = Nothing
        Me.txtArtenTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtenTyp.TextBackColor = System.Drawing.Color.White
        Me.txtArtenTyp.TextColor = System.Drawing.Color.Black
        Me.txtArtenTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtenTyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtenTyp.Ticks = CType(0, Long)
        Me.txtArtenTyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtArtenTyp.Value = ""
        Me.txtArtenTyp.ValueMember = ""
        Me.txtArtenTyp.VisibleColumns = CType(resources.GetObject("txtArtenTyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.WatermarkText = ""
        '
        'txtArtDeutsch
        '
        Me.txtArtDeutsch.AllowedChars = ""
        Me.txtArtDeutsch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtDeutsch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtDeutsch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtDeutsch.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtDeutsch.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtDeutsch.ButtonTabStop = False
        Me.txtArtDeutsch.ButtonToolTip = ""
        Me.txtArtDeutsch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtDeutsch.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtDeutsch.ContextMenuInt = Nothing
        Me.txtArtDeutsch.DisplayMember = ""
        Me.txtArtDeutsch.DisplayText = ""
        Me.txtArtDeutsch.DropDownWidth = 80
        Me.txtArtDeutsch.EingabeToolTip = ""
        Me.txtArtDeutsch.Einheit = "Label1"
        Me.txtArtDeutsch.EinheitWidth = 30
        Me.txtArtDeutsch.ForeColor = System.Drawing.Color.Coral
        Me.txtArtDeutsch.IsButtonEnabled = True
        Me.txtArtDeutsch.IsButtonVisible = False
        Me.txtArtDeutsch.IsCheckForDistinctValues = True
        Me.txtArtDeutsch.IsCheckForListItems = False
        Me.txtArtDeutsch.IsDisableEvents = False
        Me.txtArtDeutsch.IsEinheitVisible = False
        Me.txtArtDeutsch.IsLabelBold = False
        Me.txtArtDeutsch.IsLabelVisible = True
        Me.txtArtDeutsch.IsMultiLine = False
        Me.txtArtDeutsch.IsReadOnly = False
        Me.txtArtDeutsch.IsShowActiveBackColor = False
        Me.txtArtDeutsch.IsShowReadOnlyBackColor = True
        Me.txtArtDeutsch.IsSorted = True
        Me.txtArtDeutsch.IsUseAdjustWidthComboBox = True
        Me.txtArtDeutsch.Label = "Art Deutsch"
        Me.txtArtDeutsch.LabelWidth = 160
        Me.txtArtDeutsch.Location = New System.Drawing.Point(12, 86)
        Me.txtArtDeutsch.MaxLength = 32767
        Me.txtArtDeutsch.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtDeutsch.Name = "txtArtDeutsch"
        Me.txtArtDeutsch.OLEDBConnection = Nothing
        Me.txtArtDeutsch.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtDeutsch.SelectOnFocus = True
        Me.txtArtDeutsch.SelectSQL = ""
        Me.txtArtDeutsch.Size = New System.Drawing.Size(490, 21)
        Me.txtArtDeutsch.TabIndex = 2
        Me.txtArtDeutsch.TagExt = Nothing
        Me.txtArtDeutsch.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtDeutsch.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArtDeutsch.TextColor = System.Drawing.Color.Black
        Me.txtArtDeutsch.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtDeutsch.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtDeutsch.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtDeutsch.Value = ""
        Me.txtArtDeutsch.ValueMember = ""
        '
        'txtAutor
        '
        Me.txtAutor.AllowedChars = ""
        Me.txtAutor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAutor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAutor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAutor.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAutor.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAutor.ButtonTabStop = False
        Me.txtAutor.ButtonToolTip = ""
        Me.txtAutor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAutor.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAutor.ContextMenuInt = Nothing
        Me.txtAutor.DisplayMember = ""
        Me.txtAutor.DisplayText = ""
        Me.txtAutor.DropDownWidth = 80
        Me.txtAutor.EingabeToolTip = ""
        Me.txtAutor.Einheit = "Label1"
        Me.txtAutor.EinheitWidth = 30
        Me.txtAutor.ForeColor = System.Drawing.Color.Coral
        Me.txtAutor.IsButtonEnabled = True
        Me.txtAutor.IsButtonVisible = False
        Me.txtAutor.IsCheckForDistinctValues = True
        Me.txtAutor.IsCheckForListItems = False
        Me.txtAutor.IsDisableEvents = False
        Me.txtAutor.IsEinheitVisible = False
        Me.txtAutor.IsLabelBold = False
        Me.txtAutor.IsLabelVisible = True
        Me.txtAutor.IsMultiLine = False
        Me.txtAutor.IsReadOnly = False
        Me.txtAutor.IsShowActiveBackColor = False
        Me.txtAutor.IsShowReadOnlyBackColor = True
        Me.txtAutor.IsSorted = True
        Me.txtAutor.IsUseAdjustWidthComboBox = True
        Me.txtAutor.Label = "Autor"
        Me.txtAutor.LabelWidth = 160
        Me.txtAutor.Location = New System.Drawing.Point(12, 59)
        Me.txtAutor.MaxLength = 32767
        Me.txtAutor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.OLEDBConnection = Nothing
        Me.txtAutor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.SelectSQL = ""
        Me.txtAutor.Size = New System.Drawing.Size(490, 21)
        Me.txtAutor.TabIndex = 1
        Me.txtAutor.TagExt = Nothing
        Me.txtAutor.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAutor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAutor.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAutor.TextColor = System.Drawing.Color.Black
        Me.txtAutor.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAutor.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAutor.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAutor.Value = ""
        Me.txtAutor.ValueMember = ""
        '
        'txtArtWissenschaftlich
        '
        Me.txtArtWissenschaftlich.AllowedChars = ""
        Me.txtArtWissenschaftlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtWissenschaftlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtWissenschaftlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtWissenschaftlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtWissenschaftlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtWissenschaftlich.ButtonTabStop = False
        Me.txtArtWissenschaftlich.ButtonToolTip = ""
        Me.txtArtWissenschaftlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtWissenschaftlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtWissenschaftlich.ContextMenuInt = Nothing
        Me.txtArtWissenschaftlich.DisplayMember = ""
        Me.txtArtWissenschaftlich.DisplayText = ""
        Me.txtArtWissenschaftlich.DropDownWidth = 80
        Me.txtArtWissenschaftlich.EingabeToolTip = ""
        Me.txtArtWissenschaftlich.Einheit = "Label1"
        Me.txtArtWissenschaftlich.EinheitWidth = 30
        Me.txtArtWissenschaftlich.ForeColor = System.Drawing.Color.Coral
        Me.txtArtWissenschaftlich.IsButtonEnabled = True
        Me.txtArtWissenschaftlich.IsButtonVisible = False
        Me.txtArtWissenschaftlich.IsCheckForDistinctValues = True
        Me.txtArtWissenschaftlich.IsCheckForListItems = False
        Me.txtArtWissenschaftlich.IsDisableEvents = False
        Me.txtArtWissenschaftlich.IsEinheitVisible = False
        Me.txtArtWissenschaftlich.IsLabelBold = False
        Me.txtArtWissenschaftlich.IsLabelVisible = True
        Me.txtArtWissenschaftlich.IsMultiLine = False
        Me.txtArtWissenschaftlich.IsReadOnly = False
        Me.txtArtWissenschaftlich.IsShowActiveBackColor = False
        Me.txtArtWissenschaftlich.IsShowReadOnlyBackColor = True
        Me.txtArtWissenschaftlich.IsSorted = True
        Me.txtArtWissenschaftlich.IsUseAdjustWidthComboBox = True
        Me.txtArtWissenschaftlich.Label = "Art Wissenschaftlich"
        Me.txtArtWissenschaftlich.LabelWidth = 160
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(12, 32)
        Me.txtArtWissenschaftlich.MaxLength = 32767
        Me.txtArtWissenschaftlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.OLEDBConnection = Nothing
        Me.txtArtWissenschaftlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtWissenschaftlich.SelectOnFocus = True
        Me.txtArtWissenschaftlich.SelectSQL = ""
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(490, 21)
        Me.txtArtWissenschaftlich.TabIndex = 0
        Me.txtArtWissenschaftlich.TagExt = Nothing
        Me.txtArtWissenschaftlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtWissenschaftlich.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArtWissenschaftlich.TextColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtWissenschaftlich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtWissenschaftlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtWissenschaftlich.Value = ""
        Me.txtArtWissenschaftlich.ValueMember = ""
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderAllgemein.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        Me.HeaderAllgemein.Size = New System.Drawing.Size(514, 22)
        Me.HeaderAllgemein.TabIndex = 24
        Me.HeaderAllgemein.Values.Description = ""
        Me.HeaderAllgemein.Values.Heading = "Art bearbeiten"
        Me.HeaderAllgemein.Values.Image = Nothing
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Schließen"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 144)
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
        Me.FormFooter.Size = New System.Drawing.Size(514, 38)
        Me.FormFooter.TabIndex = 0
        '
        'frmReferenzCheckChildArtenEditArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 182)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReferenzCheckChildArtenEditArt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As KryptonPanel
    Friend WithEvents txtArtenTyp As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
End Class
