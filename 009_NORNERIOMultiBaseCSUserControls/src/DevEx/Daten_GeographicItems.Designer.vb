Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Daten_GeographicItems
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.gridItems = New DevExpress.XtraGrid.GridControl()
        Me.viewItems = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colTyp = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWert = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSort = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.gridItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.viewItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.gridItems)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(439, 120)
        Me.LayoutMain.TabIndex = 0
        '
        'gridItems
        '
        Me.gridItems.AccessibleDescription = "Liste der geographischen Elemente zum Fundort, etwa Land, Bundesland, Kreis und " &
    "Gemeinde."
        Me.gridItems.AccessibleName = "Geographische Elemente"
        Me.gridItems.Location = New System.Drawing.Point(14, 32)
        Me.gridItems.MainView = Me.viewItems
        Me.gridItems.Name = "gridItems"
        Me.gridItems.Size = New System.Drawing.Size(411, 74)
        Me.gridItems.TabIndex = 0
        Me.gridItems.TabStop = False
        Me.gridItems.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.viewItems})
        '
        'viewItems
        '
        Me.viewItems.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.viewItems.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colTyp, Me.colWert, Me.colSort})
        Me.viewItems.GridControl = Me.gridItems
        Me.viewItems.Name = "viewItems"
        Me.viewItems.OptionsBehavior.Editable = False
        Me.viewItems.OptionsCustomization.AllowColumnMoving = False
        Me.viewItems.OptionsCustomization.AllowFilter = False
        Me.viewItems.OptionsCustomization.AllowGroup = False
        Me.viewItems.OptionsCustomization.AllowSort = False
        Me.viewItems.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.viewItems.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.viewItems.OptionsSelection.EnableAppearanceHideSelection = False
        Me.viewItems.OptionsView.ShowColumnHeaders = False
        Me.viewItems.OptionsView.ShowGroupPanel = False
        Me.viewItems.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.viewItems.OptionsView.ShowIndicator = False
        '
        'colTyp
        '
        Me.colTyp.Caption = "Typ"
        Me.colTyp.FieldName = "Typ"
        Me.colTyp.Name = "colTyp"
        Me.colTyp.OptionsColumn.AllowEdit = False
        Me.colTyp.OptionsColumn.AllowFocus = False
        Me.colTyp.Visible = True
        Me.colTyp.VisibleIndex = 0
        Me.colTyp.Width = 40
        '
        'colWert
        '
        Me.colWert.Caption = "Wert"
        Me.colWert.FieldName = "Wert"
        Me.colWert.Name = "colWert"
        Me.colWert.OptionsColumn.AllowEdit = False
        Me.colWert.OptionsColumn.AllowFocus = False
        Me.colWert.Visible = True
        Me.colWert.VisibleIndex = 1
        Me.colWert.Width = 60
        '
        'colSort
        '
        Me.colSort.Caption = "ID_Sort"
        Me.colSort.FieldName = "ID_Sort"
        Me.colSort.Name = "colSort"
        Me.colSort.OptionsColumn.AllowEdit = False
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(439, 120)
        Me.Root.Text = "Geographische Elemente"
        Me.Root.TextVisible = True
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.gridItems
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New System.Drawing.Size(415, 78)
        Me.itemGrid.TextVisible = False
        '
        'Daten_GeographicItems
        '
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Daten_GeographicItems"
        Me.Size = New System.Drawing.Size(439, 120)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.gridItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.viewItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents gridItems As DevExpress.XtraGrid.GridControl
    Friend WithEvents viewItems As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colTyp As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSort As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
