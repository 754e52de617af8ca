Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Daten_InfoGrid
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        gridItems = New DevExpress.XtraGrid.GridControl()
        viewItems = New DevExpress.XtraGrid.Views.Grid.GridView()
        colBezeichnung = New DevExpress.XtraGrid.Columns.GridColumn()
        colWert = New DevExpress.XtraGrid.Columns.GridColumn()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(gridItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(viewItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(gridItems)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(439, 120)
        LayoutMain.TabIndex = 0
        ' 
        ' gridItems
        ' 
        gridItems.AccessibleDescription = "Liste mit Bezeichnung und Wert"
        gridItems.AccessibleName = "Informationen"
        gridItems.Location = New Point(14, 32)
        gridItems.MainView = viewItems
        gridItems.Name = "gridItems"
        gridItems.Size = New Size(411, 74)
        gridItems.TabIndex = 0
        gridItems.TabStop = False
        gridItems.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {viewItems})
        ' 
        ' viewItems
        ' 
        viewItems.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        viewItems.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {colBezeichnung, colWert})
        viewItems.GridControl = gridItems
        viewItems.Name = "viewItems"
        viewItems.OptionsBehavior.Editable = False
        viewItems.OptionsCustomization.AllowColumnMoving = False
        viewItems.OptionsCustomization.AllowFilter = False
        viewItems.OptionsCustomization.AllowGroup = False
        viewItems.OptionsCustomization.AllowSort = False
        viewItems.OptionsMenu.EnableColumnMenu = False
        viewItems.OptionsSelection.EnableAppearanceFocusedCell = False
        viewItems.OptionsSelection.EnableAppearanceFocusedRow = False
        viewItems.OptionsSelection.EnableAppearanceHideSelection = False
        viewItems.OptionsView.ColumnAutoWidth = True
        viewItems.OptionsView.ShowColumnHeaders = False
        viewItems.OptionsView.ShowGroupPanel = False
        viewItems.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.False
        viewItems.OptionsView.ShowIndicator = False
        ' 
        ' colBezeichnung
        ' 
        colBezeichnung.Caption = "Bezeichnung"
        colBezeichnung.FieldName = "Bezeichnung"
        colBezeichnung.Name = "colBezeichnung"
        colBezeichnung.OptionsColumn.AllowEdit = False
        colBezeichnung.OptionsColumn.AllowFocus = False
        colBezeichnung.Visible = True
        colBezeichnung.VisibleIndex = 0
        colBezeichnung.Width = 40
        ' 
        ' colWert
        ' 
        colWert.Caption = "Wert"
        colWert.FieldName = "Wert"
        colWert.Name = "colWert"
        colWert.OptionsColumn.AllowEdit = False
        colWert.OptionsColumn.AllowFocus = False
        colWert.Visible = True
        colWert.VisibleIndex = 1
        colWert.Width = 60
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGrid})
        Root.Name = "Root"
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(439, 120)
        Root.Text = "Informationen"
        Root.TextVisible = True
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = gridItems
        itemGrid.Location = New Point(0, 0)
        itemGrid.Name = "itemGrid"
        itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemGrid.Size = New Size(415, 78)
        itemGrid.TextVisible = False
        ' 
        ' Daten_InfoGrid
        ' 
        AutoScaleDimensions = New SizeF(6.0F, 13.0F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "Daten_InfoGrid"
        Size = New Size(439, 120)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(gridItems, ComponentModel.ISupportInitialize).EndInit()
        CType(viewItems, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents gridItems As DevExpress.XtraGrid.GridControl
    Friend WithEvents viewItems As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colBezeichnung As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
