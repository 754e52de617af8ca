<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFFHMonitoringArten
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            If _AddBeobachtung IsNot Nothing Then
                _AddBeobachtung.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFFHMonitoringArten))
        Me.SplittContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Panel_OutlookBar = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Navigator = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.PageBeobachtungen = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PageBewertungen = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.FfH_Selector = New NORNERIO.MultiBaseCS.UserControls.FFH_Selector()
        Me.PageAnalysis = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.FfH_Analysis_Selector = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_Selector()
        Me.PageSummary = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.FfH_Summary_Selector = New NORNERIO.MultiBaseCS.UserControls.FFH_Summary_Selector()
        Me.Panel_Zusammenfassung = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FfH_Summary = New NORNERIO.MultiBaseCS.UserControls.FFH_Summary()
        Me.Panel_Beobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FFH_Beobachtungen = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Beobachtungen()
        Me.Panel_Auswertungen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.CtlFFHAnalysis = New NORNERIO.MultiBaseCS.Forms.ctlFFHAnalysis()
        Me.Panel_Bewertungen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FfH_Bewertungen = New NORNERIO.MultiBaseCS.UserControls.FFH_Bewertungen()
        Me.imlModulauswahl = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.SplittContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplittContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplittContainer.Panel1.SuspendLayout()
        CType(Me.SplittContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplittContainer.Panel2.SuspendLayout()
        Me.SplittContainer.SuspendLayout()
        CType(Me.Panel_OutlookBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_OutlookBar.SuspendLayout()
        CType(Me.Navigator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageBewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageBewertungen.SuspendLayout()
        CType(Me.PageAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageAnalysis.SuspendLayout()
        CType(Me.PageSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageSummary.SuspendLayout()
        CType(Me.Panel_Zusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Zusammenfassung.SuspendLayout()
        CType(Me.Panel_Beobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Beobachtungen.SuspendLayout()
        CType(Me.Panel_Auswertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Auswertungen.SuspendLayout()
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
        Me.SplittContainer.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        '
        'SplittContainer.Panel2
        '
        Me.SplittContainer.Panel2.Controls.Add(Me.Panel_Zusammenfassung)
        Me.SplittContainer.Panel2.Controls.Add(Me.Panel_Beobachtungen)
        Me.SplittContainer.Panel2.Controls.Add(Me.Panel_Auswertungen)
        Me.SplittContainer.Panel2.Controls.Add(Me.Panel_Bewertungen)
        Me.SplittContainer.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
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
        Me.Panel_OutlookBar.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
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
        'PageBeobachtungen
        '
        Me.PageBeobachtungen.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.PageBeobachtungen.Flags = 65534
        Me.PageBeobachtungen.LastVisibleSet = True
        Me.PageBeobachtungen.MinimumSize = New System.Drawing.Size(50, 50)
        Me.PageBeobachtungen.Name = "PageBeobachtungen"
        Me.PageBeobachtungen.Size = New System.Drawing.Size(298, 412)
        Me.PageBeobachtungen.Text = "Beobachtungen"
        Me.PageBeobachtungen.TextDescription = ""
        Me.PageBeobachtungen.TextTitle = "Beobachtungen"
        Me.PageBeobachtungen.ToolTipTitle = "Beobachungen"
        Me.PageBeobachtungen.UniqueName = "B034F7C3E6EC4E7E6DA812CFBE53387C"
        '
        'PageBewertungen
        '
        Me.PageBewertungen.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.PageBewertungen.Controls.Add(Me.FfH_Selector)
        Me.PageBewertungen.Flags = 65534
        Me.PageBewertungen.LastVisibleSet = True
        Me.PageBewertungen.MinimumSize = New System.Drawing.Size(50, 50)
        Me.PageBewertungen.Name = "PageBewertungen"
        Me.PageBewertungen.Size = New System.Drawing.Size(298, 412)
        Me.PageBewertungen.Text = "Bewertungen"
        Me.PageBewertungen.TextDescription = ""
        Me.PageBewertungen.TextTitle = "Bewertungen"
        Me.PageBewertungen.ToolTipTitle = "Bewertungen"
        Me.PageBewertungen.UniqueName = "958DE36A5B704B8C7DBA705BE33AE2DF"
        '
        'FfH_Selector
        '
        Me.FfH_Selector.Application = Nothing
        Me.FfH_Selector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Selector.FilterBerichtszeitraum = False
        Me.FfH_Selector.FilterOrteBundesland = False
        Me.FfH_Selector.GUID_Beobachter = ""
        Me.FfH_Selector.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Selector.Name = "FfH_Selector"
        Me.FfH_Selector.Size = New System.Drawing.Size(298, 412)
        Me.FfH_Selector.TabIndex = 14
        '
        'PageAnalysis
        '
        Me.PageAnalysis.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.PageAnalysis.Controls.Add(Me.FfH_Analysis_Selector)
        Me.PageAnalysis.Flags = 65534
        Me.PageAnalysis.LastVisibleSet = True
        Me.PageAnalysis.MinimumSize = New System.Drawing.Size(50, 50)
        Me.PageAnalysis.Name = "PageAnalysis"
        Me.PageAnalysis.Size = New System.Drawing.Size(298, 412)
        Me.PageAnalysis.Text = "Auswertung"
        Me.PageAnalysis.TextDescription = ""
        Me.PageAnalysis.TextTitle = "Auswertung"
        Me.PageAnalysis.ToolTipTitle = "Auswertung"
        Me.PageAnalysis.UniqueName = "C5D2819142594863578200BA4EF4DC69"
        '
        'FfH_Analysis_Selector
        '
        Me.FfH_Analysis_Selector.Application = Nothing
        Me.FfH_Analysis_Selector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Analysis_Selector.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Analysis_Selector.Name = "FfH_Analysis_Selector"
        Me.FfH_Analysis_Selector.Size = New System.Drawing.Size(298, 412)
        Me.FfH_Analysis_Selector.TabIndex = 13
        '
        'PageSummary
        '
        Me.PageSummary.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.PageSummary.Controls.Add(Me.FfH_Summary_Selector)
        Me.PageSummary.Flags = 65534
        Me.PageSummary.LastVisibleSet = True
        Me.PageSummary.MinimumSize = New System.Drawing.Size(50, 50)
        Me.PageSummary.Name = "PageSummary"
        Me.PageSummary.Size = New System.Drawing.Size(298, 412)
        Me.PageSummary.Text = "Zusammenfassung"
        Me.PageSummary.TextDescription = ""
        Me.PageSummary.TextTitle = "Zusammenfassung"
        Me.PageSummary.ToolTipTitle = "Zusammenfassung"
        Me.PageSummary.UniqueName = "566CD01929E648D9B3A48791B58F8099"
        '
        'FfH_Summary_Selector
        '
        Me.FfH_Summary_Selector.Application = Nothing
        Me.FfH_Summary_Selector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Summary_Selector.ID_Art = 0
        Me.FfH_Summary_Selector.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Summary_Selector.Name = "FfH_Summary_Selector"
        Me.FfH_Summary_Selector.Size = New System.Drawing.Size(298, 412)
        Me.FfH_Summary_Selector.TabIndex = 12
        '
        'Panel_Zusammenfassung
        '
        Me.Panel_Zusammenfassung.Controls.Add(Me.FfH_Summary)
        Me.Panel_Zusammenfassung.Location = New System.Drawing.Point(310, 228)
        Me.Panel_Zusammenfassung.Name = "Panel_Zusammenfassung"
        Me.Panel_Zusammenfassung.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.Panel_Zusammenfassung.Size = New System.Drawing.Size(269, 247)
        Me.Panel_Zusammenfassung.TabIndex = 3
        '
        'FfH_Summary
        '
        Me.FfH_Summary.Application = Nothing
        Me.FfH_Summary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Summary.ID_Art = 0
        Me.FfH_Summary.Jahr = 0
        Me.FfH_Summary.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Summary.Mode = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
        Me.FfH_Summary.Name = "FfH_Summary"
        Me.FfH_Summary.Size = New System.Drawing.Size(269, 247)
        Me.FfH_Summary.TabIndex = 0
        '
        'Panel_Beobachtungen
        '
        Me.Panel_Beobachtungen.Controls.Add(Me.FFH_Beobachtungen)
        Me.Panel_Beobachtungen.Location = New System.Drawing.Point(310, 12)
        Me.Panel_Beobachtungen.Name = "Panel_Beobachtungen"
        Me.Panel_Beobachtungen.Size = New System.Drawing.Size(269, 210)
        Me.Panel_Beobachtungen.TabIndex = 3
        '
        'FFH_Beobachtungen
        '
        Me.FFH_Beobachtungen.Application = Nothing
        Me.FFH_Beobachtungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FFH_Beobachtungen.GUID_Ort_UG = ""
        Me.FFH_Beobachtungen.ID_Art = 0
        Me.FFH_Beobachtungen.Jahr = 0
        Me.FFH_Beobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.FFH_Beobachtungen.Name = "FFH_Beobachtungen"
        Me.FFH_Beobachtungen.Size = New System.Drawing.Size(269, 210)
        Me.FFH_Beobachtungen.TabIndex = 1
        '
        'Panel_Auswertungen
        '
        Me.Panel_Auswertungen.Controls.Add(Me.CtlFFHAnalysis)
        Me.Panel_Auswertungen.Location = New System.Drawing.Point(16, 228)
        Me.Panel_Auswertungen.Name = "Panel_Auswertungen"
        Me.Panel_Auswertungen.Size = New System.Drawing.Size(288, 247)
        Me.Panel_Auswertungen.TabIndex = 3
        '
        'CtlFFHAnalysis
        '
        Me.CtlFFHAnalysis.Application = Nothing
        Me.CtlFFHAnalysis.CancelRequested = False
        Me.CtlFFHAnalysis.Cursor = System.Windows.Forms.Cursors.Default
        Me.CtlFFHAnalysis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlFFHAnalysis.EndJahr = 0
        Me.CtlFFHAnalysis.EPSG = 4326
        Me.CtlFFHAnalysis.GUID_Ort = ""
        Me.CtlFFHAnalysis.ID_Art = 0
        Me.CtlFFHAnalysis.ID_Artengruppe = 0
        Me.CtlFFHAnalysis.ID_SpezielleGruppe = 0
        Me.CtlFFHAnalysis.IsUseAnzahl = False
        Me.CtlFFHAnalysis.IsUseCRatings = False
        Me.CtlFFHAnalysis.IsUsePartPlaces = False
        Me.CtlFFHAnalysis.IsUseRatings_Year = False
        Me.CtlFFHAnalysis.IsUseTGInfos = False
        Me.CtlFFHAnalysis.IsUseUGBewertungen = False
        Me.CtlFFHAnalysis.Jahr = 0
        Me.CtlFFHAnalysis.Location = New System.Drawing.Point(0, 0)
        Me.CtlFFHAnalysis.Mode = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
        Me.CtlFFHAnalysis.Name = "CtlFFHAnalysis"
        Me.CtlFFHAnalysis.Orte = CType(resources.GetObject("CtlFFHAnalysis.Orte"), System.Collections.Generic.List(Of String))
        Me.CtlFFHAnalysis.Ratings = CType(resources.GetObject("CtlFFHAnalysis.Ratings"), System.Collections.Generic.List(Of String))
        Me.CtlFFHAnalysis.Size = New System.Drawing.Size(288, 247)
        Me.CtlFFHAnalysis.StartJahr = 0
        Me.CtlFFHAnalysis.TabIndex = 0
        Me.CtlFFHAnalysis.TableModus = NORNERIO.MultiBaseCS.UserControls.FFH_Analysis_5.eTableModus.Beobachtungen
        '
        'Panel_Bewertungen
        '
        Me.Panel_Bewertungen.Controls.Add(Me.FfH_Bewertungen)
        Me.Panel_Bewertungen.Location = New System.Drawing.Point(16, 12)
        Me.Panel_Bewertungen.Name = "Panel_Bewertungen"
        Me.Panel_Bewertungen.Size = New System.Drawing.Size(288, 210)
        Me.Panel_Bewertungen.TabIndex = 2
        '
        'FfH_Bewertungen
        '
        Me.FfH_Bewertungen.Application = Nothing
        Me.FfH_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Bewertungen.GUID_Beobachter = ""
        Me.FfH_Bewertungen.GUID_Ort = ""
        Me.FfH_Bewertungen.ID_Art = 0
        Me.FfH_Bewertungen.IsShowGesamtbewertungen = True
        Me.FfH_Bewertungen.IsShowParameterInfos = True
        Me.FfH_Bewertungen.IsShowZusatzinfos = True
        Me.FfH_Bewertungen.IsWriteProtected = False
        Me.FfH_Bewertungen.Jahr = 0
        Me.FfH_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Bewertungen.Name = "FfH_Bewertungen"
        Me.FfH_Bewertungen.Size = New System.Drawing.Size(288, 210)
        Me.FfH_Bewertungen.TabIndex = 0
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
        'ctlFFHMonitoringArten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplittContainer)
        Me.Name = "ctlFFHMonitoringArten"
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
        CType(Me.PageBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PageBewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageBewertungen.ResumeLayout(False)
        CType(Me.PageAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageAnalysis.ResumeLayout(False)
        CType(Me.PageSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageSummary.ResumeLayout(False)
        CType(Me.Panel_Zusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Zusammenfassung.ResumeLayout(False)
        CType(Me.Panel_Beobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Beobachtungen.ResumeLayout(False)
        CType(Me.Panel_Auswertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Auswertungen.ResumeLayout(False)
        CType(Me.Panel_Bewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Bewertungen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplittContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents FFH_Beobachtungen As UserControls.DevEx.FFH_Beobachtungen
    Friend WithEvents Panel_Zusammenfassung As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Beobachtungen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Auswertungen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Bewertungen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents CtlFFHAnalysis As ctlFFHAnalysis
    Friend WithEvents Panel_OutlookBar As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FfH_Bewertungen As UserControls.FFH_Bewertungen
    Friend WithEvents imlModulauswahl As System.Windows.Forms.ImageList
    Friend WithEvents FfH_Summary As UserControls.FFH_Summary
    Friend WithEvents Navigator As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents PageBeobachtungen As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageBewertungen As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageAnalysis As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageSummary As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents FfH_Selector As UserControls.FFH_Selector
    Friend WithEvents FfH_Analysis_Selector As UserControls.DevEx.FFH_Analysis_Selector
    Friend WithEvents FfH_Summary_Selector As UserControls.FFH_Summary_Selector

End Class
