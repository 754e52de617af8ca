<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterBar
    Inherits System.Windows.Forms.UserControl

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
        Dim Config2 As Syncfusion.Windows.Forms.Edit.Implementation.Config.Config = New Syncfusion.Windows.Forms.Edit.Implementation.Config.Config()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FilterBar))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmd_Menu = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.KryptonContextMenuItems1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems()
        Me.KryptonContextMenuCheckButton1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuCheckButton()
        Me.Panel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelTextBox = New System.Windows.Forms.Panel()
        Me.txt_Filter = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.EditControl = New Syncfusion.Windows.Forms.Edit.EditControl()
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
        Me.PanelTextBox.SuspendLayout()
        CType(Me.EditControl, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Header.Size = New System.Drawing.Size(828, 31)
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
        Me.Panel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.Panel.Size = New System.Drawing.Size(828, 130)
        Me.Panel.TabIndex = 3
        '
        'SplitContainer
        '
        Me.SplitContainer.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.SplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(0, 31)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.PanelTextBox)
        Me.SplitContainer.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.SplitContainer.Panel1MinSize = 300
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.TableLayoutPanel)
        Me.SplitContainer.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.SplitContainer.Panel2MinSize = 250
        Me.SplitContainer.Size = New System.Drawing.Size(828, 99)
        Me.SplitContainer.SplitterDistance = 573
        Me.SplitContainer.TabIndex = 15
        '
        'PanelTextBox
        '
        Me.PanelTextBox.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.PanelTextBox.Controls.Add(Me.txt_Filter)
        Me.PanelTextBox.Controls.Add(Me.EditControl)
        Me.PanelTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTextBox.Location = New System.Drawing.Point(95, 0)
        Me.PanelTextBox.Name = "PanelTextBox"
        Me.PanelTextBox.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.PanelTextBox.Size = New System.Drawing.Size(478, 99)
        Me.PanelTextBox.TabIndex = 8
        '
        'txt_Filter
        '
        Me.txt_Filter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Filter.Location = New System.Drawing.Point(1, 0)
        Me.txt_Filter.Multiline = True
        Me.txt_Filter.Name = "txt_Filter"
        Me.txt_Filter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Filter.Size = New System.Drawing.Size(476, 99)
        Me.txt_Filter.StateActive.Border.Draw = ComponentFactory.Krypton.Toolkit.InheritBool.[False]
        Me.txt_Filter.StateActive.Border.DrawBorders = CType(0, ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.txt_Filter.StateNormal.Border.Draw = ComponentFactory.Krypton.Toolkit.InheritBool.[False]
        Me.txt_Filter.StateNormal.Border.DrawBorders = CType(0, ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.txt_Filter.TabIndex = 4
        '
        'EditControl
        '
        Me.EditControl.AllowZoom = False
        Me.EditControl.BackColor = System.Drawing.SystemColors.Window
        Me.EditControl.ChangedLinesMarkingLineColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.EditControl.CodeSnipptSize = New System.Drawing.Size(100, 100)
        Me.EditControl.Configurator = Config2
        Me.EditControl.ContextChoiceBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.EditControl.ContextChoiceBorderColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.EditControl.ContextChoiceForeColor = System.Drawing.SystemColors.InfoText
        Me.EditControl.ContextPromptBackgroundBrush = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.EditControl.ContextTooltipBackgroundBrush = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(236, Byte), Integer)))
        Me.EditControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EditControl.IndicatorMarginBackColor = System.Drawing.Color.Empty
        Me.EditControl.LineNumbersColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.EditControl.LineNumbersFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.EditControl.Location = New System.Drawing.Point(1, 0)
        Me.EditControl.MarkChangedLines = True
        Me.EditControl.Name = "EditControl"
        Me.EditControl.RenderRightToLeft = False
        Me.EditControl.ScrollPosition = New System.Drawing.Point(0, 25)
        Me.EditControl.SelectionTextColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.EditControl.ShowEndOfLine = False
        Me.EditControl.Size = New System.Drawing.Size(476, 99)
        Me.EditControl.StatusBarSettings.CoordsPanel.Width = 150
        Me.EditControl.StatusBarSettings.EncodingPanel.Width = 100
        Me.EditControl.StatusBarSettings.FileNamePanel.Width = 100
        Me.EditControl.StatusBarSettings.InsertPanel.Width = 33
        Me.EditControl.StatusBarSettings.Offcie2007ColorScheme = Syncfusion.Windows.Forms.Office2007Theme.Blue
        Me.EditControl.StatusBarSettings.Offcie2010ColorScheme = Syncfusion.Windows.Forms.Office2010Theme.Blue
        Me.EditControl.StatusBarSettings.StatusPanel.Width = 70
        Me.EditControl.StatusBarSettings.TextPanel.Width = 214
        Me.EditControl.StatusBarSettings.VisualStyle = Syncfusion.Windows.Forms.Tools.Controls.StatusBar.VisualStyle.Default
        Me.EditControl.TabIndex = 7
        Me.EditControl.Text = "EditControl2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.EditControl.UseXPStyleBorder = True
        Me.EditControl.VisualColumn = 1
        Me.EditControl.VScrollMode = Syncfusion.Windows.Forms.Edit.ScrollMode.Enabled
        Me.EditControl.WordWrap = True
        Me.EditControl.ZoomFactor = 1.0!
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PictureBox)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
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
        Me.TableLayoutPanel.Size = New System.Drawing.Size(250, 99)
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
        Me.cbo_Syntaxhilfe.IntegralHeight = False
        Me.cbo_Syntaxhilfe.Location = New System.Drawing.Point(3, 63)
        Me.cbo_Syntaxhilfe.MaxDropDownItems = 30
        Me.cbo_Syntaxhilfe.Name = "cbo_Syntaxhilfe"
        Me.cbo_Syntaxhilfe.Size = New System.Drawing.Size(239, 21)
        Me.cbo_Syntaxhilfe.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cbo_Syntaxhilfe.StateCommon.Item.Content.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbo_Syntaxhilfe.StateDisabled.Item.Content.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbo_Syntaxhilfe.StateNormal.Item.Content.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_Syntaxhilfe.StateTracking.Item.Content.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbo_Syntaxhilfe.TabIndex = 21
        '
        'cmd_Save
        '
        Me.cmd_Save.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Save.Location = New System.Drawing.Point(125, 33)
        Me.cmd_Save.Name = "cmd_Save"
        Me.cmd_Save.Size = New System.Drawing.Size(117, 24)
        Me.cmd_Save.TabIndex = 20
        Me.cmd_Save.Values.Text = "Speichern"
        '
        'cmd_Load
        '
        Me.cmd_Load.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Load.Location = New System.Drawing.Point(3, 33)
        Me.cmd_Load.Name = "cmd_Load"
        Me.cmd_Load.Size = New System.Drawing.Size(116, 24)
        Me.cmd_Load.TabIndex = 18
        Me.cmd_Load.Values.Text = "Laden"
        '
        'cmd_Check
        '
        Me.cmd_Check.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Check.Location = New System.Drawing.Point(125, 3)
        Me.cmd_Check.Name = "cmd_Check"
        Me.cmd_Check.Size = New System.Drawing.Size(117, 24)
        Me.cmd_Check.TabIndex = 17
        Me.cmd_Check.Values.Text = "Prüfen"
        '
        'cmd_Apply
        '
        Me.cmd_Apply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Apply.Location = New System.Drawing.Point(3, 3)
        Me.cmd_Apply.Name = "cmd_Apply"
        Me.cmd_Apply.Size = New System.Drawing.Size(116, 24)
        Me.cmd_Apply.TabIndex = 16
        Me.cmd_Apply.Values.Text = "Ausführen"
        '
        'FilterBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel)
        Me.MinimumSize = New System.Drawing.Size(0, 130)
        Me.Name = "FilterBar"
        Me.Size = New System.Drawing.Size(828, 130)
        CType(Me.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.PanelTextBox.ResumeLayout(False)
        Me.PanelTextBox.PerformLayout()
        CType(Me.EditControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel.ResumeLayout(False)
        CType(Me.cbo_Syntaxhilfe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonContextMenuCheckButton1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuCheckButton
    Private WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Private WithEvents KryptonContextMenuItems1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmd_Menu As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents EditControl As Syncfusion.Windows.Forms.Edit.EditControl
    Friend WithEvents PanelTextBox As System.Windows.Forms.Panel
    Private WithEvents Panel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents SplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Private WithEvents txt_Filter As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Private WithEvents cmd_Save As ComponentFactory.Krypton.Toolkit.KryptonButton
    Private WithEvents cmd_Load As ComponentFactory.Krypton.Toolkit.KryptonButton
    Private WithEvents cmd_Check As ComponentFactory.Krypton.Toolkit.KryptonButton
    Private WithEvents cmd_Apply As ComponentFactory.Krypton.Toolkit.KryptonButton
    Private WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents cbo_Syntaxhilfe As ComponentFactory.Krypton.Toolkit.KryptonComboBox
End Class
