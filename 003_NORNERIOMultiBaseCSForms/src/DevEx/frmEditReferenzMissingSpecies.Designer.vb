Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditReferenzMissingSpecies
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtArtWissenschaftlich = New Standard.Controls.DevEx.EingabeText()
        txtAutor = New Standard.Controls.DevEx.EingabeText()
        txtArtDeutsch = New Standard.Controls.DevEx.EingabeText()
        txtKategorie = New Standard.Controls.DevEx.EingabeText()
        txtGruppe = New Standard.Controls.DevEx.EingabeText()
        txtBemerkungen = New Standard.Controls.DevEx.EingabeTextMemo()
        txtUserName = New Standard.Controls.DevEx.EingabeText()
        txtUserEMail = New Standard.Controls.DevEx.EingabeText()
        txtUserTelefon = New Standard.Controls.DevEx.EingabeText()
        txtEditorBemerkung = New Standard.Controls.DevEx.EingabeTextMemo()
        txtArt = New Standard.Controls.DevEx.EingabeTextButton()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        grpMelder = New DevExpress.XtraLayout.LayoutControlGroup()
        grpBearbeitung = New DevExpress.XtraLayout.LayoutControlGroup()
        itemArtWissenschaftlich = New DevExpress.XtraLayout.LayoutControlItem()
        itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtDeutsch = New DevExpress.XtraLayout.LayoutControlItem()
        itemKategorie = New DevExpress.XtraLayout.LayoutControlItem()
        itemGruppe = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkungen = New DevExpress.XtraLayout.LayoutControlItem()
        itemUserName = New DevExpress.XtraLayout.LayoutControlItem()
        itemUserEMail = New DevExpress.XtraLayout.LayoutControlItem()
        itemUserTelefon = New DevExpress.XtraLayout.LayoutControlItem()
        itemEditorBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpDaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpMelder, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBearbeitung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtWissenschaftlich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAutor, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtDeutsch, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKategorie, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGruppe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkungen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUserName, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUserEMail, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUserTelefon, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEditorBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArt, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtArtWissenschaftlich)
        LayoutMain.Controls.Add(txtAutor)
        LayoutMain.Controls.Add(txtArtDeutsch)
        LayoutMain.Controls.Add(txtKategorie)
        LayoutMain.Controls.Add(txtGruppe)
        LayoutMain.Controls.Add(txtBemerkungen)
        LayoutMain.Controls.Add(txtUserName)
        LayoutMain.Controls.Add(txtUserEMail)
        LayoutMain.Controls.Add(txtUserTelefon)
        LayoutMain.Controls.Add(txtEditorBemerkung)
        LayoutMain.Controls.Add(txtArt)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(662, 658)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtArtWissenschaftlich
        ' 
        txtArtWissenschaftlich.AccessibleDescription = "Gemeldete wissenschaftliche Bezeichnung; nur zur Anzeige."
        txtArtWissenschaftlich.AccessibleName = "Art-Wissenschaftlich"
        txtArtWissenschaftlich.IsReadOnly = True
        txtArtWissenschaftlich.Location = New Point(164, 32)
        txtArtWissenschaftlich.MaxLength = 32767
        txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        txtArtWissenschaftlich.Size = New Size(486, 22)
        txtArtWissenschaftlich.TabIndex = 0
        itemArtWissenschaftlich.Control = txtArtWissenschaftlich
        itemArtWissenschaftlich.Location = New Point(0, 0)
        itemArtWissenschaftlich.Name = "itemArtWissenschaftlich"
        itemArtWissenschaftlich.Size = New Size(614, 26)
        itemArtWissenschaftlich.Text = "Art-&Wissenschaftlich"
        ' 
        ' txtAutor
        ' 
        txtAutor.AccessibleDescription = "Gemeldeter Autor; nur zur Anzeige."
        txtAutor.AccessibleName = "Autor"
        txtAutor.IsReadOnly = True
        txtAutor.Location = New Point(164, 58)
        txtAutor.MaxLength = 32767
        txtAutor.Name = "txtAutor"
        txtAutor.Size = New Size(486, 22)
        txtAutor.TabIndex = 1
        itemAutor.Control = txtAutor
        itemAutor.Location = New Point(0, 26)
        itemAutor.Name = "itemAutor"
        itemAutor.Size = New Size(614, 26)
        itemAutor.Text = "A&utor"
        ' 
        ' txtArtDeutsch
        ' 
        txtArtDeutsch.AccessibleDescription = "Gemeldete deutsche Bezeichnung; nur zur Anzeige."
        txtArtDeutsch.AccessibleName = "Art-Deutsch"
        txtArtDeutsch.IsReadOnly = True
        txtArtDeutsch.Location = New Point(164, 84)
        txtArtDeutsch.MaxLength = 32767
        txtArtDeutsch.Name = "txtArtDeutsch"
        txtArtDeutsch.Size = New Size(486, 22)
        txtArtDeutsch.TabIndex = 2
        itemArtDeutsch.Control = txtArtDeutsch
        itemArtDeutsch.Location = New Point(0, 52)
        itemArtDeutsch.Name = "itemArtDeutsch"
        itemArtDeutsch.Size = New Size(614, 26)
        itemArtDeutsch.Text = "Art-&Deutsch"
        ' 
        ' txtKategorie
        ' 
        txtKategorie.AccessibleDescription = "Kategorie der Meldung; nur zur Anzeige."
        txtKategorie.AccessibleName = "Kategorie"
        txtKategorie.IsReadOnly = True
        txtKategorie.Location = New Point(164, 110)
        txtKategorie.MaxLength = 32767
        txtKategorie.Name = "txtKategorie"
        txtKategorie.Size = New Size(486, 22)
        txtKategorie.TabIndex = 3
        itemKategorie.Control = txtKategorie
        itemKategorie.Location = New Point(0, 78)
        itemKategorie.Name = "itemKategorie"
        itemKategorie.Size = New Size(614, 26)
        itemKategorie.Text = "&Kategorie"
        ' 
        ' txtGruppe
        ' 
        txtGruppe.AccessibleDescription = "Artengruppe der Meldung; nur zur Anzeige."
        txtGruppe.AccessibleName = "Artengruppe"
        txtGruppe.IsReadOnly = True
        txtGruppe.Location = New Point(164, 136)
        txtGruppe.MaxLength = 32767
        txtGruppe.Name = "txtGruppe"
        txtGruppe.Size = New Size(486, 22)
        txtGruppe.TabIndex = 4
        itemGruppe.Control = txtGruppe
        itemGruppe.Location = New Point(0, 104)
        itemGruppe.Name = "itemGruppe"
        itemGruppe.Size = New Size(614, 26)
        itemGruppe.Text = "Arten&gruppe"
        ' 
        ' txtBemerkungen
        ' 
        txtBemerkungen.AccessibleDescription = "Bemerkungen des Melders; nur zur Anzeige."
        txtBemerkungen.AccessibleName = "Bemerkungen"
        txtBemerkungen.IsReadOnly = True
        txtBemerkungen.Location = New Point(164, 162)
        txtBemerkungen.MaxLength = 0
        txtBemerkungen.Name = "txtBemerkungen"
        txtBemerkungen.Size = New Size(486, 100)
        txtBemerkungen.TabIndex = 5
        itemBemerkungen.Control = txtBemerkungen
        itemBemerkungen.Location = New Point(0, 130)
        itemBemerkungen.Name = "itemBemerkungen"
        itemBemerkungen.Size = New Size(614, 104)
        itemBemerkungen.Text = "&Bemerkungen"
        ' 
        ' txtUserName
        ' 
        txtUserName.AccessibleDescription = "Name des Melders; nur zur Anzeige."
        txtUserName.AccessibleName = "Melder: Name"
        txtUserName.IsReadOnly = True
        txtUserName.Location = New Point(164, 294)
        txtUserName.MaxLength = 32767
        txtUserName.Name = "txtUserName"
        txtUserName.Size = New Size(486, 22)
        txtUserName.TabIndex = 6
        itemUserName.Control = txtUserName
        itemUserName.Location = New Point(0, 0)
        itemUserName.Name = "itemUserName"
        itemUserName.Size = New Size(614, 26)
        itemUserName.Text = "&Name"
        ' 
        ' txtUserEMail
        ' 
        txtUserEMail.AccessibleDescription = "E-Mail-Adresse des Melders; nur zur Anzeige."
        txtUserEMail.AccessibleName = "Melder: E-Mail"
        txtUserEMail.IsReadOnly = True
        txtUserEMail.Location = New Point(164, 320)
        txtUserEMail.MaxLength = 32767
        txtUserEMail.Name = "txtUserEMail"
        txtUserEMail.Size = New Size(486, 22)
        txtUserEMail.TabIndex = 7
        itemUserEMail.Control = txtUserEMail
        itemUserEMail.Location = New Point(0, 26)
        itemUserEMail.Name = "itemUserEMail"
        itemUserEMail.Size = New Size(614, 26)
        itemUserEMail.Text = "&E-Mail"
        ' 
        ' txtUserTelefon
        ' 
        txtUserTelefon.AccessibleDescription = "Telefonnummer des Melders; nur zur Anzeige."
        txtUserTelefon.AccessibleName = "Melder: Telefon"
        txtUserTelefon.IsReadOnly = True
        txtUserTelefon.Location = New Point(164, 346)
        txtUserTelefon.MaxLength = 32767
        txtUserTelefon.Name = "txtUserTelefon"
        txtUserTelefon.Size = New Size(486, 22)
        txtUserTelefon.TabIndex = 8
        itemUserTelefon.Control = txtUserTelefon
        itemUserTelefon.Location = New Point(0, 52)
        itemUserTelefon.Name = "itemUserTelefon"
        itemUserTelefon.Size = New Size(614, 26)
        itemUserTelefon.Text = "&Telefon"
        ' 
        ' txtEditorBemerkung
        ' 
        txtEditorBemerkung.AccessibleDescription = "Kommentar des Bearbeiters an den Melder; Pflichtangabe zum Abschließen."
        txtEditorBemerkung.AccessibleName = "Kommentar"
        txtEditorBemerkung.Location = New Point(164, 402)
        txtEditorBemerkung.MaxLength = 255
        txtEditorBemerkung.Name = "txtEditorBemerkung"
        txtEditorBemerkung.Size = New Size(486, 100)
        txtEditorBemerkung.TabIndex = 9
        itemEditorBemerkung.Control = txtEditorBemerkung
        itemEditorBemerkung.Location = New Point(0, 0)
        itemEditorBemerkung.Name = "itemEditorBemerkung"
        itemEditorBemerkung.Size = New Size(614, 104)
        itemEditorBemerkung.Text = "K&ommentar"
        ' 
        ' txtArt
        ' 
        txtArt.AccessibleDescription = "Die in der Referenz vorhandene Art, der die Meldung zugeordnet wird; die Schalt" & "fläche öffnet die Artensuche. Ohne Art lässt sich die Meldung nach Rückfrage a" & "bschließen."
        txtArt.AccessibleName = "Vorhandene Art"
        txtArt.ButtonToolTip = "Artensuche in der Referenz öffnen"
        txtArt.IsReadOnly = True
        txtArt.Location = New Point(164, 506)
        txtArt.Name = "txtArt"
        txtArt.Size = New Size(486, 22)
        txtArt.TabIndex = 10
        itemArt.Control = txtArt
        itemArt.Location = New Point(0, 104)
        itemArt.Name = "itemArt"
        itemArt.Size = New Size(614, 26)
        itemArt.Text = "&Vorhandene Art"
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpDaten, grpMelder, grpBearbeitung})
        Root.Name = "Root"
        Root.Size = New Size(662, 658)
        Root.Text = "Daten der Artmeldung"
        Root.TextVisible = True
        ' 
        ' grpDaten
        ' 
        grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemArtWissenschaftlich, itemAutor, itemArtDeutsch, itemKategorie, itemGruppe, itemBemerkungen})
        grpDaten.Location = New Point(0, 0)
        grpDaten.Name = "grpDaten"
        grpDaten.Size = New Size(638, 258)
        grpDaten.Text = "Informationen zur fehlenden Art"
        ' 
        ' grpMelder
        ' 
        grpMelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemUserName, itemUserEMail, itemUserTelefon})
        grpMelder.Location = New Point(0, 258)
        grpMelder.Name = "grpMelder"
        grpMelder.Size = New Size(638, 102)
        grpMelder.Text = "Informationen zum Melder"
        ' 
        ' grpBearbeitung
        ' 
        grpBearbeitung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemEditorBemerkung, itemArt})
        grpBearbeitung.Location = New Point(0, 360)
        grpBearbeitung.Name = "grpBearbeitung"
        grpBearbeitung.Size = New Size(638, 154)
        grpBearbeitung.Text = "Bearbeitung"
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Abschließen der Bearbeitung oder zum Abbrechen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 658)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonText = "Bearbeitung ab&schließen"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(662, 42)
        FormFooter.TabIndex = 1
        ' 
        ' frmEditReferenzMissingSpecies
        ' 
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(662, 700)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditReferenzMissingSpecies"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Artmeldung bearbeiten"
        CType(itemArt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEditorBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUserTelefon, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUserEMail, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUserName, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkungen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGruppe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemKategorie, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtDeutsch, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAutor, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtWissenschaftlich, ComponentModel.ISupportInitialize).EndInit()
        CType(grpBearbeitung, ComponentModel.ISupportInitialize).EndInit()
        CType(grpMelder, ComponentModel.ISupportInitialize).EndInit()
        CType(grpDaten, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBearbeitung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtArtWissenschaftlich As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemArtWissenschaftlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAutor As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArtDeutsch As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemArtDeutsch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtKategorie As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemKategorie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtGruppe As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGruppe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkungen As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUserName As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUserEMail As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUserEMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUserTelefon As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUserTelefon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtEditorBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemEditorBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArt As Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
