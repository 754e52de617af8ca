Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Journal
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        GridGroupingControl = New Standard.Controls.DevEx.GridEx()
        CType(GridGroupingControl, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GridGroupingControl
        ' 
        GridGroupingControl.AccessibleDescription = "Gefährdungen, Konflikte oder Maßnahmen des Ortes; Doppelklick öffnet einen Eintrag" &
    ", das Kontextmenü legt neue an"
        GridGroupingControl.AccessibleName = "Journal"
        GridGroupingControl.AccessibleRole = Windows.Forms.AccessibleRole.Table
        GridGroupingControl.AllowUserEditColumnPositions = True
        GridGroupingControl.AllowUserResizeColumns = True
        GridGroupingControl.AllowUserResizeRows = False
        GridGroupingControl.AppTitle = ""
        GridGroupingControl.ColumnMinWidth = 100
        GridGroupingControl.Dock = Windows.Forms.DockStyle.Fill
        GridGroupingControl.FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.Extended
        GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        GridGroupingControl.IsCanEditCell = False
        GridGroupingControl.IsReadOnly = False
        GridGroupingControl.IsSetColumnsCaptions = True
        GridGroupingControl.IsSetColumnsPosition = True
        GridGroupingControl.IsSetColumnsWidth = True
        GridGroupingControl.IsSetVisibleColumns = True
        GridGroupingControl.IsShowFilterBar = False
        GridGroupingControl.IsToolTipVisible = True
        GridGroupingControl.IsUseAlternatingRowColor = True
        GridGroupingControl.IsUseAutoColumnWidths = False
        GridGroupingControl.IsUseGridLines = False
        GridGroupingControl.IsUseInternColumnRemove = False
        GridGroupingControl.IsUseInternColumnSelection = False
        GridGroupingControl.Location = New Drawing.Point(0, 0)
        GridGroupingControl.MaxRowsFilterBar = 50000
        GridGroupingControl.MultiSelect = True
        GridGroupingControl.Name = "GridGroupingControl"
        GridGroupingControl.RahmenSichtbar = False
        GridGroupingControl.RegistryName = ""
        GridGroupingControl.RegistryType = ""
        GridGroupingControl.Size = New Drawing.Size(664, 409)
        GridGroupingControl.TabIndex = 0
        ' 
        ' Zusatzmodule_Journal
        ' 
        AutoScaleDimensions = New Drawing.SizeF(6F, 13F)
        AutoScaleMode = Windows.Forms.AutoScaleMode.Inherit
        Controls.Add(GridGroupingControl)
        Name = "Zusatzmodule_Journal"
        Size = New Drawing.Size(664, 409)
        CType(GridGroupingControl, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GridGroupingControl As Standard.Controls.DevEx.GridEx

End Class
End Namespace
