<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSichtbarkeitGroup
    Inherits System.Windows.Forms.UserControl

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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkAlter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDeckungsgrad = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkTraegerbaum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSubstratzustand = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSubstrat = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShapeInfo = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDatumsgenauigkeit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNachweissicherheit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBiotop = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHoehe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRegion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFlagService = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQuelle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWeitereBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAnzahl = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDetails = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBluehend = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAnzahl_maennlich = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEinheit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAllochthonie = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQualitaet = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkReproduktion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkVerhalten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNachweistyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkSynonymeNummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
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
        Me.PanelMain.Size = New System.Drawing.Size(364, 824)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkSynonymeNummer)
        Me.GroupPanel.Controls.Add(Me.chkAlter)
        Me.GroupPanel.Controls.Add(Me.chkDeckungsgrad)
        Me.GroupPanel.Controls.Add(Me.chkTraegerbaum)
        Me.GroupPanel.Controls.Add(Me.chkSubstratzustand)
        Me.GroupPanel.Controls.Add(Me.chkSubstrat)
        Me.GroupPanel.Controls.Add(Me.chkShapeInfo)
        Me.GroupPanel.Controls.Add(Me.chkDatumsgenauigkeit)
        Me.GroupPanel.Controls.Add(Me.chkNachweissicherheit)
        Me.GroupPanel.Controls.Add(Me.chkBiotop)
        Me.GroupPanel.Controls.Add(Me.chkHoehe)
        Me.GroupPanel.Controls.Add(Me.chkRegion)
        Me.GroupPanel.Controls.Add(Me.chkVerwendung)
        Me.GroupPanel.Controls.Add(Me.chkHerausgabe)
        Me.GroupPanel.Controls.Add(Me.chkFlagService)
        Me.GroupPanel.Controls.Add(Me.chkHerkunft)
        Me.GroupPanel.Controls.Add(Me.chkQuelle)
        Me.GroupPanel.Controls.Add(Me.chkSammlung)
        Me.GroupPanel.Controls.Add(Me.chkWeitereBeobachter)
        Me.GroupPanel.Controls.Add(Me.chkAnzahl)
        Me.GroupPanel.Controls.Add(Me.chkDetails)
        Me.GroupPanel.Controls.Add(Me.chkBluehend)
        Me.GroupPanel.Controls.Add(Me.chkAnzahl_maennlich)
        Me.GroupPanel.Controls.Add(Me.chkEinheit)
        Me.GroupPanel.Controls.Add(Me.chkAllochthonie)
        Me.GroupPanel.Controls.Add(Me.chkQualitaet)
        Me.GroupPanel.Controls.Add(Me.chkReproduktion)
        Me.GroupPanel.Controls.Add(Me.chkVerhalten)
        Me.GroupPanel.Controls.Add(Me.chkNachweistyp)
        Me.GroupPanel.Controls.Add(Me.chkBestimmer)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(385, 822)
        Me.GroupPanel.TabIndex = 0
        '
        'chkAlter
        '
        Me.chkAlter.Location = New System.Drawing.Point(21, 429)
        Me.chkAlter.Name = "chkAlter"
        Me.chkAlter.Size = New System.Drawing.Size(49, 20)
        Me.chkAlter.TabIndex = 15
        Me.chkAlter.Values.Text = "Alter"
        '
        'chkDeckungsgrad
        '
        Me.chkDeckungsgrad.Location = New System.Drawing.Point(21, 715)
        Me.chkDeckungsgrad.Name = "chkDeckungsgrad"
        Me.chkDeckungsgrad.Size = New System.Drawing.Size(190, 20)
        Me.chkDeckungsgrad.TabIndex = 26
        Me.chkDeckungsgrad.Values.Text = "Deckungsgrad (Pflanzen, Pilze)"
        '
        'chkTraegerbaum
        '
        Me.chkTraegerbaum.Location = New System.Drawing.Point(21, 689)
        Me.chkTraegerbaum.Name = "chkTraegerbaum"
        Me.chkTraegerbaum.Size = New System.Drawing.Size(178, 20)
        Me.chkTraegerbaum.TabIndex = 25
        Me.chkTraegerbaum.Values.Text = "Trägerbaum (Pflanzen, Pilze)"
        '
        'chkSubstratzustand
        '
        Me.chkSubstratzustand.Location = New System.Drawing.Point(21, 663)
        Me.chkSubstratzustand.Name = "chkSubstratzustand"
        Me.chkSubstratzustand.Size = New System.Drawing.Size(199, 20)
        Me.chkSubstratzustand.TabIndex = 24
        Me.chkSubstratzustand.Values.Text = "Substratzustand (Pflanzen, Pilze)"
        '
        'chkSubstrat
        '
        Me.chkSubstrat.Location = New System.Drawing.Point(21, 637)
        Me.chkSubstrat.Name = "chkSubstrat"
        Me.chkSubstrat.Size = New System.Drawing.Size(157, 20)
        Me.chkSubstrat.TabIndex = 23
        Me.chkSubstrat.Values.Text = "Substrat (Pflanzen, Pilze)"
        '
        'chkShapeInfo
        '
        Me.chkShapeInfo.Location = New System.Drawing.Point(21, 325)
        Me.chkShapeInfo.Name = "chkShapeInfo"
        Me.chkShapeInfo.Size = New System.Drawing.Size(140, 20)
        Me.chkShapeInfo.TabIndex = 11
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
        Me.chkNachweissicherheit.Location = New System.Drawing.Point(21, 611)
        Me.chkNachweissicherheit.Name = "chkNachweissicherheit"
        Me.chkNachweissicherheit.Size = New System.Drawing.Size(128, 20)
        Me.chkNachweissicherheit.TabIndex = 22
        Me.chkNachweissicherheit.Values.Text = "Nachweissicherheit"
        '
        'chkBiotop
        '
        Me.chkBiotop.Location = New System.Drawing.Point(21, 377)
        Me.chkBiotop.Name = "chkBiotop"
        Me.chkBiotop.Size = New System.Drawing.Size(60, 20)
        Me.chkBiotop.TabIndex = 13
        Me.chkBiotop.Values.Text = "Biotop"
        '
        'chkHoehe
        '
        Me.chkHoehe.Location = New System.Drawing.Point(21, 351)
        Me.chkHoehe.Name = "chkHoehe"
        Me.chkHoehe.Size = New System.Drawing.Size(53, 20)
        Me.chkHoehe.TabIndex = 12
        Me.chkHoehe.Values.Text = "Höhe"
        '
        'chkRegion
        '
        Me.chkRegion.Location = New System.Drawing.Point(21, 299)
        Me.chkRegion.Name = "chkRegion"
        Me.chkRegion.Size = New System.Drawing.Size(62, 20)
        Me.chkRegion.TabIndex = 10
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
        'chkFlagService
        '
        Me.chkFlagService.Location = New System.Drawing.Point(21, 195)
        Me.chkFlagService.Name = "chkFlagService"
        Me.chkFlagService.Size = New System.Drawing.Size(110, 20)
        Me.chkFlagService.TabIndex = 6
        Me.chkFlagService.Values.Text = "Synchronisation"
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
        'chkWeitereBeobachter
        '
        Me.chkWeitereBeobachter.Location = New System.Drawing.Point(21, 91)
        Me.chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        Me.chkWeitereBeobachter.Size = New System.Drawing.Size(131, 20)
        Me.chkWeitereBeobachter.TabIndex = 2
        Me.chkWeitereBeobachter.Values.Text = "Weitere Beobachter"
        '
        'chkAnzahl
        '
        Me.chkAnzahl.Location = New System.Drawing.Point(21, 559)
        Me.chkAnzahl.Name = "chkAnzahl"
        Me.chkAnzahl.Size = New System.Drawing.Size(60, 20)
        Me.chkAnzahl.TabIndex = 20
        Me.chkAnzahl.Values.Text = "Anzahl"
        '
        'chkDetails
        '
        Me.chkDetails.Location = New System.Drawing.Point(21, 793)
        Me.chkDetails.Name = "chkDetails"
        Me.chkDetails.Size = New System.Drawing.Size(121, 20)
        Me.chkDetails.TabIndex = 29
        Me.chkDetails.Values.Text = "Details zur Anzahl"
        '
        'chkBluehend
        '
        Me.chkBluehend.Location = New System.Drawing.Point(21, 741)
        Me.chkBluehend.Name = "chkBluehend"
        Me.chkBluehend.Size = New System.Drawing.Size(189, 20)
        Me.chkBluehend.TabIndex = 27
        Me.chkBluehend.Values.Text = "Anzahl blühend/nicht blühend"
        '
        'chkAnzahl_maennlich
        '
        Me.chkAnzahl_maennlich.Location = New System.Drawing.Point(21, 767)
        Me.chkAnzahl_maennlich.Name = "chkAnzahl_maennlich"
        Me.chkAnzahl_maennlich.Size = New System.Drawing.Size(163, 20)
        Me.chkAnzahl_maennlich.TabIndex = 28
        Me.chkAnzahl_maennlich.Values.Text = "Anzahl männlich/weiblich"
        '
        'chkEinheit
        '
        Me.chkEinheit.Location = New System.Drawing.Point(21, 585)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Size = New System.Drawing.Size(60, 20)
        Me.chkEinheit.TabIndex = 21
        Me.chkEinheit.Values.Text = "Einheit"
        '
        'chkAllochthonie
        '
        Me.chkAllochthonie.Location = New System.Drawing.Point(21, 533)
        Me.chkAllochthonie.Name = "chkAllochthonie"
        Me.chkAllochthonie.Size = New System.Drawing.Size(142, 20)
        Me.chkAllochthonie.TabIndex = 19
        Me.chkAllochthonie.Values.Text = "Allochthonie/Quartier"
        '
        'chkQualitaet
        '
        Me.chkQualitaet.Location = New System.Drawing.Point(21, 481)
        Me.chkQualitaet.Name = "chkQualitaet"
        Me.chkQualitaet.Size = New System.Drawing.Size(67, 20)
        Me.chkQualitaet.TabIndex = 17
        Me.chkQualitaet.Values.Text = "Qualität"
        '
        'chkReproduktion
        '
        Me.chkReproduktion.Location = New System.Drawing.Point(21, 507)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(98, 20)
        Me.chkReproduktion.TabIndex = 18
        Me.chkReproduktion.Values.Text = "Reproduktion"
        '
        'chkVerhalten
        '
        Me.chkVerhalten.Location = New System.Drawing.Point(21, 455)
        Me.chkVerhalten.Name = "chkVerhalten"
        Me.chkVerhalten.Size = New System.Drawing.Size(76, 20)
        Me.chkVerhalten.TabIndex = 16
        Me.chkVerhalten.Values.Text = "Verhalten"
        '
        'chkNachweistyp
        '
        Me.chkNachweistyp.Location = New System.Drawing.Point(21, 403)
        Me.chkNachweistyp.Name = "chkNachweistyp"
        Me.chkNachweistyp.Size = New System.Drawing.Size(93, 20)
        Me.chkNachweistyp.TabIndex = 14
        Me.chkNachweistyp.Values.Text = "Nachweistyp"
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
        Me.Header1.Size = New System.Drawing.Size(364, 30)
        Me.Header1.TabIndex = 17
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Sichtbarkeit von Eingabefeldern in der Gruppen-Eingabe"
        Me.Header1.Values.Image = Nothing
        '
        'chkSynonymeNummer
        '
        Me.chkSynonymeNummer.Location = New System.Drawing.Point(21, 273)
        Me.chkSynonymeNummer.Name = "chkSynonymeNummer"
        Me.chkSynonymeNummer.Size = New System.Drawing.Size(133, 20)
        Me.chkSynonymeNummer.TabIndex = 9
        Me.chkSynonymeNummer.Values.Text = "Synonyme/Nummer"
        '
        'ctlSichtbarkeitGroup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlSichtbarkeitGroup"
        Me.Size = New System.Drawing.Size(364, 824)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkDetails As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBluehend As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAnzahl_maennlich As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkEinheit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAllochthonie As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkQualitaet As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkReproduktion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkVerhalten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAnzahl As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkWeitereBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkVerwendung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFlagService As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkQuelle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSammlung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBiotop As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHoehe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkRegion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents chkNachweissicherheit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDatumsgenauigkeit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShapeInfo As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDeckungsgrad As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkTraegerbaum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSubstratzustand As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSubstrat As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAlter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSynonymeNummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
