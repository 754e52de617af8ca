<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSichtbarkeitWolf
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkAktenzeichen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShapeInfo = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkTerritorium = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkKoordinaten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQuelle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWeitereBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQualitaet = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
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
        Me.PanelMain.Size = New System.Drawing.Size(364, 358)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Controls.Add(Me.chkAktenzeichen)
        Me.GroupPanel.Controls.Add(Me.chkShapeInfo)
        Me.GroupPanel.Controls.Add(Me.chkTerritorium)
        Me.GroupPanel.Controls.Add(Me.chkKoordinaten)
        Me.GroupPanel.Controls.Add(Me.chkVerwendung)
        Me.GroupPanel.Controls.Add(Me.chkHerausgabe)
        Me.GroupPanel.Controls.Add(Me.chkHerkunft)
        Me.GroupPanel.Controls.Add(Me.chkQuelle)
        Me.GroupPanel.Controls.Add(Me.chkSammlung)
        Me.GroupPanel.Controls.Add(Me.chkWeitereBeobachter)
        Me.GroupPanel.Controls.Add(Me.chkQualitaet)
        Me.GroupPanel.Controls.Add(Me.chkBestimmer)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(364, 357)
        Me.GroupPanel.TabIndex = 0
        '
        'chkAktenzeichen
        '
        Me.chkAktenzeichen.Location = New System.Drawing.Point(21, 299)
        Me.chkAktenzeichen.Name = "chkAktenzeichen"
        Me.chkAktenzeichen.Size = New System.Drawing.Size(96, 20)
        Me.chkAktenzeichen.TabIndex = 11
        Me.chkAktenzeichen.Values.Text = "Aktenzeichen"
        '
        'chkShapeInfo
        '
        Me.chkShapeInfo.Location = New System.Drawing.Point(21, 325)
        Me.chkShapeInfo.Name = "chkShapeInfo"
        Me.chkShapeInfo.Size = New System.Drawing.Size(140, 20)
        Me.chkShapeInfo.TabIndex = 12
        Me.chkShapeInfo.Values.Text = "Shape-Informationen"
        '
        'chkTerritorium
        '
        Me.chkTerritorium.Location = New System.Drawing.Point(21, 273)
        Me.chkTerritorium.Name = "chkTerritorium"
        Me.chkTerritorium.Size = New System.Drawing.Size(84, 20)
        Me.chkTerritorium.TabIndex = 10
        Me.chkTerritorium.Values.Text = "Territorium"
        '
        'chkKoordinaten
        '
        Me.chkKoordinaten.Location = New System.Drawing.Point(21, 247)
        Me.chkKoordinaten.Name = "chkKoordinaten"
        Me.chkKoordinaten.Size = New System.Drawing.Size(91, 20)
        Me.chkKoordinaten.TabIndex = 9
        Me.chkKoordinaten.Values.Text = "Koordinaten"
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
        'chkHerkunft
        '
        Me.chkHerkunft.Location = New System.Drawing.Point(21, 143)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(71, 20)
        Me.chkHerkunft.TabIndex = 5
        Me.chkHerkunft.Values.Text = "Herkunft"
        '
        'chkQuelle
        '
        Me.chkQuelle.Location = New System.Drawing.Point(21, 91)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Size = New System.Drawing.Size(59, 20)
        Me.chkQuelle.TabIndex = 3
        Me.chkQuelle.Values.Text = "Quelle"
        '
        'chkSammlung
        '
        Me.chkSammlung.Location = New System.Drawing.Point(21, 117)
        Me.chkSammlung.Name = "chkSammlung"
        Me.chkSammlung.Size = New System.Drawing.Size(82, 20)
        Me.chkSammlung.TabIndex = 4
        Me.chkSammlung.Values.Text = "Sammlung"
        '
        'chkWeitereBeobachter
        '
        Me.chkWeitereBeobachter.Location = New System.Drawing.Point(21, 65)
        Me.chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        Me.chkWeitereBeobachter.Size = New System.Drawing.Size(131, 20)
        Me.chkWeitereBeobachter.TabIndex = 2
        Me.chkWeitereBeobachter.Values.Text = "Weitere Beobachter"
        '
        'chkQualitaet
        '
        Me.chkQualitaet.Location = New System.Drawing.Point(21, 169)
        Me.chkQualitaet.Name = "chkQualitaet"
        Me.chkQualitaet.Size = New System.Drawing.Size(67, 20)
        Me.chkQualitaet.TabIndex = 6
        Me.chkQualitaet.Values.Text = "Qualität"
        '
        'chkBestimmer
        '
        Me.chkBestimmer.Location = New System.Drawing.Point(21, 39)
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
        Me.Header1.Size = New System.Drawing.Size(361, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Sichtbarkeit von Eingabefeldern im Modul Monitoring Wolf"
        Me.Header1.Values.Image = Nothing
        '
        'ctlSichtbarkeitWolf
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlSichtbarkeitWolf"
        Me.Size = New System.Drawing.Size(364, 358)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkQualitaet As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkWeitereBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkVerwendung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkQuelle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSammlung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkTerritorium As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents chkShapeInfo As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAktenzeichen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
