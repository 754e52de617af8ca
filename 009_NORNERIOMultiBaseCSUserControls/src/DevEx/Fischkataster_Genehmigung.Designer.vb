Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fischkataster_Genehmigung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtObereFischereibehoerde = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtDatumGenehmigung = New DevExpress.XtraEditors.DateEdit()
        Me.txtAktenzeichen = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAnlass = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtAnlassSonstiges = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemObereFischereibehoerde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumGenehmigung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAktenzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnlass = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnlassSonstiges = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtObereFischereibehoerde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumGenehmigung.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumGenehmigung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAktenzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnlass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnlassSonstiges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemObereFischereibehoerde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumGenehmigung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnlass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnlassSonstiges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(400, 170)
        Me.PanelScroll.TabIndex = 0
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtObereFischereibehoerde)
        Me.LayoutMain.Controls.Add(Me.txtDatumGenehmigung)
        Me.LayoutMain.Controls.Add(Me.txtAktenzeichen)
        Me.LayoutMain.Controls.Add(Me.txtAnlass)
        Me.LayoutMain.Controls.Add(Me.txtAnlassSonstiges)
        Me.LayoutMain.AutoScroll = False
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(400, 170)
        Me.LayoutMain.TabIndex = 0
        '
        'txtObereFischereibehoerde
        '
        Me.txtObereFischereibehoerde.AccessibleDescription = "Obere Fischereibehörde, die die Befischung genehmigt hat."
        Me.txtObereFischereibehoerde.AccessibleName = "Obere Fischereibehörde"
        Me.txtObereFischereibehoerde.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtObereFischereibehoerde.ButtonToolTip = "Obere Fischereibehörde auswählen"
        Me.txtObereFischereibehoerde.Name = "txtObereFischereibehoerde"
        Me.txtObereFischereibehoerde.TabIndex = 0
        Me.txtObereFischereibehoerde.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtDatumGenehmigung
        '
        Me.txtDatumGenehmigung.AccessibleDescription = "Datum, an dem die Befischung genehmigt wurde."
        Me.txtDatumGenehmigung.AccessibleName = "Datum Genehmigung"
        Me.txtDatumGenehmigung.EditValue = Nothing
        Me.txtDatumGenehmigung.Name = "txtDatumGenehmigung"
        Me.txtDatumGenehmigung.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumGenehmigung.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumGenehmigung.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatumGenehmigung.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        Me.txtDatumGenehmigung.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDatumGenehmigung.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatumGenehmigung.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatumGenehmigung.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatumGenehmigung.Properties.MaxLength = 10
        Me.txtDatumGenehmigung.Properties.NullText = ""
        Me.txtDatumGenehmigung.Properties.ShowClear = True
        Me.txtDatumGenehmigung.Properties.ShowToday = True
        Me.txtDatumGenehmigung.TabIndex = 1
        '
        'txtAktenzeichen
        '
        Me.txtAktenzeichen.AccessibleDescription = "Aktenzeichen der Genehmigung."
        Me.txtAktenzeichen.AccessibleName = "Aktenzeichen"
        Me.txtAktenzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAktenzeichen.Name = "txtAktenzeichen"
        Me.txtAktenzeichen.SelectOnFocus = True
        Me.txtAktenzeichen.TabIndex = 2
        Me.txtAktenzeichen.Value = ""
        '
        'txtAnlass
        '
        Me.txtAnlass.AccessibleDescription = "Projekt oder Anlass, zu dem befischt wurde."
        Me.txtAnlass.AccessibleName = "Projekt / Anlass"
        Me.txtAnlass.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtAnlass.ButtonToolTip = "Projekt/Anlass auswählen"
        Me.txtAnlass.Name = "txtAnlass"
        Me.txtAnlass.TabIndex = 3
        Me.txtAnlass.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtAnlassSonstiges
        '
        Me.txtAnlassSonstiges.AccessibleDescription = "Projekt oder Anlass, wenn er in der Auswahlliste fehlt."
        Me.txtAnlassSonstiges.AccessibleName = "Projekt / Anlass (sonstiges)"
        Me.txtAnlassSonstiges.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnlassSonstiges.Name = "txtAnlassSonstiges"
        Me.txtAnlassSonstiges.SelectOnFocus = True
        Me.txtAnlassSonstiges.TabIndex = 4
        Me.txtAnlassSonstiges.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemObereFischereibehoerde, Me.itemDatumGenehmigung, Me.itemAktenzeichen, Me.itemAnlass, Me.itemAnlassSonstiges})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(400, 170)
        Me.Root.Text = "Genehmigung"
        Me.Root.TextVisible = False
        '
        'itemObereFischereibehoerde
        '
        Me.itemObereFischereibehoerde.Control = Me.txtObereFischereibehoerde
        Me.itemObereFischereibehoerde.Location = New System.Drawing.Point(0, 0)
        Me.itemObereFischereibehoerde.Name = "itemObereFischereibehoerde"
        Me.itemObereFischereibehoerde.Size = New System.Drawing.Size(380, 24)
        Me.itemObereFischereibehoerde.Text = "&Obere Fischereibehörde"
        '
        'itemDatumGenehmigung
        '
        Me.itemDatumGenehmigung.Control = Me.txtDatumGenehmigung
        Me.itemDatumGenehmigung.Location = New System.Drawing.Point(0, 24)
        Me.itemDatumGenehmigung.Name = "itemDatumGenehmigung"
        Me.itemDatumGenehmigung.OptionsTableLayoutItem.RowIndex = 1
        Me.itemDatumGenehmigung.Size = New System.Drawing.Size(380, 24)
        Me.itemDatumGenehmigung.Text = "Datum &Genehmigung"
        '
        'itemAktenzeichen
        '
        Me.itemAktenzeichen.Control = Me.txtAktenzeichen
        Me.itemAktenzeichen.Location = New System.Drawing.Point(0, 48)
        Me.itemAktenzeichen.Name = "itemAktenzeichen"
        Me.itemAktenzeichen.OptionsTableLayoutItem.RowIndex = 2
        Me.itemAktenzeichen.Size = New System.Drawing.Size(380, 24)
        Me.itemAktenzeichen.Text = "A&ktenzeichen"
        '
        'itemAnlass
        '
        Me.itemAnlass.Control = Me.txtAnlass
        Me.itemAnlass.Location = New System.Drawing.Point(0, 72)
        Me.itemAnlass.Name = "itemAnlass"
        Me.itemAnlass.OptionsTableLayoutItem.RowIndex = 3
        Me.itemAnlass.Size = New System.Drawing.Size(380, 24)
        Me.itemAnlass.Text = "&Projekt / Anlass"
        '
        'itemAnlassSonstiges
        '
        Me.itemAnlassSonstiges.Control = Me.txtAnlassSonstiges
        Me.itemAnlassSonstiges.Location = New System.Drawing.Point(0, 96)
        Me.itemAnlassSonstiges.Name = "itemAnlassSonstiges"
        Me.itemAnlassSonstiges.OptionsTableLayoutItem.RowIndex = 4
        Me.itemAnlassSonstiges.Size = New System.Drawing.Size(380, 24)
        Me.itemAnlassSonstiges.Text = "Projekt / Anlass (&sonstiges)"
        '
        'Fischkataster_Genehmigung
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "Fischkataster_Genehmigung"
        Me.Size = New System.Drawing.Size(400, 170)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtObereFischereibehoerde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumGenehmigung.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumGenehmigung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAktenzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnlass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnlassSonstiges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemObereFischereibehoerde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumGenehmigung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnlass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnlassSonstiges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtObereFischereibehoerde As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtDatumGenehmigung As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtAktenzeichen As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtAnlass As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtAnlassSonstiges As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemObereFischereibehoerde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumGenehmigung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAktenzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnlass As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnlassSonstiges As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
