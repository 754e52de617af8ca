' Configures the result grid, filters sites against a lazily loaded exclusion list, caches site
' objects by normalized GUID, and adds site name, synonym and identifier columns to result rows.
' It also drives the evaluation-history view. That view is created on first use and shown in place
' of the grid and the Sankey chart. The history navigation members act only while the view exists
' and is visible.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.UserControls
Imports TaskDialog
Imports System.Data.Common
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Interfaces
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports NORNERIO.Standard

Namespace DevEx
    Partial Public Class ctlFFHAnalysisLRT
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        ''' <summary>
        ''' The grid is made read-only, single-select and unsortable. Row size, font, alternating
        ''' colours and grid lines come from the application options, so a style change there takes
        ''' effect on the next call.
        ''' </summary>
        Private Sub SetGridStyle()

            With GridControl
                .BildlaufWaagerecht = GridEx.eBildlauf.Automatisch
                .BildlaufSenkrecht = GridEx.eBildlauf.Immer
                .SortierenErlaubt = False
                .MultiSelect = False
                .ShowRowHeaders = False
                .SelectionBackColor = _App.System.SelectionColor
                .SelectionTextColor = Color.Black
                .IsReadOnly = True
                .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Immer
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
                .IsShowFilterBar = False
            End With

        End Sub

        Public Property IsErloscheneEinbeziehen As Boolean
        ''' <summary>
        ''' Returns False at once when IsErloscheneEinbeziehen is set, without loading the list.
        ''' Otherwise the GUID is normalized with FormatGUID_Std before the lookup, so differently
        ''' formatted GUIDs of the same site give the same answer.
        ''' </summary>
        Private Function IsUGAusgeschlossen(ByVal GUID_Ort As String) As Boolean
            Dim strGUID As String
            If IsErloscheneEinbeziehen Then
                Return False
            End If
            ' The list is fetched on the first call that needs it and is reused for every later
            ' call.
            If _ErloscheneOrte Is Nothing Then _ErloscheneOrte = _App.NetObjects.Functions.GetFFHErloscheneOrte(_App)
            strGUID = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            IsUGAusgeschlossen = _ErloscheneOrte.Contains(strGUID)
        End Function

        ''' <summary>
        ''' Adds the three site columns to the row's table if they are missing, then writes the site
        ''' name, synonyms and both identifiers into the row. A Nothing property is stored as an
        ''' empty string, and other values are trimmed.
        ''' </summary>
        Private Sub UGSpaltenFuellen(oDataRow As DataRow, oOrt As clsOrt)

            'In Verdau schon drin:
            'orte.name as 'Name Untersuchungsgebiet',
            'arten.name as 'Name Art',
            'arten.vorkommen_id as 'VorkommenID',
            'arten.art_id as 'ArtID',
            'arten.GUID as 'GUID_Art',
            'arten.lrt_id as 'LRT',
            'ortsdaten.ortsdaten_id,
            'orte.kuerzel as 'Kurzkennung',
            'orte.gaukz as 'Kennung'

            Dim oTable As DataTable
            Dim iPos As Int32
            oTable = oDataRow.Table
            ' Only UG_Synonyme is checked, because the three columns are always added together.
            ' They are placed directly after "Name Untersuchungsgebiet", which must already exist.
            ' For example, if that column has ordinal 2, the new columns get ordinals 3, 4 and 5.
            If oTable.Columns.Contains("UG_Synonyme") = False Then
                'Beim Verwenden des Artindex-Views werden die Spalten im Nachhinein ausgetauscht
                'Darum colums' anlegen, wenn noch nicht vorhanden:
                iPos = oTable.Columns("Name Untersuchungsgebiet").Ordinal
                oTable.Columns.Add(New DataColumn("UG_Synonyme", GetType(String)) With {.Caption = "Synonyme"}) : oTable.Columns("UG_Synonyme").SetOrdinal(iPos + 1)
                oTable.Columns.Add(New DataColumn("UG_Kennung_BfN", GetType(String)) With {.Caption = "Kennung BfN"}) : oTable.Columns("UG_Kennung_BfN").SetOrdinal(iPos + 2)
                oTable.Columns.Add(New DataColumn("UG_Kennung_Land", GetType(String)) With {.Caption = "Kennung Land"}) : oTable.Columns("UG_Kennung_Land").SetOrdinal(iPos + 3)
            End If
            oDataRow("Name Untersuchungsgebiet") = oOrt.Ortsbezeichnung
            oDataRow("UG_Synonyme") = If(oOrt.Synonyme, "").Trim
            oDataRow("UG_Kennung_BfN") = If(oOrt.ID_Ort_FFH_BfN, "").Trim
            oDataRow("UG_Kennung_Land") = If(oOrt.ID_Ort_FFH_Land, "").Trim

        End Sub

        ''' <summary>
        ''' Works as a per-control cache. Each normalized GUID gets exactly one clsOrt, built on
        ''' first request, so repeated rows for the same site reuse one object.
        ''' </summary>
        Private Function UGOrt(GUID_Ort As String) As clsOrt

            Dim oOrt As clsOrt = Nothing
            GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            If _UGOrte.TryGetValue(GUID_Ort, oOrt) = False Then
                oOrt = New clsOrt(_App, GUID_Ort, False)
                _UGOrte.Add(GUID_Ort, oOrt)
            End If
            Return oOrt

        End Function

        Public Property Gruppen As List(Of Integer)

        Public ReadOnly Property IsVerlaufSichtbar As Boolean
            Get
                ' False until DoTool_Bewertungsverlauf has created the view, which also makes both
                ' navigation properties False.
                Return _Verlauf IsNot Nothing AndAlso _Verlauf.Visible
            End Get
        End Property

        Public ReadOnly Property CanVerlaufZurueck As Boolean
            Get
                Return IsVerlaufSichtbar AndAlso _Verlauf.CanZurueck
            End Get
        End Property
        Public ReadOnly Property CanVerlaufVor As Boolean
            Get
                Return IsVerlaufSichtbar AndAlso _Verlauf.CanVor
            End Get
        End Property
        Public Sub VerlaufZurueck()
            If Not CanVerlaufZurueck Then Exit Sub
            _Verlauf.Zurueck()
        End Sub
        Public Sub VerlaufVor()
            If Not CanVerlaufVor Then Exit Sub
            _Verlauf.Vor()
        End Sub

        ''' <summary>
        ''' Does nothing while work is running, without a database connection, or when the inputs
        ''' fail validation. Only sites that pass IsUGAusgeschlossen are handed to the history view.
        ''' </summary>
        Public Sub DoTool_Bewertungsverlauf()
            Dim GUIDs As List(Of String)

            If _DoWork Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            If Not EingabenGueltig(clsEnums.eFFHLRTAnalysisTool.Verlauf, Nothing) Then Exit Sub

            GUIDs = Orte.Where(Function(sGUID) Not IsUGAusgeschlossen(sGUID)).ToList 'Ausschluss hier nötig

            Analysis_Start()
            ' The view is created hidden and fill-docked on first use. Later calls reuse it and
            ' only hide the grid and the chart again.
            If _Verlauf Is Nothing Then
                _Verlauf = New ctlFFHBewertungsverlauf With {.Name = "Verlauf", .Dock = DockStyle.Fill, .Visible = False}
                grpAuswertung.Controls.Add(_Verlauf)
            End If
            GridControl.Visible = False
            SankeyDiagramControl.Visible = False

            _Verlauf.Visible = True
            _Verlauf.BringToFront()
            ' Min and Max let a reversed range still work. For example, StartJahr 2020 and EndJahr
            ' 2012 give the period start for 2012 and the period end for 2020.
            Dim StartJahr1 = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Math.Min(StartJahr, EndJahr))
            Dim StartJahr2 = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Math.Max(StartJahr, EndJahr))
            _Verlauf.Zeigen(_App, True, ID_LRT, Mode, GUIDs, Gruppen, StartJahr1, StartJahr2, GUID_Ort)
            Analysis_Stop()

        End Sub

        Public Property Merkmal As String
        Public Property Gruppierung As NORNERIO.MultiBaseCS.UserControls.DevEx.FFHLRT_Analysis_12.eGruppierung

    End Class
End Namespace
