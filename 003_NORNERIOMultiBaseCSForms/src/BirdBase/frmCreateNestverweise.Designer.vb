Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateNestverweise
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateNestverweise))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtRingserie = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtZentrale = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtRingnummerStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRingnummerEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(379, 31)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Nestverweise hinzufügen"
        Me.Header.Values.Image = Nothing
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.txtRingserie)
        Me.PanelMain.Controls.Add(Me.txtZentrale)
        Me.PanelMain.Controls.Add(Me.txtRingnummerStart)
        Me.PanelMain.Controls.Add(Me.txtRingnummerEnde)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 31)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(379, 116)
        Me.PanelMain.TabIndex = 2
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
        Me.txtRingserie.IsButtonEnabled = True
        Me.txtRingserie.IsLabelBold = False
        Me.txtRingserie.IsLabelVisible = True
        Me.txtRingserie.IsReadOnly = False
        Me.txtRingserie.IsResetTextOnValidate = True
        Me.txtRingserie.IsShowActiveBackColor = False
        Me.txtRingserie.IsShowAllIfOnlyOneLeft = False
        Me.txtRingserie.IsShowListToolTips = True
        Me.txtRingserie.Label = "Ringserie"
        Me.txtRingserie.LabelWidth = 130
        Me.txtRingserie.ListTimerInterval = 200
        Me.txtRingserie.ListToolTipsDelay = 1000
        Me.txtRingserie.ListToolTipsPositionDelta_X = 10
        Me.txtRingserie.ListToolTipsPositionDelta_Y = 24
        Me.txtRingserie.Location = New System.Drawing.Point(6, 33)
        Me.txtRingserie.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRingserie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.IsOpenPopupIfNone = True
        Me.txtRingserie.OwnerForm = Nothing
        Me.txtRingserie.PopupMinimumWidth = 300
        Me.txtRingserie.SelectOnFocus = True
        Me.txtRingserie.Size = New System.Drawing.Size(365, 21)
        Me.txtRingserie.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRingserie.SortedColumn = ""
        Me.txtRingserie.TabIndex = 2
        Me.txtRingserie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingserie.TextBackColor = System.Drawing.Color.White
        Me.txtRingserie.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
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
        Me.txtZentrale.IsButtonEnabled = True
        Me.txtZentrale.IsLabelBold = False
        Me.txtZentrale.IsLabelVisible = True
        Me.txtZentrale.IsReadOnly = False
        Me.txtZentrale.IsResetTextOnValidate = True
        Me.txtZentrale.IsShowActiveBackColor = False
        Me.txtZentrale.IsShowAllIfOnlyOneLeft = False
        Me.txtZentrale.IsShowListToolTips = True
        Me.txtZentrale.Label = "Zentrale"
        Me.txtZentrale.LabelWidth = 130
        Me.txtZentrale.ListTimerInterval = 200
        Me.txtZentrale.ListToolTipsDelay = 1000
        Me.txtZentrale.ListToolTipsPositionDelta_X = 10
        Me.txtZentrale.ListToolTipsPositionDelta_Y = 24
        Me.txtZentrale.Location = New System.Drawing.Point(6, 6)
        Me.txtZentrale.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.IsOpenPopupIfNone = True
        Me.txtZentrale.OwnerForm = Nothing
        Me.txtZentrale.PopupMinimumWidth = 300
        Me.txtZentrale.SelectOnFocus = True
        Me.txtZentrale.Size = New System.Drawing.Size(365, 21)
        Me.txtZentrale.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtZentrale.SortedColumn = ""
        Me.txtZentrale.TabIndex = 1
        Me.txtZentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextBackColor = System.Drawing.Color.White
        Me.txtZentrale.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtZentrale.Value = ""
        Me.txtZentrale.VisibleColumns = CType(resources.GetObject("txtZentrale.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtRingnummerStart
        '
        Me.txtRingnummerStart.AllowedChars = ""
        Me.txtRingnummerStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummerStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummerStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummerStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummerStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingnummerStart.ButtonTabStop = False
        Me.txtRingnummerStart.ButtonToolTip = ""
        Me.txtRingnummerStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingnummerStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtRingnummerStart.ContextMenuInt = Nothing
        Me.txtRingnummerStart.DisplayMember = ""
        Me.txtRingnummerStart.DisplayText = ""
        Me.txtRingnummerStart.EingabeToolTip = ""
        Me.txtRingnummerStart.ForeColor = System.Drawing.Color.Coral
        Me.txtRingnummerStart.IsButtonEnabled = True
        Me.txtRingnummerStart.IsButtonVisible = False
        Me.txtRingnummerStart.IsCheckForDistinctValues = True
        Me.txtRingnummerStart.IsCheckForListItems = False
        Me.txtRingnummerStart.IsDisableEvents = False
        Me.txtRingnummerStart.IsLabelBold = False
        Me.txtRingnummerStart.IsLabelVisible = True
        Me.txtRingnummerStart.IsMultiLine = False
        Me.txtRingnummerStart.IsReadOnly = False
        Me.txtRingnummerStart.IsShowActiveBackColor = False
        Me.txtRingnummerStart.IsSorted = True
        Me.txtRingnummerStart.Label = "Ringnummer (Erste)"
        Me.txtRingnummerStart.LabelWidth = 130
        Me.txtRingnummerStart.Location = New System.Drawing.Point(6, 60)
        Me.txtRingnummerStart.MaxLength = 10
        Me.txtRingnummerStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummerStart.Name = "txtRingnummerStart"
        Me.txtRingnummerStart.OLEDBConnection = Nothing
        Me.txtRingnummerStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummerStart.SelectOnFocus = True
        Me.txtRingnummerStart.SelectSQL = ""
        Me.txtRingnummerStart.Size = New System.Drawing.Size(365, 21)
        Me.txtRingnummerStart.TabIndex = 3
        Me.txtRingnummerStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummerStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummerStart.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingnummerStart.TextColor = System.Drawing.Color.Black
        Me.txtRingnummerStart.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRingnummerStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingnummerStart.Value = ""
        Me.txtRingnummerStart.ValueMember = ""
        '
        'txtRingnummerEnde
        '
        Me.txtRingnummerEnde.AllowedChars = "0123456789"
        Me.txtRingnummerEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummerEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummerEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummerEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummerEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingnummerEnde.ButtonTabStop = False
        Me.txtRingnummerEnde.ButtonToolTip = ""
        Me.txtRingnummerEnde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingnummerEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtRingnummerEnde.ContextMenuInt = Nothing
        Me.txtRingnummerEnde.DisplayMember = ""
        Me.txtRingnummerEnde.DisplayText = ""
        Me.txtRingnummerEnde.EingabeToolTip = ""
        Me.txtRingnummerEnde.ForeColor = System.Drawing.Color.Coral
        Me.txtRingnummerEnde.IsButtonEnabled = True
        Me.txtRingnummerEnde.IsButtonVisible = False
        Me.txtRingnummerEnde.IsCheckForDistinctValues = True
        Me.txtRingnummerEnde.IsCheckForListItems = False
        Me.txtRingnummerEnde.IsDisableEvents = False
        Me.txtRingnummerEnde.IsLabelBold = False
        Me.txtRingnummerEnde.IsLabelVisible = True
        Me.txtRingnummerEnde.IsMultiLine = False
        Me.txtRingnummerEnde.IsReadOnly = False
        Me.txtRingnummerEnde.IsShowActiveBackColor = False
        Me.txtRingnummerEnde.IsSorted = True
        Me.txtRingnummerEnde.Label = "Ringnummer (Letzte)"
        Me.txtRingnummerEnde.LabelWidth = 130
        Me.txtRingnummerEnde.Location = New System.Drawing.Point(6, 87)
        Me.txtRingnummerEnde.MaxLength = 10
        Me.txtRingnummerEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummerEnde.Name = "txtRingnummerEnde"
        Me.txtRingnummerEnde.OLEDBConnection = Nothing
        Me.txtRingnummerEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummerEnde.SelectOnFocus = True
        Me.txtRingnummerEnde.SelectSQL = ""
        Me.txtRingnummerEnde.Size = New System.Drawing.Size(365, 21)
        Me.txtRingnummerEnde.TabIndex = 4
        Me.txtRingnummerEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummerEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummerEnde.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingnummerEnde.TextColor = System.Drawing.Color.Black
        Me.txtRingnummerEnde.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRingnummerEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingnummerEnde.Value = ""
        Me.txtRingnummerEnde.ValueMember = ""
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
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 147)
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
        Me.FormFooterStyle.Size = New System.Drawing.Size(379, 38)
        Me.FormFooterStyle.TabIndex = 5
        '
        'frmCreateNestverweise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 185)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateNestverweise"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtRingnummerEnde As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingnummerStart As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtRingserie As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtZentrale As NORNERIO.Standard.Controls.FilterTextBox
End Class
End Namespace
