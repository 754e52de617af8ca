Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BirdBase_Logs
    Inherits Standard.Controls.DevEx.ctlBase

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
        components = New ComponentModel.Container()
        GridLogs = New Standard.Controls.DevEx.GridEx()
        CType(GridLogs, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GridLogs
        ' 
        GridLogs.AccessibleDescription = "Änderungen am ausgewählten Datensatz, neueste zuerst"
        GridLogs.AccessibleName = "Änderungsprotokoll"
        GridLogs.AllowUserEditColumnPositions = True
        GridLogs.AllowUserResizeColumns = True
        GridLogs.AllowUserResizeRows = False
        GridLogs.AppTitle = ""
        GridLogs.ColumnMinWidth = 80
        GridLogs.Dock = DockStyle.Fill
        GridLogs.FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.DropDown
        GridLogs.InternContextmenuOnHeaders_Enabled = False
        GridLogs.InternContextmenuOnHeaders_ShowColumnSchema = False
        GridLogs.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridLogs.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        GridLogs.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridLogs.IsCanEditCell = False
        GridLogs.IsReadOnly = False
        GridLogs.IsSetColumnsPosition = True
        GridLogs.IsSetColumnsWidth = True
        GridLogs.IsSetVisibleColumns = True
        GridLogs.IsShowFilterBar = False
        GridLogs.IsToolTipVisible = True
        GridLogs.IsUseAlternatingRowColor = True
        GridLogs.IsUseAutoColumnWidths = False
        GridLogs.IsUseGridLines = False
        GridLogs.IsUseInternColumnRemove = False
        GridLogs.IsUseInternColumnSelection = False
        GridLogs.Location = New Point(0, 0)
        GridLogs.MaxRowsFilterBar = 50000
        GridLogs.MultiSelect = True
        GridLogs.Name = "GridLogs"
        GridLogs.RegistryName = ""
        GridLogs.RegistryType = ""
        GridLogs.Size = New Size(392, 200)
        GridLogs.TabIndex = 0
        ' 
        ' BirdBase_Logs
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(GridLogs)
        Name = "BirdBase_Logs"
        Size = New Size(392, 200)
        CType(GridLogs, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GridLogs As Standard.Controls.DevEx.GridEx

End Class
End Namespace
