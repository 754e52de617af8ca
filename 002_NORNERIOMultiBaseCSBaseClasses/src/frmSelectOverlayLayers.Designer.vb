<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectOverlayLayers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectOverlayLayers))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.PanelOutput = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.PanelOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOutput.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Dienst testen"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 490)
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
        Me.FormFooter.Size = New System.Drawing.Size(670, 38)
        Me.FormFooter.TabIndex = 1
        '
        'PanelOutput
        '
        Me.PanelOutput.Controls.Add(Me.GridGroupingControl)
        Me.PanelOutput.Controls.Add(Me.SimpleFilterBar)
        Me.PanelOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOutput.Location = New System.Drawing.Point(0, 31)
        Me.PanelOutput.Name = "PanelOutput"
        Me.PanelOutput.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelOutput.Size = New System.Drawing.Size(670, 459)
        Me.PanelOutput.TabIndex = 7
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = True
        Me.GridGroupingControl.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControl.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 80
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.HideAlways
        Me.GridGroupingControl.Size = New System.Drawing.Size(670, 364)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 0
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "5.2.975"
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = True
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBar.DataBaseFieldNames = CType(resources.GetObject("SimpleFilterBar.DataBaseFieldNames"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
        Me.SimpleFilterBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SimpleFilterBar.ExcludeColumns = CType(resources.GetObject("SimpleFilterBar.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.FieldCaptions = CType(resources.GetObject("SimpleFilterBar.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = ""
        Me.SimpleFilterBar.HeaderIcon = Nothing
        Me.SimpleFilterBar.HeaderTitle = "In Liste suchen"
        Me.SimpleFilterBar.Image = Nothing
        Me.SimpleFilterBar.KeyFieldName = ""
        Me.SimpleFilterBar.Location = New System.Drawing.Point(0, 364)
        Me.SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBar.MaxRows = 0
        Me.SimpleFilterBar.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.NumericFields = CType(resources.GetObject("SimpleFilterBar.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(670, 95)
        Me.SimpleFilterBar.TabIndex = 8
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.Keine
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(670, 31)
        Me.KryptonHeader.TabIndex = 13
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Datenlayer auswählen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'frmSelectOverlayLayers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(670, 528)
        Me.Controls.Add(Me.PanelOutput)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectOverlayLayers"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelOutput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOutput.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelOutput As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents SimpleFilterBar As NORNERIO.Standard.Controls.SimpleFilterBar
End Class
