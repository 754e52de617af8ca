Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Analysis_7
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.cboJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboJahrBis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Me.chk_UseTGInfos = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_UseUGBewertungen = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahrBis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.item_UseTGInfos = New DevExpress.XtraLayout.LayoutControlItem()
        Me.item_UseUGBewertungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJahrBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_UseTGInfos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_UseUGBewertungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.item_UseTGInfos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.item_UseUGBewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtLRT)
        Me.LayoutMain.Controls.Add(Me.cboJahr)
        Me.LayoutMain.Controls.Add(Me.cboJahrBis)
        Me.LayoutMain.Controls.Add(Me.cboEPSG)
        Me.LayoutMain.Controls.Add(Me.chk_UseTGInfos)
        Me.LayoutMain.Controls.Add(Me.chk_UseUGBewertungen)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(254, 465)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtLRT
        '
        Me.txtLRT.AccessibleDescription = "Lebensraumtyp, für den ausgewertet wird."
        Me.txtLRT.AccessibleName = "LRT"
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.TabIndex = 0
        Me.txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'cboJahr
        '
        Me.cboJahr.AccessibleDescription = "Erster Berichtszeitraum, der in die Auswertung eingeht."
        Me.cboJahr.AccessibleName = "Berichtszeitraum von"
        Me.cboJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboJahr.IsButtonVisible = False
        Me.cboJahr.IsReadOnly = False
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.TabIndex = 1
        Me.cboJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboJahr.Value = ""
        '
        'cboJahrBis
        '
        Me.cboJahrBis.AccessibleDescription = "Letzter Berichtszeitraum, der in die Auswertung eingeht."
        Me.cboJahrBis.AccessibleName = "Berichtszeitraum bis"
        Me.cboJahrBis.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboJahrBis.IsButtonVisible = False
        Me.cboJahrBis.IsReadOnly = False
        Me.cboJahrBis.Name = "cboJahrBis"
        Me.cboJahrBis.TabIndex = 2
        Me.cboJahrBis.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboJahrBis.Value = ""
        '
        'cboEPSG
        '
        Me.cboEPSG.AccessibleDescription = "Koordinatensystem, in dem die Koordinaten ausgegeben werden."
        Me.cboEPSG.AccessibleName = "Referenzsystem"
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.TabIndex = 3
        '
        'chk_UseTGInfos
        '
        Me.chk_UseTGInfos.AccessibleDescription = "Gibt die Zusatzinformationen der Teilgebiete mit aus."
        Me.chk_UseTGInfos.AccessibleName = "Zusatzinfos für Teilgebiete ausgeben"
        Me.chk_UseTGInfos.Name = "chk_UseTGInfos"
        Me.chk_UseTGInfos.Properties.Caption = "Zusatzinfos für Teilgebiete ausgeben"
        Me.chk_UseTGInfos.StyleController = Me.LayoutMain
        Me.chk_UseTGInfos.TabIndex = 4
        '
        'chk_UseUGBewertungen
        '
        Me.chk_UseUGBewertungen.AccessibleDescription = "Gibt die Bewertungen der Untersuchungsgebiete mit aus."
        Me.chk_UseUGBewertungen.AccessibleName = "Bewertungen für U-Gebiete ausgeben"
        Me.chk_UseUGBewertungen.Name = "chk_UseUGBewertungen"
        Me.chk_UseUGBewertungen.Properties.Caption = "Bewertungen für U-Gebiete ausgeben"
        Me.chk_UseUGBewertungen.StyleController = Me.LayoutMain
        Me.chk_UseUGBewertungen.TabIndex = 5
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLRT, Me.itemJahr, Me.itemJahrBis, Me.itemEPSG, Me.item_UseTGInfos, Me.item_UseUGBewertungen, Me.spaceRest})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(254, 465)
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
        Me.itemLRT.Size = New System.Drawing.Size(254, 24)
        Me.itemLRT.Text = "LRT"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.cboJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 0)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemJahr.OptionsTableLayoutItem.RowIndex = 1
        Me.itemJahr.Size = New System.Drawing.Size(254, 24)
        Me.itemJahr.Text = "Berichtszeitraum &von"
        '
        'itemJahrBis
        '
        Me.itemJahrBis.Control = Me.cboJahrBis
        Me.itemJahrBis.Location = New System.Drawing.Point(0, 0)
        Me.itemJahrBis.Name = "itemJahrBis"
        Me.itemJahrBis.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemJahrBis.OptionsTableLayoutItem.RowIndex = 2
        Me.itemJahrBis.Size = New System.Drawing.Size(254, 24)
        Me.itemJahrBis.Text = "Berichtszeitraum b&is"
        '
        'itemEPSG
        '
        Me.itemEPSG.Control = Me.cboEPSG
        Me.itemEPSG.Location = New System.Drawing.Point(0, 0)
        Me.itemEPSG.Name = "itemEPSG"
        Me.itemEPSG.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemEPSG.OptionsTableLayoutItem.RowIndex = 3
        Me.itemEPSG.Size = New System.Drawing.Size(254, 24)
        Me.itemEPSG.Text = "Referenzsystem"
        '
        'item_UseTGInfos
        '
        Me.item_UseTGInfos.Control = Me.chk_UseTGInfos
        Me.item_UseTGInfos.Location = New System.Drawing.Point(0, 0)
        Me.item_UseTGInfos.Name = "item_UseTGInfos"
        Me.item_UseTGInfos.OptionsTableLayoutItem.ColumnIndex = 0
        Me.item_UseTGInfos.OptionsTableLayoutItem.RowIndex = 4
        Me.item_UseTGInfos.Size = New System.Drawing.Size(254, 24)
        Me.item_UseTGInfos.TextVisible = False
        '
        'item_UseUGBewertungen
        '
        Me.item_UseUGBewertungen.Control = Me.chk_UseUGBewertungen
        Me.item_UseUGBewertungen.Location = New System.Drawing.Point(0, 0)
        Me.item_UseUGBewertungen.Name = "item_UseUGBewertungen"
        Me.item_UseUGBewertungen.OptionsTableLayoutItem.ColumnIndex = 0
        Me.item_UseUGBewertungen.OptionsTableLayoutItem.RowIndex = 5
        Me.item_UseUGBewertungen.Size = New System.Drawing.Size(254, 24)
        Me.item_UseUGBewertungen.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 0)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.OptionsTableLayoutItem.ColumnIndex = 0
        Me.spaceRest.OptionsTableLayoutItem.ColumnSpan = 1
        Me.spaceRest.OptionsTableLayoutItem.RowIndex = 6
        Me.spaceRest.Size = New System.Drawing.Size(254, 24)
        '
        'FFHLRT_Analysis_7
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFHLRT_Analysis_7"
        Me.Size = New System.Drawing.Size(254, 465)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJahrBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_UseTGInfos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_UseUGBewertungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.item_UseTGInfos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.item_UseUGBewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtLRT As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboJahr As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboJahrBis As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboEPSG As Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents chk_UseTGInfos As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_UseUGBewertungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahrBis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UseTGInfos As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UseUGBewertungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
