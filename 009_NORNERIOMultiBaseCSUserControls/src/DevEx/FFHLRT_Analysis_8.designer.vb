Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Analysis_8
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        cboJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtLRT, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLRT, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtLRT)
        LayoutMain.Controls.Add(cboJahr)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(254, 465)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtLRT
        ' 
        txtLRT.AccessibleDescription = "Lebensraumtyp, für den ausgewertet wird."
        txtLRT.AccessibleName = "LRT"
        txtLRT.Name = "txtLRT"
        txtLRT.TabIndex = 0
        txtLRT.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' cboJahr
        ' 
        cboJahr.AccessibleDescription = "Berichtszeitraum, für den ausgewertet wird."
        cboJahr.AccessibleName = "Zeitraum"
        cboJahr.AccessibleRole = AccessibleRole.ComboBox
        cboJahr.IsButtonVisible = False
        cboJahr.IsReadOnly = False
        cboJahr.Name = "cboJahr"
        cboJahr.TabIndex = 1
        cboJahr.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        cboJahr.Value = ""
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemLRT, itemJahr, spaceRest})
        Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Root.Name = "Root"
        Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.True
        Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 100.0}})
        Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.Percent, .Height = 100.0}})
        Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Root.Size = New Size(254, 465)
        Root.Text = "Optionen"
        Root.TextVisible = True
        ' 
        ' itemLRT
        ' 
        itemLRT.Control = txtLRT
        itemLRT.Location = New Point(0, 0)
        itemLRT.Name = "itemLRT"
        itemLRT.OptionsTableLayoutItem.ColumnIndex = 0
        itemLRT.OptionsTableLayoutItem.RowIndex = 0
        itemLRT.Size = New Size(254, 24)
        itemLRT.Text = "LRT"
        ' 
        ' itemJahr
        ' 
        itemJahr.Control = cboJahr
        itemJahr.Location = New Point(0, 0)
        itemJahr.Name = "itemJahr"
        itemJahr.OptionsTableLayoutItem.ColumnIndex = 0
        itemJahr.OptionsTableLayoutItem.RowIndex = 1
        itemJahr.Size = New Size(254, 24)
        itemJahr.Text = "Zeitraum"
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 0)
        spaceRest.Name = "spaceRest"
        spaceRest.OptionsTableLayoutItem.ColumnIndex = 0
        spaceRest.OptionsTableLayoutItem.ColumnSpan = 1
        spaceRest.OptionsTableLayoutItem.RowIndex = 2
        spaceRest.Size = New Size(254, 24)
        ' 
        ' FFHLRT_Analysis_8
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "FFHLRT_Analysis_8"
        Size = New Size(254, 465)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtLRT, ComponentModel.ISupportInitialize).EndInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLRT, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtLRT As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboJahr As Standard.Controls.DevEx.Eingabe
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
