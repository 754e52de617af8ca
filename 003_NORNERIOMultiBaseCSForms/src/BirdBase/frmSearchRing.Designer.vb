Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchRing
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchRing))
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.cmdSearchBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdSearchRing = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.txtAktenzeichen = New NORNERIO.Standard.Controls.Eingabe
        Me.txtRingnummer = New NORNERIO.Standard.Controls.Eingabe
        Me.txtRingserie = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtZentrale = New NORNERIO.Standard.Controls.FilterTextBox
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cmdMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.ApplyButtonEnabled = True
        Me.FormFooterStyle.ApplyButtonText = "&Übernehmen"
        Me.FormFooterStyle.ApplyButtonVisible = False
        Me.FormFooterStyle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooterStyle.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooterStyle.CancelButtonEnabled = True
        Me.FormFooterStyle.CancelButtonText = "&Abbrechen"
        Me.FormFooterStyle.CancelButtonVisible = True
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.HelpButtonEnabled = True
        Me.FormFooterStyle.HelpButtonText = "&Hilfe"
        Me.FormFooterStyle.HelpButtonVisible = False
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 459)
        Me.FormFooterStyle.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&OK"
        Me.FormFooterStyle.OKButtonVisible = True
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(448, 38)
        Me.FormFooterStyle.TabIndex = 2
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterMain.Location = New System.Drawing.Point(0, 31)
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.cmdSearchBeobachtungen)
        Me.SplitterMain.Panel1.Controls.Add(Me.cmdSearchRing)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtAktenzeichen)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtRingnummer)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtRingserie)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtZentrale)
        Me.SplitterMain.Panel1.Padding = New System.Windows.Forms.Padding(3, 7, 7, 3)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom2
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.GridGroupingControl)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom2
        Me.SplitterMain.Size = New System.Drawing.Size(448, 428)
        Me.SplitterMain.SplitterDistance = 153
        Me.SplitterMain.TabIndex = 1
        '
        'cmdSearchBeobachtungen
        '
        Me.cmdSearchBeobachtungen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSearchBeobachtungen.Location = New System.Drawing.Point(288, 118)
        Me.cmdSearchBeobachtungen.Name = "cmdSearchBeobachtungen"
        Me.cmdSearchBeobachtungen.Size = New System.Drawing.Size(150, 25)
        Me.cmdSearchBeobachtungen.TabIndex = 5
        Me.cmdSearchBeobachtungen.Values.Text = "Beobachtungen suchen"
        '
        'cmdSearchRing
        '
        Me.cmdSearchRing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSearchRing.Location = New System.Drawing.Point(132, 118)
        Me.cmdSearchRing.Name = "cmdSearchRing"
        Me.cmdSearchRing.Size = New System.Drawing.Size(150, 25)
        Me.cmdSearchRing.TabIndex = 4
        Me.cmdSearchRing.Values.Text = "Ringe suchen"
        '
        'txtAktenzeichen
        '
        Me.txtAktenzeichen.AllowedChars = ""
        Me.txtAktenzeichen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAktenzeichen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAktenzeichen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAktenzeichen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAktenzeichen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAktenzeichen.ButtonTabStop = False
        Me.txtAktenzeichen.ButtonToolTip = ""
        Me.txtAktenzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAktenzeichen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtAktenzeichen.ContextMenuInt = Nothing
        Me.txtAktenzeichen.DisplayMember = ""
        Me.txtAktenzeichen.DisplayText = ""
        Me.txtAktenzeichen.EingabeToolTip = ""
        Me.txtAktenzeichen.ForeColor = System.Drawing.Color.Coral
        Me.txtAktenzeichen.IsButtonEnabled = True
        Me.txtAktenzeichen.IsButtonVisible = False
        Me.txtAktenzeichen.IsCheckForDistinctValues = True
        Me.txtAktenzeichen.IsCheckForListItems = False
        Me.txtAktenzeichen.IsDisableEvents = False
        Me.txtAktenzeichen.IsLabelBold = False
        Me.txtAktenzeichen.IsLabelVisible = True
        Me.txtAktenzeichen.IsMultiLine = False
        Me.txtAktenzeichen.IsReadOnly = False
        Me.txtAktenzeichen.IsShowActiveBackColor = False
        Me.txtAktenzeichen.IsSorted = True
        Me.txtAktenzeichen.Label = "Aktenzeichen"
        Me.txtAktenzeichen.LabelWidth = 100
        Me.txtAktenzeichen.Location = New System.Drawing.Point(6, 91)
        Me.txtAktenzeichen.MaxLength = 10
        Me.txtAktenzeichen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAktenzeichen.Name = "txtAktenzeichen"
        Me.txtAktenzeichen.OLEDBConnection = Nothing
        Me.txtAktenzeichen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAktenzeichen.SelectOnFocus = True
        Me.txtAktenzeichen.SelectSQL = ""
        Me.txtAktenzeichen.Size = New System.Drawing.Size(432, 21)
        Me.txtAktenzeichen.TabIndex = 3
        Me.txtAktenzeichen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAktenzeichen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAktenzeichen.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAktenzeichen.TextColor = System.Drawing.Color.Black
        Me.txtAktenzeichen.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAktenzeichen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAktenzeichen.Value = ""
        Me.txtAktenzeichen.ValueMember = ""
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AllowedChars = ""
        Me.txtRingnummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingnummer.ButtonTabStop = False
        Me.txtRingnummer.ButtonToolTip = ""
        Me.txtRingnummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingnummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtRingnummer.ContextMenuInt = Nothing
        Me.txtRingnummer.DisplayMember = ""
        Me.txtRingnummer.DisplayText = ""
        Me.txtRingnummer.EingabeToolTip = ""
        Me.txtRingnummer.ForeColor = System.Drawing.Color.Coral
        Me.txtRingnummer.IsButtonEnabled = True
        Me.txtRingnummer.IsButtonVisible = False
        Me.txtRingnummer.IsCheckForDistinctValues = True
        Me.txtRingnummer.IsCheckForListItems = False
        Me.txtRingnummer.IsDisableEvents = False
        Me.txtRingnummer.IsLabelBold = False
        Me.txtRingnummer.IsLabelVisible = True
        Me.txtRingnummer.IsMultiLine = False
        Me.txtRingnummer.IsReadOnly = False
        Me.txtRingnummer.IsShowActiveBackColor = False
        Me.txtRingnummer.IsSorted = True
        Me.txtRingnummer.Label = "Ringnummer"
        Me.txtRingnummer.LabelWidth = 100
        Me.txtRingnummer.Location = New System.Drawing.Point(6, 64)
        Me.txtRingnummer.MaxLength = 10
        Me.txtRingnummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.OLEDBConnection = Nothing
        Me.txtRingnummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummer.SelectOnFocus = True
        Me.txtRingnummer.SelectSQL = ""
        Me.txtRingnummer.Size = New System.Drawing.Size(432, 21)
        Me.txtRingnummer.TabIndex = 2
        Me.txtRingnummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummer.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingnummer.TextColor = System.Drawing.Color.Black
        Me.txtRingnummer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtRingnummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingnummer.Value = ""
        Me.txtRingnummer.ValueMember = ""
        '
        'txtRingserie
        '
        Me.txtRingserie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingserie.ButtonTabStop = False
        Me.txtRingserie.ButtonToolTip = ""
        Me.txtRingserie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingserie.DataTable = Nothing
        Me.txtRingserie.DisplayMember = ""
        Me.txtRingserie.ExcludeSearchColumns = CType(resources.GetObject("txtRingserie.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingserie.IsButtonEnabled = True
        Me.txtRingserie.IsLabelBold = False
        Me.txtRingserie.IsLabelVisible = True
        Me.txtRingserie.IsReadOnly = False
        Me.txtRingserie.IsResetTextOnValidate = True
        Me.txtRingserie.IsShowActiveBackColor = False
        Me.txtRingserie.IsShowAllIfOnlyOneLeft = False
        Me.txtRingserie.IsShowListToolTips = True
        Me.txtRingserie.Label = "Ringserie"
        Me.txtRingserie.LabelWidth = 100
        Me.txtRingserie.ListTimerInterval = 200
        Me.txtRingserie.ListToolTipsDelay = 1000
        Me.txtRingserie.ListToolTipsPositionDelta_X = 10
        Me.txtRingserie.ListToolTipsPositionDelta_Y = 24
        Me.txtRingserie.Location = New System.Drawing.Point(6, 37)
        Me.txtRingserie.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRingserie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.IsOpenPopupIfNone = True
        Me.txtRingserie.OwnerForm = Nothing
        Me.txtRingserie.PopupMinimumWidth = 300
        Me.txtRingserie.SearchInText = True
        Me.txtRingserie.SearchOnlyDisplayMember = False
        Me.txtRingserie.SelectOnFocus = True
        Me.txtRingserie.Size = New System.Drawing.Size(432, 21)
        Me.txtRingserie.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRingserie.SortedColumn = ""
        Me.txtRingserie.TabIndex = 1
        Me.txtRingserie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingserie.TextBackColor = System.Drawing.Color.White
        Me.txtRingserie.Type = CType(2, NORNERIO.Standard.Controls.FilterTextBox.eType)
        Me.txtRingserie.Value = ""
        Me.txtRingserie.VisibleColumns = CType(resources.GetObject("txtRingserie.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtZentrale
        '
        Me.txtZentrale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZentrale.ButtonTabStop = False
        Me.txtZentrale.ButtonToolTip = ""
        Me.txtZentrale.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtZentrale.DataTable = Nothing
        Me.txtZentrale.DisplayMember = ""
        Me.txtZentrale.ExcludeSearchColumns = CType(resources.GetObject("txtZentrale.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZentrale.IsButtonEnabled = True
        Me.txtZentrale.IsLabelBold = False
        Me.txtZentrale.IsLabelVisible = True
        Me.txtZentrale.IsReadOnly = False
        Me.txtZentrale.IsResetTextOnValidate = True
        Me.txtZentrale.IsShowActiveBackColor = False
        Me.txtZentrale.IsShowAllIfOnlyOneLeft = False
        Me.txtZentrale.IsShowListToolTips = True
        Me.txtZentrale.Label = "Zentrale"
        Me.txtZentrale.LabelWidth = 100
        Me.txtZentrale.ListTimerInterval = 200
        Me.txtZentrale.ListToolTipsDelay = 1000
        Me.txtZentrale.ListToolTipsPositionDelta_X = 10
        Me.txtZentrale.ListToolTipsPositionDelta_Y = 24
        Me.txtZentrale.Location = New System.Drawing.Point(6, 10)
        Me.txtZentrale.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.IsOpenPopupIfNone = True
        Me.txtZentrale.OwnerForm = Nothing
        Me.txtZentrale.PopupMinimumWidth = 300
        Me.txtZentrale.SearchInText = True
        Me.txtZentrale.SearchOnlyDisplayMember = False
        Me.txtZentrale.SelectOnFocus = True
        Me.txtZentrale.Size = New System.Drawing.Size(432, 21)
        Me.txtZentrale.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtZentrale.SortedColumn = ""
        Me.txtZentrale.TabIndex = 0
        Me.txtZentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextBackColor = System.Drawing.Color.White
        Me.txtZentrale.Type = CType(2, NORNERIO.Standard.Controls.FilterTextBox.eType)
        Me.txtZentrale.Value = ""
        Me.txtZentrale.VisibleColumns = CType(resources.GetObject("txtZentrale.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.DropDown
        Me.GridGroupingControl.FreezeCaption = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.Size = New System.Drawing.Size(448, 270)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 0
        Me.GridGroupingControl.TabStop = False
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.VersionInfo = "1.0.5.973"
        Me.GridGroupingControl.WantTabKey = False
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdMenu})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(448, 31)
        Me.Header.TabIndex = 0
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Ringsuche"
        Me.Header.Values.Image = Nothing
        '
        'cmdMenu
        '
        Me.cmdMenu.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdMenu.ToolTipTitle = "Suchoptionen festlegen"
        Me.cmdMenu.UniqueName = "2B1B3EF5FCFC4618B6B0B82022654E6C"
        '
        'frmSearchRing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 497)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchRing"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtAktenzeichen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingserie As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtZentrale As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cmdSearchRing As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSearchBeobachtungen As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
End Class
End Namespace
