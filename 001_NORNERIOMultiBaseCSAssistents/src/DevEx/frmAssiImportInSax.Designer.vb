Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard

Namespace DevEx
<CodeAnalysis.SuppressMessage("Interoperability", "CA1416:Plattformkompatibilität überprüfen", Justification:="<Ausstehend>")> _
Partial Class frmAssiImportInSax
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
        components = New ComponentModel.Container
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx
        Page_Portalauswahl = New DevExpress.XtraWizard.WizardPage
        lcPortalauswahl = New DevExpress.XtraLayout.LayoutControl
        txtClient = New NORNERIO.Standard.Controls.DevEx.Eingabe
        rootPortalauswahl = New DevExpress.XtraLayout.LayoutControlGroup
        grpPortalauswahl = New DevExpress.XtraLayout.LayoutControlGroup
        itemClient = New DevExpress.XtraLayout.LayoutControlItem
        leerPortalauswahl = New DevExpress.XtraLayout.EmptySpaceItem
        Page_Zugangsdaten = New DevExpress.XtraWizard.WizardPage
        lcZugangsdaten = New DevExpress.XtraLayout.LayoutControl
        txtBenutzername = New NORNERIO.Standard.Controls.DevEx.EingabeText
        txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword
        chkStoreLoginData = New DevExpress.XtraEditors.CheckEdit
        rootZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup
        grpZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup
        itemBenutzername = New DevExpress.XtraLayout.LayoutControlItem
        itemPassword = New DevExpress.XtraLayout.LayoutControlItem
        itemStoreLoginData = New DevExpress.XtraLayout.LayoutControlItem
        leerZugangsdaten = New DevExpress.XtraLayout.EmptySpaceItem
        Page_ImportDatum = New DevExpress.XtraWizard.WizardPage
        lcImportDatum = New DevExpress.XtraLayout.LayoutControl
        txtDatumStart = New NORNERIO.Standard.Controls.DevEx.Eingabe
        txtDatumEnde = New NORNERIO.Standard.Controls.DevEx.Eingabe
        rootImportDatum = New DevExpress.XtraLayout.LayoutControlGroup
        grpImportDatum = New DevExpress.XtraLayout.LayoutControlGroup
        itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem
        itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem
        leerImportDatum = New DevExpress.XtraLayout.EmptySpaceItem
        Page_Filter = New DevExpress.XtraWizard.WizardPage
        lcFilter = New DevExpress.XtraLayout.LayoutControl
        chkChangedBeobachtungen = New DevExpress.XtraEditors.CheckEdit
        rootFilter = New DevExpress.XtraLayout.LayoutControlGroup
        grpFilter = New DevExpress.XtraLayout.LayoutControlGroup
        itemChangedBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem
        leerFilter = New DevExpress.XtraLayout.EmptySpaceItem
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Portalauswahl.SuspendLayout()
        CType(lcPortalauswahl, ComponentModel.ISupportInitialize).BeginInit()
        lcPortalauswahl.SuspendLayout()
        CType(txtClient, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootPortalauswahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpPortalauswahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemClient, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerPortalauswahl, ComponentModel.ISupportInitialize).BeginInit()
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
        CType(rootImportDatum, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpImportDatum, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumStart, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumEnde, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerImportDatum, ComponentModel.ISupportInitialize).BeginInit()
        Page_Filter.SuspendLayout()
        CType(lcFilter, ComponentModel.ISupportInitialize).BeginInit()
        lcFilter.SuspendLayout()
        CType(chkChangedBeobachtungen.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootFilter, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpFilter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemChangedBeobachtungen, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerFilter, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent für den Import aus einem KBS Insekten-Portal."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_Portalauswahl)
        WizardControl.Controls.Add(Page_Zugangsdaten)
        WizardControl.Controls.Add(Page_ImportDatum)
        WizardControl.Controls.Add(Page_Filter)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New BaseWizardPage() {Page_Portalauswahl, Page_Zugangsdaten, Page_ImportDatum, Page_Filter})
        WizardControl.Size = New Size(634, 448)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Portalauswahl
        ' 
        Page_Portalauswahl.Controls.Add(lcPortalauswahl)
        Page_Portalauswahl.DescriptionText = "Wählen Sie das Portal aus, aus dem importiert werden soll."
        Page_Portalauswahl.Name = "Page_Portalauswahl"
        Page_Portalauswahl.Size = New Size(600, 281)
        Page_Portalauswahl.Text = "Portal"
        ' 
        ' lcPortalauswahl
        ' 
        lcPortalauswahl.Controls.Add(txtClient)
        lcPortalauswahl.Dock = DockStyle.Fill
        lcPortalauswahl.Location = New Point(0, 0)
        lcPortalauswahl.Name = "lcPortalauswahl"
        lcPortalauswahl.Root = rootPortalauswahl
        lcPortalauswahl.Size = New Size(600, 281)
        lcPortalauswahl.TabIndex = 0
        lcPortalauswahl.Text = "lcPortalauswahl"
        ' 
        ' txtClient
        ' 
        txtClient.AccessibleDescription = "Portal, aus dem die Beobachtungen geholt werden."
        txtClient.AccessibleName = "Portal"
        txtClient.AccessibleRole = AccessibleRole.ComboBox
        txtClient.AllowedChars = ""
        txtClient.Location = New Point(178, 38)
        txtClient.Name = "txtClient"
        txtClient.SelectOnFocus = True
        txtClient.Size = New Size(396, 21)
        txtClient.TabIndex = 0
        txtClient.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        ' 
        ' rootPortalauswahl
        ' 
        rootPortalauswahl.GroupBordersVisible = False
        rootPortalauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpPortalauswahl})
        rootPortalauswahl.Name = "rootPortalauswahl"
        rootPortalauswahl.Size = New Size(600, 281)
        rootPortalauswahl.TextVisible = False
        ' 
        ' grpPortalauswahl
        ' 
        grpPortalauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemClient, leerPortalauswahl})
        grpPortalauswahl.Location = New Point(0, 0)
        grpPortalauswahl.Name = "grpPortalauswahl"
        grpPortalauswahl.Size = New Size(580, 261)
        grpPortalauswahl.Text = "Portalauswahl"
        ' 
        ' itemClient
        ' 
        itemClient.Control = txtClient
        itemClient.Location = New Point(0, 0)
        itemClient.MaxSize = New Size(0, 25)
        itemClient.MinSize = New Size(54, 25)
        itemClient.Name = "itemClient"
        itemClient.Size = New Size(556, 25)
        itemClient.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemClient.Text = "&Portal"
        ' 
        ' leerPortalauswahl
        ' 
        leerPortalauswahl.AllowHotTrack = False
        leerPortalauswahl.Location = New Point(0, 25)
        leerPortalauswahl.Name = "leerPortalauswahl"
        leerPortalauswahl.Size = New Size(556, 211)
        ' 
        ' Page_Zugangsdaten
        ' 
        Page_Zugangsdaten.Controls.Add(lcZugangsdaten)
        Page_Zugangsdaten.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal ein."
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
        txtBenutzername.AccessibleDescription = "E-Mail-Adresse, mit der Sie sich am Portal anmelden."
        txtBenutzername.AccessibleName = "E-Mail-Adresse"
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
        txtPassword.AccessibleDescription = "Kennwort, mit dem Sie sich am Portal anmelden."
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
        chkStoreLoginData.AccessibleDescription = "Merkt sich E-Mail-Adresse und Kennwort für den nächsten Import."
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
        grpZugangsdaten.Text = "Zugangsdaten zum Portal"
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
        itemBenutzername.Text = "&E-Mail-Adresse"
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
        Page_ImportDatum.DescriptionText = "Schränken Sie die zu importierenden Daten ein."
        Page_ImportDatum.Name = "Page_ImportDatum"
        Page_ImportDatum.Size = New Size(600, 281)
        Page_ImportDatum.Text = "Importdaten"
        ' 
        ' lcImportDatum
        ' 
        lcImportDatum.Controls.Add(txtDatumStart)
        lcImportDatum.Controls.Add(txtDatumEnde)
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
        txtDatumStart.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Datum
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
        txtDatumEnde.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Datum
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
        grpImportDatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDatumStart, itemDatumEnde, leerImportDatum})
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
        ' leerImportDatum
        ' 
        leerImportDatum.AllowHotTrack = False
        leerImportDatum.Location = New Point(0, 50)
        leerImportDatum.Name = "leerImportDatum"
        leerImportDatum.Size = New Size(556, 186)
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
        lcFilter.Controls.Add(chkChangedBeobachtungen)
        lcFilter.Dock = DockStyle.Fill
        lcFilter.Location = New Point(0, 0)
        lcFilter.Name = "lcFilter"
        lcFilter.Root = rootFilter
        lcFilter.Size = New Size(600, 281)
        lcFilter.TabIndex = 0
        lcFilter.Text = "lcFilter"
        ' 
        ' chkChangedBeobachtungen
        ' 
        chkChangedBeobachtungen.AccessibleDescription = "Übernimmt auch Beobachtungen, die im Portal geändert wurden."
        chkChangedBeobachtungen.AccessibleName = "Geänderte Beobachtungen übernehmen"
        chkChangedBeobachtungen.AccessibleRole = AccessibleRole.CheckButton
        chkChangedBeobachtungen.Location = New Point(26, 38)
        chkChangedBeobachtungen.Name = "chkChangedBeobachtungen"
        chkChangedBeobachtungen.Properties.Caption = "&Geänderte Beobachtungen übernehmen"
        chkChangedBeobachtungen.Size = New Size(548, 20)
        chkChangedBeobachtungen.StyleController = lcFilter
        chkChangedBeobachtungen.TabIndex = 0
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
        grpFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemChangedBeobachtungen, leerFilter})
        grpFilter.Location = New Point(0, 0)
        grpFilter.Name = "grpFilter"
        grpFilter.Size = New Size(580, 261)
        grpFilter.Text = "Weitere Importoptionen"
        ' 
        ' itemChangedBeobachtungen
        ' 
        itemChangedBeobachtungen.Control = chkChangedBeobachtungen
        itemChangedBeobachtungen.Location = New Point(0, 0)
        itemChangedBeobachtungen.MaxSize = New Size(0, 25)
        itemChangedBeobachtungen.MinSize = New Size(54, 25)
        itemChangedBeobachtungen.Name = "itemChangedBeobachtungen"
        itemChangedBeobachtungen.Size = New Size(556, 25)
        itemChangedBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemChangedBeobachtungen.TextVisible = False
        ' 
        ' leerFilter
        ' 
        leerFilter.AllowHotTrack = False
        leerFilter.Location = New Point(0, 25)
        leerFilter.Name = "leerFilter"
        leerFilter.Size = New Size(556, 211)
        ' 
        ' frmAssiImportInSax
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 448)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiImportInSax"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Import aus einem KBS Insekten-Portal"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_Portalauswahl.ResumeLayout(False)
        CType(lcPortalauswahl, ComponentModel.ISupportInitialize).EndInit()
        lcPortalauswahl.ResumeLayout(False)
        CType(txtClient, ComponentModel.ISupportInitialize).EndInit()
        CType(rootPortalauswahl, ComponentModel.ISupportInitialize).EndInit()
        CType(grpPortalauswahl, ComponentModel.ISupportInitialize).EndInit()
        CType(itemClient, ComponentModel.ISupportInitialize).EndInit()
        CType(leerPortalauswahl, ComponentModel.ISupportInitialize).EndInit()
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
        CType(rootImportDatum, ComponentModel.ISupportInitialize).EndInit()
        CType(grpImportDatum, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumStart, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumEnde, ComponentModel.ISupportInitialize).EndInit()
        CType(leerImportDatum, ComponentModel.ISupportInitialize).EndInit()
        Page_Filter.ResumeLayout(False)
        CType(lcFilter, ComponentModel.ISupportInitialize).EndInit()
        lcFilter.ResumeLayout(False)
        CType(chkChangedBeobachtungen.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootFilter, ComponentModel.ISupportInitialize).EndInit()
        CType(grpFilter, ComponentModel.ISupportInitialize).EndInit()
        CType(itemChangedBeobachtungen, ComponentModel.ISupportInitialize).EndInit()
        CType(leerFilter, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Portalauswahl As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcPortalauswahl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtClient As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootPortalauswahl As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpPortalauswahl As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemClient As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerPortalauswahl As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Zugangsdaten As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcZugangsdaten As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBenutzername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents chkStoreLoginData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootZugangsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZugangsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBenutzername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoreLoginData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerZugangsdaten As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_ImportDatum As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcImportDatum As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtDatumStart As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtDatumEnde As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootImportDatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpImportDatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerImportDatum As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Filter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkChangedBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemChangedBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFilter As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
