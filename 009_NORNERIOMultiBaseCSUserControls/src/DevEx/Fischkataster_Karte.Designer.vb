Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fischkataster_Karte
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Control überschreibt den Löschvorgang, um die Komponenten-Liste zu bereinigen.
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
        Me.MapViewer = New NORNERIO.Standard.GIS.MapViewer()
        Me.SuspendLayout()
        '
        'MapViewer
        '
        Me.MapViewer.AccessibleDescription = "Gewässer und Startpunkt der Befischung auf der Karte."
        Me.MapViewer.AccessibleName = "Übersichtskarte"
        Me.MapViewer.AllowNoBackgroundMap = True
        Me.MapViewer.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.MapViewer.Size = New System.Drawing.Size(360, 300)
        Me.MapViewer.StatusBarVisible = False
        Me.MapViewer.TabIndex = 0
        Me.MapViewer.ToolBarVisible = True
        '
        'Fischkataster_Karte
        '
        Me.AutoLayoutZeilen = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.MapViewer)
        Me.Name = "Fischkataster_Karte"
        Me.Size = New System.Drawing.Size(360, 300)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MapViewer As NORNERIO.Standard.GIS.MapViewer

End Class
End Namespace
