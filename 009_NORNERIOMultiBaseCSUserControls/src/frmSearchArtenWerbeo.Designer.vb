<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchArtenWerbeo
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
        Me.components = New System.ComponentModel.Container()
        Me.HeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdRefresh = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAddTaxon = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAddArten = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.DataGrid_ArtMapping = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.txtSuchwert = New NORNERIO.Standard.Controls.Eingabe()
        Me.panSuche = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSuche.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderMain
        '
        Me.HeaderMain.AllowButtonSpecToolTips = True
        Me.HeaderMain.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdRefresh, Me.cmdAddTaxon, Me.cmdAddArten, Me.cmdRemoveItems, Me.cmdClearItems})
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(800, 31)
        Me.HeaderMain.TabIndex = 7
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Artensuche WerBeo"
        Me.HeaderMain.Values.Image = Nothing
        '
        'cmdRefresh
        '
        Me.cmdRefresh.ToolTipTitle = "Fehlende Mapping-Einträge prüfen"
        Me.cmdRefresh.UniqueName = "0aafd5f31e874a0f8767f6386ce39423"
        '
        'cmdAddTaxon
        '
        Me.cmdAddTaxon.ToolTipTitle = "Taxon hinzufügen"
        Me.cmdAddTaxon.UniqueName = "6362d271c9584904b60a0507f88ce161"
        '
        'cmdAddArten
        '
        Me.cmdAddArten.ToolTipTitle = "Fehlende Arten für den Export hinzufügen"
        Me.cmdAddArten.UniqueName = "43f0f693639745e5b6ce82f56ba7958d"
        '
        'cmdRemoveItems
        '
        Me.cmdRemoveItems.ToolTipTitle = "Ausgewählte Mapping-Einträge entfernen"
        Me.cmdRemoveItems.UniqueName = "327be31de9cc4083a59b0790541b3267"
        '
        'cmdClearItems
        '
        Me.cmdClearItems.ToolTipTitle = "Alle Mapping-Einträge entfernen"
        Me.cmdClearItems.UniqueName = "15e6b5786da647f791a3db6f405f0709"
        '
        'DataGrid_ArtMapping
        '
        Me.DataGrid_ArtMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_ArtMapping.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGrid_ArtMapping.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundCustom3
        Me.DataGrid_ArtMapping.Location = New System.Drawing.Point(0, 69)
        Me.DataGrid_ArtMapping.Name = "DataGrid_ArtMapping"
        Me.DataGrid_ArtMapping.RowTemplate.Height = 24
        Me.DataGrid_ArtMapping.Size = New System.Drawing.Size(800, 343)
        Me.DataGrid_ArtMapping.TabIndex = 8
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 412)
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
        Me.FormFooter.Size = New System.Drawing.Size(800, 38)
        Me.FormFooter.TabIndex = 13
        '
        'txtSuchwert
        '
        Me.txtSuchwert.AllowedChars = ""
        Me.txtSuchwert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuchwert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSuchwert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSuchwert.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSuchwert.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSuchwert.ButtonTabStop = False
        Me.txtSuchwert.ButtonToolTip = "Taxa suchen"
        Me.txtSuchwert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSuchwert.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSuchwert.ContextMenuInt = Nothing
        Me.txtSuchwert.DisplayMember = ""
        Me.txtSuchwert.DisplayText = ""
        Me.txtSuchwert.DropDownWidth = 80
        Me.txtSuchwert.EingabeToolTip = ""
        Me.txtSuchwert.Einheit = "Label1"
        Me.txtSuchwert.EinheitWidth = 30
        Me.txtSuchwert.ForeColor = System.Drawing.Color.Coral
        Me.txtSuchwert.IsButtonEnabled = True
        Me.txtSuchwert.IsButtonVisible = False
        Me.txtSuchwert.IsCheckForDistinctValues = True
        Me.txtSuchwert.IsCheckForListItems = False
        Me.txtSuchwert.IsDisableEvents = False
        Me.txtSuchwert.IsEinheitVisible = False
        Me.txtSuchwert.IsLabelBold = False
        Me.txtSuchwert.IsLabelVisible = True
        Me.txtSuchwert.IsMultiLine = False
        Me.txtSuchwert.IsReadOnly = False
        Me.txtSuchwert.IsShowActiveBackColor = False
        Me.txtSuchwert.IsShowReadOnlyBackColor = True
        Me.txtSuchwert.IsSorted = True
        Me.txtSuchwert.IsUseAdjustWidthComboBox = True
        Me.txtSuchwert.Label = "Suchwert"
        Me.txtSuchwert.LabelWidth = 100
        Me.txtSuchwert.Location = New System.Drawing.Point(12, 8)
        Me.txtSuchwert.MaxLength = 10
        Me.txtSuchwert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSuchwert.Name = "txtSuchwert"
        Me.txtSuchwert.OLEDBConnection = Nothing
        Me.txtSuchwert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSuchwert.SelectOnFocus = True
        Me.txtSuchwert.SelectSQL = ""
        Me.txtSuchwert.Size = New System.Drawing.Size(776, 21)
        Me.txtSuchwert.TabIndex = 19
        Me.txtSuchwert.TagExt = Nothing
        Me.txtSuchwert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSuchwert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSuchwert.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSuchwert.TextColor = System.Drawing.Color.Black
        Me.txtSuchwert.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSuchwert.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSuchwert.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSuchwert.Value = ""
        Me.txtSuchwert.ValueMember = ""
        '
        'panSuche
        '
        Me.panSuche.Controls.Add(Me.txtSuchwert)
        Me.panSuche.Dock = System.Windows.Forms.DockStyle.Top
        Me.panSuche.Location = New System.Drawing.Point(0, 31)
        Me.panSuche.Name = "panSuche"
        Me.panSuche.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundCustom3
        Me.panSuche.Size = New System.Drawing.Size(800, 38)
        Me.panSuche.TabIndex = 20
        '
        'Timer
        '
        '
        'frmSearchArtenWerbeo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.DataGrid_ArtMapping)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.panSuche)
        Me.Controls.Add(Me.HeaderMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchArtenWerbeo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panSuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSuche.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdRefresh As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAddTaxon As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAddArten As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRemoveItems As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdClearItems As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents DataGrid_ArtMapping As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtSuchwert As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panSuche As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Timer As System.Windows.Forms.Timer

End Class
