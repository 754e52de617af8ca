Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlBenutzerverwaltung
    Inherits ctlOptionsseite

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        chkUseLogin = New DevExpress.XtraEditors.CheckEdit()
        chkSimulateMouseCursor = New DevExpress.XtraEditors.CheckEdit()
        lblHinweisAdmin = New DevExpress.XtraEditors.LabelControl()
        lblInfo = New DevExpress.XtraEditors.LabelControl()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpBenutzerverwaltung = New DevExpress.XtraLayout.LayoutControlGroup()
        itemUseLogin = New DevExpress.XtraLayout.LayoutControlItem()
        itemSimulateMouseCursor = New DevExpress.XtraLayout.LayoutControlItem()
        itemHinweisAdmin = New DevExpress.XtraLayout.LayoutControlItem()
        itemInfo = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUseLogin.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkSimulateMouseCursor.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBenutzerverwaltung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUseLogin, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSimulateMouseCursor, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHinweisAdmin, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemInfo, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(chkUseLogin)
        LayoutMain.Controls.Add(chkSimulateMouseCursor)
        LayoutMain.Controls.Add(lblHinweisAdmin)
        LayoutMain.Controls.Add(lblInfo)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(560, 420)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' chkUseLogin
        ' 
        chkUseLogin.AccessibleDescription = "Schaltet die Anmeldung mit Benutzerkonten für diese Datenbank ein oder aus."
        chkUseLogin.AccessibleName = "Benutzerverwaltung aktivieren"
        chkUseLogin.Location = New Point(12, 35)
        chkUseLogin.Name = "chkUseLogin"
        chkUseLogin.Properties.Caption = "Benutzerverwaltung &aktivieren"
        chkUseLogin.Size = New Size(536, 20)
        chkUseLogin.StyleController = LayoutMain
        chkUseLogin.TabIndex = 0
        ' 
        ' chkSimulateMouseCursor
        ' 
        chkSimulateMouseCursor.AccessibleDescription = "Hält den Bildschirmschoner während langer Im- und Exporte zurück, indem eine Mausbewegung vorgetäuscht wird."
        chkSimulateMouseCursor.AccessibleName = "Mausbewegung während Datenbank-Import und -Export simulieren"
        chkSimulateMouseCursor.Location = New Point(12, 59)
        chkSimulateMouseCursor.Name = "chkSimulateMouseCursor"
        chkSimulateMouseCursor.Properties.Caption = "&Mausbewegung während Datenbank-Import und -Export simulieren"
        chkSimulateMouseCursor.Size = New Size(536, 20)
        chkSimulateMouseCursor.StyleController = LayoutMain
        chkSimulateMouseCursor.TabIndex = 1
        ' 
        ' lblHinweisAdmin
        ' 
        lblHinweisAdmin.AccessibleDescription = "Weist darauf hin, dass die Benutzerverwaltung nur unter dem Admin-Login zu ändern ist."
        lblHinweisAdmin.AccessibleName = "Hinweis zum Admin-Login"
        lblHinweisAdmin.Appearance.Options.UseTextOptions = True
        lblHinweisAdmin.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblHinweisAdmin.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lblHinweisAdmin.Location = New Point(12, 83)
        lblHinweisAdmin.Name = "lblHinweisAdmin"
        lblHinweisAdmin.Size = New Size(536, 13)
        lblHinweisAdmin.StyleController = LayoutMain
        lblHinweisAdmin.TabIndex = 2
        lblHinweisAdmin.Text = "Die Benutzerverwaltung ist unter dem Admin-Login verfügbar."
        ' 
        ' lblInfo
        ' 
        lblInfo.AccessibleDescription = "Erklärt, welches Benutzerkonto zum Abschalten der Benutzerverwaltung nötig ist."
        lblInfo.AccessibleName = "Hinweis zum Abschalten"
        lblInfo.Appearance.Options.UseTextOptions = True
        lblInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lblInfo.Location = New Point(12, 116)
        lblInfo.Name = "lblInfo"
        lblInfo.Size = New Size(536, 26)
        lblInfo.StyleController = LayoutMain
        lblInfo.TabIndex = 3
        lblInfo.Text = "Um die Benutzerverwaltung zu deaktivieren, müssen Sie mit dem Benutzerkonto [Admin]" &
    " an der Datenbank angemeldet sein."
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpBenutzerverwaltung, itemInfo, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(560, 420)
        Root.TextVisible = False
        ' 
        ' grpBenutzerverwaltung
        ' 
        grpBenutzerverwaltung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        grpBenutzerverwaltung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemUseLogin, itemSimulateMouseCursor, itemHinweisAdmin})
        grpBenutzerverwaltung.Location = New Point(0, 0)
        grpBenutzerverwaltung.Name = "grpBenutzerverwaltung"
        grpBenutzerverwaltung.Size = New Size(560, 104)
        grpBenutzerverwaltung.Text = "Optionen der Benutzerverwaltung"
        ' 
        ' itemUseLogin
        ' 
        itemUseLogin.Control = chkUseLogin
        itemUseLogin.Location = New Point(0, 0)
        itemUseLogin.Name = "itemUseLogin"
        itemUseLogin.Size = New Size(540, 24)
        itemUseLogin.TextVisible = False
        ' 
        ' itemSimulateMouseCursor
        ' 
        itemSimulateMouseCursor.Control = chkSimulateMouseCursor
        itemSimulateMouseCursor.Location = New Point(0, 24)
        itemSimulateMouseCursor.Name = "itemSimulateMouseCursor"
        itemSimulateMouseCursor.Size = New Size(540, 24)
        itemSimulateMouseCursor.TextVisible = False
        ' 
        ' itemHinweisAdmin
        ' 
        itemHinweisAdmin.Control = lblHinweisAdmin
        itemHinweisAdmin.Location = New Point(0, 48)
        itemHinweisAdmin.Name = "itemHinweisAdmin"
        itemHinweisAdmin.Size = New Size(540, 17)
        itemHinweisAdmin.TextVisible = False
        ' 
        ' itemInfo
        ' 
        itemInfo.Control = lblInfo
        itemInfo.Location = New Point(0, 104)
        itemInfo.Name = "itemInfo"
        itemInfo.Size = New Size(560, 30)
        itemInfo.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 134)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(560, 286)
        ' 
        ' ctlBenutzerverwaltung
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "ctlBenutzerverwaltung"
        Size = New Size(560, 420)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(chkUseLogin.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkSimulateMouseCursor.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpBenutzerverwaltung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUseLogin, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSimulateMouseCursor, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHinweisAdmin, ComponentModel.ISupportInitialize).EndInit()
        CType(itemInfo, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkUseLogin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSimulateMouseCursor As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblHinweisAdmin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBenutzerverwaltung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUseLogin As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSimulateMouseCursor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisAdmin As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
