Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterBarEx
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
        Dim Config1 As Syncfusion.Windows.Forms.Edit.Implementation.Config.Config = New Syncfusion.Windows.Forms.Edit.Implementation.Config.Config()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FilterBarEx))
        Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.KryptonContextMenuItems1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems()
        Me.KryptonContextMenuCheckButton1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuCheckButton()
        Me.txtFilter = New DevExpress.XtraEditors.MemoEdit()
        Me.EditControl = New Syncfusion.Windows.Forms.Edit.EditControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.cboSyntaxhilfe = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdLoad = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCheck = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdApply = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControlTextBoxen = New DevExpress.XtraEditors.PanelControl()
        Me.SplitContainerControl = New DevExpress.XtraEditors.SplitContainerControl()
        Me.PanelControlPicBox = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControlButtons = New DevExpress.XtraEditors.PanelControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.txtFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EditControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.cboSyntaxhilfe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControlTextBoxen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControlTextBoxen.SuspendLayout()
        CType(Me.SplitContainerControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl.Panel1.SuspendLayout()
        CType(Me.SplitContainerControl.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl.Panel2.SuspendLayout()
        Me.SplitContainerControl.SuspendLayout()
        CType(Me.PanelControlPicBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControlPicBox.SuspendLayout()
        CType(Me.PanelControlButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControlButtons.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonContextMenuCheckButton1
        '
        Me.KryptonContextMenuCheckButton1.Text = "CheckButton"
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter.Location = New System.Drawing.Point(0, 0)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(414, 90)
        Me.txtFilter.TabIndex = 8
        '
        'EditControl
        '
        Me.EditControl.AllowZoom = False
        Me.EditControl.BackColor = System.Drawing.SystemColors.Window
        Me.EditControl.ChangedLinesMarkingLineColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.EditControl.CodeSnipptSize = New System.Drawing.Size(100, 100)
        Me.EditControl.Configurator = Config1
        Me.EditControl.ContextChoiceBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.EditControl.ContextChoiceBorderColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.EditControl.ContextChoiceForeColor = System.Drawing.SystemColors.InfoText
        Me.EditControl.ContextPromptBackgroundBrush = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.EditControl.ContextTooltipBackgroundBrush = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(236, Byte), Integer)))
        Me.EditControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EditControl.IndicatorMarginBackColor = System.Drawing.Color.Empty
        Me.EditControl.LineNumbersColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.EditControl.LineNumbersFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.EditControl.Location = New System.Drawing.Point(0, 0)
        Me.EditControl.MarkChangedLines = True
        Me.EditControl.Name = "EditControl"
        Me.EditControl.RenderRightToLeft = False
        Me.EditControl.ScrollPosition = New System.Drawing.Point(0, 34)
        Me.EditControl.SelectionTextColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.EditControl.ShowEndOfLine = False
        Me.EditControl.Size = New System.Drawing.Size(414, 90)
        Me.EditControl.StatusBarSettings.CoordsPanel.Width = 150
        Me.EditControl.StatusBarSettings.EncodingPanel.Width = 100
        Me.EditControl.StatusBarSettings.FileNamePanel.Width = 100
        Me.EditControl.StatusBarSettings.InsertPanel.Width = 33
        Me.EditControl.StatusBarSettings.Offcie2007ColorScheme = Syncfusion.Windows.Forms.Office2007Theme.Blue
        Me.EditControl.StatusBarSettings.Offcie2010ColorScheme = Syncfusion.Windows.Forms.Office2010Theme.Blue
        Me.EditControl.StatusBarSettings.StatusPanel.Width = 70
        Me.EditControl.StatusBarSettings.TextPanel.Width = 214
        Me.EditControl.StatusBarSettings.VisualStyle = Syncfusion.Windows.Forms.Tools.Controls.StatusBar.VisualStyle.[Default]
        Me.EditControl.TabIndex = 7
        Me.EditControl.Text = "EditControl2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) &
    Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.EditControl.UseXPStyleBorder = True
        Me.EditControl.VisualColumn = 1
        Me.EditControl.VScrollMode = Syncfusion.Windows.Forms.Edit.ScrollMode.Immediate
        Me.EditControl.WordWrap = True
        Me.EditControl.ZoomFactor = 1.0!
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox.BackgroundImage = CType(resources.GetObject("PictureBox.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(88, 86)
        Me.PictureBox.TabIndex = 5
        Me.PictureBox.TabStop = False
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel.ColumnCount = 2
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.Controls.Add(Me.cboSyntaxhilfe, 0, 2)
        Me.TableLayoutPanel.Controls.Add(Me.cmdSave, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.cmdLoad, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.cmdCheck, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.cmdApply, 0, 0)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.TableLayoutPanel.RowCount = 4
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(246, 86)
        Me.TableLayoutPanel.TabIndex = 20
        '
        'cboSyntaxhilfe
        '
        Me.cboSyntaxhilfe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel.SetColumnSpan(Me.cboSyntaxhilfe, 2)
        Me.cboSyntaxhilfe.Location = New System.Drawing.Point(3, 63)
        Me.cboSyntaxhilfe.Name = "cboSyntaxhilfe"
        Me.cboSyntaxhilfe.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSyntaxhilfe.Size = New System.Drawing.Size(235, 20)
        Me.cboSyntaxhilfe.TabIndex = 9
        '
        'cmdSave
        '
        Me.cmdSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdSave.Location = New System.Drawing.Point(123, 33)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(115, 24)
        Me.cmdSave.TabIndex = 20
        Me.cmdSave.Text = "Speichern"
        '
        'cmdLoad
        '
        Me.cmdLoad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdLoad.Location = New System.Drawing.Point(3, 33)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(114, 24)
        Me.cmdLoad.TabIndex = 18
        Me.cmdLoad.Text = "Laden"
        '
        'cmdCheck
        '
        Me.cmdCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdCheck.Location = New System.Drawing.Point(123, 3)
        Me.cmdCheck.Name = "cmdCheck"
        Me.cmdCheck.Size = New System.Drawing.Size(115, 24)
        Me.cmdCheck.TabIndex = 17
        Me.cmdCheck.Text = "Prüfen"
        '
        'cmdApply
        '
        Me.cmdApply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdApply.Location = New System.Drawing.Point(3, 3)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(114, 24)
        Me.cmdApply.TabIndex = 16
        Me.cmdApply.Text = "Ausführen"
        '
        'PanelControlTextBoxen
        '
        Me.PanelControlTextBoxen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlTextBoxen.Controls.Add(Me.txtFilter)
        Me.PanelControlTextBoxen.Controls.Add(Me.EditControl)
        Me.PanelControlTextBoxen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControlTextBoxen.Location = New System.Drawing.Point(92, 0)
        Me.PanelControlTextBoxen.Name = "PanelControlTextBoxen"
        Me.PanelControlTextBoxen.Size = New System.Drawing.Size(414, 90)
        Me.PanelControlTextBoxen.TabIndex = 6
        '
        'SplitContainerControl
        '
        Me.SplitContainerControl.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitContainerControl.IsSplitterFixed = True
        Me.SplitContainerControl.Location = New System.Drawing.Point(3, 37)
        Me.SplitContainerControl.Name = "SplitContainerControl"
        '
        'SplitContainerControl.Panel1
        '
        Me.SplitContainerControl.Panel1.Controls.Add(Me.PanelControlTextBoxen)
        Me.SplitContainerControl.Panel1.Controls.Add(Me.PanelControlPicBox)
        Me.SplitContainerControl.Panel1.Text = "Panel1"
        '
        'SplitContainerControl.Panel2
        '
        Me.SplitContainerControl.Panel2.Controls.Add(Me.PanelControlButtons)
        Me.SplitContainerControl.Panel2.Text = "Panel2"
        Me.SplitContainerControl.Size = New System.Drawing.Size(766, 90)
        Me.SplitContainerControl.SplitterPosition = 250
        Me.SplitContainerControl.TabIndex = 9
        '
        'PanelControlPicBox
        '
        Me.PanelControlPicBox.Controls.Add(Me.PictureBox)
        Me.PanelControlPicBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelControlPicBox.Location = New System.Drawing.Point(0, 0)
        Me.PanelControlPicBox.Name = "PanelControlPicBox"
        Me.PanelControlPicBox.Size = New System.Drawing.Size(92, 90)
        Me.PanelControlPicBox.TabIndex = 9
        '
        'PanelControlButtons
        '
        Me.PanelControlButtons.Controls.Add(Me.TableLayoutPanel)
        Me.PanelControlButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControlButtons.Location = New System.Drawing.Point(0, 0)
        Me.PanelControlButtons.Name = "PanelControlButtons"
        Me.PanelControlButtons.Size = New System.Drawing.Size(250, 90)
        Me.PanelControlButtons.TabIndex = 9
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.SplitContainerControl)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(3047, 256, 650, 400)
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(772, 130)
        Me.LayoutControl1.TabIndex = 9
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'Root
        '
        Me.Root.CaptionImageOptions.Image = CType(resources.GetObject("Root.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.Root.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, Nothing, -1)})
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(772, 130)
        Me.Root.Text = "SQL-Filter"
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.SplitContainerControl
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(770, 94)
        Me.LayoutControlItem1.TextVisible = False
        '
        'FilterBarEx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControl1)
        Me.MinimumSize = New System.Drawing.Size(0, 130)
        Me.Name = "FilterBarEx"
        Me.Size = New System.Drawing.Size(772, 130)
        CType(Me.txtFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EditControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel.ResumeLayout(False)
        CType(Me.cboSyntaxhilfe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControlTextBoxen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlTextBoxen.ResumeLayout(False)
        CType(Me.SplitContainerControl.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerControl.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl.ResumeLayout(False)
        CType(Me.PanelControlPicBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlPicBox.ResumeLayout(False)
        CType(Me.PanelControlButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlButtons.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonContextMenuCheckButton1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuCheckButton
    Private WithEvents KryptonContextMenuItems1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents EditControl As Syncfusion.Windows.Forms.Edit.EditControl
    Private WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Private WithEvents cmdLoad As DevExpress.XtraEditors.SimpleButton
    Private WithEvents cmdCheck As DevExpress.XtraEditors.SimpleButton
    Private WithEvents cmdApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtFilter As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cboSyntaxhilfe As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PanelControlTextBoxen As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitContainerControl As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents PanelControlButtons As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControlPicBox As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
