Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlAnsicht
    Inherits ctlOptionsseite

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.chkPflichtfelderHervorheben = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExcludeAddInData = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowGeoItemsAdministrative = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowGeoItemsNaturraum = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowGeoItemsOther = New DevExpress.XtraEditors.CheckEdit()
        Me.cboListItemSize = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboListItemFont = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboListFrozenColumns = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.chkShowOrteUndGebieteIcon = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowRLStand = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAntwortzeit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDisplayDisabledOrteTree = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDisplayDisabledOrteTreeList = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowTimeLine = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowFFHMonitoring = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowGefaehrdungKonfliktMassnahme = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowHabitat = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowRegionen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowShapeData = New DevExpress.XtraEditors.CheckEdit()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Me.cboNotation = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboRaster = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboVisualTheme = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpEingabe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemPflichtfelderHervorheben = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExcludeAddInData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpGeo = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGeoItemsAdministrative = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeoItemsNaturraum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeoItemsOther = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpListe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemListItemSize = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemListItemFont = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemListFrozenColumns = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowOrteUndGebieteIcon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowRLStand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAntwortzeit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpOrte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDisplayDisabledOrteTree = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDisplayDisabledOrteTreeList = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowTimeLine = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowFFHMonitoring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowGefaehrdungKonfliktMassnahme = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowHabitat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowRegionen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowShapeData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpWeitere = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNotation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRaster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVisualTheme = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPflichtfelderHervorheben.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExcludeAddInData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGeoItemsAdministrative.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGeoItemsNaturraum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGeoItemsOther.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOrteUndGebieteIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRLStand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAntwortzeit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayDisabledOrteTree.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayDisabledOrteTreeList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTimeLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowFFHMonitoring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGefaehrdungKonfliktMassnahme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowHabitat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRegionen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowShapeData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEingabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPflichtfelderHervorheben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExcludeAddInData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGeo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeoItemsAdministrative, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeoItemsNaturraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeoItemsOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListItemSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListItemFont, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListFrozenColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowOrteUndGebieteIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowRLStand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAntwortzeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDisplayDisabledOrteTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDisplayDisabledOrteTreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowTimeLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowFFHMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowGefaehrdungKonfliktMassnahme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowHabitat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowShapeData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWeitere, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNotation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVisualTheme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkPflichtfelderHervorheben)
        Me.LayoutMain.Controls.Add(Me.chkExcludeAddInData)
        Me.LayoutMain.Controls.Add(Me.chkShowGeoItemsAdministrative)
        Me.LayoutMain.Controls.Add(Me.chkShowGeoItemsNaturraum)
        Me.LayoutMain.Controls.Add(Me.chkShowGeoItemsOther)
        Me.LayoutMain.Controls.Add(Me.cboListItemSize)
        Me.LayoutMain.Controls.Add(Me.cboListItemFont)
        Me.LayoutMain.Controls.Add(Me.cboListFrozenColumns)
        Me.LayoutMain.Controls.Add(Me.chkShowOrteUndGebieteIcon)
        Me.LayoutMain.Controls.Add(Me.chkShowRLStand)
        Me.LayoutMain.Controls.Add(Me.chkAntwortzeit)
        Me.LayoutMain.Controls.Add(Me.chkDisplayDisabledOrteTree)
        Me.LayoutMain.Controls.Add(Me.chkDisplayDisabledOrteTreeList)
        Me.LayoutMain.Controls.Add(Me.chkShowTimeLine)
        Me.LayoutMain.Controls.Add(Me.chkShowFFHMonitoring)
        Me.LayoutMain.Controls.Add(Me.chkShowGefaehrdungKonfliktMassnahme)
        Me.LayoutMain.Controls.Add(Me.chkShowHabitat)
        Me.LayoutMain.Controls.Add(Me.chkShowRegionen)
        Me.LayoutMain.Controls.Add(Me.chkShowShapeData)
        Me.LayoutMain.Controls.Add(Me.cboEPSG)
        Me.LayoutMain.Controls.Add(Me.cboNotation)
        Me.LayoutMain.Controls.Add(Me.cboRaster)
        Me.LayoutMain.Controls.Add(Me.cboVisualTheme)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkPflichtfelderHervorheben
        '
        Me.chkPflichtfelderHervorheben.AccessibleDescription = "Hebt Felder hervor, die ausgefüllt werden müssen."
        Me.chkPflichtfelderHervorheben.AccessibleName = "Pflichtfelder hervorheben"
        Me.chkPflichtfelderHervorheben.Location = New System.Drawing.Point(12, 59)
        Me.chkPflichtfelderHervorheben.Name = "chkPflichtfelderHervorheben"
        Me.chkPflichtfelderHervorheben.Properties.Caption = "Pflichtfelder hervorheben"
        Me.chkPflichtfelderHervorheben.Size = New System.Drawing.Size(536, 20)
        Me.chkPflichtfelderHervorheben.StyleController = Me.LayoutMain
        Me.chkPflichtfelderHervorheben.TabIndex = 1
        '
        'chkExcludeAddInData
        '
        Me.chkExcludeAddInData.AccessibleDescription = "Blendet Datensätze aus, die aus Zusatzmodulen stammen."
        Me.chkExcludeAddInData.AccessibleName = "Datensätze aus Zusatzmodulen nicht anzeigen"
        Me.chkExcludeAddInData.Location = New System.Drawing.Point(12, 83)
        Me.chkExcludeAddInData.Name = "chkExcludeAddInData"
        Me.chkExcludeAddInData.Properties.Caption = "Datensätze aus Zusatzmodulen nicht anzeigen"
        Me.chkExcludeAddInData.Size = New System.Drawing.Size(536, 20)
        Me.chkExcludeAddInData.StyleController = Me.LayoutMain
        Me.chkExcludeAddInData.TabIndex = 2
        '
        'chkShowGeoItemsAdministrative
        '
        Me.chkShowGeoItemsAdministrative.AccessibleDescription = "Zeigt administrative Angaben zu geographischen Elementen."
        Me.chkShowGeoItemsAdministrative.AccessibleName = "Administrative Informationen anzeigen"
        Me.chkShowGeoItemsAdministrative.Location = New System.Drawing.Point(12, 130)
        Me.chkShowGeoItemsAdministrative.Name = "chkShowGeoItemsAdministrative"
        Me.chkShowGeoItemsAdministrative.Properties.Caption = "Administrative Informationen anzeigen"
        Me.chkShowGeoItemsAdministrative.Size = New System.Drawing.Size(536, 20)
        Me.chkShowGeoItemsAdministrative.StyleController = Me.LayoutMain
        Me.chkShowGeoItemsAdministrative.TabIndex = 3
        '
        'chkShowGeoItemsNaturraum
        '
        Me.chkShowGeoItemsNaturraum.AccessibleDescription = "Zeigt Angaben zum Naturraum bei geographischen Elementen."
        Me.chkShowGeoItemsNaturraum.AccessibleName = "Informationen zum Naturraum anzeigen"
        Me.chkShowGeoItemsNaturraum.Location = New System.Drawing.Point(12, 154)
        Me.chkShowGeoItemsNaturraum.Name = "chkShowGeoItemsNaturraum"
        Me.chkShowGeoItemsNaturraum.Properties.Caption = "Informationen zum Naturraum anzeigen"
        Me.chkShowGeoItemsNaturraum.Size = New System.Drawing.Size(536, 20)
        Me.chkShowGeoItemsNaturraum.StyleController = Me.LayoutMain
        Me.chkShowGeoItemsNaturraum.TabIndex = 4
        '
        'chkShowGeoItemsOther
        '
        Me.chkShowGeoItemsOther.AccessibleDescription = "Zeigt die übrigen Angaben zu geographischen Elementen."
        Me.chkShowGeoItemsOther.AccessibleName = "Andere Informationen anzeigen"
        Me.chkShowGeoItemsOther.Location = New System.Drawing.Point(12, 178)
        Me.chkShowGeoItemsOther.Name = "chkShowGeoItemsOther"
        Me.chkShowGeoItemsOther.Properties.Caption = "Andere Informationen anzeigen"
        Me.chkShowGeoItemsOther.Size = New System.Drawing.Size(536, 20)
        Me.chkShowGeoItemsOther.StyleController = Me.LayoutMain
        Me.chkShowGeoItemsOther.TabIndex = 5
        '
        'cboListItemSize
        '
        Me.cboListItemSize.AccessibleDescription = "Die Zeilenhöhe in den Listen."
        Me.cboListItemSize.AccessibleName = "Schriftgröße in den Listen"
        Me.cboListItemSize.Location = New System.Drawing.Point(240, 225)
        Me.cboListItemSize.Name = "cboListItemSize"
        Me.cboListItemSize.Size = New System.Drawing.Size(308, 22)
        Me.cboListItemSize.TabIndex = 6
        '
        'cboListItemFont
        '
        Me.cboListItemFont.AccessibleDescription = "Die Schriftart, in der die Listen dargestellt werden."
        Me.cboListItemFont.AccessibleName = "Schriftart in den Listen"
        Me.cboListItemFont.Location = New System.Drawing.Point(240, 251)
        Me.cboListItemFont.Name = "cboListItemFont"
        Me.cboListItemFont.Size = New System.Drawing.Size(308, 22)
        Me.cboListItemFont.TabIndex = 7
        '
        'cboListFrozenColumns
        '
        Me.cboListFrozenColumns.AccessibleDescription = "Wie viele Spalten am linken Rand stehen bleiben, wenn waagerecht gescrollt wird."
        Me.cboListFrozenColumns.AccessibleName = "Anzahl feststehender Spalten"
        Me.cboListFrozenColumns.Location = New System.Drawing.Point(240, 277)
        Me.cboListFrozenColumns.Name = "cboListFrozenColumns"
        Me.cboListFrozenColumns.Size = New System.Drawing.Size(308, 22)
        Me.cboListFrozenColumns.TabIndex = 8
        '
        'chkShowOrteUndGebieteIcon
        '
        Me.chkShowOrteUndGebieteIcon.AccessibleDescription = "Zeigt in der Liste ein Symbol für die Ortszuordnung."
        Me.chkShowOrteUndGebieteIcon.AccessibleName = "Icon für Ortszuordnung anzeigen"
        Me.chkShowOrteUndGebieteIcon.Location = New System.Drawing.Point(12, 303)
        Me.chkShowOrteUndGebieteIcon.Name = "chkShowOrteUndGebieteIcon"
        Me.chkShowOrteUndGebieteIcon.Properties.Caption = "Icon für Ortszuordnung anzeigen"
        Me.chkShowOrteUndGebieteIcon.Size = New System.Drawing.Size(536, 20)
        Me.chkShowOrteUndGebieteIcon.StyleController = Me.LayoutMain
        Me.chkShowOrteUndGebieteIcon.TabIndex = 9
        '
        'chkShowRLStand
        '
        Me.chkShowRLStand.AccessibleDescription = "Zeigt das Jahr, auf das sich der Rote-Liste-Status bezieht."
        Me.chkShowRLStand.AccessibleName = "Rote Liste Stand anzeigen (Jahr)"
        Me.chkShowRLStand.Location = New System.Drawing.Point(12, 327)
        Me.chkShowRLStand.Name = "chkShowRLStand"
        Me.chkShowRLStand.Properties.Caption = "Rote Liste Stand anzeigen (Jahr)"
        Me.chkShowRLStand.Size = New System.Drawing.Size(536, 20)
        Me.chkShowRLStand.StyleController = Me.LayoutMain
        Me.chkShowRLStand.TabIndex = 10
        '
        'chkAntwortzeit
        '
        Me.chkAntwortzeit.AccessibleDescription = "Zeigt in der Statusleiste, wie lange der Server für die letzte Abfrage gebraucht " &
    "hat."
        Me.chkAntwortzeit.AccessibleName = "Server-Antwortzeit in der Statusleiste anzeigen"
        Me.chkAntwortzeit.Location = New System.Drawing.Point(12, 351)
        Me.chkAntwortzeit.Name = "chkAntwortzeit"
        Me.chkAntwortzeit.Properties.Caption = "Server-Antwortzeit in der Statusleiste anzeigen"
        Me.chkAntwortzeit.Size = New System.Drawing.Size(536, 20)
        Me.chkAntwortzeit.StyleController = Me.LayoutMain
        Me.chkAntwortzeit.TabIndex = 11
        '
        'chkDisplayDisabledOrteTree
        '
        Me.chkDisplayDisabledOrteTree.AccessibleDescription = "Zeigt auch ausgeblendete Orte in der Baumstruktur."
        Me.chkDisplayDisabledOrteTree.AccessibleName = "Ausgeblendete Orte in der Baumstruktur im Modul Orte und Gebiete anzeigen"
        Me.chkDisplayDisabledOrteTree.Location = New System.Drawing.Point(12, 398)
        Me.chkDisplayDisabledOrteTree.Name = "chkDisplayDisabledOrteTree"
        Me.chkDisplayDisabledOrteTree.Properties.Caption = "Ausgeblendete Orte in der Baumstruktur im Modul Orte und Gebiete anzeigen"
        Me.chkDisplayDisabledOrteTree.Size = New System.Drawing.Size(536, 20)
        Me.chkDisplayDisabledOrteTree.StyleController = Me.LayoutMain
        Me.chkDisplayDisabledOrteTree.TabIndex = 12
        '
        'chkDisplayDisabledOrteTreeList
        '
        Me.chkDisplayDisabledOrteTreeList.AccessibleDescription = "Zeigt auch ausgeblendete Orte in der Liste zur Baumstruktur."
        Me.chkDisplayDisabledOrteTreeList.AccessibleName = "Ausgeblendete Orte in der Liste der Baumstruktur im Modul Orte und Gebiete anzeige" &
    "n"
        Me.chkDisplayDisabledOrteTreeList.Location = New System.Drawing.Point(12, 422)
        Me.chkDisplayDisabledOrteTreeList.Name = "chkDisplayDisabledOrteTreeList"
        Me.chkDisplayDisabledOrteTreeList.Properties.Caption = "Ausgeblendete Orte in der Liste der Baumstruktur im Modul Orte und Gebiete anzeige" &
    "n"
        Me.chkDisplayDisabledOrteTreeList.Size = New System.Drawing.Size(536, 20)
        Me.chkDisplayDisabledOrteTreeList.StyleController = Me.LayoutMain
        Me.chkDisplayDisabledOrteTreeList.TabIndex = 13
        '
        'chkShowTimeLine
        '
        Me.chkShowTimeLine.AccessibleDescription = "Zeigt den Bereich Dokumentation im Modul Orte und Gebiete."
        Me.chkShowTimeLine.AccessibleName = "Bereich Dokumentation anzeigen"
        Me.chkShowTimeLine.Location = New System.Drawing.Point(12, 446)
        Me.chkShowTimeLine.Name = "chkShowTimeLine"
        Me.chkShowTimeLine.Properties.Caption = "Bereich Dokumentation anzeigen"
        Me.chkShowTimeLine.Size = New System.Drawing.Size(536, 20)
        Me.chkShowTimeLine.StyleController = Me.LayoutMain
        Me.chkShowTimeLine.TabIndex = 14
        '
        'chkShowFFHMonitoring
        '
        Me.chkShowFFHMonitoring.AccessibleDescription = "Zeigt den Bereich FFH-Monitoring im Modul Orte und Gebiete."
        Me.chkShowFFHMonitoring.AccessibleName = "Bereich FFH-Monitoring anzeigen"
        Me.chkShowFFHMonitoring.Location = New System.Drawing.Point(12, 470)
        Me.chkShowFFHMonitoring.Name = "chkShowFFHMonitoring"
        Me.chkShowFFHMonitoring.Properties.Caption = "Bereich FFH-Monitoring anzeigen"
        Me.chkShowFFHMonitoring.Size = New System.Drawing.Size(536, 20)
        Me.chkShowFFHMonitoring.StyleController = Me.LayoutMain
        Me.chkShowFFHMonitoring.TabIndex = 15
        '
        'chkShowGefaehrdungKonfliktMassnahme
        '
        Me.chkShowGefaehrdungKonfliktMassnahme.AccessibleDescription = "Zeigt den Bereich Gefährdungen, Konflikte und Maßnahmen im Modul Orte und Gebiet" &
    "e."
        Me.chkShowGefaehrdungKonfliktMassnahme.AccessibleName = "Bereich Gefährdungen, Konflikte und Maßnahmen anzeigen"
        Me.chkShowGefaehrdungKonfliktMassnahme.Location = New System.Drawing.Point(12, 494)
        Me.chkShowGefaehrdungKonfliktMassnahme.Name = "chkShowGefaehrdungKonfliktMassnahme"
        Me.chkShowGefaehrdungKonfliktMassnahme.Properties.Caption = "Bereich Gefährdungen, Konflikte und Maßnahmen anzeigen"
        Me.chkShowGefaehrdungKonfliktMassnahme.Size = New System.Drawing.Size(536, 20)
        Me.chkShowGefaehrdungKonfliktMassnahme.StyleController = Me.LayoutMain
        Me.chkShowGefaehrdungKonfliktMassnahme.TabIndex = 16
        '
        'chkShowHabitat
        '
        Me.chkShowHabitat.AccessibleDescription = "Zeigt den Bereich Habitatdaten im Modul Orte und Gebiete."
        Me.chkShowHabitat.AccessibleName = "Bereich Habitatdaten anzeigen"
        Me.chkShowHabitat.Location = New System.Drawing.Point(12, 518)
        Me.chkShowHabitat.Name = "chkShowHabitat"
        Me.chkShowHabitat.Properties.Caption = "Bereich Habitatdaten anzeigen"
        Me.chkShowHabitat.Size = New System.Drawing.Size(536, 20)
        Me.chkShowHabitat.StyleController = Me.LayoutMain
        Me.chkShowHabitat.TabIndex = 17
        '
        'chkShowRegionen
        '
        Me.chkShowRegionen.AccessibleDescription = "Zeigt den Bereich Räumliche Einheiten im Modul Orte und Gebiete."
        Me.chkShowRegionen.AccessibleName = "Bereich Räumliche Einheiten anzeigen"
        Me.chkShowRegionen.Location = New System.Drawing.Point(12, 542)
        Me.chkShowRegionen.Name = "chkShowRegionen"
        Me.chkShowRegionen.Properties.Caption = "Bereich Räumliche Einheiten anzeigen"
        Me.chkShowRegionen.Size = New System.Drawing.Size(536, 20)
        Me.chkShowRegionen.StyleController = Me.LayoutMain
        Me.chkShowRegionen.TabIndex = 18
        '
        'chkShowShapeData
        '
        Me.chkShowShapeData.AccessibleDescription = "Zeigt den Bereich Shape-Daten im Modul Orte und Gebiete."
        Me.chkShowShapeData.AccessibleName = "Bereich Shape-Daten anzeigen"
        Me.chkShowShapeData.Location = New System.Drawing.Point(12, 566)
        Me.chkShowShapeData.Name = "chkShowShapeData"
        Me.chkShowShapeData.Properties.Caption = "Bereich Shape-Daten anzeigen"
        Me.chkShowShapeData.Size = New System.Drawing.Size(536, 20)
        Me.chkShowShapeData.StyleController = Me.LayoutMain
        Me.chkShowShapeData.TabIndex = 19
        '
        'cboEPSG
        '
        Me.cboEPSG.AccessibleDescription = "Das Koordinatenreferenzsystem, in dem Koordinaten angezeigt werden."
        Me.cboEPSG.AccessibleName = "Referenzsystem"
        Me.cboEPSG.Location = New System.Drawing.Point(240, 613)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.Size = New System.Drawing.Size(308, 22)
        Me.cboEPSG.TabIndex = 20
        '
        'cboNotation
        '
        Me.cboNotation.AccessibleDescription = "Die Schreibweise, in der geographische Koordinaten angezeigt werden."
        Me.cboNotation.AccessibleName = "Anzeige geographischer Koordinaten"
        Me.cboNotation.Location = New System.Drawing.Point(240, 639)
        Me.cboNotation.Name = "cboNotation"
        Me.cboNotation.Size = New System.Drawing.Size(308, 22)
        Me.cboNotation.TabIndex = 21
        '
        'cboRaster
        '
        Me.cboRaster.AccessibleDescription = "Das Raster, das über WebTile-Karten gelegt wird."
        Me.cboRaster.AccessibleName = "Raster in WebTile-Karten"
        Me.cboRaster.Location = New System.Drawing.Point(240, 665)
        Me.cboRaster.Name = "cboRaster"
        Me.cboRaster.Size = New System.Drawing.Size(308, 22)
        Me.cboRaster.TabIndex = 22
        '
        'cboVisualTheme
        '
        Me.cboVisualTheme.AccessibleDescription = "Das Erscheinungsbild der Anwendung."
        Me.cboVisualTheme.AccessibleName = "Anwendungsdesign"
        Me.cboVisualTheme.Location = New System.Drawing.Point(240, 691)
        Me.cboVisualTheme.Name = "cboVisualTheme"
        Me.cboVisualTheme.Size = New System.Drawing.Size(308, 22)
        Me.cboVisualTheme.TabIndex = 23
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpEingabe, Me.grpGeo, Me.grpListe, Me.grpOrte, Me.grpWeitere, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpEingabe
        '
        Me.grpEingabe.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpEingabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPflichtfelderHervorheben, Me.itemExcludeAddInData})
        Me.grpEingabe.Location = New System.Drawing.Point(0, 0)
        Me.grpEingabe.Name = "grpEingabe"
        Me.grpEingabe.Size = New System.Drawing.Size(560, 71)
        Me.grpEingabe.Text = "Ansichtsoptionen der Eingabe"
        '
        'itemPflichtfelderHervorheben
        '
        Me.itemPflichtfelderHervorheben.Control = Me.chkPflichtfelderHervorheben
        Me.itemPflichtfelderHervorheben.Location = New System.Drawing.Point(0, 0)
        Me.itemPflichtfelderHervorheben.Name = "itemPflichtfelderHervorheben"
        Me.itemPflichtfelderHervorheben.Size = New System.Drawing.Size(540, 24)
        Me.itemPflichtfelderHervorheben.TextVisible = False
        '
        'itemExcludeAddInData
        '
        Me.itemExcludeAddInData.Control = Me.chkExcludeAddInData
        Me.itemExcludeAddInData.Location = New System.Drawing.Point(0, 24)
        Me.itemExcludeAddInData.Name = "itemExcludeAddInData"
        Me.itemExcludeAddInData.Size = New System.Drawing.Size(540, 24)
        Me.itemExcludeAddInData.TextVisible = False
        '
        'grpGeo
        '
        Me.grpGeo.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpGeo.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGeoItemsAdministrative, Me.itemGeoItemsNaturraum, Me.itemGeoItemsOther})
        Me.grpGeo.Location = New System.Drawing.Point(0, 95)
        Me.grpGeo.Name = "grpGeo"
        Me.grpGeo.Size = New System.Drawing.Size(560, 95)
        Me.grpGeo.Text = "Ansichtsoptionen für Geographische Elemente"
        '
        'itemGeoItemsAdministrative
        '
        Me.itemGeoItemsAdministrative.Control = Me.chkShowGeoItemsAdministrative
        Me.itemGeoItemsAdministrative.Location = New System.Drawing.Point(0, 0)
        Me.itemGeoItemsAdministrative.Name = "itemGeoItemsAdministrative"
        Me.itemGeoItemsAdministrative.Size = New System.Drawing.Size(540, 24)
        Me.itemGeoItemsAdministrative.TextVisible = False
        '
        'itemGeoItemsNaturraum
        '
        Me.itemGeoItemsNaturraum.Control = Me.chkShowGeoItemsNaturraum
        Me.itemGeoItemsNaturraum.Location = New System.Drawing.Point(0, 24)
        Me.itemGeoItemsNaturraum.Name = "itemGeoItemsNaturraum"
        Me.itemGeoItemsNaturraum.Size = New System.Drawing.Size(540, 24)
        Me.itemGeoItemsNaturraum.TextVisible = False
        '
        'itemGeoItemsOther
        '
        Me.itemGeoItemsOther.Control = Me.chkShowGeoItemsOther
        Me.itemGeoItemsOther.Location = New System.Drawing.Point(0, 48)
        Me.itemGeoItemsOther.Name = "itemGeoItemsOther"
        Me.itemGeoItemsOther.Size = New System.Drawing.Size(540, 24)
        Me.itemGeoItemsOther.TextVisible = False
        '
        'grpListe
        '
        Me.grpListe.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpListe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemListItemSize, Me.itemListItemFont, Me.itemListFrozenColumns, Me.itemShowOrteUndGebieteIcon, Me.itemShowRLStand, Me.itemAntwortzeit})
        Me.grpListe.Location = New System.Drawing.Point(0, 190)
        Me.grpListe.Name = "grpListe"
        Me.grpListe.Size = New System.Drawing.Size(560, 179)
        Me.grpListe.Text = "Ansichtsoptionen der Liste"
        '
        'itemListItemSize
        '
        Me.itemListItemSize.Control = Me.cboListItemSize
        Me.itemListItemSize.Location = New System.Drawing.Point(0, 0)
        Me.itemListItemSize.Name = "itemListItemSize"
        Me.itemListItemSize.Size = New System.Drawing.Size(540, 26)
        Me.itemListItemSize.Text = "Schrift&größe in den Listen"
        '
        'itemListItemFont
        '
        Me.itemListItemFont.Control = Me.cboListItemFont
        Me.itemListItemFont.Location = New System.Drawing.Point(0, 26)
        Me.itemListItemFont.Name = "itemListItemFont"
        Me.itemListItemFont.Size = New System.Drawing.Size(540, 26)
        Me.itemListItemFont.Text = "Schrift&art in den Listen"
        '
        'itemListFrozenColumns
        '
        Me.itemListFrozenColumns.Control = Me.cboListFrozenColumns
        Me.itemListFrozenColumns.Location = New System.Drawing.Point(0, 52)
        Me.itemListFrozenColumns.Name = "itemListFrozenColumns"
        Me.itemListFrozenColumns.Size = New System.Drawing.Size(540, 26)
        Me.itemListFrozenColumns.Text = "Anzahl &feststehender Spalten"
        '
        'itemShowOrteUndGebieteIcon
        '
        Me.itemShowOrteUndGebieteIcon.Control = Me.chkShowOrteUndGebieteIcon
        Me.itemShowOrteUndGebieteIcon.Location = New System.Drawing.Point(0, 78)
        Me.itemShowOrteUndGebieteIcon.Name = "itemShowOrteUndGebieteIcon"
        Me.itemShowOrteUndGebieteIcon.Size = New System.Drawing.Size(540, 26)
        Me.itemShowOrteUndGebieteIcon.TextVisible = False
        '
        'itemShowRLStand
        '
        Me.itemShowRLStand.Control = Me.chkShowRLStand
        Me.itemShowRLStand.Location = New System.Drawing.Point(0, 104)
        Me.itemShowRLStand.Name = "itemShowRLStand"
        Me.itemShowRLStand.Size = New System.Drawing.Size(540, 26)
        Me.itemShowRLStand.TextVisible = False
        '
        'itemAntwortzeit
        '
        Me.itemAntwortzeit.Control = Me.chkAntwortzeit
        Me.itemAntwortzeit.Location = New System.Drawing.Point(0, 130)
        Me.itemAntwortzeit.Name = "itemAntwortzeit"
        Me.itemAntwortzeit.Size = New System.Drawing.Size(540, 26)
        Me.itemAntwortzeit.TextVisible = False
        '
        'grpOrte
        '
        Me.grpOrte.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpOrte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDisplayDisabledOrteTree, Me.itemDisplayDisabledOrteTreeList, Me.itemShowTimeLine, Me.itemShowFFHMonitoring, Me.itemShowGefaehrdungKonfliktMassnahme, Me.itemShowHabitat, Me.itemShowRegionen, Me.itemShowShapeData})
        Me.grpOrte.Location = New System.Drawing.Point(0, 369)
        Me.grpOrte.Name = "grpOrte"
        Me.grpOrte.Size = New System.Drawing.Size(560, 215)
        Me.grpOrte.Text = "Ansichtsoptionen in Orte und Gebiete"
        '
        'itemDisplayDisabledOrteTree
        '
        Me.itemDisplayDisabledOrteTree.Control = Me.chkDisplayDisabledOrteTree
        Me.itemDisplayDisabledOrteTree.Location = New System.Drawing.Point(0, 0)
        Me.itemDisplayDisabledOrteTree.Name = "itemDisplayDisabledOrteTree"
        Me.itemDisplayDisabledOrteTree.Size = New System.Drawing.Size(540, 24)
        Me.itemDisplayDisabledOrteTree.TextVisible = False
        '
        'itemDisplayDisabledOrteTreeList
        '
        Me.itemDisplayDisabledOrteTreeList.Control = Me.chkDisplayDisabledOrteTreeList
        Me.itemDisplayDisabledOrteTreeList.Location = New System.Drawing.Point(0, 24)
        Me.itemDisplayDisabledOrteTreeList.Name = "itemDisplayDisabledOrteTreeList"
        Me.itemDisplayDisabledOrteTreeList.Size = New System.Drawing.Size(540, 24)
        Me.itemDisplayDisabledOrteTreeList.TextVisible = False
        '
        'itemShowTimeLine
        '
        Me.itemShowTimeLine.Control = Me.chkShowTimeLine
        Me.itemShowTimeLine.Location = New System.Drawing.Point(0, 48)
        Me.itemShowTimeLine.Name = "itemShowTimeLine"
        Me.itemShowTimeLine.Size = New System.Drawing.Size(540, 24)
        Me.itemShowTimeLine.TextVisible = False
        '
        'itemShowFFHMonitoring
        '
        Me.itemShowFFHMonitoring.Control = Me.chkShowFFHMonitoring
        Me.itemShowFFHMonitoring.Location = New System.Drawing.Point(0, 72)
        Me.itemShowFFHMonitoring.Name = "itemShowFFHMonitoring"
        Me.itemShowFFHMonitoring.Size = New System.Drawing.Size(540, 24)
        Me.itemShowFFHMonitoring.TextVisible = False
        '
        'itemShowGefaehrdungKonfliktMassnahme
        '
        Me.itemShowGefaehrdungKonfliktMassnahme.Control = Me.chkShowGefaehrdungKonfliktMassnahme
        Me.itemShowGefaehrdungKonfliktMassnahme.Location = New System.Drawing.Point(0, 96)
        Me.itemShowGefaehrdungKonfliktMassnahme.Name = "itemShowGefaehrdungKonfliktMassnahme"
        Me.itemShowGefaehrdungKonfliktMassnahme.Size = New System.Drawing.Size(540, 24)
        Me.itemShowGefaehrdungKonfliktMassnahme.TextVisible = False
        '
        'itemShowHabitat
        '
        Me.itemShowHabitat.Control = Me.chkShowHabitat
        Me.itemShowHabitat.Location = New System.Drawing.Point(0, 120)
        Me.itemShowHabitat.Name = "itemShowHabitat"
        Me.itemShowHabitat.Size = New System.Drawing.Size(540, 24)
        Me.itemShowHabitat.TextVisible = False
        '
        'itemShowRegionen
        '
        Me.itemShowRegionen.Control = Me.chkShowRegionen
        Me.itemShowRegionen.Location = New System.Drawing.Point(0, 144)
        Me.itemShowRegionen.Name = "itemShowRegionen"
        Me.itemShowRegionen.Size = New System.Drawing.Size(540, 24)
        Me.itemShowRegionen.TextVisible = False
        '
        'itemShowShapeData
        '
        Me.itemShowShapeData.Control = Me.chkShowShapeData
        Me.itemShowShapeData.Location = New System.Drawing.Point(0, 168)
        Me.itemShowShapeData.Name = "itemShowShapeData"
        Me.itemShowShapeData.Size = New System.Drawing.Size(540, 24)
        Me.itemShowShapeData.TextVisible = False
        '
        'grpWeitere
        '
        Me.grpWeitere.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpWeitere.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEPSG, Me.itemNotation, Me.itemRaster, Me.itemVisualTheme})
        Me.grpWeitere.Location = New System.Drawing.Point(0, 584)
        Me.grpWeitere.Name = "grpWeitere"
        Me.grpWeitere.Size = New System.Drawing.Size(560, 127)
        Me.grpWeitere.Text = "Weitere Ansichtsoptionen"
        '
        'itemEPSG
        '
        Me.itemEPSG.Control = Me.cboEPSG
        Me.itemEPSG.Location = New System.Drawing.Point(0, 0)
        Me.itemEPSG.Name = "itemEPSG"
        Me.itemEPSG.Size = New System.Drawing.Size(540, 26)
        Me.itemEPSG.Text = "&Referenzsystem"
        '
        'itemNotation
        '
        Me.itemNotation.Control = Me.cboNotation
        Me.itemNotation.Location = New System.Drawing.Point(0, 26)
        Me.itemNotation.Name = "itemNotation"
        Me.itemNotation.Size = New System.Drawing.Size(540, 26)
        Me.itemNotation.Text = "Anzeige geogr. &Koordinaten"
        '
        'itemRaster
        '
        Me.itemRaster.Control = Me.cboRaster
        Me.itemRaster.Location = New System.Drawing.Point(0, 52)
        Me.itemRaster.Name = "itemRaster"
        Me.itemRaster.Size = New System.Drawing.Size(540, 26)
        Me.itemRaster.Text = "Ras&ter in WebTile-Karten"
        '
        'itemVisualTheme
        '
        Me.itemVisualTheme.Control = Me.cboVisualTheme
        Me.itemVisualTheme.Location = New System.Drawing.Point(0, 78)
        Me.itemVisualTheme.Name = "itemVisualTheme"
        Me.itemVisualTheme.Size = New System.Drawing.Size(540, 26)
        Me.itemVisualTheme.Text = "Anwendungs&design"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 711)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlAnsicht
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlAnsicht"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkPflichtfelderHervorheben.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExcludeAddInData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGeoItemsAdministrative.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGeoItemsNaturraum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGeoItemsOther.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOrteUndGebieteIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRLStand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAntwortzeit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayDisabledOrteTree.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayDisabledOrteTreeList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTimeLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFFHMonitoring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGefaehrdungKonfliktMassnahme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowHabitat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRegionen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowShapeData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEingabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPflichtfelderHervorheben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExcludeAddInData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGeo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeoItemsAdministrative, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeoItemsNaturraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeoItemsOther, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListItemSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListItemFont, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListFrozenColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowOrteUndGebieteIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowRLStand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAntwortzeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDisplayDisabledOrteTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDisplayDisabledOrteTreeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowTimeLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowFFHMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowGefaehrdungKonfliktMassnahme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowHabitat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowRegionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowShapeData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWeitere, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNotation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVisualTheme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkPflichtfelderHervorheben As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExcludeAddInData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowGeoItemsAdministrative As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowGeoItemsNaturraum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowGeoItemsOther As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboListItemSize As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboListItemFont As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboListFrozenColumns As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents chkShowOrteUndGebieteIcon As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowRLStand As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAntwortzeit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDisplayDisabledOrteTree As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDisplayDisabledOrteTreeList As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowTimeLine As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowFFHMonitoring As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowGefaehrdungKonfliktMassnahme As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowHabitat As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowRegionen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowShapeData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents cboNotation As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboRaster As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboVisualTheme As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpEingabe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemPflichtfelderHervorheben As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemExcludeAddInData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpGeo As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGeoItemsAdministrative As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeoItemsNaturraum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeoItemsOther As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpListe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemListItemSize As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListItemFont As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListFrozenColumns As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowOrteUndGebieteIcon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowRLStand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAntwortzeit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpOrte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDisplayDisabledOrteTree As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDisplayDisabledOrteTreeList As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowTimeLine As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowFFHMonitoring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowGefaehrdungKonfliktMassnahme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowHabitat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowRegionen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowShapeData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWeitere As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNotation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRaster As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVisualTheme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
