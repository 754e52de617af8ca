Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCreateWerbeoSurvey
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        FormFooterStyle = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        txtSurveyName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtSurveyDescription = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemSurveyName = New DevExpress.XtraLayout.LayoutControlItem()
        itemSurveyDescription = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl.SuspendLayout()
        CType(txtSurveyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSurveyDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSurveyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSurveyDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooterStyle
        ' 
        FormFooterStyle.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        FormFooterStyle.AccessibleName = "Fußleiste"
        FormFooterStyle.ApplyButtonEnabled = True
        FormFooterStyle.ApplyButtonText = "&Übernehmen"
        FormFooterStyle.ApplyButtonVisible = False
        FormFooterStyle.CancelButtonEnabled = True
        FormFooterStyle.CancelButtonText = "&Abbrechen"
        FormFooterStyle.CancelButtonVisible = True
        FormFooterStyle.Dock = DockStyle.Bottom
        FormFooterStyle.HelpButtonEnabled = True
        FormFooterStyle.HelpButtonText = "&Hilfe"
        FormFooterStyle.HelpButtonVisible = False
        FormFooterStyle.LabelText = ""
        FormFooterStyle.LabelVisible = False
        FormFooterStyle.Location = New Point(0, 151)
        FormFooterStyle.MinimumSize = New Size(208, 44)
        FormFooterStyle.Name = "FormFooterStyle"
        FormFooterStyle.OKButtonEnabled = True
        FormFooterStyle.OKButtonText = "&OK"
        FormFooterStyle.OKButtonVisible = True
        FormFooterStyle.ProgressMaximum = 100
        FormFooterStyle.ProgressMinimum = 0
        FormFooterStyle.ProgressStep = 10
        FormFooterStyle.ProgressValue = 0
        FormFooterStyle.ProgressVisible = False
        FormFooterStyle.Size = New Size(472, 44)
        FormFooterStyle.TabIndex = 1
        ' 
        ' LayoutControl
        ' 
        LayoutControl.Controls.Add(txtSurveyName)
        LayoutControl.Controls.Add(txtSurveyDescription)
        LayoutControl.Dock = DockStyle.Fill
        LayoutControl.Location = New Point(0, 0)
        LayoutControl.Name = "LayoutControl"
        LayoutControl.Root = Root
        LayoutControl.Size = New Size(472, 151)
        LayoutControl.TabIndex = 0
        LayoutControl.Text = "LayoutControl"
        ' 
        ' txtSurveyName
        ' 
        txtSurveyName.AccessibleDescription = "Bezeichnung des Projektes, unter der es in werbeo erscheint."
        txtSurveyName.AccessibleName = "Bezeichnung"
        txtSurveyName.AccessibleRole = AccessibleRole.Text
        txtSurveyName.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz- 1234567890äöüÄÖÜß"
        txtSurveyName.Location = New Point(105, 38)
        txtSurveyName.MaxLength = 0
        txtSurveyName.Name = "txtSurveyName"
        txtSurveyName.SelectOnFocus = True
        txtSurveyName.Size = New Size(345, 21)
        txtSurveyName.TabIndex = 0
        txtSurveyName.Value = ""
        ' 
        ' txtSurveyDescription
        ' 
        txtSurveyDescription.AccessibleDescription = "Beschreibung des Projektes in wenigen Sätzen."
        txtSurveyDescription.AccessibleName = "Beschreibung"
        txtSurveyDescription.AccessibleRole = AccessibleRole.Text
        txtSurveyDescription.AllowedChars = ""
        txtSurveyDescription.Location = New Point(105, 63)
        txtSurveyDescription.MaxLength = 0
        txtSurveyDescription.Name = "txtSurveyDescription"
        txtSurveyDescription.SelectOnFocus = True
        txtSurveyDescription.Size = New Size(345, 64)
        txtSurveyDescription.TabIndex = 1
        txtSurveyDescription.Value = ""
        ' 
        ' Root
        ' 
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSurveyName, itemSurveyDescription})
        Root.Name = "Root"
        Root.Size = New Size(472, 151)
        Root.Text = "Projekt beschreiben"
        ' 
        ' itemSurveyName
        ' 
        itemSurveyName.Control = txtSurveyName
        itemSurveyName.Location = New Point(0, 0)
        itemSurveyName.MaxSize = New Size(0, 25)
        itemSurveyName.MinSize = New Size(54, 25)
        itemSurveyName.Name = "itemSurveyName"
        itemSurveyName.Size = New Size(452, 25)
        itemSurveyName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemSurveyName.Text = "&Bezeichnung"
        ' 
        ' itemSurveyDescription
        ' 
        itemSurveyDescription.Control = txtSurveyDescription
        itemSurveyDescription.Location = New Point(0, 25)
        itemSurveyDescription.Name = "itemSurveyDescription"
        itemSurveyDescription.Size = New Size(452, 88)
        itemSurveyDescription.Text = "B&eschreibung"
        ' 
        ' frmCreateWerbeoSurvey
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        AutoAcceptButton = False
        ClientSize = New Size(472, 195)
        Controls.Add(LayoutControl)
        Controls.Add(FormFooterStyle)
        FormBorderStyle = FormBorderStyle.FixedDialog
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCreateWerbeoSurvey"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "WerBeo-Projekt hinzufügen"
        CType(LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutControl.ResumeLayout(False)
        CType(txtSurveyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtSurveyDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemSurveyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemSurveyDescription, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtSurveyName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSurveyDescription As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSurveyName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSurveyDescription As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
