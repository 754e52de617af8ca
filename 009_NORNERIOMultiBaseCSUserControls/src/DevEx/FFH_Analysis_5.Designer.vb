Imports DevExpress.XtraLayout.Utils

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFH_Analysis_5
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.cboTableModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboOrt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chk_UsePartPlaces = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTableModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.item_UsePartPlaces = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTableModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_UsePartPlaces.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTableModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.item_UsePartPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtArt)
        Me.LayoutMain.Controls.Add(Me.cboTableModus)
        Me.LayoutMain.Controls.Add(Me.cboOrt)
        Me.LayoutMain.Controls.Add(Me.txtJahr)
        Me.LayoutMain.Controls.Add(Me.chk_UsePartPlaces)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(238, 463)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Art, für die ausgewertet wird."
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.Name = "txtArt"
        Me.txtArt.TabIndex = 0
        Me.txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'cboTableModus
        '
        Me.cboTableModus.AccessibleDescription = "Legt fest, wie die Tabelle aufgebaut wird."
        Me.cboTableModus.AccessibleName = "Ausgabe"
        Me.cboTableModus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboTableModus.IsButtonVisible = False
        Me.cboTableModus.IsReadOnly = False
        Me.cboTableModus.Name = "cboTableModus"
        Me.cboTableModus.TabIndex = 1
        Me.cboTableModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboTableModus.Value = ""
        '
        'cboOrt
        '
        Me.cboOrt.AccessibleDescription = "Untersuchungsgebiet, für das ausgewertet wird."
        Me.cboOrt.AccessibleName = "Gebiet"
        Me.cboOrt.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboOrt.IsButtonVisible = False
        Me.cboOrt.IsReadOnly = False
        Me.cboOrt.Name = "cboOrt"
        Me.cboOrt.TabIndex = 2
        Me.cboOrt.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboOrt.Value = ""
        '
        'txtJahr
        '
        Me.txtJahr.AccessibleDescription = "Jahr, für das ausgewertet wird."
        Me.txtJahr.AccessibleName = "Jahr"
        Me.txtJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtJahr.IsButtonVisible = False
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.TabIndex = 3
        Me.txtJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtJahr.Value = ""
        '
        'chk_UsePartPlaces
        '
        Me.chk_UsePartPlaces.AccessibleDescription = "Bezieht die Teilgebiete in die Auswertung ein."
        Me.chk_UsePartPlaces.AccessibleName = "Teilgebiete einschließen"
        Me.chk_UsePartPlaces.Name = "chk_UsePartPlaces"
        Me.chk_UsePartPlaces.Properties.Caption = "Teilgebiete einschließen"
        Me.chk_UsePartPlaces.StyleController = Me.LayoutMain
        Me.chk_UsePartPlaces.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = CType(3, DevExpress.Utils.GroupStyle)
        Me.Root.HeaderButtonsLocation = CType(2, DevExpress.Utils.GroupElementLocation)
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArt, Me.itemTableModus, Me.itemOrt, Me.itemJahr, Me.item_UsePartPlaces, Me.spaceRest})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(238, 463)
        Me.Root.Text = "Optionen"
        Me.Root.TextVisible = True
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 0)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemArt.OptionsTableLayoutItem.RowIndex = 0
        Me.itemArt.Size = New System.Drawing.Size(238, 24)
        Me.itemArt.Text = "Art"
        '
        'itemTableModus
        '
        Me.itemTableModus.Control = Me.cboTableModus
        Me.itemTableModus.Location = New System.Drawing.Point(0, 0)
        Me.itemTableModus.Name = "itemTableModus"
        Me.itemTableModus.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemTableModus.OptionsTableLayoutItem.RowIndex = 1
        Me.itemTableModus.Size = New System.Drawing.Size(238, 24)
        Me.itemTableModus.Text = "Ausgabe"
        '
        'itemOrt
        '
        Me.itemOrt.Control = Me.cboOrt
        Me.itemOrt.Location = New System.Drawing.Point(0, 0)
        Me.itemOrt.Name = "itemOrt"
        Me.itemOrt.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemOrt.OptionsTableLayoutItem.RowIndex = 2
        Me.itemOrt.Size = New System.Drawing.Size(238, 24)
        Me.itemOrt.Text = "Gebiet"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.txtJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 0)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemJahr.OptionsTableLayoutItem.RowIndex = 3
        Me.itemJahr.Size = New System.Drawing.Size(238, 24)
        Me.itemJahr.Text = "Jahr"
        '
        'item_UsePartPlaces
        '
        Me.item_UsePartPlaces.Control = Me.chk_UsePartPlaces
        Me.item_UsePartPlaces.Location = New System.Drawing.Point(0, 0)
        Me.item_UsePartPlaces.Name = "item_UsePartPlaces"
        Me.item_UsePartPlaces.OptionsTableLayoutItem.ColumnIndex = 0
        Me.item_UsePartPlaces.OptionsTableLayoutItem.RowIndex = 4
        Me.item_UsePartPlaces.Size = New System.Drawing.Size(238, 24)
        Me.item_UsePartPlaces.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 0)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.OptionsTableLayoutItem.ColumnIndex = 0
        Me.spaceRest.OptionsTableLayoutItem.ColumnSpan = 1
        Me.spaceRest.OptionsTableLayoutItem.RowIndex = 5
        Me.spaceRest.Size = New System.Drawing.Size(238, 24)
        '
        'FFH_Analysis_5
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFH_Analysis_5"
        Me.Size = New System.Drawing.Size(238, 463)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTableModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_UsePartPlaces.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTableModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.item_UsePartPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboTableModus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboOrt As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents chk_UsePartPlaces As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTableModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UsePartPlaces As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
