<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Summary_Selector
    Inherits System.Windows.Forms.UserControl

    'Das UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFHLRT_Summary_Selector))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panSelection = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.optFFHManagementPlanung = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFFHMonitoringUG = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.cmdStart = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtLRT = New NORNERIO.Standard.Controls.FilterTextBox()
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
        Me.panSelection.Controls.Add(Me.txtLRT)
        Me.panSelection.Controls.Add(Me.cboJahr)
        Me.panSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSelection.Location = New System.Drawing.Point(0, 22)
        Me.panSelection.Name = "panSelection"
        Me.panSelection.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.panSelection.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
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
        'txtLRT
        '
        Me.txtLRT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLRT.BackColor = System.Drawing.Color.White
        Me.txtLRT.ButtonTabStop = False
        Me.txtLRT.ButtonToolTip = "LRT suchen..."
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
        Me.txtLRT.IsShowAllIfNone = True
        Me.txtLRT.IsShowAllIfOnlyOneLeft = False
        Me.txtLRT.IsShowInfoTextTooltip = False
        Me.txtLRT.IsShowListToolTips = True
        Me.txtLRT.IsShowReadOnlyBackColor = True
        Me.txtLRT.IsSorted = True
        Me.txtLRT.Label = "LRT"
        Me.txtLRT.LabelWidth = 70
        Me.txtLRT.ListTimerInterval = 400
        Me.txtLRT.ListToolTipsDelay = 1000
        Me.txtLRT.ListToolTipsPositionDelta_X = 10
        Me.txtLRT.ListToolTipsPositionDelta_Y = 24
        Me.txtLRT.Location = New System.Drawing.Point(6, 9)
        Me.txtLRT.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.OnlySearchColumns = CType(resources.GetObject("txtLRT.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.OwnerForm = Nothing
        Me.txtLRT.PopupMinimumWidth = 300
        Me.txtLRT.SearchInText = True
        Me.txtLRT.SearchInValueMember = True
        Me.txtLRT.SearchOnlyDisplayMember = False
        Me.txtLRT.SelectOnFocus = True
        Me.txtLRT.Size = New System.Drawing.Size(445, 21)
        Me.txtLRT.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtLRT.SortedColumn = ""
        Me.txtLRT.TabIndex = 0
        Me.txtLRT.TagExt = Nothing
        Me.txtLRT.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLRT.TextBackColor = System.Drawing.Color.White
        Me.txtLRT.TextBorderColor = Nothing
        Me.txtLRT.TextColor = System.Drawing.Color.Black
        Me.txtLRT.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLRT.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLRT.Ticks = CType(0, Long)
        Me.txtLRT.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtLRT.Value = ""
        Me.txtLRT.ValueMember = ""
        Me.txtLRT.VisibleColumns = CType(resources.GetObject("txtLRT.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.WatermarkText = ""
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
        'FFHLRT_Summary_Selector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panSelection)
        Me.Controls.Add(Me.Header)
        Me.Name = "FFHLRT_Summary_Selector"
        Me.Size = New System.Drawing.Size(457, 533)
        CType(Me.panSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSelection.ResumeLayout(False)
        Me.panSelection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panSelection As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtLRT As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdStart As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents optFFHManagementPlanung As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFFHMonitoringUG As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
End Class
