Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateQuartierbogen
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
    'Das Bearbeiten mit dem Code-Editor ist NICHT möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        cboMapMode = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboMapType = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        chkUsePuffer = New DevExpress.XtraEditors.CheckEdit()
        cboBuffer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        chkUseMassstabsleiste = New DevExpress.XtraEditors.CheckEdit()
        chkPrintArten = New DevExpress.XtraEditors.CheckEdit()
        txtPrintJahresbereich = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        cboArtname = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboSortierung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        chkPrintBemerkungen = New DevExpress.XtraEditors.CheckEdit()
        chkPrintOnlyArtenImQuartier = New DevExpress.XtraEditors.CheckEdit()
        chkPrintDokumentation = New DevExpress.XtraEditors.CheckEdit()
        chkPrintImages = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpKarte = New DevExpress.XtraLayout.LayoutControlGroup()
        itemMapMode = New DevExpress.XtraLayout.LayoutControlItem()
        itemMapType = New DevExpress.XtraLayout.LayoutControlItem()
        itemUsePuffer = New DevExpress.XtraLayout.LayoutControlItem()
        itemBuffer = New DevExpress.XtraLayout.LayoutControlItem()
        itemUseMassstabsleiste = New DevExpress.XtraLayout.LayoutControlItem()
        grpAusgabe = New DevExpress.XtraLayout.LayoutControlGroup()
        itemPrintArten = New DevExpress.XtraLayout.LayoutControlItem()
        itemPrintJahresbereich = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtname = New DevExpress.XtraLayout.LayoutControlItem()
        itemSortierung = New DevExpress.XtraLayout.LayoutControlItem()
        itemPrintBemerkungen = New DevExpress.XtraLayout.LayoutControlItem()
        itemPrintOnlyArtenImQuartier = New DevExpress.XtraLayout.LayoutControlItem()
        itemPrintDokumentation = New DevExpress.XtraLayout.LayoutControlItem()
        itemPrintImages = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(cboMapMode, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboMapType, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUsePuffer.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboBuffer, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUseMassstabsleiste.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPrintArten.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPrintJahresbereich, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboArtname, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboSortierung, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPrintBemerkungen.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPrintOnlyArtenImQuartier.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPrintDokumentation.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPrintImages.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpKarte, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMapMode, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMapType, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUsePuffer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBuffer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUseMassstabsleiste, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpAusgabe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPrintArten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPrintJahresbereich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtname, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSortierung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPrintBemerkungen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPrintOnlyArtenImQuartier, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPrintDokumentation, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPrintImages, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(cboMapMode)
        LayoutMain.Controls.Add(cboMapType)
        LayoutMain.Controls.Add(chkUsePuffer)
        LayoutMain.Controls.Add(cboBuffer)
        LayoutMain.Controls.Add(chkUseMassstabsleiste)
        LayoutMain.Controls.Add(chkPrintArten)
        LayoutMain.Controls.Add(txtPrintJahresbereich)
        LayoutMain.Controls.Add(cboArtname)
        LayoutMain.Controls.Add(cboSortierung)
        LayoutMain.Controls.Add(chkPrintBemerkungen)
        LayoutMain.Controls.Add(chkPrintOnlyArtenImQuartier)
        LayoutMain.Controls.Add(chkPrintDokumentation)
        LayoutMain.Controls.Add(chkPrintImages)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(585, 458)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' cboMapMode
        ' 
        cboMapMode.AccessibleDescription = "Art der Hintergrundkarte — WebTile-Karten oder WMS-Dienste."
        cboMapMode.AccessibleName = "Hintergrundkarte: Typ"
        cboMapMode.Location = New Point(196, 56)
        cboMapMode.MaxLength = 0
        cboMapMode.Name = "cboMapMode"
        cboMapMode.SelectOnFocus = True
        cboMapMode.Size = New Size(365, 22)
        cboMapMode.TabIndex = 0
        cboMapMode.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        cboMapMode.Value = ""
        ' 
        ' itemMapMode
        ' 
        itemMapMode.Control = cboMapMode
        itemMapMode.Location = New Point(0, 0)
        itemMapMode.Name = "itemMapMode"
        itemMapMode.Size = New Size(537, 26)
        itemMapMode.Text = "Hintergrundkarte: &Typ"
        ' 
        ' cboMapType
        ' 
        cboMapType.AccessibleDescription = "Karte oder Dienst, der als Hintergrund gezeichnet wird."
        cboMapType.AccessibleName = "Hintergrundkarte: Karte"
        cboMapType.Location = New Point(196, 82)
        cboMapType.MaxLength = 0
        cboMapType.Name = "cboMapType"
        cboMapType.SelectOnFocus = True
        cboMapType.Size = New Size(365, 22)
        cboMapType.TabIndex = 1
        cboMapType.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        cboMapType.Value = ""
        ' 
        ' itemMapType
        ' 
        itemMapType.Control = cboMapType
        itemMapType.Location = New Point(0, 26)
        itemMapType.Name = "itemMapType"
        itemMapType.Size = New Size(537, 26)
        itemMapType.Text = "Hintergrundkarte: &Karte"
        ' 
        ' chkUsePuffer
        ' 
        chkUsePuffer.AccessibleDescription = "Legt einen Puffer um das Quartier, damit die Umgebung mit auf die Karte kommt."
        chkUsePuffer.AccessibleName = "Puffer hinzufügen"
        chkUsePuffer.Location = New Point(24, 108)
        chkUsePuffer.Name = "chkUsePuffer"
        chkUsePuffer.Properties.Caption = "&Puffer hinzufügen (in m)"
        chkUsePuffer.Size = New Size(537, 20)
        chkUsePuffer.TabIndex = 2
        ' 
        ' itemUsePuffer
        ' 
        itemUsePuffer.Control = chkUsePuffer
        itemUsePuffer.Location = New Point(0, 52)
        itemUsePuffer.Name = "itemUsePuffer"
        itemUsePuffer.Size = New Size(537, 26)
        itemUsePuffer.TextVisible = False
        ' 
        ' cboBuffer
        ' 
        cboBuffer.AccessibleDescription = "Breite des Puffers in Metern. Eigene Werte sind erlaubt."
        cboBuffer.AccessibleName = "Pufferweite in m"
        cboBuffer.IsSorted = False
        cboBuffer.Location = New Point(196, 134)
        cboBuffer.MaxLength = 0
        cboBuffer.Name = "cboBuffer"
        cboBuffer.SelectOnFocus = True
        cboBuffer.Size = New Size(365, 22)
        cboBuffer.TabIndex = 3
        cboBuffer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        cboBuffer.Value = ""
        ' 
        ' itemBuffer
        ' 
        itemBuffer.Control = cboBuffer
        itemBuffer.Location = New Point(0, 78)
        itemBuffer.Name = "itemBuffer"
        itemBuffer.Size = New Size(537, 26)
        itemBuffer.Text = "Puff&erweite in m"
        ' 
        ' chkUseMassstabsleiste
        ' 
        chkUseMassstabsleiste.AccessibleDescription = "Zeichnet eine Maßstabsleiste in die Karte."
        chkUseMassstabsleiste.AccessibleName = "Maßstabsleiste anzeigen"
        chkUseMassstabsleiste.Location = New Point(24, 160)
        chkUseMassstabsleiste.Name = "chkUseMassstabsleiste"
        chkUseMassstabsleiste.Properties.Caption = "&Maßstabsleiste anzeigen"
        chkUseMassstabsleiste.Size = New Size(537, 20)
        chkUseMassstabsleiste.TabIndex = 4
        ' 
        ' itemUseMassstabsleiste
        ' 
        itemUseMassstabsleiste.Control = chkUseMassstabsleiste
        itemUseMassstabsleiste.Location = New Point(0, 104)
        itemUseMassstabsleiste.Name = "itemUseMassstabsleiste"
        itemUseMassstabsleiste.Size = New Size(537, 26)
        itemUseMassstabsleiste.TextVisible = False
        ' 
        ' grpKarte
        ' 
        grpKarte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemMapMode, itemMapType, itemUsePuffer, itemBuffer, itemUseMassstabsleiste})
        grpKarte.Location = New Point(0, 0)
        grpKarte.Name = "grpKarte"
        grpKarte.Size = New Size(561, 154)
        grpKarte.Text = "Grundeinstellungen der Karte"
        ' 
        ' chkPrintArten
        ' 
        chkPrintArten.AccessibleDescription = "Gibt die Artnachweise des Quartiers im Bogen aus."
        chkPrintArten.AccessibleName = "Artnachweise ausgeben"
        chkPrintArten.Location = New Point(24, 212)
        chkPrintArten.Name = "chkPrintArten"
        chkPrintArten.Properties.Caption = "Artnach&weise ausgeben"
        chkPrintArten.Size = New Size(537, 20)
        chkPrintArten.TabIndex = 5
        ' 
        ' itemPrintArten
        ' 
        itemPrintArten.Control = chkPrintArten
        itemPrintArten.Location = New Point(0, 0)
        itemPrintArten.Name = "itemPrintArten"
        itemPrintArten.Size = New Size(537, 26)
        itemPrintArten.TextVisible = False
        ' 
        ' txtPrintJahresbereich
        ' 
        txtPrintJahresbereich.AccessibleDescription = "Einzelnes Jahr oder Jahresbereich, auf den die Nachweise eingeschränkt werden."
        txtPrintJahresbereich.AccessibleName = "Jahr bzw. Jahresbereich"
        txtPrintJahresbereich.Location = New Point(196, 238)
        txtPrintJahresbereich.Name = "txtPrintJahresbereich"
        txtPrintJahresbereich.SelectOnFocus = True
        txtPrintJahresbereich.Size = New Size(365, 22)
        txtPrintJahresbereich.TabIndex = 6
        ' 
        ' itemPrintJahresbereich
        ' 
        itemPrintJahresbereich.Control = txtPrintJahresbereich
        itemPrintJahresbereich.Location = New Point(0, 26)
        itemPrintJahresbereich.Name = "itemPrintJahresbereich"
        itemPrintJahresbereich.Size = New Size(537, 26)
        itemPrintJahresbereich.Text = "&Jahr bzw. Jahresbereich"
        ' 
        ' cboArtname
        ' 
        cboArtname.AccessibleDescription = "Legt fest, ob die deutsche oder die wissenschaftliche Artbezeichnung ausgegeben wird."
        cboArtname.AccessibleName = "Artbezeichnung"
        cboArtname.Location = New Point(196, 264)
        cboArtname.MaxLength = 0
        cboArtname.Name = "cboArtname"
        cboArtname.SelectOnFocus = True
        cboArtname.Size = New Size(365, 22)
        cboArtname.TabIndex = 7
        cboArtname.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        cboArtname.Value = ""
        ' 
        ' itemArtname
        ' 
        itemArtname.Control = cboArtname
        itemArtname.Location = New Point(0, 52)
        itemArtname.Name = "itemArtname"
        itemArtname.Size = New Size(537, 26)
        itemArtname.Text = "Art&bezeichnung"
        ' 
        ' cboSortierung
        ' 
        cboSortierung.AccessibleDescription = "Reihenfolge, in der die Nachweise im Bogen stehen."
        cboSortierung.AccessibleName = "Sortierung"
        cboSortierung.Location = New Point(196, 290)
        cboSortierung.MaxLength = 0
        cboSortierung.Name = "cboSortierung"
        cboSortierung.SelectOnFocus = True
        cboSortierung.Size = New Size(365, 22)
        cboSortierung.TabIndex = 8
        cboSortierung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        cboSortierung.Value = ""
        ' 
        ' itemSortierung
        ' 
        itemSortierung.Control = cboSortierung
        itemSortierung.Location = New Point(0, 78)
        itemSortierung.Name = "itemSortierung"
        itemSortierung.Size = New Size(537, 26)
        itemSortierung.Text = "&Sortierung"
        ' 
        ' chkPrintBemerkungen
        ' 
        chkPrintBemerkungen.AccessibleDescription = "Gibt Bemerkungen und die Einzelheiten zur Anzahl mit aus."
        chkPrintBemerkungen.AccessibleName = "Bemerkungen und Details zur Anzahl ausgeben"
        chkPrintBemerkungen.Location = New Point(24, 316)
        chkPrintBemerkungen.Name = "chkPrintBemerkungen"
        chkPrintBemerkungen.Properties.Caption = "Bemerkungen und &Details zur Anzahl ausgeben"
        chkPrintBemerkungen.Size = New Size(537, 20)
        chkPrintBemerkungen.TabIndex = 9
        ' 
        ' itemPrintBemerkungen
        ' 
        itemPrintBemerkungen.Control = chkPrintBemerkungen
        itemPrintBemerkungen.Location = New Point(0, 104)
        itemPrintBemerkungen.Name = "itemPrintBemerkungen"
        itemPrintBemerkungen.Size = New Size(537, 26)
        itemPrintBemerkungen.TextVisible = False
        ' 
        ' chkPrintOnlyArtenImQuartier
        ' 
        chkPrintOnlyArtenImQuartier.AccessibleDescription = "Beschränkt die Ausgabe auf Nachweise, die im Quartier selbst liegen."
        chkPrintOnlyArtenImQuartier.AccessibleName = "Nur Nachweise im Quartier ausgeben"
        chkPrintOnlyArtenImQuartier.Location = New Point(24, 342)
        chkPrintOnlyArtenImQuartier.Name = "chkPrintOnlyArtenImQuartier"
        chkPrintOnlyArtenImQuartier.Properties.Caption = "&Nur Nachweise im Quartier ausgeben"
        chkPrintOnlyArtenImQuartier.Size = New Size(537, 20)
        chkPrintOnlyArtenImQuartier.TabIndex = 10
        ' 
        ' itemPrintOnlyArtenImQuartier
        ' 
        itemPrintOnlyArtenImQuartier.Control = chkPrintOnlyArtenImQuartier
        itemPrintOnlyArtenImQuartier.Location = New Point(0, 130)
        itemPrintOnlyArtenImQuartier.Name = "itemPrintOnlyArtenImQuartier"
        itemPrintOnlyArtenImQuartier.Size = New Size(537, 26)
        itemPrintOnlyArtenImQuartier.TextVisible = False
        ' 
        ' chkPrintDokumentation
        ' 
        chkPrintDokumentation.AccessibleDescription = "Gibt die Dokumentation zum Quartier mit aus."
        chkPrintDokumentation.AccessibleName = "Dokumentation ausgeben"
        chkPrintDokumentation.Location = New Point(24, 368)
        chkPrintDokumentation.Name = "chkPrintDokumentation"
        chkPrintDokumentation.Properties.Caption = "D&okumentation ausgeben"
        chkPrintDokumentation.Size = New Size(537, 20)
        chkPrintDokumentation.TabIndex = 11
        ' 
        ' itemPrintDokumentation
        ' 
        itemPrintDokumentation.Control = chkPrintDokumentation
        itemPrintDokumentation.Location = New Point(0, 156)
        itemPrintDokumentation.Name = "itemPrintDokumentation"
        itemPrintDokumentation.Size = New Size(537, 26)
        itemPrintDokumentation.TextVisible = False
        ' 
        ' chkPrintImages
        ' 
        chkPrintImages.AccessibleDescription = "Gibt die Fotodokumentation zum Quartier mit aus."
        chkPrintImages.AccessibleName = "Fotodokumentation ausgeben"
        chkPrintImages.Location = New Point(24, 394)
        chkPrintImages.Name = "chkPrintImages"
        chkPrintImages.Properties.Caption = "&Fotodokumentation ausgeben"
        chkPrintImages.Size = New Size(537, 20)
        chkPrintImages.TabIndex = 12
        ' 
        ' itemPrintImages
        ' 
        itemPrintImages.Control = chkPrintImages
        itemPrintImages.Location = New Point(0, 182)
        itemPrintImages.Name = "itemPrintImages"
        itemPrintImages.Size = New Size(537, 26)
        itemPrintImages.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 208)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(537, 24)
        ' 
        ' grpAusgabe
        ' 
        grpAusgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemPrintArten, itemPrintJahresbereich, itemArtname, itemSortierung, itemPrintBemerkungen, itemPrintOnlyArtenImQuartier, itemPrintDokumentation, itemPrintImages, spaceRest})
        grpAusgabe.Location = New Point(0, 154)
        grpAusgabe.Name = "grpAusgabe"
        grpAusgabe.Size = New Size(561, 258)
        grpAusgabe.Text = "Weitere Ausgabeoptionen"
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.False
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpKarte, grpAusgabe})
        Root.Name = "Root"
        Root.Size = New Size(585, 458)
        Root.Text = "Quartierbogen erstellen"
        Root.TextVisible = True
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 458)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonText = "&Quartierbogen erstellen"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(585, 42)
        FormFooter.TabIndex = 1
        ' 
        ' frmCreateQuartierbogen
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(585, 500)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCreateQuartierbogen"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Quartierbogen erstellen"
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPrintImages, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPrintDokumentation, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPrintOnlyArtenImQuartier, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPrintBemerkungen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSortierung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtname, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPrintJahresbereich, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPrintArten, ComponentModel.ISupportInitialize).EndInit()
        CType(grpAusgabe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUseMassstabsleiste, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBuffer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUsePuffer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMapType, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMapMode, ComponentModel.ISupportInitialize).EndInit()
        CType(grpKarte, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(chkPrintImages.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkPrintDokumentation.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkPrintOnlyArtenImQuartier.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkPrintBemerkungen.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboSortierung, ComponentModel.ISupportInitialize).EndInit()
        CType(cboArtname, ComponentModel.ISupportInitialize).EndInit()
        CType(txtPrintJahresbereich, ComponentModel.ISupportInitialize).EndInit()
        CType(chkPrintArten.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkUseMassstabsleiste.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboBuffer, ComponentModel.ISupportInitialize).EndInit()
        CType(chkUsePuffer.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboMapType, ComponentModel.ISupportInitialize).EndInit()
        CType(cboMapMode, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpKarte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents cboMapMode As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemMapMode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboMapType As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemMapType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkUsePuffer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemUsePuffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboBuffer As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemBuffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkUseMassstabsleiste As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemUseMassstabsleiste As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpAusgabe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents chkPrintArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemPrintArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtPrintJahresbereich As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemPrintJahresbereich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboArtname As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemArtname As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboSortierung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemSortierung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkPrintBemerkungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemPrintBemerkungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkPrintOnlyArtenImQuartier As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemPrintOnlyArtenImQuartier As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkPrintDokumentation As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemPrintDokumentation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkPrintImages As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemPrintImages As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
