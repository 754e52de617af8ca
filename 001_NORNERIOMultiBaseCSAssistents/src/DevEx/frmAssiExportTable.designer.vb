Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportTable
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

    'Hinweis: die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Main = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtUserName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtEMail = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDescription = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Main = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUserName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Main.SuspendLayout()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export einer MultiBaseCS-Tabelle."
        Me.WizardControl.AccessibleName = "Export-Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Main)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Main})
        Me.WizardControl.Size = New System.Drawing.Size(560, 380)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Main
        '
        Me.Page_Main.Controls.Add(Me.LayoutControl)
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(526, 213)
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtUserName)
        Me.LayoutControl.Controls.Add(Me.txtEMail)
        Me.LayoutControl.Controls.Add(Me.txtDescription)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Root
        Me.LayoutControl.Size = New System.Drawing.Size(526, 213)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl"
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleDescription = "Ihr Name, der dem Export beigelegt wird."
        Me.txtUserName.AccessibleName = "Ihr Name"
        Me.txtUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.IsReadOnly = False
        Me.txtUserName.Location = New System.Drawing.Point(160, 44)
        Me.txtUserName.MaxLength = 0
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(342, 21)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.Value = ""
        '
        'txtEMail
        '
        Me.txtEMail.AccessibleDescription = "Ihre E-Mail-Adresse für Rückfragen zum Export."
        Me.txtEMail.AccessibleName = "Ihre E-Mail-Adresse"
        Me.txtEMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEMail.AllowedChars = ""
        Me.txtEMail.IsReadOnly = False
        Me.txtEMail.Location = New System.Drawing.Point(160, 69)
        Me.txtEMail.MaxLength = 0
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.Size = New System.Drawing.Size(342, 21)
        Me.txtEMail.TabIndex = 1
        Me.txtEMail.Value = ""
        '
        'txtDescription
        '
        Me.txtDescription.AccessibleDescription = "Beschreibung, die dem Export beigelegt wird."
        Me.txtDescription.AccessibleName = "Beschreibung"
        Me.txtDescription.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDescription.AllowedChars = ""
        Me.txtDescription.IsReadOnly = False
        Me.txtDescription.Location = New System.Drawing.Point(160, 94)
        Me.txtDescription.MaxLength = 0
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(342, 21)
        Me.txtDescription.TabIndex = 2
        Me.txtDescription.Value = ""
        '
        'Root
        '
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Main})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(526, 213)
        Me.Root.TextVisible = False
        '
        'grp_Main
        '
        Me.grp_Main.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUserName, Me.itemEMail, Me.itemDescription, Me.leerMain})
        Me.grp_Main.Location = New System.Drawing.Point(0, 0)
        Me.grp_Main.Name = "grp_Main"
        Me.grp_Main.Size = New System.Drawing.Size(506, 193)
        Me.grp_Main.Text = "Absender und Beschreibung"
        '
        'itemUserName
        '
        Me.itemUserName.Control = Me.txtUserName
        Me.itemUserName.Location = New System.Drawing.Point(0, 0)
        Me.itemUserName.Name = "itemUserName"
        Me.itemUserName.Size = New System.Drawing.Size(482, 25)
        Me.itemUserName.Text = "Ihr &Name"
        '
        'itemEMail
        '
        Me.itemEMail.Control = Me.txtEMail
        Me.itemEMail.Location = New System.Drawing.Point(0, 25)
        Me.itemEMail.Name = "itemEMail"
        Me.itemEMail.Size = New System.Drawing.Size(482, 25)
        Me.itemEMail.Text = "Ihre &E-Mail-Adresse"
        '
        'itemDescription
        '
        Me.itemDescription.Control = Me.txtDescription
        Me.itemDescription.Location = New System.Drawing.Point(0, 50)
        Me.itemDescription.Name = "itemDescription"
        Me.itemDescription.Size = New System.Drawing.Size(482, 25)
        Me.itemDescription.Text = "&Beschreibung"
        '
        'leerMain
        '
        Me.leerMain.AllowHotTrack = False
        Me.leerMain.Location = New System.Drawing.Point(0, 75)
        Me.leerMain.Name = "leerMain"
        Me.leerMain.Size = New System.Drawing.Size(482, 114)
        '
        'frmAssiExportTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 380)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportTable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Korrekturliste exportieren"
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Main.ResumeLayout(False)
        Me.WizardControl.ResumeLayout(False)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtEMail As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtDescription As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Main As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
