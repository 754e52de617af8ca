<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Me.OptionGroup = New System.Windows.Forms.Panel()
        Me.CtlDBInfo = New NORNERIO.MultiBaseCS.BaseClasses.ctlDBInfo()
        Me.lstMain = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdOK = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.OptionHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdHelp = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.OptionGroup.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrMain
        '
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
        Me.OptionGroup.TabIndex = 1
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
        'lstMain
        '
        Me.lstMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstMain.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.InputControlStandalone
        Me.lstMain.Items.AddRange(New Object() {"sdgsdf"})
        Me.lstMain.Location = New System.Drawing.Point(12, 12)
        Me.lstMain.Name = "lstMain"
        Me.lstMain.Size = New System.Drawing.Size(212, 582)
        Me.lstMain.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(832, 605)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(90, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Values.Text = "&Abbrechen"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(736, 605)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Values.Text = "&OK"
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
        Me.OptionHeader.Size = New System.Drawing.Size(684, 50)
        Me.OptionHeader.TabIndex = 0
        Me.OptionHeader.Values.Description = "Legen Sie hier allgemeine Optionen fest"
        Me.OptionHeader.Values.Heading = "Allgemeine Einstellungen"
        Me.OptionHeader.Values.Image = Nothing
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(12, 605)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(90, 25)
        Me.cmdHelp.TabIndex = 3
        Me.cmdHelp.Values.Text = "&Hilfe"
        '
        'frmOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(934, 642)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lstMain)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS Optionen"
        Me.OptionGroup.ResumeLayout(False)
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tmrMain As Timer
    Friend WithEvents OptionGroup As Panel
    Friend WithEvents lstMain As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents panMain As Panel
    Friend WithEvents OptionHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents CtlDBInfo As ctlDBInfo
    Friend WithEvents cmdHelp As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
