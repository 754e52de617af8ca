Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFHLRT_Analysis_5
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
        txtLRT = New Standard.Controls.DevEx.FilterTextBox()
        cboOrt = New Standard.Controls.DevEx.Eingabe()
        cboJahr = New Standard.Controls.DevEx.Eingabe()
        chk_UsePartPlaces = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        item_UsePartPlaces = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtLRT, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(chk_UsePartPlaces.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLRT, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(item_UsePartPlaces, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtLRT)
        LayoutMain.Controls.Add(cboOrt)
        LayoutMain.Controls.Add(cboJahr)
        LayoutMain.Controls.Add(chk_UsePartPlaces)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(238, 463)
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
        ' cboOrt
        ' 
        cboOrt.AccessibleDescription = "Untersuchungsgebiet, für das ausgewertet wird."
        cboOrt.AccessibleName = "Gebiet"
        cboOrt.AccessibleRole = AccessibleRole.ComboBox
        cboOrt.IsButtonVisible = False
        cboOrt.IsReadOnly = False
        cboOrt.Name = "cboOrt"
        cboOrt.TabIndex = 1
        cboOrt.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        cboOrt.Value = ""
        ' 
        ' cboJahr
        ' 
        cboJahr.AccessibleDescription = "Berichtszeitraum, für den ausgewertet wird."
        cboJahr.AccessibleName = "Zeitraum"
        cboJahr.AccessibleRole = AccessibleRole.ComboBox
        cboJahr.IsButtonVisible = False
        cboJahr.IsReadOnly = False
        cboJahr.Name = "cboJahr"
        cboJahr.TabIndex = 2
        cboJahr.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        cboJahr.Value = ""
        ' 
        ' chk_UsePartPlaces
        ' 
        chk_UsePartPlaces.AccessibleDescription = "Bezieht die Teilgebiete in die Auswertung ein."
        chk_UsePartPlaces.AccessibleName = "Teilgebiete einschließen"
        chk_UsePartPlaces.Name = "chk_UsePartPlaces"
        chk_UsePartPlaces.Properties.Caption = "Teilgebiete einschließen"
        chk_UsePartPlaces.StyleController = LayoutMain
        chk_UsePartPlaces.TabIndex = 3
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemLRT, itemOrt, itemJahr, item_UsePartPlaces, spaceRest})
        Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Root.Name = "Root"
        Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.True
        Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 100.0R}})
        Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.Percent, .Height = 100.0R}})
        Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Root.Size = New Size(238, 463)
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
        itemLRT.Size = New Size(238, 24)
        itemLRT.Text = "LRT"
        ' 
        ' itemOrt
        ' 
        itemOrt.Control = cboOrt
        itemOrt.Location = New Point(0, 0)
        itemOrt.Name = "itemOrt"
        itemOrt.OptionsTableLayoutItem.ColumnIndex = 0
        itemOrt.OptionsTableLayoutItem.RowIndex = 1
        itemOrt.Size = New Size(238, 24)
        itemOrt.Text = "Gebiet"
        ' 
        ' itemJahr
        ' 
        itemJahr.Control = cboJahr
        itemJahr.Location = New Point(0, 0)
        itemJahr.Name = "itemJahr"
        itemJahr.OptionsTableLayoutItem.ColumnIndex = 0
        itemJahr.OptionsTableLayoutItem.RowIndex = 2
        itemJahr.Size = New Size(238, 24)
        itemJahr.Text = "Zeitraum"
        ' 
        ' item_UsePartPlaces
        ' 
        item_UsePartPlaces.Control = chk_UsePartPlaces
        item_UsePartPlaces.Location = New Point(0, 0)
        item_UsePartPlaces.Name = "item_UsePartPlaces"
        item_UsePartPlaces.OptionsTableLayoutItem.ColumnIndex = 0
        item_UsePartPlaces.OptionsTableLayoutItem.RowIndex = 3
        item_UsePartPlaces.Size = New Size(238, 24)
        item_UsePartPlaces.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 0)
        spaceRest.Name = "spaceRest"
        spaceRest.OptionsTableLayoutItem.ColumnIndex = 0
        spaceRest.OptionsTableLayoutItem.ColumnSpan = 1
        spaceRest.OptionsTableLayoutItem.RowIndex = 4
        spaceRest.Size = New Size(238, 24)
        ' 
        ' FFHLRT_Analysis_5
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "FFHLRT_Analysis_5"
        Size = New Size(238, 463)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtLRT, ComponentModel.ISupportInitialize).EndInit()
        CType(cboOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(chk_UsePartPlaces.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLRT, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(item_UsePartPlaces, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtLRT As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboOrt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboJahr As Standard.Controls.DevEx.Eingabe
    Friend WithEvents chk_UsePartPlaces As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UsePartPlaces As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
