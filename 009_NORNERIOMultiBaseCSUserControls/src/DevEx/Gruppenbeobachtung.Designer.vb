Namespace DevEx
Partial Class Gruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtDatum = New DevExpress.XtraEditors.DateEdit()
        Me.txtMonat = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtGenauigkeitDatum = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtWeitereBeobachter = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtQuelle = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtSyncronisation = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtVerwendung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtSynonymeNummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtMTB = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtX = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtLAEA = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtY = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtToleranz = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtRegion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtShapeInfo = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtHoehe = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBiotop = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOben = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAllgemein = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMonat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGenauigkeitDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWeitereBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSyncronisation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpOrt = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynonymeNummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMTB = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemX = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLAEA = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemY = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHoehe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpBeobachtungen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGenauigkeitDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSyncronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynonymeNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLAEA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtMonat)
        Me.LayoutMain.Controls.Add(Me.txtGenauigkeitDatum)
        Me.LayoutMain.Controls.Add(Me.txtBeobachter)
        Me.LayoutMain.Controls.Add(Me.txtWeitereBeobachter)
        Me.LayoutMain.Controls.Add(Me.txtQuelle)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtSyncronisation)
        Me.LayoutMain.Controls.Add(Me.txtHerausgabe)
        Me.LayoutMain.Controls.Add(Me.txtVerwendung)
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtSynonymeNummer)
        Me.LayoutMain.Controls.Add(Me.txtMTB)
        Me.LayoutMain.Controls.Add(Me.txtX)
        Me.LayoutMain.Controls.Add(Me.txtLAEA)
        Me.LayoutMain.Controls.Add(Me.txtY)
        Me.LayoutMain.Controls.Add(Me.txtToleranz)
        Me.LayoutMain.Controls.Add(Me.txtRegion)
        Me.LayoutMain.Controls.Add(Me.txtShapeInfo)
        Me.LayoutMain.Controls.Add(Me.txtHoehe)
        Me.LayoutMain.Controls.Add(Me.txtBiotop)
        Me.LayoutMain.Controls.Add(Me.GridGroupingControl)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(1000, 620)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Datum der Gruppenbeobachtung"
        Me.txtDatum.AccessibleName = "Datum"
        Me.txtDatum.EditValue = Nothing
        Me.txtDatum.Location = New System.Drawing.Point(16, 30)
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
        Me.txtDatum.Size = New System.Drawing.Size(150, 20)
        Me.txtDatum.TabIndex = 0
        '
        'txtMonat
        '
        Me.txtMonat.AccessibleDescription = "Monat und Jahr, wenn kein genaues Datum vorliegt"
        Me.txtMonat.AccessibleName = "Monat/Jahr"
        Me.txtMonat.IsButtonVisible = False
        Me.txtMonat.IsCheckForListItems = False
        Me.txtMonat.Location = New System.Drawing.Point(266, 30)
        Me.txtMonat.Name = "txtMonat"
        Me.txtMonat.Size = New System.Drawing.Size(150, 20)
        Me.txtMonat.TabIndex = 1
        Me.txtMonat.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtGenauigkeitDatum
        '
        Me.txtGenauigkeitDatum.AccessibleDescription = "Genauigkeit der Datumsangabe"
        Me.txtGenauigkeitDatum.AccessibleName = "Datumsgenauigkeit"
        Me.txtGenauigkeitDatum.ButtonToolTip = "Datumsgenauigkeit suchen..."
        Me.txtGenauigkeitDatum.Location = New System.Drawing.Point(16, 54)
        Me.txtGenauigkeitDatum.Name = "txtGenauigkeitDatum"
        Me.txtGenauigkeitDatum.Size = New System.Drawing.Size(400, 20)
        Me.txtGenauigkeitDatum.TabIndex = 2
        Me.txtGenauigkeitDatum.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleDescription = "Person, die beobachtet hat"
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.ButtonToolTip = "Beobachter suchen..."
        Me.txtBeobachter.Location = New System.Drawing.Point(16, 78)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.Size = New System.Drawing.Size(400, 20)
        Me.txtBeobachter.TabIndex = 3
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtWeitereBeobachter
        '
        Me.txtWeitereBeobachter.AccessibleDescription = "Weitere beteiligte Beobachter"
        Me.txtWeitereBeobachter.AccessibleName = "Weitere Beobachter"
        Me.txtWeitereBeobachter.IsButtonVisible = False
        Me.txtWeitereBeobachter.IsCheckForListItems = False
        Me.txtWeitereBeobachter.IsSorted = False
        Me.txtWeitereBeobachter.Location = New System.Drawing.Point(16, 102)
        Me.txtWeitereBeobachter.Name = "txtWeitereBeobachter"
        Me.txtWeitereBeobachter.Size = New System.Drawing.Size(400, 20)
        Me.txtWeitereBeobachter.TabIndex = 4
        Me.txtWeitereBeobachter.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtQuelle
        '
        Me.txtQuelle.AccessibleDescription = "Quelle der Gruppenbeobachtung"
        Me.txtQuelle.AccessibleName = "Quelle"
        Me.txtQuelle.ButtonToolTip = "Quelle suchen..."
        Me.txtQuelle.Location = New System.Drawing.Point(16, 126)
        Me.txtQuelle.Name = "txtQuelle"
        Me.txtQuelle.Size = New System.Drawing.Size(400, 20)
        Me.txtQuelle.TabIndex = 5
        Me.txtQuelle.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft der Daten"
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.ButtonToolTip = "Herkunft suchen..."
        Me.txtHerkunft.Location = New System.Drawing.Point(16, 150)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.Size = New System.Drawing.Size(150, 20)
        Me.txtHerkunft.TabIndex = 6
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtSyncronisation
        '
        Me.txtSyncronisation.AccessibleDescription = "Synchronisation der Gruppenbeobachtung"
        Me.txtSyncronisation.AccessibleName = "Synchronisation"
        Me.txtSyncronisation.ButtonToolTip = "Synchronisation suchen..."
        Me.txtSyncronisation.Location = New System.Drawing.Point(266, 150)
        Me.txtSyncronisation.Name = "txtSyncronisation"
        Me.txtSyncronisation.Size = New System.Drawing.Size(150, 20)
        Me.txtSyncronisation.TabIndex = 7
        Me.txtSyncronisation.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleDescription = "Genauigkeit, mit der die Gruppenbeobachtung herausgegeben wird"
        Me.txtHerausgabe.AccessibleName = "Herausgabe"
        Me.txtHerausgabe.ButtonToolTip = "Herausgabegenauigkeit suchen..."
        Me.txtHerausgabe.Location = New System.Drawing.Point(16, 174)
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.Size = New System.Drawing.Size(150, 20)
        Me.txtHerausgabe.TabIndex = 8
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleDescription = "Verwendung der Gruppenbeobachtung"
        Me.txtVerwendung.AccessibleName = "Verwendung"
        Me.txtVerwendung.ButtonToolTip = "Verwendung suchen..."
        Me.txtVerwendung.Location = New System.Drawing.Point(266, 174)
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.Size = New System.Drawing.Size(150, 20)
        Me.txtVerwendung.TabIndex = 9
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Bezeichnung des Fundortes; die Schaltfläche sucht einen gespeicherten Ort"
        Me.txtOrtsbezeichnung.AccessibleName = "Fundort"
        Me.txtOrtsbezeichnung.ButtonToolTip = "Fundort suchen..."
        Me.txtOrtsbezeichnung.IsButtonVisible = True
        Me.txtOrtsbezeichnung.IsCheckForListItems = False
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(516, 30)
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(400, 20)
        Me.txtOrtsbezeichnung.TabIndex = 10
        Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtSynonymeNummer
        '
        Me.txtSynonymeNummer.AccessibleDescription = "Synonyme und Nummer des zugeordneten Ortes"
        Me.txtSynonymeNummer.AccessibleName = "Synonyme/Nummer"
        Me.txtSynonymeNummer.IsButtonVisible = False
        Me.txtSynonymeNummer.IsCheckForListItems = False
        Me.txtSynonymeNummer.IsReadOnly = True
        Me.txtSynonymeNummer.Location = New System.Drawing.Point(516, 54)
        Me.txtSynonymeNummer.Name = "txtSynonymeNummer"
        Me.txtSynonymeNummer.Size = New System.Drawing.Size(400, 20)
        Me.txtSynonymeNummer.TabIndex = 11
        Me.txtSynonymeNummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtMTB
        '
        Me.txtMTB.AccessibleDescription = "TK25-Raster des Fundpunktes mit Quadrant und Rasterfeld"
        Me.txtMTB.AccessibleName = "TK25 Raster"
        Me.txtMTB.IsButtonVisible = False
        Me.txtMTB.IsCheckForListItems = False
        Me.txtMTB.IsReadOnly = True
        Me.txtMTB.Location = New System.Drawing.Point(516, 78)
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.Size = New System.Drawing.Size(150, 20)
        Me.txtMTB.TabIndex = 12
        Me.txtMTB.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtX
        '
        Me.txtX.AccessibleDescription = "Rechtswert oder Länge des Fundpunktes im eingestellten Koordinatensystem"
        Me.txtX.AccessibleName = "Rechtswert"
        Me.txtX.IsButtonVisible = False
        Me.txtX.IsCheckForListItems = False
        Me.txtX.IsReadOnly = True
        Me.txtX.Location = New System.Drawing.Point(766, 78)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(150, 20)
        Me.txtX.TabIndex = 13
        Me.txtX.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtLAEA
        '
        Me.txtLAEA.AccessibleDescription = "LAEA-Rasterzelle des Fundpunktes"
        Me.txtLAEA.AccessibleName = "LAEA Raster"
        Me.txtLAEA.IsButtonVisible = False
        Me.txtLAEA.IsCheckForListItems = False
        Me.txtLAEA.IsReadOnly = True
        Me.txtLAEA.Location = New System.Drawing.Point(516, 102)
        Me.txtLAEA.Name = "txtLAEA"
        Me.txtLAEA.Size = New System.Drawing.Size(150, 20)
        Me.txtLAEA.TabIndex = 14
        Me.txtLAEA.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtY
        '
        Me.txtY.AccessibleDescription = "Hochwert oder Breite des Fundpunktes im eingestellten Koordinatensystem"
        Me.txtY.AccessibleName = "Hochwert"
        Me.txtY.IsButtonVisible = False
        Me.txtY.IsCheckForListItems = False
        Me.txtY.IsReadOnly = True
        Me.txtY.Location = New System.Drawing.Point(766, 102)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(150, 20)
        Me.txtY.TabIndex = 15
        Me.txtY.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleDescription = "Genauigkeit der Ortsangabe"
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.ButtonToolTip = "Toleranz suchen..."
        Me.txtToleranz.Location = New System.Drawing.Point(516, 126)
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.Size = New System.Drawing.Size(400, 20)
        Me.txtToleranz.TabIndex = 16
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtRegion
        '
        Me.txtRegion.AccessibleDescription = "Region des Fundortes"
        Me.txtRegion.AccessibleName = "Region"
        Me.txtRegion.ButtonToolTip = "Region suchen..."
        Me.txtRegion.Location = New System.Drawing.Point(516, 150)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.Size = New System.Drawing.Size(150, 20)
        Me.txtRegion.TabIndex = 17
        Me.txtRegion.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtShapeInfo
        '
        Me.txtShapeInfo.AccessibleDescription = "Angaben aus der hinterlegten Shape-Datei zum Fundpunkt"
        Me.txtShapeInfo.AccessibleName = "Shape-Info"
        Me.txtShapeInfo.IsButtonVisible = False
        Me.txtShapeInfo.IsCheckForListItems = False
        Me.txtShapeInfo.IsReadOnly = True
        Me.txtShapeInfo.Location = New System.Drawing.Point(766, 150)
        Me.txtShapeInfo.Name = "txtShapeInfo"
        Me.txtShapeInfo.Size = New System.Drawing.Size(150, 20)
        Me.txtShapeInfo.TabIndex = 18
        Me.txtShapeInfo.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtHoehe
        '
        Me.txtHoehe.AccessibleDescription = "Höhe des Fundortes über dem Meeresspiegel; die Schaltfläche ermittelt sie aus d" & _
    "em Fundpunkt"
        Me.txtHoehe.AccessibleName = "Höhe"
        Me.txtHoehe.AllowedChars = "0123456789-"
        Me.txtHoehe.ButtonToolTip = "Höhe ermitteln..."
        Me.txtHoehe.Einheit = "m"
        Me.txtHoehe.IsButtonVisible = True
        Me.txtHoehe.IsCheckForListItems = False
        Me.txtHoehe.Location = New System.Drawing.Point(516, 174)
        Me.txtHoehe.Name = "txtHoehe"
        Me.txtHoehe.Size = New System.Drawing.Size(400, 20)
        Me.txtHoehe.TabIndex = 19
        Me.txtHoehe.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtBiotop
        '
        Me.txtBiotop.AccessibleDescription = "Biotoptyp am Fundort"
        Me.txtBiotop.AccessibleName = "Biotop"
        Me.txtBiotop.ButtonToolTip = "Biotop suchen..."
        Me.txtBiotop.Location = New System.Drawing.Point(516, 198)
        Me.txtBiotop.Name = "txtBiotop"
        Me.txtBiotop.Size = New System.Drawing.Size(400, 20)
        Me.txtBiotop.TabIndex = 20
        Me.txtBiotop.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AccessibleDescription = "Beobachtungen der Gruppe; Doppelklick oder Eingabetaste öffnet eine Beobachtung, " & _
    "das Kontextmenü bearbeitet, löst und löscht"
        Me.GridGroupingControl.AccessibleName = "Beobachtungen am Fundort"
        Me.GridGroupingControl.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Extended
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.Location = New System.Drawing.Point(16, 280)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RahmenSichtbar = False
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.Size = New System.Drawing.Size(968, 320)
        Me.GridGroupingControl.TabIndex = 21
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOben, Me.grpBeobachtungen})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.[AutoSize], .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.[AutoSize], .Height = 100.0R}})
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(14, 0, 14, 14)
        Me.Root.Size = New System.Drawing.Size(1000, 620)
        Me.Root.TextVisible = False
        '
        'grpOben
        '
        Me.grpOben.GroupBordersVisible = False
        Me.grpOben.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAllgemein, Me.grpOrt})
        Me.grpOben.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.grpOben.Location = New System.Drawing.Point(0, 0)
        Me.grpOben.Name = "grpOben"
        Me.grpOben.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpOben.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.[AutoSize], .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.[AutoSize], .Width = 50.0R}})
        Me.grpOben.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}})
        Me.grpOben.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpOben.OptionsTableLayoutItem.RowIndex = 0
        Me.grpOben.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpOben.Size = New System.Drawing.Size(992, 250)
        Me.grpOben.TextVisible = False
        '
        'grpAllgemein
        '
        Me.grpAllgemein.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpAllgemein.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpAllgemein.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatum, Me.itemMonat, Me.itemGenauigkeitDatum, Me.itemBeobachter, Me.itemWeitereBeobachter, Me.itemQuelle, Me.itemHerkunft, Me.itemSyncronisation, Me.itemHerausgabe, Me.itemVerwendung})
        Me.grpAllgemein.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.grpAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.grpAllgemein.Name = "grpAllgemein"
        Me.grpAllgemein.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.grpAllgemein.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpAllgemein.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.[AutoSize], .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.[AutoSize], .Width = 50.0R}})
        Me.grpAllgemein.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}})
        Me.grpAllgemein.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpAllgemein.OptionsTableLayoutItem.RowIndex = 0
        Me.grpAllgemein.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.grpAllgemein.Size = New System.Drawing.Size(496, 250)
        Me.grpAllgemein.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 8, 2, 2)
        Me.grpAllgemein.Text = "Allgemeine Angaben"
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 0)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemDatum.OptionsTableLayoutItem.RowIndex = 0
        Me.itemDatum.Size = New System.Drawing.Size(250, 24)
        Me.itemDatum.Text = "Datum"
        '
        'itemMonat
        '
        Me.itemMonat.Control = Me.txtMonat
        Me.itemMonat.Location = New System.Drawing.Point(250, 0)
        Me.itemMonat.Name = "itemMonat"
        Me.itemMonat.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemMonat.OptionsTableLayoutItem.RowIndex = 0
        Me.itemMonat.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemMonat.Size = New System.Drawing.Size(250, 24)
        Me.itemMonat.Text = "Monat/Jahr"
        '
        'itemGenauigkeitDatum
        '
        Me.itemGenauigkeitDatum.Control = Me.txtGenauigkeitDatum
        Me.itemGenauigkeitDatum.Location = New System.Drawing.Point(0, 24)
        Me.itemGenauigkeitDatum.Name = "itemGenauigkeitDatum"
        Me.itemGenauigkeitDatum.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemGenauigkeitDatum.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemGenauigkeitDatum.OptionsTableLayoutItem.RowIndex = 1
        Me.itemGenauigkeitDatum.Size = New System.Drawing.Size(500, 24)
        Me.itemGenauigkeitDatum.Text = "Datumsgenauigkeit"
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.txtBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 48)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemBeobachter.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemBeobachter.OptionsTableLayoutItem.RowIndex = 2
        Me.itemBeobachter.Size = New System.Drawing.Size(500, 24)
        Me.itemBeobachter.Text = "Beobachter"
        '
        'itemWeitereBeobachter
        '
        Me.itemWeitereBeobachter.Control = Me.txtWeitereBeobachter
        Me.itemWeitereBeobachter.Location = New System.Drawing.Point(0, 72)
        Me.itemWeitereBeobachter.Name = "itemWeitereBeobachter"
        Me.itemWeitereBeobachter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemWeitereBeobachter.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemWeitereBeobachter.OptionsTableLayoutItem.RowIndex = 3
        Me.itemWeitereBeobachter.Size = New System.Drawing.Size(500, 24)
        Me.itemWeitereBeobachter.Text = "Weitere Beob."
        '
        'itemQuelle
        '
        Me.itemQuelle.Control = Me.txtQuelle
        Me.itemQuelle.Location = New System.Drawing.Point(0, 96)
        Me.itemQuelle.Name = "itemQuelle"
        Me.itemQuelle.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemQuelle.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemQuelle.OptionsTableLayoutItem.RowIndex = 4
        Me.itemQuelle.Size = New System.Drawing.Size(500, 24)
        Me.itemQuelle.Text = "Quelle"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 120)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemHerkunft.OptionsTableLayoutItem.RowIndex = 5
        Me.itemHerkunft.Size = New System.Drawing.Size(250, 24)
        Me.itemHerkunft.Text = "Herkunft"
        '
        'itemSyncronisation
        '
        Me.itemSyncronisation.Control = Me.txtSyncronisation
        Me.itemSyncronisation.Location = New System.Drawing.Point(250, 120)
        Me.itemSyncronisation.Name = "itemSyncronisation"
        Me.itemSyncronisation.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemSyncronisation.OptionsTableLayoutItem.RowIndex = 5
        Me.itemSyncronisation.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemSyncronisation.Size = New System.Drawing.Size(250, 24)
        Me.itemSyncronisation.Text = "Synchronisation"
        '
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.txtHerausgabe
        Me.itemHerausgabe.Location = New System.Drawing.Point(0, 144)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemHerausgabe.OptionsTableLayoutItem.RowIndex = 6
        Me.itemHerausgabe.Size = New System.Drawing.Size(250, 24)
        Me.itemHerausgabe.Text = "Herausgabe"
        Me.itemHerausgabe.OptionsToolTip.ToolTip = "Herausgabegenauigkeit: Genauigkeit, mit der die Gruppenbeobachtung herausgegeben" & _
    " wird"
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.txtVerwendung
        Me.itemVerwendung.Location = New System.Drawing.Point(250, 144)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemVerwendung.OptionsTableLayoutItem.RowIndex = 6
        Me.itemVerwendung.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemVerwendung.Size = New System.Drawing.Size(250, 24)
        Me.itemVerwendung.Text = "Verwendung"
        '
        'grpOrt
        '
        Me.grpOrt.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpOrt.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpOrt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrtsbezeichnung, Me.itemSynonymeNummer, Me.itemMTB, Me.itemX, Me.itemLAEA, Me.itemY, Me.itemToleranz, Me.itemRegion, Me.itemShapeInfo, Me.itemHoehe, Me.itemBiotop})
        Me.grpOrt.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.grpOrt.Location = New System.Drawing.Point(496, 0)
        Me.grpOrt.Name = "grpOrt"
        Me.grpOrt.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.grpOrt.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpOrt.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.[AutoSize], .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.[AutoSize], .Width = 50.0R}})
        Me.grpOrt.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}})
        Me.grpOrt.OptionsTableLayoutItem.ColumnIndex = 1
        Me.grpOrt.OptionsTableLayoutItem.RowIndex = 0
        Me.grpOrt.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.grpOrt.Size = New System.Drawing.Size(496, 250)
        Me.grpOrt.Spacing = New DevExpress.XtraLayout.Utils.Padding(8, 2, 2, 2)
        Me.grpOrt.Text = "Ort"
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemOrtsbezeichnung.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemOrtsbezeichnung.OptionsTableLayoutItem.RowIndex = 0
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(500, 24)
        Me.itemOrtsbezeichnung.Text = "Fundort"
        '
        'itemSynonymeNummer
        '
        Me.itemSynonymeNummer.Control = Me.txtSynonymeNummer
        Me.itemSynonymeNummer.Location = New System.Drawing.Point(0, 24)
        Me.itemSynonymeNummer.Name = "itemSynonymeNummer"
        Me.itemSynonymeNummer.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemSynonymeNummer.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemSynonymeNummer.OptionsTableLayoutItem.RowIndex = 1
        Me.itemSynonymeNummer.Size = New System.Drawing.Size(500, 24)
        Me.itemSynonymeNummer.Text = "Synonyme/Nummer"
        '
        'itemMTB
        '
        Me.itemMTB.Control = Me.txtMTB
        Me.itemMTB.Location = New System.Drawing.Point(0, 48)
        Me.itemMTB.Name = "itemMTB"
        Me.itemMTB.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemMTB.OptionsTableLayoutItem.RowIndex = 2
        Me.itemMTB.Size = New System.Drawing.Size(250, 24)
        Me.itemMTB.Text = "TK25 Raster"
        '
        'itemX
        '
        Me.itemX.Control = Me.txtX
        Me.itemX.Location = New System.Drawing.Point(250, 48)
        Me.itemX.Name = "itemX"
        Me.itemX.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemX.OptionsTableLayoutItem.RowIndex = 2
        Me.itemX.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemX.Size = New System.Drawing.Size(250, 24)
        Me.itemX.Text = "Rechtswert"
        '
        'itemLAEA
        '
        Me.itemLAEA.Control = Me.txtLAEA
        Me.itemLAEA.Location = New System.Drawing.Point(0, 72)
        Me.itemLAEA.Name = "itemLAEA"
        Me.itemLAEA.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemLAEA.OptionsTableLayoutItem.RowIndex = 3
        Me.itemLAEA.Size = New System.Drawing.Size(250, 24)
        Me.itemLAEA.Text = "LAEA Raster"
        '
        'itemY
        '
        Me.itemY.Control = Me.txtY
        Me.itemY.Location = New System.Drawing.Point(250, 72)
        Me.itemY.Name = "itemY"
        Me.itemY.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemY.OptionsTableLayoutItem.RowIndex = 3
        Me.itemY.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemY.Size = New System.Drawing.Size(250, 24)
        Me.itemY.Text = "Hochwert"
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.txtToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 96)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemToleranz.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemToleranz.OptionsTableLayoutItem.RowIndex = 4
        Me.itemToleranz.Size = New System.Drawing.Size(500, 24)
        Me.itemToleranz.Text = "Toleranz"
        '
        'itemRegion
        '
        Me.itemRegion.Control = Me.txtRegion
        Me.itemRegion.Location = New System.Drawing.Point(0, 120)
        Me.itemRegion.Name = "itemRegion"
        Me.itemRegion.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemRegion.OptionsTableLayoutItem.RowIndex = 5
        Me.itemRegion.Size = New System.Drawing.Size(250, 24)
        Me.itemRegion.Text = "Region"
        '
        'itemShapeInfo
        '
        Me.itemShapeInfo.Control = Me.txtShapeInfo
        Me.itemShapeInfo.Location = New System.Drawing.Point(250, 120)
        Me.itemShapeInfo.Name = "itemShapeInfo"
        Me.itemShapeInfo.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemShapeInfo.OptionsTableLayoutItem.RowIndex = 5
        Me.itemShapeInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemShapeInfo.Size = New System.Drawing.Size(250, 24)
        Me.itemShapeInfo.Text = "Shape-Info"
        '
        'itemHoehe
        '
        Me.itemHoehe.Control = Me.txtHoehe
        Me.itemHoehe.Location = New System.Drawing.Point(0, 144)
        Me.itemHoehe.Name = "itemHoehe"
        Me.itemHoehe.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemHoehe.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemHoehe.OptionsTableLayoutItem.RowIndex = 6
        Me.itemHoehe.Size = New System.Drawing.Size(500, 24)
        Me.itemHoehe.Text = "Höhe"
        '
        'itemBiotop
        '
        Me.itemBiotop.Control = Me.txtBiotop
        Me.itemBiotop.Location = New System.Drawing.Point(0, 168)
        Me.itemBiotop.Name = "itemBiotop"
        Me.itemBiotop.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemBiotop.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemBiotop.OptionsTableLayoutItem.RowIndex = 7
        Me.itemBiotop.Size = New System.Drawing.Size(500, 24)
        Me.itemBiotop.Text = "Biotop"
        '
        'grpBeobachtungen
        '
        Me.grpBeobachtungen.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpBeobachtungen.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpBeobachtungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
        Me.grpBeobachtungen.Location = New System.Drawing.Point(0, 250)
        Me.grpBeobachtungen.Name = "grpBeobachtungen"
        Me.grpBeobachtungen.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpBeobachtungen.OptionsTableLayoutItem.RowIndex = 1
        Me.grpBeobachtungen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpBeobachtungen.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 2, 10, 2)
        Me.grpBeobachtungen.Size = New System.Drawing.Size(992, 362)
        Me.grpBeobachtungen.Text = "Beobachtungen am Fundort"
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.GridGroupingControl
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New System.Drawing.Size(970, 328)
        Me.itemGrid.TextVisible = False
        '
        'Gruppenbeobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Gruppenbeobachtung"
        Me.Size = New System.Drawing.Size(1000, 620)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGenauigkeitDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSyncronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSynonymeNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLAEA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
