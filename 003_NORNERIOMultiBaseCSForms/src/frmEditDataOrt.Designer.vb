<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditDataOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmEditDataOrt))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtWertText = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtWert = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cboField = New NORNERIO.Standard.Controls.Eingabe()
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
        Me.FormFooter.HelpButtonText = "&Zusatz"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 97)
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
        Me.FormFooter.Size = New System.Drawing.Size(494, 38)
        Me.FormFooter.TabIndex = 2
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeader)
        Me.KryptonPanel1.Controls.Add(Me.txtWertText)
        Me.KryptonPanel1.Controls.Add(Me.txtWert)
        Me.KryptonPanel1.Controls.Add(Me.cboField)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(494, 135)
        Me.KryptonPanel1.TabIndex = 4
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(494, 31)
        Me.KryptonHeader.TabIndex = 5
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Datenfeld bearbeiten"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'txtWertText
        '
        Me.txtWertText.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890ÄÖÜäöüß€$().,;:"
        Me.txtWertText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtWertText.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWertText.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWertText.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWertText.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWertText.ButtonTabStop = False
        Me.txtWertText.ButtonToolTip = ""
        Me.txtWertText.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWertText.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtWertText.ContextMenuInt = Nothing
        Me.txtWertText.DisplayMember = ""
        Me.txtWertText.DisplayText = ""
        Me.txtWertText.EingabeToolTip = ""
        Me.txtWertText.Einheit = "Label1"
        Me.txtWertText.EinheitWidth = 30
        Me.txtWertText.ForeColor = System.Drawing.Color.Coral
        Me.txtWertText.IsButtonEnabled = True
        Me.txtWertText.IsButtonVisible = False
        Me.txtWertText.IsCheckForDistinctValues = True
        Me.txtWertText.IsCheckForListItems = False
        Me.txtWertText.IsDisableEvents = False
        Me.txtWertText.IsEinheitVisible = False
        Me.txtWertText.IsLabelBold = False
        Me.txtWertText.IsLabelVisible = True
        Me.txtWertText.IsMultiLine = True
        Me.txtWertText.IsReadOnly = False
        Me.txtWertText.IsShowActiveBackColor = False
        Me.txtWertText.IsSorted = True
        Me.txtWertText.Label = "Wert"
        Me.txtWertText.LabelWidth = 120
        Me.txtWertText.Location = New System.Drawing.Point(6, 64)
        Me.txtWertText.MaxLength = 0
        Me.txtWertText.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWertText.Name = "txtWertText"
        Me.txtWertText.OLEDBConnection = Nothing
        Me.txtWertText.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWertText.SelectOnFocus = True
        Me.txtWertText.SelectSQL = ""
        Me.txtWertText.Size = New System.Drawing.Size(476, 21)
        Me.txtWertText.TabIndex = 2
        Me.txtWertText.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWertText.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWertText.TextBackColor = System.Drawing.Color.White
        Me.txtWertText.TextColor = System.Drawing.Color.Black
        Me.txtWertText.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWertText.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWertText.Value = ""
        Me.txtWertText.ValueMember = ""
        Me.txtWertText.Visible = False
        '
        'txtWert
        '
        Me.txtWert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWert.ButtonTabStop = False
        Me.txtWert.ButtonToolTip = ""
        Me.txtWert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWert.DataTable = Nothing
        Me.txtWert.DisplayMember = ""
        Me.txtWert.ExcludeSearchColumns = CType(resources.GetObject("txtWert.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtWert.IsButtonEnabled = True
        Me.txtWert.IsClosePopupIfNone = True
        Me.txtWert.IsLabelBold = False
        Me.txtWert.IsLabelVisible = True
        Me.txtWert.IsOpenPopupIfNone = True
        Me.txtWert.IsReadOnly = False
        Me.txtWert.IsResetTextOnValidate = True
        Me.txtWert.IsShowActiveBackColor = False
        Me.txtWert.IsShowAllIfNone = True
        Me.txtWert.IsShowAllIfOnlyOneLeft = False
        Me.txtWert.IsShowListToolTips = True
        Me.txtWert.Label = "Wert"
        Me.txtWert.LabelWidth = 120
        Me.txtWert.ListTimerInterval = 400
        Me.txtWert.ListToolTipsDelay = 1000
        Me.txtWert.ListToolTipsPositionDelta_X = 10
        Me.txtWert.ListToolTipsPositionDelta_Y = 24
        Me.txtWert.Location = New System.Drawing.Point(6, 64)
        Me.txtWert.Margin = New System.Windows.Forms.Padding(1)
        Me.txtWert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWert.Name = "txtWert"
        Me.txtWert.OnlySearchColumns = CType(resources.GetObject("txtWert.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtWert.OwnerForm = Nothing
        Me.txtWert.PopupMinimumWidth = 400
        Me.txtWert.SearchInText = True
        Me.txtWert.SearchInValueMember = True
        Me.txtWert.SearchOnlyDisplayMember = False
        Me.txtWert.SelectOnFocus = True
        Me.txtWert.Size = New System.Drawing.Size(476, 21)
        Me.txtWert.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtWert.SortedColumn = ""
        Me.txtWert.TabIndex = 1
        Me.txtWert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWert.TextBackColor = System.Drawing.Color.White
        Me.txtWert.Ticks = CType(0, Long)
        Me.txtWert.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtWert.Value = ""
        Me.txtWert.ValueMember = ""
        Me.txtWert.VisibleColumns = CType(resources.GetObject("txtWert.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboField
        '
        Me.cboField.AllowedChars = ""
        Me.cboField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboField.BackGroundColor = System.Drawing.Color.Empty
        Me.cboField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboField.ButtonTabStop = False
        Me.cboField.ButtonToolTip = ""
        Me.cboField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboField.ContextMenuInt = Nothing
        Me.cboField.DisplayMember = ""
        Me.cboField.DisplayText = ""
        Me.cboField.EingabeToolTip = ""
        Me.cboField.Einheit = "Label1"
        Me.cboField.EinheitWidth = 30
        Me.cboField.ForeColor = System.Drawing.Color.Coral
        Me.cboField.IsButtonEnabled = True
        Me.cboField.IsButtonVisible = False
        Me.cboField.IsCheckForDistinctValues = True
        Me.cboField.IsCheckForListItems = False
        Me.cboField.IsDisableEvents = False
        Me.cboField.IsEinheitVisible = False
        Me.cboField.IsLabelBold = False
        Me.cboField.IsLabelVisible = True
        Me.cboField.IsMultiLine = False
        Me.cboField.IsReadOnly = False
        Me.cboField.IsShowActiveBackColor = False
        Me.cboField.IsSorted = True
        Me.cboField.Label = "Feld"
        Me.cboField.LabelWidth = 120
        Me.cboField.Location = New System.Drawing.Point(6, 37)
        Me.cboField.MaxLength = 0
        Me.cboField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboField.Name = "cboField"
        Me.cboField.OLEDBConnection = Nothing
        Me.cboField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboField.SelectOnFocus = True
        Me.cboField.SelectSQL = ""
        Me.cboField.Size = New System.Drawing.Size(476, 21)
        Me.cboField.TabIndex = 0
        Me.cboField.TextActiveBackColor = System.Drawing.Color.White
        Me.cboField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboField.TextBackColor = System.Drawing.Color.White
        Me.cboField.TextColor = System.Drawing.Color.Black
        Me.cboField.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboField.Value = ""
        Me.cboField.ValueMember = ""
        '
        'frmEditDataOrt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 135)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditDataOrt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cboField As Standard.Controls.Eingabe
    Friend WithEvents txtWert As Standard.Controls.FilterTextBox
    Friend WithEvents txtWertText As Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
