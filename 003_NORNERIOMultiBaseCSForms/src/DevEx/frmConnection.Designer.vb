Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnection
    Inherits DevExpress.XtraEditors.XtraForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components?.Dispose()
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
        Me.components = New System.ComponentModel.Container()
        Dim RadioGroupItem1 As DevExpress.XtraEditors.Controls.RadioGroupItem = New DevExpress.XtraEditors.Controls.RadioGroupItem()
        Dim RadioGroupItem2 As DevExpress.XtraEditors.Controls.RadioGroupItem = New DevExpress.XtraEditors.Controls.RadioGroupItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnection))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdHilfe = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdToggle = New DevExpress.XtraEditors.SimpleButton()
        Me.layoutControl_DB = New DevExpress.XtraLayout.LayoutControl()
        Me.txtConnectionFilter = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.entryBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.searchView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.rgConnectionType = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItemConnectionFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControl_Optionen = New DevExpress.XtraLayout.LayoutControl()
        Me.cboCommandTimeOut = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.chkUseTraceLogs = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.layoutControl_DB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl_DB.SuspendLayout()
        CType(Me.txtConnectionFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.entryBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.searchView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgConnectionType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemConnectionFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl_Optionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl_Optionen.SuspendLayout()
        CType(Me.cboCommandTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTraceLogs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(387, 250)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(90, 25)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Abbrechen"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(291, 250)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 25)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "&OK"
        '
        'cmdHilfe
        '
        Me.cmdHilfe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdHilfe.Location = New System.Drawing.Point(12, 250)
        Me.cmdHilfe.Name = "cmdHilfe"
        Me.cmdHilfe.Size = New System.Drawing.Size(50, 25)
        Me.cmdHilfe.TabIndex = 5
        Me.cmdHilfe.Text = "&Hilfe"
        '
        'cmdToggle
        '
        Me.cmdToggle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdToggle.Location = New System.Drawing.Point(138, 250)
        Me.cmdToggle.Name = "cmdToggle"
        Me.cmdToggle.Size = New System.Drawing.Size(147, 25)
        Me.cmdToggle.TabIndex = 6
        Me.cmdToggle.Text = "&Weitere Einstellungen"
        '
        'layoutControl_DB
        '
        Me.layoutControl_DB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.layoutControl_DB.Controls.Add(Me.txtConnectionFilter)
        Me.layoutControl_DB.Controls.Add(Me.txtFileName)
        Me.layoutControl_DB.Controls.Add(Me.rgConnectionType)
        Me.layoutControl_DB.Location = New System.Drawing.Point(12, 8)
        Me.layoutControl_DB.Name = "layoutControl_DB"
        Me.layoutControl_DB.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(2813, 0, 869, 896))
        Me.layoutControl_DB.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.layoutControl_DB.Root = Me.LayoutControlGroup1
        Me.layoutControl_DB.Size = New System.Drawing.Size(465, 138)
        Me.layoutControl_DB.TabIndex = 0
        Me.layoutControl_DB.Text = "layoutControl"
        '
        'txtConnectionFilter
        '
        Me.txtConnectionFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionFilter.Location = New System.Drawing.Point(12, 110)
        Me.txtConnectionFilter.Name = "txtConnectionFilter"
        Me.txtConnectionFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.txtConnectionFilter.Properties.DataSource = Me.entryBindingSource
        Me.txtConnectionFilter.Properties.DisplayMember = "DisplayMember"
        Me.txtConnectionFilter.Properties.NullText = ""
        Me.txtConnectionFilter.Properties.PopupFormSize = New System.Drawing.Size(400, 250)
        Me.txtConnectionFilter.Properties.PopupView = Me.searchView
        Me.txtConnectionFilter.Properties.ValueMember = "ValueMember"
        Me.txtConnectionFilter.Size = New System.Drawing.Size(441, 20)
        Me.txtConnectionFilter.StyleController = Me.layoutControl_DB
        Me.txtConnectionFilter.TabIndex = 4
        '
        'searchView
        '
        Me.searchView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1})
        Me.searchView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.searchView.Name = "searchView"
        Me.searchView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.searchView.OptionsView.ShowColumnHeaders = False
        Me.searchView.OptionsView.ShowGroupPanel = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Datenbank"
        Me.GridColumn1.FieldName = "DisplayMember"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'txtFileName
        '
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtFileName.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.FileOpen
        Me.txtFileName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFileName.FileDialog_FilterIndex = 1
        Me.txtFileName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFileName.FileDialog_ShowNewFolderButton = True
        Me.txtFileName.IsLabelBold = False
        Me.txtFileName.IsLabelVisible = False
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.Label = "TextBox"
        Me.txtFileName.LabelWidth = 100
        Me.txtFileName.Location = New System.Drawing.Point(12, 105)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(441, 20)
        Me.txtFileName.TabIndex = 9
        Me.txtFileName.Value = ""
        '
        'rgConnectionType
        '
        Me.rgConnectionType.Location = New System.Drawing.Point(12, 33)
        Me.rgConnectionType.Name = "rgConnectionType"
        Me.rgConnectionType.Properties.Columns = 1
        Me.rgConnectionType.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        RadioGroupItem1.Description = "MultiBaseCS &Server-Datenbank"
        RadioGroupItem1.Value = Nothing
        RadioGroupItem2.Description = "MultiBaseCS &Datei-Datenbank (schreibgeschützt) oder UDL-Datei"
        RadioGroupItem2.Value = Nothing
        Me.rgConnectionType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {RadioGroupItem1, RadioGroupItem2})
        Me.rgConnectionType.Size = New System.Drawing.Size(441, 58)
        Me.rgConnectionType.StyleController = Me.layoutControl_DB
        Me.rgConnectionType.TabIndex = 0
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItemFileName, Me.EmptySpaceItem1, Me.LayoutControlItemConnectionFilter})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(465, 138)
        Me.LayoutControlGroup1.Text = "Bitte wählen Sie die gewünschte &Datenbankverbindung aus."
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.rgConnectionType
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(445, 62)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItemFileName
        '
        Me.LayoutControlItemFileName.Control = Me.txtFileName
        Me.LayoutControlItemFileName.Location = New System.Drawing.Point(0, 67)
        Me.LayoutControlItemFileName.MinSize = New System.Drawing.Size(5, 24)
        Me.LayoutControlItemFileName.Name = "LayoutControlItemFileName"
        Me.LayoutControlItemFileName.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 3, 0)
        Me.LayoutControlItemFileName.Size = New System.Drawing.Size(440, 24)
        Me.LayoutControlItemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemFileName.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 59)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(445, 1)
        '
        'LayoutControlItemConnectionFilter
        '
        Me.LayoutControlItemConnectionFilter.Control = Me.txtConnectionFilter
        Me.LayoutControlItemConnectionFilter.Location = New System.Drawing.Point(0, 91)
        Me.LayoutControlItemConnectionFilter.MinSize = New System.Drawing.Size(5, 24)
        Me.LayoutControlItemConnectionFilter.Name = "LayoutControlItemConnectionFilter"
        Me.LayoutControlItemConnectionFilter.Size = New System.Drawing.Size(445, 24)
        Me.LayoutControlItemConnectionFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemConnectionFilter.TextVisible = False
        '
        'LayoutControl_Optionen
        '
        Me.LayoutControl_Optionen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutControl_Optionen.Controls.Add(Me.cboCommandTimeOut)
        Me.LayoutControl_Optionen.Controls.Add(Me.chkUseTraceLogs)
        Me.LayoutControl_Optionen.Location = New System.Drawing.Point(12, 148)
        Me.LayoutControl_Optionen.Name = "LayoutControl_Optionen"
        Me.LayoutControl_Optionen.Root = Me.Root
        Me.LayoutControl_Optionen.Size = New System.Drawing.Size(465, 89)
        Me.LayoutControl_Optionen.TabIndex = 10
        Me.LayoutControl_Optionen.Text = "LayoutControl1"
        '
        'cboCommandTimeOut
        '
        Me.cboCommandTimeOut.AccessibleDescriptionComboBox = ""
        Me.cboCommandTimeOut.AccessibleDescriptionLabel = ""
        Me.cboCommandTimeOut.AccessibleNameComboBox = ""
        Me.cboCommandTimeOut.AccessibleNameLabel = ""
        Me.cboCommandTimeOut.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboCommandTimeOut.IsLabelBold = False
        Me.cboCommandTimeOut.IsLabelVisible = False
        Me.cboCommandTimeOut.IsReadOnly = False
        Me.cboCommandTimeOut.Label = "ComboBox"
        Me.cboCommandTimeOut.LabelWidth = 100
        Me.cboCommandTimeOut.Location = New System.Drawing.Point(317, 33)
        Me.cboCommandTimeOut.Name = "cboCommandTimeOut"
        Me.cboCommandTimeOut.Size = New System.Drawing.Size(136, 20)
        Me.cboCommandTimeOut.TabIndex = 7
        Me.cboCommandTimeOut.Value = ""
        '
        'chkUseTraceLogs
        '
        Me.chkUseTraceLogs.Location = New System.Drawing.Point(12, 57)
        Me.chkUseTraceLogs.Name = "chkUseTraceLogs"
        Me.chkUseTraceLogs.Properties.Caption = "Anwendungsereignisse &protokollieren"
        Me.chkUseTraceLogs.Size = New System.Drawing.Size(441, 20)
        Me.chkUseTraceLogs.StyleController = Me.LayoutControl_Optionen
        Me.chkUseTraceLogs.TabIndex = 5
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem2})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(465, 89)
        Me.Root.Text = "Weitere &Einstellungen"
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.chkUseTraceLogs
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(445, 24)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.cboCommandTimeOut
        Me.LayoutControlItem2.CustomizationFormText = "&Command-Time-Out für Server-Anfragen (Sekunden)"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(445, 24)
        Me.LayoutControlItem2.Text = "&Command-Time-Out für Server-Anfragen (Sekunden)"
        Me.LayoutControlItem2.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(300, 20)
        Me.LayoutControlItem2.TextToControlDistance = 5
        '
        'frmConnection
        '
        Me.AcceptButton = Me.cmdOK
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(489, 287)
        Me.Controls.Add(Me.LayoutControl_Optionen)
        Me.Controls.Add(Me.layoutControl_DB)
        Me.Controls.Add(Me.cmdToggle)
        Me.Controls.Add(Me.cmdHilfe)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmConnection.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS - Datenbankverbindung festlegen"
        CType(Me.layoutControl_DB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControl_DB.ResumeLayout(False)
        CType(Me.txtConnectionFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.entryBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.searchView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgConnectionType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemConnectionFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl_Optionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl_Optionen.ResumeLayout(False)
        CType(Me.cboCommandTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTraceLogs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdHilfe As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdToggle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents layoutControl_DB As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgConnectionType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtConnectionFilter As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents searchView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents LayoutControl_Optionen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkUseTraceLogs As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboCommandTimeOut As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LayoutControlItemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItemConnectionFilter As DevExpress.XtraLayout.LayoutControlItem
    Private WithEvents entryBindingSource As System.Windows.Forms.BindingSource
End Class
End Namespace
