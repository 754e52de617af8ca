<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Map_Measure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Map_Measure))
        Me.HeaderGroup = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.GridGrouping = New NORNERIO.Standard.Controls.GridGroupingEx()
        CType(Me.HeaderGroup,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.HeaderGroup.Panel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.HeaderGroup.Panel.SuspendLayout
        Me.HeaderGroup.SuspendLayout
        CType(Me.GridGrouping,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'HeaderGroup
        '
        Me.HeaderGroup.AllowButtonSpecToolTips = true
        Me.HeaderGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroup.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroup.HeaderVisibleSecondary = false
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroup.Name = "HeaderGroup"
        '
        'HeaderGroup.Panel
        '
        Me.HeaderGroup.Panel.Controls.Add(Me.GridGrouping)
        Me.HeaderGroup.Size = New System.Drawing.Size(357, 189)
        Me.HeaderGroup.TabIndex = 17
        Me.HeaderGroup.ValuesPrimary.Heading = "Elemente messen"
        Me.HeaderGroup.ValuesPrimary.Image = Nothing
        '
        'GridGrouping
        '
        Me.GridGrouping.AllColumns = CType(resources.GetObject("GridGrouping.AllColumns"),System.Collections.Generic.List(Of String))
        Me.GridGrouping.AllowUserEditColumnPositions = true
        Me.GridGrouping.AllowUserResizeColumns = true
        Me.GridGrouping.AllowUserResizeRows = true
        Me.GridGrouping.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(225,Byte),Integer))
        Me.GridGrouping.AppTitle = ""
        Me.GridGrouping.BackColor = System.Drawing.SystemColors.Window
        Me.GridGrouping.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGrouping.ColumnCaptions = CType(resources.GetObject("GridGrouping.ColumnCaptions"),System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGrouping.ColumnMinWidth = 80
        Me.GridGrouping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGrouping.ExcludeColumns = CType(resources.GetObject("GridGrouping.ExcludeColumns"),System.Collections.Generic.List(Of String))
        Me.GridGrouping.ExportFileName = ""
        Me.GridGrouping.FreezeCaption = false
        Me.GridGrouping.InternContextmenuOnHeaders_Enabled = true
        Me.GridGrouping.InternContextmenuOnHeaders_ShowColumnSelector = false
        Me.GridGrouping.InternContextmenuOnHeaders_ShowRemoveColumn = false
        Me.GridGrouping.IsReadOnly = false
        Me.GridGrouping.IsShowFilterBar = false
        Me.GridGrouping.IsToolTipVisible = true
        Me.GridGrouping.IsUseAlternatingRowColor = false
        Me.GridGrouping.IsUseAutoColumnWidths = false
        Me.GridGrouping.IsUseGridLines = false
        Me.GridGrouping.Location = New System.Drawing.Point(0, 0)
        Me.GridGrouping.MaxRowsFilterBar = 50000
        Me.GridGrouping.MultiSelect = true
        Me.GridGrouping.Name = "GridGrouping"
        Me.GridGrouping.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGrouping.RegistryName = ""
        Me.GridGrouping.RegistryType = ""
        Me.GridGrouping.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.GridGrouping.Size = New System.Drawing.Size(355, 166)
        Me.GridGrouping.StandardColumns = CType(resources.GetObject("GridGrouping.StandardColumns"),System.Collections.Generic.List(Of String))
        Me.GridGrouping.TabIndex = 1
        Me.GridGrouping.Text = "GridGroupingEx1"
        Me.GridGrouping.VersionInfo = "1.2.0.227"
        '
        'Map_Measure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HeaderGroup)
        Me.Name = "Map_Measure"
        Me.Size = New System.Drawing.Size(357, 189)
        CType(Me.HeaderGroup.Panel,System.ComponentModel.ISupportInitialize).EndInit
        Me.HeaderGroup.Panel.ResumeLayout(false)
        CType(Me.HeaderGroup,System.ComponentModel.ISupportInitialize).EndInit
        Me.HeaderGroup.ResumeLayout(false)
        CType(Me.GridGrouping,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents HeaderGroup As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents GridGrouping As NORNERIO.Standard.Controls.GridGroupingEx
End Class
