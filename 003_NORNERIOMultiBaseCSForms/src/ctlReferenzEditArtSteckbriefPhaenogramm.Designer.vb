Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlReferenzEditArtSteckbriefPhaenogramm
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlReferenzEditArtSteckbriefPhaenogramm))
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
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelMain.Size = New System.Drawing.Size(758, 504)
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
        Me.GridGroupingEx.Size = New System.Drawing.Size(758, 478)
        Me.GridGroupingEx.StandardColumns = CType(resources.GetObject("GridGroupingEx.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.TabIndex = 3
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
        Me.Header.Size = New System.Drawing.Size(758, 26)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Artensteckbrief: Phänogramm"
        Me.Header.Values.Image = Nothing
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdAdd.ToolTipTitle = "Eintrag hinzufügen"
        Me.cmdAdd.UniqueName = "6751F46CEC8F4E74319C65B0AAD2A8E3"
        '
        'cmdRemove
        '
        Me.cmdRemove.ToolTipTitle = "Ausgewählte Einträge entfernen"
        Me.cmdRemove.UniqueName = "EF2AEA71F51549E09C82048996C217A5"
        '
        'cmdCommit
        '
        Me.cmdCommit.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdCommit.ToolTipTitle = "Änderungen veröffentlichen"
        Me.cmdCommit.UniqueName = "0CB6B17E6B42433AA7A24BEAD07637C8"
        '
        'cmdCancel
        '
        Me.cmdCancel.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdCancel.ToolTipTitle = "Änderungen zurücksetzen"
        Me.cmdCancel.UniqueName = "11880CB5C1CA4A2677A221F601AAF0F0"
        '
        'cmdShowLogs
        '
        Me.cmdShowLogs.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdShowLogs.ToolTipTitle = "Änderungsprotokoll anzeigen"
        Me.cmdShowLogs.UniqueName = "DAC8ECF96FEE4A88F6B79B3E8FAAD922"
        '
        'cmdShowImage
        '
        Me.cmdShowImage.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdShowImage.ToolTipTitle = "Phänogramm anzeigen"
        Me.cmdShowImage.UniqueName = "DAF179CCF9E0488A9DB4F96D0089F3FE"
        '
        'cmdSaveImage
        '
        Me.cmdSaveImage.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdSaveImage.ToolTipTitle = "Phänogramm speichern"
        Me.cmdSaveImage.UniqueName = "0D7B98A9FF2644614CADC610991D6655"
        '
        'ctlReferenzEditArtSteckbriefPhaenogramm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditArtSteckbriefPhaenogramm"
        Me.Size = New System.Drawing.Size(758, 504)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents cmdCommit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowImage As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSaveImage As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowLogs As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
