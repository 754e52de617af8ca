<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBenutzerverwaltung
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
        Me.components = New System.ComponentModel.Container()
        Me.chkUseLogin = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.lblInfo = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.chkSimulateMouseCursor = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.SuspendLayout()
        '
        'chkUseLogin
        '
        Me.chkUseLogin.Location = New System.Drawing.Point(20, 39)
        Me.chkUseLogin.Name = "chkUseLogin"
        Me.chkUseLogin.Size = New System.Drawing.Size(188, 20)
        Me.chkUseLogin.TabIndex = 1
        Me.chkUseLogin.Values.Text = "Benutzerverwaltung aktivieren"
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header1.Size = New System.Drawing.Size(437, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Optionen der Benutzerverwaltung"
        Me.Header1.Values.Image = Nothing
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblInfo.AutoSize = False
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblInfo.Location = New System.Drawing.Point(20, 103)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(414, 110)
        Me.lblInfo.Text = "Um die Benutzerverwaltung zu deaktivieren, müssen Sie mit dem Benutzerkonto [Admi" & _
            "n] an der Datenbank angemeldet sein."
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'chkSimulateMouseCursor
        '
        Me.chkSimulateMouseCursor.Location = New System.Drawing.Point(20, 65)
        Me.chkSimulateMouseCursor.Name = "chkSimulateMouseCursor"
        Me.chkSimulateMouseCursor.Size = New System.Drawing.Size(393, 20)
        Me.chkSimulateMouseCursor.TabIndex = 2
        Me.chkSimulateMouseCursor.Values.Text = "Mausbewegung während Datenbank-Import und -Export simulieren"
        '
        'ctlBenutzerverwaltung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.chkSimulateMouseCursor)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.chkUseLogin)
        Me.Controls.Add(Me.Header1)
        Me.Name = "ctlBenutzerverwaltung"
        Me.Size = New System.Drawing.Size(437, 242)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkUseLogin As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblInfo As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents chkSimulateMouseCursor As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
