' Declares the nested enumeration and delegate signatures for the Monitoring user control. The
' enum values select a detail mode. The delegates fix the handler shapes available to the other
' parts of this partial class: several take no arguments, while others carry a record GUID, a
' ByRef Cancel flag or a set of location values.
Imports NORNERIO.Standard.RessourcenFiles.FormsTexte
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports DevExpress.XtraEditors.Controls
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.PDF
Imports DevExpress.XtraPdfViewer
Imports Syncfusion.Windows.Forms.Grid
Imports NORNERIO.Standard.RessourcenFiles.FormsDatenHerkunft
Imports System.IO.Compression
Imports System.Web
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraBars.Controls
Imports NORNERIO.Standard.RessourcenFiles.FormsBeobachtung
Imports NORNERIO.Standard.BaseClasses.AKDataBase.AKDatabase
Imports NORNERIO.MultiBaseCS.Export
Imports NORNERIO.Standard.Rtf
Imports DevExpress.XtraGrid.Views.Grid
Imports System.DirectoryServices
Imports DevExpress.XtraGrid.Views.Base
Imports NORNERIO.MultiBaseCS.Monitoring.DB
Imports Syncfusion.Windows.Forms
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Drawing.Drawing2D
Imports DevExpress.Xpo.DB
Imports DevExpress.XtraRichEdit.Options
Imports NORNERIO.Standard.Components.GMapProvider
Imports NORNERIO.Standard.Components.GMap
Imports NORNERIO.Standard.Components.GMap.MapRoute
Imports NORNERIO.Standard.Components.GMap.MapMarker
Imports NORNERIO.Standard.Components.GMap.MapPolygon
Imports DevExpress.Office.Utils

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

#Region "Enumerationen"
    ''' <summary>
    ''' Numbering starts at 100, so the later members take 101 to 104 in declaration order;
    ''' inserting or reordering members shifts those stored values.
    ''' </summary>
    Public Enum eDetailModus
        GeographicItems = 100
        GMapViewer
        GenetikWolf
        BilderUndDokumente
        AnzahlWolf
    End Enum
#End Region
#Region "Delegates"
    Public Delegate Sub BeobachtungChangedEventHandler()
    ''' <summary>
    ''' Cancel is passed ByRef, so a handler that sets it to True changes the caller's own variable,
    ''' which the raiser can then check to abandon the navigation.
    ''' </summary>
    Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)

    Public Delegate Sub ShowDatensatzEventHandler(ByVal GUID_Daten As String)
    ''' <summary>
    ''' Coordinates arrive as two Doubles in WGS84, x before y, together with an Integer tolerance
    ''' ID, an Integer Hoehe and free-text Biotop and Region strings.
    ''' </summary>
    Public Delegate Sub SaveOrtEventHandler(ByVal Ortsbezeichnung As String, ByVal xWGS84 As Double,
                                       ByVal yWGS84 As Double, ByVal ID_Toleranz As Integer, ByVal Biotop As String, ByVal Hoehe As Integer, ByVal Region As String)
    ''' <summary>
    ''' These handlers pass no data, so a subscriber receives only the signal itself.
    ''' </summary>
    Public Delegate Sub CreateSammlungEventHandler()
    Public Delegate Sub CreateHerkunftEventHandler()
    Public Delegate Sub CreateBeobachterEventHandler()
    Public Delegate Sub EditOrtEventHandler()
    Public Delegate Sub IsPreserveOrtChangedEventHandler()
    Public Delegate Sub IsWriteProtectedChangedEventHandler()
#End Region
End Class
