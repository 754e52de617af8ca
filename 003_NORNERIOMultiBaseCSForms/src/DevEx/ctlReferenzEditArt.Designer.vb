Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlReferenzEditArt
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        SplitterMain = New DevExpress.XtraEditors.SplitContainerControl()
        CtlReferenzEditArtAllgemein = New ctlReferenzEditArtAllgemein()
        PanelData = New DevExpress.XtraEditors.PanelControl()
        panVorkommenskarte = New DevExpress.XtraLayout.LayoutControl()
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise = New ctlReferenzEditArtSteckbriefVorkommenskarte()
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume = New ctlReferenzEditArtSteckbriefVorkommenskarte()
        RootVorkommenskarte = New DevExpress.XtraLayout.LayoutControlGroup()
        itemKreise = New DevExpress.XtraLayout.LayoutControlItem()
        itemNaturraeume = New DevExpress.XtraLayout.LayoutControlItem()
        panSchutzStatusVorkommen = New DevExpress.XtraLayout.LayoutControl()
        CtlReferenzEditArtDataSchutzstatus = New ctlReferenzEditArtDataSchutzstatus()
        CtlReferenzEditArtDataVorkommen = New ctlReferenzEditArtDataVorkommen()
        RootSchutzStatusVorkommen = New DevExpress.XtraLayout.LayoutControlGroup()
        itemSchutzstatus = New DevExpress.XtraLayout.LayoutControlItem()
        itemVorkommen = New DevExpress.XtraLayout.LayoutControlItem()
        CtlReferenzEditArtDataIDMapping = New ctlReferenzEditArtDataIDMapping()
        CtlReferenzEditArtChangeLog = New ctlReferenzEditArtChangeLog()
        CtlReferenzEditArtDataBilder = New ctlReferenzEditArtDataBilder()
        CtlReferenzEditArtData = New ctlReferenzEditArtData()
        CtlReferenzEditArtDataSynonyme = New ctlReferenzEditArtDataSynonyme()
        CtlReferenzEditArtDataBeschreibung = New ctlReferenzEditArtDataBeschreibung()
        CtlReferenzEditArtSteckbriefDetails = New ctlReferenzEditArtSteckbriefDetails()
        CtlReferenzEditArtSteckbriefPhaenogramm = New ctlReferenzEditArtSteckbriefPhaenogramm()
        CtlReferenzEditArtDataBeschreibungPhaenogramm = New ctlReferenzEditArtDataBeschreibungPhaenogramm()
        CType(SplitterMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitterMain.Panel1, ComponentModel.ISupportInitialize).BeginInit()
        SplitterMain.Panel1.SuspendLayout()
        CType(SplitterMain.Panel2, ComponentModel.ISupportInitialize).BeginInit()
        SplitterMain.Panel2.SuspendLayout()
        SplitterMain.SuspendLayout()
        CType(PanelData, ComponentModel.ISupportInitialize).BeginInit()
        PanelData.SuspendLayout()
        CType(panVorkommenskarte, ComponentModel.ISupportInitialize).BeginInit()
        panVorkommenskarte.SuspendLayout()
        CType(RootVorkommenskarte, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKreise, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemNaturraeume, ComponentModel.ISupportInitialize).BeginInit()
        CType(panSchutzStatusVorkommen, ComponentModel.ISupportInitialize).BeginInit()
        panSchutzStatusVorkommen.SuspendLayout()
        CType(RootSchutzStatusVorkommen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSchutzstatus, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVorkommen, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' SplitterMain
        ' 
        SplitterMain.AccessibleDescription = "Teilt die Ansicht in die allgemeinen Daten oben und den gewaehlten Bereich unten."
        SplitterMain.AccessibleName = "Artansicht"
        SplitterMain.Dock = DockStyle.Fill
        SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel1
        SplitterMain.Horizontal = False
        SplitterMain.Location = New Point(0, 0)
        SplitterMain.Name = "SplitterMain"
        ' 
        ' SplitterMain.Panel1
        ' 
        SplitterMain.Panel1.Controls.Add(CtlReferenzEditArtAllgemein)
        SplitterMain.Panel1.Text = "Panel1"
        ' 
        ' SplitterMain.Panel2
        ' 
        SplitterMain.Panel2.Controls.Add(PanelData)
        SplitterMain.Panel2.Text = "Panel2"
        SplitterMain.Size = New Size(1069, 741)
        SplitterMain.SplitterPosition = cHoeheAllgemein
        SplitterMain.TabIndex = 0
        ' 
        ' CtlReferenzEditArtAllgemein
        ' 
        CtlReferenzEditArtAllgemein.Dock = DockStyle.Fill
        CtlReferenzEditArtAllgemein.Location = New Point(0, 0)
        CtlReferenzEditArtAllgemein.Name = "CtlReferenzEditArtAllgemein"
        CtlReferenzEditArtAllgemein.Size = New Size(1069, cHoeheAllgemein)
        CtlReferenzEditArtAllgemein.TabIndex = 0
        ' 
        ' PanelData
        ' 
        PanelData.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PanelData.Controls.Add(CtlReferenzEditArtDataBeschreibungPhaenogramm)
        PanelData.Controls.Add(panVorkommenskarte)
        PanelData.Controls.Add(panSchutzStatusVorkommen)
        PanelData.Controls.Add(CtlReferenzEditArtDataIDMapping)
        PanelData.Controls.Add(CtlReferenzEditArtChangeLog)
        PanelData.Controls.Add(CtlReferenzEditArtDataBilder)
        PanelData.Controls.Add(CtlReferenzEditArtData)
        PanelData.Controls.Add(CtlReferenzEditArtDataSynonyme)
        PanelData.Controls.Add(CtlReferenzEditArtDataBeschreibung)
        PanelData.Controls.Add(CtlReferenzEditArtSteckbriefDetails)
        PanelData.Controls.Add(CtlReferenzEditArtSteckbriefPhaenogramm)
        PanelData.Dock = DockStyle.Fill
        PanelData.Location = New Point(0, 0)
        PanelData.Name = "PanelData"
        PanelData.Size = New Size(1069, 408)
        PanelData.TabIndex = 0
        ' 
        ' panVorkommenskarte
        ' 
        panVorkommenskarte.Controls.Add(CtlReferenzEditArtSteckbriefVorkommenskarteKreise)
        panVorkommenskarte.Controls.Add(CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume)
        panVorkommenskarte.Dock = DockStyle.Fill
        panVorkommenskarte.Location = New Point(0, 0)
        panVorkommenskarte.Name = "panVorkommenskarte"
        panVorkommenskarte.Root = RootVorkommenskarte
        panVorkommenskarte.Size = New Size(1069, 408)
        panVorkommenskarte.TabIndex = 0
        panVorkommenskarte.Text = "panVorkommenskarte"
        ' 
        ' CtlReferenzEditArtSteckbriefVorkommenskarteKreise
        ' 
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Location = New Point(2, 2)
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Name = "CtlReferenzEditArtSteckbriefVorkommenskarteKreise"
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Size = New Size(530, 404)
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.TabIndex = 0
        ' 
        ' CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume
        ' 
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Location = New Point(536, 2)
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Name = "CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume"
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Size = New Size(531, 404)
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.TabIndex = 1
        ' 
        ' RootVorkommenskarte
        ' 
        RootVorkommenskarte.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        RootVorkommenskarte.GroupBordersVisible = False
        RootVorkommenskarte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemKreise, itemNaturraeume})
        RootVorkommenskarte.Name = "RootVorkommenskarte"
        RootVorkommenskarte.Size = New Size(1069, 408)
        RootVorkommenskarte.TextVisible = False
        ' 
        ' itemKreise
        ' 
        itemKreise.Control = CtlReferenzEditArtSteckbriefVorkommenskarteKreise
        itemKreise.Location = New Point(0, 0)
        itemKreise.Name = "itemKreise"
        itemKreise.Size = New Size(534, 408)
        itemKreise.TextVisible = False
        ' 
        ' itemNaturraeume
        ' 
        itemNaturraeume.Control = CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume
        itemNaturraeume.Location = New Point(534, 0)
        itemNaturraeume.Name = "itemNaturraeume"
        itemNaturraeume.Size = New Size(535, 408)
        itemNaturraeume.TextVisible = False
        ' 
        ' panSchutzStatusVorkommen
        ' 
        panSchutzStatusVorkommen.Controls.Add(CtlReferenzEditArtDataSchutzstatus)
        panSchutzStatusVorkommen.Controls.Add(CtlReferenzEditArtDataVorkommen)
        panSchutzStatusVorkommen.Dock = DockStyle.Fill
        panSchutzStatusVorkommen.Location = New Point(0, 0)
        panSchutzStatusVorkommen.Name = "panSchutzStatusVorkommen"
        panSchutzStatusVorkommen.Root = RootSchutzStatusVorkommen
        panSchutzStatusVorkommen.Size = New Size(1069, 408)
        panSchutzStatusVorkommen.TabIndex = 1
        panSchutzStatusVorkommen.Text = "panSchutzStatusVorkommen"
        ' 
        ' CtlReferenzEditArtDataSchutzstatus
        ' 
        CtlReferenzEditArtDataSchutzstatus.Location = New Point(2, 2)
        CtlReferenzEditArtDataSchutzstatus.Name = "CtlReferenzEditArtDataSchutzstatus"
        CtlReferenzEditArtDataSchutzstatus.Size = New Size(530, 404)
        CtlReferenzEditArtDataSchutzstatus.TabIndex = 0
        ' 
        ' CtlReferenzEditArtDataVorkommen
        ' 
        CtlReferenzEditArtDataVorkommen.Location = New Point(536, 2)
        CtlReferenzEditArtDataVorkommen.Name = "CtlReferenzEditArtDataVorkommen"
        CtlReferenzEditArtDataVorkommen.Size = New Size(531, 404)
        CtlReferenzEditArtDataVorkommen.TabIndex = 1
        ' 
        ' RootSchutzStatusVorkommen
        ' 
        RootSchutzStatusVorkommen.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        RootSchutzStatusVorkommen.GroupBordersVisible = False
        RootSchutzStatusVorkommen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSchutzstatus, itemVorkommen})
        RootSchutzStatusVorkommen.Name = "RootSchutzStatusVorkommen"
        RootSchutzStatusVorkommen.Size = New Size(1069, 408)
        RootSchutzStatusVorkommen.TextVisible = False
        ' 
        ' itemSchutzstatus
        ' 
        itemSchutzstatus.Control = CtlReferenzEditArtDataSchutzstatus
        itemSchutzstatus.Location = New Point(0, 0)
        itemSchutzstatus.Name = "itemSchutzstatus"
        itemSchutzstatus.Size = New Size(534, 408)
        itemSchutzstatus.TextVisible = False
        ' 
        ' itemVorkommen
        ' 
        itemVorkommen.Control = CtlReferenzEditArtDataVorkommen
        itemVorkommen.Location = New Point(534, 0)
        itemVorkommen.Name = "itemVorkommen"
        itemVorkommen.Size = New Size(535, 408)
        itemVorkommen.TextVisible = False
        ' 
        ' CtlReferenzEditArtDataIDMapping
        ' 
        CtlReferenzEditArtDataIDMapping.Dock = DockStyle.Fill
        CtlReferenzEditArtDataIDMapping.Location = New Point(0, 0)
        CtlReferenzEditArtDataIDMapping.Name = "CtlReferenzEditArtDataIDMapping"
        CtlReferenzEditArtDataIDMapping.Size = New Size(1069, 408)
        CtlReferenzEditArtDataIDMapping.TabIndex = 2
        ' 
        ' CtlReferenzEditArtChangeLog
        ' 
        CtlReferenzEditArtChangeLog.Dock = DockStyle.Fill
        CtlReferenzEditArtChangeLog.Location = New Point(0, 0)
        CtlReferenzEditArtChangeLog.Name = "CtlReferenzEditArtChangeLog"
        CtlReferenzEditArtChangeLog.Size = New Size(1069, 408)
        CtlReferenzEditArtChangeLog.TabIndex = 3
        ' 
        ' CtlReferenzEditArtDataBilder
        ' 
        CtlReferenzEditArtDataBilder.Dock = DockStyle.Fill
        CtlReferenzEditArtDataBilder.ID_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.BaseDE
        CtlReferenzEditArtDataBilder.ID_ImageType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eReferenzArtImageType.Steckbrief
        CtlReferenzEditArtDataBilder.Location = New Point(0, 0)
        CtlReferenzEditArtDataBilder.Name = "CtlReferenzEditArtDataBilder"
        CtlReferenzEditArtDataBilder.Size = New Size(1069, 408)
        CtlReferenzEditArtDataBilder.TabIndex = 4
        ' 
        ' CtlReferenzEditArtData
        ' 
        CtlReferenzEditArtData.CancelSave = False
        CtlReferenzEditArtData.Dock = DockStyle.Fill
        CtlReferenzEditArtData.Location = New Point(0, 0)
        CtlReferenzEditArtData.Name = "CtlReferenzEditArtData"
        CtlReferenzEditArtData.Size = New Size(1069, 408)
        CtlReferenzEditArtData.TabIndex = 5
        ' 
        ' CtlReferenzEditArtDataSynonyme
        ' 
        CtlReferenzEditArtDataSynonyme.Dock = DockStyle.Fill
        CtlReferenzEditArtDataSynonyme.Location = New Point(0, 0)
        CtlReferenzEditArtDataSynonyme.Name = "CtlReferenzEditArtDataSynonyme"
        CtlReferenzEditArtDataSynonyme.Size = New Size(1069, 408)
        CtlReferenzEditArtDataSynonyme.TabIndex = 6
        ' 
        ' CtlReferenzEditArtDataBeschreibung
        ' 
        CtlReferenzEditArtDataBeschreibung.CancelSave = False
        CtlReferenzEditArtDataBeschreibung.Dock = DockStyle.Fill
        CtlReferenzEditArtDataBeschreibung.ID_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.BaseDE
        CtlReferenzEditArtDataBeschreibung.Location = New Point(0, 0)
        CtlReferenzEditArtDataBeschreibung.Name = "CtlReferenzEditArtDataBeschreibung"
        CtlReferenzEditArtDataBeschreibung.Size = New Size(1069, 408)
        CtlReferenzEditArtDataBeschreibung.TabIndex = 7
        ' 
        ' CtlReferenzEditArtSteckbriefDetails
        ' 
        CtlReferenzEditArtSteckbriefDetails.Dock = DockStyle.Fill
        CtlReferenzEditArtSteckbriefDetails.ID_ArtenDetailGruppe = 1
        CtlReferenzEditArtSteckbriefDetails.ID_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.BaseDE
        CtlReferenzEditArtSteckbriefDetails.Location = New Point(0, 0)
        CtlReferenzEditArtSteckbriefDetails.Name = "CtlReferenzEditArtSteckbriefDetails"
        CtlReferenzEditArtSteckbriefDetails.Size = New Size(1069, 408)
        CtlReferenzEditArtSteckbriefDetails.TabIndex = 8
        ' 
        ' CtlReferenzEditArtSteckbriefPhaenogramm
        ' 
        CtlReferenzEditArtSteckbriefPhaenogramm.Dock = DockStyle.Fill
        CtlReferenzEditArtSteckbriefPhaenogramm.Location = New Point(0, 0)
        CtlReferenzEditArtSteckbriefPhaenogramm.Name = "CtlReferenzEditArtSteckbriefPhaenogramm"
        CtlReferenzEditArtSteckbriefPhaenogramm.Size = New Size(1069, 408)
        CtlReferenzEditArtSteckbriefPhaenogramm.TabIndex = 9
        ' 
        ' CtlReferenzEditArtDataBeschreibungPhaenogramm
        ' 
        CtlReferenzEditArtDataBeschreibungPhaenogramm.CancelSave = False
        CtlReferenzEditArtDataBeschreibungPhaenogramm.Dock = DockStyle.Fill
        CtlReferenzEditArtDataBeschreibungPhaenogramm.ID_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.BaseDE
        CtlReferenzEditArtDataBeschreibungPhaenogramm.Location = New Point(0, 0)
        CtlReferenzEditArtDataBeschreibungPhaenogramm.Name = "CtlReferenzEditArtDataBeschreibungPhaenogramm"
        CtlReferenzEditArtDataBeschreibungPhaenogramm.Size = New Size(1069, 408)
        CtlReferenzEditArtDataBeschreibungPhaenogramm.TabIndex = 10
        ' 
        ' ctlReferenzEditArt
        ' 
        Controls.Add(SplitterMain)
        Name = "ctlReferenzEditArt"
        Size = New Size(1069, 741)
        CType(SplitterMain.Panel1, ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.Panel1.ResumeLayout(False)
        CType(SplitterMain.Panel2, ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.Panel2.ResumeLayout(False)
        CType(SplitterMain, ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.ResumeLayout(False)
        CType(PanelData, ComponentModel.ISupportInitialize).EndInit()
        PanelData.ResumeLayout(False)
        CType(panVorkommenskarte, ComponentModel.ISupportInitialize).EndInit()
        panVorkommenskarte.ResumeLayout(False)
        CType(RootVorkommenskarte, ComponentModel.ISupportInitialize).EndInit()
        CType(itemKreise, ComponentModel.ISupportInitialize).EndInit()
        CType(itemNaturraeume, ComponentModel.ISupportInitialize).EndInit()
        CType(panSchutzStatusVorkommen, ComponentModel.ISupportInitialize).EndInit()
        panSchutzStatusVorkommen.ResumeLayout(False)
        CType(RootSchutzStatusVorkommen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSchutzstatus, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVorkommen, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents SplitterMain As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents PanelData As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panVorkommenskarte As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents RootVorkommenskarte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKreise As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNaturraeume As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents panSchutzStatusVorkommen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents RootSchutzStatusVorkommen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSchutzstatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVorkommen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CtlReferenzEditArtAllgemein As ctlReferenzEditArtAllgemein

    Friend WithEvents CtlReferenzEditArtSteckbriefVorkommenskarteKreise As ctlReferenzEditArtSteckbriefVorkommenskarte

    Friend WithEvents CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume As ctlReferenzEditArtSteckbriefVorkommenskarte

    Friend WithEvents CtlReferenzEditArtDataSchutzstatus As ctlReferenzEditArtDataSchutzstatus
    Friend WithEvents CtlReferenzEditArtDataVorkommen As ctlReferenzEditArtDataVorkommen
    Friend WithEvents CtlReferenzEditArtDataIDMapping As ctlReferenzEditArtDataIDMapping
    Friend WithEvents CtlReferenzEditArtChangeLog As ctlReferenzEditArtChangeLog
    Friend WithEvents CtlReferenzEditArtDataBilder As ctlReferenzEditArtDataBilder
    Friend WithEvents CtlReferenzEditArtData As ctlReferenzEditArtData
    Friend WithEvents CtlReferenzEditArtDataSynonyme As ctlReferenzEditArtDataSynonyme
    Friend WithEvents CtlReferenzEditArtDataBeschreibung As ctlReferenzEditArtDataBeschreibung
    Friend WithEvents CtlReferenzEditArtSteckbriefDetails As ctlReferenzEditArtSteckbriefDetails
    Friend WithEvents CtlReferenzEditArtSteckbriefPhaenogramm As ctlReferenzEditArtSteckbriefPhaenogramm
    Friend WithEvents CtlReferenzEditArtDataBeschreibungPhaenogramm As ctlReferenzEditArtDataBeschreibungPhaenogramm
End Class
End Namespace
