<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditFFHLRTArten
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditFFHLRTArten))
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.HeaderEditArtenSelect = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddArt = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveArt = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearArten = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdExportArten = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblItems = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmdAddArtenFromLastBZ = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AllColumns = CType(resources.GetObject("GridGroupingEx.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.AllowDropDBFFiles = True
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = False
        Me.GridGroupingEx.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingEx.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingEx.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingEx.ColumnCaptions = CType(resources.GetObject("GridGroupingEx.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingEx.ColumnMinWidth = 100
        Me.GridGroupingEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingEx.ExcludeColumns = CType(resources.GetObject("GridGroupingEx.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingEx.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingEx.IsCanEditCell = False
        Me.GridGroupingEx.IsReadOnly = True
        Me.GridGroupingEx.IsSetColumnsCaptions = True
        Me.GridGroupingEx.IsSetColumnsPosition = True
        Me.GridGroupingEx.IsSetColumnsWidth = True
        Me.GridGroupingEx.IsSetVisibleColumns = True
        Me.GridGroupingEx.IsShowFilterBar = True
        Me.GridGroupingEx.IsToolTipVisible = True
        Me.GridGroupingEx.IsUseAlternatingRowColor = True
        Me.GridGroupingEx.IsUseAutoColumnWidths = False
        Me.GridGroupingEx.IsUseGridLines = False
        Me.GridGroupingEx.IsUseInternColumnRemove = False
        Me.GridGroupingEx.IsUseInternColumnSelection = False
        Me.GridGroupingEx.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingEx.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingEx.Location = New System.Drawing.Point(0, 22)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingEx.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.WhenGridActive
        Me.GridGroupingEx.Size = New System.Drawing.Size(1098, 448)
        Me.GridGroupingEx.StandardColumns = CType(resources.GetObject("GridGroupingEx.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.TabIndex = 6
        Me.GridGroupingEx.TableDescriptor.AllowEdit = False
        Me.GridGroupingEx.TableOptions.DrawTextWithGdiInterop = True
        Me.GridGroupingEx.Text = "GridGroupingEx1"
        Me.GridGroupingEx.TextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.TopRowIndex = 2
        Me.GridGroupingEx.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingEx.VersionInfo = "1.0.5.968"
        Me.GridGroupingEx.WantTabKey = False
        '
        'HeaderEditArtenSelect
        '
        Me.HeaderEditArtenSelect.AllowButtonSpecToolTips = True
        Me.HeaderEditArtenSelect.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddArtenFromLastBZ, Me.cmdAddArt, Me.cmdRemoveArt, Me.cmdClearArten, Me.cmdExportArten})
        Me.HeaderEditArtenSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderEditArtenSelect.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderEditArtenSelect.Location = New System.Drawing.Point(0, 0)
        Me.HeaderEditArtenSelect.Name = "HeaderEditArtenSelect"
        Me.HeaderEditArtenSelect.Size = New System.Drawing.Size(1098, 22)
        Me.HeaderEditArtenSelect.TabIndex = 3
        Me.HeaderEditArtenSelect.Values.Description = ""
        Me.HeaderEditArtenSelect.Values.Heading = "Art wissenschaftlich / Art deutsch"
        Me.HeaderEditArtenSelect.Values.Image = Nothing
        '
        'cmdAddArt
        '
        Me.cmdAddArt.ToolTipTitle = "Eine Art hinzufügen"
        Me.cmdAddArt.UniqueName = "0b9cca443bdf4340a2e25ffd98abaed4"
        '
        'cmdRemoveArt
        '
        Me.cmdRemoveArt.ToolTipTitle = "Ausgewählte Arten entfernen"
        Me.cmdRemoveArt.UniqueName = "7cc3ad02b35b43d88e7ad7cd35dadc4f"
        '
        'cmdClearArten
        '
        Me.cmdClearArten.ToolTipTitle = "Alle Arten entfernen"
        Me.cmdClearArten.UniqueName = "3208ae7d3960412aa0acd3d4dae99ed4"
        '
        'cmdExportArten
        '
        Me.cmdExportArten.ToolTipTitle = "Arten als Microsoft Excel-Datei exportieren"
        Me.cmdExportArten.UniqueName = "30ffcfb171864a5c8ea8325dac9ccb4a"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooter.BackgroundColor = System.Drawing.Color.WhiteSmoke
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 492)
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
        Me.FormFooter.Size = New System.Drawing.Size(1098, 38)
        Me.FormFooter.TabIndex = 5
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblItems})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 470)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(1098, 22)
        Me.StatusStrip.SizingGrip = False
        Me.StatusStrip.TabIndex = 6
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'lblItems
        '
        Me.lblItems.Name = "lblItems"
        Me.lblItems.Size = New System.Drawing.Size(1083, 17)
        Me.lblItems.Spring = True
        Me.lblItems.Text = "lblItems"
        Me.lblItems.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdAddArtenFromLastBZ
        '
        Me.cmdAddArtenFromLastBZ.ToolTipTitle = "Arten aus dem letzten Berichtszeitraum hinzufügen"
        Me.cmdAddArtenFromLastBZ.UniqueName = "0ca86520efa84ed6ba8e8a11bbad0b2f"
        '
        'frmEditFFHLRTArten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1098, 530)
        Me.Controls.Add(Me.GridGroupingEx)
        Me.Controls.Add(Me.HeaderEditArtenSelect)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditFFHLRTArten"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmEditFFHLRTArten"
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderEditArtenSelect As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAddArt As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRemoveArt As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdClearArten As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents lblItems As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents GridGroupingEx As Standard.Controls.GridGroupingEx
    Friend WithEvents cmdExportArten As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAddArtenFromLastBZ As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
