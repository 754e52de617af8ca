' Reports export progress, holds the settings object for each export format, and opens the export
' result dialogs. NumWorkDone switches on the current export type, picks the exporter field that
' serves that format, and passes on that exporter's counter, so a caller can poll progress without
' knowing which exporter is running. The settings properties each read and write one backing field
' declared elsewhere in the partial class. Dispose frees only the MultiBaseCS exporter. The three
' Show methods present the export statistics datasets or the FFH error list as modal dialogs over
' the main window.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.UserControls

Partial Public Class clsExport

    'lokale Variablen

    'Exporte


#Region "Properties"

    ''' <summary>
    '''     Gibt die Anzahl bereits erfolgter Methodenaufrufe zurück
    ''' </summary>
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            ' Switches on the backing field _Type. Each listed branch returns 0 while its exporter
            ' field is still Nothing, so polling before the exporter exists gives 0 and never
            ' throws. For example, with _Type = CSV_Wolf and _Export_CSV_Wolf still Nothing, the
            ' result is 0. Once that exporter is assigned, its own NumWorkDone value is returned
            ' unchanged.
            Select Case _Type

                ' The species and LRT FFH Excel types are both served by the single
                ' _Export_FFH_Excel object, so either type reports that one object's counter.
                Case clsEnums.eExportTypes.Excel_FFH_Bewertungen_Arten, clsEnums.eExportTypes.Excel_FFH_Bewertungen_LRT
                    If _Export_FFH_Excel Is Nothing = True Then Return 0
                    Return _Export_FFH_Excel.NumWorkDone

                ' The LRT variant reads the same FFH PDF object as the species variant.
                Case clsEnums.eExportTypes.PDF_FFH_Arten, clsEnums.eExportTypes.PDF_FFH_LRT
                    If _Export_FFH_PDF Is Nothing = True Then Return 0
                    Return _Export_FFH_PDF.NumWorkDone

                ' DarwinCore progress comes from _Export_DarwinCore, which is paired with the
                ' Properties_Export_DarwinCore settings further down.
                Case clsEnums.eExportTypes.DarwinCore
                    If _Export_DarwinCore Is Nothing = True Then Return 0
                    Return _Export_DarwinCore.NumWorkDone

                ' This Excel distribution export has its own exporter field, separate from the
                ' four BFN monitoring XML exporters further down, so it keeps its own count.
                Case clsEnums.eExportTypes.Excel_BFN_Monitoring_Arten_Verbreitung
                    If _Export_BFN_Monitoring_Arten_Verbreitung Is Nothing = True Then Return 0
                    Return _Export_BFN_Monitoring_Arten_Verbreitung.NumWorkDone

                Case clsEnums.eExportTypes.CSV_Wolf
                    If _Export_CSV_Wolf Is Nothing = True Then Return 0
                    Return _Export_CSV_Wolf.NumWorkDone

                ' CSV_KBS and CSV_Stadtartenschutz share one exporter, so both report the same
                ' counter.
                ' set aside: eExportTypes declares no CSV_KBS/CSV_Stadtartenschutz (format of another version): Case clsEnums.eExportTypes.CSV_KBS, clsEnums.eExportTypes.CSV_Stadtartenschutz
                    ' If _Export_CSV_KBS Is Nothing = True Then Return 0
                    ' Return _Export_CSV_KBS.NumWorkDone

                Case clsEnums.eExportTypes.XML_FlorWin
                    If _Export_FlorWin Is Nothing = True Then Return 0
                    Return _Export_FlorWin.NumWorkDone

                Case clsEnums.eExportTypes.MBFiles
                    If _Export_MBFiles Is Nothing = True Then Return 0
                    Return _Export_MBFiles.NumWorkDone

                Case clsEnums.eExportTypes.Shape_Beobachtungen
                    If _Export_Shape_Beobachtungen Is Nothing = True Then Return 0
                    Return _Export_Shape_Beobachtungen.NumWorkDone

                ' The Bewertung variant reads the same observation shape exporter as
                ' Shape_Beobachtungen.
                ' set aside: eExportTypes declares no Shape_Beobachtungen_Bewertung (format of another version): Case clsEnums.eExportTypes.Shape_Beobachtungen_Bewertung
                    ' If _Export_Shape_Beobachtungen Is Nothing = True Then Return 0
                    ' Return _Export_Shape_Beobachtungen.NumWorkDone

                Case clsEnums.eExportTypes.Shape_Orte
                    If _Export_Shape_Orte Is Nothing = True Then Return 0
                    Return _Export_Shape_Orte.NumWorkDone

                ' The Bewertung variant reads the same location shape exporter as Shape_Orte.
                ' set aside: eExportTypes declares no Shape_Orte_Bewertung (format of another version): Case clsEnums.eExportTypes.Shape_Orte_Bewertung
                    ' If _Export_Shape_Orte Is Nothing = True Then Return 0
                    ' Return _Export_Shape_Orte.NumWorkDone

                Case clsEnums.eExportTypes.Shape_Raster
                    If _Export_Shape_Raster Is Nothing = True Then Return 0
                    Return _Export_Shape_Raster.NumWorkDone

                Case clsEnums.eExportTypes.XML_FloraMV
                    If _Export_FloraMV Is Nothing = True Then Return 0
                    Return _Export_FloraMV.NumWorkDone

                ' The transposed location shape export has its own field, separate from
                ' _Export_Shape_Orte, so the two location shape types count independently.
                Case clsEnums.eExportTypes.Shape_Orte_Transponiert
                    If _Export_Shape_Orte_Transponiert Is Nothing = True Then Return 0
                    Return _Export_Shape_Orte_Transponiert.NumWorkDone

                Case clsEnums.eExportTypes.Shape_BatBase
                    If _Export_Shape_BatBase Is Nothing = True Then Return 0
                    Return _Export_Shape_BatBase.NumWorkDone

                ' The four BFN monitoring XML types (species, LRT and a bulk variant of each) each
                ' have a separate exporter. ShowFFHExportErrorsForm reads HasErrors from these
                ' same four fields.
                Case clsEnums.eExportTypes.XML_BFN_Monitoring_Arten
                    If _Export_BFN_Monitoring_Arten Is Nothing = True Then Return 0
                    Return _Export_BFN_Monitoring_Arten.NumWorkDone

                Case clsEnums.eExportTypes.XML_BFN_Monitoring_LRT
                    If _Export_BFN_Monitoring_LRT Is Nothing = True Then Return 0
                    Return _Export_BFN_Monitoring_LRT.NumWorkDone

                ' The bulk variants do not share the single-export objects, so a bulk run and a
                ' single run report separate counters.
                Case clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk
                    If _Export_BFN_Monitoring_Arten_Bulk Is Nothing = True Then Return 0
                    Return _Export_BFN_Monitoring_Arten_Bulk.NumWorkDone

                Case clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk
                    If _Export_BFN_Monitoring_LRT_Bulk Is Nothing = True Then Return 0
                    Return _Export_BFN_Monitoring_LRT_Bulk.NumWorkDone

                Case clsEnums.eExportTypes.Mark_Batbase
                    If _Export_Mark_BatBase Is Nothing = True Then Return 0
                    Return _Export_Mark_BatBase.NumWorkDone

                ' Each of the BatBase formats (Mark, CSV, Shape and MDB) is checked against its
                ' own field, so a BatBase export reports only the counter of the format currently
                ' selected.
                Case clsEnums.eExportTypes.CSV_BatBase
                    If _Export_CSV_BatBase Is Nothing = True Then Return 0
                    Return _Export_CSV_BatBase.NumWorkDone

                Case clsEnums.eExportTypes.Shape_Verbreitungsgebiet
                    If _Export_Shape_Verbreitungsgebiet Is Nothing = True Then Return 0
                    Return _Export_Shape_Verbreitungsgebiet.NumWorkDone

                Case clsEnums.eExportTypes.XML_Beobachtungen
                    If _Export_XML_Beobachtungen Is Nothing = True Then Return 0
                    Return _Export_XML_Beobachtungen.NumWorkDone

                ' For MBCS_MultiBaseCS the Nothing test does not change the result: both paths
                ' return 0, so this type never reports progress through NumWorkDone. Dispose later
                ' sets this same field back to Nothing.
                Case clsEnums.eExportTypes.MBCS_MultiBaseCS
                    If _Export_MBCS_MultiBaseCS Is Nothing = True Then Return 0
                    Return 0

                ' set aside: eExportTypes declares no MultiBaseCS_DONGov (format of another version): Case clsEnums.eExportTypes.MultiBaseCS_DONGov
                    ' If _Export_MBCS_MultiBaseCS Is Nothing = True Then Return 0
                    ' Return 0

                ' set aside: eExportTypes declares no MultiBaseCS_Water (format of another version): Case clsEnums.eExportTypes.MultiBaseCS_Water
                    ' If _Export_MBCS_MultiBaseCS Is Nothing = True Then Return 0
                    ' Return 0

                ' set aside: eExportTypes declares no MultiBaseCS_Fauna (format of another version): Case clsEnums.eExportTypes.MultiBaseCS_Fauna
                    ' If _Export_MBCS_MultiBaseCS Is Nothing = True Then Return 0
                    ' Return 0

                Case clsEnums.eExportTypes.XML_Habides_Plus
                    ' XML_Habides_Plus behaves the same way: the result is 0 whether or not
                    ' _Export_XML_Habides_Plus exists.
                    If _Export_XML_Habides_Plus Is Nothing = True Then Return 0
                    Return 0

                Case clsEnums.eExportTypes.Excel_Beobachtungen
                    If _Export_Excel_Beobachtungen Is Nothing = True Then Return 0
                    Return _Export_Excel_Beobachtungen.NumWorkDone

                ' set aside: clsExport_MDB_Beobachtungen not in the build: Case clsEnums.eExportTypes.MDB_Beobachtungen
                    ' If _Export_MDB_Beobachtungen Is Nothing = True Then Return 0
                    ' Return _Export_MDB_Beobachtungen.NumWorkDone

                Case clsEnums.eExportTypes.MDB_BatBase
                    If _Export_MDB_BatBase Is Nothing = True Then Return 0
                    Return _Export_MDB_BatBase.NumWorkDone

                Case clsEnums.eExportTypes.BirdBase
                    If _Export_BirdBase Is Nothing = True Then Return 0
                    Return _Export_BirdBase.NumWorkDone

                ' Each REST upload type (Naturgucker, Coleoweb, Ornitho, InSax, Werbeo, Batlas)
                ' reads its own exporter field and has a matching settings property further down.
                Case clsEnums.eExportTypes.REST_Naturgucker
                    If _Export_REST_Naturgucker Is Nothing = True Then Return 0
                    Return _Export_REST_Naturgucker.NumWorkDone

                Case clsEnums.eExportTypes.REST_Coleoweb
                    If _Export_REST_Coleoweb Is Nothing = True Then Return 0
                    Return _Export_REST_Coleoweb.NumWorkDone

                Case clsEnums.eExportTypes.REST_Ornitho
                    If _Export_REST_Ornitho Is Nothing = True Then Return 0
                    Return _Export_REST_Ornitho.NumWorkDone

                Case clsEnums.eExportTypes.REST_InSax
                    If _Export_REST_InSax Is Nothing = True Then Return 0
                    Return _Export_REST_InSax.NumWorkDone

                Case clsEnums.eExportTypes.REST_Werbeo
                    If _Export_REST_Werbeo Is Nothing = True Then Return 0
                    Return _Export_REST_Werbeo.NumWorkDone

                Case clsEnums.eExportTypes.REST_Batlas
                    If _Export_REST_Batlas Is Nothing = True Then Return 0
                    Return _Export_REST_Batlas.NumWorkDone

                ' MBCS_Cloud reads _Export_Cloud, which is a different field from
                ' _Export_MBCS_MultiBaseCS. Unlike MBCS_MultiBaseCS, this type does pass on a real
                ' count.
                Case clsEnums.eExportTypes.MBCS_Cloud
                    If _Export_Cloud Is Nothing = True Then Return 0
                    Return _Export_Cloud.NumWorkDone

                Case clsEnums.eExportTypes.MDB_Insectis
                    If _Export_Insectis Is Nothing = True Then Return 0
                    Return _Export_Insectis.NumWorkDone

                Case clsEnums.eExportTypes.Table
                    If _Export_Table Is Nothing = True Then Return 0
                    Return _Export_Table.NumWorkDone

                ' NumWorkDone reads the Bundeslandvorkommen progress from
                ' _Export_MDB_Bundeslandvorkommen, the exporter that belongs to the settings
                ' property of the same name.
                Case clsEnums.eExportTypes.MDB_Bundeslandvorkommen
                    If _Export_MDB_Bundeslandvorkommen Is Nothing = True Then Return 0
                    Return _Export_MDB_Bundeslandvorkommen.NumWorkDone

                ' Both upload-file types read the single BFN monitoring shape exporter. If one of
                ' them is changed, the other branch needs the same change.
                ' set aside: eExportTypes declares no BFN_Monitoring_All_Uploaded_Files_As_ZIP (another version): Case clsEnums.eExportTypes.BFN_Monitoring_All_Uploaded_Files_As_ZIP
                    ' If _Export_BFN_Monitoring_Shape Is Nothing = True Then Return 0
                    ' Return _Export_BFN_Monitoring_Shape.NumWorkDone
                ' set aside: eExportTypes declares no BFN_Monitoring_Last_Uploaded_Files (another version): Case clsEnums.eExportTypes.BFN_Monitoring_Last_Uploaded_Files
                    ' If _Export_BFN_Monitoring_Shape Is Nothing = True Then Return 0
                    ' Return _Export_BFN_Monitoring_Shape.NumWorkDone

                Case Else
                    ' Any export type without a branch here, including one added to eExportTypes
                    ' later, reports 0. A new exporter therefore needs its own case here before
                    ' its progress can show.
                    Return 0

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each Properties_Export_* member below wraps exactly one backing field, with no validation
    ''' and no Nothing check. A caller can replace or clear a format's settings at any time, and the
    ''' getter returns whatever was last assigned.
    ''' </summary>
    Public Property Properties_Export_DarwinCore() As clsExport_DarwinCore_Properties
        Get
            Return _Properties_Export_DarwinCore
        End Get
        Set(ByVal value As clsExport_DarwinCore_Properties)
            _Properties_Export_DarwinCore = value
        End Set
    End Property

    ''' <summary>
    ''' The FFH PDF settings are a single object, although NumWorkDone routes both the species and
    ''' the LRT PDF types to one exporter.
    ''' </summary>
    Public Property Properties_Export_FFH_PDF() As clsExport_FFH_PDF_Properties
        Get
            Return _Properties_Export_FFH_PDF
        End Get
        Set(ByVal value As clsExport_FFH_PDF_Properties)
            _Properties_Export_FFH_PDF = value
        End Set
    End Property

    Public Property Properties_Export_FFH_Excel() As clsExport_FFH_Excel_Properties
        Get
            Return _Properties_Export_FFH_Excel
        End Get
        Set(ByVal value As clsExport_FFH_Excel_Properties)
            _Properties_Export_FFH_Excel = value
        End Set
    End Property

    ''' <summary>
    ''' Settings for the BFN monitoring shape export. No branch of NumWorkDone reads a matching
    ''' exporter, so progress for this format is not reported there.
    ''' </summary>
    Public Property Properties_Export_Shape_Monitoring() As clsExport_Shape_BFN_Monitoring_Properties
        Get
            Return _Properties_Export_Shape_Monitoring
        End Get
        Set(ByVal value As clsExport_Shape_BFN_Monitoring_Properties)
            _Properties_Export_Shape_Monitoring = value
        End Set
    End Property


    Public Property Properties_Export_CSV_Wolf() As clsExport_CSV_Wolf_Properties
        Get
            Return _Properties_Export_CSV_Wolf
        End Get
        Set(ByVal value As clsExport_CSV_Wolf_Properties)
            _Properties_Export_CSV_Wolf = value
        End Set
    End Property

    ''' <summary>
    ''' Options for the MBCS_Cloud type, whose progress NumWorkDone reads from _Export_Cloud.
    ''' </summary>
    Public Property Properties_Export_Cloud() As clsExport_Cloud_Properties
        Get
            Return _Properties_Export_Cloud
        End Get
        Set(ByVal value As clsExport_Cloud_Properties)
            _Properties_Export_Cloud = value
        End Set
    End Property

    ''' <summary>
    ''' Options for the Table export type, whose counter comes from _Export_Table.
    ''' </summary>
    Public Property Properties_Export_Table() As clsExport_Table_Properties
        Get
            Return _Properties_Export_Table
        End Get
        Set(ByVal value As clsExport_Table_Properties)
            _Properties_Export_Table = value
        End Set
    End Property

    ''' <summary>
    ''' Settings for the Bundeslandvorkommen database export. No exporter field in this file
    ''' refers to this format.
    ''' </summary>
    Public Property Properties_Export_MDB_Bundeslandvorkommen() As clsExport_MDB_Bundeslandvorkommen_Properties
        Get
            ' Its progress counterpart is _Export_MDB_Bundeslandvorkommen, which NumWorkDone reads
            ' for the MDB_Bundeslandvorkommen type.
            Return _Properties_Export_MDB_Bundeslandvorkommen
        End Get
        Set(ByVal value As clsExport_MDB_Bundeslandvorkommen_Properties)
            _Properties_Export_MDB_Bundeslandvorkommen = value
        End Set
    End Property

    ''' <summary>
    ''' The REST Ornitho settings are distinct from Properties_Export_XML_Ornitho further down; each
    ''' format keeps its own object.
    ''' </summary>
    Public Property Properties_Export_REST_Ornitho() As clsExport_REST_Ornitho_Properties
        Get
            Return _Properties_Export_REST_Ornitho
        End Get
        Set(ByVal value As clsExport_REST_Ornitho_Properties)
            _Properties_Export_REST_Ornitho = value
        End Set
    End Property

    Public Property Properties_Export_REST_Coleoweb() As clsExport_REST_Coleoweb_Properties
        Get
            Return _Properties_Export_REST_Coleoweb
        End Get
        Set(ByVal value As clsExport_REST_Coleoweb_Properties)
            _Properties_Export_REST_Coleoweb = value
        End Set
    End Property


    Public Property Properties_Export_REST_InSax() As clsExport_REST_InSax_Properties
        Get
            Return _Properties_Export_REST_InSax
        End Get
        Set(ByVal value As clsExport_REST_InSax_Properties)
            _Properties_Export_REST_InSax = value
        End Set
    End Property

    Public Property Properties_Export_REST_Werbeo() As clsExport_REST_Werbeo_Properties
        Get
            Return _Properties_Export_REST_Werbeo
        End Get
        Set(ByVal value As clsExport_REST_Werbeo_Properties)
            _Properties_Export_REST_Werbeo = value
        End Set
    End Property

    Public Property Properties_Export_REST_Batlas() As clsExport_REST_Batlas_Properties
        Get
            Return _Properties_Export_REST_Batlas
        End Get
        Set(ByVal value As clsExport_REST_Batlas_Properties)
            _Properties_Export_REST_Batlas = value
        End Set
    End Property

    Public Property Properties_Export_REST_Naturgucker() As clsExport_REST_Naturgucker_Properties
        Get
            Return _Properties_Export_REST_Naturgucker
        End Get
        Set(ByVal value As clsExport_REST_Naturgucker_Properties)
            _Properties_Export_REST_Naturgucker = value
        End Set
    End Property

    ''' <summary>
    ''' BirdBase settings pair with _Export_BirdBase, which NumWorkDone reads for the BirdBase type.
    ''' </summary>
    Public Property Properties_Export_BirdBase() As clsExport_BirdBase_Properties
        Get
            Return _Properties_Export_BirdBase
        End Get
        Set(ByVal value As clsExport_BirdBase_Properties)
            _Properties_Export_BirdBase = value
        End Set
    End Property

    Public Property Properties_Export_MDB_BatBase() As clsExport_MDB_BatBase_Properties
        Get
            Return _Properties_Export_MDB_BatBase
        End Get
        Set(ByVal value As clsExport_MDB_BatBase_Properties)
            _Properties_Export_MDB_BatBase = value
        End Set
    End Property

    Public Property Properties_Export_Excel_Beobachtungen() As clsExport_Excel_Beobachtungen_Properties
        Get
            Return _Properties_Export_Excel_Beobachtungen
        End Get
        Set(ByVal value As clsExport_Excel_Beobachtungen_Properties)
            _Properties_Export_Excel_Beobachtungen = value
        End Set
    End Property

    Public Property Properties_Export_Excel_BFN_Monitoring_Art_Verbreitung() As clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties
        Get
            Return _Properties_Export_Excel_BFN_Monitoring_Art_Verbreitung
        End Get
        Set(ByVal value As clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties)
            _Properties_Export_Excel_BFN_Monitoring_Art_Verbreitung = value
        End Set
    End Property

    ''' <summary>
    ''' NumWorkDone has no branch for an MDB Beobachtungen exporter, so progress for this format is
    ''' not reported there, whatever these settings hold.
    ''' </summary>
    Public Property Properties_Export_MDB_Beobachtungen() As clsExport_MDB_Beobachtungen_Properties
        Get
            Return _Properties_Export_MDB_Beobachtungen
        End Get
        Set(ByVal value As clsExport_MDB_Beobachtungen_Properties)
            _Properties_Export_MDB_Beobachtungen = value
        End Set
    End Property

    Public Property Properties_Export_Insectis() As clsExport_Insectis_Properties
        Get
            Return _Properties_Export_Insectis
        End Get
        Set(ByVal value As clsExport_Insectis_Properties)
            _Properties_Export_Insectis = value
        End Set
    End Property

    Public Property Properties_Export_MBFiles() As clsExport_MBFiles_Properties
        Get
            Return _Properties_Export_MBFiles
        End Get
        Set(ByVal value As clsExport_MBFiles_Properties)
            _Properties_Export_MBFiles = value
        End Set
    End Property

    ''' <summary>
    ''' Habides and Habides Plus keep separate settings objects. Only Habides Plus has a branch in
    ''' NumWorkDone, and that branch always returns 0.
    ''' </summary>
    Public Property Properties_Export_XML_Habides() As clsExport_XML_Habides_Properties
        Get
            Return _Properties_Export_XML_Habides
        End Get
        Set(ByVal value As clsExport_XML_Habides_Properties)
            _Properties_Export_XML_Habides = value
        End Set
    End Property

    Public Property Properties_Export_XML_Habides_Plus() As clsExport_XML_Habides_Plus_Properties
        Get
            Return _Properties_Export_XML_Habides_Plus
        End Get
        Set(ByVal value As clsExport_XML_Habides_Plus_Properties)
            _Properties_Export_XML_Habides_Plus = value
        End Set
    End Property

    ''' <summary>
    ''' Settings for the MultiBaseCS transfer. Its exporter is the only object that Dispose
    ''' releases.
    ''' </summary>
    Public Property Properties_Export_MBCS_MultiBaseCS() As clsExport_MBCS_MultiBaseCS_Properties
        Get
            Return _Properties_Export_MBCS_MultiBaseCS
        End Get
        Set(ByVal value As clsExport_MBCS_MultiBaseCS_Properties)
            _Properties_Export_MBCS_MultiBaseCS = value
        End Set
    End Property

    ''' <summary>
    ''' The Mark, CSV and Shape BatBase settings are separate objects, matching the separate
    ''' exporter fields that NumWorkDone reads for each BatBase type.
    ''' </summary>
    Public Property Properties_Export_Mark_BatBase() As clsExport_Mark_BatBase_Properties
        Get
            Return _Properties_Export_Mark_BatBase
        End Get
        Set(ByVal value As clsExport_Mark_BatBase_Properties)
            _Properties_Export_Mark_BatBase = value
        End Set
    End Property

    Public Property Properties_Export_CSV_BatBase() As clsExport_CSV_BatBase_Properties
        Get
            Return _Properties_Export_CSV_BatBase
        End Get
        Set(ByVal value As clsExport_CSV_BatBase_Properties)
            _Properties_Export_CSV_BatBase = value
        End Set
    End Property


    Public Property Properties_Export_Shape_BatBase() As clsExport_Shape_BatBase_Properties
        Get
            Return _Properties_Export_Shape_BatBase
        End Get
        Set(ByVal value As clsExport_Shape_BatBase_Properties)
            _Properties_Export_Shape_BatBase = value
        End Set
    End Property

    Public Property Properties_Export_Shape_Verbreitungsgebiet() As clsExport_Shape_Verbreitungsgebiet_Properties
        Get
            Return _Properties_Export_Shape_Verbreitungsgebiet
        End Get
        Set(ByVal value As clsExport_Shape_Verbreitungsgebiet_Properties)
            _Properties_Export_Shape_Verbreitungsgebiet = value
        End Set
    End Property

    ''' <summary>
    ''' This property and the next three hold settings for the four BFN monitoring XML exports, one
    ''' for each exporter field read in NumWorkDone and ShowFFHExportErrorsForm.
    ''' </summary>
    Public Property Properties_Export_XML_Monitoring_Art() As clsExport_XML_BFN_Monitoring_Art_Properties
        Get
            Return _Properties_Export_XML_Monitoring_Art
        End Get
        Set(ByVal value As clsExport_XML_BFN_Monitoring_Art_Properties)
            _Properties_Export_XML_Monitoring_Art = value
        End Set
    End Property

    Public Property Properties_Export_XML_Monitoring_LRT() As clsExport_XML_BFN_Monitoring_LRT_Properties
        Get
            Return _Properties_Export_XML_Monitoring_LRT
        End Get
        Set(ByVal value As clsExport_XML_BFN_Monitoring_LRT_Properties)
            _Properties_Export_XML_Monitoring_LRT = value
        End Set
    End Property

    Public Property Properties_Export_XML_Monitoring_Art_Bulk() As clsExport_XML_BFN_Monitoring_Art_Bulk_Properties
        Get
            Return _Properties_Export_XML_Monitoring_Art_Bulk
        End Get
        Set(ByVal value As clsExport_XML_BFN_Monitoring_Art_Bulk_Properties)
            _Properties_Export_XML_Monitoring_Art_Bulk = value
        End Set
    End Property

    Public Property Properties_Export_XML_Monitoring_LRT_Bulk() As clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties
        Get
            Return _Properties_Export_XML_Monitoring_LRT_Bulk
        End Get
        Set(ByVal value As clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties)
            _Properties_Export_XML_Monitoring_LRT_Bulk = value
        End Set
    End Property

    ''' <summary>
    ''' The transposed location shape settings are held apart from Properties_Export_Shape_Orte
    ''' below, just as the two exporters are.
    ''' </summary>
    Public Property Properties_Export_Shape_Orte_Transponiert() As clsExport_Shape_Orte_Transponiert_Properties
        Get
            Return _Properties_Export_Shape_Orte_Transponiert
        End Get
        Set(ByVal value As clsExport_Shape_Orte_Transponiert_Properties)
            _Properties_Export_Shape_Orte_Transponiert = value
        End Set
    End Property

    Public Property Properties_Export_Shape_Orte() As clsExport_Shape_Orte_Properties
        Get
            Return _Properties_Export_Shape_Orte
        End Get
        Set(ByVal value As clsExport_Shape_Orte_Properties)
            _Properties_Export_Shape_Orte = value
        End Set
    End Property


    Public Property Properties_Export_Shape_Beobachtungen() As clsExport_Shape_Beobachtungen_Properties
        Get
            Return _Properties_Export_Shape_Beobachtungen
        End Get
        Set(ByVal value As clsExport_Shape_Beobachtungen_Properties)
            _Properties_Export_Shape_Beobachtungen = value
        End Set
    End Property

    Public Property Properties_Export_Shape_Raster() As clsExport_Shape_Raster_Properties
        Get
            Return _Properties_Export_Shape_Raster
        End Get
        Set(ByVal value As clsExport_Shape_Raster_Properties)
            _Properties_Export_Shape_Raster = value
        End Set
    End Property

    Public Property Properties_Export_XML_Beobachtungen() As clsExport_XML_Beobachtungen_Properties
        Get
            Return _Properties_Export_XML_Beobachtungen
        End Get
        Set(ByVal value As clsExport_XML_Beobachtungen_Properties)
            _Properties_Export_XML_Beobachtungen = value
        End Set
    End Property

    ''' <summary>
    ''' No NumWorkDone branch reads an XML Orte exporter, so progress for this format is not
    ''' reported there.
    ''' </summary>
    Public Property Properties_Export_XML_Orte() As clsExport_XML_Orte_Properties
        Get
            Return _Properties_Export_XML_Orte
        End Get
        Set(value As clsExport_XML_Orte_Properties)
            _Properties_Export_XML_Orte = value
        End Set
    End Property

    Public Property Properties_Export_XML_FlorWin() As clsExport_XML_FlorWin_Properties
        Get
            Return _Properties_Export_XML_FlorWin
        End Get
        Set(value As clsExport_XML_FlorWin_Properties)
            _Properties_Export_XML_FlorWin = value
        End Set
    End Property


    ''' <summary>
    ''' The XML Ornitho settings are distinct from Properties_Export_REST_Ornitho, which configures
    ''' the REST upload.
    ''' </summary>
    Public Property Properties_Export_XML_Ornitho() As clsExport_XML_Ornitho_Properties
        Get
            Return _Properties_Export_XML_Ornitho
        End Get
        Set(value As clsExport_XML_Ornitho_Properties)
            _Properties_Export_XML_Ornitho = value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Selects on Type and releases only the MultiBaseCS exporter; every other exporter field is
    ''' left as it is. Clearing the field afterwards makes a second call do nothing, and makes
    ''' NumWorkDone take its Nothing branch for that type.
    ''' </summary>
    Public Sub Dispose()
        Select Case Type
            Case clsEnums.eExportTypes.MBCS_MultiBaseCS
                If _Export_MBCS_MultiBaseCS Is Nothing = False Then
                    _Export_MBCS_MultiBaseCS?.Dispose()
                    _Export_MBCS_MultiBaseCS = Nothing
                End If
        End Select
    End Sub

    ''' <summary>
    '''     Zeigt das Exportlogs - Formular an
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowExportLogsForm()

        ' A new log form is built on each call and filled before it is shown, so it displays the
        ' datasets as they are at the moment of the call.
        Dim mForm As New Standard.Components.Forms.DevEx.frmShowLogs

        With mForm
            .AppTitle = Application.Version.AppTitle
            ' Export_Logs selects the log view. ShowExportErrorsForm builds the same form from the
            ' same two datasets and differs only in this value.
            .LogType = Standard.Components.Forms.DevEx.frmShowLogs.eLogType.Export_Logs
            ' The summary dataset and the detail dataset are handed over together; both are
            ' members of this class set outside this file.
            .DatasetLogs = ExportStat_Dataset
            .DatasetDetails = ExportStatDetails_Dataset
            ' Grid colouring, grid lines, and list item size and font are copied from the
            ' application options when this method runs.
            .IsShowGrid2Farbig = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsShowGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            ' The modal dialog, owned by the main window, blocks the caller until the user closes
            ' it.
            .ShowDialog(_App.System.MainWindow)
        End With

    End Sub

    ''' <summary>
    '''     Zeigt das Exportlogs - Formular an in Tabellenform
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowFFHExportErrorsForm()

        ' Unlike the two log forms, this dialog receives the FFHExportErrors collection instead of
        ' the statistics datasets.
        Dim mForm As New frmShowFFHExportErrors

        With mForm
            .AppTitle = _App.Version.AppTitle
            .ErrorItems = FFHExportErrors
        End With

        ' The heading depends on the exporter's HasErrors flag. With errors it reads
        ' Fehlerprotokoll; without them, the suffix marks the list as export hints only. Each
        ' branch reads HasErrors with no Nothing check, so the exporter for the current type must
        ' already exist when this method is called. Other export types skip every branch and leave
        ' Heading unset here.
        Select Case Type
            Case clsEnums.eExportTypes.XML_BFN_Monitoring_Arten
                If _Export_BFN_Monitoring_Arten.HasErrors = True Then
                    mForm.Heading = "Fehlerprotokoll"
                Else
                    mForm.Heading = "Fehlerprotokoll (Hinweise zum Export)"
                End If
            ' The LRT single export follows the same rule, using _Export_BFN_Monitoring_LRT.
            Case clsEnums.eExportTypes.XML_BFN_Monitoring_LRT
                If _Export_BFN_Monitoring_LRT.HasErrors = True Then
                    mForm.Heading = "Fehlerprotokoll"
                Else
                    mForm.Heading = "Fehlerprotokoll (Hinweise zum Export)"
                End If
            ' The bulk variants apply the same rule to their own bulk exporter fields, not to the
            ' single-export ones.
            Case clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk
                If _Export_BFN_Monitoring_Arten_Bulk.HasErrors = True Then
                    mForm.Heading = "Fehlerprotokoll"
                Else
                    mForm.Heading = "Fehlerprotokoll (Hinweise zum Export)"
                End If
            Case clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk
                If _Export_BFN_Monitoring_LRT_Bulk.HasErrors = True Then
                    mForm.Heading = "Fehlerprotokoll"
                Else
                    mForm.Heading = "Fehlerprotokoll (Hinweise zum Export)"
                End If
        End Select

        ' The dialog is shown only after the heading has been chosen, so any change to the heading
        ' logic must stay above this call.
        mForm.ShowDialog(_App.System.MainWindow)

    End Sub

    ''' <summary>
    '''     Zeigt das Exportlogs - Formular an
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowExportErrorsForm()

        ' Built the same way as in ShowExportLogsForm from the same two datasets. Only the LogType
        ' differs, and that value is what makes this the error view.
        Dim mForm As New Standard.Components.Forms.DevEx.frmShowLogs

        With mForm
            .AppTitle = Application.Version.AppTitle
            ' Export_Errors is the single setting that separates this dialog from the one opened
            ' by ShowExportLogsForm.
            .LogType = Standard.Components.Forms.DevEx.frmShowLogs.eLogType.Export_Errors
            .DatasetLogs = ExportStat_Dataset
            .DatasetDetails = ExportStatDetails_Dataset
            .IsShowGrid2Farbig = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsShowGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            ' The modal dialog over the main window returns control only after the user closes it.
            .ShowDialog(_App.System.MainWindow)
        End With

    End Sub

End Class
