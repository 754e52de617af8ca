Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfoBoxExtented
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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Panel_Main = New NORNERIO.Standard.Controls.PanelEx()
        Me.panRight = New System.Windows.Forms.Panel()
        Me.lblContent = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.lblHeadline = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.picImageMain = New System.Windows.Forms.PictureBox()
        Me.Panel_Buttons = New NORNERIO.Standard.Controls.PanelEx()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdInformation = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnUebernehmen = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.Panel_Information = New NORNERIO.Standard.Controls.PanelEx()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.picImageInformation = New System.Windows.Forms.PictureBox()
        Me.lblInformation = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ShapeContainer4 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.Panel_Main.SuspendLayout()
        Me.panRight.SuspendLayout()
        Me.panLeft.SuspendLayout()
        CType(Me.picImageMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Buttons.SuspendLayout()
        Me.Panel_Information.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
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
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(497, 427)
        Me.PanelMain.TabIndex = 0
        '
        'Panel_Main
        '
        Me.Panel_Main.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Main.BorderColor = System.Drawing.Color.Transparent
        Me.Panel_Main.Controls.Add(Me.panRight)
        Me.Panel_Main.Controls.Add(Me.panLeft)
        Me.Panel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Main.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(497, 282)
        Me.Panel_Main.TabIndex = 0
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.lblContent)
        Me.panRight.Controls.Add(Me.lblHeadline)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(55, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Padding = New System.Windows.Forms.Padding(10)
        Me.panRight.Size = New System.Drawing.Size(442, 282)
        Me.panRight.TabIndex = 6
        '
        'lblContent
        '
        Me.lblContent.AutoSize = False
        Me.lblContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblContent.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblContent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblContent.Location = New System.Drawing.Point(10, 68)
        Me.lblContent.Name = "lblContent"
        Me.lblContent.Padding = New System.Windows.Forms.Padding(3, 10, 0, 0)
        Me.lblContent.Size = New System.Drawing.Size(422, 204)
        Me.lblContent.Text = "KryptonWrapLabel1"
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoEllipsis = True
        Me.lblHeadline.AutoSize = False
        Me.lblHeadline.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeadline.Font = New System.Drawing.Font("Segoe UI", 13.5!, System.Drawing.FontStyle.Bold)
        Me.lblHeadline.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblHeadline.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldPanel
        Me.lblHeadline.Location = New System.Drawing.Point(10, 10)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(422, 58)
        Me.lblHeadline.Text = "Dies ist eine lange Überschrift für das Fenster"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.picImageMain)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Padding = New System.Windows.Forms.Padding(10)
        Me.panLeft.Size = New System.Drawing.Size(55, 282)
        Me.panLeft.TabIndex = 5
        '
        'picImageMain
        '
        Me.picImageMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.picImageMain.Image = Global.NORNERIO.Standard.My.Resources.Resources.information
        Me.picImageMain.Location = New System.Drawing.Point(10, 10)
        Me.picImageMain.Name = "picImageMain"
        Me.picImageMain.Size = New System.Drawing.Size(35, 32)
        Me.picImageMain.TabIndex = 0
        Me.picImageMain.TabStop = False
        '
        'Panel_Buttons
        '
        Me.Panel_Buttons.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel_Buttons.BorderColor = System.Drawing.Color.Transparent
        Me.Panel_Buttons.Controls.Add(Me.cmdCancel)
        Me.Panel_Buttons.Controls.Add(Me.cmdInformation)
        Me.Panel_Buttons.Controls.Add(Me.btnUebernehmen)
        Me.Panel_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Buttons.Location = New System.Drawing.Point(0, 282)
        Me.Panel_Buttons.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.Size = New System.Drawing.Size(497, 39)
        Me.Panel_Buttons.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(402, 6)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(83, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Values.Text = "&Abbrechen"
        '
        'cmdInformation
        '
        Me.cmdInformation.Location = New System.Drawing.Point(12, 6)
        Me.cmdInformation.Name = "cmdInformation"
        Me.cmdInformation.Size = New System.Drawing.Size(157, 25)
        Me.cmdInformation.TabIndex = 3
        Me.cmdInformation.Values.Text = "Mehr Informationen"
        '
        'btnUebernehmen
        '
        Me.btnUebernehmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUebernehmen.Location = New System.Drawing.Point(313, 6)
        Me.btnUebernehmen.Name = "btnUebernehmen"
        Me.btnUebernehmen.Size = New System.Drawing.Size(83, 24)
        Me.btnUebernehmen.TabIndex = 1
        Me.btnUebernehmen.Values.Text = "&OK"
        '
        'Panel_Information
        '
        Me.Panel_Information.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel_Information.BorderColor = System.Drawing.Color.Transparent
        Me.Panel_Information.Controls.Add(Me.PanelBottom)
        Me.Panel_Information.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Information.Location = New System.Drawing.Point(0, 321)
        Me.Panel_Information.Name = "Panel_Information"
        Me.Panel_Information.Size = New System.Drawing.Size(497, 106)
        Me.Panel_Information.TabIndex = 2
        '
        'PanelBottom
        '
        Me.PanelBottom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBottom.Controls.Add(Me.picImageInformation)
        Me.PanelBottom.Controls.Add(Me.lblInformation)
        Me.PanelBottom.Location = New System.Drawing.Point(-1, 0)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(499, 107)
        Me.PanelBottom.TabIndex = 3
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
        Me.lblInformation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInformation.AutoSize = False
        Me.lblInformation.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblInformation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblInformation.Location = New System.Drawing.Point(54, 15)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(422, 82)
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
        Me.ClientSize = New System.Drawing.Size(497, 427)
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
        Me.panRight.ResumeLayout(False)
        Me.panLeft.ResumeLayout(False)
        CType(Me.picImageMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Buttons.ResumeLayout(False)
        Me.Panel_Information.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        CType(Me.picImageInformation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Information As NORNERIO.Standard.Controls.PanelEx
    Friend WithEvents Panel_Buttons As NORNERIO.Standard.Controls.PanelEx
    Friend WithEvents Panel_Main As NORNERIO.Standard.Controls.PanelEx
    Friend WithEvents picImageMain As System.Windows.Forms.PictureBox
    Friend WithEvents lblContent As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Friend WithEvents cmdInformation As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnUebernehmen As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents picImageInformation As System.Windows.Forms.PictureBox
    Friend WithEvents lblInformation As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents ShapeContainer4 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents panRight As Panel
    Friend WithEvents lblHeadline As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Friend WithEvents panLeft As Panel
End Class
End Namespace
