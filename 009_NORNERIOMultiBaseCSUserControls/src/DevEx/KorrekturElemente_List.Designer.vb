Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KorrekturElemente_List
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
        SimpleFilterBar = New NORNERIO.Standard.Controls.DevEx.SimpleFilterBar()
        CType(GridGroupingControl, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GridGroupingControl
        ' 
        GridGroupingControl.AccessibleDescription = "Liste der Korrektureinträge mit Status, Datum und Bezug zu Beobachtung oder Ort"
        GridGroupingControl.AccessibleName = "Korrektureinträge"
        GridGroupingControl.AccessibleRole = AccessibleRole.Table
        GridGroupingControl.AllowUserEditColumnPositions = True
        GridGroupingControl.AllowUserResizeColumns = True
        GridGroupingControl.AllowUserResizeRows = False
        GridGroupingControl.AppTitle = ""
        GridGroupingControl.ColumnMinWidth = 100
        GridGroupingControl.Dock = DockStyle.Fill
        GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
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
        GridGroupingControl.Location = New Point(0, 0)
        GridGroupingControl.MaxRowsFilterBar = 50000
        GridGroupingControl.MultiSelect = True
        GridGroupingControl.Name = "GridGroupingControl"
        GridGroupingControl.RegistryName = ""
        GridGroupingControl.RegistryType = ""
        GridGroupingControl.Size = New Size(830, 442)
        GridGroupingControl.TabIndex = 0
        ' 
        ' SimpleFilterBar
        ' 
        SimpleFilterBar.AccessibleDescription = "Sucht in den Korrektureinträgen"
        SimpleFilterBar.AccessibleName = "In Liste suchen"
        SimpleFilterBar.AllowChangeWildCardModus = False
        SimpleFilterBar.AllowKlammern = False
        SimpleFilterBar.AutoSizeMode = AutoSizeMode.GrowAndShrink
        SimpleFilterBar.AutoStartSearch = True
        SimpleFilterBar.BindingSourceAdditionalFilter = ""
        SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
        SimpleFilterBar.Dock = DockStyle.Bottom
        SimpleFilterBar.FilterText = ""
        SimpleFilterBar.HeaderDescription = ""
        SimpleFilterBar.HeaderIcon = Nothing
        SimpleFilterBar.HeaderTitle = "In Liste suchen"
        SimpleFilterBar.Location = New Point(0, 442)
        SimpleFilterBar.Name = "SimpleFilterBar"
        SimpleFilterBar.ReturnBindingSource = True
        SimpleFilterBar.ShowFieldSelector = True
        SimpleFilterBar.Size = New Size(830, 110)
        SimpleFilterBar.TabIndex = 1
        SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.DevEx.SimpleFilterBar.eWildCardModus.Hinten
        ' 
        ' KorrekturElemente_List
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(GridGroupingControl)
        Controls.Add(SimpleFilterBar)
        Name = "KorrekturElemente_List"
        Size = New Size(830, 552)
        CType(GridGroupingControl, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents SimpleFilterBar As NORNERIO.Standard.Controls.DevEx.SimpleFilterBar
End Class
End Namespace
