Namespace BirdBase.DevEx
Partial Class frmEditBeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.Allgemein = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Allgemein()
        Me.Ortsdaten = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Ortsdaten()
        Me.Aliasliste = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Alias()
        Me.Artangaben = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Art()
        Me.Statusangaben = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Status()
        Me.Verweise = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Verweise()
        Me.Biometrie = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Biometrie()
        Me.Sonderkennzeichen = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Sonderkennzeichen()
        Me.Bemerkung = New NORNERIO.MultiBaseCS.Forms.BirdBase.DevEx.BirdBase_Bemerkung()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeSpalte1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeSpalte2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeSpalte3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAllgemein = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtsdaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAlias = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerweise = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiometrie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSonderkennzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterSpalte1 = New DevExpress.XtraLayout.SplitterItem()
        Me.SplitterSpalte2 = New DevExpress.XtraLayout.SplitterItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeSpalte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeSpalte2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeSpalte3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerweise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiometrie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSonderkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterSpalte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterSpalte2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.Allgemein)
        Me.LayoutMain.Controls.Add(Me.Ortsdaten)
        Me.LayoutMain.Controls.Add(Me.Aliasliste)
        Me.LayoutMain.Controls.Add(Me.Artangaben)
        Me.LayoutMain.Controls.Add(Me.Statusangaben)
        Me.LayoutMain.Controls.Add(Me.Verweise)
        Me.LayoutMain.Controls.Add(Me.Biometrie)
        Me.LayoutMain.Controls.Add(Me.Sonderkennzeichen)
        Me.LayoutMain.Controls.Add(Me.Bemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(1000, 560)
        Me.LayoutMain.TabIndex = 0
        '
        'Allgemein
        '
        Me.Allgemein.AutoInhaltshoehe = True
        Me.Allgemein.Location = New System.Drawing.Point(12, 12)
        Me.Allgemein.Name = "Allgemein"
        Me.Allgemein.Size = New System.Drawing.Size(310, 200)
        Me.Allgemein.TabIndex = 0
        '
        'Ortsdaten
        '
        Me.Ortsdaten.AutoInhaltshoehe = True
        Me.Ortsdaten.Location = New System.Drawing.Point(12, 228)
        Me.Ortsdaten.Name = "Ortsdaten"
        Me.Ortsdaten.Size = New System.Drawing.Size(310, 170)
        Me.Ortsdaten.TabIndex = 1
        '
        'Aliasliste
        '
        Me.Aliasliste.Location = New System.Drawing.Point(12, 414)
        Me.Aliasliste.Name = "Aliasliste"
        Me.Aliasliste.Size = New System.Drawing.Size(310, 134)
        Me.Aliasliste.TabIndex = 2
        '
        'Artangaben
        '
        Me.Artangaben.AutoInhaltshoehe = True
        Me.Artangaben.Location = New System.Drawing.Point(340, 12)
        Me.Artangaben.Name = "Artangaben"
        Me.Artangaben.Size = New System.Drawing.Size(310, 145)
        Me.Artangaben.TabIndex = 3
        '
        'Statusangaben
        '
        Me.Statusangaben.AutoInhaltshoehe = True
        Me.Statusangaben.Location = New System.Drawing.Point(340, 173)
        Me.Statusangaben.Name = "Statusangaben"
        Me.Statusangaben.Size = New System.Drawing.Size(310, 175)
        Me.Statusangaben.TabIndex = 4
        '
        'Verweise
        '
        Me.Verweise.Location = New System.Drawing.Point(340, 364)
        Me.Verweise.Name = "Verweise"
        Me.Verweise.Size = New System.Drawing.Size(310, 184)
        Me.Verweise.TabIndex = 5
        '
        'Biometrie
        '
        Me.Biometrie.AutoInhaltshoehe = True
        Me.Biometrie.Location = New System.Drawing.Point(668, 12)
        Me.Biometrie.Name = "Biometrie"
        Me.Biometrie.Size = New System.Drawing.Size(320, 180)
        Me.Biometrie.TabIndex = 6
        '
        'Sonderkennzeichen
        '
        Me.Sonderkennzeichen.AutoInhaltshoehe = True
        Me.Sonderkennzeichen.Location = New System.Drawing.Point(668, 208)
        Me.Sonderkennzeichen.Name = "Sonderkennzeichen"
        Me.Sonderkennzeichen.Size = New System.Drawing.Size(320, 130)
        Me.Sonderkennzeichen.TabIndex = 7
        '
        'Bemerkung
        '
        Me.Bemerkung.Location = New System.Drawing.Point(668, 354)
        Me.Bemerkung.Name = "Bemerkung"
        Me.Bemerkung.Size = New System.Drawing.Size(320, 194)
        Me.Bemerkung.TabIndex = 8
        '
        'FormFooter
        '
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.ExtraButtonText = "Speichern und &neu  ▼"
        Me.FormFooter.ExtraButtonVisible = True
        Me.FormFooter.Location = New System.Drawing.Point(0, 560)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.Size = New System.Drawing.Size(1000, 40)
        Me.FormFooter.TabIndex = 2
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = CType(3, DevExpress.Utils.GroupStyle)
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeSpalte1, Me.SplitterSpalte1, Me.GruppeSpalte2, Me.SplitterSpalte2, Me.GruppeSpalte3})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.Root.Size = New System.Drawing.Size(1000, 560)
        Me.Root.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Text = "Beringung bearbeiten"
        Me.Root.TextVisible = True
        '
        'GruppeSpalte1
        '
        Me.GruppeSpalte1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.GruppeSpalte1.GroupBordersVisible = False
        Me.GruppeSpalte1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAllgemein, Me.itemOrtsdaten, Me.itemAlias})
        Me.GruppeSpalte1.Location = New System.Drawing.Point(0, 0)
        Me.GruppeSpalte1.Name = "GruppeSpalte1"
        Me.GruppeSpalte1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeSpalte1.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeSpalte1.Size = New System.Drawing.Size(314, 540)
        Me.GruppeSpalte1.TextVisible = False
        '
        'GruppeSpalte2
        '
        Me.GruppeSpalte2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.GruppeSpalte2.GroupBordersVisible = False
        Me.GruppeSpalte2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArt, Me.itemStatus, Me.itemVerweise})
        Me.GruppeSpalte2.Location = New System.Drawing.Point(320, 0)
        Me.GruppeSpalte2.Name = "GruppeSpalte2"
        Me.GruppeSpalte2.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeSpalte2.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeSpalte2.Size = New System.Drawing.Size(314, 540)
        Me.GruppeSpalte2.TextVisible = False
        '
        'GruppeSpalte3
        '
        Me.GruppeSpalte3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.GruppeSpalte3.GroupBordersVisible = False
        Me.GruppeSpalte3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBiometrie, Me.itemSonderkennzeichen, Me.itemBemerkung})
        Me.GruppeSpalte3.Location = New System.Drawing.Point(640, 0)
        Me.GruppeSpalte3.Name = "GruppeSpalte3"
        Me.GruppeSpalte3.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeSpalte3.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeSpalte3.Size = New System.Drawing.Size(324, 540)
        Me.GruppeSpalte3.TextVisible = False
        '
        'itemAllgemein
        '
        Me.itemAllgemein.Control = Me.Allgemein
        Me.itemAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.itemAllgemein.Name = "itemAllgemein"
        Me.itemAllgemein.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemAllgemein.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        Me.itemAllgemein.Size = New System.Drawing.Size(314, 204)
        Me.itemAllgemein.TextVisible = False
        '
        'itemOrtsdaten
        '
        Me.itemOrtsdaten.Control = Me.Ortsdaten
        Me.itemOrtsdaten.Location = New System.Drawing.Point(0, 204)
        Me.itemOrtsdaten.Name = "itemOrtsdaten"
        Me.itemOrtsdaten.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        Me.itemOrtsdaten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        Me.itemOrtsdaten.Size = New System.Drawing.Size(314, 174)
        Me.itemOrtsdaten.TextVisible = False
        '
        'itemAlias
        '
        Me.itemAlias.Control = Me.Aliasliste
        Me.itemAlias.Location = New System.Drawing.Point(0, 378)
        Me.itemAlias.Name = "itemAlias"
        Me.itemAlias.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        Me.itemAlias.MinSize = New System.Drawing.Size(60, 120)
        Me.itemAlias.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAlias.Size = New System.Drawing.Size(314, 162)
        Me.itemAlias.TextVisible = False
        '
        'itemArt
        '
        Me.itemArt.Control = Me.Artangaben
        Me.itemArt.Location = New System.Drawing.Point(0, 0)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemArt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        Me.itemArt.Size = New System.Drawing.Size(314, 149)
        Me.itemArt.TextVisible = False
        '
        'itemStatus
        '
        Me.itemStatus.Control = Me.Statusangaben
        Me.itemStatus.Location = New System.Drawing.Point(0, 149)
        Me.itemStatus.Name = "itemStatus"
        Me.itemStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        Me.itemStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        Me.itemStatus.Size = New System.Drawing.Size(314, 179)
        Me.itemStatus.TextVisible = False
        '
        'itemVerweise
        '
        Me.itemVerweise.Control = Me.Verweise
        Me.itemVerweise.Location = New System.Drawing.Point(0, 328)
        Me.itemVerweise.Name = "itemVerweise"
        Me.itemVerweise.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        Me.itemVerweise.MinSize = New System.Drawing.Size(60, 140)
        Me.itemVerweise.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemVerweise.Size = New System.Drawing.Size(314, 212)
        Me.itemVerweise.TextVisible = False
        '
        'itemBiometrie
        '
        Me.itemBiometrie.Control = Me.Biometrie
        Me.itemBiometrie.Location = New System.Drawing.Point(0, 0)
        Me.itemBiometrie.Name = "itemBiometrie"
        Me.itemBiometrie.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemBiometrie.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        Me.itemBiometrie.Size = New System.Drawing.Size(324, 184)
        Me.itemBiometrie.TextVisible = False
        '
        'itemSonderkennzeichen
        '
        Me.itemSonderkennzeichen.Control = Me.Sonderkennzeichen
        Me.itemSonderkennzeichen.Location = New System.Drawing.Point(0, 184)
        Me.itemSonderkennzeichen.Name = "itemSonderkennzeichen"
        Me.itemSonderkennzeichen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        Me.itemSonderkennzeichen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        Me.itemSonderkennzeichen.Size = New System.Drawing.Size(324, 134)
        Me.itemSonderkennzeichen.TextVisible = False
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.Bemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 318)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        Me.itemBemerkung.MinSize = New System.Drawing.Size(60, 120)
        Me.itemBemerkung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBemerkung.Size = New System.Drawing.Size(324, 222)
        Me.itemBemerkung.TextVisible = False
        '
        'SplitterSpalte1
        '
        Me.SplitterSpalte1.AllowHotTrack = True
        Me.SplitterSpalte1.Location = New System.Drawing.Point(314, 0)
        Me.SplitterSpalte1.Name = "SplitterSpalte1"
        Me.SplitterSpalte1.Size = New System.Drawing.Size(6, 540)
        '
        'SplitterSpalte2
        '
        Me.SplitterSpalte2.AllowHotTrack = True
        Me.SplitterSpalte2.Location = New System.Drawing.Point(634, 0)
        Me.SplitterSpalte2.Name = "SplitterSpalte2"
        Me.SplitterSpalte2.Size = New System.Drawing.Size(6, 540)
        '
        'frmEditBeobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.Name = "frmEditBeobachtung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Beringung"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeSpalte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeSpalte2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeSpalte3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerweise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiometrie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSonderkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterSpalte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterSpalte2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeSpalte1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeSpalte2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeSpalte3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents Allgemein As BirdBase_Allgemein
    Friend WithEvents Ortsdaten As BirdBase_Ortsdaten
    Friend WithEvents Aliasliste As BirdBase_Alias
    Friend WithEvents Artangaben As BirdBase_Art
    Friend WithEvents Statusangaben As BirdBase_Status
    Friend WithEvents Verweise As BirdBase_Verweise
    Friend WithEvents Biometrie As BirdBase_Biometrie
    Friend WithEvents Sonderkennzeichen As BirdBase_Sonderkennzeichen
    Friend WithEvents Bemerkung As BirdBase_Bemerkung
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents itemAllgemein As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsdaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAlias As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerweise As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiometrie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSonderkennzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterSpalte1 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents SplitterSpalte2 As DevExpress.XtraLayout.SplitterItem
End Class
End Namespace
