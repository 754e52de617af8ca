<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKoordinate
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
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.panMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtY = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtX = New NORNERIO.Standard.Controls.Eingabe()
        Me.cmdRasterAssistent = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdRasterAssistent})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(372, 31)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Koordinate hinzufügen"
        Me.Header.Values.Image = Nothing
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 93)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(372, 38)
        Me.FormFooter.TabIndex = 0
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.txtY)
        Me.panMain.Controls.Add(Me.txtX)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 31)
        Me.panMain.Name = "panMain"
        Me.panMain.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panMain.Size = New System.Drawing.Size(372, 62)
        Me.panMain.TabIndex = 16
        '
        'txtY
        '
        Me.txtY.AllowedChars = "0123456789,."
        Me.txtY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtY.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtY.BackGroundColor = System.Drawing.Color.Empty
        Me.txtY.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtY.ButtonImageUser = Nothing
        Me.txtY.ButtonTabStop = False
        Me.txtY.ButtonToolTip = ""
        Me.txtY.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtY.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtY.ContextMenuInt = Nothing
        Me.txtY.DisplayMember = ""
        Me.txtY.DisplayText = ""
        Me.txtY.DropDownWidth = 80
        Me.txtY.EingabeToolTip = ""
        Me.txtY.Einheit = "Label1"
        Me.txtY.EinheitWidth = 30
        Me.txtY.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtY.FileDialog_FilterIndex = 1
        Me.txtY.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtY.FileDialog_ShowNewFolderButton = True
        Me.txtY.ForeColor = System.Drawing.Color.Coral
        Me.txtY.IsButtonEnabled = True
        Me.txtY.IsButtonVisible = False
        Me.txtY.IsCheckForDistinctValues = True
        Me.txtY.IsCheckForListItems = False
        Me.txtY.IsDisableEvents = False
        Me.txtY.IsEinheitVisible = False
        Me.txtY.IsLabelBold = False
        Me.txtY.IsLabelVisible = True
        Me.txtY.IsMultiLine = False
        Me.txtY.IsReadOnly = False
        Me.txtY.IsShowActiveBackColor = False
        Me.txtY.IsShowReadOnlyBackColor = True
        Me.txtY.IsSorted = True
        Me.txtY.IsUseAdjustWidthComboBox = True
        Me.txtY.Label = "Y (HW oder Breite)"
        Me.txtY.LabelWidth = 120
        Me.txtY.Location = New System.Drawing.Point(12, 33)
        Me.txtY.MaxLength = 0
        Me.txtY.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtY.Name = "txtY"
        Me.txtY.OLEDBConnection = Nothing
        Me.txtY.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtY.SelectOnFocus = True
        Me.txtY.SelectSQL = ""
        Me.txtY.Size = New System.Drawing.Size(348, 21)
        Me.txtY.TabIndex = 1
        Me.txtY.TagExt = Nothing
        Me.txtY.TextActiveBackColor = System.Drawing.Color.White
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtY.TextBackColor = System.Drawing.Color.White
        Me.txtY.TextBorderColor = Nothing
        Me.txtY.TextColor = System.Drawing.Color.Black
        Me.txtY.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtY.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtY.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtY.Value = ""
        Me.txtY.ValueMember = ""
        '
        'txtX
        '
        Me.txtX.AllowedChars = "0123456789,."
        Me.txtX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtX.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtX.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtX.BackGroundColor = System.Drawing.Color.Empty
        Me.txtX.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtX.ButtonImageUser = Nothing
        Me.txtX.ButtonTabStop = False
        Me.txtX.ButtonToolTip = ""
        Me.txtX.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtX.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtX.ContextMenuInt = Nothing
        Me.txtX.DisplayMember = ""
        Me.txtX.DisplayText = ""
        Me.txtX.DropDownWidth = 80
        Me.txtX.EingabeToolTip = ""
        Me.txtX.Einheit = "Label1"
        Me.txtX.EinheitWidth = 30
        Me.txtX.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtX.FileDialog_FilterIndex = 1
        Me.txtX.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtX.FileDialog_ShowNewFolderButton = True
        Me.txtX.ForeColor = System.Drawing.Color.Coral
        Me.txtX.IsButtonEnabled = True
        Me.txtX.IsButtonVisible = False
        Me.txtX.IsCheckForDistinctValues = True
        Me.txtX.IsCheckForListItems = False
        Me.txtX.IsDisableEvents = False
        Me.txtX.IsEinheitVisible = False
        Me.txtX.IsLabelBold = False
        Me.txtX.IsLabelVisible = True
        Me.txtX.IsMultiLine = False
        Me.txtX.IsReadOnly = False
        Me.txtX.IsShowActiveBackColor = False
        Me.txtX.IsShowReadOnlyBackColor = True
        Me.txtX.IsSorted = True
        Me.txtX.IsUseAdjustWidthComboBox = True
        Me.txtX.Label = "X (RW oder Länge)"
        Me.txtX.LabelWidth = 120
        Me.txtX.Location = New System.Drawing.Point(12, 6)
        Me.txtX.MaxLength = 0
        Me.txtX.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtX.Name = "txtX"
        Me.txtX.OLEDBConnection = Nothing
        Me.txtX.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtX.SelectOnFocus = True
        Me.txtX.SelectSQL = ""
        Me.txtX.Size = New System.Drawing.Size(348, 21)
        Me.txtX.TabIndex = 0
        Me.txtX.TagExt = Nothing
        Me.txtX.TextActiveBackColor = System.Drawing.Color.White
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtX.TextBackColor = System.Drawing.Color.White
        Me.txtX.TextBorderColor = Nothing
        Me.txtX.TextColor = System.Drawing.Color.Black
        Me.txtX.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtX.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtX.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtX.Value = ""
        Me.txtX.ValueMember = ""
        '
        'cmdRasterAssistent
        '
        Me.cmdRasterAssistent.ToolTipTitle = "Koordinaten- und Rasterassistent öffnen"
        Me.cmdRasterAssistent.UniqueName = "e5470e0cc56641229acb0b8cc3a24b04"
        '
        'frmKoordinate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(372, 131)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKoordinate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents panMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtX As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtY As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdRasterAssistent As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
