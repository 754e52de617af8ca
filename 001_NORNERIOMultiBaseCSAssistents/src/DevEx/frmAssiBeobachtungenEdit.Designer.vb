Namespace DevEx
Partial Class frmAssiBeobachtungenEdit
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ' Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiBeobachtungenEdit))
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datenquelle = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatenquelle = New DevExpress.XtraLayout.LayoutControl()
        Me.optSelected = New DevExpress.XtraEditors.CheckEdit()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Datenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSelected = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatenquelle = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_NewData = New DevExpress.XtraWizard.WizardPage()
        Me.lcNewData = New DevExpress.XtraLayout.LayoutControl()
        Me.cboField = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtEingabe_Wert = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdEingabe_SpecialFunction = New DevExpress.XtraEditors.SimpleButton()
        Me.txtFilterTextBox_Wert = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.cmdFilterTextBox_SpecialFunction = New DevExpress.XtraEditors.SimpleButton()
        Me.txtGeprueft_GeprueftAm = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtGeprueft_GeprueftDurch = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGeprueft_GeprueftInfo = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtEingabeBemerkung_Wert = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtEingabe_Fundpunkt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdEingabeFundpunkt_Fundpunktverortung = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEingabeFundpunkt_Rasterassistent = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEingabeFundpunkt_Code = New DevExpress.XtraEditors.SimpleButton()
        Me.txtStatusError_Text = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdStart = New DevExpress.XtraEditors.SimpleButton()
        Me.rootNewData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_NewData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemField = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpEingabe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemEingabeWert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEingabeSpecial = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpFilterTextBox = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilterWert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilterSpecial = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpGeprueft = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGeprueftAm = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeprueftDurch = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeprueftInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpBemerkung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBemerkungWert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpFundpunkt = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFundpunktWert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundpunktVerortung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundpunktRaster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundpunktCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpStatusError = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemStatusErrorText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerNewData = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.leerStart = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_Result = New DevExpress.XtraWizard.WizardPage()
        Me.lcResult = New DevExpress.XtraLayout.LayoutControl()
        Me.lstResults = New DevExpress.XtraEditors.ListBoxControl()
        Me.Progress = New DevExpress.XtraEditors.ProgressBarControl()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.rootResult = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Result = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemResults = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemProgress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCancel = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatenquelle.SuspendLayout()
        CType(Me.optSelected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSelected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_NewData.SuspendLayout()
        CType(Me.lcNewData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcNewData.SuspendLayout()
        CType(Me.cboField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEingabe_Wert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilterTextBox_Wert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGeprueft_GeprueftAm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGeprueft_GeprueftDurch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGeprueft_GeprueftInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEingabeBemerkung_Wert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEingabe_Fundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatusError_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootNewData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_NewData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEingabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEingabeWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEingabeSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilterTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGeprueft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeprueftAm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeprueftDurch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeprueftInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkungWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundpunktWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundpunktVerortung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundpunktRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundpunktCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStatusError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatusErrorText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerNewData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Result.SuspendLayout()
        CType(Me.lcResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcResult.SuspendLayout()
        CType(Me.lstResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Progress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Result, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_Datenquelle)
        Me.WizardControl.Controls.Add(Me.Page_NewData)
        Me.WizardControl.Controls.Add(Me.Page_Result)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datenquelle, Me.Page_NewData, Me.Page_Result})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.Controls.Add(Me.lcDatenquelle)
        Me.Page_Datenquelle.DescriptionText = "Legen Sie die Datenquelle für die zu ändernden Beobachtungen fest."
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(666, 353)
        Me.Page_Datenquelle.Text = "Datenquelle"
        '
        'lcDatenquelle
        '
        Me.lcDatenquelle.Controls.Add(Me.optSelected)
        Me.lcDatenquelle.Controls.Add(Me.optFilter)
        Me.lcDatenquelle.Controls.Add(Me.optDataBase)
        Me.lcDatenquelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.lcDatenquelle.Name = "lcDatenquelle"
        Me.lcDatenquelle.Root = Me.rootDatenquelle
        Me.lcDatenquelle.Size = New System.Drawing.Size(666, 353)
        Me.lcDatenquelle.TabIndex = 0
        Me.lcDatenquelle.Text = "lcDatenquelle"
        '
        'optSelected
        '
        Me.optSelected.AccessibleDescription = "Ändert die in der Liste ausgewählten Beobachtungen."
        Me.optSelected.AccessibleName = "Ausgewählte Beobachtungen"
        Me.optSelected.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optSelected.EditValue = True
        Me.optSelected.Location = New System.Drawing.Point(26, 38)
        Me.optSelected.Name = "optSelected"
        Me.optSelected.Properties.Caption = "&Ausgewählte Beobachtungen"
        Me.optSelected.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optSelected.Properties.RadioGroupIndex = 1
        Me.optSelected.Size = New System.Drawing.Size(616, 20)
        Me.optSelected.StyleController = Me.lcDatenquelle
        Me.optSelected.TabIndex = 0
        '
        'optFilter
        '
        Me.optFilter.AccessibleDescription = "Ändert alle Beobachtungen des aktuellen Filters."
        Me.optFilter.AccessibleName = "Aktueller Filter"
        Me.optFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optFilter.Location = New System.Drawing.Point(26, 63)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Properties.Caption = "Aktueller &Filter"
        Me.optFilter.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optFilter.Properties.RadioGroupIndex = 1
        Me.optFilter.Size = New System.Drawing.Size(616, 20)
        Me.optFilter.StyleController = Me.lcDatenquelle
        Me.optFilter.TabIndex = 1
        '
        'optDataBase
        '
        Me.optDataBase.AccessibleDescription = "Ändert alle Beobachtungen der Datenbank."
        Me.optDataBase.AccessibleName = "Gesamte Datenbank"
        Me.optDataBase.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optDataBase.Location = New System.Drawing.Point(26, 88)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Properties.Caption = "&Gesamte Datenbank"
        Me.optDataBase.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(616, 20)
        Me.optDataBase.StyleController = Me.lcDatenquelle
        Me.optDataBase.TabIndex = 2
        '
        'rootDatenquelle
        '
        Me.rootDatenquelle.GroupBordersVisible = False
        Me.rootDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Datenquelle})
        Me.rootDatenquelle.Name = "rootDatenquelle"
        Me.rootDatenquelle.Size = New System.Drawing.Size(666, 353)
        Me.rootDatenquelle.TextVisible = False
        '
        'grp_Datenquelle
        '
        Me.grp_Datenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSelected, Me.itemFilter, Me.itemDataBase, Me.leerDatenquelle})
        Me.grp_Datenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grp_Datenquelle.Name = "grp_Datenquelle"
        Me.grp_Datenquelle.Size = New System.Drawing.Size(646, 333)
        Me.grp_Datenquelle.Text = "Datenquelle festlegen"
        '
        'itemSelected
        '
        Me.itemSelected.Control = Me.optSelected
        Me.itemSelected.Location = New System.Drawing.Point(0, 0)
        Me.itemSelected.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSelected.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSelected.Name = "itemSelected"
        Me.itemSelected.Size = New System.Drawing.Size(622, 25)
        Me.itemSelected.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSelected.TextVisible = False
        '
        'itemFilter
        '
        Me.itemFilter.Control = Me.optFilter
        Me.itemFilter.Location = New System.Drawing.Point(0, 25)
        Me.itemFilter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilter.Name = "itemFilter"
        Me.itemFilter.Size = New System.Drawing.Size(622, 25)
        Me.itemFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilter.TextVisible = False
        '
        'itemDataBase
        '
        Me.itemDataBase.Control = Me.optDataBase
        Me.itemDataBase.Location = New System.Drawing.Point(0, 50)
        Me.itemDataBase.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDataBase.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDataBase.Name = "itemDataBase"
        Me.itemDataBase.Size = New System.Drawing.Size(622, 25)
        Me.itemDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDataBase.TextVisible = False
        Me.itemDataBase.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'leerDatenquelle
        '
        Me.leerDatenquelle.AllowHotTrack = False
        Me.leerDatenquelle.Location = New System.Drawing.Point(0, 75)
        Me.leerDatenquelle.Name = "leerDatenquelle"
        Me.leerDatenquelle.Size = New System.Drawing.Size(622, 233)
        '
        'Page_NewData
        '
        Me.Page_NewData.Controls.Add(Me.lcNewData)
        Me.Page_NewData.DescriptionText = "Legen Sie die Änderung für die zu bearbeitenden Beobachtungen fest."
        Me.Page_NewData.Name = "Page_NewData"
        Me.Page_NewData.Size = New System.Drawing.Size(666, 353)
        Me.Page_NewData.Text = "Änderung"
        '
        'lcNewData
        '
        Me.lcNewData.Controls.Add(Me.cboField)
        Me.lcNewData.Controls.Add(Me.txtEingabe_Wert)
        Me.lcNewData.Controls.Add(Me.cmdEingabe_SpecialFunction)
        Me.lcNewData.Controls.Add(Me.txtFilterTextBox_Wert)
        Me.lcNewData.Controls.Add(Me.cmdFilterTextBox_SpecialFunction)
        Me.lcNewData.Controls.Add(Me.txtGeprueft_GeprueftAm)
        Me.lcNewData.Controls.Add(Me.txtGeprueft_GeprueftDurch)
        Me.lcNewData.Controls.Add(Me.txtGeprueft_GeprueftInfo)
        Me.lcNewData.Controls.Add(Me.txtEingabeBemerkung_Wert)
        Me.lcNewData.Controls.Add(Me.txtEingabe_Fundpunkt)
        Me.lcNewData.Controls.Add(Me.cmdEingabeFundpunkt_Fundpunktverortung)
        Me.lcNewData.Controls.Add(Me.cmdEingabeFundpunkt_Rasterassistent)
        Me.lcNewData.Controls.Add(Me.cmdEingabeFundpunkt_Code)
        Me.lcNewData.Controls.Add(Me.txtStatusError_Text)
        Me.lcNewData.Controls.Add(Me.cmdStart)
        Me.lcNewData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcNewData.Location = New System.Drawing.Point(0, 0)
        Me.lcNewData.Name = "lcNewData"
        Me.lcNewData.Root = Me.rootNewData
        Me.lcNewData.Size = New System.Drawing.Size(666, 353)
        Me.lcNewData.TabIndex = 0
        Me.lcNewData.Text = "lcNewData"
        '
        'cboField
        '
        Me.cboField.AccessibleDescription = "Feld, dessen Wert geändert wird."
        Me.cboField.AccessibleName = "Feld"
        Me.cboField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboField.IsButtonVisible = False
        Me.cboField.Location = New System.Drawing.Point(139, 38)
        Me.cboField.Name = "cboField"
        Me.cboField.Size = New System.Drawing.Size(503, 21)
        Me.cboField.TabIndex = 0
        Me.cboField.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboField.Value = ""
        '
        'txtEingabe_Wert
        '
        Me.txtEingabe_Wert.AccessibleDescription = "Wert, der in das gewählte Feld geschrieben wird."
        Me.txtEingabe_Wert.AccessibleName = "Wert"
        Me.txtEingabe_Wert.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEingabe_Wert.IsButtonVisible = False
        Me.txtEingabe_Wert.Location = New System.Drawing.Point(139, 63)
        Me.txtEingabe_Wert.Name = "txtEingabe_Wert"
        Me.txtEingabe_Wert.Size = New System.Drawing.Size(503, 21)
        Me.txtEingabe_Wert.TabIndex = 1
        Me.txtEingabe_Wert.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtEingabe_Wert.Value = ""
        '
        'cmdEingabe_SpecialFunction
        '
        Me.cmdEingabe_SpecialFunction.AccessibleDescription = "Führt die Sonderfunktion des gewählten Feldes aus."
        Me.cmdEingabe_SpecialFunction.AccessibleName = "Sonderfunktion"
        Me.cmdEingabe_SpecialFunction.Location = New System.Drawing.Point(139, 88)
        Me.cmdEingabe_SpecialFunction.Name = "cmdEingabe_SpecialFunction"
        Me.cmdEingabe_SpecialFunction.Size = New System.Drawing.Size(209, 25)
        Me.cmdEingabe_SpecialFunction.StyleController = Me.lcNewData
        Me.cmdEingabe_SpecialFunction.TabIndex = 2
        Me.cmdEingabe_SpecialFunction.Text = "Sonderfunktion"
        '
        'txtFilterTextBox_Wert
        '
        Me.txtFilterTextBox_Wert.AccessibleDescription = "Wert aus der Auswahlliste des gewählten Feldes."
        Me.txtFilterTextBox_Wert.AccessibleName = "Wert"
        Me.txtFilterTextBox_Wert.ExcludeSearchColumns = New System.Collections.Generic.List(Of String)
        Me.txtFilterTextBox_Wert.Location = New System.Drawing.Point(139, 63)
        Me.txtFilterTextBox_Wert.Name = "txtFilterTextBox_Wert"
        Me.txtFilterTextBox_Wert.OnlySearchColumns = New System.Collections.Generic.List(Of String)
        Me.txtFilterTextBox_Wert.Size = New System.Drawing.Size(503, 21)
        Me.txtFilterTextBox_Wert.TabIndex = 3
        Me.txtFilterTextBox_Wert.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        Me.txtFilterTextBox_Wert.VisibleColumns = New System.Collections.Generic.List(Of String)
        '
        'cmdFilterTextBox_SpecialFunction
        '
        Me.cmdFilterTextBox_SpecialFunction.AccessibleDescription = "Führt die Sonderfunktion des gewählten Feldes aus."
        Me.cmdFilterTextBox_SpecialFunction.AccessibleName = "Sonderfunktion"
        Me.cmdFilterTextBox_SpecialFunction.Location = New System.Drawing.Point(139, 88)
        Me.cmdFilterTextBox_SpecialFunction.Name = "cmdFilterTextBox_SpecialFunction"
        Me.cmdFilterTextBox_SpecialFunction.Size = New System.Drawing.Size(209, 25)
        Me.cmdFilterTextBox_SpecialFunction.StyleController = Me.lcNewData
        Me.cmdFilterTextBox_SpecialFunction.TabIndex = 4
        Me.cmdFilterTextBox_SpecialFunction.Text = "Sonderfunktion"
        '
        'txtGeprueft_GeprueftAm
        '
        Me.txtGeprueft_GeprueftAm.AccessibleDescription = "Datum der Prüfung."
        Me.txtGeprueft_GeprueftAm.AccessibleName = "Geprüft am"
        Me.txtGeprueft_GeprueftAm.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeprueft_GeprueftAm.IsButtonVisible = True
        Me.txtGeprueft_GeprueftAm.Location = New System.Drawing.Point(139, 63)
        Me.txtGeprueft_GeprueftAm.Name = "txtGeprueft_GeprueftAm"
        Me.txtGeprueft_GeprueftAm.Size = New System.Drawing.Size(503, 21)
        Me.txtGeprueft_GeprueftAm.TabIndex = 5
        Me.txtGeprueft_GeprueftAm.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtGeprueft_GeprueftAm.Value = ""
        '
        'txtGeprueft_GeprueftDurch
        '
        Me.txtGeprueft_GeprueftDurch.AccessibleDescription = "Person, welche die Prüfung vorgenommen hat."
        Me.txtGeprueft_GeprueftDurch.AccessibleName = "Geprüft von"
        Me.txtGeprueft_GeprueftDurch.ExcludeSearchColumns = New System.Collections.Generic.List(Of String)
        Me.txtGeprueft_GeprueftDurch.Location = New System.Drawing.Point(139, 88)
        Me.txtGeprueft_GeprueftDurch.Name = "txtGeprueft_GeprueftDurch"
        Me.txtGeprueft_GeprueftDurch.OnlySearchColumns = New System.Collections.Generic.List(Of String)
        Me.txtGeprueft_GeprueftDurch.Size = New System.Drawing.Size(503, 21)
        Me.txtGeprueft_GeprueftDurch.TabIndex = 6
        Me.txtGeprueft_GeprueftDurch.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        Me.txtGeprueft_GeprueftDurch.VisibleColumns = New System.Collections.Generic.List(Of String)
        '
        'txtGeprueft_GeprueftInfo
        '
        Me.txtGeprueft_GeprueftInfo.AccessibleDescription = "Zusätzliche Angabe zur Prüfung."
        Me.txtGeprueft_GeprueftInfo.AccessibleName = "Geprüft (Info)"
        Me.txtGeprueft_GeprueftInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeprueft_GeprueftInfo.IsButtonVisible = False
        Me.txtGeprueft_GeprueftInfo.Location = New System.Drawing.Point(139, 113)
        Me.txtGeprueft_GeprueftInfo.MaxLength = 255
        Me.txtGeprueft_GeprueftInfo.Name = "txtGeprueft_GeprueftInfo"
        Me.txtGeprueft_GeprueftInfo.Size = New System.Drawing.Size(503, 21)
        Me.txtGeprueft_GeprueftInfo.TabIndex = 7
        Me.txtGeprueft_GeprueftInfo.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtGeprueft_GeprueftInfo.Value = ""
        '
        'txtEingabeBemerkung_Wert
        '
        Me.txtEingabeBemerkung_Wert.AccessibleDescription = "Text, der in das Bemerkungsfeld geschrieben wird."
        Me.txtEingabeBemerkung_Wert.AccessibleName = "Wert"
        Me.txtEingabeBemerkung_Wert.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEingabeBemerkung_Wert.IsButtonVisible = False
        Me.txtEingabeBemerkung_Wert.IsMultiLine = True
        Me.txtEingabeBemerkung_Wert.Location = New System.Drawing.Point(139, 63)
        Me.txtEingabeBemerkung_Wert.Name = "txtEingabeBemerkung_Wert"
        Me.txtEingabeBemerkung_Wert.Size = New System.Drawing.Size(503, 118)
        Me.txtEingabeBemerkung_Wert.TabIndex = 8
        Me.txtEingabeBemerkung_Wert.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtEingabeBemerkung_Wert.Value = ""
        '
        'txtEingabe_Fundpunkt
        '
        Me.txtEingabe_Fundpunkt.AccessibleDescription = "Der gesetzte Fundpunkt."
        Me.txtEingabe_Fundpunkt.AccessibleName = "Wert"
        Me.txtEingabe_Fundpunkt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEingabe_Fundpunkt.IsButtonVisible = False
        Me.txtEingabe_Fundpunkt.Location = New System.Drawing.Point(139, 63)
        Me.txtEingabe_Fundpunkt.Name = "txtEingabe_Fundpunkt"
        Me.txtEingabe_Fundpunkt.Size = New System.Drawing.Size(503, 21)
        Me.txtEingabe_Fundpunkt.TabIndex = 9
        Me.txtEingabe_Fundpunkt.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtEingabe_Fundpunkt.Value = ""
        '
        'cmdEingabeFundpunkt_Fundpunktverortung
        '
        Me.cmdEingabeFundpunkt_Fundpunktverortung.AccessibleDescription = "Setzt den Fundpunkt über die Fundpunktverortung."
        Me.cmdEingabeFundpunkt_Fundpunktverortung.AccessibleName = "Fundpunktverortung"
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Location = New System.Drawing.Point(139, 88)
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Name = "cmdEingabeFundpunkt_Fundpunktverortung"
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Size = New System.Drawing.Size(209, 25)
        Me.cmdEingabeFundpunkt_Fundpunktverortung.StyleController = Me.lcNewData
        Me.cmdEingabeFundpunkt_Fundpunktverortung.TabIndex = 10
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Text = "Fundpunkt&verortung"
        '
        'cmdEingabeFundpunkt_Rasterassistent
        '
        Me.cmdEingabeFundpunkt_Rasterassistent.AccessibleDescription = "Setzt den Fundpunkt über den Raster- und Koordinatenassistenten."
        Me.cmdEingabeFundpunkt_Rasterassistent.AccessibleName = "Raster- und Koordinatenassistent"
        Me.cmdEingabeFundpunkt_Rasterassistent.Location = New System.Drawing.Point(139, 117)
        Me.cmdEingabeFundpunkt_Rasterassistent.Name = "cmdEingabeFundpunkt_Rasterassistent"
        Me.cmdEingabeFundpunkt_Rasterassistent.Size = New System.Drawing.Size(209, 25)
        Me.cmdEingabeFundpunkt_Rasterassistent.StyleController = Me.lcNewData
        Me.cmdEingabeFundpunkt_Rasterassistent.TabIndex = 11
        Me.cmdEingabeFundpunkt_Rasterassistent.Text = "&Raster- und Koordinatenassistent"
        '
        'cmdEingabeFundpunkt_Code
        '
        Me.cmdEingabeFundpunkt_Code.AccessibleDescription = "Übernimmt die Koordinate aus dem Ortscode."
        Me.cmdEingabeFundpunkt_Code.AccessibleName = "Koordinate aus Code übernehmen"
        Me.cmdEingabeFundpunkt_Code.Location = New System.Drawing.Point(139, 146)
        Me.cmdEingabeFundpunkt_Code.Name = "cmdEingabeFundpunkt_Code"
        Me.cmdEingabeFundpunkt_Code.Size = New System.Drawing.Size(209, 25)
        Me.cmdEingabeFundpunkt_Code.StyleController = Me.lcNewData
        Me.cmdEingabeFundpunkt_Code.TabIndex = 12
        Me.cmdEingabeFundpunkt_Code.Text = "&Koordinate aus Code übernehmen"
        '
        'txtStatusError_Text
        '
        Me.txtStatusError_Text.AccessibleDescription = "Text zum gewählten Status."
        Me.txtStatusError_Text.AccessibleName = "Wert"
        Me.txtStatusError_Text.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStatusError_Text.IsButtonVisible = False
        Me.txtStatusError_Text.Location = New System.Drawing.Point(139, 63)
        Me.txtStatusError_Text.Name = "txtStatusError_Text"
        Me.txtStatusError_Text.Size = New System.Drawing.Size(503, 21)
        Me.txtStatusError_Text.TabIndex = 13
        Me.txtStatusError_Text.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtStatusError_Text.Value = ""
        '
        'cmdStart
        '
        Me.cmdStart.AccessibleDescription = "Startet das Ändern der Beobachtungen."
        Me.cmdStart.AccessibleName = "Verarbeitung starten"
        Me.cmdStart.Location = New System.Drawing.Point(433, 306)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(209, 25)
        Me.cmdStart.StyleController = Me.lcNewData
        Me.cmdStart.TabIndex = 14
        Me.cmdStart.Text = "Verarbeitung &starten"
        '
        'rootNewData
        '
        Me.rootNewData.GroupBordersVisible = False
        Me.rootNewData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_NewData})
        Me.rootNewData.Name = "rootNewData"
        Me.rootNewData.Size = New System.Drawing.Size(666, 353)
        Me.rootNewData.TextVisible = False
        '
        'grp_NewData
        '
        Me.grp_NewData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemField, Me.grpEingabe, Me.grpFilterTextBox, Me.grpGeprueft, Me.grpBemerkung, Me.grpFundpunkt, Me.grpStatusError, Me.leerNewData, Me.leerStart, Me.itemStart})
        Me.grp_NewData.Location = New System.Drawing.Point(0, 0)
        Me.grp_NewData.Name = "grp_NewData"
        Me.grp_NewData.Size = New System.Drawing.Size(646, 333)
        Me.grp_NewData.Text = "Änderungen festlegen"
        '
        'itemField
        '
        Me.itemField.Control = Me.cboField
        Me.itemField.Location = New System.Drawing.Point(0, 0)
        Me.itemField.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemField.MinSize = New System.Drawing.Size(54, 25)
        Me.itemField.Name = "itemField"
        Me.itemField.Size = New System.Drawing.Size(622, 25)
        Me.itemField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemField.Text = "&Feld"
        '
        'grpEingabe
        '
        Me.grpEingabe.GroupBordersVisible = False
        Me.grpEingabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEingabeWert, Me.itemEingabeSpecial})
        Me.grpEingabe.Location = New System.Drawing.Point(0, 25)
        Me.grpEingabe.Name = "grpEingabe"
        Me.grpEingabe.Size = New System.Drawing.Size(622, 54)
        Me.grpEingabe.TextVisible = False
        Me.grpEingabe.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemEingabeWert
        '
        Me.itemEingabeWert.Control = Me.txtEingabe_Wert
        Me.itemEingabeWert.Location = New System.Drawing.Point(0, 0)
        Me.itemEingabeWert.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEingabeWert.MinSize = New System.Drawing.Size(54, 25)
        Me.itemEingabeWert.Name = "itemEingabeWert"
        Me.itemEingabeWert.Size = New System.Drawing.Size(622, 25)
        Me.itemEingabeWert.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEingabeWert.Text = "&Wert"
        '
        'itemEingabeSpecial
        '
        Me.itemEingabeSpecial.Control = Me.cmdEingabe_SpecialFunction
        Me.itemEingabeSpecial.Location = New System.Drawing.Point(0, 25)
        Me.itemEingabeSpecial.MaxSize = New System.Drawing.Size(340, 29)
        Me.itemEingabeSpecial.MinSize = New System.Drawing.Size(215, 29)
        Me.itemEingabeSpecial.Name = "itemEingabeSpecial"
        Me.itemEingabeSpecial.Size = New System.Drawing.Size(622, 29)
        Me.itemEingabeSpecial.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEingabeSpecial.TextVisible = False
        Me.itemEingabeSpecial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'grpFilterTextBox
        '
        Me.grpFilterTextBox.GroupBordersVisible = False
        Me.grpFilterTextBox.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilterWert, Me.itemFilterSpecial})
        Me.grpFilterTextBox.Location = New System.Drawing.Point(0, 79)
        Me.grpFilterTextBox.Name = "grpFilterTextBox"
        Me.grpFilterTextBox.Size = New System.Drawing.Size(622, 54)
        Me.grpFilterTextBox.TextVisible = False
        Me.grpFilterTextBox.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemFilterWert
        '
        Me.itemFilterWert.Control = Me.txtFilterTextBox_Wert
        Me.itemFilterWert.Location = New System.Drawing.Point(0, 0)
        Me.itemFilterWert.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilterWert.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilterWert.Name = "itemFilterWert"
        Me.itemFilterWert.Size = New System.Drawing.Size(622, 25)
        Me.itemFilterWert.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilterWert.Text = "&Wert"
        '
        'itemFilterSpecial
        '
        Me.itemFilterSpecial.Control = Me.cmdFilterTextBox_SpecialFunction
        Me.itemFilterSpecial.Location = New System.Drawing.Point(0, 25)
        Me.itemFilterSpecial.MaxSize = New System.Drawing.Size(340, 29)
        Me.itemFilterSpecial.MinSize = New System.Drawing.Size(215, 29)
        Me.itemFilterSpecial.Name = "itemFilterSpecial"
        Me.itemFilterSpecial.Size = New System.Drawing.Size(622, 29)
        Me.itemFilterSpecial.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilterSpecial.TextVisible = False
        Me.itemFilterSpecial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'grpGeprueft
        '
        Me.grpGeprueft.GroupBordersVisible = False
        Me.grpGeprueft.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGeprueftAm, Me.itemGeprueftDurch, Me.itemGeprueftInfo})
        Me.grpGeprueft.Location = New System.Drawing.Point(0, 133)
        Me.grpGeprueft.Name = "grpGeprueft"
        Me.grpGeprueft.Size = New System.Drawing.Size(622, 75)
        Me.grpGeprueft.TextVisible = False
        Me.grpGeprueft.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemGeprueftAm
        '
        Me.itemGeprueftAm.Control = Me.txtGeprueft_GeprueftAm
        Me.itemGeprueftAm.Location = New System.Drawing.Point(0, 0)
        Me.itemGeprueftAm.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemGeprueftAm.MinSize = New System.Drawing.Size(54, 25)
        Me.itemGeprueftAm.Name = "itemGeprueftAm"
        Me.itemGeprueftAm.Size = New System.Drawing.Size(622, 25)
        Me.itemGeprueftAm.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemGeprueftAm.Text = "Geprüft &am"
        '
        'itemGeprueftDurch
        '
        Me.itemGeprueftDurch.Control = Me.txtGeprueft_GeprueftDurch
        Me.itemGeprueftDurch.Location = New System.Drawing.Point(0, 25)
        Me.itemGeprueftDurch.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemGeprueftDurch.MinSize = New System.Drawing.Size(54, 25)
        Me.itemGeprueftDurch.Name = "itemGeprueftDurch"
        Me.itemGeprueftDurch.Size = New System.Drawing.Size(622, 25)
        Me.itemGeprueftDurch.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemGeprueftDurch.Text = "Geprüft &von"
        '
        'itemGeprueftInfo
        '
        Me.itemGeprueftInfo.Control = Me.txtGeprueft_GeprueftInfo
        Me.itemGeprueftInfo.Location = New System.Drawing.Point(0, 50)
        Me.itemGeprueftInfo.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemGeprueftInfo.MinSize = New System.Drawing.Size(54, 25)
        Me.itemGeprueftInfo.Name = "itemGeprueftInfo"
        Me.itemGeprueftInfo.Size = New System.Drawing.Size(622, 25)
        Me.itemGeprueftInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemGeprueftInfo.Text = "Geprüft (&Info)"
        '
        'grpBemerkung
        '
        Me.grpBemerkung.GroupBordersVisible = False
        Me.grpBemerkung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBemerkungWert})
        Me.grpBemerkung.Location = New System.Drawing.Point(0, 208)
        Me.grpBemerkung.Name = "grpBemerkung"
        Me.grpBemerkung.Size = New System.Drawing.Size(622, 122)
        Me.grpBemerkung.TextVisible = False
        Me.grpBemerkung.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemBemerkungWert
        '
        Me.itemBemerkungWert.Control = Me.txtEingabeBemerkung_Wert
        Me.itemBemerkungWert.Location = New System.Drawing.Point(0, 0)
        Me.itemBemerkungWert.MinSize = New System.Drawing.Size(54, 40)
        Me.itemBemerkungWert.Name = "itemBemerkungWert"
        Me.itemBemerkungWert.Size = New System.Drawing.Size(622, 122)
        Me.itemBemerkungWert.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBemerkungWert.Text = "&Wert"
        '
        'grpFundpunkt
        '
        Me.grpFundpunkt.GroupBordersVisible = False
        Me.grpFundpunkt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFundpunktWert, Me.itemFundpunktVerortung, Me.itemFundpunktRaster, Me.itemFundpunktCode})
        Me.grpFundpunkt.Location = New System.Drawing.Point(0, 330)
        Me.grpFundpunkt.Name = "grpFundpunkt"
        Me.grpFundpunkt.Size = New System.Drawing.Size(622, 112)
        Me.grpFundpunkt.TextVisible = False
        Me.grpFundpunkt.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemFundpunktWert
        '
        Me.itemFundpunktWert.Control = Me.txtEingabe_Fundpunkt
        Me.itemFundpunktWert.Location = New System.Drawing.Point(0, 0)
        Me.itemFundpunktWert.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFundpunktWert.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFundpunktWert.Name = "itemFundpunktWert"
        Me.itemFundpunktWert.Size = New System.Drawing.Size(622, 25)
        Me.itemFundpunktWert.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFundpunktWert.Text = "&Wert"
        '
        'itemFundpunktVerortung
        '
        Me.itemFundpunktVerortung.Control = Me.cmdEingabeFundpunkt_Fundpunktverortung
        Me.itemFundpunktVerortung.Location = New System.Drawing.Point(0, 25)
        Me.itemFundpunktVerortung.MaxSize = New System.Drawing.Size(340, 29)
        Me.itemFundpunktVerortung.MinSize = New System.Drawing.Size(215, 29)
        Me.itemFundpunktVerortung.Name = "itemFundpunktVerortung"
        Me.itemFundpunktVerortung.Size = New System.Drawing.Size(622, 29)
        Me.itemFundpunktVerortung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFundpunktVerortung.TextVisible = False
        '
        'itemFundpunktRaster
        '
        Me.itemFundpunktRaster.Control = Me.cmdEingabeFundpunkt_Rasterassistent
        Me.itemFundpunktRaster.Location = New System.Drawing.Point(0, 54)
        Me.itemFundpunktRaster.MaxSize = New System.Drawing.Size(340, 29)
        Me.itemFundpunktRaster.MinSize = New System.Drawing.Size(215, 29)
        Me.itemFundpunktRaster.Name = "itemFundpunktRaster"
        Me.itemFundpunktRaster.Size = New System.Drawing.Size(622, 29)
        Me.itemFundpunktRaster.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFundpunktRaster.TextVisible = False
        '
        'itemFundpunktCode
        '
        Me.itemFundpunktCode.Control = Me.cmdEingabeFundpunkt_Code
        Me.itemFundpunktCode.Location = New System.Drawing.Point(0, 83)
        Me.itemFundpunktCode.MaxSize = New System.Drawing.Size(340, 29)
        Me.itemFundpunktCode.MinSize = New System.Drawing.Size(215, 29)
        Me.itemFundpunktCode.Name = "itemFundpunktCode"
        Me.itemFundpunktCode.Size = New System.Drawing.Size(622, 29)
        Me.itemFundpunktCode.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFundpunktCode.TextVisible = False
        '
        'grpStatusError
        '
        Me.grpStatusError.GroupBordersVisible = False
        Me.grpStatusError.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStatusErrorText})
        Me.grpStatusError.Location = New System.Drawing.Point(0, 442)
        Me.grpStatusError.Name = "grpStatusError"
        Me.grpStatusError.Size = New System.Drawing.Size(622, 25)
        Me.grpStatusError.TextVisible = False
        Me.grpStatusError.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemStatusErrorText
        '
        Me.itemStatusErrorText.Control = Me.txtStatusError_Text
        Me.itemStatusErrorText.Location = New System.Drawing.Point(0, 0)
        Me.itemStatusErrorText.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStatusErrorText.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStatusErrorText.Name = "itemStatusErrorText"
        Me.itemStatusErrorText.Size = New System.Drawing.Size(622, 25)
        Me.itemStatusErrorText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStatusErrorText.Text = "&Wert"
        '
        'leerNewData
        '
        Me.leerNewData.AllowHotTrack = False
        Me.leerNewData.Location = New System.Drawing.Point(0, 467)
        Me.leerNewData.Name = "leerNewData"
        Me.leerNewData.Size = New System.Drawing.Size(622, 46)
        '
        'leerStart
        '
        Me.leerStart.AllowHotTrack = False
        Me.leerStart.Location = New System.Drawing.Point(0, 513)
        Me.leerStart.Name = "leerStart"
        Me.leerStart.Size = New System.Drawing.Size(407, 29)
        '
        'itemStart
        '
        Me.itemStart.Control = Me.cmdStart
        Me.itemStart.Location = New System.Drawing.Point(407, 513)
        Me.itemStart.MaxSize = New System.Drawing.Size(215, 29)
        Me.itemStart.MinSize = New System.Drawing.Size(215, 29)
        Me.itemStart.Name = "itemStart"
        Me.itemStart.Size = New System.Drawing.Size(215, 29)
        Me.itemStart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStart.TextVisible = False
        '
        'Page_Result
        '
        Me.Page_Result.Controls.Add(Me.lcResult)
        Me.Page_Result.DescriptionText = "Starten Sie die Verarbeitung."
        Me.Page_Result.Name = "Page_Result"
        Me.Page_Result.Size = New System.Drawing.Size(666, 353)
        Me.Page_Result.Text = "Verarbeitung"
        '
        'lcResult
        '
        Me.lcResult.Controls.Add(Me.lstResults)
        Me.lcResult.Controls.Add(Me.Progress)
        Me.lcResult.Controls.Add(Me.cmdCancel)
        Me.lcResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcResult.Location = New System.Drawing.Point(0, 0)
        Me.lcResult.Name = "lcResult"
        Me.lcResult.Root = Me.rootResult
        Me.lcResult.Size = New System.Drawing.Size(666, 353)
        Me.lcResult.TabIndex = 0
        Me.lcResult.Text = "lcResult"
        '
        'lstResults
        '
        Me.lstResults.AccessibleDescription = "Meldungen der Verarbeitung."
        Me.lstResults.AccessibleName = "Ergebnis"
        Me.lstResults.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstResults.Location = New System.Drawing.Point(26, 38)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(616, 264)
        Me.lstResults.StyleController = Me.lcResult
        Me.lstResults.TabIndex = 0
        '
        'Progress
        '
        Me.Progress.AccessibleDescription = "Fortschritt der Verarbeitung."
        Me.Progress.AccessibleName = "Fortschritt"
        Me.Progress.Location = New System.Drawing.Point(26, 306)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(482, 18)
        Me.Progress.StyleController = Me.lcResult
        Me.Progress.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.AccessibleDescription = "Bricht die laufende Verarbeitung ab."
        Me.cmdCancel.AccessibleName = "Abbrechen"
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(512, 306)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(130, 25)
        Me.cmdCancel.StyleController = Me.lcResult
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Abbrechen"
        '
        'rootResult
        '
        Me.rootResult.GroupBordersVisible = False
        Me.rootResult.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Result})
        Me.rootResult.Name = "rootResult"
        Me.rootResult.Size = New System.Drawing.Size(666, 353)
        Me.rootResult.TextVisible = False
        '
        'grp_Result
        '
        Me.grp_Result.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemResults, Me.itemProgress, Me.itemCancel})
        Me.grp_Result.Location = New System.Drawing.Point(0, 0)
        Me.grp_Result.Name = "grp_Result"
        Me.grp_Result.Size = New System.Drawing.Size(646, 333)
        Me.grp_Result.Text = "Verarbeitung starten"
        '
        'itemResults
        '
        Me.itemResults.Control = Me.lstResults
        Me.itemResults.Location = New System.Drawing.Point(0, 0)
        Me.itemResults.Name = "itemResults"
        Me.itemResults.Size = New System.Drawing.Size(622, 279)
        Me.itemResults.TextVisible = False
        '
        'itemProgress
        '
        Me.itemProgress.Control = Me.Progress
        Me.itemProgress.Location = New System.Drawing.Point(0, 279)
        Me.itemProgress.MaxSize = New System.Drawing.Size(0, 29)
        Me.itemProgress.MinSize = New System.Drawing.Size(54, 29)
        Me.itemProgress.Name = "itemProgress"
        Me.itemProgress.Size = New System.Drawing.Size(486, 29)
        Me.itemProgress.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemProgress.TextVisible = False
        '
        'itemCancel
        '
        Me.itemCancel.Control = Me.cmdCancel
        Me.itemCancel.Location = New System.Drawing.Point(486, 279)
        Me.itemCancel.MaxSize = New System.Drawing.Size(136, 29)
        Me.itemCancel.MinSize = New System.Drawing.Size(136, 29)
        Me.itemCancel.Name = "itemCancel"
        Me.itemCancel.Size = New System.Drawing.Size(136, 29)
        Me.itemCancel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCancel.TextVisible = False
        '
        'frmAssiBeobachtungenEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = cErrorModul
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Beobachtungen bearbeiten"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatenquelle.ResumeLayout(False)
        CType(Me.optSelected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSelected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_NewData.ResumeLayout(False)
        CType(Me.lcNewData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcNewData.ResumeLayout(False)
        CType(Me.cboField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEingabe_Wert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilterTextBox_Wert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeprueft_GeprueftAm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeprueft_GeprueftDurch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeprueft_GeprueftInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEingabeBemerkung_Wert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEingabe_Fundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatusError_Text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootNewData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_NewData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEingabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEingabeWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEingabeSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilterTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGeprueft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeprueftAm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeprueftDurch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeprueftInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkungWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundpunktWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundpunktVerortung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundpunktRaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundpunktCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStatusError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatusErrorText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerNewData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Result.ResumeLayout(False)
        CType(Me.lcResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcResult.ResumeLayout(False)
        CType(Me.lstResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Progress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Result, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
