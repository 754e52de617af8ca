<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFH_Analysis_2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFH_Analysis_2))
        Me.cboEndJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboStartJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdCheckAll = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCheckNone = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.Panel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.List_Orte = New FFH_List_Orte()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboEndJahr
        '
        Me.cboEndJahr.AllowedChars = "0123456789"
        Me.cboEndJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEndJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboEndJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboEndJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.cboEndJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboEndJahr.ButtonImageUser = Nothing
        Me.cboEndJahr.ButtonTabStop = False
        Me.cboEndJahr.ButtonToolTip = ""
        Me.cboEndJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEndJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboEndJahr.ContextMenuInt = Nothing
        Me.cboEndJahr.DisplayMember = ""
        Me.cboEndJahr.DisplayText = ""
        Me.cboEndJahr.DropDownWidth = 80
        Me.cboEndJahr.EingabeToolTip = ""
        Me.cboEndJahr.Einheit = "Label1"
        Me.cboEndJahr.EinheitWidth = 30
        Me.cboEndJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboEndJahr.FileDialog_FilterIndex = 1
        Me.cboEndJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboEndJahr.FileDialog_ShowNewFolderButton = True
        Me.cboEndJahr.ForeColor = System.Drawing.Color.Coral
        Me.cboEndJahr.IsButtonEnabled = True
        Me.cboEndJahr.IsButtonVisible = False
        Me.cboEndJahr.IsCheckForDistinctValues = True
        Me.cboEndJahr.IsCheckForListItems = False
        Me.cboEndJahr.IsDisableEvents = False
        Me.cboEndJahr.IsEinheitVisible = False
        Me.cboEndJahr.IsLabelBold = False
        Me.cboEndJahr.IsLabelVisible = True
        Me.cboEndJahr.IsMultiLine = False
        Me.cboEndJahr.IsReadOnly = False
        Me.cboEndJahr.IsShowActiveBackColor = False
        Me.cboEndJahr.IsShowReadOnlyBackColor = True
        Me.cboEndJahr.IsSorted = True
        Me.cboEndJahr.IsUseAdjustWidthComboBox = True
        Me.cboEndJahr.Label = "Endzeitraum"
        Me.cboEndJahr.LabelWidth = 100
        Me.cboEndJahr.Location = New System.Drawing.Point(3, 82)
        Me.cboEndJahr.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboEndJahr.MaxLength = 0
        Me.cboEndJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboEndJahr.Name = "cboEndJahr"
        Me.cboEndJahr.OLEDBConnection = Nothing
        Me.cboEndJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboEndJahr.SelectOnFocus = True
        Me.cboEndJahr.SelectSQL = ""
        Me.cboEndJahr.Size = New System.Drawing.Size(301, 21)
        Me.cboEndJahr.TabIndex = 3
        Me.cboEndJahr.TagExt = Nothing
        Me.cboEndJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEndJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboEndJahr.TextBackColor = System.Drawing.Color.White
        Me.cboEndJahr.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.cboEndJahr.TextColor = System.Drawing.Color.Black
        Me.cboEndJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboEndJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboEndJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboEndJahr.Value = ""
        Me.cboEndJahr.ValueMember = ""
        '
        'cboStartJahr
        '
        Me.cboStartJahr.AllowedChars = "0123456789"
        Me.cboStartJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboStartJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStartJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboStartJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.cboStartJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboStartJahr.ButtonImageUser = Nothing
        Me.cboStartJahr.ButtonTabStop = False
        Me.cboStartJahr.ButtonToolTip = ""
        Me.cboStartJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboStartJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboStartJahr.ContextMenuInt = Nothing
        Me.cboStartJahr.DisplayMember = ""
        Me.cboStartJahr.DisplayText = ""
        Me.cboStartJahr.DropDownWidth = 80
        Me.cboStartJahr.EingabeToolTip = ""
        Me.cboStartJahr.Einheit = "Label1"
        Me.cboStartJahr.EinheitWidth = 30
        Me.cboStartJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboStartJahr.FileDialog_FilterIndex = 1
        Me.cboStartJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboStartJahr.FileDialog_ShowNewFolderButton = True
        Me.cboStartJahr.ForeColor = System.Drawing.Color.Coral
        Me.cboStartJahr.IsButtonEnabled = True
        Me.cboStartJahr.IsButtonVisible = False
        Me.cboStartJahr.IsCheckForDistinctValues = True
        Me.cboStartJahr.IsCheckForListItems = False
        Me.cboStartJahr.IsDisableEvents = False
        Me.cboStartJahr.IsEinheitVisible = False
        Me.cboStartJahr.IsLabelBold = False
        Me.cboStartJahr.IsLabelVisible = True
        Me.cboStartJahr.IsMultiLine = False
        Me.cboStartJahr.IsReadOnly = False
        Me.cboStartJahr.IsShowActiveBackColor = False
        Me.cboStartJahr.IsShowReadOnlyBackColor = True
        Me.cboStartJahr.IsSorted = True
        Me.cboStartJahr.IsUseAdjustWidthComboBox = True
        Me.cboStartJahr.Label = "Startzeitraum"
        Me.cboStartJahr.LabelWidth = 100
        Me.cboStartJahr.Location = New System.Drawing.Point(3, 55)
        Me.cboStartJahr.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboStartJahr.MaxLength = 0
        Me.cboStartJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboStartJahr.Name = "cboStartJahr"
        Me.cboStartJahr.OLEDBConnection = Nothing
        Me.cboStartJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboStartJahr.SelectOnFocus = True
        Me.cboStartJahr.SelectSQL = ""
        Me.cboStartJahr.Size = New System.Drawing.Size(301, 21)
        Me.cboStartJahr.TabIndex = 2
        Me.cboStartJahr.TagExt = Nothing
        Me.cboStartJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.cboStartJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboStartJahr.TextBackColor = System.Drawing.Color.White
        Me.cboStartJahr.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.cboStartJahr.TextColor = System.Drawing.Color.Black
        Me.cboStartJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboStartJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboStartJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboStartJahr.Value = ""
        Me.cboStartJahr.ValueMember = ""
        '
        'ToolTip
        '
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.KryptonPanel1)
        Me.Panel1.Controls.Add(Me.KryptonHeader3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 112)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridViewAlternate
        Me.Panel1.Size = New System.Drawing.Size(312, 459)
        Me.Panel1.TabIndex = 4
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.List_Orte)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 22)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Padding = New System.Windows.Forms.Padding(8)
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridViewAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(312, 437)
        Me.KryptonPanel1.TabIndex = 1
        '
        'KryptonHeader3
        '
        Me.KryptonHeader3.AllowButtonSpecToolTips = True
        Me.KryptonHeader3.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdCheckAll, Me.cmdCheckNone})
        Me.KryptonHeader3.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KryptonHeader3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader3.Name = "KryptonHeader3"
        Me.KryptonHeader3.Size = New System.Drawing.Size(312, 22)
        Me.KryptonHeader3.TabIndex = 0
        Me.KryptonHeader3.Values.Description = ""
        Me.KryptonHeader3.Values.Heading = "Untersuchungsgebiete"
        Me.KryptonHeader3.Values.Image = Nothing
        '
        'cmdCheckAll
        '
        Me.cmdCheckAll.ToolTipTitle = "Alle Einträge auswählen"
        Me.cmdCheckAll.UniqueName = "7654ACB3F2294C5002B5A7887782D258"
        '
        'cmdCheckNone
        '
        Me.cmdCheckNone.ToolTipTitle = "Keine Einträge auswählen"
        Me.cmdCheckNone.UniqueName = "6854919C538F4F5417AC7944804EB9C2"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtArt)
        Me.Panel3.Controls.Add(Me.cboStartJahr)
        Me.Panel3.Controls.Add(Me.cboEndJahr)
        Me.Panel3.Controls.Add(Me.KryptonHeader2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridViewAlternate
        Me.Panel3.Size = New System.Drawing.Size(312, 112)
        Me.Panel3.TabIndex = 3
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
        Me.txtArt.ListTimerInterval = 400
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
        Me.txtArt.Size = New System.Drawing.Size(301, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 1
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = System.Drawing.Color.Empty
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'KryptonHeader2
        '
        Me.KryptonHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KryptonHeader2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader2.Name = "KryptonHeader2"
        Me.KryptonHeader2.Size = New System.Drawing.Size(312, 22)
        Me.KryptonHeader2.TabIndex = 0
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Optionen"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'List_Orte
        '
        Me.List_Orte.Application = Nothing
        Me.List_Orte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List_Orte.EndJahr = 0
        Me.List_Orte.FFH_IDArt = 0
        Me.List_Orte.FFH_IsShowTF = False
        Me.List_Orte.FFH_IsShowUGs = True
        Me.List_Orte.GUIDParent = ""
        Me.List_Orte.Location = New System.Drawing.Point(8, 8)
        Me.List_Orte.Margin = New System.Windows.Forms.Padding(8)
        Me.List_Orte.Mode = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
        Me.List_Orte.Name = "List_Orte"
        Me.List_Orte.Size = New System.Drawing.Size(296, 421)
        Me.List_Orte.SQLIN_IDOrtstyp = ""
        Me.List_Orte.StartJahr = 0
        Me.List_Orte.TabIndex = 0
        '
        'FFH_Analysis_2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "FFH_Analysis_2"
        Me.Size = New System.Drawing.Size(312, 571)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboEndJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboStartJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents List_Orte As FFH_List_Orte
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCheckAll As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCheckNone As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox

End Class
