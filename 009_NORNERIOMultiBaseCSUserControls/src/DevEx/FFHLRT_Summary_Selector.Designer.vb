Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Summary_Selector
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.cboJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdStart = New DevExpress.XtraEditors.SimpleButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.spaceKnopf = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemStart = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceKnopf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtLRT)
        Me.LayoutMain.Controls.Add(Me.cboJahr)
        Me.LayoutMain.Controls.Add(Me.cboModus)
        Me.LayoutMain.Controls.Add(Me.cmdStart)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(457, 533)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtLRT
        '
        Me.txtLRT.AccessibleDescription = "Lebensraumtyp, für den zusammengefasst wird."
        Me.txtLRT.AccessibleName = "LRT"
        Me.txtLRT.Location = New System.Drawing.Point(90, 24)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.Size = New System.Drawing.Size(361, 22)
        Me.txtLRT.TabIndex = 0
        Me.txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        Me.txtLRT.Value = ""
        '
        'cboJahr
        '
        Me.cboJahr.AccessibleDescription = "Berichtszeitraum, für den ausgewertet wird."
        Me.cboJahr.AccessibleName = "Zeitraum"
        Me.cboJahr.IsButtonVisible = False
        Me.cboJahr.Location = New System.Drawing.Point(90, 50)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.Size = New System.Drawing.Size(361, 22)
        Me.cboJahr.TabIndex = 1
        Me.cboJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboJahr.Value = ""
        '
        'cboModus
        '
        Me.cboModus.AccessibleDescription = "Legt fest, welche Erhebung zusammengefasst wird."
        Me.cboModus.AccessibleName = "Auswertung"
        Me.cboModus.IsButtonVisible = False
        Me.cboModus.Location = New System.Drawing.Point(90, 76)
        Me.cboModus.Name = "cboModus"
        Me.cboModus.Size = New System.Drawing.Size(361, 22)
        Me.cboModus.TabIndex = 2
        Me.cboModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboModus.Value = ""
        '
        'cmdStart
        '
        Me.cmdStart.AccessibleDescription = "Erstellt die Zusammenfassung."
        Me.cmdStart.AccessibleName = "Zusammenfassung erstellen"
        Me.cmdStart.Location = New System.Drawing.Point(277, 493)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(170, 22)
        Me.cmdStart.StyleController = Me.LayoutMain
        Me.cmdStart.TabIndex = 3
        Me.cmdStart.Text = "&Zusammenfassung erstellen"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLRT, Me.itemJahr, Me.itemModus, Me.spaceRest, Me.spaceKnopf, Me.itemStart})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(457, 533)
        Me.Root.Text = "FFH-Monitoring Zusammenfassung"
        Me.Root.TextVisible = True
        '
        'itemLRT
        '
        Me.itemLRT.Control = Me.txtLRT
        Me.itemLRT.Location = New System.Drawing.Point(0, 0)
        Me.itemLRT.Name = "itemLRT"
        Me.itemLRT.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemLRT.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemLRT.OptionsTableLayoutItem.RowIndex = 0
        Me.itemLRT.Size = New System.Drawing.Size(457, 24)
        Me.itemLRT.Text = "&LRT"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.cboJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 0)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemJahr.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemJahr.OptionsTableLayoutItem.RowIndex = 1
        Me.itemJahr.Size = New System.Drawing.Size(457, 24)
        Me.itemJahr.Text = "&Zeitraum"
        '
        'itemModus
        '
        Me.itemModus.Control = Me.cboModus
        Me.itemModus.Location = New System.Drawing.Point(0, 0)
        Me.itemModus.Name = "itemModus"
        Me.itemModus.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemModus.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemModus.OptionsTableLayoutItem.RowIndex = 2
        Me.itemModus.Size = New System.Drawing.Size(457, 24)
        Me.itemModus.Text = "&Auswertung"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 0)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.OptionsTableLayoutItem.ColumnIndex = 0
        Me.spaceRest.OptionsTableLayoutItem.ColumnSpan = 2
        Me.spaceRest.OptionsTableLayoutItem.RowIndex = 3
        Me.spaceRest.Size = New System.Drawing.Size(457, 24)
        '
        'spaceKnopf
        '
        Me.spaceKnopf.AllowHotTrack = False
        Me.spaceKnopf.Location = New System.Drawing.Point(0, 0)
        Me.spaceKnopf.Name = "spaceKnopf"
        Me.spaceKnopf.OptionsTableLayoutItem.ColumnIndex = 0
        Me.spaceKnopf.OptionsTableLayoutItem.ColumnSpan = 1
        Me.spaceKnopf.OptionsTableLayoutItem.RowIndex = 4
        Me.spaceKnopf.Size = New System.Drawing.Size(457, 24)
        '
        'itemStart
        '
        Me.itemStart.Control = Me.cmdStart
        Me.itemStart.Location = New System.Drawing.Point(0, 0)
        Me.itemStart.Name = "itemStart"
        Me.itemStart.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemStart.OptionsTableLayoutItem.ColumnSpan = 1
        Me.itemStart.OptionsTableLayoutItem.RowIndex = 4
        Me.itemStart.Size = New System.Drawing.Size(457, 24)
        Me.itemStart.TextVisible = False
        '
        'FFHLRT_Summary_Selector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FFHLRT_Summary_Selector"
        Me.Size = New System.Drawing.Size(457, 533)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceKnopf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtLRT As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboJahr As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboModus As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents spaceKnopf As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemStart As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
