Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFFHEditMapType
    Inherits Standard.Controls.DevEx.frmBase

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
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        cboMapType = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboMapMode = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpKarte = New DevExpress.XtraLayout.LayoutControlGroup()
        itemMapMode = New DevExpress.XtraLayout.LayoutControlItem()
        itemMapType = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(cboMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cboMapMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grpKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMapMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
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
        FormFooter.Location = New Point(0, 109)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(412, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(cboMapMode)
        LayoutMain.Controls.Add(cboMapType)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(412, 109)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' cboMapType
        ' 
        cboMapType.AccessibleDescription = "Wählt die Karte, die als Hintergrund verwendet wird."
        cboMapType.AccessibleName = "Karte"
        cboMapType.AccessibleRole = AccessibleRole.Grouping
        cboMapType.IsButtonVisible = False
        cboMapType.IsReadOnly = False
        cboMapType.Location = New Point(80, 56)
        cboMapType.Name = "cboMapType"
        cboMapType.Type = Standard.Controls.DevEx.Eingabe.eType.DropDownList
        cboMapType.Size = New Size(324, 20)
        cboMapType.TabIndex = 1
        cboMapType.Value = ""
        ' 
        ' cboMapMode
        ' 
        cboMapMode.AccessibleDescription = "Legt fest, ob WebTile-Karten oder WMS-Dienste angeboten werden."
        cboMapMode.AccessibleName = "Typ"
        cboMapMode.AccessibleRole = AccessibleRole.Grouping
        cboMapMode.IsButtonVisible = False
        cboMapMode.IsReadOnly = False
        cboMapMode.Location = New Point(80, 29)
        cboMapMode.Name = "cboMapMode"
        cboMapMode.Type = Standard.Controls.DevEx.Eingabe.eType.DropDownList
        cboMapMode.Size = New Size(324, 20)
        cboMapMode.TabIndex = 0
        cboMapMode.Value = ""
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.None
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpKarte})
        Root.Name = "Root"
        Root.Size = New Size(412, 109)
        Root.Text = "FFH-Monitoring: PDF-Erstellung"
        ' 
        ' grpKarte
        ' 
        grpKarte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemMapMode, itemMapType})
        grpKarte.Location = New Point(0, 0)
        grpKarte.Name = "grpKarte"
        grpKarte.Size = New Size(392, 85)
        grpKarte.Text = "Hintergrundkarte"
        ' 
        ' itemMapMode
        ' 
        itemMapMode.Control = cboMapMode
        itemMapMode.Location = New Point(0, 0)
        itemMapMode.Name = "itemMapMode"
        itemMapMode.Size = New Size(388, 27)
        itemMapMode.Text = "&Typ"
        ' 
        ' itemMapType
        ' 
        itemMapType.Control = cboMapType
        itemMapType.Location = New Point(0, 27)
        itemMapType.Name = "itemMapType"
        itemMapType.Size = New Size(388, 27)
        itemMapType.Text = "&Karte"
        ' 
        ' frmFFHEditMapType
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(412, 153)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmFFHEditMapType"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Hintergrundkarte"
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(cboMapType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cboMapMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(grpKarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemMapMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemMapType, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboMapType As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboMapMode As Standard.Controls.DevEx.Eingabe
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpKarte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemMapMode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMapType As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
