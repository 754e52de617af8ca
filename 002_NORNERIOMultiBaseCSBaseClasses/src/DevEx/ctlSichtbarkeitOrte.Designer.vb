Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSichtbarkeitOrte
    Inherits ctlOptionsseite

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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        chkBetreuer = New DevExpress.XtraEditors.CheckEdit()
        chkEigentuemer = New DevExpress.XtraEditors.CheckEdit()
        chkPaechter = New DevExpress.XtraEditors.CheckEdit()
        chkLandschaftstyp = New DevExpress.XtraEditors.CheckEdit()
        chkNaturraum = New DevExpress.XtraEditors.CheckEdit()
        chkGewaesser = New DevExpress.XtraEditors.CheckEdit()
        chkGewaessertyp = New DevExpress.XtraEditors.CheckEdit()
        chkEinzugsgebiet = New DevExpress.XtraEditors.CheckEdit()
        chkKastentyp = New DevExpress.XtraEditors.CheckEdit()
        chkKastennummer = New DevExpress.XtraEditors.CheckEdit()
        chkOrtsstatus = New DevExpress.XtraEditors.CheckEdit()
        chkGueltigkeit = New DevExpress.XtraEditors.CheckEdit()
        chkBiberrevierdetail = New DevExpress.XtraEditors.CheckEdit()
        chkSchutzwuerdigkeit = New DevExpress.XtraEditors.CheckEdit()
        chkSyncronisation = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBetreuer = New DevExpress.XtraLayout.LayoutControlItem()
        itemEigentuemer = New DevExpress.XtraLayout.LayoutControlItem()
        itemPaechter = New DevExpress.XtraLayout.LayoutControlItem()
        itemLandschaftstyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemNaturraum = New DevExpress.XtraLayout.LayoutControlItem()
        itemGewaesser = New DevExpress.XtraLayout.LayoutControlItem()
        itemGewaessertyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemEinzugsgebiet = New DevExpress.XtraLayout.LayoutControlItem()
        itemKastentyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemKastennummer = New DevExpress.XtraLayout.LayoutControlItem()
        itemOrtsstatus = New DevExpress.XtraLayout.LayoutControlItem()
        itemGueltigkeit = New DevExpress.XtraLayout.LayoutControlItem()
        itemBiberrevierdetail = New DevExpress.XtraLayout.LayoutControlItem()
        itemSchutzwuerdigkeit = New DevExpress.XtraLayout.LayoutControlItem()
        itemSyncronisation = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkBetreuer.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkEigentuemer.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPaechter.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkLandschaftstyp.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkNaturraum.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkGewaesser.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkGewaessertyp.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkEinzugsgebiet.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkKastentyp.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkKastennummer.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOrtsstatus.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkGueltigkeit.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkBiberrevierdetail.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkSchutzwuerdigkeit.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkSyncronisation.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpFelder, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBetreuer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEigentuemer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPaechter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLandschaftstyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemNaturraum, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGewaesser, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGewaessertyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEinzugsgebiet, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKastentyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKastennummer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOrtsstatus, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGueltigkeit, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBiberrevierdetail, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSchutzwuerdigkeit, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSyncronisation, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(chkBetreuer)
        LayoutMain.Controls.Add(chkEigentuemer)
        LayoutMain.Controls.Add(chkPaechter)
        LayoutMain.Controls.Add(chkLandschaftstyp)
        LayoutMain.Controls.Add(chkNaturraum)
        LayoutMain.Controls.Add(chkGewaesser)
        LayoutMain.Controls.Add(chkGewaessertyp)
        LayoutMain.Controls.Add(chkEinzugsgebiet)
        LayoutMain.Controls.Add(chkKastentyp)
        LayoutMain.Controls.Add(chkKastennummer)
        LayoutMain.Controls.Add(chkOrtsstatus)
        LayoutMain.Controls.Add(chkGueltigkeit)
        LayoutMain.Controls.Add(chkBiberrevierdetail)
        LayoutMain.Controls.Add(chkSchutzwuerdigkeit)
        LayoutMain.Controls.Add(chkSyncronisation)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(560, 420)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' chkBetreuer
        ' 
        chkBetreuer.AccessibleDescription = "Zeigt das Feld Betreuer beim Bearbeiten von Orten."
        chkBetreuer.AccessibleName = "Betreuer"
        chkBetreuer.Location = New Point(12, 35)
        chkBetreuer.Name = "chkBetreuer"
        chkBetreuer.Properties.Caption = "&Betreuer"
        chkBetreuer.Size = New Size(536, 20)
        chkBetreuer.StyleController = LayoutMain
        chkBetreuer.TabIndex = 0
        ' 
        ' chkEigentuemer
        ' 
        chkEigentuemer.AccessibleDescription = "Zeigt das Feld Eigentümer beim Bearbeiten von Orten."
        chkEigentuemer.AccessibleName = "Eigentümer"
        chkEigentuemer.Location = New Point(12, 59)
        chkEigentuemer.Name = "chkEigentuemer"
        chkEigentuemer.Properties.Caption = "&Eigentümer"
        chkEigentuemer.Size = New Size(536, 20)
        chkEigentuemer.StyleController = LayoutMain
        chkEigentuemer.TabIndex = 1
        ' 
        ' chkPaechter
        ' 
        chkPaechter.AccessibleDescription = "Zeigt das Feld Pächter beim Bearbeiten von Orten."
        chkPaechter.AccessibleName = "Pächter"
        chkPaechter.Location = New Point(12, 83)
        chkPaechter.Name = "chkPaechter"
        chkPaechter.Properties.Caption = "&Pächter"
        chkPaechter.Size = New Size(536, 20)
        chkPaechter.StyleController = LayoutMain
        chkPaechter.TabIndex = 2
        ' 
        ' chkLandschaftstyp
        ' 
        chkLandschaftstyp.AccessibleDescription = "Zeigt das Feld Landschaftstyp beim Bearbeiten von Orten."
        chkLandschaftstyp.AccessibleName = "Landschaftstyp"
        chkLandschaftstyp.Location = New Point(12, 107)
        chkLandschaftstyp.Name = "chkLandschaftstyp"
        chkLandschaftstyp.Properties.Caption = "&Landschaftstyp"
        chkLandschaftstyp.Size = New Size(536, 20)
        chkLandschaftstyp.StyleController = LayoutMain
        chkLandschaftstyp.TabIndex = 3
        ' 
        ' chkNaturraum
        ' 
        chkNaturraum.AccessibleDescription = "Zeigt das Feld Naturraum beim Bearbeiten von Orten."
        chkNaturraum.AccessibleName = "Naturraum"
        chkNaturraum.Location = New Point(12, 131)
        chkNaturraum.Name = "chkNaturraum"
        chkNaturraum.Properties.Caption = "&Naturraum"
        chkNaturraum.Size = New Size(536, 20)
        chkNaturraum.StyleController = LayoutMain
        chkNaturraum.TabIndex = 4
        ' 
        ' chkGewaesser
        ' 
        chkGewaesser.AccessibleDescription = "Zeigt das Feld Gewässer beim Bearbeiten von Orten."
        chkGewaesser.AccessibleName = "Gewässer"
        chkGewaesser.Location = New Point(12, 155)
        chkGewaesser.Name = "chkGewaesser"
        chkGewaesser.Properties.Caption = "&Gewässer"
        chkGewaesser.Size = New Size(536, 20)
        chkGewaesser.StyleController = LayoutMain
        chkGewaesser.TabIndex = 5
        ' 
        ' chkGewaessertyp
        ' 
        chkGewaessertyp.AccessibleDescription = "Zeigt das Feld Gewässertyp beim Bearbeiten von Orten."
        chkGewaessertyp.AccessibleName = "Gewässertyp"
        chkGewaessertyp.Location = New Point(12, 179)
        chkGewaessertyp.Name = "chkGewaessertyp"
        chkGewaessertyp.Properties.Caption = "Gewässert&yp"
        chkGewaessertyp.Size = New Size(536, 20)
        chkGewaessertyp.StyleController = LayoutMain
        chkGewaessertyp.TabIndex = 6
        ' 
        ' chkEinzugsgebiet
        ' 
        chkEinzugsgebiet.AccessibleDescription = "Zeigt das Feld Einzugsgebiet beim Bearbeiten von Orten."
        chkEinzugsgebiet.AccessibleName = "Einzugsgebiet"
        chkEinzugsgebiet.Location = New Point(12, 203)
        chkEinzugsgebiet.Name = "chkEinzugsgebiet"
        chkEinzugsgebiet.Properties.Caption = "Ein&zugsgebiet"
        chkEinzugsgebiet.Size = New Size(536, 20)
        chkEinzugsgebiet.StyleController = LayoutMain
        chkEinzugsgebiet.TabIndex = 7
        ' 
        ' chkKastentyp
        ' 
        chkKastentyp.AccessibleDescription = "Zeigt das Feld Kastentyp beim Bearbeiten von Orten."
        chkKastentyp.AccessibleName = "Kastentyp"
        chkKastentyp.Location = New Point(12, 227)
        chkKastentyp.Name = "chkKastentyp"
        chkKastentyp.Properties.Caption = "&Kastentyp"
        chkKastentyp.Size = New Size(536, 20)
        chkKastentyp.StyleController = LayoutMain
        chkKastentyp.TabIndex = 8
        ' 
        ' chkKastennummer
        ' 
        chkKastennummer.AccessibleDescription = "Zeigt das Feld Kastennummer beim Bearbeiten von Orten."
        chkKastennummer.AccessibleName = "Kastennummer"
        chkKastennummer.Location = New Point(12, 251)
        chkKastennummer.Name = "chkKastennummer"
        chkKastennummer.Properties.Caption = "Kastennu&mmer"
        chkKastennummer.Size = New Size(536, 20)
        chkKastennummer.StyleController = LayoutMain
        chkKastennummer.TabIndex = 9
        ' 
        ' chkOrtsstatus
        ' 
        chkOrtsstatus.AccessibleDescription = "Zeigt das Feld Ortsstatus beim Bearbeiten von Orten."
        chkOrtsstatus.AccessibleName = "Ortsstatus"
        chkOrtsstatus.Location = New Point(12, 275)
        chkOrtsstatus.Name = "chkOrtsstatus"
        chkOrtsstatus.Properties.Caption = "&Ortsstatus"
        chkOrtsstatus.Size = New Size(536, 20)
        chkOrtsstatus.StyleController = LayoutMain
        chkOrtsstatus.TabIndex = 10
        ' 
        ' chkGueltigkeit
        ' 
        chkGueltigkeit.AccessibleDescription = "Zeigt das Feld Gültigkeit beim Bearbeiten von Orten."
        chkGueltigkeit.AccessibleName = "Gültigkeit"
        chkGueltigkeit.Location = New Point(12, 299)
        chkGueltigkeit.Name = "chkGueltigkeit"
        chkGueltigkeit.Properties.Caption = "Gültigkei&t"
        chkGueltigkeit.Size = New Size(536, 20)
        chkGueltigkeit.StyleController = LayoutMain
        chkGueltigkeit.TabIndex = 11
        ' 
        ' chkBiberrevierdetail
        ' 
        chkBiberrevierdetail.AccessibleDescription = "Zeigt das Feld Biberrevierdetail beim Bearbeiten von Orten."
        chkBiberrevierdetail.AccessibleName = "Biberrevierdetail"
        chkBiberrevierdetail.Location = New Point(12, 323)
        chkBiberrevierdetail.Name = "chkBiberrevierdetail"
        chkBiberrevierdetail.Properties.Caption = "B&iberrevierdetail"
        chkBiberrevierdetail.Size = New Size(536, 20)
        chkBiberrevierdetail.StyleController = LayoutMain
        chkBiberrevierdetail.TabIndex = 12
        ' 
        ' chkSchutzwuerdigkeit
        ' 
        chkSchutzwuerdigkeit.AccessibleDescription = "Zeigt das Feld Schutzwürdigkeit beim Bearbeiten von Orten."
        chkSchutzwuerdigkeit.AccessibleName = "Schutzwürdigkeit"
        chkSchutzwuerdigkeit.Location = New Point(12, 347)
        chkSchutzwuerdigkeit.Name = "chkSchutzwuerdigkeit"
        chkSchutzwuerdigkeit.Properties.Caption = "&Schutzwürdigkeit"
        chkSchutzwuerdigkeit.Size = New Size(536, 20)
        chkSchutzwuerdigkeit.StyleController = LayoutMain
        chkSchutzwuerdigkeit.TabIndex = 13
        ' 
        ' chkSyncronisation
        ' 
        chkSyncronisation.AccessibleDescription = "Zeigt das Feld Synchronisation beim Bearbeiten von Orten."
        chkSyncronisation.AccessibleName = "Synchronisation"
        chkSyncronisation.Location = New Point(12, 371)
        chkSyncronisation.Name = "chkSyncronisation"
        chkSyncronisation.Properties.Caption = "Sync&hronisation"
        chkSyncronisation.Size = New Size(536, 20)
        chkSyncronisation.StyleController = LayoutMain
        chkSyncronisation.TabIndex = 14
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpFelder, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(560, 420)
        Root.TextVisible = False
        ' 
        ' grpFelder
        ' 
        grpFelder.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBetreuer, itemEigentuemer, itemPaechter, itemLandschaftstyp, itemNaturraum, itemGewaesser, itemGewaessertyp, itemEinzugsgebiet, itemKastentyp, itemKastennummer, itemOrtsstatus, itemGueltigkeit, itemBiberrevierdetail, itemSchutzwuerdigkeit, itemSyncronisation})
        grpFelder.Location = New Point(0, 0)
        grpFelder.Name = "grpFelder"
        grpFelder.Size = New Size(560, 383)
        grpFelder.Text = "Sichtbarkeit von Eingabefeldern beim Bearbeiten von Orten"
        ' 
        ' itemBetreuer
        ' 
        itemBetreuer.Control = chkBetreuer
        itemBetreuer.Location = New Point(0, 0)
        itemBetreuer.Name = "itemBetreuer"
        itemBetreuer.Size = New Size(540, 24)
        itemBetreuer.TextVisible = False
        ' 
        ' itemEigentuemer
        ' 
        itemEigentuemer.Control = chkEigentuemer
        itemEigentuemer.Location = New Point(0, 24)
        itemEigentuemer.Name = "itemEigentuemer"
        itemEigentuemer.Size = New Size(540, 24)
        itemEigentuemer.TextVisible = False
        ' 
        ' itemPaechter
        ' 
        itemPaechter.Control = chkPaechter
        itemPaechter.Location = New Point(0, 48)
        itemPaechter.Name = "itemPaechter"
        itemPaechter.Size = New Size(540, 24)
        itemPaechter.TextVisible = False
        ' 
        ' itemLandschaftstyp
        ' 
        itemLandschaftstyp.Control = chkLandschaftstyp
        itemLandschaftstyp.Location = New Point(0, 72)
        itemLandschaftstyp.Name = "itemLandschaftstyp"
        itemLandschaftstyp.Size = New Size(540, 24)
        itemLandschaftstyp.TextVisible = False
        ' 
        ' itemNaturraum
        ' 
        itemNaturraum.Control = chkNaturraum
        itemNaturraum.Location = New Point(0, 96)
        itemNaturraum.Name = "itemNaturraum"
        itemNaturraum.Size = New Size(540, 24)
        itemNaturraum.TextVisible = False
        ' 
        ' itemGewaesser
        ' 
        itemGewaesser.Control = chkGewaesser
        itemGewaesser.Location = New Point(0, 120)
        itemGewaesser.Name = "itemGewaesser"
        itemGewaesser.Size = New Size(540, 24)
        itemGewaesser.TextVisible = False
        ' 
        ' itemGewaessertyp
        ' 
        itemGewaessertyp.Control = chkGewaessertyp
        itemGewaessertyp.Location = New Point(0, 144)
        itemGewaessertyp.Name = "itemGewaessertyp"
        itemGewaessertyp.Size = New Size(540, 24)
        itemGewaessertyp.TextVisible = False
        ' 
        ' itemEinzugsgebiet
        ' 
        itemEinzugsgebiet.Control = chkEinzugsgebiet
        itemEinzugsgebiet.Location = New Point(0, 168)
        itemEinzugsgebiet.Name = "itemEinzugsgebiet"
        itemEinzugsgebiet.Size = New Size(540, 24)
        itemEinzugsgebiet.TextVisible = False
        ' 
        ' itemKastentyp
        ' 
        itemKastentyp.Control = chkKastentyp
        itemKastentyp.Location = New Point(0, 192)
        itemKastentyp.Name = "itemKastentyp"
        itemKastentyp.Size = New Size(540, 24)
        itemKastentyp.TextVisible = False
        ' 
        ' itemKastennummer
        ' 
        itemKastennummer.Control = chkKastennummer
        itemKastennummer.Location = New Point(0, 216)
        itemKastennummer.Name = "itemKastennummer"
        itemKastennummer.Size = New Size(540, 24)
        itemKastennummer.TextVisible = False
        ' 
        ' itemOrtsstatus
        ' 
        itemOrtsstatus.Control = chkOrtsstatus
        itemOrtsstatus.Location = New Point(0, 240)
        itemOrtsstatus.Name = "itemOrtsstatus"
        itemOrtsstatus.Size = New Size(540, 24)
        itemOrtsstatus.TextVisible = False
        ' 
        ' itemGueltigkeit
        ' 
        itemGueltigkeit.Control = chkGueltigkeit
        itemGueltigkeit.Location = New Point(0, 264)
        itemGueltigkeit.Name = "itemGueltigkeit"
        itemGueltigkeit.Size = New Size(540, 24)
        itemGueltigkeit.TextVisible = False
        ' 
        ' itemBiberrevierdetail
        ' 
        itemBiberrevierdetail.Control = chkBiberrevierdetail
        itemBiberrevierdetail.Location = New Point(0, 288)
        itemBiberrevierdetail.Name = "itemBiberrevierdetail"
        itemBiberrevierdetail.Size = New Size(540, 24)
        itemBiberrevierdetail.TextVisible = False
        ' 
        ' itemSchutzwuerdigkeit
        ' 
        itemSchutzwuerdigkeit.Control = chkSchutzwuerdigkeit
        itemSchutzwuerdigkeit.Location = New Point(0, 312)
        itemSchutzwuerdigkeit.Name = "itemSchutzwuerdigkeit"
        itemSchutzwuerdigkeit.Size = New Size(540, 24)
        itemSchutzwuerdigkeit.TextVisible = False
        ' 
        ' itemSyncronisation
        ' 
        itemSyncronisation.Control = chkSyncronisation
        itemSyncronisation.Location = New Point(0, 336)
        itemSyncronisation.Name = "itemSyncronisation"
        itemSyncronisation.Size = New Size(540, 24)
        itemSyncronisation.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 383)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(560, 37)
        ' 
        ' ctlSichtbarkeitOrte
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "ctlSichtbarkeitOrte"
        Size = New Size(560, 420)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(chkBetreuer.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkEigentuemer.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkPaechter.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkLandschaftstyp.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkNaturraum.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkGewaesser.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkGewaessertyp.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkEinzugsgebiet.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkKastentyp.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkKastennummer.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkOrtsstatus.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkGueltigkeit.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkBiberrevierdetail.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkSchutzwuerdigkeit.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkSyncronisation.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpFelder, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBetreuer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEigentuemer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPaechter, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLandschaftstyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemNaturraum, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGewaesser, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGewaessertyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEinzugsgebiet, ComponentModel.ISupportInitialize).EndInit()
        CType(itemKastentyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemKastennummer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOrtsstatus, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGueltigkeit, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBiberrevierdetail, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSchutzwuerdigkeit, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSyncronisation, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkBetreuer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEigentuemer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPaechter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLandschaftstyp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNaturraum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGewaesser As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGewaessertyp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEinzugsgebiet As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkKastentyp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkKastennummer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrtsstatus As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGueltigkeit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBiberrevierdetail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSchutzwuerdigkeit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSyncronisation As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBetreuer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEigentuemer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPaechter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLandschaftstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNaturraum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGewaesser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGewaessertyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinzugsgebiet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKastentyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKastennummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsstatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGueltigkeit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiberrevierdetail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSchutzwuerdigkeit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSyncronisation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
