<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOrteUndGebiete
    Inherits System.Windows.Forms.UserControl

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
        Me.Gebiete_Tree = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Tree()
        Me.Gebiete_List = New NORNERIO.MultiBaseCS.UserControls.Gebiete_List()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Gebiete_Details = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Details()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Gebiete_Tree
        '
        Me.Gebiete_Tree.Application = Nothing
        Me.Gebiete_Tree.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Gebiete_Tree.Cursor = System.Windows.Forms.Cursors.Default
        Me.Gebiete_Tree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Tree.GUID_Ort_Selected = ""
        Me.Gebiete_Tree.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Tree.Name = "Gebiete_Tree"
        Me.Gebiete_Tree.Size = New System.Drawing.Size(671, 635)
        Me.Gebiete_Tree.TabIndex = 0
        '
        'Gebiete_List
        '
        Me.Gebiete_List.AllowMultiSelect = True
        Me.Gebiete_List.Application = Nothing
        Me.Gebiete_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_List.Filter_ID_Geometrietyp = 0
        Me.Gebiete_List.Filter_ID_Ortstyp = 0
        Me.Gebiete_List.FilterText = ""
        Me.Gebiete_List.GUID_Ort_Selected = ""
        Me.Gebiete_List.Include_Ortstypen = False
        Me.Gebiete_List.Include_Regionen = False
        Me.Gebiete_List.IsContextMenuEnabled = True
        Me.Gebiete_List.IsShowFilterBar = False
        Me.Gebiete_List.IsShowSQLFilter = True
        Me.Gebiete_List.IsToolTipVisible = True
        Me.Gebiete_List.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_List.MaxListCount = 1000
        Me.Gebiete_List.Name = "Gebiete_List"
        Me.Gebiete_List.Size = New System.Drawing.Size(671, 635)
        Me.Gebiete_List.TabIndex = 0
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.Gebiete_List)
        Me.SplitterMain.Panel1.Controls.Add(Me.Gebiete_Tree)
        Me.SplitterMain.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterMain.Panel1MinSize = 0
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.Gebiete_Details)
        Me.SplitterMain.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterMain.Panel2MinSize = 200
        Me.SplitterMain.Size = New System.Drawing.Size(1099, 635)
        Me.SplitterMain.SplitterDistance = 671
        Me.SplitterMain.TabIndex = 2
        '
        'Gebiete_Details
        '
        Me.Gebiete_Details.Application = Nothing
        Me.Gebiete_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Details.GMap_StatusBarVisible = False
        Me.Gebiete_Details.GMap_ToolBarVisible = True
        Me.Gebiete_Details.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Details.Name = "Gebiete_Details"
        Me.Gebiete_Details.Size = New System.Drawing.Size(423, 635)
        Me.Gebiete_Details.TabIndex = 0
        '
        'ctlOrteUndGebiete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "ctlOrteUndGebiete"
        Me.Size = New System.Drawing.Size(1099, 635)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Gebiete_Tree As NORNERIO.MultiBaseCS.UserControls.Gebiete_Tree
    Friend WithEvents Gebiete_List As NORNERIO.MultiBaseCS.UserControls.Gebiete_List
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Gebiete_Details As NORNERIO.MultiBaseCS.UserControls.Gebiete_Details

End Class
