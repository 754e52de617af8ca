Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtData
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtSysCode = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSysCodeWeltweit = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtEuring = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtCodeEU = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtEUNomen = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtBFN_Code = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRefID = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtGerman = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtEnglish = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtFrench = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtSpanish = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtBirdBase = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtBirdBaseKuerzel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSysCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSysCodeWeltweit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEuring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCodeEU = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEUNomen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBFN_Code = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRefID = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtGerman = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtEnglish = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtFrench = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtSpanish = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtBirdBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtBirdBaseKuerzel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceUnten = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSysCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSysCodeWeltweit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCodeEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEUNomen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBFN_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRefID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtGerman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtEnglish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtFrench, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtSpanish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtBirdBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtBirdBaseKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceUnten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtSysCode)
        Me.LayoutMain.Controls.Add(Me.txtSysCodeWeltweit)
        Me.LayoutMain.Controls.Add(Me.txtEuring)
        Me.LayoutMain.Controls.Add(Me.txtCodeEU)
        Me.LayoutMain.Controls.Add(Me.txtEUNomen)
        Me.LayoutMain.Controls.Add(Me.txtBFN_Code)
        Me.LayoutMain.Controls.Add(Me.txtRefID)
        Me.LayoutMain.Controls.Add(Me.txtArtGerman)
        Me.LayoutMain.Controls.Add(Me.txtArtEnglish)
        Me.LayoutMain.Controls.Add(Me.txtArtFrench)
        Me.LayoutMain.Controls.Add(Me.txtArtSpanish)
        Me.LayoutMain.Controls.Add(Me.txtArtBirdBase)
        Me.LayoutMain.Controls.Add(Me.txtArtBirdBaseKuerzel)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(622, 390)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtSysCode
        '
        Me.txtSysCode.AccessibleDescription = "Systematischer Code der Art."
        Me.txtSysCode.AccessibleName = "SysCode"
        Me.txtSysCode.Location = New System.Drawing.Point(185, 30)
        Me.txtSysCode.MaxLength = 255
        Me.txtSysCode.Name = "txtSysCode"
        Me.txtSysCode.SelectOnFocus = True
        Me.txtSysCode.Size = New System.Drawing.Size(405, 22)
        Me.txtSysCode.TabIndex = 0
        '
        'txtSysCodeWeltweit
        '
        Me.txtSysCodeWeltweit.AccessibleDescription = "Weltweiter systematischer Code der Art."
        Me.txtSysCodeWeltweit.AccessibleName = "SysCode (Weltweit)"
        Me.txtSysCodeWeltweit.Location = New System.Drawing.Point(185, 56)
        Me.txtSysCodeWeltweit.MaxLength = 255
        Me.txtSysCodeWeltweit.Name = "txtSysCodeWeltweit"
        Me.txtSysCodeWeltweit.SelectOnFocus = True
        Me.txtSysCodeWeltweit.Size = New System.Drawing.Size(405, 22)
        Me.txtSysCodeWeltweit.TabIndex = 1
        '
        'txtEuring
        '
        Me.txtEuring.AccessibleDescription = "Euring-Code der Art."
        Me.txtEuring.AccessibleName = "Euring"
        Me.txtEuring.Location = New System.Drawing.Point(185, 82)
        Me.txtEuring.MaxLength = 255
        Me.txtEuring.Name = "txtEuring"
        Me.txtEuring.SelectOnFocus = True
        Me.txtEuring.Size = New System.Drawing.Size(405, 22)
        Me.txtEuring.TabIndex = 2
        '
        'txtCodeEU
        '
        Me.txtCodeEU.AccessibleDescription = "Code der Art in der EU-Systematik."
        Me.txtCodeEU.AccessibleName = "Code EU"
        Me.txtCodeEU.Location = New System.Drawing.Point(185, 108)
        Me.txtCodeEU.MaxLength = 255
        Me.txtCodeEU.Name = "txtCodeEU"
        Me.txtCodeEU.SelectOnFocus = True
        Me.txtCodeEU.Size = New System.Drawing.Size(405, 22)
        Me.txtCodeEU.TabIndex = 3
        '
        'txtEUNomen
        '
        Me.txtEUNomen.AccessibleDescription = "Kennung der Art bei EU-Nomen; die Schaltflaeche holt sie ueber den Dienst."
        Me.txtEUNomen.AccessibleName = "EU-Nomen"
        Me.txtEUNomen.ButtonToolTip = "Kennung bei EU-Nomen holen"
        Me.txtEUNomen.Location = New System.Drawing.Point(185, 134)
        Me.txtEUNomen.MaxLength = 255
        Me.txtEUNomen.Name = "txtEUNomen"
        Me.txtEUNomen.SelectOnFocus = True
        Me.txtEUNomen.Size = New System.Drawing.Size(405, 22)
        Me.txtEUNomen.TabIndex = 4
        '
        'txtBFN_Code
        '
        Me.txtBFN_Code.AccessibleDescription = "Code der Art beim Bundesamt fuer Naturschutz."
        Me.txtBFN_Code.AccessibleName = "BfN-Code"
        Me.txtBFN_Code.Location = New System.Drawing.Point(185, 160)
        Me.txtBFN_Code.MaxLength = 255
        Me.txtBFN_Code.Name = "txtBFN_Code"
        Me.txtBFN_Code.SelectOnFocus = True
        Me.txtBFN_Code.Size = New System.Drawing.Size(405, 22)
        Me.txtBFN_Code.TabIndex = 5
        '
        'txtRefID
        '
        Me.txtRefID.AccessibleDescription = "Kennung der Art in der Referenzliste."
        Me.txtRefID.AccessibleName = "Ref-ID"
        Me.txtRefID.Location = New System.Drawing.Point(185, 186)
        Me.txtRefID.MaxLength = 32767
        Me.txtRefID.Name = "txtRefID"
        Me.txtRefID.SelectOnFocus = True
        Me.txtRefID.Size = New System.Drawing.Size(405, 22)
        Me.txtRefID.TabIndex = 6
        '
        'txtArtGerman
        '
        Me.txtArtGerman.AccessibleDescription = "Deutscher Name der Art."
        Me.txtArtGerman.AccessibleName = "Art (German)"
        Me.txtArtGerman.Location = New System.Drawing.Point(185, 212)
        Me.txtArtGerman.MaxLength = 255
        Me.txtArtGerman.Name = "txtArtGerman"
        Me.txtArtGerman.SelectOnFocus = True
        Me.txtArtGerman.Size = New System.Drawing.Size(405, 22)
        Me.txtArtGerman.TabIndex = 7
        '
        'txtArtEnglish
        '
        Me.txtArtEnglish.AccessibleDescription = "Englischer Name der Art."
        Me.txtArtEnglish.AccessibleName = "Art (English)"
        Me.txtArtEnglish.Location = New System.Drawing.Point(185, 238)
        Me.txtArtEnglish.MaxLength = 255
        Me.txtArtEnglish.Name = "txtArtEnglish"
        Me.txtArtEnglish.SelectOnFocus = True
        Me.txtArtEnglish.Size = New System.Drawing.Size(405, 22)
        Me.txtArtEnglish.TabIndex = 8
        '
        'txtArtFrench
        '
        Me.txtArtFrench.AccessibleDescription = "Franzoesischer Name der Art."
        Me.txtArtFrench.AccessibleName = "Art (French)"
        Me.txtArtFrench.Location = New System.Drawing.Point(185, 264)
        Me.txtArtFrench.MaxLength = 255
        Me.txtArtFrench.Name = "txtArtFrench"
        Me.txtArtFrench.SelectOnFocus = True
        Me.txtArtFrench.Size = New System.Drawing.Size(405, 22)
        Me.txtArtFrench.TabIndex = 9
        '
        'txtArtSpanish
        '
        Me.txtArtSpanish.AccessibleDescription = "Spanischer Name der Art."
        Me.txtArtSpanish.AccessibleName = "Art (Spanish)"
        Me.txtArtSpanish.Location = New System.Drawing.Point(185, 290)
        Me.txtArtSpanish.MaxLength = 255
        Me.txtArtSpanish.Name = "txtArtSpanish"
        Me.txtArtSpanish.SelectOnFocus = True
        Me.txtArtSpanish.Size = New System.Drawing.Size(405, 22)
        Me.txtArtSpanish.TabIndex = 10
        '
        'txtArtBirdBase
        '
        Me.txtArtBirdBase.AccessibleDescription = "Name der Art in BirdBase."
        Me.txtArtBirdBase.AccessibleName = "Art (BirdBase)"
        Me.txtArtBirdBase.Location = New System.Drawing.Point(185, 316)
        Me.txtArtBirdBase.MaxLength = 255
        Me.txtArtBirdBase.Name = "txtArtBirdBase"
        Me.txtArtBirdBase.SelectOnFocus = True
        Me.txtArtBirdBase.Size = New System.Drawing.Size(405, 22)
        Me.txtArtBirdBase.TabIndex = 11
        '
        'txtArtBirdBaseKuerzel
        '
        Me.txtArtBirdBaseKuerzel.AccessibleDescription = "Kuerzel der Art in BirdBase."
        Me.txtArtBirdBaseKuerzel.AccessibleName = "Art Kürzel (BirdBase)"
        Me.txtArtBirdBaseKuerzel.Location = New System.Drawing.Point(185, 342)
        Me.txtArtBirdBaseKuerzel.MaxLength = 10
        Me.txtArtBirdBaseKuerzel.Name = "txtArtBirdBaseKuerzel"
        Me.txtArtBirdBaseKuerzel.SelectOnFocus = True
        Me.txtArtBirdBaseKuerzel.Size = New System.Drawing.Size(405, 22)
        Me.txtArtBirdBaseKuerzel.TabIndex = 12
        '
        'itemSysCode
        '
        Me.itemSysCode.Control = Me.txtSysCode
        Me.itemSysCode.Location = New System.Drawing.Point(0, 0)
        Me.itemSysCode.Name = "itemSysCode"
        Me.itemSysCode.Size = New System.Drawing.Size(602, 26)
        Me.itemSysCode.Text = "&SysCode"
        '
        'itemSysCodeWeltweit
        '
        Me.itemSysCodeWeltweit.Control = Me.txtSysCodeWeltweit
        Me.itemSysCodeWeltweit.Location = New System.Drawing.Point(0, 26)
        Me.itemSysCodeWeltweit.Name = "itemSysCodeWeltweit"
        Me.itemSysCodeWeltweit.Size = New System.Drawing.Size(602, 26)
        Me.itemSysCodeWeltweit.Text = "SysCode (&Weltweit)"
        '
        'itemEuring
        '
        Me.itemEuring.Control = Me.txtEuring
        Me.itemEuring.Location = New System.Drawing.Point(0, 52)
        Me.itemEuring.Name = "itemEuring"
        Me.itemEuring.Size = New System.Drawing.Size(602, 26)
        Me.itemEuring.Text = "&Euring"
        '
        'itemCodeEU
        '
        Me.itemCodeEU.Control = Me.txtCodeEU
        Me.itemCodeEU.Location = New System.Drawing.Point(0, 78)
        Me.itemCodeEU.Name = "itemCodeEU"
        Me.itemCodeEU.Size = New System.Drawing.Size(602, 26)
        Me.itemCodeEU.Text = "&Code EU"
        '
        'itemEUNomen
        '
        Me.itemEUNomen.Control = Me.txtEUNomen
        Me.itemEUNomen.Location = New System.Drawing.Point(0, 104)
        Me.itemEUNomen.Name = "itemEUNomen"
        Me.itemEUNomen.Size = New System.Drawing.Size(602, 26)
        Me.itemEUNomen.Text = "EU-&Nomen"
        '
        'itemBFN_Code
        '
        Me.itemBFN_Code.Control = Me.txtBFN_Code
        Me.itemBFN_Code.Location = New System.Drawing.Point(0, 130)
        Me.itemBFN_Code.Name = "itemBFN_Code"
        Me.itemBFN_Code.Size = New System.Drawing.Size(602, 26)
        Me.itemBFN_Code.Text = "&BfN-Code"
        '
        'itemRefID
        '
        Me.itemRefID.Control = Me.txtRefID
        Me.itemRefID.Location = New System.Drawing.Point(0, 156)
        Me.itemRefID.Name = "itemRefID"
        Me.itemRefID.Size = New System.Drawing.Size(602, 26)
        Me.itemRefID.Text = "&Ref-ID"
        '
        'itemArtGerman
        '
        Me.itemArtGerman.Control = Me.txtArtGerman
        Me.itemArtGerman.Location = New System.Drawing.Point(0, 182)
        Me.itemArtGerman.Name = "itemArtGerman"
        Me.itemArtGerman.Size = New System.Drawing.Size(602, 26)
        Me.itemArtGerman.Text = "Art (&German)"
        '
        'itemArtEnglish
        '
        Me.itemArtEnglish.Control = Me.txtArtEnglish
        Me.itemArtEnglish.Location = New System.Drawing.Point(0, 208)
        Me.itemArtEnglish.Name = "itemArtEnglish"
        Me.itemArtEnglish.Size = New System.Drawing.Size(602, 26)
        Me.itemArtEnglish.Text = "Art (E&nglish)"
        '
        'itemArtFrench
        '
        Me.itemArtFrench.Control = Me.txtArtFrench
        Me.itemArtFrench.Location = New System.Drawing.Point(0, 234)
        Me.itemArtFrench.Name = "itemArtFrench"
        Me.itemArtFrench.Size = New System.Drawing.Size(602, 26)
        Me.itemArtFrench.Text = "Art (&French)"
        '
        'itemArtSpanish
        '
        Me.itemArtSpanish.Control = Me.txtArtSpanish
        Me.itemArtSpanish.Location = New System.Drawing.Point(0, 260)
        Me.itemArtSpanish.Name = "itemArtSpanish"
        Me.itemArtSpanish.Size = New System.Drawing.Size(602, 26)
        Me.itemArtSpanish.Text = "Art (&Spanish)"
        '
        'itemArtBirdBase
        '
        Me.itemArtBirdBase.Control = Me.txtArtBirdBase
        Me.itemArtBirdBase.Location = New System.Drawing.Point(0, 286)
        Me.itemArtBirdBase.Name = "itemArtBirdBase"
        Me.itemArtBirdBase.Size = New System.Drawing.Size(602, 26)
        Me.itemArtBirdBase.Text = "Art (Bird&Base)"
        '
        'itemArtBirdBaseKuerzel
        '
        Me.itemArtBirdBaseKuerzel.Control = Me.txtArtBirdBaseKuerzel
        Me.itemArtBirdBaseKuerzel.Location = New System.Drawing.Point(0, 312)
        Me.itemArtBirdBaseKuerzel.Name = "itemArtBirdBaseKuerzel"
        Me.itemArtBirdBaseKuerzel.Size = New System.Drawing.Size(602, 26)
        Me.itemArtBirdBaseKuerzel.Text = "Art &Kürzel (BirdBase)"
        '
        'spaceUnten
        '
        Me.spaceUnten.AllowHotTrack = False
        Me.spaceUnten.Location = New System.Drawing.Point(0, 338)
        Me.spaceUnten.Name = "spaceUnten"
        Me.spaceUnten.Size = New System.Drawing.Size(602, 12)
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSysCode, Me.itemSysCodeWeltweit, Me.itemEuring, Me.itemCodeEU, Me.itemEUNomen, Me.itemBFN_Code, Me.itemRefID, Me.itemArtGerman, Me.itemArtEnglish, Me.itemArtFrench, Me.itemArtSpanish, Me.itemArtBirdBase, Me.itemArtBirdBaseKuerzel, Me.spaceUnten})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(622, 390)
        Me.Root.Text = "Weitere Daten zur Art"
        '
        'ctlReferenzEditArtData
        '
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlReferenzEditArtData"
        Me.Size = New System.Drawing.Size(622, 390)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSysCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSysCodeWeltweit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCodeEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEUNomen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBFN_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRefID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtGerman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtEnglish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtFrench, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtSpanish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtBirdBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtBirdBaseKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceUnten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtSysCode As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSysCodeWeltweit As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtEuring As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtCodeEU As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtEUNomen As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents txtBFN_Code As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtRefID As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtGerman As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtEnglish As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtFrench As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtSpanish As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtBirdBase As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtBirdBaseKuerzel As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSysCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSysCodeWeltweit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEuring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCodeEU As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEUNomen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBFN_Code As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRefID As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtGerman As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtEnglish As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtFrench As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtSpanish As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtBirdBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtBirdBaseKuerzel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceUnten As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
