Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiImportWerbeo
    Inherits Standard.Controls.DevEx.frmBase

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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Standard.Controls.DevEx.WizardEx()
        Me.Page_Zugangsdaten = New DevExpress.XtraWizard.WizardPage()
        Me.lcZugangsdaten = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBenutzername = New Standard.Controls.DevEx.EingabeText()
        Me.txtPassword = New Standard.Controls.DevEx.EingabePassword()
        Me.chkStoreLoginData = New DevExpress.XtraEditors.CheckEdit()
        Me.rootZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBenutzername = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStoreLoginData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerZugangsdaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_ImportDatum = New DevExpress.XtraWizard.WizardPage()
        Me.lcImportDatum = New DevExpress.XtraLayout.LayoutControl()
        Me.txtPortal = New Standard.Controls.DevEx.Eingabe()
        Me.txtSurvey = New Standard.Controls.DevEx.Eingabe()
        Me.txtDatumStart = New Standard.Controls.DevEx.Eingabe()
        Me.txtDatumEnde = New Standard.Controls.DevEx.Eingabe()
        Me.rootImportDatum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpImportDatum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemPortal = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSurvey = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerImportDatum = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Filter = New DevExpress.XtraWizard.WizardPage()
        Me.lcFilter = New DevExpress.XtraLayout.LayoutControl()
        Me.txtHerkunft = New Standard.Controls.DevEx.FilterTextBox()
        Me.chkChangedBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOnlyCoords = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOnlyArten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOnlyProtectedArten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWriteDataToUserFields = New DevExpress.XtraEditors.CheckEdit()
        Me.rootFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOnlyCoords = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOnlyArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOnlyProtectedArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWriteDataToUserFields = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFilter = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Zugangsdaten.SuspendLayout()
        CType(Me.lcZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcZugangsdaten.SuspendLayout()
        CType(Me.txtBenutzername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStoreLoginData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBenutzername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ImportDatum.SuspendLayout()
        CType(Me.lcImportDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcImportDatum.SuspendLayout()
        CType(Me.txtPortal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootImportDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpImportDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPortal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerImportDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filter.SuspendLayout()
        CType(Me.lcFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFilter.SuspendLayout()
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnlyCoords.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnlyArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnlyProtectedArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWriteDataToUserFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOnlyCoords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOnlyArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOnlyProtectedArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWriteDataToUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Import aus dem Portal WerBeo."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Zugangsdaten)
        Me.WizardControl.Controls.Add(Me.Page_ImportDatum)
        Me.WizardControl.Controls.Add(Me.Page_Filter)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Zugangsdaten, Me.Page_ImportDatum, Me.Page_Filter})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Zugangsdaten
        '
        Me.Page_Zugangsdaten.Controls.Add(Me.lcZugangsdaten)
        Me.Page_Zugangsdaten.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal WerBeo an."
        Me.Page_Zugangsdaten.Name = "Page_Zugangsdaten"
        Me.Page_Zugangsdaten.Size = New System.Drawing.Size(600, 281)
        Me.Page_Zugangsdaten.Text = "Zugangsdaten"
        '
        'lcZugangsdaten
        '
        Me.lcZugangsdaten.Controls.Add(Me.txtBenutzername)
        Me.lcZugangsdaten.Controls.Add(Me.txtPassword)
        Me.lcZugangsdaten.Controls.Add(Me.chkStoreLoginData)
        Me.lcZugangsdaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcZugangsdaten.Location = New System.Drawing.Point(0, 0)
        Me.lcZugangsdaten.Name = "lcZugangsdaten"
        Me.lcZugangsdaten.Root = Me.rootZugangsdaten
        Me.lcZugangsdaten.Size = New System.Drawing.Size(600, 281)
        Me.lcZugangsdaten.TabIndex = 0
        Me.lcZugangsdaten.Text = "lcZugangsdaten"
        '
        'txtBenutzername
        '
        Me.txtBenutzername.AccessibleDescription = "E-Mail-Adresse, mit der Sie sich bei WerBeo anmelden."
        Me.txtBenutzername.AccessibleName = "E-Mail-Adresse"
        Me.txtBenutzername.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBenutzername.AllowedChars = ""
        Me.txtBenutzername.Location = New System.Drawing.Point(178, 38)
        Me.txtBenutzername.MaxLength = 0
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.SelectOnFocus = True
        Me.txtBenutzername.Size = New System.Drawing.Size(396, 21)
        Me.txtBenutzername.TabIndex = 0
        Me.txtBenutzername.Value = ""
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Kennwort, mit dem Sie sich bei WerBeo anmelden."
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPassword.Location = New System.Drawing.Point(178, 63)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.SelectOnFocus = True
        Me.txtPassword.Size = New System.Drawing.Size(396, 21)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Value = ""
        '
        'chkStoreLoginData
        '
        Me.chkStoreLoginData.AccessibleDescription = "Merkt sich E-Mail-Adresse und Kennwort für den nächsten Import."
        Me.chkStoreLoginData.AccessibleName = "Zugangsdaten speichern"
        Me.chkStoreLoginData.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkStoreLoginData.Location = New System.Drawing.Point(178, 88)
        Me.chkStoreLoginData.Name = "chkStoreLoginData"
        Me.chkStoreLoginData.Properties.Caption = "Zugangsdaten &speichern"
        Me.chkStoreLoginData.Size = New System.Drawing.Size(396, 20)
        Me.chkStoreLoginData.StyleController = Me.lcZugangsdaten
        Me.chkStoreLoginData.TabIndex = 2
        '
        'rootZugangsdaten
        '
        Me.rootZugangsdaten.GroupBordersVisible = False
        Me.rootZugangsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZugangsdaten})
        Me.rootZugangsdaten.Name = "rootZugangsdaten"
        Me.rootZugangsdaten.Size = New System.Drawing.Size(600, 281)
        Me.rootZugangsdaten.TextVisible = False
        '
        'grpZugangsdaten
        '
        Me.grpZugangsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBenutzername, Me.itemPassword, Me.itemStoreLoginData, Me.leerZugangsdaten})
        Me.grpZugangsdaten.Location = New System.Drawing.Point(0, 0)
        Me.grpZugangsdaten.Name = "grpZugangsdaten"
        Me.grpZugangsdaten.Size = New System.Drawing.Size(580, 261)
        Me.grpZugangsdaten.Text = "Zugangsdaten zum Portal WerBeo"
        '
        'itemBenutzername
        '
        Me.itemBenutzername.Control = Me.txtBenutzername
        Me.itemBenutzername.Location = New System.Drawing.Point(0, 0)
        Me.itemBenutzername.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBenutzername.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBenutzername.Name = "itemBenutzername"
        Me.itemBenutzername.Size = New System.Drawing.Size(556, 25)
        Me.itemBenutzername.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBenutzername.Text = "&E-Mail-Adresse"
        '
        'itemPassword
        '
        Me.itemPassword.Control = Me.txtPassword
        Me.itemPassword.Location = New System.Drawing.Point(0, 25)
        Me.itemPassword.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPassword.MinSize = New System.Drawing.Size(54, 25)
        Me.itemPassword.Name = "itemPassword"
        Me.itemPassword.Size = New System.Drawing.Size(556, 25)
        Me.itemPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPassword.Text = "&Kennwort"
        '
        'itemStoreLoginData
        '
        Me.itemStoreLoginData.Control = Me.chkStoreLoginData
        Me.itemStoreLoginData.Location = New System.Drawing.Point(0, 50)
        Me.itemStoreLoginData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStoreLoginData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStoreLoginData.Name = "itemStoreLoginData"
        Me.itemStoreLoginData.Size = New System.Drawing.Size(556, 25)
        Me.itemStoreLoginData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStoreLoginData.Text = " "
        '
        'leerZugangsdaten
        '
        Me.leerZugangsdaten.AllowHotTrack = False
        Me.leerZugangsdaten.Location = New System.Drawing.Point(0, 75)
        Me.leerZugangsdaten.Name = "leerZugangsdaten"
        Me.leerZugangsdaten.Size = New System.Drawing.Size(556, 161)
        '
        'Page_ImportDatum
        '
        Me.Page_ImportDatum.Controls.Add(Me.lcImportDatum)
        Me.Page_ImportDatum.DescriptionText = "Schränken Sie die zu importierenden Daten ein."
        Me.Page_ImportDatum.Name = "Page_ImportDatum"
        Me.Page_ImportDatum.Size = New System.Drawing.Size(600, 281)
        Me.Page_ImportDatum.Text = "Importdaten"
        '
        'lcImportDatum
        '
        Me.lcImportDatum.Controls.Add(Me.txtPortal)
        Me.lcImportDatum.Controls.Add(Me.txtSurvey)
        Me.lcImportDatum.Controls.Add(Me.txtDatumStart)
        Me.lcImportDatum.Controls.Add(Me.txtDatumEnde)
        Me.lcImportDatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcImportDatum.Location = New System.Drawing.Point(0, 0)
        Me.lcImportDatum.Name = "lcImportDatum"
        Me.lcImportDatum.Root = Me.rootImportDatum
        Me.lcImportDatum.Size = New System.Drawing.Size(600, 281)
        Me.lcImportDatum.TabIndex = 0
        Me.lcImportDatum.Text = "lcImportDatum"
        '
        'txtPortal
        '
        Me.txtPortal.AccessibleDescription = "Portal, aus dem die Beobachtungen geholt werden."
        Me.txtPortal.AccessibleName = "Portal"
        Me.txtPortal.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtPortal.AllowedChars = ""
        Me.txtPortal.Location = New System.Drawing.Point(178, 38)
        Me.txtPortal.Name = "txtPortal"
        Me.txtPortal.SelectOnFocus = True
        Me.txtPortal.Size = New System.Drawing.Size(396, 21)
        Me.txtPortal.TabIndex = 0
        Me.txtPortal.Type = Standard.Controls.DevEx.Eingabe.eType.DropDownList
        '
        'txtSurvey
        '
        Me.txtSurvey.AccessibleDescription = "Projekt des Portals, aus dem die Beobachtungen geholt werden."
        Me.txtSurvey.AccessibleName = "Projekt"
        Me.txtSurvey.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtSurvey.AllowedChars = ""
        Me.txtSurvey.Location = New System.Drawing.Point(178, 63)
        Me.txtSurvey.Name = "txtSurvey"
        Me.txtSurvey.SelectOnFocus = True
        Me.txtSurvey.Size = New System.Drawing.Size(396, 21)
        Me.txtSurvey.TabIndex = 1
        Me.txtSurvey.Type = Standard.Controls.DevEx.Eingabe.eType.DropDownList
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AccessibleDescription = "Frühestes Beobachtungsdatum, das übernommen wird."
        Me.txtDatumStart.AccessibleName = "Startdatum"
        Me.txtDatumStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumStart.AllowedChars = ""
        Me.txtDatumStart.Location = New System.Drawing.Point(178, 88)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.SelectOnFocus = True
        Me.txtDatumStart.Size = New System.Drawing.Size(396, 21)
        Me.txtDatumStart.TabIndex = 2
        Me.txtDatumStart.Type = Standard.Controls.DevEx.Eingabe.eType.Datum
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AccessibleDescription = "Spätestes Beobachtungsdatum, das übernommen wird."
        Me.txtDatumEnde.AccessibleName = "Enddatum"
        Me.txtDatumEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumEnde.AllowedChars = ""
        Me.txtDatumEnde.Location = New System.Drawing.Point(178, 113)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.SelectOnFocus = True
        Me.txtDatumEnde.Size = New System.Drawing.Size(396, 21)
        Me.txtDatumEnde.TabIndex = 3
        Me.txtDatumEnde.Type = Standard.Controls.DevEx.Eingabe.eType.Datum
        '
        'rootImportDatum
        '
        Me.rootImportDatum.GroupBordersVisible = False
        Me.rootImportDatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpImportDatum})
        Me.rootImportDatum.Name = "rootImportDatum"
        Me.rootImportDatum.Size = New System.Drawing.Size(600, 281)
        Me.rootImportDatum.TextVisible = False
        '
        'grpImportDatum
        '
        Me.grpImportDatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPortal, Me.itemSurvey, Me.itemDatumStart, Me.itemDatumEnde, Me.leerImportDatum})
        Me.grpImportDatum.Location = New System.Drawing.Point(0, 0)
        Me.grpImportDatum.Name = "grpImportDatum"
        Me.grpImportDatum.Size = New System.Drawing.Size(580, 261)
        Me.grpImportDatum.Text = "Importdaten einschränken"
        '
        'itemPortal
        '
        Me.itemPortal.Control = Me.txtPortal
        Me.itemPortal.Location = New System.Drawing.Point(0, 0)
        Me.itemPortal.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPortal.MinSize = New System.Drawing.Size(54, 25)
        Me.itemPortal.Name = "itemPortal"
        Me.itemPortal.Size = New System.Drawing.Size(556, 25)
        Me.itemPortal.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPortal.Text = "&Portal"
        '
        'itemSurvey
        '
        Me.itemSurvey.Control = Me.txtSurvey
        Me.itemSurvey.Location = New System.Drawing.Point(0, 25)
        Me.itemSurvey.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSurvey.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSurvey.Name = "itemSurvey"
        Me.itemSurvey.Size = New System.Drawing.Size(556, 25)
        Me.itemSurvey.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSurvey.Text = "Pro&jekt"
        '
        'itemDatumStart
        '
        Me.itemDatumStart.Control = Me.txtDatumStart
        Me.itemDatumStart.Location = New System.Drawing.Point(0, 50)
        Me.itemDatumStart.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDatumStart.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDatumStart.Name = "itemDatumStart"
        Me.itemDatumStart.Size = New System.Drawing.Size(556, 25)
        Me.itemDatumStart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatumStart.Text = "&Startdatum"
        '
        'itemDatumEnde
        '
        Me.itemDatumEnde.Control = Me.txtDatumEnde
        Me.itemDatumEnde.Location = New System.Drawing.Point(0, 75)
        Me.itemDatumEnde.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDatumEnde.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDatumEnde.Name = "itemDatumEnde"
        Me.itemDatumEnde.Size = New System.Drawing.Size(556, 25)
        Me.itemDatumEnde.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatumEnde.Text = "&Enddatum"
        '
        'leerImportDatum
        '
        Me.leerImportDatum.AllowHotTrack = False
        Me.leerImportDatum.Location = New System.Drawing.Point(0, 100)
        Me.leerImportDatum.Name = "leerImportDatum"
        Me.leerImportDatum.Size = New System.Drawing.Size(556, 136)
        '
        'Page_Filter
        '
        Me.Page_Filter.Controls.Add(Me.lcFilter)
        Me.Page_Filter.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Me.Page_Filter.Name = "Page_Filter"
        Me.Page_Filter.Size = New System.Drawing.Size(600, 281)
        Me.Page_Filter.Text = "Weitere Optionen"
        '
        'lcFilter
        '
        Me.lcFilter.Controls.Add(Me.txtHerkunft)
        Me.lcFilter.Controls.Add(Me.chkChangedBeobachtungen)
        Me.lcFilter.Controls.Add(Me.chkOnlyCoords)
        Me.lcFilter.Controls.Add(Me.chkOnlyArten)
        Me.lcFilter.Controls.Add(Me.chkOnlyProtectedArten)
        Me.lcFilter.Controls.Add(Me.chkWriteDataToUserFields)
        Me.lcFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFilter.Location = New System.Drawing.Point(0, 0)
        Me.lcFilter.Name = "lcFilter"
        Me.lcFilter.Root = Me.rootFilter
        Me.lcFilter.Size = New System.Drawing.Size(600, 281)
        Me.lcFilter.TabIndex = 0
        Me.lcFilter.Text = "lcFilter"
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft, der die importierten Daten zugeordnet werden."
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtHerkunft.Location = New System.Drawing.Point(178, 38)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(396, 21)
        Me.txtHerkunft.TabIndex = 0
        Me.txtHerkunft.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'chkChangedBeobachtungen
        '
        Me.chkChangedBeobachtungen.AccessibleDescription = "Übernimmt auch Beobachtungen, die im Portal geändert wurden."
        Me.chkChangedBeobachtungen.AccessibleName = "Geänderte Beobachtungen übernehmen"
        Me.chkChangedBeobachtungen.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkChangedBeobachtungen.Location = New System.Drawing.Point(26, 63)
        Me.chkChangedBeobachtungen.Name = "chkChangedBeobachtungen"
        Me.chkChangedBeobachtungen.Properties.Caption = "&Geänderte Beobachtungen übernehmen"
        Me.chkChangedBeobachtungen.Size = New System.Drawing.Size(548, 20)
        Me.chkChangedBeobachtungen.StyleController = Me.lcFilter
        Me.chkChangedBeobachtungen.TabIndex = 1
        '
        'chkOnlyCoords
        '
        Me.chkOnlyCoords.AccessibleDescription = "Übernimmt nur Beobachtungen, die Koordinaten tragen."
        Me.chkOnlyCoords.AccessibleName = "Nur Beobachtungen mit Koordinaten"
        Me.chkOnlyCoords.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkOnlyCoords.Location = New System.Drawing.Point(26, 88)
        Me.chkOnlyCoords.Name = "chkOnlyCoords"
        Me.chkOnlyCoords.Properties.Caption = "Nur Beobachtungen mit &Koordinaten importieren"
        Me.chkOnlyCoords.Size = New System.Drawing.Size(548, 20)
        Me.chkOnlyCoords.StyleController = Me.lcFilter
        Me.chkOnlyCoords.TabIndex = 2
        '
        'chkOnlyArten
        '
        Me.chkOnlyArten.AccessibleDescription = "Übernimmt nur Beobachtungen mit gültiger Artenzuordnung."
        Me.chkOnlyArten.AccessibleName = "Nur Beobachtungen mit gültiger Artenzuordnung"
        Me.chkOnlyArten.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkOnlyArten.Location = New System.Drawing.Point(26, 113)
        Me.chkOnlyArten.Name = "chkOnlyArten"
        Me.chkOnlyArten.Properties.Caption = "Nur Beobachtungen mit gültiger &Artenzordnung importieren"
        Me.chkOnlyArten.Size = New System.Drawing.Size(548, 20)
        Me.chkOnlyArten.StyleController = Me.lcFilter
        Me.chkOnlyArten.TabIndex = 3
        '
        'chkOnlyProtectedArten
        '
        Me.chkOnlyProtectedArten.AccessibleDescription = "Übernimmt nur Beobachtungen geschützter Arten."
        Me.chkOnlyProtectedArten.AccessibleName = "Nur Beobachtungen mit geschützten Arten"
        Me.chkOnlyProtectedArten.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkOnlyProtectedArten.Location = New System.Drawing.Point(26, 138)
        Me.chkOnlyProtectedArten.Name = "chkOnlyProtectedArten"
        Me.chkOnlyProtectedArten.Properties.Caption = "Nur Beobachtungen mit ges&chützten Arten importieren"
        Me.chkOnlyProtectedArten.Size = New System.Drawing.Size(548, 20)
        Me.chkOnlyProtectedArten.StyleController = Me.lcFilter
        Me.chkOnlyProtectedArten.TabIndex = 4
        '
        'chkWriteDataToUserFields
        '
        Me.chkWriteDataToUserFields.AccessibleDescription = "Legt weitere Portalangaben in einzelnen Zusatzfeldern ab."
        Me.chkWriteDataToUserFields.AccessibleName = "Weitere Daten in Zusatzfelder übernehmen"
        Me.chkWriteDataToUserFields.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkWriteDataToUserFields.Location = New System.Drawing.Point(26, 163)
        Me.chkWriteDataToUserFields.Name = "chkWriteDataToUserFields"
        Me.chkWriteDataToUserFields.Properties.Caption = "&Weitere Daten in einzelne Zusatzfelder übernehmen"
        Me.chkWriteDataToUserFields.Size = New System.Drawing.Size(548, 20)
        Me.chkWriteDataToUserFields.StyleController = Me.lcFilter
        Me.chkWriteDataToUserFields.TabIndex = 5
        '
        'rootFilter
        '
        Me.rootFilter.GroupBordersVisible = False
        Me.rootFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFilter})
        Me.rootFilter.Name = "rootFilter"
        Me.rootFilter.Size = New System.Drawing.Size(600, 281)
        Me.rootFilter.TextVisible = False
        '
        'grpFilter
        '
        Me.grpFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemHerkunft, Me.itemChangedBeobachtungen, Me.itemOnlyCoords, Me.itemOnlyArten, Me.itemOnlyProtectedArten, Me.itemWriteDataToUserFields, Me.leerFilter})
        Me.grpFilter.Location = New System.Drawing.Point(0, 0)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(580, 261)
        Me.grpFilter.Text = "Weitere Importoptionen"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 0)
        Me.itemHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(556, 25)
        Me.itemHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHerkunft.Text = "&Herkunft"
        '
        'itemChangedBeobachtungen
        '
        Me.itemChangedBeobachtungen.Control = Me.chkChangedBeobachtungen
        Me.itemChangedBeobachtungen.Location = New System.Drawing.Point(0, 25)
        Me.itemChangedBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedBeobachtungen.Name = "itemChangedBeobachtungen"
        Me.itemChangedBeobachtungen.Size = New System.Drawing.Size(556, 25)
        Me.itemChangedBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedBeobachtungen.TextVisible = False
        '
        'itemOnlyCoords
        '
        Me.itemOnlyCoords.Control = Me.chkOnlyCoords
        Me.itemOnlyCoords.Location = New System.Drawing.Point(0, 50)
        Me.itemOnlyCoords.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOnlyCoords.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOnlyCoords.Name = "itemOnlyCoords"
        Me.itemOnlyCoords.Size = New System.Drawing.Size(556, 25)
        Me.itemOnlyCoords.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOnlyCoords.TextVisible = False
        '
        'itemOnlyArten
        '
        Me.itemOnlyArten.Control = Me.chkOnlyArten
        Me.itemOnlyArten.Location = New System.Drawing.Point(0, 75)
        Me.itemOnlyArten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOnlyArten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOnlyArten.Name = "itemOnlyArten"
        Me.itemOnlyArten.Size = New System.Drawing.Size(556, 25)
        Me.itemOnlyArten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOnlyArten.TextVisible = False
        '
        'itemOnlyProtectedArten
        '
        Me.itemOnlyProtectedArten.Control = Me.chkOnlyProtectedArten
        Me.itemOnlyProtectedArten.Location = New System.Drawing.Point(0, 100)
        Me.itemOnlyProtectedArten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOnlyProtectedArten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOnlyProtectedArten.Name = "itemOnlyProtectedArten"
        Me.itemOnlyProtectedArten.Size = New System.Drawing.Size(556, 25)
        Me.itemOnlyProtectedArten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOnlyProtectedArten.TextVisible = False
        '
        'itemWriteDataToUserFields
        '
        Me.itemWriteDataToUserFields.Control = Me.chkWriteDataToUserFields
        Me.itemWriteDataToUserFields.Location = New System.Drawing.Point(0, 125)
        Me.itemWriteDataToUserFields.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWriteDataToUserFields.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWriteDataToUserFields.Name = "itemWriteDataToUserFields"
        Me.itemWriteDataToUserFields.Size = New System.Drawing.Size(556, 25)
        Me.itemWriteDataToUserFields.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWriteDataToUserFields.TextVisible = False
        '
        'leerFilter
        '
        Me.leerFilter.AllowHotTrack = False
        Me.leerFilter.Location = New System.Drawing.Point(0, 150)
        Me.leerFilter.Name = "leerFilter"
        Me.leerFilter.Size = New System.Drawing.Size(556, 86)
        '
        'frmAssiImportWerbeo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportWerbeo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import aus dem Portal WerBeo"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Zugangsdaten.ResumeLayout(False)
        CType(Me.lcZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcZugangsdaten.ResumeLayout(False)
        CType(Me.txtBenutzername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStoreLoginData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBenutzername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ImportDatum.ResumeLayout(False)
        CType(Me.lcImportDatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcImportDatum.ResumeLayout(False)
        CType(Me.txtPortal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootImportDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpImportDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPortal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerImportDatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filter.ResumeLayout(False)
        CType(Me.lcFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFilter.ResumeLayout(False)
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnlyCoords.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnlyArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnlyProtectedArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWriteDataToUserFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOnlyCoords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOnlyArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOnlyProtectedArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWriteDataToUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Zugangsdaten As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcZugangsdaten As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBenutzername As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As Standard.Controls.DevEx.EingabePassword
    Friend WithEvents chkStoreLoginData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootZugangsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZugangsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBenutzername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoreLoginData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerZugangsdaten As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_ImportDatum As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcImportDatum As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtPortal As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtSurvey As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtDatumStart As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtDatumEnde As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootImportDatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpImportDatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemPortal As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSurvey As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerImportDatum As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Filter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtHerkunft As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents chkChangedBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyCoords As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyProtectedArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWriteDataToUserFields As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemChangedBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyCoords As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyProtectedArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWriteDataToUserFields As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFilter As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
