Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Selector
    Inherits ctlBase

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
        Me.txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtJahr = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtUG = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtTG = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBearbeiter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.ListBox = New DevExpress.XtraEditors.ListBoxControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAuswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBearbeiter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpTeilgebiete = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemListe = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBearbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBearbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTeilgebiete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtLRT)
        Me.LayoutMain.Controls.Add(Me.txtJahr)
        Me.LayoutMain.Controls.Add(Me.txtUG)
        Me.LayoutMain.Controls.Add(Me.txtTG)
        Me.LayoutMain.Controls.Add(Me.txtBearbeiter)
        Me.LayoutMain.Controls.Add(Me.ListBox)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(295, 525)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtLRT
        '
        Me.txtLRT.AccessibleDescription = "Lebensraumtyp, dessen Bewertungen bearbeitet werden."
        Me.txtLRT.AccessibleName = "LRT"
        Me.txtLRT.Location = New System.Drawing.Point(90, 24)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.Size = New System.Drawing.Size(199, 22)
        Me.txtLRT.TabIndex = 0
        Me.txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtJahr
        '
        Me.txtJahr.AccessibleDescription = "Jahr, für das die Bewertungen gelten."
        Me.txtJahr.AccessibleName = "Zeitraum"
        Me.txtJahr.Location = New System.Drawing.Point(90, 50)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.Size = New System.Drawing.Size(199, 22)
        Me.txtJahr.TabIndex = 1
        Me.txtJahr.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtUG
        '
        Me.txtUG.AccessibleDescription = "Untersuchungsgebiet, das bearbeitet wird."
        Me.txtUG.AccessibleName = "Untersuchungsgebiet"
        Me.txtUG.Location = New System.Drawing.Point(90, 76)
        Me.txtUG.Name = "txtUG"
        Me.txtUG.Size = New System.Drawing.Size(199, 22)
        Me.txtUG.TabIndex = 2
        Me.txtUG.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtTG
        '
        Me.txtTG.AccessibleDescription = "Teilgebiet innerhalb des Untersuchungsgebietes."
        Me.txtTG.AccessibleName = "Teilgebiet"
        Me.txtTG.Location = New System.Drawing.Point(90, 102)
        Me.txtTG.Name = "txtTG"
        Me.txtTG.Size = New System.Drawing.Size(199, 22)
        Me.txtTG.TabIndex = 3
        Me.txtTG.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtBearbeiter
        '
        Me.txtBearbeiter.AccessibleDescription = "Bearbeiter, dessen Daten angezeigt werden."
        Me.txtBearbeiter.AccessibleName = "Bearbeiter"
        Me.txtBearbeiter.Location = New System.Drawing.Point(90, 128)
        Me.txtBearbeiter.Name = "txtBearbeiter"
        Me.txtBearbeiter.Size = New System.Drawing.Size(199, 22)
        Me.txtBearbeiter.TabIndex = 4
        Me.txtBearbeiter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'ListBox
        '
        Me.ListBox.AccessibleDescription = "Wählt eines der Teilgebiete des Untersuchungsgebietes aus."
        Me.ListBox.AccessibleName = "Teilgebiete"
        Me.ListBox.Location = New System.Drawing.Point(12, 194)
        Me.ListBox.Name = "ListBox"
        Me.ListBox.Size = New System.Drawing.Size(271, 311)
        Me.ListBox.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.ListBox.StyleController = Me.LayoutMain
        Me.ListBox.TabIndex = 5
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAuswahl, Me.grpTeilgebiete})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
        Me.Root.Size = New System.Drawing.Size(295, 525)
        Me.Root.TextVisible = False
        '
        'grpAuswahl
        '
        Me.grpAuswahl.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.grpAuswahl.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpAuswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLRT, Me.itemJahr, Me.itemUG, Me.itemTG, Me.itemBearbeiter})
        Me.grpAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.grpAuswahl.Name = "grpAuswahl"
        Me.grpAuswahl.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpAuswahl.OptionsTableLayoutItem.RowIndex = 0
        Me.grpAuswahl.Size = New System.Drawing.Size(295, 24)
        Me.grpAuswahl.Text = "FFH-Monitoring Bewertungen"
        Me.grpAuswahl.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.grpAuswahl.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.grpAuswahl.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        '
        'itemLRT
        '
        Me.itemLRT.Control = Me.txtLRT
        Me.itemLRT.Location = New System.Drawing.Point(0, 0)
        Me.itemLRT.Name = "itemLRT"
        Me.itemLRT.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemLRT.OptionsTableLayoutItem.RowIndex = 0
        Me.itemLRT.Size = New System.Drawing.Size(295, 24)
        Me.itemLRT.Text = "&LRT"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.txtJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 0)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemJahr.OptionsTableLayoutItem.RowIndex = 1
        Me.itemJahr.Size = New System.Drawing.Size(295, 24)
        Me.itemJahr.Text = "&Zeitraum"
        '
        'itemUG
        '
        Me.itemUG.Control = Me.txtUG
        Me.itemUG.Location = New System.Drawing.Point(0, 0)
        Me.itemUG.Name = "itemUG"
        Me.itemUG.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemUG.OptionsTableLayoutItem.RowIndex = 2
        Me.itemUG.Size = New System.Drawing.Size(295, 24)
        Me.itemUG.Text = "&UG"
        '
        'itemTG
        '
        Me.itemTG.Control = Me.txtTG
        Me.itemTG.Location = New System.Drawing.Point(0, 0)
        Me.itemTG.Name = "itemTG"
        Me.itemTG.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemTG.OptionsTableLayoutItem.RowIndex = 3
        Me.itemTG.Size = New System.Drawing.Size(295, 24)
        Me.itemTG.Text = "&TG"
        '
        'itemBearbeiter
        '
        Me.itemBearbeiter.Control = Me.txtBearbeiter
        Me.itemBearbeiter.Location = New System.Drawing.Point(0, 0)
        Me.itemBearbeiter.Name = "itemBearbeiter"
        Me.itemBearbeiter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemBearbeiter.OptionsTableLayoutItem.RowIndex = 4
        Me.itemBearbeiter.Size = New System.Drawing.Size(295, 24)
        Me.itemBearbeiter.Text = "&Bearbeiter"
        '
        'grpTeilgebiete
        '
        Me.grpTeilgebiete.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.grpTeilgebiete.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpTeilgebiete.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemListe})
        Me.grpTeilgebiete.Location = New System.Drawing.Point(0, 0)
        Me.grpTeilgebiete.Name = "grpTeilgebiete"
        Me.grpTeilgebiete.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpTeilgebiete.OptionsTableLayoutItem.RowIndex = 1
        Me.grpTeilgebiete.Size = New System.Drawing.Size(295, 24)
        Me.grpTeilgebiete.Text = "Zugehörige Teilgebiete"
        '
        'itemListe
        '
        Me.itemListe.Control = Me.ListBox
        Me.itemListe.Location = New System.Drawing.Point(0, 0)
        Me.itemListe.Name = "itemListe"
        Me.itemListe.Size = New System.Drawing.Size(295, 24)
        Me.itemListe.TextVisible = False
        '
        'FFHLRT_Selector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFHLRT_Selector"
        Me.Size = New System.Drawing.Size(295, 525)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBearbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBearbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTeilgebiete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents txtLRT As FilterTextBox
    Friend WithEvents txtJahr As FilterTextBox
    Friend WithEvents txtUG As FilterTextBox
    Friend WithEvents txtTG As FilterTextBox
    Friend WithEvents txtBearbeiter As FilterTextBox
    Friend WithEvents ListBox As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents grpAuswahl As LayoutControlGroup
    Friend WithEvents itemLRT As LayoutControlItem
    Friend WithEvents itemJahr As LayoutControlItem
    Friend WithEvents itemUG As LayoutControlItem
    Friend WithEvents itemTG As LayoutControlItem
    Friend WithEvents itemBearbeiter As LayoutControlItem
    Friend WithEvents grpTeilgebiete As LayoutControlGroup
    Friend WithEvents itemListe As LayoutControlItem
End Class
End Namespace
