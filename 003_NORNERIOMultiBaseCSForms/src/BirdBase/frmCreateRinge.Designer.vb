Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateRinge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateRinge))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtRingmaterial = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtRingnummerLast = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRingnummerStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBeringer = New NORNERIO.Standard.Controls.FilterTextBox()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 150)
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
        Me.FormFooter.Size = New System.Drawing.Size(384, 38)
        Me.FormFooter.TabIndex = 11
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(384, 31)
        Me.Header.TabIndex = 17
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Ringe hinzufügen"
        Me.Header.Values.Image = Nothing
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.txtBeringer)
        Me.KryptonPanel.Controls.Add(Me.txtRingmaterial)
        Me.KryptonPanel.Controls.Add(Me.txtRingnummerLast)
        Me.KryptonPanel.Controls.Add(Me.txtRingnummerStart)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(384, 157)
        Me.KryptonPanel.TabIndex = 18
        '
        'txtRingmaterial
        '
        Me.txtRingmaterial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingmaterial.ButtonTabStop = False
        Me.txtRingmaterial.ButtonToolTip = "Ringmaterial auswählen ..."
        Me.txtRingmaterial.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingmaterial.DataTable = Nothing
        Me.txtRingmaterial.DisplayMember = ""
        Me.txtRingmaterial.ExcludeSearchColumns = CType(resources.GetObject("txtRingmaterial.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingmaterial.IsButtonEnabled = True
        Me.txtRingmaterial.IsLabelBold = False
        Me.txtRingmaterial.IsLabelVisible = True
        Me.txtRingmaterial.IsReadOnly = False
        Me.txtRingmaterial.IsResetTextOnValidate = True
        Me.txtRingmaterial.IsShowActiveBackColor = False
        Me.txtRingmaterial.IsShowAllIfOnlyOneLeft = False
        Me.txtRingmaterial.IsShowListToolTips = True
        Me.txtRingmaterial.Label = "Ringmaterial"
        Me.txtRingmaterial.LabelWidth = 170
        Me.txtRingmaterial.ListTimerInterval = 400
        Me.txtRingmaterial.ListToolTipsDelay = 1000
        Me.txtRingmaterial.ListToolTipsPositionDelta_X = 10
        Me.txtRingmaterial.ListToolTipsPositionDelta_Y = 24
        Me.txtRingmaterial.Location = New System.Drawing.Point(6, 63)
        Me.txtRingmaterial.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingmaterial.Name = "txtRingmaterial"
        Me.txtRingmaterial.IsOpenPopupIfNone = True
        Me.txtRingmaterial.OwnerForm = Nothing
        Me.txtRingmaterial.PopupMinimumWidth = 300
        Me.txtRingmaterial.SearchInText = True
        Me.txtRingmaterial.SearchOnlyDisplayMember = False
        Me.txtRingmaterial.SelectOnFocus = True
        Me.txtRingmaterial.Size = New System.Drawing.Size(366, 21)
        Me.txtRingmaterial.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRingmaterial.SortedColumn = ""
        Me.txtRingmaterial.TabIndex = 11
        Me.txtRingmaterial.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingmaterial.TextBackColor = System.Drawing.Color.White
        Me.txtRingmaterial.Ticks = CType(0, Long)
        Me.txtRingmaterial.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtRingmaterial.Value = ""
        Me.txtRingmaterial.VisibleColumns = CType(resources.GetObject("txtRingmaterial.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtRingnummerLast
        '
        Me.txtRingnummerLast.AllowedChars = "0123456789"
        Me.txtRingnummerLast.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummerLast.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummerLast.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummerLast.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummerLast.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingnummerLast.ButtonTabStop = False
        Me.txtRingnummerLast.ButtonToolTip = ""
        Me.txtRingnummerLast.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingnummerLast.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtRingnummerLast.ContextMenuInt = Nothing
        Me.txtRingnummerLast.DisplayMember = ""
        Me.txtRingnummerLast.DisplayText = ""
        Me.txtRingnummerLast.EingabeToolTip = ""
        Me.txtRingnummerLast.Einheit = "Label1"
        Me.txtRingnummerLast.EinheitWidth = 30
        Me.txtRingnummerLast.ForeColor = System.Drawing.Color.Coral
        Me.txtRingnummerLast.IsButtonEnabled = True
        Me.txtRingnummerLast.IsButtonVisible = False
        Me.txtRingnummerLast.IsCheckForDistinctValues = True
        Me.txtRingnummerLast.IsCheckForListItems = False
        Me.txtRingnummerLast.IsDisableEvents = False
        Me.txtRingnummerLast.IsEinheitVisible = False
        Me.txtRingnummerLast.IsLabelBold = False
        Me.txtRingnummerLast.IsLabelVisible = True
        Me.txtRingnummerLast.IsMultiLine = False
        Me.txtRingnummerLast.IsReadOnly = False
        Me.txtRingnummerLast.IsShowActiveBackColor = False
        Me.txtRingnummerLast.IsSorted = True
        Me.txtRingnummerLast.Label = "Nummer des letzten Ringes"
        Me.txtRingnummerLast.LabelWidth = 170
        Me.txtRingnummerLast.Location = New System.Drawing.Point(6, 36)
        Me.txtRingnummerLast.MaxLength = 32767
        Me.txtRingnummerLast.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummerLast.Name = "txtRingnummerLast"
        Me.txtRingnummerLast.OLEDBConnection = Nothing
        Me.txtRingnummerLast.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummerLast.SelectOnFocus = True
        Me.txtRingnummerLast.SelectSQL = ""
        Me.txtRingnummerLast.Size = New System.Drawing.Size(366, 21)
        Me.txtRingnummerLast.TabIndex = 10
        Me.txtRingnummerLast.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummerLast.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummerLast.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingnummerLast.TextColor = System.Drawing.Color.Black
        Me.txtRingnummerLast.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtRingnummerLast.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingnummerLast.Value = ""
        Me.txtRingnummerLast.ValueMember = ""
        '
        'txtRingnummerStart
        '
        Me.txtRingnummerStart.AllowedChars = "0123456789"
        Me.txtRingnummerStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummerStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummerStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummerStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummerStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingnummerStart.ButtonTabStop = False
        Me.txtRingnummerStart.ButtonToolTip = ""
        Me.txtRingnummerStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingnummerStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtRingnummerStart.ContextMenuInt = Nothing
        Me.txtRingnummerStart.DisplayMember = ""
        Me.txtRingnummerStart.DisplayText = ""
        Me.txtRingnummerStart.EingabeToolTip = ""
        Me.txtRingnummerStart.Einheit = "Label1"
        Me.txtRingnummerStart.EinheitWidth = 30
        Me.txtRingnummerStart.ForeColor = System.Drawing.Color.Coral
        Me.txtRingnummerStart.IsButtonEnabled = True
        Me.txtRingnummerStart.IsButtonVisible = False
        Me.txtRingnummerStart.IsCheckForDistinctValues = True
        Me.txtRingnummerStart.IsCheckForListItems = False
        Me.txtRingnummerStart.IsDisableEvents = False
        Me.txtRingnummerStart.IsEinheitVisible = False
        Me.txtRingnummerStart.IsLabelBold = False
        Me.txtRingnummerStart.IsLabelVisible = True
        Me.txtRingnummerStart.IsMultiLine = False
        Me.txtRingnummerStart.IsReadOnly = False
        Me.txtRingnummerStart.IsShowActiveBackColor = False
        Me.txtRingnummerStart.IsSorted = True
        Me.txtRingnummerStart.Label = "Nummer des ersten Ringes"
        Me.txtRingnummerStart.LabelWidth = 170
        Me.txtRingnummerStart.Location = New System.Drawing.Point(6, 9)
        Me.txtRingnummerStart.MaxLength = 32767
        Me.txtRingnummerStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummerStart.Name = "txtRingnummerStart"
        Me.txtRingnummerStart.OLEDBConnection = Nothing
        Me.txtRingnummerStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummerStart.SelectOnFocus = True
        Me.txtRingnummerStart.SelectSQL = ""
        Me.txtRingnummerStart.Size = New System.Drawing.Size(366, 21)
        Me.txtRingnummerStart.TabIndex = 2
        Me.txtRingnummerStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummerStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummerStart.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingnummerStart.TextColor = System.Drawing.Color.Black
        Me.txtRingnummerStart.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtRingnummerStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingnummerStart.Value = ""
        Me.txtRingnummerStart.ValueMember = ""
        '
        'txtBeringer
        '
        Me.txtBeringer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringer.ButtonTabStop = False
        Me.txtBeringer.ButtonToolTip = "Beringer auswählen ..."
        Me.txtBeringer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringer.DataTable = Nothing
        Me.txtBeringer.DisplayMember = ""
        Me.txtBeringer.ExcludeSearchColumns = CType(resources.GetObject("txtBeringer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.IsButtonEnabled = True
        Me.txtBeringer.IsLabelBold = False
        Me.txtBeringer.IsLabelVisible = True
        Me.txtBeringer.IsReadOnly = False
        Me.txtBeringer.IsResetTextOnValidate = True
        Me.txtBeringer.IsShowActiveBackColor = False
        Me.txtBeringer.IsShowAllIfOnlyOneLeft = False
        Me.txtBeringer.IsShowListToolTips = True
        Me.txtBeringer.Label = "Beringer zuordnen"
        Me.txtBeringer.LabelWidth = 170
        Me.txtBeringer.ListTimerInterval = 400
        Me.txtBeringer.ListToolTipsDelay = 1000
        Me.txtBeringer.ListToolTipsPositionDelta_X = 10
        Me.txtBeringer.ListToolTipsPositionDelta_Y = 24
        Me.txtBeringer.Location = New System.Drawing.Point(6, 90)
        Me.txtBeringer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.IsOpenPopupIfNone = True
        Me.txtBeringer.OwnerForm = Nothing
        Me.txtBeringer.PopupMinimumWidth = 300
        Me.txtBeringer.SearchInText = True
        Me.txtBeringer.SearchOnlyDisplayMember = False
        Me.txtBeringer.SelectOnFocus = True
        Me.txtBeringer.Size = New System.Drawing.Size(366, 21)
        Me.txtBeringer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeringer.SortedColumn = ""
        Me.txtBeringer.TabIndex = 12
        Me.txtBeringer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringer.TextBackColor = System.Drawing.Color.White
        Me.txtBeringer.Ticks = CType(0, Long)
        Me.txtBeringer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBeringer.Value = ""
        Me.txtBeringer.VisibleColumns = CType(resources.GetObject("txtBeringer.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'frmCreateRinge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 188)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateRinge"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtRingnummerStart As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingnummerLast As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingmaterial As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.FilterTextBox
End Class
End Namespace
