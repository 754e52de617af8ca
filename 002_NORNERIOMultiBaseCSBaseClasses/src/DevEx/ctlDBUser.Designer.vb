Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlDBUser
    Inherits ctlOptionsseite

    'Control überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        gridUsers = New DevExpress.XtraGrid.GridControl()
        viewUsers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpGitter = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(gridUsers, ComponentModel.ISupportInitialize).BeginInit()
        CType(viewUsers, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpGitter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(gridUsers)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(356, 237)
        LayoutMain.TabIndex = 0
        ' 
        ' gridUsers
        ' 
        gridUsers.AccessibleDescription = "Liste der Benutzer, die derzeit an der Datenbank angemeldet sind."
        gridUsers.AccessibleName = "Angemeldete Datenbankbenutzer"
        gridUsers.Location = New Point(2, 25)
        gridUsers.MainView = viewUsers
        gridUsers.Name = "gridUsers"
        gridUsers.Size = New Size(352, 210)
        gridUsers.TabIndex = 0
        gridUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {viewUsers})
        ' 
        ' viewUsers
        ' 
        viewUsers.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        viewUsers.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        viewUsers.GridControl = gridUsers
        viewUsers.Name = "viewUsers"
        viewUsers.OptionsBehavior.Editable = False
        viewUsers.OptionsCustomization.AllowColumnMoving = False
        viewUsers.OptionsCustomization.AllowFilter = False
        viewUsers.OptionsCustomization.AllowGroup = False
        viewUsers.OptionsCustomization.AllowRowSizing = False
        viewUsers.OptionsSelection.EnableAppearanceFocusedCell = False
        viewUsers.OptionsView.ColumnAutoWidth = True
        viewUsers.OptionsView.ShowGroupPanel = False
        viewUsers.OptionsView.ShowIndicator = False
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpGitter})
        Root.Name = "Root"
        Root.Size = New Size(356, 237)
        Root.TextVisible = False
        ' 
        ' grpGitter
        ' 
        grpGitter.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        grpGitter.GroupStyle = DevExpress.Utils.GroupStyle.Light
        grpGitter.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpGitter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGrid})
        grpGitter.Location = New Point(0, 0)
        grpGitter.Name = "grpGitter"
        grpGitter.Size = New Size(356, 237)
        grpGitter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpGitter.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpGitter.Text = "Aktuell angemeldete Datenbankbenutzer"
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = gridUsers
        itemGrid.Location = New Point(0, 0)
        itemGrid.Name = "itemGrid"
        itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemGrid.Size = New Size(356, 214)
        itemGrid.TextVisible = False
        ' 
        ' ctlDBUser
        ' 
        Controls.Add(LayoutMain)
        Name = "ctlDBUser"
        Size = New Size(356, 237)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(gridUsers, ComponentModel.ISupportInitialize).EndInit()
        CType(viewUsers, ComponentModel.ISupportInitialize).EndInit()
        CType(grpGitter, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGitter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents gridUsers As DevExpress.XtraGrid.GridControl
    Friend WithEvents viewUsers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
