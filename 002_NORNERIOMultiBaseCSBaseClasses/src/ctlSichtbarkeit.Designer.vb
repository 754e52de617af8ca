<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlSichtbarkeit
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
        Me.chkDurchgang = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSynonymeNummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMerkmal = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGeprueftInfo = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLenDaumen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLen5Finger = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLenUnterarm = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMasse = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGeprueftAm = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGeprueftVon = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkDeckungsgrad = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkTraegerbaum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSubstratzustand = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSubstrat = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAlter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLiteratur = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShapeInfo = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDatumsgenauigkeit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNachweissicherheit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWeitereBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBiotop = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDetails = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBluehend = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAnzahl_maennlich = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEinheit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAllochthonie = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQualitaet = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHoehe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRegion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSynchronisation = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQuelle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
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
        Me.PanelMain.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelMain.Size = New System.Drawing.Size(371, 1042)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkDurchgang)
        Me.GroupPanel.Controls.Add(Me.chkSynonymeNummer)
        Me.GroupPanel.Controls.Add(Me.chkMerkmal)
        Me.GroupPanel.Controls.Add(Me.chkGeprueftInfo)
        Me.GroupPanel.Controls.Add(Me.chkLenDaumen)
        Me.GroupPanel.Controls.Add(Me.chkLen5Finger)
        Me.GroupPanel.Controls.Add(Me.chkLenUnterarm)
        Me.GroupPanel.Controls.Add(Me.chkMasse)
        Me.GroupPanel.Controls.Add(Me.chkGeprueftAm)
        Me.GroupPanel.Controls.Add(Me.chkGeprueftVon)
        Me.GroupPanel.Controls.Add(Me.KryptonHeader1)
        Me.GroupPanel.Controls.Add(Me.chkDeckungsgrad)
        Me.GroupPanel.Controls.Add(Me.chkTraegerbaum)
        Me.GroupPanel.Controls.Add(Me.chkSubstratzustand)
        Me.GroupPanel.Controls.Add(Me.chkSubstrat)
        Me.GroupPanel.Controls.Add(Me.chkAlter)
        Me.GroupPanel.Controls.Add(Me.chkLiteratur)
        Me.GroupPanel.Controls.Add(Me.chkShapeInfo)
        Me.GroupPanel.Controls.Add(Me.chkDatumsgenauigkeit)
        Me.GroupPanel.Controls.Add(Me.chkNachweissicherheit)
        Me.GroupPanel.Controls.Add(Me.chkWeitereBeobachter)
        Me.GroupPanel.Controls.Add(Me.chkBiotop)
        Me.GroupPanel.Controls.Add(Me.chkDetails)
        Me.GroupPanel.Controls.Add(Me.chkBluehend)
        Me.GroupPanel.Controls.Add(Me.chkAnzahl_maennlich)
        Me.GroupPanel.Controls.Add(Me.chkEinheit)
        Me.GroupPanel.Controls.Add(Me.chkAllochthonie)
        Me.GroupPanel.Controls.Add(Me.chkQualitaet)
        Me.GroupPanel.Controls.Add(Me.chkHoehe)
        Me.GroupPanel.Controls.Add(Me.chkRegion)
        Me.GroupPanel.Controls.Add(Me.chkVerwendung)
        Me.GroupPanel.Controls.Add(Me.chkHerausgabe)
        Me.GroupPanel.Controls.Add(Me.chkSynchronisation)
        Me.GroupPanel.Controls.Add(Me.chkHerkunft)
        Me.GroupPanel.Controls.Add(Me.chkQuelle)
        Me.GroupPanel.Controls.Add(Me.chkSammlung)
        Me.GroupPanel.Controls.Add(Me.chkBestimmer)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(375, 1042)
        Me.GroupPanel.TabIndex = 0
        '
        'chkDurchgang
        '
        Me.chkDurchgang.Location = New System.Drawing.Point(21, 803)
        Me.chkDurchgang.Name = "chkDurchgang"
        Me.chkDurchgang.Size = New System.Drawing.Size(84, 20)
        Me.chkDurchgang.TabIndex = 27
        Me.chkDurchgang.Values.Text = "Durchgang"
        '
        'chkSynonymeNummer
        '
        Me.chkSynonymeNummer.Location = New System.Drawing.Point(21, 299)
        Me.chkSynonymeNummer.Name = "chkSynonymeNummer"
        Me.chkSynonymeNummer.Size = New System.Drawing.Size(133, 20)
        Me.chkSynonymeNummer.TabIndex = 10
        Me.chkSynonymeNummer.Values.Text = "Synonyme/Nummer"
        '
        'chkMerkmal
        '
        Me.chkMerkmal.Location = New System.Drawing.Point(21, 1011)
        Me.chkMerkmal.Name = "chkMerkmal"
        Me.chkMerkmal.Size = New System.Drawing.Size(71, 20)
        Me.chkMerkmal.TabIndex = 35
        Me.chkMerkmal.Values.Text = "Merkmal"
        '
        'chkGeprueftInfo
        '
        Me.chkGeprueftInfo.Location = New System.Drawing.Point(21, 881)
        Me.chkGeprueftInfo.Name = "chkGeprueftInfo"
        Me.chkGeprueftInfo.Size = New System.Drawing.Size(97, 20)
        Me.chkGeprueftInfo.TabIndex = 30
        Me.chkGeprueftInfo.Values.Text = "Geprüft (Info)"
        '
        'chkLenDaumen
        '
        Me.chkLenDaumen.Location = New System.Drawing.Point(21, 985)
        Me.chkLenDaumen.Name = "chkLenDaumen"
        Me.chkLenDaumen.Size = New System.Drawing.Size(106, 20)
        Me.chkLenDaumen.TabIndex = 34
        Me.chkLenDaumen.Values.Text = "Länge Daumen"
        '
        'chkLen5Finger
        '
        Me.chkLen5Finger.Location = New System.Drawing.Point(21, 959)
        Me.chkLen5Finger.Name = "chkLen5Finger"
        Me.chkLen5Finger.Size = New System.Drawing.Size(107, 20)
        Me.chkLen5Finger.TabIndex = 33
        Me.chkLen5Finger.Values.Text = "Länge 5. Finger"
        '
        'chkLenUnterarm
        '
        Me.chkLenUnterarm.Location = New System.Drawing.Point(21, 933)
        Me.chkLenUnterarm.Name = "chkLenUnterarm"
        Me.chkLenUnterarm.Size = New System.Drawing.Size(111, 20)
        Me.chkLenUnterarm.TabIndex = 32
        Me.chkLenUnterarm.Values.Text = "Länge Unterarm"
        '
        'chkMasse
        '
        Me.chkMasse.Location = New System.Drawing.Point(21, 907)
        Me.chkMasse.Name = "chkMasse"
        Me.chkMasse.Size = New System.Drawing.Size(67, 20)
        Me.chkMasse.TabIndex = 31
        Me.chkMasse.Values.Text = "Gewicht"
        '
        'chkGeprueftAm
        '
        Me.chkGeprueftAm.Location = New System.Drawing.Point(21, 829)
        Me.chkGeprueftAm.Name = "chkGeprueftAm"
        Me.chkGeprueftAm.Size = New System.Drawing.Size(85, 20)
        Me.chkGeprueftAm.TabIndex = 28
        Me.chkGeprueftAm.Values.Text = "Geprüft am"
        '
        'chkGeprueftVon
        '
        Me.chkGeprueftVon.Location = New System.Drawing.Point(21, 855)
        Me.chkGeprueftVon.Name = "chkGeprueftVon"
        Me.chkGeprueftVon.Size = New System.Drawing.Size(89, 20)
        Me.chkGeprueftVon.TabIndex = 29
        Me.chkGeprueftVon.Values.Text = "Geprüft von"
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeader1.AutoSize = False
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 767)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(351, 30)
        Me.KryptonHeader1.TabIndex = 27
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Sichtbarkeit von weiteren Eingabefeldern"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'chkDeckungsgrad
        '
        Me.chkDeckungsgrad.Location = New System.Drawing.Point(21, 585)
        Me.chkDeckungsgrad.Name = "chkDeckungsgrad"
        Me.chkDeckungsgrad.Size = New System.Drawing.Size(190, 20)
        Me.chkDeckungsgrad.TabIndex = 21
        Me.chkDeckungsgrad.Values.Text = "Deckungsgrad (Pflanzen, Pilze)"
        '
        'chkTraegerbaum
        '
        Me.chkTraegerbaum.Location = New System.Drawing.Point(21, 559)
        Me.chkTraegerbaum.Name = "chkTraegerbaum"
        Me.chkTraegerbaum.Size = New System.Drawing.Size(178, 20)
        Me.chkTraegerbaum.TabIndex = 20
        Me.chkTraegerbaum.Values.Text = "Trägerbaum (Pflanzen, Pilze)"
        '
        'chkSubstratzustand
        '
        Me.chkSubstratzustand.Location = New System.Drawing.Point(21, 533)
        Me.chkSubstratzustand.Name = "chkSubstratzustand"
        Me.chkSubstratzustand.Size = New System.Drawing.Size(199, 20)
        Me.chkSubstratzustand.TabIndex = 19
        Me.chkSubstratzustand.Values.Text = "Substratzustand (Pflanzen, Pilze)"
        '
        'chkSubstrat
        '
        Me.chkSubstrat.Location = New System.Drawing.Point(21, 507)
        Me.chkSubstrat.Name = "chkSubstrat"
        Me.chkSubstrat.Size = New System.Drawing.Size(157, 20)
        Me.chkSubstrat.TabIndex = 18
        Me.chkSubstrat.Values.Text = "Substrat (Pflanzen, Pilze)"
        '
        'chkAlter
        '
        Me.chkAlter.Location = New System.Drawing.Point(21, 429)
        Me.chkAlter.Name = "chkAlter"
        Me.chkAlter.Size = New System.Drawing.Size(49, 20)
        Me.chkAlter.TabIndex = 15
        Me.chkAlter.Values.Text = "Alter"
        '
        'chkLiteratur
        '
        Me.chkLiteratur.Location = New System.Drawing.Point(21, 273)
        Me.chkLiteratur.Name = "chkLiteratur"
        Me.chkLiteratur.Size = New System.Drawing.Size(69, 20)
        Me.chkLiteratur.TabIndex = 9
        Me.chkLiteratur.Values.Text = "Literatur"
        '
        'chkShapeInfo
        '
        Me.chkShapeInfo.Location = New System.Drawing.Point(21, 351)
        Me.chkShapeInfo.Name = "chkShapeInfo"
        Me.chkShapeInfo.Size = New System.Drawing.Size(140, 20)
        Me.chkShapeInfo.TabIndex = 12
        Me.chkShapeInfo.Values.Text = "Shape-Informationen"
        '
        'chkDatumsgenauigkeit
        '
        Me.chkDatumsgenauigkeit.Location = New System.Drawing.Point(21, 39)
        Me.chkDatumsgenauigkeit.Name = "chkDatumsgenauigkeit"
        Me.chkDatumsgenauigkeit.Size = New System.Drawing.Size(130, 20)
        Me.chkDatumsgenauigkeit.TabIndex = 0
        Me.chkDatumsgenauigkeit.Values.Text = "Datumsgenauigkeit"
        '
        'chkNachweissicherheit
        '
        Me.chkNachweissicherheit.Location = New System.Drawing.Point(21, 637)
        Me.chkNachweissicherheit.Name = "chkNachweissicherheit"
        Me.chkNachweissicherheit.Size = New System.Drawing.Size(128, 20)
        Me.chkNachweissicherheit.TabIndex = 23
        Me.chkNachweissicherheit.Values.Text = "Nachweissicherheit"
        '
        'chkWeitereBeobachter
        '
        Me.chkWeitereBeobachter.Location = New System.Drawing.Point(21, 91)
        Me.chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        Me.chkWeitereBeobachter.Size = New System.Drawing.Size(131, 20)
        Me.chkWeitereBeobachter.TabIndex = 2
        Me.chkWeitereBeobachter.Values.Text = "Weitere Beobachter"
        '
        'chkBiotop
        '
        Me.chkBiotop.Location = New System.Drawing.Point(21, 403)
        Me.chkBiotop.Name = "chkBiotop"
        Me.chkBiotop.Size = New System.Drawing.Size(60, 20)
        Me.chkBiotop.TabIndex = 14
        Me.chkBiotop.Values.Text = "Biotop"
        '
        'chkDetails
        '
        Me.chkDetails.Location = New System.Drawing.Point(21, 715)
        Me.chkDetails.Name = "chkDetails"
        Me.chkDetails.Size = New System.Drawing.Size(121, 20)
        Me.chkDetails.TabIndex = 26
        Me.chkDetails.Values.Text = "Details zur Anzahl"
        '
        'chkBluehend
        '
        Me.chkBluehend.Location = New System.Drawing.Point(21, 689)
        Me.chkBluehend.Name = "chkBluehend"
        Me.chkBluehend.Size = New System.Drawing.Size(277, 20)
        Me.chkBluehend.TabIndex = 25
        Me.chkBluehend.Values.Text = "Anzahl blühend/nicht blühend (Pflanzen, Pilze)"
        '
        'chkAnzahl_maennlich
        '
        Me.chkAnzahl_maennlich.Location = New System.Drawing.Point(21, 663)
        Me.chkAnzahl_maennlich.Name = "chkAnzahl_maennlich"
        Me.chkAnzahl_maennlich.Size = New System.Drawing.Size(163, 20)
        Me.chkAnzahl_maennlich.TabIndex = 24
        Me.chkAnzahl_maennlich.Values.Text = "Anzahl männlich/weiblich"
        '
        'chkEinheit
        '
        Me.chkEinheit.Location = New System.Drawing.Point(21, 611)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Size = New System.Drawing.Size(60, 20)
        Me.chkEinheit.TabIndex = 22
        Me.chkEinheit.Values.Text = "Einheit"
        '
        'chkAllochthonie
        '
        Me.chkAllochthonie.Location = New System.Drawing.Point(21, 481)
        Me.chkAllochthonie.Name = "chkAllochthonie"
        Me.chkAllochthonie.Size = New System.Drawing.Size(142, 20)
        Me.chkAllochthonie.TabIndex = 17
        Me.chkAllochthonie.Values.Text = "Allochthonie/Quartier"
        '
        'chkQualitaet
        '
        Me.chkQualitaet.Location = New System.Drawing.Point(21, 455)
        Me.chkQualitaet.Name = "chkQualitaet"
        Me.chkQualitaet.Size = New System.Drawing.Size(67, 20)
        Me.chkQualitaet.TabIndex = 16
        Me.chkQualitaet.Values.Text = "Qualität"
        '
        'chkHoehe
        '
        Me.chkHoehe.Location = New System.Drawing.Point(21, 377)
        Me.chkHoehe.Name = "chkHoehe"
        Me.chkHoehe.Size = New System.Drawing.Size(53, 20)
        Me.chkHoehe.TabIndex = 13
        Me.chkHoehe.Values.Text = "Höhe"
        '
        'chkRegion
        '
        Me.chkRegion.Location = New System.Drawing.Point(21, 325)
        Me.chkRegion.Name = "chkRegion"
        Me.chkRegion.Size = New System.Drawing.Size(62, 20)
        Me.chkRegion.TabIndex = 11
        Me.chkRegion.Values.Text = "Region"
        '
        'chkVerwendung
        '
        Me.chkVerwendung.Location = New System.Drawing.Point(21, 247)
        Me.chkVerwendung.Name = "chkVerwendung"
        Me.chkVerwendung.Size = New System.Drawing.Size(93, 20)
        Me.chkVerwendung.TabIndex = 8
        Me.chkVerwendung.Values.Text = "Verwendung"
        '
        'chkHerausgabe
        '
        Me.chkHerausgabe.Location = New System.Drawing.Point(21, 221)
        Me.chkHerausgabe.Name = "chkHerausgabe"
        Me.chkHerausgabe.Size = New System.Drawing.Size(89, 20)
        Me.chkHerausgabe.TabIndex = 7
        Me.chkHerausgabe.Values.Text = "Herausgabe"
        '
        'chkSynchronisation
        '
        Me.chkSynchronisation.Location = New System.Drawing.Point(21, 195)
        Me.chkSynchronisation.Name = "chkSynchronisation"
        Me.chkSynchronisation.Size = New System.Drawing.Size(110, 20)
        Me.chkSynchronisation.TabIndex = 6
        Me.chkSynchronisation.Values.Text = "Synchronisation"
        '
        'chkHerkunft
        '
        Me.chkHerkunft.Location = New System.Drawing.Point(21, 169)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(71, 20)
        Me.chkHerkunft.TabIndex = 5
        Me.chkHerkunft.Values.Text = "Herkunft"
        '
        'chkQuelle
        '
        Me.chkQuelle.Location = New System.Drawing.Point(21, 143)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Size = New System.Drawing.Size(59, 20)
        Me.chkQuelle.TabIndex = 4
        Me.chkQuelle.Values.Text = "Quelle"
        '
        'chkSammlung
        '
        Me.chkSammlung.Location = New System.Drawing.Point(21, 117)
        Me.chkSammlung.Name = "chkSammlung"
        Me.chkSammlung.Size = New System.Drawing.Size(82, 20)
        Me.chkSammlung.TabIndex = 3
        Me.chkSammlung.Values.Text = "Sammlung"
        '
        'chkBestimmer
        '
        Me.chkBestimmer.Location = New System.Drawing.Point(21, 65)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(82, 20)
        Me.chkBestimmer.TabIndex = 1
        Me.chkBestimmer.Values.Text = "Bestimmer"
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(351, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Sichtbarkeit von Eingabefeldern in der Eingabe-Ansicht"
        Me.Header1.Values.Image = Nothing
        '
        'ctlSichtbarkeit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlSichtbarkeit"
        Me.Size = New System.Drawing.Size(371, 1042)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GroupPanel As Panel
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkBestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSammlung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkQuelle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSynchronisation As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkVerwendung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkRegion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHoehe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkQualitaet As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAllochthonie As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkEinheit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAnzahl_maennlich As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBluehend As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDetails As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBiotop As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkWeitereBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNachweissicherheit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDatumsgenauigkeit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShapeInfo As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkLiteratur As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAlter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDeckungsgrad As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkTraegerbaum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSubstratzustand As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSubstrat As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkMerkmal As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGeprueftInfo As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkLenDaumen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkLen5Finger As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkLenUnterarm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkMasse As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGeprueftAm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGeprueftVon As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkSynonymeNummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDurchgang As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
