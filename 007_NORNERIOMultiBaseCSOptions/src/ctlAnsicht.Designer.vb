<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAnsicht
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
        Me.components = New System.ComponentModel.Container()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkDisplayDisabledOrteTreeList = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDisplayDisabledOrteTree = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkExcludeAddInData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAntwortzeit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPflichtfelderHervorheben = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSGStyle()
        Me.cboVisualTheme = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.lblEPSG = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblVisualTheme = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkTrefferanzahl = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMindestbreiteSpalten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkAutor = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMarkActiveControl = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.PanelMain.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'PanelMain
        '
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.Controls.Add(Me.GroupPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(583, 522)
        Me.PanelMain.TabIndex = 19
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Controls.Add(Me.chkDisplayDisabledOrteTreeList)
        Me.GroupPanel.Controls.Add(Me.chkDisplayDisabledOrteTree)
        Me.GroupPanel.Controls.Add(Me.Header3)
        Me.GroupPanel.Controls.Add(Me.chkExcludeAddInData)
        Me.GroupPanel.Controls.Add(Me.chkAntwortzeit)
        Me.GroupPanel.Controls.Add(Me.chkPflichtfelderHervorheben)
        Me.GroupPanel.Controls.Add(Me.cboEPSG)
        Me.GroupPanel.Controls.Add(Me.cboVisualTheme)
        Me.GroupPanel.Controls.Add(Me.lblEPSG)
        Me.GroupPanel.Controls.Add(Me.lblVisualTheme)
        Me.GroupPanel.Controls.Add(Me.Header4)
        Me.GroupPanel.Controls.Add(Me.chkTrefferanzahl)
        Me.GroupPanel.Controls.Add(Me.chkMindestbreiteSpalten)
        Me.GroupPanel.Controls.Add(Me.Header2)
        Me.GroupPanel.Controls.Add(Me.chkAutor)
        Me.GroupPanel.Controls.Add(Me.chkMarkActiveControl)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(600, 517)
        Me.GroupPanel.TabIndex = 19
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header1.Size = New System.Drawing.Size(583, 30)
        Me.Header1.TabIndex = 18
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Ansichtsoptionen der Eingabe"
        Me.Header1.Values.Image = Nothing
        '
        'chkDisplayDisabledOrteTreeList
        '
        Me.chkDisplayDisabledOrteTreeList.Location = New System.Drawing.Point(20, 368)
        Me.chkDisplayDisabledOrteTreeList.Name = "chkDisplayDisabledOrteTreeList"
        Me.chkDisplayDisabledOrteTreeList.Size = New System.Drawing.Size(495, 20)
        Me.chkDisplayDisabledOrteTreeList.TabIndex = 30
        Me.chkDisplayDisabledOrteTreeList.Values.Text = "Ausgeblendete Orte in der Liste der Baumstrutur im Modul Orte und Gebiete anzeigen"
        '
        'chkDisplayDisabledOrteTree
        '
        Me.chkDisplayDisabledOrteTree.Location = New System.Drawing.Point(20, 342)
        Me.chkDisplayDisabledOrteTree.Name = "chkDisplayDisabledOrteTree"
        Me.chkDisplayDisabledOrteTree.Size = New System.Drawing.Size(451, 20)
        Me.chkDisplayDisabledOrteTree.TabIndex = 29
        Me.chkDisplayDisabledOrteTree.Values.Text = "Ausgeblendete Orte in der Baumstruktur im Modul Orte und Gebiete anzeigen"
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 306)
        Me.Header3.Name = "Header3"
        Me.Header3.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header3.Size = New System.Drawing.Size(583, 30)
        Me.Header3.TabIndex = 28
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Ansichtsoptionen in Orte und Gebiete"
        Me.Header3.Values.Image = Nothing
        '
        'chkExcludeAddInData
        '
        Me.chkExcludeAddInData.Location = New System.Drawing.Point(20, 117)
        Me.chkExcludeAddInData.Name = "chkExcludeAddInData"
        Me.chkExcludeAddInData.Size = New System.Drawing.Size(276, 20)
        Me.chkExcludeAddInData.TabIndex = 22
        Me.chkExcludeAddInData.Values.Text = "Datensätze aus Zusatzmodulen nicht anzeigen"
        '
        'chkAntwortzeit
        '
        Me.chkAntwortzeit.Location = New System.Drawing.Point(20, 254)
        Me.chkAntwortzeit.Name = "chkAntwortzeit"
        Me.chkAntwortzeit.Size = New System.Drawing.Size(278, 20)
        Me.chkAntwortzeit.TabIndex = 27
        Me.chkAntwortzeit.Values.Text = "Server-Antwortzeit in der Statusleiste anzeigen"
        '
        'chkPflichtfelderHervorheben
        '
        Me.chkPflichtfelderHervorheben.Location = New System.Drawing.Point(20, 65)
        Me.chkPflichtfelderHervorheben.Name = "chkPflichtfelderHervorheben"
        Me.chkPflichtfelderHervorheben.Size = New System.Drawing.Size(161, 20)
        Me.chkPflichtfelderHervorheben.TabIndex = 20
        Me.chkPflichtfelderHervorheben.Values.Text = "Pflichtfelder hervorheben"
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystem.eKnownEPSGSystems.NONE
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = False
        Me.cboEPSG.Label = ""
        Me.cboEPSG.LabelWidth = 120
        Me.cboEPSG.Location = New System.Drawing.Point(200, 482)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(2)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.NotAllowedSystems = ""
        Me.cboEPSG.Size = New System.Drawing.Size(366, 21)
        Me.cboEPSG.TabIndex = 35
        '
        'cboVisualTheme
        '
        Me.cboVisualTheme.AllowedChars = ""
        Me.cboVisualTheme.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVisualTheme.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboVisualTheme.BackGroundColor = System.Drawing.Color.Empty
        Me.cboVisualTheme.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Ellipse
        Me.cboVisualTheme.ButtonTabStop = False
        Me.cboVisualTheme.ButtonToolTip = ""
        Me.cboVisualTheme.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ChangeCheckedItemInCheckMode
        Me.cboVisualTheme.ContextMenuInt = Nothing
        Me.cboVisualTheme.Datasource = Nothing
        Me.cboVisualTheme.DisplayMember = ""
        Me.cboVisualTheme.DisplayText = ""
        Me.cboVisualTheme.EingabeToolTip = ""
        Me.cboVisualTheme.ForeColor = System.Drawing.Color.Coral
        Me.cboVisualTheme.IsButtonEnabled = True
        Me.cboVisualTheme.IsButtonVisible = False
        Me.cboVisualTheme.IsCheckForDistinctValues = True
        Me.cboVisualTheme.IsCheckForListItems = False
        Me.cboVisualTheme.IsLabelBold = False
        Me.cboVisualTheme.IsLabelVisible = False
        Me.cboVisualTheme.IsMultiLine = False
        Me.cboVisualTheme.IsReadOnly = False
        Me.cboVisualTheme.IsShowActiveBackColor = False
        Me.cboVisualTheme.IsSorted = True
        Me.cboVisualTheme.Label = ""
        Me.cboVisualTheme.LabelWidth = 120
        Me.cboVisualTheme.Location = New System.Drawing.Point(200, 458)
        Me.cboVisualTheme.Margin = New System.Windows.Forms.Padding(1)
        Me.cboVisualTheme.MaxLength = 0
        Me.cboVisualTheme.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboVisualTheme.Name = "cboVisualTheme"
        Me.cboVisualTheme.OLEDBConnection = Nothing
        Me.cboVisualTheme.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboVisualTheme.SelectOnFocus = True
        Me.cboVisualTheme.SelectSQL = ""
        Me.cboVisualTheme.Size = New System.Drawing.Size(366, 21)
        Me.cboVisualTheme.TabIndex = 33
        Me.cboVisualTheme.TextActiveBackColor = System.Drawing.Color.White
        Me.cboVisualTheme.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboVisualTheme.TextBackColor = System.Drawing.Color.White
        Me.cboVisualTheme.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboVisualTheme.UseSystemPasswortChar = False
        Me.cboVisualTheme.Value = ""
        Me.cboVisualTheme.ValueMember = ""
        '
        'lblEPSG
        '
        Me.lblEPSG.Location = New System.Drawing.Point(20, 482)
        Me.lblEPSG.Name = "lblEPSG"
        Me.lblEPSG.Size = New System.Drawing.Size(96, 20)
        Me.lblEPSG.TabIndex = 34
        Me.lblEPSG.Values.Text = "Referenzsystem"
        '
        'lblVisualTheme
        '
        Me.lblVisualTheme.Location = New System.Drawing.Point(20, 456)
        Me.lblVisualTheme.Name = "lblVisualTheme"
        Me.lblVisualTheme.Size = New System.Drawing.Size(118, 20)
        Me.lblVisualTheme.TabIndex = 32
        Me.lblVisualTheme.Values.Text = "Anwendungsdesign"
        '
        'Header4
        '
        Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header4.AutoSize = False
        Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header4.Location = New System.Drawing.Point(0, 420)
        Me.Header4.Name = "Header4"
        Me.Header4.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header4.Size = New System.Drawing.Size(583, 30)
        Me.Header4.TabIndex = 31
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "Weitere Ansichtsoptionen"
        Me.Header4.Values.Image = Nothing
        '
        'chkTrefferanzahl
        '
        Me.chkTrefferanzahl.Location = New System.Drawing.Point(20, 228)
        Me.chkTrefferanzahl.Name = "chkTrefferanzahl"
        Me.chkTrefferanzahl.Size = New System.Drawing.Size(438, 20)
        Me.chkTrefferanzahl.TabIndex = 26
        Me.chkTrefferanzahl.Values.Text = "Anzahl der gefundenen Beobachtungen im Bereich des SQL-Filters anzeigen"
        '
        'chkMindestbreiteSpalten
        '
        Me.chkMindestbreiteSpalten.Location = New System.Drawing.Point(20, 202)
        Me.chkMindestbreiteSpalten.Name = "chkMindestbreiteSpalten"
        Me.chkMindestbreiteSpalten.Size = New System.Drawing.Size(221, 20)
        Me.chkMindestbreiteSpalten.TabIndex = 25
        Me.chkMindestbreiteSpalten.Values.Text = "Mindestbreite für Spaltenbezeichner"
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 166)
        Me.Header2.Name = "Header2"
        Me.Header2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header2.Size = New System.Drawing.Size(583, 30)
        Me.Header2.TabIndex = 23
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "Ansichtsoptionen der Liste"
        Me.Header2.Values.Image = Nothing
        '
        'chkAutor
        '
        Me.chkAutor.Location = New System.Drawing.Point(20, 91)
        Me.chkAutor.Name = "chkAutor"
        Me.chkAutor.Size = New System.Drawing.Size(284, 20)
        Me.chkAutor.TabIndex = 21
        Me.chkAutor.Values.Text = "Wissenschaftliche Artnamen mit Autor anzeigen"
        '
        'chkMarkActiveControl
        '
        Me.chkMarkActiveControl.Location = New System.Drawing.Point(20, 39)
        Me.chkMarkActiveControl.Name = "chkMarkActiveControl"
        Me.chkMarkActiveControl.Size = New System.Drawing.Size(180, 20)
        Me.chkMarkActiveControl.TabIndex = 19
        Me.chkMarkActiveControl.Values.Text = "Markiere aktives Eingabefeld"
        '
        'ctlAnsicht
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlAnsicht"
        Me.Size = New System.Drawing.Size(583, 522)
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents chkDisplayDisabledOrteTreeList As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDisplayDisabledOrteTree As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkExcludeAddInData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAntwortzeit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPflichtfelderHervorheben As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Combo_EPSGStyle
    Friend WithEvents cboVisualTheme As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblEPSG As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblVisualTheme As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkTrefferanzahl As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkMindestbreiteSpalten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkAutor As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkMarkActiveControl As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
