Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditList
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
        SplitterMain = New Standard.Controls.DevEx.SplitterEx
        GridGroupingEx = New Standard.Controls.DevEx.GridEx
        SimpleFilterBar = New Standard.Controls.DevEx.SimpleFilterBar
        CType(SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        SplitterMain.Panel1.SuspendLayout()
        CType(SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        SplitterMain.Panel2.SuspendLayout()
        SplitterMain.SuspendLayout()
        CType(GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        SplitterMain.AccessibleDescription = "Teilt die Ansicht in die Liste der Referenzeinträge und die Filterleiste darunt" & _
    "er."
        SplitterMain.AccessibleName = "Listenbereich"
        SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        SplitterMain.Horizontal = False
        SplitterMain.IsSplitterFixed = True
        SplitterMain.Location = New System.Drawing.Point(0, 0)
        SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        SplitterMain.Panel1.Controls.Add(GridGroupingEx)
        SplitterMain.Panel1.Text = "Panel1"
        '
        'SplitterMain.Panel2
        '
        SplitterMain.Panel2.Controls.Add(SimpleFilterBar)
        SplitterMain.Panel2.Text = "Panel2"
        SplitterMain.Size = New System.Drawing.Size(727, 494)
        SplitterMain.SplitterPosition = 110
        SplitterMain.TabIndex = 0
        '
        'GridGroupingEx
        '
        GridGroupingEx.AccessibleDescription = "Liste der Einträge der gewählten Referenzliste."
        GridGroupingEx.AccessibleName = "Referenzliste"
        GridGroupingEx.AllowUserEditColumnPositions = True
        GridGroupingEx.AllowUserResizeColumns = True
        GridGroupingEx.AllowUserResizeRows = False
        GridGroupingEx.AppTitle = ""
        GridGroupingEx.BorderStyle = System.Windows.Forms.BorderStyle.None
        GridGroupingEx.ColumnMinWidth = 100
        GridGroupingEx.Dock = System.Windows.Forms.DockStyle.Fill
        GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridGroupingEx.IsReadOnly = False
        GridGroupingEx.IsShowFilterBar = False
        GridGroupingEx.IsToolTipVisible = True
        GridGroupingEx.IsUseAlternatingRowColor = True
        GridGroupingEx.IsUseAutoColumnWidths = False
        GridGroupingEx.IsUseGridLines = False
        GridGroupingEx.Location = New System.Drawing.Point(0, 0)
        GridGroupingEx.MaxRowsFilterBar = 50000
        GridGroupingEx.MultiSelect = True
        GridGroupingEx.Name = "GridGroupingEx"
        GridGroupingEx.RegistryName = ""
        GridGroupingEx.RegistryType = ""
        GridGroupingEx.Size = New System.Drawing.Size(727, 379)
        GridGroupingEx.TabIndex = 1
        '
        'SimpleFilterBar
        '
        SimpleFilterBar.AccessibleDescription = "Filtert die Referenzliste nach Feldinhalten."
        SimpleFilterBar.AccessibleName = "Filter"
        SimpleFilterBar.AllowKlammern = False
        SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        SimpleFilterBar.DBMS = Standard.BaseClasses.Enums.eDBMS.Undefiniert
        SimpleFilterBar.Dock = System.Windows.Forms.DockStyle.Top
        SimpleFilterBar.FilterText = ""
        SimpleFilterBar.HeaderDescription = ""
        SimpleFilterBar.HeaderTitle = "Filter"
        SimpleFilterBar.Location = New System.Drawing.Point(0, 0)
        SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        SimpleFilterBar.Name = "SimpleFilterBar"
        SimpleFilterBar.ReturnBindingSource = True
        SimpleFilterBar.ShowFieldSelector = True
        SimpleFilterBar.Size = New System.Drawing.Size(727, 110)
        SimpleFilterBar.TabIndex = 2
        '
        'ctlReferenzEditList
        '
        Me.Controls.Add(SplitterMain)
        Me.Name = "ctlReferenzEditList"
        Me.Size = New System.Drawing.Size(727, 494)
        CType(SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.Panel1.ResumeLayout(False)
        CType(SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.Panel2.ResumeLayout(False)
        CType(SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.ResumeLayout(False)
        CType(GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitterMain As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents GridGroupingEx As Standard.Controls.DevEx.GridEx
    Friend WithEvents SimpleFilterBar As Standard.Controls.DevEx.SimpleFilterBar

End Class
End Namespace
