Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFH_Analysis_9
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.cboStartJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboEndJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdCheckAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCheckNone = New DevExpress.XtraEditors.SimpleButton()
        Me.List_Orte = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_List_Orte()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStartJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEndJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpListe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCheckAll = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCheckNone = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceButtons = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemList_Orte = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckNone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemList_Orte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtArt)
        Me.LayoutMain.Controls.Add(Me.cboStartJahr)
        Me.LayoutMain.Controls.Add(Me.cboEndJahr)
        Me.LayoutMain.Controls.Add(Me.cboModus)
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
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Art, für die ausgewertet wird."
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.Location = New System.Drawing.Point(90, 24)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.Size = New System.Drawing.Size(216, 22)
        Me.txtArt.TabIndex = 0
        Me.txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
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
        'cboModus
        '
        Me.cboModus.AccessibleDescription = "Legt fest, was das Flussdiagramm zeigt."
        Me.cboModus.AccessibleName = "Bewertung"
        Me.cboModus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboModus.IsButtonVisible = False
        Me.cboModus.IsReadOnly = False
        Me.cboModus.Location = New System.Drawing.Point(90, 102)
        Me.cboModus.Name = "cboModus"
        Me.cboModus.Size = New System.Drawing.Size(216, 22)
        Me.cboModus.TabIndex = 3
        Me.cboModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboModus.Value = ""
        '
        'cmdCheckAll
        '
        Me.cmdCheckAll.AccessibleDescription = "Kreuzt alle Untersuchungsgebiete an."
        Me.cmdCheckAll.AccessibleName = "Alle Einträge auswählen"
        Me.cmdCheckAll.Location = New System.Drawing.Point(2, 152)
        Me.cmdCheckAll.Name = "cmdCheckAll"
        Me.cmdCheckAll.Size = New System.Drawing.Size(22, 22)
        Me.cmdCheckAll.StyleController = Me.LayoutMain
        Me.cmdCheckAll.TabIndex = 4
        '
        'cmdCheckNone
        '
        Me.cmdCheckNone.AccessibleDescription = "Nimmt bei allen Untersuchungsgebieten das Kreuz zurück."
        Me.cmdCheckNone.AccessibleName = "Keine Einträge auswählen"
        Me.cmdCheckNone.Location = New System.Drawing.Point(28, 152)
        Me.cmdCheckNone.Name = "cmdCheckNone"
        Me.cmdCheckNone.Size = New System.Drawing.Size(22, 22)
        Me.cmdCheckNone.StyleController = Me.LayoutMain
        Me.cmdCheckNone.TabIndex = 5
        '
        'List_Orte
        '
        Me.List_Orte.AccessibleDescription = "Wählt die Untersuchungsgebiete aus, die in die Auswertung eingehen."
        Me.List_Orte.AccessibleName = "Untersuchungsgebiete"
        Me.List_Orte.Location = New System.Drawing.Point(2, 178)
        Me.List_Orte.Name = "List_Orte"
        Me.List_Orte.Size = New System.Drawing.Size(308, 389)
        Me.List_Orte.TabIndex = 6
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
        Me.grpOptionen.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArt, Me.itemStartJahr, Me.itemEndJahr, Me.itemModus})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(312, 128)
        Me.grpOptionen.Text = "Optionen"
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 0)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(312, 26)
        Me.itemArt.Text = "&Art"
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
        'itemModus
        '
        Me.itemModus.Control = Me.cboModus
        Me.itemModus.Location = New System.Drawing.Point(0, 78)
        Me.itemModus.Name = "itemModus"
        Me.itemModus.Size = New System.Drawing.Size(312, 26)
        Me.itemModus.Text = "&Bewertung"
        '
        'grpListe
        '
        Me.grpListe.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpListe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCheckAll, Me.itemCheckNone, Me.spaceButtons, Me.itemList_Orte})
        Me.grpListe.Location = New System.Drawing.Point(0, 128)
        Me.grpListe.Name = "grpListe"
        Me.grpListe.Size = New System.Drawing.Size(312, 443)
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
        Me.itemList_Orte.Size = New System.Drawing.Size(312, 413)
        Me.itemList_Orte.TextVisible = False
        '
        'FFH_Analysis_9
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFH_Analysis_9"
        Me.Size = New System.Drawing.Size(312, 571)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckNone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceButtons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemList_Orte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboStartJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboEndJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboModus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdCheckAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCheckNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents List_Orte As FFH_List_Orte
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStartJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEndJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpListe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCheckAll As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckNone As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceButtons As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemList_Orte As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
