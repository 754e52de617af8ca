' Builds a two-column summary table of an export run from the counters of whichever exporter field
' matches the current export type, and holds the settings and working collections that the export
' code of this partial class reads. ExportStat_Dataset branches on _Type, reads that exporter's
' counters at the moment of the call and formats each as thousands-separated text.
' WorkingTime_Seconds derives the run's duration from start and end timestamps that are set
' elsewhere. Setting Application rebuilds the place, observation and parent GUID collections and
' the observation ID list against the new application, so it has to be assigned before those
' collections are filled. The other collection getters create an empty instance only when the
' field is still Nothing.
Option Strict Off
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PDF
Imports System.ComponentModel
Imports DevExpress.Data
Imports NORNERIO.Standard.GIS
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Collections.Concurrent
Imports System.Collections.Generic
Imports NetTopologySuite.IO
Imports System.IO.Compression

Partial Public Class clsExport

#Region "Declarations"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Each read builds a new DataSet holding one table with the columns "Eigenschaft" and "Wert".
    ''' The counters are read at the time of the call, so reading it during an export shows the
    ''' values reached so far. For an export type that matches no Case below, the table has its two
    ''' columns but no rows.
    ''' </summary>
    Public ReadOnly Property ExportStat_Dataset As DataSet
        Get
            ' Both columns are typed String because every value is stored as already formatted
            ' text, either a thousands-separated number or a status phrase; a grid bound to this
            ' table sorts the values as text, not as numbers.
            Dim ds As New DataSet()
            Dim dt As New DataTable()
            Dim dc As New DataColumn("Eigenschaft", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Wert", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            Dim dr As DataRow
            ' The counter is fetched once into this variable and then used both for the "> 0" test
            ' and for the displayed value, so Counter is called only once per optional row.
            Dim count As Integer

            Select Case _Type
                ' Storage types get the access code in a Select of its own, run before the
                ' counters, so it is always the first row of the table.
                ' set aside: eExportTypes declares no MBCS_MultiBaseCS_Auswahl_Storage/MBCS_MultiBaseCS_Storage (format of another version): Case clsEnums.eExportTypes.MBCS_MultiBaseCS_Storage, clsEnums.eExportTypes.MBCS_MultiBaseCS_Auswahl_Storage
                    ' dr = dt.Rows.Add()
                    ' With dr
                        ' .Item("Eigenschaft") = "Zugriffscode"
                        ' ' Each branch in this property reads only the exporter field for its own
                        ' ' type. That field must be set whenever _Type selects the branch, or the
                        ' ' read raises NullReferenceException.
                        ' .Item("Wert") = _Export_MBCS_MultiBaseCS.Properties.MBCSStorage_ID_Storage
                    ' End With
            End Select

            ' Every branch adds its rows in a fixed order, which becomes the display order. Each
            ' branch reads only the exporter field that belongs to its type.
            Select Case _Type
                Case clsEnums.eExportTypes.MBCS_MultiBaseCS
                    ' The observations and additional-fields rows are added even when their
                    ' counter is 0. Most other MBCS counters get a row only when they are greater
                    ' than 0, so the number of rows for this type varies from run to run.
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Beobachtungen"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblDaten))
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Zusatzfelder"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblDatenZusatz))
                    End With
                    ' Example: if the tblDatenAnzahl counter is 0, the "exportierte Anzahlwerte"
                    ' row is left out entirely rather than shown as "0".
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblDatenAnzahl)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte Anzahlwerte"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblMonitoringDaten)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte Monitoring-Daten"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblAufnahme)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte Aufnahmen"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblAufnahmeDetails)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte Aufnahmedetails"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    ' Places and areas always get a row, even when the counter is 0. The label
                    ' notes that the parent tree levels are included in this count.
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Orte und Gebiete (inkl. übergeordneter Baumstruktur)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblGeometrie))
                    End With
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblGeometrieDetails)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte Ortsdetails"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblRegionen)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte räumliche Einheiten"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    ' The row is always added. Only its label depends on ExportZentralen; the
                    ' value comes from the tblBeobachter counter in both cases.
                    dr = dt.Rows.Add()
                    With dr
                        If Properties_Export_MBCS_MultiBaseCS.ExportZentralen Then
                            .Item("Eigenschaft") = "exportierte Beobachter (incl. BirdBase-Zentralen)"
                        Else
                            .Item("Eigenschaft") = "exportierte Beobachter"
                        End If
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblBeobachter))
                    End With
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblRingserien)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte Ringserien"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblRinge)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte Ringe"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    ' The origin, collection and atlas rows are unconditional, unlike the ring,
                    ' literature and FFH rows around them, which appear only when their counter is
                    ' non-zero.
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Herkunfts-Einträge"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblHerkunft))
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Sammlungen"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblSammlung))
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Atlanten"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblAtlas))
                    End With
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblLiteratur)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte Literaturangaben"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblFFHBewertung)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte FFH-Bewertungen (Arten)"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    count = _Export_MBCS_MultiBaseCS.Counter(clsTables.eTables.tblFFHLRTBewertung)
                    If count > 0 Then
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Eigenschaft") = "exportierte FFH-Bewertungen (LRT)"
                            .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(count)
                        End With
                    End If
                    ' [Type] returns _Type, so inside this branch the inner Case matches. That
                    ' means the MBCS summary always ends with exactly one document-packaging row.
                    Select Case [Type]
                        Case clsEnums.eExportTypes.MBCS_MultiBaseCS
                            ' There are three possible outcomes. If packaging was not chosen, the
                            ' row reads "nicht ausgewählt". If it was chosen and
                            ' ExportDocuments_ToFile_Result is True, the row reads "ohne Fehler
                            ' abgeschlossen". If it was chosen and the result is False, the row
                            ' reads "nicht abgeschlossen".
                            If _Export_MBCS_MultiBaseCS.Properties.ExportDocuments_ToFile Then
                                If _Export_MBCS_MultiBaseCS.Properties.ExportDocuments_ToFile_Result Then
                                    dr = dt.Rows.Add()
                                    With dr
                                        .Item("Eigenschaft") = "Bilder und Dokumente als Datei verpacken"
                                        .Item("Wert") = "ohne Fehler abgeschlossen"
                                    End With
                                Else
                                    dr = dt.Rows.Add()
                                    With dr
                                        .Item("Eigenschaft") = "Bilder und Dokumente als Datei verpacken"
                                        .Item("Wert") = "nicht abgeschlossen"
                                    End With
                                End If
                            Else
                                dr = dt.Rows.Add()
                                With dr
                                    .Item("Eigenschaft") = "Bilder und Dokumente als Datei verpacken"
                                    .Item("Wert") = "nicht ausgewählt"
                                End With
                            End If
                    End Select

                ' Each REST target uses the same three rows: items to process, items done, and
                ' skipped items. Skipped items are not a counter of their own; the value is
                ' computed as NumToWork minus NumWorkDone.
                Case clsEnums.eExportTypes.REST_Naturgucker
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Naturgucker.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Naturgucker.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "übersprunge Elemente"
                        ' Example: with NumToWork 120 and NumWorkDone 115, this row shows 5. Any
                        ' item that was not counted as done ends up here, whatever the reason it
                        ' was not done.
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Naturgucker.NumToWork - _Export_REST_Naturgucker.NumWorkDone)
                    End With

                ' This branch uses the same three-row layout and the same subtraction as the
                ' Naturgucker branch, but reads its counters from _Export_REST_Werbeo.
                Case clsEnums.eExportTypes.REST_Werbeo
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Werbeo.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Werbeo.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "übersprunge Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Werbeo.NumToWork - _Export_REST_Werbeo.NumWorkDone)
                    End With

                ' This branch follows the same three-row pattern, with its counters taken from
                ' _Export_REST_Batlas.
                Case clsEnums.eExportTypes.REST_Batlas
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Batlas.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Batlas.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "übersprunge Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Batlas.NumToWork - _Export_REST_Batlas.NumWorkDone)
                    End With

                ' This branch follows the same three-row pattern, with its counters taken from
                ' _Export_REST_Coleoweb.
                Case clsEnums.eExportTypes.REST_Coleoweb
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Coleoweb.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Coleoweb.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "übersprunge Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Coleoweb.NumToWork - _Export_REST_Coleoweb.NumWorkDone)
                    End With

                ' This branch follows the same three-row pattern, with its counters taken from
                ' _Export_REST_Ornitho.
                Case clsEnums.eExportTypes.REST_Ornitho
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Ornitho.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Ornitho.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "übersprunge Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_Ornitho.NumToWork - _Export_REST_Ornitho.NumWorkDone)
                    End With

                ' InSax differs from the other REST targets and adds four rows. NumWorkDone is
                ' shown as processed, exported is processed minus NumWorkError, and skipped is
                ' NumWorkError itself.
                Case clsEnums.eExportTypes.REST_InSax
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_InSax.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_InSax.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        ' Example: with 200 to process, 180 processed and 7 errors, this row shows
                        ' 173 and the next row shows 7. The 20 items that were never processed
                        ' appear in neither of those two rows.
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_InSax.NumWorkDone - _Export_REST_InSax.NumWorkError)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "übersprunge Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_REST_InSax.NumWorkError)
                    End With

                ' The cloud export uses the three-row layout with skipped computed as NumToWork
                ' minus NumWorkDone, and reads its counters from _Export_Cloud.
                Case clsEnums.eExportTypes.MBCS_Cloud
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Cloud.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Cloud.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "übersprunge Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Cloud.NumToWork - _Export_Cloud.NumWorkDone)
                    End With

                ' Shapefile and GeoPackage exports both read from _Export_Shape_Beobachtungen, so
                ' that field must hold the active exporter for either type. This branch adds eight
                ' rows. The skip and adjustment rows come from separate counters and are not
                ' derived from the to-process and done values.
                Case clsEnums.eExportTypes.Shape_Beobachtungen, clsEnums.eExportTypes.GeoPackage_Beobachtungen
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Shape_Beobachtungen.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Shape_Beobachtungen.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        ' Each skip reason has its own counter. No row here checks them against
                        ' the gap between NumToWork and NumWorkDone.
                        .Item("Eigenschaft") = "Übersprungene Elemente (Verwendung)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Shape_Beobachtungen.NumNoUsage)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "Übersprungene Elemente (keine Koordinate)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Shape_Beobachtungen.NumNoCoordinates)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "Übersprungene Elemente (keine ausreichende Genauigkeit)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Shape_Beobachtungen.NumNoEnoughToleranz)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "Übersprungene Elemente (konnten nicht projiziert werden)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Shape_Beobachtungen.NumNoReproject)
                    End With
                    ' The two "Angepasste Koordinate" rows count coordinates that were adjusted,
                    ' one for insufficient accuracy and one for the release accuracy. They are
                    ' separate counters from the skip counters above.
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "Angepasste Koordinate (keine ausreichende Genauigkeit)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Shape_Beobachtungen.NumUseToleranz)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "Angepasste Koordinate (Herausgabegenauigkeit)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Shape_Beobachtungen.NumUseHerausgabe)
                    End With

                ' The Excel export adds five rows. It reports skips for usage and reprojection and
                ' adjustments for release accuracy, but has no rows for missing coordinates or
                ' tolerance, unlike the Shape/GeoPackage branch.
                Case clsEnums.eExportTypes.Excel_Beobachtungen
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Excel_Beobachtungen.NumToWork)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "exportierte Elemente"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Excel_Beobachtungen.NumWorkDone)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "Übersprungene Elemente (Verwendung)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Excel_Beobachtungen.NumNoUsage)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "Übersprungene Elemente (konnten nicht projiziert werden)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Excel_Beobachtungen.NumNoReproject)
                    End With
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Eigenschaft") = "Angepasste Koordinate (Herausgabegenauigkeit)"
                        .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_Excel_Beobachtungen.NumUseHerausgabe)
                    End With

                ' set aside: clsExport_MDB_Beobachtungen not in the build: Case clsEnums.eExportTypes.MDB_Beobachtungen
                    ' dr = dt.Rows.Add()
                    ' With dr
                        ' .Item("Eigenschaft") = "zu verarbeitende Elemente"
                        ' .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MDB_Beobachtungen.NumToWork)
                    ' End With
                    ' dr = dt.Rows.Add()
                    ' With dr
                        ' .Item("Eigenschaft") = "exportierte Elemente"
                        ' .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MDB_Beobachtungen.NumWorkDone)
                    ' End With
                    ' dr = dt.Rows.Add()
                    ' With dr
                        ' .Item("Eigenschaft") = "Übersprungene Elemente (Verwendung)"
                        ' .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MDB_Beobachtungen.NumNoUsage)
                    ' End With
                    ' dr = dt.Rows.Add()
                    ' With dr
                        ' .Item("Eigenschaft") = "Übersprungene Elemente (konnten nicht projiziert werden)"
                        ' .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MDB_Beobachtungen.NumNoReproject)
                    ' End With
                    ' dr = dt.Rows.Add()
                    ' With dr
                        ' .Item("Eigenschaft") = "Angepasste Koordinate (Herausgabegenauigkeit)"
                        ' .Item("Wert") = clsGlobalFunctions.FormatTausendertrennzeichen(_Export_MDB_Beobachtungen.NumUseHerausgabe)
                    ' End With
            End Select

            ' The table is attached to the DataSet only after all of its rows have been added, so
            ' callers always receive the complete table.
            ds.Tables.Add(dt)
            Return ds
        End Get
    End Property

    ''' <summary>
    ''' The duration is 0 until both timestamps have a value, and 0 also covers a run that has
    ''' started but not yet ended.
    ''' </summary>
    Public ReadOnly Property WorkingTime_Seconds As Long
        Get
            If Not _Time_Ende.HasValue OrElse Not _Time_Start.HasValue Then
                Return 0
            Else
                ' DateDiff with DateInterval.Second yields a Long number of seconds from start to
                ' end. Example: a start at 10:00:00 and an end at 10:02:30 give 150. An end
                ' earlier than the start gives a negative value.
                Return DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
            End If
        End Get
    End Property

    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property

    ''' <summary>
    ''' Before any assignment, the getter returns whatever _App holds, which may be Nothing.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning an application discards any places, observations, parents and observation
            ' IDs collected so far. All four are replaced with empty instances, so setting this
            ' property again in the middle of a run clears the current selection.
            _App = value
            ' Each GUID collection is constructed with the newly assigned application. This is why
            ' Application has to be set before the collections are filled and not afterwards.
            _Places = New clsGUIDCollection(_App)
            _Observations = New clsGUIDCollection(_App)
            _GUID_Parents = New clsGUIDCollection(_App)
            _Observations_IDs = New List(Of Integer)
        End Set
    End Property

    Public Property DataSourceMode As clsEnums.eDataSourceMode
        Get
            Return _DataSourceMode
        End Get
        Set(value As clsEnums.eDataSourceMode)
            _DataSourceMode = value
        End Set
    End Property

    ''' <summary>
    ''' The getter never returns Nothing. If the setter stored Nothing, or Application was never
    ''' assigned, the next read creates an empty collection bound to the current _App.
    ''' </summary>
    Public Property Places As clsGUIDCollection
        Get
            If _Places Is Nothing Then _Places = New clsGUIDCollection(_App)
            Return _Places
        End Get
        Set(value As clsGUIDCollection)
            _Places = value
        End Set
    End Property

    ''' <summary>
    ''' The parent GUIDs follow the same lazy-creation rule as Places and are also reset whenever
    ''' Application is assigned.
    ''' </summary>
    Public Property GUID_Parents As clsGUIDCollection
        Get
            If _GUID_Parents Is Nothing Then _GUID_Parents = New clsGUIDCollection(_App)
            Return _GUID_Parents
        End Get
        Set(value As clsGUIDCollection)
            _GUID_Parents = value
        End Set
    End Property

    ''' <summary>
    ''' The observation GUIDs follow the same lazy-creation rule as Places and are also reset
    ''' whenever Application is assigned.
    ''' </summary>
    Public Property Observations As clsGUIDCollection
        Get
            If _Observations Is Nothing Then _Observations = New clsGUIDCollection(_App)
            Return _Observations
        End Get
        Set(value As clsGUIDCollection)
            _Observations = value
        End Set
    End Property

    ''' <summary>
    ''' This integer ID list is kept separately from the Observations GUID collection. Nothing here
    ''' keeps the two in step, so replacing one leaves the other unchanged.
    ''' </summary>
    Public Property Observations_IDs As List(Of Integer)
        Get
            If _Observations_IDs Is Nothing Then _Observations_IDs = New List(Of Integer)
            Return _Observations_IDs
        End Get
        Set(value As List(Of Integer))
            _Observations_IDs = value
        End Set
    End Property

    ''' <summary>
    ''' The coordinate reference code is stored exactly as given; this property performs no range or
    ''' validity check.
    ''' </summary>
    Public Property EPSG As Integer
        Get
            Return _EPSG
        End Get
        Set(value As Integer)
            _EPSG = value
        End Set
    End Property

    ''' <summary>
    ''' ExportStat_Dataset selects both its branch and the exporter field it reads from this value.
    ''' Changing it after an export makes the statistics read another exporter's counters.
    ''' </summary>
    Public Property [Type] As clsEnums.eExportTypes
        Get
            Return _Type
        End Get
        Set(value As clsEnums.eExportTypes)
            _Type = value
        End Set
    End Property

    ''' <summary>
    ''' The setter trims leading and trailing whitespace, so "  export.zip  " is stored as
    ''' "export.zip". Because Trim is called on the incoming value, assigning Nothing raises a
    ''' NullReferenceException.
    ''' </summary>
    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value.Trim()
        End Set
    End Property

#End Region

End Class
