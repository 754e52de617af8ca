Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlSichtbarkeitWolf
    Inherits ctlOptionsseite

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.chkBestimmer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWeitereBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQuelle = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSammlung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQualitaet = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerausgabe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVerwendung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkKoordinaten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTerritorium = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAktenzeichen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShapeInfo = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpSichtbarkeit = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWeitereBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKoordinaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTerritorium = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAktenzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWeitereBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSammlung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQualitaet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerausgabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerwendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKoordinaten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTerritorium.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAktenzeichen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShapeInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSichtbarkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTerritorium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkBestimmer)
        Me.LayoutMain.Controls.Add(Me.chkWeitereBeobachter)
        Me.LayoutMain.Controls.Add(Me.chkQuelle)
        Me.LayoutMain.Controls.Add(Me.chkSammlung)
        Me.LayoutMain.Controls.Add(Me.chkHerkunft)
        Me.LayoutMain.Controls.Add(Me.chkQualitaet)
        Me.LayoutMain.Controls.Add(Me.chkHerausgabe)
        Me.LayoutMain.Controls.Add(Me.chkVerwendung)
        Me.LayoutMain.Controls.Add(Me.chkKoordinaten)
        Me.LayoutMain.Controls.Add(Me.chkTerritorium)
        Me.LayoutMain.Controls.Add(Me.chkAktenzeichen)
        Me.LayoutMain.Controls.Add(Me.chkShapeInfo)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkBestimmer
        '
        Me.chkBestimmer.AccessibleDescription = "Zeigt das Feld Bestimmer in der Eingabe des Moduls Monitoring Wolf."
        Me.chkBestimmer.AccessibleName = "Bestimmer"
        Me.chkBestimmer.Location = New System.Drawing.Point(12, 35)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Properties.Caption = "&Bestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(536, 20)
        Me.chkBestimmer.StyleController = Me.LayoutMain
        Me.chkBestimmer.TabIndex = 0
        '
        'chkWeitereBeobachter
        '
        Me.chkWeitereBeobachter.AccessibleDescription = "Zeigt das Feld Weitere Beobachter in der Eingabe des Moduls Monitoring Wolf."
        Me.chkWeitereBeobachter.AccessibleName = "Weitere Beobachter"
        Me.chkWeitereBeobachter.Location = New System.Drawing.Point(12, 59)
        Me.chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        Me.chkWeitereBeobachter.Properties.Caption = "&Weitere Beobachter"
        Me.chkWeitereBeobachter.Size = New System.Drawing.Size(536, 20)
        Me.chkWeitereBeobachter.StyleController = Me.LayoutMain
        Me.chkWeitereBeobachter.TabIndex = 1
        '
        'chkQuelle
        '
        Me.chkQuelle.AccessibleDescription = "Zeigt das Feld Quelle in der Eingabe des Moduls Monitoring Wolf."
        Me.chkQuelle.AccessibleName = "Quelle"
        Me.chkQuelle.Location = New System.Drawing.Point(12, 83)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Properties.Caption = "&Quelle"
        Me.chkQuelle.Size = New System.Drawing.Size(536, 20)
        Me.chkQuelle.StyleController = Me.LayoutMain
        Me.chkQuelle.TabIndex = 2
        '
        'chkSammlung
        '
        Me.chkSammlung.AccessibleDescription = "Zeigt das Feld Sammlung in der Eingabe des Moduls Monitoring Wolf."
        Me.chkSammlung.AccessibleName = "Sammlung"
        Me.chkSammlung.Location = New System.Drawing.Point(12, 107)
        Me.chkSammlung.Name = "chkSammlung"
        Me.chkSammlung.Properties.Caption = "&Sammlung"
        Me.chkSammlung.Size = New System.Drawing.Size(536, 20)
        Me.chkSammlung.StyleController = Me.LayoutMain
        Me.chkSammlung.TabIndex = 3
        '
        'chkHerkunft
        '
        Me.chkHerkunft.AccessibleDescription = "Zeigt das Feld Herkunft in der Eingabe des Moduls Monitoring Wolf."
        Me.chkHerkunft.AccessibleName = "Herkunft"
        Me.chkHerkunft.Location = New System.Drawing.Point(12, 131)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Properties.Caption = "Herk&unft"
        Me.chkHerkunft.Size = New System.Drawing.Size(536, 20)
        Me.chkHerkunft.StyleController = Me.LayoutMain
        Me.chkHerkunft.TabIndex = 4
        '
        'chkQualitaet
        '
        Me.chkQualitaet.AccessibleDescription = "Zeigt das Feld Qualität in der Eingabe des Moduls Monitoring Wolf."
        Me.chkQualitaet.AccessibleName = "Qualität"
        Me.chkQualitaet.Location = New System.Drawing.Point(12, 155)
        Me.chkQualitaet.Name = "chkQualitaet"
        Me.chkQualitaet.Properties.Caption = "Qua&lität"
        Me.chkQualitaet.Size = New System.Drawing.Size(536, 20)
        Me.chkQualitaet.StyleController = Me.LayoutMain
        Me.chkQualitaet.TabIndex = 5
        '
        'chkHerausgabe
        '
        Me.chkHerausgabe.AccessibleDescription = "Zeigt das Feld Herausgabegenauigkeit in der Eingabe des Moduls Monitoring Wolf." &
    ""
        Me.chkHerausgabe.AccessibleName = "Herausgabegenauigkeit"
        Me.chkHerausgabe.Location = New System.Drawing.Point(12, 179)
        Me.chkHerausgabe.Name = "chkHerausgabe"
        Me.chkHerausgabe.Properties.Caption = "&Herausgabegenauigkeit"
        Me.chkHerausgabe.Size = New System.Drawing.Size(536, 20)
        Me.chkHerausgabe.StyleController = Me.LayoutMain
        Me.chkHerausgabe.TabIndex = 6
        '
        'chkVerwendung
        '
        Me.chkVerwendung.AccessibleDescription = "Zeigt das Feld Verwendung in der Eingabe des Moduls Monitoring Wolf."
        Me.chkVerwendung.AccessibleName = "Verwendung"
        Me.chkVerwendung.Location = New System.Drawing.Point(12, 203)
        Me.chkVerwendung.Name = "chkVerwendung"
        Me.chkVerwendung.Properties.Caption = "&Verwendung"
        Me.chkVerwendung.Size = New System.Drawing.Size(536, 20)
        Me.chkVerwendung.StyleController = Me.LayoutMain
        Me.chkVerwendung.TabIndex = 7
        '
        'chkKoordinaten
        '
        Me.chkKoordinaten.AccessibleDescription = "Zeigt das Feld Koordinaten in der Eingabe des Moduls Monitoring Wolf."
        Me.chkKoordinaten.AccessibleName = "Koordinaten"
        Me.chkKoordinaten.Location = New System.Drawing.Point(12, 227)
        Me.chkKoordinaten.Name = "chkKoordinaten"
        Me.chkKoordinaten.Properties.Caption = "&Koordinaten"
        Me.chkKoordinaten.Size = New System.Drawing.Size(536, 20)
        Me.chkKoordinaten.StyleController = Me.LayoutMain
        Me.chkKoordinaten.TabIndex = 8
        '
        'chkTerritorium
        '
        Me.chkTerritorium.AccessibleDescription = "Zeigt das Feld Territorium in der Eingabe des Moduls Monitoring Wolf."
        Me.chkTerritorium.AccessibleName = "Territorium"
        Me.chkTerritorium.Location = New System.Drawing.Point(12, 251)
        Me.chkTerritorium.Name = "chkTerritorium"
        Me.chkTerritorium.Properties.Caption = "&Territorium"
        Me.chkTerritorium.Size = New System.Drawing.Size(536, 20)
        Me.chkTerritorium.StyleController = Me.LayoutMain
        Me.chkTerritorium.TabIndex = 9
        '
        'chkAktenzeichen
        '
        Me.chkAktenzeichen.AccessibleDescription = "Zeigt das Feld Aktenzeichen in der Eingabe des Moduls Monitoring Wolf."
        Me.chkAktenzeichen.AccessibleName = "Aktenzeichen"
        Me.chkAktenzeichen.Location = New System.Drawing.Point(12, 275)
        Me.chkAktenzeichen.Name = "chkAktenzeichen"
        Me.chkAktenzeichen.Properties.Caption = "&Aktenzeichen"
        Me.chkAktenzeichen.Size = New System.Drawing.Size(536, 20)
        Me.chkAktenzeichen.StyleController = Me.LayoutMain
        Me.chkAktenzeichen.TabIndex = 10
        '
        'chkShapeInfo
        '
        Me.chkShapeInfo.AccessibleDescription = "Zeigt die Shape-Informationen in der Eingabe des Moduls Monitoring Wolf."
        Me.chkShapeInfo.AccessibleName = "Shape-Informationen"
        Me.chkShapeInfo.Location = New System.Drawing.Point(12, 299)
        Me.chkShapeInfo.Name = "chkShapeInfo"
        Me.chkShapeInfo.Properties.Caption = "Shape-&Informationen"
        Me.chkShapeInfo.Size = New System.Drawing.Size(536, 20)
        Me.chkShapeInfo.StyleController = Me.LayoutMain
        Me.chkShapeInfo.TabIndex = 11
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpSichtbarkeit, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpSichtbarkeit
        '
        Me.grpSichtbarkeit.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpSichtbarkeit.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBestimmer, Me.itemWeitereBeobachter, Me.itemQuelle, Me.itemSammlung, Me.itemHerkunft, Me.itemQualitaet, Me.itemHerausgabe, Me.itemVerwendung, Me.itemKoordinaten, Me.itemTerritorium, Me.itemAktenzeichen, Me.itemShapeInfo})
        Me.grpSichtbarkeit.Location = New System.Drawing.Point(0, 0)
        Me.grpSichtbarkeit.Name = "grpSichtbarkeit"
        Me.grpSichtbarkeit.Size = New System.Drawing.Size(560, 311)
        Me.grpSichtbarkeit.Text = "Sichtbarkeit von Eingabefeldern im Modul Monitoring Wolf"
        '
        'itemBestimmer
        '
        Me.itemBestimmer.Control = Me.chkBestimmer
        Me.itemBestimmer.Location = New System.Drawing.Point(0, 0)
        Me.itemBestimmer.Name = "itemBestimmer"
        Me.itemBestimmer.Size = New System.Drawing.Size(540, 24)
        Me.itemBestimmer.TextVisible = False
        '
        'itemWeitereBeobachter
        '
        Me.itemWeitereBeobachter.Control = Me.chkWeitereBeobachter
        Me.itemWeitereBeobachter.Location = New System.Drawing.Point(0, 24)
        Me.itemWeitereBeobachter.Name = "itemWeitereBeobachter"
        Me.itemWeitereBeobachter.Size = New System.Drawing.Size(540, 24)
        Me.itemWeitereBeobachter.TextVisible = False
        '
        'itemQuelle
        '
        Me.itemQuelle.Control = Me.chkQuelle
        Me.itemQuelle.Location = New System.Drawing.Point(0, 48)
        Me.itemQuelle.Name = "itemQuelle"
        Me.itemQuelle.Size = New System.Drawing.Size(540, 24)
        Me.itemQuelle.TextVisible = False
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.chkSammlung
        Me.itemSammlung.Location = New System.Drawing.Point(0, 72)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.Size = New System.Drawing.Size(540, 24)
        Me.itemSammlung.TextVisible = False
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.chkHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 96)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(540, 24)
        Me.itemHerkunft.TextVisible = False
        '
        'itemQualitaet
        '
        Me.itemQualitaet.Control = Me.chkQualitaet
        Me.itemQualitaet.Location = New System.Drawing.Point(0, 120)
        Me.itemQualitaet.Name = "itemQualitaet"
        Me.itemQualitaet.Size = New System.Drawing.Size(540, 24)
        Me.itemQualitaet.TextVisible = False
        '
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.chkHerausgabe
        Me.itemHerausgabe.Location = New System.Drawing.Point(0, 144)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.Size = New System.Drawing.Size(540, 24)
        Me.itemHerausgabe.TextVisible = False
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.chkVerwendung
        Me.itemVerwendung.Location = New System.Drawing.Point(0, 168)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.Size = New System.Drawing.Size(540, 24)
        Me.itemVerwendung.TextVisible = False
        '
        'itemKoordinaten
        '
        Me.itemKoordinaten.Control = Me.chkKoordinaten
        Me.itemKoordinaten.Location = New System.Drawing.Point(0, 192)
        Me.itemKoordinaten.Name = "itemKoordinaten"
        Me.itemKoordinaten.Size = New System.Drawing.Size(540, 24)
        Me.itemKoordinaten.TextVisible = False
        '
        'itemTerritorium
        '
        Me.itemTerritorium.Control = Me.chkTerritorium
        Me.itemTerritorium.Location = New System.Drawing.Point(0, 216)
        Me.itemTerritorium.Name = "itemTerritorium"
        Me.itemTerritorium.Size = New System.Drawing.Size(540, 24)
        Me.itemTerritorium.TextVisible = False
        '
        'itemAktenzeichen
        '
        Me.itemAktenzeichen.Control = Me.chkAktenzeichen
        Me.itemAktenzeichen.Location = New System.Drawing.Point(0, 240)
        Me.itemAktenzeichen.Name = "itemAktenzeichen"
        Me.itemAktenzeichen.Size = New System.Drawing.Size(540, 24)
        Me.itemAktenzeichen.TextVisible = False
        '
        'itemShapeInfo
        '
        Me.itemShapeInfo.Control = Me.chkShapeInfo
        Me.itemShapeInfo.Location = New System.Drawing.Point(0, 264)
        Me.itemShapeInfo.Name = "itemShapeInfo"
        Me.itemShapeInfo.Size = New System.Drawing.Size(540, 24)
        Me.itemShapeInfo.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 311)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 109)
        '
        'ctlSichtbarkeitWolf
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlSichtbarkeitWolf"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWeitereBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSammlung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQualitaet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerausgabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerwendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKoordinaten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTerritorium.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAktenzeichen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShapeInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSichtbarkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTerritorium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkBestimmer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWeitereBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQuelle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSammlung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQualitaet As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerausgabe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerwendung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkKoordinaten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTerritorium As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAktenzeichen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShapeInfo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSichtbarkeit As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWeitereBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKoordinaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTerritorium As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAktenzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
