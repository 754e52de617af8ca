Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditLiteraturMapping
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        GridLiteratur = New NORNERIO.Standard.Controls.DevEx.GridEx()
        InfoBar = New NORNERIO.Standard.Controls.DevEx.InfoBar()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        itemInfoBar = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemInfoBar, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(GridLiteratur)
        LayoutMain.Controls.Add(InfoBar)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(864, 473)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' GridLiteratur
        ' 
        GridLiteratur.AccessibleDescription = "Die Literaturzitate, die dem Datensatz zugeordnet sind."
        GridLiteratur.AccessibleName = "Literaturzitate"
        GridLiteratur.Location = New Point(12, 40)
        GridLiteratur.Name = "GridLiteratur"
        GridLiteratur.RahmenSichtbar = False
        GridLiteratur.Size = New Size(840, 291)
        GridLiteratur.TabIndex = 0
        ' 
        ' InfoBar
        ' 
        InfoBar.AccessibleDescription = "Angaben zu dem Datensatz, dessen Literaturzitate gezeigt werden."
        InfoBar.AccessibleName = "Informationsleiste"
        InfoBar.Location = New Point(12, 351)
        InfoBar.Name = "InfoBar"
        InfoBar.Size = New Size(840, 110)
        InfoBar.TabIndex = 1
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGrid, itemInfoBar})
        Root.Name = "Root"
        Root.Size = New Size(864, 473)
        Root.Text = "Literaturzitate"
        Root.TextVisible = True
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = GridLiteratur
        itemGrid.Location = New Point(0, 0)
        itemGrid.Name = "itemGrid"
        itemGrid.Size = New Size(844, 295)
        itemGrid.TextVisible = False
        ' 
        ' itemInfoBar
        ' 
        itemInfoBar.Control = InfoBar
        itemInfoBar.Location = New Point(0, 295)
        itemInfoBar.Name = "itemInfoBar"
        itemInfoBar.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Default
        itemInfoBar.Size = New Size(844, 114)
        itemInfoBar.TextVisible = False
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen der Zuordnung."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 473)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(864, 38)
        FormFooter.TabIndex = 1
        ' 
        ' frmEditLiteraturMapping
        ' 
        AccessibleDescription = "Dialog zum Zuordnen von Literaturzitaten zu einer Art, einer Beobachtung oder einer Ringnummer."
        AccessibleName = "Literaturzitate"
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(864, 511)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditLiteraturMapping"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Literaturzitate zuordnen"
        CType(itemInfoBar, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents GridLiteratur As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents InfoBar As NORNERIO.Standard.Controls.DevEx.InfoBar
    Friend WithEvents itemInfoBar As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
