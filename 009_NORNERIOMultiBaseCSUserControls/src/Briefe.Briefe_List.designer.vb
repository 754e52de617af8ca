<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Briefe_List
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Briefe_List))
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.ImageListDruckIcons = New System.Windows.Forms.ImageList(Me.components)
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
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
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
        Me.GridGroupingControl.Size = New System.Drawing.Size(711, 340)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 6
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.VersionInfo = "1.0.5.968"
        Me.GridGroupingControl.WantTabKey = False
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = True
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
        Me.SimpleFilterBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SimpleFilterBar.ExcludeColumns = CType(resources.GetObject("SimpleFilterBar.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.FieldCaptions = CType(resources.GetObject("SimpleFilterBar.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = ""
        Me.SimpleFilterBar.HeaderIcon = Nothing
        Me.SimpleFilterBar.HeaderTitle = "In Liste suchen"
        Me.SimpleFilterBar.Image = Nothing
        Me.SimpleFilterBar.KeyFieldName = ""
        Me.SimpleFilterBar.Location = New System.Drawing.Point(0, 340)
        Me.SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBar.MaxRows = 0
        Me.SimpleFilterBar.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.NumericFields = CType(resources.GetObject("SimpleFilterBar.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(711, 95)
        Me.SimpleFilterBar.TabIndex = 7
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.VornUndHinten
        '
        'ImageListDruckIcons
        '
        Me.ImageListDruckIcons.ImageStream = CType(resources.GetObject("ImageListDruckIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListDruckIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListDruckIcons.Images.SetKeyName(0, "Druck_error.png")
        Me.ImageListDruckIcons.Images.SetKeyName(1, "Druck_ok.png")
        '
        'Briefe_List
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridGroupingControl)
        Me.Controls.Add(Me.SimpleFilterBar)
        Me.Name = "Briefe_List"
        Me.Size = New System.Drawing.Size(711, 435)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents SimpleFilterBar As Standard.Controls.SimpleFilterBar
    Friend WithEvents ImageListDruckIcons As ImageList

End Class
