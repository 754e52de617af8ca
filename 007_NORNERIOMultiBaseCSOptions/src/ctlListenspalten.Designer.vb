Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlListenspalten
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
        Me.components = New System.ComponentModel.Container
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cmdSorted = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.lstSpalten = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.SuspendLayout()
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdSorted})
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header1.Size = New System.Drawing.Size(465, 30)
        Me.Header1.TabIndex = 1
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Sichtbarkeit der Spalten in der Liste"
        Me.Header1.Values.Image = Nothing
        '
        'cmdSorted
        '
        Me.cmdSorted.Text = "Liste sortieren"
        Me.cmdSorted.UniqueName = "95D8034DB4F24210B88BD8DB9DDA1C39"
        '
        'lstSpalten
        '
        Me.lstSpalten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSpalten.Location = New System.Drawing.Point(0, 39)
        Me.lstSpalten.Name = "lstSpalten"
        Me.lstSpalten.Size = New System.Drawing.Size(465, 172)
        Me.lstSpalten.TabIndex = 2
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'ctlListenspalten
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lstSpalten)
        Me.Controls.Add(Me.Header1)
        Me.Name = "ctlListenspalten"
        Me.Size = New System.Drawing.Size(465, 211)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lstSpalten As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents cmdSorted As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
