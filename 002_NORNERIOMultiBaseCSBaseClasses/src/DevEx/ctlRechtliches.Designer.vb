Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRechtliches
    Inherits ctlOptionsseite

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.lblFirma = New DevExpress.XtraEditors.LabelControl()
        Me.lblAnschrift = New DevExpress.XtraEditors.LabelControl()
        Me.lblGeschaeftsfuehrer = New DevExpress.XtraEditors.LabelControl()
        Me.lblRegister = New DevExpress.XtraEditors.LabelControl()
        Me.lblUmsatzsteuer = New DevExpress.XtraEditors.LabelControl()
        Me.lblSteuernummer = New DevExpress.XtraEditors.LabelControl()
        Me.lblTelefon = New DevExpress.XtraEditors.LabelControl()
        Me.lnkImpressum = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.lblSupportHinweis = New DevExpress.XtraEditors.LabelControl()
        Me.lnkHelpdesk = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAnbieter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFirma = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnschrift = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeschaeftsfuehrer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegister = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUmsatzsteuer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSteuernummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTelefon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemImpressum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpSupport = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSupportHinweis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHelpdesk = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAnbieter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnschrift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeschaeftsfuehrer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUmsatzsteuer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSteuernummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemImpressum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSupport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSupportHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHelpdesk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.lblFirma)
        Me.LayoutMain.Controls.Add(Me.lblAnschrift)
        Me.LayoutMain.Controls.Add(Me.lblGeschaeftsfuehrer)
        Me.LayoutMain.Controls.Add(Me.lblRegister)
        Me.LayoutMain.Controls.Add(Me.lblUmsatzsteuer)
        Me.LayoutMain.Controls.Add(Me.lblSteuernummer)
        Me.LayoutMain.Controls.Add(Me.lblTelefon)
        Me.LayoutMain.Controls.Add(Me.lnkImpressum)
        Me.LayoutMain.Controls.Add(Me.lblSupportHinweis)
        Me.LayoutMain.Controls.Add(Me.lnkHelpdesk)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'lblFirma
        '
        Me.lblFirma.AccessibleDescription = "Name des Anbieters."
        Me.lblFirma.AccessibleName = "Anbieter"
        Me.lblFirma.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblFirma.Location = New System.Drawing.Point(162, 35)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(386, 20)
        Me.lblFirma.StyleController = Me.LayoutMain
        Me.lblFirma.TabIndex = 0
        Me.lblFirma.Text = "melrevik GmbH"
        '
        'lblAnschrift
        '
        Me.lblAnschrift.AccessibleDescription = "Anschrift des Anbieters."
        Me.lblAnschrift.AccessibleName = "Anschrift"
        Me.lblAnschrift.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblAnschrift.Location = New System.Drawing.Point(162, 61)
        Me.lblAnschrift.Name = "lblAnschrift"
        Me.lblAnschrift.Size = New System.Drawing.Size(386, 20)
        Me.lblAnschrift.StyleController = Me.LayoutMain
        Me.lblAnschrift.TabIndex = 1
        Me.lblAnschrift.Text = "Musterstraße 1, 01234 Musterdorf"
        '
        'lblGeschaeftsfuehrer
        '
        Me.lblGeschaeftsfuehrer.AccessibleDescription = "Vertretungsberechtigte Geschäftsführer."
        Me.lblGeschaeftsfuehrer.AccessibleName = "Geschäftsführer"
        Me.lblGeschaeftsfuehrer.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblGeschaeftsfuehrer.Location = New System.Drawing.Point(162, 87)
        Me.lblGeschaeftsfuehrer.Name = "lblGeschaeftsfuehrer"
        Me.lblGeschaeftsfuehrer.Size = New System.Drawing.Size(386, 20)
        Me.lblGeschaeftsfuehrer.StyleController = Me.LayoutMain
        Me.lblGeschaeftsfuehrer.TabIndex = 2
        Me.lblGeschaeftsfuehrer.Text = "Max Mustermann, Erika Musterfrau"
        '
        'lblRegister
        '
        Me.lblRegister.AccessibleDescription = "Registergericht und Registernummer."
        Me.lblRegister.AccessibleName = "Registereintrag"
        Me.lblRegister.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblRegister.Location = New System.Drawing.Point(162, 113)
        Me.lblRegister.Name = "lblRegister"
        Me.lblRegister.Size = New System.Drawing.Size(386, 20)
        Me.lblRegister.StyleController = Me.LayoutMain
        Me.lblRegister.TabIndex = 3
        Me.lblRegister.Text = "Registergericht Musterstadt, HRB 12345"
        '
        'lblUmsatzsteuer
        '
        Me.lblUmsatzsteuer.AccessibleDescription = "Umsatzsteuer-Identifikationsnummer."
        Me.lblUmsatzsteuer.AccessibleName = "Umsatzsteuer-Identifikationsnummer"
        Me.lblUmsatzsteuer.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblUmsatzsteuer.Location = New System.Drawing.Point(162, 139)
        Me.lblUmsatzsteuer.Name = "lblUmsatzsteuer"
        Me.lblUmsatzsteuer.Size = New System.Drawing.Size(386, 20)
        Me.lblUmsatzsteuer.StyleController = Me.LayoutMain
        Me.lblUmsatzsteuer.TabIndex = 4
        Me.lblUmsatzsteuer.Text = "DE123456789"
        '
        'lblSteuernummer
        '
        Me.lblSteuernummer.AccessibleDescription = "Steuernummer des Anbieters."
        Me.lblSteuernummer.AccessibleName = "Steuernummer"
        Me.lblSteuernummer.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblSteuernummer.Location = New System.Drawing.Point(162, 165)
        Me.lblSteuernummer.Name = "lblSteuernummer"
        Me.lblSteuernummer.Size = New System.Drawing.Size(386, 20)
        Me.lblSteuernummer.StyleController = Me.LayoutMain
        Me.lblSteuernummer.TabIndex = 5
        Me.lblSteuernummer.Text = "123 / 456 / 78901"
        '
        'lblTelefon
        '
        Me.lblTelefon.AccessibleDescription = "Telefonnummer des Anbieters. Nicht für Supportanfragen zu MultiBaseCS."
        Me.lblTelefon.AccessibleName = "Telefon"
        Me.lblTelefon.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblTelefon.Location = New System.Drawing.Point(162, 191)
        Me.lblTelefon.Name = "lblTelefon"
        Me.lblTelefon.Size = New System.Drawing.Size(386, 20)
        Me.lblTelefon.StyleController = Me.LayoutMain
        Me.lblTelefon.TabIndex = 6
        Me.lblTelefon.Text = "+49 123 456 789 (kein MultiBaseCS-Support)"
        '
        'lnkImpressum
        '
        Me.lnkImpressum.AccessibleDescription = "Öffnet das vollständige Impressum im Browser."
        Me.lnkImpressum.AccessibleName = "Vollständiges Impressum"
        Me.lnkImpressum.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lnkImpressum.Location = New System.Drawing.Point(162, 217)
        Me.lnkImpressum.Name = "lnkImpressum"
        Me.lnkImpressum.Size = New System.Drawing.Size(386, 20)
        Me.lnkImpressum.StyleController = Me.LayoutMain
        Me.lnkImpressum.TabIndex = 7
        Me.lnkImpressum.Text = "www.multibasecs.example/impressum"
        '
        'lblSupportHinweis
        '
        Me.lblSupportHinweis.AccessibleDescription = "Erläuterung zum Weg für Supportanfragen."
        Me.lblSupportHinweis.AccessibleName = "Hinweis zum Support"
        Me.lblSupportHinweis.Appearance.Options.UseTextOptions = True
        Me.lblSupportHinweis.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblSupportHinweis.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblSupportHinweis.Location = New System.Drawing.Point(12, 288)
        Me.lblSupportHinweis.Name = "lblSupportHinweis"
        Me.lblSupportHinweis.Size = New System.Drawing.Size(536, 44)
        Me.lblSupportHinweis.StyleController = Me.LayoutMain
        Me.lblSupportHinweis.TabIndex = 8
        Me.lblSupportHinweis.Text = "Unterstützung zu MultiBaseCS gibt es über das Helpdesk-System. Die oben genannte " &
    "Telefonnummer ist die des Unternehmens und nicht die des Supports."
        '
        'lnkHelpdesk
        '
        Me.lnkHelpdesk.AccessibleDescription = "Öffnet das Helpdesk-System im Browser."
        Me.lnkHelpdesk.AccessibleName = "Helpdesk"
        Me.lnkHelpdesk.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lnkHelpdesk.Location = New System.Drawing.Point(162, 336)
        Me.lnkHelpdesk.Name = "lnkHelpdesk"
        Me.lnkHelpdesk.Size = New System.Drawing.Size(386, 20)
        Me.lnkHelpdesk.StyleController = Me.LayoutMain
        Me.lnkHelpdesk.TabIndex = 9
        Me.lnkHelpdesk.Text = "helpdesk.melrevik.example"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAnbieter, Me.grpSupport, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpAnbieter
        '
        Me.grpAnbieter.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.grpAnbieter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFirma, Me.itemAnschrift, Me.itemGeschaeftsfuehrer, Me.itemRegister, Me.itemUmsatzsteuer, Me.itemSteuernummer, Me.itemTelefon, Me.itemImpressum})
        Me.grpAnbieter.Location = New System.Drawing.Point(0, 0)
        Me.grpAnbieter.Name = "grpAnbieter"
        Me.grpAnbieter.Size = New System.Drawing.Size(560, 251)
        Me.grpAnbieter.Text = "Anbieter"
        '
        'itemFirma
        '
        Me.itemFirma.Control = Me.lblFirma
        Me.itemFirma.Location = New System.Drawing.Point(0, 0)
        Me.itemFirma.Name = "itemFirma"
        Me.itemFirma.Size = New System.Drawing.Size(540, 26)
        Me.itemFirma.Text = "Unternehmen"
        '
        'itemAnschrift
        '
        Me.itemAnschrift.Control = Me.lblAnschrift
        Me.itemAnschrift.Location = New System.Drawing.Point(0, 26)
        Me.itemAnschrift.Name = "itemAnschrift"
        Me.itemAnschrift.Size = New System.Drawing.Size(540, 26)
        Me.itemAnschrift.Text = "Anschrift"
        '
        'itemGeschaeftsfuehrer
        '
        Me.itemGeschaeftsfuehrer.Control = Me.lblGeschaeftsfuehrer
        Me.itemGeschaeftsfuehrer.Location = New System.Drawing.Point(0, 52)
        Me.itemGeschaeftsfuehrer.Name = "itemGeschaeftsfuehrer"
        Me.itemGeschaeftsfuehrer.Size = New System.Drawing.Size(540, 26)
        Me.itemGeschaeftsfuehrer.Text = "Geschäftsführer"
        '
        'itemRegister
        '
        Me.itemRegister.Control = Me.lblRegister
        Me.itemRegister.Location = New System.Drawing.Point(0, 78)
        Me.itemRegister.Name = "itemRegister"
        Me.itemRegister.Size = New System.Drawing.Size(540, 26)
        Me.itemRegister.Text = "Registereintrag"
        '
        'itemUmsatzsteuer
        '
        Me.itemUmsatzsteuer.Control = Me.lblUmsatzsteuer
        Me.itemUmsatzsteuer.Location = New System.Drawing.Point(0, 104)
        Me.itemUmsatzsteuer.Name = "itemUmsatzsteuer"
        Me.itemUmsatzsteuer.Size = New System.Drawing.Size(540, 26)
        Me.itemUmsatzsteuer.Text = "USt-IdNr."
        '
        'itemSteuernummer
        '
        Me.itemSteuernummer.Control = Me.lblSteuernummer
        Me.itemSteuernummer.Location = New System.Drawing.Point(0, 130)
        Me.itemSteuernummer.Name = "itemSteuernummer"
        Me.itemSteuernummer.Size = New System.Drawing.Size(540, 26)
        Me.itemSteuernummer.Text = "Steuernummer"
        '
        'itemTelefon
        '
        Me.itemTelefon.Control = Me.lblTelefon
        Me.itemTelefon.Location = New System.Drawing.Point(0, 156)
        Me.itemTelefon.Name = "itemTelefon"
        Me.itemTelefon.Size = New System.Drawing.Size(540, 26)
        Me.itemTelefon.Text = "Telefon"
        '
        'itemImpressum
        '
        Me.itemImpressum.Control = Me.lnkImpressum
        Me.itemImpressum.Location = New System.Drawing.Point(0, 182)
        Me.itemImpressum.Name = "itemImpressum"
        Me.itemImpressum.Size = New System.Drawing.Size(540, 26)
        Me.itemImpressum.Text = "Vollständiges Impressum"
        '
        'grpSupport
        '
        Me.grpSupport.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.grpSupport.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSupportHinweis, Me.itemHelpdesk})
        Me.grpSupport.Location = New System.Drawing.Point(0, 251)
        Me.grpSupport.Name = "grpSupport"
        Me.grpSupport.Size = New System.Drawing.Size(560, 121)
        Me.grpSupport.Text = "Support"
        '
        'itemSupportHinweis
        '
        Me.itemSupportHinweis.Control = Me.lblSupportHinweis
        Me.itemSupportHinweis.Location = New System.Drawing.Point(0, 0)
        Me.itemSupportHinweis.Name = "itemSupportHinweis"
        Me.itemSupportHinweis.Size = New System.Drawing.Size(540, 48)
        Me.itemSupportHinweis.TextVisible = False
        '
        'itemHelpdesk
        '
        Me.itemHelpdesk.Control = Me.lnkHelpdesk
        Me.itemHelpdesk.Location = New System.Drawing.Point(0, 48)
        Me.itemHelpdesk.Name = "itemHelpdesk"
        Me.itemHelpdesk.Size = New System.Drawing.Size(540, 26)
        Me.itemHelpdesk.Text = "Helpdesk"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 372)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 48)
        '
        'ctlRechtliches
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlRechtliches"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAnbieter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFirma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnschrift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeschaeftsfuehrer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUmsatzsteuer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSteuernummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemImpressum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSupport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSupportHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHelpdesk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lblFirma As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAnschrift As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblGeschaeftsfuehrer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRegister As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUmsatzsteuer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSteuernummer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTelefon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lnkImpressum As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents lblSupportHinweis As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lnkHelpdesk As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAnbieter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFirma As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnschrift As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeschaeftsfuehrer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRegister As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUmsatzsteuer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSteuernummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTelefon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemImpressum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpSupport As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSupportHinweis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHelpdesk As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
