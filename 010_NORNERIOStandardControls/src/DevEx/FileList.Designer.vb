Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileList
    Inherits ctlBase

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
        components = New ComponentModel.Container()
        GridFiles = New DevExpress.XtraGrid.GridControl()
        GridViewFiles = New DevExpress.XtraGrid.Views.Grid.GridView()
        PictureEditImg = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        CType(GridFiles, ComponentModel.ISupportInitialize).BeginInit()
        CType(GridViewFiles, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureEditImg, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GridFiles
        ' 
        GridFiles.AccessibleDescription = "Listet die zugeordneten Dateien mit Name, Größe und Änderungsdatum auf."
        GridFiles.AccessibleName = "Dateiliste"
        GridFiles.AccessibleRole = Windows.Forms.AccessibleRole.Table

        GridFiles.AllowDrop = True
        GridFiles.Dock = DockStyle.Fill
        GridFiles.Location = New Point(0, 0)
        GridFiles.MainView = GridViewFiles
        GridFiles.Name = "GridFiles"
        GridFiles.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {PictureEditImg})
        GridFiles.TabIndex = 0
        GridFiles.UseEmbeddedNavigator = False
        GridFiles.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {GridViewFiles})
        ' 
        ' GridViewFiles
        ' 
        GridViewFiles.GridControl = GridFiles
        GridViewFiles.Name = "GridViewFiles"
        GridViewFiles.OptionsBehavior.Editable = False
        GridViewFiles.OptionsCustomization.AllowFilter = False
        GridViewFiles.OptionsCustomization.AllowGroup = False
        GridViewFiles.OptionsCustomization.AllowRowSizing = False
        GridViewFiles.OptionsMenu.EnableColumnMenu = False
        GridViewFiles.OptionsSelection.EnableAppearanceFocusedCell = False
        GridViewFiles.OptionsSelection.MultiSelect = False
        GridViewFiles.OptionsView.ColumnAutoWidth = True
        GridViewFiles.OptionsView.ShowGroupPanel = False
        GridViewFiles.OptionsView.ShowIndicator = False
        ' 
        ' PictureEditImg
        ' 
        PictureEditImg.Name = "PictureEditImg"
        PictureEditImg.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        ' 
        ' FileList
        ' 
        AllowDrop = True
        Controls.Add(GridFiles)
        Name = "FileList"
        CType(PictureEditImg, ComponentModel.ISupportInitialize).EndInit()
        CType(GridViewFiles, ComponentModel.ISupportInitialize).EndInit()
        CType(GridFiles, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GridFiles As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewFiles As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PictureEditImg As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
End Class
End Namespace
