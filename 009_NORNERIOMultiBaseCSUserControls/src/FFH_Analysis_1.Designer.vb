<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFH_Analysis_1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFH_Analysis_1))
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.txtStartJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEndJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.chk_UseCRatings = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_UseRatings_Year = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_UsePartPlaces = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.panArtenauswahl = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtArtengruppe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.panArtenauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panArtenauswahl.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = True
        Me.cboEPSG.IsReadOnly = False
        Me.cboEPSG.IsShowActiveBackColor = False
        Me.cboEPSG.IsShowReadOnlyBackColor = True
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 100
        Me.cboEPSG.Location = New System.Drawing.Point(3, 136)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(2)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.NotAllowedSystems = ""
        Me.cboEPSG.Size = New System.Drawing.Size(291, 21)
        Me.cboEPSG.TabIndex = 5
        Me.cboEPSG.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEPSG.TextBackColor = System.Drawing.Color.White
        Me.cboEPSG.TextBorderColor = Nothing
        Me.cboEPSG.TextColor = System.Drawing.Color.Black
        Me.cboEPSG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboEPSG.TextReadOnlyColor = System.Drawing.Color.Black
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
        Me.txtStartJahr.FileDialog_ShowNewFolderButton = True
        Me.txtStartJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtStartJahr.IsButtonEnabled = True
        Me.txtStartJahr.IsButtonVisible = False
        Me.txtStartJahr.IsCheckForDistinctValues = True
        Me.txtStartJahr.IsCheckForListItems = False
        Me.txtStartJahr.IsDisableEvents = False
        Me.txtStartJahr.IsEinheitVisible = False
        Me.txtStartJahr.IsLabelBold = False
        Me.txtStartJahr.IsLabelVisible = True
        Me.txtStartJahr.IsMultiLine = False
        Me.txtStartJahr.IsReadOnly = False
        Me.txtStartJahr.IsShowActiveBackColor = False
        Me.txtStartJahr.IsShowReadOnlyBackColor = True
        Me.txtStartJahr.IsSorted = True
        Me.txtStartJahr.IsUseAdjustWidthComboBox = True
        Me.txtStartJahr.Label = "Startjahr"
        Me.txtStartJahr.LabelWidth = 100
        Me.txtStartJahr.Location = New System.Drawing.Point(3, 82)
        Me.txtStartJahr.MaxLength = 32767
        Me.txtStartJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartJahr.Name = "txtStartJahr"
        Me.txtStartJahr.OLEDBConnection = Nothing
        Me.txtStartJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartJahr.SelectOnFocus = True
        Me.txtStartJahr.SelectSQL = ""
        Me.txtStartJahr.Size = New System.Drawing.Size(291, 21)
        Me.txtStartJahr.TabIndex = 3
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
        Me.txtEndJahr.FileDialog_ShowNewFolderButton = True
        Me.txtEndJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtEndJahr.IsButtonEnabled = True
        Me.txtEndJahr.IsButtonVisible = False
        Me.txtEndJahr.IsCheckForDistinctValues = True
        Me.txtEndJahr.IsCheckForListItems = False
        Me.txtEndJahr.IsDisableEvents = False
        Me.txtEndJahr.IsEinheitVisible = False
        Me.txtEndJahr.IsLabelBold = False
        Me.txtEndJahr.IsLabelVisible = True
        Me.txtEndJahr.IsMultiLine = False
        Me.txtEndJahr.IsReadOnly = False
        Me.txtEndJahr.IsShowActiveBackColor = False
        Me.txtEndJahr.IsShowReadOnlyBackColor = True
        Me.txtEndJahr.IsSorted = True
        Me.txtEndJahr.IsUseAdjustWidthComboBox = True
        Me.txtEndJahr.Label = "Endjahr"
        Me.txtEndJahr.LabelWidth = 100
        Me.txtEndJahr.Location = New System.Drawing.Point(3, 109)
        Me.txtEndJahr.MaxLength = 32767
        Me.txtEndJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEndJahr.Name = "txtEndJahr"
        Me.txtEndJahr.OLEDBConnection = Nothing
        Me.txtEndJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEndJahr.SelectOnFocus = True
        Me.txtEndJahr.SelectSQL = ""
        Me.txtEndJahr.Size = New System.Drawing.Size(291, 21)
        Me.txtEndJahr.TabIndex = 4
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
        'chk_UseCRatings
        '
        Me.chk_UseCRatings.Location = New System.Drawing.Point(10, 215)
        Me.chk_UseCRatings.Name = "chk_UseCRatings"
        Me.chk_UseCRatings.Size = New System.Drawing.Size(165, 20)
        Me.chk_UseCRatings.TabIndex = 8
        Me.chk_UseCRatings.Values.Text = "C-Bewertungen ausgeben"
        '
        'chk_UseRatings_Year
        '
        Me.chk_UseRatings_Year.Location = New System.Drawing.Point(10, 189)
        Me.chk_UseRatings_Year.Name = "chk_UseRatings_Year"
        Me.chk_UseRatings_Year.Size = New System.Drawing.Size(189, 20)
        Me.chk_UseRatings_Year.TabIndex = 7
        Me.chk_UseRatings_Year.Values.Text = "Jahresbewertungen auswerten"
        '
        'chk_UsePartPlaces
        '
        Me.chk_UsePartPlaces.Location = New System.Drawing.Point(10, 163)
        Me.chk_UsePartPlaces.Name = "chk_UsePartPlaces"
        Me.chk_UsePartPlaces.Size = New System.Drawing.Size(143, 20)
        Me.chk_UsePartPlaces.TabIndex = 6
        Me.chk_UsePartPlaces.Values.Text = "Teilgebiete auswerten"
        '
        'panArtenauswahl
        '
        Me.panArtenauswahl.Controls.Add(Me.txtStartJahr)
        Me.panArtenauswahl.Controls.Add(Me.txtEndJahr)
        Me.panArtenauswahl.Controls.Add(Me.txtArtengruppe)
        Me.panArtenauswahl.Controls.Add(Me.chk_UseCRatings)
        Me.panArtenauswahl.Controls.Add(Me.txtArt)
        Me.panArtenauswahl.Controls.Add(Me.cboEPSG)
        Me.panArtenauswahl.Controls.Add(Me.KryptonHeader1)
        Me.panArtenauswahl.Controls.Add(Me.chk_UseRatings_Year)
        Me.panArtenauswahl.Controls.Add(Me.chk_UsePartPlaces)
        Me.panArtenauswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panArtenauswahl.Location = New System.Drawing.Point(0, 0)
        Me.panArtenauswahl.Name = "panArtenauswahl"
        Me.panArtenauswahl.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panArtenauswahl.Size = New System.Drawing.Size(302, 652)
        Me.panArtenauswahl.TabIndex = 6
        '
        'txtArtengruppe
        '
        Me.txtArtengruppe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtengruppe.BackColor = System.Drawing.Color.White
        Me.txtArtengruppe.ButtonTabStop = False
        Me.txtArtengruppe.ButtonToolTip = "Artengruppe auswählen"
        Me.txtArtengruppe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtengruppe.DataFilter = ""
        Me.txtArtengruppe.DataTable = Nothing
        Me.txtArtengruppe.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtArtengruppe.DisplayMember = ""
        Me.txtArtengruppe.ExcludeSearchColumns = CType(resources.GetObject("txtArtengruppe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtengruppe.InfoText = ""
        Me.txtArtengruppe.IsButtonEnabled = True
        Me.txtArtengruppe.IsClosePopupIfNone = True
        Me.txtArtengruppe.IsLabelBold = False
        Me.txtArtengruppe.IsLabelVisible = True
        Me.txtArtengruppe.IsOpenPopupIfNone = True
        Me.txtArtengruppe.IsReadOnly = False
        Me.txtArtengruppe.IsResetTextOnValidate = True
        Me.txtArtengruppe.IsShowActiveBackColor = False
        Me.txtArtengruppe.IsShowAllIfNone = False
        Me.txtArtengruppe.IsShowAllIfOnlyOneLeft = False
        Me.txtArtengruppe.IsShowInfoTextTooltip = False
        Me.txtArtengruppe.IsShowListToolTips = True
        Me.txtArtengruppe.IsShowReadOnlyBackColor = True
        Me.txtArtengruppe.IsSorted = True
        Me.txtArtengruppe.Label = "Artengruppe"
        Me.txtArtengruppe.LabelWidth = 100
        Me.txtArtengruppe.ListTimerInterval = 400
        Me.txtArtengruppe.ListToolTipsDelay = 1000
        Me.txtArtengruppe.ListToolTipsPositionDelta_X = 10
        Me.txtArtengruppe.ListToolTipsPositionDelta_Y = 24
        Me.txtArtengruppe.Location = New System.Drawing.Point(3, 55)
        Me.txtArtengruppe.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.txtArtengruppe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtengruppe.Name = "txtArtengruppe"
        Me.txtArtengruppe.OnlySearchColumns = CType(resources.GetObject("txtArtengruppe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtengruppe.OwnerForm = Nothing
        Me.txtArtengruppe.PopupMinimumWidth = 300
        Me.txtArtengruppe.SearchInText = True
        Me.txtArtengruppe.SearchInValueMember = True
        Me.txtArtengruppe.SearchOnlyDisplayMember = False
        Me.txtArtengruppe.SelectOnFocus = True
        Me.txtArtengruppe.Size = New System.Drawing.Size(291, 21)
        Me.txtArtengruppe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArtengruppe.SortedColumn = ""
        Me.txtArtengruppe.TabIndex = 2
        Me.txtArtengruppe.TagExt = Nothing
        Me.txtArtengruppe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtengruppe.TextBackColor = System.Drawing.Color.White
        Me.txtArtengruppe.TextBorderColor = Nothing
        Me.txtArtengruppe.TextColor = System.Drawing.Color.Black
        Me.txtArtengruppe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtengruppe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtengruppe.Ticks = CType(0, Long)
        Me.txtArtengruppe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtArtengruppe.Value = ""
        Me.txtArtengruppe.ValueMember = ""
        Me.txtArtengruppe.VisibleColumns = CType(resources.GetObject("txtArtengruppe.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtengruppe.WatermarkText = ""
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
        Me.txtArt.Size = New System.Drawing.Size(291, 21)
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
        'FFH_Analysis_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panArtenauswahl)
        Me.Name = "FFH_Analysis_1"
        Me.Size = New System.Drawing.Size(302, 652)
        CType(Me.panArtenauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panArtenauswahl.ResumeLayout(False)
        Me.panArtenauswahl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboEPSG As Standard.GIS.Combo_EPSG
    Friend WithEvents panArtenauswahl As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chk_UseCRatings As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_UsePartPlaces As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtStartJahr As Standard.Controls.Eingabe
    Friend WithEvents txtEndJahr As Standard.Controls.Eingabe
    Friend WithEvents chk_UseRatings_Year As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtArtengruppe As Standard.Controls.FilterTextBox
    Friend WithEvents txtArt As Standard.Controls.FilterTextBox
End Class
