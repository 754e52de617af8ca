Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiQueryDatumsbereich
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Page_Main = New DevExpress.XtraWizard.WizardPage()
        LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        cboFilterField = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        txtDatumStart = New DevExpress.XtraEditors.DateEdit()
        txtDatumEnde = New DevExpress.XtraEditors.DateEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grp_Main = New DevExpress.XtraLayout.LayoutControlGroup()
        itemFilterField = New DevExpress.XtraLayout.LayoutControlItem()
        itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
        itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
        leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Main.SuspendLayout()
        CType(LayoutControl, ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl.SuspendLayout()
        CType(cboFilterField, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumStart.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumStart.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumEnde.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumEnde.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grp_Main, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemFilterField, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumStart, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumEnde, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerMain, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent zum Filtern nach einem Datumsbereich."
        WizardControl.AccessibleName = "Filter-Assistent"
        WizardControl.Controls.Add(Page_Main)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Main})
        WizardControl.Size = New Size(560, 380)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Main
        ' 
        Page_Main.Controls.Add(LayoutControl)
        Page_Main.Name = "Page_Main"
        Page_Main.Size = New Size(526, 213)
        ' 
        ' LayoutControl
        ' 
        LayoutControl.Controls.Add(cboFilterField)
        LayoutControl.Controls.Add(txtDatumStart)
        LayoutControl.Controls.Add(txtDatumEnde)
        LayoutControl.Dock = DockStyle.Fill
        LayoutControl.Location = New Point(0, 0)
        LayoutControl.Name = "LayoutControl"
        LayoutControl.Root = Root
        LayoutControl.Size = New Size(526, 213)
        LayoutControl.TabIndex = 0
        LayoutControl.Text = "LayoutControl"
        ' 
        ' cboFilterField
        ' 
        cboFilterField.AccessibleDescription = "Datenfeld, auf das der Datumsbereich angewendet wird."
        cboFilterField.AccessibleName = "Datenfeld"
        cboFilterField.IsReadOnly = False
        cboFilterField.Location = New Point(120, 44)
        cboFilterField.Name = "cboFilterField"
        cboFilterField.Size = New Size(382, 21)
        cboFilterField.TabIndex = 0
        ' 
        ' txtDatumStart
        ' 
        txtDatumStart.AccessibleDescription = "Frühestes Datum des Bereichs; leer lassen, wenn nur nach oben begrenzt werden soll."
        txtDatumStart.AccessibleName = "Startdatum"
        txtDatumStart.EditValue = Nothing
        txtDatumStart.Location = New Point(120, 69)
        txtDatumStart.Name = "txtDatumStart"
        txtDatumStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        txtDatumStart.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        txtDatumStart.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        txtDatumStart.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        txtDatumStart.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtDatumStart.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        txtDatumStart.Properties.Mask.UseMaskAsDisplayFormat = True
        txtDatumStart.Properties.MaxLength = 10
        txtDatumStart.Properties.NullText = ""
        txtDatumStart.Properties.ShowClear = True
        txtDatumStart.Properties.ShowToday = True
        txtDatumStart.Size = New Size(382, 20)
        txtDatumStart.StyleController = LayoutControl
        txtDatumStart.TabIndex = 1
        ' 
        ' txtDatumEnde
        ' 
        txtDatumEnde.AccessibleDescription = "Spätestes Datum des Bereichs; leer lassen, wenn nur nach unten begrenzt werden so" &
    "ll."
        txtDatumEnde.AccessibleName = "Enddatum"
        txtDatumEnde.EditValue = Nothing
        txtDatumEnde.Location = New Point(120, 93)
        txtDatumEnde.Name = "txtDatumEnde"
        txtDatumEnde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        txtDatumEnde.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        txtDatumEnde.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        txtDatumEnde.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        txtDatumEnde.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtDatumEnde.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        txtDatumEnde.Properties.Mask.UseMaskAsDisplayFormat = True
        txtDatumEnde.Properties.MaxLength = 10
        txtDatumEnde.Properties.NullText = ""
        txtDatumEnde.Properties.ShowClear = True
        txtDatumEnde.Properties.ShowToday = True
        txtDatumEnde.Size = New Size(382, 20)
        txtDatumEnde.StyleController = LayoutControl
        txtDatumEnde.TabIndex = 2
        ' 
        ' Root
        ' 
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Main})
        Root.Name = "Root"
        Root.Size = New Size(526, 213)
        Root.TextVisible = False
        ' 
        ' grp_Main
        ' 
        grp_Main.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemFilterField, itemDatumStart, itemDatumEnde, leerMain})
        grp_Main.Location = New Point(0, 0)
        grp_Main.Name = "grp_Main"
        grp_Main.Size = New Size(506, 193)
        grp_Main.Text = "Filterkriterien"
        ' 
        ' itemFilterField
        ' 
        itemFilterField.Control = cboFilterField
        itemFilterField.Location = New Point(0, 0)
        itemFilterField.Name = "itemFilterField"
        itemFilterField.Size = New Size(482, 25)
        itemFilterField.Text = "&Datenfeld"
        ' 
        ' itemDatumStart
        ' 
        itemDatumStart.Control = txtDatumStart
        itemDatumStart.Location = New Point(0, 25)
        itemDatumStart.Name = "itemDatumStart"
        itemDatumStart.Size = New Size(482, 24)
        itemDatumStart.Text = "&Startdatum"
        ' 
        ' itemDatumEnde
        ' 
        itemDatumEnde.Control = txtDatumEnde
        itemDatumEnde.Location = New Point(0, 49)
        itemDatumEnde.Name = "itemDatumEnde"
        itemDatumEnde.Size = New Size(482, 24)
        itemDatumEnde.Text = "&Enddatum"
        ' 
        ' leerMain
        ' 
        leerMain.AllowHotTrack = False
        leerMain.Location = New Point(0, 73)
        leerMain.Name = "leerMain"
        leerMain.Size = New Size(482, 116)
        ' 
        ' frmAssiQueryDatumsbereich
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(560, 380)
        Controls.Add(WizardControl)
        FormBorderStyle = FormBorderStyle.FixedDialog
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiQueryDatumsbereich"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Datumsfilter"
        CType(leerMain, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumEnde, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumStart, ComponentModel.ISupportInitialize).EndInit()
        CType(itemFilterField, ComponentModel.ISupportInitialize).EndInit()
        CType(grp_Main, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumEnde.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumEnde.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumStart.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumStart.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboFilterField, ComponentModel.ISupportInitialize).EndInit()
        LayoutControl.ResumeLayout(False)
        CType(LayoutControl, ComponentModel.ISupportInitialize).EndInit()
        Page_Main.ResumeLayout(False)
        WizardControl.ResumeLayout(False)
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboFilterField As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtDatumStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDatumEnde As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Main As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilterField As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
