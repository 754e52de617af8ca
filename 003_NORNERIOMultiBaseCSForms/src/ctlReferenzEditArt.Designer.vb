<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArt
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
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.CtlReferenzEditArtAllgemein = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtAllgemein()
        Me.PanelData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panVorkommenskarte = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tblVorkommenskarte = New System.Windows.Forms.TableLayoutPanel()
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtSteckbriefVorkommenskarte()
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtSteckbriefVorkommenskarte()
        Me.panSchutzStatusVorkommen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpSchutzStatusVorkommen = New System.Windows.Forms.TableLayoutPanel()
        Me.CtlReferenzEditArtDataSchutzstatus = New NORNERIO.MultiBaseCS.Forms.DevEx.ctlReferenzEditArtDataSchutzstatus()
        Me.CtlReferenzEditArtDataVorkommen = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtDataVorkommen()
        Me.CtlReferenzEditArtDataIDMapping = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtDataIDMapping()
        Me.CtlReferenzEditArtChangeLog = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtChangeLog()
        Me.CtlReferenzEditArtDataBilder = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtDataBilder()
        Me.CtlReferenzEditArtData = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtData()
        Me.CtlReferenzEditArtDataSynonyme = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtDataSynonyme()
        Me.CtlReferenzEditArtDataBeschreibung = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtDataBeschreibung()
        Me.CtlReferenzEditArtSteckbriefDetails = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtSteckbriefDetails()
        Me.CtlReferenzEditArtSteckbriefPhaenogramm = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtSteckbriefPhaenogramm()
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArtDataBeschreibungPhaenogramm()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel2.SuspendLayout()
        Me.KryptonSplitContainer1.SuspendLayout()
        CType(Me.PanelAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAllgemein.SuspendLayout()
        CType(Me.PanelData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelData.SuspendLayout()
        CType(Me.panVorkommenskarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panVorkommenskarte.SuspendLayout()
        Me.tblVorkommenskarte.SuspendLayout()
        CType(Me.panSchutzStatusVorkommen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSchutzStatusVorkommen.SuspendLayout()
        Me.tlpSchutzStatusVorkommen.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.KryptonSplitContainer1)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(768, 655)
        Me.PanelMain.TabIndex = 0
        '
        'KryptonSplitContainer1
        '
        Me.KryptonSplitContainer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.KryptonSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer1.Name = "KryptonSplitContainer1"
        Me.KryptonSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'KryptonSplitContainer1.Panel1
        '
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.PanelAllgemein)
        Me.KryptonSplitContainer1.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        '
        'KryptonSplitContainer1.Panel2
        '
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.PanelData)
        Me.KryptonSplitContainer1.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(768, 655)
        Me.KryptonSplitContainer1.SplitterDistance = 328
        Me.KryptonSplitContainer1.TabIndex = 10
        '
        'PanelAllgemein
        '
        Me.PanelAllgemein.Controls.Add(Me.CtlReferenzEditArtAllgemein)
        Me.PanelAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.PanelAllgemein.Name = "PanelAllgemein"
        Me.PanelAllgemein.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelAllgemein.Size = New System.Drawing.Size(768, 328)
        Me.PanelAllgemein.TabIndex = 1
        '
        'CtlReferenzEditArtAllgemein
        '
        Me.CtlReferenzEditArtAllgemein.Application = Nothing
        Me.CtlReferenzEditArtAllgemein.CancelSave = False
        Me.CtlReferenzEditArtAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlReferenzEditArtAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.CtlReferenzEditArtAllgemein.Name = "CtlReferenzEditArtAllgemein"
        Me.CtlReferenzEditArtAllgemein.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtAllgemein.Size = New System.Drawing.Size(768, 328)
        Me.CtlReferenzEditArtAllgemein.TabIndex = 0
        '
        'PanelData
        '
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtDataBeschreibungPhaenogramm)
        Me.PanelData.Controls.Add(Me.panVorkommenskarte)
        Me.PanelData.Controls.Add(Me.panSchutzStatusVorkommen)
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtDataIDMapping)
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtChangeLog)
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtDataBilder)
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtData)
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtDataSynonyme)
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtDataBeschreibung)
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtSteckbriefDetails)
        Me.PanelData.Controls.Add(Me.CtlReferenzEditArtSteckbriefPhaenogramm)
        Me.PanelData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelData.Location = New System.Drawing.Point(0, 0)
        Me.PanelData.Name = "PanelData"
        Me.PanelData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelData.Size = New System.Drawing.Size(768, 322)
        Me.PanelData.TabIndex = 9
        '
        'panVorkommenskarte
        '
        Me.panVorkommenskarte.Controls.Add(Me.tblVorkommenskarte)
        Me.panVorkommenskarte.Location = New System.Drawing.Point(400, 202)
        Me.panVorkommenskarte.Name = "panVorkommenskarte"
        Me.panVorkommenskarte.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panVorkommenskarte.Size = New System.Drawing.Size(235, 103)
        Me.panVorkommenskarte.TabIndex = 15
        '
        'tblVorkommenskarte
        '
        Me.tblVorkommenskarte.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tblVorkommenskarte.ColumnCount = 2
        Me.tblVorkommenskarte.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblVorkommenskarte.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblVorkommenskarte.Controls.Add(Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise, 0, 0)
        Me.tblVorkommenskarte.Controls.Add(Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume, 0, 0)
        Me.tblVorkommenskarte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblVorkommenskarte.Location = New System.Drawing.Point(0, 0)
        Me.tblVorkommenskarte.Margin = New System.Windows.Forms.Padding(0)
        Me.tblVorkommenskarte.Name = "tblVorkommenskarte"
        Me.tblVorkommenskarte.RowCount = 1
        Me.tblVorkommenskarte.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblVorkommenskarte.Size = New System.Drawing.Size(235, 103)
        Me.tblVorkommenskarte.TabIndex = 0
        '
        'CtlReferenzEditArtSteckbriefVorkommenskarteKreise
        '
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Application = Nothing
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode = Nothing
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ID_Bundesland = Global.NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ID_ImageType = Global.NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eReferenzArtImageType.Landkreise
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Location = New System.Drawing.Point(120, 0)
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Name = "CtlReferenzEditArtSteckbriefVorkommenskarteKreise"
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Size = New System.Drawing.Size(115, 103)
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteKreise.TabIndex = 10
        '
        'CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume
        '
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Application = Nothing
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode = Nothing
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ID_Bundesland = Global.NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ID_ImageType = Global.NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eReferenzArtImageType.Landkreise
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Location = New System.Drawing.Point(0, 0)
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Margin = New System.Windows.Forms.Padding(0)
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Name = "CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume"
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Size = New System.Drawing.Size(117, 103)
        Me.CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.TabIndex = 9
        '
        'panSchutzStatusVorkommen
        '
        Me.panSchutzStatusVorkommen.Controls.Add(Me.tlpSchutzStatusVorkommen)
        Me.panSchutzStatusVorkommen.Location = New System.Drawing.Point(147, 202)
        Me.panSchutzStatusVorkommen.Name = "panSchutzStatusVorkommen"
        Me.panSchutzStatusVorkommen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panSchutzStatusVorkommen.Size = New System.Drawing.Size(235, 103)
        Me.panSchutzStatusVorkommen.TabIndex = 14
        '
        'tlpSchutzStatusVorkommen
        '
        Me.tlpSchutzStatusVorkommen.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpSchutzStatusVorkommen.ColumnCount = 2
        Me.tlpSchutzStatusVorkommen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSchutzStatusVorkommen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSchutzStatusVorkommen.Controls.Add(Me.CtlReferenzEditArtDataSchutzstatus, 0, 0)
        Me.tlpSchutzStatusVorkommen.Controls.Add(Me.CtlReferenzEditArtDataVorkommen, 1, 0)
        Me.tlpSchutzStatusVorkommen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSchutzStatusVorkommen.Location = New System.Drawing.Point(0, 0)
        Me.tlpSchutzStatusVorkommen.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpSchutzStatusVorkommen.Name = "tlpSchutzStatusVorkommen"
        Me.tlpSchutzStatusVorkommen.RowCount = 1
        Me.tlpSchutzStatusVorkommen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSchutzStatusVorkommen.Size = New System.Drawing.Size(235, 103)
        Me.tlpSchutzStatusVorkommen.TabIndex = 0
        '
        'CtlReferenzEditArtDataSchutzstatus
        '
        Me.CtlReferenzEditArtDataSchutzstatus.Application = Nothing
        Me.CtlReferenzEditArtDataSchutzstatus.ArtNode = Nothing
        Me.CtlReferenzEditArtDataSchutzstatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlReferenzEditArtDataSchutzstatus.Location = New System.Drawing.Point(0, 0)
        Me.CtlReferenzEditArtDataSchutzstatus.Margin = New System.Windows.Forms.Padding(0)
        Me.CtlReferenzEditArtDataSchutzstatus.Name = "CtlReferenzEditArtDataSchutzstatus"
        Me.CtlReferenzEditArtDataSchutzstatus.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtDataSchutzstatus.Size = New System.Drawing.Size(117, 103)
        Me.CtlReferenzEditArtDataSchutzstatus.TabIndex = 0
        '
        'CtlReferenzEditArtDataVorkommen
        '
        Me.CtlReferenzEditArtDataVorkommen.Application = Nothing
        Me.CtlReferenzEditArtDataVorkommen.ArtNode = Nothing
        Me.CtlReferenzEditArtDataVorkommen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlReferenzEditArtDataVorkommen.Location = New System.Drawing.Point(120, 0)
        Me.CtlReferenzEditArtDataVorkommen.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.CtlReferenzEditArtDataVorkommen.Name = "CtlReferenzEditArtDataVorkommen"
        Me.CtlReferenzEditArtDataVorkommen.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtDataVorkommen.Size = New System.Drawing.Size(115, 103)
        Me.CtlReferenzEditArtDataVorkommen.TabIndex = 3
        '
        'CtlReferenzEditArtDataIDMapping
        '
        Me.CtlReferenzEditArtDataIDMapping.Application = Nothing
        Me.CtlReferenzEditArtDataIDMapping.ArtNode = Nothing
        Me.CtlReferenzEditArtDataIDMapping.Location = New System.Drawing.Point(3, 202)
        Me.CtlReferenzEditArtDataIDMapping.Name = "CtlReferenzEditArtDataIDMapping"
        Me.CtlReferenzEditArtDataIDMapping.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtDataIDMapping.Size = New System.Drawing.Size(138, 103)
        Me.CtlReferenzEditArtDataIDMapping.TabIndex = 13
        '
        'CtlReferenzEditArtChangeLog
        '
        Me.CtlReferenzEditArtChangeLog.Application = Nothing
        Me.CtlReferenzEditArtChangeLog.CancelSave = False
        Me.CtlReferenzEditArtChangeLog.Location = New System.Drawing.Point(592, 111)
        Me.CtlReferenzEditArtChangeLog.Name = "CtlReferenzEditArtChangeLog"
        Me.CtlReferenzEditArtChangeLog.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtChangeLog.Size = New System.Drawing.Size(132, 108)
        Me.CtlReferenzEditArtChangeLog.TabIndex = 12
        '
        'CtlReferenzEditArtDataBilder
        '
        Me.CtlReferenzEditArtDataBilder.Application = Nothing
        Me.CtlReferenzEditArtDataBilder.ID_Bundesland = Global.NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
        Me.CtlReferenzEditArtDataBilder.ID_ImageType = Global.NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eReferenzArtImageType.Verbreitung
        Me.CtlReferenzEditArtDataBilder.Location = New System.Drawing.Point(147, 97)
        Me.CtlReferenzEditArtDataBilder.Name = "CtlReferenzEditArtDataBilder"
        Me.CtlReferenzEditArtDataBilder.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtDataBilder.Size = New System.Drawing.Size(141, 108)
        Me.CtlReferenzEditArtDataBilder.TabIndex = 11
        '
        'CtlReferenzEditArtData
        '
        Me.CtlReferenzEditArtData.Application = Nothing
        Me.CtlReferenzEditArtData.CancelSave = False
        Me.CtlReferenzEditArtData.Location = New System.Drawing.Point(592, 3)
        Me.CtlReferenzEditArtData.Name = "CtlReferenzEditArtData"
        Me.CtlReferenzEditArtData.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtData.Size = New System.Drawing.Size(138, 102)
        Me.CtlReferenzEditArtData.TabIndex = 9
        '
        'CtlReferenzEditArtDataSynonyme
        '
        Me.CtlReferenzEditArtDataSynonyme.Application = Nothing
        Me.CtlReferenzEditArtDataSynonyme.ArtNode = Nothing
        Me.CtlReferenzEditArtDataSynonyme.Location = New System.Drawing.Point(147, 3)
        Me.CtlReferenzEditArtDataSynonyme.Name = "CtlReferenzEditArtDataSynonyme"
        Me.CtlReferenzEditArtDataSynonyme.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtDataSynonyme.Size = New System.Drawing.Size(139, 88)
        Me.CtlReferenzEditArtDataSynonyme.TabIndex = 1
        '
        'CtlReferenzEditArtDataBeschreibung
        '
        Me.CtlReferenzEditArtDataBeschreibung.Application = Nothing
        Me.CtlReferenzEditArtDataBeschreibung.CancelSave = False
        Me.CtlReferenzEditArtDataBeschreibung.ID_Bundesland = Global.NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
        Me.CtlReferenzEditArtDataBeschreibung.Location = New System.Drawing.Point(436, 3)
        Me.CtlReferenzEditArtDataBeschreibung.Name = "CtlReferenzEditArtDataBeschreibung"
        Me.CtlReferenzEditArtDataBeschreibung.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtDataBeschreibung.Size = New System.Drawing.Size(150, 88)
        Me.CtlReferenzEditArtDataBeschreibung.TabIndex = 3
        '
        'CtlReferenzEditArtSteckbriefDetails
        '
        Me.CtlReferenzEditArtSteckbriefDetails.Application = Nothing
        Me.CtlReferenzEditArtSteckbriefDetails.ArtNode = Nothing
        Me.CtlReferenzEditArtSteckbriefDetails.ID_ArtenDetailGruppe = 1
        Me.CtlReferenzEditArtSteckbriefDetails.ID_Bundesland = Global.NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
        Me.CtlReferenzEditArtSteckbriefDetails.Location = New System.Drawing.Point(3, 97)
        Me.CtlReferenzEditArtSteckbriefDetails.Name = "CtlReferenzEditArtSteckbriefDetails"
        Me.CtlReferenzEditArtSteckbriefDetails.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtSteckbriefDetails.Size = New System.Drawing.Size(138, 99)
        Me.CtlReferenzEditArtSteckbriefDetails.TabIndex = 5
        '
        'CtlReferenzEditArtSteckbriefPhaenogramm
        '
        Me.CtlReferenzEditArtSteckbriefPhaenogramm.Application = Nothing
        Me.CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode = Nothing
        Me.CtlReferenzEditArtSteckbriefPhaenogramm.Location = New System.Drawing.Point(292, 97)
        Me.CtlReferenzEditArtSteckbriefPhaenogramm.Name = "CtlReferenzEditArtSteckbriefPhaenogramm"
        Me.CtlReferenzEditArtSteckbriefPhaenogramm.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtSteckbriefPhaenogramm.Size = New System.Drawing.Size(138, 99)
        Me.CtlReferenzEditArtSteckbriefPhaenogramm.TabIndex = 7
        '
        'CtlReferenzEditArtDataBeschreibungPhaenogramm
        '
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.Application = Nothing
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.CancelSave = False
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.ID_Bundesland = Global.NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.Location = New System.Drawing.Point(294, 4)
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.Name = "CtlReferenzEditArtDataBeschreibungPhaenogramm"
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.ReferenzEditor = Nothing
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.Size = New System.Drawing.Size(136, 87)
        Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.TabIndex = 16
        '
        'ctlReferenzEditArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditArt"
        Me.Size = New System.Drawing.Size(768, 655)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.ResumeLayout(False)
        CType(Me.PanelAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAllgemein.ResumeLayout(False)
        CType(Me.PanelData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelData.ResumeLayout(False)
        CType(Me.panVorkommenskarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panVorkommenskarte.ResumeLayout(False)
        Me.tblVorkommenskarte.ResumeLayout(False)
        CType(Me.panSchutzStatusVorkommen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSchutzStatusVorkommen.ResumeLayout(False)
        Me.tlpSchutzStatusVorkommen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents CtlReferenzEditArtAllgemein As ctlReferenzEditArtAllgemein
    Friend WithEvents CtlReferenzEditArtSteckbriefPhaenogramm As ctlReferenzEditArtSteckbriefPhaenogramm
    Friend WithEvents CtlReferenzEditArtSteckbriefDetails As ctlReferenzEditArtSteckbriefDetails
    Friend WithEvents CtlReferenzEditArtDataBeschreibung As ctlReferenzEditArtDataBeschreibung
    Friend WithEvents CtlReferenzEditArtDataSynonyme As ctlReferenzEditArtDataSynonyme
    Friend WithEvents CtlReferenzEditArtDataSchutzstatus As DevEx.ctlReferenzEditArtDataSchutzstatus
    Friend WithEvents PanelAllgemein As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents CtlReferenzEditArtData As ctlReferenzEditArtData
    Friend WithEvents CtlReferenzEditArtDataBilder As ctlReferenzEditArtDataBilder
    Friend WithEvents CtlReferenzEditArtChangeLog As ctlReferenzEditArtChangeLog
    Friend WithEvents CtlReferenzEditArtDataIDMapping As ctlReferenzEditArtDataIDMapping
    Friend WithEvents panSchutzStatusVorkommen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents tlpSchutzStatusVorkommen As TableLayoutPanel
    Friend WithEvents CtlReferenzEditArtDataVorkommen As ctlReferenzEditArtDataVorkommen
    Friend WithEvents panVorkommenskarte As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents tblVorkommenskarte As TableLayoutPanel
    Friend WithEvents CtlReferenzEditArtSteckbriefVorkommenskarteKreise As ctlReferenzEditArtSteckbriefVorkommenskarte
    Friend WithEvents CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume As ctlReferenzEditArtSteckbriefVorkommenskarte
    Friend WithEvents CtlReferenzEditArtDataBeschreibungPhaenogramm As ctlReferenzEditArtDataBeschreibungPhaenogramm
End Class
