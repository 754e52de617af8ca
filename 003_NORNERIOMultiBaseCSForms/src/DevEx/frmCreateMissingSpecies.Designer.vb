Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCreateMissingSpecies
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

    'Wird vom Formular-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAutor = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtDeutsch = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtKategorie = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtGruppe = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtBemerkungen = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.txtUserName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtUserEMail = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtUserTelefon = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemArtWissenschaftlich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtDeutsch = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKategorie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGruppe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUserName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUserEMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUserTelefon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtArtWissenschaftlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtDeutsch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtDeutsch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtArtWissenschaftlich)
        Me.LayoutMain.Controls.Add(Me.txtAutor)
        Me.LayoutMain.Controls.Add(Me.txtArtDeutsch)
        Me.LayoutMain.Controls.Add(Me.txtKategorie)
        Me.LayoutMain.Controls.Add(Me.txtGruppe)
        Me.LayoutMain.Controls.Add(Me.txtBemerkungen)
        Me.LayoutMain.Controls.Add(Me.txtUserName)
        Me.LayoutMain.Controls.Add(Me.txtUserEMail)
        Me.LayoutMain.Controls.Add(Me.txtUserTelefon)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(662, 515)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtArtWissenschaftlich
        '
        Me.txtArtWissenschaftlich.AccessibleDescription = "Wissenschaftlicher Name der Art, die gemeldet werden soll."
        Me.txtArtWissenschaftlich.AccessibleName = "Art-Wissenschaftlich"
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(164, 32)
        Me.txtArtWissenschaftlich.MaxLength = 32767
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.SelectOnFocus = True
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(486, 22)
        Me.txtArtWissenschaftlich.TabIndex = 0
        '
        'txtAutor
        '
        Me.txtAutor.AccessibleDescription = "Autor der wissenschaftlichen Erstbeschreibung."
        Me.txtAutor.AccessibleName = "Autor"
        Me.txtAutor.Location = New System.Drawing.Point(164, 58)
        Me.txtAutor.MaxLength = 32767
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.Size = New System.Drawing.Size(486, 22)
        Me.txtAutor.TabIndex = 1
        '
        'txtArtDeutsch
        '
        Me.txtArtDeutsch.AccessibleDescription = "Deutscher Name der Art, die gemeldet werden soll."
        Me.txtArtDeutsch.AccessibleName = "Art-Deutsch"
        Me.txtArtDeutsch.Location = New System.Drawing.Point(164, 84)
        Me.txtArtDeutsch.MaxLength = 32767
        Me.txtArtDeutsch.Name = "txtArtDeutsch"
        Me.txtArtDeutsch.SelectOnFocus = True
        Me.txtArtDeutsch.Size = New System.Drawing.Size(486, 22)
        Me.txtArtDeutsch.TabIndex = 2
        '
        'txtKategorie
        '
        Me.txtKategorie.AccessibleDescription = "Artengruppen-Kategorie, in die die gemeldete Art gehört."
        Me.txtKategorie.AccessibleName = "Kategorie"
        Me.txtKategorie.Location = New System.Drawing.Point(164, 110)
        Me.txtKategorie.Name = "txtKategorie"
        Me.txtKategorie.SelectOnFocus = True
        Me.txtKategorie.Size = New System.Drawing.Size(486, 22)
        Me.txtKategorie.TabIndex = 3
        '
        'txtGruppe
        '
        Me.txtGruppe.AccessibleDescription = "Artengruppe innerhalb der gewählten Kategorie."
        Me.txtGruppe.AccessibleName = "Artengruppe"
        Me.txtGruppe.Location = New System.Drawing.Point(164, 136)
        Me.txtGruppe.Name = "txtGruppe"
        Me.txtGruppe.SelectOnFocus = True
        Me.txtGruppe.Size = New System.Drawing.Size(486, 22)
        Me.txtGruppe.TabIndex = 4
        '
        'txtBemerkungen
        '
        Me.txtBemerkungen.AccessibleDescription = "Freier Text zur Artmeldung, etwa Fundort oder Nachweisquelle."
        Me.txtBemerkungen.AccessibleName = "Bemerkungen"
        Me.txtBemerkungen.Location = New System.Drawing.Point(164, 162)
        Me.txtBemerkungen.MaxLength = 32767
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.SelectOnFocus = True
        Me.txtBemerkungen.Size = New System.Drawing.Size(486, 100)
        Me.txtBemerkungen.TabIndex = 5
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleDescription = "Name der Person, die die Art meldet."
        Me.txtUserName.AccessibleName = "Melder: Name"
        Me.txtUserName.Location = New System.Drawing.Point(164, 278)
        Me.txtUserName.MaxLength = 32767
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.SelectOnFocus = True
        Me.txtUserName.Size = New System.Drawing.Size(486, 22)
        Me.txtUserName.TabIndex = 6
        '
        'txtUserEMail
        '
        Me.txtUserEMail.AccessibleDescription = "E-Mail-Adresse der meldenden Person für Rückfragen."
        Me.txtUserEMail.AccessibleName = "Melder: E-Mail"
        Me.txtUserEMail.Location = New System.Drawing.Point(164, 304)
        Me.txtUserEMail.MaxLength = 32767
        Me.txtUserEMail.Name = "txtUserEMail"
        Me.txtUserEMail.SelectOnFocus = True
        Me.txtUserEMail.Size = New System.Drawing.Size(486, 22)
        Me.txtUserEMail.TabIndex = 7
        '
        'txtUserTelefon
        '
        Me.txtUserTelefon.AccessibleDescription = "Telefonnummer der meldenden Person für Rückfragen."
        Me.txtUserTelefon.AccessibleName = "Melder: Telefon"
        Me.txtUserTelefon.Location = New System.Drawing.Point(164, 330)
        Me.txtUserTelefon.MaxLength = 32767
        Me.txtUserTelefon.Name = "txtUserTelefon"
        Me.txtUserTelefon.SelectOnFocus = True
        Me.txtUserTelefon.Size = New System.Drawing.Size(486, 22)
        Me.txtUserTelefon.TabIndex = 8
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDaten, Me.grpMelder})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(662, 515)
        Me.Root.Text = "Daten zu Ihrer Artmeldung"
        Me.Root.TextVisible = True
        '
        'grpDaten
        '
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArtWissenschaftlich, Me.itemAutor, Me.itemArtDeutsch, Me.itemKategorie, Me.itemGruppe, Me.itemBemerkungen})
        Me.grpDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.Size = New System.Drawing.Size(638, 258)
        Me.grpDaten.Text = "Informationen zur fehlenden Art"
        '
        'grpMelder
        '
        Me.grpMelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUserName, Me.itemUserEMail, Me.itemUserTelefon})
        Me.grpMelder.Location = New System.Drawing.Point(0, 258)
        Me.grpMelder.Name = "grpMelder"
        Me.grpMelder.Size = New System.Drawing.Size(638, 76)
        Me.grpMelder.Text = "Informationen zum Melder"
        '
        'itemArtWissenschaftlich
        '
        Me.itemArtWissenschaftlich.Control = Me.txtArtWissenschaftlich
        Me.itemArtWissenschaftlich.Location = New System.Drawing.Point(0, 0)
        Me.itemArtWissenschaftlich.Name = "itemArtWissenschaftlich"
        Me.itemArtWissenschaftlich.Size = New System.Drawing.Size(614, 26)
        Me.itemArtWissenschaftlich.Text = "Art-&Wissenschaftlich"
        '
        'itemAutor
        '
        Me.itemAutor.Control = Me.txtAutor
        Me.itemAutor.Location = New System.Drawing.Point(0, 26)
        Me.itemAutor.Name = "itemAutor"
        Me.itemAutor.Size = New System.Drawing.Size(614, 26)
        Me.itemAutor.Text = "A&utor"
        '
        'itemArtDeutsch
        '
        Me.itemArtDeutsch.Control = Me.txtArtDeutsch
        Me.itemArtDeutsch.Location = New System.Drawing.Point(0, 52)
        Me.itemArtDeutsch.Name = "itemArtDeutsch"
        Me.itemArtDeutsch.Size = New System.Drawing.Size(614, 26)
        Me.itemArtDeutsch.Text = "Art-&Deutsch"
        '
        'itemKategorie
        '
        Me.itemKategorie.Control = Me.txtKategorie
        Me.itemKategorie.Location = New System.Drawing.Point(0, 78)
        Me.itemKategorie.Name = "itemKategorie"
        Me.itemKategorie.Size = New System.Drawing.Size(614, 26)
        Me.itemKategorie.Text = "&Kategorie"
        '
        'itemGruppe
        '
        Me.itemGruppe.Control = Me.txtGruppe
        Me.itemGruppe.Location = New System.Drawing.Point(0, 104)
        Me.itemGruppe.Name = "itemGruppe"
        Me.itemGruppe.Size = New System.Drawing.Size(614, 26)
        Me.itemGruppe.Text = "Arten&gruppe"
        '
        'itemBemerkungen
        '
        Me.itemBemerkungen.Control = Me.txtBemerkungen
        Me.itemBemerkungen.Location = New System.Drawing.Point(0, 130)
        Me.itemBemerkungen.Name = "itemBemerkungen"
        Me.itemBemerkungen.Size = New System.Drawing.Size(614, 104)
        Me.itemBemerkungen.Text = "&Bemerkungen"
        '
        'itemUserName
        '
        Me.itemUserName.Control = Me.txtUserName
        Me.itemUserName.Location = New System.Drawing.Point(0, 0)
        Me.itemUserName.Name = "itemUserName"
        Me.itemUserName.Size = New System.Drawing.Size(614, 26)
        Me.itemUserName.Text = "&Name"
        '
        'itemUserEMail
        '
        Me.itemUserEMail.Control = Me.txtUserEMail
        Me.itemUserEMail.Location = New System.Drawing.Point(0, 26)
        Me.itemUserEMail.Name = "itemUserEMail"
        Me.itemUserEMail.Size = New System.Drawing.Size(614, 26)
        Me.itemUserEMail.Text = "&E-Mail"
        '
        'itemUserTelefon
        '
        Me.itemUserTelefon.Control = Me.txtUserTelefon
        Me.itemUserTelefon.Location = New System.Drawing.Point(0, 52)
        Me.itemUserTelefon.Name = "itemUserTelefon"
        Me.itemUserTelefon.Size = New System.Drawing.Size(614, 26)
        Me.itemUserTelefon.Text = "&Telefon"
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 515)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonText = "Art &melden"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(662, 42)
        Me.FormFooter.TabIndex = 1
        '
        'frmCreateMissingSpecies
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 557)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateMissingSpecies"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fehlende Art melden"
        CType(Me.itemUserTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGruppe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtDeutsch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGruppe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtDeutsch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtWissenschaftlich, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemArtWissenschaftlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemArtDeutsch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtKategorie As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents itemKategorie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtGruppe As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents itemGruppe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkungen As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUserEMail As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUserEMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUserTelefon As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUserTelefon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
