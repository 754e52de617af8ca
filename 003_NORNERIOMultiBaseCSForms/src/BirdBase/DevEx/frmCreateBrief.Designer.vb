Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCreateBrief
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
        Me.components = New System.ComponentModel.Container()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.lstBriefeChecked = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.lstBriefe = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtStatus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkUseBrief = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUseAlternativeAdresse = New DevExpress.XtraEditors.CheckEdit()
        Me.chkInsertEuringCode = New DevExpress.XtraEditors.CheckEdit()
        Me.chkInsertPointLinks = New DevExpress.XtraEditors.CheckEdit()
        Me.chkInsertLebensgeschichte = New DevExpress.XtraEditors.CheckEdit()
        Me.chkKorrektur = New DevExpress.XtraEditors.CheckEdit()
        Me.chkErinnerung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkLoeschung = New DevExpress.XtraEditors.CheckEdit()
        Me.txtAdressat = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHinweis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.tabAnsicht = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.pageDruckpflicht = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.pageGedruckt = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.pageFreierDruck = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeMitte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeBriefe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemListeChecked = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemListe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GruppeInfo = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GruppeOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUseBrief = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseAlternativeAdresse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInsertEuringCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInsertPointLinks = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInsertLebensgeschichte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKorrektur = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErinnerung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLoeschung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GruppeFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAdressat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweis = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.lstBriefeChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstBriefe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseBrief.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseAlternativeAdresse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInsertEuringCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInsertPointLinks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInsertLebensgeschichte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKorrektur.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkErinnerung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLoeschung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabAnsicht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pageDruckpflicht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pageGedruckt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pageFreierDruck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeMitte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeBriefe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseBrief, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseAlternativeAdresse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInsertEuringCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInsertPointLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInsertLebensgeschichte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKorrektur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErinnerung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLoeschung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAdressat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.lstBriefeChecked)
        Me.LayoutMain.Controls.Add(Me.lstBriefe)
        Me.LayoutMain.Controls.Add(Me.txtStatus)
        Me.LayoutMain.Controls.Add(Me.chkUseBrief)
        Me.LayoutMain.Controls.Add(Me.chkUseAlternativeAdresse)
        Me.LayoutMain.Controls.Add(Me.chkInsertEuringCode)
        Me.LayoutMain.Controls.Add(Me.chkInsertPointLinks)
        Me.LayoutMain.Controls.Add(Me.chkInsertLebensgeschichte)
        Me.LayoutMain.Controls.Add(Me.chkKorrektur)
        Me.LayoutMain.Controls.Add(Me.chkErinnerung)
        Me.LayoutMain.Controls.Add(Me.chkLoeschung)
        Me.LayoutMain.Controls.Add(Me.txtAdressat)
        Me.LayoutMain.Controls.Add(Me.txtHinweis)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(900, 562)
        Me.LayoutMain.TabIndex = 0
        '
        'lstBriefeChecked
        '
        Me.lstBriefeChecked.AccessibleDescription = "Briefe, die gedruckt werden sollen; die Haken bestimmen die Auswahl"
        Me.lstBriefeChecked.AccessibleName = "Druckpflichtige Briefe"
        Me.lstBriefeChecked.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstBriefeChecked.CheckOnClick = True
        Me.lstBriefeChecked.Location = New System.Drawing.Point(24, 61)
        Me.lstBriefeChecked.Name = "lstBriefeChecked"
        Me.lstBriefeChecked.Size = New System.Drawing.Size(529, 212)
        Me.lstBriefeChecked.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstBriefeChecked.StyleController = Me.LayoutMain
        Me.lstBriefeChecked.TabIndex = 3
        '
        'lstBriefe
        '
        Me.lstBriefe.AccessibleDescription = "Briefe zur Auswahl"
        Me.lstBriefe.AccessibleName = "Briefe"
        Me.lstBriefe.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstBriefe.Location = New System.Drawing.Point(24, 61)
        Me.lstBriefe.Name = "lstBriefe"
        Me.lstBriefe.Size = New System.Drawing.Size(529, 212)
        Me.lstBriefe.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstBriefe.StyleController = Me.LayoutMain
        Me.lstBriefe.TabIndex = 4
        '
        'txtStatus
        '
        Me.txtStatus.AccessibleDescription = "Hinweise zum ausgewählten Brief"
        Me.txtStatus.AccessibleName = "Informationen zum Brief"
        Me.txtStatus.ForeColor = System.Drawing.Color.Coral
        Me.txtStatus.IsMultiLine = True
        Me.txtStatus.IsReadOnly = True
        Me.txtStatus.Location = New System.Drawing.Point(571, 61)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.RahmenSichtbar = False
        Me.txtStatus.Size = New System.Drawing.Size(305, 212)
        Me.txtStatus.TabIndex = 5
        Me.txtStatus.TabStop = False
        '
        'chkUseBrief
        '
        Me.chkUseBrief.AccessibleDescription = "Immer einen Brief erzeugen, auch wenn eine E-Mail-Adresse hinterlegt ist"
        Me.chkUseBrief.AccessibleName = "Immer Briefausgabe"
        Me.chkUseBrief.Location = New System.Drawing.Point(24, 306)
        Me.chkUseBrief.Name = "chkUseBrief"
        Me.chkUseBrief.Properties.Caption = "Immer Briefausgabe (keine E-Mail erzeugen)"
        Me.chkUseBrief.Size = New System.Drawing.Size(400, 20)
        Me.chkUseBrief.StyleController = Me.LayoutMain
        Me.chkUseBrief.TabIndex = 6
        '
        'chkUseAlternativeAdresse
        '
        Me.chkUseAlternativeAdresse.AccessibleDescription = "Die beim Adressaten hinterlegte zweite Anschrift verwenden"
        Me.chkUseAlternativeAdresse.AccessibleName = "Alternative Adresse verwenden"
        Me.chkUseAlternativeAdresse.Location = New System.Drawing.Point(24, 330)
        Me.chkUseAlternativeAdresse.Name = "chkUseAlternativeAdresse"
        Me.chkUseAlternativeAdresse.Properties.Caption = "Alternative Adresse verwenden"
        Me.chkUseAlternativeAdresse.Size = New System.Drawing.Size(400, 20)
        Me.chkUseAlternativeAdresse.StyleController = Me.LayoutMain
        Me.chkUseAlternativeAdresse.TabIndex = 7
        '
        'chkInsertEuringCode
        '
        Me.chkInsertEuringCode.AccessibleDescription = "Den EURING-2000+-Code an den Brief anhängen"
        Me.chkInsertEuringCode.AccessibleName = "Euring 2000+ Code hinzufügen"
        Me.chkInsertEuringCode.Location = New System.Drawing.Point(24, 354)
        Me.chkInsertEuringCode.Name = "chkInsertEuringCode"
        Me.chkInsertEuringCode.Properties.Caption = "Euring 2000+ Code hinzufügen"
        Me.chkInsertEuringCode.Size = New System.Drawing.Size(400, 20)
        Me.chkInsertEuringCode.StyleController = Me.LayoutMain
        Me.chkInsertEuringCode.TabIndex = 8
        '
        'chkInsertPointLinks
        '
        Me.chkInsertPointLinks.AccessibleDescription = "Verweise auf Google Maps für die Fundorte anhängen"
        Me.chkInsertPointLinks.AccessibleName = "Google-Maps Links hinzufügen"
        Me.chkInsertPointLinks.Location = New System.Drawing.Point(24, 378)
        Me.chkInsertPointLinks.Name = "chkInsertPointLinks"
        Me.chkInsertPointLinks.Properties.Caption = "Google-Maps Links hinzufügen"
        Me.chkInsertPointLinks.Size = New System.Drawing.Size(400, 20)
        Me.chkInsertPointLinks.StyleController = Me.LayoutMain
        Me.chkInsertPointLinks.TabIndex = 9
        '
        'chkInsertLebensgeschichte
        '
        Me.chkInsertLebensgeschichte.AccessibleDescription = "Die Lebensgeschichte des Vogels an den Brief anhängen"
        Me.chkInsertLebensgeschichte.AccessibleName = "Lebensgeschichte hinzufügen"
        Me.chkInsertLebensgeschichte.Location = New System.Drawing.Point(24, 402)
        Me.chkInsertLebensgeschichte.Name = "chkInsertLebensgeschichte"
        Me.chkInsertLebensgeschichte.Properties.Caption = "Lebensgeschichte hinzufügen"
        Me.chkInsertLebensgeschichte.Size = New System.Drawing.Size(400, 20)
        Me.chkInsertLebensgeschichte.StyleController = Me.LayoutMain
        Me.chkInsertLebensgeschichte.TabIndex = 10
        '
        'chkKorrektur
        '
        Me.chkKorrektur.AccessibleDescription = "Vermerken, dass der Brief eine Korrektur betrifft"
        Me.chkKorrektur.AccessibleName = "Korrekturvermerk hinzufügen"
        Me.chkKorrektur.Location = New System.Drawing.Point(24, 426)
        Me.chkKorrektur.Name = "chkKorrektur"
        Me.chkKorrektur.Properties.Caption = "Korrekturvermerk hinzufügen"
        Me.chkKorrektur.Size = New System.Drawing.Size(400, 20)
        Me.chkKorrektur.StyleController = Me.LayoutMain
        Me.chkKorrektur.TabIndex = 11
        '
        'chkErinnerung
        '
        Me.chkErinnerung.AccessibleDescription = "Vermerken, dass der Brief eine Erinnerung ist"
        Me.chkErinnerung.AccessibleName = "Erinnerungsvermerk hinzufügen"
        Me.chkErinnerung.Location = New System.Drawing.Point(24, 450)
        Me.chkErinnerung.Name = "chkErinnerung"
        Me.chkErinnerung.Properties.Caption = "Erinnerungsvermerk hinzufügen"
        Me.chkErinnerung.Size = New System.Drawing.Size(400, 20)
        Me.chkErinnerung.StyleController = Me.LayoutMain
        Me.chkErinnerung.TabIndex = 12
        '
        'chkLoeschung
        '
        Me.chkLoeschung.AccessibleDescription = "Vermerken, dass der Brief eine Löschung betrifft"
        Me.chkLoeschung.AccessibleName = "Löschungsvermerk hinzufügen"
        Me.chkLoeschung.Location = New System.Drawing.Point(24, 474)
        Me.chkLoeschung.Name = "chkLoeschung"
        Me.chkLoeschung.Properties.Caption = "Löschungsvermerk hinzufügen"
        Me.chkLoeschung.Size = New System.Drawing.Size(400, 20)
        Me.chkLoeschung.StyleController = Me.LayoutMain
        Me.chkLoeschung.TabIndex = 13
        '
        'txtAdressat
        '
        Me.txtAdressat.AccessibleDescription = "Person oder Zentrale, an die der Brief geht"
        Me.txtAdressat.AccessibleName = "Adressat"
        Me.txtAdressat.IsResetTextOnValidate = True
        Me.txtAdressat.IsSorted = True
        Me.txtAdressat.Location = New System.Drawing.Point(510, 306)
        Me.txtAdressat.Name = "txtAdressat"
        Me.txtAdressat.Size = New System.Drawing.Size(250, 22)
        Me.txtAdressat.TabIndex = 14
        Me.txtAdressat.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Beobachter
        '
        'txtHinweis
        '
        Me.txtHinweis.AccessibleDescription = "Freier Text, der in den Brief übernommen wird"
        Me.txtHinweis.AccessibleName = "Hinweise"
        Me.txtHinweis.IsMultiLine = True
        Me.txtHinweis.Location = New System.Drawing.Point(510, 332)
        Me.txtHinweis.Name = "txtHinweis"
        Me.txtHinweis.Size = New System.Drawing.Size(250, 162)
        Me.txtHinweis.TabIndex = 15
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.Location = New System.Drawing.Point(0, 562)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonText = "Dokumente &erstellen"
        Me.FormFooter.Size = New System.Drawing.Size(900, 38)
        Me.FormFooter.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.tabAnsicht})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.Root.Spacing = New DevExpress.XtraLayout.Utils.Padding(4, 4, 6, 6)
        Me.Root.Size = New System.Drawing.Size(900, 562)
        Me.Root.Text = "Briefe"
        Me.Root.TextVisible = True
        '
        'tabAnsicht
        '
        Me.tabAnsicht.Location = New System.Drawing.Point(0, 0)
        Me.tabAnsicht.Name = "tabAnsicht"
        Me.tabAnsicht.SelectedTabPage = Me.pageDruckpflicht
        Me.tabAnsicht.Size = New System.Drawing.Size(876, 538)
        Me.tabAnsicht.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.pageDruckpflicht, Me.pageGedruckt, Me.pageFreierDruck})
        '
        'pageDruckpflicht
        '
        Me.pageDruckpflicht.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeMitte})
        Me.pageDruckpflicht.Location = New System.Drawing.Point(0, 0)
        Me.pageDruckpflicht.Name = "pageDruckpflicht"
        Me.pageDruckpflicht.Size = New System.Drawing.Size(852, 492)
        Me.pageDruckpflicht.Text = "Druckpflichtige Briefe"
        '
        'pageGedruckt
        '
        Me.pageGedruckt.Location = New System.Drawing.Point(0, 0)
        Me.pageGedruckt.Name = "pageGedruckt"
        Me.pageGedruckt.Size = New System.Drawing.Size(852, 492)
        Me.pageGedruckt.Text = "Gedruckte Briefe"
        '
        'pageFreierDruck
        '
        Me.pageFreierDruck.Location = New System.Drawing.Point(0, 0)
        Me.pageFreierDruck.Name = "pageFreierDruck"
        Me.pageFreierDruck.Size = New System.Drawing.Size(852, 492)
        Me.pageFreierDruck.Text = "Freier Briefdruck"
        '
        'GruppeMitte
        '
        Me.GruppeMitte.GroupBordersVisible = False
        Me.GruppeMitte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeBriefe, Me.GruppeInfo, Me.GruppeOptionen, Me.GruppeFelder})
        Me.GruppeMitte.Location = New System.Drawing.Point(0, 0)
        Me.GruppeMitte.Name = "GruppeMitte"
        Me.GruppeMitte.Size = New System.Drawing.Size(852, 492)
        Me.GruppeMitte.TextVisible = False
        '
        'GruppeBriefe
        '
        Me.GruppeBriefe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemListeChecked, Me.itemListe})
        Me.GruppeBriefe.Location = New System.Drawing.Point(0, 0)
        Me.GruppeBriefe.Name = "GruppeBriefe"
        Me.GruppeBriefe.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeBriefe.Size = New System.Drawing.Size(310, 252)
        Me.GruppeBriefe.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeBriefe.Text = "Briefe"
        '
        'itemListeChecked
        '
        Me.itemListeChecked.Control = Me.lstBriefeChecked
        Me.itemListeChecked.Location = New System.Drawing.Point(0, 0)
        Me.itemListeChecked.MinSize = New System.Drawing.Size(1, 60)
        Me.itemListeChecked.Name = "itemListeChecked"
        Me.itemListeChecked.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemListeChecked.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemListeChecked.Size = New System.Drawing.Size(302, 216)
        Me.itemListeChecked.TextVisible = False
        '
        'itemListe
        '
        Me.itemListe.Control = Me.lstBriefe
        Me.itemListe.Location = New System.Drawing.Point(0, 0)
        Me.itemListe.MinSize = New System.Drawing.Size(1, 60)
        Me.itemListe.Name = "itemListe"
        Me.itemListe.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemListe.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemListe.Size = New System.Drawing.Size(302, 216)
        Me.itemListe.TextVisible = False
        Me.itemListe.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'GruppeInfo
        '
        Me.GruppeInfo.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStatus})
        Me.GruppeInfo.Location = New System.Drawing.Point(310, 0)
        Me.GruppeInfo.Name = "GruppeInfo"
        Me.GruppeInfo.Size = New System.Drawing.Size(542, 252)
        Me.GruppeInfo.Spacing = New DevExpress.XtraLayout.Utils.Padding(8, 0, 0, 0)
        Me.GruppeInfo.Text = "Informationen zum ausgewählten Brief"
        '
        'itemStatus
        '
        Me.itemStatus.Control = Me.txtStatus
        Me.itemStatus.Location = New System.Drawing.Point(0, 0)
        Me.itemStatus.MinSize = New System.Drawing.Size(1, 40)
        Me.itemStatus.Name = "itemStatus"
        Me.itemStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStatus.Size = New System.Drawing.Size(518, 216)
        Me.itemStatus.TextVisible = False
        '
        'GruppeOptionen
        '
        Me.GruppeOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseBrief, Me.itemUseAlternativeAdresse, Me.itemInsertEuringCode, Me.itemInsertPointLinks, Me.itemInsertLebensgeschichte, Me.itemKorrektur, Me.itemErinnerung, Me.itemLoeschung})
        Me.GruppeOptionen.Location = New System.Drawing.Point(0, 252)
        Me.GruppeOptionen.Name = "GruppeOptionen"
        Me.GruppeOptionen.Size = New System.Drawing.Size(310, 240)
        Me.GruppeOptionen.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 8, 0)
        Me.GruppeOptionen.Text = "Einstellungen"
        '
        'itemUseBrief
        '
        Me.itemUseBrief.Control = Me.chkUseBrief
        Me.itemUseBrief.Location = New System.Drawing.Point(0, 0)
        Me.itemUseBrief.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemUseBrief.MinSize = New System.Drawing.Size(270, 24)
        Me.itemUseBrief.Name = "itemUseBrief"
        Me.itemUseBrief.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseBrief.Size = New System.Drawing.Size(286, 24)
        Me.itemUseBrief.TextVisible = False
        '
        'itemUseAlternativeAdresse
        '
        Me.itemUseAlternativeAdresse.Control = Me.chkUseAlternativeAdresse
        Me.itemUseAlternativeAdresse.Location = New System.Drawing.Point(0, 24)
        Me.itemUseAlternativeAdresse.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemUseAlternativeAdresse.MinSize = New System.Drawing.Size(120, 24)
        Me.itemUseAlternativeAdresse.Name = "itemUseAlternativeAdresse"
        Me.itemUseAlternativeAdresse.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseAlternativeAdresse.Size = New System.Drawing.Size(286, 24)
        Me.itemUseAlternativeAdresse.TextVisible = False
        '
        'itemInsertEuringCode
        '
        Me.itemInsertEuringCode.Control = Me.chkInsertEuringCode
        Me.itemInsertEuringCode.Location = New System.Drawing.Point(0, 48)
        Me.itemInsertEuringCode.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemInsertEuringCode.MinSize = New System.Drawing.Size(120, 24)
        Me.itemInsertEuringCode.Name = "itemInsertEuringCode"
        Me.itemInsertEuringCode.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemInsertEuringCode.Size = New System.Drawing.Size(286, 24)
        Me.itemInsertEuringCode.TextVisible = False
        '
        'itemInsertPointLinks
        '
        Me.itemInsertPointLinks.Control = Me.chkInsertPointLinks
        Me.itemInsertPointLinks.Location = New System.Drawing.Point(0, 72)
        Me.itemInsertPointLinks.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemInsertPointLinks.MinSize = New System.Drawing.Size(120, 24)
        Me.itemInsertPointLinks.Name = "itemInsertPointLinks"
        Me.itemInsertPointLinks.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemInsertPointLinks.Size = New System.Drawing.Size(286, 24)
        Me.itemInsertPointLinks.TextVisible = False
        '
        'itemInsertLebensgeschichte
        '
        Me.itemInsertLebensgeschichte.Control = Me.chkInsertLebensgeschichte
        Me.itemInsertLebensgeschichte.Location = New System.Drawing.Point(0, 96)
        Me.itemInsertLebensgeschichte.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemInsertLebensgeschichte.MinSize = New System.Drawing.Size(120, 24)
        Me.itemInsertLebensgeschichte.Name = "itemInsertLebensgeschichte"
        Me.itemInsertLebensgeschichte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemInsertLebensgeschichte.Size = New System.Drawing.Size(286, 24)
        Me.itemInsertLebensgeschichte.TextVisible = False
        '
        'itemKorrektur
        '
        Me.itemKorrektur.Control = Me.chkKorrektur
        Me.itemKorrektur.Location = New System.Drawing.Point(0, 120)
        Me.itemKorrektur.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemKorrektur.MinSize = New System.Drawing.Size(120, 24)
        Me.itemKorrektur.Name = "itemKorrektur"
        Me.itemKorrektur.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemKorrektur.Size = New System.Drawing.Size(286, 24)
        Me.itemKorrektur.TextVisible = False
        '
        'itemErinnerung
        '
        Me.itemErinnerung.Control = Me.chkErinnerung
        Me.itemErinnerung.Location = New System.Drawing.Point(0, 144)
        Me.itemErinnerung.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemErinnerung.MinSize = New System.Drawing.Size(120, 24)
        Me.itemErinnerung.Name = "itemErinnerung"
        Me.itemErinnerung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemErinnerung.Size = New System.Drawing.Size(286, 24)
        Me.itemErinnerung.TextVisible = False
        '
        'itemLoeschung
        '
        Me.itemLoeschung.Control = Me.chkLoeschung
        Me.itemLoeschung.Location = New System.Drawing.Point(0, 168)
        Me.itemLoeschung.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemLoeschung.MinSize = New System.Drawing.Size(120, 24)
        Me.itemLoeschung.Name = "itemLoeschung"
        Me.itemLoeschung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLoeschung.Size = New System.Drawing.Size(286, 24)
        Me.itemLoeschung.TextVisible = False
        '
        'GruppeFelder
        '
        Me.GruppeFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAdressat, Me.itemHinweis})
        Me.GruppeFelder.Location = New System.Drawing.Point(310, 252)
        Me.GruppeFelder.Name = "GruppeFelder"
        Me.GruppeFelder.Size = New System.Drawing.Size(542, 240)
        Me.GruppeFelder.Spacing = New DevExpress.XtraLayout.Utils.Padding(8, 0, 8, 0)
        Me.GruppeFelder.Text = "Adressat und Hinweise"
        '
        'itemAdressat
        '
        Me.itemAdressat.Control = Me.txtAdressat
        Me.itemAdressat.Location = New System.Drawing.Point(0, 0)
        Me.itemAdressat.MaxSize = New System.Drawing.Size(0, 26)
        Me.itemAdressat.MinSize = New System.Drawing.Size(120, 26)
        Me.itemAdressat.Name = "itemAdressat"
        Me.itemAdressat.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAdressat.Size = New System.Drawing.Size(518, 26)
        Me.itemAdressat.Text = "&Adressat"
        Me.itemAdressat.TextSize = New System.Drawing.Size(100, 13)
        '
        'itemHinweis
        '
        Me.itemHinweis.Control = Me.txtHinweis
        Me.itemHinweis.Location = New System.Drawing.Point(0, 26)
        Me.itemHinweis.MaxSize = New System.Drawing.Size(0, 170)
        Me.itemHinweis.MinSize = New System.Drawing.Size(120, 40)
        Me.itemHinweis.Name = "itemHinweis"
        Me.itemHinweis.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AlignWithControl
        Me.itemHinweis.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemHinweis.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemHinweis.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHinweis.Size = New System.Drawing.Size(518, 178)
        Me.itemHinweis.Text = "&Hinweise"
        Me.itemHinweis.TextSize = New System.Drawing.Size(100, 13)
        '
        'frmCreateBrief
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 660)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateBrief"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Briefdruck"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.lstBriefeChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstBriefe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseBrief.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseAlternativeAdresse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInsertEuringCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInsertPointLinks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInsertLebensgeschichte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKorrektur.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkErinnerung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLoeschung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabAnsicht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pageDruckpflicht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pageGedruckt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pageFreierDruck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeMitte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeBriefe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseBrief, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseAlternativeAdresse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInsertEuringCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInsertPointLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInsertLebensgeschichte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKorrektur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErinnerung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLoeschung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAdressat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents lstBriefeChecked As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents lstBriefe As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents txtStatus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents chkUseBrief As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseAlternativeAdresse As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkInsertEuringCode As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkInsertPointLinks As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkInsertLebensgeschichte As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkKorrektur As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkErinnerung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLoeschung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtAdressat As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHinweis As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents tabAnsicht As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents pageDruckpflicht As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents pageGedruckt As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents pageFreierDruck As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeMitte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeBriefe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemListeChecked As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GruppeInfo As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GruppeOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUseBrief As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseAlternativeAdresse As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInsertEuringCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInsertPointLinks As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInsertLebensgeschichte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKorrektur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemErinnerung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLoeschung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GruppeFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemAdressat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweis As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
