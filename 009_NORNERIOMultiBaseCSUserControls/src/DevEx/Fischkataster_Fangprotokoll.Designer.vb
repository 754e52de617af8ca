Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fischkataster_Fangprotokoll
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.GridGroupingDaten = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.GridGroupingDaten)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(860, 220)
        Me.LayoutMain.TabIndex = 0
        '
        'GridGroupingDaten
        '
        Me.GridGroupingDaten.AccessibleDescription = "Beobachtungen des Fangprotokolls; Doppelklick öffnet eine Beobachtung, das Kontex" &
    "tmenü bearbeitet, ordnet zu und löscht."
        Me.GridGroupingDaten.AccessibleName = "Fangprotokoll"
        Me.GridGroupingDaten.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.GridGroupingDaten.AllowUserEditColumnPositions = True
        Me.GridGroupingDaten.AllowUserResizeColumns = True
        Me.GridGroupingDaten.AllowUserResizeRows = False
        Me.GridGroupingDaten.AppTitle = ""
        Me.GridGroupingDaten.ColumnMinWidth = 100
        Me.GridGroupingDaten.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Extended
        Me.GridGroupingDaten.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingDaten.IsCanEditCell = False
        Me.GridGroupingDaten.IsReadOnly = False
        Me.GridGroupingDaten.IsSetColumnsCaptions = True
        Me.GridGroupingDaten.IsSetColumnsPosition = True
        Me.GridGroupingDaten.IsSetColumnsWidth = True
        Me.GridGroupingDaten.IsSetVisibleColumns = True
        Me.GridGroupingDaten.IsShowFilterBar = False
        Me.GridGroupingDaten.IsToolTipVisible = True
        Me.GridGroupingDaten.IsUseAlternatingRowColor = True
        Me.GridGroupingDaten.IsUseAutoColumnWidths = False
        Me.GridGroupingDaten.IsUseGridLines = False
        Me.GridGroupingDaten.IsUseInternColumnRemove = False
        Me.GridGroupingDaten.IsUseInternColumnSelection = False
        Me.GridGroupingDaten.Location = New System.Drawing.Point(2, 30)
        Me.GridGroupingDaten.MaxRowsFilterBar = 50000
        Me.GridGroupingDaten.MultiSelect = True
        Me.GridGroupingDaten.Name = "GridGroupingDaten"
        Me.GridGroupingDaten.RahmenSichtbar = False
        Me.GridGroupingDaten.RegistryName = ""
        Me.GridGroupingDaten.RegistryType = ""
        Me.GridGroupingDaten.Size = New System.Drawing.Size(856, 188)
        Me.GridGroupingDaten.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(860, 220)
        Me.Root.Text = "Fangprotokoll"
        Me.Root.TextVisible = True
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.GridGroupingDaten
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New System.Drawing.Size(856, 188)
        Me.itemGrid.TextVisible = False
        '
        'Fischkataster_Fangprotokoll
        '
        Me.AutoLayoutZeilen = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Fischkataster_Fangprotokoll"
        Me.Size = New System.Drawing.Size(860, 220)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGroupingDaten As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
