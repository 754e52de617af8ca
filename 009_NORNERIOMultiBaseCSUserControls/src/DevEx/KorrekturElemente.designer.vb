Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KorrekturElemente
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
        Me.components = New System.ComponentModel.Container()
        Me.gridItems = New DevExpress.XtraGrid.GridControl()
        Me.viewItems = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colInfo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editStatus = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.BilderStatus = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.gridItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.viewItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BilderStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BilderStatus
        '
        Me.BilderStatus.ImageSize = New System.Drawing.Size(16, 16)
        '
        'gridItems
        '
        Me.gridItems.AccessibleDescription = "Liste der Korrektureinträge"
        Me.gridItems.AccessibleName = "Korrekturliste"
        Me.gridItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridItems.Location = New System.Drawing.Point(0, 0)
        Me.gridItems.MainView = Me.viewItems
        Me.gridItems.Name = "gridItems"
        Me.gridItems.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.editStatus})
        Me.gridItems.Size = New System.Drawing.Size(517, 379)
        Me.gridItems.TabIndex = 0
        Me.gridItems.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.viewItems})
        '
        'viewItems
        '
        Me.viewItems.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.viewItems.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colStatus, Me.colInfo})
        Me.viewItems.GridControl = Me.gridItems
        Me.viewItems.Name = "viewItems"
        Me.viewItems.OptionsBehavior.Editable = False
        Me.viewItems.OptionsCustomization.AllowColumnMoving = False
        Me.viewItems.OptionsCustomization.AllowFilter = False
        Me.viewItems.OptionsCustomization.AllowGroup = False
        Me.viewItems.OptionsCustomization.AllowSort = False
        Me.viewItems.OptionsMenu.EnableColumnMenu = False
        Me.viewItems.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.viewItems.OptionsSelection.MultiSelect = False
        Me.viewItems.OptionsView.ColumnAutoWidth = True
        Me.viewItems.OptionsView.ShowColumnHeaders = False
        Me.viewItems.OptionsView.ShowGroupPanel = False
        Me.viewItems.OptionsView.ShowIndicator = False
        '
        'colStatus
        '
        Me.colStatus.ColumnEdit = Me.editStatus
        Me.colStatus.FieldName = "ID_Status"
        Me.colStatus.MaxWidth = 24
        Me.colStatus.MinWidth = 24
        Me.colStatus.Name = "colStatus"
        Me.colStatus.Visible = True
        Me.colStatus.VisibleIndex = 0
        Me.colStatus.Width = 24
        '
        'colInfo
        '
        Me.colInfo.FieldName = "KorrekturInfo"
        Me.colInfo.Name = "colInfo"
        Me.colInfo.Visible = True
        Me.colInfo.VisibleIndex = 1
        '
        'editStatus
        '
        Me.editStatus.Appearance.Options.UseTextOptions = True
        Me.editStatus.AutoHeight = False
        Me.editStatus.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.editStatus.Name = "editStatus"
        Me.editStatus.SmallImages = Me.BilderStatus
        '
        'KorrekturElemente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.gridItems)
        Me.Name = "KorrekturElemente"
        Me.Size = New System.Drawing.Size(517, 379)
        CType(Me.editStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BilderStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.viewItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridItems As DevExpress.XtraGrid.GridControl
    Friend WithEvents viewItems As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colInfo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents editStatus As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents BilderStatus As DevExpress.Utils.ImageCollection

End Class
End Namespace
