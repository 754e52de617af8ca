Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiImportReferenzDataBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        components = New System.ComponentModel.Container()
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Page_ImportFile = New DevExpress.XtraWizard.WizardPage()
        lcImportFile = New DevExpress.XtraLayout.LayoutControl()
        txtImportFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        txtArtengruppe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtRoteListeStand = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        cboCheckData = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        rootImportFile = New DevExpress.XtraLayout.LayoutControlGroup()
        grpImportFile = New DevExpress.XtraLayout.LayoutControlGroup()
        itemImportFile = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtengruppe = New DevExpress.XtraLayout.LayoutControlItem()
        itemRoteListeStand = New DevExpress.XtraLayout.LayoutControlItem()
        itemCheckData = New DevExpress.XtraLayout.LayoutControlItem()
        leerImportFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_ImportFields = New DevExpress.XtraWizard.WizardPage()
        lcImportFields = New DevExpress.XtraLayout.LayoutControl()
        lstFields = New DevExpress.XtraEditors.CheckedListBoxControl()
        rootImportFields = New DevExpress.XtraLayout.LayoutControlGroup()
        grpImportFields = New DevExpress.XtraLayout.LayoutControlGroup()
        itemFields = New DevExpress.XtraLayout.LayoutControlItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_ImportFile.SuspendLayout()
        CType(lcImportFile, ComponentModel.ISupportInitialize).BeginInit()
        lcImportFile.SuspendLayout()
        CType(txtImportFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtArtengruppe, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtRoteListeStand, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootImportFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpImportFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemImportFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtengruppe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRoteListeStand, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCheckData, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerImportFile, ComponentModel.ISupportInitialize).BeginInit()
        Page_ImportFields.SuspendLayout()
        CType(lcImportFields, ComponentModel.ISupportInitialize).BeginInit()
        lcImportFields.SuspendLayout()
        CType(lstFields, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootImportFields, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpImportFields, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemFields, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent für den Import von Artdaten in die Artenreferenz."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_ImportFile)
        WizardControl.Controls.Add(Page_ImportFields)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_ImportFile, Page_ImportFields})
        WizardControl.Size = New Size(634, 448)
        WizardControl.TabIndex = 0
        ' 
        ' Page_ImportFile
        ' 
        Page_ImportFile.Controls.Add(lcImportFile)
        Page_ImportFile.DescriptionText = "Geben Sie die Importdatei und -optionen an."
        Page_ImportFile.Name = "Page_ImportFile"
        Page_ImportFile.Size = New Size(600, 281)
        Page_ImportFile.Text = "Import von Artdaten in die Artenreferenz"
        ' 
        ' lcImportFile
        ' 
        lcImportFile.Controls.Add(txtImportFile)
        lcImportFile.Controls.Add(txtArtengruppe)
        lcImportFile.Controls.Add(txtRoteListeStand)
        lcImportFile.Controls.Add(cboCheckData)
        lcImportFile.Dock = DockStyle.Fill
        lcImportFile.Location = New Point(0, 0)
        lcImportFile.Name = "lcImportFile"
        lcImportFile.Root = rootImportFile
        lcImportFile.Size = New Size(600, 281)
        lcImportFile.TabIndex = 0
        lcImportFile.Text = "lcImportFile"
        ' 
        ' txtImportFile
        ' 
        txtImportFile.AccessibleDescription = "Datei, aus der die Artdaten gelesen werden."
        txtImportFile.AccessibleName = "Quelldatei"
        txtImportFile.AccessibleRole = AccessibleRole.Text
        txtImportFile.AllowedChars = ""
        txtImportFile.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.OpenFileDialog
        txtImportFile.FileDialog_FileFilter = "Alle unterstützten Dateien|*.accdb;*.mdb;*.xlsx;*.ods"
        txtImportFile.FileDialog_FilterIndex = 1
        txtImportFile.Location = New Point(178, 38)
        txtImportFile.MaxLength = 255
        txtImportFile.Name = "txtImportFile"
        txtImportFile.SelectOnFocus = True
        txtImportFile.Size = New Size(396, 21)
        txtImportFile.TabIndex = 0
        txtImportFile.Value = ""
        ' 
        ' txtArtengruppe
        ' 
        txtArtengruppe.AccessibleDescription = "Schränkt den Import auf eine Artengruppe ein."
        txtArtengruppe.AccessibleName = "Artengruppe"
        txtArtengruppe.AccessibleRole = AccessibleRole.ComboBox
        txtArtengruppe.Location = New Point(178, 63)
        txtArtengruppe.Name = "txtArtengruppe"
        txtArtengruppe.SelectOnFocus = True
        txtArtengruppe.Size = New Size(396, 21)
        txtArtengruppe.TabIndex = 1
        txtArtengruppe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        ' 
        ' txtRoteListeStand
        ' 
        txtRoteListeStand.AccessibleDescription = "Jahr, auf das sich die eingelesenen Rote-Liste-Angaben beziehen."
        txtRoteListeStand.AccessibleName = "Rote Liste Stand"
        txtRoteListeStand.AccessibleRole = AccessibleRole.Text
        txtRoteListeStand.AllowedChars = ""
        txtRoteListeStand.Location = New Point(178, 88)
        txtRoteListeStand.MaxLength = 0
        txtRoteListeStand.Name = "txtRoteListeStand"
        txtRoteListeStand.SelectOnFocus = True
        txtRoteListeStand.Size = New Size(396, 21)
        txtRoteListeStand.TabIndex = 2
        txtRoteListeStand.Value = ""
        ' 
        ' cboCheckData
        ' 
        cboCheckData.AccessibleDescription = "Prüft die Daten, ohne sie zu übernehmen."
        cboCheckData.AccessibleName = "Nur Datenprüfung"
        cboCheckData.Location = New Point(26, 113)
        cboCheckData.Name = "cboCheckData"
        cboCheckData.Size = New Size(548, 21)
        cboCheckData.TabIndex = 3
        ' 
        ' rootImportFile
        ' 
        rootImportFile.GroupBordersVisible = False
        rootImportFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpImportFile})
        rootImportFile.Name = "rootImportFile"
        rootImportFile.Size = New Size(600, 281)
        rootImportFile.TextVisible = False
        ' 
        ' grpImportFile
        ' 
        grpImportFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemImportFile, itemArtengruppe, itemRoteListeStand, itemCheckData, leerImportFile})
        grpImportFile.Location = New Point(0, 0)
        grpImportFile.Name = "grpImportFile"
        grpImportFile.Size = New Size(580, 261)
        grpImportFile.Text = "Referenzdaten importieren"
        ' 
        ' itemImportFile
        ' 
        itemImportFile.Control = txtImportFile
        itemImportFile.Location = New Point(0, 0)
        itemImportFile.MaxSize = New Size(0, 25)
        itemImportFile.MinSize = New Size(54, 25)
        itemImportFile.Name = "itemImportFile"
        itemImportFile.Size = New Size(556, 25)
        itemImportFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemImportFile.Text = "&Quelldatei"
        ' 
        ' itemArtengruppe
        ' 
        itemArtengruppe.Control = txtArtengruppe
        itemArtengruppe.Location = New Point(0, 25)
        itemArtengruppe.MaxSize = New Size(0, 25)
        itemArtengruppe.MinSize = New Size(54, 25)
        itemArtengruppe.Name = "itemArtengruppe"
        itemArtengruppe.Size = New Size(556, 25)
        itemArtengruppe.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemArtengruppe.Text = "&Artengruppe"
        ' 
        ' itemRoteListeStand
        ' 
        itemRoteListeStand.Control = txtRoteListeStand
        itemRoteListeStand.Location = New Point(0, 50)
        itemRoteListeStand.MaxSize = New Size(0, 25)
        itemRoteListeStand.MinSize = New Size(54, 25)
        itemRoteListeStand.Name = "itemRoteListeStand"
        itemRoteListeStand.Size = New Size(556, 25)
        itemRoteListeStand.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemRoteListeStand.Text = "&Rote Liste Stand"
        ' 
        ' itemCheckData
        ' 
        itemCheckData.Control = cboCheckData
        itemCheckData.Location = New Point(0, 75)
        itemCheckData.MaxSize = New Size(0, 25)
        itemCheckData.MinSize = New Size(54, 25)
        itemCheckData.Name = "itemCheckData"
        itemCheckData.Size = New Size(556, 25)
        itemCheckData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemCheckData.Text = "Nur &Datenprüfung"
        ' 
        ' leerImportFile
        ' 
        leerImportFile.AllowHotTrack = False
        leerImportFile.Location = New Point(0, 100)
        leerImportFile.Name = "leerImportFile"
        leerImportFile.Size = New Size(556, 136)
        ' 
        ' Page_ImportFields
        ' 
        Page_ImportFields.Controls.Add(lcImportFields)
        Page_ImportFields.DescriptionText = "Legen Sie fest, welche Datenfelder importiert werden sollen."
        Page_ImportFields.Name = "Page_ImportFields"
        Page_ImportFields.Size = New Size(600, 281)
        Page_ImportFields.Text = "Import von Artdaten in die Artenreferenz"
        ' 
        ' lcImportFields
        ' 
        lcImportFields.Controls.Add(lstFields)
        lcImportFields.Dock = DockStyle.Fill
        lcImportFields.Location = New Point(0, 0)
        lcImportFields.Name = "lcImportFields"
        lcImportFields.Root = rootImportFields
        lcImportFields.Size = New Size(600, 281)
        lcImportFields.TabIndex = 0
        lcImportFields.Text = "lcImportFields"
        ' 
        ' lstFields
        ' 
        lstFields.AccessibleDescription = "Datenfelder, die aus der Quelldatei übernommen werden."
        lstFields.AccessibleName = "Zu importierende Felder"
        lstFields.AccessibleRole = AccessibleRole.List
        lstFields.CheckOnClick = True
        lstFields.Location = New Point(26, 38)
        lstFields.Name = "lstFields"
        lstFields.Size = New Size(548, 219)
        lstFields.SortOrder = SortOrder.Ascending
        lstFields.StyleController = lcImportFields
        lstFields.TabIndex = 0
        ' 
        ' rootImportFields
        ' 
        rootImportFields.GroupBordersVisible = False
        rootImportFields.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpImportFields})
        rootImportFields.Name = "rootImportFields"
        rootImportFields.Size = New Size(600, 281)
        rootImportFields.TextVisible = False
        ' 
        ' grpImportFields
        ' 
        grpImportFields.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemFields})
        grpImportFields.Location = New Point(0, 0)
        grpImportFields.Name = "grpImportFields"
        grpImportFields.Size = New Size(580, 261)
        grpImportFields.Text = "Feldauswahl"
        ' 
        ' itemFields
        ' 
        itemFields.Control = lstFields
        itemFields.Location = New Point(0, 0)
        itemFields.Name = "itemFields"
        itemFields.Size = New Size(556, 236)
        itemFields.TextVisible = False
        ' 
        ' frmAssiImportReferenzDataBase
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 448)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiImportReferenzDataBase"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Artdaten importieren"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_ImportFile.ResumeLayout(False)
        CType(lcImportFile, ComponentModel.ISupportInitialize).EndInit()
        lcImportFile.ResumeLayout(False)
        CType(txtImportFile, ComponentModel.ISupportInitialize).EndInit()
        CType(txtArtengruppe, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRoteListeStand, ComponentModel.ISupportInitialize).EndInit()
        CType(rootImportFile, ComponentModel.ISupportInitialize).EndInit()
        CType(grpImportFile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemImportFile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtengruppe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRoteListeStand, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCheckData, ComponentModel.ISupportInitialize).EndInit()
        CType(leerImportFile, ComponentModel.ISupportInitialize).EndInit()
        Page_ImportFields.ResumeLayout(False)
        CType(lcImportFields, ComponentModel.ISupportInitialize).EndInit()
        lcImportFields.ResumeLayout(False)
        CType(lstFields, ComponentModel.ISupportInitialize).EndInit()
        CType(rootImportFields, ComponentModel.ISupportInitialize).EndInit()
        CType(grpImportFields, ComponentModel.ISupportInitialize).EndInit()
        CType(itemFields, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_ImportFile As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcImportFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtImportFile As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents txtArtengruppe As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRoteListeStand As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboCheckData As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents rootImportFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpImportFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemImportFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtengruppe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRoteListeStand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerImportFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_ImportFields As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcImportFields As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstFields As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents rootImportFields As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpImportFields As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFields As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
