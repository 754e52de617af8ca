<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSichtbarkeitOrte
    Inherits System.Windows.Forms.UserControl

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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkKastennummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGueltigkeit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBetreuer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPaechter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSyncronisation = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBiberrevierdetail = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrtsstatus = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkKastentyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEinzugsgebiet = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGewaessertyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGewaesser = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNaturraum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLandschaftstyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEigentuemer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkSchutzwuerdigkeit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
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
        Me.PanelMain.Size = New System.Drawing.Size(364, 436)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkSchutzwuerdigkeit)
        Me.GroupPanel.Controls.Add(Me.chkKastennummer)
        Me.GroupPanel.Controls.Add(Me.chkGueltigkeit)
        Me.GroupPanel.Controls.Add(Me.chkBetreuer)
        Me.GroupPanel.Controls.Add(Me.chkPaechter)
        Me.GroupPanel.Controls.Add(Me.chkSyncronisation)
        Me.GroupPanel.Controls.Add(Me.chkBiberrevierdetail)
        Me.GroupPanel.Controls.Add(Me.chkOrtsstatus)
        Me.GroupPanel.Controls.Add(Me.chkKastentyp)
        Me.GroupPanel.Controls.Add(Me.chkEinzugsgebiet)
        Me.GroupPanel.Controls.Add(Me.chkGewaessertyp)
        Me.GroupPanel.Controls.Add(Me.chkGewaesser)
        Me.GroupPanel.Controls.Add(Me.chkNaturraum)
        Me.GroupPanel.Controls.Add(Me.chkLandschaftstyp)
        Me.GroupPanel.Controls.Add(Me.chkEigentuemer)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(385, 432)
        Me.GroupPanel.TabIndex = 0
        '
        'chkKastennummer
        '
        Me.chkKastennummer.Location = New System.Drawing.Point(21, 273)
        Me.chkKastennummer.Name = "chkKastennummer"
        Me.chkKastennummer.Size = New System.Drawing.Size(106, 20)
        Me.chkKastennummer.TabIndex = 38
        Me.chkKastennummer.Values.Text = "Kastennummer"
        '
        'chkGueltigkeit
        '
        Me.chkGueltigkeit.Location = New System.Drawing.Point(21, 325)
        Me.chkGueltigkeit.Name = "chkGueltigkeit"
        Me.chkGueltigkeit.Size = New System.Drawing.Size(76, 20)
        Me.chkGueltigkeit.TabIndex = 10
        Me.chkGueltigkeit.Values.Text = "Gültigkeit"
        '
        'chkBetreuer
        '
        Me.chkBetreuer.Location = New System.Drawing.Point(21, 39)
        Me.chkBetreuer.Name = "chkBetreuer"
        Me.chkBetreuer.Size = New System.Drawing.Size(70, 20)
        Me.chkBetreuer.TabIndex = 0
        Me.chkBetreuer.Values.Text = "Betreuer"
        '
        'chkPaechter
        '
        Me.chkPaechter.Location = New System.Drawing.Point(21, 91)
        Me.chkPaechter.Name = "chkPaechter"
        Me.chkPaechter.Size = New System.Drawing.Size(64, 20)
        Me.chkPaechter.TabIndex = 2
        Me.chkPaechter.Values.Text = "Pächter"
        '
        'chkSyncronisation
        '
        Me.chkSyncronisation.Location = New System.Drawing.Point(21, 403)
        Me.chkSyncronisation.Name = "chkSyncronisation"
        Me.chkSyncronisation.Size = New System.Drawing.Size(110, 20)
        Me.chkSyncronisation.TabIndex = 13
        Me.chkSyncronisation.Values.Text = "Synchronisation"
        '
        'chkBiberrevierdetail
        '
        Me.chkBiberrevierdetail.Location = New System.Drawing.Point(21, 351)
        Me.chkBiberrevierdetail.Name = "chkBiberrevierdetail"
        Me.chkBiberrevierdetail.Size = New System.Drawing.Size(112, 20)
        Me.chkBiberrevierdetail.TabIndex = 11
        Me.chkBiberrevierdetail.Values.Text = "Biberrevierdetail"
        '
        'chkOrtsstatus
        '
        Me.chkOrtsstatus.Location = New System.Drawing.Point(21, 299)
        Me.chkOrtsstatus.Name = "chkOrtsstatus"
        Me.chkOrtsstatus.Size = New System.Drawing.Size(79, 20)
        Me.chkOrtsstatus.TabIndex = 9
        Me.chkOrtsstatus.Values.Text = "Ortsstatus"
        '
        'chkKastentyp
        '
        Me.chkKastentyp.Location = New System.Drawing.Point(21, 247)
        Me.chkKastentyp.Name = "chkKastentyp"
        Me.chkKastentyp.Size = New System.Drawing.Size(77, 20)
        Me.chkKastentyp.TabIndex = 8
        Me.chkKastentyp.Values.Text = "Kastentyp"
        '
        'chkEinzugsgebiet
        '
        Me.chkEinzugsgebiet.Location = New System.Drawing.Point(21, 221)
        Me.chkEinzugsgebiet.Name = "chkEinzugsgebiet"
        Me.chkEinzugsgebiet.Size = New System.Drawing.Size(100, 20)
        Me.chkEinzugsgebiet.TabIndex = 7
        Me.chkEinzugsgebiet.Values.Text = "Einzugsgebiet"
        '
        'chkGewaessertyp
        '
        Me.chkGewaessertyp.Location = New System.Drawing.Point(21, 195)
        Me.chkGewaessertyp.Name = "chkGewaessertyp"
        Me.chkGewaessertyp.Size = New System.Drawing.Size(92, 20)
        Me.chkGewaessertyp.TabIndex = 6
        Me.chkGewaessertyp.Values.Text = "Gewässertyp"
        '
        'chkGewaesser
        '
        Me.chkGewaesser.Location = New System.Drawing.Point(21, 169)
        Me.chkGewaesser.Name = "chkGewaesser"
        Me.chkGewaesser.Size = New System.Drawing.Size(75, 20)
        Me.chkGewaesser.TabIndex = 5
        Me.chkGewaesser.Values.Text = "Gewässer"
        '
        'chkNaturraum
        '
        Me.chkNaturraum.Location = New System.Drawing.Point(21, 143)
        Me.chkNaturraum.Name = "chkNaturraum"
        Me.chkNaturraum.Size = New System.Drawing.Size(83, 20)
        Me.chkNaturraum.TabIndex = 4
        Me.chkNaturraum.Values.Text = "Naturraum"
        '
        'chkLandschaftstyp
        '
        Me.chkLandschaftstyp.Location = New System.Drawing.Point(21, 117)
        Me.chkLandschaftstyp.Name = "chkLandschaftstyp"
        Me.chkLandschaftstyp.Size = New System.Drawing.Size(105, 20)
        Me.chkLandschaftstyp.TabIndex = 3
        Me.chkLandschaftstyp.Values.Text = "Landschaftstyp"
        '
        'chkEigentuemer
        '
        Me.chkEigentuemer.Location = New System.Drawing.Point(21, 65)
        Me.chkEigentuemer.Name = "chkEigentuemer"
        Me.chkEigentuemer.Size = New System.Drawing.Size(86, 20)
        Me.chkEigentuemer.TabIndex = 1
        Me.chkEigentuemer.Values.Text = "Eigentümer"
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
        Me.Header1.Values.Heading = "Sichtbarkeit von Eingabefeldern beim Bearbeiten von Orten"
        Me.Header1.Values.Image = Nothing
        '
        'chkSchutzwuerdigkeit
        '
        Me.chkSchutzwuerdigkeit.Location = New System.Drawing.Point(21, 377)
        Me.chkSchutzwuerdigkeit.Name = "chkSchutzwuerdigkeit"
        Me.chkSchutzwuerdigkeit.Size = New System.Drawing.Size(117, 20)
        Me.chkSchutzwuerdigkeit.TabIndex = 12
        Me.chkSchutzwuerdigkeit.Values.Text = "Schutzwürdigkeit"
        '
        'ctlSichtbarkeitOrte
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlSichtbarkeitOrte"
        Me.Size = New System.Drawing.Size(364, 436)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkEigentuemer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkLandschaftstyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNaturraum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGewaesser As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGewaessertyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkEinzugsgebiet As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkKastentyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOrtsstatus As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBiberrevierdetail As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSyncronisation As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPaechter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBetreuer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGueltigkeit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkKastennummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSchutzwuerdigkeit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
