Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportBundeslandvorkommen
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Main = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
        Me.txtJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Main = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Main.SuspendLayout()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export des Bundeslandvorkommens."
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
        Me.LayoutControl.Controls.Add(Me.txtFileName)
        Me.LayoutControl.Controls.Add(Me.cboBundesland)
        Me.LayoutControl.Controls.Add(Me.txtJahr)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Root
        Me.LayoutControl.Size = New System.Drawing.Size(526, 213)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Datei, in die das Bundeslandvorkommen geschrieben wird."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.Location = New System.Drawing.Point(176, 44)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(326, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'cboBundesland
        '
        Me.cboBundesland.AccessibleDescription = "Bundesland, dessen Vorkommen exportiert wird."
        Me.cboBundesland.AccessibleName = "Bundesland"
        Me.cboBundesland.IncludeAWZ = False
        Me.cboBundesland.IncludeDL = False
        Me.cboBundesland.IncludeNoItem = False
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.Label = "Bundesland"
        Me.cboBundesland.Location = New System.Drawing.Point(176, 69)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(326, 21)
        Me.cboBundesland.TabIndex = 1
        '
        'txtJahr
        '
        Me.txtJahr.AccessibleDescription = "Jahr, ab dem ein Nachweis der Art als Positivnachweis gilt."
        Me.txtJahr.AccessibleName = "Positivnachweis ab (Jahr)"
        Me.txtJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahr.AllowedChars = ""
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.Location = New System.Drawing.Point(176, 94)
        Me.txtJahr.MaxLength = 4
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.Size = New System.Drawing.Size(326, 21)
        Me.txtJahr.TabIndex = 2
        Me.txtJahr.Value = ""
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
        Me.grp_Main.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.itemBundesland, Me.itemJahr, Me.leerMain})
        Me.grp_Main.Location = New System.Drawing.Point(0, 0)
        Me.grp_Main.Name = "grp_Main"
        Me.grp_Main.Size = New System.Drawing.Size(506, 193)
        Me.grp_Main.Text = "Ausgabeoptionen"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(482, 25)
        Me.itemFileName.Text = "&Ausgabedatei"
        '
        'itemBundesland
        '
        Me.itemBundesland.Control = Me.cboBundesland
        Me.itemBundesland.Location = New System.Drawing.Point(0, 25)
        Me.itemBundesland.Name = "itemBundesland"
        Me.itemBundesland.Size = New System.Drawing.Size(482, 25)
        Me.itemBundesland.Text = "&Bundesland"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.txtJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 50)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(482, 25)
        Me.itemJahr.Text = "&Positivnachweis ab (Jahr)"
        '
        'leerMain
        '
        Me.leerMain.AllowHotTrack = False
        Me.leerMain.Location = New System.Drawing.Point(0, 75)
        Me.leerMain.Name = "leerMain"
        Me.leerMain.Size = New System.Drawing.Size(482, 114)
        '
        'frmAssiExportBundeslandvorkommen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 380)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportBundeslandvorkommen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bundeslandvorkommen exportieren"
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Main As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
