<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtSteckbriefDetails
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlReferenzEditArtSteckbriefDetails))
Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
Me.GridGroupingEx = New NORNERIO.Standard.Controls.GridGroupingEx()
Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
Me.cmdAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
Me.cmdRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
Me.cmdCommit = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
Me.cmdShowLogs = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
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
Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
Me.PanelMain.Size = New System.Drawing.Size(712, 455)
Me.PanelMain.TabIndex = 1
'
'GridGroupingEx
'
Me.GridGroupingEx.AllColumns = CType(resources.GetObject("GridGroupingEx.AllColumns"),System.Collections.Generic.List(Of String))
Me.GridGroupingEx.AllowUserEditColumnPositions = True
Me.GridGroupingEx.AllowUserResizeColumns = True
Me.GridGroupingEx.AllowUserResizeRows = False
Me.GridGroupingEx.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(225,Byte),Integer))
Me.GridGroupingEx.AppTitle = ""
Me.GridGroupingEx.BackColor = System.Drawing.SystemColors.Window
Me.GridGroupingEx.ColumnCaptions = CType(resources.GetObject("GridGroupingEx.ColumnCaptions"),System.Collections.Generic.Dictionary(Of String, String))
Me.GridGroupingEx.ColumnMinWidth = 100
Me.GridGroupingEx.Dock = System.Windows.Forms.DockStyle.Fill
Me.GridGroupingEx.ExcludeColumns = CType(resources.GetObject("GridGroupingEx.ExcludeColumns"),System.Collections.Generic.List(Of String))
Me.GridGroupingEx.FreezeCaption = false
Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = false
Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = false
Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = false
Me.GridGroupingEx.IsReadOnly = false
Me.GridGroupingEx.IsShowFilterBar = false
Me.GridGroupingEx.IsToolTipVisible = true
Me.GridGroupingEx.IsUseAlternatingRowColor = true
Me.GridGroupingEx.IsUseAutoColumnWidths = false
Me.GridGroupingEx.IsUseGridLines = false
Me.GridGroupingEx.Location = New System.Drawing.Point(0, 26)
Me.GridGroupingEx.MaxRowsFilterBar = 50000
Me.GridGroupingEx.MultiSelect = true
Me.GridGroupingEx.Name = "GridGroupingEx"
Me.GridGroupingEx.RegistryName = ""
Me.GridGroupingEx.RegistryType = ""
Me.GridGroupingEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(252,Byte),Integer))
Me.GridGroupingEx.Size = New System.Drawing.Size(712, 429)
Me.GridGroupingEx.StandardColumns = CType(resources.GetObject("GridGroupingEx.StandardColumns"),System.Collections.Generic.List(Of String))
Me.GridGroupingEx.TabIndex = 2
Me.GridGroupingEx.Text = "GridGroupingEx1"
Me.GridGroupingEx.VersionInfo = "1.0.5.973"
'
'Header
'
Me.Header.AllowButtonSpecToolTips = true
Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAdd, Me.cmdRemove, Me.cmdCommit, Me.cmdCancel, Me.cmdShowLogs})
Me.Header.Dock = System.Windows.Forms.DockStyle.Top
Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
Me.Header.Location = New System.Drawing.Point(0, 0)
Me.Header.Name = "Header"
Me.Header.Size = New System.Drawing.Size(712, 26)
Me.Header.TabIndex = 1
Me.Header.Values.Description = ""
Me.Header.Values.Heading = "Artensteckbrief: Bundesland-Details"
Me.Header.Values.Image = Nothing
'
'cmdAdd
'
Me.cmdAdd.Image = My.Resources.Resources.add
Me.cmdAdd.ToolTipTitle = "Detail hinzufügen"
Me.cmdAdd.UniqueName = "E726021447154F448085714053BE4302"
'
'cmdRemove
'
Me.cmdRemove.ToolTipTitle = "Ausgewählte Details entfernen"
Me.cmdRemove.UniqueName = "7F87D0CF373A4ACC119151F31009D753"
'
'cmdCommit
'
Me.cmdCommit.Image = My.Resources.Resources.add
Me.cmdCommit.ToolTipTitle = "Änderungen veröffentlichen"
Me.cmdCommit.UniqueName = "588623DFCF0E4FEFB7BD274FD5F278B2"
'
'cmdCancel
'
Me.cmdCancel.Image = My.Resources.Resources.add
Me.cmdCancel.ToolTipTitle = "Änderungen verwerfen"
Me.cmdCancel.UniqueName = "E0A5483E6BD243199D9261A136F77AC4"
'
'cmdShowLogs
'
Me.cmdShowLogs.Image = My.Resources.Resources.add
Me.cmdShowLogs.ToolTipTitle = "Änderungsprotokoll anzeigen"
Me.cmdShowLogs.UniqueName = "B583F4D54A0E49CC92B57316D9263177"
'
'ctlReferenzEditArtSteckbriefDetails
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.Controls.Add(Me.PanelMain)
Me.Name = "ctlReferenzEditArtSteckbriefDetails"
Me.Size = New System.Drawing.Size(712, 455)
CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
Me.PanelMain.ResumeLayout(false)
Me.PanelMain.PerformLayout
CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(false)

End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents cmdRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCommit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowLogs As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
