Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateEtiketten
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtHeight = New DevExpress.XtraEditors.SpinEdit()
        Me.txtWidth = New DevExpress.XtraEditors.SpinEdit()
        Me.txtFontSize = New DevExpress.XtraEditors.SpinEdit()
        Me.txtMarginLeft = New DevExpress.XtraEditors.SpinEdit()
        Me.txtMarginTop = New DevExpress.XtraEditors.SpinEdit()
        Me.txtPaddingLeft = New DevExpress.XtraEditors.SpinEdit()
        Me.txtPaddingTop = New DevExpress.XtraEditors.SpinEdit()
        Me.txtNumColumns = New DevExpress.XtraEditors.SpinEdit()
        Me.txtNumRows = New DevExpress.XtraEditors.SpinEdit()
        Me.txtStartColumn = New DevExpress.XtraEditors.SpinEdit()
        Me.txtStartRow = New DevExpress.XtraEditors.SpinEdit()
        Me.txtFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeEtikett = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemHeight = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemWidth = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemFontSize = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemMarginLeft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemMarginTop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemPaddingLeft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemPaddingTop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemNumColumns = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemNumRows = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GruppeAusgabe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemStartColumn = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemStartRow = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtHeight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWidth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFontSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMarginLeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMarginTop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaddingLeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaddingTop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumColumns.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartRow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeEtikett, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemMarginLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemMarginTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemPaddingLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemPaddingTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemNumColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemNumRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemStartColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemStartRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtHeight)
        Me.LayoutControl.Controls.Add(Me.txtWidth)
        Me.LayoutControl.Controls.Add(Me.txtFontSize)
        Me.LayoutControl.Controls.Add(Me.txtMarginLeft)
        Me.LayoutControl.Controls.Add(Me.txtMarginTop)
        Me.LayoutControl.Controls.Add(Me.txtPaddingLeft)
        Me.LayoutControl.Controls.Add(Me.txtPaddingTop)
        Me.LayoutControl.Controls.Add(Me.txtNumColumns)
        Me.LayoutControl.Controls.Add(Me.txtNumRows)
        Me.LayoutControl.Controls.Add(Me.txtStartColumn)
        Me.LayoutControl.Controls.Add(Me.txtStartRow)
        Me.LayoutControl.Controls.Add(Me.txtFile)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(532, 424)
        Me.LayoutControl.TabIndex = 0
        '
        'txtHeight
        '
        Me.txtHeight.AccessibleName = "Etikettenhöhe"
        Me.txtHeight.Location = New System.Drawing.Point(211, 45)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtHeight.Properties.IsFloatValue = False
        Me.txtHeight.Properties.MaskSettings.Set("mask", "N00")
        Me.txtHeight.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtHeight.Size = New System.Drawing.Size(305, 20)
        Me.txtHeight.StyleController = Me.LayoutControl
        Me.txtHeight.TabIndex = 0
        '
        'txtWidth
        '
        Me.txtWidth.AccessibleName = "Etikettenbreite"
        Me.txtWidth.Location = New System.Drawing.Point(211, 69)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtWidth.Properties.IsFloatValue = False
        Me.txtWidth.Properties.MaskSettings.Set("mask", "N00")
        Me.txtWidth.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtWidth.Size = New System.Drawing.Size(305, 20)
        Me.txtWidth.StyleController = Me.LayoutControl
        Me.txtWidth.TabIndex = 1
        '
        'txtFontSize
        '
        Me.txtFontSize.AccessibleName = "Schriftgröße"
        Me.txtFontSize.Location = New System.Drawing.Point(211, 93)
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtFontSize.Properties.IsFloatValue = False
        Me.txtFontSize.Properties.MaskSettings.Set("mask", "N00")
        Me.txtFontSize.Properties.MaxValue = New Decimal(New Integer() {200, 0, 0, 0})
        Me.txtFontSize.Size = New System.Drawing.Size(305, 20)
        Me.txtFontSize.StyleController = Me.LayoutControl
        Me.txtFontSize.TabIndex = 2
        '
        'txtMarginLeft
        '
        Me.txtMarginLeft.AccessibleName = "Außenabstand links"
        Me.txtMarginLeft.Location = New System.Drawing.Point(211, 117)
        Me.txtMarginLeft.Name = "txtMarginLeft"
        Me.txtMarginLeft.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtMarginLeft.Properties.IsFloatValue = False
        Me.txtMarginLeft.Properties.MaskSettings.Set("mask", "N00")
        Me.txtMarginLeft.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtMarginLeft.Size = New System.Drawing.Size(305, 20)
        Me.txtMarginLeft.StyleController = Me.LayoutControl
        Me.txtMarginLeft.TabIndex = 3
        '
        'txtMarginTop
        '
        Me.txtMarginTop.AccessibleName = "Außenabstand oben"
        Me.txtMarginTop.Location = New System.Drawing.Point(211, 141)
        Me.txtMarginTop.Name = "txtMarginTop"
        Me.txtMarginTop.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtMarginTop.Properties.IsFloatValue = False
        Me.txtMarginTop.Properties.MaskSettings.Set("mask", "N00")
        Me.txtMarginTop.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtMarginTop.Size = New System.Drawing.Size(305, 20)
        Me.txtMarginTop.StyleController = Me.LayoutControl
        Me.txtMarginTop.TabIndex = 4
        '
        'txtPaddingLeft
        '
        Me.txtPaddingLeft.AccessibleName = "Innenabstand links"
        Me.txtPaddingLeft.Location = New System.Drawing.Point(211, 165)
        Me.txtPaddingLeft.Name = "txtPaddingLeft"
        Me.txtPaddingLeft.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtPaddingLeft.Properties.IsFloatValue = False
        Me.txtPaddingLeft.Properties.MaskSettings.Set("mask", "N00")
        Me.txtPaddingLeft.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtPaddingLeft.Size = New System.Drawing.Size(305, 20)
        Me.txtPaddingLeft.StyleController = Me.LayoutControl
        Me.txtPaddingLeft.TabIndex = 5
        '
        'txtPaddingTop
        '
        Me.txtPaddingTop.AccessibleName = "Innenabstand oben"
        Me.txtPaddingTop.Location = New System.Drawing.Point(211, 189)
        Me.txtPaddingTop.Name = "txtPaddingTop"
        Me.txtPaddingTop.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtPaddingTop.Properties.IsFloatValue = False
        Me.txtPaddingTop.Properties.MaskSettings.Set("mask", "N00")
        Me.txtPaddingTop.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtPaddingTop.Size = New System.Drawing.Size(305, 20)
        Me.txtPaddingTop.StyleController = Me.LayoutControl
        Me.txtPaddingTop.TabIndex = 6
        '
        'txtNumColumns
        '
        Me.txtNumColumns.AccessibleName = "Anzahl der Spalten pro Seite"
        Me.txtNumColumns.Location = New System.Drawing.Point(211, 213)
        Me.txtNumColumns.Name = "txtNumColumns"
        Me.txtNumColumns.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtNumColumns.Properties.IsFloatValue = False
        Me.txtNumColumns.Properties.MaskSettings.Set("mask", "N00")
        Me.txtNumColumns.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtNumColumns.Size = New System.Drawing.Size(305, 20)
        Me.txtNumColumns.StyleController = Me.LayoutControl
        Me.txtNumColumns.TabIndex = 7
        '
        'txtNumRows
        '
        Me.txtNumRows.AccessibleName = "Anzahl der Zeilen pro Seite"
        Me.txtNumRows.Location = New System.Drawing.Point(211, 237)
        Me.txtNumRows.Name = "txtNumRows"
        Me.txtNumRows.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtNumRows.Properties.IsFloatValue = False
        Me.txtNumRows.Properties.MaskSettings.Set("mask", "N00")
        Me.txtNumRows.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtNumRows.Size = New System.Drawing.Size(305, 20)
        Me.txtNumRows.StyleController = Me.LayoutControl
        Me.txtNumRows.TabIndex = 8
        '
        'txtStartColumn
        '
        Me.txtStartColumn.AccessibleName = "Spalte des ersten Etikettes"
        Me.txtStartColumn.Location = New System.Drawing.Point(211, 289)
        Me.txtStartColumn.Name = "txtStartColumn"
        Me.txtStartColumn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtStartColumn.Properties.IsFloatValue = False
        Me.txtStartColumn.Properties.MaskSettings.Set("mask", "N00")
        Me.txtStartColumn.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtStartColumn.Size = New System.Drawing.Size(305, 20)
        Me.txtStartColumn.StyleController = Me.LayoutControl
        Me.txtStartColumn.TabIndex = 9
        '
        'txtStartRow
        '
        Me.txtStartRow.AccessibleName = "Zeile des ersten Etikettes"
        Me.txtStartRow.Location = New System.Drawing.Point(211, 313)
        Me.txtStartRow.Name = "txtStartRow"
        Me.txtStartRow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.txtStartRow.Properties.IsFloatValue = False
        Me.txtStartRow.Properties.MaskSettings.Set("mask", "N00")
        Me.txtStartRow.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtStartRow.Size = New System.Drawing.Size(305, 20)
        Me.txtStartRow.StyleController = Me.LayoutControl
        Me.txtStartRow.TabIndex = 10
        '
        'txtFile
        '
        Me.txtFile.AccessibleDescription = "Datei, in die die Etiketten ausgegeben werden."
        Me.txtFile.AccessibleName = "Ausgabedatei"
        Me.txtFile.AllowedChars = ""
        Me.txtFile.IsReadOnly = True
        Me.txtFile.Location = New System.Drawing.Point(211, 337)
        Me.txtFile.MaxLength = 32767
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(305, 20)
        Me.txtFile.TabIndex = 11
        Me.txtFile.Value = ""
        '
        'Header
        '
        Me.Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeEtikett, Me.GruppeAusgabe})
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(532, 424)
        Me.Header.Text = "Etiketten erstellen"
        '
        'GruppeEtikett
        '
        Me.GruppeEtikett.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemHeight, Me.ItemWidth, Me.ItemFontSize, Me.ItemMarginLeft, Me.ItemMarginTop, Me.ItemPaddingLeft, Me.ItemPaddingTop, Me.ItemNumColumns, Me.ItemNumRows})
        Me.GruppeEtikett.Location = New System.Drawing.Point(0, 0)
        Me.GruppeEtikett.Name = "GruppeEtikett"
        Me.GruppeEtikett.Size = New System.Drawing.Size(512, 244)
        Me.GruppeEtikett.Text = "Etiketteneigenschaften"
        '
        'ItemHeight
        '
        Me.ItemHeight.Control = Me.txtHeight
        Me.ItemHeight.Location = New System.Drawing.Point(0, 0)
        Me.ItemHeight.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemHeight.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemHeight.Name = "ItemHeight"
        Me.ItemHeight.Size = New System.Drawing.Size(508, 24)
        Me.ItemHeight.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemHeight.Text = "Etikettenhöhe"
        Me.ItemHeight.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemWidth
        '
        Me.ItemWidth.Control = Me.txtWidth
        Me.ItemWidth.Location = New System.Drawing.Point(0, 24)
        Me.ItemWidth.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemWidth.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemWidth.Name = "ItemWidth"
        Me.ItemWidth.Size = New System.Drawing.Size(508, 24)
        Me.ItemWidth.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemWidth.Text = "Etikettenbreite"
        Me.ItemWidth.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemFontSize
        '
        Me.ItemFontSize.Control = Me.txtFontSize
        Me.ItemFontSize.Location = New System.Drawing.Point(0, 48)
        Me.ItemFontSize.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemFontSize.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemFontSize.Name = "ItemFontSize"
        Me.ItemFontSize.Size = New System.Drawing.Size(508, 24)
        Me.ItemFontSize.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemFontSize.Text = "Schriftgröße"
        Me.ItemFontSize.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemMarginLeft
        '
        Me.ItemMarginLeft.Control = Me.txtMarginLeft
        Me.ItemMarginLeft.Location = New System.Drawing.Point(0, 72)
        Me.ItemMarginLeft.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemMarginLeft.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemMarginLeft.Name = "ItemMarginLeft"
        Me.ItemMarginLeft.Size = New System.Drawing.Size(508, 24)
        Me.ItemMarginLeft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemMarginLeft.Text = "Außenabstand (links)"
        Me.ItemMarginLeft.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemMarginTop
        '
        Me.ItemMarginTop.Control = Me.txtMarginTop
        Me.ItemMarginTop.Location = New System.Drawing.Point(0, 96)
        Me.ItemMarginTop.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemMarginTop.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemMarginTop.Name = "ItemMarginTop"
        Me.ItemMarginTop.Size = New System.Drawing.Size(508, 24)
        Me.ItemMarginTop.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemMarginTop.Text = "Außenabstand (oben)"
        Me.ItemMarginTop.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemPaddingLeft
        '
        Me.ItemPaddingLeft.Control = Me.txtPaddingLeft
        Me.ItemPaddingLeft.Location = New System.Drawing.Point(0, 120)
        Me.ItemPaddingLeft.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemPaddingLeft.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemPaddingLeft.Name = "ItemPaddingLeft"
        Me.ItemPaddingLeft.Size = New System.Drawing.Size(508, 24)
        Me.ItemPaddingLeft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemPaddingLeft.Text = "Innenabstand (links)"
        Me.ItemPaddingLeft.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemPaddingTop
        '
        Me.ItemPaddingTop.Control = Me.txtPaddingTop
        Me.ItemPaddingTop.Location = New System.Drawing.Point(0, 144)
        Me.ItemPaddingTop.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemPaddingTop.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemPaddingTop.Name = "ItemPaddingTop"
        Me.ItemPaddingTop.Size = New System.Drawing.Size(508, 24)
        Me.ItemPaddingTop.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemPaddingTop.Text = "Innenabstand (oben)"
        Me.ItemPaddingTop.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemNumColumns
        '
        Me.ItemNumColumns.Control = Me.txtNumColumns
        Me.ItemNumColumns.Location = New System.Drawing.Point(0, 168)
        Me.ItemNumColumns.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemNumColumns.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemNumColumns.Name = "ItemNumColumns"
        Me.ItemNumColumns.Size = New System.Drawing.Size(508, 24)
        Me.ItemNumColumns.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemNumColumns.Text = "Anzahl der Spalten pro Seite"
        Me.ItemNumColumns.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemNumRows
        '
        Me.ItemNumRows.Control = Me.txtNumRows
        Me.ItemNumRows.Location = New System.Drawing.Point(0, 192)
        Me.ItemNumRows.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemNumRows.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemNumRows.Name = "ItemNumRows"
        Me.ItemNumRows.Size = New System.Drawing.Size(508, 24)
        Me.ItemNumRows.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemNumRows.Text = "Anzahl der Zeilen pro Seite"
        Me.ItemNumRows.TextSize = New System.Drawing.Size(185, 13)
        '
        'GruppeAusgabe
        '
        Me.GruppeAusgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemStartColumn, Me.ItemStartRow, Me.ItemFile})
        Me.GruppeAusgabe.Location = New System.Drawing.Point(0, 244)
        Me.GruppeAusgabe.Name = "GruppeAusgabe"
        Me.GruppeAusgabe.Size = New System.Drawing.Size(512, 160)
        Me.GruppeAusgabe.Text = "Ausgabeeigenschaften"
        '
        'ItemStartColumn
        '
        Me.ItemStartColumn.Control = Me.txtStartColumn
        Me.ItemStartColumn.Location = New System.Drawing.Point(0, 0)
        Me.ItemStartColumn.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemStartColumn.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemStartColumn.Name = "ItemStartColumn"
        Me.ItemStartColumn.Size = New System.Drawing.Size(508, 24)
        Me.ItemStartColumn.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemStartColumn.Text = "Spalte des ersten Etikettes"
        Me.ItemStartColumn.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemStartRow
        '
        Me.ItemStartRow.Control = Me.txtStartRow
        Me.ItemStartRow.Location = New System.Drawing.Point(0, 24)
        Me.ItemStartRow.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemStartRow.MinSize = New System.Drawing.Size(250, 24)
        Me.ItemStartRow.Name = "ItemStartRow"
        Me.ItemStartRow.Size = New System.Drawing.Size(508, 24)
        Me.ItemStartRow.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemStartRow.Text = "Zeile des ersten Etikettes"
        Me.ItemStartRow.TextSize = New System.Drawing.Size(185, 13)
        '
        'ItemFile
        '
        Me.ItemFile.Control = Me.txtFile
        Me.ItemFile.Location = New System.Drawing.Point(0, 48)
        Me.ItemFile.MaxSize = New System.Drawing.Size(0, 25)
        Me.ItemFile.MinSize = New System.Drawing.Size(250, 25)
        Me.ItemFile.Name = "ItemFile"
        Me.ItemFile.Size = New System.Drawing.Size(508, 89)
        Me.ItemFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemFile.Text = "Ausgabedatei"
        Me.ItemFile.TextSize = New System.Drawing.Size(185, 13)
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.AutoMinimumSize = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 424)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(532, 44)
        Me.FormFooter.TabIndex = 1
        '
        'frmCreateEtiketten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 468)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateEtiketten"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Etiketten erstellen"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.txtHeight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWidth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFontSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMarginLeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMarginTop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaddingLeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaddingTop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumColumns.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartRow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeEtikett, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemMarginLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemMarginTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemPaddingLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemPaddingTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemNumColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemNumRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemStartColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemStartRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtHeight As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtWidth As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtFontSize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtMarginLeft As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtMarginTop As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtPaddingLeft As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtPaddingTop As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtNumColumns As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtNumRows As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtStartColumn As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtStartRow As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtFile As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents GruppeEtikett As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemHeight As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemWidth As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemFontSize As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemMarginLeft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemMarginTop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemPaddingLeft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemPaddingTop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemNumColumns As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemNumRows As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GruppeAusgabe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemStartColumn As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemStartRow As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemFile As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
