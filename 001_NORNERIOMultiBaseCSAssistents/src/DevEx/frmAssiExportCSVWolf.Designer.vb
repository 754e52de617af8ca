Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportCSVWolf
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datenquelle = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatenquelle = New DevExpress.XtraLayout.LayoutControl()
        Me.rgDatenquelle = New DevExpress.XtraEditors.RadioGroup()
        Me.rootDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatenquelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatenquelle = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_File = New DevExpress.XtraWizard.WizardPage()
        Me.lcFile = New DevExpress.XtraLayout.LayoutControl()
        Me.txtExportPath = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtTrennzeichen = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtTextbegrenzung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.rootFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemExportPath = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTrennzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTextbegrenzung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Optionen = New DevExpress.XtraWizard.WizardPage()
        Me.lcOptionen = New DevExpress.XtraLayout.LayoutControl()
        Me.chkUseVerwendung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportBehoerdenintern = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOnlyQualityChecked = New DevExpress.XtraEditors.CheckEdit()
        Me.rootOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUseVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportBehoerdenintern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOnlyQualityChecked = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerOptionen = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatenquelle.SuspendLayout()
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_File.SuspendLayout()
        CType(Me.lcFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFile.SuspendLayout()
        CType(Me.txtExportPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTrennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTextbegrenzung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTrennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTextbegrenzung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Optionen.SuspendLayout()
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOptionen.SuspendLayout()
        CType(Me.chkUseVerwendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnlyQualityChecked.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportBehoerdenintern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOnlyQualityChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export als CSV-Datei für Wolf und DDBW."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datenquelle)
        Me.WizardControl.Controls.Add(Me.Page_File)
        Me.WizardControl.Controls.Add(Me.Page_Optionen)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datenquelle, Me.Page_File, Me.Page_Optionen})
        Me.WizardControl.Size = New System.Drawing.Size(634, 408)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.Controls.Add(Me.lcDatenquelle)
        Me.Page_Datenquelle.DescriptionText = "Wählen Sie den Exportmodus."
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(600, 241)
        Me.Page_Datenquelle.Text = "Export als CSV-Datei (Wolf, DDBW)"
        '
        'lcDatenquelle
        '
        Me.lcDatenquelle.Controls.Add(Me.rgDatenquelle)
        Me.lcDatenquelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.lcDatenquelle.Name = "lcDatenquelle"
        Me.lcDatenquelle.Root = Me.rootDatenquelle
        Me.lcDatenquelle.Size = New System.Drawing.Size(600, 241)
        Me.lcDatenquelle.TabIndex = 0
        Me.lcDatenquelle.Text = "lcDatenquelle"
        '
        'rgDatenquelle
        '
        Me.rgDatenquelle.AccessibleDescription = "Legt fest, ob der Export die gesamte Datenbank oder den aktuellen Filter umfasst" &
    "."
        Me.rgDatenquelle.AccessibleName = "Datenquelle"
        Me.rgDatenquelle.EditValue = 0
        Me.rgDatenquelle.Location = New System.Drawing.Point(26, 38)
        Me.rgDatenquelle.Name = "rgDatenquelle"
        Me.rgDatenquelle.Properties.Columns = 1
        Me.rgDatenquelle.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "&Aktueller Filter"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "&Gesamte Datenbank")})
        Me.rgDatenquelle.Size = New System.Drawing.Size(548, 56)
        Me.rgDatenquelle.StyleController = Me.lcDatenquelle
        Me.rgDatenquelle.TabIndex = 0
        '
        'rootDatenquelle
        '
        Me.rootDatenquelle.GroupBordersVisible = False
        Me.rootDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle})
        Me.rootDatenquelle.Name = "rootDatenquelle"
        Me.rootDatenquelle.Size = New System.Drawing.Size(600, 241)
        Me.rootDatenquelle.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatenquelle, Me.leerDatenquelle})
        Me.grpDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenquelle.Name = "grpDatenquelle"
        Me.grpDatenquelle.Size = New System.Drawing.Size(580, 221)
        Me.grpDatenquelle.Text = "Datenquelle festlegen"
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
        'leerDatenquelle
        '
        Me.leerDatenquelle.AllowHotTrack = False
        Me.leerDatenquelle.Location = New System.Drawing.Point(0, 60)
        Me.leerDatenquelle.Name = "leerDatenquelle"
        Me.leerDatenquelle.Size = New System.Drawing.Size(556, 138)
        '
        'Page_File
        '
        Me.Page_File.Controls.Add(Me.lcFile)
        Me.Page_File.DescriptionText = "Legen Sie das Ausgabeverzeichnis und die Zeichenkonfiguration für die CSV-Dateien" &
    " fest."
        Me.Page_File.Name = "Page_File"
        Me.Page_File.Size = New System.Drawing.Size(600, 241)
        Me.Page_File.Text = "Export als CSV-Datei (Wolf, DDBW)"
        '
        'lcFile
        '
        Me.lcFile.Controls.Add(Me.txtExportPath)
        Me.lcFile.Controls.Add(Me.txtTrennzeichen)
        Me.lcFile.Controls.Add(Me.txtTextbegrenzung)
        Me.lcFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFile.Location = New System.Drawing.Point(0, 0)
        Me.lcFile.Name = "lcFile"
        Me.lcFile.Root = Me.rootFile
        Me.lcFile.Size = New System.Drawing.Size(600, 241)
        Me.lcFile.TabIndex = 0
        Me.lcFile.Text = "lcFile"
        '
        'txtExportPath
        '
        Me.txtExportPath.AccessibleDescription = "Verzeichnis, in das die CSV-Dateien geschrieben werden."
        Me.txtExportPath.AccessibleName = "Ausgabeverzeichnis"
        Me.txtExportPath.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtExportPath.AllowedChars = ""
        Me.txtExportPath.IsReadOnly = True
        Me.txtExportPath.Location = New System.Drawing.Point(156, 38)
        Me.txtExportPath.MaxLength = 0
        Me.txtExportPath.Name = "txtExportPath"
        Me.txtExportPath.SelectOnFocus = True
        Me.txtExportPath.Size = New System.Drawing.Size(418, 21)
        Me.txtExportPath.TabIndex = 0
        Me.txtExportPath.Value = ""
        '
        'txtTrennzeichen
        '
        Me.txtTrennzeichen.AccessibleDescription = "Zeichen, das die Spalten in der CSV-Datei trennt."
        Me.txtTrennzeichen.AccessibleName = "Trennzeichen"
        Me.txtTrennzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtTrennzeichen.AllowedChars = ""
        Me.txtTrennzeichen.IsReadOnly = False
        Me.txtTrennzeichen.Location = New System.Drawing.Point(156, 63)
        Me.txtTrennzeichen.MaxLength = 0
        Me.txtTrennzeichen.Name = "txtTrennzeichen"
        Me.txtTrennzeichen.Size = New System.Drawing.Size(418, 21)
        Me.txtTrennzeichen.TabIndex = 1
        Me.txtTrennzeichen.Value = ""
        '
        'txtTextbegrenzung
        '
        Me.txtTextbegrenzung.AccessibleDescription = "Zeichen, das Textwerte in der CSV-Datei einschließt."
        Me.txtTextbegrenzung.AccessibleName = "Textbegrenzung"
        Me.txtTextbegrenzung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtTextbegrenzung.AllowedChars = ""
        Me.txtTextbegrenzung.IsReadOnly = False
        Me.txtTextbegrenzung.Location = New System.Drawing.Point(156, 88)
        Me.txtTextbegrenzung.MaxLength = 0
        Me.txtTextbegrenzung.Name = "txtTextbegrenzung"
        Me.txtTextbegrenzung.Size = New System.Drawing.Size(418, 21)
        Me.txtTextbegrenzung.TabIndex = 2
        Me.txtTextbegrenzung.Value = ""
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
        Me.grpFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemExportPath, Me.itemTrennzeichen, Me.itemTextbegrenzung, Me.leerFile})
        Me.grpFile.Location = New System.Drawing.Point(0, 0)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(580, 221)
        Me.grpFile.Text = "Ausgabeverzeichnis und Zeichenkonfiguration festlegen"
        '
        'itemExportPath
        '
        Me.itemExportPath.Control = Me.txtExportPath
        Me.itemExportPath.Location = New System.Drawing.Point(0, 0)
        Me.itemExportPath.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportPath.MinSize = New System.Drawing.Size(156, 25)
        Me.itemExportPath.Name = "itemExportPath"
        Me.itemExportPath.Size = New System.Drawing.Size(556, 25)
        Me.itemExportPath.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportPath.Text = "&Ausgabeverzeichnis"
        '
        'itemTrennzeichen
        '
        Me.itemTrennzeichen.Control = Me.txtTrennzeichen
        Me.itemTrennzeichen.Location = New System.Drawing.Point(0, 25)
        Me.itemTrennzeichen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemTrennzeichen.MinSize = New System.Drawing.Size(156, 25)
        Me.itemTrennzeichen.Name = "itemTrennzeichen"
        Me.itemTrennzeichen.Size = New System.Drawing.Size(556, 25)
        Me.itemTrennzeichen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemTrennzeichen.Text = "&Trennzeichen"
        '
        'itemTextbegrenzung
        '
        Me.itemTextbegrenzung.Control = Me.txtTextbegrenzung
        Me.itemTextbegrenzung.Location = New System.Drawing.Point(0, 50)
        Me.itemTextbegrenzung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemTextbegrenzung.MinSize = New System.Drawing.Size(156, 25)
        Me.itemTextbegrenzung.Name = "itemTextbegrenzung"
        Me.itemTextbegrenzung.Size = New System.Drawing.Size(556, 25)
        Me.itemTextbegrenzung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemTextbegrenzung.Text = "Te&xtbegrenzung"
        '
        'leerFile
        '
        Me.leerFile.AllowHotTrack = False
        Me.leerFile.Location = New System.Drawing.Point(0, 75)
        Me.leerFile.Name = "leerFile"
        Me.leerFile.Size = New System.Drawing.Size(556, 123)
        '
        'Page_Optionen
        '
        Me.Page_Optionen.Controls.Add(Me.lcOptionen)
        Me.Page_Optionen.DescriptionText = "Legen Sie den Exportumfang fest."
        Me.Page_Optionen.Name = "Page_Optionen"
        Me.Page_Optionen.Size = New System.Drawing.Size(600, 241)
        Me.Page_Optionen.Text = "Export als CSV-Datei (Wolf, DDBW)"
        '
        'lcOptionen
        '
        Me.lcOptionen.Controls.Add(Me.chkUseVerwendung)
        Me.lcOptionen.Controls.Add(Me.chkExportBehoerdenintern)
        Me.lcOptionen.Controls.Add(Me.chkOnlyQualityChecked)
        Me.lcOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOptionen.Location = New System.Drawing.Point(0, 0)
        Me.lcOptionen.Name = "lcOptionen"
        Me.lcOptionen.Root = Me.rootOptionen
        Me.lcOptionen.Size = New System.Drawing.Size(600, 241)
        Me.lcOptionen.TabIndex = 0
        Me.lcOptionen.Text = "lcOptionen"
        '
        'chkUseVerwendung
        '
        Me.chkUseVerwendung.AccessibleDescription = "Beachtet beim Export die Verwendungsangabe der Datensätze."
        Me.chkUseVerwendung.AccessibleName = "Verwendung beachten"
        Me.chkUseVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkUseVerwendung.Location = New System.Drawing.Point(26, 38)
        Me.chkUseVerwendung.Name = "chkUseVerwendung"
        Me.chkUseVerwendung.Properties.Caption = "&Verwendung beachten"
        Me.chkUseVerwendung.Size = New System.Drawing.Size(548, 20)
        Me.chkUseVerwendung.StyleController = Me.lcOptionen
        Me.chkUseVerwendung.TabIndex = 0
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
        'chkOnlyQualityChecked
        '
        Me.chkOnlyQualityChecked.AccessibleDescription = "Beschränkt den Export auf geprüfte Datensätze."
        Me.chkOnlyQualityChecked.AccessibleName = "Nur geprüfte Datensätze"
        Me.chkOnlyQualityChecked.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkOnlyQualityChecked.Location = New System.Drawing.Point(26, 88)
        Me.chkOnlyQualityChecked.Name = "chkOnlyQualityChecked"
        Me.chkOnlyQualityChecked.Properties.Caption = "Nur Datensätze mit &Qualität [Geprüft: sicher] oder [Geprüft: plausibel]"
        Me.chkOnlyQualityChecked.Size = New System.Drawing.Size(548, 20)
        Me.chkOnlyQualityChecked.StyleController = Me.lcOptionen
        Me.chkOnlyQualityChecked.TabIndex = 2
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
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseVerwendung, Me.itemExportBehoerdenintern, Me.itemOnlyQualityChecked, Me.leerOptionen})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(580, 221)
        Me.grpOptionen.Text = "Exportumfang festlegen"
        '
        'itemUseVerwendung
        '
        Me.itemUseVerwendung.Control = Me.chkUseVerwendung
        Me.itemUseVerwendung.Location = New System.Drawing.Point(0, 0)
        Me.itemUseVerwendung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseVerwendung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseVerwendung.Name = "itemUseVerwendung"
        Me.itemUseVerwendung.Size = New System.Drawing.Size(556, 25)
        Me.itemUseVerwendung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseVerwendung.TextVisible = False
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
        'itemOnlyQualityChecked
        '
        Me.itemOnlyQualityChecked.Control = Me.chkOnlyQualityChecked
        Me.itemOnlyQualityChecked.Location = New System.Drawing.Point(0, 50)
        Me.itemOnlyQualityChecked.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOnlyQualityChecked.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOnlyQualityChecked.Name = "itemOnlyQualityChecked"
        Me.itemOnlyQualityChecked.Size = New System.Drawing.Size(556, 25)
        Me.itemOnlyQualityChecked.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOnlyQualityChecked.TextVisible = False
        '
        'leerOptionen
        '
        Me.leerOptionen.AllowHotTrack = False
        Me.leerOptionen.Location = New System.Drawing.Point(0, 75)
        Me.leerOptionen.Name = "leerOptionen"
        Me.leerOptionen.Size = New System.Drawing.Size(556, 123)
        '
        'frmAssiExportCSVWolf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportCSVWolf"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export-Assistent CSV-Datei (Wolf) für DDBW"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatenquelle.ResumeLayout(False)
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_File.ResumeLayout(False)
        CType(Me.lcFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFile.ResumeLayout(False)
        CType(Me.txtExportPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTrennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTextbegrenzung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTrennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTextbegrenzung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Optionen.ResumeLayout(False)
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOptionen.ResumeLayout(False)
        CType(Me.chkUseVerwendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnlyQualityChecked.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportBehoerdenintern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOnlyQualityChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datenquelle As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenquelle As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgDatenquelle As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rootDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatenquelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenquelle As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_File As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtExportPath As EingabeTextButton
    Friend WithEvents txtTrennzeichen As EingabeText
    Friend WithEvents txtTextbegrenzung As EingabeText
    Friend WithEvents rootFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemExportPath As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTrennzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTextbegrenzung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Optionen As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOptionen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkUseVerwendung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportBehoerdenintern As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyQualityChecked As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUseVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemExportBehoerdenintern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyQualityChecked As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerOptionen As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
