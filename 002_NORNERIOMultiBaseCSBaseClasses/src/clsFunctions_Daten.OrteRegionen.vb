' Wraps lookups on data records, place types and region mappings as clsFunctions methods. Most of
' them build a SQL string, run it through Application.NetObjects.Access on the application's OLEDB
' connection, and turn the result into a GUID, a status, a Boolean or a list. Previous-record
' navigation falls back to GetGUID_Daten_First. Status checks probe tblDaten, then tblTrash, then
' tblDeletedRecords, and the first table that matches decides the result. Region methods mostly
' come in pairs: a ...List method does the query work, and a string-returning wrapper joins its
' list with GUIDListToString.
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsFunctions


#Region "Datenverwaltung"

    ''' <summary>
    ''' Returns the GUID of the data record with the largest ID_Daten below the given one, among
    ''' records that pass the filters. Example: matching IDs are 3, 5 and 9 and ID_Daten is 9;
    ''' MAX(ID_Daten) under 9 is 5, so the GUID of record 5 is returned.
    ''' </summary>
    Public Function GetGUID_Daten_Prev(ByVal App As clsApplication, ByVal ID_Daten As Integer, Optional ByVal ID_Qualitaet_In_SQL As String = "", Optional ByVal ExcludeAddInData As Boolean = True) As String

        Dim GUID_Daten As String
        ' Every fragment starts with " AND", so the clause can be appended directly after
        ' "ID_Daten < n" inside the subquery.
        Dim sWhereClause As New System.Text.StringBuilder

        ' Only records with a NULL GUID_Group count as neighbours.
        sWhereClause.Append(" AND (GUID_Group IS NULL)")

        ' ID_Qualitaet_In_SQL is inserted as-is inside IN (...), so it must already be a
        ' comma-separated list such as "1,2". A blank or whitespace-only value adds no quality
        ' filter.
        If ID_Qualitaet_In_SQL.Trim <> "" Then
            sWhereClause.Append(" AND ID_Qualitaet IN (" & ID_Qualitaet_In_SQL & ")")
        End If

        ' With the default True, records with a non-zero ID_AddIn are skipped.
        If ExcludeAddInData Then
            sWhereClause.Append(" AND ID_AddIn=0")
        End If

        ' Both branches select the same row. The SQLite branch matches the single-row subquery
        ' with IN rather than with =.
        Select Case App.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite

                ' The filters apply only inside the subquery that finds the maximum ID. The outer
                ' query then fetches that one row by its ID.
                GUID_Daten = NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MAX(ID_Daten) FROM tblDaten WHERE ID_Daten < " & ID_Daten & " " & sWhereClause.ToString & ")" &
                                                                                       "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString


            Case Else

                ' When no smaller matching ID exists, MAX yields NULL, no row matches, and the
                ' result becomes an empty string, which triggers the fallback below.
                GUID_Daten = NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MAX(ID_Daten) FROM tblDaten WHERE ID_Daten < " & ID_Daten & " " & sWhereClause.ToString & ")" &
                                                                                       "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString

        End Select

        ' At the lowest matching record, the result falls back to the first record instead of
        ' staying empty. The quality filter and add-in setting are passed on to the fallback.
        If GUID_Daten.Trim = "" Then
            GUID_Daten = GetGUID_Daten_First(App, ID_Qualitaet_In_SQL, ExcludeAddInData)
        End If

        ' The result is empty only when the fallback also finds nothing.
        Return GUID_Daten

    End Function

    'only between (InDataBase=InTable, InTrash, NotInDataBase)!!
    Public Function GetStatus_Daten(ByVal GUID_Daten As String, ByVal Application As clsApplication) As clsEnums.eDataStatus

        'already in table
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            ' A row in tblDaten wins, even if the same GUID also appears in tblTrash or
            ' tblDeletedRecords.
            Return clsEnums.eDataStatus.InTable
        Else

            'already in trash
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                ' The trash is checked only when the record is not in tblDaten.
                Return clsEnums.eDataStatus.InTrash
            Else

                'already deleted
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDeletedRecords", "GUID_DR=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                    ' tblDeletedRecords is searched by its GUID_DR column, not by GUID_Daten. This
                    ' GUID overload is the only status check that can return Deleted.
                    Return clsEnums.eDataStatus.Deleted
                Else   'is neither in table, in trash or deleted records
                    ' Returned when none of the three counts is above zero.
                    Return clsEnums.eDataStatus.NotInDataBase
                End If

            End If

        End If

    End Function

    'only between (InDataBase=InTable, InTrash, NotInDataBase)!!
    Public Function GetStatus_Daten(ByVal ID_Daten As Integer, ByVal Application As clsApplication) As clsEnums.eDataStatus

        'already in table
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "ID_Daten=" & ID_Daten, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            ' The integer overload matches on ID_Daten and checks only tblDaten and tblTrash.
            Return clsEnums.eDataStatus.InTable
        Else

            'already in trash
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblTrash", "ID_Daten=" & ID_Daten, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                Return clsEnums.eDataStatus.InTrash
            Else   'is neither in table nor in trash
                ' A record known only in tblDeletedRecords still ends up here, because IDs are not
                ' looked up in that table.
                Return clsEnums.eDataStatus.NotInDataBase
            End If

        End If

    End Function

#End Region

#Region "Funktionen für Funktion - Ort Besitzer"

    ''' <summary>
    ''' Returns the ID_Ortstyp of every tblGeometrieOrtstypen row for the place, in the order the
    ''' query returns them. Duplicates are kept.
    ''' </summary>
    Public Function GetIDOrtsTypen(ByVal GUID_Ort As String, Application As clsApplication) As List(Of Integer)

        Dim oList As New List(Of Integer)
        Dim ds As System.Data.DataSet

        ' Without an open connection, or with a blank GUID, the method returns an empty list and
        ' runs no query.
        If Application.Database.OLEDBConnection Is Nothing Then Return oList


        If GUID_Ort.Trim = "" Then Return oList


        ' The GUID is passed through FormatGUID before it is concatenated into the WHERE clause.
        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Ortstyp AS ID_Ortstyp FROM tblGeometrieOrtstypen WHERE GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, CBool(Application.Database.OLEDBTransaction), Nothing, True, 0)
        For Each r As System.Data.DataRow In ds.Tables(0).Rows
            ' Each ID is passed through NZ with 0 before it is added to the list.
            oList.Add(NZ(r.Item("ID_Ortstyp"), 0))
        Next r

        ' The dataset is disposed once its rows have been copied into the list.
        ds?.Dispose()
        ds = Nothing

        Return oList
    End Function


    ''' <summary>
    ''' Returns the type names for the place by joining tblGeometrieOrtstypen to tblOrtstyp. The
    ''' ORDER BY makes the list alphabetical.
    ''' </summary>
    Public Function GetOrtsTypen(ByVal GUID_Ort As String, Application As clsApplication) As List(Of String)

        Dim oList As New List(Of String)
        Dim ds As System.Data.DataSet

        ' As in GetIDOrtsTypen, a missing connection or a blank GUID gives an empty list.
        If Application.Database.OLEDBConnection Is Nothing Then Return oList


        If GUID_Ort.Trim = "" Then Return oList


        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT tblOrtstyp.Ortstyp AS Ortstyp FROM tblGeometrieOrtstypen INNER JOIN tblOrtstyp ON tblGeometrieOrtstypen.ID_Ortstyp = tblOrtstyp.ID_Ortstyp WHERE GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " ORDER BY Ortstyp", Application.Database.CommandTimeOut, CBool(Application.Database.OLEDBTransaction), Nothing, True, 0)
        For Each r As System.Data.DataRow In ds.Tables(0).Rows
            ' Rows whose name is NULL, empty or whitespace are skipped, so the list can be shorter
            ' than the number of assigned types.
            If NZ(r.Item("Ortstyp"), "").ToString.Trim = "" Then Continue For

            oList.Add(NZ(r.Item("Ortstyp"), ""))
        Next r

        ds?.Dispose()
        ds = Nothing

        Return oList

    End Function


#End Region

#Region "Konstanten für einzelne Ortstypen"

    ''' <summary>
    ''' Tells whether the place has at least one of the listed type IDs. IDs_Ortstypen_In_SQL is a
    ''' comma list such as "12,13", inserted inside IN (...).
    ''' </summary>
    Public Function Ortstyp_Contains(ByVal GUID_Ort As String, ByVal Application As clsApplication, ByVal IDs_Ortstypen_In_SQL As String) As Boolean

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If GUID_Ort.Trim = "" Then Return False
        ' A blank ID list returns False and runs no query, so the SQL never gets an empty IN ().
        If IDs_Ortstypen_In_SQL.Trim = "" Then Return False

        ' A count above zero means at least one row for this place carries one of the listed IDs.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp IN (" & IDs_Ortstypen_In_SQL & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same test as Ortstyp_Contains with the fixed list "12". Returns False for a missing
    ''' connection or a blank GUID.
    ''' </summary>
    Public Function IsFFHUG(ByVal GUID_Ort As String, ByVal Application As clsApplication) As Boolean

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If GUID_Ort.Trim = "" Then Return False

        ' Type ID 12 is fixed in the SQL text.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp=12", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same test as Ortstyp_Contains with the fixed type ID 44.
    ''' </summary>
    Public Function IsFFHManagementOrt(ByVal GUID_Ort As String, ByVal Application As clsApplication) As Boolean

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If GUID_Ort.Trim = "" Then Return False

        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp=44", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same test as Ortstyp_Contains with the fixed type ID 13.
    ''' </summary>
    Public Function IsFFHTG(ByVal GUID_Ort As String, ByVal Application As clsApplication) As Boolean

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If GUID_Ort.Trim = "" Then Return False

        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True if the place carries either type 29 or type 28. One matching row is enough.
    ''' </summary>
    Public Function IsBirdBaseOrt(ByVal GUID_Ort As String, ByVal Application As clsApplication) As Boolean

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If GUID_Ort.Trim = "" Then Return False

        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp IN (29,28)", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same test as Ortstyp_Contains with the fixed type ID 22.
    ''' </summary>
    Public Function IsBatBaseOrt(ByVal GUID_Ort As String, ByVal Application As clsApplication) As Boolean

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If GUID_Ort.Trim = "" Then Return False

        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp=22", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Unlike the place checks, this test reads a flag column on tblRegionen. It is True only when
    ''' the region's row has Flag_BirdBaseRegion = 1.
    ''' </summary>
    Public Function IsBirdBaseRegion(ByVal GUID_Region As String, ByVal Application As clsApplication) As Boolean

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If GUID_Region.Trim = "" Then Return False

        ' Any other value in the flag column, including NULL, gives a count of zero and so False.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRegionen", "GUID_Region=" & FormatGUID(GUID_Region, Application.Database.OLEDBConnection, ",", True) & " AND Flag_BirdBaseRegion=1", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mirrors IsBirdBaseRegion, but tests Flag_BatBaseRegion instead.
    ''' </summary>
    Public Function IsBatBaseRegion(ByVal GUID_Region As String, ByVal Application As clsApplication) As Boolean

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If GUID_Region.Trim = "" Then Return False

        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRegionen", "GUID_Region=" & FormatGUID(GUID_Region, Application.Database.OLEDBConnection, ",", True) & " AND Flag_BatBaseRegion=1", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Neue Funktionen nach Entfernen der views!!!"

    ''' <summary>
    ''' Returns GUID_User for the given LoginName Or UserName (WhereClause in tblUser).
    ''' </summary>
    ''' <param name="WhereClause">WhereClause for tblUser</param>
    ''' <param name="Application">Application as clsApplication</param>
    ''' <returns>GUID_User As String</returns>
    ''' <remarks></remarks>
    Public Function GetGUID_User(ByVal TableName As String, ByVal WhereClause As String, ByVal Application As clsApplication) As String

        ' The caller supplies both the table name and the complete WHERE clause. Without a
        ' connection the method returns an empty string.
        If Application.Database.OLEDBConnection Is Nothing Then Return ""
        ' DLookup reads the GUID_User column from the row the clause selects. A missing or NULL
        ' value becomes "" through NZ.
        Return NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_User", TableName, WhereClause, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString

    End Function


    ''' <summary>
    ''' Converts the string of parent GUIDs into a list, hands it to GetChildOrteList with the
    ''' filter and two False flags, and joins the result back into a string.
    ''' </summary>
    Public Function GetChildRegionen(ByVal GUIDsParent As String, ByVal Application As clsApplication, Optional ByVal sFilter As String = "") As String


        Dim oGUIDList As List(Of String)
        Dim oChildRegionList As List(Of String)


        oGUIDList = StringToGUIDList(GUIDsParent)
        oChildRegionList = GetChildOrteList(oGUIDList, Application, sFilter, False, False)

        Return GUIDListToString(oChildRegionList)

    End Function

    ''' <summary>
    ''' Gibt die GUIDs der Orts-Gruppen basierend auf einer Liste von GUIDs der einzelnen Regionen.
    ''' </summary>
    ''' <param name="oGUIDs_Region">Liste von GUIDs der Regionen, zu denen die Orts-Gruppen gefunden werden sollen.</param>
    ''' <param name="Application">Anwendungsinstanz</param>
    ''' <returns>GUIDs der Orts-Gruppen der ursprünglich übergebenen Region-GUIDs</returns>
    Public Function GetGUIDs_OrtGroupFromGUIDs_Region(ByVal oGUIDs_Region As List(Of String), ByVal Application As clsApplication) As String

        Dim lstGUIDOrte As List(Of String)

        ' Joins the result of GetGUIDs_OrtGroupFromGUIDs_RegionList, which returns only group
        ' places that are not deleted.
        lstGUIDOrte = GetGUIDs_OrtGroupFromGUIDs_RegionList(oGUIDs_Region, Application)
        Return GUIDListToString(lstGUIDOrte)

    End Function

    ''' <summary>
    ''' Gibt die GUIDs der Orte basierend auf einer Liste von GUIDs von Regionen, zu denen Orte gefunden werden sollen.
    ''' </summary>
    ''' <param name="oGUIDs_Region">Liste von GUIDs der Regionen, zu denen die Orte gefunden werden sollen.</param>
    ''' <param name="Application">Anwendungsinstanz</param>
    ''' <returns>GUIDs der Orte der ursprünglich übergebenen Region-GUIDs</returns>
    Public Function GetGUIDs_OrtFromGUIDs_Region(ByVal oGUIDs_Region As List(Of String), ByVal Application As clsApplication) As String

        Dim lstGUIDOrte As List(Of String)

        ' Delegates to the batched list version and joins its de-duplicated result.
        lstGUIDOrte = GetGUIDs_OrtFromGUIDs_RegionList(oGUIDs_Region, Application)
        Return GUIDListToString(lstGUIDOrte)

    End Function


    ''' <summary>
    ''' Gibt die GUIDs der Regionen zurück, denen der übergebene Ort oder einer seiner übergeordneten Orte zugeordnet ist.
    ''' </summary>
    ''' <param name="GUID_Ort">GUID des Ortes</param>
    ''' <param name="Application">Anwendungsinstanz</param>
    ''' <returns>GUIDs der Regionen des angegebenen Ortes</returns>
    ''' <remarks></remarks>
    Public Function GetGUIDs_RegionFromGUID_Ort(ByVal GUID_Ort As String, ByVal Application As clsApplication) As String

        Dim lstGUID_Region As List(Of String)

        ' The list comes from GetGUIDs_RegionFromGUID_OrtList, which covers the place itself and
        ' its parents.
        lstGUID_Region = GetGUIDs_RegionFromGUID_OrtList(GUID_Ort, Application)
        Return GUIDListToString(lstGUID_Region)

    End Function


    ''' <summary>
    ''' Returns one standard-format region GUID per mapping row. It does not de-duplicate, so a
    ''' region mapped to both the place and one of its parents appears twice.
    ''' </summary>
    Public Function GetGUIDs_RegionFromGUID_OrtList(ByVal GUID_Ort As String, ByVal Application As clsApplication) As List(Of String)

        Dim oList As New List(Of String)
        Dim lstRegionMappingDaten As List(Of udtRegionMappingDaten)

        lstRegionMappingDaten = GetRegionMappingDatenFromGUID_Ort(GUID_Ort, Application)
        For Each oRegionMappingDaten As udtRegionMappingDaten In lstRegionMappingDaten
            oList.Add(FormatGUID_Std(oRegionMappingDaten.GUID_Region))
        Next oRegionMappingDaten

        Return oList

    End Function

    ''' <summary>
    ''' Collects the region-mapping rows for the place and for every place returned by
    ''' GetAllParentsOrteList. A region assigned only to a parent is therefore still reported for
    ''' the child.
    ''' </summary>
    Public Function GetRegionMappingDatenFromGUID_Ort(ByVal GUID_Ort As String, ByVal Application As clsApplication) As List(Of udtRegionMappingDaten)


        Dim oList As New List(Of udtRegionMappingDaten)
        Dim ds As System.Data.DataSet
        Dim oGUID_OrtList As List(Of String)
        Dim oGUID_List As New System.Text.StringBuilder
        Dim oRegionMappingDaten As udtRegionMappingDaten


        ' The parent list is modified below by adding the place itself.
        oGUID_OrtList = GetAllParentsOrteList(GUID_Ort, Application)

        ' The comparison uses FormatGUID_Std, so the place is added only if the parent list does
        ' not already hold it in that format.
        If oGUID_OrtList.Contains(FormatGUID_Std(GUID_Ort)) = False Then
            oGUID_OrtList.Add(FormatGUID_Std(GUID_Ort))
        End If


        ' Builds a comma-separated IN list with every GUID passed through FormatGUID. No separator
        ' is written before the first entry.
        For Each sGUID_Ort As String In oGUID_OrtList
            If oGUID_List.Length > 0 Then oGUID_List.Append(",")
            oGUID_List.Append(FormatGUID(sGUID_Ort, Application.Database.OLEDBConnection, ",", True))
        Next
        ' Returns an empty list rather than running a query with an empty IN ().
        If oGUID_List.ToString.Trim = "" Then Return New List(Of udtRegionMappingDaten)

        ' Every parent GUID goes into one IN list. Unlike the multi-region methods, this query is
        ' not split by MaxQueryLength.
        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Region AS GUID_Region, GUID_GeometrieRegionMapping AS GUID_GeometrieRegionMapping, GUID_Ort AS GUID_Ort, Datum_Start AS Datum_Start " &
                                                                                                " FROM tblGeometrieRegionMapping WHERE GUID_Ort IN (" & oGUID_List.ToString.Trim & ")", 0, False, Nothing, True, 0)
        For Each r As System.Data.DataRow In ds.Tables(0).Rows
            ' A new udtRegionMappingDaten is created for each row, so the entries added to oList
            ' stay separate from one another.
            oRegionMappingDaten = New udtRegionMappingDaten

            oRegionMappingDaten.GUID_GeometrieRegionMapping = NZ(r.Item("GUID_GeometrieRegionMapping"), "").ToString
            oRegionMappingDaten.GUID_Ort = NZ(r.Item("GUID_Ort"), "").ToString
            oRegionMappingDaten.GUID_Region = NZ(r.Item("GUID_Region"), "").ToString
            ' Datum_Start is converted with DBValueToNullableDate. The other three fields get ""
            ' through NZ when they are NULL.
            oRegionMappingDaten.Datum_Start = DBValueToNullableDate(r.Item("Datum_Start"), False)

            oList.Add(oRegionMappingDaten)
        Next r

        ds?.Dispose()
        ds = Nothing

        Return oList

    End Function

    ''' <summary>
    ''' String form of GetGUIDs_OrtFromGUID_RegionList for a single region GUID.
    ''' </summary>
    Public Function GetGUIDs_OrtFromGUID_Region(ByVal oGUID_Region As String, ByVal Application As clsApplication) As String

        Dim lstGUIDOrte As List(Of String)

        lstGUIDOrte = GetGUIDs_OrtFromGUID_RegionList(oGUID_Region, Application)
        Return GUIDListToString(lstGUIDOrte)

    End Function


    ''' <summary>
    ''' Returns the places mapped directly to one region. Sub-regions are not followed.
    ''' </summary>
    Public Function GetGUIDs_OrtFromGUID_RegionList(ByVal oGUID_Region As String, ByVal Application As clsApplication) As List(Of String)

        Dim oList As New List(Of String)
        Dim ds As System.Data.DataSet
        Dim sGUID_Ort As String


        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort " &
                                                                                                "FROM tblGeometrieRegionMapping WHERE GUID_Region=" & FormatGUID(oGUID_Region, Application.Database.OLEDBConnection, ",", True), 0, False, Nothing, True, 0)
        For Each r As System.Data.DataRow In ds.Tables(0).Rows
            ' GUIDs are normalised with FormatGUID_Std before the blank and duplicate checks, so
            ' values that differ only in formatting count as one place.
            sGUID_Ort = FormatGUID_Std(NZ(r.Item("GUID_Ort"), "").ToString)

            If sGUID_Ort.Trim = "" Then Continue For
            ' List.Contains scans the whole list, which keeps first-seen order but costs time
            ' linear in the list length for each row.
            If oList.Contains(sGUID_Ort) Then Continue For

            oList.Add(sGUID_Ort)
        Next r

        ds?.Dispose()
        ds = Nothing

        Return oList

    End Function


    ''' <summary>
    ''' Gibt die GUIDs der Orte basierend auf einer Liste von GUIDs von Regionen, zu denen Orte gefunden werden sollen.
    ''' </summary>
    ''' <param name="oGUIDs_Region">Liste von GUIDs der Regionen, zu denen die Orte gefunden werden sollen.</param>
    ''' <param name="Application">Anwendungsinstanz</param>
    ''' <returns>Liste mit GUIDs der Orte der ursprünglich übergebenen Region-GUIDs</returns>
    Public Function GetGUIDs_OrtFromGUIDs_RegionList(ByVal oGUIDs_Region As List(Of String), ByVal Application As clsApplication) As List(Of String)


        Dim i As Integer
        Dim oList As New List(Of String)
        Dim oGUIDString As New System.Text.StringBuilder
        Dim sGUID_Ort As String
        Dim ds As System.Data.DataSet = Nothing


        For i = 0 To oGUIDs_Region.Count - 1
            If oGUIDString.Length > 0 Then oGUIDString.Append(",")
            oGUIDString.Append(FormatGUID(oGUIDs_Region.Item(i), Application.Database.OLEDBConnection, ",", True))

            ' The length is tested after appending, so a batch can exceed MaxQueryLength by one
            ' entry. Example: with a limit of 100 and 41-character entries including the comma,
            ' the batch runs after the third entry, at a length near 122. Or is used rather than
            ' OrElse, so both sides are always evaluated.
            If oGUIDString.Length >= Application.Database.MaxQueryLength Or i = oGUIDs_Region.Count - 1 Then
                ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort " &
                                                                                                "FROM tblGeometrieRegionMapping WHERE GUID_Region IN (" & oGUIDString.ToString & ")", 0, False, Nothing, True, 0)
                For Each r As System.Data.DataRow In ds.Tables(0).Rows
                    sGUID_Ort = FormatGUID_Std(NZ(r.Item("GUID_Ort"), "").ToString)

                    If sGUID_Ort.Trim = "" Then Continue For
                    If oList.Contains(sGUID_Ort) Then Continue For

                    oList.Add(sGUID_Ort)
                Next r
                ' Clearing the builder starts the next batch empty, which also stops it from
                ' beginning with a comma.
                oGUIDString.Clear()
            End If
        Next


        ' ds holds the dataset of the most recent batch and is still Nothing when the input list
        ' was empty, hence the null-conditional call.
        ds?.Dispose()
        ds = Nothing


        Return oList

    End Function


    ''' <summary>
    ''' Gibt die GUIDs der Orts-Gruppen basierend auf einer Liste von GUIDs von Regionen, zu denen Orts-Gruppen gefunden werden sollen.
    ''' </summary>
    ''' <param name="oGUIDs_Region">Liste von GUIDs der Regionen, zu denen die Orts-Gruppen gefunden werden sollen.</param>
    ''' <param name="Application">Anwendungsinstanz</param>
    ''' <returns>Liste mit GUIDs der Orts-Gruppen der ursprünglich übergebenen Region-GUIDs</returns>
    Public Function GetGUIDs_OrtGroupFromGUIDs_RegionList(ByVal oGUIDs_Region As List(Of String), ByVal Application As clsApplication) As List(Of String)


        Dim i As Integer
        Dim oList As New List(Of String)
        Dim oGUIDString As New System.Text.StringBuilder
        Dim sGUID_Ort As String
        Dim ds As System.Data.DataSet = Nothing


        For i = 0 To oGUIDs_Region.Count - 1
            If oGUIDString.Length > 0 Then oGUIDString.Append(",")
            oGUIDString.Append(FormatGUID(oGUIDs_Region.Item(i), Application.Database.OLEDBConnection, ",", True))

            If oGUIDString.Length >= Application.Database.MaxQueryLength Or i = oGUIDs_Region.Count - 1 Then
                ' The condition on Flag_Deleted applies to tblGeometrie, not to the mapping table.
                ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT tblGeometrieRegionMapping.GUID_Ort AS GUID_Ort " &
                                                                                                "FROM tblGeometrieRegionMapping INNER JOIN tblGeometrie ON tblGeometrieRegionMapping.GUID_Ort=tblGeometrie.GUID_Ort " &
                                                                                                "WHERE tblGeometrieRegionMapping.GUID_Region IN (" & oGUIDString.ToString & ") AND tblGeometrie.Flag_Group=1 AND tblGeometrie.Flag_Deleted=0", 0, False, Nothing, True, 0)
                For Each r As System.Data.DataRow In ds.Tables(0).Rows
                    sGUID_Ort = FormatGUID_Std(NZ(r.Item("GUID_Ort"), "").ToString)

                    If sGUID_Ort.Trim = "" Then Continue For
                    If oList.Contains(sGUID_Ort) Then Continue For

                    oList.Add(sGUID_Ort)
                Next r
                oGUIDString.Clear()
            End If
        Next


        ds?.Dispose()
        ds = Nothing


        Return oList

    End Function


    ''' <summary>
    ''' Expands the parent GUID string to every descendant region across all levels and returns them
    ''' as one string.
    ''' </summary>
    Public Function GetAllChildRegionen(ByVal GUIDsParent As String, ByVal Application As clsApplication) As String

        Dim oGUIDList As List(Of String)
        Dim oAllChildRegionList As List(Of String)


        oGUIDList = StringToGUIDList(GUIDsParent)
        oAllChildRegionList = GetAllChildRegionenList(oGUIDList, Application)

        Return GUIDListToString(oAllChildRegionList)
    End Function


    ''' <summary>
    ''' Walks the region hierarchy one level at a time. Each pass asks GetChildRegionenList for the
    ''' children of the current level, then makes those children the next level, and stops when a
    ''' level has no children. The starting GUIDs are not part of the result, and a region reachable
    ''' along several paths is added once per path.
    ''' </summary>
    Public Function GetAllChildRegionenList(ByVal oGUIDs As List(Of String), ByVal Application As clsApplication) As List(Of String)


        Dim lstChildRegion As List(Of String)
        Dim ChildRegionList As List(Of String)
        Dim lstNextChildRegion As List(Of String)


        lstChildRegion = New List(Of String)
        ' ChildRegionList is the caller's own list object, not a copy. The Clear below therefore
        ' empties the list passed in, and oGUIDs is empty when the method returns.
        ChildRegionList = oGUIDs

        Do Until ChildRegionList.Count = 0
            ' The children are fetched before the clear, because the clear empties the list that
            ' was just passed in as the parent level.
            lstNextChildRegion = GetChildRegionenList(ChildRegionList, Application, "")
            ChildRegionList.Clear()

            For Each oGUID As String In lstNextChildRegion
                ' Each child goes into both the next level to expand and the accumulated result,
                ' normalised with FormatGUID_Std.
                ChildRegionList.Add(FormatGUID_Std(oGUID))
                lstChildRegion.Add(FormatGUID_Std(oGUID))
            Next

        Loop

        ' Children appear in level order: direct children first, then grandchildren, and so on.
        Return lstChildRegion


    End Function


#End Region

End Class
