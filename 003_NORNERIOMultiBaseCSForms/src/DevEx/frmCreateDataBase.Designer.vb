Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateDataBase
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
        txtProjektName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtDataBaseName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtDataBasePath = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpDatenbank = New DevExpress.XtraLayout.LayoutControlGroup()
        itemProjektName = New DevExpress.XtraLayout.LayoutControlItem()
        itemDataBaseName = New DevExpress.XtraLayout.LayoutControlItem()
        itemDataBasePath = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtProjektName, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDataBaseName, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDataBasePath, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpDatenbank, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemProjektName, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDataBaseName, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDataBasePath, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtProjektName)
        LayoutMain.Controls.Add(txtDataBaseName)
        LayoutMain.Controls.Add(txtDataBasePath)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(584, 168)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtProjektName
        ' 
        txtProjektName.AccessibleDescription = "Name des Projekts. Aus ihm entsteht der Name der neuen Datenbank."
        txtProjektName.AccessibleName = "Projektname"
        txtProjektName.Location = New Point(134, 32)
        txtProjektName.MaxLength = 32767
        txtProjektName.Name = "txtProjektName"
        txtProjektName.SelectOnFocus = True
        txtProjektName.Size = New Size(438, 22)
        txtProjektName.TabIndex = 0
        ' 
        ' itemProjektName
        ' 
        itemProjektName.Control = txtProjektName
        itemProjektName.Location = New Point(0, 0)
        itemProjektName.Name = "itemProjektName"
        itemProjektName.Size = New Size(560, 26)
        itemProjektName.Text = "&Projektname"
        ' 
        ' txtDataBaseName
        ' 
        txtDataBaseName.AccessibleDescription = "Aus dem Projektnamen abgeleiteter Datenbankname. Der Wert kann nicht geändert werden."
        txtDataBaseName.AccessibleName = "Datenbankname"
        txtDataBaseName.IsReadOnly = True
        txtDataBaseName.Location = New Point(134, 58)
        txtDataBaseName.MaxLength = 32767
        txtDataBaseName.Name = "txtDataBaseName"
        txtDataBaseName.SelectOnFocus = True
        txtDataBaseName.Size = New Size(438, 22)
        txtDataBaseName.TabIndex = 1
        ' 
        ' itemDataBaseName
        ' 
        itemDataBaseName.Control = txtDataBaseName
        itemDataBaseName.Location = New Point(0, 26)
        itemDataBaseName.Name = "itemDataBaseName"
        itemDataBaseName.Size = New Size(560, 26)
        itemDataBaseName.Text = "Datenbank&name"
        ' 
        ' txtDataBasePath
        ' 
        txtDataBasePath.AccessibleDescription = "Pfad der Datenbankdatei, die angelegt wird. Der Wert kann nicht geändert werden."
        txtDataBasePath.AccessibleName = "Datenbankdatei"
        txtDataBasePath.IsReadOnly = True
        txtDataBasePath.Location = New Point(134, 84)
        txtDataBasePath.MaxLength = 32767
        txtDataBasePath.Name = "txtDataBasePath"
        txtDataBasePath.SelectOnFocus = True
        txtDataBasePath.Size = New Size(438, 22)
        txtDataBasePath.TabIndex = 2
        ' 
        ' itemDataBasePath
        ' 
        itemDataBasePath.Control = txtDataBasePath
        itemDataBasePath.Location = New Point(0, 52)
        itemDataBasePath.Name = "itemDataBasePath"
        itemDataBasePath.Size = New Size(560, 26)
        itemDataBasePath.Text = "Datenbank&datei"
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpDatenbank})
        Root.Name = "Root"
        Root.Size = New Size(584, 168)
        Root.Text = "Neue MultiBaseCS Datenbank anlegen"
        Root.TextVisible = True
        ' 
        ' grpDatenbank
        ' 
        grpDatenbank.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemProjektName, itemDataBaseName, itemDataBasePath})
        grpDatenbank.Location = New Point(0, 0)
        grpDatenbank.Name = "grpDatenbank"
        grpDatenbank.Size = New Size(560, 124)
        grpDatenbank.Text = "Datenbankname festlegen"
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = True
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 168)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonText = "&Datenbank anlegen"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(584, 42)
        FormFooter.TabIndex = 1
        ' 
        ' frmCreateDataBase
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(584, 210)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        FormBorderStyle = FormBorderStyle.FixedDialog
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCreateDataBase"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "MultiBaseCS Datenbank anlegen"
        CType(itemDataBasePath, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDataBaseName, ComponentModel.ISupportInitialize).EndInit()
        CType(itemProjektName, ComponentModel.ISupportInitialize).EndInit()
        CType(grpDatenbank, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDataBasePath, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDataBaseName, ComponentModel.ISupportInitialize).EndInit()
        CType(txtProjektName, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenbank As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtProjektName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemProjektName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDataBaseName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemDataBaseName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDataBasePath As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemDataBasePath As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
