<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateBiberrevierkarte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpOptionen = New System.Windows.Forms.TableLayoutPanel()
        Me.chkUseSimpleLegend = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseDruckbereich = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseMassstabsleiste = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUsePuffer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboBuffer = New NORNERIO.Standard.Controls.Eingabe()
        Me.panData2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderData2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpPrintObjects = New System.Windows.Forms.TableLayoutPanel()
        Me.chkPrintOtherData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintMassnahmen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintKonflikte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintReviergrenze = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintGefaehrungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintBiberdaemmeLinien = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintOtherElements = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintBiberbau = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.panData1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderData1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cboPaperOrientation = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboDatumTyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboPaperSize = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboMapType = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatumHistory = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboMapMode = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.chkPrintBiberdaemmePunkte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        Me.tlpOptionen.SuspendLayout()
        CType(Me.panData2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData2.SuspendLayout()
        CType(Me.HeaderData2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderData2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderData2.Panel.SuspendLayout()
        Me.HeaderData2.SuspendLayout()
        Me.tlpPrintObjects.SuspendLayout()
        CType(Me.panData1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData1.SuspendLayout()
        CType(Me.HeaderData1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderData1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderData1.Panel.SuspendLayout()
        Me.HeaderData1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.KryptonPanel1)
        Me.PanelMain.Controls.Add(Me.panData2)
        Me.PanelMain.Controls.Add(Me.panData1)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 31)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelMain.Size = New System.Drawing.Size(585, 521)
        Me.PanelMain.TabIndex = 28
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 375)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Padding = New System.Windows.Forms.Padding(5)
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(585, 146)
        Me.KryptonPanel1.TabIndex = 31
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup3})
        Me.KryptonHeaderGroup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(5, 5)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.tlpOptionen)
        Me.KryptonHeaderGroup1.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.KryptonHeaderGroup1.Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(575, 136)
        Me.KryptonHeaderGroup1.TabIndex = 6
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Weitere Kartenoptionen"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup3
        '
        Me.ButtonSpecHeaderGroup3.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup3.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup3.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        '
        'tlpOptionen
        '
        Me.tlpOptionen.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpOptionen.ColumnCount = 2
        Me.tlpOptionen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.97884!))
        Me.tlpOptionen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.02116!))
        Me.tlpOptionen.Controls.Add(Me.chkUseSimpleLegend, 0, 3)
        Me.tlpOptionen.Controls.Add(Me.chkUseDruckbereich, 0, 0)
        Me.tlpOptionen.Controls.Add(Me.chkUseMassstabsleiste, 0, 2)
        Me.tlpOptionen.Controls.Add(Me.chkUsePuffer, 0, 1)
        Me.tlpOptionen.Controls.Add(Me.cboBuffer, 1, 1)
        Me.tlpOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOptionen.Location = New System.Drawing.Point(5, 5)
        Me.tlpOptionen.Name = "tlpOptionen"
        Me.tlpOptionen.RowCount = 4
        Me.tlpOptionen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOptionen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOptionen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOptionen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpOptionen.Size = New System.Drawing.Size(563, 99)
        Me.tlpOptionen.TabIndex = 4
        '
        'chkUseSimpleLegend
        '
        Me.tlpOptionen.SetColumnSpan(Me.chkUseSimpleLegend, 2)
        Me.chkUseSimpleLegend.Location = New System.Drawing.Point(3, 75)
        Me.chkUseSimpleLegend.Name = "chkUseSimpleLegend"
        Me.chkUseSimpleLegend.Size = New System.Drawing.Size(333, 20)
        Me.chkUseSimpleLegend.TabIndex = 4
        Me.chkUseSimpleLegend.Values.Text = "Baue / Burgen zu einfacher Darstellung zusammenfassen"
        '
        'chkUseDruckbereich
        '
        Me.chkUseDruckbereich.Location = New System.Drawing.Point(3, 3)
        Me.chkUseDruckbereich.Name = "chkUseDruckbereich"
        Me.chkUseDruckbereich.Size = New System.Drawing.Size(159, 18)
        Me.chkUseDruckbereich.TabIndex = 0
        Me.chkUseDruckbereich.Values.Text = "Druckbereich verwenden"
        '
        'chkUseMassstabsleiste
        '
        Me.chkUseMassstabsleiste.Location = New System.Drawing.Point(3, 51)
        Me.chkUseMassstabsleiste.Name = "chkUseMassstabsleiste"
        Me.chkUseMassstabsleiste.Size = New System.Drawing.Size(157, 18)
        Me.chkUseMassstabsleiste.TabIndex = 3
        Me.chkUseMassstabsleiste.Values.Text = "Maßstabsleiste anzeigen"
        '
        'chkUsePuffer
        '
        Me.chkUsePuffer.Location = New System.Drawing.Point(3, 27)
        Me.chkUsePuffer.Name = "chkUsePuffer"
        Me.chkUsePuffer.Size = New System.Drawing.Size(196, 18)
        Me.chkUsePuffer.TabIndex = 1
        Me.chkUsePuffer.Values.Text = "Pufferbereich hinzufügen (in m)"
        '
        'cboBuffer
        '
        Me.cboBuffer.AllowedChars = "0123456789"
        Me.cboBuffer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBuffer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBuffer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBuffer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.KEIN
        Me.cboBuffer.ButtonTabStop = False
        Me.cboBuffer.ButtonToolTip = ""
        Me.cboBuffer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBuffer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.Aus
        Me.cboBuffer.ContextMenuInt = Nothing
        Me.cboBuffer.DisplayMember = ""
        Me.cboBuffer.DisplayText = ""
        Me.cboBuffer.DropDownWidth = 80
        Me.cboBuffer.EingabeToolTip = ""
        Me.cboBuffer.Einheit = "Label1"
        Me.cboBuffer.EinheitWidth = 30
        Me.cboBuffer.ForeColor = System.Drawing.Color.Coral
        Me.cboBuffer.IsButtonEnabled = True
        Me.cboBuffer.IsButtonVisible = False
        Me.cboBuffer.IsCheckForDistinctValues = True
        Me.cboBuffer.IsCheckForListItems = False
        Me.cboBuffer.IsDisableEvents = False
        Me.cboBuffer.IsEinheitVisible = False
        Me.cboBuffer.IsLabelBold = False
        Me.cboBuffer.IsLabelVisible = False
        Me.cboBuffer.IsMultiLine = False
        Me.cboBuffer.IsReadOnly = False
        Me.cboBuffer.IsShowActiveBackColor = False
        Me.cboBuffer.IsShowReadOnlyBackColor = True
        Me.cboBuffer.IsSorted = False
        Me.cboBuffer.IsUseAdjustWidthComboBox = True
        Me.cboBuffer.Label = "Pufferweite in m"
        Me.cboBuffer.LabelWidth = 85
        Me.cboBuffer.Location = New System.Drawing.Point(202, 24)
        Me.cboBuffer.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBuffer.MaxLength = 0
        Me.cboBuffer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.OLEDBConnection = Nothing
        Me.cboBuffer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBuffer.SelectOnFocus = True
        Me.cboBuffer.SelectSQL = ""
        Me.cboBuffer.Size = New System.Drawing.Size(186, 21)
        Me.cboBuffer.TabIndex = 2
        Me.cboBuffer.TagExt = Nothing
        Me.cboBuffer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBuffer.TextBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextColor = System.Drawing.Color.Black
        Me.cboBuffer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBuffer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboBuffer.Type = NORNERIO.Standard.Controls.Eingabe.eType.TYP_NUMERISCH
        Me.cboBuffer.Value = ""
        Me.cboBuffer.ValueMember = ""
        '
        'panData2
        '
        Me.panData2.Controls.Add(Me.HeaderData2)
        Me.panData2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panData2.Location = New System.Drawing.Point(0, 207)
        Me.panData2.Name = "panData2"
        Me.panData2.Padding = New System.Windows.Forms.Padding(5)
        Me.panData2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panData2.Size = New System.Drawing.Size(585, 168)
        Me.panData2.TabIndex = 30
        '
        'HeaderData2
        '
        Me.HeaderData2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup1})
        Me.HeaderData2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderData2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderData2.HeaderVisibleSecondary = False
        Me.HeaderData2.Location = New System.Drawing.Point(5, 5)
        Me.HeaderData2.Name = "HeaderData2"
        '
        'HeaderData2.Panel
        '
        Me.HeaderData2.Panel.Controls.Add(Me.tlpPrintObjects)
        Me.HeaderData2.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderData2.Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.HeaderData2.Size = New System.Drawing.Size(575, 158)
        Me.HeaderData2.TabIndex = 6
        Me.HeaderData2.ValuesPrimary.Heading = "Darstellung von Biberrevierelementen"
        Me.HeaderData2.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup1.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup1.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        '
        'tlpPrintObjects
        '
        Me.tlpPrintObjects.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpPrintObjects.ColumnCount = 2
        Me.tlpPrintObjects.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPrintObjects.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintBiberdaemmePunkte, 0, 2)
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintOtherData, 1, 3)
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintMassnahmen, 1, 2)
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintKonflikte, 1, 1)
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintReviergrenze, 0, 0)
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintGefaehrungen, 1, 0)
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintBiberdaemmeLinien, 0, 1)
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintOtherElements, 0, 4)
        Me.tlpPrintObjects.Controls.Add(Me.chkPrintBiberbau, 0, 3)
        Me.tlpPrintObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPrintObjects.Location = New System.Drawing.Point(5, 5)
        Me.tlpPrintObjects.Name = "tlpPrintObjects"
        Me.tlpPrintObjects.RowCount = 5
        Me.tlpPrintObjects.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpPrintObjects.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpPrintObjects.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpPrintObjects.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpPrintObjects.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpPrintObjects.Size = New System.Drawing.Size(563, 121)
        Me.tlpPrintObjects.TabIndex = 0
        '
        'chkPrintOtherData
        '
        Me.chkPrintOtherData.Location = New System.Drawing.Point(284, 75)
        Me.chkPrintOtherData.Name = "chkPrintOtherData"
        Me.chkPrintOtherData.Size = New System.Drawing.Size(258, 18)
        Me.chkPrintOtherData.TabIndex = 8
        Me.chkPrintOtherData.Values.Text = "Objekte anderer Biberreviere mit ausgeben"
        '
        'chkPrintMassnahmen
        '
        Me.chkPrintMassnahmen.Location = New System.Drawing.Point(284, 51)
        Me.chkPrintMassnahmen.Name = "chkPrintMassnahmen"
        Me.chkPrintMassnahmen.Size = New System.Drawing.Size(148, 18)
        Me.chkPrintMassnahmen.TabIndex = 7
        Me.chkPrintMassnahmen.Values.Text = "Maßnahmen ausgeben"
        '
        'chkPrintKonflikte
        '
        Me.chkPrintKonflikte.Location = New System.Drawing.Point(284, 27)
        Me.chkPrintKonflikte.Name = "chkPrintKonflikte"
        Me.chkPrintKonflikte.Size = New System.Drawing.Size(128, 18)
        Me.chkPrintKonflikte.TabIndex = 6
        Me.chkPrintKonflikte.Values.Text = "Konflikte ausgeben"
        '
        'chkPrintReviergrenze
        '
        Me.chkPrintReviergrenze.Location = New System.Drawing.Point(3, 3)
        Me.chkPrintReviergrenze.Name = "chkPrintReviergrenze"
        Me.chkPrintReviergrenze.Size = New System.Drawing.Size(150, 18)
        Me.chkPrintReviergrenze.TabIndex = 0
        Me.chkPrintReviergrenze.Values.Text = "Reviergrenze ausgeben"
        '
        'chkPrintGefaehrungen
        '
        Me.chkPrintGefaehrungen.Location = New System.Drawing.Point(284, 3)
        Me.chkPrintGefaehrungen.Name = "chkPrintGefaehrungen"
        Me.chkPrintGefaehrungen.Size = New System.Drawing.Size(158, 18)
        Me.chkPrintGefaehrungen.TabIndex = 5
        Me.chkPrintGefaehrungen.Values.Text = "Gefährdungen ausgeben"
        '
        'chkPrintBiberdaemmeLinien
        '
        Me.chkPrintBiberdaemmeLinien.Location = New System.Drawing.Point(3, 27)
        Me.chkPrintBiberdaemmeLinien.Name = "chkPrintBiberdaemmeLinien"
        Me.chkPrintBiberdaemmeLinien.Size = New System.Drawing.Size(192, 18)
        Me.chkPrintBiberdaemmeLinien.TabIndex = 1
        Me.chkPrintBiberdaemmeLinien.Values.Text = "Biberdämme ausgeben (Linien)"
        '
        'chkPrintOtherElements
        '
        Me.chkPrintOtherElements.Location = New System.Drawing.Point(3, 99)
        Me.chkPrintOtherElements.Name = "chkPrintOtherElements"
        Me.chkPrintOtherElements.Size = New System.Drawing.Size(172, 19)
        Me.chkPrintOtherElements.TabIndex = 4
        Me.chkPrintOtherElements.Values.Text = "andere Elemente ausgeben"
        '
        'chkPrintBiberbau
        '
        Me.chkPrintBiberbau.Location = New System.Drawing.Point(3, 75)
        Me.chkPrintBiberbau.Name = "chkPrintBiberbau"
        Me.chkPrintBiberbau.Size = New System.Drawing.Size(157, 18)
        Me.chkPrintBiberbau.TabIndex = 3
        Me.chkPrintBiberbau.Values.Text = "Baue / Burgen ausgeben"
        '
        'panData1
        '
        Me.panData1.Controls.Add(Me.HeaderData1)
        Me.panData1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panData1.Location = New System.Drawing.Point(0, 0)
        Me.panData1.Name = "panData1"
        Me.panData1.Padding = New System.Windows.Forms.Padding(5)
        Me.panData1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panData1.Size = New System.Drawing.Size(585, 207)
        Me.panData1.TabIndex = 29
        '
        'HeaderData1
        '
        Me.HeaderData1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup2})
        Me.HeaderData1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderData1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderData1.HeaderVisibleSecondary = False
        Me.HeaderData1.Location = New System.Drawing.Point(5, 5)
        Me.HeaderData1.Name = "HeaderData1"
        '
        'HeaderData1.Panel
        '
        Me.HeaderData1.Panel.Controls.Add(Me.cboPaperOrientation)
        Me.HeaderData1.Panel.Controls.Add(Me.cboDatumTyp)
        Me.HeaderData1.Panel.Controls.Add(Me.cboPaperSize)
        Me.HeaderData1.Panel.Controls.Add(Me.cboMapType)
        Me.HeaderData1.Panel.Controls.Add(Me.txtDatumHistory)
        Me.HeaderData1.Panel.Controls.Add(Me.cboMapMode)
        Me.HeaderData1.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderData1.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.HeaderData1.Size = New System.Drawing.Size(575, 197)
        Me.HeaderData1.TabIndex = 6
        Me.HeaderData1.ValuesPrimary.Heading = "Grundeinstellungen"
        Me.HeaderData1.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup2
        '
        Me.ButtonSpecHeaderGroup2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup2.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup2.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        '
        'cboPaperOrientation
        '
        Me.cboPaperOrientation.AllowedChars = ""
        Me.cboPaperOrientation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPaperOrientation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPaperOrientation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboPaperOrientation.BackGroundColor = System.Drawing.Color.Empty
        Me.cboPaperOrientation.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.KEIN
        Me.cboPaperOrientation.ButtonTabStop = False
        Me.cboPaperOrientation.ButtonToolTip = ""
        Me.cboPaperOrientation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboPaperOrientation.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.Aus
        Me.cboPaperOrientation.ContextMenuInt = Nothing
        Me.cboPaperOrientation.DisplayMember = ""
        Me.cboPaperOrientation.DisplayText = ""
        Me.cboPaperOrientation.DropDownWidth = 80
        Me.cboPaperOrientation.EingabeToolTip = ""
        Me.cboPaperOrientation.Einheit = "Label1"
        Me.cboPaperOrientation.EinheitWidth = 30
        Me.cboPaperOrientation.ForeColor = System.Drawing.Color.Coral
        Me.cboPaperOrientation.IsButtonEnabled = True
        Me.cboPaperOrientation.IsButtonVisible = False
        Me.cboPaperOrientation.IsCheckForDistinctValues = True
        Me.cboPaperOrientation.IsCheckForListItems = False
        Me.cboPaperOrientation.IsDisableEvents = False
        Me.cboPaperOrientation.IsEinheitVisible = False
        Me.cboPaperOrientation.IsLabelBold = False
        Me.cboPaperOrientation.IsLabelVisible = True
        Me.cboPaperOrientation.IsMultiLine = False
        Me.cboPaperOrientation.IsReadOnly = False
        Me.cboPaperOrientation.IsShowActiveBackColor = False
        Me.cboPaperOrientation.IsShowReadOnlyBackColor = True
        Me.cboPaperOrientation.IsSorted = True
        Me.cboPaperOrientation.IsUseAdjustWidthComboBox = True
        Me.cboPaperOrientation.Label = "Papierausrichtung"
        Me.cboPaperOrientation.LabelWidth = 170
        Me.cboPaperOrientation.Location = New System.Drawing.Point(6, 87)
        Me.cboPaperOrientation.MaxLength = 0
        Me.cboPaperOrientation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboPaperOrientation.Name = "cboPaperOrientation"
        Me.cboPaperOrientation.OLEDBConnection = Nothing
        Me.cboPaperOrientation.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboPaperOrientation.SelectOnFocus = True
        Me.cboPaperOrientation.SelectSQL = ""
        Me.cboPaperOrientation.Size = New System.Drawing.Size(561, 21)
        Me.cboPaperOrientation.TabIndex = 3
        Me.cboPaperOrientation.TagExt = Nothing
        Me.cboPaperOrientation.TextActiveBackColor = System.Drawing.Color.White
        Me.cboPaperOrientation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboPaperOrientation.TextBackColor = System.Drawing.Color.White
        Me.cboPaperOrientation.TextColor = System.Drawing.Color.Black
        Me.cboPaperOrientation.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboPaperOrientation.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboPaperOrientation.Type = NORNERIO.Standard.Controls.Eingabe.eType.AUSWAHL_KOMBINFELD
        Me.cboPaperOrientation.Value = ""
        Me.cboPaperOrientation.ValueMember = ""
        '
        'cboDatumTyp
        '
        Me.cboDatumTyp.AllowedChars = ""
        Me.cboDatumTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDatumTyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDatumTyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDatumTyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDatumTyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.KEIN
        Me.cboDatumTyp.ButtonTabStop = False
        Me.cboDatumTyp.ButtonToolTip = ""
        Me.cboDatumTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDatumTyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.Aus
        Me.cboDatumTyp.ContextMenuInt = Nothing
        Me.cboDatumTyp.DisplayMember = ""
        Me.cboDatumTyp.DisplayText = ""
        Me.cboDatumTyp.DropDownWidth = 80
        Me.cboDatumTyp.EingabeToolTip = ""
        Me.cboDatumTyp.Einheit = "Label1"
        Me.cboDatumTyp.EinheitWidth = 30
        Me.cboDatumTyp.ForeColor = System.Drawing.Color.Coral
        Me.cboDatumTyp.IsButtonEnabled = True
        Me.cboDatumTyp.IsButtonVisible = False
        Me.cboDatumTyp.IsCheckForDistinctValues = True
        Me.cboDatumTyp.IsCheckForListItems = False
        Me.cboDatumTyp.IsDisableEvents = False
        Me.cboDatumTyp.IsEinheitVisible = False
        Me.cboDatumTyp.IsLabelBold = False
        Me.cboDatumTyp.IsLabelVisible = True
        Me.cboDatumTyp.IsMultiLine = False
        Me.cboDatumTyp.IsReadOnly = False
        Me.cboDatumTyp.IsShowActiveBackColor = False
        Me.cboDatumTyp.IsShowReadOnlyBackColor = True
        Me.cboDatumTyp.IsSorted = True
        Me.cboDatumTyp.IsUseAdjustWidthComboBox = True
        Me.cboDatumTyp.Label = "Kartentyp"
        Me.cboDatumTyp.LabelWidth = 170
        Me.cboDatumTyp.Location = New System.Drawing.Point(6, 114)
        Me.cboDatumTyp.MaxLength = 0
        Me.cboDatumTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDatumTyp.Name = "cboDatumTyp"
        Me.cboDatumTyp.OLEDBConnection = Nothing
        Me.cboDatumTyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDatumTyp.SelectOnFocus = True
        Me.cboDatumTyp.SelectSQL = ""
        Me.cboDatumTyp.Size = New System.Drawing.Size(561, 21)
        Me.cboDatumTyp.TabIndex = 4
        Me.cboDatumTyp.TagExt = Nothing
        Me.cboDatumTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDatumTyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDatumTyp.TextBackColor = System.Drawing.Color.White
        Me.cboDatumTyp.TextColor = System.Drawing.Color.Black
        Me.cboDatumTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDatumTyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboDatumTyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.AUSWAHL_KOMBINFELD
        Me.cboDatumTyp.Value = ""
        Me.cboDatumTyp.ValueMember = ""
        '
        'cboPaperSize
        '
        Me.cboPaperSize.AllowedChars = ""
        Me.cboPaperSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPaperSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPaperSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboPaperSize.BackGroundColor = System.Drawing.Color.Empty
        Me.cboPaperSize.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.KEIN
        Me.cboPaperSize.ButtonTabStop = False
        Me.cboPaperSize.ButtonToolTip = ""
        Me.cboPaperSize.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboPaperSize.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.Aus
        Me.cboPaperSize.ContextMenuInt = Nothing
        Me.cboPaperSize.DisplayMember = ""
        Me.cboPaperSize.DisplayText = ""
        Me.cboPaperSize.DropDownWidth = 80
        Me.cboPaperSize.EingabeToolTip = ""
        Me.cboPaperSize.Einheit = "Label1"
        Me.cboPaperSize.EinheitWidth = 30
        Me.cboPaperSize.ForeColor = System.Drawing.Color.Coral
        Me.cboPaperSize.IsButtonEnabled = True
        Me.cboPaperSize.IsButtonVisible = False
        Me.cboPaperSize.IsCheckForDistinctValues = True
        Me.cboPaperSize.IsCheckForListItems = False
        Me.cboPaperSize.IsDisableEvents = False
        Me.cboPaperSize.IsEinheitVisible = False
        Me.cboPaperSize.IsLabelBold = False
        Me.cboPaperSize.IsLabelVisible = True
        Me.cboPaperSize.IsMultiLine = False
        Me.cboPaperSize.IsReadOnly = False
        Me.cboPaperSize.IsShowActiveBackColor = False
        Me.cboPaperSize.IsShowReadOnlyBackColor = True
        Me.cboPaperSize.IsSorted = True
        Me.cboPaperSize.IsUseAdjustWidthComboBox = True
        Me.cboPaperSize.Label = "Papierformat"
        Me.cboPaperSize.LabelWidth = 170
        Me.cboPaperSize.Location = New System.Drawing.Point(6, 60)
        Me.cboPaperSize.MaxLength = 0
        Me.cboPaperSize.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboPaperSize.Name = "cboPaperSize"
        Me.cboPaperSize.OLEDBConnection = Nothing
        Me.cboPaperSize.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboPaperSize.SelectOnFocus = True
        Me.cboPaperSize.SelectSQL = ""
        Me.cboPaperSize.Size = New System.Drawing.Size(561, 21)
        Me.cboPaperSize.TabIndex = 2
        Me.cboPaperSize.TagExt = Nothing
        Me.cboPaperSize.TextActiveBackColor = System.Drawing.Color.White
        Me.cboPaperSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboPaperSize.TextBackColor = System.Drawing.Color.White
        Me.cboPaperSize.TextColor = System.Drawing.Color.Black
        Me.cboPaperSize.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboPaperSize.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboPaperSize.Type = NORNERIO.Standard.Controls.Eingabe.eType.AUSWAHL_KOMBINFELD
        Me.cboPaperSize.Value = ""
        Me.cboPaperSize.ValueMember = ""
        '
        'cboMapType
        '
        Me.cboMapType.AllowedChars = ""
        Me.cboMapType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMapType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMapType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMapType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMapType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.KEIN
        Me.cboMapType.ButtonTabStop = False
        Me.cboMapType.ButtonToolTip = ""
        Me.cboMapType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMapType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.Aus
        Me.cboMapType.ContextMenuInt = Nothing
        Me.cboMapType.DisplayMember = ""
        Me.cboMapType.DisplayText = ""
        Me.cboMapType.DropDownWidth = 80
        Me.cboMapType.EingabeToolTip = ""
        Me.cboMapType.Einheit = "Label1"
        Me.cboMapType.EinheitWidth = 30
        Me.cboMapType.ForeColor = System.Drawing.Color.Coral
        Me.cboMapType.IsButtonEnabled = True
        Me.cboMapType.IsButtonVisible = False
        Me.cboMapType.IsCheckForDistinctValues = True
        Me.cboMapType.IsCheckForListItems = False
        Me.cboMapType.IsDisableEvents = False
        Me.cboMapType.IsEinheitVisible = False
        Me.cboMapType.IsLabelBold = False
        Me.cboMapType.IsLabelVisible = True
        Me.cboMapType.IsMultiLine = False
        Me.cboMapType.IsReadOnly = False
        Me.cboMapType.IsShowActiveBackColor = False
        Me.cboMapType.IsShowReadOnlyBackColor = True
        Me.cboMapType.IsSorted = True
        Me.cboMapType.IsUseAdjustWidthComboBox = True
        Me.cboMapType.Label = "Hintergrundkarte: Karte"
        Me.cboMapType.LabelWidth = 170
        Me.cboMapType.Location = New System.Drawing.Point(6, 33)
        Me.cboMapType.MaxLength = 0
        Me.cboMapType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMapType.Name = "cboMapType"
        Me.cboMapType.OLEDBConnection = Nothing
        Me.cboMapType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMapType.SelectOnFocus = True
        Me.cboMapType.SelectSQL = ""
        Me.cboMapType.Size = New System.Drawing.Size(561, 21)
        Me.cboMapType.TabIndex = 1
        Me.cboMapType.TagExt = Nothing
        Me.cboMapType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMapType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMapType.TextBackColor = System.Drawing.Color.White
        Me.cboMapType.TextColor = System.Drawing.Color.Black
        Me.cboMapType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMapType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboMapType.Type = NORNERIO.Standard.Controls.Eingabe.eType.AUSWAHL_KOMBINFELD
        Me.cboMapType.Value = ""
        Me.cboMapType.ValueMember = ""
        '
        'txtDatumHistory
        '
        Me.txtDatumHistory.AllowedChars = "0123456789."
        Me.txtDatumHistory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumHistory.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumHistory.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumHistory.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.KEIN
        Me.txtDatumHistory.ButtonTabStop = False
        Me.txtDatumHistory.ButtonToolTip = "Datum für zeitbezogene Biberrevierkarte auswählen..."
        Me.txtDatumHistory.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumHistory.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.Aus
        Me.txtDatumHistory.ContextMenuInt = Nothing
        Me.txtDatumHistory.DisplayMember = ""
        Me.txtDatumHistory.DisplayText = ""
        Me.txtDatumHistory.DropDownWidth = 80
        Me.txtDatumHistory.EingabeToolTip = ""
        Me.txtDatumHistory.Einheit = "Label1"
        Me.txtDatumHistory.EinheitWidth = 30
        Me.txtDatumHistory.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumHistory.IsButtonEnabled = True
        Me.txtDatumHistory.IsButtonVisible = True
        Me.txtDatumHistory.IsCheckForDistinctValues = True
        Me.txtDatumHistory.IsCheckForListItems = False
        Me.txtDatumHistory.IsDisableEvents = False
        Me.txtDatumHistory.IsEinheitVisible = False
        Me.txtDatumHistory.IsLabelBold = False
        Me.txtDatumHistory.IsLabelVisible = True
        Me.txtDatumHistory.IsMultiLine = False
        Me.txtDatumHistory.IsReadOnly = False
        Me.txtDatumHistory.IsShowActiveBackColor = False
        Me.txtDatumHistory.IsShowReadOnlyBackColor = True
        Me.txtDatumHistory.IsSorted = True
        Me.txtDatumHistory.IsUseAdjustWidthComboBox = True
        Me.txtDatumHistory.Label = "Datum für zeitbezogene Karte"
        Me.txtDatumHistory.LabelWidth = 170
        Me.txtDatumHistory.Location = New System.Drawing.Point(6, 141)
        Me.txtDatumHistory.MaxLength = 10
        Me.txtDatumHistory.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumHistory.Name = "txtDatumHistory"
        Me.txtDatumHistory.OLEDBConnection = Nothing
        Me.txtDatumHistory.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumHistory.SelectOnFocus = True
        Me.txtDatumHistory.SelectSQL = ""
        Me.txtDatumHistory.Size = New System.Drawing.Size(561, 21)
        Me.txtDatumHistory.TabIndex = 5
        Me.txtDatumHistory.TagExt = Nothing
        Me.txtDatumHistory.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumHistory.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumHistory.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtDatumHistory.TextColor = System.Drawing.Color.Black
        Me.txtDatumHistory.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatumHistory.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumHistory.Type = NORNERIO.Standard.Controls.Eingabe.eType.TYP_DATUM
        Me.txtDatumHistory.Value = ""
        Me.txtDatumHistory.ValueMember = ""
        '
        'cboMapMode
        '
        Me.cboMapMode.AllowedChars = ""
        Me.cboMapMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMapMode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMapMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMapMode.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMapMode.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.KEIN
        Me.cboMapMode.ButtonTabStop = False
        Me.cboMapMode.ButtonToolTip = ""
        Me.cboMapMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMapMode.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.Aus
        Me.cboMapMode.ContextMenuInt = Nothing
        Me.cboMapMode.DisplayMember = ""
        Me.cboMapMode.DisplayText = ""
        Me.cboMapMode.DropDownWidth = 80
        Me.cboMapMode.EingabeToolTip = ""
        Me.cboMapMode.Einheit = "Label1"
        Me.cboMapMode.EinheitWidth = 30
        Me.cboMapMode.ForeColor = System.Drawing.Color.Coral
        Me.cboMapMode.IsButtonEnabled = True
        Me.cboMapMode.IsButtonVisible = False
        Me.cboMapMode.IsCheckForDistinctValues = True
        Me.cboMapMode.IsCheckForListItems = False
        Me.cboMapMode.IsDisableEvents = False
        Me.cboMapMode.IsEinheitVisible = False
        Me.cboMapMode.IsLabelBold = False
        Me.cboMapMode.IsLabelVisible = True
        Me.cboMapMode.IsMultiLine = False
        Me.cboMapMode.IsReadOnly = False
        Me.cboMapMode.IsShowActiveBackColor = False
        Me.cboMapMode.IsShowReadOnlyBackColor = True
        Me.cboMapMode.IsSorted = True
        Me.cboMapMode.IsUseAdjustWidthComboBox = True
        Me.cboMapMode.Label = "Hintergrundkarte: Typ"
        Me.cboMapMode.LabelWidth = 170
        Me.cboMapMode.Location = New System.Drawing.Point(6, 6)
        Me.cboMapMode.MaxLength = 0
        Me.cboMapMode.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMapMode.Name = "cboMapMode"
        Me.cboMapMode.OLEDBConnection = Nothing
        Me.cboMapMode.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMapMode.SelectOnFocus = True
        Me.cboMapMode.SelectSQL = ""
        Me.cboMapMode.Size = New System.Drawing.Size(561, 21)
        Me.cboMapMode.TabIndex = 0
        Me.cboMapMode.TagExt = Nothing
        Me.cboMapMode.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMapMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMapMode.TextBackColor = System.Drawing.Color.White
        Me.cboMapMode.TextColor = System.Drawing.Color.Black
        Me.cboMapMode.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMapMode.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboMapMode.Type = NORNERIO.Standard.Controls.Eingabe.eType.AUSWAHL_KOMBINFELD
        Me.cboMapMode.Value = ""
        Me.cboMapMode.ValueMember = ""
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(585, 31)
        Me.KryptonHeader.TabIndex = 0
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Biberrevierkarte erstellen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'ButtonSpecAny
        '
        Me.ButtonSpecAny.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecAny.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 552)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Biberrevierkarte erstellen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(585, 38)
        Me.FormFooter.TabIndex = 0
        '
        'chkPrintBiberdaemmePunkte
        '
        Me.chkPrintBiberdaemmePunkte.Location = New System.Drawing.Point(3, 51)
        Me.chkPrintBiberdaemmePunkte.Name = "chkPrintBiberdaemmePunkte"
        Me.chkPrintBiberdaemmePunkte.Size = New System.Drawing.Size(198, 18)
        Me.chkPrintBiberdaemmePunkte.TabIndex = 2
        Me.chkPrintBiberdaemmePunkte.Values.Text = "Biberdämme ausgeben (Punkte)"
        '
        'frmCreateBiberrevierkarte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 590)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateBiberrevierkarte"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        Me.tlpOptionen.ResumeLayout(False)
        Me.tlpOptionen.PerformLayout()
        CType(Me.panData2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData2.ResumeLayout(False)
        CType(Me.HeaderData2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderData2.Panel.ResumeLayout(False)
        CType(Me.HeaderData2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderData2.ResumeLayout(False)
        Me.tlpPrintObjects.ResumeLayout(False)
        Me.tlpPrintObjects.PerformLayout()
        CType(Me.panData1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData1.ResumeLayout(False)
        CType(Me.HeaderData1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderData1.Panel.ResumeLayout(False)
        CType(Me.HeaderData1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderData1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents HeaderData1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtDatumHistory As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboMapMode As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panData1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panData2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderData2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents chkUseDruckbereich As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUsePuffer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboBuffer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboMapType As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup3 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents tlpOptionen As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkUseMassstabsleiste As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents tlpPrintObjects As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkPrintOtherData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintMassnahmen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintKonflikte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintReviergrenze As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintGefaehrungen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintBiberdaemmeLinien As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintOtherElements As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintBiberbau As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboDatumTyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboPaperSize As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboPaperOrientation As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkUseSimpleLegend As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintBiberdaemmePunkte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
