Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.ComponentModel
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
Partial Public Class ctlFundpunktanzeige
    Inherits ctlOptionsseite

    ''' <summary>
    ''' Erforderliche Methode für die Designerunterstützung. Der Inhalt der Methode darf nicht
    ''' mit dem Code-Editor geändert werden.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New LayoutControl()
        chkKartenbeschriftung = New CheckEdit()
        cboColorTKGitter = New EingabeComboListBox()
        cboLineSize = New EingabeComboListBox()
        lblHinweisHome = New LabelControl()
        lblSize = New LabelControl()
        lblColor = New LabelControl()
        lblVerlauf = New LabelControl()
        lbl0 = New LabelControl()
        cboSize0 = New EingabeComboListBox()
        cboColor0 = New EingabeComboListBox()
        chkVerlauf0 = New CheckEdit()
        lbl256 = New LabelControl()
        cboSize256 = New EingabeComboListBox()
        cboColor256 = New EingabeComboListBox()
        chkVerlauf256 = New CheckEdit()
        lbl64 = New LabelControl()
        cboSize64 = New EingabeComboListBox()
        cboColor64 = New EingabeComboListBox()
        chkVerlauf64 = New CheckEdit()
        lbl16 = New LabelControl()
        cboSize16 = New EingabeComboListBox()
        cboColor16 = New EingabeComboListBox()
        chkVerlauf16 = New CheckEdit()
        lbl4 = New LabelControl()
        cboSize4 = New EingabeComboListBox()
        cboColor4 = New EingabeComboListBox()
        chkVerlauf4 = New CheckEdit()
        lbl2 = New LabelControl()
        cboSize2 = New EingabeComboListBox()
        cboColor2 = New EingabeComboListBox()
        chkVerlauf2 = New CheckEdit()
        lbl1 = New LabelControl()
        cboSize1 = New EingabeComboListBox()
        cboColor1 = New EingabeComboListBox()
        chkVerlauf1 = New CheckEdit()
        txtZeitraum1 = New EingabeText()
        txtZeitraum2 = New EingabeText()
        txtZeitraum3 = New EingabeText()
        txtZeitraum4 = New EingabeText()
        cboColorDiagramm = New EingabeComboListBox()
        chkLegende = New CheckEdit()
        lblZeitraumSize = New LabelControl()
        lblZeitraumColor = New LabelControl()
        lblZeitraumVerlauf = New LabelControl()
        lblZeitraumEx1 = New LabelControl()
        cboSizeZeitraum1 = New EingabeComboListBox()
        cboColorZeitraum1 = New EingabeComboListBox()
        chkVerlaufZeitraum1 = New CheckEdit()
        lblZeitraumEx2 = New LabelControl()
        cboSizeZeitraum2 = New EingabeComboListBox()
        cboColorZeitraum2 = New EingabeComboListBox()
        chkVerlaufZeitraum2 = New CheckEdit()
        lblZeitraumEx3 = New LabelControl()
        cboSizeZeitraum3 = New EingabeComboListBox()
        cboColorZeitraum3 = New EingabeComboListBox()
        chkVerlaufZeitraum3 = New CheckEdit()
        lblZeitraumEx4 = New LabelControl()
        cboSizeZeitraum4 = New EingabeComboListBox()
        cboColorZeitraum4 = New EingabeComboListBox()
        chkVerlaufZeitraum4 = New CheckEdit()
        lblZeitraumEx5 = New LabelControl()
        cboSizeZeitraum0 = New EingabeComboListBox()
        cboColorZeitraum0 = New EingabeComboListBox()
        chkVerlaufZeitraum0 = New CheckEdit()
        Root = New LayoutControlGroup()
        grpKarte = New LayoutControlGroup()
        grpSymbole = New LayoutControlGroup()
        grpZeitraeume = New LayoutControlGroup()
        grpZeitraumsymbole = New LayoutControlGroup()
        itemHinweisHome = New LayoutControlItem()
        itemKartenbeschriftung = New LayoutControlItem()
        itemColorTKGitter = New LayoutControlItem()
        itemLineSize = New LayoutControlItem()
        itemKopfSize = New LayoutControlItem()
        itemKopfColor = New LayoutControlItem()
        itemKopfVerlauf = New LayoutControlItem()
        itemLbl0 = New LayoutControlItem()
        itemSize0 = New LayoutControlItem()
        itemColor0 = New LayoutControlItem()
        itemVerlauf0 = New LayoutControlItem()
        itemLbl256 = New LayoutControlItem()
        itemSize256 = New LayoutControlItem()
        itemColor256 = New LayoutControlItem()
        itemVerlauf256 = New LayoutControlItem()
        itemLbl64 = New LayoutControlItem()
        itemSize64 = New LayoutControlItem()
        itemColor64 = New LayoutControlItem()
        itemVerlauf64 = New LayoutControlItem()
        itemLbl16 = New LayoutControlItem()
        itemSize16 = New LayoutControlItem()
        itemColor16 = New LayoutControlItem()
        itemVerlauf16 = New LayoutControlItem()
        itemLbl4 = New LayoutControlItem()
        itemSize4 = New LayoutControlItem()
        itemColor4 = New LayoutControlItem()
        itemVerlauf4 = New LayoutControlItem()
        itemLbl2 = New LayoutControlItem()
        itemSize2 = New LayoutControlItem()
        itemColor2 = New LayoutControlItem()
        itemVerlauf2 = New LayoutControlItem()
        itemLbl1 = New LayoutControlItem()
        itemSize1 = New LayoutControlItem()
        itemColor1 = New LayoutControlItem()
        itemVerlauf1 = New LayoutControlItem()
        itemZeitraum1 = New LayoutControlItem()
        itemZeitraum2 = New LayoutControlItem()
        itemZeitraum3 = New LayoutControlItem()
        itemZeitraum4 = New LayoutControlItem()
        itemColorDiagramm = New LayoutControlItem()
        itemLegende = New LayoutControlItem()
        itemKopfZeitraumSize = New LayoutControlItem()
        itemKopfZeitraumColor = New LayoutControlItem()
        itemKopfZeitraumVerlauf = New LayoutControlItem()
        itemlblZeitraumEx1 = New LayoutControlItem()
        itemSizeZeitraum1 = New LayoutControlItem()
        itemColorZeitraum1 = New LayoutControlItem()
        itemVerlaufZeitraum1 = New LayoutControlItem()
        itemlblZeitraumEx2 = New LayoutControlItem()
        itemSizeZeitraum2 = New LayoutControlItem()
        itemColorZeitraum2 = New LayoutControlItem()
        itemVerlaufZeitraum2 = New LayoutControlItem()
        itemlblZeitraumEx3 = New LayoutControlItem()
        itemSizeZeitraum3 = New LayoutControlItem()
        itemColorZeitraum3 = New LayoutControlItem()
        itemVerlaufZeitraum3 = New LayoutControlItem()
        itemlblZeitraumEx4 = New LayoutControlItem()
        itemSizeZeitraum4 = New LayoutControlItem()
        itemColorZeitraum4 = New LayoutControlItem()
        itemVerlaufZeitraum4 = New LayoutControlItem()
        itemlblZeitraumEx5 = New LayoutControlItem()
        itemSizeZeitraum0 = New LayoutControlItem()
        itemColorZeitraum0 = New LayoutControlItem()
        itemVerlaufZeitraum0 = New LayoutControlItem()
        spaceRest = New EmptySpaceItem()
        imgFarben = New ImageCollection()
        CType(imgFarben, ISupportInitialize).BeginInit()
        CType(LayoutMain, ISupportInitialize).BeginInit()
        CType(chkKartenbeschriftung.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlauf0.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlauf256.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlauf64.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlauf16.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlauf4.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlauf2.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlauf1.Properties, ISupportInitialize).BeginInit()
        CType(chkLegende.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlaufZeitraum1.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlaufZeitraum2.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlaufZeitraum3.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlaufZeitraum4.Properties, ISupportInitialize).BeginInit()
        CType(chkVerlaufZeitraum0.Properties, ISupportInitialize).BeginInit()
        CType(Root, ISupportInitialize).BeginInit()
        CType(grpKarte, ISupportInitialize).BeginInit()
        CType(grpSymbole, ISupportInitialize).BeginInit()
        CType(grpZeitraeume, ISupportInitialize).BeginInit()
        CType(grpZeitraumsymbole, ISupportInitialize).BeginInit()
        CType(itemHinweisHome, ISupportInitialize).BeginInit()
        CType(itemKartenbeschriftung, ISupportInitialize).BeginInit()
        CType(itemColorTKGitter, ISupportInitialize).BeginInit()
        CType(itemLineSize, ISupportInitialize).BeginInit()
        CType(itemKopfSize, ISupportInitialize).BeginInit()
        CType(itemKopfColor, ISupportInitialize).BeginInit()
        CType(itemKopfVerlauf, ISupportInitialize).BeginInit()
        CType(itemLbl0, ISupportInitialize).BeginInit()
        CType(itemSize0, ISupportInitialize).BeginInit()
        CType(itemColor0, ISupportInitialize).BeginInit()
        CType(itemVerlauf0, ISupportInitialize).BeginInit()
        CType(itemLbl256, ISupportInitialize).BeginInit()
        CType(itemSize256, ISupportInitialize).BeginInit()
        CType(itemColor256, ISupportInitialize).BeginInit()
        CType(itemVerlauf256, ISupportInitialize).BeginInit()
        CType(itemLbl64, ISupportInitialize).BeginInit()
        CType(itemSize64, ISupportInitialize).BeginInit()
        CType(itemColor64, ISupportInitialize).BeginInit()
        CType(itemVerlauf64, ISupportInitialize).BeginInit()
        CType(itemLbl16, ISupportInitialize).BeginInit()
        CType(itemSize16, ISupportInitialize).BeginInit()
        CType(itemColor16, ISupportInitialize).BeginInit()
        CType(itemVerlauf16, ISupportInitialize).BeginInit()
        CType(itemLbl4, ISupportInitialize).BeginInit()
        CType(itemSize4, ISupportInitialize).BeginInit()
        CType(itemColor4, ISupportInitialize).BeginInit()
        CType(itemVerlauf4, ISupportInitialize).BeginInit()
        CType(itemLbl2, ISupportInitialize).BeginInit()
        CType(itemSize2, ISupportInitialize).BeginInit()
        CType(itemColor2, ISupportInitialize).BeginInit()
        CType(itemVerlauf2, ISupportInitialize).BeginInit()
        CType(itemLbl1, ISupportInitialize).BeginInit()
        CType(itemSize1, ISupportInitialize).BeginInit()
        CType(itemColor1, ISupportInitialize).BeginInit()
        CType(itemVerlauf1, ISupportInitialize).BeginInit()
        CType(itemZeitraum1, ISupportInitialize).BeginInit()
        CType(itemZeitraum2, ISupportInitialize).BeginInit()
        CType(itemZeitraum3, ISupportInitialize).BeginInit()
        CType(itemZeitraum4, ISupportInitialize).BeginInit()
        CType(itemColorDiagramm, ISupportInitialize).BeginInit()
        CType(itemLegende, ISupportInitialize).BeginInit()
        CType(itemKopfZeitraumSize, ISupportInitialize).BeginInit()
        CType(itemKopfZeitraumColor, ISupportInitialize).BeginInit()
        CType(itemKopfZeitraumVerlauf, ISupportInitialize).BeginInit()
        CType(itemlblZeitraumEx1, ISupportInitialize).BeginInit()
        CType(itemSizeZeitraum1, ISupportInitialize).BeginInit()
        CType(itemColorZeitraum1, ISupportInitialize).BeginInit()
        CType(itemVerlaufZeitraum1, ISupportInitialize).BeginInit()
        CType(itemlblZeitraumEx2, ISupportInitialize).BeginInit()
        CType(itemSizeZeitraum2, ISupportInitialize).BeginInit()
        CType(itemColorZeitraum2, ISupportInitialize).BeginInit()
        CType(itemVerlaufZeitraum2, ISupportInitialize).BeginInit()
        CType(itemlblZeitraumEx3, ISupportInitialize).BeginInit()
        CType(itemSizeZeitraum3, ISupportInitialize).BeginInit()
        CType(itemColorZeitraum3, ISupportInitialize).BeginInit()
        CType(itemVerlaufZeitraum3, ISupportInitialize).BeginInit()
        CType(itemlblZeitraumEx4, ISupportInitialize).BeginInit()
        CType(itemSizeZeitraum4, ISupportInitialize).BeginInit()
        CType(itemColorZeitraum4, ISupportInitialize).BeginInit()
        CType(itemVerlaufZeitraum4, ISupportInitialize).BeginInit()
        CType(itemlblZeitraumEx5, ISupportInitialize).BeginInit()
        CType(itemSizeZeitraum0, ISupportInitialize).BeginInit()
        CType(itemColorZeitraum0, ISupportInitialize).BeginInit()
        CType(itemVerlaufZeitraum0, ISupportInitialize).BeginInit()
        CType(spaceRest, ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(chkKartenbeschriftung)
        LayoutMain.Controls.Add(cboColorTKGitter)
        LayoutMain.Controls.Add(cboLineSize)
        LayoutMain.Controls.Add(lblHinweisHome)
        LayoutMain.Controls.Add(lblSize)
        LayoutMain.Controls.Add(lblColor)
        LayoutMain.Controls.Add(lblVerlauf)
        LayoutMain.Controls.Add(lbl0)
        LayoutMain.Controls.Add(cboSize0)
        LayoutMain.Controls.Add(cboColor0)
        LayoutMain.Controls.Add(chkVerlauf0)
        LayoutMain.Controls.Add(lbl256)
        LayoutMain.Controls.Add(cboSize256)
        LayoutMain.Controls.Add(cboColor256)
        LayoutMain.Controls.Add(chkVerlauf256)
        LayoutMain.Controls.Add(lbl64)
        LayoutMain.Controls.Add(cboSize64)
        LayoutMain.Controls.Add(cboColor64)
        LayoutMain.Controls.Add(chkVerlauf64)
        LayoutMain.Controls.Add(lbl16)
        LayoutMain.Controls.Add(cboSize16)
        LayoutMain.Controls.Add(cboColor16)
        LayoutMain.Controls.Add(chkVerlauf16)
        LayoutMain.Controls.Add(lbl4)
        LayoutMain.Controls.Add(cboSize4)
        LayoutMain.Controls.Add(cboColor4)
        LayoutMain.Controls.Add(chkVerlauf4)
        LayoutMain.Controls.Add(lbl2)
        LayoutMain.Controls.Add(cboSize2)
        LayoutMain.Controls.Add(cboColor2)
        LayoutMain.Controls.Add(chkVerlauf2)
        LayoutMain.Controls.Add(lbl1)
        LayoutMain.Controls.Add(cboSize1)
        LayoutMain.Controls.Add(cboColor1)
        LayoutMain.Controls.Add(chkVerlauf1)
        LayoutMain.Controls.Add(txtZeitraum1)
        LayoutMain.Controls.Add(txtZeitraum2)
        LayoutMain.Controls.Add(txtZeitraum3)
        LayoutMain.Controls.Add(txtZeitraum4)
        LayoutMain.Controls.Add(cboColorDiagramm)
        LayoutMain.Controls.Add(chkLegende)
        LayoutMain.Controls.Add(lblZeitraumSize)
        LayoutMain.Controls.Add(lblZeitraumColor)
        LayoutMain.Controls.Add(lblZeitraumVerlauf)
        LayoutMain.Controls.Add(lblZeitraumEx1)
        LayoutMain.Controls.Add(cboSizeZeitraum1)
        LayoutMain.Controls.Add(cboColorZeitraum1)
        LayoutMain.Controls.Add(chkVerlaufZeitraum1)
        LayoutMain.Controls.Add(lblZeitraumEx2)
        LayoutMain.Controls.Add(cboSizeZeitraum2)
        LayoutMain.Controls.Add(cboColorZeitraum2)
        LayoutMain.Controls.Add(chkVerlaufZeitraum2)
        LayoutMain.Controls.Add(lblZeitraumEx3)
        LayoutMain.Controls.Add(cboSizeZeitraum3)
        LayoutMain.Controls.Add(cboColorZeitraum3)
        LayoutMain.Controls.Add(chkVerlaufZeitraum3)
        LayoutMain.Controls.Add(lblZeitraumEx4)
        LayoutMain.Controls.Add(cboSizeZeitraum4)
        LayoutMain.Controls.Add(cboColorZeitraum4)
        LayoutMain.Controls.Add(chkVerlaufZeitraum4)
        LayoutMain.Controls.Add(lblZeitraumEx5)
        LayoutMain.Controls.Add(cboSizeZeitraum0)
        LayoutMain.Controls.Add(cboColorZeitraum0)
        LayoutMain.Controls.Add(chkVerlaufZeitraum0)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(560, 420)
        LayoutMain.TabIndex = 0
        ' 
        ' chkKartenbeschriftung
        ' 
        chkKartenbeschriftung.AccessibleDescription = "Beschriftet die Karte beim Erzeugen selbsttätig."
        chkKartenbeschriftung.AccessibleName = "Karte automatisch beschriften"
        chkKartenbeschriftung.Location = New Point(12, 35)
        chkKartenbeschriftung.Name = "chkKartenbeschriftung"
        chkKartenbeschriftung.Properties.Caption = "Karte automatisch &beschriften"
        chkKartenbeschriftung.Size = New Size(120, 20)
        chkKartenbeschriftung.StyleController = LayoutMain
        chkKartenbeschriftung.TabIndex = 0
        ' 
        ' cboColorTKGitter
        ' 
        cboColorTKGitter.AccessibleDescription = "Die Farbe, in der das TK25-Gitter gezeichnet wird."
        cboColorTKGitter.AccessibleName = "Farbe des TK25-Gitters"
        cboColorTKGitter.Location = New Point(12, 61)
        cboColorTKGitter.Name = "cboColorTKGitter"
        cboColorTKGitter.Size = New Size(120, 20)
        cboColorTKGitter.TabIndex = 1
        ' 
        ' cboLineSize
        ' 
        cboLineSize.AccessibleDescription = "Die Strichstärke, mit der das TK25-Gitter gezeichnet wird."
        cboLineSize.AccessibleName = "Linienstärke des TK25-Gitters"
        cboLineSize.Location = New Point(12, 87)
        cboLineSize.Name = "cboLineSize"
        cboLineSize.Size = New Size(120, 20)
        cboLineSize.TabIndex = 2
        ' 
        ' lblHinweisHome
        ' 
        lblHinweisHome.AccessibleDescription = "Weist darauf hin, dass Teile dieser Seite in der Home-Edition nicht verfügbar sind."
        lblHinweisHome.AccessibleName = "Hinweis zur Home-Edition"
        lblHinweisHome.Location = New Point(12, 113)
        lblHinweisHome.Name = "lblHinweisHome"
        lblHinweisHome.Size = New Size(120, 20)
        lblHinweisHome.StyleController = LayoutMain
        lblHinweisHome.TabIndex = 3
        lblHinweisHome.Text = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
        ' 
        ' lblSize
        ' 
        lblSize.AccessibleDescription = "Spaltenüberschrift für die Symbolgröße."
        lblSize.AccessibleName = "Größe"
        lblSize.Location = New Point(12, 139)
        lblSize.Name = "lblSize"
        lblSize.Size = New Size(120, 20)
        lblSize.StyleController = LayoutMain
        lblSize.TabIndex = 4
        lblSize.Text = "Größe"
        ' 
        ' lblColor
        ' 
        lblColor.AccessibleDescription = "Spaltenüberschrift für die Symbolfarbe."
        lblColor.AccessibleName = "Farbe"
        lblColor.Location = New Point(12, 165)
        lblColor.Name = "lblColor"
        lblColor.Size = New Size(120, 20)
        lblColor.StyleController = LayoutMain
        lblColor.TabIndex = 5
        lblColor.Text = "Farbe"
        ' 
        ' lblVerlauf
        ' 
        lblVerlauf.AccessibleDescription = "Spaltenüberschrift für den Farbverlauf."
        lblVerlauf.AccessibleName = "Farbverlauf"
        lblVerlauf.Location = New Point(12, 191)
        lblVerlauf.Name = "lblVerlauf"
        lblVerlauf.Size = New Size(120, 20)
        lblVerlauf.StyleController = LayoutMain
        lblVerlauf.TabIndex = 6
        lblVerlauf.Text = "Farbverlauf"
        ' 
        ' lbl0
        ' 
        lbl0.AccessibleDescription = "Zeile für Punktgenaue Anzeige."
        lbl0.AccessibleName = "Punktgenaue Anzeige"
        lbl0.Location = New Point(12, 217)
        lbl0.Name = "lbl0"
        lbl0.Size = New Size(120, 20)
        lbl0.StyleController = LayoutMain
        lbl0.TabIndex = 7
        lbl0.Text = "Punktgenaue Anzeige"
        ' 
        ' cboSize0
        ' 
        cboSize0.AccessibleDescription = "Die Symbolgröße für Punktgenaue Anzeige."
        cboSize0.AccessibleName = "Größe Punktgenaue Anzeige"
        cboSize0.Location = New Point(12, 243)
        cboSize0.Name = "cboSize0"
        cboSize0.Size = New Size(120, 20)
        cboSize0.TabIndex = 8
        ' 
        ' cboColor0
        ' 
        cboColor0.AccessibleDescription = "Die Symbolfarbe für Punktgenaue Anzeige."
        cboColor0.AccessibleName = "Farbe Punktgenaue Anzeige"
        cboColor0.Location = New Point(12, 269)
        cboColor0.Name = "cboColor0"
        cboColor0.Size = New Size(120, 20)
        cboColor0.TabIndex = 9
        ' 
        ' chkVerlauf0
        ' 
        chkVerlauf0.AccessibleDescription = "Zeichnet die Symbole für Punktgenaue Anzeige mit Farbverlauf."
        chkVerlauf0.AccessibleName = "Farbverlauf Punktgenaue Anzeige"
        chkVerlauf0.Location = New Point(12, 295)
        chkVerlauf0.Name = "chkVerlauf0"
        chkVerlauf0.Properties.Caption = ""
        chkVerlauf0.Size = New Size(120, 20)
        chkVerlauf0.StyleController = LayoutMain
        chkVerlauf0.TabIndex = 10
        ' 
        ' lbl256
        ' 
        lbl256.AccessibleDescription = "Zeile für Raster 256-tel-Quadrant."
        lbl256.AccessibleName = "Raster 256-tel-Quadrant"
        lbl256.Location = New Point(12, 321)
        lbl256.Name = "lbl256"
        lbl256.Size = New Size(120, 20)
        lbl256.StyleController = LayoutMain
        lbl256.TabIndex = 11
        lbl256.Text = "Raster 256-tel-Quadrant"
        ' 
        ' cboSize256
        ' 
        cboSize256.AccessibleDescription = "Die Symbolgröße für Raster 256-tel-Quadrant."
        cboSize256.AccessibleName = "Größe Raster 256-tel-Quadrant"
        cboSize256.Location = New Point(12, 347)
        cboSize256.Name = "cboSize256"
        cboSize256.Size = New Size(120, 20)
        cboSize256.TabIndex = 12
        ' 
        ' cboColor256
        ' 
        cboColor256.AccessibleDescription = "Die Symbolfarbe für Raster 256-tel-Quadrant."
        cboColor256.AccessibleName = "Farbe Raster 256-tel-Quadrant"
        cboColor256.Location = New Point(12, 373)
        cboColor256.Name = "cboColor256"
        cboColor256.Size = New Size(120, 20)
        cboColor256.TabIndex = 13
        ' 
        ' chkVerlauf256
        ' 
        chkVerlauf256.AccessibleDescription = "Zeichnet die Symbole für Raster 256-tel-Quadrant mit Farbverlauf."
        chkVerlauf256.AccessibleName = "Farbverlauf Raster 256-tel-Quadrant"
        chkVerlauf256.Location = New Point(12, 399)
        chkVerlauf256.Name = "chkVerlauf256"
        chkVerlauf256.Properties.Caption = ""
        chkVerlauf256.Size = New Size(120, 20)
        chkVerlauf256.StyleController = LayoutMain
        chkVerlauf256.TabIndex = 14
        ' 
        ' lbl64
        ' 
        lbl64.AccessibleDescription = "Zeile für Raster 64-tel-Quadrant."
        lbl64.AccessibleName = "Raster 64-tel-Quadrant"
        lbl64.Location = New Point(12, 425)
        lbl64.Name = "lbl64"
        lbl64.Size = New Size(120, 20)
        lbl64.StyleController = LayoutMain
        lbl64.TabIndex = 15
        lbl64.Text = "Raster 64-tel-Quadrant"
        ' 
        ' cboSize64
        ' 
        cboSize64.AccessibleDescription = "Die Symbolgröße für Raster 64-tel-Quadrant."
        cboSize64.AccessibleName = "Größe Raster 64-tel-Quadrant"
        cboSize64.Location = New Point(12, 451)
        cboSize64.Name = "cboSize64"
        cboSize64.Size = New Size(120, 20)
        cboSize64.TabIndex = 16
        ' 
        ' cboColor64
        ' 
        cboColor64.AccessibleDescription = "Die Symbolfarbe für Raster 64-tel-Quadrant."
        cboColor64.AccessibleName = "Farbe Raster 64-tel-Quadrant"
        cboColor64.Location = New Point(12, 477)
        cboColor64.Name = "cboColor64"
        cboColor64.Size = New Size(120, 20)
        cboColor64.TabIndex = 17
        ' 
        ' chkVerlauf64
        ' 
        chkVerlauf64.AccessibleDescription = "Zeichnet die Symbole für Raster 64-tel-Quadrant mit Farbverlauf."
        chkVerlauf64.AccessibleName = "Farbverlauf Raster 64-tel-Quadrant"
        chkVerlauf64.Location = New Point(12, 503)
        chkVerlauf64.Name = "chkVerlauf64"
        chkVerlauf64.Properties.Caption = ""
        chkVerlauf64.Size = New Size(120, 20)
        chkVerlauf64.StyleController = LayoutMain
        chkVerlauf64.TabIndex = 18
        ' 
        ' lbl16
        ' 
        lbl16.AccessibleDescription = "Zeile für Raster 16-tel-Quadrant."
        lbl16.AccessibleName = "Raster 16-tel-Quadrant"
        lbl16.Location = New Point(12, 529)
        lbl16.Name = "lbl16"
        lbl16.Size = New Size(120, 20)
        lbl16.StyleController = LayoutMain
        lbl16.TabIndex = 19
        lbl16.Text = "Raster 16-tel-Quadrant"
        ' 
        ' cboSize16
        ' 
        cboSize16.AccessibleDescription = "Die Symbolgröße für Raster 16-tel-Quadrant."
        cboSize16.AccessibleName = "Größe Raster 16-tel-Quadrant"
        cboSize16.Location = New Point(12, 555)
        cboSize16.Name = "cboSize16"
        cboSize16.Size = New Size(120, 20)
        cboSize16.TabIndex = 20
        ' 
        ' cboColor16
        ' 
        cboColor16.AccessibleDescription = "Die Symbolfarbe für Raster 16-tel-Quadrant."
        cboColor16.AccessibleName = "Farbe Raster 16-tel-Quadrant"
        cboColor16.Location = New Point(12, 581)
        cboColor16.Name = "cboColor16"
        cboColor16.Size = New Size(120, 20)
        cboColor16.TabIndex = 21
        ' 
        ' chkVerlauf16
        ' 
        chkVerlauf16.AccessibleDescription = "Zeichnet die Symbole für Raster 16-tel-Quadrant mit Farbverlauf."
        chkVerlauf16.AccessibleName = "Farbverlauf Raster 16-tel-Quadrant"
        chkVerlauf16.Location = New Point(12, 607)
        chkVerlauf16.Name = "chkVerlauf16"
        chkVerlauf16.Properties.Caption = ""
        chkVerlauf16.Size = New Size(120, 20)
        chkVerlauf16.StyleController = LayoutMain
        chkVerlauf16.TabIndex = 22
        ' 
        ' lbl4
        ' 
        lbl4.AccessibleDescription = "Zeile für Raster 4-tel-Quadrant."
        lbl4.AccessibleName = "Raster 4-tel-Quadrant"
        lbl4.Location = New Point(12, 633)
        lbl4.Name = "lbl4"
        lbl4.Size = New Size(120, 20)
        lbl4.StyleController = LayoutMain
        lbl4.TabIndex = 23
        lbl4.Text = "Raster 4-tel-Quadrant"
        ' 
        ' cboSize4
        ' 
        cboSize4.AccessibleDescription = "Die Symbolgröße für Raster 4-tel-Quadrant."
        cboSize4.AccessibleName = "Größe Raster 4-tel-Quadrant"
        cboSize4.Location = New Point(12, 659)
        cboSize4.Name = "cboSize4"
        cboSize4.Size = New Size(120, 20)
        cboSize4.TabIndex = 24
        ' 
        ' cboColor4
        ' 
        cboColor4.AccessibleDescription = "Die Symbolfarbe für Raster 4-tel-Quadrant."
        cboColor4.AccessibleName = "Farbe Raster 4-tel-Quadrant"
        cboColor4.Location = New Point(12, 685)
        cboColor4.Name = "cboColor4"
        cboColor4.Size = New Size(120, 20)
        cboColor4.TabIndex = 25
        ' 
        ' chkVerlauf4
        ' 
        chkVerlauf4.AccessibleDescription = "Zeichnet die Symbole für Raster 4-tel-Quadrant mit Farbverlauf."
        chkVerlauf4.AccessibleName = "Farbverlauf Raster 4-tel-Quadrant"
        chkVerlauf4.Location = New Point(12, 711)
        chkVerlauf4.Name = "chkVerlauf4"
        chkVerlauf4.Properties.Caption = ""
        chkVerlauf4.Size = New Size(120, 20)
        chkVerlauf4.StyleController = LayoutMain
        chkVerlauf4.TabIndex = 26
        ' 
        ' lbl2
        ' 
        lbl2.AccessibleDescription = "Zeile für Raster Quadrant."
        lbl2.AccessibleName = "Raster Quadrant"
        lbl2.Location = New Point(12, 737)
        lbl2.Name = "lbl2"
        lbl2.Size = New Size(120, 20)
        lbl2.StyleController = LayoutMain
        lbl2.TabIndex = 27
        lbl2.Text = "Raster Quadrant"
        ' 
        ' cboSize2
        ' 
        cboSize2.AccessibleDescription = "Die Symbolgröße für Raster Quadrant."
        cboSize2.AccessibleName = "Größe Raster Quadrant"
        cboSize2.Location = New Point(12, 763)
        cboSize2.Name = "cboSize2"
        cboSize2.Size = New Size(120, 20)
        cboSize2.TabIndex = 28
        ' 
        ' cboColor2
        ' 
        cboColor2.AccessibleDescription = "Die Symbolfarbe für Raster Quadrant."
        cboColor2.AccessibleName = "Farbe Raster Quadrant"
        cboColor2.Location = New Point(12, 789)
        cboColor2.Name = "cboColor2"
        cboColor2.Size = New Size(120, 20)
        cboColor2.TabIndex = 29
        ' 
        ' chkVerlauf2
        ' 
        chkVerlauf2.AccessibleDescription = "Zeichnet die Symbole für Raster Quadrant mit Farbverlauf."
        chkVerlauf2.AccessibleName = "Farbverlauf Raster Quadrant"
        chkVerlauf2.Location = New Point(12, 815)
        chkVerlauf2.Name = "chkVerlauf2"
        chkVerlauf2.Properties.Caption = ""
        chkVerlauf2.Size = New Size(120, 20)
        chkVerlauf2.StyleController = LayoutMain
        chkVerlauf2.TabIndex = 30
        ' 
        ' lbl1
        ' 
        lbl1.AccessibleDescription = "Zeile für Raster Messtischblatt."
        lbl1.AccessibleName = "Raster Messtischblatt"
        lbl1.Location = New Point(12, 841)
        lbl1.Name = "lbl1"
        lbl1.Size = New Size(120, 20)
        lbl1.StyleController = LayoutMain
        lbl1.TabIndex = 31
        lbl1.Text = "Raster Messtischblatt"
        ' 
        ' cboSize1
        ' 
        cboSize1.AccessibleDescription = "Die Symbolgröße für Raster Messtischblatt."
        cboSize1.AccessibleName = "Größe Raster Messtischblatt"
        cboSize1.Location = New Point(12, 867)
        cboSize1.Name = "cboSize1"
        cboSize1.Size = New Size(120, 20)
        cboSize1.TabIndex = 32
        ' 
        ' cboColor1
        ' 
        cboColor1.AccessibleDescription = "Die Symbolfarbe für Raster Messtischblatt."
        cboColor1.AccessibleName = "Farbe Raster Messtischblatt"
        cboColor1.Location = New Point(12, 893)
        cboColor1.Name = "cboColor1"
        cboColor1.Size = New Size(120, 20)
        cboColor1.TabIndex = 33
        ' 
        ' chkVerlauf1
        ' 
        chkVerlauf1.AccessibleDescription = "Zeichnet die Symbole für Raster Messtischblatt mit Farbverlauf."
        chkVerlauf1.AccessibleName = "Farbverlauf Raster Messtischblatt"
        chkVerlauf1.Location = New Point(12, 919)
        chkVerlauf1.Name = "chkVerlauf1"
        chkVerlauf1.Properties.Caption = ""
        chkVerlauf1.Size = New Size(120, 20)
        chkVerlauf1.StyleController = LayoutMain
        chkVerlauf1.TabIndex = 34
        ' 
        ' txtZeitraum1
        ' 
        txtZeitraum1.AccessibleDescription = "Das Jahr, bis zu dem der erste Zeitraum reicht."
        txtZeitraum1.AccessibleName = "1. Zeitraum (bis)"
        txtZeitraum1.Location = New Point(12, 945)
        txtZeitraum1.Name = "txtZeitraum1"
        txtZeitraum1.Size = New Size(120, 20)
        txtZeitraum1.TabIndex = 35
        ' 
        ' txtZeitraum2
        ' 
        txtZeitraum2.AccessibleDescription = "Das Jahr, ab dem der zweite Zeitraum beginnt."
        txtZeitraum2.AccessibleName = "2. Zeitraum (ab)"
        txtZeitraum2.Location = New Point(12, 971)
        txtZeitraum2.Name = "txtZeitraum2"
        txtZeitraum2.Size = New Size(120, 20)
        txtZeitraum2.TabIndex = 36
        ' 
        ' txtZeitraum3
        ' 
        txtZeitraum3.AccessibleDescription = "Das Jahr, ab dem der dritte Zeitraum beginnt."
        txtZeitraum3.AccessibleName = "3. Zeitraum (ab)"
        txtZeitraum3.Location = New Point(12, 997)
        txtZeitraum3.Name = "txtZeitraum3"
        txtZeitraum3.Size = New Size(120, 20)
        txtZeitraum3.TabIndex = 37
        ' 
        ' txtZeitraum4
        ' 
        txtZeitraum4.AccessibleDescription = "Das Jahr, ab dem der vierte Zeitraum beginnt."
        txtZeitraum4.AccessibleName = "4. Zeitraum (ab)"
        txtZeitraum4.Location = New Point(12, 1023)
        txtZeitraum4.Name = "txtZeitraum4"
        txtZeitraum4.Size = New Size(120, 20)
        txtZeitraum4.TabIndex = 38
        ' 
        ' cboColorDiagramm
        ' 
        cboColorDiagramm.AccessibleDescription = "Die Farbe, in der Diagrammsymbole gezeichnet werden."
        cboColorDiagramm.AccessibleName = "Farbe der Diagrammsymbole"
        cboColorDiagramm.Location = New Point(12, 1049)
        cboColorDiagramm.Name = "cboColorDiagramm"
        cboColorDiagramm.Size = New Size(120, 20)
        cboColorDiagramm.TabIndex = 39
        ' 
        ' chkLegende
        ' 
        chkLegende.AccessibleDescription = "Fügt der Zeitraumkarte selbsttätig eine Legende hinzu."
        chkLegende.AccessibleName = "Legende automatisch hinzufügen"
        chkLegende.Location = New Point(12, 1075)
        chkLegende.Name = "chkLegende"
        chkLegende.Properties.Caption = "Legende automatisch &hinzufügen"
        chkLegende.Size = New Size(120, 20)
        chkLegende.StyleController = LayoutMain
        chkLegende.TabIndex = 40
        ' 
        ' lblZeitraumSize
        ' 
        lblZeitraumSize.AccessibleDescription = "Spaltenüberschrift für die Symbolgröße."
        lblZeitraumSize.AccessibleName = "Größe"
        lblZeitraumSize.Location = New Point(12, 1101)
        lblZeitraumSize.Name = "lblZeitraumSize"
        lblZeitraumSize.Size = New Size(120, 20)
        lblZeitraumSize.StyleController = LayoutMain
        lblZeitraumSize.TabIndex = 41
        lblZeitraumSize.Text = "Größe"
        ' 
        ' lblZeitraumColor
        ' 
        lblZeitraumColor.AccessibleDescription = "Spaltenüberschrift für die Symbolfarbe."
        lblZeitraumColor.AccessibleName = "Farbe"
        lblZeitraumColor.Location = New Point(12, 1127)
        lblZeitraumColor.Name = "lblZeitraumColor"
        lblZeitraumColor.Size = New Size(120, 20)
        lblZeitraumColor.StyleController = LayoutMain
        lblZeitraumColor.TabIndex = 42
        lblZeitraumColor.Text = "Farbe"
        ' 
        ' lblZeitraumVerlauf
        ' 
        lblZeitraumVerlauf.AccessibleDescription = "Spaltenüberschrift für den Farbverlauf."
        lblZeitraumVerlauf.AccessibleName = "Farbverlauf"
        lblZeitraumVerlauf.Location = New Point(12, 1153)
        lblZeitraumVerlauf.Name = "lblZeitraumVerlauf"
        lblZeitraumVerlauf.Size = New Size(120, 20)
        lblZeitraumVerlauf.StyleController = LayoutMain
        lblZeitraumVerlauf.TabIndex = 43
        lblZeitraumVerlauf.Text = "Farbverlauf"
        ' 
        ' lblZeitraumEx1
        ' 
        lblZeitraumEx1.AccessibleDescription = "Zeile für 1. Zeitraum."
        lblZeitraumEx1.AccessibleName = "1. Zeitraum"
        lblZeitraumEx1.Location = New Point(12, 1179)
        lblZeitraumEx1.Name = "lblZeitraumEx1"
        lblZeitraumEx1.Size = New Size(120, 20)
        lblZeitraumEx1.StyleController = LayoutMain
        lblZeitraumEx1.TabIndex = 44
        lblZeitraumEx1.Text = "1. Zeitraum"
        ' 
        ' cboSizeZeitraum1
        ' 
        cboSizeZeitraum1.AccessibleDescription = "Die Symbolgröße für 1. Zeitraum."
        cboSizeZeitraum1.AccessibleName = "Größe 1. Zeitraum"
        cboSizeZeitraum1.Location = New Point(12, 1205)
        cboSizeZeitraum1.Name = "cboSizeZeitraum1"
        cboSizeZeitraum1.Size = New Size(120, 20)
        cboSizeZeitraum1.TabIndex = 45
        ' 
        ' cboColorZeitraum1
        ' 
        cboColorZeitraum1.AccessibleDescription = "Die Symbolfarbe für 1. Zeitraum."
        cboColorZeitraum1.AccessibleName = "Farbe 1. Zeitraum"
        cboColorZeitraum1.Location = New Point(12, 1231)
        cboColorZeitraum1.Name = "cboColorZeitraum1"
        cboColorZeitraum1.Size = New Size(120, 20)
        cboColorZeitraum1.TabIndex = 46
        ' 
        ' chkVerlaufZeitraum1
        ' 
        chkVerlaufZeitraum1.AccessibleDescription = "Zeichnet die Symbole für 1. Zeitraum mit Farbverlauf."
        chkVerlaufZeitraum1.AccessibleName = "Farbverlauf 1. Zeitraum"
        chkVerlaufZeitraum1.Location = New Point(12, 1257)
        chkVerlaufZeitraum1.Name = "chkVerlaufZeitraum1"
        chkVerlaufZeitraum1.Properties.Caption = ""
        chkVerlaufZeitraum1.Size = New Size(120, 20)
        chkVerlaufZeitraum1.StyleController = LayoutMain
        chkVerlaufZeitraum1.TabIndex = 47
        ' 
        ' lblZeitraumEx2
        ' 
        lblZeitraumEx2.AccessibleDescription = "Zeile für 2. Zeitraum."
        lblZeitraumEx2.AccessibleName = "2. Zeitraum"
        lblZeitraumEx2.Location = New Point(12, 1283)
        lblZeitraumEx2.Name = "lblZeitraumEx2"
        lblZeitraumEx2.Size = New Size(120, 20)
        lblZeitraumEx2.StyleController = LayoutMain
        lblZeitraumEx2.TabIndex = 48
        lblZeitraumEx2.Text = "2. Zeitraum"
        ' 
        ' cboSizeZeitraum2
        ' 
        cboSizeZeitraum2.AccessibleDescription = "Die Symbolgröße für 2. Zeitraum."
        cboSizeZeitraum2.AccessibleName = "Größe 2. Zeitraum"
        cboSizeZeitraum2.Location = New Point(12, 1309)
        cboSizeZeitraum2.Name = "cboSizeZeitraum2"
        cboSizeZeitraum2.Size = New Size(120, 20)
        cboSizeZeitraum2.TabIndex = 49
        ' 
        ' cboColorZeitraum2
        ' 
        cboColorZeitraum2.AccessibleDescription = "Die Symbolfarbe für 2. Zeitraum."
        cboColorZeitraum2.AccessibleName = "Farbe 2. Zeitraum"
        cboColorZeitraum2.Location = New Point(12, 1335)
        cboColorZeitraum2.Name = "cboColorZeitraum2"
        cboColorZeitraum2.Size = New Size(120, 20)
        cboColorZeitraum2.TabIndex = 50
        ' 
        ' chkVerlaufZeitraum2
        ' 
        chkVerlaufZeitraum2.AccessibleDescription = "Zeichnet die Symbole für 2. Zeitraum mit Farbverlauf."
        chkVerlaufZeitraum2.AccessibleName = "Farbverlauf 2. Zeitraum"
        chkVerlaufZeitraum2.Location = New Point(12, 1361)
        chkVerlaufZeitraum2.Name = "chkVerlaufZeitraum2"
        chkVerlaufZeitraum2.Properties.Caption = ""
        chkVerlaufZeitraum2.Size = New Size(120, 20)
        chkVerlaufZeitraum2.StyleController = LayoutMain
        chkVerlaufZeitraum2.TabIndex = 51
        ' 
        ' lblZeitraumEx3
        ' 
        lblZeitraumEx3.AccessibleDescription = "Zeile für 3. Zeitraum."
        lblZeitraumEx3.AccessibleName = "3. Zeitraum"
        lblZeitraumEx3.Location = New Point(12, 1387)
        lblZeitraumEx3.Name = "lblZeitraumEx3"
        lblZeitraumEx3.Size = New Size(120, 20)
        lblZeitraumEx3.StyleController = LayoutMain
        lblZeitraumEx3.TabIndex = 52
        lblZeitraumEx3.Text = "3. Zeitraum"
        ' 
        ' cboSizeZeitraum3
        ' 
        cboSizeZeitraum3.AccessibleDescription = "Die Symbolgröße für 3. Zeitraum."
        cboSizeZeitraum3.AccessibleName = "Größe 3. Zeitraum"
        cboSizeZeitraum3.Location = New Point(12, 1413)
        cboSizeZeitraum3.Name = "cboSizeZeitraum3"
        cboSizeZeitraum3.Size = New Size(120, 20)
        cboSizeZeitraum3.TabIndex = 53
        ' 
        ' cboColorZeitraum3
        ' 
        cboColorZeitraum3.AccessibleDescription = "Die Symbolfarbe für 3. Zeitraum."
        cboColorZeitraum3.AccessibleName = "Farbe 3. Zeitraum"
        cboColorZeitraum3.Location = New Point(12, 1439)
        cboColorZeitraum3.Name = "cboColorZeitraum3"
        cboColorZeitraum3.Size = New Size(120, 20)
        cboColorZeitraum3.TabIndex = 54
        ' 
        ' chkVerlaufZeitraum3
        ' 
        chkVerlaufZeitraum3.AccessibleDescription = "Zeichnet die Symbole für 3. Zeitraum mit Farbverlauf."
        chkVerlaufZeitraum3.AccessibleName = "Farbverlauf 3. Zeitraum"
        chkVerlaufZeitraum3.Location = New Point(12, 1465)
        chkVerlaufZeitraum3.Name = "chkVerlaufZeitraum3"
        chkVerlaufZeitraum3.Properties.Caption = ""
        chkVerlaufZeitraum3.Size = New Size(120, 20)
        chkVerlaufZeitraum3.StyleController = LayoutMain
        chkVerlaufZeitraum3.TabIndex = 55
        ' 
        ' lblZeitraumEx4
        ' 
        lblZeitraumEx4.AccessibleDescription = "Zeile für 4. Zeitraum."
        lblZeitraumEx4.AccessibleName = "4. Zeitraum"
        lblZeitraumEx4.Location = New Point(12, 1491)
        lblZeitraumEx4.Name = "lblZeitraumEx4"
        lblZeitraumEx4.Size = New Size(120, 20)
        lblZeitraumEx4.StyleController = LayoutMain
        lblZeitraumEx4.TabIndex = 56
        lblZeitraumEx4.Text = "4. Zeitraum"
        ' 
        ' cboSizeZeitraum4
        ' 
        cboSizeZeitraum4.AccessibleDescription = "Die Symbolgröße für 4. Zeitraum."
        cboSizeZeitraum4.AccessibleName = "Größe 4. Zeitraum"
        cboSizeZeitraum4.Location = New Point(12, 1517)
        cboSizeZeitraum4.Name = "cboSizeZeitraum4"
        cboSizeZeitraum4.Size = New Size(120, 20)
        cboSizeZeitraum4.TabIndex = 57
        ' 
        ' cboColorZeitraum4
        ' 
        cboColorZeitraum4.AccessibleDescription = "Die Symbolfarbe für 4. Zeitraum."
        cboColorZeitraum4.AccessibleName = "Farbe 4. Zeitraum"
        cboColorZeitraum4.Location = New Point(12, 1543)
        cboColorZeitraum4.Name = "cboColorZeitraum4"
        cboColorZeitraum4.Size = New Size(120, 20)
        cboColorZeitraum4.TabIndex = 58
        ' 
        ' chkVerlaufZeitraum4
        ' 
        chkVerlaufZeitraum4.AccessibleDescription = "Zeichnet die Symbole für 4. Zeitraum mit Farbverlauf."
        chkVerlaufZeitraum4.AccessibleName = "Farbverlauf 4. Zeitraum"
        chkVerlaufZeitraum4.Location = New Point(12, 1569)
        chkVerlaufZeitraum4.Name = "chkVerlaufZeitraum4"
        chkVerlaufZeitraum4.Properties.Caption = ""
        chkVerlaufZeitraum4.Size = New Size(120, 20)
        chkVerlaufZeitraum4.StyleController = LayoutMain
        chkVerlaufZeitraum4.TabIndex = 59
        ' 
        ' lblZeitraumEx5
        ' 
        lblZeitraumEx5.AccessibleDescription = "Zeile für Beobachtungen ohne Datum."
        lblZeitraumEx5.AccessibleName = "Beobachtungen ohne Datum"
        lblZeitraumEx5.Location = New Point(12, 1595)
        lblZeitraumEx5.Name = "lblZeitraumEx5"
        lblZeitraumEx5.Size = New Size(120, 20)
        lblZeitraumEx5.StyleController = LayoutMain
        lblZeitraumEx5.TabIndex = 60
        lblZeitraumEx5.Text = "Beobachtungen ohne Datum"
        ' 
        ' cboSizeZeitraum0
        ' 
        cboSizeZeitraum0.AccessibleDescription = "Die Symbolgröße für Beobachtungen ohne Datum."
        cboSizeZeitraum0.AccessibleName = "Größe Beobachtungen ohne Datum"
        cboSizeZeitraum0.Location = New Point(12, 1621)
        cboSizeZeitraum0.Name = "cboSizeZeitraum0"
        cboSizeZeitraum0.Size = New Size(120, 20)
        cboSizeZeitraum0.TabIndex = 61
        ' 
        ' cboColorZeitraum0
        ' 
        cboColorZeitraum0.AccessibleDescription = "Die Symbolfarbe für Beobachtungen ohne Datum."
        cboColorZeitraum0.AccessibleName = "Farbe Beobachtungen ohne Datum"
        cboColorZeitraum0.Location = New Point(12, 1647)
        cboColorZeitraum0.Name = "cboColorZeitraum0"
        cboColorZeitraum0.Size = New Size(120, 20)
        cboColorZeitraum0.TabIndex = 62
        ' 
        ' chkVerlaufZeitraum0
        ' 
        chkVerlaufZeitraum0.AccessibleDescription = "Zeichnet die Symbole für Beobachtungen ohne Datum mit Farbverlauf."
        chkVerlaufZeitraum0.AccessibleName = "Farbverlauf Beobachtungen ohne Datum"
        chkVerlaufZeitraum0.Location = New Point(12, 1673)
        chkVerlaufZeitraum0.Name = "chkVerlaufZeitraum0"
        chkVerlaufZeitraum0.Properties.Caption = ""
        chkVerlaufZeitraum0.Size = New Size(120, 20)
        chkVerlaufZeitraum0.StyleController = LayoutMain
        chkVerlaufZeitraum0.TabIndex = 63
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New BaseLayoutItem() {grpKarte, grpSymbole, grpZeitraeume, grpZeitraumsymbole, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(560, 420)
        Root.TextVisible = False
        ' 
        ' grpKarte
        ' 
        grpKarte.EnableIndentsWithoutBorders = DefaultBoolean.True
        grpKarte.Items.AddRange(New BaseLayoutItem() {itemHinweisHome, itemKartenbeschriftung, itemColorTKGitter, itemLineSize})
        grpKarte.Location = New Point(0, 0)
        grpKarte.Name = "grpKarte"
        grpKarte.Size = New Size(560, 127)
        grpKarte.Text = "Kartenansicht"
        ' 
        ' grpSymbole
        ' 
        grpSymbole.EnableIndentsWithoutBorders = DefaultBoolean.True
        grpSymbole.LayoutMode = LayoutMode.Table
        grpSymbole.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New ColumnDefinition() {New ColumnDefinition() With {.SizeType = SizeType.AutoSize}, New ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 40}, New ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 60}, New ColumnDefinition() With {.SizeType = SizeType.AutoSize}})
        grpSymbole.OptionsTableLayoutGroup.RowDefinitions.AddRange(New RowDefinition() {New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}})
        grpSymbole.Items.AddRange(New BaseLayoutItem() {itemKopfSize, itemKopfColor, itemKopfVerlauf, itemLbl0, itemSize0, itemColor0, itemVerlauf0, itemLbl256, itemSize256, itemColor256, itemVerlauf256, itemLbl64, itemSize64, itemColor64, itemVerlauf64, itemLbl16, itemSize16, itemColor16, itemVerlauf16, itemLbl4, itemSize4, itemColor4, itemVerlauf4, itemLbl2, itemSize2, itemColor2, itemVerlauf2, itemLbl1, itemSize1, itemColor1, itemVerlauf1})
        grpSymbole.Location = New Point(0, 127)
        grpSymbole.Name = "grpSymbole"
        grpSymbole.Size = New Size(560, 231)
        grpSymbole.Text = "Farbe und Größe der Fundpunktsymbole"
        ' 
        ' grpZeitraeume
        ' 
        grpZeitraeume.EnableIndentsWithoutBorders = DefaultBoolean.True
        grpZeitraeume.Items.AddRange(New BaseLayoutItem() {itemZeitraum1, itemZeitraum2, itemZeitraum3, itemZeitraum4, itemColorDiagramm, itemLegende})
        grpZeitraeume.Location = New Point(0, 358)
        grpZeitraeume.Name = "grpZeitraeume"
        grpZeitraeume.Size = New Size(560, 179)
        grpZeitraeume.Text = "Zeitraumkarten: Konfiguration der Zeiträume und Diagrammsymbole"
        ' 
        ' grpZeitraumsymbole
        ' 
        grpZeitraumsymbole.EnableIndentsWithoutBorders = DefaultBoolean.True
        grpZeitraumsymbole.LayoutMode = LayoutMode.Table
        grpZeitraumsymbole.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New ColumnDefinition() {New ColumnDefinition() With {.SizeType = SizeType.AutoSize}, New ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 40}, New ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 60}, New ColumnDefinition() With {.SizeType = SizeType.AutoSize}})
        grpZeitraumsymbole.OptionsTableLayoutGroup.RowDefinitions.AddRange(New RowDefinition() {New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}, New RowDefinition() With {.SizeType = SizeType.AutoSize}})
        grpZeitraumsymbole.Items.AddRange(New BaseLayoutItem() {itemKopfZeitraumSize, itemKopfZeitraumColor, itemKopfZeitraumVerlauf, itemlblZeitraumEx1, itemSizeZeitraum1, itemColorZeitraum1, itemVerlaufZeitraum1, itemlblZeitraumEx2, itemSizeZeitraum2, itemColorZeitraum2, itemVerlaufZeitraum2, itemlblZeitraumEx3, itemSizeZeitraum3, itemColorZeitraum3, itemVerlaufZeitraum3, itemlblZeitraumEx4, itemSizeZeitraum4, itemColorZeitraum4, itemVerlaufZeitraum4, itemlblZeitraumEx5, itemSizeZeitraum0, itemColorZeitraum0, itemVerlaufZeitraum0})
        grpZeitraumsymbole.Location = New Point(0, 537)
        grpZeitraumsymbole.Name = "grpZeitraumsymbole"
        grpZeitraumsymbole.Size = New Size(560, 179)
        grpZeitraumsymbole.Text = "Zeitraumkarten: Konfiguration der Punktsymbole"
        ' 
        ' itemHinweisHome
        ' 
        itemHinweisHome.Control = lblHinweisHome
        itemHinweisHome.Location = New Point(0, 0)
        itemHinweisHome.Name = "itemHinweisHome"
        itemHinweisHome.Size = New Size(135, 26)
        itemHinweisHome.TextVisible = False
        ' 
        ' itemKartenbeschriftung
        ' 
        itemKartenbeschriftung.Control = chkKartenbeschriftung
        itemKartenbeschriftung.Location = New Point(0, 26)
        itemKartenbeschriftung.Name = "itemKartenbeschriftung"
        itemKartenbeschriftung.Size = New Size(135, 26)
        itemKartenbeschriftung.TextVisible = False
        ' 
        ' itemColorTKGitter
        ' 
        itemColorTKGitter.Control = cboColorTKGitter
        itemColorTKGitter.Location = New Point(0, 52)
        itemColorTKGitter.Name = "itemColorTKGitter"
        itemColorTKGitter.Size = New Size(135, 26)
        itemColorTKGitter.Text = "&Farbe des TK25-Gitters"
        ' 
        ' itemLineSize
        ' 
        itemLineSize.Control = cboLineSize
        itemLineSize.Location = New Point(0, 78)
        itemLineSize.Name = "itemLineSize"
        itemLineSize.Size = New Size(135, 26)
        itemLineSize.Text = "&Linienstärke des TK25-Gitters"
        ' 
        ' itemKopfSize
        ' 
        itemKopfSize.Control = lblSize
        itemKopfSize.Location = New Point(0, 0)
        itemKopfSize.Name = "itemKopfSize"
        itemKopfSize.OptionsTableLayoutItem.ColumnIndex = 1
        itemKopfSize.OptionsTableLayoutItem.RowIndex = 0
        itemKopfSize.Size = New Size(135, 26)
        itemKopfSize.TextVisible = False
        ' 
        ' itemKopfColor
        ' 
        itemKopfColor.Control = lblColor
        itemKopfColor.Location = New Point(0, 0)
        itemKopfColor.Name = "itemKopfColor"
        itemKopfColor.OptionsTableLayoutItem.ColumnIndex = 2
        itemKopfColor.OptionsTableLayoutItem.RowIndex = 0
        itemKopfColor.Size = New Size(135, 26)
        itemKopfColor.TextVisible = False
        ' 
        ' itemKopfVerlauf
        ' 
        itemKopfVerlauf.Control = lblVerlauf
        itemKopfVerlauf.Location = New Point(0, 0)
        itemKopfVerlauf.Name = "itemKopfVerlauf"
        itemKopfVerlauf.OptionsTableLayoutItem.ColumnIndex = 3
        itemKopfVerlauf.OptionsTableLayoutItem.RowIndex = 0
        itemKopfVerlauf.Size = New Size(135, 26)
        itemKopfVerlauf.TextVisible = False
        ' 
        ' itemLbl0
        ' 
        itemLbl0.Control = lbl0
        itemLbl0.Location = New Point(0, 26)
        itemLbl0.Name = "itemLbl0"
        itemLbl0.OptionsTableLayoutItem.ColumnIndex = 0
        itemLbl0.OptionsTableLayoutItem.RowIndex = 1
        itemLbl0.Size = New Size(135, 26)
        itemLbl0.TextVisible = False
        ' 
        ' itemSize0
        ' 
        itemSize0.Control = cboSize0
        itemSize0.Location = New Point(0, 26)
        itemSize0.Name = "itemSize0"
        itemSize0.OptionsTableLayoutItem.ColumnIndex = 1
        itemSize0.OptionsTableLayoutItem.RowIndex = 1
        itemSize0.Size = New Size(135, 26)
        itemSize0.TextVisible = False
        ' 
        ' itemColor0
        ' 
        itemColor0.Control = cboColor0
        itemColor0.Location = New Point(0, 26)
        itemColor0.Name = "itemColor0"
        itemColor0.OptionsTableLayoutItem.ColumnIndex = 2
        itemColor0.OptionsTableLayoutItem.RowIndex = 1
        itemColor0.Size = New Size(135, 26)
        itemColor0.TextVisible = False
        ' 
        ' itemVerlauf0
        ' 
        itemVerlauf0.Control = chkVerlauf0
        itemVerlauf0.Location = New Point(0, 26)
        itemVerlauf0.Name = "itemVerlauf0"
        itemVerlauf0.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlauf0.OptionsTableLayoutItem.RowIndex = 1
        itemVerlauf0.Size = New Size(135, 26)
        itemVerlauf0.TextVisible = False
        ' 
        ' itemLbl256
        ' 
        itemLbl256.Control = lbl256
        itemLbl256.Location = New Point(0, 52)
        itemLbl256.Name = "itemLbl256"
        itemLbl256.OptionsTableLayoutItem.ColumnIndex = 0
        itemLbl256.OptionsTableLayoutItem.RowIndex = 2
        itemLbl256.Size = New Size(135, 26)
        itemLbl256.TextVisible = False
        ' 
        ' itemSize256
        ' 
        itemSize256.Control = cboSize256
        itemSize256.Location = New Point(0, 52)
        itemSize256.Name = "itemSize256"
        itemSize256.OptionsTableLayoutItem.ColumnIndex = 1
        itemSize256.OptionsTableLayoutItem.RowIndex = 2
        itemSize256.Size = New Size(135, 26)
        itemSize256.TextVisible = False
        ' 
        ' itemColor256
        ' 
        itemColor256.Control = cboColor256
        itemColor256.Location = New Point(0, 52)
        itemColor256.Name = "itemColor256"
        itemColor256.OptionsTableLayoutItem.ColumnIndex = 2
        itemColor256.OptionsTableLayoutItem.RowIndex = 2
        itemColor256.Size = New Size(135, 26)
        itemColor256.TextVisible = False
        ' 
        ' itemVerlauf256
        ' 
        itemVerlauf256.Control = chkVerlauf256
        itemVerlauf256.Location = New Point(0, 52)
        itemVerlauf256.Name = "itemVerlauf256"
        itemVerlauf256.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlauf256.OptionsTableLayoutItem.RowIndex = 2
        itemVerlauf256.Size = New Size(135, 26)
        itemVerlauf256.TextVisible = False
        ' 
        ' itemLbl64
        ' 
        itemLbl64.Control = lbl64
        itemLbl64.Location = New Point(0, 78)
        itemLbl64.Name = "itemLbl64"
        itemLbl64.OptionsTableLayoutItem.ColumnIndex = 0
        itemLbl64.OptionsTableLayoutItem.RowIndex = 3
        itemLbl64.Size = New Size(135, 26)
        itemLbl64.TextVisible = False
        ' 
        ' itemSize64
        ' 
        itemSize64.Control = cboSize64
        itemSize64.Location = New Point(0, 78)
        itemSize64.Name = "itemSize64"
        itemSize64.OptionsTableLayoutItem.ColumnIndex = 1
        itemSize64.OptionsTableLayoutItem.RowIndex = 3
        itemSize64.Size = New Size(135, 26)
        itemSize64.TextVisible = False
        ' 
        ' itemColor64
        ' 
        itemColor64.Control = cboColor64
        itemColor64.Location = New Point(0, 78)
        itemColor64.Name = "itemColor64"
        itemColor64.OptionsTableLayoutItem.ColumnIndex = 2
        itemColor64.OptionsTableLayoutItem.RowIndex = 3
        itemColor64.Size = New Size(135, 26)
        itemColor64.TextVisible = False
        ' 
        ' itemVerlauf64
        ' 
        itemVerlauf64.Control = chkVerlauf64
        itemVerlauf64.Location = New Point(0, 78)
        itemVerlauf64.Name = "itemVerlauf64"
        itemVerlauf64.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlauf64.OptionsTableLayoutItem.RowIndex = 3
        itemVerlauf64.Size = New Size(135, 26)
        itemVerlauf64.TextVisible = False
        ' 
        ' itemLbl16
        ' 
        itemLbl16.Control = lbl16
        itemLbl16.Location = New Point(0, 104)
        itemLbl16.Name = "itemLbl16"
        itemLbl16.OptionsTableLayoutItem.ColumnIndex = 0
        itemLbl16.OptionsTableLayoutItem.RowIndex = 4
        itemLbl16.Size = New Size(135, 26)
        itemLbl16.TextVisible = False
        ' 
        ' itemSize16
        ' 
        itemSize16.Control = cboSize16
        itemSize16.Location = New Point(0, 104)
        itemSize16.Name = "itemSize16"
        itemSize16.OptionsTableLayoutItem.ColumnIndex = 1
        itemSize16.OptionsTableLayoutItem.RowIndex = 4
        itemSize16.Size = New Size(135, 26)
        itemSize16.TextVisible = False
        ' 
        ' itemColor16
        ' 
        itemColor16.Control = cboColor16
        itemColor16.Location = New Point(0, 104)
        itemColor16.Name = "itemColor16"
        itemColor16.OptionsTableLayoutItem.ColumnIndex = 2
        itemColor16.OptionsTableLayoutItem.RowIndex = 4
        itemColor16.Size = New Size(135, 26)
        itemColor16.TextVisible = False
        ' 
        ' itemVerlauf16
        ' 
        itemVerlauf16.Control = chkVerlauf16
        itemVerlauf16.Location = New Point(0, 104)
        itemVerlauf16.Name = "itemVerlauf16"
        itemVerlauf16.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlauf16.OptionsTableLayoutItem.RowIndex = 4
        itemVerlauf16.Size = New Size(135, 26)
        itemVerlauf16.TextVisible = False
        ' 
        ' itemLbl4
        ' 
        itemLbl4.Control = lbl4
        itemLbl4.Location = New Point(0, 130)
        itemLbl4.Name = "itemLbl4"
        itemLbl4.OptionsTableLayoutItem.ColumnIndex = 0
        itemLbl4.OptionsTableLayoutItem.RowIndex = 5
        itemLbl4.Size = New Size(135, 26)
        itemLbl4.TextVisible = False
        ' 
        ' itemSize4
        ' 
        itemSize4.Control = cboSize4
        itemSize4.Location = New Point(0, 130)
        itemSize4.Name = "itemSize4"
        itemSize4.OptionsTableLayoutItem.ColumnIndex = 1
        itemSize4.OptionsTableLayoutItem.RowIndex = 5
        itemSize4.Size = New Size(135, 26)
        itemSize4.TextVisible = False
        ' 
        ' itemColor4
        ' 
        itemColor4.Control = cboColor4
        itemColor4.Location = New Point(0, 130)
        itemColor4.Name = "itemColor4"
        itemColor4.OptionsTableLayoutItem.ColumnIndex = 2
        itemColor4.OptionsTableLayoutItem.RowIndex = 5
        itemColor4.Size = New Size(135, 26)
        itemColor4.TextVisible = False
        ' 
        ' itemVerlauf4
        ' 
        itemVerlauf4.Control = chkVerlauf4
        itemVerlauf4.Location = New Point(0, 130)
        itemVerlauf4.Name = "itemVerlauf4"
        itemVerlauf4.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlauf4.OptionsTableLayoutItem.RowIndex = 5
        itemVerlauf4.Size = New Size(135, 26)
        itemVerlauf4.TextVisible = False
        ' 
        ' itemLbl2
        ' 
        itemLbl2.Control = lbl2
        itemLbl2.Location = New Point(0, 156)
        itemLbl2.Name = "itemLbl2"
        itemLbl2.OptionsTableLayoutItem.ColumnIndex = 0
        itemLbl2.OptionsTableLayoutItem.RowIndex = 6
        itemLbl2.Size = New Size(135, 26)
        itemLbl2.TextVisible = False
        ' 
        ' itemSize2
        ' 
        itemSize2.Control = cboSize2
        itemSize2.Location = New Point(0, 156)
        itemSize2.Name = "itemSize2"
        itemSize2.OptionsTableLayoutItem.ColumnIndex = 1
        itemSize2.OptionsTableLayoutItem.RowIndex = 6
        itemSize2.Size = New Size(135, 26)
        itemSize2.TextVisible = False
        ' 
        ' itemColor2
        ' 
        itemColor2.Control = cboColor2
        itemColor2.Location = New Point(0, 156)
        itemColor2.Name = "itemColor2"
        itemColor2.OptionsTableLayoutItem.ColumnIndex = 2
        itemColor2.OptionsTableLayoutItem.RowIndex = 6
        itemColor2.Size = New Size(135, 26)
        itemColor2.TextVisible = False
        ' 
        ' itemVerlauf2
        ' 
        itemVerlauf2.Control = chkVerlauf2
        itemVerlauf2.Location = New Point(0, 156)
        itemVerlauf2.Name = "itemVerlauf2"
        itemVerlauf2.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlauf2.OptionsTableLayoutItem.RowIndex = 6
        itemVerlauf2.Size = New Size(135, 26)
        itemVerlauf2.TextVisible = False
        ' 
        ' itemLbl1
        ' 
        itemLbl1.Control = lbl1
        itemLbl1.Location = New Point(0, 182)
        itemLbl1.Name = "itemLbl1"
        itemLbl1.OptionsTableLayoutItem.ColumnIndex = 0
        itemLbl1.OptionsTableLayoutItem.RowIndex = 7
        itemLbl1.Size = New Size(135, 26)
        itemLbl1.TextVisible = False
        ' 
        ' itemSize1
        ' 
        itemSize1.Control = cboSize1
        itemSize1.Location = New Point(0, 182)
        itemSize1.Name = "itemSize1"
        itemSize1.OptionsTableLayoutItem.ColumnIndex = 1
        itemSize1.OptionsTableLayoutItem.RowIndex = 7
        itemSize1.Size = New Size(135, 26)
        itemSize1.TextVisible = False
        ' 
        ' itemColor1
        ' 
        itemColor1.Control = cboColor1
        itemColor1.Location = New Point(0, 182)
        itemColor1.Name = "itemColor1"
        itemColor1.OptionsTableLayoutItem.ColumnIndex = 2
        itemColor1.OptionsTableLayoutItem.RowIndex = 7
        itemColor1.Size = New Size(135, 26)
        itemColor1.TextVisible = False
        ' 
        ' itemVerlauf1
        ' 
        itemVerlauf1.Control = chkVerlauf1
        itemVerlauf1.Location = New Point(0, 182)
        itemVerlauf1.Name = "itemVerlauf1"
        itemVerlauf1.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlauf1.OptionsTableLayoutItem.RowIndex = 7
        itemVerlauf1.Size = New Size(135, 26)
        itemVerlauf1.TextVisible = False
        ' 
        ' itemZeitraum1
        ' 
        itemZeitraum1.Control = txtZeitraum1
        itemZeitraum1.Location = New Point(0, 0)
        itemZeitraum1.Name = "itemZeitraum1"
        itemZeitraum1.Size = New Size(135, 26)
        itemZeitraum1.Text = "1. Zeitraum (bis)"
        ' 
        ' itemZeitraum2
        ' 
        itemZeitraum2.Control = txtZeitraum2
        itemZeitraum2.Location = New Point(0, 26)
        itemZeitraum2.Name = "itemZeitraum2"
        itemZeitraum2.Size = New Size(135, 26)
        itemZeitraum2.Text = "2. Zeitraum (ab)"
        ' 
        ' itemZeitraum3
        ' 
        itemZeitraum3.Control = txtZeitraum3
        itemZeitraum3.Location = New Point(0, 52)
        itemZeitraum3.Name = "itemZeitraum3"
        itemZeitraum3.Size = New Size(135, 26)
        itemZeitraum3.Text = "3. Zeitraum (ab)"
        ' 
        ' itemZeitraum4
        ' 
        itemZeitraum4.Control = txtZeitraum4
        itemZeitraum4.Location = New Point(0, 78)
        itemZeitraum4.Name = "itemZeitraum4"
        itemZeitraum4.Size = New Size(135, 26)
        itemZeitraum4.Text = "4. Zeitraum (ab)"
        ' 
        ' itemColorDiagramm
        ' 
        itemColorDiagramm.Control = cboColorDiagramm
        itemColorDiagramm.Location = New Point(0, 104)
        itemColorDiagramm.Name = "itemColorDiagramm"
        itemColorDiagramm.Size = New Size(135, 26)
        itemColorDiagramm.Text = "Far&be der Diagrammsymbole"
        ' 
        ' itemLegende
        ' 
        itemLegende.Control = chkLegende
        itemLegende.Location = New Point(0, 130)
        itemLegende.Name = "itemLegende"
        itemLegende.Size = New Size(135, 26)
        itemLegende.TextVisible = False
        ' 
        ' itemKopfZeitraumSize
        ' 
        itemKopfZeitraumSize.Control = lblZeitraumSize
        itemKopfZeitraumSize.Location = New Point(0, 0)
        itemKopfZeitraumSize.Name = "itemKopfZeitraumSize"
        itemKopfZeitraumSize.OptionsTableLayoutItem.ColumnIndex = 1
        itemKopfZeitraumSize.OptionsTableLayoutItem.RowIndex = 0
        itemKopfZeitraumSize.Size = New Size(135, 26)
        itemKopfZeitraumSize.TextVisible = False
        ' 
        ' itemKopfZeitraumColor
        ' 
        itemKopfZeitraumColor.Control = lblZeitraumColor
        itemKopfZeitraumColor.Location = New Point(0, 0)
        itemKopfZeitraumColor.Name = "itemKopfZeitraumColor"
        itemKopfZeitraumColor.OptionsTableLayoutItem.ColumnIndex = 2
        itemKopfZeitraumColor.OptionsTableLayoutItem.RowIndex = 0
        itemKopfZeitraumColor.Size = New Size(135, 26)
        itemKopfZeitraumColor.TextVisible = False
        ' 
        ' itemKopfZeitraumVerlauf
        ' 
        itemKopfZeitraumVerlauf.Control = lblZeitraumVerlauf
        itemKopfZeitraumVerlauf.Location = New Point(0, 0)
        itemKopfZeitraumVerlauf.Name = "itemKopfZeitraumVerlauf"
        itemKopfZeitraumVerlauf.OptionsTableLayoutItem.ColumnIndex = 3
        itemKopfZeitraumVerlauf.OptionsTableLayoutItem.RowIndex = 0
        itemKopfZeitraumVerlauf.Size = New Size(135, 26)
        itemKopfZeitraumVerlauf.TextVisible = False
        ' 
        ' itemlblZeitraumEx1
        ' 
        itemlblZeitraumEx1.Control = lblZeitraumEx1
        itemlblZeitraumEx1.Location = New Point(0, 26)
        itemlblZeitraumEx1.Name = "itemlblZeitraumEx1"
        itemlblZeitraumEx1.OptionsTableLayoutItem.ColumnIndex = 0
        itemlblZeitraumEx1.OptionsTableLayoutItem.RowIndex = 1
        itemlblZeitraumEx1.Size = New Size(135, 26)
        itemlblZeitraumEx1.TextVisible = False
        ' 
        ' itemSizeZeitraum1
        ' 
        itemSizeZeitraum1.Control = cboSizeZeitraum1
        itemSizeZeitraum1.Location = New Point(0, 26)
        itemSizeZeitraum1.Name = "itemSizeZeitraum1"
        itemSizeZeitraum1.OptionsTableLayoutItem.ColumnIndex = 1
        itemSizeZeitraum1.OptionsTableLayoutItem.RowIndex = 1
        itemSizeZeitraum1.Size = New Size(135, 26)
        itemSizeZeitraum1.TextVisible = False
        ' 
        ' itemColorZeitraum1
        ' 
        itemColorZeitraum1.Control = cboColorZeitraum1
        itemColorZeitraum1.Location = New Point(0, 26)
        itemColorZeitraum1.Name = "itemColorZeitraum1"
        itemColorZeitraum1.OptionsTableLayoutItem.ColumnIndex = 2
        itemColorZeitraum1.OptionsTableLayoutItem.RowIndex = 1
        itemColorZeitraum1.Size = New Size(135, 26)
        itemColorZeitraum1.TextVisible = False
        ' 
        ' itemVerlaufZeitraum1
        ' 
        itemVerlaufZeitraum1.Control = chkVerlaufZeitraum1
        itemVerlaufZeitraum1.Location = New Point(0, 26)
        itemVerlaufZeitraum1.Name = "itemVerlaufZeitraum1"
        itemVerlaufZeitraum1.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlaufZeitraum1.OptionsTableLayoutItem.RowIndex = 1
        itemVerlaufZeitraum1.Size = New Size(135, 26)
        itemVerlaufZeitraum1.TextVisible = False
        ' 
        ' itemlblZeitraumEx2
        ' 
        itemlblZeitraumEx2.Control = lblZeitraumEx2
        itemlblZeitraumEx2.Location = New Point(0, 52)
        itemlblZeitraumEx2.Name = "itemlblZeitraumEx2"
        itemlblZeitraumEx2.OptionsTableLayoutItem.ColumnIndex = 0
        itemlblZeitraumEx2.OptionsTableLayoutItem.RowIndex = 2
        itemlblZeitraumEx2.Size = New Size(135, 26)
        itemlblZeitraumEx2.TextVisible = False
        ' 
        ' itemSizeZeitraum2
        ' 
        itemSizeZeitraum2.Control = cboSizeZeitraum2
        itemSizeZeitraum2.Location = New Point(0, 52)
        itemSizeZeitraum2.Name = "itemSizeZeitraum2"
        itemSizeZeitraum2.OptionsTableLayoutItem.ColumnIndex = 1
        itemSizeZeitraum2.OptionsTableLayoutItem.RowIndex = 2
        itemSizeZeitraum2.Size = New Size(135, 26)
        itemSizeZeitraum2.TextVisible = False
        ' 
        ' itemColorZeitraum2
        ' 
        itemColorZeitraum2.Control = cboColorZeitraum2
        itemColorZeitraum2.Location = New Point(0, 52)
        itemColorZeitraum2.Name = "itemColorZeitraum2"
        itemColorZeitraum2.OptionsTableLayoutItem.ColumnIndex = 2
        itemColorZeitraum2.OptionsTableLayoutItem.RowIndex = 2
        itemColorZeitraum2.Size = New Size(135, 26)
        itemColorZeitraum2.TextVisible = False
        ' 
        ' itemVerlaufZeitraum2
        ' 
        itemVerlaufZeitraum2.Control = chkVerlaufZeitraum2
        itemVerlaufZeitraum2.Location = New Point(0, 52)
        itemVerlaufZeitraum2.Name = "itemVerlaufZeitraum2"
        itemVerlaufZeitraum2.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlaufZeitraum2.OptionsTableLayoutItem.RowIndex = 2
        itemVerlaufZeitraum2.Size = New Size(135, 26)
        itemVerlaufZeitraum2.TextVisible = False
        ' 
        ' itemlblZeitraumEx3
        ' 
        itemlblZeitraumEx3.Control = lblZeitraumEx3
        itemlblZeitraumEx3.Location = New Point(0, 78)
        itemlblZeitraumEx3.Name = "itemlblZeitraumEx3"
        itemlblZeitraumEx3.OptionsTableLayoutItem.ColumnIndex = 0
        itemlblZeitraumEx3.OptionsTableLayoutItem.RowIndex = 3
        itemlblZeitraumEx3.Size = New Size(135, 26)
        itemlblZeitraumEx3.TextVisible = False
        ' 
        ' itemSizeZeitraum3
        ' 
        itemSizeZeitraum3.Control = cboSizeZeitraum3
        itemSizeZeitraum3.Location = New Point(0, 78)
        itemSizeZeitraum3.Name = "itemSizeZeitraum3"
        itemSizeZeitraum3.OptionsTableLayoutItem.ColumnIndex = 1
        itemSizeZeitraum3.OptionsTableLayoutItem.RowIndex = 3
        itemSizeZeitraum3.Size = New Size(135, 26)
        itemSizeZeitraum3.TextVisible = False
        ' 
        ' itemColorZeitraum3
        ' 
        itemColorZeitraum3.Control = cboColorZeitraum3
        itemColorZeitraum3.Location = New Point(0, 78)
        itemColorZeitraum3.Name = "itemColorZeitraum3"
        itemColorZeitraum3.OptionsTableLayoutItem.ColumnIndex = 2
        itemColorZeitraum3.OptionsTableLayoutItem.RowIndex = 3
        itemColorZeitraum3.Size = New Size(135, 26)
        itemColorZeitraum3.TextVisible = False
        ' 
        ' itemVerlaufZeitraum3
        ' 
        itemVerlaufZeitraum3.Control = chkVerlaufZeitraum3
        itemVerlaufZeitraum3.Location = New Point(0, 78)
        itemVerlaufZeitraum3.Name = "itemVerlaufZeitraum3"
        itemVerlaufZeitraum3.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlaufZeitraum3.OptionsTableLayoutItem.RowIndex = 3
        itemVerlaufZeitraum3.Size = New Size(135, 26)
        itemVerlaufZeitraum3.TextVisible = False
        ' 
        ' itemlblZeitraumEx4
        ' 
        itemlblZeitraumEx4.Control = lblZeitraumEx4
        itemlblZeitraumEx4.Location = New Point(0, 104)
        itemlblZeitraumEx4.Name = "itemlblZeitraumEx4"
        itemlblZeitraumEx4.OptionsTableLayoutItem.ColumnIndex = 0
        itemlblZeitraumEx4.OptionsTableLayoutItem.RowIndex = 4
        itemlblZeitraumEx4.Size = New Size(135, 26)
        itemlblZeitraumEx4.TextVisible = False
        ' 
        ' itemSizeZeitraum4
        ' 
        itemSizeZeitraum4.Control = cboSizeZeitraum4
        itemSizeZeitraum4.Location = New Point(0, 104)
        itemSizeZeitraum4.Name = "itemSizeZeitraum4"
        itemSizeZeitraum4.OptionsTableLayoutItem.ColumnIndex = 1
        itemSizeZeitraum4.OptionsTableLayoutItem.RowIndex = 4
        itemSizeZeitraum4.Size = New Size(135, 26)
        itemSizeZeitraum4.TextVisible = False
        ' 
        ' itemColorZeitraum4
        ' 
        itemColorZeitraum4.Control = cboColorZeitraum4
        itemColorZeitraum4.Location = New Point(0, 104)
        itemColorZeitraum4.Name = "itemColorZeitraum4"
        itemColorZeitraum4.OptionsTableLayoutItem.ColumnIndex = 2
        itemColorZeitraum4.OptionsTableLayoutItem.RowIndex = 4
        itemColorZeitraum4.Size = New Size(135, 26)
        itemColorZeitraum4.TextVisible = False
        ' 
        ' itemVerlaufZeitraum4
        ' 
        itemVerlaufZeitraum4.Control = chkVerlaufZeitraum4
        itemVerlaufZeitraum4.Location = New Point(0, 104)
        itemVerlaufZeitraum4.Name = "itemVerlaufZeitraum4"
        itemVerlaufZeitraum4.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlaufZeitraum4.OptionsTableLayoutItem.RowIndex = 4
        itemVerlaufZeitraum4.Size = New Size(135, 26)
        itemVerlaufZeitraum4.TextVisible = False
        ' 
        ' itemlblZeitraumEx5
        ' 
        itemlblZeitraumEx5.Control = lblZeitraumEx5
        itemlblZeitraumEx5.Location = New Point(0, 130)
        itemlblZeitraumEx5.Name = "itemlblZeitraumEx5"
        itemlblZeitraumEx5.OptionsTableLayoutItem.ColumnIndex = 0
        itemlblZeitraumEx5.OptionsTableLayoutItem.RowIndex = 5
        itemlblZeitraumEx5.Size = New Size(135, 26)
        itemlblZeitraumEx5.TextVisible = False
        ' 
        ' itemSizeZeitraum0
        ' 
        itemSizeZeitraum0.Control = cboSizeZeitraum0
        itemSizeZeitraum0.Location = New Point(0, 130)
        itemSizeZeitraum0.Name = "itemSizeZeitraum0"
        itemSizeZeitraum0.OptionsTableLayoutItem.ColumnIndex = 1
        itemSizeZeitraum0.OptionsTableLayoutItem.RowIndex = 5
        itemSizeZeitraum0.Size = New Size(135, 26)
        itemSizeZeitraum0.TextVisible = False
        ' 
        ' itemColorZeitraum0
        ' 
        itemColorZeitraum0.Control = cboColorZeitraum0
        itemColorZeitraum0.Location = New Point(0, 130)
        itemColorZeitraum0.Name = "itemColorZeitraum0"
        itemColorZeitraum0.OptionsTableLayoutItem.ColumnIndex = 2
        itemColorZeitraum0.OptionsTableLayoutItem.RowIndex = 5
        itemColorZeitraum0.Size = New Size(135, 26)
        itemColorZeitraum0.TextVisible = False
        ' 
        ' itemVerlaufZeitraum0
        ' 
        itemVerlaufZeitraum0.Control = chkVerlaufZeitraum0
        itemVerlaufZeitraum0.Location = New Point(0, 130)
        itemVerlaufZeitraum0.Name = "itemVerlaufZeitraum0"
        itemVerlaufZeitraum0.OptionsTableLayoutItem.ColumnIndex = 3
        itemVerlaufZeitraum0.OptionsTableLayoutItem.RowIndex = 5
        itemVerlaufZeitraum0.Size = New Size(135, 26)
        itemVerlaufZeitraum0.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 716)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(560, 24)
        ' 
        ' ctlFundpunktanzeige
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "ctlFundpunktanzeige"
        Size = New Size(560, 420)
        CType(imgFarben, ISupportInitialize).EndInit()
        CType(LayoutMain, ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(chkKartenbeschriftung.Properties, ISupportInitialize).EndInit()
        CType(chkVerlauf0.Properties, ISupportInitialize).EndInit()
        CType(chkVerlauf256.Properties, ISupportInitialize).EndInit()
        CType(chkVerlauf64.Properties, ISupportInitialize).EndInit()
        CType(chkVerlauf16.Properties, ISupportInitialize).EndInit()
        CType(chkVerlauf4.Properties, ISupportInitialize).EndInit()
        CType(chkVerlauf2.Properties, ISupportInitialize).EndInit()
        CType(chkVerlauf1.Properties, ISupportInitialize).EndInit()
        CType(chkLegende.Properties, ISupportInitialize).EndInit()
        CType(chkVerlaufZeitraum1.Properties, ISupportInitialize).EndInit()
        CType(chkVerlaufZeitraum2.Properties, ISupportInitialize).EndInit()
        CType(chkVerlaufZeitraum3.Properties, ISupportInitialize).EndInit()
        CType(chkVerlaufZeitraum4.Properties, ISupportInitialize).EndInit()
        CType(chkVerlaufZeitraum0.Properties, ISupportInitialize).EndInit()
        CType(Root, ISupportInitialize).EndInit()
        CType(grpKarte, ISupportInitialize).EndInit()
        CType(grpSymbole, ISupportInitialize).EndInit()
        CType(grpZeitraeume, ISupportInitialize).EndInit()
        CType(grpZeitraumsymbole, ISupportInitialize).EndInit()
        CType(itemHinweisHome, ISupportInitialize).EndInit()
        CType(itemKartenbeschriftung, ISupportInitialize).EndInit()
        CType(itemColorTKGitter, ISupportInitialize).EndInit()
        CType(itemLineSize, ISupportInitialize).EndInit()
        CType(itemKopfSize, ISupportInitialize).EndInit()
        CType(itemKopfColor, ISupportInitialize).EndInit()
        CType(itemKopfVerlauf, ISupportInitialize).EndInit()
        CType(itemLbl0, ISupportInitialize).EndInit()
        CType(itemSize0, ISupportInitialize).EndInit()
        CType(itemColor0, ISupportInitialize).EndInit()
        CType(itemVerlauf0, ISupportInitialize).EndInit()
        CType(itemLbl256, ISupportInitialize).EndInit()
        CType(itemSize256, ISupportInitialize).EndInit()
        CType(itemColor256, ISupportInitialize).EndInit()
        CType(itemVerlauf256, ISupportInitialize).EndInit()
        CType(itemLbl64, ISupportInitialize).EndInit()
        CType(itemSize64, ISupportInitialize).EndInit()
        CType(itemColor64, ISupportInitialize).EndInit()
        CType(itemVerlauf64, ISupportInitialize).EndInit()
        CType(itemLbl16, ISupportInitialize).EndInit()
        CType(itemSize16, ISupportInitialize).EndInit()
        CType(itemColor16, ISupportInitialize).EndInit()
        CType(itemVerlauf16, ISupportInitialize).EndInit()
        CType(itemLbl4, ISupportInitialize).EndInit()
        CType(itemSize4, ISupportInitialize).EndInit()
        CType(itemColor4, ISupportInitialize).EndInit()
        CType(itemVerlauf4, ISupportInitialize).EndInit()
        CType(itemLbl2, ISupportInitialize).EndInit()
        CType(itemSize2, ISupportInitialize).EndInit()
        CType(itemColor2, ISupportInitialize).EndInit()
        CType(itemVerlauf2, ISupportInitialize).EndInit()
        CType(itemLbl1, ISupportInitialize).EndInit()
        CType(itemSize1, ISupportInitialize).EndInit()
        CType(itemColor1, ISupportInitialize).EndInit()
        CType(itemVerlauf1, ISupportInitialize).EndInit()
        CType(itemZeitraum1, ISupportInitialize).EndInit()
        CType(itemZeitraum2, ISupportInitialize).EndInit()
        CType(itemZeitraum3, ISupportInitialize).EndInit()
        CType(itemZeitraum4, ISupportInitialize).EndInit()
        CType(itemColorDiagramm, ISupportInitialize).EndInit()
        CType(itemLegende, ISupportInitialize).EndInit()
        CType(itemKopfZeitraumSize, ISupportInitialize).EndInit()
        CType(itemKopfZeitraumColor, ISupportInitialize).EndInit()
        CType(itemKopfZeitraumVerlauf, ISupportInitialize).EndInit()
        CType(itemlblZeitraumEx1, ISupportInitialize).EndInit()
        CType(itemSizeZeitraum1, ISupportInitialize).EndInit()
        CType(itemColorZeitraum1, ISupportInitialize).EndInit()
        CType(itemVerlaufZeitraum1, ISupportInitialize).EndInit()
        CType(itemlblZeitraumEx2, ISupportInitialize).EndInit()
        CType(itemSizeZeitraum2, ISupportInitialize).EndInit()
        CType(itemColorZeitraum2, ISupportInitialize).EndInit()
        CType(itemVerlaufZeitraum2, ISupportInitialize).EndInit()
        CType(itemlblZeitraumEx3, ISupportInitialize).EndInit()
        CType(itemSizeZeitraum3, ISupportInitialize).EndInit()
        CType(itemColorZeitraum3, ISupportInitialize).EndInit()
        CType(itemVerlaufZeitraum3, ISupportInitialize).EndInit()
        CType(itemlblZeitraumEx4, ISupportInitialize).EndInit()
        CType(itemSizeZeitraum4, ISupportInitialize).EndInit()
        CType(itemColorZeitraum4, ISupportInitialize).EndInit()
        CType(itemVerlaufZeitraum4, ISupportInitialize).EndInit()
        CType(itemlblZeitraumEx5, ISupportInitialize).EndInit()
        CType(itemSizeZeitraum0, ISupportInitialize).EndInit()
        CType(itemColorZeitraum0, ISupportInitialize).EndInit()
        CType(itemVerlaufZeitraum0, ISupportInitialize).EndInit()
        CType(spaceRest, ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

End Class
End Namespace
