<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFH_Analysis_4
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFH_Analysis_4))
        Me.txtJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.List_Orte = New NORNERIO.MultiBaseCS.UserControls.FFH_List_Orte()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Panel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdCheckAll = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCheckNone = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.txtJahr.Location = New System.Drawing.Point(3, 55)
        Me.txtJahr.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.txtJahr.MaxLength = 4
        Me.txtJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.OLEDBConnection = Nothing
        Me.txtJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahr.SelectOnFocus = True
        Me.txtJahr.SelectSQL = ""
        Me.txtJahr.Size = New System.Drawing.Size(234, 21)
        Me.txtJahr.TabIndex = 2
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
        Me.List_Orte.Mode = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
        Me.List_Orte.Name = "List_Orte"
        Me.List_Orte.Size = New System.Drawing.Size(229, 374)
        Me.List_Orte.SQLIN_IDOrtstyp = ""
        Me.List_Orte.StartJahr = 0
        Me.List_Orte.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtArt)
        Me.Panel1.Controls.Add(Me.txtJahr)
        Me.Panel1.Controls.Add(Me.KryptonHeader2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.Panel1.Size = New System.Drawing.Size(245, 92)
        Me.Panel1.TabIndex = 5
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
        Me.txtArt.Size = New System.Drawing.Size(234, 21)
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
        Me.KryptonHeader2.Size = New System.Drawing.Size(245, 22)
        Me.KryptonHeader2.TabIndex = 0
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Optionen"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.KryptonPanel1)
        Me.Panel3.Controls.Add(Me.KryptonHeader3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 92)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.Panel3.Size = New System.Drawing.Size(245, 412)
        Me.Panel3.TabIndex = 7
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.List_Orte)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 22)
        Me.KryptonPanel1.Margin = New System.Windows.Forms.Padding(8)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Padding = New System.Windows.Forms.Padding(8)
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.KryptonPanel1.Size = New System.Drawing.Size(245, 390)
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
        Me.KryptonHeader3.Size = New System.Drawing.Size(245, 22)
        Me.KryptonHeader3.TabIndex = 0
        Me.KryptonHeader3.Values.Description = ""
        Me.KryptonHeader3.Values.Heading = "Untersuchungsgebiete"
        Me.KryptonHeader3.Values.Image = Nothing
        '
        'cmdCheckAll
        '
        Me.cmdCheckAll.ToolTipTitle = "Alle Einträge auswählen"
        Me.cmdCheckAll.UniqueName = "A373664EE5C54C293283B2583C3CA75C"
        '
        'cmdCheckNone
        '
        Me.cmdCheckNone.ToolTipTitle = "Keine Einträge auswählen"
        Me.cmdCheckNone.UniqueName = "3BB67CA85BF54905D8892EC44A47A2E4"
        '
        'FFH_Analysis_4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "FFH_Analysis_4"
        Me.Size = New System.Drawing.Size(245, 504)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtJahr As Standard.Controls.Eingabe
    Friend WithEvents List_Orte As FFH_List_Orte
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonHeader3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdCheckAll As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCheckNone As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtArt As Standard.Controls.FilterTextBox
End Class
