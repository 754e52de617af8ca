Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Monitoring_Wolf_Allgemein
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl
        Me.txtDatum = New DevExpress.XtraEditors.DateEdit
        Me.txtMonat = New NORNERIO.Standard.Controls.DevEx.Eingabe
        Me.txtBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtBestimmer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtWeitereBeobachter = New NORNERIO.Standard.Controls.DevEx.Eingabe
        Me.txtNachweissicherheit_Erstbewertung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtNachweissicherheit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtQuelle = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtSammlung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtQualitaet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtVerwendung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.Eingabe
        Me.txtToleranz = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtKoordinaten = New NORNERIO.Standard.Controls.DevEx.Eingabe
        Me.txtTerritorium = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.txtAktenzeichen = New NORNERIO.Standard.Controls.DevEx.Eingabe
        Me.txtShapeInfo = New NORNERIO.Standard.Controls.DevEx.Eingabe
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemMonat = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemWeitereBeobachter = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemNachweissicherheit_Erstbewertung = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemNachweissicherheit = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemQuelle = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemKoordinaten = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemTerritorium = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemAktenzeichen = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem
        Me.PanelScroll.SuspendLayout()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweissicherheit_Erstbewertung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweissicherheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTerritorium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtMonat)
        Me.LayoutMain.Controls.Add(Me.txtBeobachter)
        Me.LayoutMain.Controls.Add(Me.txtBestimmer)
        Me.LayoutMain.Controls.Add(Me.txtWeitereBeobachter)
        Me.LayoutMain.Controls.Add(Me.txtNachweissicherheit_Erstbewertung)
        Me.LayoutMain.Controls.Add(Me.txtNachweissicherheit)
        Me.LayoutMain.Controls.Add(Me.txtQuelle)
        Me.LayoutMain.Controls.Add(Me.txtSammlung)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtQualitaet)
        Me.LayoutMain.Controls.Add(Me.txtHerausgabe)
        Me.LayoutMain.Controls.Add(Me.txtVerwendung)
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtToleranz)
        Me.LayoutMain.Controls.Add(Me.txtKoordinaten)
        Me.LayoutMain.Controls.Add(Me.txtTerritorium)
        Me.LayoutMain.Controls.Add(Me.txtAktenzeichen)
        Me.LayoutMain.Controls.Add(Me.txtShapeInfo)
        Me.LayoutMain.AutoScroll = False
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(518, 264)
        Me.LayoutMain.TabIndex = 0
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Datum der Beobachtung"
        Me.txtDatum.AccessibleName = "Datum"
        Me.txtDatum.EditValue = Nothing
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtDatum.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatum.Properties.DisplayFormat.FormatString = "dd.MM.yyyy HH:mm"
        Me.txtDatum.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDatum.Properties.Mask.EditMask = "dd.MM.yyyy HH:mm"
        Me.txtDatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatum.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatum.Properties.MaxLength = 16
        Me.txtDatum.Properties.NullText = ""
        Me.txtDatum.Properties.ShowClear = True
        Me.txtDatum.Properties.ShowToday = True
        Me.txtDatum.TabIndex = 0
        '
        'txtMonat
        '
        Me.txtMonat.AccessibleDescription = "Monat und Jahr, wenn kein genaues Datum vorliegt"
        Me.txtMonat.AccessibleName = "Monat/Jahr"
        Me.txtMonat.IsButtonVisible = False
        Me.txtMonat.Name = "txtMonat"
        Me.txtMonat.TabIndex = 1
        Me.txtMonat.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleDescription = "Person, die beobachtet hat"
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.ButtonToolTip = "Beobachter suchen ..."
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.TabIndex = 2
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtBestimmer
        '
        Me.txtBestimmer.AccessibleDescription = "Person, die den Nachweis bestimmt hat"
        Me.txtBestimmer.AccessibleName = "Bestimmer"
        Me.txtBestimmer.ButtonToolTip = "Bestimmer suchen ..."
        Me.txtBestimmer.Name = "txtBestimmer"
        Me.txtBestimmer.TabIndex = 3
        Me.txtBestimmer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtWeitereBeobachter
        '
        Me.txtWeitereBeobachter.AccessibleDescription = "Weitere beteiligte Beobachter"
        Me.txtWeitereBeobachter.AccessibleName = "Weitere Beobachter"
        Me.txtWeitereBeobachter.IsButtonVisible = False
        Me.txtWeitereBeobachter.IsSorted = False
        Me.txtWeitereBeobachter.MaxLength = 255
        Me.txtWeitereBeobachter.Name = "txtWeitereBeobachter"
        Me.txtWeitereBeobachter.TabIndex = 4
        Me.txtWeitereBeobachter.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtNachweissicherheit_Erstbewertung
        '
        Me.txtNachweissicherheit_Erstbewertung.AccessibleDescription = "Nachweissicherheit nach SCALP bei der Erstbewertung"
        Me.txtNachweissicherheit_Erstbewertung.AccessibleName = "SCALP (Erstbewertung)"
        Me.txtNachweissicherheit_Erstbewertung.ButtonToolTip = "Nachweissicherheit (Erstbewertung) suchen..."
        Me.txtNachweissicherheit_Erstbewertung.Name = "txtNachweissicherheit_Erstbewertung"
        Me.txtNachweissicherheit_Erstbewertung.TabIndex = 5
        Me.txtNachweissicherheit_Erstbewertung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtNachweissicherheit
        '
        Me.txtNachweissicherheit.AccessibleDescription = "Nachweissicherheit nach SCALP"
        Me.txtNachweissicherheit.AccessibleName = "SCALP"
        Me.txtNachweissicherheit.ButtonToolTip = "Nachweissicherheit suchen..."
        Me.txtNachweissicherheit.Name = "txtNachweissicherheit"
        Me.txtNachweissicherheit.TabIndex = 6
        Me.txtNachweissicherheit.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtQuelle
        '
        Me.txtQuelle.AccessibleDescription = "Quelle der Beobachtung"
        Me.txtQuelle.AccessibleName = "Quelle"
        Me.txtQuelle.ButtonToolTip = "Quelle suchen ..."
        Me.txtQuelle.MaxLength = 255
        Me.txtQuelle.Name = "txtQuelle"
        Me.txtQuelle.TabIndex = 7
        Me.txtQuelle.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtSammlung
        '
        Me.txtSammlung.AccessibleDescription = "Sammlung, zu der die Beobachtung gehört"
        Me.txtSammlung.AccessibleName = "Sammlung"
        Me.txtSammlung.ButtonToolTip = "Sammlung suchen ..."
        Me.txtSammlung.Name = "txtSammlung"
        Me.txtSammlung.TabIndex = 8
        Me.txtSammlung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft der Daten"
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.ButtonToolTip = "Herkunft suchen ..."
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.TabIndex = 9
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtQualitaet
        '
        Me.txtQualitaet.AccessibleDescription = "Qualität der Beobachtung"
        Me.txtQualitaet.AccessibleName = "Qualität"
        Me.txtQualitaet.ButtonToolTip = "Qualität suchen ..."
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.TabIndex = 10
        Me.txtQualitaet.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleDescription = "Genauigkeit, mit der die Beobachtung herausgegeben wird"
        Me.txtHerausgabe.AccessibleName = "Herausgabe"
        Me.txtHerausgabe.ButtonToolTip = "Herausgabegenauigkeit suchen ..."
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.TabIndex = 11
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleDescription = "Verwendung der Beobachtung"
        Me.txtVerwendung.AccessibleName = "Verwendung"
        Me.txtVerwendung.ButtonToolTip = "Verwendung suchen ..."
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.TabIndex = 12
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Bezeichnung des Fundorts; die Schaltfläche öffnet die Ortssuche"
        Me.txtOrtsbezeichnung.AccessibleName = "Fundort"
        Me.txtOrtsbezeichnung.ButtonToolTip = "Ort suchen ..."
        Me.txtOrtsbezeichnung.IsButtonVisible = True
        Me.txtOrtsbezeichnung.IsSorted = False
        Me.txtOrtsbezeichnung.MaxLength = 255
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.TabIndex = 13
        Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleDescription = "Genauigkeit der Fundortangabe"
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.ButtonToolTip = "Toleranz suchen ..."
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.TabIndex = 14
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtKoordinaten
        '
        Me.txtKoordinaten.AccessibleDescription = "Koordinaten des Fundorts im eingestellten Koordinatensystem; nur zum Lesen"
        Me.txtKoordinaten.AccessibleName = "Koordinaten"
        Me.txtKoordinaten.IsButtonVisible = False
        Me.txtKoordinaten.IsReadOnly = True
        Me.txtKoordinaten.IsSorted = False
        Me.txtKoordinaten.Name = "txtKoordinaten"
        Me.txtKoordinaten.TabIndex = 15
        Me.txtKoordinaten.TabStop = False
        Me.txtKoordinaten.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtTerritorium
        '
        Me.txtTerritorium.AccessibleDescription = "Wolfsterritorium, dem die Beobachtung zugeordnet ist"
        Me.txtTerritorium.AccessibleName = "Territorium"
        Me.txtTerritorium.ButtonToolTip = "Territorium suchen ..."
        Me.txtTerritorium.Name = "txtTerritorium"
        Me.txtTerritorium.TabIndex = 16
        Me.txtTerritorium.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtAktenzeichen
        '
        Me.txtAktenzeichen.AccessibleDescription = "Aktenzeichen des Vorgangs"
        Me.txtAktenzeichen.AccessibleName = "Aktenzeichen"
        Me.txtAktenzeichen.IsButtonVisible = False
        Me.txtAktenzeichen.IsSorted = False
        Me.txtAktenzeichen.MaxLength = 255
        Me.txtAktenzeichen.Name = "txtAktenzeichen"
        Me.txtAktenzeichen.TabIndex = 17
        Me.txtAktenzeichen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtShapeInfo
        '
        Me.txtShapeInfo.AccessibleDescription = "Angaben aus den Shape-Dateien zum Fundort; nur zum Lesen"
        Me.txtShapeInfo.AccessibleName = "Shape-Informationen"
        Me.txtShapeInfo.IsButtonVisible = False
        Me.txtShapeInfo.IsReadOnly = True
        Me.txtShapeInfo.IsSorted = False
        Me.txtShapeInfo.Name = "txtShapeInfo"
        Me.txtShapeInfo.TabIndex = 18
        Me.txtShapeInfo.TabStop = False
        Me.txtShapeInfo.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatum, Me.itemMonat, Me.itemBeobachter, Me.itemBestimmer, Me.itemWeitereBeobachter, Me.itemNachweissicherheit_Erstbewertung, Me.itemNachweissicherheit, Me.itemQuelle, Me.itemSammlung, Me.itemHerkunft, Me.itemQualitaet, Me.itemHerausgabe, Me.itemVerwendung, Me.itemOrtsbezeichnung, Me.itemToleranz, Me.itemKoordinaten, Me.itemTerritorium, Me.itemAktenzeichen, Me.itemShapeInfo})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(518, 264)
        Me.Root.TextVisible = False
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 0)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemDatum.OptionsTableLayoutItem.RowIndex = 0
        Me.itemDatum.Size = New System.Drawing.Size(259, 24)
        Me.itemDatum.Text = "Datum"
        '
        'itemMonat
        '
        Me.itemMonat.Control = Me.txtMonat
        Me.itemMonat.Location = New System.Drawing.Point(259, 0)
        Me.itemMonat.Name = "itemMonat"
        Me.itemMonat.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemMonat.OptionsTableLayoutItem.RowIndex = 0
        Me.itemMonat.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemMonat.Size = New System.Drawing.Size(259, 24)
        Me.itemMonat.Text = "Monat/Jahr"
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.txtBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 24)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemBeobachter.OptionsTableLayoutItem.RowIndex = 1
        Me.itemBeobachter.Size = New System.Drawing.Size(259, 24)
        Me.itemBeobachter.Text = "Beobachter"
        '
        'itemBestimmer
        '
        Me.itemBestimmer.Control = Me.txtBestimmer
        Me.itemBestimmer.Location = New System.Drawing.Point(259, 24)
        Me.itemBestimmer.Name = "itemBestimmer"
        Me.itemBestimmer.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemBestimmer.OptionsTableLayoutItem.RowIndex = 1
        Me.itemBestimmer.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemBestimmer.Size = New System.Drawing.Size(259, 24)
        Me.itemBestimmer.Text = "Bestimmer"
        '
        'itemWeitereBeobachter
        '
        Me.itemWeitereBeobachter.Control = Me.txtWeitereBeobachter
        Me.itemWeitereBeobachter.Location = New System.Drawing.Point(0, 48)
        Me.itemWeitereBeobachter.Name = "itemWeitereBeobachter"
        Me.itemWeitereBeobachter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemWeitereBeobachter.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemWeitereBeobachter.OptionsTableLayoutItem.RowIndex = 2
        Me.itemWeitereBeobachter.Size = New System.Drawing.Size(518, 24)
        Me.itemWeitereBeobachter.Text = "Weitere Beob."
        '
        'itemNachweissicherheit_Erstbewertung
        '
        Me.itemNachweissicherheit_Erstbewertung.Control = Me.txtNachweissicherheit_Erstbewertung
        Me.itemNachweissicherheit_Erstbewertung.Location = New System.Drawing.Point(0, 72)
        Me.itemNachweissicherheit_Erstbewertung.Name = "itemNachweissicherheit_Erstbewertung"
        Me.itemNachweissicherheit_Erstbewertung.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemNachweissicherheit_Erstbewertung.OptionsTableLayoutItem.RowIndex = 3
        Me.itemNachweissicherheit_Erstbewertung.Size = New System.Drawing.Size(259, 24)
        Me.itemNachweissicherheit_Erstbewertung.Text = "SCALP (Erstbew.)"
        '
        'itemNachweissicherheit
        '
        Me.itemNachweissicherheit.Control = Me.txtNachweissicherheit
        Me.itemNachweissicherheit.Location = New System.Drawing.Point(259, 72)
        Me.itemNachweissicherheit.Name = "itemNachweissicherheit"
        Me.itemNachweissicherheit.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemNachweissicherheit.OptionsTableLayoutItem.RowIndex = 3
        Me.itemNachweissicherheit.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemNachweissicherheit.Size = New System.Drawing.Size(259, 24)
        Me.itemNachweissicherheit.Text = "SCALP"
        '
        'itemQuelle
        '
        Me.itemQuelle.Control = Me.txtQuelle
        Me.itemQuelle.Location = New System.Drawing.Point(0, 96)
        Me.itemQuelle.Name = "itemQuelle"
        Me.itemQuelle.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemQuelle.OptionsTableLayoutItem.RowIndex = 4
        Me.itemQuelle.Size = New System.Drawing.Size(259, 24)
        Me.itemQuelle.Text = "Quelle"
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.txtSammlung
        Me.itemSammlung.Location = New System.Drawing.Point(259, 96)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemSammlung.OptionsTableLayoutItem.RowIndex = 4
        Me.itemSammlung.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemSammlung.Size = New System.Drawing.Size(259, 24)
        Me.itemSammlung.Text = "Sammlung"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 120)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemHerkunft.OptionsTableLayoutItem.RowIndex = 5
        Me.itemHerkunft.Size = New System.Drawing.Size(259, 24)
        Me.itemHerkunft.Text = "Herkunft"
        '
        'itemQualitaet
        '
        Me.itemQualitaet.Control = Me.txtQualitaet
        Me.itemQualitaet.Location = New System.Drawing.Point(259, 120)
        Me.itemQualitaet.Name = "itemQualitaet"
        Me.itemQualitaet.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemQualitaet.OptionsTableLayoutItem.RowIndex = 5
        Me.itemQualitaet.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemQualitaet.Size = New System.Drawing.Size(259, 24)
        Me.itemQualitaet.Text = "Qualität"
        '
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.txtHerausgabe
        Me.itemHerausgabe.Location = New System.Drawing.Point(0, 144)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemHerausgabe.OptionsTableLayoutItem.RowIndex = 6
        Me.itemHerausgabe.Size = New System.Drawing.Size(259, 24)
        Me.itemHerausgabe.Text = "Herausgabe"
        Me.itemHerausgabe.OptionsToolTip.ToolTip = "Herausgabegenauigkeit: Genauigkeit, mit der die Beobachtung herausgegeben wird"
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.txtVerwendung
        Me.itemVerwendung.Location = New System.Drawing.Point(259, 144)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemVerwendung.OptionsTableLayoutItem.RowIndex = 6
        Me.itemVerwendung.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemVerwendung.Size = New System.Drawing.Size(259, 24)
        Me.itemVerwendung.Text = "Verwendung"
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 168)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemOrtsbezeichnung.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemOrtsbezeichnung.OptionsTableLayoutItem.RowIndex = 7
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(518, 24)
        Me.itemOrtsbezeichnung.Text = "Fundort"
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.txtToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 192)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemToleranz.OptionsTableLayoutItem.RowIndex = 8
        Me.itemToleranz.Size = New System.Drawing.Size(259, 24)
        Me.itemToleranz.Text = "Toleranz"
        '
        'itemKoordinaten
        '
        Me.itemKoordinaten.Control = Me.txtKoordinaten
        Me.itemKoordinaten.Location = New System.Drawing.Point(259, 192)
        Me.itemKoordinaten.Name = "itemKoordinaten"
        Me.itemKoordinaten.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemKoordinaten.OptionsTableLayoutItem.RowIndex = 8
        Me.itemKoordinaten.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemKoordinaten.Size = New System.Drawing.Size(259, 24)
        Me.itemKoordinaten.Text = "Koordinaten"
        '
        'itemTerritorium
        '
        Me.itemTerritorium.Control = Me.txtTerritorium
        Me.itemTerritorium.Location = New System.Drawing.Point(0, 216)
        Me.itemTerritorium.Name = "itemTerritorium"
        Me.itemTerritorium.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemTerritorium.OptionsTableLayoutItem.RowIndex = 9
        Me.itemTerritorium.Size = New System.Drawing.Size(259, 24)
        Me.itemTerritorium.Text = "Territorium"
        '
        'itemAktenzeichen
        '
        Me.itemAktenzeichen.Control = Me.txtAktenzeichen
        Me.itemAktenzeichen.Location = New System.Drawing.Point(259, 216)
        Me.itemAktenzeichen.Name = "itemAktenzeichen"
        Me.itemAktenzeichen.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemAktenzeichen.OptionsTableLayoutItem.RowIndex = 9
        Me.itemAktenzeichen.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemAktenzeichen.Size = New System.Drawing.Size(259, 24)
        Me.itemAktenzeichen.Text = "Aktenzeichen"
        '
        'itemShapeInfo
        '
        Me.itemShapeInfo.Control = Me.txtShapeInfo
        Me.itemShapeInfo.Location = New System.Drawing.Point(0, 240)
        Me.itemShapeInfo.Name = "itemShapeInfo"
        Me.itemShapeInfo.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemShapeInfo.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemShapeInfo.OptionsTableLayoutItem.RowIndex = 10
        Me.itemShapeInfo.Size = New System.Drawing.Size(518, 24)
        Me.itemShapeInfo.Text = "Shape-Informationen"
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(518, 264)
        Me.PanelScroll.TabIndex = 1
        '
        'Monitoring_Wolf_Allgemein
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "Monitoring_Wolf_Allgemein"
        Me.Size = New System.Drawing.Size(518, 264)
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweissicherheit_Erstbewertung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweissicherheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTerritorium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelScroll.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtDatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtMonat As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBestimmer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtWeitereBeobachter As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtNachweissicherheit_Erstbewertung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtNachweissicherheit As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtQuelle As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSammlung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtQualitaet As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerausgabe As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtVerwendung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtKoordinaten As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtTerritorium As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtAktenzeichen As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtShapeInfo As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMonat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWeitereBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweissicherheit_Erstbewertung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweissicherheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKoordinaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTerritorium As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAktenzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeInfo As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
