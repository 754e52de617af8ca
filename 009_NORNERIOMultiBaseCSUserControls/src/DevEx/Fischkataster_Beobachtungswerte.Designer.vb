Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fischkataster_Beobachtungswerte
    Inherits Standard.Controls.DevEx.ctlBase

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtToleranz As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtNachweistyp As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerkunft As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerausgabe As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtVerwendung As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem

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
        Me.txtToleranz = New Standard.Controls.DevEx.FilterTextBox()
        Me.txtNachweistyp = New Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerkunft = New Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerausgabe = New Standard.Controls.DevEx.FilterTextBox()
        Me.txtVerwendung = New Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.LayoutMain.Controls.Add(Me.txtToleranz)
        Me.LayoutMain.Controls.Add(Me.txtNachweistyp)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtHerausgabe)
        Me.LayoutMain.Controls.Add(Me.txtVerwendung)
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
        'txtToleranz
        '
        Me.txtToleranz.AccessibleDescription = "Genauigkeit der Ortsangabe, die für alle Beobachtungen des Fangprotokolls gilt."
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtToleranz.ButtonToolTip = "Toleranz auswählen"
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.TabIndex = 0
        Me.txtToleranz.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.AccessibleDescription = "Nachweistyp, der für alle Fischbeobachtungen des Fangprotokolls gilt."
        Me.txtNachweistyp.AccessibleName = "Nachweistyp"
        Me.txtNachweistyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtNachweistyp.ButtonToolTip = "Nachweistyp auswählen"
        Me.txtNachweistyp.Name = "txtNachweistyp"
        Me.txtNachweistyp.TabIndex = 1
        Me.txtNachweistyp.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft der Daten, die für alle Beobachtungen des Fangprotokolls gilt."
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerkunft.ButtonToolTip = "Herkunft auswählen"
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.TabIndex = 2
        Me.txtHerkunft.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleDescription = "Genauigkeit, mit der die Beobachtungen herausgegeben werden dürfen."
        Me.txtHerausgabe.AccessibleName = "Herausgabe"
        Me.txtHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerausgabe.ButtonToolTip = "Herausgabegenauigkeit auswählen"
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.TabIndex = 3
        Me.txtHerausgabe.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleDescription = "Verwendung der gefangenen Tiere, die für alle Beobachtungen des Fangprotokolls g" &
    "ilt."
        Me.txtVerwendung.AccessibleName = "Verwendung"
        Me.txtVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerwendung.ButtonToolTip = "Verwendung auswählen"
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.TabIndex = 4
        Me.txtVerwendung.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemToleranz, Me.itemNachweistyp, Me.itemHerkunft, Me.itemHerausgabe, Me.itemVerwendung})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(400, 170)
        Me.Root.Text = "Werte für alle Beobachtungen"
        Me.Root.TextVisible = False
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.txtToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 0)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.Size = New System.Drawing.Size(380, 24)
        Me.itemToleranz.Text = "&Toleranz"
        '
        'itemNachweistyp
        '
        Me.itemNachweistyp.Control = Me.txtNachweistyp
        Me.itemNachweistyp.Location = New System.Drawing.Point(0, 24)
        Me.itemNachweistyp.Name = "itemNachweistyp"
        Me.itemNachweistyp.OptionsTableLayoutItem.RowIndex = 1
        Me.itemNachweistyp.Size = New System.Drawing.Size(380, 24)
        Me.itemNachweistyp.Text = "&Nachweistyp"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 48)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.OptionsTableLayoutItem.RowIndex = 2
        Me.itemHerkunft.Size = New System.Drawing.Size(380, 24)
        Me.itemHerkunft.Text = "&Herkunft"
        '
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.txtHerausgabe
        Me.itemHerausgabe.Location = New System.Drawing.Point(0, 72)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.OptionsTableLayoutItem.RowIndex = 3
        Me.itemHerausgabe.Size = New System.Drawing.Size(380, 24)
        Me.itemHerausgabe.Text = "He&rausgabe"
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.txtVerwendung
        Me.itemVerwendung.Location = New System.Drawing.Point(0, 96)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.OptionsTableLayoutItem.RowIndex = 4
        Me.itemVerwendung.Size = New System.Drawing.Size(380, 24)
        Me.itemVerwendung.Text = "&Verwendung"
        '
        'Fischkataster_Beobachtungswerte
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "Fischkataster_Beobachtungswerte"
        Me.Size = New System.Drawing.Size(400, 170)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
