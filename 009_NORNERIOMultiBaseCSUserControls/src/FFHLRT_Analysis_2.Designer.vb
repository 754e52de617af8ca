<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Analysis_2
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FFHLRT_Analysis_2))
        cboEndJahr = New Standard.Controls.Eingabe()
        cboStartJahr = New Standard.Controls.Eingabe()
        List_Orte = New FFHLRT_List_Orte()
        ToolTip = New System.Windows.Forms.ToolTip(components)
        Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        KryptonHeader3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        cmdCheckAll = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        cmdCheckNone = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Panel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        txtLRT = New Standard.Controls.FilterTextBox()
        KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Panel1, ComponentModel.ISupportInitialize).BeginInit()
        Panel1.SuspendLayout()
        CType(KryptonPanel1, ComponentModel.ISupportInitialize).BeginInit()
        KryptonPanel1.SuspendLayout()
        CType(Panel3, ComponentModel.ISupportInitialize).BeginInit()
        Panel3.SuspendLayout()
        SuspendLayout()
        ' 
        ' cboEndJahr
        ' 
        cboEndJahr.AllowedChars = "0123456789"
        cboEndJahr.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cboEndJahr.AutoCompleteMode = AutoCompleteMode.None
        cboEndJahr.AutoSizeMode = AutoSizeMode.GrowAndShrink
        cboEndJahr.BackGroundColor = Color.Empty
        cboEndJahr.ButtonImage = Standard.Controls.Eingabe.eButtonImage.Standard
        cboEndJahr.ButtonImageUser = Nothing
        cboEndJahr.ButtonTabStop = False
        cboEndJahr.ButtonToolTip = ""
        cboEndJahr.CharacterCasing = CharacterCasing.Normal
        cboEndJahr.CheckListItemsMode = Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        cboEndJahr.ContextMenuInt = Nothing
        cboEndJahr.DisplayMember = ""
        cboEndJahr.DisplayText = ""
        cboEndJahr.DropDownWidth = 80
        cboEndJahr.EingabeToolTip = ""
        cboEndJahr.Einheit = "Label1"
        cboEndJahr.EinheitWidth = 30
        cboEndJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        cboEndJahr.FileDialog_FilterIndex = 1
        cboEndJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        cboEndJahr.FileDialog_ShowNewFolderButton = True
        cboEndJahr.ForeColor = Color.Coral
        cboEndJahr.IsButtonEnabled = True
        cboEndJahr.IsButtonVisible = False
        cboEndJahr.IsCheckForDistinctValues = True
        cboEndJahr.IsCheckForListItems = False
        cboEndJahr.IsDisableEvents = False
        cboEndJahr.IsEinheitVisible = False
        cboEndJahr.IsLabelBold = False
        cboEndJahr.IsLabelVisible = True
        cboEndJahr.IsMultiLine = False
        cboEndJahr.IsReadOnly = False
        cboEndJahr.IsShowActiveBackColor = False
        cboEndJahr.IsShowReadOnlyBackColor = True
        cboEndJahr.IsSorted = True
        cboEndJahr.IsUseAdjustWidthComboBox = True
        cboEndJahr.Label = "Endzeitraum"
        cboEndJahr.LabelWidth = 100
        cboEndJahr.Location = New Point(3, 82)
        cboEndJahr.Margin = New Padding(3, 3, 8, 3)
        cboEndJahr.MaxLength = 0
        cboEndJahr.MinimumSize = New Size(0, 21)
        cboEndJahr.Name = "cboEndJahr"
        cboEndJahr.OLEDBConnection = Nothing
        cboEndJahr.Scrollbars = ScrollBars.None
        cboEndJahr.SelectOnFocus = True
        cboEndJahr.SelectSQL = ""
        cboEndJahr.Size = New Size(301, 21)
        cboEndJahr.TabIndex = 3
        cboEndJahr.TagExt = Nothing
        cboEndJahr.TextActiveBackColor = Color.White
        cboEndJahr.TextAlign = HorizontalAlignment.Left
        cboEndJahr.TextBackColor = Color.White
        cboEndJahr.TextBorderColor = Nothing
        cboEndJahr.TextColor = Color.Black
        cboEndJahr.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        cboEndJahr.TextReadOnlyColor = Color.Gray
        cboEndJahr.Type = Standard.Controls.Eingabe.eType.Textbox
        cboEndJahr.Value = ""
        cboEndJahr.ValueMember = ""
        ' 
        ' cboStartJahr
        ' 
        cboStartJahr.AllowedChars = "0123456789"
        cboStartJahr.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cboStartJahr.AutoCompleteMode = AutoCompleteMode.None
        cboStartJahr.AutoSizeMode = AutoSizeMode.GrowAndShrink
        cboStartJahr.BackGroundColor = Color.Empty
        cboStartJahr.ButtonImage = Standard.Controls.Eingabe.eButtonImage.Standard
        cboStartJahr.ButtonImageUser = Nothing
        cboStartJahr.ButtonTabStop = False
        cboStartJahr.ButtonToolTip = ""
        cboStartJahr.CharacterCasing = CharacterCasing.Normal
        cboStartJahr.CheckListItemsMode = Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        cboStartJahr.ContextMenuInt = Nothing
        cboStartJahr.DisplayMember = ""
        cboStartJahr.DisplayText = ""
        cboStartJahr.DropDownWidth = 80
        cboStartJahr.EingabeToolTip = ""
        cboStartJahr.Einheit = "Label1"
        cboStartJahr.EinheitWidth = 30
        cboStartJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        cboStartJahr.FileDialog_FilterIndex = 1
        cboStartJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        cboStartJahr.FileDialog_ShowNewFolderButton = True
        cboStartJahr.ForeColor = Color.Coral
        cboStartJahr.IsButtonEnabled = True
        cboStartJahr.IsButtonVisible = False
        cboStartJahr.IsCheckForDistinctValues = True
        cboStartJahr.IsCheckForListItems = False
        cboStartJahr.IsDisableEvents = False
        cboStartJahr.IsEinheitVisible = False
        cboStartJahr.IsLabelBold = False
        cboStartJahr.IsLabelVisible = True
        cboStartJahr.IsMultiLine = False
        cboStartJahr.IsReadOnly = False
        cboStartJahr.IsShowActiveBackColor = False
        cboStartJahr.IsShowReadOnlyBackColor = True
        cboStartJahr.IsSorted = True
        cboStartJahr.IsUseAdjustWidthComboBox = True
        cboStartJahr.Label = "Startzeitraum"
        cboStartJahr.LabelWidth = 100
        cboStartJahr.Location = New Point(3, 55)
        cboStartJahr.Margin = New Padding(3, 3, 8, 3)
        cboStartJahr.MaxLength = 0
        cboStartJahr.MinimumSize = New Size(0, 21)
        cboStartJahr.Name = "cboStartJahr"
        cboStartJahr.OLEDBConnection = Nothing
        cboStartJahr.Scrollbars = ScrollBars.None
        cboStartJahr.SelectOnFocus = True
        cboStartJahr.SelectSQL = ""
        cboStartJahr.Size = New Size(301, 21)
        cboStartJahr.TabIndex = 2
        cboStartJahr.TagExt = Nothing
        cboStartJahr.TextActiveBackColor = Color.White
        cboStartJahr.TextAlign = HorizontalAlignment.Left
        cboStartJahr.TextBackColor = Color.White
        cboStartJahr.TextBorderColor = Nothing
        cboStartJahr.TextColor = Color.Black
        cboStartJahr.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        cboStartJahr.TextReadOnlyColor = Color.Gray
        cboStartJahr.Type = Standard.Controls.Eingabe.eType.Textbox
        cboStartJahr.Value = ""
        cboStartJahr.ValueMember = ""
        ' 
        ' List_Orte
        ' 
        List_Orte.Application = Nothing
        List_Orte.Dock = DockStyle.Fill
        List_Orte.EndJahr = 0
        List_Orte.FFH_IDLRT = 0
        List_Orte.FFH_IsShowTF = False
        List_Orte.FFH_IsShowUGs = True
        List_Orte.GUIDParent = ""
        List_Orte.Location = New Point(8, 8)
        List_Orte.Margin = New Padding(4)
        List_Orte.Mode = BaseClasses.clsEnums.eFFHMode.FFHMonitoring
        List_Orte.Name = "List_Orte"
        List_Orte.Size = New Size(296, 419)
        List_Orte.SQLIN_IDOrtstyp = ""
        List_Orte.StartJahr = 0
        List_Orte.TabIndex = 0
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(KryptonPanel1)
        Panel1.Controls.Add(KryptonHeader3)
        Panel1.Dock = DockStyle.Fill
        Panel1.Location = New Point(0, 114)
        Panel1.Margin = New Padding(2)
        Panel1.Name = "Panel1"
        Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Panel1.Size = New Size(312, 457)
        Panel1.TabIndex = 4
        ' 
        ' KryptonPanel1
        ' 
        KryptonPanel1.Controls.Add(List_Orte)
        KryptonPanel1.Dock = DockStyle.Fill
        KryptonPanel1.Location = New Point(0, 22)
        KryptonPanel1.Name = "KryptonPanel1"
        KryptonPanel1.Padding = New Padding(8)
        KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        KryptonPanel1.Size = New Size(312, 435)
        KryptonPanel1.TabIndex = 1
        ' 
        ' KryptonHeader3
        ' 
        KryptonHeader3.AllowButtonSpecToolTips = True
        KryptonHeader3.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {cmdCheckAll, cmdCheckNone})
        KryptonHeader3.Dock = DockStyle.Top
        KryptonHeader3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        KryptonHeader3.ImeMode = ImeMode.NoControl
        KryptonHeader3.Location = New Point(0, 0)
        KryptonHeader3.Name = "KryptonHeader3"
        KryptonHeader3.Size = New Size(312, 22)
        KryptonHeader3.TabIndex = 0
        KryptonHeader3.Values.Description = ""
        KryptonHeader3.Values.Heading = "Untersuchungsgebiete"
        KryptonHeader3.Values.Image = Nothing
        ' 
        ' cmdCheckAll
        ' 
        cmdCheckAll.ToolTipTitle = "Alle Einträge auswählen"
        cmdCheckAll.UniqueName = "7654ACB3F2294C5002B5A7887782D258"
        ' 
        ' cmdCheckNone
        ' 
        cmdCheckNone.ToolTipTitle = "Keine Einträge auswählen"
        cmdCheckNone.UniqueName = "6854919C538F4F5417AC7944804EB9C2"
        ' 
        ' Panel3
        ' 
        Panel3.Controls.Add(txtLRT)
        Panel3.Controls.Add(cboStartJahr)
        Panel3.Controls.Add(KryptonHeader2)
        Panel3.Controls.Add(cboEndJahr)
        Panel3.Dock = DockStyle.Top
        Panel3.Location = New Point(0, 0)
        Panel3.Name = "Panel3"
        Panel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Panel3.Size = New Size(312, 114)
        Panel3.TabIndex = 3
        ' 
        ' txtLRT
        ' 
        txtLRT.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtLRT.BackColor = Color.White
        txtLRT.ButtonTabStop = False
        txtLRT.ButtonToolTip = "LRT auswählen"
        txtLRT.CharacterCasing = CharacterCasing.Normal
        txtLRT.DataFilter = ""
        txtLRT.DataTable = Nothing
        txtLRT.DataTableModus = Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        txtLRT.DisplayMember = ""
        txtLRT.ExcludeSearchColumns = CType(resources.GetObject("txtLRT.ExcludeSearchColumns"), List(Of String))
        txtLRT.InfoText = ""
        txtLRT.IsButtonEnabled = True
        txtLRT.IsClosePopupIfNone = True
        txtLRT.IsLabelBold = False
        txtLRT.IsLabelVisible = True
        txtLRT.IsOpenPopupIfNone = True
        txtLRT.IsReadOnly = False
        txtLRT.IsResetTextOnValidate = True
        txtLRT.IsShowActiveBackColor = False
        txtLRT.IsShowAllIfNone = False
        txtLRT.IsShowAllIfOnlyOneLeft = False
        txtLRT.IsShowInfoTextTooltip = False
        txtLRT.IsShowListToolTips = True
        txtLRT.IsShowReadOnlyBackColor = True
        txtLRT.IsSorted = True
        txtLRT.Label = "LRT"
        txtLRT.LabelWidth = 100
        txtLRT.ListTimerInterval = 400
        txtLRT.ListToolTipsDelay = 1000
        txtLRT.ListToolTipsPositionDelta_X = 10
        txtLRT.ListToolTipsPositionDelta_Y = 24
        txtLRT.Location = New Point(3, 28)
        txtLRT.Margin = New Padding(3, 3, 8, 3)
        txtLRT.MinimumSize = New Size(0, 21)
        txtLRT.Name = "txtLRT"
        txtLRT.OnlySearchColumns = CType(resources.GetObject("txtLRT.OnlySearchColumns"), List(Of String))
        txtLRT.OwnerForm = Nothing
        txtLRT.PopupMinimumWidth = 300
        txtLRT.SearchInText = True
        txtLRT.SearchInValueMember = True
        txtLRT.SearchOnlyDisplayMember = False
        txtLRT.SelectOnFocus = True
        txtLRT.Size = New Size(301, 21)
        txtLRT.SortDirection = ComponentModel.ListSortDirection.Ascending
        txtLRT.SortedColumn = ""
        txtLRT.TabIndex = 1
        txtLRT.TagExt = Nothing
        txtLRT.TextActiveBackColor = Color.White
        txtLRT.TextBackColor = Color.White
        txtLRT.TextBorderColor = Nothing
        txtLRT.TextColor = Color.Black
        txtLRT.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        txtLRT.TextReadOnlyColor = Color.Black
        txtLRT.Ticks = 0
        txtLRT.Type = Standard.Controls.FilterTextBox.eType.Normal
        txtLRT.Value = ""
        txtLRT.ValueMember = ""
        txtLRT.VisibleColumns = CType(resources.GetObject("txtLRT.VisibleColumns"), List(Of String))
        txtLRT.WatermarkText = ""
        ' 
        ' KryptonHeader2
        ' 
        KryptonHeader2.Dock = DockStyle.Top
        KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        KryptonHeader2.ImeMode = ImeMode.NoControl
        KryptonHeader2.Location = New Point(0, 0)
        KryptonHeader2.Name = "KryptonHeader2"
        KryptonHeader2.Size = New Size(312, 22)
        KryptonHeader2.TabIndex = 0
        KryptonHeader2.Values.Description = ""
        KryptonHeader2.Values.Heading = "Optionen"
        KryptonHeader2.Values.Image = Nothing
        ' 
        ' FFHLRT_Analysis_2
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(Panel1)
        Controls.Add(Panel3)
        Name = "FFHLRT_Analysis_2"
        Size = New Size(312, 571)
        CType(Panel1, ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(KryptonPanel1, ComponentModel.ISupportInitialize).EndInit()
        KryptonPanel1.ResumeLayout(False)
        CType(Panel3, ComponentModel.ISupportInitialize).EndInit()
        Panel3.ResumeLayout(False)
        Panel3.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents cboEndJahr As Standard.Controls.Eingabe
    Friend WithEvents cboStartJahr As Standard.Controls.Eingabe
    Friend WithEvents List_Orte As FFHLRT_List_Orte
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCheckAll As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCheckNone As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtLRT As Standard.Controls.FilterTextBox
End Class
