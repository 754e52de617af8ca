Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateBiberrevierkarte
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
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    Me.cboMapMode = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboMapType = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboPaperSize = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboPaperOrientation = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboDatumTyp = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtDatumHistory = New DevExpress.XtraEditors.DateEdit()
    Me.chkPrintReviergrenze = New DevExpress.XtraEditors.CheckEdit()
    Me.chkPrintGefaehrungen = New DevExpress.XtraEditors.CheckEdit()
    Me.chkPrintBiberdaemmeLinien = New DevExpress.XtraEditors.CheckEdit()
    Me.chkPrintKonflikte = New DevExpress.XtraEditors.CheckEdit()
    Me.chkPrintBiberdaemmePunkte = New DevExpress.XtraEditors.CheckEdit()
    Me.chkPrintMassnahmen = New DevExpress.XtraEditors.CheckEdit()
    Me.chkPrintBiberbau = New DevExpress.XtraEditors.CheckEdit()
    Me.chkPrintOtherData = New DevExpress.XtraEditors.CheckEdit()
    Me.chkPrintOtherElements = New DevExpress.XtraEditors.CheckEdit()
    Me.chkUseDruckbereich = New DevExpress.XtraEditors.CheckEdit()
    Me.chkUsePuffer = New DevExpress.XtraEditors.CheckEdit()
    Me.cboBuffer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.chkUseMassstabsleiste = New DevExpress.XtraEditors.CheckEdit()
    Me.chkUseSimpleLegend = New DevExpress.XtraEditors.CheckEdit()
    Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpGrundeinstellungen = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemMapMode = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemMapType = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPaperSize = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPaperOrientation = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemDatumTyp = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemDatumHistory = New DevExpress.XtraLayout.LayoutControlItem()
    Me.grpElemente = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemPrintReviergrenze = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPrintGefaehrungen = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPrintBiberdaemmeLinien = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPrintKonflikte = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPrintBiberdaemmePunkte = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPrintMassnahmen = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPrintBiberbau = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPrintOtherData = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPrintOtherElements = New DevExpress.XtraLayout.LayoutControlItem()
    Me.grpKartenoptionen = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemUseDruckbereich = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemUsePuffer = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemBuffer = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemUseMassstabsleiste = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemUseSimpleLegend = New DevExpress.XtraLayout.LayoutControlItem()
    Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutMain.SuspendLayout()
    CType(Me.cboMapMode, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboMapType, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboPaperSize, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboPaperOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboDatumTyp, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtDatumHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtDatumHistory.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintReviergrenze.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintGefaehrungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintBiberdaemmeLinien.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintKonflikte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintBiberdaemmePunkte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintMassnahmen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintBiberbau.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintOtherData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkPrintOtherElements.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkUseDruckbereich.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkUsePuffer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkUseMassstabsleiste.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkUseSimpleLegend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpGrundeinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemMapMode, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemMapType, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPaperSize, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPaperOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemDatumTyp, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemDatumHistory, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpElemente, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintReviergrenze, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintGefaehrungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintBiberdaemmeLinien, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintKonflikte, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintBiberdaemmePunkte, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintMassnahmen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintBiberbau, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintOtherData, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPrintOtherElements, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpKartenoptionen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemUseDruckbereich, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemUsePuffer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemUseMassstabsleiste, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemUseSimpleLegend, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutMain
    '
    Me.LayoutMain.Controls.Add(Me.cboMapMode)
    Me.LayoutMain.Controls.Add(Me.cboMapType)
    Me.LayoutMain.Controls.Add(Me.cboPaperSize)
    Me.LayoutMain.Controls.Add(Me.cboPaperOrientation)
    Me.LayoutMain.Controls.Add(Me.cboDatumTyp)
    Me.LayoutMain.Controls.Add(Me.txtDatumHistory)
    Me.LayoutMain.Controls.Add(Me.chkPrintReviergrenze)
    Me.LayoutMain.Controls.Add(Me.chkPrintGefaehrungen)
    Me.LayoutMain.Controls.Add(Me.chkPrintBiberdaemmeLinien)
    Me.LayoutMain.Controls.Add(Me.chkPrintKonflikte)
    Me.LayoutMain.Controls.Add(Me.chkPrintBiberdaemmePunkte)
    Me.LayoutMain.Controls.Add(Me.chkPrintMassnahmen)
    Me.LayoutMain.Controls.Add(Me.chkPrintBiberbau)
    Me.LayoutMain.Controls.Add(Me.chkPrintOtherData)
    Me.LayoutMain.Controls.Add(Me.chkPrintOtherElements)
    Me.LayoutMain.Controls.Add(Me.chkUseDruckbereich)
    Me.LayoutMain.Controls.Add(Me.chkUsePuffer)
    Me.LayoutMain.Controls.Add(Me.cboBuffer)
    Me.LayoutMain.Controls.Add(Me.chkUseMassstabsleiste)
    Me.LayoutMain.Controls.Add(Me.chkUseSimpleLegend)
    Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
    Me.LayoutMain.Name = "LayoutMain"
    Me.LayoutMain.Root = Me.Root
    Me.LayoutMain.Size = New System.Drawing.Size(585, 548)
    Me.LayoutMain.TabIndex = 0
    Me.LayoutMain.Text = "LayoutMain"
    '
    'cboMapMode
    '
    Me.cboMapMode.AccessibleDescription = "Art der Hintergrundkarte — WebTile-Karten oder WMS-Dienste."
    Me.cboMapMode.AccessibleName = "Hintergrundkarte: Typ"
    Me.cboMapMode.Location = New System.Drawing.Point(196, 56)
    Me.cboMapMode.MaxLength = 0
    Me.cboMapMode.Name = "cboMapMode"
    Me.cboMapMode.SelectOnFocus = True
    Me.cboMapMode.Size = New System.Drawing.Size(365, 22)
    Me.cboMapMode.TabIndex = 0
    Me.cboMapMode.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboMapMode.Value = ""
    '
    'cboMapType
    '
    Me.cboMapType.AccessibleDescription = "Karte oder Dienst, der als Hintergrund gezeichnet wird."
    Me.cboMapType.AccessibleName = "Hintergrundkarte: Karte"
    Me.cboMapType.Location = New System.Drawing.Point(196, 82)
    Me.cboMapType.MaxLength = 0
    Me.cboMapType.Name = "cboMapType"
    Me.cboMapType.SelectOnFocus = True
    Me.cboMapType.Size = New System.Drawing.Size(365, 22)
    Me.cboMapType.TabIndex = 1
    Me.cboMapType.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboMapType.Value = ""
    '
    'cboPaperSize
    '
    Me.cboPaperSize.AccessibleDescription = "Papierformat des erzeugten PDF-Dokuments."
    Me.cboPaperSize.AccessibleName = "Papierformat"
    Me.cboPaperSize.Location = New System.Drawing.Point(196, 108)
    Me.cboPaperSize.MaxLength = 0
    Me.cboPaperSize.Name = "cboPaperSize"
    Me.cboPaperSize.SelectOnFocus = True
    Me.cboPaperSize.Size = New System.Drawing.Size(365, 22)
    Me.cboPaperSize.TabIndex = 2
    Me.cboPaperSize.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboPaperSize.Value = ""
    '
    'cboPaperOrientation
    '
    Me.cboPaperOrientation.AccessibleDescription = "Ausrichtung des Papiers — automatisch, Hoch- oder Querformat."
    Me.cboPaperOrientation.AccessibleName = "Papierausrichtung"
    Me.cboPaperOrientation.Location = New System.Drawing.Point(196, 134)
    Me.cboPaperOrientation.MaxLength = 0
    Me.cboPaperOrientation.Name = "cboPaperOrientation"
    Me.cboPaperOrientation.SelectOnFocus = True
    Me.cboPaperOrientation.Size = New System.Drawing.Size(365, 22)
    Me.cboPaperOrientation.TabIndex = 3
    Me.cboPaperOrientation.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboPaperOrientation.Value = ""
    '
    'cboDatumTyp
    '
    Me.cboDatumTyp.AccessibleDescription = "Legt fest, ob die aktive Karte oder eine zeitbezogene Karte entsteht."
    Me.cboDatumTyp.AccessibleName = "Kartentyp"
    Me.cboDatumTyp.Location = New System.Drawing.Point(196, 160)
    Me.cboDatumTyp.MaxLength = 0
    Me.cboDatumTyp.Name = "cboDatumTyp"
    Me.cboDatumTyp.SelectOnFocus = True
    Me.cboDatumTyp.Size = New System.Drawing.Size(365, 22)
    Me.cboDatumTyp.TabIndex = 4
    Me.cboDatumTyp.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboDatumTyp.Value = ""
    '
    'txtDatumHistory
    '
    Me.txtDatumHistory.AccessibleDescription = "Stichtag der zeitbezogenen Biberrevierkarte."
    Me.txtDatumHistory.AccessibleName = "Datum für zeitbezogene Karte"
    Me.txtDatumHistory.EditValue = Nothing
    Me.txtDatumHistory.Location = New System.Drawing.Point(196, 186)
    Me.txtDatumHistory.Name = "txtDatumHistory"
    Me.txtDatumHistory.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
    Me.txtDatumHistory.Properties.CalendarView = CType(1, DevExpress.XtraEditors.Repository.CalendarView)
    Me.txtDatumHistory.Properties.Mask.EditMask = "dd.MM.yyyy"
    Me.txtDatumHistory.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
    Me.txtDatumHistory.Properties.Mask.UseMaskAsDisplayFormat = True
    Me.txtDatumHistory.Properties.NullText = ""
    Me.txtDatumHistory.Properties.ShowClear = True
    Me.txtDatumHistory.Properties.ShowToday = True
    Me.txtDatumHistory.Size = New System.Drawing.Size(365, 22)
    Me.txtDatumHistory.TabIndex = 5
    '
    'chkPrintReviergrenze
    '
    Me.chkPrintReviergrenze.AccessibleDescription = "Zeichnet die Grenze des Biberreviers in die Karte."
    Me.chkPrintReviergrenze.AccessibleName = "Reviergrenze ausgeben"
    Me.chkPrintReviergrenze.Location = New System.Drawing.Point(24, 232)
    Me.chkPrintReviergrenze.Name = "chkPrintReviergrenze"
    Me.chkPrintReviergrenze.Properties.Caption = "&Reviergrenze ausgeben"
    Me.chkPrintReviergrenze.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintReviergrenze.TabIndex = 6
    '
    'chkPrintGefaehrungen
    '
    Me.chkPrintGefaehrungen.AccessibleDescription = "Gibt die erfassten Gefährdungen mit aus."
    Me.chkPrintGefaehrungen.AccessibleName = "Gefährdungen ausgeben"
    Me.chkPrintGefaehrungen.Location = New System.Drawing.Point(297, 232)
    Me.chkPrintGefaehrungen.Name = "chkPrintGefaehrungen"
    Me.chkPrintGefaehrungen.Properties.Caption = "&Gefährdungen ausgeben"
    Me.chkPrintGefaehrungen.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintGefaehrungen.TabIndex = 7
    '
    'chkPrintBiberdaemmeLinien
    '
    Me.chkPrintBiberdaemmeLinien.AccessibleDescription = "Zeichnet die als Linie erfassten Biberdämme."
    Me.chkPrintBiberdaemmeLinien.AccessibleName = "Biberdämme ausgeben (Linien)"
    Me.chkPrintBiberdaemmeLinien.Location = New System.Drawing.Point(24, 258)
    Me.chkPrintBiberdaemmeLinien.Name = "chkPrintBiberdaemmeLinien"
    Me.chkPrintBiberdaemmeLinien.Properties.Caption = "Biberdämme ausgeben (&Linien)"
    Me.chkPrintBiberdaemmeLinien.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintBiberdaemmeLinien.TabIndex = 8
    '
    'chkPrintKonflikte
    '
    Me.chkPrintKonflikte.AccessibleDescription = "Gibt die erfassten Konflikte mit aus."
    Me.chkPrintKonflikte.AccessibleName = "Konflikte ausgeben"
    Me.chkPrintKonflikte.Location = New System.Drawing.Point(297, 258)
    Me.chkPrintKonflikte.Name = "chkPrintKonflikte"
    Me.chkPrintKonflikte.Properties.Caption = "Kon&flikte ausgeben"
    Me.chkPrintKonflikte.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintKonflikte.TabIndex = 9
    '
    'chkPrintBiberdaemmePunkte
    '
    Me.chkPrintBiberdaemmePunkte.AccessibleDescription = "Zeichnet die als Punkt erfassten Biberdämme."
    Me.chkPrintBiberdaemmePunkte.AccessibleName = "Biberdämme ausgeben (Punkte)"
    Me.chkPrintBiberdaemmePunkte.Location = New System.Drawing.Point(24, 284)
    Me.chkPrintBiberdaemmePunkte.Name = "chkPrintBiberdaemmePunkte"
    Me.chkPrintBiberdaemmePunkte.Properties.Caption = "Biberdämme ausgeben (P&unkte)"
    Me.chkPrintBiberdaemmePunkte.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintBiberdaemmePunkte.TabIndex = 10
    '
    'chkPrintMassnahmen
    '
    Me.chkPrintMassnahmen.AccessibleDescription = "Gibt die erfassten Maßnahmen mit aus."
    Me.chkPrintMassnahmen.AccessibleName = "Maßnahmen ausgeben"
    Me.chkPrintMassnahmen.Location = New System.Drawing.Point(297, 284)
    Me.chkPrintMassnahmen.Name = "chkPrintMassnahmen"
    Me.chkPrintMassnahmen.Properties.Caption = "&Maßnahmen ausgeben"
    Me.chkPrintMassnahmen.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintMassnahmen.TabIndex = 11
    '
    'chkPrintBiberbau
    '
    Me.chkPrintBiberbau.AccessibleDescription = "Zeichnet Baue und Burgen in die Karte."
    Me.chkPrintBiberbau.AccessibleName = "Baue / Burgen ausgeben"
    Me.chkPrintBiberbau.Location = New System.Drawing.Point(24, 310)
    Me.chkPrintBiberbau.Name = "chkPrintBiberbau"
    Me.chkPrintBiberbau.Properties.Caption = "Baue / Burgen ausg&eben"
    Me.chkPrintBiberbau.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintBiberbau.TabIndex = 12
    '
    'chkPrintOtherData
    '
    Me.chkPrintOtherData.AccessibleDescription = "Gibt auch Objekte benachbarter Biberreviere aus."
    Me.chkPrintOtherData.AccessibleName = "Objekte anderer Biberreviere mit ausgeben"
    Me.chkPrintOtherData.Location = New System.Drawing.Point(297, 310)
    Me.chkPrintOtherData.Name = "chkPrintOtherData"
    Me.chkPrintOtherData.Properties.Caption = "&Objekte anderer Biberreviere mit ausgeben"
    Me.chkPrintOtherData.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintOtherData.TabIndex = 13
    '
    'chkPrintOtherElements
    '
    Me.chkPrintOtherElements.AccessibleDescription = "Zeichnet die übrigen erfassten Elemente des Reviers."
    Me.chkPrintOtherElements.AccessibleName = "andere Elemente ausgeben"
    Me.chkPrintOtherElements.Location = New System.Drawing.Point(24, 336)
    Me.chkPrintOtherElements.Name = "chkPrintOtherElements"
    Me.chkPrintOtherElements.Properties.Caption = "andere Eleme&nte ausgeben"
    Me.chkPrintOtherElements.Size = New System.Drawing.Size(260, 20)
    Me.chkPrintOtherElements.TabIndex = 14
    '
    'chkUseDruckbereich
    '
    Me.chkUseDruckbereich.AccessibleDescription = "Verwendet den im Ort hinterlegten Druckbereich als Kartenausschnitt."
    Me.chkUseDruckbereich.AccessibleName = "Druckbereich verwenden"
    Me.chkUseDruckbereich.Location = New System.Drawing.Point(24, 388)
    Me.chkUseDruckbereich.Name = "chkUseDruckbereich"
    Me.chkUseDruckbereich.Properties.Caption = "Druckbereich &verwenden"
    Me.chkUseDruckbereich.Size = New System.Drawing.Size(260, 20)
    Me.chkUseDruckbereich.TabIndex = 15
    '
    'chkUsePuffer
    '
    Me.chkUsePuffer.AccessibleDescription = "Legt einen Puffer um das Revier, damit die Umgebung mit auf die Karte kommt."
    Me.chkUsePuffer.AccessibleName = "Pufferbereich hinzufügen"
    Me.chkUsePuffer.Location = New System.Drawing.Point(24, 414)
    Me.chkUsePuffer.Name = "chkUsePuffer"
    Me.chkUsePuffer.Properties.Caption = "Pufferbereich &hinzufügen (in m)"
    Me.chkUsePuffer.Size = New System.Drawing.Size(260, 20)
    Me.chkUsePuffer.TabIndex = 16
    '
    'cboBuffer
    '
    Me.cboBuffer.AccessibleDescription = "Breite des Puffers in Metern. Eigene Werte sind erlaubt."
    Me.cboBuffer.AccessibleName = "Pufferweite in m"
    Me.cboBuffer.IsSorted = False
    Me.cboBuffer.Location = New System.Drawing.Point(400, 414)
    Me.cboBuffer.MaxLength = 0
    Me.cboBuffer.Name = "cboBuffer"
    Me.cboBuffer.SelectOnFocus = True
    Me.cboBuffer.Size = New System.Drawing.Size(157, 22)
    Me.cboBuffer.TabIndex = 17
    Me.cboBuffer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
    Me.cboBuffer.Value = ""
    '
    'chkUseMassstabsleiste
    '
    Me.chkUseMassstabsleiste.AccessibleDescription = "Zeichnet eine Maßstabsleiste in die Karte."
    Me.chkUseMassstabsleiste.AccessibleName = "Maßstabsleiste anzeigen"
    Me.chkUseMassstabsleiste.Location = New System.Drawing.Point(24, 440)
    Me.chkUseMassstabsleiste.Name = "chkUseMassstabsleiste"
    Me.chkUseMassstabsleiste.Properties.Caption = "Maß&stabsleiste anzeigen"
    Me.chkUseMassstabsleiste.Size = New System.Drawing.Size(260, 20)
    Me.chkUseMassstabsleiste.TabIndex = 18
    '
    'chkUseSimpleLegend
    '
    Me.chkUseSimpleLegend.AccessibleDescription = "Fasst Baue und Burgen in der Legende zu einem Eintrag zusammen."
    Me.chkUseSimpleLegend.AccessibleName = "Baue / Burgen zu einfacher Darstellung zusammenfassen"
    Me.chkUseSimpleLegend.Location = New System.Drawing.Point(24, 466)
    Me.chkUseSimpleLegend.Name = "chkUseSimpleLegend"
    Me.chkUseSimpleLegend.Properties.Caption = "Baue / Burgen &zu einfacher Darstellung zusammenfassen"
    Me.chkUseSimpleLegend.Size = New System.Drawing.Size(533, 20)
    Me.chkUseSimpleLegend.TabIndex = 19
    '
    'Root
    '
    Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.Root.GroupStyle = CType(3, DevExpress.Utils.GroupStyle)
    Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGrundeinstellungen, Me.grpElemente, Me.grpKartenoptionen, Me.spaceRest})
    Me.Root.Name = "Root"
    Me.Root.Size = New System.Drawing.Size(585, 548)
    Me.Root.Text = "Biberrevierkarte erstellen"
    Me.Root.TextVisible = True
    '
    'grpGrundeinstellungen
    '
    Me.grpGrundeinstellungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMapMode, Me.itemMapType, Me.itemPaperSize, Me.itemPaperOrientation, Me.itemDatumTyp, Me.itemDatumHistory})
    Me.grpGrundeinstellungen.Location = New System.Drawing.Point(0, 0)
    Me.grpGrundeinstellungen.Name = "grpGrundeinstellungen"
    Me.grpGrundeinstellungen.Size = New System.Drawing.Size(561, 180)
    Me.grpGrundeinstellungen.Text = "Grundeinstellungen"
    '
    'itemMapMode
    '
    Me.itemMapMode.Control = Me.cboMapMode
    Me.itemMapMode.Location = New System.Drawing.Point(0, 0)
    Me.itemMapMode.Name = "itemMapMode"
    Me.itemMapMode.Size = New System.Drawing.Size(537, 26)
    Me.itemMapMode.Text = "Hintergrundkarte: &Typ"
    '
    'itemMapType
    '
    Me.itemMapType.Control = Me.cboMapType
    Me.itemMapType.Location = New System.Drawing.Point(0, 26)
    Me.itemMapType.Name = "itemMapType"
    Me.itemMapType.Size = New System.Drawing.Size(537, 26)
    Me.itemMapType.Text = "Hintergrundkarte: &Karte"
    '
    'itemPaperSize
    '
    Me.itemPaperSize.Control = Me.cboPaperSize
    Me.itemPaperSize.Location = New System.Drawing.Point(0, 52)
    Me.itemPaperSize.Name = "itemPaperSize"
    Me.itemPaperSize.Size = New System.Drawing.Size(537, 26)
    Me.itemPaperSize.Text = "&Papierformat"
    '
    'itemPaperOrientation
    '
    Me.itemPaperOrientation.Control = Me.cboPaperOrientation
    Me.itemPaperOrientation.Location = New System.Drawing.Point(0, 78)
    Me.itemPaperOrientation.Name = "itemPaperOrientation"
    Me.itemPaperOrientation.Size = New System.Drawing.Size(537, 26)
    Me.itemPaperOrientation.Text = "Papierausri&chtung"
    '
    'itemDatumTyp
    '
    Me.itemDatumTyp.Control = Me.cboDatumTyp
    Me.itemDatumTyp.Location = New System.Drawing.Point(0, 104)
    Me.itemDatumTyp.Name = "itemDatumTyp"
    Me.itemDatumTyp.Size = New System.Drawing.Size(537, 26)
    Me.itemDatumTyp.Text = "Kartent&yp"
    '
    'itemDatumHistory
    '
    Me.itemDatumHistory.Control = Me.txtDatumHistory
    Me.itemDatumHistory.Location = New System.Drawing.Point(0, 130)
    Me.itemDatumHistory.Name = "itemDatumHistory"
    Me.itemDatumHistory.Size = New System.Drawing.Size(537, 26)
    Me.itemDatumHistory.Text = "&Datum für zeitbezogene Karte"
    '
    'grpElemente
    '
    Me.grpElemente.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPrintReviergrenze, Me.itemPrintGefaehrungen, Me.itemPrintBiberdaemmeLinien, Me.itemPrintKonflikte, Me.itemPrintBiberdaemmePunkte, Me.itemPrintMassnahmen, Me.itemPrintBiberbau, Me.itemPrintOtherData, Me.itemPrintOtherElements})
    Me.grpElemente.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
    Me.grpElemente.Location = New System.Drawing.Point(0, 180)
    Me.grpElemente.Name = "grpElemente"
    Me.grpElemente.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
    Me.grpElemente.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}})
    Me.grpElemente.Size = New System.Drawing.Size(561, 156)
    Me.grpElemente.Text = "Darstellung von Biberrevierelementen"
    '
    'itemPrintReviergrenze
    '
    Me.itemPrintReviergrenze.Control = Me.chkPrintReviergrenze
    Me.itemPrintReviergrenze.Location = New System.Drawing.Point(0, 0)
    Me.itemPrintReviergrenze.Name = "itemPrintReviergrenze"
    Me.itemPrintReviergrenze.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemPrintReviergrenze.OptionsTableLayoutItem.RowIndex = 0
    Me.itemPrintReviergrenze.Size = New System.Drawing.Size(268, 26)
    Me.itemPrintReviergrenze.TextVisible = False
    '
    'itemPrintGefaehrungen
    '
    Me.itemPrintGefaehrungen.Control = Me.chkPrintGefaehrungen
    Me.itemPrintGefaehrungen.Location = New System.Drawing.Point(268, 0)
    Me.itemPrintGefaehrungen.Name = "itemPrintGefaehrungen"
    Me.itemPrintGefaehrungen.OptionsTableLayoutItem.ColumnIndex = 1
    Me.itemPrintGefaehrungen.OptionsTableLayoutItem.RowIndex = 0
    Me.itemPrintGefaehrungen.Size = New System.Drawing.Size(269, 26)
    Me.itemPrintGefaehrungen.TextVisible = False
    '
    'itemPrintBiberdaemmeLinien
    '
    Me.itemPrintBiberdaemmeLinien.Control = Me.chkPrintBiberdaemmeLinien
    Me.itemPrintBiberdaemmeLinien.Location = New System.Drawing.Point(0, 26)
    Me.itemPrintBiberdaemmeLinien.Name = "itemPrintBiberdaemmeLinien"
    Me.itemPrintBiberdaemmeLinien.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemPrintBiberdaemmeLinien.OptionsTableLayoutItem.RowIndex = 1
    Me.itemPrintBiberdaemmeLinien.Size = New System.Drawing.Size(268, 26)
    Me.itemPrintBiberdaemmeLinien.TextVisible = False
    '
    'itemPrintKonflikte
    '
    Me.itemPrintKonflikte.Control = Me.chkPrintKonflikte
    Me.itemPrintKonflikte.Location = New System.Drawing.Point(268, 26)
    Me.itemPrintKonflikte.Name = "itemPrintKonflikte"
    Me.itemPrintKonflikte.OptionsTableLayoutItem.ColumnIndex = 1
    Me.itemPrintKonflikte.OptionsTableLayoutItem.RowIndex = 1
    Me.itemPrintKonflikte.Size = New System.Drawing.Size(269, 26)
    Me.itemPrintKonflikte.TextVisible = False
    '
    'itemPrintBiberdaemmePunkte
    '
    Me.itemPrintBiberdaemmePunkte.Control = Me.chkPrintBiberdaemmePunkte
    Me.itemPrintBiberdaemmePunkte.Location = New System.Drawing.Point(0, 52)
    Me.itemPrintBiberdaemmePunkte.Name = "itemPrintBiberdaemmePunkte"
    Me.itemPrintBiberdaemmePunkte.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemPrintBiberdaemmePunkte.OptionsTableLayoutItem.RowIndex = 2
    Me.itemPrintBiberdaemmePunkte.Size = New System.Drawing.Size(268, 26)
    Me.itemPrintBiberdaemmePunkte.TextVisible = False
    '
    'itemPrintMassnahmen
    '
    Me.itemPrintMassnahmen.Control = Me.chkPrintMassnahmen
    Me.itemPrintMassnahmen.Location = New System.Drawing.Point(268, 52)
    Me.itemPrintMassnahmen.Name = "itemPrintMassnahmen"
    Me.itemPrintMassnahmen.OptionsTableLayoutItem.ColumnIndex = 1
    Me.itemPrintMassnahmen.OptionsTableLayoutItem.RowIndex = 2
    Me.itemPrintMassnahmen.Size = New System.Drawing.Size(269, 26)
    Me.itemPrintMassnahmen.TextVisible = False
    '
    'itemPrintBiberbau
    '
    Me.itemPrintBiberbau.Control = Me.chkPrintBiberbau
    Me.itemPrintBiberbau.Location = New System.Drawing.Point(0, 78)
    Me.itemPrintBiberbau.Name = "itemPrintBiberbau"
    Me.itemPrintBiberbau.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemPrintBiberbau.OptionsTableLayoutItem.RowIndex = 3
    Me.itemPrintBiberbau.Size = New System.Drawing.Size(268, 26)
    Me.itemPrintBiberbau.TextVisible = False
    '
    'itemPrintOtherData
    '
    Me.itemPrintOtherData.Control = Me.chkPrintOtherData
    Me.itemPrintOtherData.Location = New System.Drawing.Point(268, 78)
    Me.itemPrintOtherData.Name = "itemPrintOtherData"
    Me.itemPrintOtherData.OptionsTableLayoutItem.ColumnIndex = 1
    Me.itemPrintOtherData.OptionsTableLayoutItem.RowIndex = 3
    Me.itemPrintOtherData.Size = New System.Drawing.Size(269, 26)
    Me.itemPrintOtherData.TextVisible = False
    '
    'itemPrintOtherElements
    '
    Me.itemPrintOtherElements.Control = Me.chkPrintOtherElements
    Me.itemPrintOtherElements.Location = New System.Drawing.Point(0, 104)
    Me.itemPrintOtherElements.Name = "itemPrintOtherElements"
    Me.itemPrintOtherElements.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemPrintOtherElements.OptionsTableLayoutItem.RowIndex = 4
    Me.itemPrintOtherElements.Size = New System.Drawing.Size(268, 26)
    Me.itemPrintOtherElements.TextVisible = False
    '
    'grpKartenoptionen
    '
    Me.grpKartenoptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseDruckbereich, Me.itemUsePuffer, Me.itemBuffer, Me.itemUseMassstabsleiste, Me.itemUseSimpleLegend})
    Me.grpKartenoptionen.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
    Me.grpKartenoptionen.Location = New System.Drawing.Point(0, 336)
    Me.grpKartenoptionen.Name = "grpKartenoptionen"
    Me.grpKartenoptionen.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
    Me.grpKartenoptionen.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0.0R}})
    Me.grpKartenoptionen.Size = New System.Drawing.Size(561, 130)
    Me.grpKartenoptionen.Text = "Weitere Kartenoptionen"
    '
    'itemUseDruckbereich
    '
    Me.itemUseDruckbereich.Control = Me.chkUseDruckbereich
    Me.itemUseDruckbereich.Location = New System.Drawing.Point(0, 0)
    Me.itemUseDruckbereich.Name = "itemUseDruckbereich"
    Me.itemUseDruckbereich.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemUseDruckbereich.OptionsTableLayoutItem.RowIndex = 0
    Me.itemUseDruckbereich.Size = New System.Drawing.Size(268, 26)
    Me.itemUseDruckbereich.TextVisible = False
    '
    'itemUsePuffer
    '
    Me.itemUsePuffer.Control = Me.chkUsePuffer
    Me.itemUsePuffer.Location = New System.Drawing.Point(0, 26)
    Me.itemUsePuffer.Name = "itemUsePuffer"
    Me.itemUsePuffer.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemUsePuffer.OptionsTableLayoutItem.RowIndex = 1
    Me.itemUsePuffer.Size = New System.Drawing.Size(268, 26)
    Me.itemUsePuffer.TextVisible = False
    '
    'itemBuffer
    '
    Me.itemBuffer.Control = Me.cboBuffer
    Me.itemBuffer.Location = New System.Drawing.Point(268, 26)
    Me.itemBuffer.Name = "itemBuffer"
    Me.itemBuffer.OptionsTableLayoutItem.ColumnIndex = 1
    Me.itemBuffer.OptionsTableLayoutItem.RowIndex = 1
    Me.itemBuffer.Size = New System.Drawing.Size(269, 26)
    Me.itemBuffer.Text = "Pufferwe&ite in m"
    '
    'itemUseMassstabsleiste
    '
    Me.itemUseMassstabsleiste.Control = Me.chkUseMassstabsleiste
    Me.itemUseMassstabsleiste.Location = New System.Drawing.Point(0, 52)
    Me.itemUseMassstabsleiste.Name = "itemUseMassstabsleiste"
    Me.itemUseMassstabsleiste.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemUseMassstabsleiste.OptionsTableLayoutItem.RowIndex = 2
    Me.itemUseMassstabsleiste.Size = New System.Drawing.Size(268, 26)
    Me.itemUseMassstabsleiste.TextVisible = False
    '
    'itemUseSimpleLegend
    '
    Me.itemUseSimpleLegend.Control = Me.chkUseSimpleLegend
    Me.itemUseSimpleLegend.Location = New System.Drawing.Point(0, 78)
    Me.itemUseSimpleLegend.Name = "itemUseSimpleLegend"
    Me.itemUseSimpleLegend.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemUseSimpleLegend.OptionsTableLayoutItem.ColumnSpan = 2
    Me.itemUseSimpleLegend.OptionsTableLayoutItem.RowIndex = 3
    Me.itemUseSimpleLegend.Size = New System.Drawing.Size(537, 26)
    Me.itemUseSimpleLegend.TextVisible = False
    '
    'spaceRest
    '
    Me.spaceRest.AllowHotTrack = False
    Me.spaceRest.Location = New System.Drawing.Point(0, 466)
    Me.spaceRest.Name = "spaceRest"
    Me.spaceRest.Size = New System.Drawing.Size(561, 24)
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
    Me.FormFooter.Location = New System.Drawing.Point(0, 548)
    Me.FormFooter.Name = "FormFooter"
    Me.FormFooter.OKButtonText = "&Biberrevierkarte erstellen"
    Me.FormFooter.OKButtonVisible = True
    Me.FormFooter.ProgressVisible = False
    Me.FormFooter.Size = New System.Drawing.Size(585, 42)
    Me.FormFooter.TabIndex = 1
    '
    'frmCreateBiberrevierkarte
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(585, 590)
    Me.Controls.Add(Me.LayoutMain)
    Me.Controls.Add(Me.FormFooter)
    Me.IconOptions.ShowIcon = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmCreateBiberrevierkarte"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Biberrevierkarte erstellen"
    CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemUseSimpleLegend, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemUseMassstabsleiste, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemUsePuffer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemUseDruckbereich, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpKartenoptionen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintOtherElements, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintOtherData, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintBiberbau, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintMassnahmen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintBiberdaemmePunkte, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintKonflikte, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintBiberdaemmeLinien, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintGefaehrungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPrintReviergrenze, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpElemente, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemDatumHistory, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemDatumTyp, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPaperOrientation, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPaperSize, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemMapType, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemMapMode, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpGrundeinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkUseSimpleLegend.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkUseMassstabsleiste.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkUsePuffer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkUseDruckbereich.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintOtherElements.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintOtherData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintBiberbau.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintMassnahmen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintBiberdaemmePunkte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintKonflikte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintBiberdaemmeLinien.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintGefaehrungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkPrintReviergrenze.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtDatumHistory.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtDatumHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboDatumTyp, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboPaperOrientation, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboPaperSize, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboMapType, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboMapMode, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutMain.ResumeLayout(False)
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents grpGrundeinstellungen As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents cboMapMode As Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemMapMode As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents cboMapType As Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemMapType As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents cboPaperSize As Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemPaperSize As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents cboPaperOrientation As Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemPaperOrientation As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents cboDatumTyp As Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemDatumTyp As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents txtDatumHistory As DevExpress.XtraEditors.DateEdit
  Friend WithEvents itemDatumHistory As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents grpElemente As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents chkPrintReviergrenze As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintReviergrenze As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkPrintGefaehrungen As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintGefaehrungen As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkPrintBiberdaemmeLinien As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintBiberdaemmeLinien As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkPrintKonflikte As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintKonflikte As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkPrintBiberdaemmePunkte As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintBiberdaemmePunkte As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkPrintMassnahmen As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintMassnahmen As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkPrintBiberbau As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintBiberbau As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkPrintOtherData As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintOtherData As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkPrintOtherElements As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemPrintOtherElements As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents grpKartenoptionen As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents chkUseDruckbereich As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemUseDruckbereich As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkUsePuffer As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemUsePuffer As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents cboBuffer As Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemBuffer As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkUseMassstabsleiste As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemUseMassstabsleiste As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents chkUseSimpleLegend As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents itemUseSimpleLegend As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
  Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
