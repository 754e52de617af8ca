Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSearchFieldsArten
    Inherits BaseClasses.DevEx.ctlOptionsseite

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
        Me.chkArtDeutsch = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArtWissenschaftlich = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArtWissenschaftlichUntergattung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAutor = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSynonyme = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArtBirdBase = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArtGerman = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArtKuerzel = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArtKuerzelBatBase = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArtKuerzelGattungArt = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSysCode = New DevExpress.XtraEditors.CheckEdit()
        Me.chkwwSysCode = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBfNCode = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCodeEU = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEUNomen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEuring = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSystemCode = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemArtDeutsch = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtWissenschaftlich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtWissenschaftlichUntergattung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynonyme = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtBirdBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtGerman = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtKuerzel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtKuerzelBatBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtKuerzelGattungArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSysCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemwwSysCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBfNCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCodeEU = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEUNomen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEuring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSystemCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtDeutsch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtWissenschaftlich.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtWissenschaftlichUntergattung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSynonyme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtBirdBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtGerman.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtKuerzel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtKuerzelBatBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtKuerzelGattungArt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSysCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkwwSysCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBfNCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCodeEU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEUNomen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEuring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSystemCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtDeutsch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtWissenschaftlichUntergattung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynonyme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtBirdBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtGerman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtKuerzelBatBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtKuerzelGattungArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSysCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemwwSysCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBfNCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCodeEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEUNomen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSystemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkArtDeutsch)
        Me.LayoutMain.Controls.Add(Me.chkArtWissenschaftlich)
        Me.LayoutMain.Controls.Add(Me.chkArtWissenschaftlichUntergattung)
        Me.LayoutMain.Controls.Add(Me.chkAutor)
        Me.LayoutMain.Controls.Add(Me.chkSynonyme)
        Me.LayoutMain.Controls.Add(Me.chkArtBirdBase)
        Me.LayoutMain.Controls.Add(Me.chkArtGerman)
        Me.LayoutMain.Controls.Add(Me.chkArtKuerzel)
        Me.LayoutMain.Controls.Add(Me.chkArtKuerzelBatBase)
        Me.LayoutMain.Controls.Add(Me.chkArtKuerzelGattungArt)
        Me.LayoutMain.Controls.Add(Me.chkSysCode)
        Me.LayoutMain.Controls.Add(Me.chkwwSysCode)
        Me.LayoutMain.Controls.Add(Me.chkBfNCode)
        Me.LayoutMain.Controls.Add(Me.chkCodeEU)
        Me.LayoutMain.Controls.Add(Me.chkEUNomen)
        Me.LayoutMain.Controls.Add(Me.chkEuring)
        Me.LayoutMain.Controls.Add(Me.chkSystemCode)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkArtDeutsch
        '
        Me.chkArtDeutsch.AccessibleDescription = "Sucht in der Artenauswahl auch über Artbezeichnung Deutsch."
        Me.chkArtDeutsch.AccessibleName = "Artbezeichnung Deutsch"
        Me.chkArtDeutsch.Location = New System.Drawing.Point(12, 35)
        Me.chkArtDeutsch.Name = "chkArtDeutsch"
        Me.chkArtDeutsch.Properties.Caption = "Artbezeichnung Deutsch"
        Me.chkArtDeutsch.Size = New System.Drawing.Size(536, 20)
        Me.chkArtDeutsch.StyleController = Me.LayoutMain
        Me.chkArtDeutsch.TabIndex = 0
        '
        'chkArtWissenschaftlich
        '
        Me.chkArtWissenschaftlich.AccessibleDescription = "Sucht in der Artenauswahl auch über Artbezeichnung Wissenschaftlich."
        Me.chkArtWissenschaftlich.AccessibleName = "Artbezeichnung Wissenschaftlich"
        Me.chkArtWissenschaftlich.Location = New System.Drawing.Point(12, 59)
        Me.chkArtWissenschaftlich.Name = "chkArtWissenschaftlich"
        Me.chkArtWissenschaftlich.Properties.Caption = "Artbezeichnung Wissenschaftlich"
        Me.chkArtWissenschaftlich.Size = New System.Drawing.Size(536, 20)
        Me.chkArtWissenschaftlich.StyleController = Me.LayoutMain
        Me.chkArtWissenschaftlich.TabIndex = 1
        '
        'chkArtWissenschaftlichUntergattung
        '
        Me.chkArtWissenschaftlichUntergattung.AccessibleDescription = "Sucht in der Artenauswahl auch über Artbezeichnung Wissenschaftlich (mit Unterga" &
    "ttung)."
        Me.chkArtWissenschaftlichUntergattung.AccessibleName = "Artbezeichnung Wissenschaftlich (mit Untergattung)"
        Me.chkArtWissenschaftlichUntergattung.Location = New System.Drawing.Point(12, 83)
        Me.chkArtWissenschaftlichUntergattung.Name = "chkArtWissenschaftlichUntergattung"
        Me.chkArtWissenschaftlichUntergattung.Properties.Caption = "Artbezeichnung Wissenschaftlich (mit Untergattung)"
        Me.chkArtWissenschaftlichUntergattung.Size = New System.Drawing.Size(536, 20)
        Me.chkArtWissenschaftlichUntergattung.StyleController = Me.LayoutMain
        Me.chkArtWissenschaftlichUntergattung.TabIndex = 2
        '
        'chkAutor
        '
        Me.chkAutor.AccessibleDescription = "Sucht in der Artenauswahl auch über Autor."
        Me.chkAutor.AccessibleName = "Autor"
        Me.chkAutor.Location = New System.Drawing.Point(12, 107)
        Me.chkAutor.Name = "chkAutor"
        Me.chkAutor.Properties.Caption = "Autor"
        Me.chkAutor.Size = New System.Drawing.Size(536, 20)
        Me.chkAutor.StyleController = Me.LayoutMain
        Me.chkAutor.TabIndex = 3
        '
        'chkSynonyme
        '
        Me.chkSynonyme.AccessibleDescription = "Sucht in der Artenauswahl auch über Artbezeichnung (andere Schreibweise)."
        Me.chkSynonyme.AccessibleName = "Artbezeichnung (andere Schreibweise)"
        Me.chkSynonyme.Location = New System.Drawing.Point(12, 131)
        Me.chkSynonyme.Name = "chkSynonyme"
        Me.chkSynonyme.Properties.Caption = "Artbezeichnung (andere Schreibweise)"
        Me.chkSynonyme.Size = New System.Drawing.Size(536, 20)
        Me.chkSynonyme.StyleController = Me.LayoutMain
        Me.chkSynonyme.TabIndex = 4
        '
        'chkArtBirdBase
        '
        Me.chkArtBirdBase.AccessibleDescription = "Sucht in der Artenauswahl auch über Artbezeichnung (BirdBase)."
        Me.chkArtBirdBase.AccessibleName = "Artbezeichnung (BirdBase)"
        Me.chkArtBirdBase.Location = New System.Drawing.Point(12, 155)
        Me.chkArtBirdBase.Name = "chkArtBirdBase"
        Me.chkArtBirdBase.Properties.Caption = "Artbezeichnung (BirdBase)"
        Me.chkArtBirdBase.Size = New System.Drawing.Size(536, 20)
        Me.chkArtBirdBase.StyleController = Me.LayoutMain
        Me.chkArtBirdBase.TabIndex = 5
        '
        'chkArtGerman
        '
        Me.chkArtGerman.AccessibleDescription = "Sucht in der Artenauswahl auch über Artbezeichnung (German)."
        Me.chkArtGerman.AccessibleName = "Artbezeichnung (German)"
        Me.chkArtGerman.Location = New System.Drawing.Point(12, 179)
        Me.chkArtGerman.Name = "chkArtGerman"
        Me.chkArtGerman.Properties.Caption = "Artbezeichnung (German)"
        Me.chkArtGerman.Size = New System.Drawing.Size(536, 20)
        Me.chkArtGerman.StyleController = Me.LayoutMain
        Me.chkArtGerman.TabIndex = 6
        '
        'chkArtKuerzel
        '
        Me.chkArtKuerzel.AccessibleDescription = "Sucht in der Artenauswahl auch über Art-Kürzel."
        Me.chkArtKuerzel.AccessibleName = "Art-Kürzel"
        Me.chkArtKuerzel.Location = New System.Drawing.Point(12, 203)
        Me.chkArtKuerzel.Name = "chkArtKuerzel"
        Me.chkArtKuerzel.Properties.Caption = "Art-Kürzel"
        Me.chkArtKuerzel.Size = New System.Drawing.Size(536, 20)
        Me.chkArtKuerzel.StyleController = Me.LayoutMain
        Me.chkArtKuerzel.TabIndex = 7
        '
        'chkArtKuerzelBatBase
        '
        Me.chkArtKuerzelBatBase.AccessibleDescription = "Sucht in der Artenauswahl auch über Art-Kürzel (BatBase)."
        Me.chkArtKuerzelBatBase.AccessibleName = "Art-Kürzel (BatBase)"
        Me.chkArtKuerzelBatBase.Location = New System.Drawing.Point(12, 227)
        Me.chkArtKuerzelBatBase.Name = "chkArtKuerzelBatBase"
        Me.chkArtKuerzelBatBase.Properties.Caption = "Art-Kürzel (BatBase)"
        Me.chkArtKuerzelBatBase.Size = New System.Drawing.Size(536, 20)
        Me.chkArtKuerzelBatBase.StyleController = Me.LayoutMain
        Me.chkArtKuerzelBatBase.TabIndex = 8
        '
        'chkArtKuerzelGattungArt
        '
        Me.chkArtKuerzelGattungArt.AccessibleDescription = "Sucht in der Artenauswahl auch über Art-Kürzel für Gattung und Art (xxx xxx)."
        Me.chkArtKuerzelGattungArt.AccessibleName = "Art-Kürzel für Gattung und Art (xxx xxx)"
        Me.chkArtKuerzelGattungArt.Location = New System.Drawing.Point(12, 251)
        Me.chkArtKuerzelGattungArt.Name = "chkArtKuerzelGattungArt"
        Me.chkArtKuerzelGattungArt.Properties.Caption = "Art-Kürzel für Gattung und Art (xxx xxx)"
        Me.chkArtKuerzelGattungArt.Size = New System.Drawing.Size(536, 20)
        Me.chkArtKuerzelGattungArt.StyleController = Me.LayoutMain
        Me.chkArtKuerzelGattungArt.TabIndex = 9
        '
        'chkSysCode
        '
        Me.chkSysCode.AccessibleDescription = "Sucht in der Artenauswahl auch über SysCode."
        Me.chkSysCode.AccessibleName = "SysCode"
        Me.chkSysCode.Location = New System.Drawing.Point(12, 275)
        Me.chkSysCode.Name = "chkSysCode"
        Me.chkSysCode.Properties.Caption = "SysCode"
        Me.chkSysCode.Size = New System.Drawing.Size(536, 20)
        Me.chkSysCode.StyleController = Me.LayoutMain
        Me.chkSysCode.TabIndex = 10
        '
        'chkwwSysCode
        '
        Me.chkwwSysCode.AccessibleDescription = "Sucht in der Artenauswahl auch über SysCode (weltweit)."
        Me.chkwwSysCode.AccessibleName = "SysCode (weltweit)"
        Me.chkwwSysCode.Location = New System.Drawing.Point(12, 299)
        Me.chkwwSysCode.Name = "chkwwSysCode"
        Me.chkwwSysCode.Properties.Caption = "SysCode (weltweit)"
        Me.chkwwSysCode.Size = New System.Drawing.Size(536, 20)
        Me.chkwwSysCode.StyleController = Me.LayoutMain
        Me.chkwwSysCode.TabIndex = 11
        '
        'chkBfNCode
        '
        Me.chkBfNCode.AccessibleDescription = "Sucht in der Artenauswahl auch über BfN-Code."
        Me.chkBfNCode.AccessibleName = "BfN-Code"
        Me.chkBfNCode.Location = New System.Drawing.Point(12, 323)
        Me.chkBfNCode.Name = "chkBfNCode"
        Me.chkBfNCode.Properties.Caption = "BfN-Code"
        Me.chkBfNCode.Size = New System.Drawing.Size(536, 20)
        Me.chkBfNCode.StyleController = Me.LayoutMain
        Me.chkBfNCode.TabIndex = 12
        '
        'chkCodeEU
        '
        Me.chkCodeEU.AccessibleDescription = "Sucht in der Artenauswahl auch über Code_EU."
        Me.chkCodeEU.AccessibleName = "Code_EU"
        Me.chkCodeEU.Location = New System.Drawing.Point(12, 347)
        Me.chkCodeEU.Name = "chkCodeEU"
        Me.chkCodeEU.Properties.Caption = "Code_EU"
        Me.chkCodeEU.Size = New System.Drawing.Size(536, 20)
        Me.chkCodeEU.StyleController = Me.LayoutMain
        Me.chkCodeEU.TabIndex = 13
        '
        'chkEUNomen
        '
        Me.chkEUNomen.AccessibleDescription = "Sucht in der Artenauswahl auch über EU-Nomen."
        Me.chkEUNomen.AccessibleName = "EU-Nomen"
        Me.chkEUNomen.Location = New System.Drawing.Point(12, 371)
        Me.chkEUNomen.Name = "chkEUNomen"
        Me.chkEUNomen.Properties.Caption = "EU-Nomen"
        Me.chkEUNomen.Size = New System.Drawing.Size(536, 20)
        Me.chkEUNomen.StyleController = Me.LayoutMain
        Me.chkEUNomen.TabIndex = 14
        '
        'chkEuring
        '
        Me.chkEuring.AccessibleDescription = "Sucht in der Artenauswahl auch über Euring."
        Me.chkEuring.AccessibleName = "Euring"
        Me.chkEuring.Location = New System.Drawing.Point(12, 395)
        Me.chkEuring.Name = "chkEuring"
        Me.chkEuring.Properties.Caption = "Euring"
        Me.chkEuring.Size = New System.Drawing.Size(536, 20)
        Me.chkEuring.StyleController = Me.LayoutMain
        Me.chkEuring.TabIndex = 15
        '
        'chkSystemCode
        '
        Me.chkSystemCode.AccessibleDescription = "Sucht in der Artenauswahl auch über SystemCode."
        Me.chkSystemCode.AccessibleName = "SystemCode"
        Me.chkSystemCode.Location = New System.Drawing.Point(12, 419)
        Me.chkSystemCode.Name = "chkSystemCode"
        Me.chkSystemCode.Properties.Caption = "SystemCode"
        Me.chkSystemCode.Size = New System.Drawing.Size(536, 20)
        Me.chkSystemCode.StyleController = Me.LayoutMain
        Me.chkSystemCode.TabIndex = 16
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFelder, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpFelder
        '
        Me.grpFelder.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArtDeutsch, Me.itemArtWissenschaftlich, Me.itemArtWissenschaftlichUntergattung, Me.itemAutor, Me.itemSynonyme, Me.itemArtBirdBase, Me.itemArtGerman, Me.itemArtKuerzel, Me.itemArtKuerzelBatBase, Me.itemArtKuerzelGattungArt, Me.itemSysCode, Me.itemwwSysCode, Me.itemBfNCode, Me.itemCodeEU, Me.itemEUNomen, Me.itemEuring, Me.itemSystemCode})
        Me.grpFelder.Location = New System.Drawing.Point(0, 0)
        Me.grpFelder.Name = "grpFelder"
        Me.grpFelder.Size = New System.Drawing.Size(560, 431)
        Me.grpFelder.Text = "Suchfelder für die Artenauswahl"
        '
        'itemArtDeutsch
        '
        Me.itemArtDeutsch.Control = Me.chkArtDeutsch
        Me.itemArtDeutsch.Location = New System.Drawing.Point(0, 0)
        Me.itemArtDeutsch.Name = "itemArtDeutsch"
        Me.itemArtDeutsch.Size = New System.Drawing.Size(540, 24)
        Me.itemArtDeutsch.TextVisible = False
        '
        'itemArtWissenschaftlich
        '
        Me.itemArtWissenschaftlich.Control = Me.chkArtWissenschaftlich
        Me.itemArtWissenschaftlich.Location = New System.Drawing.Point(0, 24)
        Me.itemArtWissenschaftlich.Name = "itemArtWissenschaftlich"
        Me.itemArtWissenschaftlich.Size = New System.Drawing.Size(540, 24)
        Me.itemArtWissenschaftlich.TextVisible = False
        '
        'itemArtWissenschaftlichUntergattung
        '
        Me.itemArtWissenschaftlichUntergattung.Control = Me.chkArtWissenschaftlichUntergattung
        Me.itemArtWissenschaftlichUntergattung.Location = New System.Drawing.Point(0, 48)
        Me.itemArtWissenschaftlichUntergattung.Name = "itemArtWissenschaftlichUntergattung"
        Me.itemArtWissenschaftlichUntergattung.Size = New System.Drawing.Size(540, 24)
        Me.itemArtWissenschaftlichUntergattung.TextVisible = False
        '
        'itemAutor
        '
        Me.itemAutor.Control = Me.chkAutor
        Me.itemAutor.Location = New System.Drawing.Point(0, 72)
        Me.itemAutor.Name = "itemAutor"
        Me.itemAutor.Size = New System.Drawing.Size(540, 24)
        Me.itemAutor.TextVisible = False
        '
        'itemSynonyme
        '
        Me.itemSynonyme.Control = Me.chkSynonyme
        Me.itemSynonyme.Location = New System.Drawing.Point(0, 96)
        Me.itemSynonyme.Name = "itemSynonyme"
        Me.itemSynonyme.Size = New System.Drawing.Size(540, 24)
        Me.itemSynonyme.TextVisible = False
        '
        'itemArtBirdBase
        '
        Me.itemArtBirdBase.Control = Me.chkArtBirdBase
        Me.itemArtBirdBase.Location = New System.Drawing.Point(0, 120)
        Me.itemArtBirdBase.Name = "itemArtBirdBase"
        Me.itemArtBirdBase.Size = New System.Drawing.Size(540, 24)
        Me.itemArtBirdBase.TextVisible = False
        '
        'itemArtGerman
        '
        Me.itemArtGerman.Control = Me.chkArtGerman
        Me.itemArtGerman.Location = New System.Drawing.Point(0, 144)
        Me.itemArtGerman.Name = "itemArtGerman"
        Me.itemArtGerman.Size = New System.Drawing.Size(540, 24)
        Me.itemArtGerman.TextVisible = False
        '
        'itemArtKuerzel
        '
        Me.itemArtKuerzel.Control = Me.chkArtKuerzel
        Me.itemArtKuerzel.Location = New System.Drawing.Point(0, 168)
        Me.itemArtKuerzel.Name = "itemArtKuerzel"
        Me.itemArtKuerzel.Size = New System.Drawing.Size(540, 24)
        Me.itemArtKuerzel.TextVisible = False
        '
        'itemArtKuerzelBatBase
        '
        Me.itemArtKuerzelBatBase.Control = Me.chkArtKuerzelBatBase
        Me.itemArtKuerzelBatBase.Location = New System.Drawing.Point(0, 192)
        Me.itemArtKuerzelBatBase.Name = "itemArtKuerzelBatBase"
        Me.itemArtKuerzelBatBase.Size = New System.Drawing.Size(540, 24)
        Me.itemArtKuerzelBatBase.TextVisible = False
        '
        'itemArtKuerzelGattungArt
        '
        Me.itemArtKuerzelGattungArt.Control = Me.chkArtKuerzelGattungArt
        Me.itemArtKuerzelGattungArt.Location = New System.Drawing.Point(0, 216)
        Me.itemArtKuerzelGattungArt.Name = "itemArtKuerzelGattungArt"
        Me.itemArtKuerzelGattungArt.Size = New System.Drawing.Size(540, 24)
        Me.itemArtKuerzelGattungArt.TextVisible = False
        '
        'itemSysCode
        '
        Me.itemSysCode.Control = Me.chkSysCode
        Me.itemSysCode.Location = New System.Drawing.Point(0, 240)
        Me.itemSysCode.Name = "itemSysCode"
        Me.itemSysCode.Size = New System.Drawing.Size(540, 24)
        Me.itemSysCode.TextVisible = False
        '
        'itemwwSysCode
        '
        Me.itemwwSysCode.Control = Me.chkwwSysCode
        Me.itemwwSysCode.Location = New System.Drawing.Point(0, 264)
        Me.itemwwSysCode.Name = "itemwwSysCode"
        Me.itemwwSysCode.Size = New System.Drawing.Size(540, 24)
        Me.itemwwSysCode.TextVisible = False
        '
        'itemBfNCode
        '
        Me.itemBfNCode.Control = Me.chkBfNCode
        Me.itemBfNCode.Location = New System.Drawing.Point(0, 288)
        Me.itemBfNCode.Name = "itemBfNCode"
        Me.itemBfNCode.Size = New System.Drawing.Size(540, 24)
        Me.itemBfNCode.TextVisible = False
        '
        'itemCodeEU
        '
        Me.itemCodeEU.Control = Me.chkCodeEU
        Me.itemCodeEU.Location = New System.Drawing.Point(0, 312)
        Me.itemCodeEU.Name = "itemCodeEU"
        Me.itemCodeEU.Size = New System.Drawing.Size(540, 24)
        Me.itemCodeEU.TextVisible = False
        '
        'itemEUNomen
        '
        Me.itemEUNomen.Control = Me.chkEUNomen
        Me.itemEUNomen.Location = New System.Drawing.Point(0, 336)
        Me.itemEUNomen.Name = "itemEUNomen"
        Me.itemEUNomen.Size = New System.Drawing.Size(540, 24)
        Me.itemEUNomen.TextVisible = False
        '
        'itemEuring
        '
        Me.itemEuring.Control = Me.chkEuring
        Me.itemEuring.Location = New System.Drawing.Point(0, 360)
        Me.itemEuring.Name = "itemEuring"
        Me.itemEuring.Size = New System.Drawing.Size(540, 24)
        Me.itemEuring.TextVisible = False
        '
        'itemSystemCode
        '
        Me.itemSystemCode.Control = Me.chkSystemCode
        Me.itemSystemCode.Location = New System.Drawing.Point(0, 384)
        Me.itemSystemCode.Name = "itemSystemCode"
        Me.itemSystemCode.Size = New System.Drawing.Size(540, 24)
        Me.itemSystemCode.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 431)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlSearchFieldsArten
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlSearchFieldsArten"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkArtDeutsch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArtWissenschaftlich.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArtWissenschaftlichUntergattung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSynonyme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArtBirdBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArtGerman.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArtKuerzel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArtKuerzelBatBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArtKuerzelGattungArt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSysCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkwwSysCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBfNCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCodeEU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEUNomen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEuring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSystemCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtDeutsch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtWissenschaftlichUntergattung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSynonyme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtBirdBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtGerman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtKuerzelBatBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtKuerzelGattungArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSysCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemwwSysCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBfNCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCodeEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEUNomen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSystemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkArtDeutsch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkArtWissenschaftlich As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkArtWissenschaftlichUntergattung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAutor As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSynonyme As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkArtBirdBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkArtGerman As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkArtKuerzel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkArtKuerzelBatBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkArtKuerzelGattungArt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSysCode As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkwwSysCode As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBfNCode As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCodeEU As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEUNomen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEuring As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSystemCode As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArtDeutsch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtWissenschaftlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtWissenschaftlichUntergattung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynonyme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtBirdBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtGerman As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtKuerzel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtKuerzelBatBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtKuerzelGattungArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSysCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemwwSysCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBfNCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCodeEU As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEUNomen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEuring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSystemCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
