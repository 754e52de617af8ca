<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Analysis_5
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFHLRT_Analysis_5))
        Me.cboOrt = New NORNERIO.Standard.Controls.Eingabe
        Me.chk_UsePartPlaces = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonHeader5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cboJahr = New NORNERIO.Standard.Controls.Eingabe
        Me.txtLRT = New NORNERIO.Standard.Controls.FilterTextBox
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
        Me.cboOrt.Location = New System.Drawing.Point(3, 55)
        Me.cboOrt.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboOrt.MaxLength = 0
        Me.cboOrt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboOrt.Name = "cboOrt"
        Me.cboOrt.OLEDBConnection = Nothing
        Me.cboOrt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboOrt.SelectOnFocus = True
        Me.cboOrt.SelectSQL = ""
        Me.cboOrt.Size = New System.Drawing.Size(227, 21)
        Me.cboOrt.TabIndex = 2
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
        'chk_UsePartPlaces
        '
        Me.chk_UsePartPlaces.Location = New System.Drawing.Point(10, 109)
        Me.chk_UsePartPlaces.Name = "chk_UsePartPlaces"
        Me.chk_UsePartPlaces.Size = New System.Drawing.Size(154, 20)
        Me.chk_UsePartPlaces.TabIndex = 4
        Me.chk_UsePartPlaces.Values.Text = "Teilgebiete einschließen"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtLRT)
        Me.Panel1.Controls.Add(Me.cboJahr)
        Me.Panel1.Controls.Add(Me.chk_UsePartPlaces)
        Me.Panel1.Controls.Add(Me.KryptonHeader5)
        Me.Panel1.Controls.Add(Me.cboOrt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.Panel1.Size = New System.Drawing.Size(238, 463)
        Me.Panel1.TabIndex = 1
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
        Me.cboJahr.FileDialog_ShowNewFolderButton = True
        Me.cboJahr.ForeColor = System.Drawing.Color.Coral
        Me.cboJahr.IsButtonEnabled = True
        Me.cboJahr.IsButtonVisible = False
        Me.cboJahr.IsCheckForDistinctValues = True
        Me.cboJahr.IsCheckForListItems = False
        Me.cboJahr.IsDisableEvents = False
        Me.cboJahr.IsEinheitVisible = False
        Me.cboJahr.IsLabelBold = False
        Me.cboJahr.IsLabelVisible = True
        Me.cboJahr.IsMultiLine = False
        Me.cboJahr.IsReadOnly = False
        Me.cboJahr.IsShowActiveBackColor = False
        Me.cboJahr.IsShowReadOnlyBackColor = True
        Me.cboJahr.IsSorted = True
        Me.cboJahr.IsUseAdjustWidthComboBox = True
        Me.cboJahr.Label = "Zeitraum"
        Me.cboJahr.LabelWidth = 100
        Me.cboJahr.Location = New System.Drawing.Point(3, 82)
        Me.cboJahr.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboJahr.MaxLength = 0
        Me.cboJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.OLEDBConnection = Nothing
        Me.cboJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboJahr.SelectOnFocus = True
        Me.cboJahr.SelectSQL = ""
        Me.cboJahr.Size = New System.Drawing.Size(227, 21)
        Me.cboJahr.TabIndex = 3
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
        'txtLRT
        '
        Me.txtLRT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLRT.BackColor = System.Drawing.Color.White
        Me.txtLRT.ButtonTabStop = False
        Me.txtLRT.ButtonToolTip = "LRT auswählen"
        Me.txtLRT.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLRT.DataFilter = ""
        Me.txtLRT.DataTable = Nothing
        Me.txtLRT.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtLRT.DisplayMember = ""
        Me.txtLRT.ExcludeSearchColumns = CType(resources.GetObject("txtLRT.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.InfoText = ""
        Me.txtLRT.IsButtonEnabled = True
        Me.txtLRT.IsClosePopupIfNone = True
        Me.txtLRT.IsLabelBold = False
        Me.txtLRT.IsLabelVisible = True
        Me.txtLRT.IsOpenPopupIfNone = True
        Me.txtLRT.IsReadOnly = False
        Me.txtLRT.IsResetTextOnValidate = True
        Me.txtLRT.IsShowActiveBackColor = False
        Me.txtLRT.IsShowAllIfNone = False
        Me.txtLRT.IsShowAllIfOnlyOneLeft = False
        Me.txtLRT.IsShowInfoTextTooltip = False
        Me.txtLRT.IsShowListToolTips = True
        Me.txtLRT.IsShowReadOnlyBackColor = True
        Me.txtLRT.IsSorted = True
        Me.txtLRT.Label = "LRT"
        Me.txtLRT.LabelWidth = 100
        Me.txtLRT.ListTimerInterval = 400
        Me.txtLRT.ListToolTipsDelay = 1000
        Me.txtLRT.ListToolTipsPositionDelta_X = 10
        Me.txtLRT.ListToolTipsPositionDelta_Y = 24
        Me.txtLRT.Location = New System.Drawing.Point(3, 28)
        Me.txtLRT.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.txtLRT.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.OnlySearchColumns = CType(resources.GetObject("txtLRT.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.OwnerForm = Nothing
        Me.txtLRT.PopupMinimumWidth = 300
        Me.txtLRT.SearchInText = True
        Me.txtLRT.SearchInValueMember = True
        Me.txtLRT.SearchOnlyDisplayMember = False
        Me.txtLRT.SelectOnFocus = True
        Me.txtLRT.Size = New System.Drawing.Size(227, 21)
        Me.txtLRT.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtLRT.SortedColumn = ""
        Me.txtLRT.TabIndex = 1
        Me.txtLRT.TagExt = Nothing
        Me.txtLRT.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLRT.TextBackColor = System.Drawing.Color.White
        Me.txtLRT.TextBorderColor = Nothing
        Me.txtLRT.TextColor = System.Drawing.Color.Black
        Me.txtLRT.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLRT.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLRT.Ticks = 0
        Me.txtLRT.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtLRT.Value = ""
        Me.txtLRT.ValueMember = ""
        Me.txtLRT.VisibleColumns = CType(resources.GetObject("txtLRT.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.WatermarkText = ""
        '
        'FFHLRT_Analysis_5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FFHLRT_Analysis_5"
        Me.Size = New System.Drawing.Size(238, 463)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub 
    Friend WithEvents chk_UsePartPlaces As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboOrt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtLRT As NORNERIO.Standard.Controls.FilterTextBox

End Class
