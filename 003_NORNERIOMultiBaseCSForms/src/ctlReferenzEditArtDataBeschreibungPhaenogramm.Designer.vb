<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtDataBeschreibungPhaenogramm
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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpData = New System.Windows.Forms.TableLayoutPanel()
        Me.KryptonLabel6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboPhaenogramm = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmdEditBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtPhaenogramm = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdStore = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowLogs = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.tlpData.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.tlpData)
        Me.PanelMain.Controls.Add(Me.Header)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelMain.Size = New System.Drawing.Size(622, 468)
        Me.PanelMain.TabIndex = 1
        '
        'tlpData
        '
        Me.tlpData.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpData.ColumnCount = 3
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpData.Controls.Add(Me.KryptonLabel6, 0, 1)
        Me.tlpData.Controls.Add(Me.cboPhaenogramm, 1, 1)
        Me.tlpData.Controls.Add(Me.KryptonLabel2, 0, 0)
        Me.tlpData.Controls.Add(Me.cmdEditBemerkung, 2, 0)
        Me.tlpData.Controls.Add(Me.txtPhaenogramm, 1, 0)
        Me.tlpData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpData.Location = New System.Drawing.Point(0, 24)
        Me.tlpData.Name = "tlpData"
        Me.tlpData.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.tlpData.RowCount = 2
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpData.Size = New System.Drawing.Size(622, 444)
        Me.tlpData.TabIndex = 1
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(3, 419)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(92, 20)
        Me.KryptonLabel6.TabIndex = 16
        Me.KryptonLabel6.Values.Text = "Anzeigemodus"
        '
        'cboPhaenogramm
        '
        Me.cboPhaenogramm.AccessibleName = "Anzeigemodus Bemerkung Taxonomie"
        Me.cboPhaenogramm.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.cboPhaenogramm.AllowedChars = ""
        Me.cboPhaenogramm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPhaenogramm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPhaenogramm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboPhaenogramm.BackGroundColor = System.Drawing.Color.Empty
        Me.cboPhaenogramm.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboPhaenogramm.ButtonImageUser = Nothing
        Me.cboPhaenogramm.ButtonTabStop = False
        Me.cboPhaenogramm.ButtonToolTip = ""
        Me.cboPhaenogramm.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboPhaenogramm.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboPhaenogramm.ContextMenuInt = Nothing
        Me.cboPhaenogramm.DisplayMember = ""
        Me.cboPhaenogramm.DisplayText = ""
        Me.cboPhaenogramm.DropDownWidth = 80
        Me.cboPhaenogramm.EingabeToolTip = ""
        Me.cboPhaenogramm.Einheit = "Label1"
        Me.cboPhaenogramm.EinheitWidth = 30
        Me.cboPhaenogramm.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboPhaenogramm.FileDialog_FilterIndex = 1
        Me.cboPhaenogramm.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboPhaenogramm.FileDialog_ShowNewFolderButton = True
        Me.cboPhaenogramm.ForeColor = System.Drawing.Color.Coral
        Me.cboPhaenogramm.IsButtonEnabled = True
        Me.cboPhaenogramm.IsButtonVisible = False
        Me.cboPhaenogramm.IsCheckForDistinctValues = True
        Me.cboPhaenogramm.IsCheckForListItems = False
        Me.cboPhaenogramm.IsDisableEvents = False
        Me.cboPhaenogramm.IsEinheitVisible = False
        Me.cboPhaenogramm.IsLabelBold = False
        Me.cboPhaenogramm.IsLabelVisible = False
        Me.cboPhaenogramm.IsMultiLine = False
        Me.cboPhaenogramm.IsReadOnly = False
        Me.cboPhaenogramm.IsShowActiveBackColor = False
        Me.cboPhaenogramm.IsShowReadOnlyBackColor = True
        Me.cboPhaenogramm.IsSorted = True
        Me.cboPhaenogramm.IsUseAdjustWidthComboBox = True
        Me.cboPhaenogramm.Label = "Anzeigemodus Bemerkung Taxonomie"
        Me.cboPhaenogramm.LabelWidth = 160
        Me.cboPhaenogramm.Location = New System.Drawing.Point(173, 419)
        Me.cboPhaenogramm.MaxLength = 0
        Me.cboPhaenogramm.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboPhaenogramm.Name = "cboPhaenogramm"
        Me.cboPhaenogramm.OLEDBConnection = Nothing
        Me.cboPhaenogramm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboPhaenogramm.SelectOnFocus = True
        Me.cboPhaenogramm.SelectSQL = ""
        Me.cboPhaenogramm.Size = New System.Drawing.Size(411, 21)
        Me.cboPhaenogramm.TabIndex = 5
        Me.cboPhaenogramm.TagExt = Nothing
        Me.cboPhaenogramm.TextActiveBackColor = System.Drawing.Color.White
        Me.cboPhaenogramm.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboPhaenogramm.TextBackColor = System.Drawing.Color.White
        Me.cboPhaenogramm.TextBorderColor = Nothing
        Me.cboPhaenogramm.TextColor = System.Drawing.Color.Black
        Me.cboPhaenogramm.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboPhaenogramm.TextReadOnlyColor = System.Drawing.Color.White
        Me.cboPhaenogramm.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboPhaenogramm.Value = ""
        Me.cboPhaenogramm.ValueMember = ""
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 5)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(157, 20)
        Me.KryptonLabel2.TabIndex = 2
        Me.KryptonLabel2.Values.Text = "Beschreibung (Phänologie)"
        '
        'cmdEditBemerkung
        '
        Me.cmdEditBemerkung.Location = New System.Drawing.Point(590, 5)
        Me.cmdEditBemerkung.Name = "cmdEditBemerkung"
        Me.cmdEditBemerkung.Size = New System.Drawing.Size(29, 25)
        Me.cmdEditBemerkung.TabIndex = 4
        Me.cmdEditBemerkung.Values.Text = "..."
        '
        'txtPhaenogramm
        '
        Me.txtPhaenogramm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPhaenogramm.Location = New System.Drawing.Point(173, 5)
        Me.txtPhaenogramm.Multiline = True
        Me.txtPhaenogramm.Name = "txtPhaenogramm"
        Me.txtPhaenogramm.ReadOnly = True
        Me.txtPhaenogramm.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPhaenogramm.Size = New System.Drawing.Size(411, 408)
        Me.txtPhaenogramm.TabIndex = 3
        Me.txtPhaenogramm.Text = "KryptonTextBox1"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdStore, Me.cmdShowLogs})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(622, 24)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Artensteckbrief: Bemerkungen zum Phänogramm"
        Me.Header.Values.Image = Nothing
        '
        'cmdStore
        '
        Me.cmdStore.Image = My.Resources.Resources.add
        Me.cmdStore.ToolTipTitle = "Daten speichern"
        Me.cmdStore.UniqueName = "FABA573514BD4F403890F06491191BE6"
        '
        'cmdShowLogs
        '
        Me.cmdShowLogs.Image = My.Resources.Resources.add
        Me.cmdShowLogs.ToolTipTitle = "Änderungsprotokoll anzeigen"
        Me.cmdShowLogs.UniqueName = "FF64F03DE19D442C30ADD6E32C080210"
        '
        'ctlReferenzEditArtDataBeschreibungPhaenogramm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditArtDataBeschreibungPhaenogramm"
        Me.Size = New System.Drawing.Size(622, 468)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.tlpData.ResumeLayout(False)
        Me.tlpData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents tlpData As TableLayoutPanel
    Friend WithEvents cmdShowLogs As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdStore As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdEditBemerkung As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtPhaenogramm As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents cboPhaenogramm As Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
