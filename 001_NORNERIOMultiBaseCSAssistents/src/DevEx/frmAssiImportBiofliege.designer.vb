Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiImportBiofliege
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
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx
        Page_ImportOptions = New DevExpress.XtraWizard.WizardPage
        LayoutControl = New DevExpress.XtraLayout.LayoutControl
        txtConnectionString = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton
        txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword
        txtJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText
        Root = New DevExpress.XtraLayout.LayoutControlGroup
        grpImportoptionen = New DevExpress.XtraLayout.LayoutControlGroup
        itemConnectionString = New DevExpress.XtraLayout.LayoutControlItem
        itemPassword = New DevExpress.XtraLayout.LayoutControlItem
        itemJahr = New DevExpress.XtraLayout.LayoutControlItem
        leerMain = New DevExpress.XtraLayout.EmptySpaceItem
        CType(WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_ImportOptions.SuspendLayout()
        CType(LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl.SuspendLayout()
        CType(txtConnectionString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grpImportoptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemConnectionString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(leerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        WizardControl.AccessibleDescription = "Assistent zum Import von Daten aus der Datenbank Biofliege."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_ImportOptions)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_ImportOptions})
        WizardControl.Size = New Size(634, 408)
        WizardControl.TabIndex = 0
        '
        'Page_ImportOptions
        '
        Page_ImportOptions.Controls.Add(LayoutControl)
        Page_ImportOptions.DescriptionText = "Ohne Importjahr werden alle Jahre der Biofliege-Datenbank importiert."
        Page_ImportOptions.Name = "Page_ImportOptions"
        Page_ImportOptions.Size = New Size(600, 241)
        Page_ImportOptions.Text = "Verbindung und Importjahr"
        '
        'LayoutControl
        '
        LayoutControl.Controls.Add(txtConnectionString)
        LayoutControl.Controls.Add(txtPassword)
        LayoutControl.Controls.Add(txtJahr)
        LayoutControl.Dock = DockStyle.Fill
        LayoutControl.Location = New Point(0, 0)
        LayoutControl.Name = "LayoutControl"
        LayoutControl.Root = Root
        LayoutControl.Size = New Size(600, 241)
        LayoutControl.TabIndex = 0
        LayoutControl.Text = "LayoutControl"
        '
        'txtConnectionString
        '
        txtConnectionString.AccessibleDescription = "Verbindungszeichenfolge zur Biofliege-Datenbank, ohne Kennwort."
        txtConnectionString.AccessibleName = "Biofliege-Datenbank"
        txtConnectionString.AccessibleRole = AccessibleRole.Text
        txtConnectionString.AllowedChars = ""
        txtConnectionString.IsReadOnly = False
        txtConnectionString.Location = New Point(116, 38)
        txtConnectionString.MaxLength = 32767
        txtConnectionString.Name = "txtConnectionString"
        txtConnectionString.SelectOnFocus = True
        txtConnectionString.Size = New Size(458, 21)
        txtConnectionString.TabIndex = 0
        txtConnectionString.Value = ""
        '
        'txtPassword
        '
        txtPassword.AccessibleDescription = "Kennwort für die Anmeldung an der Biofliege-Datenbank."
        txtPassword.AccessibleName = "Kennwort"
        txtPassword.AccessibleRole = AccessibleRole.Text
        txtPassword.Location = New Point(116, 63)
        txtPassword.MaxLength = 0
        txtPassword.Name = "txtPassword"
        txtPassword.SelectOnFocus = True
        txtPassword.Size = New Size(458, 21)
        txtPassword.TabIndex = 1
        txtPassword.Value = ""
        '
        'txtJahr
        '
        txtJahr.AccessibleDescription = "Jahr, für das die Daten übernommen werden."
        txtJahr.AccessibleName = "Importjahr"
        txtJahr.AccessibleRole = AccessibleRole.Text
        txtJahr.AllowedChars = "0123456789"
        txtJahr.IsReadOnly = False
        txtJahr.Location = New Point(116, 88)
        txtJahr.MaxLength = 4
        txtJahr.Name = "txtJahr"
        txtJahr.SelectOnFocus = True
        txtJahr.Size = New Size(458, 21)
        txtJahr.TabIndex = 2
        txtJahr.Value = ""
        '
        'Root
        '
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpImportoptionen})
        Root.Name = "Root"
        Root.Size = New Size(600, 241)
        Root.TextVisible = False
        '
        'grpImportoptionen
        '
        grpImportoptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemConnectionString, itemPassword, itemJahr, leerMain})
        grpImportoptionen.Location = New Point(0, 0)
        grpImportoptionen.Name = "grpImportoptionen"
        grpImportoptionen.Size = New Size(580, 221)
        grpImportoptionen.Text = "Importoptionen"
        '
        'itemConnectionString
        '
        itemConnectionString.Control = txtConnectionString
        itemConnectionString.Location = New Point(0, 0)
        itemConnectionString.MaxSize = New Size(0, 25)
        itemConnectionString.MinSize = New Size(116, 25)
        itemConnectionString.Name = "itemConnectionString"
        itemConnectionString.Size = New Size(556, 25)
        itemConnectionString.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemConnectionString.Text = "&Verbindung"
        '
        'itemPassword
        '
        itemPassword.Control = txtPassword
        itemPassword.Location = New Point(0, 25)
        itemPassword.MaxSize = New Size(0, 25)
        itemPassword.MinSize = New Size(116, 25)
        itemPassword.Name = "itemPassword"
        itemPassword.Size = New Size(556, 25)
        itemPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemPassword.Text = "&Kennwort"
        '
        'itemJahr
        '
        itemJahr.Control = txtJahr
        itemJahr.Location = New Point(0, 50)
        itemJahr.MaxSize = New Size(0, 25)
        itemJahr.MinSize = New Size(116, 25)
        itemJahr.Name = "itemJahr"
        itemJahr.Size = New Size(556, 25)
        itemJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemJahr.Text = "&Importjahr"
        '
        'leerMain
        '
        leerMain.AllowHotTrack = False
        leerMain.Location = New Point(0, 75)
        leerMain.Name = "leerMain"
        leerMain.Size = New Size(556, 123)
        '
        'frmAssiImportBiofliege
        '
        AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 408)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiImportBiofliege"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Import aus der Datenbank Biofliege"
        CType(WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_ImportOptions.ResumeLayout(False)
        CType(LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutControl.ResumeLayout(False)
        CType(txtConnectionString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(grpImportoptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemConnectionString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(leerMain, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_ImportOptions As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtConnectionString As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpImportoptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemConnectionString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
