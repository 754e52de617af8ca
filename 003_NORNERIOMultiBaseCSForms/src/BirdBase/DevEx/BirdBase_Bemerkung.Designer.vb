Imports NORNERIO.Standard.Controls.DevEx

Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BirdBase_Bemerkung
    Inherits ctlBase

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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtBemerkung = New Eingabe()
        txtBearbeitungsstatus = New FilterTextBox()
        txtDatumWiedervorlage = New DevExpress.XtraEditors.DateEdit()
        txtStoreErrors = New Eingabe()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        itemBearbeitungsstatus = New DevExpress.XtraLayout.LayoutControlItem()
        itemDatumWiedervorlage = New DevExpress.XtraLayout.LayoutControlItem()
        GruppeFehler = New DevExpress.XtraLayout.LayoutControlGroup()
        itemStoreErrors = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtDatumWiedervorlage.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumWiedervorlage.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBearbeitungsstatus, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumWiedervorlage, ComponentModel.ISupportInitialize).BeginInit()
        CType(GruppeFehler, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStoreErrors, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Controls.Add(txtBearbeitungsstatus)
        LayoutMain.Controls.Add(txtDatumWiedervorlage)
        LayoutMain.Controls.Add(txtStoreErrors)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(420, 220)
        LayoutMain.TabIndex = 0
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Freie Bemerkung zum Datensatz"
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.Location = New Point(139, 32)
        txtBemerkung.IsMultiLine = True
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.RahmenSichtbar = False
        txtBemerkung.Size = New Size(267, 70)
        txtBemerkung.TabIndex = 0
        ' 
        ' txtBearbeitungsstatus
        ' 
        txtBearbeitungsstatus.AccessibleDescription = "Stand der Bearbeitung dieses Datensatzes"
        txtBearbeitungsstatus.AccessibleName = "Bearbeitungsstatus"
        txtBearbeitungsstatus.Location = New Point(139, 106)
        txtBearbeitungsstatus.Name = "txtBearbeitungsstatus"
        txtBearbeitungsstatus.Size = New Size(267, 22)
        txtBearbeitungsstatus.TabIndex = 1
        ' 
        ' txtDatumWiedervorlage
        ' 
        txtDatumWiedervorlage.AccessibleDescription = "Datum, zu dem der Datensatz wieder vorgelegt werden soll"
        txtDatumWiedervorlage.AccessibleName = "Wiedervorlagedatum"
        txtDatumWiedervorlage.EditValue = Nothing
        txtDatumWiedervorlage.Location = New Point(139, 132)
        txtDatumWiedervorlage.Name = "txtDatumWiedervorlage"
        txtDatumWiedervorlage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        txtDatumWiedervorlage.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtDatumWiedervorlage.Properties.Mask.UseMaskAsDisplayFormat = True
        txtDatumWiedervorlage.Size = New Size(267, 22)
        txtDatumWiedervorlage.TabIndex = 2
        ' 
        ' txtStoreErrors
        ' 
        txtStoreErrors.AccessibleDescription = "Meldungen der letzten Prüfung dieses Datensatzes"
        txtStoreErrors.AccessibleName = "Fehlerprotokoll"
        txtStoreErrors.Location = New Point(12, 180)
        txtStoreErrors.IsMultiLine = True
        txtStoreErrors.Name = "txtStoreErrors"
        txtStoreErrors.RahmenSichtbar = False
        txtStoreErrors.Size = New Size(394, 60)
        txtStoreErrors.TabIndex = 3
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBemerkung, itemBearbeitungsstatus, itemDatumWiedervorlage, GruppeFehler})
        Root.Name = "Root"
        Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(420, 220)
        Root.Text = "Bemerkung"
        Root.TextVisible = True
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 0)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemBemerkung.Size = New Size(396, 74)
        itemBemerkung.TextVisible = False
        ' 
        ' itemBearbeitungsstatus
        ' 
        itemBearbeitungsstatus.Control = txtBearbeitungsstatus
        itemBearbeitungsstatus.Location = New Point(0, 74)
        itemBearbeitungsstatus.Name = "itemBearbeitungsstatus"
        itemBearbeitungsstatus.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 2)
        itemBearbeitungsstatus.Size = New Size(396, 26)
        itemBearbeitungsstatus.Text = "Bearbeitungs&status"
        ' 
        ' itemDatumWiedervorlage
        ' 
        itemDatumWiedervorlage.Control = txtDatumWiedervorlage
        itemDatumWiedervorlage.Location = New Point(0, 100)
        itemDatumWiedervorlage.Name = "itemDatumWiedervorlage"
        itemDatumWiedervorlage.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 2, 6)
        itemDatumWiedervorlage.Size = New Size(396, 26)
        itemDatumWiedervorlage.Text = "&Wiedervorlage"
        ' 
        ' GruppeFehler
        ' 
        GruppeFehler.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemStoreErrors})
        GruppeFehler.Location = New Point(0, 126)
        GruppeFehler.Name = "GruppeFehler"
        GruppeFehler.Size = New Size(396, 74)
        GruppeFehler.Text = "Fehlerprotokoll"
        ' 
        ' itemStoreErrors
        ' 
        itemStoreErrors.Control = txtStoreErrors
        itemStoreErrors.Location = New Point(0, 0)
        itemStoreErrors.Name = "itemStoreErrors"
        itemStoreErrors.Size = New Size(372, 50)
        itemStoreErrors.TextVisible = False
        ' 
        ' BirdBase_Bemerkung
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "BirdBase_Bemerkung"
        Size = New Size(420, 220)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtDatumWiedervorlage.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumWiedervorlage.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBearbeitungsstatus, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumWiedervorlage, ComponentModel.ISupportInitialize).EndInit()
        CType(GruppeFehler, ComponentModel.ISupportInitialize).EndInit()
        CType(itemStoreErrors, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeFehler As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtBemerkung As Eingabe
    Friend WithEvents txtBearbeitungsstatus As FilterTextBox
    Friend WithEvents txtDatumWiedervorlage As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtStoreErrors As Eingabe
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBearbeitungsstatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumWiedervorlage As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoreErrors As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
