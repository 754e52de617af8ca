Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFHLRT_Analysis_4
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        components = New ComponentModel.Container()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        cboJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cmdCheckAll = New DevExpress.XtraEditors.SimpleButton()
        cmdCheckNone = New DevExpress.XtraEditors.SimpleButton()
        List_Orte = New FFHLRT_List_Orte()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        grpListe = New DevExpress.XtraLayout.LayoutControlGroup()
        itemCheckAll = New DevExpress.XtraLayout.LayoutControlItem()
        itemCheckNone = New DevExpress.XtraLayout.LayoutControlItem()
        spaceButtons = New DevExpress.XtraLayout.EmptySpaceItem()
        itemList_Orte = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtLRT, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpOptionen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLRT, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpListe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCheckAll, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCheckNone, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceButtons, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemList_Orte, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtLRT)
        LayoutMain.Controls.Add(cboJahr)
        LayoutMain.Controls.Add(cmdCheckAll)
        LayoutMain.Controls.Add(cmdCheckNone)
        LayoutMain.Controls.Add(List_Orte)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(245, 504)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtLRT
        ' 
        txtLRT.AccessibleDescription = "Lebensraumtyp, fuer den ausgewertet wird."
        txtLRT.AccessibleName = "LRT"
        txtLRT.Location = New Point(90, 24)
        txtLRT.Name = "txtLRT"
        txtLRT.Size = New Size(149, 22)
        txtLRT.TabIndex = 0
        txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        ' 
        ' cboJahr
        ' 
        cboJahr.AccessibleDescription = "Berichtszeitraum, fuer den ausgewertet wird."
        cboJahr.AccessibleName = "Zeitraum"
        cboJahr.AccessibleRole = AccessibleRole.ComboBox
        cboJahr.IsButtonVisible = False
        cboJahr.IsReadOnly = False
        cboJahr.Location = New Point(90, 50)
        cboJahr.Name = "cboJahr"
        cboJahr.Size = New Size(149, 22)
        cboJahr.TabIndex = 1
        cboJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        cboJahr.Value = ""
        ' 
        ' cmdCheckAll
        ' 
        cmdCheckAll.AccessibleDescription = "Kreuzt alle Untersuchungsgebiete an."
        cmdCheckAll.AccessibleName = "Alle Eintraege auswaehlen"
        cmdCheckAll.Location = New Point(2, 100)
        cmdCheckAll.Name = "cmdCheckAll"
        cmdCheckAll.Size = New Size(22, 22)
        cmdCheckAll.StyleController = LayoutMain
        cmdCheckAll.TabIndex = 2
        ' 
        ' cmdCheckNone
        ' 
        cmdCheckNone.AccessibleDescription = "Nimmt bei allen Untersuchungsgebieten das Kreuz zurueck."
        cmdCheckNone.AccessibleName = "Keine Eintraege auswaehlen"
        cmdCheckNone.Location = New Point(28, 100)
        cmdCheckNone.Name = "cmdCheckNone"
        cmdCheckNone.Size = New Size(22, 22)
        cmdCheckNone.StyleController = LayoutMain
        cmdCheckNone.TabIndex = 3
        ' 
        ' List_Orte
        ' 
        List_Orte.AccessibleDescription = "Waehlt die Untersuchungsgebiete aus, die in die Auswertung eingehen."
        List_Orte.AccessibleName = "Untersuchungsgebiete"
        List_Orte.Location = New Point(2, 126)
        List_Orte.Name = "List_Orte"
        List_Orte.Size = New Size(241, 374)
        List_Orte.TabIndex = 4
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpOptionen, grpListe})
        Root.Name = "Root"
        Root.Size = New Size(245, 504)
        Root.TextVisible = False
        ' 
        ' grpOptionen
        ' 
        grpOptionen.GroupStyle = DevExpress.Utils.GroupStyle.Light
        grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemLRT, itemJahr})
        grpOptionen.Location = New Point(0, 0)
        grpOptionen.Name = "grpOptionen"
        grpOptionen.Size = New Size(245, 76)
        grpOptionen.Text = "Optionen"
        ' 
        ' itemLRT
        ' 
        itemLRT.Control = txtLRT
        itemLRT.Location = New Point(0, 0)
        itemLRT.Name = "itemLRT"
        itemLRT.Size = New Size(245, 26)
        itemLRT.Text = "&LRT"
        ' 
        ' itemJahr
        ' 
        itemJahr.Control = cboJahr
        itemJahr.Location = New Point(0, 26)
        itemJahr.Name = "itemJahr"
        itemJahr.Size = New Size(245, 26)
        itemJahr.Text = "&Zeitraum"
        ' 
        ' grpListe
        ' 
        grpListe.GroupStyle = DevExpress.Utils.GroupStyle.Light
        grpListe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemCheckAll, itemCheckNone, spaceButtons, itemList_Orte})
        grpListe.Location = New Point(0, 76)
        grpListe.Name = "grpListe"
        grpListe.Size = New Size(245, 428)
        grpListe.Text = "Untersuchungsgebiete"
        ' 
        ' itemCheckAll
        ' 
        itemCheckAll.Control = cmdCheckAll
        itemCheckAll.Location = New Point(0, 0)
        itemCheckAll.Name = "itemCheckAll"
        itemCheckAll.Size = New Size(26, 26)
        itemCheckAll.TextVisible = False
        ' 
        ' itemCheckNone
        ' 
        itemCheckNone.Control = cmdCheckNone
        itemCheckNone.Location = New Point(26, 0)
        itemCheckNone.Name = "itemCheckNone"
        itemCheckNone.Size = New Size(26, 26)
        itemCheckNone.TextVisible = False
        ' 
        ' spaceButtons
        ' 
        spaceButtons.AllowHotTrack = False
        spaceButtons.Location = New Point(52, 0)
        spaceButtons.Name = "spaceButtons"
        spaceButtons.Size = New Size(193, 26)
        ' 
        ' itemList_Orte
        ' 
        itemList_Orte.Control = List_Orte
        itemList_Orte.Location = New Point(0, 26)
        itemList_Orte.Name = "itemList_Orte"
        itemList_Orte.Size = New Size(245, 398)
        itemList_Orte.TextVisible = False
        ' 
        ' FFHLRT_Analysis_4
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "FFHLRT_Analysis_4"
        Size = New Size(245, 504)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtLRT, ComponentModel.ISupportInitialize).EndInit()
        CType(cboJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpOptionen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLRT, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(grpListe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCheckAll, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCheckNone, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceButtons, ComponentModel.ISupportInitialize).EndInit()
        CType(itemList_Orte, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtLRT As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdCheckAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCheckNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents List_Orte As FFHLRT_List_Orte
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpListe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCheckAll As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckNone As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceButtons As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemList_Orte As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
