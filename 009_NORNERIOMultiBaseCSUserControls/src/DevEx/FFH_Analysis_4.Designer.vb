Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFH_Analysis_4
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
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdCheckAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCheckNone = New DevExpress.XtraEditors.SimpleButton()
        Me.List_Orte = New FFH_List_Orte()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpOrte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCheckAll = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCheckNone = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceButtons = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemListOrte = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckNone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtArt)
        Me.LayoutMain.Controls.Add(Me.txtJahr)
        Me.LayoutMain.Controls.Add(Me.cmdCheckAll)
        Me.LayoutMain.Controls.Add(Me.cmdCheckNone)
        Me.LayoutMain.Controls.Add(Me.List_Orte)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(245, 504)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Art, für die ausgewertet wird."
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.Location = New System.Drawing.Point(60, 24)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.Size = New System.Drawing.Size(183, 22)
        Me.txtArt.TabIndex = 0
        Me.txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtJahr
        '
        Me.txtJahr.AccessibleDescription = "Jahr, für das ausgewertet wird."
        Me.txtJahr.AccessibleName = "Jahr"
        Me.txtJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtJahr.IsButtonVisible = False
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.Location = New System.Drawing.Point(60, 50)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.Size = New System.Drawing.Size(183, 22)
        Me.txtJahr.TabIndex = 1
        Me.txtJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtJahr.Value = ""
        '
        'cmdCheckAll
        '
        Me.cmdCheckAll.AccessibleDescription = "Kreuzt alle Untersuchungsgebiete an."
        Me.cmdCheckAll.AccessibleName = "Alle Einträge auswählen"
        Me.cmdCheckAll.Location = New System.Drawing.Point(2, 98)
        Me.cmdCheckAll.Name = "cmdCheckAll"
        Me.cmdCheckAll.Size = New System.Drawing.Size(22, 22)
        Me.cmdCheckAll.StyleController = Me.LayoutMain
        Me.cmdCheckAll.TabIndex = 2
        '
        'cmdCheckNone
        '
        Me.cmdCheckNone.AccessibleDescription = "Nimmt bei allen Untersuchungsgebieten das Kreuz zurück."
        Me.cmdCheckNone.AccessibleName = "Keine Einträge auswählen"
        Me.cmdCheckNone.Location = New System.Drawing.Point(28, 98)
        Me.cmdCheckNone.Name = "cmdCheckNone"
        Me.cmdCheckNone.Size = New System.Drawing.Size(22, 22)
        Me.cmdCheckNone.StyleController = Me.LayoutMain
        Me.cmdCheckNone.TabIndex = 3
        '
        'List_Orte
        '
        Me.List_Orte.AccessibleDescription = "Wählt die Untersuchungsgebiete aus, die in die Auswertung eingehen."
        Me.List_Orte.AccessibleName = "Untersuchungsgebiete"
        Me.List_Orte.Location = New System.Drawing.Point(2, 124)
        Me.List_Orte.Name = "List_Orte"
        Me.List_Orte.Size = New System.Drawing.Size(241, 378)
        Me.List_Orte.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptionen, Me.grpOrte})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(245, 504)
        Me.Root.TextVisible = False
        '
        'grpOptionen
        '
        Me.grpOptionen.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArt, Me.itemJahr})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(245, 74)
        Me.grpOptionen.Text = "Optionen"
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 0)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(245, 26)
        Me.itemArt.Text = "&Art"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.txtJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 26)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(245, 26)
        Me.itemJahr.Text = "&Jahr"
        '
        'grpOrte
        '
        Me.grpOrte.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.grpOrte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCheckAll, Me.itemCheckNone, Me.spaceButtons, Me.itemListOrte})
        Me.grpOrte.Location = New System.Drawing.Point(0, 74)
        Me.grpOrte.Name = "grpOrte"
        Me.grpOrte.Size = New System.Drawing.Size(245, 430)
        Me.grpOrte.Text = "Untersuchungsgebiete"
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
        Me.spaceButtons.Size = New System.Drawing.Size(193, 26)
        '
        'itemListOrte
        '
        Me.itemListOrte.Control = Me.List_Orte
        Me.itemListOrte.Location = New System.Drawing.Point(0, 26)
        Me.itemListOrte.Name = "itemListOrte"
        Me.itemListOrte.Size = New System.Drawing.Size(245, 382)
        Me.itemListOrte.TextVisible = False
        '
        'FFH_Analysis_4
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFH_Analysis_4"
        Me.Size = New System.Drawing.Size(245, 504)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckNone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceButtons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListOrte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdCheckAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCheckNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents List_Orte As FFH_List_Orte
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpOrte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCheckAll As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckNone As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceButtons As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemListOrte As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
