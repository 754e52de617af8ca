Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFHLRT_Analysis_Selector
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        cboTool = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        panParameter = New DevExpress.XtraEditors.PanelControl()
        FfHLRT_Analysis_1 = New FFHLRT_Analysis_1()
        FfHLRT_Analysis_2 = New FFHLRT_Analysis_2()
        FfHLRT_Analysis_3 = New FFHLRT_Analysis_3()
        FfHLRT_Analysis_4 = New FFHLRT_Analysis_4()
        FfHLRT_Analysis_5 = New FFHLRT_Analysis_5()
        FfHLRT_Analysis_6 = New FFHLRT_Analysis_6()
        FfHLRT_Analysis_7 = New FFHLRT_Analysis_7()
        FfHLRT_Analysis_8 = New FFHLRT_Analysis_8()
        FfHLRT_Analysis_9 = New FFHLRT_Analysis_9()
        FfHLRT_Analysis_10 = New FFHLRT_Analysis_10()
        cmdStart = New DevExpress.XtraEditors.SimpleButton()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemTool = New DevExpress.XtraLayout.LayoutControlItem()
        itemModus = New DevExpress.XtraLayout.LayoutControlItem()
        itemParameter = New DevExpress.XtraLayout.LayoutControlItem()
        spaceKnopf = New DevExpress.XtraLayout.EmptySpaceItem()
        itemStart = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(cboTool, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboModus, ComponentModel.ISupportInitialize).BeginInit()
        CType(panParameter, ComponentModel.ISupportInitialize).BeginInit()
        panParameter.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTool, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemModus, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemParameter, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceKnopf, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStart, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(cboTool)
        LayoutMain.Controls.Add(cboModus)
        LayoutMain.Controls.Add(panParameter)
        LayoutMain.Controls.Add(cmdStart)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(494, 538)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' cboTool
        ' 
        cboTool.AccessibleDescription = "Wählt die Auswertung aus, deren Ergebnis erstellt wird."
        cboTool.AccessibleName = "Auswertung"
        cboTool.IsButtonVisible = False
        cboTool.Location = New Point(110, 24)
        cboTool.Name = "cboTool"
        cboTool.Size = New Size(378, 22)
        cboTool.TabIndex = 0
        cboTool.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        cboTool.Value = ""
        ' 
        ' cboModus
        ' 
        cboModus.AccessibleDescription = "Legt fest, welche Erhebung ausgewertet wird."
        cboModus.AccessibleName = "Modus"
        cboModus.IsButtonVisible = False
        cboModus.Location = New Point(110, 50)
        cboModus.Name = "cboModus"
        cboModus.Size = New Size(378, 22)
        cboModus.TabIndex = 1
        cboModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        cboModus.Value = ""
        ' 
        ' panParameter
        ' 
        panParameter.Controls.Add(FfHLRT_Analysis_1)
        panParameter.Controls.Add(FfHLRT_Analysis_2)
        panParameter.Controls.Add(FfHLRT_Analysis_3)
        panParameter.Controls.Add(FfHLRT_Analysis_4)
        panParameter.Controls.Add(FfHLRT_Analysis_5)
        panParameter.Controls.Add(FfHLRT_Analysis_6)
        panParameter.Controls.Add(FfHLRT_Analysis_7)
        panParameter.Controls.Add(FfHLRT_Analysis_8)
        panParameter.Controls.Add(FfHLRT_Analysis_9)
        panParameter.Controls.Add(FfHLRT_Analysis_10)
        panParameter.AccessibleDescription = "Zeigt die Einstellungen der gewählten Auswertung."
        panParameter.AccessibleName = "Einstellungen"
        panParameter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        panParameter.Location = New Point(12, 76)
        panParameter.Name = "panParameter"
        panParameter.Size = New Size(470, 416)
        panParameter.TabIndex = 2
        ' 
        ' FfHLRT_Analysis_1
        ' 
        FfHLRT_Analysis_1.Dock = DockStyle.Fill
        FfHLRT_Analysis_1.Location = New Point(0, 0)
        FfHLRT_Analysis_1.Name = "FfHLRT_Analysis_1"
        FfHLRT_Analysis_1.Size = New Size(470, 416)
        FfHLRT_Analysis_1.TabIndex = 0
        FfHLRT_Analysis_1.Visible = False
        ' 
        ' FfHLRT_Analysis_2
        ' 
        FfHLRT_Analysis_2.Dock = DockStyle.Fill
        FfHLRT_Analysis_2.Location = New Point(0, 0)
        FfHLRT_Analysis_2.Name = "FfHLRT_Analysis_2"
        FfHLRT_Analysis_2.Size = New Size(470, 416)
        FfHLRT_Analysis_2.TabIndex = 1
        FfHLRT_Analysis_2.Visible = False
        ' 
        ' FfHLRT_Analysis_3
        ' 
        FfHLRT_Analysis_3.Dock = DockStyle.Fill
        FfHLRT_Analysis_3.Location = New Point(0, 0)
        FfHLRT_Analysis_3.Name = "FfHLRT_Analysis_3"
        FfHLRT_Analysis_3.Size = New Size(470, 416)
        FfHLRT_Analysis_3.TabIndex = 2
        FfHLRT_Analysis_3.Visible = False
        ' 
        ' FfHLRT_Analysis_4
        ' 
        FfHLRT_Analysis_4.Dock = DockStyle.Fill
        FfHLRT_Analysis_4.Location = New Point(0, 0)
        FfHLRT_Analysis_4.Name = "FfHLRT_Analysis_4"
        FfHLRT_Analysis_4.Size = New Size(470, 416)
        FfHLRT_Analysis_4.TabIndex = 3
        FfHLRT_Analysis_4.Visible = False
        ' 
        ' FfHLRT_Analysis_5
        ' 
        FfHLRT_Analysis_5.Dock = DockStyle.Fill
        FfHLRT_Analysis_5.Location = New Point(0, 0)
        FfHLRT_Analysis_5.Name = "FfHLRT_Analysis_5"
        FfHLRT_Analysis_5.Size = New Size(470, 416)
        FfHLRT_Analysis_5.TabIndex = 4
        FfHLRT_Analysis_5.Visible = False
        ' 
        ' FfHLRT_Analysis_6
        ' 
        FfHLRT_Analysis_6.Dock = DockStyle.Fill
        FfHLRT_Analysis_6.Location = New Point(0, 0)
        FfHLRT_Analysis_6.Name = "FfHLRT_Analysis_6"
        FfHLRT_Analysis_6.Size = New Size(470, 416)
        FfHLRT_Analysis_6.TabIndex = 5
        FfHLRT_Analysis_6.Visible = False
        ' 
        ' FfHLRT_Analysis_7
        ' 
        FfHLRT_Analysis_7.Dock = DockStyle.Fill
        FfHLRT_Analysis_7.Location = New Point(0, 0)
        FfHLRT_Analysis_7.Name = "FfHLRT_Analysis_7"
        FfHLRT_Analysis_7.Size = New Size(470, 416)
        FfHLRT_Analysis_7.TabIndex = 6
        FfHLRT_Analysis_7.Visible = False
        ' 
        ' FfHLRT_Analysis_8
        ' 
        FfHLRT_Analysis_8.Dock = DockStyle.Fill
        FfHLRT_Analysis_8.Location = New Point(0, 0)
        FfHLRT_Analysis_8.Name = "FfHLRT_Analysis_8"
        FfHLRT_Analysis_8.Size = New Size(470, 416)
        FfHLRT_Analysis_8.TabIndex = 7
        FfHLRT_Analysis_8.Visible = False
        ' 
        ' FfHLRT_Analysis_9
        ' 
        FfHLRT_Analysis_9.Dock = DockStyle.Fill
        FfHLRT_Analysis_9.Location = New Point(0, 0)
        FfHLRT_Analysis_9.Name = "FfHLRT_Analysis_9"
        FfHLRT_Analysis_9.Size = New Size(470, 416)
        FfHLRT_Analysis_9.TabIndex = 8
        FfHLRT_Analysis_9.Visible = False
        ' 
        ' FfHLRT_Analysis_10
        ' 
        FfHLRT_Analysis_10.Dock = DockStyle.Fill
        FfHLRT_Analysis_10.Location = New Point(0, 0)
        FfHLRT_Analysis_10.Name = "FfHLRT_Analysis_10"
        FfHLRT_Analysis_10.Size = New Size(470, 416)
        FfHLRT_Analysis_10.TabIndex = 9
        FfHLRT_Analysis_10.Visible = False
        ' 
        ' cmdStart
        ' 
        cmdStart.AccessibleDescription = "Startet die gewählte Auswertung."
        cmdStart.AccessibleName = "Auswertung starten"
        cmdStart.Location = New Point(314, 498)
        cmdStart.Name = "cmdStart"
        cmdStart.Size = New Size(170, 22)
        cmdStart.StyleController = LayoutMain
        cmdStart.TabIndex = 3
        cmdStart.Text = "&Auswertung starten"
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemTool, itemModus, itemParameter, spaceKnopf, itemStart})
        Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Root.Name = "Root"
        Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 100.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.AutoSize}})
        Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.Percent, .Height = 100.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}})
        Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Root.Size = New Size(494, 538)
        Root.Text = "FFH-Monitoring Auswertungen"
        Root.TextVisible = True
        ' 
        ' itemTool
        ' 
        itemTool.Control = cboTool
        itemTool.Location = New Point(0, 0)
        itemTool.Name = "itemTool"
        itemTool.OptionsTableLayoutItem.ColumnIndex = 0
        itemTool.OptionsTableLayoutItem.ColumnSpan = 2
        itemTool.OptionsTableLayoutItem.RowIndex = 0
        itemTool.Size = New Size(494, 24)
        itemTool.Text = "&Auswertung"
        ' 
        ' itemModus
        ' 
        itemModus.Control = cboModus
        itemModus.Location = New Point(0, 0)
        itemModus.Name = "itemModus"
        itemModus.OptionsTableLayoutItem.ColumnIndex = 0
        itemModus.OptionsTableLayoutItem.ColumnSpan = 2
        itemModus.OptionsTableLayoutItem.RowIndex = 1
        itemModus.Size = New Size(494, 24)
        itemModus.Text = "&Modus"
        ' 
        ' itemParameter
        ' 
        itemParameter.Control = panParameter
        itemParameter.Location = New Point(0, 0)
        itemParameter.Name = "itemParameter"
        itemParameter.OptionsTableLayoutItem.ColumnIndex = 0
        itemParameter.OptionsTableLayoutItem.ColumnSpan = 2
        itemParameter.OptionsTableLayoutItem.RowIndex = 2
        itemParameter.Size = New Size(494, 24)
        itemParameter.TextVisible = False
        ' 
        ' spaceKnopf
        ' 
        spaceKnopf.AllowHotTrack = False
        spaceKnopf.Location = New Point(0, 0)
        spaceKnopf.Name = "spaceKnopf"
        spaceKnopf.OptionsTableLayoutItem.ColumnIndex = 0
        spaceKnopf.OptionsTableLayoutItem.ColumnSpan = 1
        spaceKnopf.OptionsTableLayoutItem.RowIndex = 3
        spaceKnopf.Size = New Size(494, 24)
        ' 
        ' itemStart
        ' 
        itemStart.Control = cmdStart
        itemStart.Location = New Point(0, 0)
        itemStart.Name = "itemStart"
        itemStart.OptionsTableLayoutItem.ColumnIndex = 1
        itemStart.OptionsTableLayoutItem.ColumnSpan = 1
        itemStart.OptionsTableLayoutItem.RowIndex = 3
        itemStart.Size = New Size(494, 24)
        itemStart.TextVisible = False
        ' 
        ' FFHLRT_Analysis_Selector
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "FFHLRT_Analysis_Selector"
        Size = New Size(494, 538)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(cboTool, ComponentModel.ISupportInitialize).EndInit()
        CType(cboModus, ComponentModel.ISupportInitialize).EndInit()
        CType(panParameter, ComponentModel.ISupportInitialize).EndInit()
        panParameter.ResumeLayout(False)
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTool, ComponentModel.ISupportInitialize).EndInit()
        CType(itemModus, ComponentModel.ISupportInitialize).EndInit()
        CType(itemParameter, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceKnopf, ComponentModel.ISupportInitialize).EndInit()
        CType(itemStart, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboTool As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboModus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents panParameter As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FfHLRT_Analysis_1 As FFHLRT_Analysis_1
    Friend WithEvents FfHLRT_Analysis_2 As FFHLRT_Analysis_2
    Friend WithEvents FfHLRT_Analysis_3 As FFHLRT_Analysis_3
    Friend WithEvents FfHLRT_Analysis_4 As FFHLRT_Analysis_4
    Friend WithEvents FfHLRT_Analysis_5 As FFHLRT_Analysis_5
    Friend WithEvents FfHLRT_Analysis_6 As FFHLRT_Analysis_6
    Friend WithEvents FfHLRT_Analysis_7 As FFHLRT_Analysis_7
    Friend WithEvents FfHLRT_Analysis_8 As FFHLRT_Analysis_8
    Friend WithEvents FfHLRT_Analysis_9 As FFHLRT_Analysis_9
    Friend WithEvents FfHLRT_Analysis_10 As FFHLRT_Analysis_10
    Friend WithEvents cmdStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTool As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemParameter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnopf As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemStart As DevExpress.XtraLayout.LayoutControlItem

End Class

End Namespace
