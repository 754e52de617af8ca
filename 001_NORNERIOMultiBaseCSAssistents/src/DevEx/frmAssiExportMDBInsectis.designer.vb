Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportMDBInsectis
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
        Me.components = New System.ComponentModel.Container
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx
        Me.Page_Datasource = New DevExpress.XtraWizard.WizardPage
        Me.lcDatasource = New DevExpress.XtraLayout.LayoutControl
        Me.rgDatenquelle = New DevExpress.XtraEditors.RadioGroup
        Me.rootDatasource = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemDatenquelle = New DevExpress.XtraLayout.LayoutControlItem
        Me.leerDatasource = New DevExpress.XtraLayout.EmptySpaceItem
        Me.Page_File = New DevExpress.XtraWizard.WizardPage
        Me.lcFile = New DevExpress.XtraLayout.LayoutControl
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
        Me.rootFile = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpFile = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem
        Me.leerFile = New DevExpress.XtraLayout.EmptySpaceItem
        Me.Page_Optionen = New DevExpress.XtraWizard.WizardPage
        Me.lcOptionen = New DevExpress.XtraLayout.LayoutControl
        Me.chkNoIntern = New DevExpress.XtraEditors.CheckEdit
        Me.chkExportBehoerdenintern = New DevExpress.XtraEditors.CheckEdit
        Me.rootOptionen = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemNoIntern = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemExportBehoerdenintern = New DevExpress.XtraLayout.LayoutControlItem
        Me.leerOptionen = New DevExpress.XtraLayout.EmptySpaceItem
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatasource.SuspendLayout()
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_File.SuspendLayout()
        CType(Me.lcFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFile.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Optionen.SuspendLayout()
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOptionen.SuspendLayout()
        CType(Me.chkNoIntern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportBehoerdenintern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export in das Insectis/Mykis-Austauschformat."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datasource)
        Me.WizardControl.Controls.Add(Me.Page_File)
        Me.WizardControl.Controls.Add(Me.Page_Optionen)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datasource, Me.Page_File, Me.Page_Optionen})
        Me.WizardControl.Size = New System.Drawing.Size(634, 408)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datasource
        '
        Me.Page_Datasource.Controls.Add(Me.lcDatasource)
        Me.Page_Datasource.DescriptionText = "Legen Sie fest, welche Beobachtungen exportiert werden."
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(600, 241)
        Me.Page_Datasource.Text = "Datenquelle festlegen"
        '
        'lcDatasource
        '
        Me.lcDatasource.Controls.Add(Me.rgDatenquelle)
        Me.lcDatasource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatasource.Location = New System.Drawing.Point(0, 0)
        Me.lcDatasource.Name = "lcDatasource"
        Me.lcDatasource.Root = Me.rootDatasource
        Me.lcDatasource.Size = New System.Drawing.Size(600, 241)
        Me.lcDatasource.TabIndex = 0
        Me.lcDatasource.Text = "lcDatasource"
        '
        'rgDatenquelle
        '
        Me.rgDatenquelle.AccessibleDescription = "Legt fest, ob der Export die gesamte Datenbank oder den aktuellen Filter umfasst."
        Me.rgDatenquelle.AccessibleName = "Datenquelle"
        Me.rgDatenquelle.EditValue = 0
        Me.rgDatenquelle.Location = New System.Drawing.Point(26, 38)
        Me.rgDatenquelle.Name = "rgDatenquelle"
        Me.rgDatenquelle.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgDatenquelle.Properties.Appearance.Options.UseBackColor = True
        Me.rgDatenquelle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgDatenquelle.Properties.Columns = 1
        Me.rgDatenquelle.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "&Aktueller Filter"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "&Gesamte Datenbank")})
        Me.rgDatenquelle.Size = New System.Drawing.Size(548, 56)
        Me.rgDatenquelle.StyleController = Me.lcDatasource
        Me.rgDatenquelle.TabIndex = 0
        '
        'rootDatasource
        '
        Me.rootDatasource.GroupBordersVisible = False
        Me.rootDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle})
        Me.rootDatasource.Name = "rootDatasource"
        Me.rootDatasource.Size = New System.Drawing.Size(600, 241)
        Me.rootDatasource.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatenquelle, Me.leerDatasource})
        Me.grpDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenquelle.Name = "grpDatenquelle"
        Me.grpDatenquelle.Size = New System.Drawing.Size(580, 221)
        Me.grpDatenquelle.Text = "Datenquelle"
        '
        'itemDatenquelle
        '
        Me.itemDatenquelle.Control = Me.rgDatenquelle
        Me.itemDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.itemDatenquelle.MaxSize = New System.Drawing.Size(0, 60)
        Me.itemDatenquelle.MinSize = New System.Drawing.Size(54, 60)
        Me.itemDatenquelle.Name = "itemDatenquelle"
        Me.itemDatenquelle.Size = New System.Drawing.Size(556, 60)
        Me.itemDatenquelle.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatenquelle.TextVisible = False
        '
        'leerDatasource
        '
        Me.leerDatasource.AllowHotTrack = False
        Me.leerDatasource.Location = New System.Drawing.Point(0, 60)
        Me.leerDatasource.Name = "leerDatasource"
        Me.leerDatasource.Size = New System.Drawing.Size(556, 138)
        '
        'Page_File
        '
        Me.Page_File.Controls.Add(Me.lcFile)
        Me.Page_File.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.Page_File.Name = "Page_File"
        Me.Page_File.Size = New System.Drawing.Size(600, 241)
        Me.Page_File.Text = "Ausgabedatei festlegen"
        '
        'lcFile
        '
        Me.lcFile.Controls.Add(Me.txtFileName)
        Me.lcFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFile.Location = New System.Drawing.Point(0, 0)
        Me.lcFile.Name = "lcFile"
        Me.lcFile.Root = Me.rootFile
        Me.lcFile.Size = New System.Drawing.Size(600, 241)
        Me.lcFile.TabIndex = 0
        Me.lcFile.Text = "lcFile"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Access-Datenbank, in die exportiert wird."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.Location = New System.Drawing.Point(136, 38)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.Size = New System.Drawing.Size(438, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'rootFile
        '
        Me.rootFile.GroupBordersVisible = False
        Me.rootFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFile})
        Me.rootFile.Name = "rootFile"
        Me.rootFile.Size = New System.Drawing.Size(600, 241)
        Me.rootFile.TextVisible = False
        '
        'grpFile
        '
        Me.grpFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.leerFile})
        Me.grpFile.Location = New System.Drawing.Point(0, 0)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(580, 221)
        Me.grpFile.Text = "Ausgabedatei"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(136, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(556, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.Text = "&Ausgabedatei"
        '
        'leerFile
        '
        Me.leerFile.AllowHotTrack = False
        Me.leerFile.Location = New System.Drawing.Point(0, 25)
        Me.leerFile.Name = "leerFile"
        Me.leerFile.Size = New System.Drawing.Size(556, 173)
        '
        'Page_Optionen
        '
        Me.Page_Optionen.Controls.Add(Me.lcOptionen)
        Me.Page_Optionen.DescriptionText = "Legen Sie weitere Exportoptionen fest."
        Me.Page_Optionen.Name = "Page_Optionen"
        Me.Page_Optionen.Size = New System.Drawing.Size(600, 241)
        Me.Page_Optionen.Text = "Exportoptionen festlegen"
        '
        'lcOptionen
        '
        Me.lcOptionen.Controls.Add(Me.chkNoIntern)
        Me.lcOptionen.Controls.Add(Me.chkExportBehoerdenintern)
        Me.lcOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOptionen.Location = New System.Drawing.Point(0, 0)
        Me.lcOptionen.Name = "lcOptionen"
        Me.lcOptionen.Root = Me.rootOptionen
        Me.lcOptionen.Size = New System.Drawing.Size(600, 241)
        Me.lcOptionen.TabIndex = 0
        Me.lcOptionen.Text = "lcOptionen"
        '
        'chkNoIntern
        '
        Me.chkNoIntern.AccessibleDescription = "Beachtet beim Export die Verwendungsangabe der Datensätze."
        Me.chkNoIntern.AccessibleName = "Verwendung beachten"
        Me.chkNoIntern.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkNoIntern.Location = New System.Drawing.Point(26, 38)
        Me.chkNoIntern.Name = "chkNoIntern"
        Me.chkNoIntern.Properties.Caption = "&Verwendung beachten"
        Me.chkNoIntern.Size = New System.Drawing.Size(548, 20)
        Me.chkNoIntern.StyleController = Me.lcOptionen
        Me.chkNoIntern.TabIndex = 0
        '
        'chkExportBehoerdenintern
        '
        Me.chkExportBehoerdenintern.AccessibleDescription = "Nimmt behördeninterne Datensätze in den Export auf."
        Me.chkExportBehoerdenintern.AccessibleName = "Behördeninterne Datensätze exportieren"
        Me.chkExportBehoerdenintern.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkExportBehoerdenintern.Location = New System.Drawing.Point(26, 63)
        Me.chkExportBehoerdenintern.Name = "chkExportBehoerdenintern"
        Me.chkExportBehoerdenintern.Properties.Caption = "&Behördeninterne Datensätze exportieren"
        Me.chkExportBehoerdenintern.Size = New System.Drawing.Size(548, 20)
        Me.chkExportBehoerdenintern.StyleController = Me.lcOptionen
        Me.chkExportBehoerdenintern.TabIndex = 1
        '
        'rootOptionen
        '
        Me.rootOptionen.GroupBordersVisible = False
        Me.rootOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptionen})
        Me.rootOptionen.Name = "rootOptionen"
        Me.rootOptionen.Size = New System.Drawing.Size(600, 241)
        Me.rootOptionen.TextVisible = False
        '
        'grpOptionen
        '
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNoIntern, Me.itemExportBehoerdenintern, Me.leerOptionen})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(580, 221)
        Me.grpOptionen.Text = "Exportoptionen"
        '
        'itemNoIntern
        '
        Me.itemNoIntern.Control = Me.chkNoIntern
        Me.itemNoIntern.Location = New System.Drawing.Point(0, 0)
        Me.itemNoIntern.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNoIntern.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNoIntern.Name = "itemNoIntern"
        Me.itemNoIntern.Size = New System.Drawing.Size(556, 25)
        Me.itemNoIntern.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNoIntern.TextVisible = False
        '
        'itemExportBehoerdenintern
        '
        Me.itemExportBehoerdenintern.Control = Me.chkExportBehoerdenintern
        Me.itemExportBehoerdenintern.Location = New System.Drawing.Point(0, 25)
        Me.itemExportBehoerdenintern.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportBehoerdenintern.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportBehoerdenintern.Name = "itemExportBehoerdenintern"
        Me.itemExportBehoerdenintern.Size = New System.Drawing.Size(556, 25)
        Me.itemExportBehoerdenintern.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportBehoerdenintern.TextVisible = False
        '
        'leerOptionen
        '
        Me.leerOptionen.AllowHotTrack = False
        Me.leerOptionen.Location = New System.Drawing.Point(0, 50)
        Me.leerOptionen.Name = "leerOptionen"
        Me.leerOptionen.Size = New System.Drawing.Size(556, 148)
        '
        'frmAssiExportMDBInsectis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMDBInsectis"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "InsectIS-Austauschdatei exportieren"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatasource.ResumeLayout(False)
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_File.ResumeLayout(False)
        CType(Me.lcFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFile.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Optionen.ResumeLayout(False)
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOptionen.ResumeLayout(False)
        CType(Me.chkNoIntern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoIntern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportBehoerdenintern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datasource As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatasource As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgDatenquelle As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rootDatasource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatenquelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatasource As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_File As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents rootFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Optionen As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOptionen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkNoIntern As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportBehoerdenintern As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemNoIntern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemExportBehoerdenintern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerOptionen As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
