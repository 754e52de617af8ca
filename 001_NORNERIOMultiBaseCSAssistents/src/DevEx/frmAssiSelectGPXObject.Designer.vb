Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiSelectGPXObject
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_GPXFile = New DevExpress.XtraWizard.WizardPage()
        Me.lcGPXFile = New DevExpress.XtraLayout.LayoutControl()
        Me.txtGPXFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.lblGPXFileStatus = New DevExpress.XtraEditors.LabelControl()
        Me.rootGPXFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpGPXFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGPXFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerGPXFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Elementauswahl = New DevExpress.XtraWizard.WizardPage()
        Me.lcElementauswahl = New DevExpress.XtraLayout.LayoutControl()
        Me.opt_List = New DevExpress.XtraEditors.CheckEdit()
        Me.lst_Objects = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.opt_Points = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_CloseLines = New DevExpress.XtraEditors.CheckEdit()
        Me.rootElementauswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOptList = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemObjects = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOptPoints = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpGeometrie = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCloseLines = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_GPXFile.SuspendLayout()
        CType(Me.lcGPXFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcGPXFile.SuspendLayout()
        CType(Me.txtGPXFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootGPXFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGPXFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGPXFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerGPXFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Elementauswahl.SuspendLayout()
        CType(Me.lcElementauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcElementauswahl.SuspendLayout()
        CType(Me.opt_List.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opt_Points.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_CloseLines.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootElementauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOptList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOptPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGeometrie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCloseLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent zur Auswahl eines Geometrieelementes aus einer GPX- oder KML-Datei."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_GPXFile)
        Me.WizardControl.Controls.Add(Me.Page_Elementauswahl)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_GPXFile, Me.Page_Elementauswahl})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'Page_GPXFile
        '
        Me.Page_GPXFile.Controls.Add(Me.lcGPXFile)
        Me.Page_GPXFile.DescriptionText = "Wählen Sie eine GPX-Datei als Datenquelle aus."
        Me.Page_GPXFile.Name = "Page_GPXFile"
        Me.Page_GPXFile.Size = New System.Drawing.Size(600, 281)
        Me.Page_GPXFile.Text = "GPX-Datei auswählen"
        '
        'lcGPXFile
        '
        Me.lcGPXFile.Controls.Add(Me.txtGPXFile)
        Me.lcGPXFile.Controls.Add(Me.lblGPXFileStatus)
        Me.lcGPXFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcGPXFile.Location = New System.Drawing.Point(0, 0)
        Me.lcGPXFile.Name = "lcGPXFile"
        Me.lcGPXFile.Root = Me.rootGPXFile
        Me.lcGPXFile.Size = New System.Drawing.Size(600, 281)
        Me.lcGPXFile.TabIndex = 0
        Me.lcGPXFile.Text = "lcGPXFile"
        '
        'txtGPXFile
        '
        Me.txtGPXFile.AccessibleDescription = "Datei, aus der das Geometrieelement gewählt wird."
        Me.txtGPXFile.AccessibleName = "Datenquelle"
        Me.txtGPXFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGPXFile.AllowedChars = ""
        Me.txtGPXFile.IsReadOnly = True
        Me.txtGPXFile.Location = New System.Drawing.Point(26, 38)
        Me.txtGPXFile.MaxLength = 0
        Me.txtGPXFile.Name = "txtGPXFile"
        Me.txtGPXFile.SelectOnFocus = True
        Me.txtGPXFile.Size = New System.Drawing.Size(548, 21)
        Me.txtGPXFile.TabIndex = 0
        Me.txtGPXFile.Value = ""
        '
        'lblGPXFileStatus
        '
        Me.lblGPXFileStatus.AccessibleDescription = "Meldet, ob die gewählte Datei verwertbar ist."
        Me.lblGPXFileStatus.AccessibleName = "Zustand der Datei"
        Me.lblGPXFileStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblGPXFileStatus.Location = New System.Drawing.Point(26, 63)
        Me.lblGPXFileStatus.Name = "lblGPXFileStatus"
        Me.lblGPXFileStatus.Size = New System.Drawing.Size(548, 13)
        Me.lblGPXFileStatus.StyleController = Me.lcGPXFile
        Me.lblGPXFileStatus.TabIndex = 1
        Me.lblGPXFileStatus.Text = ""
        '
        'rootGPXFile
        '
        Me.rootGPXFile.GroupBordersVisible = False
        Me.rootGPXFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGPXFile})
        Me.rootGPXFile.Name = "rootGPXFile"
        Me.rootGPXFile.Size = New System.Drawing.Size(600, 281)
        Me.rootGPXFile.TextVisible = False
        '
        'grpGPXFile
        '
        Me.grpGPXFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGPXFile, Me.itemStatus, Me.leerGPXFile})
        Me.grpGPXFile.Location = New System.Drawing.Point(0, 0)
        Me.grpGPXFile.Name = "grpGPXFile"
        Me.grpGPXFile.Size = New System.Drawing.Size(580, 261)
        Me.grpGPXFile.Text = "Importdatei"
        '
        'itemGPXFile
        '
        Me.itemGPXFile.Control = Me.txtGPXFile
        Me.itemGPXFile.Location = New System.Drawing.Point(0, 0)
        Me.itemGPXFile.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemGPXFile.MinSize = New System.Drawing.Size(54, 25)
        Me.itemGPXFile.Name = "itemGPXFile"
        Me.itemGPXFile.Size = New System.Drawing.Size(556, 25)
        Me.itemGPXFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemGPXFile.TextVisible = False
        '
        'itemStatus
        '
        Me.itemStatus.Control = Me.lblGPXFileStatus
        Me.itemStatus.Location = New System.Drawing.Point(0, 25)
        Me.itemStatus.MaxSize = New System.Drawing.Size(0, 17)
        Me.itemStatus.MinSize = New System.Drawing.Size(54, 17)
        Me.itemStatus.Name = "itemStatus"
        Me.itemStatus.Size = New System.Drawing.Size(556, 17)
        Me.itemStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStatus.TextVisible = False
        '
        'leerGPXFile
        '
        Me.leerGPXFile.AllowHotTrack = False
        Me.leerGPXFile.Location = New System.Drawing.Point(0, 42)
        Me.leerGPXFile.Name = "leerGPXFile"
        Me.leerGPXFile.Size = New System.Drawing.Size(556, 196)
        '
        'Page_Elementauswahl
        '
        Me.Page_Elementauswahl.Controls.Add(Me.lcElementauswahl)
        Me.Page_Elementauswahl.DescriptionText = "Wählen Sie das zu übernehmende Element aus."
        Me.Page_Elementauswahl.Name = "Page_Elementauswahl"
        Me.Page_Elementauswahl.Size = New System.Drawing.Size(600, 281)
        Me.Page_Elementauswahl.Text = "Elementauswahl"
        '
        'lcElementauswahl
        '
        Me.lcElementauswahl.Controls.Add(Me.opt_List)
        Me.lcElementauswahl.Controls.Add(Me.lst_Objects)
        Me.lcElementauswahl.Controls.Add(Me.opt_Points)
        Me.lcElementauswahl.Controls.Add(Me.chk_CloseLines)
        Me.lcElementauswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcElementauswahl.Location = New System.Drawing.Point(0, 0)
        Me.lcElementauswahl.Name = "lcElementauswahl"
        Me.lcElementauswahl.Root = Me.rootElementauswahl
        Me.lcElementauswahl.Size = New System.Drawing.Size(600, 281)
        Me.lcElementauswahl.TabIndex = 0
        Me.lcElementauswahl.Text = "lcElementauswahl"
        '
        'opt_List
        '
        Me.opt_List.AccessibleDescription = "Übernimmt ein einzelnes Element aus der Liste."
        Me.opt_List.AccessibleName = "Element auswählen"
        Me.opt_List.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.opt_List.EditValue = True
        Me.opt_List.Location = New System.Drawing.Point(26, 38)
        Me.opt_List.Name = "opt_List"
        Me.opt_List.Properties.Caption = "ein GPX-Element auswählen"
        Me.opt_List.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opt_List.Properties.RadioGroupIndex = 1
        Me.opt_List.Size = New System.Drawing.Size(548, 20)
        Me.opt_List.StyleController = Me.lcElementauswahl
        Me.opt_List.TabIndex = 0
        Me.opt_List.TabStop = False
        '
        'lst_Objects
        '
        Me.lst_Objects.AccessibleDescription = "Die Geometrieelemente der gewählten Datei."
        Me.lst_Objects.AccessibleName = "Elemente"
        Me.lst_Objects.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lst_Objects.Location = New System.Drawing.Point(42, 62)
        Me.lst_Objects.Name = "lst_Objects"
        Me.lst_Objects.Size = New System.Drawing.Size(532, 130)
        Me.lst_Objects.TabIndex = 1
        '
        'opt_Points
        '
        Me.opt_Points.AccessibleDescription = "Verbindet alle Punktobjekte der Datei zu einem Linienobjekt."
        Me.opt_Points.AccessibleName = "Punkte zu Linie verbinden"
        Me.opt_Points.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.opt_Points.Location = New System.Drawing.Point(26, 196)
        Me.opt_Points.Name = "opt_Points"
        Me.opt_Points.Properties.Caption = "alle enthaltenen Punktobjekte zu einem Linienobjekt verbinden"
        Me.opt_Points.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opt_Points.Properties.RadioGroupIndex = 1
        Me.opt_Points.Size = New System.Drawing.Size(548, 20)
        Me.opt_Points.StyleController = Me.lcElementauswahl
        Me.opt_Points.TabIndex = 2
        Me.opt_Points.TabStop = False
        '
        'chk_CloseLines
        '
        Me.chk_CloseLines.AccessibleDescription = "Schließt Linienobjekte zu Polygonen."
        Me.chk_CloseLines.AccessibleName = "Linien zu Polygonen schließen"
        Me.chk_CloseLines.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chk_CloseLines.Location = New System.Drawing.Point(26, 238)
        Me.chk_CloseLines.Name = "chk_CloseLines"
        Me.chk_CloseLines.Properties.Caption = "Linienobjekte zu Polygonobjekten &schließen"
        Me.chk_CloseLines.Size = New System.Drawing.Size(548, 20)
        Me.chk_CloseLines.StyleController = Me.lcElementauswahl
        Me.chk_CloseLines.TabIndex = 3
        '
        'rootElementauswahl
        '
        Me.rootElementauswahl.GroupBordersVisible = False
        Me.rootElementauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_1, Me.grpGeometrie})
        Me.rootElementauswahl.Name = "rootElementauswahl"
        Me.rootElementauswahl.Size = New System.Drawing.Size(600, 281)
        Me.rootElementauswahl.TextVisible = False
        '
        'grp_1
        '
        Me.grp_1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOptList, Me.itemObjects, Me.itemOptPoints})
        Me.grp_1.Location = New System.Drawing.Point(0, 0)
        Me.grp_1.Name = "grp_1"
        Me.grp_1.Size = New System.Drawing.Size(580, 204)
        Me.grp_1.Text = "Elementauswahl"
        '
        'itemOptList
        '
        Me.itemOptList.Control = Me.opt_List
        Me.itemOptList.Location = New System.Drawing.Point(0, 0)
        Me.itemOptList.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOptList.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOptList.Name = "itemOptList"
        Me.itemOptList.Size = New System.Drawing.Size(556, 25)
        Me.itemOptList.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOptList.TextVisible = False
        '
        'itemObjects
        '
        Me.itemObjects.Control = Me.lst_Objects
        Me.itemObjects.Location = New System.Drawing.Point(0, 25)
        Me.itemObjects.Name = "itemObjects"
        Me.itemObjects.Padding = New DevExpress.XtraLayout.Utils.Padding(16, 0, 0, 0)
        Me.itemObjects.Size = New System.Drawing.Size(556, 134)
        Me.itemObjects.TextVisible = False
        '
        'itemOptPoints
        '
        Me.itemOptPoints.Control = Me.opt_Points
        Me.itemOptPoints.Location = New System.Drawing.Point(0, 159)
        Me.itemOptPoints.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOptPoints.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOptPoints.Name = "itemOptPoints"
        Me.itemOptPoints.Size = New System.Drawing.Size(556, 25)
        Me.itemOptPoints.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOptPoints.TextVisible = False
        '
        'grpGeometrie
        '
        Me.grpGeometrie.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCloseLines})
        Me.grpGeometrie.Location = New System.Drawing.Point(0, 204)
        Me.grpGeometrie.Name = "grpGeometrie"
        Me.grpGeometrie.Size = New System.Drawing.Size(580, 57)
        Me.grpGeometrie.Text = "Geometrieanpassung"
        '
        'itemCloseLines
        '
        Me.itemCloseLines.Control = Me.chk_CloseLines
        Me.itemCloseLines.Location = New System.Drawing.Point(0, 0)
        Me.itemCloseLines.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCloseLines.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCloseLines.Name = "itemCloseLines"
        Me.itemCloseLines.Size = New System.Drawing.Size(556, 25)
        Me.itemCloseLines.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCloseLines.TextVisible = False
        '
        'frmAssiSelectGPXObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiSelectGPXObject"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Geometrie zuordnen (GPX-Datei)"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_GPXFile.ResumeLayout(False)
        CType(Me.lcGPXFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcGPXFile.ResumeLayout(False)
        CType(Me.txtGPXFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootGPXFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGPXFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGPXFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerGPXFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Elementauswahl.ResumeLayout(False)
        CType(Me.lcElementauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcElementauswahl.ResumeLayout(False)
        CType(Me.opt_List.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opt_Points.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_CloseLines.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootElementauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOptList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemObjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOptPoints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGeometrie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCloseLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_GPXFile As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcGPXFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtGPXFile As Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents lblGPXFileStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootGPXFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGPXFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGPXFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerGPXFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Elementauswahl As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcElementauswahl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents opt_List As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lst_Objects As Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents opt_Points As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_CloseLines As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootElementauswahl As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemOptList As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemObjects As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOptPoints As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpGeometrie As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCloseLines As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
