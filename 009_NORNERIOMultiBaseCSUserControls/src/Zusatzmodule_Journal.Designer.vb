<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Journal
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Zusatzmodule_Journal))
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"),System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = false
        Me.GridGroupingControl.AllowUserEditColumnPositions = true
        Me.GridGroupingControl.AllowUserResizeColumns = true
        Me.GridGroupingControl.AllowUserResizeRows = false
        Me.GridGroupingControl.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControl.AllwaysVisibleColumns"),System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(215,Byte),Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(225,Byte),Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"),System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"),System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Extended
        Me.GridGroupingControl.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = false
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = false
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = false
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = false
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = false
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = false
        Me.GridGroupingControl.IsCanEditCell = false
        Me.GridGroupingControl.IsReadOnly = false
        Me.GridGroupingControl.IsSetColumnsCaptions = true
        Me.GridGroupingControl.IsSetColumnsPosition = true
        Me.GridGroupingControl.IsSetColumnsWidth = true
        Me.GridGroupingControl.IsSetVisibleColumns = true
        Me.GridGroupingControl.IsShowFilterBar = false
        Me.GridGroupingControl.IsToolTipVisible = true
        Me.GridGroupingControl.IsUseAlternatingRowColor = true
        Me.GridGroupingControl.IsUseAutoColumnWidths = false
        Me.GridGroupingControl.IsUseGridLines = false
        Me.GridGroupingControl.IsUseInternColumnRemove = false
        Me.GridGroupingControl.IsUseInternColumnSelection = false
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = true
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControl.Size = New System.Drawing.Size(664, 409)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"),System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 1
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = true
        Me.GridGroupingControl.VersionInfo = "1.0.5.887"
        '
        'Zusatzmodule_Journal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridGroupingControl)
        Me.Name = "Zusatzmodule_Journal"
        Me.Size = New System.Drawing.Size(664, 409)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
End Class
