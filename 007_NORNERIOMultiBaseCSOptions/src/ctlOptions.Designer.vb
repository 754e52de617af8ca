<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptions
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
        Me.components = New System.ComponentModel.Container()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkCheckUpdate = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSchreibschutz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkInfoNewVersion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkInfoNewRefList = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkInfoBackup = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkDesktopGisLoadLastProject = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblBundesland = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblIcon = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboBundesland = New NORNERIO.Standard.GIS.Combo_BundeslandStyle()
        Me.lblBiotop = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboBiotoptyp = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.cboIcon = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        CType(Me.cboIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header1.Size = New System.Drawing.Size(650, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Startoptionen"
        Me.Header1.Values.Image = Nothing
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 91)
        Me.Header2.Name = "Header2"
        Me.Header2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header2.Size = New System.Drawing.Size(650, 30)
        Me.Header2.TabIndex = 3
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "Update- und Sicherungsfunktionen"
        Me.Header2.Values.Image = Nothing
        '
        'chkCheckUpdate
        '
        Me.chkCheckUpdate.Location = New System.Drawing.Point(17, 127)
        Me.chkCheckUpdate.Name = "chkCheckUpdate"
        Me.chkCheckUpdate.Size = New System.Drawing.Size(185, 20)
        Me.chkCheckUpdate.TabIndex = 4
        Me.chkCheckUpdate.Values.Text = "Automatische Updateprüfung"
        '
        'chkSchreibschutz
        '
        Me.chkSchreibschutz.Location = New System.Drawing.Point(20, 39)
        Me.chkSchreibschutz.Name = "chkSchreibschutz"
        Me.chkSchreibschutz.Size = New System.Drawing.Size(221, 20)
        Me.chkSchreibschutz.TabIndex = 1
        Me.chkSchreibschutz.Values.Text = "Datenbank mit Schreibschutz öffnen"
        '
        'chkInfoNewVersion
        '
        Me.chkInfoNewVersion.Location = New System.Drawing.Point(17, 153)
        Me.chkInfoNewVersion.Name = "chkInfoNewVersion"
        Me.chkInfoNewVersion.Size = New System.Drawing.Size(217, 20)
        Me.chkInfoNewVersion.TabIndex = 5
        Me.chkInfoNewVersion.Values.Text = "Hinweis auf neue Programmversion"
        '
        'chkInfoNewRefList
        '
        Me.chkInfoNewRefList.Location = New System.Drawing.Point(17, 179)
        Me.chkInfoNewRefList.Name = "chkInfoNewRefList"
        Me.chkInfoNewRefList.Size = New System.Drawing.Size(293, 20)
        Me.chkInfoNewRefList.TabIndex = 6
        Me.chkInfoNewRefList.Values.Text = "Hinweis auf neue Referenzlisten-Aktualisierungen"
        '
        'chkInfoBackup
        '
        Me.chkInfoBackup.Location = New System.Drawing.Point(17, 205)
        Me.chkInfoBackup.Name = "chkInfoBackup"
        Me.chkInfoBackup.Size = New System.Drawing.Size(298, 20)
        Me.chkInfoBackup.TabIndex = 7
        Me.chkInfoBackup.Values.Text = "Periodischer Hinweis zur Sicherung der Datenbank"
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 257)
        Me.Header3.Name = "Header3"
        Me.Header3.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header3.Size = New System.Drawing.Size(650, 30)
        Me.Header3.TabIndex = 8
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Weitere Programmoptionen"
        Me.Header3.Values.Image = Nothing
        '
        'chkDesktopGisLoadLastProject
        '
        Me.chkDesktopGisLoadLastProject.Location = New System.Drawing.Point(17, 540)
        Me.chkDesktopGisLoadLastProject.Name = "chkDesktopGisLoadLastProject"
        Me.chkDesktopGisLoadLastProject.Size = New System.Drawing.Size(289, 20)
        Me.chkDesktopGisLoadLastProject.TabIndex = 12
        Me.chkDesktopGisLoadLastProject.Values.Text = "DesktopGIS: Letztes GIS-Projekt beim Start laden"
        Me.chkDesktopGisLoadLastProject.Visible = False
        '
        'lblBundesland
        '
        Me.lblBundesland.Location = New System.Drawing.Point(17, 293)
        Me.lblBundesland.Name = "lblBundesland"
        Me.lblBundesland.Size = New System.Drawing.Size(247, 20)
        Me.lblBundesland.TabIndex = 14
        Me.lblBundesland.Values.Text = "Bundesland (Standard für diese Datenbank)"
        '
        'lblIcon
        '
        Me.lblIcon.Location = New System.Drawing.Point(17, 345)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(163, 20)
        Me.lblIcon.TabIndex = 18
        Me.lblIcon.Values.Text = "Icon für Fundpunktvorschau"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'cboBundesland
        '
        Me.cboBundesland.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.MecklenburgVorpommern
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.Label = ""
        Me.cboBundesland.LabelWidth = 0
        Me.cboBundesland.Location = New System.Drawing.Point(288, 293)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(340, 23)
        Me.cboBundesland.TabIndex = 15
        '
        'lblBiotop
        '
        Me.lblBiotop.Location = New System.Drawing.Point(17, 319)
        Me.lblBiotop.Name = "lblBiotop"
        Me.lblBiotop.Size = New System.Drawing.Size(272, 20)
        Me.lblBiotop.TabIndex = 16
        Me.lblBiotop.Values.Text = "Biotoptypenliste (Standard für diese Datenbank)"
        '
        'cboBiotoptyp
        '
        Me.cboBiotoptyp.AllowedChars = ""
        Me.cboBiotoptyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBiotoptyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBiotoptyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBiotoptyp.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboBiotoptyp.ButtonTabStop = False
        Me.cboBiotoptyp.ButtonToolTip = ""
        Me.cboBiotoptyp.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CheckSelected
        Me.cboBiotoptyp.ContextMenuInt = Nothing
        Me.cboBiotoptyp.Datasource = Nothing
        Me.cboBiotoptyp.DisplayMember = ""
        Me.cboBiotoptyp.DisplayText = ""
        Me.cboBiotoptyp.EingabeToolTip = ""
        Me.cboBiotoptyp.ForeColor = System.Drawing.Color.Coral
        Me.cboBiotoptyp.IsButtonEnabled = True
        Me.cboBiotoptyp.IsButtonVisible = False
        Me.cboBiotoptyp.IsCheckForDistinctValues = True
        Me.cboBiotoptyp.IsCheckForListItems = False
        Me.cboBiotoptyp.IsLabelBold = False
        Me.cboBiotoptyp.IsLabelVisible = False
        Me.cboBiotoptyp.IsMultiLine = False
        Me.cboBiotoptyp.IsReadOnly = False
        Me.cboBiotoptyp.IsShowActiveBackColor = False
        Me.cboBiotoptyp.IsSorted = True
        Me.cboBiotoptyp.Label = "Label1"
        Me.cboBiotoptyp.LabelWidth = 120
        Me.cboBiotoptyp.Location = New System.Drawing.Point(288, 319)
        Me.cboBiotoptyp.Margin = New System.Windows.Forms.Padding(1)
        Me.cboBiotoptyp.MaxLength = 0
        Me.cboBiotoptyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBiotoptyp.Name = "cboBiotoptyp"
        Me.cboBiotoptyp.OLEDBConnection = Nothing
        Me.cboBiotoptyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBiotoptyp.SelectOnFocus = True
        Me.cboBiotoptyp.SelectSQL = ""
        Me.cboBiotoptyp.Size = New System.Drawing.Size(340, 21)
        Me.cboBiotoptyp.TabIndex = 17
        Me.cboBiotoptyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBiotoptyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBiotoptyp.TextBackColor = System.Drawing.Color.White
        Me.cboBiotoptyp.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Listbox
        Me.cboBiotoptyp.UseSystemPasswortChar = False
        Me.cboBiotoptyp.Value = ""
        Me.cboBiotoptyp.ValueMember = ""
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'cboIcon
        '
        Me.cboIcon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIcon.DropDownWidth = 340
        Me.cboIcon.Location = New System.Drawing.Point(288, 345)
        Me.cboIcon.Name = "cboIcon"
        Me.cboIcon.Size = New System.Drawing.Size(340, 21)
        Me.cboIcon.TabIndex = 20
        '
        'ctlOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.cboIcon)
        Me.Controls.Add(Me.cboBiotoptyp)
        Me.Controls.Add(Me.lblBiotop)
        Me.Controls.Add(Me.cboBundesland)
        Me.Controls.Add(Me.lblIcon)
        Me.Controls.Add(Me.lblBundesland)
        Me.Controls.Add(Me.chkDesktopGisLoadLastProject)
        Me.Controls.Add(Me.Header3)
        Me.Controls.Add(Me.chkInfoBackup)
        Me.Controls.Add(Me.chkInfoNewRefList)
        Me.Controls.Add(Me.chkInfoNewVersion)
        Me.Controls.Add(Me.chkSchreibschutz)
        Me.Controls.Add(Me.chkCheckUpdate)
        Me.Controls.Add(Me.Header2)
        Me.Controls.Add(Me.Header1)
        Me.Name = "ctlOptions"
        Me.Size = New System.Drawing.Size(650, 407)
        CType(Me.cboIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkCheckUpdate As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSchreibschutz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkInfoNewVersion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkInfoNewRefList As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkInfoBackup As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkDesktopGisLoadLastProject As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblBundesland As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblIcon As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Combo_BundeslandStyle
    Friend WithEvents lblBiotop As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboBiotoptyp As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents cboIcon As ComponentFactory.Krypton.Toolkit.KryptonComboBox

End Class
