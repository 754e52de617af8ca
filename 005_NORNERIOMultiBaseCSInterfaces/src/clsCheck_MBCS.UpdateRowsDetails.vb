' Compares the detail rows of an import dataset against the rows already stored in the database,
' and checks that imported tables have their required columns. GetDetailsRowValue turns one detail
' row into a comparable text for each table type. CheckUpdateRowsDetails loads the stored rows
' once and, for each parent GUID, builds the set of texts on both sides. It records the
' differences as added or deleted change items in _Errors, and recurses into file mappings for
' timeline and journal rows. GetFirstDataRow finds a row by key value, quoting GUIDs per database
' system, and the Do_Check functions test _Dataset for required columns and add error items.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Text
Imports DevExpress.XtraEditors

Partial Public Class clsCheck_MBCS

#Region "    Class-Level Declarations"

#End Region 'Class-Level Declarations


#Region " Procedure/Function Private"

#Region "    CheckUpdates"

    ''' <summary>
    ''' Builds the text that stands for one detail row when stored and imported details are
    ''' compared; two rows count as the same detail exactly when these texts match ignoring case.
    ''' Lookup-backed cases resolve IDs to German display texts through MemoryData, so a change in a
    ''' lookup caption also changes the comparison. A table type not handled below yields an empty
    ''' string.
    ''' </summary>
    Private Function GetDetailsRowValue(ByVal oTable As clsTable, ByVal oRow_Details As DataRow) As String

        Dim rtn_Value As String = ""
        Dim ID_Ref As Integer = 0

        Select Case oTable.Table
            Case clsTables.eTables.tblAufnahmeDetails
                ' NZ turns a DBNull reference into 0, so a row without a reference falls through
                ' to the plain Wert text.
                ID_Ref = NZ(oRow_Details("ID_Referenz"), 0)
                If ID_Ref > 0 Then
                    rtn_Value = Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserFields, NZ(oRow_Details("ID_Zusatzinfo"), 0), clsEnums.eSprache.German) & ": " & Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Ref, clsEnums.eSprache.German).ToString.Trim & ")"
                Else
                    rtn_Value = Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserFields, NZ(oRow_Details("ID_Zusatzinfo"), 0), clsEnums.eSprache.German) & ": " & NZ(oRow_Details("Wert"), "").ToString.Trim
                End If

            Case clsTables.eTables.tblBeobachterLizenzen
                ' Multi-field records are flattened into one "Name: value; ..." string, so a
                ' change in any listed field makes the whole row count as removed and re-added.
                rtn_Value = "Datum_Start: " & NZ(oRow_Details("Datum_Start"), "").ToString.Trim & "; " _
                            & "Datum_Ende: " & NZ(oRow_Details("Datum_Ende"), "").ToString.Trim & "; " _
                            & "ID_Bundesland: " & NZ(oRow_Details("ID_Bundesland"), 0).ToString.Trim & "; " _
                            & "Bemerkung: " & NZ(oRow_Details("Bemerkung"), 0).ToString.Trim & "; " _
                            & "GUID_Region: " & FormatGUID_Std(NZ(oRow_Details("GUID_Region"), "").ToString).Trim

            Case clsTables.eTables.tblDatenAnzahl
                ' Count rows compare as type caption plus count, so a changed count reads as one
                ' deletion and one addition.
                rtn_Value = Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.AnzahlTyp, NZ(oRow_Details("ID_AnzahlTyp"), 0), clsEnums.eSprache.German) & ": " & NZ(oRow_Details("Anzahl"), "").ToString.Trim

            Case clsTables.eTables.tblDetails
                ' Rows with a user field ID are named by its looked-up caption; rows without one
                ' use their own UserItem text, so free items still compare by name and value.
                ID_Ref = NZ(oRow_Details("ID_UF"), 0)
                If ID_Ref > 0 Then
                    rtn_Value = Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserFields, ID_Ref, clsEnums.eSprache.German) & ": " & NZ(oRow_Details("Wert"), "").ToString.Trim
                Else
                    rtn_Value = NZ(oRow_Details("UserItem"), "").ToString.Trim & ": " & NZ(oRow_Details("Wert"), "").ToString.Trim
                End If

            Case clsTables.eTables.tblGeometrieDetails
                ID_Ref = NZ(oRow_Details("ID_Referenz"), 0)
                If ID_Ref > 0 Then
                    rtn_Value = Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieZusatzinfo, NZ(oRow_Details("ID_Zusatzinfo"), 0), clsEnums.eSprache.German) & ": " & Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieReferenzen, ID_Ref, clsEnums.eSprache.German).ToString.Trim & ")"
                Else
                    rtn_Value = Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieZusatzinfo, NZ(oRow_Details("ID_Zusatzinfo"), 0), clsEnums.eSprache.German) & ": " & NZ(oRow_Details("Wert"), "").ToString.Trim
                End If

            Case clsTables.eTables.tblGeometrieOrtstypen
                rtn_Value = Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Ortstyp, NZ(oRow_Details("ID_Ortstyp"), 0), clsEnums.eSprache.German)

            Case clsTables.eTables.tblGeometrieRegionMapping
                rtn_Value = "Datum_Start: " & NZ(oRow_Details("Datum_Start"), "").ToString.Trim & "; " _
                            & "Datum_Ende: " & NZ(oRow_Details("Datum_Ende"), "").ToString.Trim & "; " _
                            & "GUID_Region: " & FormatGUID_Std(NZ(oRow_Details("GUID_Region"), "").ToString).Trim

            Case clsTables.eTables.tblGeometrieShapeData
                rtn_Value = NZ(oRow_Details("FieldName"), "").ToString.Trim & ": " & NZ(oRow_Details("Wert"), "").ToString.Trim

            Case clsTables.eTables.tblGeometrieTimeLine
                rtn_Value = "Beschreibung: " & NZ(oRow_Details("Beschreibung"), "").ToString.Trim & "; " _
                            & "ID_TimeLineTyp: " & NZ(oRow_Details("ID_TimeLineTyp"), 0).ToString.Trim & "; " _
                            & "Bemerkung: " & NZ(oRow_Details("Bemerkung"), "").ToString.Trim & "; " _
                            & "Datum: " & NZ(oRow_Details("Datum"), "").ToString.Trim

            Case clsTables.eTables.tblGeometrieJournal
                rtn_Value = "Beschreibung: " & NZ(oRow_Details("Beschreibung"), "").ToString.Trim & "; " _
                            & "ID_JournalTyp: " & NZ(oRow_Details("ID_JournalTyp"), 0).ToString.Trim & "; " _
                            & "Bemerkung: " & NZ(oRow_Details("Bemerkung"), "").ToString.Trim & "; " _
                            & "Datum: " & NZ(oRow_Details("Datum"), "").ToString.Trim

            Case clsTables.eTables.tblFilesMapping
                ' File mappings compare by the file GUID alone.
                rtn_Value = FormatGUID_Std(NZ(oRow_Details("GUID_File"), "").ToString).Trim

            Case clsTables.eTables.tblFFHLRTBewertungArten
                ' Two-step lookup: the LRT row's ID_Art is read from tblFFHLRTArten in the
                ' database, inside the open transaction, and that species' display text is used.
                ' If either ID is 0 the result stays empty.
                ID_Ref = NZ(oRow_Details("ID_LRTArt"), 0)
                If ID_Ref > 0 Then
                    ID_Ref = NZ(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "ID_Art", "tblFFHLRTArten", "ID_LRTArt=" & ID_Ref, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), 0)
                    If ID_Ref > 0 Then
                        rtn_Value = Me.Application.NetObjects.ArtData.ArtData(ID_Ref).DisplayText
                    End If
                End If
        End Select

        Return rtn_Value
    End Function

    ''' <summary>
    ''' Reports, per parent record, which detail rows were added or deleted between the incoming
    ''' _Dataset and the database. oDataRows_Source supplies the parent rows, GUIDFieldName_Source
    ''' the column holding each parent GUID, GUIDFieldName the link column in oTable, and
    ''' Select_Target a comma list of formatted GUIDs restricting the database query. Returns False
    ''' when a pending cancel is seen, True otherwise; findings go to _Errors.
    ''' </summary>
    Private Function CheckUpdateRowsDetails(ByVal oTable As clsTable,
                                     ByVal GUIDFieldName As String,
                                     ByVal oDataRows_Source() As DataRow,
                                     ByVal GUIDFieldName_Source As String,
                                     ByVal Select_Target As String) As Object

        Dim oData_Captured As DataSet
        ' Both lists map the upper-cased text to the original text, so comparison ignores case
        ' while messages keep the original spelling.
        Dim SortedList_DetailsValue_Captured As New SortedList(Of String, String)
        Dim SortedList_DetailsValue_Table As New SortedList(Of String, String)
        Dim oDataRows_Target() As DataRow = Nothing
        Dim oDataRows_UpdTarget() As DataRow
        Dim oDataRow As DataRow
        Dim oDataRow_Find As DataRow

        Dim sbDetailsGUIDs As New StringBuilder
        Dim GUID_Daten As String = ""
        Dim Value_Name As String = ""
        Dim ToDelete As Integer
        Dim TableName_IntendedChange As String = ""
        Dim GUIDEmpty As Guid

        ' An empty list would give "IN ()", which the query cannot parse, so the empty GUID is
        ' used as the only value and the query stays valid.
        If Select_Target.Trim = "" Then
            GUIDEmpty = Guid.Empty
            Select_Target = FormatGUID(GUIDEmpty.ToString, Me.Application.Database.OLEDBConnection, ",", True)
        End If

        ' Label used in the change messages; for a table not listed it stays empty and the
        ' messages start with a space.
        Select Case oTable.Table
            Case clsTables.eTables.tblAufnahmeDetails
                TableName_IntendedChange = "Aufnahmedetail"

            Case clsTables.eTables.tblBeobachterLizenzen
                TableName_IntendedChange = "Beobachter-Lizenz"

            Case clsTables.eTables.tblDatenAnzahl
                TableName_IntendedChange = "Anzahlinformation"

            Case clsTables.eTables.tblDetails
                TableName_IntendedChange = "Zusatzinformation"

            Case clsTables.eTables.tblGeometrieDetails
                TableName_IntendedChange = "Zusatzinformation"

            Case clsTables.eTables.tblGeometrieOrtstypen
                TableName_IntendedChange = "Ortstyp"

            Case clsTables.eTables.tblGeometrieRegionMapping
                TableName_IntendedChange = "Regionszuordnung"

            Case clsTables.eTables.tblGeometrieShapeData
                TableName_IntendedChange = "Shape-Informationen"

            Case clsTables.eTables.tblGeometrieTimeLine
                TableName_IntendedChange = "Dokumentation"

            Case clsTables.eTables.tblGeometrieJournal
                TableName_IntendedChange = "Journal"

            Case clsTables.eTables.tblFilesMapping
                TableName_IntendedChange = "Dateizuordnung"

            Case clsTables.eTables.tblFFHLRTBewertungArten
                TableName_IntendedChange = "LRT-Bewertung Art"

        End Select

        'Aufgefüllte Datentabelle abrufen 
        oData_Captured = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM " & oTable.TableName & " WHERE " & GUIDFieldName & " IN (" & Select_Target & ")", Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)

        'DatenCursor über das KeyFeld laufen lassen
        For Each oDataRow In oDataRows_Source

            ' A cancel requested from outside is acknowledged by resetting the state to NoWork
            ' before raising WorkCanceled, so the request is handled once.
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            'im KeyFeld den DBKeyValue auslesen (GUIDFieldName_Source)
            GUID_Daten = NZ(oDataRow(GUIDFieldName_Source), "").ToString

            ' Source rows without a parent GUID are skipped, as no details can be linked to them.
            If GUID_Daten.Trim = "" Then
                'leere GUID nicht bearbeiten !!!
            Else
                'Alte Listen löschen
                SortedList_DetailsValue_Captured.Clear()
                ' The lists are reused for every parent GUID, so both are emptied before each one.
                SortedList_DetailsValue_Table.Clear()

                'Bestandsdaten (Tabelle) zu der GUID in die Liste SortedList_DetailsValue_Table übertragen
                If _Dataset.Tables.Contains(oTable.TableName) Then

                    ' DataTable.Select compares a Guid column only against a Guid value, so the
                    ' text is converted inside the filter expression after any braces are
                    ' stripped.
                    oDataRows_Target = _Dataset.Tables(oTable.TableName).Select(GUIDFieldName & "=Convert('" & FormatGUID_Std(GUID_Daten).Replace("{", "").Replace("}", "") & "', 'System.Guid')")
                    If Not oDataRows_Target Is Nothing Then
                        For Each oDataRow_Find In oDataRows_Target
                            Value_Name = GetDetailsRowValue(oTable, oDataRow_Find)
                            ' Two detail rows of one record whose texts differ only in case,
                            ' or are both empty, share one entry.
                            SortedList_DetailsValue_Table(Value_Name.ToUpper) = Value_Name
                        Next
                    End If

                End If

                'Gefundene aktuelle Details in die Liste SortedList_DetailsValue_Captured übertragen
                oDataRows_UpdTarget = oData_Captured.Tables(0).Select(GUIDFieldName & "=Convert('" & FormatGUID_Std(GUID_Daten).Replace("{", "").Replace("}", "") & "', 'System.Guid')")
                If Not oData_Captured Is Nothing Then

                    For Each oDataRow_Find In oDataRows_UpdTarget
                        Value_Name = GetDetailsRowValue(oTable, oDataRow_Find)
                        SortedList_DetailsValue_Captured(Value_Name.ToUpper) = Value_Name
                    Next
                End If

                'Vergleich Tabelle -> Erfasst
                For ToDelete = SortedList_DetailsValue_Table.Keys.Count - 1 To 0 Step -1

                    ' Keys present on both sides are unchanged and are removed from both lists;
                    ' the loop runs backwards because RemoveAt shifts later indices. Example:
                    ' imported {A: 1, B: 2} and stored {A: 1, C: 3} leave B: 2 as added and C: 3
                    ' as deleted.
                    If SortedList_DetailsValue_Captured.ContainsKey(SortedList_DetailsValue_Table.Keys(ToDelete)) Then
                        SortedList_DetailsValue_Captured.Remove(SortedList_DetailsValue_Table.Keys(ToDelete))
                        SortedList_DetailsValue_Table.RemoveAt(ToDelete)
                    End If
                Next

                ' Texts left only in the database are absent from the import, so they are reported
                ' as deleted, with the old value before the arrow.
                For Each Value_Name In SortedList_DetailsValue_Captured.Values
                    _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = TableName_IntendedChange & " gelöscht", .TableName = oTable.TableName, .ErrorFieldName = "", .ErrorFieldValue = Value_Name & " -> ", .KeyFieldName = GUIDFieldName, .KeyValue = GUID_Daten, .Type = clsEnums.eCheckMBCSItemType.ChangedItems})
                Next

                ' Texts left only in the import are new and are reported as added, with the new
                ' value after the arrow.
                For Each Value_Name In SortedList_DetailsValue_Table.Values
                    _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = TableName_IntendedChange & " hinzugefügt", .TableName = oTable.TableName, .ErrorFieldName = "", .ErrorFieldValue = " -> " & Value_Name, .KeyFieldName = GUIDFieldName, .KeyValue = GUID_Daten, .Type = clsEnums.eCheckMBCSItemType.ChangedItems})
                Next

                'Untergeordneten Zieltabellendaten prüfen
                If Not oDataRows_Target Is Nothing Then
                    ' Timeline and journal entries own file mappings, so the method calls itself
                    ' with tblFilesMapping, the found entries as parents and their own GUIDs as
                    ' the query list.
                    Select Case oTable.Table
                        Case clsTables.eTables.tblGeometrieTimeLine 'Unterfälle: Löschung und Neuzuordnung von Dateiassign
                            sbDetailsGUIDs.Clear()
                            For Each oDataRow_Find In oDataRows_Target
                                ' Commas go only between items, so the list fits the SQL IN
                                ' clause.
                                If sbDetailsGUIDs.Length > 0 Then
                                    sbDetailsGUIDs.Append(",")
                                End If
                                ' Each GUID is formatted the same way as the empty-GUID default
                                ' above, keeping the IN list consistent.
                                sbDetailsGUIDs.Append(FormatGUID(NZ(oDataRow_Find("GUID_GeometrieTimeLine"), "").ToString, Me.Application.Database.OLEDBConnection, ",", True))
                            Next
                            CheckUpdateRowsDetails(New clsTable(clsTables.eTables.tblFilesMapping), "GUID_Parent", oDataRows_Target, "GUID_GeometrieTimeLine", sbDetailsGUIDs.ToString)

                        Case clsTables.eTables.tblGeometrieJournal 'Unterfälle: Löschung und Neuzuordnung von Dateiassign
                            sbDetailsGUIDs.Clear()
                            For Each oDataRow_Find In oDataRows_Target
                                If sbDetailsGUIDs.Length > 0 Then
                                    sbDetailsGUIDs.Append(",")
                                End If
                                sbDetailsGUIDs.Append(FormatGUID(NZ(oDataRow_Find("GUID_GeometrieJournal"), "").ToString, Me.Application.Database.OLEDBConnection, ",", True))
                            Next
                            CheckUpdateRowsDetails(New clsTable(clsTables.eTables.tblFilesMapping), "GUID_Parent", oDataRows_Target, "GUID_GeometrieJournal", sbDetailsGUIDs.ToString)

                    End Select
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns the first row of the dataset's first table whose FieldName equals FieldValue, or
    ''' Nothing if none does. Non-GUID values are inserted into the filter as given, so the caller
    ''' must pass them in DataTable expression syntax, for example quoted when they are text.
    ''' </summary>
    Private Function GetFirstDataRow(ByVal oDataset As DataSet,
                                       ByVal FieldName As String,
                                       ByVal FieldValue As String) As DataRow

        Dim dsRows() As DataRow

        ' A column counts as GUID if it is typed System.Guid or if its name contains GUID in any
        ' case; Or evaluates both sides, so FieldName must exist in the table.
        If oDataset.Tables(0).Columns(FieldName).DataType = Type.GetType("System.Guid") Or FieldName.ToUpper.Contains("GUID") Then
            FieldValue = FormatGUID_Std(FieldValue)

            Select Case Me.Application.Database.DBMS
                ' SQL Server Compact keeps the braced form; other systems get the bare GUID in
                ' quotes.
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                    FieldValue = "'" & FieldValue.Trim & "'"

                Case Else
                    FieldValue = "'" & FieldValue.Trim.Replace("{", "").Replace("}", "") & "'"
            End Select
        End If

        dsRows = oDataset.Tables(0).Select(FieldName & "=" & FieldValue)

        If dsRows.Length = 0 Then
            Return Nothing
        Else
            Return dsRows(0)
        End If

    End Function

#End Region 'CheckUpdates

#End Region 'Procedure/Function Private

#Region " Struktur Prüfung"

    ''' <summary>
    ''' An absent tblDatenZusatz passes, since there is nothing to check; otherwise each missing
    ''' required column adds one Fehler item, and the result is False if any was missing. All
    ''' columns are checked before returning, so every gap is reported at once.
    ''' </summary>
    Private Function Do_CheckBeobachtungen_Table_DatenZusatz() As Boolean

        Dim lst_names As New List(Of String)
        Dim err As Boolean = False

        If Not _Dataset.Tables.Contains("tblDatenZusatz") Then
            Return True
        End If

        lst_names.Add("GUID_Daten")

        For Each name In lst_names
            If Not _Dataset.Tables("tblDatenZusatz").Columns.Contains(name) Then
                _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Die Spalte " & name & " ist nicht vorhanden.", .TableName = "tblDatenZusatz", .Type = clsEnums.eCheckMBCSItemType.Fehler})
                err = True
            End If
        Next
        If err = True Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same pattern for tblGeometrie, which must carry the place GUID, its name and both WGS84
    ''' coordinates.
    ''' </summary>
    Private Function Do_CheckOrte_Table_Geometrie() As Boolean

        Dim lst_names As New List(Of String)
        Dim err As Boolean = False

        If Not _Dataset.Tables.Contains("tblGeometrie") Then
            Return True
        End If

        lst_names.Add("GUID_Ort")
        lst_names.Add("Ortsbezeichnung")
        lst_names.Add("xWGS84")
        lst_names.Add("yWGS84")

        For Each name In lst_names
            If Not _Dataset.Tables("tblGeometrie").Columns.Contains(name) Then
                _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Die Spalte " & name & " ist nicht vorhanden.", .TableName = "tblGeometrie", .Type = clsEnums.eCheckMBCSItemType.Fehler})
                err = True
            End If
        Next
        If err = True Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same pattern for tblDaten, with its seven required columns; all missing ones are reported
    ''' before False is returned.
    ''' </summary>
    Private Function Do_CheckBeobachtungen_Table_Daten() As Boolean

        Dim lst_names As New List(Of String)
        Dim err As Boolean = False

        If Not _Dataset.Tables.Contains("tblDaten") Then
            Return True
        End If

        lst_names.Add("ID_Art")
        lst_names.Add("ID_Kategorie")
        lst_names.Add("GUID_Daten")
        lst_names.Add("Ortsbezeichnung")
        lst_names.Add("xWGS84")
        lst_names.Add("yWGS84")
        lst_names.Add("Datum")

        For Each name In lst_names
            If Not _Dataset.Tables("tblDaten").Columns.Contains(name) Then
                _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Die Spalte " & name & " ist nicht vorhanden.", .TableName = "tblDaten", .Type = clsEnums.eCheckMBCSItemType.Fehler})
                err = True
            End If
        Next
        If err = True Then
            Return False
        End If

        Return True
    End Function


#End Region 'Struktur Prüfung

End Class
