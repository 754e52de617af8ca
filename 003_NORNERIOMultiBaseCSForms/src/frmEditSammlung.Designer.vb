<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditSammlung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditSammlung))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkIsVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtSammlung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGUIDSammlung = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdOffiziell = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.FilterTextBox()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 237)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(534, 38)
        Me.FormFooter.TabIndex = 4
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtSynchronisation)
        Me.KryptonPanel1.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanel1.Controls.Add(Me.chkIsVisible)
        Me.KryptonPanel1.Controls.Add(Me.txtSammlung)
        Me.KryptonPanel1.Controls.Add(Me.txtGUIDSammlung)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.KryptonPanel1.Size = New System.Drawing.Size(534, 206)
        Me.KryptonPanel1.TabIndex = 5
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "Label1"
        Me.txtBemerkung.EinheitWidth = 30
        Me.txtBemerkung.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkung.IsButtonEnabled = True
        Me.txtBemerkung.IsButtonVisible = False
        Me.txtBemerkung.IsCheckForDistinctValues = True
        Me.txtBemerkung.IsCheckForListItems = False
        Me.txtBemerkung.IsDisableEvents = False
        Me.txtBemerkung.IsEinheitVisible = False
        Me.txtBemerkung.IsLabelBold = False
        Me.txtBemerkung.IsLabelVisible = True
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(3, 60)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(519, 112)
        Me.txtBemerkung.TabIndex = 3
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'chkIsVisible
        '
        Me.chkIsVisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsVisible.Location = New System.Drawing.Point(454, 7)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Size = New System.Drawing.Size(68, 20)
        Me.chkIsVisible.TabIndex = 1
        Me.chkIsVisible.Values.Text = "Sichtbar"
        '
        'txtSammlung
        '
        Me.txtSammlung.AllowedChars = ""
        Me.txtSammlung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSammlung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSammlung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSammlung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSammlung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSammlung.ButtonTabStop = False
        Me.txtSammlung.ButtonToolTip = ""
        Me.txtSammlung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSammlung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSammlung.ContextMenuInt = Nothing
        Me.txtSammlung.DisplayMember = ""
        Me.txtSammlung.DisplayText = ""
        Me.txtSammlung.EingabeToolTip = ""
        Me.txtSammlung.Einheit = "Label1"
        Me.txtSammlung.EinheitWidth = 30
        Me.txtSammlung.ForeColor = System.Drawing.Color.Coral
        Me.txtSammlung.IsButtonEnabled = True
        Me.txtSammlung.IsButtonVisible = False
        Me.txtSammlung.IsCheckForDistinctValues = True
        Me.txtSammlung.IsCheckForListItems = False
        Me.txtSammlung.IsDisableEvents = False
        Me.txtSammlung.IsEinheitVisible = False
        Me.txtSammlung.IsLabelBold = True
        Me.txtSammlung.IsLabelVisible = True
        Me.txtSammlung.IsMultiLine = False
        Me.txtSammlung.IsReadOnly = False
        Me.txtSammlung.IsShowActiveBackColor = False
        Me.txtSammlung.IsSorted = True
        Me.txtSammlung.Label = "Sammlung"
        Me.txtSammlung.LabelWidth = 150
        Me.txtSammlung.Location = New System.Drawing.Point(3, 33)
        Me.txtSammlung.MaxLength = 32767
        Me.txtSammlung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSammlung.Name = "txtSammlung"
        Me.txtSammlung.OLEDBConnection = Nothing
        Me.txtSammlung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSammlung.SelectOnFocus = True
        Me.txtSammlung.SelectSQL = ""
        Me.txtSammlung.Size = New System.Drawing.Size(519, 21)
        Me.txtSammlung.TabIndex = 2
        Me.txtSammlung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSammlung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSammlung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSammlung.TextColor = System.Drawing.Color.Black
        Me.txtSammlung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSammlung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSammlung.Value = ""
        Me.txtSammlung.ValueMember = ""
        '
        'txtGUIDSammlung
        '
        Me.txtGUIDSammlung.AllowedChars = ""
        Me.txtGUIDSammlung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGUIDSammlung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDSammlung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDSammlung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDSammlung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGUIDSammlung.ButtonTabStop = False
        Me.txtGUIDSammlung.ButtonToolTip = ""
        Me.txtGUIDSammlung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDSammlung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGUIDSammlung.ContextMenuInt = Nothing
        Me.txtGUIDSammlung.DisplayMember = ""
        Me.txtGUIDSammlung.DisplayText = ""
        Me.txtGUIDSammlung.EingabeToolTip = ""
        Me.txtGUIDSammlung.Einheit = "Label1"
        Me.txtGUIDSammlung.EinheitWidth = 30
        Me.txtGUIDSammlung.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDSammlung.IsButtonEnabled = True
        Me.txtGUIDSammlung.IsButtonVisible = False
        Me.txtGUIDSammlung.IsCheckForDistinctValues = True
        Me.txtGUIDSammlung.IsCheckForListItems = False
        Me.txtGUIDSammlung.IsDisableEvents = False
        Me.txtGUIDSammlung.IsEinheitVisible = False
        Me.txtGUIDSammlung.IsLabelBold = False
        Me.txtGUIDSammlung.IsLabelVisible = True
        Me.txtGUIDSammlung.IsMultiLine = False
        Me.txtGUIDSammlung.IsReadOnly = True
        Me.txtGUIDSammlung.IsShowActiveBackColor = False
        Me.txtGUIDSammlung.IsSorted = True
        Me.txtGUIDSammlung.Label = "GUID-Sammlung"
        Me.txtGUIDSammlung.LabelWidth = 150
        Me.txtGUIDSammlung.Location = New System.Drawing.Point(3, 6)
        Me.txtGUIDSammlung.MaxLength = 32767
        Me.txtGUIDSammlung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDSammlung.Name = "txtGUIDSammlung"
        Me.txtGUIDSammlung.OLEDBConnection = Nothing
        Me.txtGUIDSammlung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDSammlung.SelectOnFocus = True
        Me.txtGUIDSammlung.SelectSQL = ""
        Me.txtGUIDSammlung.Size = New System.Drawing.Size(445, 21)
        Me.txtGUIDSammlung.TabIndex = 0
        Me.txtGUIDSammlung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDSammlung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDSammlung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGUIDSammlung.TextColor = System.Drawing.Color.Black
        Me.txtGUIDSammlung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGUIDSammlung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDSammlung.Value = ""
        Me.txtGUIDSammlung.ValueMember = ""
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdOffiziell})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(534, 31)
        Me.Header.TabIndex = 17
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Sammlung bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'cmdOffiziell
        '
        Me.cmdOffiziell.Image = My.Resources.Resources.add
        Me.cmdOffiziell.UniqueName = "E29FEA80DC894AC42AA245A6D52D3467"
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSynchronisation.ButtonTabStop = False
        Me.txtSynchronisation.ButtonToolTip = ""
        Me.txtSynchronisation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSynchronisation.DataTable = Nothing
        Me.txtSynchronisation.DisplayMember = ""
        Me.txtSynchronisation.ExcludeSearchColumns = CType(resources.GetObject("txtSynchronisation.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.IsButtonEnabled = True
        Me.txtSynchronisation.IsLabelBold = False
        Me.txtSynchronisation.IsLabelVisible = True
        Me.txtSynchronisation.IsReadOnly = False
        Me.txtSynchronisation.IsResetTextOnValidate = True
        Me.txtSynchronisation.IsShowActiveBackColor = False
        Me.txtSynchronisation.IsShowAllIfOnlyOneLeft = False
        Me.txtSynchronisation.IsShowListToolTips = True
        Me.txtSynchronisation.Label = "Synchronisation"
        Me.txtSynchronisation.LabelWidth = 150
        Me.txtSynchronisation.ListTimerInterval = 400
        Me.txtSynchronisation.ListToolTipsDelay = 1000
        Me.txtSynchronisation.ListToolTipsPositionDelta_X = 10
        Me.txtSynchronisation.ListToolTipsPositionDelta_Y = 24
        Me.txtSynchronisation.Location = New System.Drawing.Point(3, 178)
        Me.txtSynchronisation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.IsOpenPopupIfNone = True
        Me.txtSynchronisation.OwnerForm = Nothing
        Me.txtSynchronisation.PopupMinimumWidth = 300
        Me.txtSynchronisation.SearchInText = True
        Me.txtSynchronisation.SearchOnlyDisplayMember = False
        Me.txtSynchronisation.SelectOnFocus = True
        Me.txtSynchronisation.Size = New System.Drawing.Size(522, 21)
        Me.txtSynchronisation.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSynchronisation.SortedColumn = ""
        Me.txtSynchronisation.TabIndex = 4
        Me.txtSynchronisation.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.TextBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.Ticks = CType(0, Long)
        Me.txtSynchronisation.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtSynchronisation.Value = ""
        Me.txtSynchronisation.VisibleColumns = CType(resources.GetObject("txtSynchronisation.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'frmEditSammlung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 275)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditSammlung"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkIsVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtSammlung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGUIDSammlung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdOffiziell As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.FilterTextBox
End Class
