<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditDetail))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cboDetailValue = New NORNERIO.Standard.Controls.Eingabe
        Me.cboDetailField = New NORNERIO.Standard.Controls.Eingabe
        Me.txtDetailValue = New NORNERIO.Standard.Controls.FilterTextBox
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 95)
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
        Me.FormFooter.Size = New System.Drawing.Size(468, 38)
        Me.FormFooter.TabIndex = 2
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtDetailValue)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeader)
        Me.KryptonPanel1.Controls.Add(Me.cboDetailValue)
        Me.KryptonPanel1.Controls.Add(Me.cboDetailField)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(468, 133)
        Me.KryptonPanel1.TabIndex = 4
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(468, 31)
        Me.KryptonHeader.TabIndex = 4
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Zusatzfeld bearbeiten"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cboDetailValue
        '
        Me.cboDetailValue.AllowedChars = ""
        Me.cboDetailValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDetailValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDetailValue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDetailValue.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDetailValue.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboDetailValue.ButtonTabStop = False
        Me.cboDetailValue.ButtonToolTip = ""
        Me.cboDetailValue.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDetailValue.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboDetailValue.ContextMenuInt = Nothing
        Me.cboDetailValue.DisplayMember = ""
        Me.cboDetailValue.DisplayText = ""
        Me.cboDetailValue.DropDownWidth = 80
        Me.cboDetailValue.EingabeToolTip = ""
        Me.cboDetailValue.Einheit = ""
        Me.cboDetailValue.EinheitWidth = 30
        Me.cboDetailValue.ForeColor = System.Drawing.Color.Coral
        Me.cboDetailValue.IsButtonEnabled = True
        Me.cboDetailValue.IsButtonVisible = False
        Me.cboDetailValue.IsCheckForDistinctValues = True
        Me.cboDetailValue.IsCheckForListItems = False
        Me.cboDetailValue.IsDisableEvents = False
        Me.cboDetailValue.IsEinheitVisible = False
        Me.cboDetailValue.IsLabelBold = False
        Me.cboDetailValue.IsLabelVisible = True
        Me.cboDetailValue.IsMultiLine = True
        Me.cboDetailValue.IsReadOnly = False
        Me.cboDetailValue.IsShowActiveBackColor = False
        Me.cboDetailValue.IsShowReadOnlyBackColor = True
        Me.cboDetailValue.IsSorted = True
        Me.cboDetailValue.IsUseAdjustWidthComboBox = True
        Me.cboDetailValue.Label = "Wert"
        Me.cboDetailValue.LabelWidth = 120
        Me.cboDetailValue.Location = New System.Drawing.Point(9, 64)
        Me.cboDetailValue.MaxLength = 0
        Me.cboDetailValue.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDetailValue.Name = "cboDetailValue"
        Me.cboDetailValue.OLEDBConnection = Nothing
        Me.cboDetailValue.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDetailValue.SelectOnFocus = True
        Me.cboDetailValue.SelectSQL = ""
        Me.cboDetailValue.Size = New System.Drawing.Size(450, 21)
        Me.cboDetailValue.TabIndex = 3
        Me.cboDetailValue.TagExt = Nothing
        Me.cboDetailValue.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDetailValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDetailValue.TextBackColor = System.Drawing.Color.White
        Me.cboDetailValue.TextColor = System.Drawing.Color.Black
        Me.cboDetailValue.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDetailValue.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboDetailValue.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboDetailValue.Value = ""
        Me.cboDetailValue.ValueMember = ""
        '
        'cboDetailField
        '
        Me.cboDetailField.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890"
        Me.cboDetailField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDetailField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDetailField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDetailField.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDetailField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboDetailField.ButtonTabStop = False
        Me.cboDetailField.ButtonToolTip = ""
        Me.cboDetailField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDetailField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboDetailField.ContextMenuInt = Nothing
        Me.cboDetailField.DisplayMember = ""
        Me.cboDetailField.DisplayText = ""
        Me.cboDetailField.DropDownWidth = 80
        Me.cboDetailField.EingabeToolTip = ""
        Me.cboDetailField.Einheit = "Label1"
        Me.cboDetailField.EinheitWidth = 30
        Me.cboDetailField.ForeColor = System.Drawing.Color.Coral
        Me.cboDetailField.IsButtonEnabled = True
        Me.cboDetailField.IsButtonVisible = False
        Me.cboDetailField.IsCheckForDistinctValues = True
        Me.cboDetailField.IsCheckForListItems = False
        Me.cboDetailField.IsDisableEvents = False
        Me.cboDetailField.IsEinheitVisible = False
        Me.cboDetailField.IsLabelBold = False
        Me.cboDetailField.IsLabelVisible = True
        Me.cboDetailField.IsMultiLine = False
        Me.cboDetailField.IsReadOnly = False
        Me.cboDetailField.IsShowActiveBackColor = False
        Me.cboDetailField.IsShowReadOnlyBackColor = True
        Me.cboDetailField.IsSorted = True
        Me.cboDetailField.IsUseAdjustWidthComboBox = True
        Me.cboDetailField.Label = "Zusatzfeld"
        Me.cboDetailField.LabelWidth = 120
        Me.cboDetailField.Location = New System.Drawing.Point(9, 37)
        Me.cboDetailField.MaxLength = 0
        Me.cboDetailField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDetailField.Name = "cboDetailField"
        Me.cboDetailField.OLEDBConnection = Nothing
        Me.cboDetailField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDetailField.SelectOnFocus = True
        Me.cboDetailField.SelectSQL = ""
        Me.cboDetailField.Size = New System.Drawing.Size(450, 21)
        Me.cboDetailField.TabIndex = 2
        Me.cboDetailField.TagExt = Nothing
        Me.cboDetailField.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDetailField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDetailField.TextBackColor = System.Drawing.Color.White
        Me.cboDetailField.TextColor = System.Drawing.Color.Black
        Me.cboDetailField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDetailField.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboDetailField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboDetailField.Value = ""
        Me.cboDetailField.ValueMember = ""
        '
        'txtDetailValue
        '
        Me.txtDetailValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDetailValue.BackColor = System.Drawing.Color.White
        Me.txtDetailValue.ButtonTabStop = False
        Me.txtDetailValue.ButtonToolTip = "Art suchen..."
        Me.txtDetailValue.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDetailValue.DataFilter = ""
        Me.txtDetailValue.DataTable = Nothing
        Me.txtDetailValue.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtDetailValue.DisplayMember = ""
        Me.txtDetailValue.ExcludeSearchColumns = CType(resources.GetObject("txtDetailValue.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtDetailValue.InfoText = ""
        Me.txtDetailValue.IsButtonEnabled = True
        Me.txtDetailValue.IsClosePopupIfNone = True
        Me.txtDetailValue.IsLabelBold = False
        Me.txtDetailValue.IsLabelVisible = True
        Me.txtDetailValue.IsOpenPopupIfNone = True
        Me.txtDetailValue.IsReadOnly = False
        Me.txtDetailValue.IsResetTextOnValidate = True
        Me.txtDetailValue.IsShowActiveBackColor = False
        Me.txtDetailValue.IsShowAllIfNone = True
        Me.txtDetailValue.IsShowAllIfOnlyOneLeft = False
        Me.txtDetailValue.IsShowInfoTextTooltip = False
        Me.txtDetailValue.IsShowListToolTips = True
        Me.txtDetailValue.IsShowReadOnlyBackColor = True
        Me.txtDetailValue.IsSorted = True
        Me.txtDetailValue.Label = "Wert"
        Me.txtDetailValue.LabelWidth = 120
        Me.txtDetailValue.ListTimerInterval = 200
        Me.txtDetailValue.ListToolTipsDelay = 1000
        Me.txtDetailValue.ListToolTipsPositionDelta_X = 10
        Me.txtDetailValue.ListToolTipsPositionDelta_Y = 24
        Me.txtDetailValue.Location = New System.Drawing.Point(9, 64)
        Me.txtDetailValue.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDetailValue.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDetailValue.Name = "txtDetailValue"
        Me.txtDetailValue.OnlySearchColumns = CType(resources.GetObject("txtDetailValue.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtDetailValue.OwnerForm = Nothing
        Me.txtDetailValue.PopupMinimumWidth = 300
        Me.txtDetailValue.SearchInText = True
        Me.txtDetailValue.SearchInValueMember = True
        Me.txtDetailValue.SearchOnlyDisplayMember = False
        Me.txtDetailValue.SelectOnFocus = True
        Me.txtDetailValue.Size = New System.Drawing.Size(450, 24)
        Me.txtDetailValue.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtDetailValue.SortedColumn = ""
        Me.txtDetailValue.TabIndex = 5
        Me.txtDetailValue.TagExt = Nothing
        Me.txtDetailValue.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDetailValue.TextBackColor = System.Drawing.Color.White
        Me.txtDetailValue.TextColor = System.Drawing.Color.Black
        Me.txtDetailValue.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDetailValue.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDetailValue.Ticks = CType(0, Long)
        Me.txtDetailValue.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtDetailValue.Value = ""
        Me.txtDetailValue.ValueMember = ""
        Me.txtDetailValue.Visible = False
        Me.txtDetailValue.VisibleColumns = CType(resources.GetObject("txtDetailValue.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtDetailValue.WatermarkText = ""
        '
        'frmEditDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 133)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditDetail"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cboDetailValue As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboDetailField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtDetailValue As NORNERIO.Standard.Controls.FilterTextBox
End Class
