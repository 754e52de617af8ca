<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ButtonBar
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdLinkLast = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdLinkNext = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdNew = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdLast = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdNext = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdPrevius = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdFirst = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdLinkPrevius = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdLinkFirst = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.chkDebug = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cmdTest = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.cmdLinkLast)
        Me.KryptonPanel.Controls.Add(Me.cmdLinkNext)
        Me.KryptonPanel.Controls.Add(Me.cmdNew)
        Me.KryptonPanel.Controls.Add(Me.cmdLast)
        Me.KryptonPanel.Controls.Add(Me.cmdNext)
        Me.KryptonPanel.Controls.Add(Me.cmdPrevius)
        Me.KryptonPanel.Controls.Add(Me.cmdFirst)
        Me.KryptonPanel.Controls.Add(Me.cmdLinkPrevius)
        Me.KryptonPanel.Controls.Add(Me.cmdLinkFirst)
        Me.KryptonPanel.Controls.Add(Me.chkDebug)
        Me.KryptonPanel.Controls.Add(Me.cmdTest)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(1169, 31)
        Me.KryptonPanel.TabIndex = 11
        '
        'cmdLinkLast
        '
        Me.cmdLinkLast.Location = New System.Drawing.Point(957, 3)
        Me.cmdLinkLast.Name = "cmdLinkLast"
        Me.cmdLinkLast.Size = New System.Drawing.Size(100, 25)
        Me.cmdLinkLast.TabIndex = 19
        Me.cmdLinkLast.Tag = "8"
        Me.cmdLinkLast.Values.Text = ">>|"
        '
        'cmdLinkNext
        '
        Me.cmdLinkNext.Location = New System.Drawing.Point(851, 3)
        Me.cmdLinkNext.Name = "cmdLinkNext"
        Me.cmdLinkNext.Size = New System.Drawing.Size(100, 25)
        Me.cmdLinkNext.TabIndex = 18
        Me.cmdLinkNext.Tag = "7"
        Me.cmdLinkNext.Values.Text = ">>"
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(745, 3)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(100, 25)
        Me.cmdNew.TabIndex = 17
        Me.cmdNew.Tag = "4"
        Me.cmdNew.Values.Image = My.Resources.Resources.navigate_plus
        Me.cmdNew.Values.Text = ""
        '
        'cmdLast
        '
        Me.cmdLast.Location = New System.Drawing.Point(639, 3)
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.Size = New System.Drawing.Size(100, 25)
        Me.cmdLast.TabIndex = 16
        Me.cmdLast.Tag = "3"
        Me.cmdLast.Values.Image = My.Resources.Resources.navigate_end
        Me.cmdLast.Values.Text = ""
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(533, 3)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(100, 25)
        Me.cmdNext.TabIndex = 15
        Me.cmdNext.Tag = "2"
        Me.cmdNext.Values.Image = My.Resources.Resources.navigate_right
        Me.cmdNext.Values.Text = ""
        '
        'cmdPrevius
        '
        Me.cmdPrevius.Location = New System.Drawing.Point(427, 3)
        Me.cmdPrevius.Name = "cmdPrevius"
        Me.cmdPrevius.Size = New System.Drawing.Size(100, 25)
        Me.cmdPrevius.TabIndex = 14
        Me.cmdPrevius.Tag = "1"
        Me.cmdPrevius.Values.Image = My.Resources.Resources.navigate_left
        Me.cmdPrevius.Values.Text = ""
        '
        'cmdFirst
        '
        Me.cmdFirst.Location = New System.Drawing.Point(321, 3)
        Me.cmdFirst.Name = "cmdFirst"
        Me.cmdFirst.Size = New System.Drawing.Size(100, 25)
        Me.cmdFirst.TabIndex = 13
        Me.cmdFirst.Tag = "0"
        Me.cmdFirst.Values.Image = My.Resources.Resources.navigate_beginning
        Me.cmdFirst.Values.Text = ""
        '
        'cmdLinkPrevius
        '
        Me.cmdLinkPrevius.Location = New System.Drawing.Point(215, 3)
        Me.cmdLinkPrevius.Name = "cmdLinkPrevius"
        Me.cmdLinkPrevius.Size = New System.Drawing.Size(100, 25)
        Me.cmdLinkPrevius.TabIndex = 12
        Me.cmdLinkPrevius.Tag = "6"
        Me.cmdLinkPrevius.Values.Text = "<<"
        '
        'cmdLinkFirst
        '
        Me.cmdLinkFirst.Location = New System.Drawing.Point(109, 3)
        Me.cmdLinkFirst.Name = "cmdLinkFirst"
        Me.cmdLinkFirst.Size = New System.Drawing.Size(100, 25)
        Me.cmdLinkFirst.TabIndex = 12
        Me.cmdLinkFirst.Tag = "5"
        Me.cmdLinkFirst.Values.Text = "|<<"
        '
        'chkDebug
        '
        Me.chkDebug.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDebug.Location = New System.Drawing.Point(1062, 7)
        Me.chkDebug.Name = "chkDebug"
        Me.chkDebug.Size = New System.Drawing.Size(103, 20)
        Me.chkDebug.TabIndex = 12
        Me.chkDebug.Tag = "10"
        Me.chkDebug.Values.Text = "Debug-Modus"
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(3, 3)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(100, 25)
        Me.cmdTest.TabIndex = 0
        Me.cmdTest.Tag = "9"
        Me.cmdTest.Values.Text = "Test"
        '
        'ButtonBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ButtonBar"
        Me.Size = New System.Drawing.Size(1169, 31)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkDebug As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cmdTest As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdFirst As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdLinkPrevius As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdLinkFirst As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdLinkLast As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdLinkNext As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdNew As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdLast As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdNext As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdPrevius As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
