Imports DevExpress.XtraLayout
Imports DevExpress.Utils

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormFooter
    Inherits ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    Me.cmdHelp = New SimpleButtonOhnePruefung()
    Me.ToolTipController = New DevExpress.Utils.ToolTipController(Me.components)
    Me.cmdExtra = New SimpleButtonOhnePruefung()
    Me.ProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
    Me.lblLabel = New DevExpress.XtraEditors.LabelControl()
    Me.cmdOK = New DevExpress.XtraEditors.SimpleButton()
    Me.cmdCancel = New SimpleButtonOhnePruefung()
    Me.cmdApply = New DevExpress.XtraEditors.SimpleButton()
    Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemHelp = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemExtra = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemProgress = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemLabel = New DevExpress.XtraLayout.LayoutControlItem()
    Me.EmptySpace = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.itemOK = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemCancel = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemApply = New DevExpress.XtraLayout.LayoutControlItem()
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutMain.SuspendLayout()
    CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemHelp, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemExtra, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemProgress, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemLabel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EmptySpace, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemOK, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemCancel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemApply, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutMain
    '
    Me.LayoutMain.AutoScroll = False
    Me.LayoutMain.Controls.Add(Me.cmdHelp)
    Me.LayoutMain.Controls.Add(Me.cmdExtra)
    Me.LayoutMain.Controls.Add(Me.ProgressBar)
    Me.LayoutMain.Controls.Add(Me.lblLabel)
    Me.LayoutMain.Controls.Add(Me.cmdOK)
    Me.LayoutMain.Controls.Add(Me.cmdCancel)
    Me.LayoutMain.Controls.Add(Me.cmdApply)
    Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
    Me.LayoutMain.Name = "LayoutMain"
    Me.LayoutMain.Root = Me.Root
    Me.LayoutMain.Size = New System.Drawing.Size(518, 150)
    Me.LayoutMain.TabIndex = 0
    '
    'cmdHelp
    '
    Me.cmdHelp.AccessibleDescription = "Öffnet die Hilfe zu diesem Dialog."
    Me.cmdHelp.AccessibleName = "Hilfe"
    Me.cmdHelp.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.cmdHelp.AutoWidthInLayoutControl = True
    Me.cmdHelp.Location = New System.Drawing.Point(12, 64)
    Me.cmdHelp.Name = "cmdHelp"
    Me.cmdHelp.Size = New System.Drawing.Size(35, 22)
    Me.cmdHelp.StyleController = Me.LayoutMain
    Me.cmdHelp.TabIndex = 0
    Me.cmdHelp.Text = "&Hilfe"
    Me.cmdHelp.ToolTipController = Me.ToolTipController
    '
    'cmdExtra
    '
    Me.cmdExtra.AccessibleDescription = "Führt eine zusätzliche Aktion dieses Dialogs aus."
    Me.cmdExtra.AccessibleName = "Zusatzschaltfläche"
    Me.cmdExtra.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.cmdExtra.AutoWidthInLayoutControl = True
    Me.cmdExtra.Location = New System.Drawing.Point(51, 65)
    Me.cmdExtra.Name = "cmdExtra"
    Me.cmdExtra.Size = New System.Drawing.Size(10, 20)
    Me.cmdExtra.StyleController = Me.LayoutMain
    Me.cmdExtra.TabIndex = 1
    Me.cmdExtra.ToolTipController = Me.ToolTipController
    '
    'ProgressBar
    '
    Me.ProgressBar.Location = New System.Drawing.Point(65, 66)
    Me.ProgressBar.Name = "ProgressBar"
    Me.ProgressBar.Properties.AccessibleDescription = "Zeigt den Fortschritt des laufenden Vorgangs."
    Me.ProgressBar.Properties.AccessibleName = "Fortschritt"
    Me.ProgressBar.Properties.AccessibleRole = System.Windows.Forms.AccessibleRole.ProgressBar
    Me.ProgressBar.Size = New System.Drawing.Size(92, 18)
    Me.ProgressBar.StyleController = Me.LayoutMain
    Me.ProgressBar.TabIndex = 1
    '
    'lblLabel
    '
    Me.lblLabel.AccessibleDescription = "Zusätzlicher Hinweis zum Dialog."
    Me.lblLabel.AccessibleName = "Hinweis"
    Me.lblLabel.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
    Me.lblLabel.Location = New System.Drawing.Point(161, 68)
    Me.lblLabel.Name = "lblLabel"
    Me.lblLabel.Size = New System.Drawing.Size(3, 13)
    Me.lblLabel.StyleController = Me.LayoutMain
    Me.lblLabel.TabIndex = 2
    '
    'cmdOK
    '
    Me.cmdOK.AccessibleDescription = "Übernimmt die Eingaben und schließt den Dialog."
    Me.cmdOK.AccessibleName = "OK"
    Me.cmdOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.cmdOK.AutoWidthInLayoutControl = True
    Me.cmdOK.Location = New System.Drawing.Point(329, 64)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(28, 22)
    Me.cmdOK.StyleController = Me.LayoutMain
    Me.cmdOK.TabIndex = 3
    Me.cmdOK.Text = "&OK"
    Me.cmdOK.ToolTipController = Me.ToolTipController
    '
    'cmdCancel
    '
    Me.cmdCancel.AccessibleDescription = "Verwirft die Eingaben und schließt den Dialog."
    Me.cmdCancel.AccessibleName = "Abbrechen"
    Me.cmdCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.cmdCancel.AutoWidthInLayoutControl = True
    Me.cmdCancel.Location = New System.Drawing.Point(361, 64)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(66, 22)
    Me.cmdCancel.StyleController = Me.LayoutMain
    Me.cmdCancel.TabIndex = 4
    Me.cmdCancel.Text = "&Abbrechen"
    Me.cmdCancel.ToolTipController = Me.ToolTipController
    '
    'cmdApply
    '
    Me.cmdApply.AccessibleDescription = "Übernimmt die Eingaben, ohne den Dialog zu schließen."
    Me.cmdApply.AccessibleName = "Übernehmen"
    Me.cmdApply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.cmdApply.AutoWidthInLayoutControl = True
    Me.cmdApply.Location = New System.Drawing.Point(431, 64)
    Me.cmdApply.Name = "cmdApply"
    Me.cmdApply.Size = New System.Drawing.Size(75, 22)
    Me.cmdApply.StyleController = Me.LayoutMain
    Me.cmdApply.TabIndex = 5
    Me.cmdApply.Text = "&Übernehmen"
    Me.cmdApply.ToolTipController = Me.ToolTipController
    '
    'Root
    '
    Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.Root.GroupBordersVisible = False
    Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemHelp, Me.itemExtra, Me.itemProgress, Me.itemLabel, Me.EmptySpace, Me.itemOK, Me.itemCancel, Me.itemApply})
    Me.Root.Name = "Root"
    Me.Root.Size = New System.Drawing.Size(518, 150)
    Me.Root.TextVisible = False
    '
    'itemHelp
    '
    Me.itemHelp.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
    Me.itemHelp.Control = Me.cmdHelp
    Me.itemHelp.Location = New System.Drawing.Point(0, 0)
    Me.itemHelp.Name = "itemHelp"
    Me.itemHelp.Size = New System.Drawing.Size(39, 130)
    Me.itemHelp.TextVisible = False
    '
    'itemExtra
    '
    Me.itemExtra.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
    Me.itemExtra.Control = Me.cmdExtra
    Me.itemExtra.Location = New System.Drawing.Point(39, 0)
    Me.itemExtra.Name = "itemExtra"
    Me.itemExtra.Size = New System.Drawing.Size(14, 130)
    Me.itemExtra.TextVisible = False
    '
    'itemProgress
    '
    Me.itemProgress.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
    Me.itemProgress.Control = Me.ProgressBar
    Me.itemProgress.Location = New System.Drawing.Point(53, 0)
    Me.itemProgress.Name = "itemProgress"
    Me.itemProgress.Size = New System.Drawing.Size(96, 130)
    Me.itemProgress.TextVisible = False
    '
    'itemLabel
    '
    Me.itemLabel.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
    Me.itemLabel.Control = Me.lblLabel
    Me.itemLabel.Location = New System.Drawing.Point(149, 0)
    Me.itemLabel.Name = "itemLabel"
    Me.itemLabel.Size = New System.Drawing.Size(7, 130)
    Me.itemLabel.TextVisible = False
    '
    'EmptySpace
    '
    Me.EmptySpace.Location = New System.Drawing.Point(156, 0)
    Me.EmptySpace.Name = "EmptySpace"
    Me.EmptySpace.Size = New System.Drawing.Size(161, 130)
    '
    'itemOK
    '
    Me.itemOK.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
    Me.itemOK.Control = Me.cmdOK
    Me.itemOK.Location = New System.Drawing.Point(317, 0)
    Me.itemOK.Name = "itemOK"
    Me.itemOK.Size = New System.Drawing.Size(32, 130)
    Me.itemOK.TextVisible = False
    '
    'itemCancel
    '
    Me.itemCancel.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
    Me.itemCancel.Control = Me.cmdCancel
    Me.itemCancel.Location = New System.Drawing.Point(349, 0)
    Me.itemCancel.Name = "itemCancel"
    Me.itemCancel.Size = New System.Drawing.Size(70, 130)
    Me.itemCancel.TextVisible = False
    '
    'itemApply
    '
    Me.itemApply.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
    Me.itemApply.Control = Me.cmdApply
    Me.itemApply.Location = New System.Drawing.Point(419, 0)
    Me.itemApply.Name = "itemApply"
    Me.itemApply.Size = New System.Drawing.Size(79, 130)
    Me.itemApply.TextVisible = False
    '
    'FormFooter
    '
    Me.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen, Abbrechen und Überne" &
    "hmen."
    Me.AccessibleName = "Fußleiste"
    Me.Controls.Add(Me.LayoutMain)
    Me.Name = "FormFooter"
    Me.Size = New System.Drawing.Size(518, 150)
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutMain.ResumeLayout(False)
    CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemHelp, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemExtra, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemProgress, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemLabel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EmptySpace, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemOK, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemCancel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemApply, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents cmdApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As SimpleButtonOhnePruefung
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdHelp As SimpleButtonOhnePruefung
    Friend WithEvents cmdExtra As SimpleButtonOhnePruefung
    Friend WithEvents ProgressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemHelp As LayoutControlItem
    Friend WithEvents itemExtra As LayoutControlItem
    Friend WithEvents itemProgress As LayoutControlItem
    Friend WithEvents itemLabel As LayoutControlItem
    Friend WithEvents EmptySpace As EmptySpaceItem
    Friend WithEvents itemOK As LayoutControlItem
    Friend WithEvents itemCancel As LayoutControlItem
    Friend WithEvents itemApply As LayoutControlItem
    Friend WithEvents ToolTipController As DevExpress.Utils.ToolTipController
End Class
End Namespace
