<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.tmrMain = New System.Windows.Forms.Timer(Me.components)
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.OptionGroup = New System.Windows.Forms.Panel()
        Me.lstMain = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdOK = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.OptionHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.CtlDBInfo = New NORNERIO.MultiBaseCS.BaseClasses.ctlDBInfo()
        Me.OptionGroup.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'OptionGroup
        '
        Me.OptionGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.OptionGroup.Controls.Add(Me.CtlDBInfo)
        Me.OptionGroup.Location = New System.Drawing.Point(3, 59)
        Me.OptionGroup.Name = "OptionGroup"
        Me.OptionGroup.Size = New System.Drawing.Size(684, 518)
        Me.OptionGroup.TabIndex = 2
        '
        'lstMain
        '
        Me.lstMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstMain.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.ControlClient
        Me.lstMain.Location = New System.Drawing.Point(12, 12)
        Me.lstMain.Name = "lstMain"
        Me.lstMain.Size = New System.Drawing.Size(212, 582)
        Me.lstMain.TabIndex = 6
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(832, 605)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Blue
        Me.cmdCancel.Size = New System.Drawing.Size(90, 25)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Values.Text = "Abbrechen"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(736, 605)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Blue
        Me.cmdOK.Size = New System.Drawing.Size(90, 25)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Values.Text = "OK"
        '
        'panMain
        '
        Me.panMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panMain.BackColor = System.Drawing.SystemColors.Window
        Me.panMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panMain.Controls.Add(Me.OptionGroup)
        Me.panMain.Controls.Add(Me.OptionHeader)
        Me.panMain.Location = New System.Drawing.Point(230, 12)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(692, 582)
        Me.panMain.TabIndex = 9
        '
        'OptionHeader
        '
        Me.OptionHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionHeader.AutoSize = False
        Me.OptionHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.OptionHeader.Location = New System.Drawing.Point(3, 3)
        Me.OptionHeader.Name = "OptionHeader"
        Me.OptionHeader.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.OptionHeader.Size = New System.Drawing.Size(684, 50)
        Me.OptionHeader.TabIndex = 2
        Me.OptionHeader.Values.Description = "Legen Sie hier allgemeine Optionen fest"
        Me.OptionHeader.Values.Heading = "Allgemeine Einstellungen"
        Me.OptionHeader.Values.Image = Nothing
        '
        'CtlDBInfo
        '
        Me.CtlDBInfo.Application = Nothing
        Me.CtlDBInfo.BackColor = System.Drawing.SystemColors.Window
        Me.CtlDBInfo.Location = New System.Drawing.Point(103, 55)
        Me.CtlDBInfo.Name = "CtlDBInfo"
        Me.CtlDBInfo.ShowServerName = False
        Me.CtlDBInfo.Size = New System.Drawing.Size(334, 240)
        Me.CtlDBInfo.TabIndex = 0
        '
        'frmOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(934, 642)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lstMain)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS-Optionen"
        Me.OptionGroup.ResumeLayout(False)
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrMain As System.Windows.Forms.Timer
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents OptionGroup As System.Windows.Forms.Panel
    Friend WithEvents lstMain As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents OptionHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents CtlDBInfo As NORNERIO.MultiBaseCS.BaseClasses.ctlDBInfo
End Class
