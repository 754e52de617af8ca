<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtSteckbriefVorkommenskarte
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlReferenzEditArtSteckbriefVorkommenskarte))
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCommit = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowLogs = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowImage = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdSaveImage = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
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
        Me.PanelMain.Size = New System.Drawing.Size(813, 544)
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
        Me.GridGroupingEx.Size = New System.Drawing.Size(813, 518)
        Me.GridGroupingEx.StandardColumns = CType(resources.GetObject("GridGroupingEx.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.TabIndex = 4
        Me.GridGroupingEx.Text = "GridGroupingEx1"
        Me.GridGroupingEx.VersionInfo = "1.0.5.973"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAdd, Me.cmdRemove, Me.cmdCommit, Me.cmdCancel, Me.cmdShowLogs, Me.cmdShowImage, Me.cmdSaveImage})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(813, 26)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Artensteckbrief: Vorkommenskarten"
        Me.Header.Values.Image = Nothing
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = My.Resources.Resources.add
        Me.cmdAdd.ToolTipTitle = "Einträge hinzufügen"
        Me.cmdAdd.UniqueName = "DF7CB23FCDD8441301A378D3310131FD"
        '
        'cmdRemove
        '
        Me.cmdRemove.ToolTipTitle = "Einträge entfernen"
        Me.cmdRemove.UniqueName = "852148F0A2A042412097596D12712C4D"
        '
        'cmdCommit
        '
        Me.cmdCommit.Image = My.Resources.Resources.add
        Me.cmdCommit.ToolTipTitle = "Änderungen veröffentlichen"
        Me.cmdCommit.UniqueName = "1AB42D901E064B5A9188970690FFCB9B"
        '
        'cmdCancel
        '
        Me.cmdCancel.Image = My.Resources.Resources.add
        Me.cmdCancel.ToolTipTitle = "Änderungen verwerfen"
        Me.cmdCancel.UniqueName = "4564BA1FA046448E6F89B1AA9DDC9D67"
        '
        'cmdShowLogs
        '
        Me.cmdShowLogs.Image = My.Resources.Resources.add
        Me.cmdShowLogs.ToolTipTitle = "Änderungsprotokoll anzeigen"
        Me.cmdShowLogs.UniqueName = "022F7B181C4C46C194AA6375E7D99CF7"
        '
        'cmdShowImage
        '
        Me.cmdShowImage.Image = My.Resources.Resources.add
        Me.cmdShowImage.ToolTipTitle = "Karte anzeigen"
        Me.cmdShowImage.UniqueName = "F2DECB1A78D243A0DAB593A34E8218D2"
        '
        'cmdSaveImage
        '
        Me.cmdSaveImage.Image = My.Resources.Resources.add
        Me.cmdSaveImage.ToolTipTitle = "Karte speichern"
        Me.cmdSaveImage.UniqueName = "5FC6194C3524496F0A8DAAB5441BF3E2"
        '
        'ctlReferenzEditArtSteckbriefVorkommenskarte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditArtSteckbriefVorkommenskarte"
        Me.Size = New System.Drawing.Size(813, 544)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents cmdCommit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowImage As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSaveImage As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowLogs As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
