Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFH_Analysis_7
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
        txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        cboJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboJahrBis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        chk_UseAnzahl = New DevExpress.XtraEditors.CheckEdit()
        chk_UseTGInfos = New DevExpress.XtraEditors.CheckEdit()
        chk_UseUGBewertungen = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahrBis = New DevExpress.XtraLayout.LayoutControlItem()
        itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        item_UseAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        item_UseTGInfos = New DevExpress.XtraLayout.LayoutControlItem()
        item_UseUGBewertungen = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtArt, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboJahrBis, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboEPSG, ComponentModel.ISupportInitialize).BeginInit()
        CType(chk_UseAnzahl.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chk_UseTGInfos.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chk_UseUGBewertungen.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahrBis, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).BeginInit()
        CType(item_UseAnzahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(item_UseTGInfos, ComponentModel.ISupportInitialize).BeginInit()
        CType(item_UseUGBewertungen, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtArt)
        LayoutMain.Controls.Add(cboJahr)
        LayoutMain.Controls.Add(cboJahrBis)
        LayoutMain.Controls.Add(cboEPSG)
        LayoutMain.Controls.Add(chk_UseAnzahl)
        LayoutMain.Controls.Add(chk_UseTGInfos)
        LayoutMain.Controls.Add(chk_UseUGBewertungen)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(254, 465)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtArt
        ' 
        txtArt.AccessibleDescription = "Art, für die ausgewertet wird."
        txtArt.AccessibleName = "Art"
        txtArt.Name = "txtArt"
        txtArt.TabIndex = 0
        txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' cboJahr
        ' 
        cboJahr.AccessibleDescription = "Erster Berichtszeitraum, der in die Auswertung eingeht."
        cboJahr.AccessibleName = "Berichtszeitraum von"
        cboJahr.AccessibleRole = AccessibleRole.ComboBox
        cboJahr.IsButtonVisible = False
        cboJahr.IsReadOnly = False
        cboJahr.Name = "cboJahr"
        cboJahr.TabIndex = 1
        cboJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        cboJahr.Value = ""
        ' 
        ' cboJahrBis
        ' 
        cboJahrBis.AccessibleDescription = "Letzter Berichtszeitraum, der in die Auswertung eingeht."
        cboJahrBis.AccessibleName = "Berichtszeitraum bis"
        cboJahrBis.AccessibleRole = AccessibleRole.ComboBox
        cboJahrBis.IsButtonVisible = False
        cboJahrBis.IsReadOnly = False
        cboJahrBis.Name = "cboJahrBis"
        cboJahrBis.TabIndex = 2
        cboJahrBis.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        cboJahrBis.Value = ""
        ' 
        ' cboEPSG
        ' 
        cboEPSG.AccessibleDescription = "Koordinatensystem, in dem die Koordinaten ausgegeben werden."
        cboEPSG.AccessibleName = "Referenzsystem"
        cboEPSG.Name = "cboEPSG"
        cboEPSG.TabIndex = 3
        ' 
        ' chk_UseAnzahl
        ' 
        chk_UseAnzahl.AccessibleDescription = "Gibt die Anzahlwerte der Einheiten mit aus."
        chk_UseAnzahl.AccessibleName = "Anzahlwerte für Einheiten ausgeben"
        chk_UseAnzahl.Name = "chk_UseAnzahl"
        chk_UseAnzahl.Properties.Caption = "Anzahlwerte für Einheiten aus&geben"
        chk_UseAnzahl.StyleController = LayoutMain
        chk_UseAnzahl.TabIndex = 4
        ' 
        ' chk_UseTGInfos
        ' 
        chk_UseTGInfos.AccessibleDescription = "Gibt die Zusatzinformationen der Teilgebiete mit aus."
        chk_UseTGInfos.AccessibleName = "Zusatzinfos für Teilgebiete ausgeben"
        chk_UseTGInfos.Name = "chk_UseTGInfos"
        chk_UseTGInfos.Properties.Caption = "Zusatzinfos für &Teilgebiete ausgeben"
        chk_UseTGInfos.StyleController = LayoutMain
        chk_UseTGInfos.TabIndex = 5
        ' 
        ' chk_UseUGBewertungen
        ' 
        chk_UseUGBewertungen.AccessibleDescription = "Gibt die Bewertungen der Untersuchungsgebiete mit aus."
        chk_UseUGBewertungen.AccessibleName = "Bewertungen für U-Gebiete ausgeben"
        chk_UseUGBewertungen.Name = "chk_UseUGBewertungen"
        chk_UseUGBewertungen.Properties.Caption = "&Bewertungen für U-Gebiete ausgeben"
        chk_UseUGBewertungen.StyleController = LayoutMain
        chk_UseUGBewertungen.TabIndex = 6
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemArt, itemJahr, itemJahrBis, itemEPSG, item_UseAnzahl, item_UseTGInfos, item_UseUGBewertungen, spaceRest})
        Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Root.Name = "Root"
        Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.True
        Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 100.0R}})
        Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.Percent, .Height = 100.0R}})
        Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Root.Size = New Size(254, 465)
        Root.Text = "Optionen"
        Root.TextVisible = True
        ' 
        ' itemArt
        ' 
        itemArt.Control = txtArt
        itemArt.Location = New Point(0, 0)
        itemArt.Name = "itemArt"
        itemArt.OptionsTableLayoutItem.ColumnIndex = 0
        itemArt.OptionsTableLayoutItem.RowIndex = 0
        itemArt.Size = New Size(254, 24)
        itemArt.Text = "&Art"
        ' 
        ' itemJahr
        ' 
        itemJahr.Control = cboJahr
        itemJahr.Location = New Point(0, 0)
        itemJahr.Name = "itemJahr"
        itemJahr.OptionsTableLayoutItem.ColumnIndex = 0
        itemJahr.OptionsTableLayoutItem.RowIndex = 1
        itemJahr.Size = New Size(254, 24)
        itemJahr.Text = "Berichtszeitraum &von"
        ' 
        ' itemJahrBis
        ' 
        itemJahrBis.Control = cboJahrBis
        itemJahrBis.Location = New Point(0, 0)
        itemJahrBis.Name = "itemJahrBis"
        itemJahrBis.OptionsTableLayoutItem.ColumnIndex = 0
        itemJahrBis.OptionsTableLayoutItem.RowIndex = 2
        itemJahrBis.Size = New Size(254, 24)
        itemJahrBis.Text = "Berichtszeitraum b&is"
        ' 
        ' itemEPSG
        ' 
        itemEPSG.Control = cboEPSG
        itemEPSG.Location = New Point(0, 0)
        itemEPSG.Name = "itemEPSG"
        itemEPSG.OptionsTableLayoutItem.ColumnIndex = 0
        itemEPSG.OptionsTableLayoutItem.RowIndex = 3
        itemEPSG.Size = New Size(254, 24)
        itemEPSG.Text = "&Referenzsystem"
        ' 
        ' item_UseAnzahl
        ' 
        item_UseAnzahl.Control = chk_UseAnzahl
        item_UseAnzahl.Location = New Point(0, 0)
        item_UseAnzahl.Name = "item_UseAnzahl"
        item_UseAnzahl.OptionsTableLayoutItem.ColumnIndex = 0
        item_UseAnzahl.OptionsTableLayoutItem.RowIndex = 4
        item_UseAnzahl.Size = New Size(254, 24)
        item_UseAnzahl.TextVisible = False
        ' 
        ' item_UseTGInfos
        ' 
        item_UseTGInfos.Control = chk_UseTGInfos
        item_UseTGInfos.Location = New Point(0, 0)
        item_UseTGInfos.Name = "item_UseTGInfos"
        item_UseTGInfos.OptionsTableLayoutItem.ColumnIndex = 0
        item_UseTGInfos.OptionsTableLayoutItem.RowIndex = 5
        item_UseTGInfos.Size = New Size(254, 24)
        item_UseTGInfos.TextVisible = False
        ' 
        ' item_UseUGBewertungen
        ' 
        item_UseUGBewertungen.Control = chk_UseUGBewertungen
        item_UseUGBewertungen.Location = New Point(0, 0)
        item_UseUGBewertungen.Name = "item_UseUGBewertungen"
        item_UseUGBewertungen.OptionsTableLayoutItem.ColumnIndex = 0
        item_UseUGBewertungen.OptionsTableLayoutItem.RowIndex = 6
        item_UseUGBewertungen.Size = New Size(254, 24)
        item_UseUGBewertungen.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 0)
        spaceRest.Name = "spaceRest"
        spaceRest.OptionsTableLayoutItem.ColumnIndex = 0
        spaceRest.OptionsTableLayoutItem.ColumnSpan = 1
        spaceRest.OptionsTableLayoutItem.RowIndex = 7
        spaceRest.Size = New Size(254, 24)
        ' 
        ' FFH_Analysis_7
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "FFH_Analysis_7"
        Size = New Size(254, 465)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtArt, ComponentModel.ISupportInitialize).EndInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(cboJahrBis, ComponentModel.ISupportInitialize).EndInit()
        CType(cboEPSG, ComponentModel.ISupportInitialize).EndInit()
        CType(chk_UseAnzahl.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chk_UseTGInfos.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chk_UseUGBewertungen.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahrBis, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).EndInit()
        CType(item_UseAnzahl, ComponentModel.ISupportInitialize).EndInit()
        CType(item_UseTGInfos, ComponentModel.ISupportInitialize).EndInit()
        CType(item_UseUGBewertungen, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtArt As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboJahr As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboJahrBis As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboEPSG As Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents chk_UseAnzahl As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_UseTGInfos As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_UseUGBewertungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahrBis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UseAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UseTGInfos As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents item_UseUGBewertungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
