Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiAnalysisBiber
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
        components = New ComponentModel.Container()
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Page_Jahr = New DevExpress.XtraWizard.WizardPage()
        lcJahr = New DevExpress.XtraLayout.LayoutControl()
        txtJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        rootJahr = New DevExpress.XtraLayout.LayoutControlGroup()
        grpJahr = New DevExpress.XtraLayout.LayoutControlGroup()
        itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        leerJahr = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Shape = New DevExpress.XtraWizard.WizardPage()
        lcShape = New DevExpress.XtraLayout.LayoutControl()
        txtShapeFile = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        cboShapeField = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        txtEPSG = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        chkExtendedList = New DevExpress.XtraEditors.CheckEdit()
        chkUseVorjahre = New DevExpress.XtraEditors.CheckEdit()
        rootShape = New DevExpress.XtraLayout.LayoutControlGroup()
        grpShapeDatei = New DevExpress.XtraLayout.LayoutControlGroup()
        itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
        itemShapeField = New DevExpress.XtraLayout.LayoutControlItem()
        itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        grpWeitere = New DevExpress.XtraLayout.LayoutControlGroup()
        itemExtendedList = New DevExpress.XtraLayout.LayoutControlItem()
        itemUseVorjahre = New DevExpress.XtraLayout.LayoutControlItem()
        leerShape = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Jahr.SuspendLayout()
        CType(lcJahr, ComponentModel.ISupportInitialize).BeginInit()
        lcJahr.SuspendLayout()
        CType(txtJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerJahr, ComponentModel.ISupportInitialize).BeginInit()
        Page_Shape.SuspendLayout()
        CType(lcShape, ComponentModel.ISupportInitialize).BeginInit()
        lcShape.SuspendLayout()
        CType(txtShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboShapeField, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtEPSG, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkExtendedList.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUseVorjahre.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootShape, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpShapeDatei, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemShapeField, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpWeitere, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemExtendedList, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUseVorjahre, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerShape, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent für die Biber-Auswertung."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_Jahr)
        WizardControl.Controls.Add(Page_Shape)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Jahr, Page_Shape})
        WizardControl.Size = New Size(634, 448)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Jahr
        ' 
        Page_Jahr.Controls.Add(lcJahr)
        Page_Jahr.DescriptionText = "Hier können Sie das Jahr für die Auswertung festlegen."
        Page_Jahr.Name = "Page_Jahr"
        Page_Jahr.Size = New Size(600, 281)
        Page_Jahr.Text = "Auswertungsjahr festlegen"
        ' 
        ' lcJahr
        ' 
        lcJahr.Controls.Add(txtJahr)
        lcJahr.Dock = DockStyle.Fill
        lcJahr.Location = New Point(0, 0)
        lcJahr.Name = "lcJahr"
        lcJahr.Root = rootJahr
        lcJahr.Size = New Size(600, 281)
        lcJahr.TabIndex = 0
        lcJahr.Text = "lcJahr"
        ' 
        ' txtJahr
        ' 
        txtJahr.AccessibleDescription = "Jahr, für das die Auswertung erstellt wird."
        txtJahr.AccessibleName = "Auswertungsjahr"
        txtJahr.AccessibleRole = AccessibleRole.Text
        txtJahr.AllowedChars = "0123456789"
        txtJahr.Location = New Point(84, 38)
        txtJahr.MaxLength = 4
        txtJahr.Name = "txtJahr"
        txtJahr.SelectOnFocus = True
        txtJahr.Size = New Size(490, 21)
        txtJahr.TabIndex = 0
        txtJahr.Value = ""
        ' 
        ' rootJahr
        ' 
        rootJahr.GroupBordersVisible = False
        rootJahr.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpJahr})
        rootJahr.Name = "rootJahr"
        rootJahr.Size = New Size(600, 281)
        rootJahr.TextVisible = False
        ' 
        ' grpJahr
        ' 
        grpJahr.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemJahr, leerJahr})
        grpJahr.Location = New Point(0, 0)
        grpJahr.Name = "grpJahr"
        grpJahr.Size = New Size(580, 261)
        grpJahr.Text = "Auswertungsjahr"
        ' 
        ' itemJahr
        ' 
        itemJahr.Control = txtJahr
        itemJahr.Location = New Point(0, 0)
        itemJahr.MaxSize = New Size(0, 25)
        itemJahr.MinSize = New Size(54, 25)
        itemJahr.Name = "itemJahr"
        itemJahr.Size = New Size(556, 25)
        itemJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemJahr.Text = "&Jahr"
        ' 
        ' leerJahr
        ' 
        leerJahr.AllowHotTrack = False
        leerJahr.Location = New Point(0, 25)
        leerJahr.Name = "leerJahr"
        leerJahr.Size = New Size(556, 196)
        ' 
        ' Page_Shape
        ' 
        Page_Shape.Controls.Add(lcShape)
        Page_Shape.DescriptionText = "Hier können Sie die Shape-Datei für die räumliche Zuordnung und weitere Einste" &
    "llungen festlegen."
        Page_Shape.Name = "Page_Shape"
        Page_Shape.Size = New Size(600, 281)
        Page_Shape.Text = "Shape-Datei und Ausgabeoptionen festlegen"
        ' 
        ' lcShape
        ' 
        lcShape.Controls.Add(txtShapeFile)
        lcShape.Controls.Add(cboShapeField)
        lcShape.Controls.Add(txtEPSG)
        lcShape.Controls.Add(chkExtendedList)
        lcShape.Controls.Add(chkUseVorjahre)
        lcShape.Dock = DockStyle.Fill
        lcShape.Location = New Point(0, 0)
        lcShape.Name = "lcShape"
        lcShape.Root = rootShape
        lcShape.Size = New Size(600, 281)
        lcShape.TabIndex = 0
        lcShape.Text = "lcShape"
        ' 
        ' txtShapeFile
        ' 
        txtShapeFile.AccessibleDescription = "Polygon-Shape-Datei, über die die Beobachtungen räumlich zugeordnet werden."
        txtShapeFile.AccessibleName = "Polygon-Shape-Datei"
        txtShapeFile.AccessibleRole = AccessibleRole.Text
        txtShapeFile.AllowedChars = ""
        txtShapeFile.ButtonToolTip = "Öffnet die Dateiauswahl."
        txtShapeFile.Location = New Point(141, 38)
        txtShapeFile.MaxLength = 0
        txtShapeFile.Name = "txtShapeFile"
        txtShapeFile.SelectOnFocus = True
        txtShapeFile.Size = New Size(433, 21)
        txtShapeFile.TabIndex = 0
        txtShapeFile.Value = ""
        ' 
        ' cboShapeField
        ' 
        cboShapeField.AccessibleDescription = "Feld der Shape-Datei, das die Region benennt."
        cboShapeField.AccessibleName = "Region-Shape-Feld"
        cboShapeField.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField.Location = New Point(141, 63)
        cboShapeField.Name = "cboShapeField"
        cboShapeField.SelectOnFocus = True
        cboShapeField.Size = New Size(433, 21)
        cboShapeField.TabIndex = 1
        ' 
        ' txtEPSG
        ' 
        txtEPSG.AccessibleDescription = "Referenzsystem, das aus der Shape-Datei gelesen wurde."
        txtEPSG.AccessibleName = "Referenzsystem"
        txtEPSG.AccessibleRole = AccessibleRole.Text
        txtEPSG.AllowedChars = ""
        txtEPSG.IsReadOnly = True
        txtEPSG.Location = New Point(141, 88)
        txtEPSG.MaxLength = 0
        txtEPSG.Name = "txtEPSG"
        txtEPSG.Size = New Size(433, 21)
        txtEPSG.TabIndex = 2
        txtEPSG.Value = ""
        ' 
        ' chkExtendedList
        ' 
        chkExtendedList.AccessibleDescription = "Gibt die Auswertung mit zusätzlichen Spalten aus."
        chkExtendedList.AccessibleName = "Erweiterte Liste ausgeben"
        chkExtendedList.AccessibleRole = AccessibleRole.CheckButton
        chkExtendedList.Location = New Point(26, 143)
        chkExtendedList.Name = "chkExtendedList"
        chkExtendedList.Properties.Caption = "&Erweiterte Liste ausgeben"
        chkExtendedList.Size = New Size(548, 20)
        chkExtendedList.StyleController = lcShape
        chkExtendedList.TabIndex = 3
        ' 
        ' chkUseVorjahre
        ' 
        chkUseVorjahre.AccessibleDescription = "Bezieht die Beobachtungen der vorhergegangenen Jahre in die Auswertung ein."
        chkUseVorjahre.AccessibleName = "Vorjahre berücksichtigen"
        chkUseVorjahre.AccessibleRole = AccessibleRole.CheckButton
        chkUseVorjahre.Location = New Point(26, 168)
        chkUseVorjahre.Name = "chkUseVorjahre"
        chkUseVorjahre.Properties.Caption = "Beobachtungsdaten aus &vorhergegangenen Jahren berücksichtigen"
        chkUseVorjahre.Size = New Size(548, 20)
        chkUseVorjahre.StyleController = lcShape
        chkUseVorjahre.TabIndex = 4
        ' 
        ' rootShape
        ' 
        rootShape.GroupBordersVisible = False
        rootShape.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpShapeDatei, grpWeitere})
        rootShape.Name = "rootShape"
        rootShape.Size = New Size(600, 281)
        rootShape.TextVisible = False
        ' 
        ' grpShapeDatei
        ' 
        grpShapeDatei.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemShapeFile, itemShapeField, itemEPSG})
        grpShapeDatei.Location = New Point(0, 0)
        grpShapeDatei.Name = "grpShapeDatei"
        grpShapeDatei.Size = New Size(580, 105)
        grpShapeDatei.Text = "Shape-Datei"
        ' 
        ' itemShapeFile
        ' 
        itemShapeFile.Control = txtShapeFile
        itemShapeFile.Location = New Point(0, 0)
        itemShapeFile.MaxSize = New Size(0, 25)
        itemShapeFile.MinSize = New Size(54, 25)
        itemShapeFile.Name = "itemShapeFile"
        itemShapeFile.Size = New Size(556, 25)
        itemShapeFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemShapeFile.Text = "Polygon-&Shape-Datei"
        ' 
        ' itemShapeField
        ' 
        itemShapeField.Control = cboShapeField
        itemShapeField.Location = New Point(0, 25)
        itemShapeField.MaxSize = New Size(0, 25)
        itemShapeField.MinSize = New Size(54, 25)
        itemShapeField.Name = "itemShapeField"
        itemShapeField.Size = New Size(556, 25)
        itemShapeField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemShapeField.Text = "Region-Shape-&Feld"
        ' 
        ' itemEPSG
        ' 
        itemEPSG.Control = txtEPSG
        itemEPSG.Location = New Point(0, 50)
        itemEPSG.MaxSize = New Size(0, 25)
        itemEPSG.MinSize = New Size(54, 25)
        itemEPSG.Name = "itemEPSG"
        itemEPSG.Size = New Size(556, 25)
        itemEPSG.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemEPSG.Text = "&Referenzsystem"
        ' 
        ' grpWeitere
        ' 
        grpWeitere.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemExtendedList, itemUseVorjahre, leerShape})
        grpWeitere.Location = New Point(0, 105)
        grpWeitere.Name = "grpWeitere"
        grpWeitere.Size = New Size(580, 156)
        grpWeitere.Text = "Weitere Einstellungen"
        ' 
        ' itemExtendedList
        ' 
        itemExtendedList.Control = chkExtendedList
        itemExtendedList.Location = New Point(0, 0)
        itemExtendedList.MaxSize = New Size(0, 25)
        itemExtendedList.MinSize = New Size(54, 25)
        itemExtendedList.Name = "itemExtendedList"
        itemExtendedList.Size = New Size(556, 25)
        itemExtendedList.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemExtendedList.TextVisible = False
        ' 
        ' itemUseVorjahre
        ' 
        itemUseVorjahre.Control = chkUseVorjahre
        itemUseVorjahre.Location = New Point(0, 25)
        itemUseVorjahre.MaxSize = New Size(0, 25)
        itemUseVorjahre.MinSize = New Size(54, 25)
        itemUseVorjahre.Name = "itemUseVorjahre"
        itemUseVorjahre.Size = New Size(556, 25)
        itemUseVorjahre.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUseVorjahre.TextVisible = False
        ' 
        ' leerShape
        ' 
        leerShape.AllowHotTrack = False
        leerShape.Location = New Point(0, 50)
        leerShape.Name = "leerShape"
        leerShape.Size = New Size(556, 66)
        ' 
        ' frmAssiAnalysisBiber
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 448)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiAnalysisBiber"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Biber-Auswertung"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_Jahr.ResumeLayout(False)
        CType(lcJahr, ComponentModel.ISupportInitialize).EndInit()
        lcJahr.ResumeLayout(False)
        CType(txtJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(rootJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(grpJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(leerJahr, ComponentModel.ISupportInitialize).EndInit()
        Page_Shape.ResumeLayout(False)
        CType(lcShape, ComponentModel.ISupportInitialize).EndInit()
        lcShape.ResumeLayout(False)
        CType(txtShapeFile, ComponentModel.ISupportInitialize).EndInit()
        CType(cboShapeField, ComponentModel.ISupportInitialize).EndInit()
        CType(txtEPSG, ComponentModel.ISupportInitialize).EndInit()
        CType(chkExtendedList.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkUseVorjahre.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootShape, ComponentModel.ISupportInitialize).EndInit()
        CType(grpShapeDatei, ComponentModel.ISupportInitialize).EndInit()
        CType(itemShapeFile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemShapeField, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).EndInit()
        CType(grpWeitere, ComponentModel.ISupportInitialize).EndInit()
        CType(itemExtendedList, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUseVorjahre, ComponentModel.ISupportInitialize).EndInit()
        CType(leerShape, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Jahr As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcJahr As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootJahr As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpJahr As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerJahr As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Shape As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcShape As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents cboShapeField As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtEPSG As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents chkExtendedList As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseVorjahre As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootShape As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpShapeDatei As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemShapeFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeField As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWeitere As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemExtendedList As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseVorjahre As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerShape As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
