Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlActions
    Inherits ctlOptionsseite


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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        chkDefaultBeobachter = New DevExpress.XtraEditors.CheckEdit()
        cboDefaultBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        chkDefaultBestimmer = New DevExpress.XtraEditors.CheckEdit()
        cboDefaultBestimmer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        chkDefaultHerkunft = New DevExpress.XtraEditors.CheckEdit()
        cboDefaultHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        chkDefaultQuelle = New DevExpress.XtraEditors.CheckEdit()
        txtDefaultQuelle = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        chkDefaultFlagService = New DevExpress.XtraEditors.CheckEdit()
        cboDefaultFlagService = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        txtPfad = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        txtMaxPictureWidth = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtMaxPictureHeight = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        cboPictureFormat = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        chkSyncFilesInBackground = New DevExpress.XtraEditors.CheckEdit()
        txtShapeFile = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        cboShapeField = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        cboShapeInfoStandardField = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        cmdResetMsg = New DevExpress.XtraEditors.SimpleButton()
        lblHinweisMeldungen = New DevExpress.XtraEditors.LabelControl()
        lblHinweisAuswahllisten = New DevExpress.XtraEditors.LabelControl()
        cmdResetComboBoxLists = New DevExpress.XtraEditors.SimpleButton()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpStandardwerte = New DevExpress.XtraLayout.LayoutControlGroup()
        grpZeileBeobachter = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDefaultBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        itemBeobachterWert = New DevExpress.XtraLayout.LayoutControlItem()
        grpZeileBestimmer = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDefaultBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        itemBestimmerWert = New DevExpress.XtraLayout.LayoutControlItem()
        grpZeileHerkunft = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDefaultHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        itemHerkunftWert = New DevExpress.XtraLayout.LayoutControlItem()
        grpZeileQuelle = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDefaultQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        itemQuelleWert = New DevExpress.XtraLayout.LayoutControlItem()
        grpZeileFlagService = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDefaultFlagService = New DevExpress.XtraLayout.LayoutControlItem()
        itemFlagServiceWert = New DevExpress.XtraLayout.LayoutControlItem()
        grpBilder = New DevExpress.XtraLayout.LayoutControlGroup()
        itemPfad = New DevExpress.XtraLayout.LayoutControlItem()
        itemMaxPictureWidth = New DevExpress.XtraLayout.LayoutControlItem()
        itemMaxPictureHeight = New DevExpress.XtraLayout.LayoutControlItem()
        itemPictureFormat = New DevExpress.XtraLayout.LayoutControlItem()
        itemSyncFilesInBackground = New DevExpress.XtraLayout.LayoutControlItem()
        grpShape = New DevExpress.XtraLayout.LayoutControlGroup()
        itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
        itemShapeField = New DevExpress.XtraLayout.LayoutControlItem()
        itemShapeInfoStandardField = New DevExpress.XtraLayout.LayoutControlItem()
        grpMeldungen = New DevExpress.XtraLayout.LayoutControlGroup()
        itemHinweisMeldungen = New DevExpress.XtraLayout.LayoutControlItem()
        itemResetMsg = New DevExpress.XtraLayout.LayoutControlItem()
        grpAuswahllisten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemHinweisAuswahllisten = New DevExpress.XtraLayout.LayoutControlItem()
        itemResetComboBoxLists = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        DirectCast(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        DirectCast(chkDefaultBeobachter.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboDefaultBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkDefaultBestimmer.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboDefaultBestimmer, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkDefaultHerkunft.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboDefaultHerkunft, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkDefaultQuelle.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(txtDefaultQuelle, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkDefaultFlagService.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboDefaultFlagService, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(txtPfad, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(txtMaxPictureWidth, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(txtMaxPictureHeight, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboPictureFormat, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkSyncFilesInBackground.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(txtShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboShapeField, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboShapeInfoStandardField, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Root, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpStandardwerte, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpZeileBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDefaultBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemBeobachterWert, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpZeileBestimmer, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDefaultBestimmer, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemBestimmerWert, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpZeileHerkunft, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDefaultHerkunft, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemHerkunftWert, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpZeileQuelle, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDefaultQuelle, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemQuelleWert, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpZeileFlagService, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDefaultFlagService, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemFlagServiceWert, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpBilder, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemPfad, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemMaxPictureWidth, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemMaxPictureHeight, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemPictureFormat, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemSyncFilesInBackground, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpShape, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemShapeField, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemShapeInfoStandardField, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpMeldungen, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemHinweisMeldungen, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemResetMsg, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpAuswahllisten, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemHinweisAuswahllisten, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemResetComboBoxLists, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(chkDefaultBeobachter)
        LayoutMain.Controls.Add(cboDefaultBeobachter)
        LayoutMain.Controls.Add(chkDefaultBestimmer)
        LayoutMain.Controls.Add(cboDefaultBestimmer)
        LayoutMain.Controls.Add(chkDefaultHerkunft)
        LayoutMain.Controls.Add(cboDefaultHerkunft)
        LayoutMain.Controls.Add(chkDefaultQuelle)
        LayoutMain.Controls.Add(txtDefaultQuelle)
        LayoutMain.Controls.Add(chkDefaultFlagService)
        LayoutMain.Controls.Add(cboDefaultFlagService)
        LayoutMain.Controls.Add(txtPfad)
        LayoutMain.Controls.Add(txtMaxPictureWidth)
        LayoutMain.Controls.Add(txtMaxPictureHeight)
        LayoutMain.Controls.Add(cboPictureFormat)
        LayoutMain.Controls.Add(chkSyncFilesInBackground)
        LayoutMain.Controls.Add(txtShapeFile)
        LayoutMain.Controls.Add(cboShapeField)
        LayoutMain.Controls.Add(cboShapeInfoStandardField)
        LayoutMain.Controls.Add(cmdResetMsg)
        LayoutMain.Controls.Add(lblHinweisMeldungen)
        LayoutMain.Controls.Add(lblHinweisAuswahllisten)
        LayoutMain.Controls.Add(cmdResetComboBoxLists)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.OptionsView.RoundedPanelIntegrationMode = DevExpress.XtraLayout.RoundedPanelIntegrationMode.IntegratePanel
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(560, 420)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' chkDefaultBeobachter
        ' 
        chkDefaultBeobachter.Location = New Point(24, -139)
        chkDefaultBeobachter.Name = "chkDefaultBeobachter"
        chkDefaultBeobachter.Properties.AccessibleDescription = "Trägt bei neuen Beobachtungen den daneben gewählten Beobachter ein."
        chkDefaultBeobachter.Properties.AccessibleName = "Standardwert für Beobachter eintragen"
        chkDefaultBeobachter.Properties.Caption = ""
        chkDefaultBeobachter.Size = New Size(20, 20)
        chkDefaultBeobachter.StyleController = LayoutMain
        chkDefaultBeobachter.TabIndex = 0
        ' 
        ' cboDefaultBeobachter
        ' 
        cboDefaultBeobachter.AccessibleDescription = "Der Beobachter, der bei neuen Beobachtungen eingetragen wird."
        cboDefaultBeobachter.AccessibleName = "Standardwert Beobachter"
        cboDefaultBeobachter.AccessibleRole = AccessibleRole.List
        cboDefaultBeobachter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        cboDefaultBeobachter.ButtonToolTip = ""
        cboDefaultBeobachter.DataFilter = ""
        cboDefaultBeobachter.DataTable = Nothing
        cboDefaultBeobachter.DisplayMember = ""
        cboDefaultBeobachter.InfoText = ""
        cboDefaultBeobachter.IsButtonEnabled = True
        cboDefaultBeobachter.IsReadOnly = False
        cboDefaultBeobachter.IsResetTextOnValidate = True
        cboDefaultBeobachter.IsSorted = True
        cboDefaultBeobachter.ListTimerInterval = 200
        cboDefaultBeobachter.Location = New Point(264, -139)
        cboDefaultBeobachter.Name = "cboDefaultBeobachter"
        cboDefaultBeobachter.OwnerForm = Nothing
        cboDefaultBeobachter.SearchInText = True
        cboDefaultBeobachter.SearchInValueMember = True
        cboDefaultBeobachter.SearchOnlyDisplayMember = False
        cboDefaultBeobachter.SelectOnFocus = True
        cboDefaultBeobachter.Size = New Size(255, 20)
        cboDefaultBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        cboDefaultBeobachter.SortedColumn = ""
        cboDefaultBeobachter.TabIndex = 1
        cboDefaultBeobachter.TagExt = Nothing
        cboDefaultBeobachter.TextBorderColor = Nothing
        cboDefaultBeobachter.Ticks = 0L
        cboDefaultBeobachter.DataSource = Nothing
        cboDefaultBeobachter.NullText = ""
        cboDefaultBeobachter.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoSearch
        cboDefaultBeobachter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        cboDefaultBeobachter.Value = ""
        cboDefaultBeobachter.ValueMember = ""
        ' 
        ' chkDefaultBestimmer
        ' 
        chkDefaultBestimmer.Location = New Point(24, -115)
        chkDefaultBestimmer.Name = "chkDefaultBestimmer"
        chkDefaultBestimmer.Properties.AccessibleDescription = "Trägt bei neuen Beobachtungen den daneben gewählten Bestimmer ein."
        chkDefaultBestimmer.Properties.AccessibleName = "Standardwert für Bestimmer eintragen"
        chkDefaultBestimmer.Properties.Caption = ""
        chkDefaultBestimmer.Size = New Size(20, 20)
        chkDefaultBestimmer.StyleController = LayoutMain
        chkDefaultBestimmer.TabIndex = 2
        ' 
        ' cboDefaultBestimmer
        ' 
        cboDefaultBestimmer.AccessibleDescription = "Der Bestimmer, der bei neuen Beobachtungen eingetragen wird."
        cboDefaultBestimmer.AccessibleName = "Standardwert Bestimmer"
        cboDefaultBestimmer.AccessibleRole = AccessibleRole.List
        cboDefaultBestimmer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        cboDefaultBestimmer.ButtonToolTip = ""
        cboDefaultBestimmer.DataFilter = ""
        cboDefaultBestimmer.DataTable = Nothing
        cboDefaultBestimmer.DisplayMember = ""
        cboDefaultBestimmer.InfoText = ""
        cboDefaultBestimmer.IsButtonEnabled = True
        cboDefaultBestimmer.IsReadOnly = False
        cboDefaultBestimmer.IsResetTextOnValidate = True
        cboDefaultBestimmer.IsSorted = True
        cboDefaultBestimmer.ListTimerInterval = 200
        cboDefaultBestimmer.Location = New Point(264, -115)
        cboDefaultBestimmer.Name = "cboDefaultBestimmer"
        cboDefaultBestimmer.OwnerForm = Nothing
        cboDefaultBestimmer.SearchInText = True
        cboDefaultBestimmer.SearchInValueMember = True
        cboDefaultBestimmer.SearchOnlyDisplayMember = False
        cboDefaultBestimmer.SelectOnFocus = True
        cboDefaultBestimmer.Size = New Size(255, 20)
        cboDefaultBestimmer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        cboDefaultBestimmer.SortedColumn = ""
        cboDefaultBestimmer.TabIndex = 3
        cboDefaultBestimmer.TagExt = Nothing
        cboDefaultBestimmer.TextBorderColor = Nothing
        cboDefaultBestimmer.Ticks = 0L
        cboDefaultBestimmer.DataSource = Nothing
        cboDefaultBestimmer.NullText = ""
        cboDefaultBestimmer.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoSearch
        cboDefaultBestimmer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        cboDefaultBestimmer.Value = ""
        cboDefaultBestimmer.ValueMember = ""
        ' 
        ' chkDefaultHerkunft
        ' 
        chkDefaultHerkunft.Location = New Point(24, -91)
        chkDefaultHerkunft.Name = "chkDefaultHerkunft"
        chkDefaultHerkunft.Properties.AccessibleDescription = "Trägt bei neuen Beobachtungen die daneben gewählte Herkunft ein."
        chkDefaultHerkunft.Properties.AccessibleName = "Standardwert für Herkunft eintragen"
        chkDefaultHerkunft.Properties.Caption = ""
        chkDefaultHerkunft.Size = New Size(20, 20)
        chkDefaultHerkunft.StyleController = LayoutMain
        chkDefaultHerkunft.TabIndex = 4
        ' 
        ' cboDefaultHerkunft
        ' 
        cboDefaultHerkunft.AccessibleDescription = "Die Herkunft, die bei neuen Beobachtungen eingetragen wird."
        cboDefaultHerkunft.AccessibleName = "Standardwert Herkunft"
        cboDefaultHerkunft.AccessibleRole = AccessibleRole.List
        cboDefaultHerkunft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        cboDefaultHerkunft.ButtonToolTip = ""
        cboDefaultHerkunft.DataFilter = ""
        cboDefaultHerkunft.DataTable = Nothing
        cboDefaultHerkunft.DisplayMember = ""
        cboDefaultHerkunft.InfoText = ""
        cboDefaultHerkunft.IsButtonEnabled = True
        cboDefaultHerkunft.IsReadOnly = False
        cboDefaultHerkunft.IsResetTextOnValidate = True
        cboDefaultHerkunft.IsSorted = True
        cboDefaultHerkunft.ListTimerInterval = 200
        cboDefaultHerkunft.Location = New Point(264, -91)
        cboDefaultHerkunft.Name = "cboDefaultHerkunft"
        cboDefaultHerkunft.OwnerForm = Nothing
        cboDefaultHerkunft.SearchInText = True
        cboDefaultHerkunft.SearchInValueMember = True
        cboDefaultHerkunft.SearchOnlyDisplayMember = False
        cboDefaultHerkunft.SelectOnFocus = True
        cboDefaultHerkunft.Size = New Size(255, 20)
        cboDefaultHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        cboDefaultHerkunft.SortedColumn = ""
        cboDefaultHerkunft.TabIndex = 5
        cboDefaultHerkunft.TagExt = Nothing
        cboDefaultHerkunft.TextBorderColor = Nothing
        cboDefaultHerkunft.Ticks = 0L
        cboDefaultHerkunft.DataSource = Nothing
        cboDefaultHerkunft.NullText = ""
        cboDefaultHerkunft.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoSearch
        cboDefaultHerkunft.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        cboDefaultHerkunft.Value = ""
        cboDefaultHerkunft.ValueMember = ""
        ' 
        ' chkDefaultQuelle
        ' 
        chkDefaultQuelle.Location = New Point(24, -67)
        chkDefaultQuelle.Name = "chkDefaultQuelle"
        chkDefaultQuelle.Properties.AccessibleDescription = "Trägt bei neuen Beobachtungen die daneben eingegebene Quelle ein."
        chkDefaultQuelle.Properties.AccessibleName = "Standardwert für Quelle eintragen"
        chkDefaultQuelle.Properties.Caption = ""
        chkDefaultQuelle.Size = New Size(20, 20)
        chkDefaultQuelle.StyleController = LayoutMain
        chkDefaultQuelle.TabIndex = 6
        ' 
        ' txtDefaultQuelle
        ' 
        txtDefaultQuelle.AccessibleDescription = "Die Quelle, die bei neuen Beobachtungen eingetragen wird."
        txtDefaultQuelle.AccessibleDescriptionTextBox = ""
        txtDefaultQuelle.AccessibleName = "Standardwert Quelle"
        txtDefaultQuelle.AccessibleNameTextBox = ""
        txtDefaultQuelle.AllowedChars = ""
        txtDefaultQuelle.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtDefaultQuelle.IsCheckForNumericFormat = False
        txtDefaultQuelle.IsReadOnly = False
        txtDefaultQuelle.Location = New Point(264, -67)
        txtDefaultQuelle.MaxLength = 0
        txtDefaultQuelle.Name = "txtDefaultQuelle"
        txtDefaultQuelle.SelectOnFocus = True
        txtDefaultQuelle.Size = New Size(255, 20)
        txtDefaultQuelle.TabIndex = 7
        txtDefaultQuelle.Value = ""
        ' 
        ' chkDefaultFlagService
        ' 
        chkDefaultFlagService.Location = New Point(24, -43)
        chkDefaultFlagService.Name = "chkDefaultFlagService"
        chkDefaultFlagService.Properties.AccessibleDescription = "Trägt bei neuen Beobachtungen die daneben gewählte Synchronisation ein."
        chkDefaultFlagService.Properties.AccessibleName = "Standardwert für Synchronisation eintragen"
        chkDefaultFlagService.Properties.Caption = ""
        chkDefaultFlagService.Size = New Size(20, 20)
        chkDefaultFlagService.StyleController = LayoutMain
        chkDefaultFlagService.TabIndex = 8
        ' 
        ' cboDefaultFlagService
        ' 
        cboDefaultFlagService.AccessibleDescription = "Ob neue Beobachtungen synchronisiert werden."
        cboDefaultFlagService.AccessibleDescriptionComboBox = ""
        cboDefaultFlagService.AccessibleName = "Standardwert Synchronisation"
        cboDefaultFlagService.AccessibleNameComboBox = ""
        cboDefaultFlagService.Bildsammlung = Nothing
        cboDefaultFlagService.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        cboDefaultFlagService.FreieEingabe = False
        cboDefaultFlagService.IsReadOnly = False
        cboDefaultFlagService.Location = New Point(264, -43)
        cboDefaultFlagService.Name = "cboDefaultFlagService"
        cboDefaultFlagService.SelectOnFocus = True
        cboDefaultFlagService.Size = New Size(255, 20)
        cboDefaultFlagService.TabIndex = 9
        cboDefaultFlagService.Value = ""
        ' 
        ' txtPfad
        ' 
        txtPfad.AccessibleDescription = "Das Verzeichnis, in dem Bilder und Dokumente abgelegt werden."
        txtPfad.AccessibleName = "Verzeichnis für Bilder und Dokumente"
        txtPfad.AllowedChars = ""
        txtPfad.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtPfad.ButtonToolTip = "Verzeichnis wählen"
        txtPfad.IsReadOnly = False
        txtPfad.Location = New Point(213, 26)
        txtPfad.MaxLength = 0
        txtPfad.Name = "txtPfad"
        txtPfad.SelectOnFocus = True
        txtPfad.Size = New Size(306, 20)
        txtPfad.TabIndex = 10
        txtPfad.Value = ""
        ' 
        ' txtMaxPictureWidth
        ' 
        txtMaxPictureWidth.AccessibleDescription = "Bilder werden beim Ablegen auf diese Breite verkleinert."
        txtMaxPictureWidth.AccessibleDescriptionTextBox = ""
        txtMaxPictureWidth.AccessibleName = "Maximale Bildbreite für Bilder (Pixel)"
        txtMaxPictureWidth.AccessibleNameTextBox = ""
        txtMaxPictureWidth.AllowedChars = ""
        txtMaxPictureWidth.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtMaxPictureWidth.IsCheckForNumericFormat = False
        txtMaxPictureWidth.IsReadOnly = False
        txtMaxPictureWidth.Location = New Point(213, 43)
        txtMaxPictureWidth.MaxLength = 0
        txtMaxPictureWidth.Name = "txtMaxPictureWidth"
        txtMaxPictureWidth.SelectOnFocus = True
        txtMaxPictureWidth.Size = New Size(306, 20)
        txtMaxPictureWidth.TabIndex = 11
        txtMaxPictureWidth.Value = ""
        ' 
        ' txtMaxPictureHeight
        ' 
        txtMaxPictureHeight.AccessibleDescription = "Bilder werden beim Ablegen auf diese Höhe verkleinert."
        txtMaxPictureHeight.AccessibleDescriptionTextBox = ""
        txtMaxPictureHeight.AccessibleName = "Maximale Bildhöhe für Bilder (Pixel)"
        txtMaxPictureHeight.AccessibleNameTextBox = ""
        txtMaxPictureHeight.AllowedChars = ""
        txtMaxPictureHeight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtMaxPictureHeight.IsCheckForNumericFormat = False
        txtMaxPictureHeight.IsReadOnly = False
        txtMaxPictureHeight.Location = New Point(213, 60)
        txtMaxPictureHeight.MaxLength = 0
        txtMaxPictureHeight.Name = "txtMaxPictureHeight"
        txtMaxPictureHeight.SelectOnFocus = True
        txtMaxPictureHeight.Size = New Size(306, 20)
        txtMaxPictureHeight.TabIndex = 12
        txtMaxPictureHeight.Value = ""
        ' 
        ' cboPictureFormat
        ' 
        cboPictureFormat.AccessibleDescription = "Das Format, in dem Bilder abgelegt werden."
        cboPictureFormat.AccessibleDescriptionComboBox = ""
        cboPictureFormat.AccessibleName = "Standard-Bildformat"
        cboPictureFormat.AccessibleNameComboBox = ""
        cboPictureFormat.Bildsammlung = Nothing
        cboPictureFormat.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        cboPictureFormat.FreieEingabe = False
        cboPictureFormat.IsReadOnly = False
        cboPictureFormat.Location = New Point(213, 77)
        cboPictureFormat.Name = "cboPictureFormat"
        cboPictureFormat.SelectOnFocus = True
        cboPictureFormat.Size = New Size(306, 20)
        cboPictureFormat.TabIndex = 13
        cboPictureFormat.Value = ""
        ' 
        ' chkSyncFilesInBackground
        ' 
        chkSyncFilesInBackground.Location = New Point(24, 94)
        chkSyncFilesInBackground.Name = "chkSyncFilesInBackground"
        chkSyncFilesInBackground.Properties.AccessibleDescription = "Lädt Bilder und Dokumente im Hintergrund hoch und herunter."
        chkSyncFilesInBackground.Properties.AccessibleName = "Bilder und Dokumente im Hintergrund automatisch hoch- bzw. herunterladen"
        chkSyncFilesInBackground.Properties.Caption = "Bilder und Dokumente im Hintergrund automatisch hoch- bzw. herunterladen"
        chkSyncFilesInBackground.Size = New Size(495, 20)
        chkSyncFilesInBackground.StyleController = LayoutMain
        chkSyncFilesInBackground.TabIndex = 14
        ' 
        ' txtShapeFile
        ' 
        txtShapeFile.AccessibleDescription = "Die Shape-Datei, aus der Informationen zum Fundort gelesen werden."
        txtShapeFile.AccessibleName = "Polygon Shape-Datei"
        txtShapeFile.AllowedChars = ""
        txtShapeFile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtShapeFile.ButtonToolTip = "Shape-Datei wählen"
        txtShapeFile.IsReadOnly = False
        txtShapeFile.Location = New Point(213, 163)
        txtShapeFile.MaxLength = 0
        txtShapeFile.Name = "txtShapeFile"
        txtShapeFile.SelectOnFocus = True
        txtShapeFile.Size = New Size(306, 20)
        txtShapeFile.TabIndex = 15
        txtShapeFile.Value = ""
        ' 
        ' cboShapeField
        ' 
        cboShapeField.AccessibleDescription = "Das Feld der Shape-Datei, dessen Wert übernommen wird."
        cboShapeField.AccessibleDescriptionComboBox = ""
        cboShapeField.AccessibleName = "Shape-Information Feld"
        cboShapeField.AccessibleNameComboBox = ""
        cboShapeField.Bildsammlung = Nothing
        cboShapeField.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        cboShapeField.FreieEingabe = False
        cboShapeField.IsReadOnly = False
        cboShapeField.Location = New Point(213, 180)
        cboShapeField.Name = "cboShapeField"
        cboShapeField.SelectOnFocus = True
        cboShapeField.Size = New Size(306, 20)
        cboShapeField.TabIndex = 16
        cboShapeField.Value = ""
        ' 
        ' cboShapeInfoStandardField
        ' 
        cboShapeInfoStandardField.AccessibleDescription = "In welches Feld die Shape-Information als Standardwert übernommen wird."
        cboShapeInfoStandardField.AccessibleDescriptionComboBox = ""
        cboShapeInfoStandardField.AccessibleName = "Shape-Information als Standardwert"
        cboShapeInfoStandardField.AccessibleNameComboBox = ""
        cboShapeInfoStandardField.Bildsammlung = Nothing
        cboShapeInfoStandardField.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        cboShapeInfoStandardField.FreieEingabe = False
        cboShapeInfoStandardField.IsReadOnly = False
        cboShapeInfoStandardField.Location = New Point(213, 197)
        cboShapeInfoStandardField.Name = "cboShapeInfoStandardField"
        cboShapeInfoStandardField.SelectOnFocus = True
        cboShapeInfoStandardField.Size = New Size(306, 20)
        cboShapeInfoStandardField.TabIndex = 17
        cboShapeInfoStandardField.Value = ""
        ' 
        ' cmdResetMsg
        ' 
        cmdResetMsg.AccessibleDescription = "Zeigt Meldungen wieder an, die der Anwender dauerhaft ausgeblendet hat."
        cmdResetMsg.AccessibleName = "Meldungen zurücksetzen"
        cmdResetMsg.Location = New Point(361, 259)
        cmdResetMsg.Name = "cmdResetMsg"
        cmdResetMsg.Size = New Size(158, 22)
        cmdResetMsg.StyleController = LayoutMain
        cmdResetMsg.TabIndex = 18
        cmdResetMsg.Text = "&Meldungen zurücksetzen"
        ' 
        ' lblHinweisMeldungen
        ' 
        lblHinweisMeldungen.AccessibleDescription = "Stellt alle Meldungen wieder her, die Sie mit der Option zum dauerhaften Ausblenden abgeschaltet haben. Sie erscheinen danach wieder wie beim ersten Mal."
        lblHinweisMeldungen.AccessibleName = "Erläuterung"
        lblHinweisMeldungen.Appearance.Options.UseTextOptions = True
        lblHinweisMeldungen.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblHinweisMeldungen.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lblHinweisMeldungen.Location = New Point(24, 259)
        lblHinweisMeldungen.Name = "lblHinweisMeldungen"
        lblHinweisMeldungen.Size = New Size(333, 39)
        lblHinweisMeldungen.StyleController = LayoutMain
        lblHinweisMeldungen.TabIndex = 0
        lblHinweisMeldungen.Text = "Stellt alle Meldungen wieder her, die Sie mit der Option zum dauerhaften Ausblenden abgeschaltet haben. Sie erscheinen danach wieder wie beim ersten Mal."
        ' 
        ' lblHinweisAuswahllisten
        ' 
        lblHinweisAuswahllisten.AccessibleDescription = "Verwirft die zwischengespeicherten Auswahllisten. Sie werden beim nächsten Öffnen neu aus der Datenbank gelesen - hilfreich, wenn ein neu angelegter Eintrag noch fehlt."
        lblHinweisAuswahllisten.AccessibleName = "Erläuterung"
        lblHinweisAuswahllisten.Appearance.Options.UseTextOptions = True
        lblHinweisAuswahllisten.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblHinweisAuswahllisten.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lblHinweisAuswahllisten.Location = New Point(24, 347)
        lblHinweisAuswahllisten.Name = "lblHinweisAuswahllisten"
        lblHinweisAuswahllisten.Size = New Size(333, 39)
        lblHinweisAuswahllisten.StyleController = LayoutMain
        lblHinweisAuswahllisten.TabIndex = 0
        lblHinweisAuswahllisten.Text = "Verwirft die zwischengespeicherten Auswahllisten. Sie werden beim nächsten Öffnen neu aus der Datenbank gelesen — hilfreich, wenn ein neu angelegter Eintrag noch fehlt."
        ' 
        ' cmdResetComboBoxLists
        ' 
        cmdResetComboBoxLists.AccessibleDescription = "Verwirft die gemerkten Einträge der Auswahllisten."
        cmdResetComboBoxLists.AccessibleName = "Auswahllisten zurücksetzen"
        cmdResetComboBoxLists.Location = New Point(361, 347)
        cmdResetComboBoxLists.Name = "cmdResetComboBoxLists"
        cmdResetComboBoxLists.Size = New Size(158, 22)
        cmdResetComboBoxLists.StyleController = LayoutMain
        cmdResetComboBoxLists.TabIndex = 19
        cmdResetComboBoxLists.Text = "&Auswahllisten zurücksetzen"
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpStandardwerte, grpBilder, grpShape, grpMeldungen, grpAuswahllisten, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(543, 604)
        Root.TextVisible = False
        ' 
        ' grpStandardwerte
        ' 
        grpStandardwerte.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        grpStandardwerte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpZeileBeobachter, grpZeileBestimmer, grpZeileHerkunft, grpZeileQuelle, grpZeileFlagService})
        grpStandardwerte.Location = New Point(0, 0)
        grpStandardwerte.Name = "grpStandardwerte"
        grpStandardwerte.Size = New Size(523, 165)
        grpStandardwerte.Text = "Standardwerte beim Erfassen neuer Beobachtungen"
        ' 
        ' grpZeileBeobachter
        ' 
        grpZeileBeobachter.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        grpZeileBeobachter.GroupBordersVisible = False
        grpZeileBeobachter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDefaultBeobachter, itemBeobachterWert})
        grpZeileBeobachter.Location = New Point(0, 0)
        grpZeileBeobachter.Name = "grpZeileBeobachter"
        grpZeileBeobachter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileBeobachter.Size = New Size(499, 24)
        grpZeileBeobachter.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileBeobachter.TextVisible = False
        ' 
        ' itemDefaultBeobachter
        ' 
        itemDefaultBeobachter.Control = chkDefaultBeobachter
        itemDefaultBeobachter.Location = New Point(0, 0)
        itemDefaultBeobachter.Name = "itemDefaultBeobachter"
        itemDefaultBeobachter.MaxSize = New Size(212, 24)
        itemDefaultBeobachter.MinSize = New Size(212, 24)
        itemDefaultBeobachter.OptionsToolTip.ToolTip = "Standardwert für Beobachter eintragen"
        itemDefaultBeobachter.Size = New Size(212, 24)
        itemDefaultBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDefaultBeobachter.Text = "B&eobachter"
        itemDefaultBeobachter.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        itemDefaultBeobachter.TextSize = New Size(183, 13)
        ' 
        ' itemBeobachterWert
        ' 
        itemBeobachterWert.Control = cboDefaultBeobachter
        itemBeobachterWert.Location = New Point(212, 0)
        itemBeobachterWert.Name = "itemBeobachterWert"
        itemBeobachterWert.Size = New Size(287, 24)
        itemBeobachterWert.TextVisible = False
        ' 
        ' grpZeileBestimmer
        ' 
        grpZeileBestimmer.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        grpZeileBestimmer.GroupBordersVisible = False
        grpZeileBestimmer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDefaultBestimmer, itemBestimmerWert})
        grpZeileBestimmer.Location = New Point(0, 24)
        grpZeileBestimmer.Name = "grpZeileBestimmer"
        grpZeileBestimmer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileBestimmer.Size = New Size(499, 24)
        grpZeileBestimmer.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileBestimmer.TextVisible = False
        ' 
        ' itemDefaultBestimmer
        ' 
        itemDefaultBestimmer.Control = chkDefaultBestimmer
        itemDefaultBestimmer.Location = New Point(0, 0)
        itemDefaultBestimmer.Name = "itemDefaultBestimmer"
        itemDefaultBestimmer.MaxSize = New Size(212, 24)
        itemDefaultBestimmer.MinSize = New Size(212, 24)
        itemDefaultBestimmer.OptionsToolTip.ToolTip = "Standardwert für Bestimmer eintragen"
        itemDefaultBestimmer.Size = New Size(212, 24)
        itemDefaultBestimmer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDefaultBestimmer.Text = "Bes&timmer"
        itemDefaultBestimmer.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        itemDefaultBestimmer.TextSize = New Size(183, 13)
        ' 
        ' itemBestimmerWert
        ' 
        itemBestimmerWert.Control = cboDefaultBestimmer
        itemBestimmerWert.Location = New Point(212, 0)
        itemBestimmerWert.Name = "itemBestimmerWert"
        itemBestimmerWert.Size = New Size(287, 24)
        itemBestimmerWert.TextVisible = False
        ' 
        ' grpZeileHerkunft
        ' 
        grpZeileHerkunft.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        grpZeileHerkunft.GroupBordersVisible = False
        grpZeileHerkunft.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDefaultHerkunft, itemHerkunftWert})
        grpZeileHerkunft.Location = New Point(0, 48)
        grpZeileHerkunft.Name = "grpZeileHerkunft"
        grpZeileHerkunft.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileHerkunft.Size = New Size(499, 24)
        grpZeileHerkunft.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileHerkunft.TextVisible = False
        ' 
        ' itemDefaultHerkunft
        ' 
        itemDefaultHerkunft.Control = chkDefaultHerkunft
        itemDefaultHerkunft.Location = New Point(0, 0)
        itemDefaultHerkunft.Name = "itemDefaultHerkunft"
        itemDefaultHerkunft.MaxSize = New Size(212, 24)
        itemDefaultHerkunft.MinSize = New Size(212, 24)
        itemDefaultHerkunft.OptionsToolTip.ToolTip = "Standardwert für Herkunft eintragen"
        itemDefaultHerkunft.Size = New Size(212, 24)
        itemDefaultHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDefaultHerkunft.Text = "Her&kunft"
        itemDefaultHerkunft.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        itemDefaultHerkunft.TextSize = New Size(183, 13)
        ' 
        ' itemHerkunftWert
        ' 
        itemHerkunftWert.Control = cboDefaultHerkunft
        itemHerkunftWert.Location = New Point(212, 0)
        itemHerkunftWert.Name = "itemHerkunftWert"
        itemHerkunftWert.Size = New Size(287, 24)
        itemHerkunftWert.TextVisible = False
        ' 
        ' grpZeileQuelle
        ' 
        grpZeileQuelle.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        grpZeileQuelle.GroupBordersVisible = False
        grpZeileQuelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDefaultQuelle, itemQuelleWert})
        grpZeileQuelle.Location = New Point(0, 72)
        grpZeileQuelle.Name = "grpZeileQuelle"
        grpZeileQuelle.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileQuelle.Size = New Size(499, 24)
        grpZeileQuelle.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileQuelle.TextVisible = False
        ' 
        ' itemDefaultQuelle
        ' 
        itemDefaultQuelle.Control = chkDefaultQuelle
        itemDefaultQuelle.Location = New Point(0, 0)
        itemDefaultQuelle.Name = "itemDefaultQuelle"
        itemDefaultQuelle.MaxSize = New Size(212, 24)
        itemDefaultQuelle.MinSize = New Size(212, 24)
        itemDefaultQuelle.OptionsToolTip.ToolTip = "Standardwert für Quelle eintragen"
        itemDefaultQuelle.Size = New Size(212, 24)
        itemDefaultQuelle.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDefaultQuelle.Text = "&Quelle"
        itemDefaultQuelle.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        itemDefaultQuelle.TextSize = New Size(183, 13)
        ' 
        ' itemQuelleWert
        ' 
        itemQuelleWert.Control = txtDefaultQuelle
        itemQuelleWert.Location = New Point(212, 0)
        itemQuelleWert.Name = "itemQuelleWert"
        itemQuelleWert.Size = New Size(287, 24)
        itemQuelleWert.TextVisible = False
        ' 
        ' grpZeileFlagService
        ' 
        grpZeileFlagService.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        grpZeileFlagService.GroupBordersVisible = False
        grpZeileFlagService.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDefaultFlagService, itemFlagServiceWert})
        grpZeileFlagService.Location = New Point(0, 96)
        grpZeileFlagService.Name = "grpZeileFlagService"
        grpZeileFlagService.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileFlagService.Size = New Size(499, 24)
        grpZeileFlagService.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpZeileFlagService.TextVisible = False
        ' 
        ' itemDefaultFlagService
        ' 
        itemDefaultFlagService.Control = chkDefaultFlagService
        itemDefaultFlagService.Location = New Point(0, 0)
        itemDefaultFlagService.Name = "itemDefaultFlagService"
        itemDefaultFlagService.MaxSize = New Size(212, 24)
        itemDefaultFlagService.MinSize = New Size(212, 24)
        itemDefaultFlagService.OptionsToolTip.ToolTip = "Standardwert für Synchronisation eintragen"
        itemDefaultFlagService.Size = New Size(212, 24)
        itemDefaultFlagService.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDefaultFlagService.Text = "S&ynchronisation"
        itemDefaultFlagService.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        itemDefaultFlagService.TextSize = New Size(183, 13)
        ' 
        ' itemFlagServiceWert
        ' 
        itemFlagServiceWert.Control = cboDefaultFlagService
        itemFlagServiceWert.Location = New Point(212, 0)
        itemFlagServiceWert.Name = "itemFlagServiceWert"
        itemFlagServiceWert.Size = New Size(287, 24)
        itemFlagServiceWert.TextVisible = False
        ' 
        ' grpBilder
        ' 
        grpBilder.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        grpBilder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemPfad, itemMaxPictureWidth, itemMaxPictureHeight, itemPictureFormat, itemSyncFilesInBackground})
        grpBilder.Location = New Point(0, 165)
        grpBilder.Name = "grpBilder"
        grpBilder.Size = New Size(523, 137)
        grpBilder.Text = "Bilder && Dokumente"
        ' 
        ' itemPfad
        ' 
        itemPfad.Control = txtPfad
        itemPfad.Location = New Point(0, 0)
        itemPfad.Name = "itemPfad"
        itemPfad.Size = New Size(499, 17)
        itemPfad.Text = "Verzeichnis für Bilder und &Dokumente"
        itemPfad.TextSize = New Size(177, 13)
        ' 
        ' itemMaxPictureWidth
        ' 
        itemMaxPictureWidth.Control = txtMaxPictureWidth
        itemMaxPictureWidth.Location = New Point(0, 17)
        itemMaxPictureWidth.Name = "itemMaxPictureWidth"
        itemMaxPictureWidth.Size = New Size(499, 17)
        itemMaxPictureWidth.Text = "Maximale Bild&breite für Bilder (Pixel)"
        itemMaxPictureWidth.TextSize = New Size(177, 13)
        ' 
        ' itemMaxPictureHeight
        ' 
        itemMaxPictureHeight.Control = txtMaxPictureHeight
        itemMaxPictureHeight.Location = New Point(0, 34)
        itemMaxPictureHeight.Name = "itemMaxPictureHeight"
        itemMaxPictureHeight.Size = New Size(499, 17)
        itemMaxPictureHeight.Text = "Maximale Bild&höhe für Bilder (Pixel)"
        itemMaxPictureHeight.TextSize = New Size(177, 13)
        ' 
        ' itemPictureFormat
        ' 
        itemPictureFormat.Control = cboPictureFormat
        itemPictureFormat.Location = New Point(0, 51)
        itemPictureFormat.Name = "itemPictureFormat"
        itemPictureFormat.Size = New Size(499, 17)
        itemPictureFormat.Text = "Standard-Bild&format"
        itemPictureFormat.TextSize = New Size(177, 13)
        ' 
        ' itemSyncFilesInBackground
        ' 
        itemSyncFilesInBackground.Control = chkSyncFilesInBackground
        itemSyncFilesInBackground.Location = New Point(0, 68)
        itemSyncFilesInBackground.Name = "itemSyncFilesInBackground"
        itemSyncFilesInBackground.Size = New Size(499, 24)
        itemSyncFilesInBackground.TextVisible = False
        ' 
        ' grpShape
        ' 
        grpShape.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        grpShape.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemShapeFile, itemShapeField, itemShapeInfoStandardField})
        grpShape.Location = New Point(0, 302)
        grpShape.Name = "grpShape"
        grpShape.Size = New Size(523, 96)
        grpShape.Text = "Shape-Datei Information"
        ' 
        ' itemShapeFile
        ' 
        itemShapeFile.Control = txtShapeFile
        itemShapeFile.Location = New Point(0, 0)
        itemShapeFile.Name = "itemShapeFile"
        itemShapeFile.Size = New Size(499, 17)
        itemShapeFile.Text = "&Polygon Shape-Datei"
        itemShapeFile.TextSize = New Size(177, 13)
        ' 
        ' itemShapeField
        ' 
        itemShapeField.Control = cboShapeField
        itemShapeField.Location = New Point(0, 17)
        itemShapeField.Name = "itemShapeField"
        itemShapeField.Size = New Size(499, 17)
        itemShapeField.Text = "Shape-Information Fel&d"
        itemShapeField.TextSize = New Size(177, 13)
        ' 
        ' itemShapeInfoStandardField
        ' 
        itemShapeInfoStandardField.Control = cboShapeInfoStandardField
        itemShapeInfoStandardField.Location = New Point(0, 34)
        itemShapeInfoStandardField.Name = "itemShapeInfoStandardField"
        itemShapeInfoStandardField.Size = New Size(499, 17)
        itemShapeInfoStandardField.Text = "Shape-Information als &Standardwert"
        itemShapeInfoStandardField.TextSize = New Size(177, 13)
        ' 
        ' grpMeldungen
        ' 
        grpMeldungen.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        grpMeldungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemHinweisMeldungen, itemResetMsg})
        grpMeldungen.Location = New Point(0, 398)
        grpMeldungen.Name = "grpMeldungen"
        grpMeldungen.Size = New Size(523, 88)
        grpMeldungen.Text = "Programmmeldungen"
        ' 
        ' itemHinweisMeldungen
        ' 
        itemHinweisMeldungen.Control = lblHinweisMeldungen
        itemHinweisMeldungen.Location = New Point(0, 0)
        itemHinweisMeldungen.Name = "itemHinweisMeldungen"
        itemHinweisMeldungen.Size = New Size(337, 43)
        itemHinweisMeldungen.TextVisible = False
        ' 
        ' itemResetMsg
        ' 
        itemResetMsg.Control = cmdResetMsg
        itemResetMsg.Location = New Point(337, 0)
        itemResetMsg.Name = "itemResetMsg"
        itemResetMsg.Size = New Size(162, 43)
        itemResetMsg.TextVisible = False
        ' 
        ' grpAuswahllisten
        ' 
        grpAuswahllisten.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        grpAuswahllisten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemHinweisAuswahllisten, itemResetComboBoxLists})
        grpAuswahllisten.Location = New Point(0, 486)
        grpAuswahllisten.Name = "grpAuswahllisten"
        grpAuswahllisten.Size = New Size(523, 88)
        grpAuswahllisten.Text = "Auswahllisten"
        ' 
        ' itemHinweisAuswahllisten
        ' 
        itemHinweisAuswahllisten.Control = lblHinweisAuswahllisten
        itemHinweisAuswahllisten.Location = New Point(0, 0)
        itemHinweisAuswahllisten.Name = "itemHinweisAuswahllisten"
        itemHinweisAuswahllisten.Size = New Size(337, 43)
        itemHinweisAuswahllisten.TextVisible = False
        ' 
        ' itemResetComboBoxLists
        ' 
        itemResetComboBoxLists.Control = cmdResetComboBoxLists
        itemResetComboBoxLists.Location = New Point(337, 0)
        itemResetComboBoxLists.Name = "itemResetComboBoxLists"
        itemResetComboBoxLists.Size = New Size(162, 43)
        itemResetComboBoxLists.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.Location = New Point(0, 574)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(523, 10)
        ' 
        ' ctlActions
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "ctlActions"
        Size = New Size(560, 420)
        DirectCast(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        DirectCast(chkDefaultBeobachter.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboDefaultBeobachter, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkDefaultBestimmer.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboDefaultBestimmer, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkDefaultHerkunft.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboDefaultHerkunft, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkDefaultQuelle.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(txtDefaultQuelle, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkDefaultFlagService.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboDefaultFlagService, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(txtPfad, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(txtMaxPictureWidth, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(txtMaxPictureHeight, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboPictureFormat, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkSyncFilesInBackground.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(txtShapeFile, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboShapeField, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboShapeInfoStandardField, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Root, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpStandardwerte, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpZeileBeobachter, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDefaultBeobachter, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemBeobachterWert, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpZeileBestimmer, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDefaultBestimmer, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemBestimmerWert, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpZeileHerkunft, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDefaultHerkunft, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemHerkunftWert, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpZeileQuelle, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDefaultQuelle, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemQuelleWert, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpZeileFlagService, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDefaultFlagService, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemFlagServiceWert, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpBilder, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemPfad, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemMaxPictureWidth, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemMaxPictureHeight, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemPictureFormat, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemSyncFilesInBackground, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpShape, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemShapeFile, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemShapeField, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemShapeInfoStandardField, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpMeldungen, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemHinweisMeldungen, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemResetMsg, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpAuswahllisten, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemHinweisAuswahllisten, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemResetComboBoxLists, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkDefaultBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboDefaultBeobachter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents chkDefaultBestimmer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboDefaultBestimmer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents chkDefaultHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboDefaultHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents chkDefaultQuelle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtDefaultQuelle As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents chkDefaultFlagService As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboDefaultFlagService As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtPfad As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents txtMaxPictureWidth As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMaxPictureHeight As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboPictureFormat As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents chkSyncFilesInBackground As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents cboShapeField As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboShapeInfoStandardField As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cmdResetMsg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblHinweisMeldungen As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHinweisAuswahllisten As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemHinweisMeldungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisAuswahllisten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmdResetComboBoxLists As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpStandardwerte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZeileBeobachter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDefaultBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeobachterWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpZeileBestimmer As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDefaultBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBestimmerWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpZeileHerkunft As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDefaultHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunftWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpZeileQuelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDefaultQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelleWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpZeileFlagService As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDefaultFlagService As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFlagServiceWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpBilder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemPfad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMaxPictureWidth As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMaxPictureHeight As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPictureFormat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSyncFilesInBackground As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpShape As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemShapeFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeField As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeInfoStandardField As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpMeldungen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemResetMsg As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpAuswahllisten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemResetComboBoxLists As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
