<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPflichtfelder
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
    Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
    Me.PanelMain = New System.Windows.Forms.Panel()
    Me.GroupPanel = New System.Windows.Forms.Panel()
    Me.chkVerhalten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkReproduktion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkToleranz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkKoordinaten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkOrt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkQualitaet = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkEinheit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkAnzahl = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkNachweistyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkQuelle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkJahr = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkDatum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkGenauigkeitAnzahl = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.PanelMain.SuspendLayout()
    Me.GroupPanel.SuspendLayout()
    Me.SuspendLayout()
    '
    'Header1
    '
    Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Header1.AutoSize = False
    Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.Header1.Location = New System.Drawing.Point(0, 3)
    Me.Header1.Name = "Header1"
    Me.Header1.Size = New System.Drawing.Size(316, 30)
    Me.Header1.TabIndex = 0
    Me.Header1.Values.Description = ""
    Me.Header1.Values.Heading = "Pflichtfelder in der Eingabe"
    Me.Header1.Values.Image = Nothing
    '
    'PanelMain
    '
    Me.PanelMain.AutoScroll = True
    Me.PanelMain.Controls.Add(Me.GroupPanel)
    Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelMain.Location = New System.Drawing.Point(0, 0)
    Me.PanelMain.Name = "PanelMain"
    Me.PanelMain.Size = New System.Drawing.Size(319, 570)
    Me.PanelMain.TabIndex = 20
    '
    'GroupPanel
    '
    Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupPanel.Controls.Add(Me.chkGenauigkeitAnzahl)
    Me.GroupPanel.Controls.Add(Me.Header1)
    Me.GroupPanel.Controls.Add(Me.chkVerhalten)
    Me.GroupPanel.Controls.Add(Me.chkReproduktion)
    Me.GroupPanel.Controls.Add(Me.chkToleranz)
    Me.GroupPanel.Controls.Add(Me.chkKoordinaten)
    Me.GroupPanel.Controls.Add(Me.chkOrt)
    Me.GroupPanel.Controls.Add(Me.chkHerkunft)
    Me.GroupPanel.Controls.Add(Me.chkQualitaet)
    Me.GroupPanel.Controls.Add(Me.chkEinheit)
    Me.GroupPanel.Controls.Add(Me.chkAnzahl)
    Me.GroupPanel.Controls.Add(Me.chkNachweistyp)
    Me.GroupPanel.Controls.Add(Me.chkVerwendung)
    Me.GroupPanel.Controls.Add(Me.chkHerausgabe)
    Me.GroupPanel.Controls.Add(Me.chkQuelle)
    Me.GroupPanel.Controls.Add(Me.chkBestimmer)
    Me.GroupPanel.Controls.Add(Me.chkBeobachter)
    Me.GroupPanel.Controls.Add(Me.chkJahr)
    Me.GroupPanel.Controls.Add(Me.chkDatum)
    Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
    Me.GroupPanel.Name = "GroupPanel"
    Me.GroupPanel.Size = New System.Drawing.Size(316, 564)
    Me.GroupPanel.TabIndex = 19
    '
    'chkVerhalten
    '
    Me.chkVerhalten.Location = New System.Drawing.Point(21, 403)
    Me.chkVerhalten.Name = "chkVerhalten"
    Me.chkVerhalten.Size = New System.Drawing.Size(76, 20)
    Me.chkVerhalten.TabIndex = 13
    Me.chkVerhalten.Values.Text = "Verhalten"
    '
    'chkReproduktion
    '
    Me.chkReproduktion.Location = New System.Drawing.Point(21, 455)
    Me.chkReproduktion.Name = "chkReproduktion"
    Me.chkReproduktion.Size = New System.Drawing.Size(98, 20)
    Me.chkReproduktion.TabIndex = 15
    Me.chkReproduktion.Values.Text = "Reproduktion"
    '
    'chkToleranz
    '
    Me.chkToleranz.Location = New System.Drawing.Point(21, 325)
    Me.chkToleranz.Name = "chkToleranz"
    Me.chkToleranz.Size = New System.Drawing.Size(70, 20)
    Me.chkToleranz.TabIndex = 11
    Me.chkToleranz.Values.Text = "Toleranz"
    '
    'chkKoordinaten
    '
    Me.chkKoordinaten.Location = New System.Drawing.Point(21, 299)
    Me.chkKoordinaten.Name = "chkKoordinaten"
    Me.chkKoordinaten.Size = New System.Drawing.Size(91, 20)
    Me.chkKoordinaten.TabIndex = 10
    Me.chkKoordinaten.Values.Text = "Koordinaten"
    '
    'chkOrt
    '
    Me.chkOrt.Location = New System.Drawing.Point(21, 273)
    Me.chkOrt.Name = "chkOrt"
    Me.chkOrt.Size = New System.Drawing.Size(116, 20)
    Me.chkOrt.TabIndex = 9
    Me.chkOrt.Values.Text = "Ortsbezeichnung"
    '
    'chkHerkunft
    '
    Me.chkHerkunft.Location = New System.Drawing.Point(21, 169)
    Me.chkHerkunft.Name = "chkHerkunft"
    Me.chkHerkunft.Size = New System.Drawing.Size(71, 20)
    Me.chkHerkunft.TabIndex = 6
    Me.chkHerkunft.Values.Text = "Herkunft"
    '
    'chkQualitaet
    '
    Me.chkQualitaet.Location = New System.Drawing.Point(21, 429)
    Me.chkQualitaet.Name = "chkQualitaet"
    Me.chkQualitaet.Size = New System.Drawing.Size(67, 20)
    Me.chkQualitaet.TabIndex = 14
    Me.chkQualitaet.Values.Text = "Qualität"
    '
    'chkEinheit
    '
    Me.chkEinheit.Location = New System.Drawing.Point(21, 533)
    Me.chkEinheit.Name = "chkEinheit"
    Me.chkEinheit.Size = New System.Drawing.Size(60, 20)
    Me.chkEinheit.TabIndex = 18
    Me.chkEinheit.Values.Text = "Einheit"
    '
    'chkAnzahl
    '
    Me.chkAnzahl.Location = New System.Drawing.Point(21, 507)
    Me.chkAnzahl.Name = "chkAnzahl"
    Me.chkAnzahl.Size = New System.Drawing.Size(60, 20)
    Me.chkAnzahl.TabIndex = 17
    Me.chkAnzahl.Values.Text = "Anzahl"
    '
    'chkNachweistyp
    '
    Me.chkNachweistyp.Location = New System.Drawing.Point(21, 377)
    Me.chkNachweistyp.Name = "chkNachweistyp"
    Me.chkNachweistyp.Size = New System.Drawing.Size(93, 20)
    Me.chkNachweistyp.TabIndex = 12
    Me.chkNachweistyp.Values.Text = "Nachweistyp"
    '
    'chkVerwendung
    '
    Me.chkVerwendung.Location = New System.Drawing.Point(21, 221)
    Me.chkVerwendung.Name = "chkVerwendung"
    Me.chkVerwendung.Size = New System.Drawing.Size(93, 20)
    Me.chkVerwendung.TabIndex = 8
    Me.chkVerwendung.Values.Text = "Verwendung"
    '
    'chkHerausgabe
    '
    Me.chkHerausgabe.Location = New System.Drawing.Point(21, 195)
    Me.chkHerausgabe.Name = "chkHerausgabe"
    Me.chkHerausgabe.Size = New System.Drawing.Size(89, 20)
    Me.chkHerausgabe.TabIndex = 7
    Me.chkHerausgabe.Values.Text = "Herausgabe"
    '
    'chkQuelle
    '
    Me.chkQuelle.Location = New System.Drawing.Point(21, 143)
    Me.chkQuelle.Name = "chkQuelle"
    Me.chkQuelle.Size = New System.Drawing.Size(59, 20)
    Me.chkQuelle.TabIndex = 5
    Me.chkQuelle.Values.Text = "Quelle"
    '
    'chkBestimmer
    '
    Me.chkBestimmer.Location = New System.Drawing.Point(21, 117)
    Me.chkBestimmer.Name = "chkBestimmer"
    Me.chkBestimmer.Size = New System.Drawing.Size(82, 20)
    Me.chkBestimmer.TabIndex = 4
    Me.chkBestimmer.Values.Text = "Bestimmer"
    '
    'chkBeobachter
    '
    Me.chkBeobachter.Location = New System.Drawing.Point(21, 91)
    Me.chkBeobachter.Name = "chkBeobachter"
    Me.chkBeobachter.Size = New System.Drawing.Size(85, 20)
    Me.chkBeobachter.TabIndex = 3
    Me.chkBeobachter.Values.Text = "Beobachter"
    '
    'chkJahr
    '
    Me.chkJahr.Location = New System.Drawing.Point(21, 65)
    Me.chkJahr.Name = "chkJahr"
    Me.chkJahr.Size = New System.Drawing.Size(86, 20)
    Me.chkJahr.TabIndex = 2
    Me.chkJahr.Values.Text = "Monat/Jahr"
    '
    'chkDatum
    '
    Me.chkDatum.Location = New System.Drawing.Point(21, 39)
    Me.chkDatum.Name = "chkDatum"
    Me.chkDatum.Size = New System.Drawing.Size(60, 20)
    Me.chkDatum.TabIndex = 1
    Me.chkDatum.Values.Text = "Datum"
    '
    'chkGenauigkeitAnzahl
    '
    Me.chkGenauigkeitAnzahl.Location = New System.Drawing.Point(21, 481)
    Me.chkGenauigkeitAnzahl.Name = "chkGenauigkeitAnzahl"
    Me.chkGenauigkeitAnzahl.Size = New System.Drawing.Size(136, 20)
    Me.chkGenauigkeitAnzahl.TabIndex = 16
    Me.chkGenauigkeitAnzahl.Values.Text = "Genauigkeit (Anzahl)"
    '
    'ctlPflichtfelder
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.BackColor = System.Drawing.SystemColors.Window
    Me.Controls.Add(Me.PanelMain)
    Me.Name = "ctlPflichtfelder"
    Me.Size = New System.Drawing.Size(319, 570)
    Me.PanelMain.ResumeLayout(False)
    Me.GroupPanel.ResumeLayout(False)
    Me.GroupPanel.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
  Friend WithEvents PanelMain As System.Windows.Forms.Panel
  Friend WithEvents GroupPanel As System.Windows.Forms.Panel
  Friend WithEvents chkVerhalten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkReproduktion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkToleranz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkOrt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkQualitaet As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkEinheit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkAnzahl As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkVerwendung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkQuelle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkBestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkJahr As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkDatum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkGenauigkeitAnzahl As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
