Namespace Referenz
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenzMissingSpecies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReferenzMissingSpecies))
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.HeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdDoWork = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GridGroupingEx)
        Me.PanelMain.Controls.Add(Me.SimpleFilterBar)
        Me.PanelMain.Controls.Add(Me.FormFooter)
        Me.PanelMain.Controls.Add(Me.HeaderMain)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom2
        Me.PanelMain.Size = New System.Drawing.Size(901, 522)
        Me.PanelMain.TabIndex = 3
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AllColumns = CType(resources.GetObject("GridGroupingEx.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.AllowDropDBFFiles = False
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = False
        Me.GridGroupingEx.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingEx.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingEx.ColumnCaptions = CType(resources.GetObject("GridGroupingEx.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingEx.ColumnMinWidth = 100
        Me.GridGroupingEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingEx.ExcludeColumns = CType(resources.GetObject("GridGroupingEx.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingEx.IsCanEditCell = False
        Me.GridGroupingEx.IsReadOnly = False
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
        Me.GridGroupingEx.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingEx.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingEx.Location = New System.Drawing.Point(0, 31)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingEx.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingEx.Size = New System.Drawing.Size(901, 358)
        Me.GridGroupingEx.StandardColumns = CType(resources.GetObject("GridGroupingEx.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.TabIndex = 4
        Me.GridGroupingEx.Text = "GridGroupingEx1"
        Me.GridGroupingEx.TopRowIndex = 2
        Me.GridGroupingEx.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingEx.VersionInfo = "1.0.5.973"
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = False
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
        Me.SimpleFilterBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SimpleFilterBar.ExcludeColumns = CType(resources.GetObject("SimpleFilterBar.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.FieldCaptions = CType(resources.GetObject("SimpleFilterBar.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = ""
        Me.SimpleFilterBar.HeaderIcon = CType(resources.GetObject("SimpleFilterBar.HeaderIcon"), System.Drawing.Image)
        Me.SimpleFilterBar.HeaderTitle = "Einträge filtern"
        Me.SimpleFilterBar.Image = Nothing
        Me.SimpleFilterBar.KeyFieldName = ""
        Me.SimpleFilterBar.Location = New System.Drawing.Point(0, 389)
        Me.SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBar.MaxRows = 0
        Me.SimpleFilterBar.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.NumericFields = CType(resources.GetObject("SimpleFilterBar.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(901, 95)
        Me.SimpleFilterBar.TabIndex = 5
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.VornUndHinten
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = False
        Me.FormFooter.ApplyButtonText = "&Schließen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 484)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Veröffentlichen"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(901, 38)
        Me.FormFooter.TabIndex = 2
        '
        'HeaderMain
        '
        Me.HeaderMain.AllowButtonSpecToolTips = True
        Me.HeaderMain.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdDoWork})
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(901, 31)
        Me.HeaderMain.TabIndex = 0
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Unbearbeitete Artmeldungen"
        Me.HeaderMain.Values.Image = Nothing
        '
        'cmdDoWork
        '
        Me.cmdDoWork.Image = My.Resources.Resources.add
        Me.cmdDoWork.ToolTipTitle = "Artmeldung bearbeiten"
        Me.cmdDoWork.UniqueName = "A3CF4D9A97754706118D5B19EFAABA2D"
        '
        'frmReferenzMissingSpecies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(901, 522)
        Me.Controls.Add(Me.PanelMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReferenzMissingSpecies"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents cmdDoWork As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents SimpleFilterBar As NORNERIO.Standard.Controls.SimpleFilterBar
End Class
End Namespace
