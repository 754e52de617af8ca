<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSichtbarkeitAdditionalFields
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
        Me.chkGeprueftInfo = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLenDaumen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLen5Finger = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLenUnterarm = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMasse = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGeprueftAm = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGeprueftVon = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkMerkmal = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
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
        Me.PanelMain.Size = New System.Drawing.Size(364, 367)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkMerkmal)
        Me.GroupPanel.Controls.Add(Me.chkGeprueftInfo)
        Me.GroupPanel.Controls.Add(Me.chkLenDaumen)
        Me.GroupPanel.Controls.Add(Me.chkLen5Finger)
        Me.GroupPanel.Controls.Add(Me.chkLenUnterarm)
        Me.GroupPanel.Controls.Add(Me.chkMasse)
        Me.GroupPanel.Controls.Add(Me.chkGeprueftAm)
        Me.GroupPanel.Controls.Add(Me.chkGeprueftVon)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(385, 360)
        Me.GroupPanel.TabIndex = 0
        '
        'chkGeprueftInfo
        '
        Me.chkGeprueftInfo.Location = New System.Drawing.Point(21, 91)
        Me.chkGeprueftInfo.Name = "chkGeprueftInfo"
        Me.chkGeprueftInfo.Size = New System.Drawing.Size(97, 20)
        Me.chkGeprueftInfo.TabIndex = 2
        Me.chkGeprueftInfo.Values.Text = "Geprüft (Info)"
        '
        'chkLenDaumen
        '
        Me.chkLenDaumen.Location = New System.Drawing.Point(21, 195)
        Me.chkLenDaumen.Name = "chkLenDaumen"
        Me.chkLenDaumen.Size = New System.Drawing.Size(106, 20)
        Me.chkLenDaumen.TabIndex = 6
        Me.chkLenDaumen.Values.Text = "Länge Daumen"
        '
        'chkLen5Finger
        '
        Me.chkLen5Finger.Location = New System.Drawing.Point(21, 169)
        Me.chkLen5Finger.Name = "chkLen5Finger"
        Me.chkLen5Finger.Size = New System.Drawing.Size(107, 20)
        Me.chkLen5Finger.TabIndex = 5
        Me.chkLen5Finger.Values.Text = "Länge 5. Finger"
        '
        'chkLenUnterarm
        '
        Me.chkLenUnterarm.Location = New System.Drawing.Point(21, 143)
        Me.chkLenUnterarm.Name = "chkLenUnterarm"
        Me.chkLenUnterarm.Size = New System.Drawing.Size(111, 20)
        Me.chkLenUnterarm.TabIndex = 4
        Me.chkLenUnterarm.Values.Text = "Länge Unterarm"
        '
        'chkMasse
        '
        Me.chkMasse.Location = New System.Drawing.Point(21, 117)
        Me.chkMasse.Name = "chkMasse"
        Me.chkMasse.Size = New System.Drawing.Size(67, 20)
        Me.chkMasse.TabIndex = 3
        Me.chkMasse.Values.Text = "Gewicht"
        '
        'chkGeprueftAm
        '
        Me.chkGeprueftAm.Location = New System.Drawing.Point(21, 39)
        Me.chkGeprueftAm.Name = "chkGeprueftAm"
        Me.chkGeprueftAm.Size = New System.Drawing.Size(85, 20)
        Me.chkGeprueftAm.TabIndex = 0
        Me.chkGeprueftAm.Values.Text = "Geprüft am"
        '
        'chkGeprueftVon
        '
        Me.chkGeprueftVon.Location = New System.Drawing.Point(21, 65)
        Me.chkGeprueftVon.Name = "chkGeprueftVon"
        Me.chkGeprueftVon.Size = New System.Drawing.Size(89, 20)
        Me.chkGeprueftVon.TabIndex = 1
        Me.chkGeprueftVon.Values.Text = "Geprüft von"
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
        Me.Header1.Values.Heading = "Sichtbarkeit von weiteren Eingabefeldern"
        Me.Header1.Values.Image = Nothing
        '
        'chkMerkmal
        '
        Me.chkMerkmal.Location = New System.Drawing.Point(21, 221)
        Me.chkMerkmal.Name = "chkMerkmal"
        Me.chkMerkmal.Size = New System.Drawing.Size(71, 20)
        Me.chkMerkmal.TabIndex = 38
        Me.chkMerkmal.Values.Text = "Merkmal"
        '
        'ctlSichtbarkeitAdditionalFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlSichtbarkeitAdditionalFields"
        Me.Size = New System.Drawing.Size(364, 367)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkGeprueftVon As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGeprueftAm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkLenDaumen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkLen5Finger As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkLenUnterarm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkMasse As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGeprueftInfo As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkMerkmal As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
