Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiImportArtenfinder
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        WizardControl = New Standard.Controls.DevEx.WizardEx()
        Page_Zugangsdaten = New DevExpress.XtraWizard.WizardPage()
        lcZugangsdaten = New DevExpress.XtraLayout.LayoutControl()
        txtBenutzername = New Standard.Controls.DevEx.EingabeText()
        txtPassword = New Standard.Controls.DevEx.EingabePassword()
        chkStoreLoginData = New DevExpress.XtraEditors.CheckEdit()
        rootZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        grpZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBenutzername = New DevExpress.XtraLayout.LayoutControlItem()
        itemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        itemStoreLoginData = New DevExpress.XtraLayout.LayoutControlItem()
        leerZugangsdaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_ImportDatum = New DevExpress.XtraWizard.WizardPage()
        lcImportDatum = New DevExpress.XtraLayout.LayoutControl()
        txtDatumStart = New Standard.Controls.DevEx.Eingabe()
        txtDatumEnde = New Standard.Controls.DevEx.Eingabe()
        cboBundesland = New Standard.GIS.Controls.DevEx.Combo_Bundesland()
        cboArtentyp = New Standard.Controls.DevEx.Eingabe()
        rootImportDatum = New DevExpress.XtraLayout.LayoutControlGroup()
        grpImportDatum = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
        itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
        itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtentyp = New DevExpress.XtraLayout.LayoutControlItem()
        leerImportDatum = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Filter = New DevExpress.XtraWizard.WizardPage()
        lcFilter = New DevExpress.XtraLayout.LayoutControl()
        txtHerkunft = New Standard.Controls.DevEx.FilterTextBox()
        chkChangedBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        chkOnlyCoords = New DevExpress.XtraEditors.CheckEdit()
        chkOnlyArten = New DevExpress.XtraEditors.CheckEdit()
        chkOnlyProtectedArten = New DevExpress.XtraEditors.CheckEdit()
        rootFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        grpFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        itemChangedBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        itemOnlyCoords = New DevExpress.XtraLayout.LayoutControlItem()
        itemOnlyArten = New DevExpress.XtraLayout.LayoutControlItem()
        itemOnlyProtectedArten = New DevExpress.XtraLayout.LayoutControlItem()
        leerFilter = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Zugangsdaten.SuspendLayout()
        CType(lcZugangsdaten, ComponentModel.ISupportInitialize).BeginInit()
        lcZugangsdaten.SuspendLayout()
        CType(txtBenutzername, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPassword, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkStoreLoginData.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootZugangsdaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpZugangsdaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBenutzername, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPassword, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStoreLoginData, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerZugangsdaten, ComponentModel.ISupportInitialize).BeginInit()
        Page_ImportDatum.SuspendLayout()
        CType(lcImportDatum, ComponentModel.ISupportInitialize).BeginInit()
        lcImportDatum.SuspendLayout()
        CType(txtDatumStart, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumEnde, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboArtentyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootImportDatum, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpImportDatum, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumStart, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumEnde, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBundesland, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtentyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerImportDatum, ComponentModel.ISupportInitialize).BeginInit()
        Page_Filter.SuspendLayout()
        CType(lcFilter, ComponentModel.ISupportInitialize).BeginInit()
        lcFilter.SuspendLayout()
        CType(txtHerkunft, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkChangedBeobachtungen.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOnlyCoords.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOnlyArten.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOnlyProtectedArten.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootFilter, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpFilter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHerkunft, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemChangedBeobachtungen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOnlyCoords, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOnlyArten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOnlyProtectedArten, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerFilter, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent für den Import aus dem Portal artenfinder.net."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_Zugangsdaten)
        WizardControl.Controls.Add(Page_ImportDatum)
        WizardControl.Controls.Add(Page_Filter)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Zugangsdaten, Page_ImportDatum, Page_Filter})
        WizardControl.Size = New Size(634, 448)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Zugangsdaten
        ' 
        Page_Zugangsdaten.Controls.Add(lcZugangsdaten)
        Page_Zugangsdaten.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal artenfinder.net an."
        Page_Zugangsdaten.Name = "Page_Zugangsdaten"
        Page_Zugangsdaten.Size = New Size(600, 281)
        Page_Zugangsdaten.Text = "Zugangsdaten"
        ' 
        ' lcZugangsdaten
        ' 
        lcZugangsdaten.Controls.Add(txtBenutzername)
        lcZugangsdaten.Controls.Add(txtPassword)
        lcZugangsdaten.Controls.Add(chkStoreLoginData)
        lcZugangsdaten.Dock = DockStyle.Fill
        lcZugangsdaten.Location = New Point(0, 0)
        lcZugangsdaten.Name = "lcZugangsdaten"
        lcZugangsdaten.Root = rootZugangsdaten
        lcZugangsdaten.Size = New Size(600, 281)
        lcZugangsdaten.TabIndex = 0
        lcZugangsdaten.Text = "lcZugangsdaten"
        ' 
        ' txtBenutzername
        ' 
        txtBenutzername.AccessibleDescription = "Benutzername, mit dem Sie sich bei artenfinder.net anmelden."
        txtBenutzername.AccessibleName = "Benutzername"
        txtBenutzername.AccessibleRole = AccessibleRole.Text
        txtBenutzername.AllowedChars = ""
        txtBenutzername.Location = New Point(178, 38)
        txtBenutzername.MaxLength = 0
        txtBenutzername.Name = "txtBenutzername"
        txtBenutzername.SelectOnFocus = True
        txtBenutzername.Size = New Size(396, 21)
        txtBenutzername.TabIndex = 0
        txtBenutzername.Value = ""
        ' 
        ' txtPassword
        ' 
        txtPassword.AccessibleDescription = "Kennwort, mit dem Sie sich bei artenfinder.net anmelden."
        txtPassword.AccessibleName = "Kennwort"
        txtPassword.AccessibleRole = AccessibleRole.Text
        txtPassword.Location = New Point(178, 63)
        txtPassword.MaxLength = 0
        txtPassword.Name = "txtPassword"
        txtPassword.SelectOnFocus = True
        txtPassword.Size = New Size(396, 21)
        txtPassword.TabIndex = 1
        txtPassword.Value = ""
        ' 
        ' chkStoreLoginData
        ' 
        chkStoreLoginData.AccessibleDescription = "Merkt sich Benutzername und Kennwort für den nächsten Import."
        chkStoreLoginData.AccessibleName = "Zugangsdaten speichern"
        chkStoreLoginData.AccessibleRole = AccessibleRole.CheckButton
        chkStoreLoginData.Location = New Point(178, 88)
        chkStoreLoginData.Name = "chkStoreLoginData"
        chkStoreLoginData.Properties.Caption = "Zugangsdaten &speichern"
        chkStoreLoginData.Size = New Size(396, 20)
        chkStoreLoginData.StyleController = lcZugangsdaten
        chkStoreLoginData.TabIndex = 2
        ' 
        ' rootZugangsdaten
        ' 
        rootZugangsdaten.GroupBordersVisible = False
        rootZugangsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpZugangsdaten})
        rootZugangsdaten.Name = "rootZugangsdaten"
        rootZugangsdaten.Size = New Size(600, 281)
        rootZugangsdaten.TextVisible = False
        ' 
        ' grpZugangsdaten
        ' 
        grpZugangsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBenutzername, itemPassword, itemStoreLoginData, leerZugangsdaten})
        grpZugangsdaten.Location = New Point(0, 0)
        grpZugangsdaten.Name = "grpZugangsdaten"
        grpZugangsdaten.Size = New Size(580, 261)
        grpZugangsdaten.Text = "Zugangsdaten zum Portal artenfinder.net"
        ' 
        ' itemBenutzername
        ' 
        itemBenutzername.Control = txtBenutzername
        itemBenutzername.Location = New Point(0, 0)
        itemBenutzername.MaxSize = New Size(0, 25)
        itemBenutzername.MinSize = New Size(54, 25)
        itemBenutzername.Name = "itemBenutzername"
        itemBenutzername.Size = New Size(556, 25)
        itemBenutzername.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemBenutzername.Text = "&Benutzername"
        ' 
        ' itemPassword
        ' 
        itemPassword.Control = txtPassword
        itemPassword.Location = New Point(0, 25)
        itemPassword.MaxSize = New Size(0, 25)
        itemPassword.MinSize = New Size(54, 25)
        itemPassword.Name = "itemPassword"
        itemPassword.Size = New Size(556, 25)
        itemPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemPassword.Text = "&Kennwort"
        ' 
        ' itemStoreLoginData
        ' 
        itemStoreLoginData.Control = chkStoreLoginData
        itemStoreLoginData.Location = New Point(0, 50)
        itemStoreLoginData.MaxSize = New Size(0, 25)
        itemStoreLoginData.MinSize = New Size(54, 25)
        itemStoreLoginData.Name = "itemStoreLoginData"
        itemStoreLoginData.Size = New Size(556, 25)
        itemStoreLoginData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemStoreLoginData.Text = " "
        ' 
        ' leerZugangsdaten
        ' 
        leerZugangsdaten.AllowHotTrack = False
        leerZugangsdaten.Location = New Point(0, 75)
        leerZugangsdaten.Name = "leerZugangsdaten"
        leerZugangsdaten.Size = New Size(556, 161)
        ' 
        ' Page_ImportDatum
        ' 
        Page_ImportDatum.Controls.Add(lcImportDatum)
        Page_ImportDatum.DescriptionText = "Schränken Sie die zu importierenden Daten ein. Maßgebend für Start- und Enddatum i" & "st das Datum der Beobachtung."
        Page_ImportDatum.Name = "Page_ImportDatum"
        Page_ImportDatum.Size = New Size(600, 281)
        Page_ImportDatum.Text = "Importdaten"
        ' 
        ' lcImportDatum
        ' 
        lcImportDatum.Controls.Add(txtDatumStart)
        lcImportDatum.Controls.Add(txtDatumEnde)
        lcImportDatum.Controls.Add(cboBundesland)
        lcImportDatum.Controls.Add(cboArtentyp)
        lcImportDatum.Dock = DockStyle.Fill
        lcImportDatum.Location = New Point(0, 0)
        lcImportDatum.Name = "lcImportDatum"
        lcImportDatum.Root = rootImportDatum
        lcImportDatum.Size = New Size(600, 281)
        lcImportDatum.TabIndex = 0
        lcImportDatum.Text = "lcImportDatum"
        ' 
        ' txtDatumStart
        ' 
        txtDatumStart.AccessibleDescription = "Frühestes Beobachtungsdatum, das übernommen wird."
        txtDatumStart.AccessibleName = "Startdatum"
        txtDatumStart.AccessibleRole = AccessibleRole.Text
        txtDatumStart.AllowedChars = ""
        txtDatumStart.Location = New Point(178, 38)
        txtDatumStart.Name = "txtDatumStart"
        txtDatumStart.SelectOnFocus = True
        txtDatumStart.Size = New Size(396, 21)
        txtDatumStart.TabIndex = 0
        txtDatumStart.Type = Standard.Controls.DevEx.Eingabe.eType.Datum
        ' 
        ' txtDatumEnde
        ' 
        txtDatumEnde.AccessibleDescription = "Spätestes Beobachtungsdatum, das übernommen wird."
        txtDatumEnde.AccessibleName = "Enddatum"
        txtDatumEnde.AccessibleRole = AccessibleRole.Text
        txtDatumEnde.AllowedChars = ""
        txtDatumEnde.Location = New Point(178, 63)
        txtDatumEnde.Name = "txtDatumEnde"
        txtDatumEnde.SelectOnFocus = True
        txtDatumEnde.Size = New Size(396, 21)
        txtDatumEnde.TabIndex = 1
        txtDatumEnde.Type = Standard.Controls.DevEx.Eingabe.eType.Datum
        ' 
        ' cboBundesland
        ' 
        cboBundesland.AccessibleDescription = "Bundesland, auf das der Import eingeschränkt wird."
        cboBundesland.AccessibleName = "Bundesland"
        cboBundesland.AccessibleRole = AccessibleRole.ComboBox
        cboBundesland.IsLabelVisible = False
        cboBundesland.Location = New Point(178, 88)
        cboBundesland.Name = "cboBundesland"
        cboBundesland.Size = New Size(396, 21)
        cboBundesland.TabIndex = 2
        ' 
        ' cboArtentyp
        ' 
        cboArtentyp.AccessibleDescription = "Artenbereich, auf den der Import eingeschränkt wird."
        cboArtentyp.AccessibleName = "Artenbereich"
        cboArtentyp.AccessibleRole = AccessibleRole.ComboBox
        cboArtentyp.AllowedChars = ""
        cboArtentyp.Location = New Point(178, 113)
        cboArtentyp.Name = "cboArtentyp"
        cboArtentyp.SelectOnFocus = True
        cboArtentyp.Size = New Size(396, 21)
        cboArtentyp.TabIndex = 3
        cboArtentyp.Type = Standard.Controls.DevEx.Eingabe.eType.DropDownList
        ' 
        ' rootImportDatum
        ' 
        rootImportDatum.GroupBordersVisible = False
        rootImportDatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpImportDatum})
        rootImportDatum.Name = "rootImportDatum"
        rootImportDatum.Size = New Size(600, 281)
        rootImportDatum.TextVisible = False
        ' 
        ' grpImportDatum
        ' 
        grpImportDatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDatumStart, itemDatumEnde, itemBundesland, itemArtentyp, leerImportDatum})
        grpImportDatum.Location = New Point(0, 0)
        grpImportDatum.Name = "grpImportDatum"
        grpImportDatum.Size = New Size(580, 261)
        grpImportDatum.Text = "Importdaten einschränken"
        ' 
        ' itemDatumStart
        ' 
        itemDatumStart.Control = txtDatumStart
        itemDatumStart.Location = New Point(0, 0)
        itemDatumStart.MaxSize = New Size(0, 25)
        itemDatumStart.MinSize = New Size(54, 25)
        itemDatumStart.Name = "itemDatumStart"
        itemDatumStart.Size = New Size(556, 25)
        itemDatumStart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDatumStart.Text = "&Startdatum"
        ' 
        ' itemDatumEnde
        ' 
        itemDatumEnde.Control = txtDatumEnde
        itemDatumEnde.Location = New Point(0, 25)
        itemDatumEnde.MaxSize = New Size(0, 25)
        itemDatumEnde.MinSize = New Size(54, 25)
        itemDatumEnde.Name = "itemDatumEnde"
        itemDatumEnde.Size = New Size(556, 25)
        itemDatumEnde.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDatumEnde.Text = "&Enddatum"
        ' 
        ' itemBundesland
        ' 
        itemBundesland.Control = cboBundesland
        itemBundesland.Location = New Point(0, 50)
        itemBundesland.MaxSize = New Size(0, 25)
        itemBundesland.MinSize = New Size(54, 25)
        itemBundesland.Name = "itemBundesland"
        itemBundesland.Size = New Size(556, 25)
        itemBundesland.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemBundesland.Text = "B&undesland"
        ' 
        ' itemArtentyp
        ' 
        itemArtentyp.Control = cboArtentyp
        itemArtentyp.Location = New Point(0, 75)
        itemArtentyp.MaxSize = New Size(0, 25)
        itemArtentyp.MinSize = New Size(54, 25)
        itemArtentyp.Name = "itemArtentyp"
        itemArtentyp.Size = New Size(556, 25)
        itemArtentyp.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemArtentyp.Text = "&Artenbereich"
        ' 
        ' leerImportDatum
        ' 
        leerImportDatum.AllowHotTrack = False
        leerImportDatum.Location = New Point(0, 100)
        leerImportDatum.Name = "leerImportDatum"
        leerImportDatum.Size = New Size(556, 136)
        ' 
        ' Page_Filter
        ' 
        Page_Filter.Controls.Add(lcFilter)
        Page_Filter.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Page_Filter.Name = "Page_Filter"
        Page_Filter.Size = New Size(600, 281)
        Page_Filter.Text = "Weitere Optionen"
        ' 
        ' lcFilter
        ' 
        lcFilter.Controls.Add(txtHerkunft)
        lcFilter.Controls.Add(chkChangedBeobachtungen)
        lcFilter.Controls.Add(chkOnlyCoords)
        lcFilter.Controls.Add(chkOnlyArten)
        lcFilter.Controls.Add(chkOnlyProtectedArten)
        lcFilter.Dock = DockStyle.Fill
        lcFilter.Location = New Point(0, 0)
        lcFilter.Name = "lcFilter"
        lcFilter.Root = rootFilter
        lcFilter.Size = New Size(600, 281)
        lcFilter.TabIndex = 0
        lcFilter.Text = "lcFilter"
        ' 
        ' txtHerkunft
        ' 
        txtHerkunft.AccessibleDescription = "Herkunft, der die importierten Daten zugeordnet werden."
        txtHerkunft.AccessibleName = "Herkunft"
        txtHerkunft.AccessibleRole = AccessibleRole.ComboBox
        txtHerkunft.Location = New Point(178, 38)
        txtHerkunft.Name = "txtHerkunft"
        txtHerkunft.SelectOnFocus = True
        txtHerkunft.Size = New Size(396, 21)
        txtHerkunft.TabIndex = 0
        txtHerkunft.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        ' 
        ' chkChangedBeobachtungen
        ' 
        chkChangedBeobachtungen.AccessibleDescription = "Übernimmt auch Beobachtungen, die im Portal geändert wurden."
        chkChangedBeobachtungen.AccessibleName = "Geänderte Beobachtungen übernehmen"
        chkChangedBeobachtungen.AccessibleRole = AccessibleRole.CheckButton
        chkChangedBeobachtungen.Location = New Point(26, 63)
        chkChangedBeobachtungen.Name = "chkChangedBeobachtungen"
        chkChangedBeobachtungen.Properties.Caption = "&Geänderte Beobachtungen übernehmen"
        chkChangedBeobachtungen.Size = New Size(548, 20)
        chkChangedBeobachtungen.StyleController = lcFilter
        chkChangedBeobachtungen.TabIndex = 1
        ' 
        ' chkOnlyCoords
        ' 
        chkOnlyCoords.AccessibleDescription = "Übernimmt nur Beobachtungen, die Koordinaten tragen."
        chkOnlyCoords.AccessibleName = "Nur Beobachtungen mit Koordinaten"
        chkOnlyCoords.AccessibleRole = AccessibleRole.CheckButton
        chkOnlyCoords.Location = New Point(26, 88)
        chkOnlyCoords.Name = "chkOnlyCoords"
        chkOnlyCoords.Properties.Caption = "Nur Beobachtungen mit &Koordinaten importieren"
        chkOnlyCoords.Size = New Size(548, 20)
        chkOnlyCoords.StyleController = lcFilter
        chkOnlyCoords.TabIndex = 2
        ' 
        ' chkOnlyArten
        ' 
        chkOnlyArten.AccessibleDescription = "Übernimmt nur Beobachtungen mit gültiger Artenzuordnung."
        chkOnlyArten.AccessibleName = "Nur Beobachtungen mit gültiger Artenzuordnung"
        chkOnlyArten.AccessibleRole = AccessibleRole.CheckButton
        chkOnlyArten.Location = New Point(26, 113)
        chkOnlyArten.Name = "chkOnlyArten"
        chkOnlyArten.Properties.Caption = "Nur Beobachtungen mit gültiger &Artenzordnung importieren"
        chkOnlyArten.Size = New Size(548, 20)
        chkOnlyArten.StyleController = lcFilter
        chkOnlyArten.TabIndex = 3
        ' 
        ' chkOnlyProtectedArten
        ' 
        chkOnlyProtectedArten.AccessibleDescription = "Übernimmt nur Beobachtungen geschützter Arten."
        chkOnlyProtectedArten.AccessibleName = "Nur Beobachtungen mit geschützten Arten"
        chkOnlyProtectedArten.AccessibleRole = AccessibleRole.CheckButton
        chkOnlyProtectedArten.Location = New Point(26, 138)
        chkOnlyProtectedArten.Name = "chkOnlyProtectedArten"
        chkOnlyProtectedArten.Properties.Caption = "Nur Beobachtungen mit ges&chützten Arten importieren"
        chkOnlyProtectedArten.Size = New Size(548, 20)
        chkOnlyProtectedArten.StyleController = lcFilter
        chkOnlyProtectedArten.TabIndex = 4
        ' 
        ' rootFilter
        ' 
        rootFilter.GroupBordersVisible = False
        rootFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpFilter})
        rootFilter.Name = "rootFilter"
        rootFilter.Size = New Size(600, 281)
        rootFilter.TextVisible = False
        ' 
        ' grpFilter
        ' 
        grpFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemHerkunft, itemChangedBeobachtungen, itemOnlyCoords, itemOnlyArten, itemOnlyProtectedArten, leerFilter})
        grpFilter.Location = New Point(0, 0)
        grpFilter.Name = "grpFilter"
        grpFilter.Size = New Size(580, 261)
        grpFilter.Text = "Weitere Importoptionen"
        ' 
        ' itemHerkunft
        ' 
        itemHerkunft.Control = txtHerkunft
        itemHerkunft.Location = New Point(0, 0)
        itemHerkunft.MaxSize = New Size(0, 25)
        itemHerkunft.MinSize = New Size(54, 25)
        itemHerkunft.Name = "itemHerkunft"
        itemHerkunft.Size = New Size(556, 25)
        itemHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemHerkunft.Text = "&Herkunft"
        ' 
        ' itemChangedBeobachtungen
        ' 
        itemChangedBeobachtungen.Control = chkChangedBeobachtungen
        itemChangedBeobachtungen.Location = New Point(0, 25)
        itemChangedBeobachtungen.MaxSize = New Size(0, 25)
        itemChangedBeobachtungen.MinSize = New Size(54, 25)
        itemChangedBeobachtungen.Name = "itemChangedBeobachtungen"
        itemChangedBeobachtungen.Size = New Size(556, 25)
        itemChangedBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemChangedBeobachtungen.TextVisible = False
        ' 
        ' itemOnlyCoords
        ' 
        itemOnlyCoords.Control = chkOnlyCoords
        itemOnlyCoords.Location = New Point(0, 50)
        itemOnlyCoords.MaxSize = New Size(0, 25)
        itemOnlyCoords.MinSize = New Size(54, 25)
        itemOnlyCoords.Name = "itemOnlyCoords"
        itemOnlyCoords.Size = New Size(556, 25)
        itemOnlyCoords.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemOnlyCoords.TextVisible = False
        ' 
        ' itemOnlyArten
        ' 
        itemOnlyArten.Control = chkOnlyArten
        itemOnlyArten.Location = New Point(0, 75)
        itemOnlyArten.MaxSize = New Size(0, 25)
        itemOnlyArten.MinSize = New Size(54, 25)
        itemOnlyArten.Name = "itemOnlyArten"
        itemOnlyArten.Size = New Size(556, 25)
        itemOnlyArten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemOnlyArten.TextVisible = False
        ' 
        ' itemOnlyProtectedArten
        ' 
        itemOnlyProtectedArten.Control = chkOnlyProtectedArten
        itemOnlyProtectedArten.Location = New Point(0, 100)
        itemOnlyProtectedArten.MaxSize = New Size(0, 25)
        itemOnlyProtectedArten.MinSize = New Size(54, 25)
        itemOnlyProtectedArten.Name = "itemOnlyProtectedArten"
        itemOnlyProtectedArten.Size = New Size(556, 25)
        itemOnlyProtectedArten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemOnlyProtectedArten.TextVisible = False
        ' 
        ' leerFilter
        ' 
        leerFilter.AllowHotTrack = False
        leerFilter.Location = New Point(0, 125)
        leerFilter.Name = "leerFilter"
        leerFilter.Size = New Size(556, 111)
        ' 
        ' frmAssiImportArtenfinder
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 448)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiImportArtenfinder"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Import aus dem Portal artenfinder.net"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_Zugangsdaten.ResumeLayout(False)
        CType(lcZugangsdaten, ComponentModel.ISupportInitialize).EndInit()
        lcZugangsdaten.ResumeLayout(False)
        CType(txtBenutzername, ComponentModel.ISupportInitialize).EndInit()
        CType(txtPassword, ComponentModel.ISupportInitialize).EndInit()
        CType(chkStoreLoginData.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootZugangsdaten, ComponentModel.ISupportInitialize).EndInit()
        CType(grpZugangsdaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBenutzername, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPassword, ComponentModel.ISupportInitialize).EndInit()
        CType(itemStoreLoginData, ComponentModel.ISupportInitialize).EndInit()
        CType(leerZugangsdaten, ComponentModel.ISupportInitialize).EndInit()
        Page_ImportDatum.ResumeLayout(False)
        CType(lcImportDatum, ComponentModel.ISupportInitialize).EndInit()
        lcImportDatum.ResumeLayout(False)
        CType(txtDatumStart, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumEnde, ComponentModel.ISupportInitialize).EndInit()
        CType(cboArtentyp, ComponentModel.ISupportInitialize).EndInit()
        CType(rootImportDatum, ComponentModel.ISupportInitialize).EndInit()
        CType(grpImportDatum, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumStart, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumEnde, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBundesland, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtentyp, ComponentModel.ISupportInitialize).EndInit()
        CType(leerImportDatum, ComponentModel.ISupportInitialize).EndInit()
        Page_Filter.ResumeLayout(False)
        CType(lcFilter, ComponentModel.ISupportInitialize).EndInit()
        lcFilter.ResumeLayout(False)
        CType(txtHerkunft, ComponentModel.ISupportInitialize).EndInit()
        CType(chkChangedBeobachtungen.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkOnlyCoords.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkOnlyArten.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkOnlyProtectedArten.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootFilter, ComponentModel.ISupportInitialize).EndInit()
        CType(grpFilter, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHerkunft, ComponentModel.ISupportInitialize).EndInit()
        CType(itemChangedBeobachtungen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOnlyCoords, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOnlyArten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOnlyProtectedArten, ComponentModel.ISupportInitialize).EndInit()
        CType(leerFilter, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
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
    Friend WithEvents txtDatumStart As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtDatumEnde As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboBundesland As Standard.GIS.Controls.DevEx.Combo_Bundesland
    Friend WithEvents cboArtentyp As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootImportDatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpImportDatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtentyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerImportDatum As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Filter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtHerkunft As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents chkChangedBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyCoords As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyProtectedArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemChangedBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyCoords As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyProtectedArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFilter As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
