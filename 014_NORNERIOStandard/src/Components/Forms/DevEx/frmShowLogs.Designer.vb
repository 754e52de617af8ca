Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports System.ComponentModel
Imports DevExpress.XtraLayout
Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmShowLogs
    Inherits Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <DebuggerNonUserCode()>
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
    Private components As IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        FormFooter = New Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        DataGrid_Details = New Controls.DevEx.GridEx()
        DataGrid_Logs = New Controls.DevEx.GridEx()
        lblStatus = New DevExpress.XtraEditors.LabelControl()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        itemLogs = New DevExpress.XtraLayout.LayoutControlItem()
        itemDetails = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(DataGrid_Details, ComponentModel.ISupportInitialize).BeginInit()
        CType(DataGrid_Logs, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStatus, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLogs, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDetails, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen, Verwerfen und Speich" &
    "ern."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&OK"
        FormFooter.ApplyButtonVisible = True
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = False
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.ExtraButtonEnabled = True
        FormFooter.ExtraButtonText = "Neue oder übersprungene Elemente"
        FormFooter.ExtraButtonVisible = False
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "Als Excel-Datei speichern"
        FormFooter.HelpButtonVisible = True
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 417)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "Änderungsprotokoll"
        FormFooter.OKButtonVisible = False
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(809, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(lblStatus)
        LayoutMain.Controls.Add(DataGrid_Logs)
        LayoutMain.Controls.Add(DataGrid_Details)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(809, 417)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' DataGrid_Details
        ' 
        DataGrid_Details.AccessibleDescription = "Listet die Einzelheiten zum ausgewählten Protokolleintrag auf."
        DataGrid_Details.AccessibleName = "Einzelheiten"
        DataGrid_Details.AccessibleRole = AccessibleRole.Table
        DataGrid_Details.Location = New Point(2, 135)
        DataGrid_Details.Name = "DataGrid_Details"
        DataGrid_Details.Size = New Size(805, 280)
        DataGrid_Details.TabIndex = 2
        ' 
        ' DataGrid_Logs
        ' 
        DataGrid_Logs.AccessibleDescription = "Listet die Meldungen des Vorgangs auf."
        DataGrid_Logs.AccessibleName = "Protokoll"
        DataGrid_Logs.AccessibleRole = AccessibleRole.Table
        DataGrid_Logs.Location = New Point(2, 33)
        DataGrid_Logs.Name = "DataGrid_Logs"
        DataGrid_Logs.Size = New Size(805, 98)
        DataGrid_Logs.TabIndex = 1
        ' 
        ' lblStatus
        ' 
        lblStatus.AccessibleDescription = "Fasst das Ergebnis des Vorgangs in einem Satz zusammen."
        lblStatus.Location = New Point(2, 2)
        lblStatus.Name = "lblStatus"
        lblStatus.Size = New Size(805, 13)
        lblStatus.StyleController = LayoutMain
        lblStatus.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.False
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.Items.AddRange(New BaseLayoutItem() {itemStatus, itemLogs, itemDetails})
        Root.Name = "Root"
        Root.Size = New Size(809, 417)
        Root.Text = "Zusammenfassung"
        ' 
        ' itemStatus
        ' 
        itemStatus.Control = lblStatus
        itemStatus.Location = New Point(0, 0)
        itemStatus.Name = "itemStatus"
        itemStatus.Size = New Size(789, 17)
        itemStatus.TextVisible = False
        ' 
        ' itemLogs
        ' 
        itemLogs.Control = DataGrid_Logs
        itemLogs.Location = New Point(0, 17)
        itemLogs.Name = "itemLogs"
        itemLogs.Size = New Size(789, 102)
        itemLogs.TextVisible = False
        ' 
        ' itemDetails
        ' 
        itemDetails.Control = DataGrid_Details
        itemDetails.Location = New Point(0, 119)
        itemDetails.Name = "itemDetails"
        itemDetails.Size = New Size(789, 284)
        itemDetails.TextVisible = False
        ' 
        ' frmShowLogs
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(809, 461)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmShowLogs"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Zusammenfassung"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(DataGrid_Details, ComponentModel.ISupportInitialize).EndInit()
        CType(DataGrid_Logs, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemStatus, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLogs, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDetails, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents FormFooter As Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DataGrid_Details As GridEx
    Friend WithEvents DataGrid_Logs As GridEx
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLogs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDetails As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
