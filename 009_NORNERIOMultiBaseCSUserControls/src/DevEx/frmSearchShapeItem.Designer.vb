Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchShapeItem
    Inherits frmBase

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
        Me.components = New System.ComponentModel.Container()
        Me.FormFooter = New FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtShapeFile = New EingabeFileDialog()
        Me.txtLayerName = New Eingabe()
        Me.cboEPSGShape = New Combo_EPSG()
        Me.txtShapeField = New Eingabe()
        Me.txtFieldValue = New Eingabe()
        Me.chkAllShapeItems = New DevExpress.XtraEditors.CheckEdit()
        Me.MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLayerName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeField = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFieldValue = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAllShapeItems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFelder = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.splitKarte = New DevExpress.XtraLayout.SplitterItem()
        Me.itemMapViewer = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEPSGShape, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFieldValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllShapeItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFieldValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllShapeItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMapViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 476)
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
        Me.FormFooter.Size = New System.Drawing.Size(900, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtShapeFile)
        Me.LayoutMain.Controls.Add(Me.txtLayerName)
        Me.LayoutMain.Controls.Add(Me.cboEPSGShape)
        Me.LayoutMain.Controls.Add(Me.txtShapeField)
        Me.LayoutMain.Controls.Add(Me.txtFieldValue)
        Me.LayoutMain.Controls.Add(Me.chkAllShapeItems)
        Me.LayoutMain.Controls.Add(Me.MapViewer)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(900, 476)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AccessibleDescription = "Pfad der Shape- oder GeoPackage-Datei; die Schaltfläche öffnet die Dateiauswahl."
        Me.txtShapeFile.AccessibleName = "Dateipfad"
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeFile.FileDialog_FilterIndex = 1
        Me.txtShapeFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeFile.FileDialog_ShowNewFolderButton = True
        Me.txtShapeFile.IsReadOnly = True
        Me.txtShapeFile.Location = New System.Drawing.Point(146, 24)
        Me.txtShapeFile.MaxLength = 10
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.Size = New System.Drawing.Size(400, 22)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.Value = ""
        '
        'txtLayerName
        '
        Me.txtLayerName.AccessibleDescription = "Layer des Geo-Packages, aus dem die Elemente kommen."
        Me.txtLayerName.AccessibleName = "Layer"
        Me.txtLayerName.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtLayerName.AllowedChars = ""
        Me.txtLayerName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLayerName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtLayerName.ButtonImage = NORNERIO.Standard.Controls.DevEx.Eingabe.eButtonImage.None
        Me.txtLayerName.ButtonImageUser = Nothing
        Me.txtLayerName.ButtonTabStop = False
        Me.txtLayerName.ButtonToolTip = ""
        Me.txtLayerName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLayerName.CheckListItemsMode = NORNERIO.Standard.Controls.DevEx.Eingabe.eCheckListItemsMode.None
        Me.txtLayerName.DisplayMember = ""
        Me.txtLayerName.DisplayText = ""
        Me.txtLayerName.DropDownWidth = 80
        Me.txtLayerName.EingabeToolTip = ""
        Me.txtLayerName.IsButtonEnabled = True
        Me.txtLayerName.IsButtonVisible = False
        Me.txtLayerName.IsCheckForDistinctValues = True
        Me.txtLayerName.IsCheckForListItems = False
        Me.txtLayerName.IsDisableEvents = False
        Me.txtLayerName.IsMultiLine = False
        Me.txtLayerName.IsReadOnly = True
        Me.txtLayerName.IsSorted = False
        Me.txtLayerName.IsUseAdjustWidthComboBox = True
        Me.txtLayerName.Location = New System.Drawing.Point(146, 50)
        Me.txtLayerName.MaxLength = 0
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.OLEDBConnection = Nothing
        Me.txtLayerName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLayerName.SelectOnFocus = True
        Me.txtLayerName.SelectSQL = ""
        Me.txtLayerName.Size = New System.Drawing.Size(400, 20)
        Me.txtLayerName.TabIndex = 1
        Me.txtLayerName.TagExt = Nothing
        Me.txtLayerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLayerName.TextBorderColor = Nothing
        Me.txtLayerName.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtLayerName.Value = ""
        Me.txtLayerName.ValueMember = ""
        '
        'cboEPSGShape
        '
        Me.cboEPSGShape.AccessibleDescription = "Referenzsystem der geöffneten Datei."
        Me.cboEPSGShape.AccessibleName = "Referenzsystem"
        Me.cboEPSGShape.AllowedSystems = ""
        Me.cboEPSGShape.EPSG = CType(31466, NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
        Me.cboEPSGShape.IsReadOnly = False
        Me.cboEPSGShape.Location = New System.Drawing.Point(146, 76)
        Me.cboEPSGShape.Name = "cboEPSGShape"
        Me.cboEPSGShape.NotAllowedSystems = ""
        Me.cboEPSGShape.Size = New System.Drawing.Size(400, 22)
        Me.cboEPSGShape.TabIndex = 2
        '
        'txtShapeField
        '
        Me.txtShapeField.AccessibleDescription = "Attributfeld, aus dem die Werte zur Auswahl kommen."
        Me.txtShapeField.AccessibleName = "Attributfeld"
        Me.txtShapeField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtShapeField.AllowedChars = ""
        Me.txtShapeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeField.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtShapeField.ButtonImage = NORNERIO.Standard.Controls.DevEx.Eingabe.eButtonImage.None
        Me.txtShapeField.ButtonImageUser = Nothing
        Me.txtShapeField.ButtonTabStop = False
        Me.txtShapeField.ButtonToolTip = ""
        Me.txtShapeField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeField.CheckListItemsMode = NORNERIO.Standard.Controls.DevEx.Eingabe.eCheckListItemsMode.None
        Me.txtShapeField.DisplayMember = ""
        Me.txtShapeField.DisplayText = ""
        Me.txtShapeField.DropDownWidth = 80
        Me.txtShapeField.EingabeToolTip = ""
        Me.txtShapeField.IsButtonEnabled = True
        Me.txtShapeField.IsButtonVisible = False
        Me.txtShapeField.IsCheckForDistinctValues = True
        Me.txtShapeField.IsCheckForListItems = False
        Me.txtShapeField.IsDisableEvents = False
        Me.txtShapeField.IsMultiLine = False
        Me.txtShapeField.IsReadOnly = True
        Me.txtShapeField.IsSorted = False
        Me.txtShapeField.IsUseAdjustWidthComboBox = True
        Me.txtShapeField.Location = New System.Drawing.Point(146, 102)
        Me.txtShapeField.MaxLength = 0
        Me.txtShapeField.Name = "txtShapeField"
        Me.txtShapeField.OLEDBConnection = Nothing
        Me.txtShapeField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeField.SelectOnFocus = True
        Me.txtShapeField.SelectSQL = ""
        Me.txtShapeField.Size = New System.Drawing.Size(400, 20)
        Me.txtShapeField.TabIndex = 3
        Me.txtShapeField.TagExt = Nothing
        Me.txtShapeField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeField.TextBorderColor = Nothing
        Me.txtShapeField.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtShapeField.Value = ""
        Me.txtShapeField.ValueMember = ""
        '
        'txtFieldValue
        '
        Me.txtFieldValue.AccessibleDescription = "Wert des Attributfeldes, dessen Element übernommen wird."
        Me.txtFieldValue.AccessibleName = "Attributwert"
        Me.txtFieldValue.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtFieldValue.AllowedChars = ""
        Me.txtFieldValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFieldValue.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtFieldValue.ButtonImage = NORNERIO.Standard.Controls.DevEx.Eingabe.eButtonImage.None
        Me.txtFieldValue.ButtonImageUser = Nothing
        Me.txtFieldValue.ButtonTabStop = False
        Me.txtFieldValue.ButtonToolTip = ""
        Me.txtFieldValue.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFieldValue.CheckListItemsMode = NORNERIO.Standard.Controls.DevEx.Eingabe.eCheckListItemsMode.None
        Me.txtFieldValue.DisplayMember = ""
        Me.txtFieldValue.DisplayText = ""
        Me.txtFieldValue.DropDownWidth = 80
        Me.txtFieldValue.EingabeToolTip = ""
        Me.txtFieldValue.IsButtonEnabled = True
        Me.txtFieldValue.IsButtonVisible = False
        Me.txtFieldValue.IsCheckForDistinctValues = True
        Me.txtFieldValue.IsCheckForListItems = False
        Me.txtFieldValue.IsDisableEvents = False
        Me.txtFieldValue.IsMultiLine = False
        Me.txtFieldValue.IsReadOnly = True
        Me.txtFieldValue.IsSorted = False
        Me.txtFieldValue.IsUseAdjustWidthComboBox = True
        Me.txtFieldValue.Location = New System.Drawing.Point(146, 128)
        Me.txtFieldValue.MaxLength = 0
        Me.txtFieldValue.Name = "txtFieldValue"
        Me.txtFieldValue.OLEDBConnection = Nothing
        Me.txtFieldValue.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFieldValue.SelectOnFocus = True
        Me.txtFieldValue.SelectSQL = ""
        Me.txtFieldValue.Size = New System.Drawing.Size(400, 20)
        Me.txtFieldValue.TabIndex = 4
        Me.txtFieldValue.TagExt = Nothing
        Me.txtFieldValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFieldValue.TextBorderColor = Nothing
        Me.txtFieldValue.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtFieldValue.Value = ""
        Me.txtFieldValue.ValueMember = ""
        '
        'chkAllShapeItems
        '
        Me.chkAllShapeItems.AccessibleDescription = "Übernimmt alle Elemente der Datei statt eines einzelnen."
        Me.chkAllShapeItems.AccessibleName = "Alle Elemente verwenden"
        Me.chkAllShapeItems.Location = New System.Drawing.Point(146, 154)
        Me.chkAllShapeItems.Name = "chkAllShapeItems"
        Me.chkAllShapeItems.Properties.Caption = "Alle enthaltenen Elemente verwenden"
        Me.chkAllShapeItems.Size = New System.Drawing.Size(400, 20)
        Me.chkAllShapeItems.StyleController = Me.LayoutMain
        Me.chkAllShapeItems.TabIndex = 5
        '
        'MapViewer
        '
        Me.MapViewer.AccessibleDescription = "Zeigt die ausgewählten Elemente auf der Karte."
        Me.MapViewer.AccessibleName = "Kartenvorschau"
        Me.MapViewer.AllowNoBackgroundMap = True
        Me.MapViewer.FundpunktName = ""
        Me.MapViewer.IsShowButtonDrawPolygonFill = True
        Me.MapViewer.IsShowButtonSelectItems = False
        Me.MapViewer.IsShowButtonVectorVisible = True
        Me.MapViewer.IsShowButtonZoomToFundpunkt = True
        Me.MapViewer.IsShowButtonZoomToGeometries = True
        Me.MapViewer.IsShowKachelgrenzen = False
        Me.MapViewer.IsShowNoMapImage = True
        Me.MapViewer.IsShowRaster = False
        Me.MapViewer.IsShowToolTips = False
        Me.MapViewer.Location = New System.Drawing.Point(566, 24)
        Me.MapViewer.MapFunction = NORNERIO.Standard.GIS.MapViewer.eMapFunction.None
        Me.MapViewer.Name = "MapViewer"
        Me.MapViewer.Size = New System.Drawing.Size(330, 428)
        Me.MapViewer.StatusBarVisible = False
        Me.MapViewer.TabIndex = 6
        Me.MapViewer.TabStop = False
        Me.MapViewer.ToolBarVisible = True
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFelder, Me.splitKarte, Me.itemMapViewer})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(900, 476)
        Me.Root.Text = "Elemente der Geo-Datei"
        '
        'grpFelder
        '
        Me.grpFelder.GroupBordersVisible = False
        Me.grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeFile, Me.itemLayerName, Me.itemEPSG, Me.itemShapeField, Me.itemFieldValue, Me.itemAllShapeItems, Me.leerFelder})
        Me.grpFelder.Location = New System.Drawing.Point(0, 0)
        Me.grpFelder.Name = "grpFelder"
        Me.grpFelder.Size = New System.Drawing.Size(552, 452)
        Me.grpFelder.TextVisible = False
        '
        'itemShapeFile
        '
        Me.itemShapeFile.Control = Me.txtShapeFile
        Me.itemShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.itemShapeFile.MaxSize = New System.Drawing.Size(0, 26)
        Me.itemShapeFile.MinSize = New System.Drawing.Size(54, 26)
        Me.itemShapeFile.Name = "itemShapeFile"
        Me.itemShapeFile.Size = New System.Drawing.Size(552, 26)
        Me.itemShapeFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeFile.Text = "&Dateipfad"
        '
        'itemLayerName
        '
        Me.itemLayerName.Control = Me.txtLayerName
        Me.itemLayerName.Location = New System.Drawing.Point(0, 26)
        Me.itemLayerName.MaxSize = New System.Drawing.Size(0, 26)
        Me.itemLayerName.MinSize = New System.Drawing.Size(54, 26)
        Me.itemLayerName.Name = "itemLayerName"
        Me.itemLayerName.Size = New System.Drawing.Size(552, 26)
        Me.itemLayerName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLayerName.Text = "&Layer (Geo-Package)"
        '
        'itemEPSG
        '
        Me.itemEPSG.Control = Me.cboEPSGShape
        Me.itemEPSG.Location = New System.Drawing.Point(0, 52)
        Me.itemEPSG.MaxSize = New System.Drawing.Size(0, 26)
        Me.itemEPSG.MinSize = New System.Drawing.Size(54, 26)
        Me.itemEPSG.Name = "itemEPSG"
        Me.itemEPSG.Size = New System.Drawing.Size(552, 26)
        Me.itemEPSG.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEPSG.Text = "&Referenzsystem"
        '
        'itemShapeField
        '
        Me.itemShapeField.Control = Me.txtShapeField
        Me.itemShapeField.Location = New System.Drawing.Point(0, 78)
        Me.itemShapeField.MaxSize = New System.Drawing.Size(0, 26)
        Me.itemShapeField.MinSize = New System.Drawing.Size(54, 26)
        Me.itemShapeField.Name = "itemShapeField"
        Me.itemShapeField.Size = New System.Drawing.Size(552, 26)
        Me.itemShapeField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeField.Text = "&Attributfeld"
        '
        'itemFieldValue
        '
        Me.itemFieldValue.Control = Me.txtFieldValue
        Me.itemFieldValue.Location = New System.Drawing.Point(0, 104)
        Me.itemFieldValue.MaxSize = New System.Drawing.Size(0, 26)
        Me.itemFieldValue.MinSize = New System.Drawing.Size(54, 26)
        Me.itemFieldValue.Name = "itemFieldValue"
        Me.itemFieldValue.Size = New System.Drawing.Size(552, 26)
        Me.itemFieldValue.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFieldValue.Text = "Attribut&wert"
        '
        'itemAllShapeItems
        '
        Me.itemAllShapeItems.Control = Me.chkAllShapeItems
        Me.itemAllShapeItems.Location = New System.Drawing.Point(0, 130)
        Me.itemAllShapeItems.MaxSize = New System.Drawing.Size(0, 26)
        Me.itemAllShapeItems.MinSize = New System.Drawing.Size(54, 26)
        Me.itemAllShapeItems.Name = "itemAllShapeItems"
        Me.itemAllShapeItems.Size = New System.Drawing.Size(552, 26)
        Me.itemAllShapeItems.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAllShapeItems.TextVisible = False
        '
        'leerFelder
        '
        Me.leerFelder.AllowHotTrack = False
        Me.leerFelder.Location = New System.Drawing.Point(0, 156)
        Me.leerFelder.Name = "leerFelder"
        Me.leerFelder.Size = New System.Drawing.Size(552, 296)
        '
        'splitKarte
        '
        Me.splitKarte.AllowHotTrack = True
        Me.splitKarte.Location = New System.Drawing.Point(552, 0)
        Me.splitKarte.Name = "splitKarte"
        Me.splitKarte.Size = New System.Drawing.Size(8, 452)
        '
        'itemMapViewer
        '
        Me.itemMapViewer.Control = Me.MapViewer
        Me.itemMapViewer.Location = New System.Drawing.Point(560, 0)
        Me.itemMapViewer.Name = "itemMapViewer"
        Me.itemMapViewer.Size = New System.Drawing.Size(340, 452)
        Me.itemMapViewer.TextVisible = False
        '
        'frmSearchShapeItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 520)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchShapeItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Element aus Geo-Datei auswählen"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEPSGShape, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShapeField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFieldValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllShapeItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFieldValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllShapeItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitKarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMapViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As FormFooter
    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents txtShapeFile As EingabeFileDialog
    Friend WithEvents txtLayerName As Eingabe
    Friend WithEvents cboEPSGShape As Combo_EPSG
    Friend WithEvents txtShapeField As Eingabe
    Friend WithEvents txtFieldValue As Eingabe
    Friend WithEvents chkAllShapeItems As CheckEdit
    Friend WithEvents MapViewer As BaseClasses.MapViewer
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents grpFelder As LayoutControlGroup
    Friend WithEvents itemShapeFile As LayoutControlItem
    Friend WithEvents itemLayerName As LayoutControlItem
    Friend WithEvents itemEPSG As LayoutControlItem
    Friend WithEvents itemShapeField As LayoutControlItem
    Friend WithEvents itemFieldValue As LayoutControlItem
    Friend WithEvents itemAllShapeItems As LayoutControlItem
    Friend WithEvents leerFelder As EmptySpaceItem
    Friend WithEvents splitKarte As SplitterItem
    Friend WithEvents itemMapViewer As LayoutControlItem
End Class
End Namespace
