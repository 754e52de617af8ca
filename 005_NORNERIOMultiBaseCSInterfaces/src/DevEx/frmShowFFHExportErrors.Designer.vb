Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowFFHExportErrors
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
        LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        DataGrid_Errors = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Header = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooterStyle = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl.SuspendLayout()
        CType(DataGrid_Errors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutControl
        ' 
        LayoutControl.Controls.Add(DataGrid_Errors)
        LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        LayoutControl.Location = New System.Drawing.Point(0, 0)
        LayoutControl.Name = "LayoutControl"
        LayoutControl.Root = Header
        LayoutControl.Size = New System.Drawing.Size(984, 512)
        LayoutControl.TabIndex = 0
        ' 
        ' DataGrid_Errors
        ' 
        DataGrid_Errors.AccessibleDescription = "Liste der beim Export festgestellten Fehler mit Untersuchungsgebiet, Jahr, Krite" &  "rium und Meldung."
        DataGrid_Errors.AccessibleName = "Fehlerliste"
        DataGrid_Errors.AllowUserEditColumnPositions = False
        DataGrid_Errors.AllowUserResizeColumns = True
        DataGrid_Errors.AllowUserResizeRows = False
        DataGrid_Errors.AppTitle = ""
        DataGrid_Errors.ColumnMinWidth = 80
        DataGrid_Errors.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
        DataGrid_Errors.InternContextmenuOnHeaders_Enabled = False
        DataGrid_Errors.InternContextmenuOnHeaders_ShowColumnSchema = False
        DataGrid_Errors.InternContextmenuOnHeaders_ShowColumnSelector = False
        DataGrid_Errors.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        DataGrid_Errors.InternContextmenuOnHeaders_ShowRemoveColumn = False
        DataGrid_Errors.IsCanEditCell = False
        DataGrid_Errors.IsReadOnly = True
        DataGrid_Errors.IsSetColumnsPosition = True
        DataGrid_Errors.IsSetColumnsWidth = True
        DataGrid_Errors.IsSetVisibleColumns = True
        DataGrid_Errors.IsShowFilterBar = False
        DataGrid_Errors.IsToolTipVisible = True
        DataGrid_Errors.IsUseAlternatingRowColor = True
        DataGrid_Errors.IsUseAutoColumnWidths = False
        DataGrid_Errors.IsUseInternColumnRemove = False
        DataGrid_Errors.IsUseInternColumnSelection = False
        DataGrid_Errors.Location = New System.Drawing.Point(11, 33)
        DataGrid_Errors.MaxRowsFilterBar = 50000
        DataGrid_Errors.MultiSelect = False
        DataGrid_Errors.Name = "DataGrid_Errors"
        DataGrid_Errors.RegistryName = ""
        DataGrid_Errors.RegistryType = ""
        DataGrid_Errors.ShowColumnHeaders = True
        DataGrid_Errors.ShowRowHeaders = False
        DataGrid_Errors.Size = New System.Drawing.Size(962, 468)
        DataGrid_Errors.TabIndex = 0
        ' 
        ' Header
        ' 
        Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Header.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGrid})
        Header.Name = "Header"
        Header.Size = New System.Drawing.Size(984, 512)
        Header.Text = "Fehlerprotokoll"
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = DataGrid_Errors
        itemGrid.Location = New System.Drawing.Point(0, 0)
        itemGrid.Name = "itemGrid"
        itemGrid.Size = New System.Drawing.Size(966, 472)
        itemGrid.TextVisible = False
        ' 
        ' FormFooterStyle
        ' 
        FormFooterStyle.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Speichern als Excel-Datei und zu" &  "m Schließen."
        FormFooterStyle.AccessibleName = "Fußleiste"
        FormFooterStyle.ApplyButtonEnabled = True
        FormFooterStyle.ApplyButtonText = "Import &übernehmen"
        FormFooterStyle.ApplyButtonVisible = False
        FormFooterStyle.AutoMinimumSize = False
        FormFooterStyle.CancelButtonEnabled = True
        FormFooterStyle.CancelButtonText = "&Schließen"
        FormFooterStyle.CancelButtonVisible = True
        FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        FormFooterStyle.HelpButtonEnabled = True
        FormFooterStyle.HelpButtonText = "Als &Excel-Datei speichern"
        FormFooterStyle.HelpButtonVisible = True
        FormFooterStyle.LabelText = ""
        FormFooterStyle.LabelVisible = False
        FormFooterStyle.Location = New System.Drawing.Point(0, 512)
        FormFooterStyle.MaximumSize = New System.Drawing.Size(0, 44)
        FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 44)
        FormFooterStyle.Name = "FormFooterStyle"
        FormFooterStyle.OKButtonEnabled = True
        FormFooterStyle.OKButtonText = "&Änderungsprotokoll anzeigen"
        FormFooterStyle.OKButtonVisible = False
        FormFooterStyle.ProgressMaximum = 100
        FormFooterStyle.ProgressMinimum = 0
        FormFooterStyle.ProgressStep = 10
        FormFooterStyle.ProgressValue = 0
        FormFooterStyle.ProgressVisible = False
        FormFooterStyle.Size = New System.Drawing.Size(984, 44)
        FormFooterStyle.TabIndex = 1
        ' 
        ' frmShowFFHExportErrors
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(984, 556)
        Controls.Add(LayoutControl)
        Controls.Add(FormFooterStyle)
        KeyPreview = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmShowFFHExportErrors"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "MultiBaseCS"
        CType(LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutControl.ResumeLayout(False)
        CType(DataGrid_Errors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents DataGrid_Errors As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
