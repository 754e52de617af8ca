Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRefListPflege
    Inherits NORNERIO.MultiBaseCS.BaseClasses.DevEx.ctlOptionsseite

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

        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtReferenzdatenbankConnectionString = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        optDatenbank = New DevExpress.XtraEditors.RadioGroup()
        cmdCheckDataBase = New DevExpress.XtraEditors.SimpleButton()
        cmdReloadRefLists = New DevExpress.XtraEditors.SimpleButton()
        lblLoginResult = New DevExpress.XtraEditors.LabelControl()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpVerbindung = New DevExpress.XtraLayout.LayoutControlGroup()
        itemVerbindung = New DevExpress.XtraLayout.LayoutControlItem()
        itemDatenbankwahl = New DevExpress.XtraLayout.LayoutControlItem()
        grpKnoepfe = New DevExpress.XtraLayout.LayoutControlGroup()
        itemCheckDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        itemReloadRefLists = New DevExpress.XtraLayout.LayoutControlItem()
        spaceKnoepfe = New DevExpress.XtraLayout.EmptySpaceItem()
        grpRechte = New DevExpress.XtraLayout.LayoutControlGroup()
        itemLoginResult = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(optDatenbank.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpVerbindung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVerbindung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatenbankwahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpKnoepfe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCheckDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemReloadRefLists, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceKnoepfe, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpRechte, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLoginResult, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtReferenzdatenbankConnectionString)
        LayoutMain.Controls.Add(optDatenbank)
        LayoutMain.Controls.Add(cmdCheckDataBase)
        LayoutMain.Controls.Add(cmdReloadRefLists)
        LayoutMain.Controls.Add(lblLoginResult)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(560, 420)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtReferenzdatenbankConnectionString
        ' 
        txtReferenzdatenbankConnectionString.AccessibleDescription = "Zeigt die Verbindung zur Referenzdatenbank; über die Schaltfläche wird eine Verbindungsdatei ausgewählt."
        txtReferenzdatenbankConnectionString.AccessibleName = "Verbindung zur Referenzdatenbank"
        txtReferenzdatenbankConnectionString.ButtonToolTip = "Verbindungsdatei zur Referenzdatenbank auswählen"
        txtReferenzdatenbankConnectionString.Location = New Point(196, 35)
        txtReferenzdatenbankConnectionString.Name = "txtReferenzdatenbankConnectionString"
        txtReferenzdatenbankConnectionString.Size = New Size(352, 22)
        txtReferenzdatenbankConnectionString.TabIndex = 0
        ' 
        ' optDatenbank
        ' 
        optDatenbank.AccessibleDescription = "Legt fest, ob die mitgelieferte Standard-Referenzdatenbank oder eine eigene verwendet wird."
        optDatenbank.AccessibleName = "Welche Referenzdatenbank verwendet wird"
        optDatenbank.Location = New Point(12, 61)
        optDatenbank.Name = "optDatenbank"
        optDatenbank.Properties.Columns = 1
        optDatenbank.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "&Standard-Referenzdatenbank verwenden"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "&Benutzer-Referenzdatenbank verwenden")})
        optDatenbank.Size = New Size(536, 48)
        optDatenbank.StyleController = LayoutMain
        optDatenbank.TabIndex = 1
        ' 
        ' cmdCheckDataBase
        ' 
        cmdCheckDataBase.AccessibleDescription = "Prüft, ob die gewählte Datenbank eine Referenzdatenbank mit der nötigen Struktur ist."
        cmdCheckDataBase.AccessibleName = "Datenbankstruktur prüfen"
        cmdCheckDataBase.Location = New Point(212, 113)
        cmdCheckDataBase.Name = "cmdCheckDataBase"
        cmdCheckDataBase.Size = New Size(164, 22)
        cmdCheckDataBase.StyleController = LayoutMain
        cmdCheckDataBase.TabIndex = 2
        cmdCheckDataBase.Text = "Datenbankstruktur &prüfen"
        ' 
        ' cmdReloadRefLists
        ' 
        cmdReloadRefLists.AccessibleDescription = "Lädt die Referenzlisten aus der gewählten Datenbank neu."
        cmdReloadRefLists.AccessibleName = "Referenzlisten initialisieren"
        cmdReloadRefLists.Location = New Point(380, 113)
        cmdReloadRefLists.Name = "cmdReloadRefLists"
        cmdReloadRefLists.Size = New Size(168, 22)
        cmdReloadRefLists.StyleController = LayoutMain
        cmdReloadRefLists.TabIndex = 3
        cmdReloadRefLists.Text = "Referenzlisten &initialisieren"
        ' 
        ' lblLoginResult
        ' 
        lblLoginResult.AccessibleDescription = "Zeigt, welche Rechte das MultiBaseCS-Benutzerkonto in der Referenzlistenpflege hat."
        lblLoginResult.AccessibleName = "Benutzerrechte"
        lblLoginResult.Appearance.Options.UseTextOptions = True
        lblLoginResult.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblLoginResult.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lblLoginResult.Location = New Point(12, 162)
        lblLoginResult.Name = "lblLoginResult"
        lblLoginResult.Size = New Size(536, 13)
        lblLoginResult.StyleController = LayoutMain
        lblLoginResult.TabIndex = 4
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpVerbindung, grpRechte})
        Root.Name = "Root"
        Root.Size = New Size(560, 420)
        Root.TextVisible = False
        ' 
        ' grpVerbindung
        ' 
        grpVerbindung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        grpVerbindung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemVerbindung, itemDatenbankwahl, grpKnoepfe})
        grpVerbindung.Location = New Point(0, 0)
        grpVerbindung.Name = "grpVerbindung"
        grpVerbindung.Size = New Size(560, 127)
        grpVerbindung.Text = "Referenzdatenbank"
        ' 
        ' itemVerbindung
        ' 
        itemVerbindung.Control = txtReferenzdatenbankConnectionString
        itemVerbindung.Location = New Point(0, 0)
        itemVerbindung.Name = "itemVerbindung"
        itemVerbindung.Size = New Size(540, 26)
        itemVerbindung.Text = "&Verbindung zur Referenzdatenbank"
        ' 
        ' itemDatenbankwahl
        ' 
        itemDatenbankwahl.Control = optDatenbank
        itemDatenbankwahl.Location = New Point(0, 26)
        itemDatenbankwahl.Name = "itemDatenbankwahl"
        itemDatenbankwahl.Size = New Size(540, 52)
        itemDatenbankwahl.TextVisible = False
        ' 
        ' grpKnoepfe
        ' 
        grpKnoepfe.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        grpKnoepfe.GroupBordersVisible = False
        grpKnoepfe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {spaceKnoepfe, itemCheckDataBase, itemReloadRefLists})
        grpKnoepfe.Location = New Point(0, 78)
        grpKnoepfe.Name = "grpKnoepfe"
        grpKnoepfe.Size = New Size(540, 26)
        grpKnoepfe.TextVisible = False
        ' 
        ' spaceKnoepfe
        ' 
        spaceKnoepfe.AllowHotTrack = False
        spaceKnoepfe.Location = New Point(0, 0)
        spaceKnoepfe.Name = "spaceKnoepfe"
        spaceKnoepfe.Size = New Size(204, 26)
        ' 
        ' itemCheckDataBase
        ' 
        itemCheckDataBase.Control = cmdCheckDataBase
        itemCheckDataBase.Location = New Point(204, 0)
        itemCheckDataBase.Name = "itemCheckDataBase"
        itemCheckDataBase.Size = New Size(168, 26)
        itemCheckDataBase.TextVisible = False
        ' 
        ' itemReloadRefLists
        ' 
        itemReloadRefLists.Control = cmdReloadRefLists
        itemReloadRefLists.Location = New Point(372, 0)
        itemReloadRefLists.Name = "itemReloadRefLists"
        itemReloadRefLists.Size = New Size(168, 26)
        itemReloadRefLists.TextVisible = False
        ' 
        ' grpRechte
        ' 
        grpRechte.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        grpRechte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemLoginResult})
        grpRechte.Location = New Point(0, 127)
        grpRechte.Name = "grpRechte"
        grpRechte.Size = New Size(560, 293)
        grpRechte.Text = "Benutzerrechte für die MultiBaseCS-Referenzlistenpflege"
        ' 
        ' itemLoginResult
        ' 
        itemLoginResult.Control = lblLoginResult
        itemLoginResult.Location = New Point(0, 0)
        itemLoginResult.Name = "itemLoginResult"
        itemLoginResult.Size = New Size(540, 250)
        itemLoginResult.TextVisible = False
        ' 
        ' ctlRefListPflege
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "ctlRefListPflege"
        Size = New Size(560, 420)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(optDatenbank.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpVerbindung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVerbindung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatenbankwahl, ComponentModel.ISupportInitialize).EndInit()
        CType(grpKnoepfe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCheckDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(itemReloadRefLists, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceKnoepfe, ComponentModel.ISupportInitialize).EndInit()
        CType(grpRechte, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLoginResult, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl

    Friend WithEvents txtReferenzdatenbankConnectionString As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents optDatenbank As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdCheckDataBase As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdReloadRefLists As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLoginResult As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpVerbindung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemVerbindung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatenbankwahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKnoepfe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCheckDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemReloadRefLists As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceKnoepfe As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpRechte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLoginResult As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
