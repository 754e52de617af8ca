Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportFFHVerbreitung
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
    <Global.System.Diagnostics.DebuggerStepThrough()>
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
        Me.Page_Ausgabedatei = New DevExpress.XtraWizard.WizardPage()
        Me.lcAusgabedatei = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.rootAusgabedatei = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAusgabedatei = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerAusgabedatei = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Eigenschaften = New DevExpress.XtraWizard.WizardPage()
        Me.lcEigenschaften = New DevExpress.XtraLayout.LayoutControl()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
        Me.txtMinJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.rootEigenschaften = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpEigenschaften = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMinJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerEigenschaften = New DevExpress.XtraLayout.EmptySpaceItem()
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
        Me.Page_Ausgabedatei.SuspendLayout()
        CType(Me.lcAusgabedatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcAusgabedatei.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootAusgabedatei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAusgabedatei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerAusgabedatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Eigenschaften.SuspendLayout()
        CType(Me.lcEigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcEigenschaften.SuspendLayout()
        CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootEigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMinJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerEigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export der Verbreitungsdaten des FFH-Monitorings."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datenquelle)
        Me.WizardControl.Controls.Add(Me.Page_Ausgabedatei)
        Me.WizardControl.Controls.Add(Me.Page_Eigenschaften)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datenquelle, Me.Page_Ausgabedatei, Me.Page_Eigenschaften})
        Me.WizardControl.Size = New System.Drawing.Size(634, 408)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.Controls.Add(Me.lcDatenquelle)
        Me.Page_Datenquelle.DescriptionText = "Legen Sie fest, welche Beobachtungen exportiert werden."
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(600, 241)
        Me.Page_Datenquelle.Text = "Datenquelle festlegen"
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
        Me.rgDatenquelle.AccessibleDescription = "Legt fest, ob der Export die gesamte Datenbank oder den aktuellen Filter umfasst." &
    ""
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
        'leerDatenquelle
        '
        Me.leerDatenquelle.AllowHotTrack = False
        Me.leerDatenquelle.Location = New System.Drawing.Point(0, 60)
        Me.leerDatenquelle.Name = "leerDatenquelle"
        Me.leerDatenquelle.Size = New System.Drawing.Size(556, 138)
        '
        'Page_Ausgabedatei
        '
        Me.Page_Ausgabedatei.Controls.Add(Me.lcAusgabedatei)
        Me.Page_Ausgabedatei.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.Page_Ausgabedatei.Name = "Page_Ausgabedatei"
        Me.Page_Ausgabedatei.Size = New System.Drawing.Size(600, 241)
        Me.Page_Ausgabedatei.Text = "Ausgabedatei festlegen"
        '
        'lcAusgabedatei
        '
        Me.lcAusgabedatei.Controls.Add(Me.txtFileName)
        Me.lcAusgabedatei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcAusgabedatei.Location = New System.Drawing.Point(0, 0)
        Me.lcAusgabedatei.Name = "lcAusgabedatei"
        Me.lcAusgabedatei.Root = Me.rootAusgabedatei
        Me.lcAusgabedatei.Size = New System.Drawing.Size(600, 241)
        Me.lcAusgabedatei.TabIndex = 0
        Me.lcAusgabedatei.Text = "lcAusgabedatei"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Tabellendatei, in die die Verbreitungsdaten geschrieben werden."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.Location = New System.Drawing.Point(26, 38)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.Size = New System.Drawing.Size(548, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'rootAusgabedatei
        '
        Me.rootAusgabedatei.GroupBordersVisible = False
        Me.rootAusgabedatei.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAusgabedatei})
        Me.rootAusgabedatei.Name = "rootAusgabedatei"
        Me.rootAusgabedatei.Size = New System.Drawing.Size(600, 241)
        Me.rootAusgabedatei.TextVisible = False
        '
        'grpAusgabedatei
        '
        Me.grpAusgabedatei.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.leerAusgabedatei})
        Me.grpAusgabedatei.Location = New System.Drawing.Point(0, 0)
        Me.grpAusgabedatei.Name = "grpAusgabedatei"
        Me.grpAusgabedatei.Size = New System.Drawing.Size(580, 221)
        Me.grpAusgabedatei.Text = "Ausgabedatei"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(556, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.TextVisible = False
        '
        'leerAusgabedatei
        '
        Me.leerAusgabedatei.AllowHotTrack = False
        Me.leerAusgabedatei.Location = New System.Drawing.Point(0, 25)
        Me.leerAusgabedatei.Name = "leerAusgabedatei"
        Me.leerAusgabedatei.Size = New System.Drawing.Size(556, 173)
        '
        'Page_Eigenschaften
        '
        Me.Page_Eigenschaften.Controls.Add(Me.lcEigenschaften)
        Me.Page_Eigenschaften.DescriptionText = "Legen Sie weitere Exporteigenschaften fest."
        Me.Page_Eigenschaften.Name = "Page_Eigenschaften"
        Me.Page_Eigenschaften.Size = New System.Drawing.Size(600, 241)
        Me.Page_Eigenschaften.Text = "Exporteigenschaften festlegen"
        '
        'lcEigenschaften
        '
        Me.lcEigenschaften.Controls.Add(Me.cboBundesland)
        Me.lcEigenschaften.Controls.Add(Me.txtMinJahr)
        Me.lcEigenschaften.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcEigenschaften.Location = New System.Drawing.Point(0, 0)
        Me.lcEigenschaften.Name = "lcEigenschaften"
        Me.lcEigenschaften.Root = Me.rootEigenschaften
        Me.lcEigenschaften.Size = New System.Drawing.Size(600, 241)
        Me.lcEigenschaften.TabIndex = 0
        Me.lcEigenschaften.Text = "lcEigenschaften"
        '
        'cboBundesland
        '
        Me.cboBundesland.AccessibleDescription = "Bundesland, für das die Verbreitungsdaten ausgegeben werden."
        Me.cboBundesland.AccessibleName = "Bundesland"
        Me.cboBundesland.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.Label = "Bundesland"
        Me.cboBundesland.Location = New System.Drawing.Point(146, 38)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(428, 21)
        Me.cboBundesland.TabIndex = 0
        '
        'txtMinJahr
        '
        Me.txtMinJahr.AccessibleDescription = "Frühestes Jahr, aus dem Daten übernommen werden."
        Me.txtMinJahr.AccessibleName = "Daten ab Jahr"
        Me.txtMinJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMinJahr.AllowedChars = "0123456789"
        Me.txtMinJahr.IsReadOnly = False
        Me.txtMinJahr.Location = New System.Drawing.Point(146, 63)
        Me.txtMinJahr.MaxLength = 4
        Me.txtMinJahr.Name = "txtMinJahr"
        Me.txtMinJahr.Size = New System.Drawing.Size(428, 21)
        Me.txtMinJahr.TabIndex = 1
        Me.txtMinJahr.Value = ""
        '
        'rootEigenschaften
        '
        Me.rootEigenschaften.GroupBordersVisible = False
        Me.rootEigenschaften.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpEigenschaften})
        Me.rootEigenschaften.Name = "rootEigenschaften"
        Me.rootEigenschaften.Size = New System.Drawing.Size(600, 241)
        Me.rootEigenschaften.TextVisible = False
        '
        'grpEigenschaften
        '
        Me.grpEigenschaften.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBundesland, Me.itemMinJahr, Me.leerEigenschaften})
        Me.grpEigenschaften.Location = New System.Drawing.Point(0, 0)
        Me.grpEigenschaften.Name = "grpEigenschaften"
        Me.grpEigenschaften.Size = New System.Drawing.Size(580, 221)
        Me.grpEigenschaften.Text = "Exporteigenschaften"
        '
        'itemBundesland
        '
        Me.itemBundesland.Control = Me.cboBundesland
        Me.itemBundesland.Location = New System.Drawing.Point(0, 0)
        Me.itemBundesland.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBundesland.MinSize = New System.Drawing.Size(146, 25)
        Me.itemBundesland.Name = "itemBundesland"
        Me.itemBundesland.Size = New System.Drawing.Size(556, 25)
        Me.itemBundesland.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBundesland.Text = "&Bundesland"
        '
        'itemMinJahr
        '
        Me.itemMinJahr.Control = Me.txtMinJahr
        Me.itemMinJahr.Location = New System.Drawing.Point(0, 25)
        Me.itemMinJahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMinJahr.MinSize = New System.Drawing.Size(146, 25)
        Me.itemMinJahr.Name = "itemMinJahr"
        Me.itemMinJahr.Size = New System.Drawing.Size(556, 25)
        Me.itemMinJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMinJahr.Text = "&Daten ab (Jahr)"
        '
        'leerEigenschaften
        '
        Me.leerEigenschaften.AllowHotTrack = False
        Me.leerEigenschaften.Location = New System.Drawing.Point(0, 50)
        Me.leerEigenschaften.Name = "leerEigenschaften"
        Me.leerEigenschaften.Size = New System.Drawing.Size(556, 148)
        '
        'frmAssiExportFFHVerbreitung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportFFHVerbreitung"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FFH-Verbreitungsdaten exportieren"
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
        Me.Page_Ausgabedatei.ResumeLayout(False)
        CType(Me.lcAusgabedatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcAusgabedatei.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootAusgabedatei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAusgabedatei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerAusgabedatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Eigenschaften.ResumeLayout(False)
        CType(Me.lcEigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcEigenschaften.ResumeLayout(False)
        CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootEigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMinJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerEigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Page_Ausgabedatei As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcAusgabedatei As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents rootAusgabedatei As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAusgabedatei As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerAusgabedatei As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Eigenschaften As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcEigenschaften As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland
    Friend WithEvents txtMinJahr As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootEigenschaften As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpEigenschaften As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMinJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerEigenschaften As DevExpress.XtraLayout.EmptySpaceItem
End Class

End Namespace
