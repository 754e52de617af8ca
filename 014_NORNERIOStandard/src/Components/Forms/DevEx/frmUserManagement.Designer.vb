Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserManagement
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.components = New System.ComponentModel.Container()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.DataGridView = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.lblTreffer = New DevExpress.XtraEditors.LabelControl()
        Me.txtSearch = New DevExpress.XtraEditors.TextEdit()
        Me.btnComputer = New DevExpress.XtraEditors.SimpleButton()
        Me.btnUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cboComputer = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTreffer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpSuche = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemComputer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSuche = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboComputer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTreffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemComputer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 436)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(600, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.DataGridView)
        Me.LayoutMain.Controls.Add(Me.lblTreffer)
        Me.LayoutMain.Controls.Add(Me.cboComputer)
        Me.LayoutMain.Controls.Add(Me.btnUser)
        Me.LayoutMain.Controls.Add(Me.btnComputer)
        Me.LayoutMain.Controls.Add(Me.txtSearch)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(600, 436)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'DataGridView
        '
        Me.DataGridView.AccessibleDescription = "Listet die gefundenen Benutzer und Gruppen auf."
        Me.DataGridView.AccessibleName = "Gefundene Benutzer"
        Me.DataGridView.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.DataGridView.Location = New System.Drawing.Point(8, 40)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.Size = New System.Drawing.Size(584, 300)
        Me.DataGridView.TabIndex = 0
        '
        'lblTreffer
        '
        Me.lblTreffer.AccessibleDescription = "Zeigt, wie viele Benutzer und Gruppen die Suche übrig lässt."
        Me.lblTreffer.AccessibleName = "Trefferzahl"
        Me.lblTreffer.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblTreffer.Location = New System.Drawing.Point(8, 340)
        Me.lblTreffer.Name = "lblTreffer"
        Me.lblTreffer.Size = New System.Drawing.Size(584, 17)
        Me.lblTreffer.StyleController = Me.LayoutMain
        Me.lblTreffer.TabIndex = 1
        Me.lblTreffer.Text = ""
        '
        'txtSearch
        '
        Me.txtSearch.AccessibleDescription = "Schränkt die Liste auf Benutzer ein, deren Name den Text enthält."
        Me.txtSearch.AccessibleName = "Suchbegriff"
        Me.txtSearch.Location = New System.Drawing.Point(84, 394)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Properties.AccessibleDescription = "Schränkt die Liste auf Benutzer ein, deren Name den Text enthält."
        Me.txtSearch.Properties.AccessibleName = "Suchbegriff"
        Me.txtSearch.Size = New System.Drawing.Size(500, 20)
        Me.txtSearch.StyleController = Me.LayoutMain
        Me.txtSearch.TabIndex = 5
        '
        'btnComputer
        '
        Me.btnComputer.AccessibleDescription = "Füllt die Auswahl mit den Domänen, in denen gesucht werden kann."
        Me.btnComputer.AccessibleName = "Domänen anzeigen"
        Me.btnComputer.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnComputer.Location = New System.Drawing.Point(551, 363)
        Me.btnComputer.Name = "btnComputer"
        Me.btnComputer.Size = New System.Drawing.Size(33, 27)
        Me.btnComputer.StyleController = Me.LayoutMain
        Me.btnComputer.TabIndex = 4
        Me.btnComputer.ToolTip = "Füllt die Auswahl mit den Domänen, in denen gesucht werden kann."
        Me.btnComputer.ToolTipTitle = "Domänen anzeigen"
        '
        'btnUser
        '
        Me.btnUser.AccessibleDescription = "Sucht alle Benutzer des gewählten Suchorts."
        Me.btnUser.AccessibleName = "Alle Benutzer anzeigen"
        Me.btnUser.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnUser.Location = New System.Drawing.Point(514, 363)
        Me.btnUser.Name = "btnUser"
        Me.btnUser.Size = New System.Drawing.Size(33, 27)
        Me.btnUser.StyleController = Me.LayoutMain
        Me.btnUser.TabIndex = 3
        Me.btnUser.ToolTip = "Sucht alle Benutzer des gewählten Suchorts."
        Me.btnUser.ToolTipTitle = "Alle Benutzer anzeigen"
        '
        'cboComputer
        '
        Me.cboComputer.AccessibleDescription = "Wählt den Computer oder die Domäne, in der gesucht wird."
        Me.cboComputer.AccessibleName = "Suchort"
        Me.cboComputer.Location = New System.Drawing.Point(84, 365)
        Me.cboComputer.Name = "cboComputer"
        Me.cboComputer.Properties.AccessibleDescription = "Wählt den Computer oder die Domäne, in der gesucht wird."
        Me.cboComputer.Properties.AccessibleName = "Suchort"
        Me.cboComputer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.[Combo])})
        Me.cboComputer.Size = New System.Drawing.Size(426, 20)
        Me.cboComputer.StyleController = Me.LayoutMain
        Me.cboComputer.TabIndex = 2
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid, Me.itemTreffer, Me.grpSuche})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(8, 8, 8, 5)
        Me.Root.Size = New System.Drawing.Size(600, 436)
        Me.Root.Text = "Benutzer und Gruppen"
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.DataGridView
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New System.Drawing.Size(584, 300)
        Me.itemGrid.TextVisible = False
        '
        'itemTreffer
        '
        Me.itemTreffer.Control = Me.lblTreffer
        Me.itemTreffer.Location = New System.Drawing.Point(0, 300)
        Me.itemTreffer.MaxSize = New System.Drawing.Size(0, 17)
        Me.itemTreffer.MinSize = New System.Drawing.Size(54, 17)
        Me.itemTreffer.Name = "itemTreffer"
        Me.itemTreffer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemTreffer.Size = New System.Drawing.Size(584, 17)
        Me.itemTreffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemTreffer.TextVisible = False
        '
        'grpSuche
        '
        Me.grpSuche.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.grpSuche.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrt, Me.itemUser, Me.itemComputer, Me.itemSuche})
        Me.grpSuche.Location = New System.Drawing.Point(0, 317)
        Me.grpSuche.MaxSize = New System.Drawing.Size(0, 76)
        Me.grpSuche.MinSize = New System.Drawing.Size(54, 76)
        Me.grpSuche.Name = "grpSuche"
        Me.grpSuche.Size = New System.Drawing.Size(584, 76)
        Me.grpSuche.TextVisible = False
        '
        'itemOrt
        '
        Me.itemOrt.Control = Me.cboComputer
        Me.itemOrt.Location = New System.Drawing.Point(0, 0)
        Me.itemOrt.Name = "itemOrt"
        Me.itemOrt.Size = New System.Drawing.Size(490, 31)
        Me.itemOrt.Text = "S&uchort"
        '
        'itemUser
        '
        Me.itemUser.Control = Me.btnUser
        Me.itemUser.Location = New System.Drawing.Point(490, 0)
        Me.itemUser.Name = "itemUser"
        Me.itemUser.Size = New System.Drawing.Size(37, 31)
        Me.itemUser.TextVisible = False
        '
        'itemComputer
        '
        Me.itemComputer.Control = Me.btnComputer
        Me.itemComputer.Location = New System.Drawing.Point(527, 0)
        Me.itemComputer.Name = "itemComputer"
        Me.itemComputer.Size = New System.Drawing.Size(37, 31)
        Me.itemComputer.TextVisible = False
        '
        'itemSuche
        '
        Me.itemSuche.Control = Me.txtSearch
        Me.itemSuche.Location = New System.Drawing.Point(0, 31)
        Me.itemSuche.Name = "itemSuche"
        Me.itemSuche.Size = New System.Drawing.Size(564, 26)
        Me.itemSuche.Text = "&Suchbegriff"
        '
        'frmUserManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 480)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserManagement"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Windows-Benutzer suchen"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboComputer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTreffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSuche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemComputer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DataGridView As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents lblTreffer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSearch As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnComputer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboComputer As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTreffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpSuche As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemComputer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSuche As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
