Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BatBase_Details
    Inherits Standard.Controls.DevEx.ctlBase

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
        Me.Filter = New BatBase_Filter()
        Me.PropertyGridEx = New Standard.Controls.DevEx.PropertyGrid()
        Me.KorrekturInformationen_List = New KorrekturInformationen_List()
        Me.MapViewer = New BaseClasses.MapViewer()
        CType(Me.PropertyGridEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Filter
        '
        Me.Filter.AccessibleDescription = "Sortierung und Filter der BatBase-Daten"
        Me.Filter.AccessibleName = "BatBase Daten filtern"
        Me.Filter.Location = New System.Drawing.Point(0, 0)
        Me.Filter.Name = "Filter"
        Me.Filter.Size = New System.Drawing.Size(308, 154)
        Me.Filter.TabIndex = 0
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.AccessibleDescription = "Angaben zur gewählten Beringung oder zum Wiederfund: Ring, Beobachter, Ort, Koord" &
    "inate, Maße und Flugstrecke"
        Me.PropertyGridEx.AccessibleName = "Details zur Beobachtung"
        Me.PropertyGridEx.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 154)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.Size = New System.Drawing.Size(308, 174)
        Me.PropertyGridEx.TabIndex = 1
        '
        'KorrekturInformationen_List
        '
        Me.KorrekturInformationen_List.AccessibleDescription = "Fehler und Korrekturhinweise zur gewählten Beobachtung"
        Me.KorrekturInformationen_List.AccessibleName = "Fehlerprotokoll"
        Me.KorrekturInformationen_List.ContextMenuEnabled = True
        Me.KorrekturInformationen_List.IsShowSimpleFilterBar = False
        Me.KorrekturInformationen_List.Location = New System.Drawing.Point(0, 328)
        Me.KorrekturInformationen_List.MaxItems = 0
        Me.KorrekturInformationen_List.Name = "KorrekturInformationen_List"
        Me.KorrekturInformationen_List.RegistryType = ""
        Me.KorrekturInformationen_List.Size = New System.Drawing.Size(308, 120)
        Me.KorrekturInformationen_List.TabIndex = 2
        Me.KorrekturInformationen_List.WhereClause = ""
        '
        'MapViewer
        '
        Me.MapViewer.AccessibleDescription = "Karte mit Beringungsort, Fundort und Flugstrecke"
        Me.MapViewer.AccessibleName = "Kartenansicht"
        Me.MapViewer.AllowNoBackgroundMap = True
        Me.MapViewer.FundpunktName = ""
        Me.MapViewer.IsShowButtonDrawPolygonFill = True
        Me.MapViewer.IsShowButtonSelectItems = False
        Me.MapViewer.IsShowButtonVectorVisible = True
        Me.MapViewer.IsShowButtonZoomToFundpunkt = True
        Me.MapViewer.IsShowButtonZoomToGeometries = True
        Me.MapViewer.IsShowNoMapImage = True
        Me.MapViewer.IsShowRaster = False
        Me.MapViewer.IsShowToolTips = False
        Me.MapViewer.Location = New System.Drawing.Point(0, 448)
        Me.MapViewer.MapFunction = Global.NORNERIO.Standard.GIS.MapViewer.eMapFunction.All
        Me.MapViewer.Name = "MapViewer"
        Me.MapViewer.Size = New System.Drawing.Size(308, 144)
        Me.MapViewer.StatusBarVisible = False
        Me.MapViewer.TabIndex = 3
        Me.MapViewer.ToolBarVisible = True
        '
        'BatBase_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoLayoutZeilen = False
        Me.Controls.Add(Me.Filter)
        Me.Controls.Add(Me.PropertyGridEx)
        Me.Controls.Add(Me.KorrekturInformationen_List)
        Me.Controls.Add(Me.MapViewer)
        Me.Name = "BatBase_Details"
        Me.Size = New System.Drawing.Size(308, 592)
        CType(Me.PropertyGridEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Filter As BatBase_Filter
    Friend WithEvents PropertyGridEx As Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents KorrekturInformationen_List As KorrekturInformationen_List
    Friend WithEvents MapViewer As BaseClasses.MapViewer
End Class
End Namespace
