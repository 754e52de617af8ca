<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFH_Analysis_8
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFH_Analysis_8))
        Me.cboJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEndJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStartJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboJahr
        '
        Me.cboJahr.AllowedChars = "0123456789"
        Me.cboJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.cboJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboJahr.ButtonImageUser = Nothing
        Me.cboJahr.ButtonTabStop = False
        Me.cboJahr.ButtonToolTip = ""
        Me.cboJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboJahr.ContextMenuInt = Nothing
        Me.cboJahr.DisplayMember = ""
        Me.cboJahr.DisplayText = ""
        Me.cboJahr.DropDownWidth = 80
        Me.cboJahr.EingabeToolTip = ""
        Me.cboJahr.Einheit = "Label1"
        Me.cboJahr.EinheitWidth = 30
        Me.cboJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboJahr.FileDialog_FilterIndex = 1
        Me.cboJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboJahr.FileDialog_ShowNewFolderButton = true
        Me.cboJahr.ForeColor = System.Drawing.Color.Coral
        Me.cboJahr.IsButtonEnabled = true
        Me.cboJahr.IsButtonVisible = false
        Me.cboJahr.IsCheckForDistinctValues = true
        Me.cboJahr.IsCheckForListItems = false
        Me.cboJahr.IsDisableEvents = false
        Me.cboJahr.IsEinheitVisible = false
        Me.cboJahr.IsLabelBold = false
        Me.cboJahr.IsLabelVisible = True
        Me.cboJahr.IsMultiLine = false
        Me.cboJahr.IsReadOnly = false
        Me.cboJahr.IsShowActiveBackColor = false
        Me.cboJahr.IsShowReadOnlyBackColor = True
        Me.cboJahr.IsSorted = True
        Me.cboJahr.IsUseAdjustWidthComboBox = True
        Me.cboJahr.Label = "Jahr"
        Me.cboJahr.LabelWidth = 100
        Me.cboJahr.Location = New System.Drawing.Point(3, 55)
        Me.cboJahr.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboJahr.MaxLength = 0
        Me.cboJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.OLEDBConnection = Nothing
        Me.cboJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboJahr.SelectOnFocus = true
        Me.cboJahr.SelectSQL = ""
        Me.cboJahr.Size = New System.Drawing.Size(243, 21)
        Me.cboJahr.TabIndex = 0
        Me.cboJahr.TagExt = Nothing
        Me.cboJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.cboJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboJahr.TextBackColor = System.Drawing.Color.White
        Me.cboJahr.TextBorderColor = Nothing
        Me.cboJahr.TextColor = System.Drawing.Color.Black
        Me.cboJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboJahr.Value = ""
        Me.cboJahr.ValueMember = ""
        '
        'txtEndJahr
        '
        Me.txtEndJahr.AllowedChars = "0123456789"
        Me.txtEndJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEndJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEndJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEndJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEndJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEndJahr.ButtonImageUser = Nothing
        Me.txtEndJahr.ButtonTabStop = False
        Me.txtEndJahr.ButtonToolTip = ""
        Me.txtEndJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEndJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtEndJahr.ContextMenuInt = Nothing
        Me.txtEndJahr.DisplayMember = ""
        Me.txtEndJahr.DisplayText = ""
        Me.txtEndJahr.DropDownWidth = 80
        Me.txtEndJahr.EingabeToolTip = ""
        Me.txtEndJahr.Einheit = "Label1"
        Me.txtEndJahr.EinheitWidth = 30
        Me.txtEndJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtEndJahr.FileDialog_FilterIndex = 1
        Me.txtEndJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtEndJahr.FileDialog_ShowNewFolderButton = true
        Me.txtEndJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtEndJahr.IsButtonEnabled = true
        Me.txtEndJahr.IsButtonVisible = false
        Me.txtEndJahr.IsCheckForDistinctValues = true
        Me.txtEndJahr.IsCheckForListItems = false
        Me.txtEndJahr.IsDisableEvents = false
        Me.txtEndJahr.IsEinheitVisible = false
        Me.txtEndJahr.IsLabelBold = false
        Me.txtEndJahr.IsLabelVisible = True
        Me.txtEndJahr.IsMultiLine = false
        Me.txtEndJahr.IsReadOnly = false
        Me.txtEndJahr.IsShowActiveBackColor = false
        Me.txtEndJahr.IsShowReadOnlyBackColor = True
        Me.txtEndJahr.IsSorted = True
        Me.txtEndJahr.IsUseAdjustWidthComboBox = True
        Me.txtEndJahr.Label = "Endzeitraum:"
        Me.txtEndJahr.LabelWidth = 120
        Me.txtEndJahr.Location = New System.Drawing.Point(21, 54)
        Me.txtEndJahr.Margin = New System.Windows.Forms.Padding(0)
        Me.txtEndJahr.MaxLength = 0
        Me.txtEndJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEndJahr.Name = "txtEndJahr"
        Me.txtEndJahr.OLEDBConnection = Nothing
        Me.txtEndJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEndJahr.SelectOnFocus = true
        Me.txtEndJahr.SelectSQL = ""
        Me.txtEndJahr.Size = New System.Drawing.Size(262, 21)
        Me.txtEndJahr.TabIndex = 1
        Me.txtEndJahr.TagExt = Nothing
        Me.txtEndJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEndJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEndJahr.TextBackColor = System.Drawing.Color.White
        Me.txtEndJahr.TextBorderColor = Nothing
        Me.txtEndJahr.TextColor = System.Drawing.Color.Black
        Me.txtEndJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEndJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEndJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEndJahr.Value = ""
        Me.txtEndJahr.ValueMember = ""
        '
        'txtStartJahr
        '
        Me.txtStartJahr.AllowedChars = "0123456789"
        Me.txtStartJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartJahr.ButtonImageUser = Nothing
        Me.txtStartJahr.ButtonTabStop = False
        Me.txtStartJahr.ButtonToolTip = ""
        Me.txtStartJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtStartJahr.ContextMenuInt = Nothing
        Me.txtStartJahr.DisplayMember = ""
        Me.txtStartJahr.DisplayText = ""
        Me.txtStartJahr.DropDownWidth = 80
        Me.txtStartJahr.EingabeToolTip = ""
        Me.txtStartJahr.Einheit = "Label1"
        Me.txtStartJahr.EinheitWidth = 30
        Me.txtStartJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStartJahr.FileDialog_FilterIndex = 1
        Me.txtStartJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStartJahr.FileDialog_ShowNewFolderButton = true
        Me.txtStartJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtStartJahr.IsButtonEnabled = true
        Me.txtStartJahr.IsButtonVisible = false
        Me.txtStartJahr.IsCheckForDistinctValues = true
        Me.txtStartJahr.IsCheckForListItems = false
        Me.txtStartJahr.IsDisableEvents = false
        Me.txtStartJahr.IsEinheitVisible = false
        Me.txtStartJahr.IsLabelBold = false
        Me.txtStartJahr.IsLabelVisible = True
        Me.txtStartJahr.IsMultiLine = false
        Me.txtStartJahr.IsReadOnly = false
        Me.txtStartJahr.IsShowActiveBackColor = false
        Me.txtStartJahr.IsShowReadOnlyBackColor = True
        Me.txtStartJahr.IsSorted = True
        Me.txtStartJahr.IsUseAdjustWidthComboBox = True
        Me.txtStartJahr.Label = "Startzeitraum:"
        Me.txtStartJahr.LabelWidth = 120
        Me.txtStartJahr.Location = New System.Drawing.Point(21, 28)
        Me.txtStartJahr.Margin = New System.Windows.Forms.Padding(0)
        Me.txtStartJahr.MaxLength = 0
        Me.txtStartJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartJahr.Name = "txtStartJahr"
        Me.txtStartJahr.OLEDBConnection = Nothing
        Me.txtStartJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartJahr.SelectOnFocus = true
        Me.txtStartJahr.SelectSQL = ""
        Me.txtStartJahr.Size = New System.Drawing.Size(262, 21)
        Me.txtStartJahr.TabIndex = 0
        Me.txtStartJahr.TagExt = Nothing
        Me.txtStartJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartJahr.TextBackColor = System.Drawing.Color.White
        Me.txtStartJahr.TextBorderColor = Nothing
        Me.txtStartJahr.TextColor = System.Drawing.Color.Black
        Me.txtStartJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartJahr.Value = ""
        Me.txtStartJahr.ValueMember = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtArt)
        Me.Panel1.Controls.Add(Me.cboJahr)
        Me.Panel1.Controls.Add(Me.KryptonHeader2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.Panel1.Size = New System.Drawing.Size(254, 465)
        Me.Panel1.TabIndex = 5
        '
        'KryptonHeader2
        '
        Me.KryptonHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KryptonHeader2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader2.Name = "KryptonHeader2"
        Me.KryptonHeader2.Size = New System.Drawing.Size(254, 22)
        Me.KryptonHeader2.TabIndex = 11
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Optionen"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'txtArt
        '
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.BackColor = System.Drawing.Color.White
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = "Art auswählen"
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataFilter = ""
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtArt.DisplayMember = ""
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"),System.Collections.Generic.List(Of String))
        Me.txtArt.InfoText = ""
        Me.txtArt.IsButtonEnabled = true
        Me.txtArt.IsClosePopupIfNone = true
        Me.txtArt.IsLabelBold = false
        Me.txtArt.IsLabelVisible = true
        Me.txtArt.IsOpenPopupIfNone = true
        Me.txtArt.IsReadOnly = false
        Me.txtArt.IsResetTextOnValidate = true
        Me.txtArt.IsShowActiveBackColor = false
        Me.txtArt.IsShowAllIfNone = false
        Me.txtArt.IsShowAllIfOnlyOneLeft = false
        Me.txtArt.IsShowInfoTextTooltip = false
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 100
        Me.txtArt.ListTimerInterval = 400
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(3, 28)
        Me.txtArt.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"),System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = false
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(243, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 12
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0,Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"),System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'FFH_Analysis_8
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FFH_Analysis_8"
        Me.Size = New System.Drawing.Size(254, 465)
        CType(Me.Panel1,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtEndJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox
End Class
