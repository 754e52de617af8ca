Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiDeleteBeobachtungen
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
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Page_Main = New DevExpress.XtraWizard.WizardPage()
        LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        rgQuelle = New DevExpress.XtraEditors.RadioGroup()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grp_Main = New DevExpress.XtraLayout.LayoutControlGroup()
        itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Main.SuspendLayout()
        CType(LayoutControl, ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl.SuspendLayout()
        CType(rgQuelle.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grp_Main, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemQuelle, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerMain, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent zum Verschieben von Beobachtungen in den Papierkorb."
        WizardControl.AccessibleName = "Lösch-Assistent"
        WizardControl.Controls.Add(Page_Main)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Main})
        WizardControl.Size = New Size(560, 380)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Main
        ' 
        Page_Main.Controls.Add(LayoutControl)
        Page_Main.Name = "Page_Main"
        Page_Main.Size = New Size(526, 213)
        ' 
        ' LayoutControl
        ' 
        LayoutControl.Controls.Add(rgQuelle)
        LayoutControl.Dock = DockStyle.Fill
        LayoutControl.Location = New Point(0, 0)
        LayoutControl.Name = "LayoutControl"
        LayoutControl.Root = Root
        LayoutControl.Size = New Size(526, 213)
        LayoutControl.TabIndex = 0
        LayoutControl.Text = "LayoutControl"
        ' 
        ' rgQuelle
        ' 
        rgQuelle.AccessibleDescription = "Legt fest, welche Beobachtungen in den Papierkorb wandern."
        rgQuelle.AccessibleName = "Zu löschende Beobachtungen"
        rgQuelle.EditValue = 0
        rgQuelle.Location = New Point(24, 44)
        rgQuelle.Name = "rgQuelle"
        rgQuelle.Properties.Columns = 1
        rgQuelle.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "&Ausgewählte Beobachtungen"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Aktueller &Filter")})
        rgQuelle.Size = New Size(478, 60)
        rgQuelle.StyleController = LayoutControl
        rgQuelle.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Main})
        Root.Name = "Root"
        Root.Size = New Size(526, 213)
        Root.TextVisible = False
        ' 
        ' grp_Main
        ' 
        grp_Main.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemQuelle, leerMain})
        grp_Main.Location = New Point(0, 0)
        grp_Main.Name = "grp_Main"
        grp_Main.Size = New Size(506, 193)
        grp_Main.Text = "Zu löschende Beobachtungen auswählen"
        ' 
        ' itemQuelle
        ' 
        itemQuelle.Control = rgQuelle
        itemQuelle.Location = New Point(0, 0)
        itemQuelle.Name = "itemQuelle"
        itemQuelle.Size = New Size(482, 64)
        itemQuelle.TextVisible = False
        ' 
        ' leerMain
        ' 
        leerMain.AllowHotTrack = False
        leerMain.Location = New Point(0, 64)
        leerMain.Name = "leerMain"
        leerMain.Size = New Size(482, 125)
        ' 
        ' frmAssiDeleteBeobachtungen
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(560, 380)
        Controls.Add(WizardControl)
        FormBorderStyle = FormBorderStyle.FixedDialog
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiDeleteBeobachtungen"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Beobachtungen löschen"
        CType(leerMain, ComponentModel.ISupportInitialize).EndInit()
        CType(itemQuelle, ComponentModel.ISupportInitialize).EndInit()
        CType(grp_Main, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(rgQuelle.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControl, ComponentModel.ISupportInitialize).EndInit()
        LayoutControl.ResumeLayout(False)
        Page_Main.ResumeLayout(False)
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgQuelle As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Main As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
