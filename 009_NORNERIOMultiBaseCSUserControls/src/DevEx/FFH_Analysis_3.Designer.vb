Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFH_Analysis_3
    Inherits ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        txtArt = New FilterTextBox()
        cboJahr = New Eingabe()
        cboBundesland = New Eingabe()
        cboErhaltungszustand = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        cboBioGeoReg = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        itemErhaltungszustand = New DevExpress.XtraLayout.LayoutControlItem()
        itemBioGeoReg = New DevExpress.XtraLayout.LayoutControlItem()
        spaceUnten = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtArt, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboBundesland, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboErhaltungszustand.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboBioGeoReg.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpOptionen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBundesland, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemErhaltungszustand, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBioGeoReg, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceUnten, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtArt)
        LayoutMain.Controls.Add(cboJahr)
        LayoutMain.Controls.Add(cboBundesland)
        LayoutMain.Controls.Add(cboErhaltungszustand)
        LayoutMain.Controls.Add(cboBioGeoReg)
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
        txtArt.Location = New Point(90, 24)
        txtArt.Name = "txtArt"
        txtArt.Size = New Size(158, 22)
        txtArt.TabIndex = 0
        txtArt.Type = FilterTextBox.eType.DropDown
        ' 
        ' cboJahr
        ' 
        cboJahr.AccessibleDescription = "Berichtszeitraum, für den ausgewertet wird."
        cboJahr.AccessibleName = "Zeitraum"
        cboJahr.AccessibleRole = AccessibleRole.ComboBox
        cboJahr.IsButtonVisible = False
        cboJahr.IsReadOnly = False
        cboJahr.Location = New Point(90, 50)
        cboJahr.Name = "cboJahr"
        cboJahr.Size = New Size(158, 22)
        cboJahr.TabIndex = 1
        cboJahr.Type = Eingabe.eType.DropDownList
        cboJahr.Value = ""
        ' 
        ' cboBundesland
        ' 
        cboBundesland.AccessibleDescription = "Legt fest, ob alle oder nur das eigene Bundesland ausgewertet werden."
        cboBundesland.AccessibleName = "Bundesland"
        cboBundesland.AccessibleRole = AccessibleRole.ComboBox
        cboBundesland.IsButtonVisible = False
        cboBundesland.IsReadOnly = False
        cboBundesland.Location = New Point(90, 76)
        cboBundesland.Name = "cboBundesland"
        cboBundesland.Size = New Size(158, 22)
        cboBundesland.TabIndex = 2
        cboBundesland.Type = Eingabe.eType.DropDownList
        cboBundesland.Value = ""
        ' 
        ' cboErhaltungszustand
        ' 
        cboErhaltungszustand.AccessibleDescription = "Wählt die Erhaltungszustände aus, die in die Auswertung eingehen."
        cboErhaltungszustand.AccessibleName = "Erhaltungszustand"
        cboErhaltungszustand.Location = New Point(90, 102)
        cboErhaltungszustand.Name = "cboErhaltungszustand"
        cboErhaltungszustand.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cboErhaltungszustand.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("A", "A"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("B", "B"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("C", "C"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Ohne Angabe", "ohne Angabe")})
        cboErhaltungszustand.Properties.SelectAllItemCaption = "Alle auswählen"
        cboErhaltungszustand.Size = New Size(158, 22)
        cboErhaltungszustand.StyleController = LayoutMain
        cboErhaltungszustand.TabIndex = 3
        ' 
        ' cboBioGeoReg
        ' 
        cboBioGeoReg.AccessibleDescription = "Wählt die biogeographischen Regionen aus, die in die Auswertung eingehen."
        cboBioGeoReg.AccessibleName = "Biogeographische Region"
        cboBioGeoReg.Location = New Point(90, 128)
        cboBioGeoReg.Name = "cboBioGeoReg"
        cboBioGeoReg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cboBioGeoReg.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Atlantisch", "Atlantisch"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Kontinental", "Kontinental"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Alpin", "Alpin")})
        cboBioGeoReg.Properties.SelectAllItemCaption = "Alle auswählen"
        cboBioGeoReg.Size = New Size(158, 22)
        cboBioGeoReg.StyleController = LayoutMain
        cboBioGeoReg.TabIndex = 4
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpOptionen, spaceUnten})
        Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Root.Name = "Root"
        Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 100.0R}})
        Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.Percent, .Height = 100.0R}})
        Root.Size = New Size(254, 465)
        Root.TextVisible = False
        ' 
        ' grpOptionen
        ' 
        grpOptionen.GroupStyle = DevExpress.Utils.GroupStyle.Light
        grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemArt, itemJahr, itemBundesland, itemErhaltungszustand, itemBioGeoReg})
        grpOptionen.Location = New Point(0, 0)
        grpOptionen.Name = "grpOptionen"
        grpOptionen.OptionsTableLayoutItem.ColumnIndex = 0
        grpOptionen.OptionsTableLayoutItem.RowIndex = 0
        grpOptionen.Size = New Size(254, 154)
        grpOptionen.Text = "Optionen"
        ' 
        ' itemArt
        ' 
        itemArt.Control = txtArt
        itemArt.Location = New Point(0, 0)
        itemArt.Name = "itemArt"
        itemArt.Size = New Size(254, 26)
        itemArt.Text = "&Art"
        ' 
        ' itemJahr
        ' 
        itemJahr.Control = cboJahr
        itemJahr.Location = New Point(0, 26)
        itemJahr.Name = "itemJahr"
        itemJahr.Size = New Size(254, 26)
        itemJahr.Text = "&Zeitraum"
        ' 
        ' itemBundesland
        ' 
        itemBundesland.Control = cboBundesland
        itemBundesland.Location = New Point(0, 52)
        itemBundesland.Name = "itemBundesland"
        itemBundesland.Size = New Size(254, 26)
        itemBundesland.Text = "&Bundesland"
        ' 
        ' itemErhaltungszustand
        ' 
        itemErhaltungszustand.Control = cboErhaltungszustand
        itemErhaltungszustand.Location = New Point(0, 78)
        itemErhaltungszustand.Name = "itemErhaltungszustand"
        itemErhaltungszustand.Size = New Size(254, 26)
        itemErhaltungszustand.Text = "&Zustand"
        ' 
        ' itemBioGeoReg
        ' 
        itemBioGeoReg.Control = cboBioGeoReg
        itemBioGeoReg.Location = New Point(0, 104)
        itemBioGeoReg.Name = "itemBioGeoReg"
        itemBioGeoReg.Size = New Size(254, 26)
        itemBioGeoReg.Text = "&Region"
        ' 
        ' spaceUnten
        ' 
        spaceUnten.AllowHotTrack = False
        spaceUnten.Location = New Point(0, 154)
        spaceUnten.Name = "spaceUnten"
        spaceUnten.OptionsTableLayoutItem.ColumnIndex = 0
        spaceUnten.OptionsTableLayoutItem.RowIndex = 1
        spaceUnten.Size = New Size(254, 311)
        ' 
        ' FFH_Analysis_3
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "FFH_Analysis_3"
        Size = New Size(254, 465)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtArt, ComponentModel.ISupportInitialize).EndInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(cboBundesland, ComponentModel.ISupportInitialize).EndInit()
        CType(cboErhaltungszustand.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboBioGeoReg.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpOptionen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBundesland, ComponentModel.ISupportInitialize).EndInit()
        CType(itemErhaltungszustand, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBioGeoReg, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceUnten, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtArt As FilterTextBox
    Friend WithEvents cboJahr As Eingabe
    Friend WithEvents cboBundesland As Eingabe
    Friend WithEvents cboErhaltungszustand As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents cboBioGeoReg As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemErhaltungszustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBioGeoReg As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceUnten As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
