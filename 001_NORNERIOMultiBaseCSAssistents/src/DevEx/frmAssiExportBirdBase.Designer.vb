Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportBirdBase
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Modus = New DevExpress.XtraWizard.WizardPage()
        Me.lcModus = New DevExpress.XtraLayout.LayoutControl()
        Me.cboExportType = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.rootModus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpModus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemExportType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerModus = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Datenquelle = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatenquelle = New DevExpress.XtraLayout.LayoutControl()
        Me.rgDatenquelle = New DevExpress.XtraEditors.RadioGroup()
        Me.rootDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatenquelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatenquelle = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Dateiname = New DevExpress.XtraWizard.WizardPage()
        Me.lcDateiname = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtFileName2 = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.rootDateiname = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDateien = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFileName2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDateiname = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Modus.SuspendLayout()
        CType(Me.lcModus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcModus.SuspendLayout()
        CType(Me.cboExportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerModus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatenquelle.SuspendLayout()
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Dateiname.SuspendLayout()
        CType(Me.lcDateiname, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDateiname.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDateiname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDateien, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDateiname, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export von Vogeldaten für BeriHidd."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Modus)
        Me.WizardControl.Controls.Add(Me.Page_Datenquelle)
        Me.WizardControl.Controls.Add(Me.Page_Dateiname)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Modus, Me.Page_Datenquelle, Me.Page_Dateiname})
        Me.WizardControl.Size = New System.Drawing.Size(634, 408)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Modus
        '
        Me.Page_Modus.Controls.Add(Me.lcModus)
        Me.Page_Modus.DescriptionText = "Bitte wählen Sie den Exporttyp für Ihren Datenexport aus."
        Me.Page_Modus.Name = "Page_Modus"
        Me.Page_Modus.Size = New System.Drawing.Size(600, 241)
        Me.Page_Modus.Text = "Export von Vogeldaten für BeriHidd"
        '
        'lcModus
        '
        Me.lcModus.Controls.Add(Me.cboExportType)
        Me.lcModus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcModus.Location = New System.Drawing.Point(0, 0)
        Me.lcModus.Name = "lcModus"
        Me.lcModus.Root = Me.rootModus
        Me.lcModus.Size = New System.Drawing.Size(600, 241)
        Me.lcModus.TabIndex = 0
        Me.lcModus.Text = "lcModus"
        '
        'cboExportType
        '
        Me.cboExportType.AccessibleDescription = "Art des Exports, zum Beispiel Beobachtungen oder Stammdaten."
        Me.cboExportType.AccessibleName = "Exportmodus"
        Me.cboExportType.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboExportType.IsReadOnly = False
        Me.cboExportType.Location = New System.Drawing.Point(126, 38)
        Me.cboExportType.Name = "cboExportType"
        Me.cboExportType.SelectOnFocus = True
        Me.cboExportType.Size = New System.Drawing.Size(448, 21)
        Me.cboExportType.TabIndex = 0
        '
        'rootModus
        '
        Me.rootModus.GroupBordersVisible = False
        Me.rootModus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpModus})
        Me.rootModus.Name = "rootModus"
        Me.rootModus.Size = New System.Drawing.Size(600, 241)
        Me.rootModus.TextVisible = False
        '
        'grpModus
        '
        Me.grpModus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemExportType, Me.leerModus})
        Me.grpModus.Location = New System.Drawing.Point(0, 0)
        Me.grpModus.Name = "grpModus"
        Me.grpModus.Size = New System.Drawing.Size(580, 221)
        Me.grpModus.Text = "Exportmodus"
        '
        'itemExportType
        '
        Me.itemExportType.Control = Me.cboExportType
        Me.itemExportType.Location = New System.Drawing.Point(0, 0)
        Me.itemExportType.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportType.MinSize = New System.Drawing.Size(126, 25)
        Me.itemExportType.Name = "itemExportType"
        Me.itemExportType.Size = New System.Drawing.Size(556, 25)
        Me.itemExportType.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportType.Text = "&Exportmodus"
        '
        'leerModus
        '
        Me.leerModus.AllowHotTrack = False
        Me.leerModus.Location = New System.Drawing.Point(0, 25)
        Me.leerModus.Name = "leerModus"
        Me.leerModus.Size = New System.Drawing.Size(556, 173)
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.Controls.Add(Me.lcDatenquelle)
        Me.Page_Datenquelle.DescriptionText = "Wählen Sie die Datenquelle."
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(600, 241)
        Me.Page_Datenquelle.Text = "Export von Vogeldaten für BeriHidd"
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
        Me.rgDatenquelle.AccessibleDescription = "Legt fest, welche Beobachtungen der Export umfasst."
        Me.rgDatenquelle.AccessibleName = "Datenquelle"
        Me.rgDatenquelle.EditValue = 0
        Me.rgDatenquelle.Location = New System.Drawing.Point(26, 38)
        Me.rgDatenquelle.Name = "rgDatenquelle"
        Me.rgDatenquelle.Properties.Columns = 1
        Me.rgDatenquelle.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "&Aktueller Filter"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "&Gesamte Datenbank"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "&Keine Beobachtungen exportieren")})
        Me.rgDatenquelle.Size = New System.Drawing.Size(548, 80)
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
        Me.itemDatenquelle.MaxSize = New System.Drawing.Size(0, 84)
        Me.itemDatenquelle.MinSize = New System.Drawing.Size(54, 84)
        Me.itemDatenquelle.Name = "itemDatenquelle"
        Me.itemDatenquelle.Size = New System.Drawing.Size(556, 84)
        Me.itemDatenquelle.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatenquelle.TextVisible = False
        '
        'leerDatenquelle
        '
        Me.leerDatenquelle.AllowHotTrack = False
        Me.leerDatenquelle.Location = New System.Drawing.Point(0, 84)
        Me.leerDatenquelle.Name = "leerDatenquelle"
        Me.leerDatenquelle.Size = New System.Drawing.Size(556, 114)
        '
        'Page_Dateiname
        '
        Me.Page_Dateiname.Controls.Add(Me.lcDateiname)
        Me.Page_Dateiname.DescriptionText = "Bitte geben Sie den Speicherort für die Ausgabedatei an."
        Me.Page_Dateiname.Name = "Page_Dateiname"
        Me.Page_Dateiname.Size = New System.Drawing.Size(600, 241)
        Me.Page_Dateiname.Text = "Export von Vogeldaten für BeriHidd"
        '
        'lcDateiname
        '
        Me.lcDateiname.Controls.Add(Me.txtFileName)
        Me.lcDateiname.Controls.Add(Me.txtFileName2)
        Me.lcDateiname.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDateiname.Location = New System.Drawing.Point(0, 0)
        Me.lcDateiname.Name = "lcDateiname"
        Me.lcDateiname.Root = Me.rootDateiname
        Me.lcDateiname.Size = New System.Drawing.Size(600, 241)
        Me.lcDateiname.TabIndex = 0
        Me.lcDateiname.Text = "lcDateiname"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Erste Ausgabedatei des Exports."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.ButtonDropDown
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.Location = New System.Drawing.Point(126, 38)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.Size = New System.Drawing.Size(448, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'txtFileName2
        '
        Me.txtFileName2.AccessibleDescription = "Ausgabedatei für die Wiederfunde."
        Me.txtFileName2.AccessibleName = "Wiederfunde"
        Me.txtFileName2.AccessibleRole = System.Windows.Forms.AccessibleRole.ButtonDropDown
        Me.txtFileName2.AllowedChars = ""
        Me.txtFileName2.IsReadOnly = False
        Me.txtFileName2.Location = New System.Drawing.Point(126, 63)
        Me.txtFileName2.MaxLength = 0
        Me.txtFileName2.Name = "txtFileName2"
        Me.txtFileName2.SelectOnFocus = True
        Me.txtFileName2.Size = New System.Drawing.Size(448, 21)
        Me.txtFileName2.TabIndex = 1
        Me.txtFileName2.Value = ""
        '
        'rootDateiname
        '
        Me.rootDateiname.GroupBordersVisible = False
        Me.rootDateiname.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDateien})
        Me.rootDateiname.Name = "rootDateiname"
        Me.rootDateiname.Size = New System.Drawing.Size(600, 241)
        Me.rootDateiname.TextVisible = False
        '
        'grpDateien
        '
        Me.grpDateien.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.itemFileName2, Me.leerDateiname})
        Me.grpDateien.Location = New System.Drawing.Point(0, 0)
        Me.grpDateien.Name = "grpDateien"
        Me.grpDateien.Size = New System.Drawing.Size(580, 221)
        Me.grpDateien.Text = "Ausgabedateien"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(126, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(556, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.Text = "&Beringungen"
        '
        'itemFileName2
        '
        Me.itemFileName2.Control = Me.txtFileName2
        Me.itemFileName2.Location = New System.Drawing.Point(0, 25)
        Me.itemFileName2.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName2.MinSize = New System.Drawing.Size(126, 25)
        Me.itemFileName2.Name = "itemFileName2"
        Me.itemFileName2.Size = New System.Drawing.Size(556, 25)
        Me.itemFileName2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName2.Text = "&Wiederfunde"
        '
        'leerDateiname
        '
        Me.leerDateiname.AllowHotTrack = False
        Me.leerDateiname.Location = New System.Drawing.Point(0, 50)
        Me.leerDateiname.Name = "leerDateiname"
        Me.leerDateiname.Size = New System.Drawing.Size(556, 148)
        '
        'frmAssiExportBirdBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportBirdBase"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Modus.ResumeLayout(False)
        CType(Me.lcModus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcModus.ResumeLayout(False)
        CType(Me.cboExportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerModus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatenquelle.ResumeLayout(False)
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Dateiname.ResumeLayout(False)
        CType(Me.lcDateiname, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDateiname.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDateiname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDateien, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDateiname, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Modus As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcModus As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboExportType As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents rootModus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpModus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemExportType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerModus As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Datenquelle As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenquelle As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgDatenquelle As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rootDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatenquelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenquelle As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Dateiname As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDateiname As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents txtFileName2 As Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents rootDateiname As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDateien As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFileName2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDateiname As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
