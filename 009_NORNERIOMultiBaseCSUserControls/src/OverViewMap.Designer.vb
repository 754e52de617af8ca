<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OverViewMap
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        Me.components = New System.ComponentModel.Container
        Dim ApplicationPropertyMap1 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.KryptonSplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.Daten_Info = New NORNERIO.MultiBaseCS.UserControls.Daten_Info
        Me.Map = New DotSpatial.Controls.Map
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel2.SuspendLayout()
        Me.KryptonSplitContainer.SuspendLayout()
        Me.SuspendLayout()
        'KryptonSplitContainer
        Me.KryptonSplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.KryptonSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer.Name = "KryptonSplitContainer"
        'KryptonSplitContainer.Panel1
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.Daten_Info)
        'KryptonSplitContainer.Panel2
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.Map)
        Me.KryptonSplitContainer.Size = New System.Drawing.Size(953, 518)
        Me.KryptonSplitContainer.SplitterDistance = 300
        Me.KryptonSplitContainer.TabIndex = 3
        'Daten_Info
        ApplicationPropertyMap1.DisableTimer = False
        ApplicationPropertyMap1.ErrorDebugInfo = ""
        ApplicationPropertyMap1.ErrorLine = 0
        ApplicationPropertyMap1.ErrorNumber = 0
        ApplicationPropertyMap1.IsConnectedToInternet = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eInternetConnectState.IsConnectedCheck
        Me.Daten_Info.Application = ApplicationPropertyMap1
        Me.Daten_Info.Cursor = System.Windows.Forms.Cursors.Default
        Me.Daten_Info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Daten_Info.Location = New System.Drawing.Point(0, 0)
        Me.Daten_Info.Name = "Daten_Info"
        Me.Daten_Info.Size = New System.Drawing.Size(300, 518)
        Me.Daten_Info.TabIndex = 0
        'Map
        Me.Map.AllowDrop = True
        Me.Map.BackColor = System.Drawing.Color.White
        Me.Map.CollisionDetection = False
        Me.Map.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map.Enabled = False
        Me.Map.ExtendBuffer = False
        Me.Map.FunctionMode = CType(5, DotSpatial.Controls.FunctionMode)
        Me.Map.IsBusy = False
        Me.Map.IsZoomedToMaxExtent = True
        Me.Map.Legend = Nothing
        Me.Map.Location = New System.Drawing.Point(0, 0)
        Me.Map.Name = "Map"
        Me.Map.ProgressHandler = Nothing
        Me.Map.ProjectionModeDefine = CType(2, DotSpatial.Controls.ActionMode)
        Me.Map.ProjectionModeReproject = CType(2, DotSpatial.Controls.ActionMode)
        Me.Map.RedrawLayersWhileResizing = False
        Me.Map.SelectionEnabled = True
        Me.Map.Size = New System.Drawing.Size(648, 518)
        Me.Map.TabIndex = 0
        Me.Map.Visible = False
        Me.Map.ZoomOutFartherThanMaxExtent = True
        'OverViewMap
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.KryptonSplitContainer)
        Me.Name = "OverViewMap"
        Me.Size = New System.Drawing.Size(953, 518)
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Map As DotSpatial.Controls.Map
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents KryptonSplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Daten_Info As Daten_Info
End Class
