Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
    Partial Class Beobachtung
        Inherits ctlBase

        Public Event Navigating As NavigatingEventHandler

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
            Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.GruppeLinks = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.splitterSpalten = New DevExpress.XtraLayout.SplitterItem()
            Me.GruppeRechts = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.Allgemein = New NORNERIO.MultiBaseCS.UserControls.DevEx.Beobachtung_Allgemein()
            Me.Art = New NORNERIO.MultiBaseCS.UserControls.DevEx.Beobachtung_Art()
            Me.Ort = New NORNERIO.MultiBaseCS.UserControls.DevEx.Beobachtung_Ort()
            Me.Bemerkungen = New NORNERIO.MultiBaseCS.UserControls.DevEx.Beobachtung_Bemerkungen()
            Me.Fundpunktvorschau = New NORNERIO.MultiBaseCS.UserControls.DevEx.Beobachtung_Fundpunkt()
            Me.itemAllgemein = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemBemerkungen = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemFundpunkt = New DevExpress.XtraLayout.LayoutControlItem()
            CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.LayoutMain.SuspendLayout()
            CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.GruppeLinks, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.splitterSpalten, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.GruppeRechts, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemFundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'LayoutMain
            '
            Me.LayoutMain.Controls.Add(Me.Allgemein)
            Me.LayoutMain.Controls.Add(Me.Art)
            Me.LayoutMain.Controls.Add(Me.Ort)
            Me.LayoutMain.Controls.Add(Me.Bemerkungen)
            Me.LayoutMain.Controls.Add(Me.Fundpunktvorschau)
            Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
            Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
            Me.LayoutMain.Name = "LayoutMain"
            Me.LayoutMain.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(2761, 265, 650, 400)
            Me.LayoutMain.Root = Me.Root
            Me.LayoutMain.Size = New System.Drawing.Size(1053, 746)
            Me.LayoutMain.TabIndex = 0
            '
            'Root
            '
            Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
            Me.Root.GroupBordersVisible = False
            Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeLinks, Me.splitterSpalten, Me.GruppeRechts})
            Me.Root.Name = "Root"
            Me.Root.Size = New System.Drawing.Size(1053, 746)
            Me.Root.Spacing = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
            Me.Root.TextVisible = False
            '
            'GruppeLinks
            '
            Me.GruppeLinks.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
            Me.GruppeLinks.GroupBordersVisible = False
            Me.GruppeLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAllgemein, Me.itemOrt, Me.itemBemerkungen})
            Me.GruppeLinks.Location = New System.Drawing.Point(0, 0)
            Me.GruppeLinks.Name = "GruppeLinks"
            Me.GruppeLinks.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.GruppeLinks.Size = New System.Drawing.Size(510, 718)
            Me.GruppeLinks.TextVisible = False
            '
            'splitterSpalten
            '
            Me.splitterSpalten.Location = New System.Drawing.Point(510, 0)
            Me.splitterSpalten.Name = "splitterSpalten"
            Me.splitterSpalten.Size = New System.Drawing.Size(cRandWurzel, 718)
            '
            'GruppeRechts
            '
            Me.GruppeRechts.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
            Me.GruppeRechts.GroupBordersVisible = False
            Me.GruppeRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArt, Me.itemFundpunkt})
            Me.GruppeRechts.Location = New System.Drawing.Point(520, 0)
            Me.GruppeRechts.Name = "GruppeRechts"
            Me.GruppeRechts.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.GruppeRechts.Size = New System.Drawing.Size(505, 718)
            Me.GruppeRechts.TextVisible = False
            '
            'Allgemein
            '
            Me.Allgemein.AccessibleDescription = "Allgemeine Angaben zur Beobachtung"
            Me.Allgemein.AccessibleName = "Allgemeine Angaben"
            Me.Allgemein.Application = Nothing
            Me.Allgemein.AutoInhaltshoehe = True
            Me.Allgemein.Beobachtung = Nothing
            Me.Allgemein.CanEditBeobachtung = False
            Me.Allgemein.HatLesezeichen = False
            Me.Allgemein.IsNeueBeobachtung = False
            Me.Allgemein.IstGesperrt = False
            Me.Allgemein.Location = New System.Drawing.Point(cAbstandSpalte, cAbstandSpalte)
            Me.Allgemein.Name = "Allgemein"
            Me.Allgemein.Size = New System.Drawing.Size(506, 289)
            Me.Allgemein.TabIndex = 0
            '
            'Art
            '
            Me.Art.AccessibleDescription = "Artspezifische Angaben zur Beobachtung"
            Me.Art.AccessibleName = "Artspezifische Angaben"
            Me.Art.Application = Nothing
            Me.Art.AutoInhaltshoehe = True
            Me.Art.Beobachtung = Nothing
            Me.Art.CanEditBeobachtung = False
            Me.Art.IsNeueBeobachtung = False
            Me.Art.Location = New System.Drawing.Point(536, cAbstandSpalte)
            Me.Art.Name = "Art"
            Me.Art.New_ID_Gruppe = 0
            Me.Art.New_ID_SpezielleGruppe = 0
            Me.Art.Size = New System.Drawing.Size(501, 347)
            Me.Art.TabIndex = 3
            '
            'Ort
            '
            Me.Ort.AccessibleDescription = "Ortsangaben zur Beobachtung"
            Me.Ort.AccessibleName = "Ort"
            Me.Ort.Application = Nothing
            Me.Ort.AutoInhaltshoehe = True
            Me.Ort.Beobachtung = Nothing
            Me.Ort.CanEditBeobachtung = False
            Me.Ort.CanEditOrtData = False
            Me.Ort.Fundpunkt = Nothing
            Me.Ort.HatOrt = False
            Me.Ort.Hoehe = ""
            Me.Ort.IsBasisort = False
            Me.Ort.Location = New System.Drawing.Point(cAbstandSpalte, 317)
            Me.Ort.Name = "Ort"
            Me.Ort.Ortsbezeichnung = ""
            Me.Ort.Region = ""
            Me.Ort.Size = New System.Drawing.Size(506, 289)
            Me.Ort.TabIndex = 1
            '
            'Bemerkungen
            '
            Me.Bemerkungen.AccessibleDescription = "Freie Bemerkung zur Beobachtung"
            Me.Bemerkungen.AccessibleName = "Bemerkungen"
            Me.Bemerkungen.Application = Nothing
            Me.Bemerkungen.AutoLayoutZeilen = False
            Me.Bemerkungen.Beobachtung = Nothing
            Me.Bemerkungen.IsReadOnly = False
            Me.Bemerkungen.Location = New System.Drawing.Point(cAbstandSpalte, 618)
            Me.Bemerkungen.Name = "Bemerkungen"
            Me.Bemerkungen.Size = New System.Drawing.Size(506, 112)
            Me.Bemerkungen.TabIndex = 2
            Me.Bemerkungen.Wert = ""
            '
            'Fundpunktvorschau
            '
            Me.Fundpunktvorschau.AccessibleDescription = "Fundort der Beobachtung auf der Karte"
            Me.Fundpunktvorschau.AccessibleName = "Fundpunktvorschau"
            Me.Fundpunktvorschau.Application = Nothing
            Me.Fundpunktvorschau.AutoLayoutZeilen = False
            Me.Fundpunktvorschau.Fundpunkt = Nothing
            Me.Fundpunktvorschau.GUID_Ort = ""
            Me.Fundpunktvorschau.IsShowWebTileMap = False
            Me.Fundpunktvorschau.Location = New System.Drawing.Point(536, 375)
            Me.Fundpunktvorschau.Name = "Fundpunktvorschau"
            Me.Fundpunktvorschau.Size = New System.Drawing.Size(501, 355)
            Me.Fundpunktvorschau.TabIndex = 4
            '
            'itemAllgemein
            '
            Me.itemAllgemein.Control = Me.Allgemein
            Me.itemAllgemein.Location = New System.Drawing.Point(0, 0)
            Me.itemAllgemein.Name = "itemAllgemein"
            Me.itemAllgemein.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.itemAllgemein.Size = New System.Drawing.Size(506, 289)
            Me.itemAllgemein.TextVisible = False
            '
            'itemOrt
            '
            Me.itemOrt.Control = Me.Ort
            Me.itemOrt.Location = New System.Drawing.Point(0, 289)
            Me.itemOrt.Name = "itemOrt"
            Me.itemOrt.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
            Me.itemOrt.Size = New System.Drawing.Size(506, 301)
            Me.itemOrt.TextVisible = False
            '
            'itemBemerkungen
            '
            Me.itemBemerkungen.Control = Me.Bemerkungen
            Me.itemBemerkungen.Location = New System.Drawing.Point(0, 590)
            Me.itemBemerkungen.Name = "itemBemerkungen"
            Me.itemBemerkungen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
            Me.itemBemerkungen.Size = New System.Drawing.Size(506, 124)
            Me.itemBemerkungen.TextVisible = False
            '
            'itemArt
            '
            Me.itemArt.Control = Me.Art
            Me.itemArt.Location = New System.Drawing.Point(0, 0)
            Me.itemArt.Name = "itemArt"
            Me.itemArt.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.itemArt.Size = New System.Drawing.Size(501, 347)
            Me.itemArt.TextVisible = False
            '
            'itemFundpunkt
            '
            Me.itemFundpunkt.Control = Me.Fundpunktvorschau
            Me.itemFundpunkt.Location = New System.Drawing.Point(0, 347)
            Me.itemFundpunkt.Name = "itemFundpunkt"
            Me.itemFundpunkt.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
            Me.itemFundpunkt.Size = New System.Drawing.Size(501, 367)
            Me.itemFundpunkt.TextVisible = False
            '
            'Beobachtung
            '
            Me.AutoLayoutZeilen = False
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
            Me.Controls.Add(Me.LayoutMain)
            Me.Name = "Beobachtung"
            Me.Size = New System.Drawing.Size(1053, 746)
            CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
            Me.LayoutMain.ResumeLayout(False)
            CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.GruppeLinks, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.splitterSpalten, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.GruppeRechts, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemFundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents LayoutMain As LayoutControl
        Friend WithEvents Root As LayoutControlGroup
        Friend WithEvents GruppeLinks As LayoutControlGroup
        Friend WithEvents GruppeRechts As LayoutControlGroup
        Friend WithEvents splitterSpalten As SplitterItem
        Friend WithEvents Allgemein As Beobachtung_Allgemein
        Friend WithEvents Art As Beobachtung_Art
        Friend WithEvents Ort As Beobachtung_Ort
        Friend WithEvents Bemerkungen As Beobachtung_Bemerkungen
        Friend WithEvents Fundpunktvorschau As Beobachtung_Fundpunkt
        Friend WithEvents itemAllgemein As LayoutControlItem
        Friend WithEvents itemArt As LayoutControlItem
        Friend WithEvents itemOrt As LayoutControlItem
        Friend WithEvents itemBemerkungen As LayoutControlItem
        Friend WithEvents itemFundpunkt As LayoutControlItem
    End Class
End Namespace
