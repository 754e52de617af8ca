Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Analysis_1
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.cboStartJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboEndJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Me.chk_UsePartPlaces = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_UseRatings_Year = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStartJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEndJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.item_UsePartPlaces = New DevExpress.XtraLayout.LayoutControlItem()
        Me.item_UseRatings_Year = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_UsePartPlaces.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_UseRatings_Year.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.item_UsePartPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.item_UseRatings_Year, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtLRT)
        Me.LayoutMain.Controls.Add(Me.cboStartJahr)
        Me.LayoutMain.Controls.Add(Me.cboEndJahr)
        Me.LayoutMain.Controls.Add(Me.cboEPSG)
        Me.LayoutMain.Controls.Add(Me.chk_UsePartPlaces)
        Me.LayoutMain.Controls.Add(Me.chk_UseRatings_Year)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(302, 652)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtLRT
        '
        Me.txtLRT.AccessibleDescription = "Lebensraumtyp, für den ausgewertet wird."
        Me.txtLRT.AccessibleName = "LRT"
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.TabIndex = 0
        Me.txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'cboStartJahr
        '
        Me.cboStartJahr.AccessibleDescription = "Startzeitraum."
        Me.cboStartJahr.AccessibleName = "Startzeitraum"
        Me.cboStartJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboStartJahr.IsButtonVisible = False
        Me.cboStartJahr.IsReadOnly = False
        Me.cboStartJahr.Name = "cboStartJahr"
        Me.cboStartJahr.TabIndex = 1
        Me.cboStartJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropdownList
        Me.cboStartJahr.Value = ""
        '
        'cboEndJahr
        '
        Me.cboEndJahr.AccessibleDescription = "Endzeitraum."
        Me.cboEndJahr.AccessibleName = "Endzeitraum"
        Me.cboEndJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboEndJahr.IsButtonVisible = False
        Me.cboEndJahr.IsReadOnly = False
        Me.cboEndJahr.Name = "cboEndJahr"
        Me.cboEndJahr.TabIndex = 2
        Me.cboEndJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropdownList
        Me.cboEndJahr.Value = ""
        '
        'cboEPSG
        '
        Me.cboEPSG.AccessibleDescription = "Koordinatensystem, in dem die Koordinaten ausgegeben werden."
        Me.cboEPSG.AccessibleName = "Referenzsystem"
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.TabIndex = 3
        '
        'chk_UsePartPlaces
        '
        Me.chk_UsePartPlaces.AccessibleDescription = "Bezieht die Teilgebiete in die Auswertung ein."
        Me.chk_UsePartPlaces.AccessibleName = "Teilgebiete auswerten"
        Me.chk_UsePartPlaces.Name = "chk_UsePartPlaces"
        Me.chk_UsePartPlaces.Properties.Caption = "Teilgebiete auswerten"
        Me.chk_UsePartPlaces.StyleController = Me.LayoutMain
        Me.chk_UsePartPlaces.TabIndex = 4
        '
        'chk_UseRatings_Year
        '
        Me.chk_UseRatings_Year.AccessibleDescription = "Wertet die Jahresbewertungen mit aus."
        Me.chk_UseRatings_Year.AccessibleName = "Jahresbewertungen auswerten"
        Me.chk_UseRatings_Year.Name = "chk_UseRatings_Year"
        Me.chk_UseRatings_Year.Properties.Caption = "Jahresbewertungen auswerten"
        Me.chk_UseRatings_Year.StyleController = Me.LayoutMain
        Me.chk_UseRatings_Year.TabIndex = 5
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLRT, Me.itemStartJahr, Me.itemEndJahr, Me.itemEPSG, Me.item_UsePartPlaces, Me.item_UseRatings_Year, Me.spaceRest})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(302, 652)
        Me.Root.Text = "Optionen"
        Me.Root.TextVisible = True
        '
        'itemLRT
        '
        Me.itemLRT.Control = Me.txtLRT
        Me.itemLRT.Location = New System.Drawing.Point(0, 0)
        Me.itemLRT.Name = "itemLRT"
        Me.itemLRT.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemLRT.OptionsTableLayoutItem.RowIndex = 0
        Me.itemLRT.Size = New System.Drawing.Size(302, 24)
        Me.itemLRT.Text = "LRT"
        '
        'itemStartJahr
        '
        Me.itemStartJahr.Control = Me.cboStartJahr
        Me.itemStartJahr.Location = New System.Drawing.Point(0, 0)
        Me.itemStartJahr.Name = "itemStartJahr"
        Me.itemStartJahr.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemStartJahr.OptionsTableLayoutItem.RowIndex = 1
        Me.itemStartJahr.Size = New System.Drawing.Size(302, 24)
        Me.itemStartJahr.Text = "Startzeitraum"
        '
        'itemEndJahr
        '
        Me.itemEndJahr.Control = Me.cboEndJahr
        Me.itemEndJahr.Location = New System.Drawing.Point(0, 0)
        Me.itemEndJahr.Name = "itemEndJahr"
        Me.itemEndJahr.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemEndJahr.OptionsTableLayoutItem.RowIndex = 2
        Me.itemEndJahr.Size = New System.Drawing.Size(302, 24)
        Me.itemEndJahr.Text = "Endzeitraum"
        '
        'itemEPSG
        '
        Me.itemEPSG.Control = Me.cboEPSG
        Me.itemEPSG.Location = New System.Drawing.Point(0, 0)
        Me.itemEPSG.Name = "itemEPSG"
        Me.itemEPSG.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemEPSG.OptionsTableLayoutItem.RowIndex = 3
        Me.itemEPSG.Size = New System.Drawing.Size(302, 24)
        Me.itemEPSG.Text = "Referenzsystem"
        '
        'item_UsePartPlaces
        '
        Me.item_UsePartPlaces.Control = Me.chk_UsePartPlaces
        Me.item_UsePartPlaces.Location = New System.Drawing.Point(0, 0)
        Me.item_UsePartPlaces.Name = "item_UsePartPlaces"
        Me.item_UsePartPlaces.OptionsTableLayoutItem.ColumnIndex = 0
        Me.item_UsePartPlaces.OptionsTableLayoutItem.RowIndex = 4
        Me.item_UsePartPlaces.Size = New System.Drawing.Size(302, 24)
        Me.item_UsePartPlaces.TextVisible = False
        '
        'item_UseRatings_Year
        '
        Me.item_UseRatings_Year.Control = Me.chk_UseRatings_Year
        Me.item_UseRatings_Year.Location = New System.Drawing.Point(0, 0)
        Me.item_UseRatings_Year.Name = "item_UseRatings_Year"
        Me.item_UseRatings_Year.OptionsTableLayoutItem.ColumnIndex = 0
        Me.item_UseRatings_Year.OptionsTableLayoutItem.RowIndex = 5
        Me.item_UseRatings_Year.Size = New System.Drawing.Size(302, 24)
        Me.item_UseRatings_Year.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 0)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.OptionsTableLayoutItem.ColumnIndex = 0
        Me.spaceRest.OptionsTableLayoutItem.ColumnSpan = 1
        Me.spaceRest.OptionsTableLayoutItem.RowIndex = 6
        Me.spaceRest.Size = New System.Drawing.Size(302, 24)
        '
        'FFHLRT_Analysis_1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFHLRT_Analysis_1"
        Me.Size = New System.Drawing.Size(302, 652)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_UsePartPlaces.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_UseRatings_Year.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.item_UsePartPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.item_UseRatings_Year, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtLRT As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboStartJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboEndJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents chk_UsePartPlaces As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_UseRatings_Year As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStartJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEndJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UsePartPlaces As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UseRatings_Year As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
