Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtDataBeschreibung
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl
        txtBeschreibung = New DevExpress.XtraEditors.MemoEdit
        cmdEditBeschreibung = New DevExpress.XtraEditors.SimpleButton
        txtBemerkung = New DevExpress.XtraEditors.MemoEdit
        cmdEditBemerkung = New DevExpress.XtraEditors.SimpleButton
        cboBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        txtKennzeichen = New DevExpress.XtraEditors.MemoEdit
        cmdEditKennzeichen = New DevExpress.XtraEditors.SimpleButton
        cboKennzeichen = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        txtBiologie = New DevExpress.XtraEditors.MemoEdit
        cmdEditBiologie = New DevExpress.XtraEditors.SimpleButton
        cboBiologie = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        txtVerbreitung = New DevExpress.XtraEditors.MemoEdit
        cmdEditVerbreitung = New DevExpress.XtraEditors.SimpleButton
        cboVerbreitung = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Root = New DevExpress.XtraLayout.LayoutControlGroup
        grpBeschreibung = New DevExpress.XtraLayout.LayoutControlGroup
        itemBeschreibung = New DevExpress.XtraLayout.LayoutControlItem
        grpKnopfBeschreibung = New DevExpress.XtraLayout.LayoutControlGroup
        itemKnopfBeschreibung = New DevExpress.XtraLayout.LayoutControlItem
        spaceKnopfBeschreibung = New DevExpress.XtraLayout.EmptySpaceItem
        grpBemerkung = New DevExpress.XtraLayout.LayoutControlGroup
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem
        grpKnopfBemerkung = New DevExpress.XtraLayout.LayoutControlGroup
        itemKnopfBemerkung = New DevExpress.XtraLayout.LayoutControlItem
        spaceKnopfBemerkung = New DevExpress.XtraLayout.EmptySpaceItem
        itemModusBemerkung = New DevExpress.XtraLayout.LayoutControlItem
        grpKennzeichen = New DevExpress.XtraLayout.LayoutControlGroup
        itemKennzeichen = New DevExpress.XtraLayout.LayoutControlItem
        grpKnopfKennzeichen = New DevExpress.XtraLayout.LayoutControlGroup
        itemKnopfKennzeichen = New DevExpress.XtraLayout.LayoutControlItem
        spaceKnopfKennzeichen = New DevExpress.XtraLayout.EmptySpaceItem
        itemModusKennzeichen = New DevExpress.XtraLayout.LayoutControlItem
        grpBiologie = New DevExpress.XtraLayout.LayoutControlGroup
        itemBiologie = New DevExpress.XtraLayout.LayoutControlItem
        grpKnopfBiologie = New DevExpress.XtraLayout.LayoutControlGroup
        itemKnopfBiologie = New DevExpress.XtraLayout.LayoutControlItem
        spaceKnopfBiologie = New DevExpress.XtraLayout.EmptySpaceItem
        itemModusBiologie = New DevExpress.XtraLayout.LayoutControlItem
        grpVerbreitung = New DevExpress.XtraLayout.LayoutControlGroup
        itemVerbreitung = New DevExpress.XtraLayout.LayoutControlItem
        grpKnopfVerbreitung = New DevExpress.XtraLayout.LayoutControlGroup
        itemKnopfVerbreitung = New DevExpress.XtraLayout.LayoutControlItem
        spaceKnopfVerbreitung = New DevExpress.XtraLayout.EmptySpaceItem
        itemModusVerbreitung = New DevExpress.XtraLayout.LayoutControlItem
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtBeschreibung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKennzeichen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBiologie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerbreitung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKnopfBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKnopfBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceKnopfBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKnopfBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKnopfBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceKnopfBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModusBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKnopfKennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKnopfKennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceKnopfKennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModusKennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBiologie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiologie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKnopfBiologie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKnopfBiologie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceKnopfBiologie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModusBiologie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKnopfVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKnopfVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceKnopfVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModusVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtBeschreibung)
        Me.LayoutMain.Controls.Add(Me.cmdEditBeschreibung)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Controls.Add(Me.cmdEditBemerkung)
        Me.LayoutMain.Controls.Add(Me.cboBemerkung)
        Me.LayoutMain.Controls.Add(Me.txtKennzeichen)
        Me.LayoutMain.Controls.Add(Me.cmdEditKennzeichen)
        Me.LayoutMain.Controls.Add(Me.cboKennzeichen)
        Me.LayoutMain.Controls.Add(Me.txtBiologie)
        Me.LayoutMain.Controls.Add(Me.cmdEditBiologie)
        Me.LayoutMain.Controls.Add(Me.cboBiologie)
        Me.LayoutMain.Controls.Add(Me.txtVerbreitung)
        Me.LayoutMain.Controls.Add(Me.cmdEditVerbreitung)
        Me.LayoutMain.Controls.Add(Me.cboVerbreitung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(622, 468)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.AccessibleDescription = "Interne Bemerkung; sie erscheint nicht im Artensteckbrief."
        Me.txtBeschreibung.AccessibleName = "Bemerkung (nicht sichtbar)"
        Me.txtBeschreibung.Location = New System.Drawing.Point(185, 30)
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Size = New System.Drawing.Size(370, 72)
        Me.txtBeschreibung.StyleController = Me.LayoutMain
        Me.txtBeschreibung.TabIndex = 0
        '
        'cmdEditBeschreibung
        '
        Me.cmdEditBeschreibung.AccessibleDescription = "Oeffnet den Editor fuer formatierten Text."
        Me.cmdEditBeschreibung.AccessibleName = "Bemerkung (nicht sichtbar) bearbeiten"
        Me.cmdEditBeschreibung.Location = New System.Drawing.Point(559, 30)
        Me.cmdEditBeschreibung.Name = "cmdEditBeschreibung"
        Me.cmdEditBeschreibung.Size = New System.Drawing.Size(31, 24)
        Me.cmdEditBeschreibung.StyleController = Me.LayoutMain
        Me.cmdEditBeschreibung.TabIndex = 1
        Me.cmdEditBeschreibung.Text = "..."
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Bemerkung zur Taxonomie der Art."
        Me.txtBemerkung.AccessibleName = "Bemerkung Taxonomie"
        Me.txtBemerkung.Location = New System.Drawing.Point(185, 106)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(370, 72)
        Me.txtBemerkung.StyleController = Me.LayoutMain
        Me.txtBemerkung.TabIndex = 2
        '
        'cmdEditBemerkung
        '
        Me.cmdEditBemerkung.AccessibleDescription = "Oeffnet den Editor fuer formatierten Text."
        Me.cmdEditBemerkung.AccessibleName = "Bemerkung Taxonomie bearbeiten"
        Me.cmdEditBemerkung.Location = New System.Drawing.Point(559, 106)
        Me.cmdEditBemerkung.Name = "cmdEditBemerkung"
        Me.cmdEditBemerkung.Size = New System.Drawing.Size(31, 24)
        Me.cmdEditBemerkung.StyleController = Me.LayoutMain
        Me.cmdEditBemerkung.TabIndex = 3
        Me.cmdEditBemerkung.Text = "..."
        '
        'cboBemerkung
        '
        Me.cboBemerkung.AccessibleDescription = "Steuert, welche Beschreibung im Artensteckbrief erscheint."
        Me.cboBemerkung.AccessibleName = "Anzeigemodus Bemerkung Taxonomie"
        Me.cboBemerkung.Location = New System.Drawing.Point(185, 182)
        Me.cboBemerkung.Name = "cboBemerkung"
        Me.cboBemerkung.Size = New System.Drawing.Size(405, 22)
        Me.cboBemerkung.TabIndex = 4
        '
        'txtKennzeichen
        '
        Me.txtKennzeichen.AccessibleDescription = "Kennzeichen, an denen die Art zu erkennen ist."
        Me.txtKennzeichen.AccessibleName = "Kennzeichen"
        Me.txtKennzeichen.Location = New System.Drawing.Point(185, 208)
        Me.txtKennzeichen.Name = "txtKennzeichen"
        Me.txtKennzeichen.Size = New System.Drawing.Size(370, 72)
        Me.txtKennzeichen.StyleController = Me.LayoutMain
        Me.txtKennzeichen.TabIndex = 5
        '
        'cmdEditKennzeichen
        '
        Me.cmdEditKennzeichen.AccessibleDescription = "Oeffnet den Editor fuer formatierten Text."
        Me.cmdEditKennzeichen.AccessibleName = "Kennzeichen bearbeiten"
        Me.cmdEditKennzeichen.Location = New System.Drawing.Point(559, 208)
        Me.cmdEditKennzeichen.Name = "cmdEditKennzeichen"
        Me.cmdEditKennzeichen.Size = New System.Drawing.Size(31, 24)
        Me.cmdEditKennzeichen.StyleController = Me.LayoutMain
        Me.cmdEditKennzeichen.TabIndex = 6
        Me.cmdEditKennzeichen.Text = "..."
        '
        'cboKennzeichen
        '
        Me.cboKennzeichen.AccessibleDescription = "Steuert, welche Beschreibung im Artensteckbrief erscheint."
        Me.cboKennzeichen.AccessibleName = "Anzeigemodus Kennzeichen"
        Me.cboKennzeichen.Location = New System.Drawing.Point(185, 284)
        Me.cboKennzeichen.Name = "cboKennzeichen"
        Me.cboKennzeichen.Size = New System.Drawing.Size(405, 22)
        Me.cboKennzeichen.TabIndex = 7
        '
        'txtBiologie
        '
        Me.txtBiologie.AccessibleDescription = "Biologie und Ökologie der Art."
        Me.txtBiologie.AccessibleName = "Biologie und Ökologie"
        Me.txtBiologie.Location = New System.Drawing.Point(185, 310)
        Me.txtBiologie.Name = "txtBiologie"
        Me.txtBiologie.Size = New System.Drawing.Size(370, 72)
        Me.txtBiologie.StyleController = Me.LayoutMain
        Me.txtBiologie.TabIndex = 8
        '
        'cmdEditBiologie
        '
        Me.cmdEditBiologie.AccessibleDescription = "Oeffnet den Editor fuer formatierten Text."
        Me.cmdEditBiologie.AccessibleName = "Biologie und Ökologie bearbeiten"
        Me.cmdEditBiologie.Location = New System.Drawing.Point(559, 310)
        Me.cmdEditBiologie.Name = "cmdEditBiologie"
        Me.cmdEditBiologie.Size = New System.Drawing.Size(31, 24)
        Me.cmdEditBiologie.StyleController = Me.LayoutMain
        Me.cmdEditBiologie.TabIndex = 9
        Me.cmdEditBiologie.Text = "..."
        '
        'cboBiologie
        '
        Me.cboBiologie.AccessibleDescription = "Steuert, welche Beschreibung im Artensteckbrief erscheint."
        Me.cboBiologie.AccessibleName = "Anzeigemodus Biologie und Ökologie"
        Me.cboBiologie.Location = New System.Drawing.Point(185, 386)
        Me.cboBiologie.Name = "cboBiologie"
        Me.cboBiologie.Size = New System.Drawing.Size(405, 22)
        Me.cboBiologie.TabIndex = 10
        '
        'txtVerbreitung
        '
        Me.txtVerbreitung.AccessibleDescription = "Verbreitung und Herkunft der Art."
        Me.txtVerbreitung.AccessibleName = "Verbreitung und Herkunft"
        Me.txtVerbreitung.Location = New System.Drawing.Point(185, 412)
        Me.txtVerbreitung.Name = "txtVerbreitung"
        Me.txtVerbreitung.Size = New System.Drawing.Size(370, 72)
        Me.txtVerbreitung.StyleController = Me.LayoutMain
        Me.txtVerbreitung.TabIndex = 11
        '
        'cmdEditVerbreitung
        '
        Me.cmdEditVerbreitung.AccessibleDescription = "Oeffnet den Editor fuer formatierten Text."
        Me.cmdEditVerbreitung.AccessibleName = "Verbreitung und Herkunft bearbeiten"
        Me.cmdEditVerbreitung.Location = New System.Drawing.Point(559, 412)
        Me.cmdEditVerbreitung.Name = "cmdEditVerbreitung"
        Me.cmdEditVerbreitung.Size = New System.Drawing.Size(31, 24)
        Me.cmdEditVerbreitung.StyleController = Me.LayoutMain
        Me.cmdEditVerbreitung.TabIndex = 12
        Me.cmdEditVerbreitung.Text = "..."
        '
        'cboVerbreitung
        '
        Me.cboVerbreitung.AccessibleDescription = "Steuert, welche Beschreibung im Artensteckbrief erscheint."
        Me.cboVerbreitung.AccessibleName = "Anzeigemodus Verbreitung und Herkunft"
        Me.cboVerbreitung.Location = New System.Drawing.Point(185, 488)
        Me.cboVerbreitung.Name = "cboVerbreitung"
        Me.cboVerbreitung.Size = New System.Drawing.Size(405, 22)
        Me.cboVerbreitung.TabIndex = 13
        '
        'grpBeschreibung
        '
        Me.grpBeschreibung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpBeschreibung.GroupBordersVisible = False
        Me.grpBeschreibung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeschreibung, Me.grpKnopfBeschreibung})
        Me.grpBeschreibung.Location = New System.Drawing.Point(0, 0)
        Me.grpBeschreibung.Name = "grpBeschreibung"
        Me.grpBeschreibung.Size = New System.Drawing.Size(602, 76)
        Me.grpBeschreibung.TextVisible = False
        '
        'itemBeschreibung
        '
        Me.itemBeschreibung.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemBeschreibung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemBeschreibung.Control = Me.txtBeschreibung
        Me.itemBeschreibung.Location = New System.Drawing.Point(0, 0)
        Me.itemBeschreibung.Name = "itemBeschreibung"
        Me.itemBeschreibung.Size = New System.Drawing.Size(567, 76)
        Me.itemBeschreibung.Text = "&Bemerkung (nicht sichtbar)"
        '
        'grpKnopfBeschreibung
        '
        Me.grpKnopfBeschreibung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpKnopfBeschreibung.GroupBordersVisible = False
        Me.grpKnopfBeschreibung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKnopfBeschreibung, Me.spaceKnopfBeschreibung})
        Me.grpKnopfBeschreibung.Location = New System.Drawing.Point(567, 0)
        Me.grpKnopfBeschreibung.Name = "grpKnopfBeschreibung"
        Me.grpKnopfBeschreibung.Size = New System.Drawing.Size(35, 76)
        Me.grpKnopfBeschreibung.TextVisible = False
        '
        'itemKnopfBeschreibung
        '
        Me.itemKnopfBeschreibung.Control = Me.cmdEditBeschreibung
        Me.itemKnopfBeschreibung.Location = New System.Drawing.Point(0, 0)
        Me.itemKnopfBeschreibung.Name = "itemKnopfBeschreibung"
        Me.itemKnopfBeschreibung.Size = New System.Drawing.Size(35, 28)
        Me.itemKnopfBeschreibung.TextVisible = False
        '
        'spaceKnopfBeschreibung
        '
        Me.spaceKnopfBeschreibung.AllowHotTrack = False
        Me.spaceKnopfBeschreibung.Location = New System.Drawing.Point(0, 28)
        Me.spaceKnopfBeschreibung.Name = "spaceKnopfBeschreibung"
        Me.spaceKnopfBeschreibung.Size = New System.Drawing.Size(35, 48)
        '
        'grpBemerkung
        '
        Me.grpBemerkung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpBemerkung.GroupBordersVisible = False
        Me.grpBemerkung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBemerkung, Me.grpKnopfBemerkung})
        Me.grpBemerkung.Location = New System.Drawing.Point(0, 76)
        Me.grpBemerkung.Name = "grpBemerkung"
        Me.grpBemerkung.Size = New System.Drawing.Size(602, 76)
        Me.grpBemerkung.TextVisible = False
        '
        'itemBemerkung
        '
        Me.itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 0)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(567, 76)
        Me.itemBemerkung.Text = "Bemerkung &Taxonomie"
        '
        'grpKnopfBemerkung
        '
        Me.grpKnopfBemerkung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpKnopfBemerkung.GroupBordersVisible = False
        Me.grpKnopfBemerkung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKnopfBemerkung, Me.spaceKnopfBemerkung})
        Me.grpKnopfBemerkung.Location = New System.Drawing.Point(567, 0)
        Me.grpKnopfBemerkung.Name = "grpKnopfBemerkung"
        Me.grpKnopfBemerkung.Size = New System.Drawing.Size(35, 76)
        Me.grpKnopfBemerkung.TextVisible = False
        '
        'itemKnopfBemerkung
        '
        Me.itemKnopfBemerkung.Control = Me.cmdEditBemerkung
        Me.itemKnopfBemerkung.Location = New System.Drawing.Point(0, 0)
        Me.itemKnopfBemerkung.Name = "itemKnopfBemerkung"
        Me.itemKnopfBemerkung.Size = New System.Drawing.Size(35, 28)
        Me.itemKnopfBemerkung.TextVisible = False
        '
        'spaceKnopfBemerkung
        '
        Me.spaceKnopfBemerkung.AllowHotTrack = False
        Me.spaceKnopfBemerkung.Location = New System.Drawing.Point(0, 28)
        Me.spaceKnopfBemerkung.Name = "spaceKnopfBemerkung"
        Me.spaceKnopfBemerkung.Size = New System.Drawing.Size(35, 48)
        '
        'itemModusBemerkung
        '
        Me.itemModusBemerkung.Control = Me.cboBemerkung
        Me.itemModusBemerkung.Location = New System.Drawing.Point(0, 152)
        Me.itemModusBemerkung.Name = "itemModusBemerkung"
        Me.itemModusBemerkung.Size = New System.Drawing.Size(602, 26)
        Me.itemModusBemerkung.Text = "&Anzeigemodus"
        '
        'grpKennzeichen
        '
        Me.grpKennzeichen.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpKennzeichen.GroupBordersVisible = False
        Me.grpKennzeichen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKennzeichen, Me.grpKnopfKennzeichen})
        Me.grpKennzeichen.Location = New System.Drawing.Point(0, 178)
        Me.grpKennzeichen.Name = "grpKennzeichen"
        Me.grpKennzeichen.Size = New System.Drawing.Size(602, 76)
        Me.grpKennzeichen.TextVisible = False
        '
        'itemKennzeichen
        '
        Me.itemKennzeichen.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemKennzeichen.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemKennzeichen.Control = Me.txtKennzeichen
        Me.itemKennzeichen.Location = New System.Drawing.Point(0, 0)
        Me.itemKennzeichen.Name = "itemKennzeichen"
        Me.itemKennzeichen.Size = New System.Drawing.Size(567, 76)
        Me.itemKennzeichen.Text = "&Kennzeichen"
        '
        'grpKnopfKennzeichen
        '
        Me.grpKnopfKennzeichen.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpKnopfKennzeichen.GroupBordersVisible = False
        Me.grpKnopfKennzeichen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKnopfKennzeichen, Me.spaceKnopfKennzeichen})
        Me.grpKnopfKennzeichen.Location = New System.Drawing.Point(567, 0)
        Me.grpKnopfKennzeichen.Name = "grpKnopfKennzeichen"
        Me.grpKnopfKennzeichen.Size = New System.Drawing.Size(35, 76)
        Me.grpKnopfKennzeichen.TextVisible = False
        '
        'itemKnopfKennzeichen
        '
        Me.itemKnopfKennzeichen.Control = Me.cmdEditKennzeichen
        Me.itemKnopfKennzeichen.Location = New System.Drawing.Point(0, 0)
        Me.itemKnopfKennzeichen.Name = "itemKnopfKennzeichen"
        Me.itemKnopfKennzeichen.Size = New System.Drawing.Size(35, 28)
        Me.itemKnopfKennzeichen.TextVisible = False
        '
        'spaceKnopfKennzeichen
        '
        Me.spaceKnopfKennzeichen.AllowHotTrack = False
        Me.spaceKnopfKennzeichen.Location = New System.Drawing.Point(0, 28)
        Me.spaceKnopfKennzeichen.Name = "spaceKnopfKennzeichen"
        Me.spaceKnopfKennzeichen.Size = New System.Drawing.Size(35, 48)
        '
        'itemModusKennzeichen
        '
        Me.itemModusKennzeichen.Control = Me.cboKennzeichen
        Me.itemModusKennzeichen.Location = New System.Drawing.Point(0, 254)
        Me.itemModusKennzeichen.Name = "itemModusKennzeichen"
        Me.itemModusKennzeichen.Size = New System.Drawing.Size(602, 26)
        Me.itemModusKennzeichen.Text = "&Anzeigemodus"
        '
        'grpBiologie
        '
        Me.grpBiologie.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpBiologie.GroupBordersVisible = False
        Me.grpBiologie.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBiologie, Me.grpKnopfBiologie})
        Me.grpBiologie.Location = New System.Drawing.Point(0, 280)
        Me.grpBiologie.Name = "grpBiologie"
        Me.grpBiologie.Size = New System.Drawing.Size(602, 76)
        Me.grpBiologie.TextVisible = False
        '
        'itemBiologie
        '
        Me.itemBiologie.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemBiologie.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemBiologie.Control = Me.txtBiologie
        Me.itemBiologie.Location = New System.Drawing.Point(0, 0)
        Me.itemBiologie.Name = "itemBiologie"
        Me.itemBiologie.Size = New System.Drawing.Size(567, 76)
        Me.itemBiologie.Text = "&Biologie und Ökologie"
        '
        'grpKnopfBiologie
        '
        Me.grpKnopfBiologie.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpKnopfBiologie.GroupBordersVisible = False
        Me.grpKnopfBiologie.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKnopfBiologie, Me.spaceKnopfBiologie})
        Me.grpKnopfBiologie.Location = New System.Drawing.Point(567, 0)
        Me.grpKnopfBiologie.Name = "grpKnopfBiologie"
        Me.grpKnopfBiologie.Size = New System.Drawing.Size(35, 76)
        Me.grpKnopfBiologie.TextVisible = False
        '
        'itemKnopfBiologie
        '
        Me.itemKnopfBiologie.Control = Me.cmdEditBiologie
        Me.itemKnopfBiologie.Location = New System.Drawing.Point(0, 0)
        Me.itemKnopfBiologie.Name = "itemKnopfBiologie"
        Me.itemKnopfBiologie.Size = New System.Drawing.Size(35, 28)
        Me.itemKnopfBiologie.TextVisible = False
        '
        'spaceKnopfBiologie
        '
        Me.spaceKnopfBiologie.AllowHotTrack = False
        Me.spaceKnopfBiologie.Location = New System.Drawing.Point(0, 28)
        Me.spaceKnopfBiologie.Name = "spaceKnopfBiologie"
        Me.spaceKnopfBiologie.Size = New System.Drawing.Size(35, 48)
        '
        'itemModusBiologie
        '
        Me.itemModusBiologie.Control = Me.cboBiologie
        Me.itemModusBiologie.Location = New System.Drawing.Point(0, 356)
        Me.itemModusBiologie.Name = "itemModusBiologie"
        Me.itemModusBiologie.Size = New System.Drawing.Size(602, 26)
        Me.itemModusBiologie.Text = "&Anzeigemodus"
        '
        'grpVerbreitung
        '
        Me.grpVerbreitung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpVerbreitung.GroupBordersVisible = False
        Me.grpVerbreitung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemVerbreitung, Me.grpKnopfVerbreitung})
        Me.grpVerbreitung.Location = New System.Drawing.Point(0, 382)
        Me.grpVerbreitung.Name = "grpVerbreitung"
        Me.grpVerbreitung.Size = New System.Drawing.Size(602, 76)
        Me.grpVerbreitung.TextVisible = False
        '
        'itemVerbreitung
        '
        Me.itemVerbreitung.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemVerbreitung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemVerbreitung.Control = Me.txtVerbreitung
        Me.itemVerbreitung.Location = New System.Drawing.Point(0, 0)
        Me.itemVerbreitung.Name = "itemVerbreitung"
        Me.itemVerbreitung.Size = New System.Drawing.Size(567, 76)
        Me.itemVerbreitung.Text = "&Verbreitung und Herkunft"
        '
        'grpKnopfVerbreitung
        '
        Me.grpKnopfVerbreitung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpKnopfVerbreitung.GroupBordersVisible = False
        Me.grpKnopfVerbreitung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKnopfVerbreitung, Me.spaceKnopfVerbreitung})
        Me.grpKnopfVerbreitung.Location = New System.Drawing.Point(567, 0)
        Me.grpKnopfVerbreitung.Name = "grpKnopfVerbreitung"
        Me.grpKnopfVerbreitung.Size = New System.Drawing.Size(35, 76)
        Me.grpKnopfVerbreitung.TextVisible = False
        '
        'itemKnopfVerbreitung
        '
        Me.itemKnopfVerbreitung.Control = Me.cmdEditVerbreitung
        Me.itemKnopfVerbreitung.Location = New System.Drawing.Point(0, 0)
        Me.itemKnopfVerbreitung.Name = "itemKnopfVerbreitung"
        Me.itemKnopfVerbreitung.Size = New System.Drawing.Size(35, 28)
        Me.itemKnopfVerbreitung.TextVisible = False
        '
        'spaceKnopfVerbreitung
        '
        Me.spaceKnopfVerbreitung.AllowHotTrack = False
        Me.spaceKnopfVerbreitung.Location = New System.Drawing.Point(0, 28)
        Me.spaceKnopfVerbreitung.Name = "spaceKnopfVerbreitung"
        Me.spaceKnopfVerbreitung.Size = New System.Drawing.Size(35, 48)
        '
        'itemModusVerbreitung
        '
        Me.itemModusVerbreitung.Control = Me.cboVerbreitung
        Me.itemModusVerbreitung.Location = New System.Drawing.Point(0, 458)
        Me.itemModusVerbreitung.Name = "itemModusVerbreitung"
        Me.itemModusVerbreitung.Size = New System.Drawing.Size(602, 26)
        Me.itemModusVerbreitung.Text = "&Anzeigemodus"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpBeschreibung, Me.grpBemerkung, Me.itemModusBemerkung, Me.grpKennzeichen, Me.itemModusKennzeichen, Me.grpBiologie, Me.itemModusBiologie, Me.grpVerbreitung, Me.itemModusVerbreitung})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(622, 468)
        Me.Root.Text = "Artensteckbrief: Allgemeine Daten"
        '
        'ctlReferenzEditArtDataBeschreibung
        '
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlReferenzEditArtDataBeschreibung"
        Me.Size = New System.Drawing.Size(622, 468)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtBeschreibung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKennzeichen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBiologie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerbreitung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKnopfBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKnopfBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceKnopfBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKnopfBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKnopfBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceKnopfBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModusBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKnopfKennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKnopfKennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceKnopfKennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModusKennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBiologie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiologie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKnopfBiologie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKnopfBiologie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceKnopfBiologie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModusBiologie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKnopfVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKnopfVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceKnopfVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModusVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBeschreibung As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdEditBeschreibung As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtBemerkung As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdEditBemerkung As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtKennzeichen As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdEditKennzeichen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboKennzeichen As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtBiologie As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdEditBiologie As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboBiologie As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtVerbreitung As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdEditVerbreitung As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboVerbreitung As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBeschreibung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKnopfBeschreibung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKnopfBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnopfBeschreibung As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpBemerkung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKnopfBemerkung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKnopfBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnopfBemerkung As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemModusBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKennzeichen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKennzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKnopfKennzeichen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKnopfKennzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnopfKennzeichen As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemModusKennzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpBiologie As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBiologie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKnopfBiologie As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKnopfBiologie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnopfBiologie As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemModusBiologie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpVerbreitung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemVerbreitung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKnopfVerbreitung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKnopfVerbreitung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnopfVerbreitung As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemModusVerbreitung As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
