Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlActions
    Inherits System.Windows.Forms.UserControl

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlActions))
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkDefaultHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDefaultBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.lblPfade = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmdResetMsg = New KryptonButton()
        Me.txtPfad = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.KryptonManager = New KryptonManager(Me.components)
        Me.cboDefaultBeobachter = New NORNERIO.Standard.Controls.FilterTextBoxStyle()
        Me.cboDefaultHerkunft = New NORNERIO.Standard.Controls.FilterTextBoxStyle()
        Me.cboDefaultBestimmer = New NORNERIO.Standard.Controls.FilterTextBoxStyle()
        Me.chkDefaultBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDefaultQuelle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDefaultFlagService = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboDefaultFlagService = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtDefaultQuelle = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Header5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdResetComboBoxLists = New KryptonButton()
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
        Me.Header3.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header3.Size = New System.Drawing.Size(661, 30)
        Me.Header3.TabIndex = 8
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Verzeichnisse"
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
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header1.Size = New System.Drawing.Size(661, 30)
        Me.Header1.TabIndex = 0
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
        Me.Header4.Location = New System.Drawing.Point(0, 284)
        Me.Header4.Name = "Header4"
        Me.Header4.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header4.Size = New System.Drawing.Size(661, 30)
        Me.Header4.TabIndex = 11
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "Programmmeldungen"
        Me.Header4.Values.Image = Nothing
        '
        'lblPfade
        '
        Me.lblPfade.Location = New System.Drawing.Point(20, 233)
        Me.lblPfade.Name = "lblPfade"
        Me.lblPfade.Size = New System.Drawing.Size(217, 20)
        Me.lblPfade.TabIndex = 12
        Me.lblPfade.Values.Text = "Verzeichnis für Bilder und Dokumente"
        '
        'cmdResetMsg
        '
        Me.cmdResetMsg.Location = New System.Drawing.Point(20, 320)
        Me.cmdResetMsg.Name = "cmdResetMsg"
        Me.cmdResetMsg.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalOffice2003
        Me.cmdResetMsg.Size = New System.Drawing.Size(236, 25)
        Me.cmdResetMsg.TabIndex = 14
        Me.cmdResetMsg.Values.Text = "Meldungen zurücksetzen"
        '
        'txtPfad
        '
        Me.txtPfad.AllowedChars = ""
        Me.txtPfad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPfad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPfad.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPfad.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.ThreeLines
        Me.txtPfad.ButtonTabStop = False
        Me.txtPfad.ButtonToolTip = ""
        Me.txtPfad.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.UseCheckedItem
        Me.txtPfad.ContextMenuInt = Nothing
        Me.txtPfad.Datasource = Nothing
        Me.txtPfad.DisplayMember = ""
        Me.txtPfad.DisplayText = ""
        Me.txtPfad.EingabeToolTip = ""
        Me.txtPfad.ForeColor = System.Drawing.Color.Coral
        Me.txtPfad.IsButtonEnabled = True
        Me.txtPfad.IsButtonVisible = True
        Me.txtPfad.IsCheckForDistinctValues = True
        Me.txtPfad.IsCheckForListItems = False
        Me.txtPfad.IsLabelBold = False
        Me.txtPfad.IsLabelVisible = False
        Me.txtPfad.IsMultiLine = False
        Me.txtPfad.IsReadOnly = False
        Me.txtPfad.IsShowActiveBackColor = False
        Me.txtPfad.IsSorted = True
        Me.txtPfad.Label = "Label1"
        Me.txtPfad.LabelWidth = 120
        Me.txtPfad.Location = New System.Drawing.Point(285, 233)
        Me.txtPfad.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPfad.MaxLength = 32767
        Me.txtPfad.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPfad.Name = "txtPfad"
        Me.txtPfad.OLEDBConnection = Nothing
        Me.txtPfad.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPfad.SelectOnFocus = True
        Me.txtPfad.SelectSQL = ""
        Me.txtPfad.Size = New System.Drawing.Size(343, 21)
        Me.txtPfad.TabIndex = 13
        Me.txtPfad.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPfad.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPfad.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtPfad.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Web
        Me.txtPfad.UseSystemPasswortChar = False
        Me.txtPfad.Value = ""
        Me.txtPfad.ValueMember = ""
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalOffice2003
        '
        'cboDefaultBeobachter
        '
        Me.cboDefaultBeobachter.ButtonTabStop = False
        Me.cboDefaultBeobachter.ButtonToolTip = "Beobachter suchen..."
        Me.cboDefaultBeobachter.DataTable = Nothing
        Me.cboDefaultBeobachter.DisplayMember = ""
        Me.cboDefaultBeobachter.IsButtonEnabled = True
        Me.cboDefaultBeobachter.IsLabelBold = False
        Me.cboDefaultBeobachter.IsLabelVisible = False
        Me.cboDefaultBeobachter.IsReadOnly = False
        Me.cboDefaultBeobachter.IsResetTextOnValidate = True
        Me.cboDefaultBeobachter.IsShowActiveBackColor = False
        Me.cboDefaultBeobachter.IsShowAllIfOnlyOneLeft = False
        Me.cboDefaultBeobachter.IsShowListToolTips = True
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
        Me.cboDefaultBeobachter.OpenPopupIfNoneLeft = True
        Me.cboDefaultBeobachter.OwnerForm = Nothing
        Me.cboDefaultBeobachter.PopupMinimumWidth = 300
        Me.cboDefaultBeobachter.SelectOnFocus = True
        Me.cboDefaultBeobachter.Size = New System.Drawing.Size(343, 21)
        Me.cboDefaultBeobachter.TabIndex = 1
        Me.cboDefaultBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultBeobachter.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cboDefaultBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.Web
        Me.cboDefaultBeobachter.Value = ""
        Me.cboDefaultBeobachter.VisibleColumns = CType(resources.GetObject("cboDefaultBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboDefaultHerkunft
        '
        Me.cboDefaultHerkunft.ButtonTabStop = False
        Me.cboDefaultHerkunft.ButtonToolTip = "Beobachter suchen..."
        Me.cboDefaultHerkunft.DataTable = Nothing
        Me.cboDefaultHerkunft.DisplayMember = ""
        Me.cboDefaultHerkunft.IsButtonEnabled = True
        Me.cboDefaultHerkunft.IsLabelBold = False
        Me.cboDefaultHerkunft.IsLabelVisible = False
        Me.cboDefaultHerkunft.IsReadOnly = False
        Me.cboDefaultHerkunft.IsResetTextOnValidate = True
        Me.cboDefaultHerkunft.IsShowActiveBackColor = False
        Me.cboDefaultHerkunft.IsShowAllIfOnlyOneLeft = False
        Me.cboDefaultHerkunft.IsShowListToolTips = True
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
        Me.cboDefaultHerkunft.OpenPopupIfNoneLeft = True
        Me.cboDefaultHerkunft.OwnerForm = Nothing
        Me.cboDefaultHerkunft.PopupMinimumWidth = 300
        Me.cboDefaultHerkunft.SelectOnFocus = True
        Me.cboDefaultHerkunft.Size = New System.Drawing.Size(343, 21)
        Me.cboDefaultHerkunft.TabIndex = 5
        Me.cboDefaultHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultHerkunft.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cboDefaultHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.Web
        Me.cboDefaultHerkunft.Value = ""
        Me.cboDefaultHerkunft.VisibleColumns = CType(resources.GetObject("cboDefaultHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboDefaultBestimmer
        '
        Me.cboDefaultBestimmer.ButtonTabStop = False
        Me.cboDefaultBestimmer.ButtonToolTip = "Beobachter suchen..."
        Me.cboDefaultBestimmer.DataTable = Nothing
        Me.cboDefaultBestimmer.DisplayMember = ""
        Me.cboDefaultBestimmer.IsButtonEnabled = True
        Me.cboDefaultBestimmer.IsLabelBold = False
        Me.cboDefaultBestimmer.IsLabelVisible = False
        Me.cboDefaultBestimmer.IsReadOnly = False
        Me.cboDefaultBestimmer.IsResetTextOnValidate = True
        Me.cboDefaultBestimmer.IsShowActiveBackColor = False
        Me.cboDefaultBestimmer.IsShowAllIfOnlyOneLeft = False
        Me.cboDefaultBestimmer.IsShowListToolTips = True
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
        Me.cboDefaultBestimmer.OpenPopupIfNoneLeft = True
        Me.cboDefaultBestimmer.OwnerForm = Nothing
        Me.cboDefaultBestimmer.PopupMinimumWidth = 300
        Me.cboDefaultBestimmer.SelectOnFocus = True
        Me.cboDefaultBestimmer.Size = New System.Drawing.Size(343, 21)
        Me.cboDefaultBestimmer.TabIndex = 3
        Me.cboDefaultBestimmer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultBestimmer.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cboDefaultBestimmer.Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.Web
        Me.cboDefaultBestimmer.Value = ""
        Me.cboDefaultBestimmer.VisibleColumns = CType(resources.GetObject("cboDefaultBestimmer.VisibleColumns"), System.Collections.Generic.List(Of String))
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
        Me.cboDefaultFlagService.AllowedChars = ""
        Me.cboDefaultFlagService.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDefaultFlagService.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDefaultFlagService.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDefaultFlagService.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.ThreeLines
        Me.cboDefaultFlagService.ButtonTabStop = False
        Me.cboDefaultFlagService.ButtonToolTip = ""
        Me.cboDefaultFlagService.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.UseCheckedItem
        Me.cboDefaultFlagService.ContextMenuInt = Nothing
        Me.cboDefaultFlagService.Datasource = Nothing
        Me.cboDefaultFlagService.DisplayMember = ""
        Me.cboDefaultFlagService.DisplayText = ""
        Me.cboDefaultFlagService.EingabeToolTip = ""
        Me.cboDefaultFlagService.ForeColor = System.Drawing.Color.Coral
        Me.cboDefaultFlagService.IsButtonEnabled = True
        Me.cboDefaultFlagService.IsButtonVisible = False
        Me.cboDefaultFlagService.IsCheckForDistinctValues = True
        Me.cboDefaultFlagService.IsCheckForListItems = False
        Me.cboDefaultFlagService.IsLabelBold = False
        Me.cboDefaultFlagService.IsLabelVisible = False
        Me.cboDefaultFlagService.IsMultiLine = False
        Me.cboDefaultFlagService.IsReadOnly = False
        Me.cboDefaultFlagService.IsShowActiveBackColor = False
        Me.cboDefaultFlagService.IsSorted = True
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
        Me.cboDefaultFlagService.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultFlagService.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDefaultFlagService.TextBackColor = System.Drawing.Color.White
        Me.cboDefaultFlagService.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.ListFree
        Me.cboDefaultFlagService.UseSystemPasswortChar = False
        Me.cboDefaultFlagService.Value = ""
        Me.cboDefaultFlagService.ValueMember = ""
        '
        'txtDefaultQuelle
        '
        Me.txtDefaultQuelle.AllowedChars = ""
        Me.txtDefaultQuelle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultQuelle.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDefaultQuelle.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDefaultQuelle.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.ThreeLines
        Me.txtDefaultQuelle.ButtonTabStop = False
        Me.txtDefaultQuelle.ButtonToolTip = ""
        Me.txtDefaultQuelle.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.UseCheckedItem
        Me.txtDefaultQuelle.ContextMenuInt = Nothing
        Me.txtDefaultQuelle.Datasource = Nothing
        Me.txtDefaultQuelle.DisplayMember = ""
        Me.txtDefaultQuelle.DisplayText = ""
        Me.txtDefaultQuelle.EingabeToolTip = ""
        Me.txtDefaultQuelle.ForeColor = System.Drawing.Color.Coral
        Me.txtDefaultQuelle.IsButtonEnabled = True
        Me.txtDefaultQuelle.IsButtonVisible = False
        Me.txtDefaultQuelle.IsCheckForDistinctValues = True
        Me.txtDefaultQuelle.IsCheckForListItems = False
        Me.txtDefaultQuelle.IsLabelBold = False
        Me.txtDefaultQuelle.IsLabelVisible = False
        Me.txtDefaultQuelle.IsMultiLine = False
        Me.txtDefaultQuelle.IsReadOnly = False
        Me.txtDefaultQuelle.IsShowActiveBackColor = False
        Me.txtDefaultQuelle.IsSorted = True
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
        Me.txtDefaultQuelle.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDefaultQuelle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultQuelle.TextBackColor = System.Drawing.Color.White
        Me.txtDefaultQuelle.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Web
        Me.txtDefaultQuelle.UseSystemPasswortChar = False
        Me.txtDefaultQuelle.Value = ""
        Me.txtDefaultQuelle.ValueMember = ""
        '
        'Header5
        '
        Me.Header5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header5.AutoSize = False
        Me.Header5.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header5.Location = New System.Drawing.Point(0, 368)
        Me.Header5.Name = "Header5"
        Me.Header5.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header5.Size = New System.Drawing.Size(661, 30)
        Me.Header5.TabIndex = 15
        Me.Header5.Values.Description = ""
        Me.Header5.Values.Heading = "Auswahllisten"
        Me.Header5.Values.Image = Nothing
        '
        'cmdResetComboBoxLists
        '
        Me.cmdResetComboBoxLists.Location = New System.Drawing.Point(20, 404)
        Me.cmdResetComboBoxLists.Name = "cmdResetComboBoxLists"
        Me.cmdResetComboBoxLists.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalOffice2003
        Me.cmdResetComboBoxLists.Size = New System.Drawing.Size(236, 25)
        Me.cmdResetComboBoxLists.TabIndex = 16
        Me.cmdResetComboBoxLists.Values.Text = "Auswahllisten zurücksetzen"
        '
        'ctlActions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.cmdResetComboBoxLists)
        Me.Controls.Add(Me.Header5)
        Me.Controls.Add(Me.txtDefaultQuelle)
        Me.Controls.Add(Me.cboDefaultFlagService)
        Me.Controls.Add(Me.chkDefaultFlagService)
        Me.Controls.Add(Me.chkDefaultQuelle)
        Me.Controls.Add(Me.cboDefaultBestimmer)
        Me.Controls.Add(Me.chkDefaultBestimmer)
        Me.Controls.Add(Me.cboDefaultHerkunft)
        Me.Controls.Add(Me.cboDefaultBeobachter)
        Me.Controls.Add(Me.txtPfad)
        Me.Controls.Add(Me.cmdResetMsg)
        Me.Controls.Add(Me.lblPfade)
        Me.Controls.Add(Me.Header4)
        Me.Controls.Add(Me.chkDefaultHerkunft)
        Me.Controls.Add(Me.chkDefaultBeobachter)
        Me.Controls.Add(Me.Header1)
        Me.Controls.Add(Me.Header3)
        Me.Name = "ctlActions"
        Me.Size = New System.Drawing.Size(661, 451)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkDefaultHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDefaultBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblPfade As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdResetMsg As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtPfad As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents cboDefaultBeobachter As NORNERIO.Standard.Controls.FilterTextBoxStyle
    Friend WithEvents cboDefaultHerkunft As NORNERIO.Standard.Controls.FilterTextBoxStyle
    Friend WithEvents cboDefaultBestimmer As NORNERIO.Standard.Controls.FilterTextBoxStyle
    Friend WithEvents chkDefaultBestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDefaultQuelle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDefaultFlagService As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboDefaultFlagService As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtDefaultQuelle As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents Header5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdResetComboBoxLists As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
