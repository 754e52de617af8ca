' Declares, within the partial class clsExport, one field for each exporter class it works with.
' Every field is declared WithEvents, so any handler in the class that names one of these fields
' in a Handles clause is wired to whichever instance the field holds at that moment. Nothing is
' created here, and each field stays Nothing until code assigns it.
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.FormsAndDialogs
Imports NORNERIO.MultiBaseCS.BaseClasses.OGC_CSW
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.extensions
Imports NORNERIO.Standard.BaseClasses.FormsAndDialogs
Imports NORNERIO.Standard.BaseClasses.Support
Imports NORNERIO.Standard.RessourcenFiles.My
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils

Partial Public Class clsExport

    ''' <summary>
    ''' Assigning a new object to any of these fields detaches the Handles-bound handlers from the
    ''' previous object and attaches them to the new one, so reassigning a field changes which
    ''' exporter's events reach this class.
    ''' </summary>
    Private WithEvents _Export_BFN_Monitoring_Arten As clsExport_BFN_Monitoring_Arten
    Private WithEvents _Export_BFN_Monitoring_LRT As clsExport_BFN_Monitoring_LRT
    ''' <summary>
    ''' The bulk variants have fields of their own, so a bulk exporter and its single counterpart
    ''' can be held at the same time.
    ''' </summary>
    Private WithEvents _Export_BFN_Monitoring_Arten_Bulk As clsExport_BFN_Monitoring_Arten_Bulk
    Private WithEvents _Export_BFN_Monitoring_LRT_Bulk As clsExport_BFN_Monitoring_LRT_Bulk
    Private WithEvents _Export_Shape_BatBase As clsExport_Shape_BatBase
    Private WithEvents _Export_Mark_BatBase As clsExport_Mark_BatBase
    Private WithEvents _Export_CSV_BatBase As clsExport_CSV_BatBase
    Private WithEvents _Export_Shape_Verbreitungsgebiet As clsExport_Shape_Verbreitungsgebiet
    Private WithEvents _Export_XML_Beobachtungen As clsExport_XML_Beobachtungen
    Private WithEvents _Export_MBCS_MultiBaseCS As clsExport_MBCS_MultiBaseCS
    Private WithEvents _Export_XML_Habides_Plus As clsExport_XML_Habides_Plus
    Private WithEvents _Export_Excel_Beobachtungen As clsExport_Excel_Beobachtungen
    Private WithEvents _Export_MDB_BatBase As clsExport_MDB_BatBase
    Private WithEvents _Export_BirdBase As clsExport_BirdBase
    Private WithEvents _Export_REST_Naturgucker As clsExport_REST_Naturgucker
    Private WithEvents _Export_REST_Coleoweb As clsExport_REST_Coleoweb
    Private WithEvents _Export_Insectis As clsExport_Insectis
    ' set aside: clsExport_MDB_Beobachtungen not in the build: Private WithEvents _Export_MDB_Beobachtungen As clsExport_MDB_Beobachtungen
    Private WithEvents _Export_REST_Ornitho As clsExport_REST_Ornitho
    Private WithEvents _Export_MDB_Bundeslandvorkommen As clsExport_MDB_Bundeslandvorkommen
    ''' <summary>
    ''' Setting a field back to Nothing removes its Handles-bound handlers, so events from the
    ''' released exporter stop reaching this class.
    ''' </summary>
    Private WithEvents _Export_Table As clsExport_Table
    Private WithEvents _Export_REST_InSax As clsExport_REST_InSax
    Private WithEvents _Export_Cloud As clsExport_Cloud
    Private WithEvents _Export_REST_Werbeo As clsExport_REST_Werbeo
    Private WithEvents _Export_CSV_Wolf As clsExport_CSV_Wolf
    Private WithEvents _Export_CSV_KBS As clsExport_CSV_KBS
    ''' <summary>
    ''' While a field is Nothing, no handler bound to it can run.
    ''' </summary>
    Private WithEvents _Export_BFN_Monitoring_Arten_Verbreitung As clsExport_BFN_Monitoring_Arten_Verbreitung

End Class
