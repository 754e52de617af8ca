Imports DevExpress.Utils
Imports DevExpress.XtraVerticalGrid.Rows

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Daten_Details
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        Me.Daten_AdditionalFields = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_AdditionalFields()
        Me.PropertyGridEx = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
        Me.InfoArt = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_ArtInfo()
        Me.InfoBeobachtung = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_BeobachtungInfo()
        Me.InfoWetter = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_WetterInfo()
        Me.GeographicItems = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_GeographicItems()
        Me.KorrekturElemente = New NORNERIO.MultiBaseCS.UserControls.DevEx.KorrekturElemente()
        Me.FileViewer = New NORNERIO.MultiBaseCS.UserControls.DevEx.FileViewer()
        Me.MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer()
        CType(Me.PropertyGridEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Daten_AdditionalFields
        '
        Me.Daten_AdditionalFields.AccessibleDescription = "Weitere Eingabefelder der Beobachtung"
        Me.Daten_AdditionalFields.AccessibleName = "Weitere Eingabefelder"
        Me.Daten_AdditionalFields.Application = Nothing
        Me.Daten_AdditionalFields.Beobachtung = Nothing
        Me.Daten_AdditionalFields.CanEdit = True
        Me.Daten_AdditionalFields.IsShowHeader = False
        Me.Daten_AdditionalFields.Location = New System.Drawing.Point(0, 0)
        Me.Daten_AdditionalFields.Name = "Daten_AdditionalFields"
        Me.Daten_AdditionalFields.Size = New System.Drawing.Size(439, 120)
        Me.Daten_AdditionalFields.TabIndex = 4
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.AccessibleDescription = "Zusatzfelder der Beobachtung"
        Me.PropertyGridEx.AccessibleName = "Zusatzfelder"
        Me.PropertyGridEx.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.PropertyGridEx.HeaderWidth = 100
        Me.PropertyGridEx.LayoutStyle = DevExpress.XtraVerticalGrid.LayoutViewStyle.SingleRecordView
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.OptionsFilter.AllowFilter = False
        Me.PropertyGridEx.ShowButtonMode = DevExpress.XtraVerticalGrid.ShowButtonModeEnum.Default
        Me.PropertyGridEx.Size = New System.Drawing.Size(439, 110)
        Me.PropertyGridEx.TabIndex = 5
        '
        'InfoArt
        '
        Me.InfoArt.AccessibleDescription = "Angaben zu der Art, die in der Beobachtung erfasst ist"
        Me.InfoArt.AccessibleName = "Informationen zur Art"
        Me.InfoArt.Application = Nothing
        Me.InfoArt.IsShowHeader = False
        Me.InfoArt.Location = New System.Drawing.Point(0, 0)
        Me.InfoArt.Name = "InfoArt"
        Me.InfoArt.Size = New System.Drawing.Size(439, 120)
        Me.InfoArt.TabIndex = 0
        '
        'InfoBeobachtung
        '
        Me.InfoBeobachtung.AccessibleDescription = "Kenndaten der angezeigten Beobachtung"
        Me.InfoBeobachtung.AccessibleName = "Informationen zur Beobachtung"
        Me.InfoBeobachtung.Application = Nothing
        Me.InfoBeobachtung.IsShowHeader = False
        Me.InfoBeobachtung.Location = New System.Drawing.Point(0, 0)
        Me.InfoBeobachtung.Name = "InfoBeobachtung"
        Me.InfoBeobachtung.Size = New System.Drawing.Size(439, 120)
        Me.InfoBeobachtung.TabIndex = 1
        '
        'InfoWetter
        '
        Me.InfoWetter.AccessibleDescription = "Wetterdaten zum Zeitpunkt der Beobachtung"
        Me.InfoWetter.AccessibleName = "Wetterdaten"
        Me.InfoWetter.Application = Nothing
        Me.InfoWetter.IsShowHeader = False
        Me.InfoWetter.Location = New System.Drawing.Point(0, 0)
        Me.InfoWetter.Name = "InfoWetter"
        Me.InfoWetter.Size = New System.Drawing.Size(439, 120)
        Me.InfoWetter.TabIndex = 2
        '
        'GeographicItems
        '
        Me.GeographicItems.AccessibleDescription = "Geographische Elemente des Fundorts"
        Me.GeographicItems.AccessibleName = "Geographische Elemente"
        Me.GeographicItems.IsShowHeader = False
        Me.GeographicItems.Location = New System.Drawing.Point(0, 0)
        Me.GeographicItems.Name = "GeographicItems"
        Me.GeographicItems.Size = New System.Drawing.Size(439, 99)
        Me.GeographicItems.TabIndex = 3
        '
        'KorrekturElemente
        '
        Me.KorrekturElemente.AccessibleDescription = "Offene und abgeschlossene Korrektureinträge"
        Me.KorrekturElemente.AccessibleName = "Korrekturliste"
        Me.KorrekturElemente.Application = Nothing
        Me.KorrekturElemente.Beobachtung = Nothing
        Me.KorrekturElemente.CanEdit = True
        Me.KorrekturElemente.IsShowClosedItems = False
        Me.KorrekturElemente.Location = New System.Drawing.Point(0, 0)
        Me.KorrekturElemente.Name = "KorrekturElemente"
        Me.KorrekturElemente.Ort = Nothing
        Me.KorrekturElemente.Size = New System.Drawing.Size(439, 103)
        Me.KorrekturElemente.TabIndex = 6
        '
        'FileViewer
        '
        Me.FileViewer.AccessibleDescription = "Bilder und Dokumente zur Beobachtung"
        Me.FileViewer.AccessibleName = "Bilder und Dokumente"
        Me.FileViewer.Application = Nothing
        Me.FileViewer.CanEdit = True
        Me.FileViewer.DisplayMode = NORNERIO.MultiBaseCS.UserControls.DevEx.FileViewer.eDisplayMode.ImagesAndFiles
        Me.FileViewer.HeaderText = "Bilder und Dokumente"
        Me.FileViewer.IsShowHeader = False
        Me.FileViewer.Location = New System.Drawing.Point(0, 0)
        Me.FileViewer.Name = "FileViewer"
        Me.FileViewer.Size = New System.Drawing.Size(439, 150)
        Me.FileViewer.TabIndex = 7
        '
        'MapViewer
        '
        Me.MapViewer.AccessibleDescription = "Karte mit dem Fundort der Beobachtung"
        Me.MapViewer.AccessibleName = "Karte"
        Me.MapViewer.AllowNoBackgroundMap = True
        Me.MapViewer.FundpunktName = ""
        Me.MapViewer.IsShowButtonDrawPolygonFill = True
        Me.MapViewer.IsShowButtonSelectItems = False
        Me.MapViewer.IsShowButtonVectorVisible = True
        Me.MapViewer.IsShowButtonZoomToFundpunkt = True
        Me.MapViewer.IsShowButtonZoomToGeometries = True
        Me.MapViewer.IsShowKachelgrenzen = False
        Me.MapViewer.IsShowNoMapImage = True
        Me.MapViewer.IsShowRaster = False
        Me.MapViewer.IsShowToolTips = False
        Me.MapViewer.Location = New System.Drawing.Point(0, 0)
        Me.MapViewer.MapFunction = NORNERIO.Standard.GIS.MapViewer.eMapFunction.Pan
        Me.MapViewer.Name = "MapViewer"
        Me.MapViewer.Size = New System.Drawing.Size(439, 200)
        Me.MapViewer.StatusBarVisible = False
        Me.MapViewer.TabIndex = 8
        Me.MapViewer.ToolBarVisible = True
        '
        'Daten_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.Daten_AdditionalFields)
        Me.Controls.Add(Me.PropertyGridEx)
        Me.Controls.Add(Me.InfoArt)
        Me.Controls.Add(Me.InfoBeobachtung)
        Me.Controls.Add(Me.InfoWetter)
        Me.Controls.Add(Me.GeographicItems)
        Me.Controls.Add(Me.KorrekturElemente)
        Me.Controls.Add(Me.FileViewer)
        Me.Controls.Add(Me.MapViewer)
        Me.Name = "Daten_Details"
        Me.Size = New System.Drawing.Size(439, 702)
        CType(Me.PropertyGridEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Daten_AdditionalFields As NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_AdditionalFields
    Friend WithEvents PropertyGridEx As NORNERIO.Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents InfoArt As NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_ArtInfo
    Friend WithEvents InfoBeobachtung As NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_BeobachtungInfo
    Friend WithEvents InfoWetter As NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_WetterInfo
    Friend WithEvents GeographicItems As NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_GeographicItems
    Friend WithEvents KorrekturElemente As NORNERIO.MultiBaseCS.UserControls.DevEx.KorrekturElemente
    Friend WithEvents FileViewer As NORNERIO.MultiBaseCS.UserControls.DevEx.FileViewer
    Friend WithEvents MapViewer As NORNERIO.MultiBaseCS.BaseClasses.MapViewer

End Class
End Namespace
