Namespace BatBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditRingausgabe
    Inherits Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        txtAusgabedatum = New DevExpress.XtraEditors.DateEdit()
        txtSerie = New Standard.Controls.DevEx.EingabeText()
        txtSerienNr = New Standard.Controls.DevEx.EingabeText()
        txtRingfarbe = New Standard.Controls.DevEx.FilterTextBox()
        txtMenge = New Standard.Controls.DevEx.EingabeText()
        txtBundesland = New Standard.Controls.DevEx.FilterTextBox()
        txtBemerkung = New Standard.Controls.DevEx.EingabeTextMemo()
        txtFehlendeRinge = New Standard.Controls.DevEx.EingabeTextMemo()
        txtSummeFehlendeRinge = New Standard.Controls.DevEx.EingabeText()
        txtListeZurueck = New Standard.Controls.DevEx.FilterTextBox()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemAusgabedatum = New DevExpress.XtraLayout.LayoutControlItem()
        itemSerie = New DevExpress.XtraLayout.LayoutControlItem()
        itemSerienNr = New DevExpress.XtraLayout.LayoutControlItem()
        itemRingfarbe = New DevExpress.XtraLayout.LayoutControlItem()
        itemMenge = New DevExpress.XtraLayout.LayoutControlItem()
        itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        itemFehlendeRinge = New DevExpress.XtraLayout.LayoutControlItem()
        itemSummeFehlendeRinge = New DevExpress.XtraLayout.LayoutControlItem()
        itemListeZurueck = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtAusgabedatum.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAusgabedatum.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSerie, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSerienNr, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtRingfarbe, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtMenge, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBundesland, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtFehlendeRinge, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSummeFehlendeRinge, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtListeZurueck, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAusgabedatum, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSerie, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSerienNr, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRingfarbe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMenge, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBundesland, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemFehlendeRinge, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSummeFehlendeRinge, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemListeZurueck, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtAusgabedatum)
        LayoutMain.Controls.Add(txtSerie)
        LayoutMain.Controls.Add(txtSerienNr)
        LayoutMain.Controls.Add(txtRingfarbe)
        LayoutMain.Controls.Add(txtMenge)
        LayoutMain.Controls.Add(txtBundesland)
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Controls.Add(txtFehlendeRinge)
        LayoutMain.Controls.Add(txtSummeFehlendeRinge)
        LayoutMain.Controls.Add(txtListeZurueck)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(550, 426)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtAusgabedatum
        ' 
        txtAusgabedatum.AccessibleDescription = "Tag, an dem die Ringe ausgegeben wurden."
        txtAusgabedatum.AccessibleName = "Ausgabedatum"
        txtAusgabedatum.EditValue = Nothing
        txtAusgabedatum.Location = New Point(173, 32)
        txtAusgabedatum.Name = "txtAusgabedatum"
        txtAusgabedatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        txtAusgabedatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        txtAusgabedatum.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtAusgabedatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        txtAusgabedatum.Properties.Mask.UseMaskAsDisplayFormat = True
        txtAusgabedatum.Properties.NullText = ""
        txtAusgabedatum.Properties.ShowClear = True
        txtAusgabedatum.Properties.ShowToday = True
        txtAusgabedatum.Size = New Size(365, 22)
        txtAusgabedatum.TabIndex = 0
        ' 
        ' itemAusgabedatum
        ' 
        itemAusgabedatum.Control = txtAusgabedatum
        itemAusgabedatum.Location = New Point(0, 0)
        itemAusgabedatum.Name = "itemAusgabedatum"
        itemAusgabedatum.Size = New Size(526, 26)
        itemAusgabedatum.Text = "Ausgabe&datum"
        ' 
        ' txtSerie
        ' 
        txtSerie.AccessibleDescription = "Bezeichnung der Ringserie, höchstens fünf Zeichen."
        txtSerie.AccessibleName = "Serie"
        txtSerie.Location = New Point(173, 58)
        txtSerie.MaxLength = 5
        txtSerie.Name = "txtSerie"
        txtSerie.SelectOnFocus = True
        txtSerie.Size = New Size(365, 22)
        txtSerie.TabIndex = 1
        ' 
        ' itemSerie
        ' 
        itemSerie.Control = txtSerie
        itemSerie.Location = New Point(0, 26)
        itemSerie.Name = "itemSerie"
        itemSerie.Size = New Size(526, 26)
        itemSerie.Text = "&Serie"
        ' 
        ' txtSerienNr
        ' 
        txtSerienNr.AccessibleDescription = "Nummer der Ringserie."
        txtSerienNr.AccessibleName = "Serien-Nr."
        txtSerienNr.Location = New Point(173, 84)
        txtSerienNr.MaxLength = 255
        txtSerienNr.Name = "txtSerienNr"
        txtSerienNr.SelectOnFocus = True
        txtSerienNr.Size = New Size(365, 22)
        txtSerienNr.TabIndex = 2
        ' 
        ' itemSerienNr
        ' 
        itemSerienNr.Control = txtSerienNr
        itemSerienNr.Location = New Point(0, 52)
        itemSerienNr.Name = "itemSerienNr"
        itemSerienNr.Size = New Size(526, 26)
        itemSerienNr.Text = "Serien-&Nr."
        ' 
        ' txtRingfarbe
        ' 
        txtRingfarbe.AccessibleDescription = "Farbe der ausgegebenen Ringe."
        txtRingfarbe.AccessibleName = "Ringfarbe"
        txtRingfarbe.IsResetTextOnValidate = True
        txtRingfarbe.Location = New Point(173, 110)
        txtRingfarbe.Name = "txtRingfarbe"
        txtRingfarbe.SearchInText = True
        txtRingfarbe.Size = New Size(365, 22)
        txtRingfarbe.TabIndex = 3
        txtRingfarbe.Type = Standard.Controls.DevEx.FilterTextBox.eType.DataTable
        ' 
        ' itemRingfarbe
        ' 
        itemRingfarbe.Control = txtRingfarbe
        itemRingfarbe.Location = New Point(0, 78)
        itemRingfarbe.Name = "itemRingfarbe"
        itemRingfarbe.Size = New Size(526, 26)
        itemRingfarbe.Text = "&Ringfarbe"
        ' 
        ' txtMenge
        ' 
        txtMenge.AccessibleDescription = "Anzahl der ausgegebenen Ringe."
        txtMenge.AccessibleName = "Menge"
        txtMenge.Location = New Point(173, 136)
        txtMenge.MaxLength = 32767
        txtMenge.Name = "txtMenge"
        txtMenge.SelectOnFocus = True
        txtMenge.Size = New Size(365, 22)
        txtMenge.TabIndex = 4
        ' 
        ' itemMenge
        ' 
        itemMenge.Control = txtMenge
        itemMenge.Location = New Point(0, 104)
        itemMenge.Name = "itemMenge"
        itemMenge.Size = New Size(526, 26)
        itemMenge.Text = "&Menge"
        ' 
        ' txtBundesland
        ' 
        txtBundesland.AccessibleDescription = "Bundesland, für das die Ringe ausgegeben wurden."
        txtBundesland.AccessibleName = "Bundesland"
        txtBundesland.IsResetTextOnValidate = True
        txtBundesland.Location = New Point(173, 162)
        txtBundesland.Name = "txtBundesland"
        txtBundesland.SearchInText = True
        txtBundesland.Size = New Size(365, 22)
        txtBundesland.TabIndex = 5
        txtBundesland.Type = Standard.Controls.DevEx.FilterTextBox.eType.DataTable
        ' 
        ' itemBundesland
        ' 
        itemBundesland.Control = txtBundesland
        itemBundesland.Location = New Point(0, 130)
        itemBundesland.Name = "itemBundesland"
        itemBundesland.Size = New Size(526, 26)
        itemBundesland.Text = "&Bundesland"
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Freier Text zur Ringausgabe."
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.Location = New Point(173, 188)
        txtBemerkung.MaxLength = 32767
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.SelectOnFocus = True
        txtBemerkung.Size = New Size(365, 92)
        txtBemerkung.TabIndex = 6
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 156)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Size = New Size(526, 96)
        itemBemerkung.Text = "Bemer&kung"
        ' 
        ' txtFehlendeRinge
        ' 
        txtFehlendeRinge.AccessibleDescription = "Ringnummern, die in der Serie fehlen. Der Wert wird von der Prüfung gesetzt und kann nicht geändert werden."
        txtFehlendeRinge.AccessibleName = "Fehlende Ringe"
        txtFehlendeRinge.IsReadOnly = True
        txtFehlendeRinge.Location = New Point(173, 284)
        txtFehlendeRinge.MaxLength = 32767
        txtFehlendeRinge.Name = "txtFehlendeRinge"
        txtFehlendeRinge.SelectOnFocus = True
        txtFehlendeRinge.Size = New Size(365, 92)
        txtFehlendeRinge.TabIndex = 7
        ' 
        ' itemFehlendeRinge
        ' 
        itemFehlendeRinge.Control = txtFehlendeRinge
        itemFehlendeRinge.Location = New Point(0, 252)
        itemFehlendeRinge.Name = "itemFehlendeRinge"
        itemFehlendeRinge.Size = New Size(526, 96)
        itemFehlendeRinge.Text = "&Fehlende Ringe"
        ' 
        ' txtSummeFehlendeRinge
        ' 
        txtSummeFehlendeRinge.AccessibleDescription = "Anzahl der fehlenden Ringe. Der Wert wird von der Prüfung gesetzt und kann nicht geändert werden."
        txtSummeFehlendeRinge.AccessibleName = "Anzahl fehlender Ringe"
        txtSummeFehlendeRinge.IsReadOnly = True
        txtSummeFehlendeRinge.Location = New Point(173, 380)
        txtSummeFehlendeRinge.MaxLength = 32767
        txtSummeFehlendeRinge.Name = "txtSummeFehlendeRinge"
        txtSummeFehlendeRinge.SelectOnFocus = True
        txtSummeFehlendeRinge.Size = New Size(365, 22)
        txtSummeFehlendeRinge.TabIndex = 8
        ' 
        ' itemSummeFehlendeRinge
        ' 
        itemSummeFehlendeRinge.Control = txtSummeFehlendeRinge
        itemSummeFehlendeRinge.Location = New Point(0, 348)
        itemSummeFehlendeRinge.Name = "itemSummeFehlendeRinge"
        itemSummeFehlendeRinge.Size = New Size(526, 26)
        itemSummeFehlendeRinge.Text = "Anza&hl fehlender Ringe"
        ' 
        ' txtListeZurueck
        ' 
        txtListeZurueck.AccessibleDescription = "Vermerkt, ob die Ringliste zurückgegeben wurde."
        txtListeZurueck.AccessibleName = "Liste zurück"
        txtListeZurueck.Location = New Point(173, 406)
        txtListeZurueck.Name = "txtListeZurueck"
        txtListeZurueck.Size = New Size(365, 21)
        txtListeZurueck.TabIndex = 9
        ' 
        ' itemListeZurueck
        ' 
        itemListeZurueck.Control = txtListeZurueck
        itemListeZurueck.Location = New Point(0, 374)
        itemListeZurueck.Name = "itemListeZurueck"
        itemListeZurueck.Size = New Size(526, 25)
        itemListeZurueck.Text = "Liste &zurück"
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAusgabedatum, itemSerie, itemSerienNr, itemRingfarbe, itemMenge, itemBundesland, itemBemerkung, itemFehlendeRinge, itemSummeFehlendeRinge, itemListeZurueck})
        Root.Name = "Root"
        Root.Size = New Size(550, 426)
        Root.Text = "Ringausgabe"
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
        FormFooter.Location = New Point(0, 426)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(550, 42)
        FormFooter.TabIndex = 1
        ' 
        ' frmEditRingausgabe
        ' 
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(550, 468)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        FormBorderStyle = FormBorderStyle.FixedSingle
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditRingausgabe"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Ringausgabe bearbeiten"
        CType(itemListeZurueck, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSummeFehlendeRinge, ComponentModel.ISupportInitialize).EndInit()
        CType(itemFehlendeRinge, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBundesland, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMenge, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRingfarbe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSerienNr, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSerie, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAusgabedatum, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtListeZurueck, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSummeFehlendeRinge, ComponentModel.ISupportInitialize).EndInit()
        CType(txtFehlendeRinge, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBundesland, ComponentModel.ISupportInitialize).EndInit()
        CType(txtMenge, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRingfarbe, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSerienNr, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSerie, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAusgabedatum.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAusgabedatum.Properties, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtAusgabedatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemAusgabedatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSerie As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemSerie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSerienNr As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemSerienNr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRingfarbe As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemRingfarbe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMenge As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMenge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBundesland As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtFehlendeRinge As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemFehlendeRinge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSummeFehlendeRinge As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemSummeFehlendeRinge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtListeZurueck As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemListeZurueck As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
