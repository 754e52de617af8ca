<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlActions
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlActions))
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkDefaultHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDefaultBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.lblPfade = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmdResetMsg = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtPfad = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboDefaultBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cboDefaultHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cboDefaultBestimmer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.chkDefaultBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDefaultQuelle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDefaultFlagService = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboDefaultFlagService = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDefaultQuelle = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdResetComboBoxLists = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtMaxPictureWidth = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMaxPictureHeight = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboPictureFormat = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Header6 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboShapeField = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboShapeInfoStandardField = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkSyncFilesInBackground = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.PanelMain.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 196)
        Me.Header3.Name = "Header3"
        Me.Header3.Size = New System.Drawing.Size(661, 30)
        Me.Header3.TabIndex = 8
        Me.Header3.TabStop = False
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Bilder & Dokumente"
        Me.Header3.Values.Image = Nothing
        '
        'chkDefaultHerkunft
        '
        Me.chkDefaultHerkunft.Location = New System.Drawing.Point(20, 94)
        Me.chkDefaultHerkunft.Name = "chkDefaultHerkunft"
        Me.chkDefaultHerkunft.Size = New System.Drawing.Size(222, 20)
        Me.chkDefaultHerkunft.TabIndex = 4
        Me.chkDefaultHerkunft.Values.Text = "Standardwert für Herkunft eintragen"
        '
        'chkDefaultBeobachter
        '
        Me.chkDefaultBeobachter.Location = New System.Drawing.Point(20, 40)
        Me.chkDefaultBeobachter.Name = "chkDefaultBeobachter"
        Me.chkDefaultBeobachter.Size = New System.Drawing.Size(236, 20)
        Me.chkDefaultBeobachter.TabIndex = 0
        Me.chkDefaultBeobachter.Values.Text = "Standardwert für Beobachter eintragen"
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(661, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.TabStop = False
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Standardwerte beim Erfassen neuer Beobachtungen"
        Me.Header1.Values.Image = Nothing
        '
        'Header4
        '
        Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header4.AutoSize = False
        Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header4.Location = New System.Drawing.Point(0, 537)
        Me.Header4.Name = "Header4"
        Me.Header4.Size = New System.Drawing.Size(661, 30)
        Me.Header4.TabIndex = 11
        Me.Header4.TabStop = False
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "Programmmeldungen"
        Me.Header4.Values.Image = Nothing
        '
        'lblPfade
        '
        Me.lblPfade.Location = New System.Drawing.Point(20, 233)
        Me.lblPfade.Name = "lblPfade"
        Me.lblPfade.Size = New System.Drawing.Size(217, 20)
        Me.lblPfade.TabIndex = 10
        Me.lblPfade.Values.Text = "Verzeichnis für Bilder und Dokumente"
        '
        'cmdResetMsg
        '
        Me.cmdResetMsg.Location = New System.Drawing.Point(20, 573)
        Me.cmdResetMsg.Name = "cmdResetMsg"
        Me.cmdResetMsg.Size = New System.Drawing.Size(236, 25)
        Me.cmdResetMsg.TabIndex = 24
        Me.cmdResetMsg.Values.Text = "Meldungen zurücksetzen"
        '
        'txtPfad
        '
        Me.txtPfad.AccessibleName = "Label1"
        Me.txtPfad.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPfad.AllowedChars = ""
        Me.txtPfad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPfad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPfad.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPfad.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPfad.ButtonImageUser = Nothing
        Me.txtPfad.ButtonTabStop = False
        Me.txtPfad.ButtonToolTip = ""
        Me.txtPfad.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPfad.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtPfad.ContextMenuInt = Nothing
        Me.txtPfad.DisplayMember = ""
        Me.txtPfad.DisplayText = ""
        Me.txtPfad.DropDownWidth = 80
        Me.txtPfad.EingabeToolTip = ""
        Me.txtPfad.Einheit = "Label1"
        Me.txtPfad.EinheitWidth = 30
        Me.txtPfad.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPfad.FileDialog_FilterIndex = 1
        Me.txtPfad.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPfad.FileDialog_ShowNewFolderButton = True
        Me.txtPfad.ForeColor = System.Drawing.Color.Coral
        Me.txtPfad.IsButtonEnabled = True
        Me.txtPfad.IsButtonVisible = True
        Me.txtPfad.IsCheckForDistinctValues = True
        Me.txtPfad.IsCheckForListItems = False
        Me.txtPfad.IsDisableEvents = False
        Me.txtPfad.IsEinheitVisible = False
        Me.txtPfad.IsLabelBold = False
        Me.txtPfad.IsLabelVisible = False
        Me.txtPfad.IsMultiLine = False
        Me.txtPfad.IsReadOnly = False
        Me.txtPfad.IsShowActiveBackColor = False
        Me.txtPfad.IsShowReadOnlyBackColor = True
        Me.txtPfad.IsSorted = True
        Me.txtPfad.IsUseAdjustWidthComboBox = True
        Me.txtPfad.Label = "Label1"
        Me.txtPfad.LabelWidth = 120
        Me.txtPfad.Location = New System.Drawing.Point(285, 233)
        Me.txtPfad.MaxLength = 32767
        Me.txtPfad.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPfad.Name = "txtPfad"
        Me.txtPfad.OLEDBConnection = Nothing
        Me.txtPfad.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPfad.SelectOnFocus = True
        Me.txtPfad.SelectSQL = ""
        Me.txtPfad.Size = New System.Drawing.Size(343, 21)
        Me.txtPfad.TabIndex = 11
        Me.txtPfad.TagExt = Nothing
        Me.txtPfad.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPfad.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPfad.TextBackColor = System.Drawing.Color.White
        Me.txtPfad.TextBorderColor = Nothing
        Me.txtPfad.TextColor = System.Drawing.Color.Black
        Me.txtPfad.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtPfad.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtPfad.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPfad.Value = ""
        Me.txtPfad.ValueMember = ""
        '
        'cboDefaultBeobachter
        '
        Me.cboDefaultBeobachter.AccessibleName = "Beobachter"
        Me.cboDefaultBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboDefaultBeobachter.ButtonTabStop = False
        Me.cboDefaultBeobachter.ButtonToolTip = "Beobachter suchen..."
        Me.cboDefaultBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDefaultBeobachter.DataFilter = ""
        Me.cboDefaultBeobachter.DataTable = Nothing
        Me.cboDefaultBeobachter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.cboDefaultBeobachter.DisplayMember = ""
        Me.cboDefaultBeobachter.ExcludeSearchColumns = CType(resources.GetObject("cboDefaultBeobachter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultBeobachter.InfoText = ""
        Me.cboDefaultBeobachter.IsButtonEnabled = True
        Me.cboDefaultBeobachter.IsClosePopupIfNone = True
        Me.cboDefaultBeobachter.IsLabelBold = False
        Me.cboDefaultBeobachter.IsLabelVisible = False
        Me.cboDefaultBeobachter.IsOpenPopupIfNone = True
        Me.cboDefaultBeobachter.IsReadOnly = False
        Me.cboDefaultBeobachter.IsResetTextOnValidate = True
        Me.cboDefaultBeobachter.IsShowActiveBackColor = False
        Me.cboDefaultBeobachter.IsShowAllIfNone = True
        Me.cboDefaultBeobachter.IsShowAllIfOnlyOneLeft = False
        Me.cboDefaultBeobachter.IsShowInfoTextTooltip = False
        Me.cboDefaultBeobachter.IsShowListToolTips = True
        Me.cboDefaultBeobachter.IsShowReadOnlyBackColor = True
        Me.cboDefaultBeobachter.IsSorted = True
        Me.cboDefaultBeobachter.Label = "Beobachter"
        Me.cboDefaultBeobachter.LabelWidth = 80
        Me.cboDefaultBeobachter.ListTimerInterval = 200
        Me.cboDefaultBeobachter.ListToolTipsDelay = 1000
        Me.cboDefaultBeobachter.ListToolTipsPositionDelta_X = 10
        Me.cboDefaultBeobachter.ListToolTipsPositionDelta_Y = 24
        Me.cboDefaultBeobachter.Location = New System.Drawing.Point(285, 39)
        Me.cboDefaultBeobachter.Margin = New System.Windows.Forms.Padding(1)
        Me.cboDefaultBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDefaultBeobachter.Name = "cboDefaultBeobachter"
        Me.cboDefaultBeobachter.OnlySearchColumns = CType(resources.GetObject("cboDefaultBeobachter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultBeobachter.OwnerForm = Nothing
        Me.cboDefaultBeobachter.PopupMinimumWidth = 300
        Me.cboDefaultBeobachter.SearchInText = True
        Me.cboDefaultBeobachter.SearchInValueMember = True
        Me.cboDefaultBeobachter.SearchOnlyDisplayMember = False
        Me.cboDefaultBeobachter.SelectOnFocus = True
        Me.cboDefaultBeobachter.Size = New System.Drawing.Size(343, 24)
        Me.cboDefaultBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.cboDefaultBeobachter.SortedColumn = ""
        Me.cboDefaultBeobachter.TabIndex = 1
        Me.cboDefaultBeobachter.TagExt = Nothing
        Me.cboDefaultBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultBeobachter.TextBackColor = System.Drawing.Color.White
        Me.cboDefaultBeobachter.TextBorderColor = Nothing
        Me.cboDefaultBeobachter.TextColor = System.Drawing.Color.Black
        Me.cboDefaultBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDefaultBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboDefaultBeobachter.Ticks = CType(0, Long)
        Me.cboDefaultBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.cboDefaultBeobachter.Value = ""
        Me.cboDefaultBeobachter.ValueMember = ""
        Me.cboDefaultBeobachter.VisibleColumns = CType(resources.GetObject("cboDefaultBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultBeobachter.WatermarkText = ""
        '
        'cboDefaultHerkunft
        '
        Me.cboDefaultHerkunft.AccessibleName = "Beobachter"
        Me.cboDefaultHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboDefaultHerkunft.ButtonTabStop = False
        Me.cboDefaultHerkunft.ButtonToolTip = "Beobachter suchen..."
        Me.cboDefaultHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDefaultHerkunft.DataFilter = ""
        Me.cboDefaultHerkunft.DataTable = Nothing
        Me.cboDefaultHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.cboDefaultHerkunft.DisplayMember = ""
        Me.cboDefaultHerkunft.ExcludeSearchColumns = CType(resources.GetObject("cboDefaultHerkunft.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultHerkunft.InfoText = ""
        Me.cboDefaultHerkunft.IsButtonEnabled = True
        Me.cboDefaultHerkunft.IsClosePopupIfNone = True
        Me.cboDefaultHerkunft.IsLabelBold = False
        Me.cboDefaultHerkunft.IsLabelVisible = False
        Me.cboDefaultHerkunft.IsOpenPopupIfNone = True
        Me.cboDefaultHerkunft.IsReadOnly = False
        Me.cboDefaultHerkunft.IsResetTextOnValidate = True
        Me.cboDefaultHerkunft.IsShowActiveBackColor = False
        Me.cboDefaultHerkunft.IsShowAllIfNone = True
        Me.cboDefaultHerkunft.IsShowAllIfOnlyOneLeft = False
        Me.cboDefaultHerkunft.IsShowInfoTextTooltip = False
        Me.cboDefaultHerkunft.IsShowListToolTips = True
        Me.cboDefaultHerkunft.IsShowReadOnlyBackColor = True
        Me.cboDefaultHerkunft.IsSorted = True
        Me.cboDefaultHerkunft.Label = "Beobachter"
        Me.cboDefaultHerkunft.LabelWidth = 80
        Me.cboDefaultHerkunft.ListTimerInterval = 200
        Me.cboDefaultHerkunft.ListToolTipsDelay = 1000
        Me.cboDefaultHerkunft.ListToolTipsPositionDelta_X = 10
        Me.cboDefaultHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.cboDefaultHerkunft.Location = New System.Drawing.Point(285, 93)
        Me.cboDefaultHerkunft.Margin = New System.Windows.Forms.Padding(1)
        Me.cboDefaultHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDefaultHerkunft.Name = "cboDefaultHerkunft"
        Me.cboDefaultHerkunft.OnlySearchColumns = CType(resources.GetObject("cboDefaultHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultHerkunft.OwnerForm = Nothing
        Me.cboDefaultHerkunft.PopupMinimumWidth = 300
        Me.cboDefaultHerkunft.SearchInText = True
        Me.cboDefaultHerkunft.SearchInValueMember = True
        Me.cboDefaultHerkunft.SearchOnlyDisplayMember = False
        Me.cboDefaultHerkunft.SelectOnFocus = True
        Me.cboDefaultHerkunft.Size = New System.Drawing.Size(343, 24)
        Me.cboDefaultHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.cboDefaultHerkunft.SortedColumn = ""
        Me.cboDefaultHerkunft.TabIndex = 5
        Me.cboDefaultHerkunft.TagExt = Nothing
        Me.cboDefaultHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultHerkunft.TextBackColor = System.Drawing.Color.White
        Me.cboDefaultHerkunft.TextBorderColor = Nothing
        Me.cboDefaultHerkunft.TextColor = System.Drawing.Color.Black
        Me.cboDefaultHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDefaultHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboDefaultHerkunft.Ticks = CType(0, Long)
        Me.cboDefaultHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.cboDefaultHerkunft.Value = ""
        Me.cboDefaultHerkunft.ValueMember = ""
        Me.cboDefaultHerkunft.VisibleColumns = CType(resources.GetObject("cboDefaultHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultHerkunft.WatermarkText = ""
        '
        'cboDefaultBestimmer
        '
        Me.cboDefaultBestimmer.AccessibleName = "Beobachter"
        Me.cboDefaultBestimmer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboDefaultBestimmer.ButtonTabStop = False
        Me.cboDefaultBestimmer.ButtonToolTip = "Beobachter suchen..."
        Me.cboDefaultBestimmer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDefaultBestimmer.DataFilter = ""
        Me.cboDefaultBestimmer.DataTable = Nothing
        Me.cboDefaultBestimmer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.cboDefaultBestimmer.DisplayMember = ""
        Me.cboDefaultBestimmer.ExcludeSearchColumns = CType(resources.GetObject("cboDefaultBestimmer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultBestimmer.InfoText = ""
        Me.cboDefaultBestimmer.IsButtonEnabled = True
        Me.cboDefaultBestimmer.IsClosePopupIfNone = True
        Me.cboDefaultBestimmer.IsLabelBold = False
        Me.cboDefaultBestimmer.IsLabelVisible = False
        Me.cboDefaultBestimmer.IsOpenPopupIfNone = True
        Me.cboDefaultBestimmer.IsReadOnly = False
        Me.cboDefaultBestimmer.IsResetTextOnValidate = True
        Me.cboDefaultBestimmer.IsShowActiveBackColor = False
        Me.cboDefaultBestimmer.IsShowAllIfNone = True
        Me.cboDefaultBestimmer.IsShowAllIfOnlyOneLeft = False
        Me.cboDefaultBestimmer.IsShowInfoTextTooltip = False
        Me.cboDefaultBestimmer.IsShowListToolTips = True
        Me.cboDefaultBestimmer.IsShowReadOnlyBackColor = True
        Me.cboDefaultBestimmer.IsSorted = True
        Me.cboDefaultBestimmer.Label = "Beobachter"
        Me.cboDefaultBestimmer.LabelWidth = 80
        Me.cboDefaultBestimmer.ListTimerInterval = 200
        Me.cboDefaultBestimmer.ListToolTipsDelay = 1000
        Me.cboDefaultBestimmer.ListToolTipsPositionDelta_X = 10
        Me.cboDefaultBestimmer.ListToolTipsPositionDelta_Y = 24
        Me.cboDefaultBestimmer.Location = New System.Drawing.Point(285, 66)
        Me.cboDefaultBestimmer.Margin = New System.Windows.Forms.Padding(1)
        Me.cboDefaultBestimmer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDefaultBestimmer.Name = "cboDefaultBestimmer"
        Me.cboDefaultBestimmer.OnlySearchColumns = CType(resources.GetObject("cboDefaultBestimmer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultBestimmer.OwnerForm = Nothing
        Me.cboDefaultBestimmer.PopupMinimumWidth = 300
        Me.cboDefaultBestimmer.SearchInText = True
        Me.cboDefaultBestimmer.SearchInValueMember = True
        Me.cboDefaultBestimmer.SearchOnlyDisplayMember = False
        Me.cboDefaultBestimmer.SelectOnFocus = True
        Me.cboDefaultBestimmer.Size = New System.Drawing.Size(343, 24)
        Me.cboDefaultBestimmer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.cboDefaultBestimmer.SortedColumn = ""
        Me.cboDefaultBestimmer.TabIndex = 3
        Me.cboDefaultBestimmer.TagExt = Nothing
        Me.cboDefaultBestimmer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultBestimmer.TextBackColor = System.Drawing.Color.White
        Me.cboDefaultBestimmer.TextBorderColor = Nothing
        Me.cboDefaultBestimmer.TextColor = System.Drawing.Color.Black
        Me.cboDefaultBestimmer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDefaultBestimmer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboDefaultBestimmer.Ticks = CType(0, Long)
        Me.cboDefaultBestimmer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.cboDefaultBestimmer.Value = ""
        Me.cboDefaultBestimmer.ValueMember = ""
        Me.cboDefaultBestimmer.VisibleColumns = CType(resources.GetObject("cboDefaultBestimmer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.cboDefaultBestimmer.WatermarkText = ""
        '
        'chkDefaultBestimmer
        '
        Me.chkDefaultBestimmer.Location = New System.Drawing.Point(20, 67)
        Me.chkDefaultBestimmer.Name = "chkDefaultBestimmer"
        Me.chkDefaultBestimmer.Size = New System.Drawing.Size(232, 20)
        Me.chkDefaultBestimmer.TabIndex = 2
        Me.chkDefaultBestimmer.Values.Text = "Standardwert für Bestimmer eintragen"
        '
        'chkDefaultQuelle
        '
        Me.chkDefaultQuelle.Location = New System.Drawing.Point(20, 121)
        Me.chkDefaultQuelle.Name = "chkDefaultQuelle"
        Me.chkDefaultQuelle.Size = New System.Drawing.Size(209, 20)
        Me.chkDefaultQuelle.TabIndex = 6
        Me.chkDefaultQuelle.Values.Text = "Standardwert für Quelle eintragen"
        '
        'chkDefaultFlagService
        '
        Me.chkDefaultFlagService.Location = New System.Drawing.Point(20, 148)
        Me.chkDefaultFlagService.Name = "chkDefaultFlagService"
        Me.chkDefaultFlagService.Size = New System.Drawing.Size(261, 20)
        Me.chkDefaultFlagService.TabIndex = 8
        Me.chkDefaultFlagService.Values.Text = "Standardwert für Synchronisation eintragen"
        '
        'cboDefaultFlagService
        '
        Me.cboDefaultFlagService.AccessibleName = ""
        Me.cboDefaultFlagService.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboDefaultFlagService.AllowedChars = ""
        Me.cboDefaultFlagService.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDefaultFlagService.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDefaultFlagService.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDefaultFlagService.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboDefaultFlagService.ButtonImageUser = Nothing
        Me.cboDefaultFlagService.ButtonTabStop = False
        Me.cboDefaultFlagService.ButtonToolTip = ""
        Me.cboDefaultFlagService.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDefaultFlagService.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboDefaultFlagService.ContextMenuInt = Nothing
        Me.cboDefaultFlagService.DisplayMember = ""
        Me.cboDefaultFlagService.DisplayText = ""
        Me.cboDefaultFlagService.DropDownWidth = 80
        Me.cboDefaultFlagService.EingabeToolTip = ""
        Me.cboDefaultFlagService.Einheit = "Label1"
        Me.cboDefaultFlagService.EinheitWidth = 30
        Me.cboDefaultFlagService.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboDefaultFlagService.FileDialog_FilterIndex = 1
        Me.cboDefaultFlagService.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboDefaultFlagService.FileDialog_ShowNewFolderButton = True
        Me.cboDefaultFlagService.ForeColor = System.Drawing.Color.Coral
        Me.cboDefaultFlagService.IsButtonEnabled = True
        Me.cboDefaultFlagService.IsButtonVisible = False
        Me.cboDefaultFlagService.IsCheckForDistinctValues = True
        Me.cboDefaultFlagService.IsCheckForListItems = False
        Me.cboDefaultFlagService.IsDisableEvents = False
        Me.cboDefaultFlagService.IsEinheitVisible = False
        Me.cboDefaultFlagService.IsLabelBold = False
        Me.cboDefaultFlagService.IsLabelVisible = False
        Me.cboDefaultFlagService.IsMultiLine = False
        Me.cboDefaultFlagService.IsReadOnly = False
        Me.cboDefaultFlagService.IsShowActiveBackColor = False
        Me.cboDefaultFlagService.IsShowReadOnlyBackColor = True
        Me.cboDefaultFlagService.IsSorted = True
        Me.cboDefaultFlagService.IsUseAdjustWidthComboBox = True
        Me.cboDefaultFlagService.Label = ""
        Me.cboDefaultFlagService.LabelWidth = 120
        Me.cboDefaultFlagService.Location = New System.Drawing.Point(285, 148)
        Me.cboDefaultFlagService.Margin = New System.Windows.Forms.Padding(1)
        Me.cboDefaultFlagService.MaxLength = 0
        Me.cboDefaultFlagService.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDefaultFlagService.Name = "cboDefaultFlagService"
        Me.cboDefaultFlagService.OLEDBConnection = Nothing
        Me.cboDefaultFlagService.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDefaultFlagService.SelectOnFocus = True
        Me.cboDefaultFlagService.SelectSQL = ""
        Me.cboDefaultFlagService.Size = New System.Drawing.Size(343, 21)
        Me.cboDefaultFlagService.TabIndex = 9
        Me.cboDefaultFlagService.TagExt = Nothing
        Me.cboDefaultFlagService.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultFlagService.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDefaultFlagService.TextBackColor = System.Drawing.Color.White
        Me.cboDefaultFlagService.TextBorderColor = Nothing
        Me.cboDefaultFlagService.TextColor = System.Drawing.Color.Black
        Me.cboDefaultFlagService.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDefaultFlagService.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboDefaultFlagService.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboDefaultFlagService.Value = ""
        Me.cboDefaultFlagService.ValueMember = ""
        '
        'txtDefaultQuelle
        '
        Me.txtDefaultQuelle.AccessibleName = ""
        Me.txtDefaultQuelle.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDefaultQuelle.AllowedChars = ""
        Me.txtDefaultQuelle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultQuelle.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDefaultQuelle.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDefaultQuelle.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDefaultQuelle.ButtonImageUser = Nothing
        Me.txtDefaultQuelle.ButtonTabStop = False
        Me.txtDefaultQuelle.ButtonToolTip = ""
        Me.txtDefaultQuelle.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDefaultQuelle.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDefaultQuelle.ContextMenuInt = Nothing
        Me.txtDefaultQuelle.DisplayMember = ""
        Me.txtDefaultQuelle.DisplayText = ""
        Me.txtDefaultQuelle.DropDownWidth = 80
        Me.txtDefaultQuelle.EingabeToolTip = ""
        Me.txtDefaultQuelle.Einheit = "Label1"
        Me.txtDefaultQuelle.EinheitWidth = 30
        Me.txtDefaultQuelle.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDefaultQuelle.FileDialog_FilterIndex = 1
        Me.txtDefaultQuelle.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultQuelle.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultQuelle.ForeColor = System.Drawing.Color.Coral
        Me.txtDefaultQuelle.IsButtonEnabled = True
        Me.txtDefaultQuelle.IsButtonVisible = False
        Me.txtDefaultQuelle.IsCheckForDistinctValues = True
        Me.txtDefaultQuelle.IsCheckForListItems = False
        Me.txtDefaultQuelle.IsDisableEvents = False
        Me.txtDefaultQuelle.IsEinheitVisible = False
        Me.txtDefaultQuelle.IsLabelBold = False
        Me.txtDefaultQuelle.IsLabelVisible = False
        Me.txtDefaultQuelle.IsMultiLine = False
        Me.txtDefaultQuelle.IsReadOnly = False
        Me.txtDefaultQuelle.IsShowActiveBackColor = False
        Me.txtDefaultQuelle.IsShowReadOnlyBackColor = True
        Me.txtDefaultQuelle.IsSorted = True
        Me.txtDefaultQuelle.IsUseAdjustWidthComboBox = True
        Me.txtDefaultQuelle.Label = ""
        Me.txtDefaultQuelle.LabelWidth = 120
        Me.txtDefaultQuelle.Location = New System.Drawing.Point(285, 121)
        Me.txtDefaultQuelle.Margin = New System.Windows.Forms.Padding(1)
        Me.txtDefaultQuelle.MaxLength = 0
        Me.txtDefaultQuelle.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDefaultQuelle.Name = "txtDefaultQuelle"
        Me.txtDefaultQuelle.OLEDBConnection = Nothing
        Me.txtDefaultQuelle.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDefaultQuelle.SelectOnFocus = True
        Me.txtDefaultQuelle.SelectSQL = ""
        Me.txtDefaultQuelle.Size = New System.Drawing.Size(343, 21)
        Me.txtDefaultQuelle.TabIndex = 7
        Me.txtDefaultQuelle.TagExt = Nothing
        Me.txtDefaultQuelle.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDefaultQuelle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultQuelle.TextBackColor = System.Drawing.Color.White
        Me.txtDefaultQuelle.TextBorderColor = Nothing
        Me.txtDefaultQuelle.TextColor = System.Drawing.Color.Black
        Me.txtDefaultQuelle.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDefaultQuelle.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDefaultQuelle.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDefaultQuelle.Value = ""
        Me.txtDefaultQuelle.ValueMember = ""
        '
        'Header5
        '
        Me.Header5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header5.AutoSize = False
        Me.Header5.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header5.Location = New System.Drawing.Point(0, 621)
        Me.Header5.Name = "Header5"
        Me.Header5.Size = New System.Drawing.Size(661, 30)
        Me.Header5.TabIndex = 15
        Me.Header5.TabStop = False
        Me.Header5.Values.Description = ""
        Me.Header5.Values.Heading = "Auswahllisten"
        Me.Header5.Values.Image = Nothing
        '
        'cmdResetComboBoxLists
        '
        Me.cmdResetComboBoxLists.Location = New System.Drawing.Point(20, 657)
        Me.cmdResetComboBoxLists.Name = "cmdResetComboBoxLists"
        Me.cmdResetComboBoxLists.Size = New System.Drawing.Size(236, 25)
        Me.cmdResetComboBoxLists.TabIndex = 25
        Me.cmdResetComboBoxLists.Values.Text = "Auswahllisten zurücksetzen"
        '
        'txtMaxPictureWidth
        '
        Me.txtMaxPictureWidth.AccessibleName = ""
        Me.txtMaxPictureWidth.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMaxPictureWidth.AllowedChars = "0123456789"
        Me.txtMaxPictureWidth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaxPictureWidth.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMaxPictureWidth.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMaxPictureWidth.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMaxPictureWidth.ButtonImageUser = Nothing
        Me.txtMaxPictureWidth.ButtonTabStop = False
        Me.txtMaxPictureWidth.ButtonToolTip = ""
        Me.txtMaxPictureWidth.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMaxPictureWidth.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMaxPictureWidth.ContextMenuInt = Nothing
        Me.txtMaxPictureWidth.DisplayMember = ""
        Me.txtMaxPictureWidth.DisplayText = ""
        Me.txtMaxPictureWidth.DropDownWidth = 80
        Me.txtMaxPictureWidth.EingabeToolTip = ""
        Me.txtMaxPictureWidth.Einheit = "Label1"
        Me.txtMaxPictureWidth.EinheitWidth = 30
        Me.txtMaxPictureWidth.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMaxPictureWidth.FileDialog_FilterIndex = 1
        Me.txtMaxPictureWidth.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMaxPictureWidth.FileDialog_ShowNewFolderButton = True
        Me.txtMaxPictureWidth.ForeColor = System.Drawing.Color.Coral
        Me.txtMaxPictureWidth.IsButtonEnabled = True
        Me.txtMaxPictureWidth.IsButtonVisible = False
        Me.txtMaxPictureWidth.IsCheckForDistinctValues = True
        Me.txtMaxPictureWidth.IsCheckForListItems = False
        Me.txtMaxPictureWidth.IsDisableEvents = False
        Me.txtMaxPictureWidth.IsEinheitVisible = False
        Me.txtMaxPictureWidth.IsLabelBold = False
        Me.txtMaxPictureWidth.IsLabelVisible = False
        Me.txtMaxPictureWidth.IsMultiLine = False
        Me.txtMaxPictureWidth.IsReadOnly = False
        Me.txtMaxPictureWidth.IsShowActiveBackColor = False
        Me.txtMaxPictureWidth.IsShowReadOnlyBackColor = True
        Me.txtMaxPictureWidth.IsSorted = True
        Me.txtMaxPictureWidth.IsUseAdjustWidthComboBox = True
        Me.txtMaxPictureWidth.Label = ""
        Me.txtMaxPictureWidth.LabelWidth = 120
        Me.txtMaxPictureWidth.Location = New System.Drawing.Point(285, 260)
        Me.txtMaxPictureWidth.MaxLength = 4
        Me.txtMaxPictureWidth.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMaxPictureWidth.Name = "txtMaxPictureWidth"
        Me.txtMaxPictureWidth.OLEDBConnection = Nothing
        Me.txtMaxPictureWidth.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMaxPictureWidth.SelectOnFocus = True
        Me.txtMaxPictureWidth.SelectSQL = ""
        Me.txtMaxPictureWidth.Size = New System.Drawing.Size(343, 21)
        Me.txtMaxPictureWidth.TabIndex = 13
        Me.txtMaxPictureWidth.TagExt = Nothing
        Me.txtMaxPictureWidth.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMaxPictureWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaxPictureWidth.TextBackColor = System.Drawing.Color.White
        Me.txtMaxPictureWidth.TextBorderColor = Nothing
        Me.txtMaxPictureWidth.TextColor = System.Drawing.Color.Black
        Me.txtMaxPictureWidth.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMaxPictureWidth.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMaxPictureWidth.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMaxPictureWidth.Value = ""
        Me.txtMaxPictureWidth.ValueMember = ""
        '
        'txtMaxPictureHeight
        '
        Me.txtMaxPictureHeight.AccessibleName = ""
        Me.txtMaxPictureHeight.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMaxPictureHeight.AllowedChars = "0123456789"
        Me.txtMaxPictureHeight.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaxPictureHeight.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMaxPictureHeight.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMaxPictureHeight.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMaxPictureHeight.ButtonImageUser = Nothing
        Me.txtMaxPictureHeight.ButtonTabStop = False
        Me.txtMaxPictureHeight.ButtonToolTip = ""
        Me.txtMaxPictureHeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMaxPictureHeight.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMaxPictureHeight.ContextMenuInt = Nothing
        Me.txtMaxPictureHeight.DisplayMember = ""
        Me.txtMaxPictureHeight.DisplayText = ""
        Me.txtMaxPictureHeight.DropDownWidth = 80
        Me.txtMaxPictureHeight.EingabeToolTip = ""
        Me.txtMaxPictureHeight.Einheit = "Label1"
        Me.txtMaxPictureHeight.EinheitWidth = 30
        Me.txtMaxPictureHeight.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMaxPictureHeight.FileDialog_FilterIndex = 1
        Me.txtMaxPictureHeight.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMaxPictureHeight.FileDialog_ShowNewFolderButton = True
        Me.txtMaxPictureHeight.ForeColor = System.Drawing.Color.Coral
        Me.txtMaxPictureHeight.IsButtonEnabled = True
        Me.txtMaxPictureHeight.IsButtonVisible = False
        Me.txtMaxPictureHeight.IsCheckForDistinctValues = True
        Me.txtMaxPictureHeight.IsCheckForListItems = False
        Me.txtMaxPictureHeight.IsDisableEvents = False
        Me.txtMaxPictureHeight.IsEinheitVisible = False
        Me.txtMaxPictureHeight.IsLabelBold = False
        Me.txtMaxPictureHeight.IsLabelVisible = False
        Me.txtMaxPictureHeight.IsMultiLine = False
        Me.txtMaxPictureHeight.IsReadOnly = False
        Me.txtMaxPictureHeight.IsShowActiveBackColor = False
        Me.txtMaxPictureHeight.IsShowReadOnlyBackColor = True
        Me.txtMaxPictureHeight.IsSorted = True
        Me.txtMaxPictureHeight.IsUseAdjustWidthComboBox = True
        Me.txtMaxPictureHeight.Label = ""
        Me.txtMaxPictureHeight.LabelWidth = 120
        Me.txtMaxPictureHeight.Location = New System.Drawing.Point(285, 287)
        Me.txtMaxPictureHeight.MaxLength = 4
        Me.txtMaxPictureHeight.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMaxPictureHeight.Name = "txtMaxPictureHeight"
        Me.txtMaxPictureHeight.OLEDBConnection = Nothing
        Me.txtMaxPictureHeight.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMaxPictureHeight.SelectOnFocus = True
        Me.txtMaxPictureHeight.SelectSQL = ""
        Me.txtMaxPictureHeight.Size = New System.Drawing.Size(343, 21)
        Me.txtMaxPictureHeight.TabIndex = 15
        Me.txtMaxPictureHeight.TagExt = Nothing
        Me.txtMaxPictureHeight.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMaxPictureHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaxPictureHeight.TextBackColor = System.Drawing.Color.White
        Me.txtMaxPictureHeight.TextBorderColor = Nothing
        Me.txtMaxPictureHeight.TextColor = System.Drawing.Color.Black
        Me.txtMaxPictureHeight.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMaxPictureHeight.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMaxPictureHeight.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMaxPictureHeight.Value = ""
        Me.txtMaxPictureHeight.ValueMember = ""
        '
        'cboPictureFormat
        '
        Me.cboPictureFormat.AccessibleName = ""
        Me.cboPictureFormat.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboPictureFormat.AllowedChars = ""
        Me.cboPictureFormat.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPictureFormat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboPictureFormat.BackGroundColor = System.Drawing.Color.Empty
        Me.cboPictureFormat.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboPictureFormat.ButtonImageUser = Nothing
        Me.cboPictureFormat.ButtonTabStop = False
        Me.cboPictureFormat.ButtonToolTip = ""
        Me.cboPictureFormat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboPictureFormat.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboPictureFormat.ContextMenuInt = Nothing
        Me.cboPictureFormat.DisplayMember = ""
        Me.cboPictureFormat.DisplayText = ""
        Me.cboPictureFormat.DropDownWidth = 80
        Me.cboPictureFormat.EingabeToolTip = ""
        Me.cboPictureFormat.Einheit = "Label1"
        Me.cboPictureFormat.EinheitWidth = 30
        Me.cboPictureFormat.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboPictureFormat.FileDialog_FilterIndex = 1
        Me.cboPictureFormat.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboPictureFormat.FileDialog_ShowNewFolderButton = True
        Me.cboPictureFormat.ForeColor = System.Drawing.Color.Coral
        Me.cboPictureFormat.IsButtonEnabled = True
        Me.cboPictureFormat.IsButtonVisible = False
        Me.cboPictureFormat.IsCheckForDistinctValues = True
        Me.cboPictureFormat.IsCheckForListItems = False
        Me.cboPictureFormat.IsDisableEvents = False
        Me.cboPictureFormat.IsEinheitVisible = False
        Me.cboPictureFormat.IsLabelBold = False
        Me.cboPictureFormat.IsLabelVisible = False
        Me.cboPictureFormat.IsMultiLine = False
        Me.cboPictureFormat.IsReadOnly = False
        Me.cboPictureFormat.IsShowActiveBackColor = False
        Me.cboPictureFormat.IsShowReadOnlyBackColor = True
        Me.cboPictureFormat.IsSorted = True
        Me.cboPictureFormat.IsUseAdjustWidthComboBox = True
        Me.cboPictureFormat.Label = ""
        Me.cboPictureFormat.LabelWidth = 120
        Me.cboPictureFormat.Location = New System.Drawing.Point(285, 314)
        Me.cboPictureFormat.MaxLength = 0
        Me.cboPictureFormat.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboPictureFormat.Name = "cboPictureFormat"
        Me.cboPictureFormat.OLEDBConnection = Nothing
        Me.cboPictureFormat.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboPictureFormat.SelectOnFocus = True
        Me.cboPictureFormat.SelectSQL = ""
        Me.cboPictureFormat.Size = New System.Drawing.Size(343, 21)
        Me.cboPictureFormat.TabIndex = 17
        Me.cboPictureFormat.TagExt = Nothing
        Me.cboPictureFormat.TextActiveBackColor = System.Drawing.Color.White
        Me.cboPictureFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboPictureFormat.TextBackColor = System.Drawing.Color.White
        Me.cboPictureFormat.TextBorderColor = Nothing
        Me.cboPictureFormat.TextColor = System.Drawing.Color.Black
        Me.cboPictureFormat.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboPictureFormat.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboPictureFormat.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboPictureFormat.Value = ""
        Me.cboPictureFormat.ValueMember = ""
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(20, 261)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(207, 20)
        Me.KryptonLabel1.TabIndex = 12
        Me.KryptonLabel1.Values.Text = "Maximale Bildbreite für Bilder (Pixel)"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(20, 288)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(203, 20)
        Me.KryptonLabel2.TabIndex = 14
        Me.KryptonLabel2.Values.Text = "Maximale Bildhöhe für Bilder (Pixel)"
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(20, 315)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(121, 20)
        Me.KryptonLabel3.TabIndex = 16
        Me.KryptonLabel3.Values.Text = "Standard-Bildformat"
        '
        'Header6
        '
        Me.Header6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header6.AutoSize = False
        Me.Header6.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header6.Location = New System.Drawing.Point(0, 393)
        Me.Header6.Name = "Header6"
        Me.Header6.Size = New System.Drawing.Size(661, 30)
        Me.Header6.TabIndex = 23
        Me.Header6.TabStop = False
        Me.Header6.Values.Description = ""
        Me.Header6.Values.Heading = "Shape-Datei Information"
        Me.Header6.Values.Image = Nothing
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AccessibleName = "Label1"
        Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeFile.ButtonImageUser = Nothing
        Me.txtShapeFile.ButtonTabStop = False
        Me.txtShapeFile.ButtonToolTip = ""
        Me.txtShapeFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtShapeFile.ContextMenuInt = Nothing
        Me.txtShapeFile.DisplayMember = ""
        Me.txtShapeFile.DisplayText = ""
        Me.txtShapeFile.DropDownWidth = 80
        Me.txtShapeFile.EingabeToolTip = ""
        Me.txtShapeFile.Einheit = "Label1"
        Me.txtShapeFile.EinheitWidth = 30
        Me.txtShapeFile.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeFile.FileDialog_FilterIndex = 1
        Me.txtShapeFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeFile.FileDialog_ShowNewFolderButton = True
        Me.txtShapeFile.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeFile.IsButtonEnabled = True
        Me.txtShapeFile.IsButtonVisible = True
        Me.txtShapeFile.IsCheckForDistinctValues = True
        Me.txtShapeFile.IsCheckForListItems = False
        Me.txtShapeFile.IsDisableEvents = False
        Me.txtShapeFile.IsEinheitVisible = False
        Me.txtShapeFile.IsLabelBold = False
        Me.txtShapeFile.IsLabelVisible = False
        Me.txtShapeFile.IsMultiLine = False
        Me.txtShapeFile.IsReadOnly = False
        Me.txtShapeFile.IsShowActiveBackColor = False
        Me.txtShapeFile.IsShowReadOnlyBackColor = True
        Me.txtShapeFile.IsSorted = True
        Me.txtShapeFile.IsUseAdjustWidthComboBox = True
        Me.txtShapeFile.Label = "Label1"
        Me.txtShapeFile.LabelWidth = 120
        Me.txtShapeFile.Location = New System.Drawing.Point(285, 429)
        Me.txtShapeFile.MaxLength = 32767
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(343, 21)
        Me.txtShapeFile.TabIndex = 19
        Me.txtShapeFile.TagExt = Nothing
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextBorderColor = Nothing
        Me.txtShapeFile.TextColor = System.Drawing.Color.Black
        Me.txtShapeFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeFile.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(20, 430)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(126, 20)
        Me.KryptonLabel4.TabIndex = 18
        Me.KryptonLabel4.Values.Text = "Polygon Shape-Datei"
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(20, 457)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(139, 20)
        Me.KryptonLabel5.TabIndex = 20
        Me.KryptonLabel5.Values.Text = "Shape-Information Feld"
        '
        'cboShapeField
        '
        Me.cboShapeField.AccessibleName = ""
        Me.cboShapeField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeField.AllowedChars = ""
        Me.cboShapeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField.ButtonImageUser = Nothing
        Me.cboShapeField.ButtonTabStop = False
        Me.cboShapeField.ButtonToolTip = ""
        Me.cboShapeField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField.ContextMenuInt = Nothing
        Me.cboShapeField.DisplayMember = ""
        Me.cboShapeField.DisplayText = ""
        Me.cboShapeField.DropDownWidth = 80
        Me.cboShapeField.EingabeToolTip = ""
        Me.cboShapeField.Einheit = "Label1"
        Me.cboShapeField.EinheitWidth = 30
        Me.cboShapeField.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeField.FileDialog_FilterIndex = 1
        Me.cboShapeField.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeField.FileDialog_ShowNewFolderButton = True
        Me.cboShapeField.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField.IsButtonEnabled = True
        Me.cboShapeField.IsButtonVisible = False
        Me.cboShapeField.IsCheckForDistinctValues = True
        Me.cboShapeField.IsCheckForListItems = False
        Me.cboShapeField.IsDisableEvents = False
        Me.cboShapeField.IsEinheitVisible = False
        Me.cboShapeField.IsLabelBold = False
        Me.cboShapeField.IsLabelVisible = False
        Me.cboShapeField.IsMultiLine = False
        Me.cboShapeField.IsReadOnly = False
        Me.cboShapeField.IsShowActiveBackColor = False
        Me.cboShapeField.IsShowReadOnlyBackColor = True
        Me.cboShapeField.IsSorted = True
        Me.cboShapeField.IsUseAdjustWidthComboBox = True
        Me.cboShapeField.Label = ""
        Me.cboShapeField.LabelWidth = 120
        Me.cboShapeField.Location = New System.Drawing.Point(285, 456)
        Me.cboShapeField.MaxLength = 0
        Me.cboShapeField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField.Name = "cboShapeField"
        Me.cboShapeField.OLEDBConnection = Nothing
        Me.cboShapeField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField.SelectOnFocus = True
        Me.cboShapeField.SelectSQL = ""
        Me.cboShapeField.Size = New System.Drawing.Size(343, 21)
        Me.cboShapeField.TabIndex = 21
        Me.cboShapeField.TagExt = Nothing
        Me.cboShapeField.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField.TextBorderColor = Nothing
        Me.cboShapeField.TextColor = System.Drawing.Color.Black
        Me.cboShapeField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboShapeField.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboShapeField.Value = ""
        Me.cboShapeField.ValueMember = ""
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(20, 484)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(207, 20)
        Me.KryptonLabel6.TabIndex = 22
        Me.KryptonLabel6.Values.Text = "Shape-Information als Standardwert"
        '
        'cboShapeInfoStandardField
        '
        Me.cboShapeInfoStandardField.AccessibleName = ""
        Me.cboShapeInfoStandardField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeInfoStandardField.AllowedChars = ""
        Me.cboShapeInfoStandardField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeInfoStandardField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeInfoStandardField.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeInfoStandardField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeInfoStandardField.ButtonImageUser = Nothing
        Me.cboShapeInfoStandardField.ButtonTabStop = False
        Me.cboShapeInfoStandardField.ButtonToolTip = ""
        Me.cboShapeInfoStandardField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeInfoStandardField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeInfoStandardField.ContextMenuInt = Nothing
        Me.cboShapeInfoStandardField.DisplayMember = ""
        Me.cboShapeInfoStandardField.DisplayText = ""
        Me.cboShapeInfoStandardField.DropDownWidth = 80
        Me.cboShapeInfoStandardField.EingabeToolTip = ""
        Me.cboShapeInfoStandardField.Einheit = "Label1"
        Me.cboShapeInfoStandardField.EinheitWidth = 30
        Me.cboShapeInfoStandardField.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeInfoStandardField.FileDialog_FilterIndex = 1
        Me.cboShapeInfoStandardField.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeInfoStandardField.FileDialog_ShowNewFolderButton = True
        Me.cboShapeInfoStandardField.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeInfoStandardField.IsButtonEnabled = True
        Me.cboShapeInfoStandardField.IsButtonVisible = False
        Me.cboShapeInfoStandardField.IsCheckForDistinctValues = True
        Me.cboShapeInfoStandardField.IsCheckForListItems = False
        Me.cboShapeInfoStandardField.IsDisableEvents = False
        Me.cboShapeInfoStandardField.IsEinheitVisible = False
        Me.cboShapeInfoStandardField.IsLabelBold = False
        Me.cboShapeInfoStandardField.IsLabelVisible = False
        Me.cboShapeInfoStandardField.IsMultiLine = False
        Me.cboShapeInfoStandardField.IsReadOnly = False
        Me.cboShapeInfoStandardField.IsShowActiveBackColor = False
        Me.cboShapeInfoStandardField.IsShowReadOnlyBackColor = True
        Me.cboShapeInfoStandardField.IsSorted = True
        Me.cboShapeInfoStandardField.IsUseAdjustWidthComboBox = True
        Me.cboShapeInfoStandardField.Label = ""
        Me.cboShapeInfoStandardField.LabelWidth = 120
        Me.cboShapeInfoStandardField.Location = New System.Drawing.Point(285, 483)
        Me.cboShapeInfoStandardField.MaxLength = 0
        Me.cboShapeInfoStandardField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeInfoStandardField.Name = "cboShapeInfoStandardField"
        Me.cboShapeInfoStandardField.OLEDBConnection = Nothing
        Me.cboShapeInfoStandardField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeInfoStandardField.SelectOnFocus = True
        Me.cboShapeInfoStandardField.SelectSQL = ""
        Me.cboShapeInfoStandardField.Size = New System.Drawing.Size(343, 21)
        Me.cboShapeInfoStandardField.TabIndex = 23
        Me.cboShapeInfoStandardField.TagExt = Nothing
        Me.cboShapeInfoStandardField.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeInfoStandardField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeInfoStandardField.TextBackColor = System.Drawing.Color.White
        Me.cboShapeInfoStandardField.TextBorderColor = Nothing
        Me.cboShapeInfoStandardField.TextColor = System.Drawing.Color.Black
        Me.cboShapeInfoStandardField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboShapeInfoStandardField.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeInfoStandardField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboShapeInfoStandardField.Value = ""
        Me.cboShapeInfoStandardField.ValueMember = ""
        '
        'PanelMain
        '
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.Controls.Add(Me.GroupPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(665, 698)
        Me.PanelMain.TabIndex = 26
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkSyncFilesInBackground)
        Me.GroupPanel.Controls.Add(Me.Header3)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Controls.Add(Me.chkDefaultBeobachter)
        Me.GroupPanel.Controls.Add(Me.chkDefaultHerkunft)
        Me.GroupPanel.Controls.Add(Me.Header4)
        Me.GroupPanel.Controls.Add(Me.lblPfade)
        Me.GroupPanel.Controls.Add(Me.cmdResetMsg)
        Me.GroupPanel.Controls.Add(Me.txtPfad)
        Me.GroupPanel.Controls.Add(Me.cboDefaultBeobachter)
        Me.GroupPanel.Controls.Add(Me.cboDefaultHerkunft)
        Me.GroupPanel.Controls.Add(Me.chkDefaultBestimmer)
        Me.GroupPanel.Controls.Add(Me.cboDefaultBestimmer)
        Me.GroupPanel.Controls.Add(Me.chkDefaultQuelle)
        Me.GroupPanel.Controls.Add(Me.chkDefaultFlagService)
        Me.GroupPanel.Controls.Add(Me.cboDefaultFlagService)
        Me.GroupPanel.Controls.Add(Me.txtDefaultQuelle)
        Me.GroupPanel.Controls.Add(Me.Header5)
        Me.GroupPanel.Controls.Add(Me.cmdResetComboBoxLists)
        Me.GroupPanel.Controls.Add(Me.txtMaxPictureWidth)
        Me.GroupPanel.Controls.Add(Me.txtMaxPictureHeight)
        Me.GroupPanel.Controls.Add(Me.cboPictureFormat)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel1)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel2)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel3)
        Me.GroupPanel.Controls.Add(Me.Header6)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel4)
        Me.GroupPanel.Controls.Add(Me.txtShapeFile)
        Me.GroupPanel.Controls.Add(Me.cboShapeField)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel5)
        Me.GroupPanel.Controls.Add(Me.cboShapeInfoStandardField)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel6)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(664, 693)
        Me.GroupPanel.TabIndex = 27
        '
        'chkSyncFilesInBackground
        '
        Me.chkSyncFilesInBackground.Location = New System.Drawing.Point(20, 341)
        Me.chkSyncFilesInBackground.Name = "chkSyncFilesInBackground"
        Me.chkSyncFilesInBackground.Size = New System.Drawing.Size(447, 20)
        Me.chkSyncFilesInBackground.TabIndex = 18
        Me.chkSyncFilesInBackground.Values.Text = "Bilder und Dokumente im Hintergrund automatisch hoch- bzw. herunterladen"
        '
        'ctlActions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlActions"
        Me.Size = New System.Drawing.Size(665, 698)
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkDefaultHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDefaultBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblPfade As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdResetMsg As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtPfad As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboDefaultBeobachter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cboDefaultHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cboDefaultBestimmer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents chkDefaultBestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDefaultQuelle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDefaultFlagService As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboDefaultFlagService As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDefaultQuelle As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdResetComboBoxLists As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtMaxPictureWidth As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMaxPictureHeight As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboPictureFormat As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Header6 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboShapeField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboShapeInfoStandardField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents chkSyncFilesInBackground As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
