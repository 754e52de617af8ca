Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAddFFHBeobachtung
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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.txtDatum = New DevExpress.XtraEditors.DateEdit()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtMonat = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.itemMonat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtNachweistyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtVerhalten = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Anzahl = New NORNERIO.MultiBaseCS.UserControls.DevEx.Anzahl()
        Me.itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtAnzahlGenauigkeit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.itemAnzahlGenauigkeit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtEinheit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtAnzahlMaennlich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.itemAnzahlMaennlich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtAnzahlWeiblich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.itemAnzahlWeiblich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtDetails = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.itemDetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerhalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahlGenauigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlGenauigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahlMaennlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlMaennlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahlWeiblich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlWeiblich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtMonat)
        Me.LayoutMain.Controls.Add(Me.txtBeobachter)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtArt)
        Me.LayoutMain.Controls.Add(Me.txtNachweistyp)
        Me.LayoutMain.Controls.Add(Me.txtVerhalten)
        Me.LayoutMain.Controls.Add(Me.txtReproduktion)
        Me.LayoutMain.Controls.Add(Me.Anzahl)
        Me.LayoutMain.Controls.Add(Me.txtAnzahlGenauigkeit)
        Me.LayoutMain.Controls.Add(Me.txtEinheit)
        Me.LayoutMain.Controls.Add(Me.txtAnzahlMaennlich)
        Me.LayoutMain.Controls.Add(Me.txtAnzahlWeiblich)
        Me.LayoutMain.Controls.Add(Me.txtDetails)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(624, 442)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.Location = New System.Drawing.Point(0, 442)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.Size = New System.Drawing.Size(624, 42)
        Me.FormFooter.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatum, Me.itemMonat, Me.itemBeobachter, Me.itemHerkunft, Me.itemArt, Me.itemNachweistyp, Me.itemVerhalten, Me.itemReproduktion, Me.itemAnzahl, Me.itemAnzahlGenauigkeit, Me.itemEinheit, Me.itemAnzahlMaennlich, Me.itemAnzahlWeiblich, Me.itemDetails, Me.itemBemerkung, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(624, 442)
        Me.Root.TextVisible = False
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Datum der Beobachtung."
        Me.txtDatum.AccessibleName = "Datum"
        Me.txtDatum.Location = New System.Drawing.Point(140, 12)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(460, 22)
        Me.txtDatum.TabIndex = 0
        Me.txtDatum.EditValue = Nothing
        Me.txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatum.Properties.ShowToday = True
        Me.txtDatum.Properties.ShowClear = True
        Me.txtDatum.StyleController = Me.LayoutMain
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 0)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(612, 26)
        Me.itemDatum.Text = "&Datum"
        '
        'txtMonat
        '
        Me.txtMonat.AccessibleDescription = "Monat und Jahr, wenn kein genaues Datum vorliegt."
        Me.txtMonat.AccessibleName = "Monat/Jahr"
        Me.txtMonat.Location = New System.Drawing.Point(140, 38)
        Me.txtMonat.Name = "txtMonat"
        Me.txtMonat.Size = New System.Drawing.Size(460, 22)
        Me.txtMonat.TabIndex = 1
        Me.txtMonat.Value = ""
        '
        'itemMonat
        '
        Me.itemMonat.Control = Me.txtMonat
        Me.itemMonat.Location = New System.Drawing.Point(0, 26)
        Me.itemMonat.Name = "itemMonat"
        Me.itemMonat.Size = New System.Drawing.Size(612, 26)
        Me.itemMonat.Text = "&Monat/Jahr"
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleDescription = "Wer die Beobachtung gemacht hat."
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.Location = New System.Drawing.Point(140, 64)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.Size = New System.Drawing.Size(460, 22)
        Me.txtBeobachter.TabIndex = 2
        Me.txtBeobachter.Value = ""
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.txtBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 52)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(612, 26)
        Me.itemBeobachter.Text = "&Beobachter"
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft der Angabe."
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.Location = New System.Drawing.Point(140, 90)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.Size = New System.Drawing.Size(460, 22)
        Me.txtHerkunft.TabIndex = 3
        Me.txtHerkunft.Value = ""
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 78)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(612, 26)
        Me.itemHerkunft.Text = "&Herkunft"
        '
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Beobachtete Art."
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.Location = New System.Drawing.Point(140, 116)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.Size = New System.Drawing.Size(460, 22)
        Me.txtArt.TabIndex = 4
        Me.txtArt.Value = ""
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 104)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(612, 26)
        Me.itemArt.Text = "&Art"
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.AccessibleDescription = "Art des Nachweises."
        Me.txtNachweistyp.AccessibleName = "Nachweistyp"
        Me.txtNachweistyp.Location = New System.Drawing.Point(140, 142)
        Me.txtNachweistyp.Name = "txtNachweistyp"
        Me.txtNachweistyp.Size = New System.Drawing.Size(460, 22)
        Me.txtNachweistyp.TabIndex = 5
        Me.txtNachweistyp.Value = ""
        '
        'itemNachweistyp
        '
        Me.itemNachweistyp.Control = Me.txtNachweistyp
        Me.itemNachweistyp.Location = New System.Drawing.Point(0, 130)
        Me.itemNachweistyp.Name = "itemNachweistyp"
        Me.itemNachweistyp.Size = New System.Drawing.Size(612, 26)
        Me.itemNachweistyp.Text = "&Nachweistyp"
        '
        'txtVerhalten
        '
        Me.txtVerhalten.AccessibleDescription = "Beobachtetes Verhalten."
        Me.txtVerhalten.AccessibleName = "Verhalten"
        Me.txtVerhalten.Location = New System.Drawing.Point(140, 168)
        Me.txtVerhalten.Name = "txtVerhalten"
        Me.txtVerhalten.Size = New System.Drawing.Size(460, 22)
        Me.txtVerhalten.TabIndex = 6
        Me.txtVerhalten.Value = ""
        '
        'itemVerhalten
        '
        Me.itemVerhalten.Control = Me.txtVerhalten
        Me.itemVerhalten.Location = New System.Drawing.Point(0, 156)
        Me.itemVerhalten.Name = "itemVerhalten"
        Me.itemVerhalten.Size = New System.Drawing.Size(612, 26)
        Me.itemVerhalten.Text = "&Verhalten"
        '
        'txtReproduktion
        '
        Me.txtReproduktion.AccessibleDescription = "Angaben zur Reproduktion."
        Me.txtReproduktion.AccessibleName = "Reproduktion"
        Me.txtReproduktion.Location = New System.Drawing.Point(140, 194)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.Size = New System.Drawing.Size(460, 22)
        Me.txtReproduktion.TabIndex = 7
        Me.txtReproduktion.Value = ""
        '
        'itemReproduktion
        '
        Me.itemReproduktion.Control = Me.txtReproduktion
        Me.itemReproduktion.Location = New System.Drawing.Point(0, 182)
        Me.itemReproduktion.Name = "itemReproduktion"
        Me.itemReproduktion.Size = New System.Drawing.Size(612, 26)
        Me.itemReproduktion.Text = "&Reproduktion"
        '
        'Anzahl
        '
        Me.Anzahl.AccessibleDescription = "Beobachtete Anzahl."
        Me.Anzahl.AccessibleName = "Anzahl"
        Me.Anzahl.Location = New System.Drawing.Point(140, 220)
        Me.Anzahl.Name = "Anzahl"
        Me.Anzahl.Size = New System.Drawing.Size(460, 22)
        Me.Anzahl.TabIndex = 8
        '
        'itemAnzahl
        '
        Me.itemAnzahl.Control = Me.Anzahl
        Me.itemAnzahl.Location = New System.Drawing.Point(0, 208)
        Me.itemAnzahl.Name = "itemAnzahl"
        Me.itemAnzahl.Size = New System.Drawing.Size(612, 26)
        Me.itemAnzahl.Text = "An&zahl"
        '
        'txtAnzahlGenauigkeit
        '
        Me.txtAnzahlGenauigkeit.AccessibleDescription = "Genauigkeit der Anzahl."
        Me.txtAnzahlGenauigkeit.AccessibleName = "Genauigkeit"
        Me.txtAnzahlGenauigkeit.Location = New System.Drawing.Point(140, 246)
        Me.txtAnzahlGenauigkeit.Name = "txtAnzahlGenauigkeit"
        Me.txtAnzahlGenauigkeit.Size = New System.Drawing.Size(460, 22)
        Me.txtAnzahlGenauigkeit.TabIndex = 9
        Me.txtAnzahlGenauigkeit.Value = ""
        '
        'itemAnzahlGenauigkeit
        '
        Me.itemAnzahlGenauigkeit.Control = Me.txtAnzahlGenauigkeit
        Me.itemAnzahlGenauigkeit.Location = New System.Drawing.Point(0, 234)
        Me.itemAnzahlGenauigkeit.Name = "itemAnzahlGenauigkeit"
        Me.itemAnzahlGenauigkeit.Size = New System.Drawing.Size(612, 26)
        Me.itemAnzahlGenauigkeit.Text = "&Genauigkeit"
        '
        'txtEinheit
        '
        Me.txtEinheit.AccessibleDescription = "Einheit der Anzahl."
        Me.txtEinheit.AccessibleName = "Einheit"
        Me.txtEinheit.Location = New System.Drawing.Point(140, 272)
        Me.txtEinheit.Name = "txtEinheit"
        Me.txtEinheit.Size = New System.Drawing.Size(460, 22)
        Me.txtEinheit.TabIndex = 10
        Me.txtEinheit.Value = ""
        '
        'itemEinheit
        '
        Me.itemEinheit.Control = Me.txtEinheit
        Me.itemEinheit.Location = New System.Drawing.Point(0, 260)
        Me.itemEinheit.Name = "itemEinheit"
        Me.itemEinheit.Size = New System.Drawing.Size(612, 26)
        Me.itemEinheit.Text = "&Einheit"
        '
        'txtAnzahlMaennlich
        '
        Me.txtAnzahlMaennlich.AccessibleDescription = "Anzahl der männlichen Tiere."
        Me.txtAnzahlMaennlich.AccessibleName = "Anzahl männlich"
        Me.txtAnzahlMaennlich.Location = New System.Drawing.Point(140, 298)
        Me.txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
        Me.txtAnzahlMaennlich.Size = New System.Drawing.Size(460, 22)
        Me.txtAnzahlMaennlich.TabIndex = 11
        Me.txtAnzahlMaennlich.Value = ""
        '
        'itemAnzahlMaennlich
        '
        Me.itemAnzahlMaennlich.Control = Me.txtAnzahlMaennlich
        Me.itemAnzahlMaennlich.Location = New System.Drawing.Point(0, 286)
        Me.itemAnzahlMaennlich.Name = "itemAnzahlMaennlich"
        Me.itemAnzahlMaennlich.Size = New System.Drawing.Size(612, 26)
        Me.itemAnzahlMaennlich.Text = "Anzahl mä&nnlich"
        '
        'txtAnzahlWeiblich
        '
        Me.txtAnzahlWeiblich.AccessibleDescription = "Anzahl der weiblichen Tiere."
        Me.txtAnzahlWeiblich.AccessibleName = "Anzahl weiblich"
        Me.txtAnzahlWeiblich.Location = New System.Drawing.Point(140, 324)
        Me.txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
        Me.txtAnzahlWeiblich.Size = New System.Drawing.Size(460, 22)
        Me.txtAnzahlWeiblich.TabIndex = 12
        Me.txtAnzahlWeiblich.Value = ""
        '
        'itemAnzahlWeiblich
        '
        Me.itemAnzahlWeiblich.Control = Me.txtAnzahlWeiblich
        Me.itemAnzahlWeiblich.Location = New System.Drawing.Point(0, 312)
        Me.itemAnzahlWeiblich.Name = "itemAnzahlWeiblich"
        Me.itemAnzahlWeiblich.Size = New System.Drawing.Size(612, 26)
        Me.itemAnzahlWeiblich.Text = "Anzahl &weiblich"
        '
        'txtDetails
        '
        Me.txtDetails.AccessibleDescription = "Weitere Angaben zur Anzahl."
        Me.txtDetails.AccessibleName = "Details zur Anzahl"
        Me.txtDetails.Location = New System.Drawing.Point(140, 350)
        Me.txtDetails.MaxLength = 255
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(460, 22)
        Me.txtDetails.TabIndex = 13
        Me.txtDetails.Value = ""
        '
        'itemDetails
        '
        Me.itemDetails.Control = Me.txtDetails
        Me.itemDetails.Location = New System.Drawing.Point(0, 338)
        Me.itemDetails.Name = "itemDetails"
        Me.itemDetails.Size = New System.Drawing.Size(612, 26)
        Me.itemDetails.Text = "Details zur An&zahl"
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freie Bemerkung zur Beobachtung."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(140, 376)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(460, 22)
        Me.txtBemerkung.TabIndex = 14
        Me.txtBemerkung.Value = ""
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 364)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(612, 26)
        Me.itemBemerkung.Text = "Be&merkung"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 390)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(612, 20)
        '
        'frmAddFFHBeobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 484)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.Name = "frmAddFFHBeobachtung"
        Me.Text = "Beobachtung erfassen"
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlWeiblich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahlWeiblich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlMaennlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahlMaennlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlGenauigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahlGenauigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerhalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtDatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMonat As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemMonat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtNachweistyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVerhalten As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Anzahl As UserControls.DevEx.Anzahl
    Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlGenauigkeit As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAnzahlGenauigkeit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtEinheit As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlMaennlich As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlMaennlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlWeiblich As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlWeiblich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDetails As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemDetails As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
