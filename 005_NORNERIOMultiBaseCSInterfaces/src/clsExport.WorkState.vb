#Region "Imports"

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums


Imports Microsoft.SqlServer.Management.Smo
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFilter
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.TablesNS

#End Region

Partial Public Class clsExport

#Region "Properties"


	''' <summary>
	''' Reports and sets the work state of the exporter that belongs to the export type in
	''' _Type. Each type maps to one exporter field, and several types share a field. If that
	''' field is Nothing, the getter reads NoWork and the setter does nothing. Reading NoWork
	''' therefore does not tell a caller whether the exporter finished or was never created.
	''' </summary>
	Public Property WorkState As eExportState
		Get
			' The mapping from type to exporter field here has to match the one in the setter
			' and in NumToWork. A type added to only one of them reads NoWork, ignores writes,
			' or counts 0.
			Select Case _Type
				Case eExportTypes.DarwinCore
					If _Export_DarwinCore Is Nothing Then Return eExportState.NoWork Else Return _Export_DarwinCore.WorkState
				' Both report types go to the same _Export_FFH_Excel instance. Switching _Type
				' between them keeps the state that was set under the other type.
				Case eExportTypes.Excel_FFH_Bewertungen_Arten, eExportTypes.Excel_FFH_Bewertungen_LRT
					If _Export_FFH_Excel Is Nothing Then Return eExportState.NoWork Else Return _Export_FFH_Excel.WorkState
				' PDF_FFH_Arten and PDF_FFH_LRT likewise share _Export_FFH_PDF, so their
				' state is one value.
				Case eExportTypes.PDF_FFH_Arten, eExportTypes.PDF_FFH_LRT
					If _Export_FFH_PDF Is Nothing Then Return eExportState.NoWork Else Return _Export_FFH_PDF.WorkState
				Case eExportTypes.Excel_BFN_Monitoring_Arten_Verbreitung
					If _Export_BFN_Monitoring_Arten_Verbreitung Is Nothing Then Return eExportState.NoWork Else Return _Export_BFN_Monitoring_Arten_Verbreitung.WorkState
				Case eExportTypes.CSV_Wolf
					If _Export_CSV_Wolf Is Nothing Then Return eExportState.NoWork Else Return _Export_CSV_Wolf.WorkState
				' set aside: eExportTypes declares no CSV_KBS/CSV_KBS_Plus (format of another version): Case eExportTypes.CSV_KBS, eExportTypes.CSV_KBS_Plus
					' If _Export_CSV_KBS Is Nothing Then Return eExportState.NoWork Else Return _Export_CSV_KBS.WorkState
				Case eExportTypes.XML_FlorWin
					If _Export_FlorWin Is Nothing Then Return eExportState.NoWork Else Return _Export_FlorWin.WorkState
				Case eExportTypes.MBFiles
					If _Export_MBFiles Is Nothing Then Return eExportState.NoWork Else Return _Export_MBFiles.WorkState
				Case eExportTypes.Shape_Beobachtungen
					If _Export_Shape_Beobachtungen Is Nothing Then Return eExportState.NoWork Else Return _Export_Shape_Beobachtungen.WorkState
				' The EPSG25833 variant reads the same _Export_Shape_Beobachtungen instance as
				' Shape_Beobachtungen. The two types cannot hold separate states at the same
				' time. The same holds for the two Shape_Orte types further down.
				' set aside: eExportTypes declares no Shape_Beobachtungen_EPSG25833 (format of another version): Case eExportTypes.Shape_Beobachtungen_EPSG25833
					' If _Export_Shape_Beobachtungen Is Nothing Then Return eExportState.NoWork Else Return _Export_Shape_Beobachtungen.WorkState
				Case eExportTypes.Shape_Orte
					If _Export_Shape_Orte Is Nothing Then Return eExportState.NoWork Else Return _Export_Shape_Orte.WorkState
				' set aside: eExportTypes declares no Shape_Orte_EPSG25833 (format of another version): Case eExportTypes.Shape_Orte_EPSG25833
					' If _Export_Shape_Orte Is Nothing Then Return eExportState.NoWork Else Return _Export_Shape_Orte.WorkState
				Case eExportTypes.Shape_Raster
					If _Export_Shape_Raster Is Nothing Then Return eExportState.NoWork Else Return _Export_Shape_Raster.WorkState
				Case eExportTypes.XML_FloraMV
					If _Export_FloraMV Is Nothing Then Return eExportState.NoWork Else Return _Export_FloraMV.WorkState
				Case eExportTypes.Shape_Orte_Transponiert
					If _Export_Shape_Orte_Transponiert Is Nothing Then Return eExportState.NoWork Else Return _Export_Shape_Orte_Transponiert.WorkState
				Case eExportTypes.XML_BFN_Monitoring_Arten
					If _Export_BFN_Monitoring_Arten Is Nothing Then Return eExportState.NoWork Else Return _Export_BFN_Monitoring_Arten.WorkState
				Case eExportTypes.XML_BFN_Monitoring_LRT
					If _Export_BFN_Monitoring_LRT Is Nothing Then Return eExportState.NoWork Else Return _Export_BFN_Monitoring_LRT.WorkState
				Case eExportTypes.XML_BFN_Monitoring_Arten_Bulk
					If _Export_BFN_Monitoring_Arten_Bulk Is Nothing Then Return eExportState.NoWork Else Return _Export_BFN_Monitoring_Arten_Bulk.WorkState
				Case eExportTypes.XML_BFN_Monitoring_LRT_Bulk
					If _Export_BFN_Monitoring_LRT_Bulk Is Nothing Then Return eExportState.NoWork Else Return _Export_BFN_Monitoring_LRT_Bulk.WorkState
				Case eExportTypes.Shape_BatBase
					If _Export_Shape_BatBase Is Nothing Then Return eExportState.NoWork Else Return _Export_Shape_BatBase.WorkState
				Case eExportTypes.Shape_Verbreitungsgebiet
					If _Export_Shape_Verbreitungsgebiet Is Nothing Then Return eExportState.NoWork Else Return _Export_Shape_Verbreitungsgebiet.WorkState
				Case eExportTypes.Mark_BatBase
					If _Export_Mark_BatBase Is Nothing Then Return eExportState.NoWork Else Return _Export_Mark_BatBase.WorkState
				Case eExportTypes.CSV_BatBase
					If _Export_CSV_BatBase Is Nothing Then Return eExportState.NoWork Else Return _Export_CSV_BatBase.WorkState
				Case eExportTypes.XML_Beobachtungen
					If _Export_XML_Beobachtungen Is Nothing Then Return eExportState.NoWork Else Return _Export_XML_Beobachtungen.WorkState
				Case eExportTypes.MBCS_MultiBaseCS
					If _Export_MBCS_MultiBaseCS Is Nothing Then Return eExportState.NoWork Else Return _Export_MBCS_MultiBaseCS.WorkState
				' MBCS_MultiBaseCS, MBCS_Transfer, MBCS2_Transfer and NAS_MBCS_Sox all read
				' _Export_MBCS_MultiBaseCS. A state set under any of these four types is seen
				' under the other three.
				' set aside: eExportTypes declares no MBCS_Transfer (format of another version): Case eExportTypes.MBCS_Transfer
					' If _Export_MBCS_MultiBaseCS Is Nothing Then Return eExportState.NoWork Else Return _Export_MBCS_MultiBaseCS.WorkState
				' set aside: eExportTypes declares no MBCS2_Transfer (format of another version): Case eExportTypes.MBCS2_Transfer
					' If _Export_MBCS_MultiBaseCS Is Nothing Then Return eExportState.NoWork Else Return _Export_MBCS_MultiBaseCS.WorkState
				' set aside: eExportTypes declares no NAS_MBCS_Sox (format of another version): Case eExportTypes.NAS_MBCS_Sox
					' If _Export_MBCS_MultiBaseCS Is Nothing Then Return eExportState.NoWork Else Return _Export_MBCS_MultiBaseCS.WorkState
				Case eExportTypes.XML_Habides_Plus
					If _Export_XML_Habides_Plus Is Nothing Then Return eExportState.NoWork Else Return _Export_XML_Habides_Plus.WorkState
				Case eExportTypes.Excel_Beobachtungen
					If _Export_Excel_Beobachtungen Is Nothing Then Return eExportState.NoWork Else Return _Export_Excel_Beobachtungen.WorkState
				' set aside: clsExport_MDB_Beobachtungen not in the build: Case eExportTypes.MDB_Beobachtungen
					' If _Export_MDB_Beobachtungen Is Nothing Then Return eExportState.NoWork Else Return _Export_MDB_Beobachtungen.WorkState
				Case eExportTypes.MDB_BatBase
					If _Export_MDB_BatBase Is Nothing Then Return eExportState.NoWork Else Return _Export_MDB_BatBase.WorkState
				Case eExportTypes.BirdBase
					If _Export_BirdBase Is Nothing Then Return eExportState.NoWork Else Return _Export_BirdBase.WorkState
				Case eExportTypes.REST_Naturgucker
					If _Export_REST_Naturgucker Is Nothing Then Return eExportState.NoWork Else Return _Export_REST_Naturgucker.WorkState
				Case eExportTypes.REST_Coleoweb
					If _Export_REST_Coleoweb Is Nothing Then Return eExportState.NoWork Else Return _Export_REST_Coleoweb.WorkState
				Case eExportTypes.REST_InSax
					If _Export_REST_InSax Is Nothing Then Return eExportState.NoWork Else Return _Export_REST_InSax.WorkState
				Case eExportTypes.REST_Werbeo
					If _Export_REST_Werbeo Is Nothing Then Return eExportState.NoWork Else Return _Export_REST_Werbeo.WorkState
				Case eExportTypes.REST_Batlas
					If _Export_REST_Batlas Is Nothing Then Return eExportState.NoWork Else Return _Export_REST_Batlas.WorkState
				' set aside: eExportTypes declares no REST_Insectis (format of another version): Case eExportTypes.REST_Insectis
					' ' The field for this REST type is _Export_Insectis, without the REST_
					' ' prefix the other REST fields carry. Keep this name in sync across all
					' ' three Select blocks.
					' If _Export_Insectis Is Nothing Then Return eExportState.NoWork Else Return _Export_Insectis.WorkState
				Case eExportTypes.REST_Ornitho
					If _Export_REST_Ornitho Is Nothing Then Return eExportState.NoWork Else Return _Export_REST_Ornitho.WorkState
				Case eExportTypes.MBCS_Cloud
					If _Export_Cloud Is Nothing Then Return eExportState.NoWork Else Return _Export_Cloud.WorkState
				Case eExportTypes.MDB_Bundeslandvorkommen
					If _Export_MDB_Bundeslandvorkommen Is Nothing Then Return eExportState.NoWork Else Return _Export_MDB_Bundeslandvorkommen.WorkState
				Case eExportTypes.Table
					If _Export_Table Is Nothing Then Return eExportState.NoWork Else Return _Export_Table.WorkState
				' Both coordinate variants of the BFN monitoring shape export share
				' _Export_BFN_Monitoring_Shape. The getter groups them in one Case, while the
				' setter and NumToWork list them separately.
				Case eExportTypes.Shape_BFN_Monitoring_Arten, eExportTypes.Shape_BFN_Monitoring_LRT
					If _Export_BFN_Monitoring_Shape Is Nothing Then Return eExportState.NoWork Else Return _Export_BFN_Monitoring_Shape.WorkState
				' Any type not listed, including one added to eExportTypes later, reads as
				' NoWork rather than raising an error.
				Case Else
					Return eExportState.NoWork
			End Select
		End Get
		Set(value As eExportState)
			' The setter has no Case Else. Writing WorkState for an unlisted type, or before
			' the matching exporter exists, is silently dropped. A later read then returns
			' NoWork, not the value just written.
			Select Case _Type
				Case eExportTypes.DarwinCore
					If _Export_DarwinCore IsNot Nothing Then _Export_DarwinCore.WorkState = value
				' FFH_Bericht and FFH_BerichtProjekt write the same _Export_FFH_Excel field,
				' so a write under either type changes what both read.
				Case eExportTypes.Excel_FFH_Bewertungen_Arten
					If _Export_FFH_Excel IsNot Nothing Then _Export_FFH_Excel.WorkState = value
				Case eExportTypes.Excel_FFH_Bewertungen_LRT
					If _Export_FFH_Excel IsNot Nothing Then _Export_FFH_Excel.WorkState = value
				Case eExportTypes.PDF_FFH_Arten
					If _Export_FFH_PDF IsNot Nothing Then _Export_FFH_PDF.WorkState = value
				Case eExportTypes.PDF_FFH_LRT
					If _Export_FFH_PDF IsNot Nothing Then _Export_FFH_PDF.WorkState = value
				Case eExportTypes.Excel_BFN_Monitoring_Arten_Verbreitung
					If _Export_BFN_Monitoring_Arten_Verbreitung IsNot Nothing Then _Export_BFN_Monitoring_Arten_Verbreitung.WorkState = value
				Case eExportTypes.CSV_Wolf
					If _Export_CSV_Wolf IsNot Nothing Then _Export_CSV_Wolf.WorkState = value
				' The plain and Plus KBS types share _Export_CSV_KBS, the same as in the
				' getter.
				' set aside: eExportTypes declares no CSV_KBS/CSV_KBS_Plus (format of another version): Case eExportTypes.CSV_KBS, eExportTypes.CSV_KBS_Plus
					' If _Export_CSV_KBS IsNot Nothing Then _Export_CSV_KBS.WorkState = value
				Case eExportTypes.XML_FlorWin
					If _Export_FlorWin IsNot Nothing Then _Export_FlorWin.WorkState = value
				Case eExportTypes.MBFiles
					If _Export_MBFiles IsNot Nothing Then _Export_MBFiles.WorkState = value
				Case eExportTypes.Shape_Beobachtungen
					If _Export_Shape_Beobachtungen IsNot Nothing Then _Export_Shape_Beobachtungen.WorkState = value
				' set aside: eExportTypes declares no Shape_Beobachtungen_EPSG25833 (format of another version): Case eExportTypes.Shape_Beobachtungen_EPSG25833
					' If _Export_Shape_Beobachtungen IsNot Nothing Then _Export_Shape_Beobachtungen.WorkState = value
				Case eExportTypes.Shape_Orte
					If _Export_Shape_Orte IsNot Nothing Then _Export_Shape_Orte.WorkState = value
				' set aside: eExportTypes declares no Shape_Orte_EPSG25833 (format of another version): Case eExportTypes.Shape_Orte_EPSG25833
					' If _Export_Shape_Orte IsNot Nothing Then _Export_Shape_Orte.WorkState = value
				Case eExportTypes.Shape_Raster
					If _Export_Shape_Raster IsNot Nothing Then _Export_Shape_Raster.WorkState = value
				Case eExportTypes.XML_FloraMV
					If _Export_FloraMV IsNot Nothing Then _Export_FloraMV.WorkState = value
				Case eExportTypes.Shape_Orte_Transponiert
					If _Export_Shape_Orte_Transponiert IsNot Nothing Then _Export_Shape_Orte_Transponiert.WorkState = value
				Case eExportTypes.XML_BFN_Monitoring_Arten
					If _Export_BFN_Monitoring_Arten IsNot Nothing Then _Export_BFN_Monitoring_Arten.WorkState = value
				Case eExportTypes.XML_BFN_Monitoring_LRT
					If _Export_BFN_Monitoring_LRT IsNot Nothing Then _Export_BFN_Monitoring_LRT.WorkState = value
				Case eExportTypes.XML_BFN_Monitoring_Arten_Bulk
					If _Export_BFN_Monitoring_Arten_Bulk IsNot Nothing Then _Export_BFN_Monitoring_Arten_Bulk.WorkState = value
				Case eExportTypes.XML_BFN_Monitoring_LRT_Bulk
					If _Export_BFN_Monitoring_LRT_Bulk IsNot Nothing Then _Export_BFN_Monitoring_LRT_Bulk.WorkState = value
				Case eExportTypes.Shape_BatBase
					If _Export_Shape_BatBase IsNot Nothing Then _Export_Shape_BatBase.WorkState = value
				Case eExportTypes.Mark_BatBase
					If _Export_Mark_BatBase IsNot Nothing Then _Export_Mark_BatBase.WorkState = value
				Case eExportTypes.CSV_BatBase
					If _Export_CSV_BatBase IsNot Nothing Then _Export_CSV_BatBase.WorkState = value
				Case eExportTypes.Shape_Verbreitungsgebiet
					If _Export_Shape_Verbreitungsgebiet IsNot Nothing Then _Export_Shape_Verbreitungsgebiet.WorkState = value
				Case eExportTypes.XML_Beobachtungen
					If _Export_XML_Beobachtungen IsNot Nothing Then _Export_XML_Beobachtungen.WorkState = value
				' The four MBCS types write one shared field. Setting any of them changes the
				' state that all four report.
				Case eExportTypes.MBCS_MultiBaseCS
					If _Export_MBCS_MultiBaseCS IsNot Nothing Then _Export_MBCS_MultiBaseCS.WorkState = value
				' set aside: eExportTypes declares no MBCS_Transfer (format of another version): Case eExportTypes.MBCS_Transfer
					' If _Export_MBCS_MultiBaseCS IsNot Nothing Then _Export_MBCS_MultiBaseCS.WorkState = value
				' set aside: eExportTypes declares no MBCS2_Transfer (format of another version): Case eExportTypes.MBCS2_Transfer
					' If _Export_MBCS_MultiBaseCS IsNot Nothing Then _Export_MBCS_MultiBaseCS.WorkState = value
				' set aside: eExportTypes declares no NAS_MBCS_Sox (format of another version): Case eExportTypes.NAS_MBCS_Sox
					' If _Export_MBCS_MultiBaseCS IsNot Nothing Then _Export_MBCS_MultiBaseCS.WorkState = value
				Case eExportTypes.XML_Habides_Plus
					If _Export_XML_Habides_Plus IsNot Nothing Then _Export_XML_Habides_Plus.WorkState = value
				Case eExportTypes.Excel_Beobachtungen
					If _Export_Excel_Beobachtungen IsNot Nothing Then _Export_Excel_Beobachtungen.WorkState = value
				Case eExportTypes.MDB_BatBase
					If _Export_MDB_BatBase IsNot Nothing Then _Export_MDB_BatBase.WorkState = value
				Case eExportTypes.BirdBase
					If _Export_BirdBase IsNot Nothing Then _Export_BirdBase.WorkState = value
				Case eExportTypes.REST_Naturgucker
					If _Export_REST_Naturgucker IsNot Nothing Then _Export_REST_Naturgucker.WorkState = value
				' set aside: eExportTypes declares no REST_Insectis (format of another version): Case eExportTypes.REST_Insectis
					' If _Export_Insectis IsNot Nothing Then _Export_Insectis.WorkState = value
				Case eExportTypes.REST_Coleoweb
					If _Export_REST_Coleoweb IsNot Nothing Then _Export_REST_Coleoweb.WorkState = value
				' set aside: clsExport_MDB_Beobachtungen not in the build: Case eExportTypes.MDB_Beobachtungen
					' If _Export_MDB_Beobachtungen IsNot Nothing Then _Export_MDB_Beobachtungen.WorkState = value
				Case eExportTypes.REST_Ornitho
					If _Export_REST_Ornitho IsNot Nothing Then _Export_REST_Ornitho.WorkState = value
				Case eExportTypes.MDB_Bundeslandvorkommen
					If _Export_MDB_Bundeslandvorkommen IsNot Nothing Then _Export_MDB_Bundeslandvorkommen.WorkState = value
				Case eExportTypes.Table
					If _Export_Table IsNot Nothing Then _Export_Table.WorkState = value
				Case eExportTypes.REST_InSax
					If _Export_REST_InSax IsNot Nothing Then _Export_REST_InSax.WorkState = value
				Case eExportTypes.MBCS_Cloud
					If _Export_Cloud IsNot Nothing Then _Export_Cloud.WorkState = value
				Case eExportTypes.REST_Werbeo
					If _Export_REST_Werbeo IsNot Nothing Then _Export_REST_Werbeo.WorkState = value
				Case eExportTypes.REST_Batlas
					If _Export_REST_Batlas IsNot Nothing Then _Export_REST_Batlas.WorkState = value
				Case eExportTypes.Shape_BFN_Monitoring_Arten
					If _Export_BFN_Monitoring_Shape IsNot Nothing Then _Export_BFN_Monitoring_Shape.WorkState = value
				Case eExportTypes.Shape_BFN_Monitoring_LRT
					If _Export_BFN_Monitoring_Shape IsNot Nothing Then _Export_BFN_Monitoring_Shape.WorkState = value
			End Select
		End Set
	End Property


	''' <summary>
	''' Number of records the current exporter still has to process. It is 0 when the exporter
	''' field is Nothing, when the type is unlisted, and for the types that always report 0
	''' below. A 0 here does not by itself mean that work is complete.
	''' </summary>
	Public ReadOnly Property NumToWork As Integer
		Get
			' The mapping must stay aligned with WorkState. A type that reads a state there
			' but falls to Case Else here shows a state with a count of 0.
			Select Case _Type
				Case eExportTypes.DarwinCore
					If _Export_DarwinCore Is Nothing Then Return 0 Else Return _Export_DarwinCore.NumToWork
				Case eExportTypes.Excel_FFH_Bewertungen_Arten, eExportTypes.Excel_FFH_Bewertungen_LRT
					If _Export_FFH_Excel Is Nothing Then Return 0 Else Return _Export_FFH_Excel.NumToWork
				Case eExportTypes.PDF_FFH_Arten, eExportTypes.PDF_FFH_LRT
					If _Export_FFH_PDF Is Nothing Then Return 0 Else Return _Export_FFH_PDF.NumToWork
				Case eExportTypes.Excel_BFN_Monitoring_Arten_Verbreitung
					If _Export_BFN_Monitoring_Arten_Verbreitung Is Nothing Then Return 0 Else Return _Export_BFN_Monitoring_Arten_Verbreitung.NumToWork
				Case eExportTypes.CSV_Wolf
					If _Export_CSV_Wolf Is Nothing Then Return 0 Else Return _Export_CSV_Wolf.NumToWork
				' set aside: eExportTypes declares no CSV_KBS/CSV_KBS_Plus (format of another version): Case eExportTypes.CSV_KBS, eExportTypes.CSV_KBS_Plus
					' If _Export_CSV_KBS Is Nothing Then Return 0 Else Return _Export_CSV_KBS.NumToWork
				Case eExportTypes.XML_FlorWin
					If _Export_FlorWin Is Nothing Then Return 0 Else Return _Export_FlorWin.NumToWork
				Case eExportTypes.MBFiles
					If _Export_MBFiles Is Nothing Then Return 0 Else Return _Export_MBFiles.NumToWork
				Case eExportTypes.Shape_Beobachtungen
					If _Export_Shape_Beobachtungen Is Nothing Then Return 0 Else Return _Export_Shape_Beobachtungen.NumToWork
				' set aside: eExportTypes declares no Shape_Beobachtungen_EPSG25833 (format of another version): Case eExportTypes.Shape_Beobachtungen_EPSG25833
					' If _Export_Shape_Beobachtungen Is Nothing Then Return 0 Else Return _Export_Shape_Beobachtungen.NumToWork
				Case eExportTypes.Shape_Orte
					If _Export_Shape_Orte Is Nothing Then Return 0 Else Return _Export_Shape_Orte.NumToWork
				' set aside: eExportTypes declares no Shape_Orte_EPSG25833 (format of another version): Case eExportTypes.Shape_Orte_EPSG25833
					' If _Export_Shape_Orte Is Nothing Then Return 0 Else Return _Export_Shape_Orte.NumToWork
				Case eExportTypes.Shape_Raster
					If _Export_Shape_Raster Is Nothing Then Return 0 Else Return _Export_Shape_Raster.NumToWork
				Case eExportTypes.XML_FloraMV
					If _Export_FloraMV Is Nothing Then Return 0 Else Return _Export_FloraMV.NumToWork
				Case eExportTypes.Shape_Orte_Transponiert
					If _Export_Shape_Orte_Transponiert Is Nothing Then Return 0 Else Return _Export_Shape_Orte_Transponiert.NumToWork
				Case eExportTypes.Shape_BatBase
					If _Export_Shape_BatBase Is Nothing Then Return 0 Else Return _Export_Shape_BatBase.NumToWork
				Case eExportTypes.XML_BFN_Monitoring_Arten
					If _Export_BFN_Monitoring_Arten Is Nothing Then Return 0 Else Return _Export_BFN_Monitoring_Arten.NumToWork
				Case eExportTypes.XML_BFN_Monitoring_LRT
					If _Export_BFN_Monitoring_LRT Is Nothing Then Return 0 Else Return _Export_BFN_Monitoring_LRT.NumToWork
				Case eExportTypes.XML_BFN_Monitoring_Arten_Bulk
					If _Export_BFN_Monitoring_Arten_Bulk Is Nothing Then Return 0 Else Return _Export_BFN_Monitoring_Arten_Bulk.NumToWork
				Case eExportTypes.XML_BFN_Monitoring_LRT_Bulk
					If _Export_BFN_Monitoring_LRT_Bulk Is Nothing Then Return 0 Else Return _Export_BFN_Monitoring_LRT_Bulk.NumToWork
				Case eExportTypes.Mark_BatBase
					If _Export_Mark_BatBase Is Nothing Then Return 0 Else Return _Export_Mark_BatBase.NumToWork
				Case eExportTypes.CSV_BatBase
					If _Export_CSV_BatBase Is Nothing Then Return 0 Else Return _Export_CSV_BatBase.NumToWork
				Case eExportTypes.Shape_Verbreitungsgebiet
					If _Export_Shape_Verbreitungsgebiet Is Nothing Then Return 0 Else Return _Export_Shape_Verbreitungsgebiet.NumToWork
				Case eExportTypes.XML_Beobachtungen
					If _Export_XML_Beobachtungen Is Nothing Then Return 0 Else Return _Export_XML_Beobachtungen.NumToWork
				Case eExportTypes.MBCS_MultiBaseCS
					' For all four MBCS types the count is 0 whether or not
					' _Export_MBCS_MultiBaseCS exists. Their exporter's own NumToWork is never
					' read, so progress for them cannot be followed through this property.
					If _Export_MBCS_MultiBaseCS Is Nothing Then Return 0 Else Return 0
				' set aside: eExportTypes declares no MBCS_Transfer (format of another version): Case eExportTypes.MBCS_Transfer
					' If _Export_MBCS_MultiBaseCS Is Nothing Then Return 0 Else Return 0
				' set aside: eExportTypes declares no MBCS2_Transfer (format of another version): Case eExportTypes.MBCS2_Transfer
					' If _Export_MBCS_MultiBaseCS Is Nothing Then Return 0 Else Return 0
				' set aside: eExportTypes declares no NAS_MBCS_Sox (format of another version): Case eExportTypes.NAS_MBCS_Sox
					' If _Export_MBCS_MultiBaseCS Is Nothing Then Return 0 Else Return 0
				Case eExportTypes.XML_Habides_Plus
					' XML_Habides_Plus also returns 0 in both branches, while WorkState for
					' this type does forward to the exporter.
					If _Export_XML_Habides_Plus Is Nothing Then Return 0 Else Return 0
				Case eExportTypes.Excel_Beobachtungen
					If _Export_Excel_Beobachtungen Is Nothing Then Return 0 Else Return _Export_Excel_Beobachtungen.NumToWork
				' set aside: clsExport_MDB_Beobachtungen not in the build: Case eExportTypes.MDB_Beobachtungen
					' If _Export_MDB_Beobachtungen Is Nothing Then Return 0 Else Return _Export_MDB_Beobachtungen.NumToWork
				Case eExportTypes.MDB_BatBase
					If _Export_MDB_BatBase Is Nothing Then Return 0 Else Return _Export_MDB_BatBase.NumToWork
				Case eExportTypes.BirdBase
					If _Export_BirdBase Is Nothing Then Return 0 Else Return _Export_BirdBase.NumToWork
				Case eExportTypes.REST_Naturgucker
					If _Export_REST_Naturgucker Is Nothing Then Return 0 Else Return _Export_REST_Naturgucker.NumToWork
				Case eExportTypes.REST_Coleoweb
					If _Export_REST_Coleoweb Is Nothing Then Return 0 Else Return _Export_REST_Coleoweb.NumToWork
				Case eExportTypes.REST_Ornitho
					If _Export_REST_Ornitho Is Nothing Then Return 0 Else Return _Export_REST_Ornitho.NumToWork
				Case eExportTypes.REST_InSax
					If _Export_REST_InSax Is Nothing Then Return 0 Else Return _Export_REST_InSax.NumToWork
				Case eExportTypes.REST_Werbeo
					If _Export_REST_Werbeo Is Nothing Then Return 0 Else Return _Export_REST_Werbeo.NumToWork
				Case eExportTypes.REST_Batlas
					If _Export_REST_Batlas Is Nothing Then Return 0 Else Return _Export_REST_Batlas.NumToWork
				Case eExportTypes.MBCS_Cloud
					If _Export_Cloud Is Nothing Then Return 0 Else Return _Export_Cloud.NumToWork
				' set aside: eExportTypes declares no REST_Insectis (format of another version): Case eExportTypes.REST_Insectis
					' If _Export_Insectis Is Nothing Then Return 0 Else Return _Export_Insectis.NumToWork
				Case eExportTypes.Table
					If _Export_Table Is Nothing Then Return 0 Else Return _Export_Table.NumToWork
				' Unlike the getter of WorkState, the two shape variants sit in separate Cases
				' here. Both still read the same _Export_BFN_Monitoring_Shape.
				Case eExportTypes.Shape_BFN_Monitoring_Arten
					If _Export_BFN_Monitoring_Shape Is Nothing Then Return 0 Else Return _Export_BFN_Monitoring_Shape.NumToWork
				Case eExportTypes.Shape_BFN_Monitoring_LRT
					If _Export_BFN_Monitoring_Shape Is Nothing Then Return 0 Else Return _Export_BFN_Monitoring_Shape.NumToWork
				Case eExportTypes.MDB_Bundeslandvorkommen
					If _Export_MDB_Bundeslandvorkommen Is Nothing Then Return 0 Else Return _Export_MDB_Bundeslandvorkommen.NumToWork
				' Any type without a Case in this block lands here and reads 0.
				Case Else
					Return 0
			End Select
		End Get
	End Property

#End Region


End Class
