Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiSaveSQL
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
        WizardControl = New Standard.Controls.DevEx.WizardEx()
        Page_Main = New DevExpress.XtraWizard.WizardPage()
        LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        txtBemerkung = New Standard.Controls.DevEx.EingabeTextMemo()
        txtSQL = New Standard.Controls.DevEx.EingabeTextMemo()
        txtName = New Standard.Controls.DevEx.EingabeText()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemName = New DevExpress.XtraLayout.LayoutControlItem()
        itemSQL = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Main.SuspendLayout()
        CType(LayoutControl, ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl.SuspendLayout()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSQL, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtName, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemName, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSQL, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent zum Speichern eines benutzerdefinierten SQL-Statements."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_Main)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Main})
        WizardControl.Size = New Size(634, 408)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Main
        ' 
        Page_Main.Controls.Add(LayoutControl)
        Page_Main.Name = "Page_Main"
        Page_Main.Size = New Size(600, 241)
        ' 
        ' LayoutControl
        ' 
        LayoutControl.Controls.Add(txtBemerkung)
        LayoutControl.Controls.Add(txtSQL)
        LayoutControl.Controls.Add(txtName)
        LayoutControl.Dock = DockStyle.Fill
        LayoutControl.Location = New Point(0, 0)
        LayoutControl.Name = "LayoutControl"
        LayoutControl.Root = Root
        LayoutControl.Size = New Size(600, 241)
        LayoutControl.TabIndex = 0
        LayoutControl.Text = "LayoutControl"
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Freitext zum SQL-Statement."
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.AccessibleRole = AccessibleRole.Text
        txtBemerkung.AllowedChars = ""
        txtBemerkung.IsReadOnly = False
        txtBemerkung.Location = New Point(104, 121)
        txtBemerkung.MaxLength = 0
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.Size = New Size(484, 108)
        txtBemerkung.TabIndex = 2
        txtBemerkung.Value = ""
        ' 
        ' txtSQL
        ' 
        txtSQL.AccessibleDescription = "Das SQL-Statement, das gespeichert werden soll."
        txtSQL.AccessibleName = "SQL-Statement"
        txtSQL.AccessibleRole = AccessibleRole.Text
        txtSQL.AllowedChars = ""
        txtSQL.IsReadOnly = False
        txtSQL.Location = New Point(104, 37)
        txtSQL.MaxLength = 0
        txtSQL.Name = "txtSQL"
        txtSQL.Size = New Size(484, 80)
        txtSQL.TabIndex = 1
        txtSQL.Value = ""
        ' 
        ' txtName
        ' 
        txtName.AccessibleDescription = "Name, unter dem das SQL-Statement gespeichert wird."
        txtName.AccessibleName = "Bezeichnung"
        txtName.AccessibleRole = AccessibleRole.Text
        txtName.AllowedChars = ""
        txtName.IsReadOnly = False
        txtName.Location = New Point(104, 12)
        txtName.MaxLength = 255
        txtName.Name = "txtName"
        txtName.Size = New Size(484, 21)
        txtName.TabIndex = 0
        txtName.Value = ""
        ' 
        ' Root
        ' 
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemName, itemSQL, itemBemerkung})
        Root.Name = "Root"
        Root.Size = New Size(600, 241)
        Root.TextVisible = False
        ' 
        ' itemName
        ' 
        itemName.Control = txtName
        itemName.Location = New Point(0, 0)
        itemName.Name = "itemName"
        itemName.Size = New Size(580, 25)
        itemName.Text = "&Bezeichnung"
        ' 
        ' itemSQL
        ' 
        itemSQL.Control = txtSQL
        itemSQL.Location = New Point(0, 25)
        itemSQL.Name = "itemSQL"
        itemSQL.Size = New Size(580, 84)
        itemSQL.Text = "S&QL-Statement"
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 109)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Size = New Size(580, 112)
        itemBemerkung.Text = "Be&merkung"
        ' 
        ' frmAssiSaveSQL
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 408)
        Controls.Add(WizardControl)
        FormBorderStyle = FormBorderStyle.FixedDialog
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiSaveSQL"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Benutzerdefiniertes SQL-Statement speichern"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_Main.ResumeLayout(False)
        CType(LayoutControl, ComponentModel.ISupportInitialize).EndInit()
        LayoutControl.ResumeLayout(False)
        CType(txtBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSQL, ComponentModel.ISupportInitialize).EndInit()
        CType(txtName, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemName, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSQL, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtName As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSQL As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSQL As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
