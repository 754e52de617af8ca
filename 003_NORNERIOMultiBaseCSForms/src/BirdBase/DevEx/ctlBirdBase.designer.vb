Namespace BirdBase.DevEx
Partial Class ctlBirdBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Allgemein = New BirdBase_Allgemein()
        Ortsdaten = New BirdBase_Ortsdaten()
        Aliasliste = New BirdBase_Alias()
        Artangaben = New BirdBase_Art()
        Statusangaben = New BirdBase_Status()
        Verweise = New BirdBase_Verweise()
        Biometrie = New BirdBase_Biometrie()
        Sonderkennzeichen = New BirdBase_Sonderkennzeichen()
        Bemerkung = New BirdBase_Bemerkung()
        Wiederfunde = New BirdBase_Wiederfunde()
        Details = New NORNERIO.MultiBaseCS.UserControls.DevEx.BirdBase_Details()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        GruppeDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        GruppeSpalten = New DevExpress.XtraLayout.LayoutControlGroup()
        GruppeSpalte1 = New DevExpress.XtraLayout.LayoutControlGroup()
        GruppeSpalte2 = New DevExpress.XtraLayout.LayoutControlGroup()
        GruppeSpalte3 = New DevExpress.XtraLayout.LayoutControlGroup()
        itemAllgemein = New DevExpress.XtraLayout.LayoutControlItem()
        itemOrtsdaten = New DevExpress.XtraLayout.LayoutControlItem()
        itemAlias = New DevExpress.XtraLayout.LayoutControlItem()
        itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        itemVerweise = New DevExpress.XtraLayout.LayoutControlItem()
        itemBiometrie = New DevExpress.XtraLayout.LayoutControlItem()
        itemSonderkennzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        itemWiederfunde = New DevExpress.XtraLayout.LayoutControlItem()
        itemDetails = New DevExpress.XtraLayout.LayoutControlItem()
        SplitterSpalte1 = New DevExpress.XtraLayout.SplitterItem()
        SplitterSpalte2 = New DevExpress.XtraLayout.SplitterItem()
        SplitterWiederfunde = New DevExpress.XtraLayout.SplitterItem()
        SplitterDetails = New DevExpress.XtraLayout.SplitterItem()
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GruppeDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GruppeSpalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GruppeSpalte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GruppeSpalte2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GruppeSpalte3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOrtsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVerweise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBiometrie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSonderkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemWiederfunde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitterSpalte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitterSpalte2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitterWiederfunde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitterDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(Allgemein)
        LayoutMain.Controls.Add(Ortsdaten)
        LayoutMain.Controls.Add(Aliasliste)
        LayoutMain.Controls.Add(Artangaben)
        LayoutMain.Controls.Add(Statusangaben)
        LayoutMain.Controls.Add(Verweise)
        LayoutMain.Controls.Add(Biometrie)
        LayoutMain.Controls.Add(Sonderkennzeichen)
        LayoutMain.Controls.Add(Bemerkung)
        LayoutMain.Controls.Add(Wiederfunde)
        LayoutMain.Controls.Add(Details)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(1200, 750)
        LayoutMain.TabIndex = 0
        ' 
        ' Allgemein
        ' 
        Allgemein.AutoInhaltshoehe = True
        Allgemein.Location = New Point(2, 2)
        Allgemein.Name = "Allgemein"
        Allgemein.Size = New Size(300, 180)
        Allgemein.TabIndex = 0
        ' 
        ' Ortsdaten
        ' 
        Ortsdaten.AutoInhaltshoehe = True
        Ortsdaten.Location = New Point(2, 186)
        Ortsdaten.Name = "Ortsdaten"
        Ortsdaten.Size = New Size(300, 160)
        Ortsdaten.TabIndex = 1
        ' 
        ' Aliasliste
        ' 
        Aliasliste.Location = New Point(2, 350)
        Aliasliste.Name = "Aliasliste"
        Aliasliste.Size = New Size(300, 150)
        Aliasliste.TabIndex = 2
        ' 
        ' Artangaben
        ' 
        Artangaben.AutoInhaltshoehe = True
        Artangaben.Location = New Point(308, 2)
        Artangaben.Name = "Artangaben"
        Artangaben.Size = New Size(300, 150)
        Artangaben.TabIndex = 3
        ' 
        ' Statusangaben
        ' 
        Statusangaben.AutoInhaltshoehe = True
        Statusangaben.Location = New Point(308, 156)
        Statusangaben.Name = "Statusangaben"
        Statusangaben.Size = New Size(300, 190)
        Statusangaben.TabIndex = 4
        ' 
        ' Verweise
        ' 
        Verweise.Location = New Point(308, 350)
        Verweise.Name = "Verweise"
        Verweise.Size = New Size(300, 150)
        Verweise.TabIndex = 5
        ' 
        ' Biometrie
        ' 
        Biometrie.AutoInhaltshoehe = True
        Biometrie.Location = New Point(614, 2)
        Biometrie.Name = "Biometrie"
        Biometrie.Size = New Size(300, 180)
        Biometrie.TabIndex = 6
        ' 
        ' Sonderkennzeichen
        ' 
        Sonderkennzeichen.AutoInhaltshoehe = True
        Sonderkennzeichen.Location = New Point(614, 186)
        Sonderkennzeichen.Name = "Sonderkennzeichen"
        Sonderkennzeichen.Size = New Size(300, 130)
        Sonderkennzeichen.TabIndex = 7
        ' 
        ' Bemerkung
        ' 
        Bemerkung.Location = New Point(614, 320)
        Bemerkung.Name = "Bemerkung"
        Bemerkung.Size = New Size(300, 180)
        Bemerkung.TabIndex = 8
        ' 
        ' Wiederfunde
        ' 
        Wiederfunde.Location = New Point(2, 508)
        Wiederfunde.Name = "Wiederfunde"
        Wiederfunde.Size = New Size(912, 240)
        Wiederfunde.TabIndex = 9
        ' 
        ' Details
        ' 
        Details.Location = New Point(922, 2)
        Details.Name = "Details"
        Details.Size = New Size(276, 746)
        Details.TabIndex = 10
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {GruppeDaten, SplitterDetails, itemDetails})
        Root.Name = "Root"
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Root.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(1200, 750)
        Root.TextVisible = False
        ' 
        ' GruppeDaten
        ' 
        GruppeDaten.GroupBordersVisible = False
        GruppeDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {GruppeSpalten, SplitterWiederfunde, itemWiederfunde})
        GruppeDaten.Location = New Point(0, 0)
        GruppeDaten.Name = "GruppeDaten"
        GruppeDaten.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        GruppeDaten.Size = New Size(916, 746)
        GruppeDaten.TextVisible = False
        ' 
        ' GruppeSpalten
        ' 
        GruppeSpalten.GroupBordersVisible = False
        GruppeSpalten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {GruppeSpalte1, SplitterSpalte1, GruppeSpalte2, SplitterSpalte2, GruppeSpalte3})
        GruppeSpalten.Location = New Point(0, 0)
        GruppeSpalten.Name = "GruppeSpalten"
        GruppeSpalten.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        GruppeSpalten.Size = New Size(916, 504)
        GruppeSpalten.TextVisible = False
        ' 
        ' GruppeSpalte1
        ' 
        GruppeSpalte1.GroupBordersVisible = False
        GruppeSpalte1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAllgemein, itemOrtsdaten, itemAlias})
        GruppeSpalte1.Location = New Point(0, 0)
        GruppeSpalte1.Name = "GruppeSpalte1"
        GruppeSpalte1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        GruppeSpalte1.Size = New Size(304, 504)
        GruppeSpalte1.TextVisible = False
        ' 
        ' GruppeSpalte2
        ' 
        GruppeSpalte2.GroupBordersVisible = False
        GruppeSpalte2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemArt, itemStatus, itemVerweise})
        GruppeSpalte2.Location = New Point(310, 0)
        GruppeSpalte2.Name = "GruppeSpalte2"
        GruppeSpalte2.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        GruppeSpalte2.Size = New Size(304, 504)
        GruppeSpalte2.TextVisible = False
        ' 
        ' GruppeSpalte3
        ' 
        GruppeSpalte3.GroupBordersVisible = False
        GruppeSpalte3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBiometrie, itemSonderkennzeichen, itemBemerkung})
        GruppeSpalte3.Location = New Point(620, 0)
        GruppeSpalte3.Name = "GruppeSpalte3"
        GruppeSpalte3.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        GruppeSpalte3.Size = New Size(296, 504)
        GruppeSpalte3.TextVisible = False
        ' 
        ' itemAllgemein
        ' 
        itemAllgemein.Control = Allgemein
        itemAllgemein.Location = New Point(0, 0)
        itemAllgemein.Name = "itemAllgemein"
        itemAllgemein.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemAllgemein.Size = New Size(304, 184)
        itemAllgemein.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        itemAllgemein.TextVisible = False
        ' 
        ' itemOrtsdaten
        ' 
        itemOrtsdaten.Control = Ortsdaten
        itemOrtsdaten.Location = New Point(0, 184)
        itemOrtsdaten.Name = "itemOrtsdaten"
        itemOrtsdaten.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        itemOrtsdaten.Size = New Size(304, 164)
        itemOrtsdaten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        itemOrtsdaten.TextVisible = False
        ' 
        ' itemAlias
        ' 
        itemAlias.Control = Aliasliste
        itemAlias.Location = New Point(0, 348)
        itemAlias.Name = "itemAlias"
        itemAlias.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        itemAlias.Size = New Size(304, 156)
        itemAlias.TextVisible = False
        ' 
        ' itemArt
        ' 
        itemArt.Control = Artangaben
        itemArt.Location = New Point(0, 0)
        itemArt.Name = "itemArt"
        itemArt.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemArt.Size = New Size(304, 154)
        itemArt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        itemArt.TextVisible = False
        ' 
        ' itemStatus
        ' 
        itemStatus.Control = Statusangaben
        itemStatus.Location = New Point(0, 154)
        itemStatus.Name = "itemStatus"
        itemStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        itemStatus.Size = New Size(304, 194)
        itemStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        itemStatus.TextVisible = False
        ' 
        ' itemVerweise
        ' 
        itemVerweise.Control = Verweise
        itemVerweise.Location = New Point(0, 348)
        itemVerweise.Name = "itemVerweise"
        itemVerweise.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        itemVerweise.Size = New Size(304, 156)
        itemVerweise.TextVisible = False
        ' 
        ' itemBiometrie
        ' 
        itemBiometrie.Control = Biometrie
        itemBiometrie.Location = New Point(0, 0)
        itemBiometrie.Name = "itemBiometrie"
        itemBiometrie.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemBiometrie.Size = New Size(296, 184)
        itemBiometrie.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        itemBiometrie.TextVisible = False
        ' 
        ' itemSonderkennzeichen
        ' 
        itemSonderkennzeichen.Control = Sonderkennzeichen
        itemSonderkennzeichen.Location = New Point(0, 184)
        itemSonderkennzeichen.Name = "itemSonderkennzeichen"
        itemSonderkennzeichen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        itemSonderkennzeichen.Size = New Size(296, 134)
        itemSonderkennzeichen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        itemSonderkennzeichen.TextVisible = False
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = Bemerkung
        itemBemerkung.Location = New Point(0, 318)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        itemBemerkung.Size = New Size(296, 186)
        itemBemerkung.TextVisible = False
        ' 
        ' itemWiederfunde
        ' 
        itemWiederfunde.Control = Wiederfunde
        itemWiederfunde.Location = New Point(0, 510)
        itemWiederfunde.Name = "itemWiederfunde"
        itemWiederfunde.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemWiederfunde.Size = New Size(916, 236)
        itemWiederfunde.TextVisible = False
        ' 
        ' itemDetails
        ' 
        itemDetails.Control = Details
        itemDetails.Location = New Point(922, 0)
        itemDetails.Name = "itemDetails"
        itemDetails.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 0, 0, 0)
        itemDetails.Size = New Size(278, 746)
        itemDetails.TextVisible = False
        ' 
        ' SplitterSpalte1
        ' 
        SplitterSpalte1.AllowHotTrack = True
        SplitterSpalte1.Location = New Point(304, 0)
        SplitterSpalte1.Name = "SplitterSpalte1"
        SplitterSpalte1.Size = New Size(6, 504)
        ' 
        ' SplitterSpalte2
        ' 
        SplitterSpalte2.AllowHotTrack = True
        SplitterSpalte2.Location = New Point(614, 0)
        SplitterSpalte2.Name = "SplitterSpalte2"
        SplitterSpalte2.Size = New Size(6, 504)
        ' 
        ' SplitterWiederfunde
        ' 
        SplitterWiederfunde.AllowHotTrack = True
        SplitterWiederfunde.Location = New Point(0, 504)
        SplitterWiederfunde.Name = "SplitterWiederfunde"
        SplitterWiederfunde.Size = New Size(916, 6)
        ' 
        ' SplitterDetails
        ' 
        SplitterDetails.AllowHotTrack = True
        SplitterDetails.Location = New Point(916, 0)
        SplitterDetails.Name = "SplitterDetails"
        SplitterDetails.Size = New Size(6, 746)
        ' 
        ' ctlBirdBase
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "ctlBirdBase"
        Size = New Size(1200, 750)
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GruppeDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GruppeSpalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GruppeSpalte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GruppeSpalte2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GruppeSpalte3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemOrtsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemVerweise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemBiometrie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemSonderkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemWiederfunde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SplitterSpalte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SplitterSpalte2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SplitterWiederfunde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SplitterDetails, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeSpalten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeSpalte1 As DevExpress.XtraLayout.LayoutControlGroup
End Class
End Namespace
