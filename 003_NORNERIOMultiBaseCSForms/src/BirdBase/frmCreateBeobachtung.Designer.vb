Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateBeobachtung))
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkHochzaehlen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRingserie = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtZentrale = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.chkHochzaehlen)
        Me.PanelMain.Controls.Add(Me.txtRingnummer)
        Me.PanelMain.Controls.Add(Me.txtRingserie)
        Me.PanelMain.Controls.Add(Me.txtZentrale)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 31)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.PanelMain.Size = New System.Drawing.Size(434, 114)
        Me.PanelMain.TabIndex = 0
        '
        'chkHochzaehlen
        '
        Me.chkHochzaehlen.Location = New System.Drawing.Point(106, 87)
        Me.chkHochzaehlen.Name = "chkHochzaehlen"
        Me.chkHochzaehlen.Size = New System.Drawing.Size(160, 20)
        Me.chkHochzaehlen.TabIndex = 32
        Me.chkHochzaehlen.Values.Text = "Ringnummer hochzählen"
        Me.chkHochzaehlen.Visible = False
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AllowedChars = ""
        Me.txtRingnummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtRingnummer.ButtonTabStop = False
        Me.txtRingnummer.ButtonToolTip = ""
        Me.txtRingnummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingnummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRingnummer.ContextMenuInt = Nothing
        Me.txtRingnummer.DisplayMember = ""
        Me.txtRingnummer.DisplayText = ""
        Me.txtRingnummer.EingabeToolTip = ""
        Me.txtRingnummer.Einheit = "Label1"
        Me.txtRingnummer.EinheitWidth = 30
        Me.txtRingnummer.ForeColor = System.Drawing.Color.Coral
        Me.txtRingnummer.IsButtonEnabled = True
        Me.txtRingnummer.IsButtonVisible = False
        Me.txtRingnummer.IsCheckForDistinctValues = True
        Me.txtRingnummer.IsCheckForListItems = False
        Me.txtRingnummer.IsDisableEvents = False
        Me.txtRingnummer.IsEinheitVisible = False
        Me.txtRingnummer.IsLabelBold = False
        Me.txtRingnummer.IsLabelVisible = True
        Me.txtRingnummer.IsMultiLine = False
        Me.txtRingnummer.IsReadOnly = False
        Me.txtRingnummer.IsShowActiveBackColor = False
        Me.txtRingnummer.IsSorted = True
        Me.txtRingnummer.Label = "Ringnummer"
        Me.txtRingnummer.LabelWidth = 100
        Me.txtRingnummer.Location = New System.Drawing.Point(6, 60)
        Me.txtRingnummer.MaxLength = 10
        Me.txtRingnummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.OLEDBConnection = Nothing
        Me.txtRingnummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummer.SelectOnFocus = True
        Me.txtRingnummer.SelectSQL = ""
        Me.txtRingnummer.Size = New System.Drawing.Size(418, 21)
        Me.txtRingnummer.TabIndex = 3
        Me.txtRingnummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummer.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingnummer.TextColor = System.Drawing.Color.Black
        Me.txtRingnummer.TextReadOnlyColor = System.Drawing.Color.Black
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
        Me.txtRingserie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingserie.DataTable = Nothing
        Me.txtRingserie.DisplayMember = ""
        Me.txtRingserie.ExcludeSearchColumns = CType(resources.GetObject("txtRingserie.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingserie.IsButtonEnabled = True
        Me.txtRingserie.IsClosePopupIfNone = True
        Me.txtRingserie.IsLabelBold = False
        Me.txtRingserie.IsLabelVisible = True
        Me.txtRingserie.IsOpenPopupIfNone = True
        Me.txtRingserie.IsReadOnly = False
        Me.txtRingserie.IsResetTextOnValidate = True
        Me.txtRingserie.IsShowActiveBackColor = False
        Me.txtRingserie.IsShowAllIfNone = False
        Me.txtRingserie.IsShowAllIfOnlyOneLeft = False
        Me.txtRingserie.IsShowListToolTips = True
        Me.txtRingserie.Label = "Ringserie"
        Me.txtRingserie.LabelWidth = 100
        Me.txtRingserie.ListTimerInterval = 200
        Me.txtRingserie.ListToolTipsDelay = 1000
        Me.txtRingserie.ListToolTipsPositionDelta_X = 10
        Me.txtRingserie.ListToolTipsPositionDelta_Y = 24
        Me.txtRingserie.Location = New System.Drawing.Point(6, 33)
        Me.txtRingserie.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRingserie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.OnlySearchColumns = CType(resources.GetObject("txtRingserie.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingserie.OwnerForm = Nothing
        Me.txtRingserie.PopupMinimumWidth = 300
        Me.txtRingserie.SearchInText = True
        Me.txtRingserie.SearchInValueMember = True
        Me.txtRingserie.SearchOnlyDisplayMember = False
        Me.txtRingserie.SelectOnFocus = True
        Me.txtRingserie.Size = New System.Drawing.Size(418, 21)
        Me.txtRingserie.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRingserie.SortedColumn = ""
        Me.txtRingserie.TabIndex = 2
        Me.txtRingserie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingserie.TextBackColor = System.Drawing.Color.White
        Me.txtRingserie.Ticks = CType(0, Long)
        Me.txtRingserie.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtRingserie.Value = ""
        Me.txtRingserie.ValueMember = ""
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
        Me.txtZentrale.IsClosePopupIfNone = True
        Me.txtZentrale.IsLabelBold = False
        Me.txtZentrale.IsLabelVisible = True
        Me.txtZentrale.IsOpenPopupIfNone = True
        Me.txtZentrale.IsReadOnly = False
        Me.txtZentrale.IsResetTextOnValidate = True
        Me.txtZentrale.IsShowActiveBackColor = False
        Me.txtZentrale.IsShowAllIfNone = False
        Me.txtZentrale.IsShowAllIfOnlyOneLeft = False
        Me.txtZentrale.IsShowListToolTips = True
        Me.txtZentrale.Label = "Zentrale"
        Me.txtZentrale.LabelWidth = 100
        Me.txtZentrale.ListTimerInterval = 200
        Me.txtZentrale.ListToolTipsDelay = 1000
        Me.txtZentrale.ListToolTipsPositionDelta_X = 10
        Me.txtZentrale.ListToolTipsPositionDelta_Y = 24
        Me.txtZentrale.Location = New System.Drawing.Point(6, 6)
        Me.txtZentrale.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.OnlySearchColumns = CType(resources.GetObject("txtZentrale.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZentrale.OwnerForm = Nothing
        Me.txtZentrale.PopupMinimumWidth = 300
        Me.txtZentrale.SearchInText = True
        Me.txtZentrale.SearchInValueMember = True
        Me.txtZentrale.SearchOnlyDisplayMember = False
        Me.txtZentrale.SelectOnFocus = True
        Me.txtZentrale.Size = New System.Drawing.Size(418, 21)
        Me.txtZentrale.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtZentrale.SortedColumn = ""
        Me.txtZentrale.TabIndex = 1
        Me.txtZentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextBackColor = System.Drawing.Color.White
        Me.txtZentrale.Ticks = CType(0, Long)
        Me.txtZentrale.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtZentrale.Value = ""
        Me.txtZentrale.ValueMember = ""
        Me.txtZentrale.VisibleColumns = CType(resources.GetObject("txtZentrale.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'Header
        '
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(434, 31)
        Me.Header.TabIndex = 0
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Neue Beringung erfassen"
        Me.Header.Values.Image = Nothing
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
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 145)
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
        Me.FormFooterStyle.Size = New System.Drawing.Size(434, 38)
        Me.FormFooterStyle.TabIndex = 1
        '
        'frmCreateBeobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 183)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateBeobachtung"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtRingserie As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtZentrale As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkHochzaehlen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
End Namespace
