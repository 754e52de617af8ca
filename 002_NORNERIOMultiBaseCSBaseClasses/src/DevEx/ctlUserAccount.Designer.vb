Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlUserAccount
    Inherits ctlOptionsseite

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtUsername = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStatus = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.picStatus = New DevExpress.XtraEditors.PictureEdit()
        Me.txtChangeUser = New DevExpress.XtraEditors.SimpleButton()
        Me.txtLogout = New DevExpress.XtraEditors.SimpleButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpKonto = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUsername = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpZeileStatus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStatusSymbol = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangeUser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLogout = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceKnopf = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKonto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZeileStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatusSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangeUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLogout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceKnopf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtUsername)
        Me.LayoutMain.Controls.Add(Me.txtStatus)
        Me.LayoutMain.Controls.Add(Me.picStatus)
        Me.LayoutMain.Controls.Add(Me.txtChangeUser)
        Me.LayoutMain.Controls.Add(Me.txtLogout)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtUsername
        '
        Me.txtUsername.AccessibleDescription = "Zeigt den Benutzernamen des angemeldeten MultiBaseCS-Kontos."
        Me.txtUsername.AccessibleName = "Benutzername"
        Me.txtUsername.IsReadOnly = True
        Me.txtUsername.Location = New System.Drawing.Point(122, 35)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(426, 22)
        Me.txtUsername.TabIndex = 0
        '
        'txtStatus
        '
        Me.txtStatus.AccessibleDescription = "Meldet, ob die hinterlegten Zugangsdaten noch gültig sind."
        Me.txtStatus.AccessibleName = "Status"
        Me.txtStatus.IsReadOnly = True
        Me.txtStatus.Location = New System.Drawing.Point(122, 61)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(426, 22)
        Me.txtStatus.TabIndex = 1
        '
        'picStatus
        '
        Me.picStatus.AccessibleDescription = "Zeigt, ob die hinterlegten Zugangsdaten gültig sind."
        Me.picStatus.AccessibleName = "Zustand der Zugangsdaten"
        Me.picStatus.Location = New System.Drawing.Point(122, 61)
        Me.picStatus.Name = "picStatus"
        Me.picStatus.Properties.AllowFocused = False
        Me.picStatus.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picStatus.Properties.Appearance.Options.UseBackColor = True
        Me.picStatus.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picStatus.Properties.ReadOnly = True
        Me.picStatus.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.picStatus.Size = New System.Drawing.Size(16, 16)
        Me.picStatus.TabIndex = 4
        Me.picStatus.TabStop = False
        '
        'txtChangeUser
        '
        Me.txtChangeUser.AccessibleDescription = "Öffnet die Anmeldung, um andere Zugangsdaten zu hinterlegen."
        Me.txtChangeUser.AccessibleName = "Zugangsdaten ändern"
        Me.txtChangeUser.Location = New System.Drawing.Point(388, 87)
        Me.txtChangeUser.Name = "txtChangeUser"
        Me.txtChangeUser.Size = New System.Drawing.Size(160, 22)
        Me.txtChangeUser.StyleController = Me.LayoutMain
        Me.txtChangeUser.TabIndex = 2
        Me.txtChangeUser.Text = "Zugangsdaten &ändern"
        '
        'txtLogout
        '
        Me.txtLogout.AccessibleDescription = "Meldet das MultiBaseCS Benutzerkonto auf diesem Rechner ab."
        Me.txtLogout.AccessibleName = "Abmelden"
        Me.txtLogout.Location = New System.Drawing.Point(224, 87)
        Me.txtLogout.Name = "txtLogout"
        Me.txtLogout.Size = New System.Drawing.Size(160, 22)
        Me.txtLogout.StyleController = Me.LayoutMain
        Me.txtLogout.TabIndex = 3
        Me.txtLogout.Text = "Ab&melden"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpKonto, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpKonto
        '
        Me.grpKonto.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpKonto.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUsername, Me.grpZeileStatus, Me.spaceKnopf, Me.itemLogout, Me.itemChangeUser})
        Me.grpKonto.Location = New System.Drawing.Point(0, 0)
        Me.grpKonto.Name = "grpKonto"
        Me.grpKonto.Size = New System.Drawing.Size(560, 101)
        Me.grpKonto.Text = "MultiBaseCS Benutzerkonto"
        '
        'itemUsername
        '
        Me.itemUsername.Control = Me.txtUsername
        Me.itemUsername.Location = New System.Drawing.Point(0, 0)
        Me.itemUsername.Name = "itemUsername"
        Me.itemUsername.Size = New System.Drawing.Size(540, 26)
        Me.itemUsername.Text = "&Benutzername"
        '
        'itemStatus
        '
        Me.itemStatus.Control = Me.txtStatus
        Me.itemStatus.Location = New System.Drawing.Point(0, 0)
        Me.itemStatus.Name = "itemStatus"
        Me.itemStatus.Size = New System.Drawing.Size(516, 26)
        Me.itemStatus.Text = "&Status"
        '
        'itemStatusSymbol
        '
        Me.itemStatusSymbol.Control = Me.picStatus
        Me.itemStatusSymbol.Location = New System.Drawing.Point(516, 0)
        Me.itemStatusSymbol.MaxSize = New System.Drawing.Size(24, 26)
        Me.itemStatusSymbol.MinSize = New System.Drawing.Size(24, 26)
        Me.itemStatusSymbol.Name = "itemStatusSymbol"
        Me.itemStatusSymbol.Size = New System.Drawing.Size(24, 26)
        Me.itemStatusSymbol.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStatusSymbol.TextVisible = False
        '
        'grpZeileStatus
        '
        Me.grpZeileStatus.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.grpZeileStatus.GroupBordersVisible = False
        Me.grpZeileStatus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStatus, Me.itemStatusSymbol})
        Me.grpZeileStatus.Location = New System.Drawing.Point(0, 26)
        Me.grpZeileStatus.Name = "grpZeileStatus"
        Me.grpZeileStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpZeileStatus.Size = New System.Drawing.Size(540, 26)
        Me.grpZeileStatus.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpZeileStatus.TextVisible = False
        '
        'spaceKnopf
        '
        Me.spaceKnopf.AllowHotTrack = False
        Me.spaceKnopf.Location = New System.Drawing.Point(0, 52)
        Me.spaceKnopf.Name = "spaceKnopf"
        Me.spaceKnopf.Size = New System.Drawing.Size(212, 26)
        '
        'itemLogout
        '
        Me.itemLogout.Control = Me.txtLogout
        Me.itemLogout.Location = New System.Drawing.Point(212, 52)
        Me.itemLogout.Name = "itemLogout"
        Me.itemLogout.Size = New System.Drawing.Size(164, 26)
        Me.itemLogout.TextVisible = False
        '
        'itemChangeUser
        '
        Me.itemChangeUser.Control = Me.txtChangeUser
        Me.itemChangeUser.Location = New System.Drawing.Point(376, 52)
        Me.itemChangeUser.Name = "itemChangeUser"
        Me.itemChangeUser.Size = New System.Drawing.Size(164, 26)
        Me.itemChangeUser.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 101)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 319)
        '
        'ctlUserAccount
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlUserAccount"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKonto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatusSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZeileStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangeUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLogout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceKnopf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtUsername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtStatus As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtChangeUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtLogout As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpKonto As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUsername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStatusSymbol As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpZeileStatus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents picStatus As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents itemChangeUser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLogout As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnopf As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
