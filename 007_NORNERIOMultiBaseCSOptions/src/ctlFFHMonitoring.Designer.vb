Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFFHMonitoring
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
        Me.chkShowInfoBar = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBewertungFarbig = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkButtonBar = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkGebieteEinschraenken = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAuswahllisten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.SuspendLayout()
        '
        'chkShowInfoBar
        '
        Me.chkShowInfoBar.Location = New System.Drawing.Point(20, 65)
        Me.chkShowInfoBar.Name = "chkShowInfoBar"
        Me.chkShowInfoBar.Size = New System.Drawing.Size(174, 20)
        Me.chkShowInfoBar.TabIndex = 2
        Me.chkShowInfoBar.Values.Text = "Informationsleiste anzeigen"
        '
        'chkBewertungFarbig
        '
        Me.chkBewertungFarbig.Location = New System.Drawing.Point(20, 39)
        Me.chkBewertungFarbig.Name = "chkBewertungFarbig"
        Me.chkBewertungFarbig.Size = New System.Drawing.Size(200, 20)
        Me.chkBewertungFarbig.TabIndex = 1
        Me.chkBewertungFarbig.Values.Text = "Bewertungen farbig visualisieren"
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
        Me.Header1.Size = New System.Drawing.Size(486, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Einstellungen für das FFH-Monitoring"
        Me.Header1.Values.Image = Nothing
        '
        'chkButtonBar
        '
        Me.chkButtonBar.Location = New System.Drawing.Point(20, 91)
        Me.chkButtonBar.Name = "chkButtonBar"
        Me.chkButtonBar.Size = New System.Drawing.Size(280, 20)
        Me.chkButtonBar.TabIndex = 3
        Me.chkButtonBar.Values.Text = "Navigation für Untersuchungsgebiete anzeigen"
        '
        'chkGebieteEinschraenken
        '
        Me.chkGebieteEinschraenken.Location = New System.Drawing.Point(20, 117)
        Me.chkGebieteEinschraenken.Name = "chkGebieteEinschraenken"
        Me.chkGebieteEinschraenken.Size = New System.Drawing.Size(284, 20)
        Me.chkGebieteEinschraenken.TabIndex = 4
        Me.chkGebieteEinschraenken.Values.Text = "Untersuchungsgebiete nach Arten einschränken"
        '
        'chkAuswahllisten
        '
        Me.chkAuswahllisten.Location = New System.Drawing.Point(20, 143)
        Me.chkAuswahllisten.Name = "chkAuswahllisten"
        Me.chkAuswahllisten.Size = New System.Drawing.Size(445, 20)
        Me.chkAuswahllisten.TabIndex = 5
        Me.chkAuswahllisten.Values.Text = "Auswahllisten für Gefährdungsursachen und Erhaltungsmaßnahmen anzeigen"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'ctlFFHMonitoring
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.chkAuswahllisten)
        Me.Controls.Add(Me.chkGebieteEinschraenken)
        Me.Controls.Add(Me.chkButtonBar)
        Me.Controls.Add(Me.chkShowInfoBar)
        Me.Controls.Add(Me.chkBewertungFarbig)
        Me.Controls.Add(Me.Header1)
        Me.Name = "ctlFFHMonitoring"
        Me.Size = New System.Drawing.Size(486, 195)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkShowInfoBar As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBewertungFarbig As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkButtonBar As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkGebieteEinschraenken As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAuswahllisten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
End Class
