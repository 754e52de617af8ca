Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowDataBaseLogs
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
        Me.components = New System.ComponentModel.Container()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.lst_LogTypes = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.DataGridViewLogs = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.lblAnzahl = New DevExpress.XtraEditors.LabelControl()
        Me.txtDetails = New DevExpress.XtraEditors.MemoEdit()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeArten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterSenkrecht = New DevExpress.XtraLayout.SplitterItem()
        Me.GruppeRechts = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeEreignisse = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterWaagerecht = New DevExpress.XtraLayout.SplitterItem()
        Me.GruppeDetails = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemDetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.lst_LogTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterSenkrecht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeRechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeEreignisse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterWaagerecht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.lst_LogTypes)
        Me.LayoutControl.Controls.Add(Me.DataGridViewLogs)
        Me.LayoutControl.Controls.Add(Me.lblAnzahl)
        Me.LayoutControl.Controls.Add(Me.txtDetails)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(694, 428)
        Me.LayoutControl.TabIndex = 0
        '
        'lst_LogTypes
        '
        Me.lst_LogTypes.AccessibleDescription = "Auswahl der angezeigten Ereignisart."
        Me.lst_LogTypes.AccessibleName = "Ereignisarten"
        Me.lst_LogTypes.Location = New System.Drawing.Point(14, 45)
        Me.lst_LogTypes.Name = "lst_LogTypes"
        Me.lst_LogTypes.Size = New System.Drawing.Size(170, 369)
        Me.lst_LogTypes.StyleController = Me.LayoutControl
        Me.lst_LogTypes.TabIndex = 0
        '
        'DataGridViewLogs
        '
        Me.DataGridViewLogs.AccessibleDescription = "Gitter mit den Ereignissen."
        Me.DataGridViewLogs.AccessibleName = "Ereignisse"
        Me.DataGridViewLogs.Location = New System.Drawing.Point(202, 45)
        Me.DataGridViewLogs.Name = "DataGridViewLogs"
        Me.DataGridViewLogs.Size = New System.Drawing.Size(478, 197)
        Me.DataGridViewLogs.TabIndex = 1
        '
        'lblAnzahl
        '
        Me.lblAnzahl.AccessibleDescription = "Anzahl der angezeigten Ereignisse."
        Me.lblAnzahl.AccessibleName = "Anzahl"
        Me.lblAnzahl.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblAnzahl.Location = New System.Drawing.Point(202, 246)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(478, 13)
        Me.lblAnzahl.StyleController = Me.LayoutControl
        Me.lblAnzahl.TabIndex = 2
        '
        'txtDetails
        '
        Me.txtDetails.AccessibleDescription = "Einzelheiten zum ausgewählten Ereignis."
        Me.txtDetails.AccessibleName = "Einzelheiten"
        Me.txtDetails.Location = New System.Drawing.Point(202, 288)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Properties.ReadOnly = True
        Me.txtDetails.Size = New System.Drawing.Size(478, 126)
        Me.txtDetails.StyleController = Me.LayoutControl
        Me.txtDetails.TabIndex = 3
        '
        'Header
        '
        Me.Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeArten, Me.SplitterSenkrecht, Me.GruppeRechts})
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(694, 428)
        Me.Header.Text = "Ereignisprotokoll"
        '
        'GruppeArten
        '
        Me.GruppeArten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemArten})
        Me.GruppeArten.Location = New System.Drawing.Point(0, 0)
        Me.GruppeArten.Name = "GruppeArten"
        Me.GruppeArten.Size = New System.Drawing.Size(180, 398)
        Me.GruppeArten.Text = "Ereignisarten"
        '
        'ItemArten
        '
        Me.ItemArten.Control = Me.lst_LogTypes
        Me.ItemArten.Location = New System.Drawing.Point(0, 0)
        Me.ItemArten.Name = "ItemArten"
        Me.ItemArten.Size = New System.Drawing.Size(174, 373)
        Me.ItemArten.TextVisible = False
        '
        'SplitterSenkrecht
        '
        Me.SplitterSenkrecht.AllowHotTrack = True
        Me.SplitterSenkrecht.Location = New System.Drawing.Point(180, 0)
        Me.SplitterSenkrecht.Name = "SplitterSenkrecht"
        Me.SplitterSenkrecht.Size = New System.Drawing.Size(8, 398)
        '
        'GruppeRechts
        '
        Me.GruppeRechts.GroupBordersVisible = False
        Me.GruppeRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeEreignisse, Me.SplitterWaagerecht, Me.GruppeDetails})
        Me.GruppeRechts.Location = New System.Drawing.Point(188, 0)
        Me.GruppeRechts.Name = "GruppeRechts"
        Me.GruppeRechts.Size = New System.Drawing.Size(486, 398)
        Me.GruppeRechts.TextVisible = False
        '
        'GruppeEreignisse
        '
        Me.GruppeEreignisse.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemGrid, Me.ItemAnzahl})
        Me.GruppeEreignisse.Location = New System.Drawing.Point(0, 0)
        Me.GruppeEreignisse.Name = "GruppeEreignisse"
        Me.GruppeEreignisse.Size = New System.Drawing.Size(486, 240)
        Me.GruppeEreignisse.Text = "Alle Ereignisse"
        '
        'ItemGrid
        '
        Me.ItemGrid.Control = Me.DataGridViewLogs
        Me.ItemGrid.Location = New System.Drawing.Point(0, 0)
        Me.ItemGrid.Name = "ItemGrid"
        Me.ItemGrid.Size = New System.Drawing.Size(482, 201)
        Me.ItemGrid.TextVisible = False
        '
        'ItemAnzahl
        '
        Me.ItemAnzahl.Control = Me.lblAnzahl
        Me.ItemAnzahl.Location = New System.Drawing.Point(0, 201)
        Me.ItemAnzahl.MaxSize = New System.Drawing.Size(0, 17)
        Me.ItemAnzahl.MinSize = New System.Drawing.Size(1, 17)
        Me.ItemAnzahl.Name = "ItemAnzahl"
        Me.ItemAnzahl.Size = New System.Drawing.Size(482, 17)
        Me.ItemAnzahl.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemAnzahl.TextVisible = False
        '
        'SplitterWaagerecht
        '
        Me.SplitterWaagerecht.AllowHotTrack = True
        Me.SplitterWaagerecht.Location = New System.Drawing.Point(0, 240)
        Me.SplitterWaagerecht.Name = "SplitterWaagerecht"
        Me.SplitterWaagerecht.Size = New System.Drawing.Size(486, 8)
        '
        'GruppeDetails
        '
        Me.GruppeDetails.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemDetails})
        Me.GruppeDetails.Location = New System.Drawing.Point(0, 248)
        Me.GruppeDetails.Name = "GruppeDetails"
        Me.GruppeDetails.Size = New System.Drawing.Size(486, 150)
        Me.GruppeDetails.Text = "Einzelheiten"
        '
        'ItemDetails
        '
        Me.ItemDetails.Control = Me.txtDetails
        Me.ItemDetails.Location = New System.Drawing.Point(0, 0)
        Me.ItemDetails.Name = "ItemDetails"
        Me.ItemDetails.Size = New System.Drawing.Size(482, 130)
        Me.ItemDetails.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit der Schaltfläche zum Schließen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.AutoMinimumSize = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = False
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 428)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Schließen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(694, 44)
        Me.FormFooter.TabIndex = 1
        '
        'frmShowDataBaseLogs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 472)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.KeyPreview = True
        Me.Name = "frmShowDataBaseLogs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ereignisprotokoll"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.lst_LogTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterSenkrecht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeRechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeEreignisse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterWaagerecht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lst_LogTypes As DevExpress.XtraEditors.ImageListBoxControl
    Public WithEvents DataGridViewLogs As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents lblAnzahl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDetails As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents GruppeArten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterSenkrecht As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents GruppeRechts As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeEreignisse As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterWaagerecht As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents GruppeDetails As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemDetails As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
End Namespace
