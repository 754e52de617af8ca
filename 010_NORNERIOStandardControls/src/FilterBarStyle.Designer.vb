Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterBarStyle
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FilterBarStyle))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmd_Menu = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.KryptonContextMenuItems1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems()
        Me.KryptonContextMenuCheckButton1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuCheckButton()
        Me.Panel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.txt_Filter = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.cbo_Syntaxhilfe = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.cmd_Save = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmd_Load = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmd_Check = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmd_Apply = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        CType(Me.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.cbo_Syntaxhilfe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmd_Menu})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(843, 31)
        Me.Header.TabIndex = 2
        Me.Header.Values.Heading = "KryptonHeader1"
        Me.Header.Values.Image = Nothing
        '
        'cmd_Menu
        '
        Me.cmd_Menu.Image = My.Resources.Resources.navigate_right
        Me.cmd_Menu.ToolTipTitle = "Weitere Funktionen  aufrufen"
        Me.cmd_Menu.UniqueName = "E5F031B3BABF4EC770916349A6BAB12F"
        Me.cmd_Menu.Visible = False
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'KryptonContextMenuItems1
        '
        '
        'KryptonContextMenuCheckButton1
        '
        Me.KryptonContextMenuCheckButton1.Text = "CheckButton"
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.SplitContainer)
        Me.Panel.Controls.Add(Me.Header)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.Panel.Size = New System.Drawing.Size(843, 130)
        Me.Panel.TabIndex = 3
        '
        'SplitContainer
        '
        Me.SplitContainer.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.SplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(0, 31)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.txt_Filter)
        Me.SplitContainer.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.SplitContainer.Panel1MinSize = 300
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.TableLayoutPanel)
        Me.SplitContainer.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.SplitContainer.Panel2MinSize = 200
        Me.SplitContainer.Size = New System.Drawing.Size(843, 99)
        Me.SplitContainer.SplitterDistance = 638
        Me.SplitContainer.TabIndex = 15
        '
        'txt_Filter
        '
        Me.txt_Filter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Filter.Location = New System.Drawing.Point(95, 0)
        Me.txt_Filter.Multiline = True
        Me.txt_Filter.Name = "txt_Filter"
        Me.txt_Filter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Filter.Size = New System.Drawing.Size(543, 99)
        Me.txt_Filter.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PictureBox)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.Panel1.Size = New System.Drawing.Size(95, 99)
        Me.Panel1.TabIndex = 6
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox.BackgroundImage = CType(resources.GetObject("PictureBox.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(92, 94)
        Me.PictureBox.TabIndex = 5
        Me.PictureBox.TabStop = False
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel.ColumnCount = 2
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.Controls.Add(Me.cbo_Syntaxhilfe, 0, 2)
        Me.TableLayoutPanel.Controls.Add(Me.cmd_Save, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.cmd_Load, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.cmd_Check, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.cmd_Apply, 0, 0)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.TableLayoutPanel.RowCount = 3
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(200, 99)
        Me.TableLayoutPanel.TabIndex = 20
        '
        'cbo_Syntaxhilfe
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.cbo_Syntaxhilfe, 2)
        Me.cbo_Syntaxhilfe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbo_Syntaxhilfe.DropDownHeight = 400
        Me.cbo_Syntaxhilfe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Syntaxhilfe.DropDownWidth = 183
        Me.cbo_Syntaxhilfe.FormattingEnabled = True
        Me.cbo_Syntaxhilfe.Location = New System.Drawing.Point(3, 63)
        Me.cbo_Syntaxhilfe.MaxDropDownItems = 30
        Me.cbo_Syntaxhilfe.Name = "cbo_Syntaxhilfe"
        Me.cbo_Syntaxhilfe.Size = New System.Drawing.Size(189, 21)
        Me.cbo_Syntaxhilfe.StateCommon.Item.Content.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbo_Syntaxhilfe.StateDisabled.Item.Content.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbo_Syntaxhilfe.StateNormal.Item.Content.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_Syntaxhilfe.StateTracking.Item.Content.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbo_Syntaxhilfe.TabIndex = 21
        '
        'cmd_Save
        '
        Me.cmd_Save.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Save.Location = New System.Drawing.Point(100, 33)
        Me.cmd_Save.Name = "cmd_Save"
        Me.cmd_Save.Size = New System.Drawing.Size(92, 24)
        Me.cmd_Save.TabIndex = 20
        Me.cmd_Save.Values.Text = "Speichern"
        '
        'cmd_Load
        '
        Me.cmd_Load.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Load.Location = New System.Drawing.Point(3, 33)
        Me.cmd_Load.Name = "cmd_Load"
        Me.cmd_Load.Size = New System.Drawing.Size(91, 24)
        Me.cmd_Load.TabIndex = 18
        Me.cmd_Load.Values.Text = "Laden"
        '
        'cmd_Check
        '
        Me.cmd_Check.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Check.Location = New System.Drawing.Point(100, 3)
        Me.cmd_Check.Name = "cmd_Check"
        Me.cmd_Check.Size = New System.Drawing.Size(92, 24)
        Me.cmd_Check.TabIndex = 17
        Me.cmd_Check.Values.Text = "Prüfen"
        '
        'cmd_Apply
        '
        Me.cmd_Apply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Apply.Location = New System.Drawing.Point(3, 3)
        Me.cmd_Apply.Name = "cmd_Apply"
        Me.cmd_Apply.Size = New System.Drawing.Size(91, 24)
        Me.cmd_Apply.TabIndex = 16
        Me.cmd_Apply.Values.Text = "Ausführen"
        '
        'FilterBarStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel)
        Me.MinimumSize = New System.Drawing.Size(0, 130)
        Me.Name = "FilterBarStyle"
        Me.Size = New System.Drawing.Size(843, 130)
        CType(Me.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel1.PerformLayout()
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel.ResumeLayout(False)
        CType(Me.cbo_Syntaxhilfe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonContextMenuCheckButton1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuCheckButton
    Friend WithEvents Panel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents Header As KryptonHeader
    Private WithEvents KryptonContextMenuItems1 As KryptonContextMenuItems
    Friend WithEvents SplitContainer As KryptonSplitContainer
    Friend WithEvents txt_Filter As KryptonTextBox
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmd_Save As KryptonButton
    Friend WithEvents cmd_Load As KryptonButton
    Friend WithEvents cmd_Check As KryptonButton
    Friend WithEvents cmd_Apply As KryptonButton
    Friend WithEvents Panel1 As KryptonPanel
    Friend WithEvents cbo_Syntaxhilfe As KryptonComboBox
    Public WithEvents KryptonManager As KryptonManager
    Friend WithEvents cmd_Menu As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
