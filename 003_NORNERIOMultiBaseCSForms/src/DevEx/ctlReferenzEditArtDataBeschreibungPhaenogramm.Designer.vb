Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtDataBeschreibungPhaenogramm
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
    Me.txtPhaenogramm = New DevExpress.XtraEditors.MemoEdit()
    Me.cmdEditBemerkung = New DevExpress.XtraEditors.SimpleButton()
    Me.cboPhaenogramm = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
    Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpOben = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemPhaenogramm = New DevExpress.XtraLayout.LayoutControlItem()
    Me.grpButton = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemEditBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
    Me.spaceButton = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.itemModus = New DevExpress.XtraLayout.LayoutControlItem()
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutMain.SuspendLayout()
    CType(Me.txtPhaenogramm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpOben, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPhaenogramm, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpButton, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemEditBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.spaceButton, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemModus, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutMain
    '
    Me.LayoutMain.Controls.Add(Me.txtPhaenogramm)
    Me.LayoutMain.Controls.Add(Me.cmdEditBemerkung)
    Me.LayoutMain.Controls.Add(Me.cboPhaenogramm)
    Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
    Me.LayoutMain.Name = "LayoutMain"
    Me.LayoutMain.Root = Me.Root
    Me.LayoutMain.Size = New System.Drawing.Size(622, 468)
    Me.LayoutMain.TabIndex = 0
    Me.LayoutMain.Text = "LayoutMain"
    '
    'txtPhaenogramm
    '
    Me.txtPhaenogramm.AccessibleDescription = "Beschreibung der Phaenologie als HTML-Text."
    Me.txtPhaenogramm.AccessibleName = "Beschreibung Phaenologie"
    Me.txtPhaenogramm.Location = New System.Drawing.Point(185, 30)
    Me.txtPhaenogramm.Name = "txtPhaenogramm"
    Me.txtPhaenogramm.Size = New System.Drawing.Size(390, 396)
    Me.txtPhaenogramm.StyleController = Me.LayoutMain
    Me.txtPhaenogramm.TabIndex = 0
    '
    'cmdEditBemerkung
    '
    Me.cmdEditBemerkung.AccessibleDescription = "Oeffnet den Editor fuer formatierten Text."
    Me.cmdEditBemerkung.AccessibleName = "Beschreibung bearbeiten"
    Me.cmdEditBemerkung.Location = New System.Drawing.Point(579, 30)
    Me.cmdEditBemerkung.Name = "cmdEditBemerkung"
    Me.cmdEditBemerkung.Size = New System.Drawing.Size(31, 24)
    Me.cmdEditBemerkung.StyleController = Me.LayoutMain
    Me.cmdEditBemerkung.TabIndex = 1
    Me.cmdEditBemerkung.Text = "..."
    '
    'cboPhaenogramm
    '
    Me.cboPhaenogramm.AccessibleDescription = "Steuert, welche Beschreibung im Artensteckbrief erscheint."
    Me.cboPhaenogramm.AccessibleName = "Anzeigemodus"
    Me.cboPhaenogramm.Location = New System.Drawing.Point(185, 430)
    Me.cboPhaenogramm.Name = "cboPhaenogramm"
    Me.cboPhaenogramm.Size = New System.Drawing.Size(425, 22)
    Me.cboPhaenogramm.TabIndex = 2
    '
    'Root
    '
    Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
    Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOben, Me.itemModus})
    Me.Root.Name = "Root"
    Me.Root.Size = New System.Drawing.Size(622, 468)
    Me.Root.Text = "Artensteckbrief: Bemerkungen zum Phänogramm"
    '
    'grpOben
    '
    Me.grpOben.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.grpOben.GroupBordersVisible = False
    Me.grpOben.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPhaenogramm, Me.grpButton})
    Me.grpOben.Location = New System.Drawing.Point(0, 0)
    Me.grpOben.Name = "grpOben"
    Me.grpOben.Size = New System.Drawing.Size(602, 400)
    Me.grpOben.TextVisible = False
    '
    'itemPhaenogramm
    '
    Me.itemPhaenogramm.AppearanceItemCaption.Options.UseTextOptions = True
    Me.itemPhaenogramm.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    Me.itemPhaenogramm.Control = Me.txtPhaenogramm
    Me.itemPhaenogramm.Location = New System.Drawing.Point(0, 0)
    Me.itemPhaenogramm.Name = "itemPhaenogramm"
    Me.itemPhaenogramm.Size = New System.Drawing.Size(567, 400)
    Me.itemPhaenogramm.Text = "&Beschreibung (Phänologie)"
    '
    'grpButton
    '
    Me.grpButton.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.grpButton.GroupBordersVisible = False
    Me.grpButton.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEditBemerkung, Me.spaceButton})
    Me.grpButton.Location = New System.Drawing.Point(567, 0)
    Me.grpButton.Name = "grpButton"
    Me.grpButton.Size = New System.Drawing.Size(35, 400)
    Me.grpButton.TextVisible = False
    '
    'itemEditBemerkung
    '
    Me.itemEditBemerkung.Control = Me.cmdEditBemerkung
    Me.itemEditBemerkung.Location = New System.Drawing.Point(0, 0)
    Me.itemEditBemerkung.Name = "itemEditBemerkung"
    Me.itemEditBemerkung.Size = New System.Drawing.Size(35, 28)
    Me.itemEditBemerkung.TextVisible = False
    '
    'spaceButton
    '
    Me.spaceButton.AllowHotTrack = False
    Me.spaceButton.Location = New System.Drawing.Point(0, 28)
    Me.spaceButton.Name = "spaceButton"
    Me.spaceButton.Size = New System.Drawing.Size(35, 372)
    '
    'itemModus
    '
    Me.itemModus.Control = Me.cboPhaenogramm
    Me.itemModus.Location = New System.Drawing.Point(0, 400)
    Me.itemModus.Name = "itemModus"
    Me.itemModus.Size = New System.Drawing.Size(602, 26)
    Me.itemModus.Text = "&Anzeigemodus"
    '
    'ctlReferenzEditArtDataBeschreibungPhaenogramm
    '
    Me.Controls.Add(Me.LayoutMain)
    Me.Name = "ctlReferenzEditArtDataBeschreibungPhaenogramm"
    Me.Size = New System.Drawing.Size(622, 468)
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutMain.ResumeLayout(False)
    CType(Me.txtPhaenogramm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpOben, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPhaenogramm, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpButton, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemEditBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.spaceButton, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemModus, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents txtPhaenogramm As MemoEdit
    Friend WithEvents cmdEditBemerkung As SimpleButton
    Friend WithEvents cboPhaenogramm As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents grpOben As LayoutControlGroup
    Friend WithEvents itemPhaenogramm As LayoutControlItem
    Friend WithEvents grpButton As LayoutControlGroup
    Friend WithEvents itemEditBemerkung As LayoutControlItem
    Friend WithEvents spaceButton As EmptySpaceItem
    Friend WithEvents itemModus As LayoutControlItem
End Class
End Namespace
