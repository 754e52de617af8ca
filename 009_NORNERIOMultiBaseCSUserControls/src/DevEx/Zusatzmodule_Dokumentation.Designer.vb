Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Zusatzmodule_Dokumentation
	Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

	'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
		components = New System.ComponentModel.Container()
		GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
		CType(GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
		SuspendLayout()
		' 
		' GridGroupingControl
		' 
		GridGroupingControl.AccessibleDescription = "Zeitleiste der Dokumentation des Ortes; Doppelklick öffnet einen Eintrag, das Kont" &
	"extmenü legt neue an"
		GridGroupingControl.AccessibleName = "Dokumentation"
		GridGroupingControl.AccessibleRole = AccessibleRole.Table
		GridGroupingControl.AllowUserEditColumnPositions = True
		GridGroupingControl.AllowUserResizeColumns = True
		GridGroupingControl.AllowUserResizeRows = False
		GridGroupingControl.AppTitle = ""
		GridGroupingControl.ColumnMinWidth = 100
		GridGroupingControl.Dock = DockStyle.Fill
		GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.WennSichtbar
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
		GridGroupingControl.RahmenSichtbar = False
		GridGroupingControl.RegistryName = ""
		GridGroupingControl.RegistryType = ""
		GridGroupingControl.Size = New Size(664, 409)
		GridGroupingControl.TabIndex = 0
		' 
		' Zusatzmodule_Dokumentation
		' 
		AutoScaleDimensions = New SizeF(6F, 13F)
		AutoScaleMode = AutoScaleMode.Inherit
		Controls.Add(GridGroupingControl)
		Name = "Zusatzmodule_Dokumentation"
		Size = New Size(664, 409)
		CType(GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
		ResumeLayout(False)
	End Sub
	Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx

End Class
End Namespace
