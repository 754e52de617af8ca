Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlContextMenuItems
    Inherits ctlOptionsseite

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl
        Me.chkListeAenderungsschutz = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeBerechnungsstatus = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeBilderDokumente = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeEtikettendruck = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeAddKorrektur = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeLesezeichen = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeLiteratur = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeCloud = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeCopyKeyValues = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeUmkreissuche = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeWeitereAnzahlfelder = New DevExpress.XtraEditors.CheckEdit
        Me.chkListeZusatzfelder = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteTreeCheckValidRegions = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteTreeAenderungsschutz = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteTreeArchivieren = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteTreeGeometrieCopyWKT = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteTreeGeometriePasteWKT = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteTreeCloud = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteTreeOffizelleElemente = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteTreeCopyKeyValues = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteListAenderungsschutz = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteListBilderDokumente = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteListGeometrieCopyWKT = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteListGeometriePasteWKT = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteListCloud = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteListOffizelleElemente = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteListCopyKeyValues = New DevExpress.XtraEditors.CheckEdit
        Me.chkOrteListUmkreissuche = New DevExpress.XtraEditors.CheckEdit
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpFelder1 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpFelder2 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpFelder3 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemListeAenderungsschutz = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeBerechnungsstatus = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeBilderDokumente = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeEtikettendruck = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeAddKorrektur = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeLesezeichen = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeLiteratur = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeCloud = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeCopyKeyValues = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeUmkreissuche = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeWeitereAnzahlfelder = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemListeZusatzfelder = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteTreeCheckValidRegions = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteTreeAenderungsschutz = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteTreeArchivieren = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteTreeGeometrieCopyWKT = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteTreeGeometriePasteWKT = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteTreeCloud = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteTreeOffizelleElemente = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteTreeCopyKeyValues = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteListAenderungsschutz = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteListBilderDokumente = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteListGeometrieCopyWKT = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteListGeometriePasteWKT = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteListCloud = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteListOffizelleElemente = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteListCopyKeyValues = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrteListUmkreissuche = New DevExpress.XtraLayout.LayoutControlItem
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeAenderungsschutz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeBerechnungsstatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeBilderDokumente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeEtikettendruck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeAddKorrektur.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeLesezeichen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeLiteratur.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeCloud.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeCopyKeyValues.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeUmkreissuche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeWeitereAnzahlfelder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListeZusatzfelder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteTreeCheckValidRegions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteTreeAenderungsschutz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteTreeArchivieren.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteTreeGeometrieCopyWKT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteTreeGeometriePasteWKT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteTreeCloud.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteTreeOffizelleElemente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteTreeCopyKeyValues.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteListAenderungsschutz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteListBilderDokumente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteListGeometrieCopyWKT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteListGeometriePasteWKT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteListCloud.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteListOffizelleElemente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteListCopyKeyValues.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrteListUmkreissuche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeAenderungsschutz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeBerechnungsstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeBilderDokumente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeEtikettendruck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeAddKorrektur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeLesezeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeLiteratur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeCloud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeCopyKeyValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeUmkreissuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeWeitereAnzahlfelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListeZusatzfelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteTreeCheckValidRegions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteTreeAenderungsschutz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteTreeArchivieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteTreeGeometrieCopyWKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteTreeGeometriePasteWKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteTreeCloud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteTreeOffizelleElemente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteTreeCopyKeyValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteListAenderungsschutz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteListBilderDokumente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteListGeometrieCopyWKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteListGeometriePasteWKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteListCloud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteListOffizelleElemente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteListCopyKeyValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrteListUmkreissuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkListeAenderungsschutz)
        Me.LayoutMain.Controls.Add(Me.chkListeBerechnungsstatus)
        Me.LayoutMain.Controls.Add(Me.chkListeBilderDokumente)
        Me.LayoutMain.Controls.Add(Me.chkListeEtikettendruck)
        Me.LayoutMain.Controls.Add(Me.chkListeAddKorrektur)
        Me.LayoutMain.Controls.Add(Me.chkListeLesezeichen)
        Me.LayoutMain.Controls.Add(Me.chkListeLiteratur)
        Me.LayoutMain.Controls.Add(Me.chkListeCloud)
        Me.LayoutMain.Controls.Add(Me.chkListeCopyKeyValues)
        Me.LayoutMain.Controls.Add(Me.chkListeUmkreissuche)
        Me.LayoutMain.Controls.Add(Me.chkListeWeitereAnzahlfelder)
        Me.LayoutMain.Controls.Add(Me.chkListeZusatzfelder)
        Me.LayoutMain.Controls.Add(Me.chkOrteTreeCheckValidRegions)
        Me.LayoutMain.Controls.Add(Me.chkOrteTreeAenderungsschutz)
        Me.LayoutMain.Controls.Add(Me.chkOrteTreeArchivieren)
        Me.LayoutMain.Controls.Add(Me.chkOrteTreeGeometrieCopyWKT)
        Me.LayoutMain.Controls.Add(Me.chkOrteTreeGeometriePasteWKT)
        Me.LayoutMain.Controls.Add(Me.chkOrteTreeCloud)
        Me.LayoutMain.Controls.Add(Me.chkOrteTreeOffizelleElemente)
        Me.LayoutMain.Controls.Add(Me.chkOrteTreeCopyKeyValues)
        Me.LayoutMain.Controls.Add(Me.chkOrteListAenderungsschutz)
        Me.LayoutMain.Controls.Add(Me.chkOrteListBilderDokumente)
        Me.LayoutMain.Controls.Add(Me.chkOrteListGeometrieCopyWKT)
        Me.LayoutMain.Controls.Add(Me.chkOrteListGeometriePasteWKT)
        Me.LayoutMain.Controls.Add(Me.chkOrteListCloud)
        Me.LayoutMain.Controls.Add(Me.chkOrteListOffizelleElemente)
        Me.LayoutMain.Controls.Add(Me.chkOrteListCopyKeyValues)
        Me.LayoutMain.Controls.Add(Me.chkOrteListUmkreissuche)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkListeAenderungsschutz
        '
        Me.chkListeAenderungsschutz.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Änderungsschutz an."
        Me.chkListeAenderungsschutz.AccessibleName = "Änderungsschutz"
        Me.chkListeAenderungsschutz.Location = New System.Drawing.Point(12, 35)
        Me.chkListeAenderungsschutz.Name = "chkListeAenderungsschutz"
        Me.chkListeAenderungsschutz.Properties.Caption = "Änderungsschutz"
        Me.chkListeAenderungsschutz.Size = New System.Drawing.Size(536, 20)
        Me.chkListeAenderungsschutz.StyleController = Me.LayoutMain
        Me.chkListeAenderungsschutz.TabIndex = 0
        '
        'chkListeBerechnungsstatus
        '
        Me.chkListeBerechnungsstatus.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Berechnungsstatus zurücksetzen an."
        Me.chkListeBerechnungsstatus.AccessibleName = "Berechnungsstatus zurücksetzen"
        Me.chkListeBerechnungsstatus.Location = New System.Drawing.Point(12, 59)
        Me.chkListeBerechnungsstatus.Name = "chkListeBerechnungsstatus"
        Me.chkListeBerechnungsstatus.Properties.Caption = "Berechnungsstatus zurücksetzen"
        Me.chkListeBerechnungsstatus.Size = New System.Drawing.Size(536, 20)
        Me.chkListeBerechnungsstatus.StyleController = Me.LayoutMain
        Me.chkListeBerechnungsstatus.TabIndex = 1
        '
        'chkListeBilderDokumente
        '
        Me.chkListeBilderDokumente.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Bilder und Dokumente an."
        Me.chkListeBilderDokumente.AccessibleName = "Bilder und Dokumente"
        Me.chkListeBilderDokumente.Location = New System.Drawing.Point(12, 83)
        Me.chkListeBilderDokumente.Name = "chkListeBilderDokumente"
        Me.chkListeBilderDokumente.Properties.Caption = "Bilder und Dokumente"
        Me.chkListeBilderDokumente.Size = New System.Drawing.Size(536, 20)
        Me.chkListeBilderDokumente.StyleController = Me.LayoutMain
        Me.chkListeBilderDokumente.TabIndex = 2
        '
        'chkListeEtikettendruck
        '
        Me.chkListeEtikettendruck.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Etikettendruck an."
        Me.chkListeEtikettendruck.AccessibleName = "Etikettendruck"
        Me.chkListeEtikettendruck.Location = New System.Drawing.Point(12, 107)
        Me.chkListeEtikettendruck.Name = "chkListeEtikettendruck"
        Me.chkListeEtikettendruck.Properties.Caption = "Etikettendruck"
        Me.chkListeEtikettendruck.Size = New System.Drawing.Size(536, 20)
        Me.chkListeEtikettendruck.StyleController = Me.LayoutMain
        Me.chkListeEtikettendruck.TabIndex = 3
        '
        'chkListeAddKorrektur
        '
        Me.chkListeAddKorrektur.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Korrektureintrag hinzufügen an."
        Me.chkListeAddKorrektur.AccessibleName = "Korrektureintrag hinzufügen"
        Me.chkListeAddKorrektur.Location = New System.Drawing.Point(12, 131)
        Me.chkListeAddKorrektur.Name = "chkListeAddKorrektur"
        Me.chkListeAddKorrektur.Properties.Caption = "Korrektureintrag hinzufügen"
        Me.chkListeAddKorrektur.Size = New System.Drawing.Size(536, 20)
        Me.chkListeAddKorrektur.StyleController = Me.LayoutMain
        Me.chkListeAddKorrektur.TabIndex = 4
        '
        'chkListeLesezeichen
        '
        Me.chkListeLesezeichen.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Lesezeichen umschalten an."
        Me.chkListeLesezeichen.AccessibleName = "Lesezeichen umschalten"
        Me.chkListeLesezeichen.Location = New System.Drawing.Point(12, 155)
        Me.chkListeLesezeichen.Name = "chkListeLesezeichen"
        Me.chkListeLesezeichen.Properties.Caption = "Lesezeichen umschalten"
        Me.chkListeLesezeichen.Size = New System.Drawing.Size(536, 20)
        Me.chkListeLesezeichen.StyleController = Me.LayoutMain
        Me.chkListeLesezeichen.TabIndex = 5
        '
        'chkListeLiteratur
        '
        Me.chkListeLiteratur.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Literatur an."
        Me.chkListeLiteratur.AccessibleName = "Literatur"
        Me.chkListeLiteratur.Location = New System.Drawing.Point(12, 179)
        Me.chkListeLiteratur.Name = "chkListeLiteratur"
        Me.chkListeLiteratur.Properties.Caption = "Literatur"
        Me.chkListeLiteratur.Size = New System.Drawing.Size(536, 20)
        Me.chkListeLiteratur.StyleController = Me.LayoutMain
        Me.chkListeLiteratur.TabIndex = 6
        '
        'chkListeCloud
        '
        Me.chkListeCloud.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag MultiBaseCS Cloud an."
        Me.chkListeCloud.AccessibleName = "MultiBaseCS Cloud"
        Me.chkListeCloud.Location = New System.Drawing.Point(12, 203)
        Me.chkListeCloud.Name = "chkListeCloud"
        Me.chkListeCloud.Properties.Caption = "MultiBaseCS Cloud"
        Me.chkListeCloud.Size = New System.Drawing.Size(536, 20)
        Me.chkListeCloud.StyleController = Me.LayoutMain
        Me.chkListeCloud.TabIndex = 7
        '
        'chkListeCopyKeyValues
        '
        Me.chkListeCopyKeyValues.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Schlüsselwerte kopieren an."
        Me.chkListeCopyKeyValues.AccessibleName = "Schlüsselwerte kopieren"
        Me.chkListeCopyKeyValues.Location = New System.Drawing.Point(12, 227)
        Me.chkListeCopyKeyValues.Name = "chkListeCopyKeyValues"
        Me.chkListeCopyKeyValues.Properties.Caption = "Schlüsselwerte kopieren"
        Me.chkListeCopyKeyValues.Size = New System.Drawing.Size(536, 20)
        Me.chkListeCopyKeyValues.StyleController = Me.LayoutMain
        Me.chkListeCopyKeyValues.TabIndex = 8
        '
        'chkListeUmkreissuche
        '
        Me.chkListeUmkreissuche.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Umkreissuche an."
        Me.chkListeUmkreissuche.AccessibleName = "Umkreissuche"
        Me.chkListeUmkreissuche.Location = New System.Drawing.Point(12, 251)
        Me.chkListeUmkreissuche.Name = "chkListeUmkreissuche"
        Me.chkListeUmkreissuche.Properties.Caption = "Umkreissuche"
        Me.chkListeUmkreissuche.Size = New System.Drawing.Size(536, 20)
        Me.chkListeUmkreissuche.StyleController = Me.LayoutMain
        Me.chkListeUmkreissuche.TabIndex = 9
        '
        'chkListeWeitereAnzahlfelder
        '
        Me.chkListeWeitereAnzahlfelder.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Weitere Anzahlfelder bearbeiten an."
        Me.chkListeWeitereAnzahlfelder.AccessibleName = "Weitere Anzahlfelder bearbeiten"
        Me.chkListeWeitereAnzahlfelder.Location = New System.Drawing.Point(12, 275)
        Me.chkListeWeitereAnzahlfelder.Name = "chkListeWeitereAnzahlfelder"
        Me.chkListeWeitereAnzahlfelder.Properties.Caption = "Weitere Anzahlfelder bearbeiten"
        Me.chkListeWeitereAnzahlfelder.Size = New System.Drawing.Size(536, 20)
        Me.chkListeWeitereAnzahlfelder.StyleController = Me.LayoutMain
        Me.chkListeWeitereAnzahlfelder.TabIndex = 10
        '
        'chkListeZusatzfelder
        '
        Me.chkListeZusatzfelder.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Zusatzfelder bearbeiten an."
        Me.chkListeZusatzfelder.AccessibleName = "Zusatzfelder bearbeiten"
        Me.chkListeZusatzfelder.Location = New System.Drawing.Point(12, 299)
        Me.chkListeZusatzfelder.Name = "chkListeZusatzfelder"
        Me.chkListeZusatzfelder.Properties.Caption = "Zusatzfelder bearbeiten"
        Me.chkListeZusatzfelder.Size = New System.Drawing.Size(536, 20)
        Me.chkListeZusatzfelder.StyleController = Me.LayoutMain
        Me.chkListeZusatzfelder.TabIndex = 11
        '
        'chkOrteTreeCheckValidRegions
        '
        Me.chkOrteTreeCheckValidRegions.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Aktuelle räumliche Einheiten prüfen an."
        Me.chkOrteTreeCheckValidRegions.AccessibleName = "Aktuelle räumliche Einheiten prüfen"
        Me.chkOrteTreeCheckValidRegions.Location = New System.Drawing.Point(12, 323)
        Me.chkOrteTreeCheckValidRegions.Name = "chkOrteTreeCheckValidRegions"
        Me.chkOrteTreeCheckValidRegions.Properties.Caption = "Aktuelle räumliche Einheiten prüfen"
        Me.chkOrteTreeCheckValidRegions.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteTreeCheckValidRegions.StyleController = Me.LayoutMain
        Me.chkOrteTreeCheckValidRegions.TabIndex = 12
        '
        'chkOrteTreeAenderungsschutz
        '
        Me.chkOrteTreeAenderungsschutz.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Änderungsschutz an."
        Me.chkOrteTreeAenderungsschutz.AccessibleName = "Änderungsschutz"
        Me.chkOrteTreeAenderungsschutz.Location = New System.Drawing.Point(12, 347)
        Me.chkOrteTreeAenderungsschutz.Name = "chkOrteTreeAenderungsschutz"
        Me.chkOrteTreeAenderungsschutz.Properties.Caption = "Änderungsschutz"
        Me.chkOrteTreeAenderungsschutz.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteTreeAenderungsschutz.StyleController = Me.LayoutMain
        Me.chkOrteTreeAenderungsschutz.TabIndex = 13
        '
        'chkOrteTreeArchivieren
        '
        Me.chkOrteTreeArchivieren.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Archivieren an."
        Me.chkOrteTreeArchivieren.AccessibleName = "Archivieren"
        Me.chkOrteTreeArchivieren.Location = New System.Drawing.Point(12, 371)
        Me.chkOrteTreeArchivieren.Name = "chkOrteTreeArchivieren"
        Me.chkOrteTreeArchivieren.Properties.Caption = "Archivieren"
        Me.chkOrteTreeArchivieren.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteTreeArchivieren.StyleController = Me.LayoutMain
        Me.chkOrteTreeArchivieren.TabIndex = 14
        '
        'chkOrteTreeGeometrieCopyWKT
        '
        Me.chkOrteTreeGeometrieCopyWKT.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Geometrie kopieren (WKT) an."
        Me.chkOrteTreeGeometrieCopyWKT.AccessibleName = "Geometrie kopieren (WKT)"
        Me.chkOrteTreeGeometrieCopyWKT.Location = New System.Drawing.Point(12, 395)
        Me.chkOrteTreeGeometrieCopyWKT.Name = "chkOrteTreeGeometrieCopyWKT"
        Me.chkOrteTreeGeometrieCopyWKT.Properties.Caption = "Geometrie kopieren (WKT)"
        Me.chkOrteTreeGeometrieCopyWKT.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteTreeGeometrieCopyWKT.StyleController = Me.LayoutMain
        Me.chkOrteTreeGeometrieCopyWKT.TabIndex = 15
        '
        'chkOrteTreeGeometriePasteWKT
        '
        Me.chkOrteTreeGeometriePasteWKT.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Geometrie einfügen (WKT) an."
        Me.chkOrteTreeGeometriePasteWKT.AccessibleName = "Geometrie einfügen (WKT)"
        Me.chkOrteTreeGeometriePasteWKT.Location = New System.Drawing.Point(12, 419)
        Me.chkOrteTreeGeometriePasteWKT.Name = "chkOrteTreeGeometriePasteWKT"
        Me.chkOrteTreeGeometriePasteWKT.Properties.Caption = "Geometrie einfügen (WKT)"
        Me.chkOrteTreeGeometriePasteWKT.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteTreeGeometriePasteWKT.StyleController = Me.LayoutMain
        Me.chkOrteTreeGeometriePasteWKT.TabIndex = 16
        '
        'chkOrteTreeCloud
        '
        Me.chkOrteTreeCloud.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag MultiBaseCS Cloud an."
        Me.chkOrteTreeCloud.AccessibleName = "MultiBaseCS Cloud"
        Me.chkOrteTreeCloud.Location = New System.Drawing.Point(12, 443)
        Me.chkOrteTreeCloud.Name = "chkOrteTreeCloud"
        Me.chkOrteTreeCloud.Properties.Caption = "MultiBaseCS Cloud"
        Me.chkOrteTreeCloud.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteTreeCloud.StyleController = Me.LayoutMain
        Me.chkOrteTreeCloud.TabIndex = 17
        '
        'chkOrteTreeOffizelleElemente
        '
        Me.chkOrteTreeOffizelleElemente.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Offizielle Elemente an."
        Me.chkOrteTreeOffizelleElemente.AccessibleName = "Offizielle Elemente"
        Me.chkOrteTreeOffizelleElemente.Location = New System.Drawing.Point(12, 467)
        Me.chkOrteTreeOffizelleElemente.Name = "chkOrteTreeOffizelleElemente"
        Me.chkOrteTreeOffizelleElemente.Properties.Caption = "Offizielle Elemente"
        Me.chkOrteTreeOffizelleElemente.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteTreeOffizelleElemente.StyleController = Me.LayoutMain
        Me.chkOrteTreeOffizelleElemente.TabIndex = 18
        '
        'chkOrteTreeCopyKeyValues
        '
        Me.chkOrteTreeCopyKeyValues.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Schlüsselwerte kopieren an."
        Me.chkOrteTreeCopyKeyValues.AccessibleName = "Schlüsselwerte kopieren"
        Me.chkOrteTreeCopyKeyValues.Location = New System.Drawing.Point(12, 491)
        Me.chkOrteTreeCopyKeyValues.Name = "chkOrteTreeCopyKeyValues"
        Me.chkOrteTreeCopyKeyValues.Properties.Caption = "Schlüsselwerte kopieren"
        Me.chkOrteTreeCopyKeyValues.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteTreeCopyKeyValues.StyleController = Me.LayoutMain
        Me.chkOrteTreeCopyKeyValues.TabIndex = 19
        '
        'chkOrteListAenderungsschutz
        '
        Me.chkOrteListAenderungsschutz.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Änderungsschutz an."
        Me.chkOrteListAenderungsschutz.AccessibleName = "Änderungsschutz"
        Me.chkOrteListAenderungsschutz.Location = New System.Drawing.Point(12, 515)
        Me.chkOrteListAenderungsschutz.Name = "chkOrteListAenderungsschutz"
        Me.chkOrteListAenderungsschutz.Properties.Caption = "Änderungsschutz"
        Me.chkOrteListAenderungsschutz.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteListAenderungsschutz.StyleController = Me.LayoutMain
        Me.chkOrteListAenderungsschutz.TabIndex = 20
        '
        'chkOrteListBilderDokumente
        '
        Me.chkOrteListBilderDokumente.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Bilder und Dokumente an."
        Me.chkOrteListBilderDokumente.AccessibleName = "Bilder und Dokumente"
        Me.chkOrteListBilderDokumente.Location = New System.Drawing.Point(12, 539)
        Me.chkOrteListBilderDokumente.Name = "chkOrteListBilderDokumente"
        Me.chkOrteListBilderDokumente.Properties.Caption = "Bilder und Dokumente"
        Me.chkOrteListBilderDokumente.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteListBilderDokumente.StyleController = Me.LayoutMain
        Me.chkOrteListBilderDokumente.TabIndex = 21
        '
        'chkOrteListGeometrieCopyWKT
        '
        Me.chkOrteListGeometrieCopyWKT.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Geometrie kopieren (WKT) an."
        Me.chkOrteListGeometrieCopyWKT.AccessibleName = "Geometrie kopieren (WKT)"
        Me.chkOrteListGeometrieCopyWKT.Location = New System.Drawing.Point(12, 563)
        Me.chkOrteListGeometrieCopyWKT.Name = "chkOrteListGeometrieCopyWKT"
        Me.chkOrteListGeometrieCopyWKT.Properties.Caption = "Geometrie kopieren (WKT)"
        Me.chkOrteListGeometrieCopyWKT.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteListGeometrieCopyWKT.StyleController = Me.LayoutMain
        Me.chkOrteListGeometrieCopyWKT.TabIndex = 22
        '
        'chkOrteListGeometriePasteWKT
        '
        Me.chkOrteListGeometriePasteWKT.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Geometrie einfügen (WKT) an."
        Me.chkOrteListGeometriePasteWKT.AccessibleName = "Geometrie einfügen (WKT)"
        Me.chkOrteListGeometriePasteWKT.Location = New System.Drawing.Point(12, 587)
        Me.chkOrteListGeometriePasteWKT.Name = "chkOrteListGeometriePasteWKT"
        Me.chkOrteListGeometriePasteWKT.Properties.Caption = "Geometrie einfügen (WKT)"
        Me.chkOrteListGeometriePasteWKT.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteListGeometriePasteWKT.StyleController = Me.LayoutMain
        Me.chkOrteListGeometriePasteWKT.TabIndex = 23
        '
        'chkOrteListCloud
        '
        Me.chkOrteListCloud.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag MultiBaseCS Cloud an."
        Me.chkOrteListCloud.AccessibleName = "MultiBaseCS Cloud"
        Me.chkOrteListCloud.Location = New System.Drawing.Point(12, 611)
        Me.chkOrteListCloud.Name = "chkOrteListCloud"
        Me.chkOrteListCloud.Properties.Caption = "MultiBaseCS Cloud"
        Me.chkOrteListCloud.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteListCloud.StyleController = Me.LayoutMain
        Me.chkOrteListCloud.TabIndex = 24
        '
        'chkOrteListOffizelleElemente
        '
        Me.chkOrteListOffizelleElemente.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Offizielle Elemente an."
        Me.chkOrteListOffizelleElemente.AccessibleName = "Offizielle Elemente"
        Me.chkOrteListOffizelleElemente.Location = New System.Drawing.Point(12, 635)
        Me.chkOrteListOffizelleElemente.Name = "chkOrteListOffizelleElemente"
        Me.chkOrteListOffizelleElemente.Properties.Caption = "Offizielle Elemente"
        Me.chkOrteListOffizelleElemente.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteListOffizelleElemente.StyleController = Me.LayoutMain
        Me.chkOrteListOffizelleElemente.TabIndex = 25
        '
        'chkOrteListCopyKeyValues
        '
        Me.chkOrteListCopyKeyValues.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Schlüsselwerte kopieren an."
        Me.chkOrteListCopyKeyValues.AccessibleName = "Schlüsselwerte kopieren"
        Me.chkOrteListCopyKeyValues.Location = New System.Drawing.Point(12, 659)
        Me.chkOrteListCopyKeyValues.Name = "chkOrteListCopyKeyValues"
        Me.chkOrteListCopyKeyValues.Properties.Caption = "Schlüsselwerte kopieren"
        Me.chkOrteListCopyKeyValues.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteListCopyKeyValues.StyleController = Me.LayoutMain
        Me.chkOrteListCopyKeyValues.TabIndex = 26
        '
        'chkOrteListUmkreissuche
        '
        Me.chkOrteListUmkreissuche.AccessibleDescription = "Zeigt den Kontextmenü-Eintrag Umkreissuche an."
        Me.chkOrteListUmkreissuche.AccessibleName = "Umkreissuche"
        Me.chkOrteListUmkreissuche.Location = New System.Drawing.Point(12, 683)
        Me.chkOrteListUmkreissuche.Name = "chkOrteListUmkreissuche"
        Me.chkOrteListUmkreissuche.Properties.Caption = "Umkreissuche"
        Me.chkOrteListUmkreissuche.Size = New System.Drawing.Size(536, 20)
        Me.chkOrteListUmkreissuche.StyleController = Me.LayoutMain
        Me.chkOrteListUmkreissuche.TabIndex = 27
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFelder1, Me.grpFelder2, Me.grpFelder3, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpFelder1
        '
        Me.grpFelder1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpFelder1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemListeAenderungsschutz, Me.itemListeBerechnungsstatus, Me.itemListeBilderDokumente, Me.itemListeEtikettendruck, Me.itemListeAddKorrektur, Me.itemListeLesezeichen, Me.itemListeLiteratur, Me.itemListeCloud, Me.itemListeCopyKeyValues, Me.itemListeUmkreissuche, Me.itemListeWeitereAnzahlfelder, Me.itemListeZusatzfelder})
        Me.grpFelder1.Location = New System.Drawing.Point(0, 0)
        Me.grpFelder1.Name = "grpFelder1"
        Me.grpFelder1.Size = New System.Drawing.Size(560, 311)
        Me.grpFelder1.Text = "Sichtbarkeit von Kontextmenü-Einträgen im Modul Liste"
        '
        'grpFelder2
        '
        Me.grpFelder2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpFelder2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrteTreeCheckValidRegions, Me.itemOrteTreeAenderungsschutz, Me.itemOrteTreeArchivieren, Me.itemOrteTreeGeometrieCopyWKT, Me.itemOrteTreeGeometriePasteWKT, Me.itemOrteTreeCloud, Me.itemOrteTreeOffizelleElemente, Me.itemOrteTreeCopyKeyValues})
        Me.grpFelder2.Location = New System.Drawing.Point(0, 311)
        Me.grpFelder2.Name = "grpFelder2"
        Me.grpFelder2.Size = New System.Drawing.Size(560, 215)
        Me.grpFelder2.Text = "Sichtbarkeit von Kontextmenü-Einträgen im Modul Orte && Gebiete (Baumansicht)"
        '
        'grpFelder3
        '
        Me.grpFelder3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpFelder3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrteListAenderungsschutz, Me.itemOrteListBilderDokumente, Me.itemOrteListGeometrieCopyWKT, Me.itemOrteListGeometriePasteWKT, Me.itemOrteListCloud, Me.itemOrteListOffizelleElemente, Me.itemOrteListCopyKeyValues, Me.itemOrteListUmkreissuche})
        Me.grpFelder3.Location = New System.Drawing.Point(0, 526)
        Me.grpFelder3.Name = "grpFelder3"
        Me.grpFelder3.Size = New System.Drawing.Size(560, 215)
        Me.grpFelder3.Text = "Sichtbarkeit von Kontextmenü-Einträgen im Modul Orte && Gebiete (Listenansicht)"
        '
        'itemListeAenderungsschutz
        '
        Me.itemListeAenderungsschutz.Control = Me.chkListeAenderungsschutz
        Me.itemListeAenderungsschutz.Location = New System.Drawing.Point(0, 0)
        Me.itemListeAenderungsschutz.Name = "itemListeAenderungsschutz"
        Me.itemListeAenderungsschutz.Size = New System.Drawing.Size(540, 24)
        Me.itemListeAenderungsschutz.TextVisible = False
        '
        'itemListeBerechnungsstatus
        '
        Me.itemListeBerechnungsstatus.Control = Me.chkListeBerechnungsstatus
        Me.itemListeBerechnungsstatus.Location = New System.Drawing.Point(0, 24)
        Me.itemListeBerechnungsstatus.Name = "itemListeBerechnungsstatus"
        Me.itemListeBerechnungsstatus.Size = New System.Drawing.Size(540, 24)
        Me.itemListeBerechnungsstatus.TextVisible = False
        '
        'itemListeBilderDokumente
        '
        Me.itemListeBilderDokumente.Control = Me.chkListeBilderDokumente
        Me.itemListeBilderDokumente.Location = New System.Drawing.Point(0, 48)
        Me.itemListeBilderDokumente.Name = "itemListeBilderDokumente"
        Me.itemListeBilderDokumente.Size = New System.Drawing.Size(540, 24)
        Me.itemListeBilderDokumente.TextVisible = False
        '
        'itemListeEtikettendruck
        '
        Me.itemListeEtikettendruck.Control = Me.chkListeEtikettendruck
        Me.itemListeEtikettendruck.Location = New System.Drawing.Point(0, 72)
        Me.itemListeEtikettendruck.Name = "itemListeEtikettendruck"
        Me.itemListeEtikettendruck.Size = New System.Drawing.Size(540, 24)
        Me.itemListeEtikettendruck.TextVisible = False
        '
        'itemListeAddKorrektur
        '
        Me.itemListeAddKorrektur.Control = Me.chkListeAddKorrektur
        Me.itemListeAddKorrektur.Location = New System.Drawing.Point(0, 96)
        Me.itemListeAddKorrektur.Name = "itemListeAddKorrektur"
        Me.itemListeAddKorrektur.Size = New System.Drawing.Size(540, 24)
        Me.itemListeAddKorrektur.TextVisible = False
        '
        'itemListeLesezeichen
        '
        Me.itemListeLesezeichen.Control = Me.chkListeLesezeichen
        Me.itemListeLesezeichen.Location = New System.Drawing.Point(0, 120)
        Me.itemListeLesezeichen.Name = "itemListeLesezeichen"
        Me.itemListeLesezeichen.Size = New System.Drawing.Size(540, 24)
        Me.itemListeLesezeichen.TextVisible = False
        '
        'itemListeLiteratur
        '
        Me.itemListeLiteratur.Control = Me.chkListeLiteratur
        Me.itemListeLiteratur.Location = New System.Drawing.Point(0, 144)
        Me.itemListeLiteratur.Name = "itemListeLiteratur"
        Me.itemListeLiteratur.Size = New System.Drawing.Size(540, 24)
        Me.itemListeLiteratur.TextVisible = False
        '
        'itemListeCloud
        '
        Me.itemListeCloud.Control = Me.chkListeCloud
        Me.itemListeCloud.Location = New System.Drawing.Point(0, 168)
        Me.itemListeCloud.Name = "itemListeCloud"
        Me.itemListeCloud.Size = New System.Drawing.Size(540, 24)
        Me.itemListeCloud.TextVisible = False
        '
        'itemListeCopyKeyValues
        '
        Me.itemListeCopyKeyValues.Control = Me.chkListeCopyKeyValues
        Me.itemListeCopyKeyValues.Location = New System.Drawing.Point(0, 192)
        Me.itemListeCopyKeyValues.Name = "itemListeCopyKeyValues"
        Me.itemListeCopyKeyValues.Size = New System.Drawing.Size(540, 24)
        Me.itemListeCopyKeyValues.TextVisible = False
        '
        'itemListeUmkreissuche
        '
        Me.itemListeUmkreissuche.Control = Me.chkListeUmkreissuche
        Me.itemListeUmkreissuche.Location = New System.Drawing.Point(0, 216)
        Me.itemListeUmkreissuche.Name = "itemListeUmkreissuche"
        Me.itemListeUmkreissuche.Size = New System.Drawing.Size(540, 24)
        Me.itemListeUmkreissuche.TextVisible = False
        '
        'itemListeWeitereAnzahlfelder
        '
        Me.itemListeWeitereAnzahlfelder.Control = Me.chkListeWeitereAnzahlfelder
        Me.itemListeWeitereAnzahlfelder.Location = New System.Drawing.Point(0, 240)
        Me.itemListeWeitereAnzahlfelder.Name = "itemListeWeitereAnzahlfelder"
        Me.itemListeWeitereAnzahlfelder.Size = New System.Drawing.Size(540, 24)
        Me.itemListeWeitereAnzahlfelder.TextVisible = False
        '
        'itemListeZusatzfelder
        '
        Me.itemListeZusatzfelder.Control = Me.chkListeZusatzfelder
        Me.itemListeZusatzfelder.Location = New System.Drawing.Point(0, 264)
        Me.itemListeZusatzfelder.Name = "itemListeZusatzfelder"
        Me.itemListeZusatzfelder.Size = New System.Drawing.Size(540, 24)
        Me.itemListeZusatzfelder.TextVisible = False
        '
        'itemOrteTreeCheckValidRegions
        '
        Me.itemOrteTreeCheckValidRegions.Control = Me.chkOrteTreeCheckValidRegions
        Me.itemOrteTreeCheckValidRegions.Location = New System.Drawing.Point(0, 0)
        Me.itemOrteTreeCheckValidRegions.Name = "itemOrteTreeCheckValidRegions"
        Me.itemOrteTreeCheckValidRegions.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteTreeCheckValidRegions.TextVisible = False
        '
        'itemOrteTreeAenderungsschutz
        '
        Me.itemOrteTreeAenderungsschutz.Control = Me.chkOrteTreeAenderungsschutz
        Me.itemOrteTreeAenderungsschutz.Location = New System.Drawing.Point(0, 24)
        Me.itemOrteTreeAenderungsschutz.Name = "itemOrteTreeAenderungsschutz"
        Me.itemOrteTreeAenderungsschutz.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteTreeAenderungsschutz.TextVisible = False
        '
        'itemOrteTreeArchivieren
        '
        Me.itemOrteTreeArchivieren.Control = Me.chkOrteTreeArchivieren
        Me.itemOrteTreeArchivieren.Location = New System.Drawing.Point(0, 48)
        Me.itemOrteTreeArchivieren.Name = "itemOrteTreeArchivieren"
        Me.itemOrteTreeArchivieren.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteTreeArchivieren.TextVisible = False
        '
        'itemOrteTreeGeometrieCopyWKT
        '
        Me.itemOrteTreeGeometrieCopyWKT.Control = Me.chkOrteTreeGeometrieCopyWKT
        Me.itemOrteTreeGeometrieCopyWKT.Location = New System.Drawing.Point(0, 72)
        Me.itemOrteTreeGeometrieCopyWKT.Name = "itemOrteTreeGeometrieCopyWKT"
        Me.itemOrteTreeGeometrieCopyWKT.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteTreeGeometrieCopyWKT.TextVisible = False
        '
        'itemOrteTreeGeometriePasteWKT
        '
        Me.itemOrteTreeGeometriePasteWKT.Control = Me.chkOrteTreeGeometriePasteWKT
        Me.itemOrteTreeGeometriePasteWKT.Location = New System.Drawing.Point(0, 96)
        Me.itemOrteTreeGeometriePasteWKT.Name = "itemOrteTreeGeometriePasteWKT"
        Me.itemOrteTreeGeometriePasteWKT.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteTreeGeometriePasteWKT.TextVisible = False
        '
        'itemOrteTreeCloud
        '
        Me.itemOrteTreeCloud.Control = Me.chkOrteTreeCloud
        Me.itemOrteTreeCloud.Location = New System.Drawing.Point(0, 120)
        Me.itemOrteTreeCloud.Name = "itemOrteTreeCloud"
        Me.itemOrteTreeCloud.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteTreeCloud.TextVisible = False
        '
        'itemOrteTreeOffizelleElemente
        '
        Me.itemOrteTreeOffizelleElemente.Control = Me.chkOrteTreeOffizelleElemente
        Me.itemOrteTreeOffizelleElemente.Location = New System.Drawing.Point(0, 144)
        Me.itemOrteTreeOffizelleElemente.Name = "itemOrteTreeOffizelleElemente"
        Me.itemOrteTreeOffizelleElemente.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteTreeOffizelleElemente.TextVisible = False
        '
        'itemOrteTreeCopyKeyValues
        '
        Me.itemOrteTreeCopyKeyValues.Control = Me.chkOrteTreeCopyKeyValues
        Me.itemOrteTreeCopyKeyValues.Location = New System.Drawing.Point(0, 168)
        Me.itemOrteTreeCopyKeyValues.Name = "itemOrteTreeCopyKeyValues"
        Me.itemOrteTreeCopyKeyValues.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteTreeCopyKeyValues.TextVisible = False
        '
        'itemOrteListAenderungsschutz
        '
        Me.itemOrteListAenderungsschutz.Control = Me.chkOrteListAenderungsschutz
        Me.itemOrteListAenderungsschutz.Location = New System.Drawing.Point(0, 0)
        Me.itemOrteListAenderungsschutz.Name = "itemOrteListAenderungsschutz"
        Me.itemOrteListAenderungsschutz.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteListAenderungsschutz.TextVisible = False
        '
        'itemOrteListBilderDokumente
        '
        Me.itemOrteListBilderDokumente.Control = Me.chkOrteListBilderDokumente
        Me.itemOrteListBilderDokumente.Location = New System.Drawing.Point(0, 24)
        Me.itemOrteListBilderDokumente.Name = "itemOrteListBilderDokumente"
        Me.itemOrteListBilderDokumente.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteListBilderDokumente.TextVisible = False
        '
        'itemOrteListGeometrieCopyWKT
        '
        Me.itemOrteListGeometrieCopyWKT.Control = Me.chkOrteListGeometrieCopyWKT
        Me.itemOrteListGeometrieCopyWKT.Location = New System.Drawing.Point(0, 48)
        Me.itemOrteListGeometrieCopyWKT.Name = "itemOrteListGeometrieCopyWKT"
        Me.itemOrteListGeometrieCopyWKT.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteListGeometrieCopyWKT.TextVisible = False
        '
        'itemOrteListGeometriePasteWKT
        '
        Me.itemOrteListGeometriePasteWKT.Control = Me.chkOrteListGeometriePasteWKT
        Me.itemOrteListGeometriePasteWKT.Location = New System.Drawing.Point(0, 72)
        Me.itemOrteListGeometriePasteWKT.Name = "itemOrteListGeometriePasteWKT"
        Me.itemOrteListGeometriePasteWKT.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteListGeometriePasteWKT.TextVisible = False
        '
        'itemOrteListCloud
        '
        Me.itemOrteListCloud.Control = Me.chkOrteListCloud
        Me.itemOrteListCloud.Location = New System.Drawing.Point(0, 96)
        Me.itemOrteListCloud.Name = "itemOrteListCloud"
        Me.itemOrteListCloud.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteListCloud.TextVisible = False
        '
        'itemOrteListOffizelleElemente
        '
        Me.itemOrteListOffizelleElemente.Control = Me.chkOrteListOffizelleElemente
        Me.itemOrteListOffizelleElemente.Location = New System.Drawing.Point(0, 120)
        Me.itemOrteListOffizelleElemente.Name = "itemOrteListOffizelleElemente"
        Me.itemOrteListOffizelleElemente.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteListOffizelleElemente.TextVisible = False
        '
        'itemOrteListCopyKeyValues
        '
        Me.itemOrteListCopyKeyValues.Control = Me.chkOrteListCopyKeyValues
        Me.itemOrteListCopyKeyValues.Location = New System.Drawing.Point(0, 144)
        Me.itemOrteListCopyKeyValues.Name = "itemOrteListCopyKeyValues"
        Me.itemOrteListCopyKeyValues.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteListCopyKeyValues.TextVisible = False
        '
        'itemOrteListUmkreissuche
        '
        Me.itemOrteListUmkreissuche.Control = Me.chkOrteListUmkreissuche
        Me.itemOrteListUmkreissuche.Location = New System.Drawing.Point(0, 168)
        Me.itemOrteListUmkreissuche.Name = "itemOrteListUmkreissuche"
        Me.itemOrteListUmkreissuche.Size = New System.Drawing.Size(540, 24)
        Me.itemOrteListUmkreissuche.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 741)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlContextMenuItems
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlContextMenuItems"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkListeAenderungsschutz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeBerechnungsstatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeBilderDokumente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeEtikettendruck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeAddKorrektur.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeLesezeichen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeLiteratur.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeCloud.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeCopyKeyValues.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeUmkreissuche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeWeitereAnzahlfelder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListeZusatzfelder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteTreeCheckValidRegions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteTreeAenderungsschutz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteTreeArchivieren.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteTreeGeometrieCopyWKT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteTreeGeometriePasteWKT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteTreeCloud.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteTreeOffizelleElemente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteTreeCopyKeyValues.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteListAenderungsschutz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteListBilderDokumente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteListGeometrieCopyWKT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteListGeometriePasteWKT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteListCloud.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteListOffizelleElemente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteListCopyKeyValues.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrteListUmkreissuche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeAenderungsschutz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeBerechnungsstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeBilderDokumente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeEtikettendruck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeAddKorrektur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeLesezeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeLiteratur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeCloud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeCopyKeyValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeUmkreissuche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeWeitereAnzahlfelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListeZusatzfelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteTreeCheckValidRegions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteTreeAenderungsschutz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteTreeArchivieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteTreeGeometrieCopyWKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteTreeGeometriePasteWKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteTreeCloud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteTreeOffizelleElemente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteTreeCopyKeyValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteListAenderungsschutz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteListBilderDokumente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteListGeometrieCopyWKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteListGeometriePasteWKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteListCloud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteListOffizelleElemente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteListCopyKeyValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrteListUmkreissuche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkListeAenderungsschutz As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeBerechnungsstatus As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeBilderDokumente As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeEtikettendruck As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeAddKorrektur As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeLesezeichen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeLiteratur As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeCloud As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeCopyKeyValues As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeUmkreissuche As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeWeitereAnzahlfelder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListeZusatzfelder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteTreeCheckValidRegions As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteTreeAenderungsschutz As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteTreeArchivieren As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteTreeGeometrieCopyWKT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteTreeGeometriePasteWKT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteTreeCloud As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteTreeOffizelleElemente As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteTreeCopyKeyValues As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteListAenderungsschutz As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteListBilderDokumente As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteListGeometrieCopyWKT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteListGeometriePasteWKT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteListCloud As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteListOffizelleElemente As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteListCopyKeyValues As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrteListUmkreissuche As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemListeAenderungsschutz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeBerechnungsstatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeBilderDokumente As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeEtikettendruck As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeAddKorrektur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeLesezeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeLiteratur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeCloud As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeCopyKeyValues As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeUmkreissuche As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeWeitereAnzahlfelder As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemListeZusatzfelder As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteTreeCheckValidRegions As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteTreeAenderungsschutz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteTreeArchivieren As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteTreeGeometrieCopyWKT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteTreeGeometriePasteWKT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteTreeCloud As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteTreeOffizelleElemente As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteTreeCopyKeyValues As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteListAenderungsschutz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteListBilderDokumente As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteListGeometrieCopyWKT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteListGeometriePasteWKT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteListCloud As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteListOffizelleElemente As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteListCopyKeyValues As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrteListUmkreissuche As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
