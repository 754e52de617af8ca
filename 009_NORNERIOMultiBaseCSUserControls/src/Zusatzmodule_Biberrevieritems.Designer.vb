<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Biberrevieritems
	Inherits System.Windows.Forms.UserControl

	'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Zusatzmodule_Biberrevieritems))
		Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
		Me.ImageListShapeIcons = New System.Windows.Forms.ImageList(Me.components)
		CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'GridGroupingControl
		'
		Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
		Me.GridGroupingControl.AllowUserEditColumnPositions = True
		Me.GridGroupingControl.AllowUserResizeColumns = True
		Me.GridGroupingControl.AllowUserResizeRows = False
		Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.GridGroupingControl.AppTitle = ""
		Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
		Me.GridGroupingControl.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
		Me.GridGroupingControl.ColumnMinWidth = 100
		Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
		Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
		Me.GridGroupingControl.FreezeCaption = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
		Me.GridGroupingControl.IsCanEditCell = False
		Me.GridGroupingControl.IsReadOnly = False
		Me.GridGroupingControl.IsShowFilterBar = False
		Me.GridGroupingControl.IsToolTipVisible = True
		Me.GridGroupingControl.IsUseAlternatingRowColor = True
		Me.GridGroupingControl.IsUseAutoColumnWidths = False
		Me.GridGroupingControl.IsUseGridLines = False
		Me.GridGroupingControl.IsUseInternColumnRemove = False
		Me.GridGroupingControl.IsUseInternColumnSelection = False
		Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
		Me.GridGroupingControl.MaxRowsFilterBar = 50000
		Me.GridGroupingControl.MultiSelect = True
		Me.GridGroupingControl.Name = "GridGroupingControl"
		Me.GridGroupingControl.RegistryName = ""
		Me.GridGroupingControl.RegistryType = ""
		Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
		Me.GridGroupingControl.Size = New System.Drawing.Size(664, 409)
		Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
		Me.GridGroupingControl.TabIndex = 1
		Me.GridGroupingControl.Text = "GridGroupingEx1"
		Me.GridGroupingControl.VersionInfo = "1.0.5.887"
		'
		'ImageListShapeIcons
		'
		Me.ImageListShapeIcons.ImageStream = CType(resources.GetObject("ImageListShapeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageListShapeIcons.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageListShapeIcons.Images.SetKeyName(0, "Folder_Breit.png")
		Me.ImageListShapeIcons.Images.SetKeyName(1, "Linie_Breit.png")
		Me.ImageListShapeIcons.Images.SetKeyName(2, "Polygon_Breit.png")
		Me.ImageListShapeIcons.Images.SetKeyName(3, "Punkte_Breit.png")
		Me.ImageListShapeIcons.Images.SetKeyName(4, "shp_unklar_breit.png")
		Me.ImageListShapeIcons.Images.SetKeyName(5, "lock.png")
		Me.ImageListShapeIcons.Images.SetKeyName(6, "lock_open.png")
		'
		'Zusatzmodule_Biberrevieritems
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.GridGroupingControl)
		Me.Name = "Zusatzmodule_Biberrevieritems"
		Me.Size = New System.Drawing.Size(664, 409)
		CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents ImageListShapeIcons As System.Windows.Forms.ImageList
End Class
