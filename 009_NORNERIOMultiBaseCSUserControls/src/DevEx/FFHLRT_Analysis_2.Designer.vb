Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFHLRT_Analysis_2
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
        Me.components = New System.ComponentModel.Container()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.cboStartJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboEndJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdCheckAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCheckNone = New DevExpress.XtraEditors.SimpleButton()
        Me.List_Orte = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFHLRT_List_Orte()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStartJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEndJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpListe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCheckAll = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCheckNone = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceButtons = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemList_Orte = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckNone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemList_Orte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtLRT)
        Me.LayoutMain.Controls.Add(Me.cboStartJahr)
        Me.LayoutMain.Controls.Add(Me.cboEndJahr)
        Me.LayoutMain.Controls.Add(Me.cmdCheckAll)
        Me.LayoutMain.Controls.Add(Me.cmdCheckNone)
        Me.LayoutMain.Controls.Add(Me.List_Orte)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(312, 571)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtLRT
        '
        Me.txtLRT.AccessibleDescription = "Lebensraumtyp, fuer den ausgewertet wird."
        Me.txtLRT.AccessibleName = "LRT"
        Me.txtLRT.Location = New System.Drawing.Point(90, 24)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.Size = New System.Drawing.Size(216, 22)
        Me.txtLRT.TabIndex = 0
        Me.txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'cboStartJahr
        '
        Me.cboStartJahr.AccessibleDescription = "Erster Berichtszeitraum der Auswertung."
        Me.cboStartJahr.AccessibleName = "Startzeitraum"
        Me.cboStartJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboStartJahr.IsButtonVisible = False
        Me.cboStartJahr.IsReadOnly = False
        Me.cboStartJahr.Location = New System.Drawing.Point(90, 50)
        Me.cboStartJahr.Name = "cboStartJahr"
        Me.cboStartJahr.Size = New System.Drawing.Size(216, 22)
        Me.cboStartJahr.TabIndex = 1
        Me.cboStartJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboStartJahr.Value = ""
        '
        'cboEndJahr
        '
        Me.cboEndJahr.AccessibleDescription = "Letzter Berichtszeitraum der Auswertung."
        Me.cboEndJahr.AccessibleName = "Endzeitraum"
        Me.cboEndJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboEndJahr.IsButtonVisible = False
        Me.cboEndJahr.IsReadOnly = False
        Me.cboEndJahr.Location = New System.Drawing.Point(90, 76)
        Me.cboEndJahr.Name = "cboEndJahr"
        Me.cboEndJahr.Size = New System.Drawing.Size(216, 22)
        Me.cboEndJahr.TabIndex = 2
        Me.cboEndJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboEndJahr.Value = ""
        '
        'cmdCheckAll
        '
        Me.cmdCheckAll.AccessibleDescription = "Kreuzt alle Untersuchungsgebiete an."
        Me.cmdCheckAll.AccessibleName = "Alle Eintraege auswaehlen"
        Me.cmdCheckAll.Location = New System.Drawing.Point(2, 126)
        Me.cmdCheckAll.Name = "cmdCheckAll"
        Me.cmdCheckAll.Size = New System.Drawing.Size(22, 22)
        Me.cmdCheckAll.StyleController = Me.LayoutMain
        Me.cmdCheckAll.TabIndex = 3
        '
        'cmdCheckNone
        '
        Me.cmdCheckNone.AccessibleDescription = "Nimmt bei allen Untersuchungsgebieten das Kreuz zurueck."
        Me.cmdCheckNone.AccessibleName = "Keine Eintraege auswaehlen"
        Me.cmdCheckNone.Location = New System.Drawing.Point(28, 126)
        Me.cmdCheckNone.Name = "cmdCheckNone"
        Me.cmdCheckNone.Size = New System.Drawing.Size(22, 22)
        Me.cmdCheckNone.StyleController = Me.LayoutMain
        Me.cmdCheckNone.TabIndex = 4
        '
        'List_Orte
        '
        Me.List_Orte.AccessibleDescription = "Waehlt die Untersuchungsgebiete aus, die in die Auswertung eingehen."
        Me.List_Orte.AccessibleName = "Untersuchungsgebiete"
        Me.List_Orte.Location = New System.Drawing.Point(2, 152)
        Me.List_Orte.Name = "List_Orte"
        Me.List_Orte.Size = New System.Drawing.Size(308, 415)
        Me.List_Orte.TabIndex = 5
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptionen, Me.grpListe})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(312, 571)
        Me.Root.TextVisible = False
        '
        'grpOptionen
        '
        Me.grpOptionen.GroupStyle = DevExpress.Utils.GroupStyle.Inherited
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLRT, Me.itemStartJahr, Me.itemEndJahr})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(312, 102)
        Me.grpOptionen.Text = "Optionen"
        '
        'itemLRT
        '
        Me.itemLRT.Control = Me.txtLRT
        Me.itemLRT.Location = New System.Drawing.Point(0, 0)
        Me.itemLRT.Name = "itemLRT"
        Me.itemLRT.Size = New System.Drawing.Size(312, 26)
        Me.itemLRT.Text = "&LRT"
        '
        'itemStartJahr
        '
        Me.itemStartJahr.Control = Me.cboStartJahr
        Me.itemStartJahr.Location = New System.Drawing.Point(0, 26)
        Me.itemStartJahr.Name = "itemStartJahr"
        Me.itemStartJahr.Size = New System.Drawing.Size(312, 26)
        Me.itemStartJahr.Text = "&Startzeitraum"
        '
        'itemEndJahr
        '
        Me.itemEndJahr.Control = Me.cboEndJahr
        Me.itemEndJahr.Location = New System.Drawing.Point(0, 52)
        Me.itemEndJahr.Name = "itemEndJahr"
        Me.itemEndJahr.Size = New System.Drawing.Size(312, 26)
        Me.itemEndJahr.Text = "&Endzeitraum"
        '
        'grpListe
        '
        Me.grpListe.GroupStyle = DevExpress.Utils.GroupStyle.Inherited
        Me.grpListe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCheckAll, Me.itemCheckNone, Me.spaceButtons, Me.itemList_Orte})
        Me.grpListe.Location = New System.Drawing.Point(0, 102)
        Me.grpListe.Name = "grpListe"
        Me.grpListe.Size = New System.Drawing.Size(312, 469)
        Me.grpListe.Text = "Untersuchungsgebiete"
        '
        'itemCheckAll
        '
        Me.itemCheckAll.Control = Me.cmdCheckAll
        Me.itemCheckAll.Location = New System.Drawing.Point(0, 0)
        Me.itemCheckAll.Name = "itemCheckAll"
        Me.itemCheckAll.Size = New System.Drawing.Size(26, 26)
        Me.itemCheckAll.TextVisible = False
        '
        'itemCheckNone
        '
        Me.itemCheckNone.Control = Me.cmdCheckNone
        Me.itemCheckNone.Location = New System.Drawing.Point(26, 0)
        Me.itemCheckNone.Name = "itemCheckNone"
        Me.itemCheckNone.Size = New System.Drawing.Size(26, 26)
        Me.itemCheckNone.TextVisible = False
        '
        'spaceButtons
        '
        Me.spaceButtons.AllowHotTrack = False
        Me.spaceButtons.Location = New System.Drawing.Point(52, 0)
        Me.spaceButtons.Name = "spaceButtons"
        Me.spaceButtons.Size = New System.Drawing.Size(260, 26)
        '
        'itemList_Orte
        '
        Me.itemList_Orte.Control = Me.List_Orte
        Me.itemList_Orte.Location = New System.Drawing.Point(0, 26)
        Me.itemList_Orte.Name = "itemList_Orte"
        Me.itemList_Orte.Size = New System.Drawing.Size(312, 439)
        Me.itemList_Orte.TextVisible = False
        '
        'FFHLRT_Analysis_2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFHLRT_Analysis_2"
        Me.Size = New System.Drawing.Size(312, 571)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckNone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceButtons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemList_Orte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtLRT As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboStartJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboEndJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdCheckAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCheckNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents List_Orte As FFHLRT_List_Orte
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStartJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEndJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpListe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCheckAll As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckNone As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceButtons As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemList_Orte As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
