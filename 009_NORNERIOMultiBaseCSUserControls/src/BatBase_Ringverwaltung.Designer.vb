<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatBase_Ringverwaltung
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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

    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingControl = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.GridGroupingControl)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(342, 295)
        Me.KryptonPanel.TabIndex = 0
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.Appearance.RowHeaderCell.WrapText = False
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.GridOfficeScrollBars = Syncfusion.Windows.Forms.OfficeScrollBars.Office2007
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.NestedTableGroupOptions.ShowCaptionSummaryCells = False
        Me.GridGroupingControl.Office2007ScrollBarsColorScheme = CType(-1, Syncfusion.Windows.Forms.Office2007ColorScheme)
        Me.GridGroupingControl.Office2010ScrollBarsColorScheme = CType(-1, Syncfusion.Windows.Forms.Office2010ColorScheme)
        Me.GridGroupingControl.Size = New System.Drawing.Size(342, 295)
        Me.GridGroupingControl.TabIndex = 23
        Me.GridGroupingControl.TableDescriptor.AllowEdit = False
        Me.GridGroupingControl.TableDescriptor.AllowNew = False
        Me.GridGroupingControl.TableDescriptor.AllowRemove = False
        Me.GridGroupingControl.TableDescriptor.ForceEmptyColumns = True
        Me.GridGroupingControl.TableDescriptor.ForceEmptyRelations = True
        Me.GridGroupingControl.TableDescriptor.ForceEmptyVisibleColumns = True
        Me.GridGroupingControl.TableDescriptor.SupportColumnAppearanceDeserialization = True
        Me.GridGroupingControl.TableOptions.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.Row
        Me.GridGroupingControl.TableOptions.ColumnsMaxLengthStrategy = CType(1, Syncfusion.Windows.Forms.Grid.Grouping.GridColumnsMaxLengthStrategy)
        Me.GridGroupingControl.TableOptions.ListBoxSelectionColorOptions = CType(1, Syncfusion.Windows.Forms.Grid.Grouping.GridListBoxSelectionColorOptions)
        Me.GridGroupingControl.TableOptions.ShowTableRowHeaderAsCoveredRange = False
        Me.GridGroupingControl.Text = "GridGroupingControl1"
        Me.GridGroupingControl.ThemesEnabled = False
        Me.GridGroupingControl.VersionInfo = "9.104.0.20"
        Me.GridGroupingControl.WantTabKey = False
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'BatBase_Ringverwaltung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "BatBase_Ringverwaltung"
        Me.Size = New System.Drawing.Size(342, 295)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridGroupingControl As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Private WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
End Class
