Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlReferenzEditArtSteckbriefDetails
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        GridGroupingEx = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGitter = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(GridGroupingEx, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGitter, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(GridGroupingEx)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(712, 455)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' GridGroupingEx
        ' 
        GridGroupingEx.AccessibleDescription = "Zusatzfelder des Artensteckbriefs fuer das gewaehlte Bundesland."
        GridGroupingEx.AccessibleName = "Bundesland-Details"
        GridGroupingEx.AllowUserEditColumnPositions = True
        GridGroupingEx.AllowUserResizeColumns = True
        GridGroupingEx.AllowUserResizeRows = False
        GridGroupingEx.AlternatingRowColor = Color.FromArgb(CByte(255), CByte(255), CByte(225))
        GridGroupingEx.AppTitle = ""
        GridGroupingEx.BorderStyle = BorderStyle.None
        GridGroupingEx.ColumnMinWidth = 100
        GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridGroupingEx.IsReadOnly = False
        GridGroupingEx.IsShowFilterBar = False
        GridGroupingEx.IsToolTipVisible = True
        GridGroupingEx.IsUseAlternatingRowColor = True
        GridGroupingEx.IsUseAutoColumnWidths = False
        GridGroupingEx.IsUseGridLines = False
        GridGroupingEx.Location = New Point(12, 30)
        GridGroupingEx.MaxRowsFilterBar = 50000
        GridGroupingEx.MultiSelect = True
        GridGroupingEx.Name = "GridGroupingEx"
        GridGroupingEx.RegistryName = ""
        GridGroupingEx.RegistryType = ""
        GridGroupingEx.SelectionBackColor = Color.FromArgb(CByte(192), CByte(221), CByte(252))
        GridGroupingEx.Size = New Size(688, 413)
        GridGroupingEx.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGitter})
        Root.Name = "Root"
        Root.Size = New Size(712, 455)
        Root.Text = "Artensteckbrief: Bundesland-Details"
        ' 
        ' itemGitter
        ' 
        itemGitter.Control = GridGroupingEx
        itemGitter.Location = New Point(0, 0)
        itemGitter.Name = "itemGitter"
        itemGitter.Size = New Size(692, 417)
        itemGitter.TextVisible = False
        ' 
        ' ctlReferenzEditArtSteckbriefDetails
        ' 
        Controls.Add(LayoutMain)
        Name = "ctlReferenzEditArtSteckbriefDetails"
        Size = New Size(712, 455)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(GridGroupingEx, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGitter, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGroupingEx As Standard.Controls.DevEx.GridEx

    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGitter As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
