Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSearchFieldsArten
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
        Me.chkSynonyme = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEUNomen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtGerman = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkwwSysCode = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtDeutsch = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtWissenschaftlichUntergattung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCodeEU = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSystemCode = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEuring = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBfNCode = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSysCode = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtBirdBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtKuerzelGattungArt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtKuerzelBatBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtKuerzel = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAutor = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtWissenschaftlich = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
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
        Me.PanelMain.Size = New System.Drawing.Size(364, 492)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkSynonyme)
        Me.GroupPanel.Controls.Add(Me.chkEUNomen)
        Me.GroupPanel.Controls.Add(Me.chkArtGerman)
        Me.GroupPanel.Controls.Add(Me.chkwwSysCode)
        Me.GroupPanel.Controls.Add(Me.chkArtDeutsch)
        Me.GroupPanel.Controls.Add(Me.chkArtWissenschaftlichUntergattung)
        Me.GroupPanel.Controls.Add(Me.chkCodeEU)
        Me.GroupPanel.Controls.Add(Me.chkSystemCode)
        Me.GroupPanel.Controls.Add(Me.chkEuring)
        Me.GroupPanel.Controls.Add(Me.chkBfNCode)
        Me.GroupPanel.Controls.Add(Me.chkSysCode)
        Me.GroupPanel.Controls.Add(Me.chkArtBirdBase)
        Me.GroupPanel.Controls.Add(Me.chkArtKuerzelGattungArt)
        Me.GroupPanel.Controls.Add(Me.chkArtKuerzelBatBase)
        Me.GroupPanel.Controls.Add(Me.chkArtKuerzel)
        Me.GroupPanel.Controls.Add(Me.chkAutor)
        Me.GroupPanel.Controls.Add(Me.chkArtWissenschaftlich)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(385, 486)
        Me.GroupPanel.TabIndex = 0
        '
        'chkSynonyme
        '
        Me.chkSynonyme.Location = New System.Drawing.Point(21, 143)
        Me.chkSynonyme.Name = "chkSynonyme"
        Me.chkSynonyme.Size = New System.Drawing.Size(232, 20)
        Me.chkSynonyme.TabIndex = 4
        Me.chkSynonyme.Values.Text = "Artbezeichnung (andere Schreibweise)"
        '
        'chkEUNomen
        '
        Me.chkEUNomen.Location = New System.Drawing.Point(21, 403)
        Me.chkEUNomen.Name = "chkEUNomen"
        Me.chkEUNomen.Size = New System.Drawing.Size(84, 20)
        Me.chkEUNomen.TabIndex = 15
        Me.chkEUNomen.Values.Text = "EU-Nomen"
        '
        'chkArtGerman
        '
        Me.chkArtGerman.Location = New System.Drawing.Point(21, 195)
        Me.chkArtGerman.Name = "chkArtGerman"
        Me.chkArtGerman.Size = New System.Drawing.Size(164, 20)
        Me.chkArtGerman.TabIndex = 6
        Me.chkArtGerman.Values.Text = "Artbezeichnung (German)"
        '
        'chkwwSysCode
        '
        Me.chkwwSysCode.Location = New System.Drawing.Point(21, 325)
        Me.chkwwSysCode.Name = "chkwwSysCode"
        Me.chkwwSysCode.Size = New System.Drawing.Size(126, 20)
        Me.chkwwSysCode.TabIndex = 12
        Me.chkwwSysCode.Values.Text = "SysCode (weltweit)"
        '
        'chkArtDeutsch
        '
        Me.chkArtDeutsch.Location = New System.Drawing.Point(21, 39)
        Me.chkArtDeutsch.Name = "chkArtDeutsch"
        Me.chkArtDeutsch.Size = New System.Drawing.Size(157, 20)
        Me.chkArtDeutsch.TabIndex = 0
        Me.chkArtDeutsch.Values.Text = "Artbezeichnung Deutsch"
        '
        'chkArtWissenschaftlichUntergattung
        '
        Me.chkArtWissenschaftlichUntergattung.Location = New System.Drawing.Point(21, 91)
        Me.chkArtWissenschaftlichUntergattung.Name = "chkArtWissenschaftlichUntergattung"
        Me.chkArtWissenschaftlichUntergattung.Size = New System.Drawing.Size(308, 20)
        Me.chkArtWissenschaftlichUntergattung.TabIndex = 2
        Me.chkArtWissenschaftlichUntergattung.Values.Text = "Artbezeichnung Wissenschaftlich (mit Untergattung)"
        '
        'chkCodeEU
        '
        Me.chkCodeEU.Location = New System.Drawing.Point(21, 377)
        Me.chkCodeEU.Name = "chkCodeEU"
        Me.chkCodeEU.Size = New System.Drawing.Size(72, 20)
        Me.chkCodeEU.TabIndex = 14
        Me.chkCodeEU.Values.Text = "Code_EU"
        '
        'chkSystemCode
        '
        Me.chkSystemCode.Location = New System.Drawing.Point(21, 455)
        Me.chkSystemCode.Name = "chkSystemCode"
        Me.chkSystemCode.Size = New System.Drawing.Size(91, 20)
        Me.chkSystemCode.TabIndex = 17
        Me.chkSystemCode.Values.Text = "SystemCode"
        '
        'chkEuring
        '
        Me.chkEuring.Location = New System.Drawing.Point(21, 429)
        Me.chkEuring.Name = "chkEuring"
        Me.chkEuring.Size = New System.Drawing.Size(58, 20)
        Me.chkEuring.TabIndex = 16
        Me.chkEuring.Values.Text = "Euring"
        '
        'chkBfNCode
        '
        Me.chkBfNCode.Location = New System.Drawing.Point(21, 351)
        Me.chkBfNCode.Name = "chkBfNCode"
        Me.chkBfNCode.Size = New System.Drawing.Size(77, 20)
        Me.chkBfNCode.TabIndex = 13
        Me.chkBfNCode.Values.Text = "BfN-Code"
        '
        'chkSysCode
        '
        Me.chkSysCode.Location = New System.Drawing.Point(21, 299)
        Me.chkSysCode.Name = "chkSysCode"
        Me.chkSysCode.Size = New System.Drawing.Size(70, 20)
        Me.chkSysCode.TabIndex = 11
        Me.chkSysCode.Values.Text = "SysCode"
        '
        'chkArtBirdBase
        '
        Me.chkArtBirdBase.Location = New System.Drawing.Point(21, 169)
        Me.chkArtBirdBase.Name = "chkArtBirdBase"
        Me.chkArtBirdBase.Size = New System.Drawing.Size(167, 20)
        Me.chkArtBirdBase.TabIndex = 5
        Me.chkArtBirdBase.Values.Text = "Artbezeichnung (BirdBase)"
        '
        'chkArtKuerzelGattungArt
        '
        Me.chkArtKuerzelGattungArt.Location = New System.Drawing.Point(21, 273)
        Me.chkArtKuerzelGattungArt.Name = "chkArtKuerzelGattungArt"
        Me.chkArtKuerzelGattungArt.Size = New System.Drawing.Size(238, 20)
        Me.chkArtKuerzelGattungArt.TabIndex = 10
        Me.chkArtKuerzelGattungArt.Values.Text = "Art-Kürzel für Gattung und Art (xxx xxx)"
        '
        'chkArtKuerzelBatBase
        '
        Me.chkArtKuerzelBatBase.Location = New System.Drawing.Point(21, 247)
        Me.chkArtKuerzelBatBase.Name = "chkArtKuerzelBatBase"
        Me.chkArtKuerzelBatBase.Size = New System.Drawing.Size(132, 20)
        Me.chkArtKuerzelBatBase.TabIndex = 8
        Me.chkArtKuerzelBatBase.Values.Text = "Art-Kürzel (BatBase)"
        '
        'chkArtKuerzel
        '
        Me.chkArtKuerzel.Location = New System.Drawing.Point(21, 221)
        Me.chkArtKuerzel.Name = "chkArtKuerzel"
        Me.chkArtKuerzel.Size = New System.Drawing.Size(78, 20)
        Me.chkArtKuerzel.TabIndex = 7
        Me.chkArtKuerzel.Values.Text = "Art-Kürzel"
        '
        'chkAutor
        '
        Me.chkAutor.Location = New System.Drawing.Point(21, 117)
        Me.chkAutor.Name = "chkAutor"
        Me.chkAutor.Size = New System.Drawing.Size(54, 20)
        Me.chkAutor.TabIndex = 3
        Me.chkAutor.Values.Text = "Autor"
        '
        'chkArtWissenschaftlich
        '
        Me.chkArtWissenschaftlich.Location = New System.Drawing.Point(21, 65)
        Me.chkArtWissenschaftlich.Name = "chkArtWissenschaftlich"
        Me.chkArtWissenschaftlich.Size = New System.Drawing.Size(203, 20)
        Me.chkArtWissenschaftlich.TabIndex = 1
        Me.chkArtWissenschaftlich.Values.Text = "Artbezeichnung Wissenschaftlich"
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
        Me.Header1.Values.Heading = "Suchfelder für die Artenauswahl"
        Me.Header1.Values.Image = Nothing
        '
        'ctlSearchFieldsArten
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlSearchFieldsArten"
        Me.Size = New System.Drawing.Size(364, 492)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As KryptonPanel
    Friend WithEvents GroupPanel As Panel
    Friend WithEvents Header1 As KryptonHeader
    Friend WithEvents chkArtWissenschaftlich As KryptonCheckBox
    Friend WithEvents chkAutor As KryptonCheckBox
    Friend WithEvents chkArtKuerzel As KryptonCheckBox
    Friend WithEvents chkArtKuerzelBatBase As KryptonCheckBox
    Friend WithEvents chkArtKuerzelGattungArt As KryptonCheckBox
    Friend WithEvents chkArtBirdBase As KryptonCheckBox
    Friend WithEvents chkSysCode As KryptonCheckBox
    Friend WithEvents chkBfNCode As KryptonCheckBox
    Friend WithEvents chkEuring As KryptonCheckBox
    Friend WithEvents chkSystemCode As KryptonCheckBox
    Friend WithEvents chkCodeEU As KryptonCheckBox
    Friend WithEvents chkArtWissenschaftlichUntergattung As KryptonCheckBox
    Friend WithEvents chkArtDeutsch As KryptonCheckBox
    Friend WithEvents chkwwSysCode As KryptonCheckBox
    Friend WithEvents chkArtGerman As KryptonCheckBox
    Friend WithEvents chkEUNomen As KryptonCheckBox
    Friend WithEvents chkSynonyme As KryptonCheckBox
End Class
