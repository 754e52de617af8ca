Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListSearch
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListSearch))
        Me.txtSuchbegriff = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.cboFilter = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cboSuchfeld = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblFilter = New DevExpress.XtraEditors.LabelControl()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem_lblFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem_cboFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooterDev()
        Me.DataGrid = New DevExpress.XtraGrid.GridControl()
        Me.DataGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.txtSuchbegriff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.cboFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem_lblFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem_cboFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSuchbegriff
        '
        Me.txtSuchbegriff.Location = New System.Drawing.Point(92, 33)
        Me.txtSuchbegriff.Name = "txtSuchbegriff"
        Me.txtSuchbegriff.Size = New System.Drawing.Size(680, 20)
        Me.txtSuchbegriff.StyleController = Me.LayoutControl
        Me.txtSuchbegriff.TabIndex = 2
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.cboFilter)
        Me.LayoutControl.Controls.Add(Me.cboSuchfeld)
        Me.LayoutControl.Controls.Add(Me.lblFilter)
        Me.LayoutControl.Controls.Add(Me.txtSuchbegriff)
        Me.LayoutControl.Controls.Add(Me.Label2)
        Me.LayoutControl.Controls.Add(Me.Label1)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LayoutControl.Location = New System.Drawing.Point(0, 301)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(3190, 160, 650, 400))
        Me.LayoutControl.Root = Me.Root
        Me.HelpProvider.SetShowHelp(Me.LayoutControl, False)
        Me.LayoutControl.Size = New System.Drawing.Size(784, 122)
        Me.LayoutControl.TabIndex = 7
        Me.LayoutControl.Text = "LayoutControl1"
        '
        'cboFilter
        '
        Me.cboFilter.Location = New System.Drawing.Point(92, 81)
        Me.cboFilter.Name = "cboFilter"
        Me.cboFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFilter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboFilter.Size = New System.Drawing.Size(680, 20)
        Me.cboFilter.StyleController = Me.LayoutControl
        Me.cboFilter.TabIndex = 6
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.Location = New System.Drawing.Point(92, 57)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSuchfeld.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSuchfeld.Size = New System.Drawing.Size(680, 20)
        Me.cboSuchfeld.StyleController = Me.LayoutControl
        Me.cboSuchfeld.TabIndex = 4
        '
        'lblFilter
        '
        Me.lblFilter.Location = New System.Drawing.Point(12, 81)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(76, 13)
        Me.lblFilter.StyleController = Me.LayoutControl
        Me.lblFilter.TabIndex = 5
        Me.lblFilter.Text = "Filter"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.StyleController = Me.LayoutControl
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Suchfeld"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.StyleController = Me.LayoutControl
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Suchbegriff"
        '
        'Root
        '
        Me.Root.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("223 Treffer", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, False, False, True, Nothing, -1)})
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem_lblFilter, Me.LayoutControlItem_cboFilter})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(784, 122)
        Me.Root.Text = "Liste durchsuchen"
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.Label1
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(0, 17)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(80, 17)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(80, 24)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.txtSuchbegriff
        Me.LayoutControlItem2.Location = New System.Drawing.Point(80, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(684, 24)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.Label2
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(80, 17)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(80, 17)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(80, 24)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.cboSuchfeld
        Me.LayoutControlItem4.Location = New System.Drawing.Point(80, 24)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(684, 24)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem_lblFilter
        '
        Me.LayoutControlItem_lblFilter.Control = Me.lblFilter
        Me.LayoutControlItem_lblFilter.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem_lblFilter.MaxSize = New System.Drawing.Size(80, 17)
        Me.LayoutControlItem_lblFilter.MinSize = New System.Drawing.Size(80, 17)
        Me.LayoutControlItem_lblFilter.Name = "LayoutControlItem_lblFilter"
        Me.LayoutControlItem_lblFilter.Size = New System.Drawing.Size(80, 33)
        Me.LayoutControlItem_lblFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem_lblFilter.TextVisible = False
        '
        'LayoutControlItem_cboFilter
        '
        Me.LayoutControlItem_cboFilter.Control = Me.cboFilter
        Me.LayoutControlItem_cboFilter.Location = New System.Drawing.Point(80, 48)
        Me.LayoutControlItem_cboFilter.Name = "LayoutControlItem_cboFilter"
        Me.LayoutControlItem_cboFilter.Size = New System.Drawing.Size(684, 33)
        Me.LayoutControlItem_cboFilter.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 423)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(784, 38)
        Me.FormFooter.TabIndex = 1
        '
        'DataGrid
        '
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.MainView = Me.DataGridView
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.Size = New System.Drawing.Size(784, 301)
        Me.DataGrid.TabIndex = 36
        Me.DataGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.DataGridView})
        '
        'DataGridView
        '
        Me.DataGridView.GridControl = Me.DataGrid
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.OptionsView.ShowGroupPanel = False
        '
        'frmListSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 461)
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.Icon = CType(resources.GetObject("frmListSearch.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.txtSuchbegriff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.cboFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem_lblFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem_cboFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooterDev
    Friend WithEvents lblFilter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboFilter As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboSuchfeld As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtSuchbegriff As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem_lblFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem_cboFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DataGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents DataGridView As DevExpress.XtraGrid.Views.Grid.GridView
End Class
End Namespace
