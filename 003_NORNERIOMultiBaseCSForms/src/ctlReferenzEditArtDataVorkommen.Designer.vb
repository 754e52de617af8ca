<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtDataVorkommen
    Inherits System.Windows.Forms.UserControl


    'UserControl overrides Dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlReferenzEditArtDataVorkommen))
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GridGroupingEx)
        Me.PanelMain.Controls.Add(Me.Header)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(712, 455)
        Me.PanelMain.TabIndex = 1
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AllColumns = CType(resources.GetObject("GridGroupingEx.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = False
        Me.GridGroupingEx.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingEx.ColumnCaptions = CType(resources.GetObject("GridGroupingEx.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingEx.ColumnMinWidth = 100
        Me.GridGroupingEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingEx.ExcludeColumns = CType(resources.GetObject("GridGroupingEx.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.FreezeCaption = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingEx.IsReadOnly = False
        Me.GridGroupingEx.IsShowFilterBar = False
        Me.GridGroupingEx.IsToolTipVisible = True
        Me.GridGroupingEx.IsUseAlternatingRowColor = True
        Me.GridGroupingEx.IsUseAutoColumnWidths = False
        Me.GridGroupingEx.IsUseGridLines = False
        Me.GridGroupingEx.Location = New System.Drawing.Point(0, 26)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingEx.Size = New System.Drawing.Size(712, 429)
        Me.GridGroupingEx.StandardColumns = CType(resources.GetObject("GridGroupingEx.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.TabIndex = 5
        Me.GridGroupingEx.Text = "GridGroupingEx1"
        Me.GridGroupingEx.VersionInfo = "1.0.5.973"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny1})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(712, 26)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Allgemeine Daten: Bundeslandvorkommen"
        Me.Header.Values.Image = Nothing
        '
        'ButtonSpecAny1
        '
        Me.ButtonSpecAny1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecAny1.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny1.UniqueName = "D20579ADFE7246AEA2A4731E855875A2"
        '
        'ctlReferenzEditArtDataVorkommen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditArtDataVorkommen"
        Me.Size = New System.Drawing.Size(712, 455)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
