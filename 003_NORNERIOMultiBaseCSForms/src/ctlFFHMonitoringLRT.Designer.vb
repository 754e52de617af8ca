<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlFFHMonitoringLRT
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFFHMonitoringLRT))
        Me.SplittContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Panel_OutlookBar = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Navigator = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.PageBewertungen = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.FFHLRT_Selector = New NORNERIO.MultiBaseCS.UserControls.FFHLRT_Selector()
        Me.PageAuswertung = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PageZusammenfassung = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.FfHLRT_Summary_Selector = New NORNERIO.MultiBaseCS.UserControls.FFHLRT_Summary_Selector()
        Me.Panel_Auswertungen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.CtlFFHAnalysisLRT = New NORNERIO.MultiBaseCS.Forms.ctlFFHAnalysisLRT()
        Me.Panel_Zusammenfassung = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FfHLRT_Summary = New NORNERIO.MultiBaseCS.UserControls.FFHLRT_Summary()
        Me.Panel_Bewertungen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FFHLRT_Bewertungen = New NORNERIO.MultiBaseCS.UserControls.FFHLRT_Bewertungen()
        Me.imlModulauswahl = New System.Windows.Forms.ImageList(Me.components)
        Me.FFHLRT_Analysis_Selector = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFHLRT_Analysis_Selector()
        CType(Me.SplittContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplittContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplittContainer.Panel1.SuspendLayout()
        CType(Me.SplittContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplittContainer.Panel2.SuspendLayout()
        Me.SplittContainer.SuspendLayout()
        CType(Me.Panel_OutlookBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_OutlookBar.SuspendLayout()
        CType(Me.Navigator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageBewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageBewertungen.SuspendLayout()
        CType(Me.PageAuswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageAuswertung.SuspendLayout()
        CType(Me.PageZusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageZusammenfassung.SuspendLayout()
        CType(Me.Panel_Auswertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Auswertungen.SuspendLayout()
        CType(Me.Panel_Zusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Zusammenfassung.SuspendLayout()
        CType(Me.Panel_Bewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Bewertungen.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplittContainer
        '
        Me.SplittContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplittContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplittContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplittContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplittContainer.Name = "SplittContainer"
        '
        'SplittContainer.Panel1
        '
        Me.SplittContainer.Panel1.Controls.Add(Me.Panel_OutlookBar)
        Me.SplittContainer.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        '
        'SplittContainer.Panel2
        '
        Me.SplittContainer.Panel2.Controls.Add(Me.Panel_Auswertungen)
        Me.SplittContainer.Panel2.Controls.Add(Me.Panel_Zusammenfassung)
        Me.SplittContainer.Panel2.Controls.Add(Me.Panel_Bewertungen)
        Me.SplittContainer.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.SplittContainer.Size = New System.Drawing.Size(900, 571)
        Me.SplittContainer.SplitterDistance = 300
        Me.SplittContainer.TabIndex = 0
        '
        'Panel_OutlookBar
        '
        Me.Panel_OutlookBar.Controls.Add(Me.Navigator)
        Me.Panel_OutlookBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_OutlookBar.Location = New System.Drawing.Point(0, 0)
        Me.Panel_OutlookBar.Name = "Panel_OutlookBar"
        Me.Panel_OutlookBar.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.Panel_OutlookBar.Size = New System.Drawing.Size(300, 571)
        Me.Panel_OutlookBar.TabIndex = 1
        '
        'Navigator
        '
        Me.Navigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Navigator.Location = New System.Drawing.Point(0, 0)
        Me.Navigator.Name = "Navigator"
        Me.Navigator.NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.OutlookFull
        Me.Navigator.Size = New System.Drawing.Size(300, 571)
        Me.Navigator.TabIndex = 10
        Me.Navigator.Text = "KryptonNavigator1"
        '
        'PageBewertungen
        '
        Me.PageBewertungen.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.PageBewertungen.Controls.Add(Me.FFHLRT_Selector)
        Me.PageBewertungen.Flags = 65534
        Me.PageBewertungen.LastVisibleSet = True
        Me.PageBewertungen.MinimumSize = New System.Drawing.Size(50, 50)
        Me.PageBewertungen.Name = "PageBewertungen"
        Me.PageBewertungen.Size = New System.Drawing.Size(298, 437)
        Me.PageBewertungen.Text = "Bewertungen"
        Me.PageBewertungen.TextDescription = ""
        Me.PageBewertungen.TextTitle = "Bewertungen"
        Me.PageBewertungen.ToolTipTitle = "Bewertungen"
        Me.PageBewertungen.UniqueName = "958DE36A5B704B8C7DBA705BE33AE2DF"
        '
        'FFHLRT_Selector
        '
        Me.FFHLRT_Selector.Application = Nothing
        Me.FFHLRT_Selector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FFHLRT_Selector.FilterBerichtszeitraum = False
        Me.FFHLRT_Selector.FilterOrteBundesland = False
        Me.FFHLRT_Selector.GUID_Beobachter = ""
        Me.FFHLRT_Selector.Location = New System.Drawing.Point(0, 0)
        Me.FFHLRT_Selector.Name = "FFHLRT_Selector"
        Me.FFHLRT_Selector.Size = New System.Drawing.Size(298, 437)
        Me.FFHLRT_Selector.TabIndex = 15
        '
        'PageAuswertung
        '
        Me.PageAuswertung.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.PageAuswertung.Controls.Add(Me.FFHLRT_Analysis_Selector)
        Me.PageAuswertung.Flags = 65534
        Me.PageAuswertung.LastVisibleSet = True
        Me.PageAuswertung.MinimumSize = New System.Drawing.Size(50, 50)
        Me.PageAuswertung.Name = "PageAuswertung"
        Me.PageAuswertung.Size = New System.Drawing.Size(298, 437)
        Me.PageAuswertung.Text = "Auswertung"
        Me.PageAuswertung.ToolTipTitle = "Auswertung"
        Me.PageAuswertung.UniqueName = "fdaae32ebcf44717a27513a4d4089451"
        '
        'PageZusammenfassung
        '
        Me.PageZusammenfassung.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.PageZusammenfassung.Controls.Add(Me.FfHLRT_Summary_Selector)
        Me.PageZusammenfassung.Flags = 65534
        Me.PageZusammenfassung.LastVisibleSet = True
        Me.PageZusammenfassung.MinimumSize = New System.Drawing.Size(50, 50)
        Me.PageZusammenfassung.Name = "PageZusammenfassung"
        Me.PageZusammenfassung.Size = New System.Drawing.Size(298, 437)
        Me.PageZusammenfassung.Text = "Zusammenfassung"
        Me.PageZusammenfassung.TextDescription = ""
        Me.PageZusammenfassung.TextTitle = "Zusammenfassung"
        Me.PageZusammenfassung.ToolTipTitle = "Zusammenfassung"
        Me.PageZusammenfassung.UniqueName = "566CD01929E648D9B3A48791B58F8099"
        '
        'FfHLRT_Summary_Selector
        '
        Me.FfHLRT_Summary_Selector.Application = Nothing
        Me.FfHLRT_Summary_Selector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfHLRT_Summary_Selector.ID_LRT = 0
        Me.FfHLRT_Summary_Selector.Location = New System.Drawing.Point(0, 0)
        Me.FfHLRT_Summary_Selector.Name = "FfHLRT_Summary_Selector"
        Me.FfHLRT_Summary_Selector.Size = New System.Drawing.Size(298, 437)
        Me.FfHLRT_Summary_Selector.TabIndex = 12
        '
        'Panel_Auswertungen
        '
        Me.Panel_Auswertungen.Controls.Add(Me.CtlFFHAnalysisLRT)
        Me.Panel_Auswertungen.Location = New System.Drawing.Point(16, 228)
        Me.Panel_Auswertungen.Name = "Panel_Auswertungen"
        Me.Panel_Auswertungen.Size = New System.Drawing.Size(288, 247)
        Me.Panel_Auswertungen.TabIndex = 4
        '
        'CtlFFHAnalysisLRT
        '
        Me.CtlFFHAnalysisLRT.Application = Nothing
        Me.CtlFFHAnalysisLRT.CancelRequested = False
        Me.CtlFFHAnalysisLRT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CtlFFHAnalysisLRT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlFFHAnalysisLRT.EndJahr = 0
        Me.CtlFFHAnalysisLRT.EPSG = 4326
        Me.CtlFFHAnalysisLRT.GUID_Ort = ""
        Me.CtlFFHAnalysisLRT.IsUsePartPlaces = False
        Me.CtlFFHAnalysisLRT.IsUseRatings_Year = False
        Me.CtlFFHAnalysisLRT.IsUseTGInfos = False
        Me.CtlFFHAnalysisLRT.IsUseUGBewertungen = False
        Me.CtlFFHAnalysisLRT.Jahr = 0
        Me.CtlFFHAnalysisLRT.Location = New System.Drawing.Point(0, 0)
        Me.CtlFFHAnalysisLRT.Mode = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
        Me.CtlFFHAnalysisLRT.Name = "CtlFFHAnalysisLRT"
        Me.CtlFFHAnalysisLRT.Orte = CType(resources.GetObject("CtlFFHAnalysisLRT.Orte"), System.Collections.Generic.List(Of String))
        Me.CtlFFHAnalysisLRT.Ratings = CType(resources.GetObject("CtlFFHAnalysisLRT.Ratings"), System.Collections.Generic.List(Of String))
        Me.CtlFFHAnalysisLRT.Size = New System.Drawing.Size(288, 247)
        Me.CtlFFHAnalysisLRT.StartJahr = 0
        Me.CtlFFHAnalysisLRT.TabIndex = 0
        '
        'Panel_Zusammenfassung
        '
        Me.Panel_Zusammenfassung.Controls.Add(Me.FfHLRT_Summary)
        Me.Panel_Zusammenfassung.Location = New System.Drawing.Point(310, 228)
        Me.Panel_Zusammenfassung.Name = "Panel_Zusammenfassung"
        Me.Panel_Zusammenfassung.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.Panel_Zusammenfassung.Size = New System.Drawing.Size(269, 247)
        Me.Panel_Zusammenfassung.TabIndex = 3
        '
        'FfHLRT_Summary
        '
        Me.FfHLRT_Summary.Application = Nothing
        Me.FfHLRT_Summary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfHLRT_Summary.ID_LRT = 0
        Me.FfHLRT_Summary.Jahr = 0
        Me.FfHLRT_Summary.Location = New System.Drawing.Point(0, 0)
        Me.FfHLRT_Summary.Mode = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
        Me.FfHLRT_Summary.Name = "FfHLRT_Summary"
        Me.FfHLRT_Summary.Size = New System.Drawing.Size(269, 247)
        Me.FfHLRT_Summary.TabIndex = 0
        '
        'Panel_Bewertungen
        '
        Me.Panel_Bewertungen.Controls.Add(Me.FFHLRT_Bewertungen)
        Me.Panel_Bewertungen.Location = New System.Drawing.Point(16, 12)
        Me.Panel_Bewertungen.Name = "Panel_Bewertungen"
        Me.Panel_Bewertungen.Size = New System.Drawing.Size(288, 210)
        Me.Panel_Bewertungen.TabIndex = 2
        '
        'FFHLRT_Bewertungen
        '
        Me.FFHLRT_Bewertungen.Application = Nothing
        Me.FFHLRT_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FFHLRT_Bewertungen.GUID_Beobachter = ""
        Me.FFHLRT_Bewertungen.GUID_Ort = ""
        Me.FFHLRT_Bewertungen.ID_LRT = 0
        Me.FFHLRT_Bewertungen.IsShowGesamtbewertungen = True
        Me.FFHLRT_Bewertungen.IsShowParameterInfos = True
        Me.FFHLRT_Bewertungen.IsShowZusatzinfos = True
        Me.FFHLRT_Bewertungen.IsWriteProtected = False
        Me.FFHLRT_Bewertungen.Jahr = 0
        Me.FFHLRT_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.FFHLRT_Bewertungen.Name = "FFHLRT_Bewertungen"
        Me.FFHLRT_Bewertungen.Size = New System.Drawing.Size(288, 210)
        Me.FFHLRT_Bewertungen.TabIndex = 0
        '
        'imlModulauswahl
        '
        Me.imlModulauswahl.ImageStream = CType(resources.GetObject("imlModulauswahl.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlModulauswahl.TransparentColor = System.Drawing.Color.Transparent
        Me.imlModulauswahl.Images.SetKeyName(0, "IE 2.ico")
        Me.imlModulauswahl.Images.SetKeyName(1, "Orte und Gebiete.ico")
        Me.imlModulauswahl.Images.SetKeyName(2, "Explorer.ico")
        Me.imlModulauswahl.Images.SetKeyName(3, "Eingabe.ico")
        Me.imlModulauswahl.Images.SetKeyName(4, "Zusatzfelder.ico")
        Me.imlModulauswahl.Images.SetKeyName(5, "Liste.ico")
        Me.imlModulauswahl.Images.SetKeyName(6, "Karte.ico")
        Me.imlModulauswahl.Images.SetKeyName(7, "BatBase.ico")
        Me.imlModulauswahl.Images.SetKeyName(8, "Erweiterungen.ico")
        Me.imlModulauswahl.Images.SetKeyName(9, "Wolf.ico")
        Me.imlModulauswahl.Images.SetKeyName(10, "FFH-Monitoring.ico")
        Me.imlModulauswahl.Images.SetKeyName(11, "Stammdaten.ico")
        Me.imlModulauswahl.Images.SetKeyName(12, "Filter.ico")
        Me.imlModulauswahl.Images.SetKeyName(13, "Summe.ico")
        '
        'FFHLRT_Analysis_Selector
        '
        Me.FFHLRT_Analysis_Selector.Application = Nothing
        Me.FFHLRT_Analysis_Selector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FFHLRT_Analysis_Selector.Location = New System.Drawing.Point(0, 0)
        Me.FFHLRT_Analysis_Selector.Name = "FFHLRT_Analysis_Selector"
        Me.FFHLRT_Analysis_Selector.SelectedTool = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
        Me.FFHLRT_Analysis_Selector.Size = New System.Drawing.Size(298, 437)
        Me.FFHLRT_Analysis_Selector.TabIndex = 16
        '
        'ctlFFHMonitoringLRT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplittContainer)
        Me.Name = "ctlFFHMonitoringLRT"
        Me.Size = New System.Drawing.Size(900, 571)
        CType(Me.SplittContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer.Panel1.ResumeLayout(False)
        CType(Me.SplittContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer.Panel2.ResumeLayout(False)
        CType(Me.SplittContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer.ResumeLayout(False)
        CType(Me.Panel_OutlookBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_OutlookBar.ResumeLayout(False)
        CType(Me.Navigator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PageBewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageBewertungen.ResumeLayout(False)
        CType(Me.PageAuswertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageAuswertung.ResumeLayout(False)
        CType(Me.PageZusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageZusammenfassung.ResumeLayout(False)
        CType(Me.Panel_Auswertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Auswertungen.ResumeLayout(False)
        CType(Me.Panel_Zusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Zusammenfassung.ResumeLayout(False)
        CType(Me.Panel_Bewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Bewertungen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplittContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Panel_Bewertungen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_OutlookBar As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FFHLRT_Bewertungen As UserControls.FFHLRT_Bewertungen
    Friend WithEvents imlModulauswahl As System.Windows.Forms.ImageList
    Friend WithEvents Navigator As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents PageBewertungen As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageZusammenfassung As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents FfHLRT_Summary_Selector As UserControls.FFHLRT_Summary_Selector
    Friend WithEvents FFHLRT_Selector As UserControls.FFHLRT_Selector
    Friend WithEvents Panel_Zusammenfassung As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FfHLRT_Summary As UserControls.FFHLRT_Summary
    Friend WithEvents PageAuswertung As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents Panel_Auswertungen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents CtlFFHAnalysisLRT As ctlFFHAnalysisLRT
    Friend WithEvents FFHLRT_Analysis_Selector As UserControls.DevEx.FFHLRT_Analysis_Selector
End Class
