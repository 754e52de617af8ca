Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlReferenzEditArtDataVorkommen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGitter = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.GridGroupingEx)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(712, 455)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AccessibleDescription = "Bundeslaender und ob die Art dort vorkommt. Ueber das Kontextmenue lassen sich di" &
    "e ausgewaehlten Zeilen setzen."
        Me.GridGroupingEx.AccessibleName = "Bundeslandvorkommen"
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = False
        Me.GridGroupingEx.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingEx.ColumnMinWidth = 100
        Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingEx.IsReadOnly = False
        Me.GridGroupingEx.IsShowFilterBar = False
        Me.GridGroupingEx.IsToolTipVisible = True
        Me.GridGroupingEx.IsUseAlternatingRowColor = True
        Me.GridGroupingEx.IsUseAutoColumnWidths = False
        Me.GridGroupingEx.IsUseGridLines = False
        Me.GridGroupingEx.Location = New System.Drawing.Point(12, 30)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingEx.Size = New System.Drawing.Size(688, 413)
        Me.GridGroupingEx.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGitter})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(712, 455)
        Me.Root.Text = "Allgemeine Daten: Bundeslandvorkommen"
        '
        'itemGitter
        '
        Me.itemGitter.Control = Me.GridGroupingEx
        Me.itemGitter.Location = New System.Drawing.Point(0, 0)
        Me.itemGitter.Name = "itemGitter"
        Me.itemGitter.Size = New System.Drawing.Size(692, 417)
        Me.itemGitter.TextVisible = False
        '
        'ctlReferenzEditArtDataVorkommen
        '
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlReferenzEditArtDataVorkommen"
        Me.Size = New System.Drawing.Size(712, 455)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGitter As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
