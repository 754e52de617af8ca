Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportFischartenkataster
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
        Me.Page_UDLFile = New DevExpress.XtraWizard.WizardPage()
        Me.lcUDLFile = New DevExpress.XtraLayout.LayoutControl()
        Me.txtUDLFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.rootUDLFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpUDLFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUDLFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerUDLFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Modus = New DevExpress.XtraWizard.WizardPage()
        Me.lcModus = New DevExpress.XtraLayout.LayoutControl()
        Me.optNeu = New DevExpress.XtraEditors.CheckEdit()
        Me.optChanged = New DevExpress.XtraEditors.CheckEdit()
        Me.rootModus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpModus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemNeu = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChanged = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerModus = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Optionen = New DevExpress.XtraWizard.WizardPage()
        Me.lcOptionen = New DevExpress.XtraLayout.LayoutControl()
        Me.txtToleranz = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtUpdateProbestellenzuordnung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUpdateProbestellenzuordnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerOptionen = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_UDLFile.SuspendLayout()
        CType(Me.lcUDLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcUDLFile.SuspendLayout()
        CType(Me.txtUDLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootUDLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUDLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUDLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerUDLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Modus.SuspendLayout()
        CType(Me.lcModus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcModus.SuspendLayout()
        CType(Me.optNeu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optChanged.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChanged, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerModus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Optionen.SuspendLayout()
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOptionen.SuspendLayout()
        CType(Me.txtToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUpdateProbestellenzuordnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Import aus der Datenbank Fischartenkataster."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_UDLFile)
        Me.WizardControl.Controls.Add(Me.Page_Modus)
        Me.WizardControl.Controls.Add(Me.Page_Optionen)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_UDLFile, Me.Page_Modus, Me.Page_Optionen})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'Page_UDLFile
        '
        Me.Page_UDLFile.Controls.Add(Me.lcUDLFile)
        Me.Page_UDLFile.DescriptionText = "Wählen Sie eine UDL-Datei als Datenquelle aus."
        Me.Page_UDLFile.Name = "Page_UDLFile"
        Me.Page_UDLFile.Size = New System.Drawing.Size(600, 281)
        Me.Page_UDLFile.Text = "UDL-Datei auswählen"
        '
        'lcUDLFile
        '
        Me.lcUDLFile.Controls.Add(Me.txtUDLFile)
        Me.lcUDLFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcUDLFile.Location = New System.Drawing.Point(0, 0)
        Me.lcUDLFile.Name = "lcUDLFile"
        Me.lcUDLFile.Root = Me.rootUDLFile
        Me.lcUDLFile.Size = New System.Drawing.Size(600, 281)
        Me.lcUDLFile.TabIndex = 0
        Me.lcUDLFile.Text = "lcUDLFile"
        '
        'txtUDLFile
        '
        Me.txtUDLFile.AccessibleDescription = "UDL-Datei, aus der die Daten des Fischartenkatasters gelesen werden."
        Me.txtUDLFile.AccessibleName = "Datenquelle"
        Me.txtUDLFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtUDLFile.AllowedChars = ""
        Me.txtUDLFile.IsReadOnly = True
        Me.txtUDLFile.Location = New System.Drawing.Point(26, 38)
        Me.txtUDLFile.MaxLength = 0
        Me.txtUDLFile.Name = "txtUDLFile"
        Me.txtUDLFile.SelectOnFocus = True
        Me.txtUDLFile.Size = New System.Drawing.Size(548, 21)
        Me.txtUDLFile.TabIndex = 0
        Me.txtUDLFile.Value = ""
        '
        'rootUDLFile
        '
        Me.rootUDLFile.GroupBordersVisible = False
        Me.rootUDLFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpUDLFile})
        Me.rootUDLFile.Name = "rootUDLFile"
        Me.rootUDLFile.Size = New System.Drawing.Size(600, 281)
        Me.rootUDLFile.TextVisible = False
        '
        'grpUDLFile
        '
        Me.grpUDLFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUDLFile, Me.leerUDLFile})
        Me.grpUDLFile.Location = New System.Drawing.Point(0, 0)
        Me.grpUDLFile.Name = "grpUDLFile"
        Me.grpUDLFile.Size = New System.Drawing.Size(580, 261)
        Me.grpUDLFile.Text = "UDL-Datei"
        '
        'itemUDLFile
        '
        Me.itemUDLFile.Control = Me.txtUDLFile
        Me.itemUDLFile.Location = New System.Drawing.Point(0, 0)
        Me.itemUDLFile.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUDLFile.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUDLFile.Name = "itemUDLFile"
        Me.itemUDLFile.Size = New System.Drawing.Size(556, 25)
        Me.itemUDLFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUDLFile.TextVisible = False
        '
        'leerUDLFile
        '
        Me.leerUDLFile.AllowHotTrack = False
        Me.leerUDLFile.Location = New System.Drawing.Point(0, 25)
        Me.leerUDLFile.Name = "leerUDLFile"
        Me.leerUDLFile.Size = New System.Drawing.Size(556, 211)
        '
        'Page_Modus
        '
        Me.Page_Modus.Controls.Add(Me.lcModus)
        Me.Page_Modus.DescriptionText = "Legen Sie den gewünschten Importmodus fest."
        Me.Page_Modus.Name = "Page_Modus"
        Me.Page_Modus.Size = New System.Drawing.Size(600, 281)
        Me.Page_Modus.Text = "Importmodus festlegen"
        '
        'lcModus
        '
        Me.lcModus.Controls.Add(Me.optNeu)
        Me.lcModus.Controls.Add(Me.optChanged)
        Me.lcModus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcModus.Location = New System.Drawing.Point(0, 0)
        Me.lcModus.Name = "lcModus"
        Me.lcModus.Root = Me.rootModus
        Me.lcModus.Size = New System.Drawing.Size(600, 281)
        Me.lcModus.TabIndex = 0
        Me.lcModus.Text = "lcModus"
        '
        'optNeu
        '
        Me.optNeu.AccessibleDescription = "Übernimmt ausschließlich Probestellen, die noch nicht vorhanden sind."
        Me.optNeu.AccessibleName = "Nur neue Probestellen"
        Me.optNeu.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optNeu.EditValue = True
        Me.optNeu.Location = New System.Drawing.Point(26, 38)
        Me.optNeu.Name = "optNeu"
        Me.optNeu.Properties.Caption = "&Nur neue Probestellen"
        Me.optNeu.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optNeu.Properties.RadioGroupIndex = 1
        Me.optNeu.Size = New System.Drawing.Size(548, 20)
        Me.optNeu.StyleController = Me.lcModus
        Me.optNeu.TabIndex = 0
        '
        'optChanged
        '
        Me.optChanged.AccessibleDescription = "Übernimmt neue Probestellen und aktualisiert bereits vorhandene."
        Me.optChanged.AccessibleName = "Neue importieren, vorhandene aktualisieren"
        Me.optChanged.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optChanged.Location = New System.Drawing.Point(26, 63)
        Me.optChanged.Name = "optChanged"
        Me.optChanged.Properties.Caption = "Neue Probestellen importieren, vorhandene &aktualisieren"
        Me.optChanged.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optChanged.Properties.RadioGroupIndex = 1
        Me.optChanged.Size = New System.Drawing.Size(548, 20)
        Me.optChanged.StyleController = Me.lcModus
        Me.optChanged.TabIndex = 1
        '
        'rootModus
        '
        Me.rootModus.GroupBordersVisible = False
        Me.rootModus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpModus})
        Me.rootModus.Name = "rootModus"
        Me.rootModus.Size = New System.Drawing.Size(600, 281)
        Me.rootModus.TextVisible = False
        '
        'grpModus
        '
        Me.grpModus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNeu, Me.itemChanged, Me.leerModus})
        Me.grpModus.Location = New System.Drawing.Point(0, 0)
        Me.grpModus.Name = "grpModus"
        Me.grpModus.Size = New System.Drawing.Size(580, 261)
        Me.grpModus.Text = "Importmodus"
        '
        'itemNeu
        '
        Me.itemNeu.Control = Me.optNeu
        Me.itemNeu.Location = New System.Drawing.Point(0, 0)
        Me.itemNeu.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNeu.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNeu.Name = "itemNeu"
        Me.itemNeu.Size = New System.Drawing.Size(556, 25)
        Me.itemNeu.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNeu.TextVisible = False
        '
        'itemChanged
        '
        Me.itemChanged.Control = Me.optChanged
        Me.itemChanged.Location = New System.Drawing.Point(0, 25)
        Me.itemChanged.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChanged.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChanged.Name = "itemChanged"
        Me.itemChanged.Size = New System.Drawing.Size(556, 25)
        Me.itemChanged.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChanged.TextVisible = False
        '
        'leerModus
        '
        Me.leerModus.AllowHotTrack = False
        Me.leerModus.Location = New System.Drawing.Point(0, 50)
        Me.leerModus.Name = "leerModus"
        Me.leerModus.Size = New System.Drawing.Size(556, 186)
        '
        'Page_Optionen
        '
        Me.Page_Optionen.Controls.Add(Me.lcOptionen)
        Me.Page_Optionen.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Me.Page_Optionen.Name = "Page_Optionen"
        Me.Page_Optionen.Size = New System.Drawing.Size(600, 281)
        Me.Page_Optionen.Text = "Weitere Optionen"
        '
        'lcOptionen
        '
        Me.lcOptionen.Controls.Add(Me.txtToleranz)
        Me.lcOptionen.Controls.Add(Me.txtJahr)
        Me.lcOptionen.Controls.Add(Me.txtUpdateProbestellenzuordnung)
        Me.lcOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOptionen.Location = New System.Drawing.Point(0, 0)
        Me.lcOptionen.Name = "lcOptionen"
        Me.lcOptionen.Root = Me.rootOptionen
        Me.lcOptionen.Size = New System.Drawing.Size(600, 281)
        Me.lcOptionen.TabIndex = 0
        Me.lcOptionen.Text = "lcOptionen"
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleDescription = "Abstand in Metern, bis zu dem eine Probestelle einem Gewässer zugeordnet wird."
        Me.txtToleranz.AccessibleName = "Toleranz für Gewässerzuordnung"
        Me.txtToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtToleranz.AllowedChars = "0123456789"
        Me.txtToleranz.Location = New System.Drawing.Point(238, 38)
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.SelectOnFocus = True
        Me.txtToleranz.Size = New System.Drawing.Size(336, 21)
        Me.txtToleranz.TabIndex = 0
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtJahr
        '
        Me.txtJahr.AccessibleDescription = "Schränkt den Import auf ein einzelnes Jahr ein."
        Me.txtJahr.AccessibleName = "Jahr einschränken"
        Me.txtJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtJahr.AllowedChars = ""
        Me.txtJahr.Location = New System.Drawing.Point(238, 63)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.SelectOnFocus = True
        Me.txtJahr.Size = New System.Drawing.Size(336, 21)
        Me.txtJahr.TabIndex = 1
        Me.txtJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        '
        'txtUpdateProbestellenzuordnung
        '
        Me.txtUpdateProbestellenzuordnung.AccessibleDescription = "Schreibt die Zuordnung der Probestellen zu den Gewässern neu."
        Me.txtUpdateProbestellenzuordnung.AccessibleName = "Probestellenzuordnung aktualisieren"
        Me.txtUpdateProbestellenzuordnung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtUpdateProbestellenzuordnung.AllowedChars = ""
        Me.txtUpdateProbestellenzuordnung.Location = New System.Drawing.Point(238, 88)
        Me.txtUpdateProbestellenzuordnung.Name = "txtUpdateProbestellenzuordnung"
        Me.txtUpdateProbestellenzuordnung.SelectOnFocus = True
        Me.txtUpdateProbestellenzuordnung.Size = New System.Drawing.Size(336, 21)
        Me.txtUpdateProbestellenzuordnung.TabIndex = 2
        Me.txtUpdateProbestellenzuordnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        '
        'rootOptionen
        '
        Me.rootOptionen.GroupBordersVisible = False
        Me.rootOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptionen})
        Me.rootOptionen.Name = "rootOptionen"
        Me.rootOptionen.Size = New System.Drawing.Size(600, 281)
        Me.rootOptionen.TextVisible = False
        '
        'grpOptionen
        '
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemToleranz, Me.itemJahr, Me.itemUpdateProbestellenzuordnung, Me.leerOptionen})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(580, 261)
        Me.grpOptionen.Text = "Erweiterte Importoptionen"
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.txtToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 0)
        Me.itemToleranz.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemToleranz.MinSize = New System.Drawing.Size(54, 25)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.Size = New System.Drawing.Size(556, 25)
        Me.itemToleranz.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemToleranz.Text = "&Toleranz für Gewässerzuordnung (m)"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.txtJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 25)
        Me.itemJahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJahr.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(556, 25)
        Me.itemJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJahr.Text = "&Jahr einschränken"
        '
        'itemUpdateProbestellenzuordnung
        '
        Me.itemUpdateProbestellenzuordnung.Control = Me.txtUpdateProbestellenzuordnung
        Me.itemUpdateProbestellenzuordnung.Location = New System.Drawing.Point(0, 50)
        Me.itemUpdateProbestellenzuordnung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUpdateProbestellenzuordnung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUpdateProbestellenzuordnung.Name = "itemUpdateProbestellenzuordnung"
        Me.itemUpdateProbestellenzuordnung.Size = New System.Drawing.Size(556, 25)
        Me.itemUpdateProbestellenzuordnung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUpdateProbestellenzuordnung.Text = "&Probestellenzuordnung aktualisieren"
        '
        'leerOptionen
        '
        Me.leerOptionen.AllowHotTrack = False
        Me.leerOptionen.Location = New System.Drawing.Point(0, 75)
        Me.leerOptionen.Name = "leerOptionen"
        Me.leerOptionen.Size = New System.Drawing.Size(556, 161)
        '
        'frmAssiImportFischartenkataster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportFischartenkataster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import aus der Datenbank Fischartenkataster"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_UDLFile.ResumeLayout(False)
        CType(Me.lcUDLFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcUDLFile.ResumeLayout(False)
        CType(Me.txtUDLFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootUDLFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUDLFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUDLFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerUDLFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Modus.ResumeLayout(False)
        CType(Me.lcModus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcModus.ResumeLayout(False)
        CType(Me.optNeu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optChanged.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChanged, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerModus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Optionen.ResumeLayout(False)
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOptionen.ResumeLayout(False)
        CType(Me.txtToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUpdateProbestellenzuordnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_UDLFile As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcUDLFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtUDLFile As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents rootUDLFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpUDLFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUDLFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerUDLFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Modus As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcModus As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optNeu As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optChanged As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootModus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpModus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemNeu As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemChanged As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerModus As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Optionen As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOptionen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtUpdateProbestellenzuordnung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUpdateProbestellenzuordnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerOptionen As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
