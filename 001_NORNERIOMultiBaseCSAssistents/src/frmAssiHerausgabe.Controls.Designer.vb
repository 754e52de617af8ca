Imports ComponentFactory.Krypton.Toolkit

Partial Class frmAssiHerausgabe
    Inherits KryptonForm

    Friend WithEvents lstFFHArten As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents cmdFFHArtenDelete As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdFFHArtenClear As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents Page_MonitoringEigenschaften As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents txtEndJahrFFH As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartJahrFFH As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_MonitoringArtenModus As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents optFFHArtenAlle As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFFHArtenBestimmte As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents chkFFHBerichtKurz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ListInfo As NORNERIO.Standard.Controls.ListInfo
    Friend WithEvents chkFFHBerichtPeriod As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboEPSGExport As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents chkFormatMBCS As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFormatShapeFile As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Public WithEvents lblTitle As Label
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonGroupBox5 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox7 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonGroupBox6 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox8 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonGroupBox9 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonGroupBox10 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel6 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox11 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel7 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox12 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel8 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox13 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel9 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox14 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel10 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox16 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonGroupBox15 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonGroupBox17 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonGroupBox19 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonGroupBox18 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtModusInfo As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents Page_Geometriequelle As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_RaemlicherFilter As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel11 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox20 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optRaeumlicherFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optShapeFile As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonPanel12 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox21 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtSpatialQuery As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents cmdSetSpatialQuery As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdDeleteSpatialQuery As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdPasteGeometry As ComponentFactory.Krypton.Toolkit.KryptonButton

    Private ReadOnly Property HasNonPolygonGeometries As Boolean
        Get
            If _Geometries.Count = 0 Then
                Return False
            Else
                For Each geom As NetTopologySuite.Geometries.Geometry In _Geometries
                    Select Case geom.OgcGeometryType
                        Case NetTopologySuite.Geometries.OgcGeometryType.LineString
                            Return True
                        Case NetTopologySuite.Geometries.OgcGeometryType.MultiPoint
                            Return True
                        Case NetTopologySuite.Geometries.OgcGeometryType.Point
                            Return True
                        Case NetTopologySuite.Geometries.OgcGeometryType.Polygon
                        Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                        Case Else
                            Return True
                    End Select
                Next
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
    End Property

End Class
