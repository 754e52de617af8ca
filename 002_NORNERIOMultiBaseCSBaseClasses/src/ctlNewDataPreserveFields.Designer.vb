<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlNewDataPreserveFields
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
        Me.chkDeckungsgrad = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkTraegerbaum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSubstratzustand = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSubstrat = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEinheit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAnzahl = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkReproduktion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkVerhalten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNachweistyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQuelle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWeitereBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDatum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrtsinformationen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRegion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBiotop = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQuartiertyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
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
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelMain.Size = New System.Drawing.Size(364, 648)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkQuartiertyp)
        Me.GroupPanel.Controls.Add(Me.chkBiotop)
        Me.GroupPanel.Controls.Add(Me.chkRegion)
        Me.GroupPanel.Controls.Add(Me.chkOrtsbezeichnung)
        Me.GroupPanel.Controls.Add(Me.chkDeckungsgrad)
        Me.GroupPanel.Controls.Add(Me.chkTraegerbaum)
        Me.GroupPanel.Controls.Add(Me.chkSubstratzustand)
        Me.GroupPanel.Controls.Add(Me.chkSubstrat)
        Me.GroupPanel.Controls.Add(Me.chkBemerkung)
        Me.GroupPanel.Controls.Add(Me.chkEinheit)
        Me.GroupPanel.Controls.Add(Me.chkAnzahl)
        Me.GroupPanel.Controls.Add(Me.chkReproduktion)
        Me.GroupPanel.Controls.Add(Me.chkVerhalten)
        Me.GroupPanel.Controls.Add(Me.chkNachweistyp)
        Me.GroupPanel.Controls.Add(Me.chkArt)
        Me.GroupPanel.Controls.Add(Me.chkHerkunft)
        Me.GroupPanel.Controls.Add(Me.chkQuelle)
        Me.GroupPanel.Controls.Add(Me.chkSammlung)
        Me.GroupPanel.Controls.Add(Me.chkWeitereBeobachter)
        Me.GroupPanel.Controls.Add(Me.chkDatum)
        Me.GroupPanel.Controls.Add(Me.chkBestimmer)
        Me.GroupPanel.Controls.Add(Me.chkOrtsinformationen)
        Me.GroupPanel.Controls.Add(Me.chkBeobachter)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(385, 642)
        Me.GroupPanel.TabIndex = 0
        '
        'chkDeckungsgrad
        '
        Me.chkDeckungsgrad.Location = New System.Drawing.Point(21, 536)
        Me.chkDeckungsgrad.Name = "chkDeckungsgrad"
        Me.chkDeckungsgrad.Size = New System.Drawing.Size(102, 20)
        Me.chkDeckungsgrad.TabIndex = 19
        Me.chkDeckungsgrad.Values.Text = "Deckungsgrad"
        '
        'chkTraegerbaum
        '
        Me.chkTraegerbaum.Location = New System.Drawing.Point(21, 510)
        Me.chkTraegerbaum.Name = "chkTraegerbaum"
        Me.chkTraegerbaum.Size = New System.Drawing.Size(90, 20)
        Me.chkTraegerbaum.TabIndex = 18
        Me.chkTraegerbaum.Values.Text = "Trägerbaum"
        '
        'chkSubstratzustand
        '
        Me.chkSubstratzustand.Location = New System.Drawing.Point(21, 484)
        Me.chkSubstratzustand.Name = "chkSubstratzustand"
        Me.chkSubstratzustand.Size = New System.Drawing.Size(111, 20)
        Me.chkSubstratzustand.TabIndex = 17
        Me.chkSubstratzustand.Values.Text = "Substratzustand"
        '
        'chkSubstrat
        '
        Me.chkSubstrat.Location = New System.Drawing.Point(21, 458)
        Me.chkSubstrat.Name = "chkSubstrat"
        Me.chkSubstrat.Size = New System.Drawing.Size(69, 20)
        Me.chkSubstrat.TabIndex = 16
        Me.chkSubstrat.Values.Text = "Substrat"
        '
        'chkBemerkung
        '
        Me.chkBemerkung.Location = New System.Drawing.Point(21, 614)
        Me.chkBemerkung.Name = "chkBemerkung"
        Me.chkBemerkung.Size = New System.Drawing.Size(86, 20)
        Me.chkBemerkung.TabIndex = 22
        Me.chkBemerkung.Values.Text = "Bemerkung"
        '
        'chkEinheit
        '
        Me.chkEinheit.Location = New System.Drawing.Point(21, 588)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Size = New System.Drawing.Size(60, 20)
        Me.chkEinheit.TabIndex = 21
        Me.chkEinheit.Values.Text = "Einheit"
        '
        'chkAnzahl
        '
        Me.chkAnzahl.Location = New System.Drawing.Point(21, 562)
        Me.chkAnzahl.Name = "chkAnzahl"
        Me.chkAnzahl.Size = New System.Drawing.Size(60, 20)
        Me.chkAnzahl.TabIndex = 20
        Me.chkAnzahl.Values.Text = "Anzahl"
        '
        'chkReproduktion
        '
        Me.chkReproduktion.Location = New System.Drawing.Point(21, 406)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(98, 20)
        Me.chkReproduktion.TabIndex = 14
        Me.chkReproduktion.Values.Text = "Reproduktion"
        '
        'chkVerhalten
        '
        Me.chkVerhalten.Location = New System.Drawing.Point(21, 380)
        Me.chkVerhalten.Name = "chkVerhalten"
        Me.chkVerhalten.Size = New System.Drawing.Size(76, 20)
        Me.chkVerhalten.TabIndex = 13
        Me.chkVerhalten.Values.Text = "Verhalten"
        '
        'chkNachweistyp
        '
        Me.chkNachweistyp.Location = New System.Drawing.Point(21, 354)
        Me.chkNachweistyp.Name = "chkNachweistyp"
        Me.chkNachweistyp.Size = New System.Drawing.Size(93, 20)
        Me.chkNachweistyp.TabIndex = 12
        Me.chkNachweistyp.Values.Text = "Nachweistyp"
        '
        'chkArt
        '
        Me.chkArt.Location = New System.Drawing.Point(21, 328)
        Me.chkArt.Name = "chkArt"
        Me.chkArt.Size = New System.Drawing.Size(40, 20)
        Me.chkArt.TabIndex = 11
        Me.chkArt.Values.Text = "Art"
        '
        'chkHerkunft
        '
        Me.chkHerkunft.Location = New System.Drawing.Point(21, 198)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(71, 20)
        Me.chkHerkunft.TabIndex = 6
        Me.chkHerkunft.Values.Text = "Herkunft"
        '
        'chkQuelle
        '
        Me.chkQuelle.Location = New System.Drawing.Point(21, 169)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Size = New System.Drawing.Size(59, 20)
        Me.chkQuelle.TabIndex = 5
        Me.chkQuelle.Values.Text = "Quelle"
        '
        'chkSammlung
        '
        Me.chkSammlung.Location = New System.Drawing.Point(21, 143)
        Me.chkSammlung.Name = "chkSammlung"
        Me.chkSammlung.Size = New System.Drawing.Size(82, 20)
        Me.chkSammlung.TabIndex = 4
        Me.chkSammlung.Values.Text = "Sammlung"
        '
        'chkWeitereBeobachter
        '
        Me.chkWeitereBeobachter.Location = New System.Drawing.Point(21, 117)
        Me.chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        Me.chkWeitereBeobachter.Size = New System.Drawing.Size(131, 20)
        Me.chkWeitereBeobachter.TabIndex = 3
        Me.chkWeitereBeobachter.Values.Text = "Weitere Beobachter"
        '
        'chkDatum
        '
        Me.chkDatum.Location = New System.Drawing.Point(21, 39)
        Me.chkDatum.Name = "chkDatum"
        Me.chkDatum.Size = New System.Drawing.Size(60, 20)
        Me.chkDatum.TabIndex = 0
        Me.chkDatum.Values.Text = "Datum"
        '
        'chkBestimmer
        '
        Me.chkBestimmer.Location = New System.Drawing.Point(21, 91)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(82, 20)
        Me.chkBestimmer.TabIndex = 2
        Me.chkBestimmer.Values.Text = "Bestimmer"
        '
        'chkOrtsinformationen
        '
        Me.chkOrtsinformationen.Location = New System.Drawing.Point(21, 224)
        Me.chkOrtsinformationen.Name = "chkOrtsinformationen"
        Me.chkOrtsinformationen.Size = New System.Drawing.Size(124, 20)
        Me.chkOrtsinformationen.TabIndex = 7
        Me.chkOrtsinformationen.Values.Text = "Ortsinformationen"
        '
        'chkBeobachter
        '
        Me.chkBeobachter.Location = New System.Drawing.Point(21, 65)
        Me.chkBeobachter.Name = "chkBeobachter"
        Me.chkBeobachter.Size = New System.Drawing.Size(85, 20)
        Me.chkBeobachter.TabIndex = 1
        Me.chkBeobachter.Values.Text = "Beobachter"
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
        Me.Header1.TabIndex = 37
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Zu erhaltene Felder bei neuen Datensätzen in der Eingabe-Ansicht"
        Me.Header1.Values.Image = Nothing
        '
        'chkOrtsbezeichnung
        '
        Me.chkOrtsbezeichnung.Location = New System.Drawing.Point(21, 250)
        Me.chkOrtsbezeichnung.Name = "chkOrtsbezeichnung"
        Me.chkOrtsbezeichnung.Size = New System.Drawing.Size(116, 20)
        Me.chkOrtsbezeichnung.TabIndex = 8
        Me.chkOrtsbezeichnung.Values.Text = "Ortsbezeichnung"
        '
        'chkRegion
        '
        Me.chkRegion.Location = New System.Drawing.Point(21, 276)
        Me.chkRegion.Name = "chkRegion"
        Me.chkRegion.Size = New System.Drawing.Size(62, 20)
        Me.chkRegion.TabIndex = 9
        Me.chkRegion.Values.Text = "Region"
        '
        'chkBiotop
        '
        Me.chkBiotop.Location = New System.Drawing.Point(21, 302)
        Me.chkBiotop.Name = "chkBiotop"
        Me.chkBiotop.Size = New System.Drawing.Size(60, 20)
        Me.chkBiotop.TabIndex = 10
        Me.chkBiotop.Values.Text = "Biotop"
        '
        'chkQuartiertyp
        '
        Me.chkQuartiertyp.Location = New System.Drawing.Point(21, 432)
        Me.chkQuartiertyp.Name = "chkQuartiertyp"
        Me.chkQuartiertyp.Size = New System.Drawing.Size(86, 20)
        Me.chkQuartiertyp.TabIndex = 15
        Me.chkQuartiertyp.Values.Text = "Quartiertyp"
        '
        'ctlNewDataPreserveFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlNewDataPreserveFields"
        Me.Size = New System.Drawing.Size(364, 648)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrtsinformationen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDatum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkQuelle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSammlung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkWeitereBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkArt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBemerkung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkEinheit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAnzahl As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkReproduktion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkVerhalten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDeckungsgrad As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkTraegerbaum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSubstratzustand As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSubstrat As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkQuartiertyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBiotop As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkRegion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
