<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFH_Analysis_5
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFH_Analysis_5))
        Me.cboOrt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.chk_UsePartPlaces = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboTableModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonHeader5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboOrt
        '
        Me.cboOrt.AllowedChars = ""
        Me.cboOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOrt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboOrt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboOrt.BackGroundColor = System.Drawing.Color.Empty
        Me.cboOrt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboOrt.ButtonImageUser = Nothing
        Me.cboOrt.ButtonTabStop = False
        Me.cboOrt.ButtonToolTip = ""
        Me.cboOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboOrt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboOrt.ContextMenuInt = Nothing
        Me.cboOrt.DisplayMember = ""
        Me.cboOrt.DisplayText = ""
        Me.cboOrt.DropDownWidth = 80
        Me.cboOrt.EingabeToolTip = ""
        Me.cboOrt.Einheit = "Label1"
        Me.cboOrt.EinheitWidth = 30
        Me.cboOrt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboOrt.FileDialog_FilterIndex = 1
        Me.cboOrt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboOrt.FileDialog_ShowNewFolderButton = True
        Me.cboOrt.ForeColor = System.Drawing.Color.Coral
        Me.cboOrt.IsButtonEnabled = True
        Me.cboOrt.IsButtonVisible = False
        Me.cboOrt.IsCheckForDistinctValues = True
        Me.cboOrt.IsCheckForListItems = False
        Me.cboOrt.IsDisableEvents = False
        Me.cboOrt.IsEinheitVisible = False
        Me.cboOrt.IsLabelBold = False
        Me.cboOrt.IsLabelVisible = True
        Me.cboOrt.IsMultiLine = False
        Me.cboOrt.IsReadOnly = False
        Me.cboOrt.IsShowActiveBackColor = False
        Me.cboOrt.IsShowReadOnlyBackColor = True
        Me.cboOrt.IsSorted = True
        Me.cboOrt.IsUseAdjustWidthComboBox = True
        Me.cboOrt.Label = "Gebiet"
        Me.cboOrt.LabelWidth = 100
        Me.cboOrt.Location = New System.Drawing.Point(3, 82)
        Me.cboOrt.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboOrt.MaxLength = 0
        Me.cboOrt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboOrt.Name = "cboOrt"
        Me.cboOrt.OLEDBConnection = Nothing
        Me.cboOrt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboOrt.SelectOnFocus = True
        Me.cboOrt.SelectSQL = ""
        Me.cboOrt.Size = New System.Drawing.Size(227, 21)
        Me.cboOrt.TabIndex = 3
        Me.cboOrt.TagExt = Nothing
        Me.cboOrt.TextActiveBackColor = System.Drawing.Color.White
        Me.cboOrt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboOrt.TextBackColor = System.Drawing.Color.White
        Me.cboOrt.TextBorderColor = Nothing
        Me.cboOrt.TextColor = System.Drawing.Color.Black
        Me.cboOrt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboOrt.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboOrt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboOrt.Value = ""
        Me.cboOrt.ValueMember = ""
        '
        'txtJahr
        '
        Me.txtJahr.AllowedChars = "0123456789"
        Me.txtJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahr.ButtonImageUser = Nothing
        Me.txtJahr.ButtonTabStop = False
        Me.txtJahr.ButtonToolTip = ""
        Me.txtJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtJahr.ContextMenuInt = Nothing
        Me.txtJahr.DisplayMember = ""
        Me.txtJahr.DisplayText = ""
        Me.txtJahr.DropDownWidth = 80
        Me.txtJahr.EingabeToolTip = ""
        Me.txtJahr.Einheit = "Label1"
        Me.txtJahr.EinheitWidth = 30
        Me.txtJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtJahr.FileDialog_FilterIndex = 1
        Me.txtJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtJahr.FileDialog_ShowNewFolderButton = True
        Me.txtJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtJahr.IsButtonEnabled = True
        Me.txtJahr.IsButtonVisible = False
        Me.txtJahr.IsCheckForDistinctValues = True
        Me.txtJahr.IsCheckForListItems = False
        Me.txtJahr.IsDisableEvents = False
        Me.txtJahr.IsEinheitVisible = False
        Me.txtJahr.IsLabelBold = False
        Me.txtJahr.IsLabelVisible = True
        Me.txtJahr.IsMultiLine = False
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.IsShowActiveBackColor = False
        Me.txtJahr.IsShowReadOnlyBackColor = True
        Me.txtJahr.IsSorted = True
        Me.txtJahr.IsUseAdjustWidthComboBox = True
        Me.txtJahr.Label = "Jahr"
        Me.txtJahr.LabelWidth = 100
        Me.txtJahr.Location = New System.Drawing.Point(3, 109)
        Me.txtJahr.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.txtJahr.MaxLength = 4
        Me.txtJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.OLEDBConnection = Nothing
        Me.txtJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahr.SelectOnFocus = True
        Me.txtJahr.SelectSQL = ""
        Me.txtJahr.Size = New System.Drawing.Size(227, 21)
        Me.txtJahr.TabIndex = 4
        Me.txtJahr.TagExt = Nothing
        Me.txtJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahr.TextBackColor = System.Drawing.Color.White
        Me.txtJahr.TextBorderColor = Nothing
        Me.txtJahr.TextColor = System.Drawing.Color.Black
        Me.txtJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtJahr.Value = ""
        Me.txtJahr.ValueMember = ""
        '
        'chk_UsePartPlaces
        '
        Me.chk_UsePartPlaces.Location = New System.Drawing.Point(10, 136)
        Me.chk_UsePartPlaces.Name = "chk_UsePartPlaces"
        Me.chk_UsePartPlaces.Size = New System.Drawing.Size(154, 20)
        Me.chk_UsePartPlaces.TabIndex = 5
        Me.chk_UsePartPlaces.Values.Text = "Teilgebiete einschließen"
        '
        'cboTableModus
        '
        Me.cboTableModus.AllowedChars = ""
        Me.cboTableModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTableModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTableModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboTableModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboTableModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboTableModus.ButtonImageUser = Nothing
        Me.cboTableModus.ButtonTabStop = False
        Me.cboTableModus.ButtonToolTip = ""
        Me.cboTableModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTableModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboTableModus.ContextMenuInt = Nothing
        Me.cboTableModus.DisplayMember = ""
        Me.cboTableModus.DisplayText = ""
        Me.cboTableModus.DropDownWidth = 80
        Me.cboTableModus.EingabeToolTip = ""
        Me.cboTableModus.Einheit = "Label1"
        Me.cboTableModus.EinheitWidth = 30
        Me.cboTableModus.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboTableModus.FileDialog_FilterIndex = 1
        Me.cboTableModus.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboTableModus.FileDialog_ShowNewFolderButton = True
        Me.cboTableModus.ForeColor = System.Drawing.Color.Coral
        Me.cboTableModus.IsButtonEnabled = True
        Me.cboTableModus.IsButtonVisible = False
        Me.cboTableModus.IsCheckForDistinctValues = True
        Me.cboTableModus.IsCheckForListItems = False
        Me.cboTableModus.IsDisableEvents = False
        Me.cboTableModus.IsEinheitVisible = False
        Me.cboTableModus.IsLabelBold = False
        Me.cboTableModus.IsLabelVisible = True
        Me.cboTableModus.IsMultiLine = False
        Me.cboTableModus.IsReadOnly = False
        Me.cboTableModus.IsShowActiveBackColor = False
        Me.cboTableModus.IsShowReadOnlyBackColor = True
        Me.cboTableModus.IsSorted = True
        Me.cboTableModus.IsUseAdjustWidthComboBox = True
        Me.cboTableModus.Label = "Modus"
        Me.cboTableModus.LabelWidth = 100
        Me.cboTableModus.Location = New System.Drawing.Point(3, 55)
        Me.cboTableModus.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboTableModus.MaxLength = 0
        Me.cboTableModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboTableModus.Name = "cboTableModus"
        Me.cboTableModus.OLEDBConnection = Nothing
        Me.cboTableModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboTableModus.SelectOnFocus = True
        Me.cboTableModus.SelectSQL = ""
        Me.cboTableModus.Size = New System.Drawing.Size(227, 21)
        Me.cboTableModus.TabIndex = 2
        Me.cboTableModus.TagExt = Nothing
        Me.cboTableModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboTableModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboTableModus.TextBackColor = System.Drawing.Color.White
        Me.cboTableModus.TextBorderColor = Nothing
        Me.cboTableModus.TextColor = System.Drawing.Color.Black
        Me.cboTableModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboTableModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboTableModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboTableModus.Value = ""
        Me.cboTableModus.ValueMember = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtArt)
        Me.Panel1.Controls.Add(Me.chk_UsePartPlaces)
        Me.Panel1.Controls.Add(Me.KryptonHeader5)
        Me.Panel1.Controls.Add(Me.txtJahr)
        Me.Panel1.Controls.Add(Me.cboTableModus)
        Me.Panel1.Controls.Add(Me.cboOrt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelForm
        Me.Panel1.Size = New System.Drawing.Size(238, 463)
        Me.Panel1.TabIndex = 1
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
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.InfoText = ""
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsClosePopupIfNone = True
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
        Me.txtArt.IsOpenPopupIfNone = True
        Me.txtArt.IsReadOnly = False
        Me.txtArt.IsResetTextOnValidate = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowAllIfNone = False
        Me.txtArt.IsShowAllIfOnlyOneLeft = False
        Me.txtArt.IsShowInfoTextTooltip = False
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 100
        Me.txtArt.ListTimerInterval = CType(400, Long)
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(3, 28)
        Me.txtArt.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(227, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 1
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'KryptonHeader5
        '
        Me.KryptonHeader5.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader5.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KryptonHeader5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader5.Name = "KryptonHeader5"
        Me.KryptonHeader5.Size = New System.Drawing.Size(238, 22)
        Me.KryptonHeader5.TabIndex = 0
        Me.KryptonHeader5.Values.Description = ""
        Me.KryptonHeader5.Values.Heading = "Optionen"
        Me.KryptonHeader5.Values.Image = Nothing
        '
        'FFH_Analysis_5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FFH_Analysis_5"
        Me.Size = New System.Drawing.Size(238, 463)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chk_UsePartPlaces As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboOrt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboTableModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox
End Class
