Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFH_Analysis_Selector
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.cboTool = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.panParameter = New DevExpress.XtraEditors.PanelControl()
        Me.FfH_Analysis_1 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_1()
        Me.FfH_Analysis_2 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_2()
        Me.FfH_Analysis_3 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_3()
        Me.FfH_Analysis_4 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_4()
        Me.FfH_Analysis_5 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_5()
        Me.FfH_Analysis_6 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_6()
        Me.FfH_Analysis_7 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_7()
        Me.FfH_Analysis_8 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_8()
        Me.FfH_Analysis_9 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_9()
        Me.FfH_Analysis_10 = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_10()
        Me.cmdStart = New DevExpress.XtraEditors.SimpleButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemTool = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemParameter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceKnopf = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemStart = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboTool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panParameter.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceKnopf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboTool)
        Me.LayoutMain.Controls.Add(Me.cboModus)
        Me.LayoutMain.Controls.Add(Me.panParameter)
        Me.LayoutMain.Controls.Add(Me.cmdStart)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(494, 538)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cboTool
        '
        Me.cboTool.AccessibleDescription = "Wählt die Auswertung aus, deren Ergebnis erstellt wird."
        Me.cboTool.AccessibleName = "Auswertung"
        Me.cboTool.IsButtonVisible = False
        Me.cboTool.Location = New System.Drawing.Point(110, 24)
        Me.cboTool.Name = "cboTool"
        Me.cboTool.Size = New System.Drawing.Size(378, 22)
        Me.cboTool.TabIndex = 0
        Me.cboTool.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboTool.Value = ""
        '
        'cboModus
        '
        Me.cboModus.AccessibleDescription = "Legt fest, welche Erhebung ausgewertet wird."
        Me.cboModus.AccessibleName = "Modus"
        Me.cboModus.IsButtonVisible = False
        Me.cboModus.Location = New System.Drawing.Point(110, 50)
        Me.cboModus.Name = "cboModus"
        Me.cboModus.Size = New System.Drawing.Size(378, 22)
        Me.cboModus.TabIndex = 1
        Me.cboModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboModus.Value = ""
        '
        'panParameter
        '
        Me.panParameter.Controls.Add(Me.FfH_Analysis_1)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_2)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_3)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_4)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_5)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_6)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_7)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_8)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_9)
        Me.panParameter.Controls.Add(Me.FfH_Analysis_10)
        Me.panParameter.AccessibleDescription = "Zeigt die Einstellungen der gewählten Auswertung."
        Me.panParameter.AccessibleName = "Einstellungen"
        Me.panParameter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.panParameter.Location = New System.Drawing.Point(12, 76)
        Me.panParameter.Name = "panParameter"
        Me.panParameter.Size = New System.Drawing.Size(470, 416)
        Me.panParameter.TabIndex = 2
        '
        'FfH_Analysis_1
        '
        Me.FfH_Analysis_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_1.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_1.Name = "FfH_Analysis_1"
        Me.FfH_Analysis_1.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_1.TabIndex = 0
        Me.FfH_Analysis_1.Visible = False
        '
        'FfH_Analysis_2
        '
        Me.FfH_Analysis_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_2.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_2.Name = "FfH_Analysis_2"
        Me.FfH_Analysis_2.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_2.TabIndex = 1
        Me.FfH_Analysis_2.Visible = False
        '
        'FfH_Analysis_3
        '
        Me.FfH_Analysis_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_3.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_3.Name = "FfH_Analysis_3"
        Me.FfH_Analysis_3.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_3.TabIndex = 2
        Me.FfH_Analysis_3.Visible = False
        '
        'FfH_Analysis_4
        '
        Me.FfH_Analysis_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_4.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_4.Name = "FfH_Analysis_4"
        Me.FfH_Analysis_4.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_4.TabIndex = 3
        Me.FfH_Analysis_4.Visible = False
        '
        'FfH_Analysis_5
        '
        Me.FfH_Analysis_5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_5.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_5.Name = "FfH_Analysis_5"
        Me.FfH_Analysis_5.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_5.TabIndex = 4
        Me.FfH_Analysis_5.Visible = False
        '
        'FfH_Analysis_6
        '
        Me.FfH_Analysis_6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_6.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_6.Name = "FfH_Analysis_6"
        Me.FfH_Analysis_6.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_6.TabIndex = 5
        Me.FfH_Analysis_6.Visible = False
        '
        'FfH_Analysis_7
        '
        Me.FfH_Analysis_7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_7.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_7.Name = "FfH_Analysis_7"
        Me.FfH_Analysis_7.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_7.TabIndex = 6
        Me.FfH_Analysis_7.Visible = False
        '
        'FfH_Analysis_8
        '
        Me.FfH_Analysis_8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_8.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_8.Name = "FfH_Analysis_8"
        Me.FfH_Analysis_8.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_8.TabIndex = 7
        Me.FfH_Analysis_8.Visible = False
        '
        'FfH_Analysis_9
        '
        Me.FfH_Analysis_9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_9.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_9.Name = "FfH_Analysis_9"
        Me.FfH_Analysis_9.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_9.TabIndex = 8
        Me.FfH_Analysis_9.Visible = False
        '
        'FfH_Analysis_10
        '
        Me.FfH_Analysis_10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_10.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_10.Name = "FfH_Analysis_10"
        Me.FfH_Analysis_10.Size = New System.Drawing.Size(470, 416)
        Me.FfH_Analysis_10.TabIndex = 9
        Me.FfH_Analysis_10.Visible = False
        '
        'cmdStart
        '
        Me.cmdStart.AccessibleDescription = "Startet die gewählte Auswertung."
        Me.cmdStart.AccessibleName = "Auswertung starten"
        Me.cmdStart.Location = New System.Drawing.Point(314, 498)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(170, 22)
        Me.cmdStart.StyleController = Me.LayoutMain
        Me.cmdStart.TabIndex = 3
        Me.cmdStart.Text = "&Auswertung starten"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTool, Me.itemModus, Me.itemParameter, Me.spaceKnopf, Me.itemStart})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(494, 538)
        Me.Root.Text = "FFH-Monitoring Auswertungen"
        Me.Root.TextVisible = True
        '
        'itemTool
        '
        Me.itemTool.Control = Me.cboTool
        Me.itemTool.Location = New System.Drawing.Point(0, 0)
        Me.itemTool.Name = "itemTool"
        Me.itemTool.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemTool.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemTool.OptionsTableLayoutItem.RowIndex = 0
        Me.itemTool.Size = New System.Drawing.Size(494, 24)
        Me.itemTool.Text = "&Auswertung"
        '
        'itemModus
        '
        Me.itemModus.Control = Me.cboModus
        Me.itemModus.Location = New System.Drawing.Point(0, 0)
        Me.itemModus.Name = "itemModus"
        Me.itemModus.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemModus.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemModus.OptionsTableLayoutItem.RowIndex = 1
        Me.itemModus.Size = New System.Drawing.Size(494, 24)
        Me.itemModus.Text = "&Modus"
        '
        'itemParameter
        '
        Me.itemParameter.Control = Me.panParameter
        Me.itemParameter.Location = New System.Drawing.Point(0, 0)
        Me.itemParameter.Name = "itemParameter"
        Me.itemParameter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemParameter.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemParameter.OptionsTableLayoutItem.RowIndex = 2
        Me.itemParameter.Size = New System.Drawing.Size(494, 24)
        Me.itemParameter.TextVisible = False
        '
        'spaceKnopf
        '
        Me.spaceKnopf.AllowHotTrack = False
        Me.spaceKnopf.Location = New System.Drawing.Point(0, 0)
        Me.spaceKnopf.Name = "spaceKnopf"
        Me.spaceKnopf.OptionsTableLayoutItem.ColumnIndex = 0
        Me.spaceKnopf.OptionsTableLayoutItem.ColumnSpan = 1
        Me.spaceKnopf.OptionsTableLayoutItem.RowIndex = 3
        Me.spaceKnopf.Size = New System.Drawing.Size(494, 24)
        '
        'itemStart
        '
        Me.itemStart.Control = Me.cmdStart
        Me.itemStart.Location = New System.Drawing.Point(0, 0)
        Me.itemStart.Name = "itemStart"
        Me.itemStart.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemStart.OptionsTableLayoutItem.ColumnSpan = 1
        Me.itemStart.OptionsTableLayoutItem.RowIndex = 3
        Me.itemStart.Size = New System.Drawing.Size(494, 24)
        Me.itemStart.TextVisible = False
        '
        'FFH_Analysis_Selector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFH_Analysis_Selector"
        Me.Size = New System.Drawing.Size(494, 538)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.cboTool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panParameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panParameter.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemParameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceKnopf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboTool As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboModus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents panParameter As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FfH_Analysis_1 As FFH_Analysis_1
    Friend WithEvents FfH_Analysis_2 As FFH_Analysis_2
    Friend WithEvents FfH_Analysis_3 As FFH_Analysis_3
    Friend WithEvents FfH_Analysis_4 As FFH_Analysis_4
    Friend WithEvents FfH_Analysis_5 As FFH_Analysis_5
    Friend WithEvents FfH_Analysis_6 As FFH_Analysis_6
    Friend WithEvents FfH_Analysis_7 As FFH_Analysis_7
    Friend WithEvents FfH_Analysis_8 As FFH_Analysis_8
    Friend WithEvents FfH_Analysis_9 As FFH_Analysis_9
    Friend WithEvents FfH_Analysis_10 As FFH_Analysis_10
    Friend WithEvents cmdStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTool As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemParameter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnopf As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemStart As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
