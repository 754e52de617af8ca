Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiArchiveOrt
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
        components = New System.ComponentModel.Container()
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Page_Data = New DevExpress.XtraWizard.WizardPage()
        lcData = New DevExpress.XtraLayout.LayoutControl()
        txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtArchiviertAb = New DevExpress.XtraEditors.DateEdit()
        txtDescription = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        rootData = New DevExpress.XtraLayout.LayoutControlGroup()
        grpData = New DevExpress.XtraLayout.LayoutControlGroup()
        itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        itemArchiviertAb = New DevExpress.XtraLayout.LayoutControlItem()
        itemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        leerData = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_ChildObjects = New DevExpress.XtraWizard.WizardPage()
        lcChildObjects = New DevExpress.XtraLayout.LayoutControl()
        lblChildObjects = New DevExpress.XtraEditors.LabelControl()
        optChildsNoArchive = New DevExpress.XtraEditors.CheckEdit()
        optChildsArchive = New DevExpress.XtraEditors.CheckEdit()
        rootChildObjects = New DevExpress.XtraLayout.LayoutControlGroup()
        grpChildObjects = New DevExpress.XtraLayout.LayoutControlGroup()
        itemChildObjectsText = New DevExpress.XtraLayout.LayoutControlItem()
        itemChildsNoArchive = New DevExpress.XtraLayout.LayoutControlItem()
        itemChildsArchive = New DevExpress.XtraLayout.LayoutControlItem()
        leerChildObjects = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Objekte = New DevExpress.XtraWizard.WizardPage()
        lcObjekte = New DevExpress.XtraLayout.LayoutControl()
        lblArchivieren = New DevExpress.XtraEditors.LabelControl()
        optObjectsOnValid = New DevExpress.XtraEditors.CheckEdit()
        optObjectsOnArchiv = New DevExpress.XtraEditors.CheckEdit()
        rootObjekte = New DevExpress.XtraLayout.LayoutControlGroup()
        grpObjekte = New DevExpress.XtraLayout.LayoutControlGroup()
        itemArchivierenText = New DevExpress.XtraLayout.LayoutControlItem()
        itemObjectsOnValid = New DevExpress.XtraLayout.LayoutControlItem()
        itemObjectsOnArchiv = New DevExpress.XtraLayout.LayoutControlItem()
        leerObjekte = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Data.SuspendLayout()
        CType(lcData, ComponentModel.ISupportInitialize).BeginInit()
        lcData.SuspendLayout()
        CType(txtOrtsbezeichnung, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtArchiviertAb.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtArchiviertAb.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDescription, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootData, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpData, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOrtsbezeichnung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArchiviertAb, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDescription, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerData, ComponentModel.ISupportInitialize).BeginInit()
        Page_ChildObjects.SuspendLayout()
        CType(lcChildObjects, ComponentModel.ISupportInitialize).BeginInit()
        lcChildObjects.SuspendLayout()
        CType(optChildsNoArchive.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(optChildsArchive.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootChildObjects, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpChildObjects, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemChildObjectsText, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemChildsNoArchive, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemChildsArchive, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerChildObjects, ComponentModel.ISupportInitialize).BeginInit()
        Page_Objekte.SuspendLayout()
        CType(lcObjekte, ComponentModel.ISupportInitialize).BeginInit()
        lcObjekte.SuspendLayout()
        CType(optObjectsOnValid.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(optObjectsOnArchiv.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootObjekte, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpObjekte, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArchivierenText, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemObjectsOnValid, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemObjectsOnArchiv, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerObjekte, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent zum Archivieren eines Ortes."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_Data)
        WizardControl.Controls.Add(Page_ChildObjects)
        WizardControl.Controls.Add(Page_Objekte)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Data, Page_ChildObjects, Page_Objekte})
        WizardControl.Size = New Size(634, 448)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Data
        ' 
        Page_Data.Controls.Add(lcData)
        Page_Data.DescriptionText = "Legen Sie Eigenschaften für die Archivierung fest."
        Page_Data.Name = "Page_Data"
        Page_Data.Size = New Size(600, 281)
        Page_Data.Text = "Archivierung"
        ' 
        ' lcData
        ' 
        lcData.Controls.Add(txtOrtsbezeichnung)
        lcData.Controls.Add(txtArchiviertAb)
        lcData.Controls.Add(txtDescription)
        lcData.Dock = DockStyle.Fill
        lcData.Location = New Point(0, 0)
        lcData.Name = "lcData"
        lcData.Root = rootData
        lcData.Size = New Size(600, 281)
        lcData.TabIndex = 0
        lcData.Text = "lcData"
        ' 
        ' txtOrtsbezeichnung
        ' 
        txtOrtsbezeichnung.AccessibleDescription = "Bezeichnung, unter der der archivierte Ort abgelegt wird."
        txtOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        txtOrtsbezeichnung.AccessibleRole = AccessibleRole.Text
        txtOrtsbezeichnung.AllowedChars = ""
        txtOrtsbezeichnung.Location = New Point(178, 38)
        txtOrtsbezeichnung.MaxLength = 255
        txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        txtOrtsbezeichnung.SelectOnFocus = True
        txtOrtsbezeichnung.Size = New Size(396, 21)
        txtOrtsbezeichnung.TabIndex = 0
        txtOrtsbezeichnung.Value = ""
        ' 
        ' txtArchiviertAb
        ' 
        txtArchiviertAb.AccessibleDescription = "Datum, ab dem der Ort als archiviert gilt."
        txtArchiviertAb.AccessibleName = "Ort archiviert ab"
        txtArchiviertAb.EditValue = Nothing
        txtArchiviertAb.Location = New Point(178, 63)
        txtArchiviertAb.Name = "txtArchiviertAb"
        txtArchiviertAb.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        txtArchiviertAb.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        txtArchiviertAb.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        txtArchiviertAb.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        txtArchiviertAb.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtArchiviertAb.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        txtArchiviertAb.Properties.Mask.UseMaskAsDisplayFormat = True
        txtArchiviertAb.Properties.MaxLength = 10
        txtArchiviertAb.Properties.NullText = ""
        txtArchiviertAb.Properties.ShowClear = True
        txtArchiviertAb.Properties.ShowToday = True
        txtArchiviertAb.Size = New Size(396, 20)
        txtArchiviertAb.StyleController = lcData
        txtArchiviertAb.TabIndex = 1
        ' 
        ' txtDescription
        ' 
        txtDescription.AccessibleDescription = "Begründung, warum der Ort archiviert wird."
        txtDescription.AccessibleName = "Grund für die Archivierung"
        txtDescription.AccessibleRole = AccessibleRole.Text
        txtDescription.AllowedChars = ""
        txtDescription.Location = New Point(178, 88)
        txtDescription.MaxLength = 0
        txtDescription.Name = "txtDescription"
        txtDescription.SelectOnFocus = True
        txtDescription.Size = New Size(396, 21)
        txtDescription.TabIndex = 2
        txtDescription.Value = ""
        ' 
        ' rootData
        ' 
        rootData.GroupBordersVisible = False
        rootData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpData})
        rootData.Name = "rootData"
        rootData.Size = New Size(600, 281)
        rootData.TextVisible = False
        ' 
        ' grpData
        ' 
        grpData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemOrtsbezeichnung, itemArchiviertAb, itemDescription, leerData})
        grpData.Location = New Point(0, 0)
        grpData.Name = "grpData"
        grpData.Size = New Size(580, 261)
        grpData.Text = "Archivierungsoptionen festlegen"
        ' 
        ' itemOrtsbezeichnung
        ' 
        itemOrtsbezeichnung.Control = txtOrtsbezeichnung
        itemOrtsbezeichnung.Location = New Point(0, 0)
        itemOrtsbezeichnung.MaxSize = New Size(0, 25)
        itemOrtsbezeichnung.MinSize = New Size(54, 25)
        itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        itemOrtsbezeichnung.Size = New Size(556, 25)
        itemOrtsbezeichnung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemOrtsbezeichnung.Text = "&Ortsbezeichnung"
        ' 
        ' itemArchiviertAb
        ' 
        itemArchiviertAb.Control = txtArchiviertAb
        itemArchiviertAb.Location = New Point(0, 25)
        itemArchiviertAb.MaxSize = New Size(0, 25)
        itemArchiviertAb.MinSize = New Size(54, 25)
        itemArchiviertAb.Name = "itemArchiviertAb"
        itemArchiviertAb.Size = New Size(556, 25)
        itemArchiviertAb.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemArchiviertAb.Text = "Ort archiviert &ab"
        ' 
        ' itemDescription
        ' 
        itemDescription.Control = txtDescription
        itemDescription.Location = New Point(0, 50)
        itemDescription.MaxSize = New Size(0, 25)
        itemDescription.MinSize = New Size(54, 25)
        itemDescription.Name = "itemDescription"
        itemDescription.Size = New Size(556, 25)
        itemDescription.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDescription.Text = "&Grund für die Archivierung"
        ' 
        ' leerData
        ' 
        leerData.AllowHotTrack = False
        leerData.Location = New Point(0, 75)
        leerData.Name = "leerData"
        leerData.Size = New Size(556, 161)
        ' 
        ' Page_ChildObjects
        ' 
        Page_ChildObjects.Controls.Add(lcChildObjects)
        Page_ChildObjects.DescriptionText = "Legen Sie fest, ob untergeordnete Orte ebenfalls archiviert werden sollen."
        Page_ChildObjects.Name = "Page_ChildObjects"
        Page_ChildObjects.Size = New Size(600, 281)
        Page_ChildObjects.Text = "Untergeordnete Orte"
        ' 
        ' lcChildObjects
        ' 
        lcChildObjects.Controls.Add(lblChildObjects)
        lcChildObjects.Controls.Add(optChildsNoArchive)
        lcChildObjects.Controls.Add(optChildsArchive)
        lcChildObjects.Dock = DockStyle.Fill
        lcChildObjects.Location = New Point(0, 0)
        lcChildObjects.Name = "lcChildObjects"
        lcChildObjects.Root = rootChildObjects
        lcChildObjects.Size = New Size(600, 281)
        lcChildObjects.TabIndex = 0
        lcChildObjects.Text = "lcChildObjects"
        ' 
        ' lblChildObjects
        ' 
        lblChildObjects.AccessibleDescription = "Erläutert, warum nach dem Umgang mit untergeordneten Orten gefragt wird."
        lblChildObjects.AccessibleName = "Hinweis zu untergeordneten Orten"
        lblChildObjects.AccessibleRole = AccessibleRole.StaticText
        lblChildObjects.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        lblChildObjects.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblChildObjects.Location = New Point(26, 38)
        lblChildObjects.Name = "lblChildObjects"
        lblChildObjects.Size = New Size(548, 52)
        lblChildObjects.StyleController = lcChildObjects
        lblChildObjects.TabIndex = 0
        lblChildObjects.Text = "Der zu archivierende Ort besitzt untergeordnete Orte." & vbCrLf & vbCrLf & "Wie soll mit de" &
    "n untergeordneten Orten verfahren werden?"
        ' 
        ' optChildsNoArchive
        ' 
        optChildsNoArchive.AccessibleDescription = "Untergeordnete Orte bleiben ausschließlich am gültigen Ort."
        optChildsNoArchive.AccessibleName = "Untergeordnete Orte nicht archivieren"
        optChildsNoArchive.AccessibleRole = AccessibleRole.RadioButton
        optChildsNoArchive.EditValue = True
        optChildsNoArchive.Location = New Point(26, 94)
        optChildsNoArchive.Name = "optChildsNoArchive"
        optChildsNoArchive.Properties.Caption = "&nicht archivieren (nur am gültigen Ort ablegen)"
        optChildsNoArchive.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        optChildsNoArchive.Properties.RadioGroupIndex = 1
        optChildsNoArchive.Size = New Size(548, 20)
        optChildsNoArchive.StyleController = lcChildObjects
        optChildsNoArchive.TabIndex = 1
        ' 
        ' optChildsArchive
        ' 
        optChildsArchive.AccessibleDescription = "Untergeordnete Orte werden am gültigen und am archivierten Ort abgelegt."
        optChildsArchive.AccessibleName = "Untergeordnete Orte ebenfalls archivieren"
        optChildsArchive.AccessibleRole = AccessibleRole.RadioButton
        optChildsArchive.Location = New Point(26, 119)
        optChildsArchive.Name = "optChildsArchive"
        optChildsArchive.Properties.Caption = "&ebenfalls archivieren (am gültigen und am archivierten Ort ablegen)"
        optChildsArchive.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        optChildsArchive.Properties.RadioGroupIndex = 1
        optChildsArchive.Size = New Size(548, 20)
        optChildsArchive.StyleController = lcChildObjects
        optChildsArchive.TabIndex = 2
        ' 
        ' rootChildObjects
        ' 
        rootChildObjects.GroupBordersVisible = False
        rootChildObjects.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpChildObjects})
        rootChildObjects.Name = "rootChildObjects"
        rootChildObjects.Size = New Size(600, 281)
        rootChildObjects.TextVisible = False
        ' 
        ' grpChildObjects
        ' 
        grpChildObjects.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemChildObjectsText, itemChildsNoArchive, itemChildsArchive, leerChildObjects})
        grpChildObjects.Location = New Point(0, 0)
        grpChildObjects.Name = "grpChildObjects"
        grpChildObjects.Size = New Size(580, 261)
        grpChildObjects.Text = "Archivierungsoptionen festlegen"
        ' 
        ' itemChildObjectsText
        ' 
        itemChildObjectsText.Control = lblChildObjects
        itemChildObjectsText.Location = New Point(0, 0)
        itemChildObjectsText.MaxSize = New Size(0, 56)
        itemChildObjectsText.MinSize = New Size(54, 56)
        itemChildObjectsText.Name = "itemChildObjectsText"
        itemChildObjectsText.Size = New Size(556, 56)
        itemChildObjectsText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemChildObjectsText.TextVisible = False
        ' 
        ' itemChildsNoArchive
        ' 
        itemChildsNoArchive.Control = optChildsNoArchive
        itemChildsNoArchive.Location = New Point(0, 56)
        itemChildsNoArchive.MaxSize = New Size(0, 25)
        itemChildsNoArchive.MinSize = New Size(54, 25)
        itemChildsNoArchive.Name = "itemChildsNoArchive"
        itemChildsNoArchive.Size = New Size(556, 25)
        itemChildsNoArchive.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemChildsNoArchive.TextVisible = False
        ' 
        ' itemChildsArchive
        ' 
        itemChildsArchive.Control = optChildsArchive
        itemChildsArchive.Location = New Point(0, 81)
        itemChildsArchive.MaxSize = New Size(0, 25)
        itemChildsArchive.MinSize = New Size(54, 25)
        itemChildsArchive.Name = "itemChildsArchive"
        itemChildsArchive.Size = New Size(556, 25)
        itemChildsArchive.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemChildsArchive.TextVisible = False
        ' 
        ' leerChildObjects
        ' 
        leerChildObjects.AllowHotTrack = False
        leerChildObjects.Location = New Point(0, 106)
        leerChildObjects.Name = "leerChildObjects"
        leerChildObjects.Size = New Size(556, 130)
        ' 
        ' Page_Objekte
        ' 
        Page_Objekte.Controls.Add(lcObjekte)
        Page_Objekte.DescriptionText = "Legen Sie fest, an welchem Ort weitere abhängige Objekte erhalten bleiben sollen." &
    ""
        Page_Objekte.Name = "Page_Objekte"
        Page_Objekte.Size = New Size(600, 281)
        Page_Objekte.Text = "Abhängige Objekte"
        ' 
        ' lcObjekte
        ' 
        lcObjekte.Controls.Add(lblArchivieren)
        lcObjekte.Controls.Add(optObjectsOnValid)
        lcObjekte.Controls.Add(optObjectsOnArchiv)
        lcObjekte.Dock = DockStyle.Fill
        lcObjekte.Location = New Point(0, 0)
        lcObjekte.Name = "lcObjekte"
        lcObjekte.Root = rootObjekte
        lcObjekte.Size = New Size(600, 281)
        lcObjekte.TabIndex = 0
        lcObjekte.Text = "lcObjekte"
        ' 
        ' lblArchivieren
        ' 
        lblArchivieren.AccessibleDescription = "Erläutert, was beim Archivieren mit abhängigen Objekten geschieht."
        lblArchivieren.AccessibleName = "Hinweis zur Archivierung"
        lblArchivieren.AccessibleRole = AccessibleRole.StaticText
        lblArchivieren.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        lblArchivieren.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblArchivieren.Location = New Point(26, 38)
        lblArchivieren.Name = "lblArchivieren"
        lblArchivieren.Size = New Size(548, 52)
        lblArchivieren.StyleController = lcObjekte
        lblArchivieren.TabIndex = 0
        lblArchivieren.Text = "Beim Archivieren eines Ortes wird eine Kopie des Ortes erzeugt und in der Datenban" &
    "k abgelegt." & vbCrLf & vbCrLf & "An welchem Ort sollen vorhandene abhängige Objekte (Beobachtungen, Bewertu" &
    "ngen) erhalten bleiben?"
        ' 
        ' optObjectsOnValid
        ' 
        optObjectsOnValid.AccessibleDescription = "Abhängige Objekte bleiben am gültigen Ort."
        optObjectsOnValid.AccessibleName = "Am gültigen Ort belassen"
        optObjectsOnValid.AccessibleRole = AccessibleRole.RadioButton
        optObjectsOnValid.EditValue = True
        optObjectsOnValid.Location = New Point(26, 94)
        optObjectsOnValid.Name = "optObjectsOnValid"
        optObjectsOnValid.Properties.Caption = "am &gültigen Ort belassen"
        optObjectsOnValid.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        optObjectsOnValid.Properties.RadioGroupIndex = 2
        optObjectsOnValid.Size = New Size(548, 20)
        optObjectsOnValid.StyleController = lcObjekte
        optObjectsOnValid.TabIndex = 1
        ' 
        ' optObjectsOnArchiv
        ' 
        optObjectsOnArchiv.AccessibleDescription = "Abhängige Objekte werden an den archivierten Ort übertragen."
        optObjectsOnArchiv.AccessibleName = "An den archivierten Ort übertragen"
        optObjectsOnArchiv.AccessibleRole = AccessibleRole.RadioButton
        optObjectsOnArchiv.Location = New Point(26, 119)
        optObjectsOnArchiv.Name = "optObjectsOnArchiv"
        optObjectsOnArchiv.Properties.Caption = "an den &archivierten Ort übertragen"
        optObjectsOnArchiv.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        optObjectsOnArchiv.Properties.RadioGroupIndex = 2
        optObjectsOnArchiv.Size = New Size(548, 20)
        optObjectsOnArchiv.StyleController = lcObjekte
        optObjectsOnArchiv.TabIndex = 2
        ' 
        ' rootObjekte
        ' 
        rootObjekte.GroupBordersVisible = False
        rootObjekte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpObjekte})
        rootObjekte.Name = "rootObjekte"
        rootObjekte.Size = New Size(600, 281)
        rootObjekte.TextVisible = False
        ' 
        ' grpObjekte
        ' 
        grpObjekte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemArchivierenText, itemObjectsOnValid, itemObjectsOnArchiv, leerObjekte})
        grpObjekte.Location = New Point(0, 0)
        grpObjekte.Name = "grpObjekte"
        grpObjekte.Size = New Size(580, 261)
        grpObjekte.Text = "Archivierungsoptionen festlegen"
        ' 
        ' itemArchivierenText
        ' 
        itemArchivierenText.Control = lblArchivieren
        itemArchivierenText.Location = New Point(0, 0)
        itemArchivierenText.MaxSize = New Size(0, 56)
        itemArchivierenText.MinSize = New Size(54, 56)
        itemArchivierenText.Name = "itemArchivierenText"
        itemArchivierenText.Size = New Size(556, 56)
        itemArchivierenText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemArchivierenText.TextVisible = False
        ' 
        ' itemObjectsOnValid
        ' 
        itemObjectsOnValid.Control = optObjectsOnValid
        itemObjectsOnValid.Location = New Point(0, 56)
        itemObjectsOnValid.MaxSize = New Size(0, 25)
        itemObjectsOnValid.MinSize = New Size(54, 25)
        itemObjectsOnValid.Name = "itemObjectsOnValid"
        itemObjectsOnValid.Size = New Size(556, 25)
        itemObjectsOnValid.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemObjectsOnValid.TextVisible = False
        ' 
        ' itemObjectsOnArchiv
        ' 
        itemObjectsOnArchiv.Control = optObjectsOnArchiv
        itemObjectsOnArchiv.Location = New Point(0, 81)
        itemObjectsOnArchiv.MaxSize = New Size(0, 25)
        itemObjectsOnArchiv.MinSize = New Size(54, 25)
        itemObjectsOnArchiv.Name = "itemObjectsOnArchiv"
        itemObjectsOnArchiv.Size = New Size(556, 25)
        itemObjectsOnArchiv.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemObjectsOnArchiv.TextVisible = False
        ' 
        ' leerObjekte
        ' 
        leerObjekte.AllowHotTrack = False
        leerObjekte.Location = New Point(0, 106)
        leerObjekte.Name = "leerObjekte"
        leerObjekte.Size = New Size(556, 130)
        ' 
        ' frmAssiArchiveOrt
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 448)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiArchiveOrt"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Ort archivieren"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_Data.ResumeLayout(False)
        CType(lcData, ComponentModel.ISupportInitialize).EndInit()
        lcData.ResumeLayout(False)
        CType(txtOrtsbezeichnung, ComponentModel.ISupportInitialize).EndInit()
        CType(txtArchiviertAb.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtArchiviertAb.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDescription, ComponentModel.ISupportInitialize).EndInit()
        CType(rootData, ComponentModel.ISupportInitialize).EndInit()
        CType(grpData, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOrtsbezeichnung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArchiviertAb, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDescription, ComponentModel.ISupportInitialize).EndInit()
        CType(leerData, ComponentModel.ISupportInitialize).EndInit()
        Page_ChildObjects.ResumeLayout(False)
        CType(lcChildObjects, ComponentModel.ISupportInitialize).EndInit()
        lcChildObjects.ResumeLayout(False)
        CType(optChildsNoArchive.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(optChildsArchive.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootChildObjects, ComponentModel.ISupportInitialize).EndInit()
        CType(grpChildObjects, ComponentModel.ISupportInitialize).EndInit()
        CType(itemChildObjectsText, ComponentModel.ISupportInitialize).EndInit()
        CType(itemChildsNoArchive, ComponentModel.ISupportInitialize).EndInit()
        CType(itemChildsArchive, ComponentModel.ISupportInitialize).EndInit()
        CType(leerChildObjects, ComponentModel.ISupportInitialize).EndInit()
        Page_Objekte.ResumeLayout(False)
        CType(lcObjekte, ComponentModel.ISupportInitialize).EndInit()
        lcObjekte.ResumeLayout(False)
        CType(optObjectsOnValid.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(optObjectsOnArchiv.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootObjekte, ComponentModel.ISupportInitialize).EndInit()
        CType(grpObjekte, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArchivierenText, ComponentModel.ISupportInitialize).EndInit()
        CType(itemObjectsOnValid, ComponentModel.ISupportInitialize).EndInit()
        CType(itemObjectsOnArchiv, ComponentModel.ISupportInitialize).EndInit()
        CType(leerObjekte, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Data As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcData As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArchiviertAb As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDescription As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArchiviertAb As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerData As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_ChildObjects As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcChildObjects As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lblChildObjects As DevExpress.XtraEditors.LabelControl
    Friend WithEvents optChildsNoArchive As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optChildsArchive As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootChildObjects As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpChildObjects As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemChildObjectsText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemChildsNoArchive As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemChildsArchive As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerChildObjects As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Objekte As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcObjekte As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lblArchivieren As DevExpress.XtraEditors.LabelControl
    Friend WithEvents optObjectsOnValid As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optObjectsOnArchiv As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootObjekte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpObjekte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArchivierenText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemObjectsOnValid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemObjectsOnArchiv As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerObjekte As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
