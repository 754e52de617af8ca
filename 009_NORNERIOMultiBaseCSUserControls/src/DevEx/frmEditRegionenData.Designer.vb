Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditRegionenData
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtDatumEnde = New DevExpress.XtraEditors.DateEdit()
        txtDatumStart = New DevExpress.XtraEditors.DateEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
        itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtDatumEnde.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumEnde.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumStart.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatumStart.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpDaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumStart, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatumEnde, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = True
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 101)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(403, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtDatumStart)
        LayoutMain.Controls.Add(txtDatumEnde)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(403, 101)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtDatumEnde
        ' 
        txtDatumEnde.AccessibleDescription = "Nimmt das Datum auf, an dem der Zeitraum endet."
        txtDatumEnde.AccessibleName = "Datum (Ende)"
        txtDatumEnde.EditValue = Nothing
        txtDatumEnde.Location = New Point(120, 29)
        txtDatumEnde.Name = "txtDatumEnde"
        txtDatumEnde.Properties.AccessibleDescription = "Nimmt das Datum auf, an dem der Zeitraum endet."
        txtDatumEnde.Properties.AccessibleName = "Datum (Ende)"
        txtDatumEnde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        txtDatumEnde.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        txtDatumEnde.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtDatumEnde.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        txtDatumEnde.Properties.Mask.UseMaskAsDisplayFormat = True
        txtDatumEnde.Properties.NullText = ""
        txtDatumEnde.Properties.ShowClear = True
        txtDatumEnde.Properties.ShowToday = True
        txtDatumEnde.Size = New Size(281, 20)
        txtDatumEnde.StyleController = LayoutMain
        txtDatumEnde.TabIndex = 1
        ' 
        ' txtDatumStart
        ' 
        txtDatumStart.AccessibleDescription = "Nimmt das Datum auf, an dem der Zeitraum beginnt."
        txtDatumStart.AccessibleName = "Datum (Beginn)"
        txtDatumStart.EditValue = Nothing
        txtDatumStart.Location = New Point(120, 2)
        txtDatumStart.Name = "txtDatumStart"
        txtDatumStart.Properties.AccessibleDescription = "Nimmt das Datum auf, an dem der Zeitraum beginnt."
        txtDatumStart.Properties.AccessibleName = "Datum (Beginn)"
        txtDatumStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        txtDatumStart.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        txtDatumStart.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtDatumStart.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        txtDatumStart.Properties.Mask.UseMaskAsDisplayFormat = True
        txtDatumStart.Properties.NullText = ""
        txtDatumStart.Properties.ShowClear = True
        txtDatumStart.Properties.ShowToday = True
        txtDatumStart.Size = New Size(281, 20)
        txtDatumStart.StyleController = LayoutMain
        txtDatumStart.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpDaten})
        Root.Name = "Root"
        Root.Size = New Size(403, 101)
        Root.Text = "Gültigkeit"
        Root.TextVisible = True
        ' 
        ' grpDaten
        ' 
        grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDatumStart, itemDatumEnde})
        grpDaten.Location = New Point(0, 0)
        grpDaten.Name = "grpDaten"
        grpDaten.GroupBordersVisible = False
        grpDaten.TextVisible = False
        ' 
        ' itemDatumStart
        ' 
        itemDatumStart.Control = txtDatumStart
        itemDatumStart.Location = New Point(0, 0)
        itemDatumStart.Name = "itemDatumStart"
        itemDatumStart.Size = New Size(383, 27)
        itemDatumStart.Text = "Datum (&Beginn)"
        ' 
        ' itemDatumEnde
        ' 
        itemDatumEnde.Control = txtDatumEnde
        itemDatumEnde.Location = New Point(0, 27)
        itemDatumEnde.Name = "itemDatumEnde"
        itemDatumEnde.Size = New Size(383, 27)
        itemDatumEnde.Text = "Datum (&Ende)"
        ' 
        ' frmEditRegionenData
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(403, 145)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditRegionenData"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Daten bearbeiten"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtDatumEnde.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumEnde.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumStart.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatumStart.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpDaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumStart, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatumEnde, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtDatumEnde As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDatumStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
