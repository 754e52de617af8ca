Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateTemplate
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtBezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtBeschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        cboMapType = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
        txtImageFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        itemBeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        itemMapType = New DevExpress.XtraLayout.LayoutControlItem()
        itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        itemImageFile = New DevExpress.XtraLayout.LayoutControlItem()
        itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtBezeichnung, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBeschreibung, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboMapType, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboBundesland, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtImageFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboEPSG, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBezeichnung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBeschreibung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMapType, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBundesland, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemImageFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtBezeichnung)
        LayoutMain.Controls.Add(txtBeschreibung)
        LayoutMain.Controls.Add(cboMapType)
        LayoutMain.Controls.Add(cboBundesland)
        LayoutMain.Controls.Add(txtImageFile)
        LayoutMain.Controls.Add(cboEPSG)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(606, 258)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtBezeichnung
        ' 
        txtBezeichnung.AccessibleDescription = "Bezeichnung der Kartenvorlage. Sie bildet zusammen mit dem Bundesland den Ordn" &
    "ernamen."
        txtBezeichnung.AccessibleName = "Bezeichnung"
        txtBezeichnung.Location = New Point(134, 32)
        txtBezeichnung.Name = "txtBezeichnung"
        txtBezeichnung.SelectOnFocus = True
        txtBezeichnung.Size = New Size(460, 22)
        txtBezeichnung.TabIndex = 0
        ' 
        ' itemBezeichnung
        ' 
        itemBezeichnung.Control = txtBezeichnung
        itemBezeichnung.Location = New Point(0, 0)
        itemBezeichnung.Name = "itemBezeichnung"
        itemBezeichnung.Size = New Size(582, 26)
        itemBezeichnung.Text = "Be&zeichnung"
        ' 
        ' txtBeschreibung
        ' 
        txtBeschreibung.AccessibleDescription = "Erläuternder Text zur Kartenvorlage."
        txtBeschreibung.AccessibleName = "Beschreibung"
        txtBeschreibung.Location = New Point(134, 58)
        txtBeschreibung.Name = "txtBeschreibung"
        txtBeschreibung.SelectOnFocus = True
        txtBeschreibung.Size = New Size(460, 66)
        txtBeschreibung.TabIndex = 1
        ' 
        ' itemBeschreibung
        ' 
        itemBeschreibung.Control = txtBeschreibung
        itemBeschreibung.Location = New Point(0, 26)
        itemBeschreibung.Name = "itemBeschreibung"
        itemBeschreibung.Size = New Size(582, 70)
        itemBeschreibung.Text = "&Beschreibung"
        ' 
        ' cboMapType
        ' 
        cboMapType.AccessibleDescription = "Darstellungsart der Karte, die mit dieser Vorlage erzeugt wird."
        cboMapType.AccessibleName = "Kartentyp"
        cboMapType.Location = New Point(134, 128)
        cboMapType.Name = "cboMapType"
        cboMapType.SelectOnFocus = True
        cboMapType.Size = New Size(460, 22)
        cboMapType.TabIndex = 2
        ' 
        ' itemMapType
        ' 
        itemMapType.Control = cboMapType
        itemMapType.Location = New Point(0, 96)
        itemMapType.Name = "itemMapType"
        itemMapType.Size = New Size(582, 26)
        itemMapType.Text = "Kartent&yp"
        ' 
        ' cboBundesland
        ' 
        cboBundesland.AccessibleDescription = "Bundesland, für das die Kartenvorlage gilt."
        cboBundesland.AccessibleName = "Bundesland"
        cboBundesland.AccessibleRole = AccessibleRole.ComboBox
        cboBundesland.Bundesland = Standard.BaseClasses.Enums.eBundeslaender.NotSet
        cboBundesland.IsLabelVisible = False
        cboBundesland.Location = New Point(134, 154)
        cboBundesland.Name = "cboBundesland"
        cboBundesland.Size = New Size(460, 22)
        cboBundesland.TabIndex = 3
        ' 
        ' itemBundesland
        ' 
        itemBundesland.Control = cboBundesland
        itemBundesland.Location = New Point(0, 122)
        itemBundesland.Name = "itemBundesland"
        itemBundesland.Size = New Size(582, 26)
        itemBundesland.Text = "B&undesland"
        ' 
        ' txtImageFile
        ' 
        txtImageFile.AccessibleDescription = "Georeferenzierte Bilddatei, die als Hintergrundkarte dient. Die Auswahl erfolgt" &
    " über die Schaltfläche im Feld."
        txtImageFile.AccessibleName = "Hintergrundkarte"
        txtImageFile.AccessibleRole = AccessibleRole.Text
        txtImageFile.IsReadOnly = True
        txtImageFile.Location = New Point(134, 180)
        txtImageFile.MaxLength = 0
        txtImageFile.Name = "txtImageFile"
        txtImageFile.SelectOnFocus = True
        txtImageFile.Size = New Size(460, 22)
        txtImageFile.TabIndex = 4
        txtImageFile.Value = ""
        ' 
        ' itemImageFile
        ' 
        itemImageFile.Control = txtImageFile
        itemImageFile.Location = New Point(0, 148)
        itemImageFile.Name = "itemImageFile"
        itemImageFile.Size = New Size(582, 26)
        itemImageFile.Text = "&Hintergrundkarte"
        ' 
        ' cboEPSG
        ' 
        cboEPSG.AccessibleDescription = "Referenzsystem, in dem die Hintergrundkarte vorliegt."
        cboEPSG.AccessibleName = "Referenzsystem"
        cboEPSG.AccessibleRole = AccessibleRole.ComboBox
        cboEPSG.AllowedSystems = ""
        cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unknown
        cboEPSG.Location = New Point(134, 206)
        cboEPSG.Name = "cboEPSG"
        cboEPSG.NotAllowedSystems = ""
        cboEPSG.Size = New Size(460, 22)
        cboEPSG.TabIndex = 5
        ' 
        ' itemEPSG
        ' 
        itemEPSG.Control = cboEPSG
        itemEPSG.Location = New Point(0, 174)
        itemEPSG.Name = "itemEPSG"
        itemEPSG.Size = New Size(582, 26)
        itemEPSG.Text = "&Referenzsystem"
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = CType(3, DevExpress.Utils.GroupStyle)
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBezeichnung, itemBeschreibung, itemMapType, itemBundesland, itemImageFile, itemEPSG})
        Root.Name = "Root"
        Root.Size = New Size(606, 258)
        Root.Text = "Neue Kartenvorlage erstellen"
        Root.TextVisible = True
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 258)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonText = "&Kartenvorlage erstellen"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(606, 42)
        FormFooter.TabIndex = 1
        ' 
        ' frmCreateTemplate
        ' 
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(606, 300)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCreateTemplate"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Kartenvorlage"
        CType(itemEPSG, ComponentModel.ISupportInitialize).EndInit()
        CType(itemImageFile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBundesland, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMapType, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBeschreibung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBezeichnung, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(cboEPSG, ComponentModel.ISupportInitialize).EndInit()
        CType(txtImageFile, ComponentModel.ISupportInitialize).EndInit()
        CType(cboBundesland, ComponentModel.ISupportInitialize).EndInit()
        CType(cboMapType, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBeschreibung, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBezeichnung, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtBezeichnung As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemBezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeschreibung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboMapType As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents itemMapType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtImageFile As Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents itemImageFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
