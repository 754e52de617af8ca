Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSichtbarkeitFischotter
    Inherits ctlOptionsseite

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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        chkBestimmer = New DevExpress.XtraEditors.CheckEdit()
        chkWeitereBeobachter = New DevExpress.XtraEditors.CheckEdit()
        chkQuelle = New DevExpress.XtraEditors.CheckEdit()
        chkSammlung = New DevExpress.XtraEditors.CheckEdit()
        chkHerkunft = New DevExpress.XtraEditors.CheckEdit()
        chkQualitaet = New DevExpress.XtraEditors.CheckEdit()
        chkHerausgabe = New DevExpress.XtraEditors.CheckEdit()
        chkVerwendung = New DevExpress.XtraEditors.CheckEdit()
        chkKoordinaten = New DevExpress.XtraEditors.CheckEdit()
        chkShapeInfo = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpSichtbarkeit = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        itemWeitereBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        itemKoordinaten = New DevExpress.XtraLayout.LayoutControlItem()
        itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkBestimmer.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkWeitereBeobachter.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkQuelle.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkSammlung.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkHerkunft.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkQualitaet.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkHerausgabe.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkVerwendung.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkKoordinaten.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkShapeInfo.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpSichtbarkeit, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBestimmer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemWeitereBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemQuelle, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSammlung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHerkunft, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemQualitaet, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHerausgabe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVerwendung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemShapeInfo, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(chkBestimmer)
        LayoutMain.Controls.Add(chkWeitereBeobachter)
        LayoutMain.Controls.Add(chkQuelle)
        LayoutMain.Controls.Add(chkSammlung)
        LayoutMain.Controls.Add(chkHerkunft)
        LayoutMain.Controls.Add(chkQualitaet)
        LayoutMain.Controls.Add(chkHerausgabe)
        LayoutMain.Controls.Add(chkVerwendung)
        LayoutMain.Controls.Add(chkKoordinaten)
        LayoutMain.Controls.Add(chkShapeInfo)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(560, 420)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' chkBestimmer
        ' 
        chkBestimmer.AccessibleDescription = "Zeigt das Feld Bestimmer in der Eingabe des Moduls Monitoring Fischotter."
        chkBestimmer.AccessibleName = "Bestimmer"
        chkBestimmer.Location = New Point(12, 35)
        chkBestimmer.Name = "chkBestimmer"
        chkBestimmer.Properties.Caption = "&Bestimmer"
        chkBestimmer.Size = New Size(536, 20)
        chkBestimmer.StyleController = LayoutMain
        chkBestimmer.TabIndex = 0
        ' 
        ' chkWeitereBeobachter
        ' 
        chkWeitereBeobachter.AccessibleDescription = "Zeigt das Feld Weitere Beobachter in der Eingabe des Moduls Monitoring Fischotter."
        chkWeitereBeobachter.AccessibleName = "Weitere Beobachter"
        chkWeitereBeobachter.Location = New Point(12, 59)
        chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        chkWeitereBeobachter.Properties.Caption = "&Weitere Beobachter"
        chkWeitereBeobachter.Size = New Size(536, 20)
        chkWeitereBeobachter.StyleController = LayoutMain
        chkWeitereBeobachter.TabIndex = 1
        ' 
        ' chkQuelle
        ' 
        chkQuelle.AccessibleDescription = "Zeigt das Feld Quelle in der Eingabe des Moduls Monitoring Fischotter."
        chkQuelle.AccessibleName = "Quelle"
        chkQuelle.Location = New Point(12, 83)
        chkQuelle.Name = "chkQuelle"
        chkQuelle.Properties.Caption = "&Quelle"
        chkQuelle.Size = New Size(536, 20)
        chkQuelle.StyleController = LayoutMain
        chkQuelle.TabIndex = 2
        ' 
        ' chkSammlung
        ' 
        chkSammlung.AccessibleDescription = "Zeigt das Feld Sammlung in der Eingabe des Moduls Monitoring Fischotter."
        chkSammlung.AccessibleName = "Sammlung"
        chkSammlung.Location = New Point(12, 107)
        chkSammlung.Name = "chkSammlung"
        chkSammlung.Properties.Caption = "&Sammlung"
        chkSammlung.Size = New Size(536, 20)
        chkSammlung.StyleController = LayoutMain
        chkSammlung.TabIndex = 3
        ' 
        ' chkHerkunft
        ' 
        chkHerkunft.AccessibleDescription = "Zeigt das Feld Herkunft in der Eingabe des Moduls Monitoring Fischotter."
        chkHerkunft.AccessibleName = "Herkunft"
        chkHerkunft.Location = New Point(12, 131)
        chkHerkunft.Name = "chkHerkunft"
        chkHerkunft.Properties.Caption = "Herk&unft"
        chkHerkunft.Size = New Size(536, 20)
        chkHerkunft.StyleController = LayoutMain
        chkHerkunft.TabIndex = 4
        ' 
        ' chkQualitaet
        ' 
        chkQualitaet.AccessibleDescription = "Zeigt das Feld Qualität in der Eingabe des Moduls Monitoring Fischotter."
        chkQualitaet.AccessibleName = "Qualität"
        chkQualitaet.Location = New Point(12, 155)
        chkQualitaet.Name = "chkQualitaet"
        chkQualitaet.Properties.Caption = "Qua&lität"
        chkQualitaet.Size = New Size(536, 20)
        chkQualitaet.StyleController = LayoutMain
        chkQualitaet.TabIndex = 5
        ' 
        ' chkHerausgabe
        ' 
        chkHerausgabe.AccessibleDescription = "Zeigt das Feld Herausgabegenauigkeit in der Eingabe des Moduls Monitoring Fischo" &
    "tter."
        chkHerausgabe.AccessibleName = "Herausgabegenauigkeit"
        chkHerausgabe.Location = New Point(12, 179)
        chkHerausgabe.Name = "chkHerausgabe"
        chkHerausgabe.Properties.Caption = "&Herausgabegenauigkeit"
        chkHerausgabe.Size = New Size(536, 20)
        chkHerausgabe.StyleController = LayoutMain
        chkHerausgabe.TabIndex = 6
        ' 
        ' chkVerwendung
        ' 
        chkVerwendung.AccessibleDescription = "Zeigt das Feld Verwendung in der Eingabe des Moduls Monitoring Fischotter."
        chkVerwendung.AccessibleName = "Verwendung"
        chkVerwendung.Location = New Point(12, 203)
        chkVerwendung.Name = "chkVerwendung"
        chkVerwendung.Properties.Caption = "&Verwendung"
        chkVerwendung.Size = New Size(536, 20)
        chkVerwendung.StyleController = LayoutMain
        chkVerwendung.TabIndex = 7
        ' 
        ' chkKoordinaten
        ' 
        chkKoordinaten.AccessibleDescription = "Zeigt das Feld Koordinaten in der Eingabe des Moduls Monitoring Fischotter."
        chkKoordinaten.AccessibleName = "Koordinaten"
        chkKoordinaten.Location = New Point(12, 227)
        chkKoordinaten.Name = "chkKoordinaten"
        chkKoordinaten.Properties.Caption = "&Koordinaten"
        chkKoordinaten.Size = New Size(536, 20)
        chkKoordinaten.StyleController = LayoutMain
        chkKoordinaten.TabIndex = 8
        ' 
        ' chkShapeInfo
        ' 
        chkShapeInfo.AccessibleDescription = "Zeigt die Shape-Informationen in der Eingabe des Moduls Monitoring Fischotter."
        chkShapeInfo.AccessibleName = "Shape-Informationen"
        chkShapeInfo.Location = New Point(12, 251)
        chkShapeInfo.Name = "chkShapeInfo"
        chkShapeInfo.Properties.Caption = "Shape-&Informationen"
        chkShapeInfo.Size = New Size(536, 20)
        chkShapeInfo.StyleController = LayoutMain
        chkShapeInfo.TabIndex = 9
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpSichtbarkeit, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(560, 420)
        Root.TextVisible = False
        ' 
        ' grpSichtbarkeit
        ' 
        grpSichtbarkeit.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        grpSichtbarkeit.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBestimmer, itemWeitereBeobachter, itemQuelle, itemSammlung, itemHerkunft, itemQualitaet, itemHerausgabe, itemVerwendung, itemKoordinaten, itemShapeInfo})
        grpSichtbarkeit.Location = New Point(0, 0)
        grpSichtbarkeit.Name = "grpSichtbarkeit"
        grpSichtbarkeit.Size = New Size(560, 263)
        grpSichtbarkeit.Text = "Sichtbarkeit von Eingabefeldern im Modul Monitoring Fischotter"
        ' 
        ' itemBestimmer
        ' 
        itemBestimmer.Control = chkBestimmer
        itemBestimmer.Location = New Point(0, 0)
        itemBestimmer.Name = "itemBestimmer"
        itemBestimmer.Size = New Size(540, 24)
        itemBestimmer.TextVisible = False
        ' 
        ' itemWeitereBeobachter
        ' 
        itemWeitereBeobachter.Control = chkWeitereBeobachter
        itemWeitereBeobachter.Location = New Point(0, 24)
        itemWeitereBeobachter.Name = "itemWeitereBeobachter"
        itemWeitereBeobachter.Size = New Size(540, 24)
        itemWeitereBeobachter.TextVisible = False
        ' 
        ' itemQuelle
        ' 
        itemQuelle.Control = chkQuelle
        itemQuelle.Location = New Point(0, 48)
        itemQuelle.Name = "itemQuelle"
        itemQuelle.Size = New Size(540, 24)
        itemQuelle.TextVisible = False
        ' 
        ' itemSammlung
        ' 
        itemSammlung.Control = chkSammlung
        itemSammlung.Location = New Point(0, 72)
        itemSammlung.Name = "itemSammlung"
        itemSammlung.Size = New Size(540, 24)
        itemSammlung.TextVisible = False
        ' 
        ' itemHerkunft
        ' 
        itemHerkunft.Control = chkHerkunft
        itemHerkunft.Location = New Point(0, 96)
        itemHerkunft.Name = "itemHerkunft"
        itemHerkunft.Size = New Size(540, 24)
        itemHerkunft.TextVisible = False
        ' 
        ' itemQualitaet
        ' 
        itemQualitaet.Control = chkQualitaet
        itemQualitaet.Location = New Point(0, 120)
        itemQualitaet.Name = "itemQualitaet"
        itemQualitaet.Size = New Size(540, 24)
        itemQualitaet.TextVisible = False
        ' 
        ' itemHerausgabe
        ' 
        itemHerausgabe.Control = chkHerausgabe
        itemHerausgabe.Location = New Point(0, 144)
        itemHerausgabe.Name = "itemHerausgabe"
        itemHerausgabe.Size = New Size(540, 24)
        itemHerausgabe.TextVisible = False
        ' 
        ' itemVerwendung
        ' 
        itemVerwendung.Control = chkVerwendung
        itemVerwendung.Location = New Point(0, 168)
        itemVerwendung.Name = "itemVerwendung"
        itemVerwendung.Size = New Size(540, 24)
        itemVerwendung.TextVisible = False
        ' 
        ' itemKoordinaten
        ' 
        itemKoordinaten.Control = chkKoordinaten
        itemKoordinaten.Location = New Point(0, 192)
        itemKoordinaten.Name = "itemKoordinaten"
        itemKoordinaten.Size = New Size(540, 24)
        itemKoordinaten.TextVisible = False
        ' 
        ' itemShapeInfo
        ' 
        itemShapeInfo.Control = chkShapeInfo
        itemShapeInfo.Location = New Point(0, 216)
        itemShapeInfo.Name = "itemShapeInfo"
        itemShapeInfo.Size = New Size(540, 24)
        itemShapeInfo.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 263)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(560, 157)
        ' 
        ' ctlSichtbarkeitFischotter
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "ctlSichtbarkeitFischotter"
        Size = New Size(560, 420)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(chkBestimmer.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkWeitereBeobachter.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkQuelle.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkSammlung.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkHerkunft.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkQualitaet.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkHerausgabe.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkVerwendung.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkKoordinaten.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkShapeInfo.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpSichtbarkeit, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBestimmer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemWeitereBeobachter, ComponentModel.ISupportInitialize).EndInit()
        CType(itemQuelle, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSammlung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHerkunft, ComponentModel.ISupportInitialize).EndInit()
        CType(itemQualitaet, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHerausgabe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVerwendung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemShapeInfo, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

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
    Friend WithEvents itemShapeInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
