Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportTable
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
        Page_Zugriffscode = New DevExpress.XtraWizard.WizardPage()
        LayoutZugriffscode = New DevExpress.XtraLayout.LayoutControl()
        txtID_Storage = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        RootZugriffscode = New DevExpress.XtraLayout.LayoutControlGroup()
        grpZugriffsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemID_Storage = New DevExpress.XtraLayout.LayoutControlItem()
        leerZugriffscode = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Properties = New DevExpress.XtraWizard.WizardPage()
        LayoutProperties = New DevExpress.XtraLayout.LayoutControl()
        GridGrouping = New NORNERIO.Standard.Controls.DevEx.GridEx()
        RootProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        grpEigenschaften = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Zugriffscode.SuspendLayout()
        CType(LayoutZugriffscode, ComponentModel.ISupportInitialize).BeginInit()
        LayoutZugriffscode.SuspendLayout()
        CType(txtID_Storage, ComponentModel.ISupportInitialize).BeginInit()
        CType(RootZugriffscode, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpZugriffsdaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemID_Storage, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerZugriffscode, ComponentModel.ISupportInitialize).BeginInit()
        Page_Properties.SuspendLayout()
        CType(LayoutProperties, ComponentModel.ISupportInitialize).BeginInit()
        LayoutProperties.SuspendLayout()
        CType(GridGrouping, ComponentModel.ISupportInitialize).BeginInit()
        CType(RootProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpEigenschaften, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent zum Import einer Tabelle aus dem MultiBaseCS Tabellenspeicher."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_Zugriffscode)
        WizardControl.Controls.Add(Page_Properties)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Zugriffscode, Page_Properties})
        WizardControl.Size = New Size(634, 448)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Zugriffscode
        ' 
        Page_Zugriffscode.Controls.Add(LayoutZugriffscode)
        Page_Zugriffscode.DescriptionText = "Geben Sie den Zugangscode für den Import an."
        Page_Zugriffscode.Name = "Page_Zugriffscode"
        Page_Zugriffscode.Size = New Size(600, 281)
        Page_Zugriffscode.Text = "Zugangscode"
        ' 
        ' LayoutZugriffscode
        ' 
        LayoutZugriffscode.Controls.Add(txtID_Storage)
        LayoutZugriffscode.Dock = DockStyle.Fill
        LayoutZugriffscode.Location = New Point(0, 0)
        LayoutZugriffscode.Name = "LayoutZugriffscode"
        LayoutZugriffscode.Root = RootZugriffscode
        LayoutZugriffscode.Size = New Size(600, 281)
        LayoutZugriffscode.TabIndex = 0
        LayoutZugriffscode.Text = "LayoutZugriffscode"
        ' 
        ' txtID_Storage
        ' 
        txtID_Storage.AccessibleDescription = "Zugangscode des Tabellenspeichers, aus dem importiert wird."
        txtID_Storage.AccessibleName = "Zugangscode"
        txtID_Storage.AccessibleRole = AccessibleRole.Text
        txtID_Storage.AllowedChars = ""
        txtID_Storage.IsReadOnly = False
        txtID_Storage.Location = New Point(136, 38)
        txtID_Storage.MaxLength = 0
        txtID_Storage.Name = "txtID_Storage"
        txtID_Storage.Size = New Size(438, 21)
        txtID_Storage.TabIndex = 0
        txtID_Storage.Value = ""
        ' 
        ' RootZugriffscode
        ' 
        RootZugriffscode.GroupBordersVisible = False
        RootZugriffscode.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpZugriffsdaten})
        RootZugriffscode.Name = "RootZugriffscode"
        RootZugriffscode.Size = New Size(600, 281)
        RootZugriffscode.TextVisible = False
        ' 
        ' grpZugriffsdaten
        ' 
        grpZugriffsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemID_Storage, leerZugriffscode})
        grpZugriffsdaten.Location = New Point(0, 0)
        grpZugriffsdaten.Name = "grpZugriffsdaten"
        grpZugriffsdaten.Size = New Size(580, 261)
        grpZugriffsdaten.Text = "Zugangsdaten für MultiBaseCS Tabellenspeicher"
        ' 
        ' itemID_Storage
        ' 
        itemID_Storage.Control = txtID_Storage
        itemID_Storage.Location = New Point(0, 0)
        itemID_Storage.MaxSize = New Size(0, 25)
        itemID_Storage.MinSize = New Size(136, 25)
        itemID_Storage.Name = "itemID_Storage"
        itemID_Storage.Size = New Size(556, 25)
        itemID_Storage.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemID_Storage.Text = "&Zugangscode"
        ' 
        ' leerZugriffscode
        ' 
        leerZugriffscode.AllowHotTrack = False
        leerZugriffscode.Location = New Point(0, 25)
        leerZugriffscode.Name = "leerZugriffscode"
        leerZugriffscode.Size = New Size(556, 213)
        ' 
        ' Page_Properties
        ' 
        Page_Properties.Controls.Add(LayoutProperties)
        Page_Properties.DescriptionText = "Prüfen Sie die Importeigenschaften."
        Page_Properties.Name = "Page_Properties"
        Page_Properties.Size = New Size(600, 281)
        Page_Properties.Text = "Importeigenschaften"
        ' 
        ' LayoutProperties
        ' 
        LayoutProperties.Controls.Add(GridGrouping)
        LayoutProperties.Dock = DockStyle.Fill
        LayoutProperties.Location = New Point(0, 0)
        LayoutProperties.Name = "LayoutProperties"
        LayoutProperties.Root = RootProperties
        LayoutProperties.Size = New Size(600, 281)
        LayoutProperties.TabIndex = 0
        LayoutProperties.Text = "LayoutProperties"
        ' 
        ' GridGrouping
        ' 
        GridGrouping.AccessibleDescription = "Eigenschaften der Daten, die importiert werden."
        GridGrouping.AccessibleName = "Eigenschaften der Importdaten"
        GridGrouping.AccessibleRole = AccessibleRole.Table
        GridGrouping.IsReadOnly = False
        GridGrouping.Location = New Point(26, 38)
        GridGrouping.Name = "GridGrouping"
        GridGrouping.Size = New Size(548, 217)
        GridGrouping.TabIndex = 0
        ' 
        ' RootProperties
        ' 
        RootProperties.GroupBordersVisible = False
        RootProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpEigenschaften})
        RootProperties.Name = "RootProperties"
        RootProperties.Size = New Size(600, 281)
        RootProperties.TextVisible = False
        ' 
        ' grpEigenschaften
        ' 
        grpEigenschaften.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGrid})
        grpEigenschaften.Location = New Point(0, 0)
        grpEigenschaften.Name = "grpEigenschaften"
        grpEigenschaften.Size = New Size(580, 261)
        grpEigenschaften.Text = "Eigenschaften der Importdaten"
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = GridGrouping
        itemGrid.Location = New Point(0, 0)
        itemGrid.Name = "itemGrid"
        itemGrid.Size = New Size(556, 221)
        itemGrid.TextVisible = False
        ' 
        ' frmAssiImportTable
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 448)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiImportTable"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "MultiBaseCS"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_Zugriffscode.ResumeLayout(False)
        CType(LayoutZugriffscode, ComponentModel.ISupportInitialize).EndInit()
        LayoutZugriffscode.ResumeLayout(False)
        CType(txtID_Storage, ComponentModel.ISupportInitialize).EndInit()
        CType(RootZugriffscode, ComponentModel.ISupportInitialize).EndInit()
        CType(grpZugriffsdaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemID_Storage, ComponentModel.ISupportInitialize).EndInit()
        CType(leerZugriffscode, ComponentModel.ISupportInitialize).EndInit()
        Page_Properties.ResumeLayout(False)
        CType(LayoutProperties, ComponentModel.ISupportInitialize).EndInit()
        LayoutProperties.ResumeLayout(False)
        CType(GridGrouping, ComponentModel.ISupportInitialize).EndInit()
        CType(RootProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(grpEigenschaften, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Zugriffscode As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutZugriffscode As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtID_Storage As Standard.Controls.DevEx.EingabeText
    Friend WithEvents RootZugriffscode As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZugriffsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemID_Storage As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerZugriffscode As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Properties As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutProperties As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGrouping As Standard.Controls.DevEx.GridEx
    Friend WithEvents RootProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpEigenschaften As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
