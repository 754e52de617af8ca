' Gathers, one table per call, the GUIDs of the records an import should carry over. For each case
' it builds a condition and passes it, with a source table and a key column, to GetGUIDDataset,
' then hands the result to AddGUIDsToGUIDCollection under the target table. Base tables such as
' tblDaten, tblAufnahme and the two FFH tables are selected by the filter text and by the species,
' habitat and year settings. Dependent tables are reached through batches already stored for other
' tables in GUIDs(...).Querys or QuerysForDataTable, so the caller must collect parent tables
' first. Batch loops drive the progress bar and stop when WorkState shows a cancel request, and
' any failed add or cancel returns False at once.
Imports System.Text
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsImport_MBCS_MultiBaseCS

#Region "Private Sub CollectImportGUIDs(ByVal oTable As clsTables.eTables) As Boolean"

    ''' <summary>
    ''' Returns True when the chosen table's GUIDs were gathered or when the table needs nothing.
    ''' That includes any enum value without a Case below and the FFH tables while FFH_ImportData is
    ''' off. Returns False as soon as AddGUIDsToGUIDCollection reports failure or a cancel request
    ''' is seen. GUIDs already added for this or other tables stay in place. ImportType decides
    ''' which batch collection is walked: Dataset walks QuerysForDataTable and every other value
    ''' walks Querys. The progress maximums are taken from the QuerysForDataTable counts in both
    ''' cases.
    ''' </summary>
    Private Function CollectImportGUIDs(ByVal oTable As clsTables.eTables) As Boolean
        Dim ods As DataSet
        Dim sb As New StringBuilder
        ' s first holds the assembled WHERE text in the FFH cases. Every For Each below then
        ' reuses it as its loop variable, so each pass overwrites it with one batch string.
        Dim s As String
        Dim I As Integer

        ' Puts the bar on a 0 to 100 scale for the single-query cases. Cases that loop over
        ' batches set it again to the number of batches they will step through.
        SetProgressValues(100, 0)
        SetProgressText(Me(oTable).TableName & ": Stelle Importdaten zusammen")
        Select Case oTable
            ' FFH assessments are selected by species and by a year range. When FFH_ImportData is
            ' off, this case adds nothing and the function still returns True.
            Case clsTables.eTables.tblFFHBewertung
                If Properties.FFH_ImportData Then
                    sb.Clear()
                    s = ""
                    ' An empty FFH_Arten list adds no species condition, so every species passes.
                    ' Otherwise the IDs are joined with commas, e.g. {3, 7} gives "ID_Art IN
                    ' (3,7)".
                    If Properties.FFH_Arten.Count > 0 Then
                        For Each iID As Integer In Properties.FFH_Arten
                            If sb.Length > 0 Then sb.Append(",")
                            sb.Append(iID)
                        Next
                        s = "ID_Art IN (" & sb.ToString & ")"
                    End If
                    ' The builder is cleared and reused for the period part, which is kept
                    ' separate so it can be joined to the species part with a single AND.
                    sb.Clear()
                    If Properties.FFH_Zeitraum_Start > 0 Then
                        If sb.Length > 0 Then sb.Append(" AND ")
                        ' Arithmetic binds tighter than &, so the subtraction happens before
                        ' concatenation. Start 2010 gives "Jahr > 2009", which keeps the start
                        ' year itself for whole-number years; a start of 0 or less sets no lower
                        ' bound.
                        sb.Append("Jahr > " & Properties.FFH_Zeitraum_Start - 1)
                    End If
                    If Properties.FFH_Zeitraum_Ende > 0 Then
                        If sb.Length > 0 Then sb.Append(" AND ")
                        ' End 2015 likewise gives "Jahr < 2016", so the end year is included. With
                        ' both bounds set the part reads "Jahr > 2009 AND Jahr < 2016", and an end
                        ' of 0 or less sets no upper bound.
                        sb.Append("Jahr < " & Properties.FFH_Zeitraum_Ende + 1)
                    End If
                    ' Joins the two parts. Species {3,7} with years 2010 to 2015 yields "ID_Art IN
                    ' (3,7) AND Jahr > 2009 AND Jahr < 2016". With no species only the period part
                    ' remains, and with no period only the species part.
                    If sb.Length > 0 Then
                        If s.Trim = "" Then
                            s = sb.ToString
                        Else
                            s &= " AND " & sb.ToString
                        End If
                    End If
                    ' The same condition string goes into all three filter arguments of
                    ' GetGUIDDataset. With no species and no period, the empty filter in the other
                    ' branch takes GUID_Bewertung from the whole table.
                    If s.Trim <> "" Then
                        ods = GetGUIDDataset("tblFFHBewertung", "GUID_Bewertung", s, s, s)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Bewertung", True) Then Return False
                    Else
                        ods = GetGUIDDataset("tblFFHBewertung", "GUID_Bewertung", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Bewertung", True) Then Return False
                    End If
                End If

            ' Built the same way as tblFFHBewertung, but from the habitat list FFH_LRT and column
            ' ID_LRT. It shares the FFH_Zeitraum settings, so one year range applies to both
            ' assessment tables.
            Case clsTables.eTables.tblFFHLRTBewertung
                If Properties.FFH_ImportData Then
                    sb.Clear()
                    s = ""
                    If Properties.FFH_LRT.Count > 0 Then
                        For Each iID As Integer In Properties.FFH_LRT
                            If sb.Length > 0 Then sb.Append(",")
                            sb.Append(iID)
                        Next
                        s = "ID_LRT IN (" & sb.ToString & ")"
                    End If
                    sb.Clear()
                    If Properties.FFH_Zeitraum_Start > 0 Then
                        If sb.Length > 0 Then sb.Append(" AND ")
                        sb.Append("Jahr > " & Properties.FFH_Zeitraum_Start - 1)
                    End If
                    If Properties.FFH_Zeitraum_Ende > 0 Then
                        If sb.Length > 0 Then sb.Append(" AND ")
                        sb.Append("Jahr < " & Properties.FFH_Zeitraum_Ende + 1)
                    End If
                    If sb.Length > 0 Then
                        If s.Trim = "" Then
                            s = sb.ToString
                        Else
                            s &= " AND " & sb.ToString
                        End If
                    End If
                    If s.Trim <> "" Then
                        ods = GetGUIDDataset("tblFFHLRTBewertung", "GUID_Bewertung", s, s, s)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Bewertung", True) Then Return False
                    Else
                        ods = GetGUIDDataset("tblFFHLRTBewertung", "GUID_Bewertung", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Bewertung", True) Then Return False
                    End If
                End If

            ' tblDaten is the root of the selection, and its GUIDs come straight from FilterText.
            ' A blank or whitespace-only filter takes every record. Later cases reread tblDaten
            ' with the same filter, or walk the batches collected here.
            Case clsTables.eTables.tblDaten
                If Properties.FilterText.Trim = "" Then
                    ods = GetGUIDDataset("tblDaten", "GUID_Daten", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Daten", True) Then Return False
                Else
                    ods = GetGUIDDataset("tblDaten", "GUID_Daten", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Daten", True) Then Return False
                End If

            Case clsTables.eTables.tblGeometrie
                ' With UsedOrte set, only places referenced by the selected data and by the other
                ' already-collected tables are taken. Otherwise every place in tblGeometrie is
                ' taken.
                If Properties.UsedOrte Then
                    If Properties.FilterText.Trim = "" Then
                        ' First come the places referenced directly by tblDaten.GUID_Ort under the
                        ' data filter. These adds pass True as the last argument, while the batch
                        ' loops below pass False.
                        ods = GetGUIDDataset("tblDaten", "GUID_Ort", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", True) Then Return False
                    Else
                        ods = GetGUIDDataset("tblDaten", "GUID_Ort", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", True) Then Return False
                    End If

                    ' The bar gets one step per batch across the four source tables. Only batches
                    ' present in GUIDs at this moment are counted and queried, so those tables
                    ' must be collected before tblGeometrie for their places to be included.
                    I = 0
                    I += GUIDs(clsTables.eTables.tblAufnahme).QuerysForDataTable.Count
                    I += GUIDs(clsTables.eTables.tblHerkunft).QuerysForDataTable.Count
                    I += GUIDs(clsTables.eTables.tblFFHBewertung).QuerysForDataTable.Count
                    I += GUIDs(clsTables.eTables.tblFFHLRTBewertung).QuerysForDataTable.Count
                    SetProgressValues(I, 0)
                    Select Case ImportType
                        Case eImportType.Dataset
                            ' Each s is one batch of recording keys inserted into an IN list. The
                            ' GUID_Ort values of the matching rows are added to the place
                            ' collection.
                            For Each s In GUIDs(clsTables.eTables.tblAufnahme).QuerysForDataTable
                                ods = GetGUIDDataset("tblAufnahme", "GUID_Ort", "GUID_Aufnahme IN (" & s & ")", "GUID_Aufnahme IN (" & s & ")", "GUID_Aufnahme IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", False) Then Return False
                                PerformProgressStep()
                                ' The cancel check follows every batch, so a request is noticed
                                ' only between queries. It resets WorkState to NoImport, raises
                                ' WorkCanceled and returns False, which also skips UpdateOrte.
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblHerkunft).QuerysForDataTable
                                ods = GetGUIDDataset("tblHerkunft", "GUID_Ort", "GUID_Herkunft IN (" & s & ")", "GUID_Herkunft IN (" & s & ")", "GUID_Herkunft IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblFFHBewertung).QuerysForDataTable
                                ods = GetGUIDDataset("tblFFHBewertung", "GUID_Ort", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblFFHLRTBewertung).QuerysForDataTable
                                ods = GetGUIDDataset("tblFFHLRTBewertung", "GUID_Ort", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                        Case Else
                            ' Non-Dataset imports run the same queries and cancel handling over
                            ' the Querys collections. The progress maximum still comes from the
                            ' QuerysForDataTable counts summed above.
                            For Each s In GUIDs(clsTables.eTables.tblAufnahme).Querys
                                ods = GetGUIDDataset("tblAufnahme", "GUID_Ort", "GUID_Aufnahme IN (" & s & ")", "GUID_Aufnahme IN (" & s & ")", "GUID_Aufnahme IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblHerkunft).Querys
                                ods = GetGUIDDataset("tblHerkunft", "GUID_Ort", "GUID_Herkunft IN (" & s & ")", "GUID_Herkunft IN (" & s & ")", "GUID_Herkunft IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblFFHBewertung).Querys
                                ods = GetGUIDDataset("tblFFHBewertung", "GUID_Ort", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblFFHLRTBewertung).Querys
                                ods = GetGUIDDataset("tblFFHLRTBewertung", "GUID_Ort", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                    End Select

                    ' Reached only when UsedOrte is set and every batch finished without a failed
                    ' add or a cancel.
                    UpdateOrte()
                Else
                    ods = GetGUIDDataset("tblGeometrie", "GUID_Ort", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ort", True) Then Return False
                End If

            Case clsTables.eTables.tblRegionen
                If Properties.UsedRegionen Then
                    ' Regions are reached through tblGeometrieRegionMapping from the place
                    ' batches, so tblGeometrie must be collected first. With no place batches, no
                    ' region is added and UpdateRegionen still runs.
                    I = GUIDs(clsTables.eTables.tblGeometrie).QuerysForDataTable.Count
                    SetProgressValues(I, 0)
                    Select Case ImportType
                        Case eImportType.Dataset
                            For Each s In GUIDs(clsTables.eTables.tblGeometrie).QuerysForDataTable
                                ods = GetGUIDDataset("tblGeometrieRegionMapping", "GUID_Region", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Region", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                        Case Else
                            For Each s In GUIDs(clsTables.eTables.tblGeometrie).Querys
                                ods = GetGUIDDataset("tblGeometrieRegionMapping", "GUID_Region", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Region", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                    End Select

                    UpdateRegionen()
                Else
                    ' Without UsedRegionen every region is taken from tblRegionen.
                    ods = GetGUIDDataset("tblRegionen", "GUID_Region", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Region", True) Then Return False
                End If

            Case clsTables.eTables.tblAtlas
                ' With UsedAtlas set, only the GUID_Atlas values of the filtered tblDaten rows are
                ' taken. Otherwise the whole tblAtlas is taken.
                If Properties.UsedAtlas Then
                    If Properties.FilterText.Trim = "" Then
                        ods = GetGUIDDataset("tblDaten", "GUID_Atlas", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Atlas", True) Then Return False
                    Else
                        ods = GetGUIDDataset("tblDaten", "GUID_Atlas", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Atlas", True) Then Return False
                    End If
                Else
                    ods = GetGUIDDataset("tblAtlas", "GUID_Atlas", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Atlas", True) Then Return False
                End If

            Case clsTables.eTables.tblSammlung
                ' Same pattern as tblAtlas, using the GUID_Sammlung column of tblDaten or else the
                ' whole tblSammlung.
                If Properties.UsedSammlung Then
                    If Properties.FilterText.Trim = "" Then
                        ods = GetGUIDDataset("tblDaten", "GUID_Sammlung", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Sammlung", True) Then Return False
                    Else
                        ods = GetGUIDDataset("tblDaten", "GUID_Sammlung", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Sammlung", True) Then Return False
                    End If
                Else
                    ods = GetGUIDDataset("tblSammlung", "GUID_Sammlung", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Sammlung", True) Then Return False
                End If

            Case clsTables.eTables.tblBeobachter
                ' Three person columns of tblDaten feed the one tblBeobachter collection. A person
                ' who only appears as Bestimmer or GeprueftVon on a selected record is therefore
                ' still included.
                If Properties.UsedBeobachter Then
                    If Properties.FilterText.Trim = "" Then
                        ods = GetGUIDDataset("tblDaten", "GUID_Beobachter", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", True) Then Return False
                        ods = GetGUIDDataset("tblDaten", "GUID_Bestimmer", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Bestimmer", True) Then Return False
                        ods = GetGUIDDataset("tblDaten", "GUID_GeprueftVon", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_GeprueftVon", True) Then Return False
                    Else
                        ods = GetGUIDDataset("tblDaten", "GUID_Beobachter", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", True) Then Return False
                        ods = GetGUIDDataset("tblDaten", "GUID_Bestimmer", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Bestimmer", True) Then Return False
                        ods = GetGUIDDataset("tblDaten", "GUID_GeprueftVon", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_GeprueftVon", True) Then Return False
                    End If

                    ' One progress step per batch of recordings, places and both FFH tables. A
                    ' place batch runs four queries but still counts as a single step.
                    I = 0
                    I = I + GUIDs(clsTables.eTables.tblAufnahme).QuerysForDataTable.Count
                    I = I + GUIDs(clsTables.eTables.tblGeometrie).QuerysForDataTable.Count
                    I = I + GUIDs(clsTables.eTables.tblFFHBewertung).QuerysForDataTable.Count
                    I = I + GUIDs(clsTables.eTables.tblFFHLRTBewertung).QuerysForDataTable.Count
                    SetProgressValues(I, 0)
                    Select Case ImportType
                        Case eImportType.Dataset
                            For Each s In GUIDs(clsTables.eTables.tblAufnahme).QuerysForDataTable
                                ods = GetGUIDDataset("tblAufnahme", "GUID_Beobachter", "GUID_Aufnahme IN (" & s & ")", "GUID_Aufnahme IN (" & s & ")", "GUID_Aufnahme IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            ' Each place batch adds four more person columns from tblGeometrie,
                            ' all under tblBeobachter. Unlike places and regions, no update call
                            ' follows the person loops.
                            For Each s In GUIDs(clsTables.eTables.tblGeometrie).QuerysForDataTable
                                ods = GetGUIDDataset("tblGeometrie", "GUID_Betreuer", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Betreuer", False) Then Return False
                                ods = GetGUIDDataset("tblGeometrie", "GUID_Paechter", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Paechter", False) Then Return False
                                ods = GetGUIDDataset("tblGeometrie", "GUID_Eigentuemer", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Eigentuemer", False) Then Return False
                                ods = GetGUIDDataset("tblGeometrie", "GUID_Bearbeiter", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Bearbeiter", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblFFHBewertung).QuerysForDataTable
                                ods = GetGUIDDataset("tblFFHBewertung", "GUID_Beobachter", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblFFHLRTBewertung).QuerysForDataTable
                                ods = GetGUIDDataset("tblFFHLRTBewertung", "GUID_Beobachter", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                        Case Else
                            For Each s In GUIDs(clsTables.eTables.tblAufnahme).Querys
                                ods = GetGUIDDataset("tblAufnahme", "GUID_Beobachter", "GUID_Aufnahme IN (" & s & ")", "GUID_Aufnahme IN (" & s & ")", "GUID_Aufnahme IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblGeometrie).Querys
                                ods = GetGUIDDataset("tblGeometrie", "GUID_Betreuer", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Betreuer", False) Then Return False
                                ods = GetGUIDDataset("tblGeometrie", "GUID_Paechter", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Paechter", False) Then Return False
                                ods = GetGUIDDataset("tblGeometrie", "GUID_Eigentuemer", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Eigentuemer", False) Then Return False
                                ods = GetGUIDDataset("tblGeometrie", "GUID_Bearbeiter", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Bearbeiter", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblFFHBewertung).Querys
                                ods = GetGUIDDataset("tblFFHBewertung", "GUID_Beobachter", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                            For Each s In GUIDs(clsTables.eTables.tblFFHLRTBewertung).Querys
                                ods = GetGUIDDataset("tblFFHLRTBewertung", "GUID_Beobachter", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")", "GUID_Bewertung IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                    End Select
                Else
                    ' Without UsedBeobachter every person in tblBeobachter is taken.
                    ods = GetGUIDDataset("tblBeobachter", "GUID_Beobachter", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Beobachter", True) Then Return False
                End If

            ' The tblAufnahme collection is filled from the GUID_Group values of tblDaten under
            ' the data filter, so recordings follow the selected data rows.
            Case clsTables.eTables.tblAufnahme
                If Properties.FilterText.Trim = "" Then
                    ods = GetGUIDDataset("tblDaten", "GUID_Group", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Group", True) Then Return False
                Else
                    ods = GetGUIDDataset("tblDaten", "GUID_Group", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Group", True) Then Return False
                End If

            Case clsTables.eTables.tblHerkunft
                ' With UsedHerkunft set, only origins referenced by tblDaten.GUID_Herkunft under
                ' the filter are taken; otherwise the whole tblHerkunft is taken.
                If Properties.UsedHerkunft Then
                    If Properties.FilterText.Trim = "" Then
                        ods = GetGUIDDataset("tblDaten", "GUID_Herkunft", "", "", "")
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Herkunft", True) Then Return False
                    Else
                        ods = GetGUIDDataset("tblDaten", "GUID_Herkunft", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                        If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Herkunft", True) Then Return False
                    End If
                Else
                    ods = GetGUIDDataset("tblHerkunft", "GUID_Herkunft", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Herkunft", True) Then Return False
                End If

            ' File GUIDs always come through tblFilesMapping.GUID_Parent. The parents are data
            ' rows, places, and the timeline and journal rows of those places, so tblDaten and
            ' tblGeometrie must be collected first.
            Case clsTables.eTables.tblFiles
                Select Case ImportType
                    Case eImportType.Dataset
                        ' The timeline and journal counts are read here, before the place loop
                        ' below adds rows to those collections.
                        I = GUIDs(clsTables.eTables.tblDaten).QuerysForDataTable.Count
                        I = I + GUIDs(clsTables.eTables.tblGeometrie).QuerysForDataTable.Count
                        I = I + GUIDs(clsTables.eTables.tblGeometrieTimeLine).QuerysForDataTable.Count
                        I = I + GUIDs(clsTables.eTables.tblGeometrieJournal).QuerysForDataTable.Count
                        SetProgressValues(I, 0)

                        For Each s In GUIDs(clsTables.eTables.tblDaten).QuerysForDataTable
                            ods = GetGUIDDataset("tblFilesMapping", "GUID_File", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", False) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                        Next
                        For Each s In GUIDs(clsTables.eTables.tblGeometrie).QuerysForDataTable
                            ods = GetGUIDDataset("tblFilesMapping", "GUID_File", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", False) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                            ' Inside each place batch, the timeline and journal rows of those
                            ' places are also added, each to its own collection rather than to
                            ' oTable. The next two loops then walk those collections to find their
                            ' attached files.
                            ods = GetGUIDDataset("tblGeometrieTimeLine", "GUID_GeometrieTimeLine", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(clsTables.eTables.tblGeometrieTimeLine, ods, "GUID_GeometrieTimeLine", False) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                            ods = GetGUIDDataset("tblGeometrieJournal", "GUID_GeometrieJournal", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(clsTables.eTables.tblGeometrieJournal, ods, "GUID_GeometrieJournal", False) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                        Next
                        ' Walks the timeline batches filled by the place loop above. Running it
                        ' before that loop would leave those rows' files uncollected.
                        For Each s In GUIDs(clsTables.eTables.tblGeometrieTimeLine).QuerysForDataTable
                            ods = GetGUIDDataset("tblFilesMapping", "GUID_File", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", False) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                        Next
                        For Each s In GUIDs(clsTables.eTables.tblGeometrieJournal).QuerysForDataTable
                            ods = GetGUIDDataset("tblFilesMapping", "GUID_File", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", False) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                        Next

                    Case Else
                        ' The starting 1 counts the single joined tblDaten query below, and its
                        ' step is performed right after the bar is set.
                        I = 1
                        I = I + GUIDs(clsTables.eTables.tblGeometrie).QuerysForDataTable.Count
                        I = I + GUIDs(clsTables.eTables.tblGeometrieTimeLine).QuerysForDataTable.Count
                        I = I + GUIDs(clsTables.eTables.tblGeometrieJournal).QuerysForDataTable.Count
                        SetProgressValues(I, 0)
                        PerformProgressStep()

                        ' Outside Dataset imports, data-attached files come from one join of
                        ' tblFilesMapping with tblDaten under FilterText rather than from tblDaten
                        ' batches.
                        If Properties.FilterText.Trim = "" Then
                            ods = GetGUIDDataset("tblFilesMapping INNER JOIN tblDaten ON tblFilesMapping.GUID_Parent=tblDaten.GUID_Daten", "GUID_File", "", "", "")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", False) Then Return False
                        Else
                            ods = GetGUIDDataset("tblFilesMapping INNER JOIN tblDaten ON tblFilesMapping.GUID_Parent=tblDaten.GUID_Daten", "GUID_File", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", False) Then Return False
                        End If

                        ' These loops pass True as the last argument of AddGUIDsToGUIDCollection,
                        ' where the Dataset case passes False for the same queries.
                        For Each s In GUIDs(clsTables.eTables.tblGeometrie).Querys
                            ods = GetGUIDDataset("tblFilesMapping", "GUID_File", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", True) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                            ods = GetGUIDDataset("tblGeometrieTimeLine", "GUID_GeometrieTimeLine", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(clsTables.eTables.tblGeometrieTimeLine, ods, "GUID_GeometrieTimeLine", True) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                            ods = GetGUIDDataset("tblGeometrieJournal", "GUID_GeometrieJournal", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")", "GUID_Ort IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(clsTables.eTables.tblGeometrieJournal, ods, "GUID_GeometrieJournal", True) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                        Next
                        For Each s In GUIDs(clsTables.eTables.tblGeometrieTimeLine).Querys
                            ods = GetGUIDDataset("tblFilesMapping", "GUID_File", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", True) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                        Next
                        For Each s In GUIDs(clsTables.eTables.tblGeometrieJournal).Querys
                            ods = GetGUIDDataset("tblFilesMapping", "GUID_File", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")", "GUID_Parent IN (" & s & ")")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_File", True) Then Return False
                            PerformProgressStep()
                            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                WorkState = clsEnums.eImportState.NoImport
                                RaiseEvent WorkCanceled()
                                Return False
                            End If
                        Next

                End Select

            Case clsTables.eTables.tblLiteratur
                If Properties.UsedLiteratur Then
                    ' The bar counts only the tblDaten batches walked in the Dataset case. The
                    ' join and the species queries that follow perform no step and have no cancel
                    ' check.
                    I = GUIDs(clsTables.eTables.tblDaten).QuerysForDataTable.Count
                    SetProgressValues(I, 0)
                    Select Case ImportType
                        Case eImportType.Dataset
                            For Each s In GUIDs(clsTables.eTables.tblDaten).QuerysForDataTable
                                ods = GetGUIDDataset("tblLiteraturMapping", "GUID_Literatur", "GUID_Daten IN (" & s & ")", "GUID_Daten IN (" & s & ")", "GUID_Daten IN (" & s & ")")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Literatur", False) Then Return False
                                PerformProgressStep()
                                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                                    WorkState = clsEnums.eImportState.NoImport
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If
                            Next
                        Case Else
                            ' Other import types join tblLiteraturMapping to tblDaten under
                            ' FilterText instead of walking tblDaten batches.
                            If Properties.FilterText.Trim = "" Then
                                ods = GetGUIDDataset("tblLiteraturMapping INNER JOIN tblDaten ON tblLiteraturMapping.GUID_Daten=tblDaten.GUID_Daten", "GUID_Literatur", "", "", "")
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Literatur", False) Then Return False
                            Else
                                ods = GetGUIDDataset("tblLiteraturMapping INNER JOIN tblDaten ON tblLiteraturMapping.GUID_Daten=tblDaten.GUID_Daten", "GUID_Literatur", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Literatur", False) Then Return False
                            End If
                    End Select

                    ' Literature linked to a species is also taken, whenever any selected data row
                    ' carries that species. These species are read with GetIDDataset from
                    ' tblDaten.ID_Art under the same filter.
                    If Properties.FilterText.Trim = "" Then
                        ods = GetIDDataset("tblDaten", "ID_Art", "", "", "")
                    Else
                        ods = GetIDDataset("tblDaten", "ID_Art", Properties.FilterText, Properties.FilterText, Properties.FilterText)
                    End If
                    ' The species part is skipped entirely when GetIDDataset returns Nothing; the
                    ' mapping GUIDs gathered above are kept.
                    If ods IsNot Nothing Then
                        sb.Clear()
                        For Each Row As DataRow In ods.Tables(0).Rows
                            ' A NULL species becomes 0 in the list. A species already in the list is
                            ' not added again, so rows with 5, NULL and 5 give "5,0".
                            If ("," & sb.ToString & ",").Contains("," & clsGlobalFunctions.NZ(Row("ID_Art"), 0).ToString & ",") Then Continue For
                            If sb.Length > 0 Then sb.Append(",")
                            sb.Append(clsGlobalFunctions.NZ(Row("ID_Art"), 0))
                        Next
                        ' An empty result leaves the list empty, and the mapping query is skipped.
                        ' Otherwise a list such as "5,0" becomes the condition "ID_Art IN (5,0)"
                        ' on tblLiteraturMapping.
                        If sb.ToString.Trim <> "" Then
                            ods = GetIDDataset("tblLiteraturMapping", "GUID_Literatur", "ID_Art IN (" & sb.ToString & ")", "ID_Art IN (" & sb.ToString & ")", "ID_Art IN (" & sb.ToString & ")")
                            If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Literatur", True) Then Return False
                        End If
                    End If
                Else
                    ' Without UsedLiteratur every entry of tblLiteratur is taken.
                    ods = GetGUIDDataset("tblLiteratur", "GUID_Literatur", "", "", "")
                    If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Literatur", True) Then Return False
                End If

            ' Rings, ring series, deleted-record entries and trash ignore every filter and
            ' setting: each takes every GUID of its own table.
            Case clsTables.eTables.tblRinge
                ods = GetGUIDDataset("tblRinge", "GUID_Ring", "", "", "")
                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ring", True) Then Return False

            Case clsTables.eTables.tblRingserien
                ods = GetGUIDDataset("tblRingserien", "GUID_Ringserie", "", "", "")
                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Ringserie", True) Then Return False

            Case clsTables.eTables.tblDeletedRecords
                ods = GetGUIDDataset("tblDeletedRecords", "GUID_DR", "", "", "")
                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_DR", True) Then Return False

            Case clsTables.eTables.tblTrash
                ' tblTrash is collected through its GUID_Daten column.
                ods = GetGUIDDataset("tblTrash", "GUID_Daten", "", "", "")
                If Not AddGUIDsToGUIDCollection(oTable, ods, "GUID_Daten", True) Then Return False

        End Select

        ' Also reached for an oTable with no Case above, which adds nothing.
        Return True

    End Function

#End Region

End Class
