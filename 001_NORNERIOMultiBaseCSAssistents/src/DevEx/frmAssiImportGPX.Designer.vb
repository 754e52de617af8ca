Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportGPX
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
        components = New System.ComponentModel.Container()
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Page_GPXFile = New DevExpress.XtraWizard.WizardPage()
        lcGPXFile = New DevExpress.XtraLayout.LayoutControl()
        txtGPXFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        lblGPXFileStatus = New DevExpress.XtraEditors.LabelControl()
        cboFolder = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        rootGPXFile = New DevExpress.XtraLayout.LayoutControlGroup()
        grpGPXFile = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGPXFile = New DevExpress.XtraLayout.LayoutControlItem()
        itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        grpGeometriedaten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemFolder = New DevExpress.XtraLayout.LayoutControlItem()
        leerFolder = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Options = New DevExpress.XtraWizard.WizardPage()
        lcOptions = New DevExpress.XtraLayout.LayoutControl()
        lst_Objects = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        chkUsePoints = New DevExpress.XtraEditors.CheckEdit()
        chkUseLines = New DevExpress.XtraEditors.CheckEdit()
        chkUsePolygons = New DevExpress.XtraEditors.CheckEdit()
        chk_PointsToLines = New DevExpress.XtraEditors.CheckEdit()
        chk_CloseLines = New DevExpress.XtraEditors.CheckEdit()
        rootOptions = New DevExpress.XtraLayout.LayoutControlGroup()
        grpItems = New DevExpress.XtraLayout.LayoutControlGroup()
        itemObjects = New DevExpress.XtraLayout.LayoutControlItem()
        itemUsePoints = New DevExpress.XtraLayout.LayoutControlItem()
        itemUseLines = New DevExpress.XtraLayout.LayoutControlItem()
        itemUsePolygons = New DevExpress.XtraLayout.LayoutControlItem()
        grpWeitere = New DevExpress.XtraLayout.LayoutControlGroup()
        itemPointsToLines = New DevExpress.XtraLayout.LayoutControlItem()
        itemCloseLines = New DevExpress.XtraLayout.LayoutControlItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_GPXFile.SuspendLayout()
        CType(lcGPXFile, ComponentModel.ISupportInitialize).BeginInit()
        lcGPXFile.SuspendLayout()
        CType(txtGPXFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboFolder, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootGPXFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpGPXFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGPXFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStatus, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpGeometriedaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemFolder, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerFolder, ComponentModel.ISupportInitialize).BeginInit()
        Page_Options.SuspendLayout()
        CType(lcOptions, ComponentModel.ISupportInitialize).BeginInit()
        lcOptions.SuspendLayout()
        CType(chkUsePoints.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUseLines.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUsePolygons.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chk_PointsToLines.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chk_CloseLines.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootOptions, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemObjects, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUsePoints, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUseLines, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUsePolygons, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpWeitere, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPointsToLines, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCloseLines, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent für den Import von Geometriedaten aus einer GPX- oder KML-Datei."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_GPXFile)
        WizardControl.Controls.Add(Page_Options)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_GPXFile, Page_Options})
        WizardControl.Size = New Size(634, 448)
        WizardControl.TabIndex = 0
        ' 
        ' Page_GPXFile
        ' 
        Page_GPXFile.Controls.Add(lcGPXFile)
        Page_GPXFile.DescriptionText = "Wählen Sie eine GPX-Datei als Datenquelle aus."
        Page_GPXFile.Name = "Page_GPXFile"
        Page_GPXFile.Size = New Size(600, 281)
        Page_GPXFile.Text = "GPX-Datei auswählen"
        ' 
        ' lcGPXFile
        ' 
        lcGPXFile.Controls.Add(txtGPXFile)
        lcGPXFile.Controls.Add(lblGPXFileStatus)
        lcGPXFile.Controls.Add(cboFolder)
        lcGPXFile.Dock = DockStyle.Fill
        lcGPXFile.Location = New Point(0, 0)
        lcGPXFile.Name = "lcGPXFile"
        lcGPXFile.Root = rootGPXFile
        lcGPXFile.Size = New Size(600, 281)
        lcGPXFile.TabIndex = 0
        lcGPXFile.Text = "lcGPXFile"
        ' 
        ' txtGPXFile
        ' 
        txtGPXFile.AccessibleDescription = "Datei, aus der die Geometriedaten gelesen werden."
        txtGPXFile.AccessibleName = "Datenquelle"
        txtGPXFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        txtGPXFile.AllowedChars = ""
        txtGPXFile.IsReadOnly = True
        txtGPXFile.Location = New Point(26, 38)
        txtGPXFile.MaxLength = 0
        txtGPXFile.Name = "txtGPXFile"
        txtGPXFile.SelectOnFocus = True
        txtGPXFile.Size = New Size(548, 21)
        txtGPXFile.TabIndex = 0
        txtGPXFile.Value = ""
        ' 
        ' lblGPXFileStatus
        ' 
        lblGPXFileStatus.AccessibleDescription = "Meldet, ob die gewählte Datei verwertbar ist."
        lblGPXFileStatus.AccessibleName = "Zustand der Datei"
        lblGPXFileStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        lblGPXFileStatus.Location = New Point(26, 63)
        lblGPXFileStatus.Name = "lblGPXFileStatus"
        lblGPXFileStatus.Size = New Size(548, 13)
        lblGPXFileStatus.StyleController = lcGPXFile
        lblGPXFileStatus.TabIndex = 1
        lblGPXFileStatus.Text = ""
        ' 
        ' cboFolder
        ' 
        cboFolder.AccessibleDescription = "Ordner in der Datei, aus dem die Elemente übernommen werden."
        cboFolder.AccessibleName = "Geometriedaten"
        cboFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        cboFolder.IsReadOnly = True
        cboFolder.Location = New Point(26, 105)
        cboFolder.Name = "cboFolder"
        cboFolder.SelectOnFocus = True
        cboFolder.Size = New Size(548, 21)
        cboFolder.TabIndex = 2
        ' 
        ' rootGPXFile
        ' 
        rootGPXFile.GroupBordersVisible = False
        rootGPXFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpGPXFile, grpGeometriedaten})
        rootGPXFile.Name = "rootGPXFile"
        rootGPXFile.Size = New Size(600, 281)
        rootGPXFile.TextVisible = False
        ' 
        ' grpGPXFile
        ' 
        grpGPXFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGPXFile, itemStatus})
        grpGPXFile.Location = New Point(0, 0)
        grpGPXFile.Name = "grpGPXFile"
        grpGPXFile.Size = New Size(580, 67)
        grpGPXFile.Text = "Importdatei"
        ' 
        ' itemGPXFile
        ' 
        itemGPXFile.Control = txtGPXFile
        itemGPXFile.Location = New Point(0, 0)
        itemGPXFile.MaxSize = New Size(0, 25)
        itemGPXFile.MinSize = New Size(54, 25)
        itemGPXFile.Name = "itemGPXFile"
        itemGPXFile.Size = New Size(556, 25)
        itemGPXFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemGPXFile.TextVisible = False
        ' 
        ' itemStatus
        ' 
        itemStatus.Control = lblGPXFileStatus
        itemStatus.Location = New Point(0, 25)
        itemStatus.MaxSize = New Size(0, 17)
        itemStatus.MinSize = New Size(54, 17)
        itemStatus.Name = "itemStatus"
        itemStatus.Size = New Size(556, 17)
        itemStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemStatus.TextVisible = False
        ' 
        ' grpGeometriedaten
        ' 
        grpGeometriedaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemFolder, leerFolder})
        grpGeometriedaten.Location = New Point(0, 67)
        grpGeometriedaten.Name = "grpGeometriedaten"
        grpGeometriedaten.Size = New Size(580, 194)
        grpGeometriedaten.Text = "Zu importierende Geometriedaten"
        ' 
        ' itemFolder
        ' 
        itemFolder.Control = cboFolder
        itemFolder.Location = New Point(0, 0)
        itemFolder.MaxSize = New Size(0, 25)
        itemFolder.MinSize = New Size(54, 25)
        itemFolder.Name = "itemFolder"
        itemFolder.Size = New Size(556, 25)
        itemFolder.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemFolder.TextVisible = False
        ' 
        ' leerFolder
        ' 
        leerFolder.AllowHotTrack = False
        leerFolder.Location = New Point(0, 25)
        leerFolder.Name = "leerFolder"
        leerFolder.Size = New Size(556, 146)
        ' 
        ' Page_Options
        ' 
        Page_Options.Controls.Add(lcOptions)
        Page_Options.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Page_Options.Name = "Page_Options"
        Page_Options.Size = New Size(600, 281)
        Page_Options.Text = "Importoptionen"
        ' 
        ' lcOptions
        ' 
        lcOptions.Controls.Add(lst_Objects)
        lcOptions.Controls.Add(chkUsePoints)
        lcOptions.Controls.Add(chkUseLines)
        lcOptions.Controls.Add(chkUsePolygons)
        lcOptions.Controls.Add(chk_PointsToLines)
        lcOptions.Controls.Add(chk_CloseLines)
        lcOptions.Dock = DockStyle.Fill
        lcOptions.Location = New Point(0, 0)
        lcOptions.Name = "lcOptions"
        lcOptions.Root = rootOptions
        lcOptions.Size = New Size(600, 281)
        lcOptions.TabIndex = 0
        lcOptions.Text = "lcOptions"
        ' 
        ' lst_Objects
        ' 
        lst_Objects.AccessibleDescription = "Zeigt, wie viele Punkte, Linien und Polygone die Datei enthält."
        lst_Objects.AccessibleName = "Enthaltene Elemente"
        lst_Objects.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        lst_Objects.Enabled = False
        lst_Objects.Location = New Point(26, 38)
        lst_Objects.Name = "lst_Objects"
        lst_Objects.SelectionMode = SelectionMode.None
        lst_Objects.Size = New Size(548, 79)
        lst_Objects.TabIndex = 0
        ' 
        ' chkUsePoints
        ' 
        chkUsePoints.AccessibleDescription = "Übernimmt die Punktobjekte aus der Datei."
        chkUsePoints.AccessibleName = "Punktobjekte verwenden"
        chkUsePoints.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        chkUsePoints.EditValue = True
        chkUsePoints.Location = New Point(26, 121)
        chkUsePoints.Name = "chkUsePoints"
        chkUsePoints.Properties.Caption = "Enthaltene &Punktobjekte verwenden"
        chkUsePoints.Size = New Size(548, 20)
        chkUsePoints.StyleController = lcOptions
        chkUsePoints.TabIndex = 1
        ' 
        ' chkUseLines
        ' 
        chkUseLines.AccessibleDescription = "Übernimmt die Linienobjekte aus der Datei."
        chkUseLines.AccessibleName = "Linienobjekte verwenden"
        chkUseLines.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        chkUseLines.EditValue = True
        chkUseLines.Location = New Point(26, 146)
        chkUseLines.Name = "chkUseLines"
        chkUseLines.Properties.Caption = "Enthaltene &Linienobjekte verwenden"
        chkUseLines.Size = New Size(548, 20)
        chkUseLines.StyleController = lcOptions
        chkUseLines.TabIndex = 2
        ' 
        ' chkUsePolygons
        ' 
        chkUsePolygons.AccessibleDescription = "Übernimmt die Polygonobjekte aus der Datei."
        chkUsePolygons.AccessibleName = "Polygonobjekte verwenden"
        chkUsePolygons.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        chkUsePolygons.EditValue = True
        chkUsePolygons.Location = New Point(26, 171)
        chkUsePolygons.Name = "chkUsePolygons"
        chkUsePolygons.Properties.Caption = "Enthaltene Pol&ygonobjekte verwenden"
        chkUsePolygons.Size = New Size(548, 20)
        chkUsePolygons.StyleController = lcOptions
        chkUsePolygons.TabIndex = 3
        ' 
        ' chk_PointsToLines
        ' 
        chk_PointsToLines.AccessibleDescription = "Verbindet die Punktobjekte in ihrer Reihenfolge zu einem Linienobjekt."
        chk_PointsToLines.AccessibleName = "Punkte zu Linie verbinden"
        chk_PointsToLines.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        chk_PointsToLines.Location = New Point(26, 213)
        chk_PointsToLines.Name = "chk_PointsToLines"
        chk_PointsToLines.Properties.Caption = "Enthaltene Punktobjekte zu einem Linienobjekt &verbinden"
        chk_PointsToLines.Size = New Size(548, 20)
        chk_PointsToLines.StyleController = lcOptions
        chk_PointsToLines.TabIndex = 4
        ' 
        ' chk_CloseLines
        ' 
        chk_CloseLines.AccessibleDescription = "Schließt die Linienobjekte zu Polygonen."
        chk_CloseLines.AccessibleName = "Linien zu Polygonen schließen"
        chk_CloseLines.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        chk_CloseLines.Location = New Point(26, 238)
        chk_CloseLines.Name = "chk_CloseLines"
        chk_CloseLines.Properties.Caption = "Linienobjekte zu Polygonobjekten &schließen"
        chk_CloseLines.Size = New Size(548, 20)
        chk_CloseLines.StyleController = lcOptions
        chk_CloseLines.TabIndex = 5
        ' 
        ' rootOptions
        ' 
        rootOptions.GroupBordersVisible = False
        rootOptions.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpItems, grpWeitere})
        rootOptions.Name = "rootOptions"
        rootOptions.Size = New Size(600, 281)
        rootOptions.TextVisible = False
        ' 
        ' grpItems
        ' 
        grpItems.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemObjects, itemUsePoints, itemUseLines, itemUsePolygons})
        grpItems.Location = New Point(0, 0)
        grpItems.Name = "grpItems"
        grpItems.Size = New Size(580, 179)
        grpItems.Text = "Enthaltene Elemente"
        ' 
        ' itemObjects
        ' 
        itemObjects.Control = lst_Objects
        itemObjects.Location = New Point(0, 0)
        itemObjects.MaxSize = New Size(0, 83)
        itemObjects.MinSize = New Size(54, 83)
        itemObjects.Name = "itemObjects"
        itemObjects.Size = New Size(556, 83)
        itemObjects.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemObjects.TextVisible = False
        ' 
        ' itemUsePoints
        ' 
        itemUsePoints.Control = chkUsePoints
        itemUsePoints.Location = New Point(0, 83)
        itemUsePoints.MaxSize = New Size(0, 25)
        itemUsePoints.MinSize = New Size(54, 25)
        itemUsePoints.Name = "itemUsePoints"
        itemUsePoints.Size = New Size(556, 25)
        itemUsePoints.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUsePoints.TextVisible = False
        ' 
        ' itemUseLines
        ' 
        itemUseLines.Control = chkUseLines
        itemUseLines.Location = New Point(0, 108)
        itemUseLines.MaxSize = New Size(0, 25)
        itemUseLines.MinSize = New Size(54, 25)
        itemUseLines.Name = "itemUseLines"
        itemUseLines.Size = New Size(556, 25)
        itemUseLines.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUseLines.TextVisible = False
        ' 
        ' itemUsePolygons
        ' 
        itemUsePolygons.Control = chkUsePolygons
        itemUsePolygons.Location = New Point(0, 133)
        itemUsePolygons.MaxSize = New Size(0, 25)
        itemUsePolygons.MinSize = New Size(54, 25)
        itemUsePolygons.Name = "itemUsePolygons"
        itemUsePolygons.Size = New Size(556, 25)
        itemUsePolygons.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUsePolygons.TextVisible = False
        ' 
        ' grpWeitere
        ' 
        grpWeitere.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemPointsToLines, itemCloseLines})
        grpWeitere.Location = New Point(0, 179)
        grpWeitere.Name = "grpWeitere"
        grpWeitere.Size = New Size(580, 82)
        grpWeitere.Text = "Weitere Importoptionen"
        ' 
        ' itemPointsToLines
        ' 
        itemPointsToLines.Control = chk_PointsToLines
        itemPointsToLines.Location = New Point(0, 0)
        itemPointsToLines.MaxSize = New Size(0, 25)
        itemPointsToLines.MinSize = New Size(54, 25)
        itemPointsToLines.Name = "itemPointsToLines"
        itemPointsToLines.Size = New Size(556, 25)
        itemPointsToLines.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemPointsToLines.TextVisible = False
        ' 
        ' itemCloseLines
        ' 
        itemCloseLines.Control = chk_CloseLines
        itemCloseLines.Location = New Point(0, 25)
        itemCloseLines.MaxSize = New Size(0, 25)
        itemCloseLines.MinSize = New Size(54, 25)
        itemCloseLines.Name = "itemCloseLines"
        itemCloseLines.Size = New Size(556, 25)
        itemCloseLines.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemCloseLines.TextVisible = False
        ' 
        ' frmAssiImportGPX
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 448)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiImportGPX"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "GPX-Datei importieren"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_GPXFile.ResumeLayout(False)
        CType(lcGPXFile, ComponentModel.ISupportInitialize).EndInit()
        lcGPXFile.ResumeLayout(False)
        CType(txtGPXFile, ComponentModel.ISupportInitialize).EndInit()
        CType(cboFolder, ComponentModel.ISupportInitialize).EndInit()
        CType(rootGPXFile, ComponentModel.ISupportInitialize).EndInit()
        CType(grpGPXFile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGPXFile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemStatus, ComponentModel.ISupportInitialize).EndInit()
        CType(grpGeometriedaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemFolder, ComponentModel.ISupportInitialize).EndInit()
        CType(leerFolder, ComponentModel.ISupportInitialize).EndInit()
        Page_Options.ResumeLayout(False)
        CType(lcOptions, ComponentModel.ISupportInitialize).EndInit()
        lcOptions.ResumeLayout(False)
        CType(chkUsePoints.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkUseLines.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkUsePolygons.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chk_PointsToLines.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chk_CloseLines.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootOptions, ComponentModel.ISupportInitialize).EndInit()
        CType(grpItems, ComponentModel.ISupportInitialize).EndInit()
        CType(itemObjects, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUsePoints, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUseLines, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUsePolygons, ComponentModel.ISupportInitialize).EndInit()
        CType(grpWeitere, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPointsToLines, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCloseLines, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_GPXFile As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcGPXFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtGPXFile As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents lblGPXFileStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboFolder As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents rootGPXFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGPXFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGPXFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpGeometriedaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFolder As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFolder As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Options As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOptions As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lst_Objects As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents chkUsePoints As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseLines As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUsePolygons As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_PointsToLines As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_CloseLines As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootOptions As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpItems As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemObjects As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUsePoints As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseLines As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUsePolygons As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWeitere As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemPointsToLines As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCloseLines As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
