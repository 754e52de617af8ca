Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmShowProperties
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <Diagnostics.DebuggerNonUserCode()>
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
    <Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        FormFooter = New Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        PropertyGridEx = New Controls.DevEx.PropertyGrid()
        lblDescription = New DevExpress.XtraEditors.LabelControl()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDescription, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit der Schaltfläche zum Schließen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = False
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 443)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&Schließen"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(846, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(lblDescription)
        LayoutMain.Controls.Add(PropertyGridEx)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(846, 443)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' PropertyGridEx
        ' 
        PropertyGridEx.AccessibleDescription = "Listet die Eigenschaften mit ihren Werten auf."
        PropertyGridEx.AccessibleName = "Eigenschaften"
        PropertyGridEx.AccessibleRole = AccessibleRole.Table
        PropertyGridEx.Location = New Point(2, 33)
        PropertyGridEx.Name = "PropertyGridEx"
        PropertyGridEx.Size = New Size(842, 408)
        PropertyGridEx.TabIndex = 1
        PropertyGridEx.TabStop = False
        ' 
        ' lblDescription
        ' 
        lblDescription.AccessibleDescription = "Erläutert, worauf sich die aufgelisteten Eigenschaften beziehen."
        lblDescription.AccessibleName = "Erläuterung"
        lblDescription.Location = New Point(2, 2)
        lblDescription.Name = "lblDescription"
        lblDescription.Size = New Size(842, 13)
        lblDescription.StyleController = LayoutMain
        lblDescription.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDescription, itemGrid})
        Root.Name = "Root"
        Root.Size = New Size(846, 443)
        Root.Text = "Eigenschaften"
        ' 
        ' itemDescription
        ' 
        itemDescription.Control = lblDescription
        itemDescription.Location = New Point(0, 0)
        itemDescription.Name = "itemDescription"
        itemDescription.Size = New Size(826, 17)
        itemDescription.TextVisible = False
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = PropertyGridEx
        itemGrid.Location = New Point(0, 17)
        itemGrid.Name = "itemGrid"
        itemGrid.Size = New Size(826, 396)
        itemGrid.TextVisible = False
        ' 
        ' frmShowProperties
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(846, 487)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmShowProperties"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Eigenschaften"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDescription, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Public WithEvents PropertyGridEx As Controls.DevEx.PropertyGrid

    Friend WithEvents lblDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
