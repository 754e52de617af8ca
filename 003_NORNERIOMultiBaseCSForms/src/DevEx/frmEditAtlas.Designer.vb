Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditAtlas
    Inherits Standard.Controls.DevEx.frmBase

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
        Me.txtGUIDAtlas = New Standard.Controls.DevEx.EingabeText()
        Me.chkIsVisible = New DevExpress.XtraEditors.CheckEdit()
        Me.txtAtlas = New Standard.Controls.DevEx.EingabeText()
        Me.txtZeitraum = New Standard.Controls.DevEx.EingabeText()
        Me.txtHerausgeber = New Standard.Controls.DevEx.EingabeText()
        Me.txtISBN = New Standard.Controls.DevEx.EingabeText()
        Me.txtErscheinungsjahr = New Standard.Controls.DevEx.EingabeText()
        Me.txtAutor = New Standard.Controls.DevEx.EingabeText()
        Me.txtMethodik = New Standard.Controls.DevEx.EingabeText()
        Me.txtBemerkung = New Standard.Controls.DevEx.EingabeTextMemo()
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGUIDAtlas = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIsVisible = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAtlas = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZeitraum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgeber = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemISBN = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErscheinungsjahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMethodik = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynchronisation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtGUIDAtlas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsVisible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAtlas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHerausgeber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtISBN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErscheinungsjahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMethodik, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGUIDAtlas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIsVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAtlas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgeber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemISBN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErscheinungsjahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMethodik, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtGUIDAtlas)
        Me.LayoutMain.Controls.Add(Me.chkIsVisible)
        Me.LayoutMain.Controls.Add(Me.txtAtlas)
        Me.LayoutMain.Controls.Add(Me.txtZeitraum)
        Me.LayoutMain.Controls.Add(Me.txtHerausgeber)
        Me.LayoutMain.Controls.Add(Me.txtISBN)
        Me.LayoutMain.Controls.Add(Me.txtErscheinungsjahr)
        Me.LayoutMain.Controls.Add(Me.txtAutor)
        Me.LayoutMain.Controls.Add(Me.txtMethodik)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Controls.Add(Me.txtSynchronisation)
        Me.LayoutMain.Dock = DockStyle.Fill
        Me.LayoutMain.Location = New Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New Size(585, 426)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtGUIDAtlas
        '
        Me.txtGUIDAtlas.AccessibleDescription = "Kennung des Atlas. Sie wird vergeben und kann nicht geändert werden."
        Me.txtGUIDAtlas.AccessibleName = "GUID-Atlas"
        Me.txtGUIDAtlas.IsReadOnly = True
        Me.txtGUIDAtlas.Location = New Point(162, 50)
        Me.txtGUIDAtlas.MaxLength = 32767
        Me.txtGUIDAtlas.Name = "txtGUIDAtlas"
        Me.txtGUIDAtlas.Size = New Size(291, 21)
        Me.txtGUIDAtlas.TabIndex = 0
        '
        'chkIsVisible
        '
        Me.chkIsVisible.AccessibleDescription = "Steuert, ob der Atlas in Auswahllisten erscheint."
        Me.chkIsVisible.AccessibleName = "Sichtbar"
        Me.chkIsVisible.Location = New Point(477, 50)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Properties.Caption = "S&ichtbar"
        Me.chkIsVisible.Size = New Size(86, 20)
        Me.chkIsVisible.TabIndex = 1
        '
        'txtAtlas
        '
        Me.txtAtlas.AccessibleDescription = "Titel des Atlas."
        Me.txtAtlas.AccessibleName = "Atlas"
        Me.txtAtlas.Location = New Point(162, 75)
        Me.txtAtlas.MaxLength = 255
        Me.txtAtlas.Name = "txtAtlas"
        Me.txtAtlas.Size = New Size(381, 21)
        Me.txtAtlas.TabIndex = 2
        '
        'txtZeitraum
        '
        Me.txtZeitraum.AccessibleDescription = "Zeitraum, den der Atlas abdeckt."
        Me.txtZeitraum.AccessibleName = "Zeitraum"
        Me.txtZeitraum.Location = New Point(162, 100)
        Me.txtZeitraum.MaxLength = 255
        Me.txtZeitraum.Name = "txtZeitraum"
        Me.txtZeitraum.Size = New Size(381, 21)
        Me.txtZeitraum.TabIndex = 3
        '
        'txtHerausgeber
        '
        Me.txtHerausgeber.AccessibleDescription = "Herausgeber des Atlas."
        Me.txtHerausgeber.AccessibleName = "Herausgeber"
        Me.txtHerausgeber.Location = New Point(162, 125)
        Me.txtHerausgeber.MaxLength = 255
        Me.txtHerausgeber.Name = "txtHerausgeber"
        Me.txtHerausgeber.Size = New Size(381, 21)
        Me.txtHerausgeber.TabIndex = 4
        '
        'txtISBN
        '
        Me.txtISBN.AccessibleDescription = "Internationale Standardbuchnummer des Atlas."
        Me.txtISBN.AccessibleName = "ISBN-Nummer"
        Me.txtISBN.Location = New Point(162, 150)
        Me.txtISBN.MaxLength = 255
        Me.txtISBN.Name = "txtISBN"
        Me.txtISBN.Size = New Size(381, 21)
        Me.txtISBN.TabIndex = 5
        '
        'txtErscheinungsjahr
        '
        Me.txtErscheinungsjahr.AccessibleDescription = "Jahr, in dem der Atlas erschienen ist."
        Me.txtErscheinungsjahr.AccessibleName = "Erscheinungsjahr"
        Me.txtErscheinungsjahr.Location = New Point(162, 175)
        Me.txtErscheinungsjahr.MaxLength = 255
        Me.txtErscheinungsjahr.Name = "txtErscheinungsjahr"
        Me.txtErscheinungsjahr.Size = New Size(381, 21)
        Me.txtErscheinungsjahr.TabIndex = 6
        '
        'txtAutor
        '
        Me.txtAutor.AccessibleDescription = "Verfasser des Atlas."
        Me.txtAutor.AccessibleName = "Autor"
        Me.txtAutor.Location = New Point(162, 200)
        Me.txtAutor.MaxLength = 255
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.Size = New Size(381, 21)
        Me.txtAutor.TabIndex = 7
        '
        'txtMethodik
        '
        Me.txtMethodik.AccessibleDescription = "Methodik, nach der die Daten des Atlas erhoben wurden."
        Me.txtMethodik.AccessibleName = "Methodik"
        Me.txtMethodik.Location = New Point(162, 225)
        Me.txtMethodik.MaxLength = 255
        Me.txtMethodik.Name = "txtMethodik"
        Me.txtMethodik.Size = New Size(381, 21)
        Me.txtMethodik.TabIndex = 8
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freier Text zum Atlas."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New Point(162, 250)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New Size(381, 104)
        Me.txtBemerkung.TabIndex = 9
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.AccessibleDescription = "Legt fest, ob der Atlas über den Dienst abgeglichen wird."
        Me.txtSynchronisation.AccessibleName = "Synchronisation"
        Me.txtSynchronisation.Location = New Point(162, 383)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.Size = New Size(381, 21)
        Me.txtSynchronisation.TabIndex = 10
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDaten})
        Me.Root.Name = "Root"
        Me.Root.Size = New Size(585, 426)
        Me.Root.Text = "Atlas"
        Me.Root.TextVisible = True
        '
        'grpDaten
        '
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGUIDAtlas, Me.itemIsVisible, Me.itemAtlas, Me.itemZeitraum, Me.itemHerausgeber, Me.itemISBN, Me.itemErscheinungsjahr, Me.itemAutor, Me.itemMethodik, Me.itemBemerkung, Me.itemSynchronisation})
        Me.grpDaten.Location = New Point(0, 0)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.GroupBordersVisible = False
        Me.grpDaten.Size = New Size(565, 381)
        Me.grpDaten.TextVisible = False
        '
        'itemGUIDAtlas
        '
        Me.itemGUIDAtlas.Control = Me.txtGUIDAtlas
        Me.itemGUIDAtlas.Location = New Point(0, 0)
        Me.itemGUIDAtlas.Name = "itemGUIDAtlas"
        Me.itemGUIDAtlas.Size = New Size(435, 25)
        Me.itemGUIDAtlas.Text = "&GUID-Atlas"
        '
        'itemIsVisible
        '
        Me.itemIsVisible.Control = Me.chkIsVisible
        Me.itemIsVisible.Location = New Point(435, 0)
        Me.itemIsVisible.Name = "itemIsVisible"
        Me.itemIsVisible.Size = New Size(90, 25)
        Me.itemIsVisible.TextVisible = False
        '
        'itemAtlas
        '
        Me.itemAtlas.Control = Me.txtAtlas
        Me.itemAtlas.Location = New Point(0, 25)
        Me.itemAtlas.Name = "itemAtlas"
        Me.itemAtlas.Size = New Size(525, 25)
        Me.itemAtlas.Text = "&Atlas"
        '
        'itemZeitraum
        '
        Me.itemZeitraum.Control = Me.txtZeitraum
        Me.itemZeitraum.Location = New Point(0, 50)
        Me.itemZeitraum.Name = "itemZeitraum"
        Me.itemZeitraum.Size = New Size(525, 25)
        Me.itemZeitraum.Text = "&Zeitraum"
        '
        'itemHerausgeber
        '
        Me.itemHerausgeber.Control = Me.txtHerausgeber
        Me.itemHerausgeber.Location = New Point(0, 75)
        Me.itemHerausgeber.Name = "itemHerausgeber"
        Me.itemHerausgeber.Size = New Size(525, 25)
        Me.itemHerausgeber.Text = "&Herausgeber"
        '
        'itemISBN
        '
        Me.itemISBN.Control = Me.txtISBN
        Me.itemISBN.Location = New Point(0, 100)
        Me.itemISBN.Name = "itemISBN"
        Me.itemISBN.Size = New Size(525, 25)
        Me.itemISBN.Text = "IS&BN-Nummer"
        '
        'itemErscheinungsjahr
        '
        Me.itemErscheinungsjahr.Control = Me.txtErscheinungsjahr
        Me.itemErscheinungsjahr.Location = New Point(0, 125)
        Me.itemErscheinungsjahr.Name = "itemErscheinungsjahr"
        Me.itemErscheinungsjahr.Size = New Size(525, 25)
        Me.itemErscheinungsjahr.Text = "&Erscheinungsjahr"
        '
        'itemAutor
        '
        Me.itemAutor.Control = Me.txtAutor
        Me.itemAutor.Location = New Point(0, 150)
        Me.itemAutor.Name = "itemAutor"
        Me.itemAutor.Size = New Size(525, 25)
        Me.itemAutor.Text = "A&utor"
        '
        'itemMethodik
        '
        Me.itemMethodik.Control = Me.txtMethodik
        Me.itemMethodik.Location = New Point(0, 175)
        Me.itemMethodik.Name = "itemMethodik"
        Me.itemMethodik.Size = New Size(525, 25)
        Me.itemMethodik.Text = "&Methodik"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New Point(0, 200)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New Size(525, 136)
        Me.itemBemerkung.Text = "Bemer&kung"
        '
        'itemSynchronisation
        '
        Me.itemSynchronisation.Control = Me.txtSynchronisation
        Me.itemSynchronisation.Location = New Point(0, 336)
        Me.itemSynchronisation.Name = "itemSynchronisation"
        Me.itemSynchronisation.Size = New Size(525, 25)
        Me.itemSynchronisation.Text = "S&ynchronisation"
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Speichern, Übernehmen oder Verwerfen des Atlas."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New Point(0, 426)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New Size(585, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditAtlas
        '
        Me.AccessibleDescription = "Dialog zum Anlegen und Bearbeiten eines Atlas."
        Me.AccessibleName = "Atlas bearbeiten"
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(585, 464)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditAtlas"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Atlas bearbeiten"
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMethodik, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErscheinungsjahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemISBN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgeber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAtlas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIsVisible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGUIDAtlas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMethodik, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErscheinungsjahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtISBN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHerausgeber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAtlas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsVisible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGUIDAtlas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtGUIDAtlas As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGUIDAtlas As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkIsVisible As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemIsVisible As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAtlas As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemAtlas As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtZeitraum As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemZeitraum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtHerausgeber As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemHerausgeber As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtISBN As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemISBN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtErscheinungsjahr As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemErscheinungsjahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAutor As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMethodik As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMethodik As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemSynchronisation As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
