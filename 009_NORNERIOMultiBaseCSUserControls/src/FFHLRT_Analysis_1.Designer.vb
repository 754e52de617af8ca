<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Analysis_1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFHLRT_Analysis_1))
        Me.Panel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chk_UseRatings_Year = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.chk_UsePartPlaces = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboStartJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboEndJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLRT = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chk_UseRatings_Year)
        Me.Panel2.Controls.Add(Me.cboEPSG)
        Me.Panel2.Controls.Add(Me.chk_UsePartPlaces)
        Me.Panel2.Controls.Add(Me.cboStartJahr)
        Me.Panel2.Controls.Add(Me.cboEndJahr)
        Me.Panel2.Controls.Add(Me.txtLRT)
        Me.Panel2.Controls.Add(Me.KryptonHeader1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel2.Size = New System.Drawing.Size(302, 652)
        Me.Panel2.TabIndex = 0
        '
        'chk_UseRatings_Year
        '
        Me.chk_UseRatings_Year.Location = New System.Drawing.Point(10, 162)
        Me.chk_UseRatings_Year.Name = "chk_UseRatings_Year"
        Me.chk_UseRatings_Year.Size = New System.Drawing.Size(189, 20)
        Me.chk_UseRatings_Year.TabIndex = 6
        Me.chk_UseRatings_Year.Values.Text = "Jahresbewertungen auswerten"
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = True
        Me.cboEPSG.IsReadOnly = False
        Me.cboEPSG.IsShowActiveBackColor = False
        Me.cboEPSG.IsShowReadOnlyBackColor = True
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 100
        Me.cboEPSG.Location = New System.Drawing.Point(3, 109)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.NotAllowedSystems = ""
        Me.cboEPSG.Size = New System.Drawing.Size(291, 21)
        Me.cboEPSG.TabIndex = 4
        Me.cboEPSG.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEPSG.TextBackColor = System.Drawing.Color.White
        Me.cboEPSG.TextBorderColor = Nothing
        Me.cboEPSG.TextColor = System.Drawing.Color.Black
        Me.cboEPSG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboEPSG.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'chk_UsePartPlaces
        '
        Me.chk_UsePartPlaces.Location = New System.Drawing.Point(10, 136)
        Me.chk_UsePartPlaces.Name = "chk_UsePartPlaces"
        Me.chk_UsePartPlaces.Size = New System.Drawing.Size(143, 20)
        Me.chk_UsePartPlaces.TabIndex = 5
        Me.chk_UsePartPlaces.Values.Text = "Teilgebiete auswerten"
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
        Me.cboStartJahr.Size = New System.Drawing.Size(291, 21)
        Me.cboStartJahr.TabIndex = 2
        Me.cboStartJahr.TagExt = Nothing
        Me.cboStartJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.cboStartJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboStartJahr.TextBackColor = System.Drawing.Color.White
        Me.cboStartJahr.TextBorderColor = Nothing
        Me.cboStartJahr.TextColor = System.Drawing.Color.Black
        Me.cboStartJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboStartJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboStartJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboStartJahr.Value = ""
        Me.cboStartJahr.ValueMember = ""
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
        Me.cboEndJahr.Size = New System.Drawing.Size(291, 21)
        Me.cboEndJahr.TabIndex = 3
        Me.cboEndJahr.TagExt = Nothing
        Me.cboEndJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEndJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboEndJahr.TextBackColor = System.Drawing.Color.White
        Me.cboEndJahr.TextBorderColor = Nothing
        Me.cboEndJahr.TextColor = System.Drawing.Color.Black
        Me.cboEndJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboEndJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboEndJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboEndJahr.Value = ""
        Me.cboEndJahr.ValueMember = ""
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
        Me.txtLRT.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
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
        Me.txtLRT.Size = New System.Drawing.Size(291, 21)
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
        Me.txtLRT.Ticks = CType(0, Long)
        Me.txtLRT.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtLRT.Value = ""
        Me.txtLRT.ValueMember = ""
        Me.txtLRT.VisibleColumns = CType(resources.GetObject("txtLRT.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.WatermarkText = ""
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(302, 22)
        Me.KryptonHeader1.TabIndex = 0
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Optionen"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'FFHLRT_Analysis_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Name = "FFHLRT_Analysis_1"
        Me.Size = New System.Drawing.Size(302, 652)
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chk_UseRatings_Year As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_UsePartPlaces As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboStartJahr As Standard.Controls.Eingabe
    Friend WithEvents cboEndJahr As Standard.Controls.Eingabe
    Friend WithEvents txtLRT As Standard.Controls.FilterTextBox
    Friend WithEvents cboEPSG As Standard.GIS.Combo_EPSG
End Class
