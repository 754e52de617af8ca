<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFH_Summary_Selector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFH_Summary_Selector))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panSelection = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.optFFHManagementPlanung = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFFHMonitoringUG = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.cmdStart = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cboJahr = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.panSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(457, 22)
        Me.Header.TabIndex = 8
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "FFH-Monitoring Zusammenfassung"
        Me.Header.Values.Image = Nothing
        '
        'panSelection
        '
        Me.panSelection.Controls.Add(Me.optFFHManagementPlanung)
        Me.panSelection.Controls.Add(Me.optFFHMonitoringUG)
        Me.panSelection.Controls.Add(Me.cmdStart)
        Me.panSelection.Controls.Add(Me.txtArt)
        Me.panSelection.Controls.Add(Me.cboJahr)
        Me.panSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSelection.Location = New System.Drawing.Point(0, 22)
        Me.panSelection.Name = "panSelection"
        Me.panSelection.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.panSelection.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panSelection.Size = New System.Drawing.Size(457, 511)
        Me.panSelection.TabIndex = 9
        '
        'optFFHManagementPlanung
        '
        Me.optFFHManagementPlanung.Location = New System.Drawing.Point(12, 89)
        Me.optFFHManagementPlanung.Name = "optFFHManagementPlanung"
        Me.optFFHManagementPlanung.Size = New System.Drawing.Size(225, 20)
        Me.optFFHManagementPlanung.TabIndex = 7
        Me.optFFHManagementPlanung.Values.Text = "FFH-Managementplanung auswerten"
        '
        'optFFHMonitoringUG
        '
        Me.optFFHMonitoringUG.Checked = True
        Me.optFFHMonitoringUG.Location = New System.Drawing.Point(12, 63)
        Me.optFFHMonitoringUG.Name = "optFFHMonitoringUG"
        Me.optFFHMonitoringUG.Size = New System.Drawing.Size(169, 20)
        Me.optFFHMonitoringUG.TabIndex = 6
        Me.optFFHMonitoringUG.Values.Text = "FFH-Monitoring auswerten"
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStart.Location = New System.Drawing.Point(287, 480)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(164, 25)
        Me.cmdStart.TabIndex = 5
        Me.cmdStart.Values.Text = "Zusammenfassung erstellen"
        '
        'txtArt
        '
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.BackColor = System.Drawing.Color.White
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = "Art suchen..."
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
        Me.txtArt.IsShowAllIfNone = True
        Me.txtArt.IsShowAllIfOnlyOneLeft = False
        Me.txtArt.IsShowInfoTextTooltip = False
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 70
        Me.txtArt.ListTimerInterval = 400
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(6, 9)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(445, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 0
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
        'cboJahr
        '
        Me.cboJahr.AllowedChars = ""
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
        Me.cboJahr.LabelWidth = 70
        Me.cboJahr.Location = New System.Drawing.Point(6, 36)
        Me.cboJahr.MaxLength = 0
        Me.cboJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.OLEDBConnection = Nothing
        Me.cboJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboJahr.SelectOnFocus = True
        Me.cboJahr.SelectSQL = ""
        Me.cboJahr.Size = New System.Drawing.Size(445, 21)
        Me.cboJahr.TabIndex = 1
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
        'FFH_Summary_Selector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panSelection)
        Me.Controls.Add(Me.Header)
        Me.Name = "FFH_Summary_Selector"
        Me.Size = New System.Drawing.Size(457, 533)
        CType(Me.panSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSelection.ResumeLayout(False)
        Me.panSelection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panSelection As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtArt As Standard.Controls.FilterTextBox
    Friend WithEvents cboJahr As Standard.Controls.Eingabe
    Friend WithEvents cmdStart As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents optFFHManagementPlanung As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFFHMonitoringUG As ComponentFactory.Krypton.Toolkit.KryptonRadioButton

End Class
