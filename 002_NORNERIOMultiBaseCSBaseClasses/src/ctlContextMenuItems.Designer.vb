<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlContextMenuItems
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkOrteListCopyKeyValues = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteTreeCopyKeyValues = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeCopyKeyValues = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeBilderDokumente = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteListBilderDokumente = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteListUmkreissuche = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeUmkreissuche = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeEtikettendruck = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeLiteratur = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeCloud = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeBerechnungsstatus = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeAenderungsschutz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeAddKorrektur = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeZusatzfelder = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeWeitereAnzahlfelder = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkListeLesezeichen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkOrteListGeometrieCopyWKT = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteListOffizelleElemente = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteListCloud = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteListAenderungsschutz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkOrteTreeCheckValidRegions = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteTreeGeometriePasteWKT = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteTreeGeometrieCopyWKT = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteTreeOffizelleElemente = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteTreeCloud = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteTreeAenderungsschutz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrteTreeArchivieren = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkOrteListGeometriePasteWKT = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.Controls.Add(Me.GroupPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelMain.Size = New System.Drawing.Size(561, 891)
        Me.PanelMain.TabIndex = 1
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkOrteListGeometriePasteWKT)
        Me.GroupPanel.Controls.Add(Me.chkOrteListCopyKeyValues)
        Me.GroupPanel.Controls.Add(Me.chkOrteTreeCopyKeyValues)
        Me.GroupPanel.Controls.Add(Me.chkListeCopyKeyValues)
        Me.GroupPanel.Controls.Add(Me.chkListeBilderDokumente)
        Me.GroupPanel.Controls.Add(Me.chkOrteListBilderDokumente)
        Me.GroupPanel.Controls.Add(Me.chkOrteListUmkreissuche)
        Me.GroupPanel.Controls.Add(Me.chkListeUmkreissuche)
        Me.GroupPanel.Controls.Add(Me.chkListeEtikettendruck)
        Me.GroupPanel.Controls.Add(Me.chkListeLiteratur)
        Me.GroupPanel.Controls.Add(Me.chkListeCloud)
        Me.GroupPanel.Controls.Add(Me.chkListeBerechnungsstatus)
        Me.GroupPanel.Controls.Add(Me.chkListeAenderungsschutz)
        Me.GroupPanel.Controls.Add(Me.chkListeAddKorrektur)
        Me.GroupPanel.Controls.Add(Me.chkListeZusatzfelder)
        Me.GroupPanel.Controls.Add(Me.chkListeWeitereAnzahlfelder)
        Me.GroupPanel.Controls.Add(Me.chkListeLesezeichen)
        Me.GroupPanel.Controls.Add(Me.KryptonHeader2)
        Me.GroupPanel.Controls.Add(Me.chkOrteListGeometrieCopyWKT)
        Me.GroupPanel.Controls.Add(Me.chkOrteListOffizelleElemente)
        Me.GroupPanel.Controls.Add(Me.chkOrteListCloud)
        Me.GroupPanel.Controls.Add(Me.chkOrteListAenderungsschutz)
        Me.GroupPanel.Controls.Add(Me.KryptonHeader1)
        Me.GroupPanel.Controls.Add(Me.chkOrteTreeCheckValidRegions)
        Me.GroupPanel.Controls.Add(Me.chkOrteTreeGeometriePasteWKT)
        Me.GroupPanel.Controls.Add(Me.chkOrteTreeGeometrieCopyWKT)
        Me.GroupPanel.Controls.Add(Me.chkOrteTreeOffizelleElemente)
        Me.GroupPanel.Controls.Add(Me.chkOrteTreeCloud)
        Me.GroupPanel.Controls.Add(Me.chkOrteTreeAenderungsschutz)
        Me.GroupPanel.Controls.Add(Me.chkOrteTreeArchivieren)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(561, 890)
        Me.GroupPanel.TabIndex = 0
        '
        'chkOrteListCopyKeyValues
        '
        Me.chkOrteListCopyKeyValues.Location = New System.Drawing.Point(21, 839)
        Me.chkOrteListCopyKeyValues.Name = "chkOrteListCopyKeyValues"
        Me.chkOrteListCopyKeyValues.Size = New System.Drawing.Size(154, 20)
        Me.chkOrteListCopyKeyValues.TabIndex = 29
        Me.chkOrteListCopyKeyValues.Values.Text = "Schlüsselwerte kopieren"
        '
        'chkOrteTreeCopyKeyValues
        '
        Me.chkOrteTreeCopyKeyValues.Location = New System.Drawing.Point(21, 595)
        Me.chkOrteTreeCopyKeyValues.Name = "chkOrteTreeCopyKeyValues"
        Me.chkOrteTreeCopyKeyValues.Size = New System.Drawing.Size(154, 20)
        Me.chkOrteTreeCopyKeyValues.TabIndex = 21
        Me.chkOrteTreeCopyKeyValues.Values.Text = "Schlüsselwerte kopieren"
        '
        'chkListeCopyKeyValues
        '
        Me.chkListeCopyKeyValues.Location = New System.Drawing.Point(21, 247)
        Me.chkListeCopyKeyValues.Name = "chkListeCopyKeyValues"
        Me.chkListeCopyKeyValues.Size = New System.Drawing.Size(154, 20)
        Me.chkListeCopyKeyValues.TabIndex = 9
        Me.chkListeCopyKeyValues.Values.Text = "Schlüsselwerte kopieren"
        '
        'chkListeBilderDokumente
        '
        Me.chkListeBilderDokumente.Location = New System.Drawing.Point(21, 91)
        Me.chkListeBilderDokumente.Name = "chkListeBilderDokumente"
        Me.chkListeBilderDokumente.Size = New System.Drawing.Size(146, 20)
        Me.chkListeBilderDokumente.TabIndex = 3
        Me.chkListeBilderDokumente.Values.Text = "Bilder und Dokumente"
        '
        'chkOrteListBilderDokumente
        '
        Me.chkOrteListBilderDokumente.Location = New System.Drawing.Point(21, 709)
        Me.chkOrteListBilderDokumente.Name = "chkOrteListBilderDokumente"
        Me.chkOrteListBilderDokumente.Size = New System.Drawing.Size(146, 20)
        Me.chkOrteListBilderDokumente.TabIndex = 24
        Me.chkOrteListBilderDokumente.Values.Text = "Bilder und Dokumente"
        '
        'chkOrteListUmkreissuche
        '
        Me.chkOrteListUmkreissuche.Location = New System.Drawing.Point(21, 865)
        Me.chkOrteListUmkreissuche.Name = "chkOrteListUmkreissuche"
        Me.chkOrteListUmkreissuche.Size = New System.Drawing.Size(99, 20)
        Me.chkOrteListUmkreissuche.TabIndex = 30
        Me.chkOrteListUmkreissuche.Values.Text = "Umkreissuche"
        '
        'chkListeUmkreissuche
        '
        Me.chkListeUmkreissuche.Location = New System.Drawing.Point(21, 273)
        Me.chkListeUmkreissuche.Name = "chkListeUmkreissuche"
        Me.chkListeUmkreissuche.Size = New System.Drawing.Size(99, 20)
        Me.chkListeUmkreissuche.TabIndex = 10
        Me.chkListeUmkreissuche.Values.Text = "Umkreissuche"
        '
        'chkListeEtikettendruck
        '
        Me.chkListeEtikettendruck.Location = New System.Drawing.Point(21, 117)
        Me.chkListeEtikettendruck.Name = "chkListeEtikettendruck"
        Me.chkListeEtikettendruck.Size = New System.Drawing.Size(102, 20)
        Me.chkListeEtikettendruck.TabIndex = 4
        Me.chkListeEtikettendruck.Values.Text = "Etikettendruck"
        '
        'chkListeLiteratur
        '
        Me.chkListeLiteratur.Location = New System.Drawing.Point(21, 195)
        Me.chkListeLiteratur.Name = "chkListeLiteratur"
        Me.chkListeLiteratur.Size = New System.Drawing.Size(69, 20)
        Me.chkListeLiteratur.TabIndex = 7
        Me.chkListeLiteratur.Values.Text = "Literatur"
        '
        'chkListeCloud
        '
        Me.chkListeCloud.Location = New System.Drawing.Point(21, 221)
        Me.chkListeCloud.Name = "chkListeCloud"
        Me.chkListeCloud.Size = New System.Drawing.Size(127, 20)
        Me.chkListeCloud.TabIndex = 8
        Me.chkListeCloud.Values.Text = "MultiBaseCS Cloud"
        '
        'chkListeBerechnungsstatus
        '
        Me.chkListeBerechnungsstatus.Location = New System.Drawing.Point(21, 65)
        Me.chkListeBerechnungsstatus.Name = "chkListeBerechnungsstatus"
        Me.chkListeBerechnungsstatus.Size = New System.Drawing.Size(200, 20)
        Me.chkListeBerechnungsstatus.TabIndex = 2
        Me.chkListeBerechnungsstatus.Values.Text = "Berechnungsstatus zurücksetzen"
        '
        'chkListeAenderungsschutz
        '
        Me.chkListeAenderungsschutz.Location = New System.Drawing.Point(21, 39)
        Me.chkListeAenderungsschutz.Name = "chkListeAenderungsschutz"
        Me.chkListeAenderungsschutz.Size = New System.Drawing.Size(118, 20)
        Me.chkListeAenderungsschutz.TabIndex = 1
        Me.chkListeAenderungsschutz.Values.Text = "Änderungsschutz"
        '
        'chkListeAddKorrektur
        '
        Me.chkListeAddKorrektur.Location = New System.Drawing.Point(21, 143)
        Me.chkListeAddKorrektur.Name = "chkListeAddKorrektur"
        Me.chkListeAddKorrektur.Size = New System.Drawing.Size(178, 20)
        Me.chkListeAddKorrektur.TabIndex = 5
        Me.chkListeAddKorrektur.Values.Text = "Korrektureintrag hinzufügen"
        '
        'chkListeZusatzfelder
        '
        Me.chkListeZusatzfelder.Location = New System.Drawing.Point(21, 325)
        Me.chkListeZusatzfelder.Name = "chkListeZusatzfelder"
        Me.chkListeZusatzfelder.Size = New System.Drawing.Size(152, 20)
        Me.chkListeZusatzfelder.TabIndex = 12
        Me.chkListeZusatzfelder.Values.Text = "Zusatzfelder bearbeiten"
        '
        'chkListeWeitereAnzahlfelder
        '
        Me.chkListeWeitereAnzahlfelder.Location = New System.Drawing.Point(21, 299)
        Me.chkListeWeitereAnzahlfelder.Name = "chkListeWeitereAnzahlfelder"
        Me.chkListeWeitereAnzahlfelder.Size = New System.Drawing.Size(200, 20)
        Me.chkListeWeitereAnzahlfelder.TabIndex = 11
        Me.chkListeWeitereAnzahlfelder.Values.Text = "Weitere Anzahlfelder bearbeiten"
        '
        'chkListeLesezeichen
        '
        Me.chkListeLesezeichen.Location = New System.Drawing.Point(21, 169)
        Me.chkListeLesezeichen.Name = "chkListeLesezeichen"
        Me.chkListeLesezeichen.Size = New System.Drawing.Size(155, 20)
        Me.chkListeLesezeichen.TabIndex = 6
        Me.chkListeLesezeichen.Values.Text = "Lesezeichen umschalten"
        '
        'KryptonHeader2
        '
        Me.KryptonHeader2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeader2.AutoSize = False
        Me.KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader2.Location = New System.Drawing.Point(0, 3)
        Me.KryptonHeader2.Name = "KryptonHeader2"
        Me.KryptonHeader2.Size = New System.Drawing.Size(558, 30)
        Me.KryptonHeader2.TabIndex = 0
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Sichtbarkeit von Kontextmenü-Einträgen im Modul Liste"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'chkOrteListGeometrieCopyWKT
        '
        Me.chkOrteListGeometrieCopyWKT.Location = New System.Drawing.Point(21, 735)
        Me.chkOrteListGeometrieCopyWKT.Name = "chkOrteListGeometrieCopyWKT"
        Me.chkOrteListGeometrieCopyWKT.Size = New System.Drawing.Size(168, 20)
        Me.chkOrteListGeometrieCopyWKT.TabIndex = 25
        Me.chkOrteListGeometrieCopyWKT.Values.Text = "Geometrie kopieren (WKT)"
        '
        'chkOrteListOffizelleElemente
        '
        Me.chkOrteListOffizelleElemente.Location = New System.Drawing.Point(21, 813)
        Me.chkOrteListOffizelleElemente.Name = "chkOrteListOffizelleElemente"
        Me.chkOrteListOffizelleElemente.Size = New System.Drawing.Size(125, 20)
        Me.chkOrteListOffizelleElemente.TabIndex = 28
        Me.chkOrteListOffizelleElemente.Values.Text = "Offizielle Elemente"
        '
        'chkOrteListCloud
        '
        Me.chkOrteListCloud.Location = New System.Drawing.Point(21, 787)
        Me.chkOrteListCloud.Name = "chkOrteListCloud"
        Me.chkOrteListCloud.Size = New System.Drawing.Size(127, 20)
        Me.chkOrteListCloud.TabIndex = 27
        Me.chkOrteListCloud.Values.Text = "MultiBaseCS Cloud"
        '
        'chkOrteListAenderungsschutz
        '
        Me.chkOrteListAenderungsschutz.Location = New System.Drawing.Point(21, 683)
        Me.chkOrteListAenderungsschutz.Name = "chkOrteListAenderungsschutz"
        Me.chkOrteListAenderungsschutz.Size = New System.Drawing.Size(118, 20)
        Me.chkOrteListAenderungsschutz.TabIndex = 23
        Me.chkOrteListAenderungsschutz.Values.Text = "Änderungsschutz"
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeader1.AutoSize = False
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 647)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(558, 30)
        Me.KryptonHeader1.TabIndex = 22
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Sichtbarkeit von Kontextmenü-Einträgen im Modul Orte & Gebiete (Listenansicht)"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'chkOrteTreeCheckValidRegions
        '
        Me.chkOrteTreeCheckValidRegions.Location = New System.Drawing.Point(21, 413)
        Me.chkOrteTreeCheckValidRegions.Name = "chkOrteTreeCheckValidRegions"
        Me.chkOrteTreeCheckValidRegions.Size = New System.Drawing.Size(217, 20)
        Me.chkOrteTreeCheckValidRegions.TabIndex = 14
        Me.chkOrteTreeCheckValidRegions.Values.Text = "Aktuelle räumliche Einheiten prüfen"
        '
        'chkOrteTreeGeometriePasteWKT
        '
        Me.chkOrteTreeGeometriePasteWKT.Location = New System.Drawing.Point(21, 517)
        Me.chkOrteTreeGeometriePasteWKT.Name = "chkOrteTreeGeometriePasteWKT"
        Me.chkOrteTreeGeometriePasteWKT.Size = New System.Drawing.Size(168, 20)
        Me.chkOrteTreeGeometriePasteWKT.TabIndex = 18
        Me.chkOrteTreeGeometriePasteWKT.Values.Text = "Geometrie einfügen (WKT)"
        '
        'chkOrteTreeGeometrieCopyWKT
        '
        Me.chkOrteTreeGeometrieCopyWKT.Location = New System.Drawing.Point(21, 491)
        Me.chkOrteTreeGeometrieCopyWKT.Name = "chkOrteTreeGeometrieCopyWKT"
        Me.chkOrteTreeGeometrieCopyWKT.Size = New System.Drawing.Size(168, 20)
        Me.chkOrteTreeGeometrieCopyWKT.TabIndex = 17
        Me.chkOrteTreeGeometrieCopyWKT.Values.Text = "Geometrie kopieren (WKT)"
        '
        'chkOrteTreeOffizelleElemente
        '
        Me.chkOrteTreeOffizelleElemente.Location = New System.Drawing.Point(21, 569)
        Me.chkOrteTreeOffizelleElemente.Name = "chkOrteTreeOffizelleElemente"
        Me.chkOrteTreeOffizelleElemente.Size = New System.Drawing.Size(125, 20)
        Me.chkOrteTreeOffizelleElemente.TabIndex = 20
        Me.chkOrteTreeOffizelleElemente.Values.Text = "Offizielle Elemente"
        '
        'chkOrteTreeCloud
        '
        Me.chkOrteTreeCloud.Location = New System.Drawing.Point(21, 543)
        Me.chkOrteTreeCloud.Name = "chkOrteTreeCloud"
        Me.chkOrteTreeCloud.Size = New System.Drawing.Size(127, 20)
        Me.chkOrteTreeCloud.TabIndex = 19
        Me.chkOrteTreeCloud.Values.Text = "MultiBaseCS Cloud"
        '
        'chkOrteTreeAenderungsschutz
        '
        Me.chkOrteTreeAenderungsschutz.Location = New System.Drawing.Point(21, 439)
        Me.chkOrteTreeAenderungsschutz.Name = "chkOrteTreeAenderungsschutz"
        Me.chkOrteTreeAenderungsschutz.Size = New System.Drawing.Size(118, 20)
        Me.chkOrteTreeAenderungsschutz.TabIndex = 15
        Me.chkOrteTreeAenderungsschutz.Values.Text = "Änderungsschutz"
        '
        'chkOrteTreeArchivieren
        '
        Me.chkOrteTreeArchivieren.Location = New System.Drawing.Point(21, 465)
        Me.chkOrteTreeArchivieren.Name = "chkOrteTreeArchivieren"
        Me.chkOrteTreeArchivieren.Size = New System.Drawing.Size(85, 20)
        Me.chkOrteTreeArchivieren.TabIndex = 16
        Me.chkOrteTreeArchivieren.Values.Text = "Archivieren"
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 377)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(558, 30)
        Me.Header1.TabIndex = 13
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Sichtbarkeit von Kontextmenü-Einträgen im Modul Orte & Gebiete (Baumansicht)"
        Me.Header1.Values.Image = Nothing
        '
        'chkOrteListGeometriePasteWKT
        '
        Me.chkOrteListGeometriePasteWKT.Location = New System.Drawing.Point(21, 761)
        Me.chkOrteListGeometriePasteWKT.Name = "chkOrteListGeometriePasteWKT"
        Me.chkOrteListGeometriePasteWKT.Size = New System.Drawing.Size(168, 20)
        Me.chkOrteListGeometriePasteWKT.TabIndex = 26
        Me.chkOrteListGeometriePasteWKT.Values.Text = "Geometrie einfügen (WKT)"
        '
        'ctlContextMenuItems
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlContextMenuItems"
        Me.Size = New System.Drawing.Size(561, 891)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents chkOrteTreeAenderungsschutz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteTreeArchivieren As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkOrteTreeOffizelleElemente As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteTreeCloud As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteTreeGeometriePasteWKT As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteTreeGeometrieCopyWKT As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteTreeCheckValidRegions As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkOrteListGeometrieCopyWKT As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteListOffizelleElemente As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteListCloud As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteListAenderungsschutz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkListeLiteratur As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeCloud As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeBerechnungsstatus As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeAenderungsschutz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeAddKorrektur As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeZusatzfelder As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeWeitereAnzahlfelder As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeLesezeichen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteListUmkreissuche As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeUmkreissuche As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeEtikettendruck As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteListBilderDokumente As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteListCopyKeyValues As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteTreeCopyKeyValues As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeCopyKeyValues As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkListeBilderDokumente As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrteListGeometriePasteWKT As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
