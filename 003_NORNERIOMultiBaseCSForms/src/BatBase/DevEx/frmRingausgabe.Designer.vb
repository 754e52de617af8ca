Namespace BatBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRingausgabe
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.GridGroupingEx)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(793, 392)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AccessibleDescription = "Liste der Ringausgaben des gewählten Beringers"
        Me.GridGroupingEx.AccessibleName = "Ringausgaben"
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = False
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.ColumnMinWidth = 100
        Me.GridGroupingEx.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.after_AutoFilterCells_OHNE_VerbundeneFilter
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
        Me.GridGroupingEx.IsShowFilterBar = False
        Me.GridGroupingEx.IsToolTipVisible = True
        Me.GridGroupingEx.IsUseAlternatingRowColor = True
        Me.GridGroupingEx.IsUseAutoColumnWidths = False
        Me.GridGroupingEx.IsUseGridLines = False
        Me.GridGroupingEx.IsUseInternColumnRemove = False
        Me.GridGroupingEx.IsUseInternColumnSelection = False
        Me.GridGroupingEx.ListItemFont = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemFont.normal
        Me.GridGroupingEx.ListItemSize = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemSize.normal
        Me.GridGroupingEx.Location = New System.Drawing.Point(12, 32)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RahmenSichtbar = False
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.Size = New System.Drawing.Size(769, 348)
        Me.GridGroupingEx.TabIndex = 0
        Me.GridGroupingEx.Text = "GridGroupingEx"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(793, 392)
        Me.Root.Text = "Ringausgabe"
        Me.Root.TextVisible = True
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.GridGroupingEx
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New System.Drawing.Size(769, 348)
        Me.itemGrid.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 392)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(793, 42)
        Me.FormFooter.TabIndex = 1
        '
        'frmRingausgabe
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(793, 434)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRingausgabe"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ringausgabe"
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
