<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfoBoxExtented
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Panel_Main = New NORNERIO.Standard.Controls.PanelEx()
        Me.lblContent = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.lblTitle = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.picImageMain = New System.Windows.Forms.PictureBox()
        Me.Panel_Buttons = New NORNERIO.Standard.Controls.PanelEx()
        Me.Panel_ButtonsEx = New System.Windows.Forms.Panel()
        Me.cmdInformation = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnUebernehmen = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.Panel_Information = New NORNERIO.Standard.Controls.PanelEx()
        Me.picImageInformation = New System.Windows.Forms.PictureBox()
        Me.lblInformation = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ShapeContainer4 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.Panel_Main.SuspendLayout()
        CType(Me.picImageMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Buttons.SuspendLayout()
        Me.Panel_ButtonsEx.SuspendLayout()
        Me.Panel_Information.SuspendLayout()
        CType(Me.picImageInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.Panel_Main)
        Me.PanelMain.Controls.Add(Me.Panel_Buttons)
        Me.PanelMain.Controls.Add(Me.Panel_Information)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelMain.Size = New System.Drawing.Size(523, 287)
        Me.PanelMain.TabIndex = 0
        '
        'Panel_Main
        '
        Me.Panel_Main.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Main.BorderColor = System.Drawing.Color.Transparent
        Me.Panel_Main.Controls.Add(Me.lblContent)
        Me.Panel_Main.Controls.Add(Me.lblTitle)
        Me.Panel_Main.Controls.Add(Me.picImageMain)
        Me.Panel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Main.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(523, 151)
        Me.Panel_Main.TabIndex = 0
        '
        'lblContent
        '
        Me.lblContent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblContent.AutoSize = False
        Me.lblContent.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblContent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblContent.Location = New System.Drawing.Point(54, 53)
        Me.lblContent.Name = "lblContent"
        Me.lblContent.Size = New System.Drawing.Size(448, 85)
        Me.lblContent.Text = "KryptonWrapLabel1"
        '
        'lblTitle
        '
        Me.lblTitle.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldPanel
        Me.lblTitle.Location = New System.Drawing.Point(50, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(140, 29)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Values.Text = "KryptonLabel1"
        '
        'picImageMain
        '
        Me.picImageMain.Image = Global.NORNERIO.Standard.My.Resources.Resources.information
        Me.picImageMain.Location = New System.Drawing.Point(12, 12)
        Me.picImageMain.Name = "picImageMain"
        Me.picImageMain.Size = New System.Drawing.Size(32, 32)
        Me.picImageMain.TabIndex = 0
        Me.picImageMain.TabStop = False
        '
        'Panel_Buttons
        '
        Me.Panel_Buttons.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel_Buttons.BorderColor = System.Drawing.Color.Transparent
        Me.Panel_Buttons.Controls.Add(Me.Panel_ButtonsEx)
        Me.Panel_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Buttons.Location = New System.Drawing.Point(0, 151)
        Me.Panel_Buttons.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.Size = New System.Drawing.Size(523, 42)
        Me.Panel_Buttons.TabIndex = 1
        '
        'Panel_ButtonsEx
        '
        Me.Panel_ButtonsEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_ButtonsEx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_ButtonsEx.Controls.Add(Me.cmdInformation)
        Me.Panel_ButtonsEx.Controls.Add(Me.cmdCancel)
        Me.Panel_ButtonsEx.Controls.Add(Me.btnUebernehmen)
        Me.Panel_ButtonsEx.Location = New System.Drawing.Point(-1, 0)
        Me.Panel_ButtonsEx.Name = "Panel_ButtonsEx"
        Me.Panel_ButtonsEx.Size = New System.Drawing.Size(525, 42)
        Me.Panel_ButtonsEx.TabIndex = 2
        '
        'cmdInformation
        '
        Me.cmdInformation.Location = New System.Drawing.Point(12, 7)
        Me.cmdInformation.Name = "cmdInformation"
        Me.cmdInformation.Size = New System.Drawing.Size(157, 25)
        Me.cmdInformation.TabIndex = 3
        Me.cmdInformation.Values.Text = "Mehr Informationen"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(428, 7)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(83, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Values.Text = "&Abbrechen"
        '
        'btnUebernehmen
        '
        Me.btnUebernehmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUebernehmen.Location = New System.Drawing.Point(339, 7)
        Me.btnUebernehmen.Name = "btnUebernehmen"
        Me.btnUebernehmen.Size = New System.Drawing.Size(83, 24)
        Me.btnUebernehmen.TabIndex = 1
        Me.btnUebernehmen.Values.Text = "&OK"
        '
        'Panel_Information
        '
        Me.Panel_Information.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel_Information.BorderColor = System.Drawing.Color.Transparent
        Me.Panel_Information.Controls.Add(Me.picImageInformation)
        Me.Panel_Information.Controls.Add(Me.lblInformation)
        Me.Panel_Information.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Information.Location = New System.Drawing.Point(0, 193)
        Me.Panel_Information.Name = "Panel_Information"
        Me.Panel_Information.Size = New System.Drawing.Size(523, 94)
        Me.Panel_Information.TabIndex = 2
        '
        'picImageInformation
        '
        Me.picImageInformation.Image = Global.NORNERIO.Standard.My.Resources.Resources.sign_warning
        Me.picImageInformation.Location = New System.Drawing.Point(12, 15)
        Me.picImageInformation.Name = "picImageInformation"
        Me.picImageInformation.Size = New System.Drawing.Size(32, 32)
        Me.picImageInformation.TabIndex = 2
        Me.picImageInformation.TabStop = False
        '
        'lblInformation
        '
        Me.lblInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblInformation.AutoSize = False
        Me.lblInformation.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblInformation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblInformation.Location = New System.Drawing.Point(54, 15)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(448, 70)
        Me.lblInformation.Text = "KryptonWrapLabel1"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Size = New System.Drawing.Size(453, 38)
        Me.ShapeContainer1.TabIndex = 7
        Me.ShapeContainer1.TabStop = False
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer1"
        Me.ShapeContainer2.Size = New System.Drawing.Size(453, 38)
        Me.ShapeContainer2.TabIndex = 7
        Me.ShapeContainer2.TabStop = False
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer1"
        Me.ShapeContainer3.Size = New System.Drawing.Size(453, 38)
        Me.ShapeContainer3.TabIndex = 7
        Me.ShapeContainer3.TabStop = False
        '
        'ShapeContainer4
        '
        Me.ShapeContainer4.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer4.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer4.Name = "ShapeContainer1"
        Me.ShapeContainer4.Size = New System.Drawing.Size(453, 38)
        Me.ShapeContainer4.TabIndex = 7
        Me.ShapeContainer4.TabStop = False
        '
        'frmInfoBoxExtented
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(523, 287)
        Me.Controls.Add(Me.PanelMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfoBoxExtented"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmInfoBoxExtented"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.Panel_Main.ResumeLayout(False)
        Me.Panel_Main.PerformLayout()
        CType(Me.picImageMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Buttons.ResumeLayout(False)
        Me.Panel_ButtonsEx.ResumeLayout(False)
        Me.Panel_Information.ResumeLayout(False)
        CType(Me.picImageInformation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Information As Controls.PanelEx
    Friend WithEvents Panel_Buttons As Controls.PanelEx
    Friend WithEvents Panel_Main As Controls.PanelEx
    Friend WithEvents picImageMain As System.Windows.Forms.PictureBox
    Friend WithEvents lblContent As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Friend WithEvents lblTitle As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdInformation As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnUebernehmen As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents picImageInformation As System.Windows.Forms.PictureBox
    Friend WithEvents lblInformation As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Panel_ButtonsEx As System.Windows.Forms.Panel
    Private WithEvents ShapeContainer4 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
End Class
