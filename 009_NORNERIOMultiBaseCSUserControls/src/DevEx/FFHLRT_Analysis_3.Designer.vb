Imports System.ComponentModel
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
	<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFHLRT_Analysis_3
	Inherits ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.cboJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboBundesland = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboErhaltungszustand = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cboBioGeoReg = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErhaltungszustand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBioGeoReg = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceUnten = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboErhaltungszustand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBioGeoReg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErhaltungszustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBioGeoReg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceUnten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtLRT)
        Me.LayoutMain.Controls.Add(Me.cboJahr)
        Me.LayoutMain.Controls.Add(Me.cboBundesland)
        Me.LayoutMain.Controls.Add(Me.cboErhaltungszustand)
        Me.LayoutMain.Controls.Add(Me.cboBioGeoReg)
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
        Me.txtLRT.Location = New System.Drawing.Point(90, 24)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.Size = New System.Drawing.Size(158, 22)
        Me.txtLRT.TabIndex = 0
        Me.txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'cboJahr
        '
        Me.cboJahr.AccessibleDescription = "Berichtszeitraum, für den ausgewertet wird."
        Me.cboJahr.AccessibleName = "Zeitraum"
        Me.cboJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboJahr.IsButtonVisible = False
        Me.cboJahr.IsReadOnly = False
        Me.cboJahr.Location = New System.Drawing.Point(90, 50)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.Size = New System.Drawing.Size(158, 22)
        Me.cboJahr.TabIndex = 1
        Me.cboJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboJahr.Value = ""
        '
        'cboBundesland
        '
        Me.cboBundesland.AccessibleDescription = "Legt fest, ob alle oder nur das eigene Bundesland ausgewertet werden."
        Me.cboBundesland.AccessibleName = "Bundesland"
        Me.cboBundesland.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBundesland.IsButtonVisible = False
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.Location = New System.Drawing.Point(90, 76)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(158, 22)
        Me.cboBundesland.TabIndex = 2
        Me.cboBundesland.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboBundesland.Value = ""
        '
        'cboErhaltungszustand
        '
        Me.cboErhaltungszustand.AccessibleDescription = "Wählt die Erhaltungszustände aus, die in die Auswertung eingehen."
        Me.cboErhaltungszustand.AccessibleName = "Erhaltungszustand"
        Me.cboErhaltungszustand.Location = New System.Drawing.Point(90, 102)
        Me.cboErhaltungszustand.Name = "cboErhaltungszustand"
        Me.cboErhaltungszustand.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboErhaltungszustand.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("A", "A"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("B", "B"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("C", "C"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Ohne Angabe", "ohne Angabe")})
        Me.cboErhaltungszustand.Properties.SelectAllItemCaption = "Alle auswählen"
        Me.cboErhaltungszustand.Size = New System.Drawing.Size(158, 22)
        Me.cboErhaltungszustand.StyleController = Me.LayoutMain
        Me.cboErhaltungszustand.TabIndex = 3
        '
        'cboBioGeoReg
        '
        Me.cboBioGeoReg.AccessibleDescription = "Wählt die biogeographischen Regionen aus, die in die Auswertung eingehen."
        Me.cboBioGeoReg.AccessibleName = "Biogeographische Region"
        Me.cboBioGeoReg.Location = New System.Drawing.Point(90, 128)
        Me.cboBioGeoReg.Name = "cboBioGeoReg"
        Me.cboBioGeoReg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboBioGeoReg.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Atlantisch", "Atlantisch"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Kontinental", "Kontinental"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Alpin", "Alpin")})
        Me.cboBioGeoReg.Properties.SelectAllItemCaption = "Alle auswählen"
        Me.cboBioGeoReg.Size = New System.Drawing.Size(158, 22)
        Me.cboBioGeoReg.StyleController = Me.LayoutMain
        Me.cboBioGeoReg.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptionen, Me.spaceUnten})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
        Me.Root.Size = New System.Drawing.Size(254, 465)
        Me.Root.TextVisible = False
        '
        'grpOptionen
        '
        Me.grpOptionen.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLRT, Me.itemJahr, Me.itemBundesland, Me.itemErhaltungszustand, Me.itemBioGeoReg})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpOptionen.OptionsTableLayoutItem.RowIndex = 0
        Me.grpOptionen.Size = New System.Drawing.Size(254, 154)
        Me.grpOptionen.Text = "Optionen"
        '
        'itemLRT
        '
        Me.itemLRT.Control = Me.txtLRT
        Me.itemLRT.Location = New System.Drawing.Point(0, 0)
        Me.itemLRT.Name = "itemLRT"
        Me.itemLRT.Size = New System.Drawing.Size(254, 26)
        Me.itemLRT.Text = "&LRT"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.cboJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 26)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(254, 26)
        Me.itemJahr.Text = "&Zeitraum"
        '
        'itemBundesland
        '
        Me.itemBundesland.Control = Me.cboBundesland
        Me.itemBundesland.Location = New System.Drawing.Point(0, 52)
        Me.itemBundesland.Name = "itemBundesland"
        Me.itemBundesland.Size = New System.Drawing.Size(254, 26)
        Me.itemBundesland.Text = "&Bundesland"
        '
        'itemErhaltungszustand
        '
        Me.itemErhaltungszustand.Control = Me.cboErhaltungszustand
        Me.itemErhaltungszustand.Location = New System.Drawing.Point(0, 78)
        Me.itemErhaltungszustand.Name = "itemErhaltungszustand"
        Me.itemErhaltungszustand.Size = New System.Drawing.Size(254, 26)
        Me.itemErhaltungszustand.Text = "&Zustand"
        '
        'itemBioGeoReg
        '
        Me.itemBioGeoReg.Control = Me.cboBioGeoReg
        Me.itemBioGeoReg.Location = New System.Drawing.Point(0, 104)
        Me.itemBioGeoReg.Name = "itemBioGeoReg"
        Me.itemBioGeoReg.Size = New System.Drawing.Size(254, 26)
        Me.itemBioGeoReg.Text = "&Region"
        '
        'spaceUnten
        '
        Me.spaceUnten.AllowHotTrack = False
        Me.spaceUnten.Location = New System.Drawing.Point(0, 154)
        Me.spaceUnten.Name = "spaceUnten"
        Me.spaceUnten.OptionsTableLayoutItem.ColumnIndex = 0
        Me.spaceUnten.OptionsTableLayoutItem.RowIndex = 1
        Me.spaceUnten.Size = New System.Drawing.Size(254, 311)
        '
        'FFHLRT_Analysis_3
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFHLRT_Analysis_3"
        Me.Size = New System.Drawing.Size(254, 465)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboErhaltungszustand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBioGeoReg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErhaltungszustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBioGeoReg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceUnten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents txtLRT As FilterTextBox
    Friend WithEvents cboJahr As Eingabe
    Friend WithEvents cboBundesland As Eingabe
    Friend WithEvents cboErhaltungszustand As CheckedComboBoxEdit
    Friend WithEvents cboBioGeoReg As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents grpOptionen As LayoutControlGroup
    Friend WithEvents itemLRT As LayoutControlItem
    Friend WithEvents itemJahr As LayoutControlItem
    Friend WithEvents itemBundesland As LayoutControlItem
    Friend WithEvents itemErhaltungszustand As LayoutControlItem
    Friend WithEvents itemBioGeoReg As LayoutControlItem
    Friend WithEvents spaceUnten As EmptySpaceItem
End Class
End Namespace
