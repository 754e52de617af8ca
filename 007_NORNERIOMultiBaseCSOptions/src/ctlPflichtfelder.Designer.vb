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
        Me.components = New System.ComponentModel.Container()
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
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkKoordinaten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkToleranz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkReproduktion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.SuspendLayout()
        '
        'chkQualitaet
        '
        Me.chkQualitaet.Location = New System.Drawing.Point(20, 403)
        Me.chkQualitaet.Name = "chkQualitaet"
        Me.chkQualitaet.Size = New System.Drawing.Size(67, 20)
        Me.chkQualitaet.TabIndex = 13
        Me.chkQualitaet.Values.Text = "Qualität"
        '
        'chkEinheit
        '
        Me.chkEinheit.Location = New System.Drawing.Point(20, 481)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Size = New System.Drawing.Size(60, 20)
        Me.chkEinheit.TabIndex = 16
        Me.chkEinheit.Values.Text = "Einheit"
        '
        'chkAnzahl
        '
        Me.chkAnzahl.Location = New System.Drawing.Point(20, 455)
        Me.chkAnzahl.Name = "chkAnzahl"
        Me.chkAnzahl.Size = New System.Drawing.Size(60, 20)
        Me.chkAnzahl.TabIndex = 15
        Me.chkAnzahl.Values.Text = "Anzahl"
        '
        'chkNachweistyp
        '
        Me.chkNachweistyp.Location = New System.Drawing.Point(20, 377)
        Me.chkNachweistyp.Name = "chkNachweistyp"
        Me.chkNachweistyp.Size = New System.Drawing.Size(93, 20)
        Me.chkNachweistyp.TabIndex = 12
        Me.chkNachweistyp.Values.Text = "Nachweistyp"
        '
        'chkVerwendung
        '
        Me.chkVerwendung.Location = New System.Drawing.Point(20, 221)
        Me.chkVerwendung.Name = "chkVerwendung"
        Me.chkVerwendung.Size = New System.Drawing.Size(93, 20)
        Me.chkVerwendung.TabIndex = 8
        Me.chkVerwendung.Values.Text = "Verwendung"
        '
        'chkHerausgabe
        '
        Me.chkHerausgabe.Location = New System.Drawing.Point(20, 195)
        Me.chkHerausgabe.Name = "chkHerausgabe"
        Me.chkHerausgabe.Size = New System.Drawing.Size(89, 20)
        Me.chkHerausgabe.TabIndex = 7
        Me.chkHerausgabe.Values.Text = "Herausgabe"
        '
        'chkQuelle
        '
        Me.chkQuelle.Location = New System.Drawing.Point(20, 143)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Size = New System.Drawing.Size(59, 20)
        Me.chkQuelle.TabIndex = 5
        Me.chkQuelle.Values.Text = "Quelle"
        '
        'chkBestimmer
        '
        Me.chkBestimmer.Location = New System.Drawing.Point(20, 117)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(82, 20)
        Me.chkBestimmer.TabIndex = 4
        Me.chkBestimmer.Values.Text = "Bestimmer"
        '
        'chkBeobachter
        '
        Me.chkBeobachter.Location = New System.Drawing.Point(20, 91)
        Me.chkBeobachter.Name = "chkBeobachter"
        Me.chkBeobachter.Size = New System.Drawing.Size(85, 20)
        Me.chkBeobachter.TabIndex = 3
        Me.chkBeobachter.Values.Text = "Beobachter"
        '
        'chkJahr
        '
        Me.chkJahr.Location = New System.Drawing.Point(20, 65)
        Me.chkJahr.Name = "chkJahr"
        Me.chkJahr.Size = New System.Drawing.Size(86, 20)
        Me.chkJahr.TabIndex = 2
        Me.chkJahr.Values.Text = "Monat/Jahr"
        '
        'chkDatum
        '
        Me.chkDatum.Location = New System.Drawing.Point(20, 39)
        Me.chkDatum.Name = "chkDatum"
        Me.chkDatum.Size = New System.Drawing.Size(60, 20)
        Me.chkDatum.TabIndex = 1
        Me.chkDatum.Values.Text = "Datum"
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header1.Size = New System.Drawing.Size(319, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Pflichtfelder in der Eingabe"
        Me.Header1.Values.Image = Nothing
        '
        'chkHerkunft
        '
        Me.chkHerkunft.Location = New System.Drawing.Point(20, 169)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(71, 20)
        Me.chkHerkunft.TabIndex = 6
        Me.chkHerkunft.Values.Text = "Herkunft"
        '
        'chkOrt
        '
        Me.chkOrt.Location = New System.Drawing.Point(20, 273)
        Me.chkOrt.Name = "chkOrt"
        Me.chkOrt.Size = New System.Drawing.Size(116, 20)
        Me.chkOrt.TabIndex = 9
        Me.chkOrt.Values.Text = "Ortsbezeichnung"
        '
        'chkKoordinaten
        '
        Me.chkKoordinaten.Location = New System.Drawing.Point(20, 299)
        Me.chkKoordinaten.Name = "chkKoordinaten"
        Me.chkKoordinaten.Size = New System.Drawing.Size(91, 20)
        Me.chkKoordinaten.TabIndex = 10
        Me.chkKoordinaten.Values.Text = "Koordinaten"
        '
        'chkToleranz
        '
        Me.chkToleranz.Location = New System.Drawing.Point(20, 325)
        Me.chkToleranz.Name = "chkToleranz"
        Me.chkToleranz.Size = New System.Drawing.Size(70, 20)
        Me.chkToleranz.TabIndex = 11
        Me.chkToleranz.Values.Text = "Toleranz"
        '
        'chkReproduktion
        '
        Me.chkReproduktion.Location = New System.Drawing.Point(20, 429)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(98, 20)
        Me.chkReproduktion.TabIndex = 14
        Me.chkReproduktion.Values.Text = "Reproduktion"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'ctlPflichtfelder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.chkReproduktion)
        Me.Controls.Add(Me.chkToleranz)
        Me.Controls.Add(Me.chkKoordinaten)
        Me.Controls.Add(Me.chkOrt)
        Me.Controls.Add(Me.chkHerkunft)
        Me.Controls.Add(Me.chkQualitaet)
        Me.Controls.Add(Me.chkEinheit)
        Me.Controls.Add(Me.chkAnzahl)
        Me.Controls.Add(Me.chkNachweistyp)
        Me.Controls.Add(Me.chkVerwendung)
        Me.Controls.Add(Me.chkHerausgabe)
        Me.Controls.Add(Me.chkQuelle)
        Me.Controls.Add(Me.chkBestimmer)
        Me.Controls.Add(Me.chkBeobachter)
        Me.Controls.Add(Me.chkJahr)
        Me.Controls.Add(Me.chkDatum)
        Me.Controls.Add(Me.Header1)
        Me.Name = "ctlPflichtfelder"
        Me.Size = New System.Drawing.Size(319, 513)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkToleranz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkReproduktion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
