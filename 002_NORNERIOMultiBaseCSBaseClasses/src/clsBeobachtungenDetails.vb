''' <summary>
''' Loads the detail records attached to observation rows in tblDaten into cached DataSets, one per
''' kind of detail (free details, monitoring values, counts, recording details, place details and
''' species details), and turns them into display strings. Each public Value_ function fills its
''' DataSet on first use through the matching FillDataset_ method and then filters it in memory with
''' DataTable.Select, so a filled DataSet serves many lookups. WhereClause is shared by every fill
''' query, which only loads rows tied to tblDaten records that match it, and changing it disposes
''' all caches so the next lookup reloads. Monitoring and detail lookups also translate reference
''' ids through two dictionaries that are rebuilt inside the same fill calls. The Application passed
''' to the constructor must be usable before any lookup, since it supplies the connection,
''' transaction, timeout, DBMS and Bundesland.
''' </summary>
Public Class clsBeobachtungenDetails

    ''' <summary>
    ''' Cached query results, each Nothing until its first lookup or after WhereClause changes; a
    ''' lookup that finds Nothing after its fill returns an empty string.
    ''' </summary>
    Private _Dataset_Details As DataSet = Nothing
    Private _Dataset_Monitoring As DataSet = Nothing
    Private _Dataset_Ortsdetails As DataSet = Nothing
    Private _Dataset_Artendetails As DataSet = Nothing
    Private _Dataset_Anzahlen As DataSet = Nothing
    Private _Dataset_Aufnahmedetails As DataSet = Nothing
    ''' <summary>
    ''' Stored trimmed; an empty value means every fill query takes all rows of tblDaten.
    ''' </summary>
    Private _WhereClause As String = ""
    ''' <summary>
    ''' Maps "ID_UF-ID_URef" to the list item text, filled together with _Dataset_Details.
    ''' </summary>
    Private _UserRefList_Details As New Dictionary(Of String, String)
    ''' <summary>
    ''' Maps "ID_Parameter-ID_Referenz" to the reference text, filled together with
    ''' _Dataset_Monitoring.
    ''' </summary>
    Private _MonitoringReferenz As New Dictionary(Of String, String)


    Public Property Application As clsApplication

    ''' <summary>
    ''' The text is placed verbatim inside "WHERE (...)" on tblDaten, so it must be a valid
    ''' condition on tblDaten columns for the connected DBMS.
    ''' </summary>
    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' The comparison uses the trimmed value, so a value that differs only in surrounding
            ' spaces keeps the caches; any real change releases all six DataSets so no lookup
            ' returns rows loaded under the old filter.
            If value.Trim <> _WhereClause Then
                _WhereClause = value.Trim
                _Dataset_Details?.Dispose() : _Dataset_Details = Nothing
                _Dataset_Ortsdetails?.Dispose() : _Dataset_Ortsdetails = Nothing
                _Dataset_Artendetails?.Dispose() : _Dataset_Artendetails = Nothing
                _Dataset_Monitoring?.Dispose() : _Dataset_Monitoring = Nothing
                _Dataset_Anzahlen?.Dispose() : _Dataset_Anzahlen = Nothing
                _Dataset_Aufnahmedetails?.Dispose() : _Dataset_Aufnahmedetails = Nothing
            End If

        End Set
    End Property


    Public Sub New(Application As clsApplication)

        Me.Application = Application

    End Sub


    ''' <summary>
    ''' Builds the reference dictionary first and then the monitoring data, so Value_Monitoringdaten
    ''' can translate ID_Referenz as soon as this returns.
    ''' </summary>
    Private Sub FillDataset_Monitoring()

        Dim SQL As New System.Text.StringBuilder

        ' Cleared before refilling because Dictionary.Add throws on a key that is already present,
        ' which would happen on every reload after a WhereClause change.
        _MonitoringReferenz.Clear()


        Dim _DS_Refs = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Referenz AS ID_Referenz, ID_Parameter AS ID_Parameter, Referenz AS Referenz FROM tblMonitoringReferenz",
                                                             Application.Database.CommandTimeOut, False,
                                                             Application.Database.OLEDBTransaction, True, 0)

        If _DS_Refs IsNot Nothing Then
            For Each DSR_REF As DataRow In _DS_Refs.Tables(0).Rows
                ' Key format matches the lookup in Value_Monitoringdaten, e.g. parameter 12 with
                ' reference 3 gives "12-3"; a null Referenz is stored as an empty string.
                _MonitoringReferenz.Add(DSR_REF("ID_Parameter") & "-" & DSR_REF("ID_Referenz"), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_REF("Referenz"), "").ToString)
            Next
            _DS_Refs.Dispose()
        End If

        ' The LEFT join keeps data rows whose parameter has no definition; their ID_Datentyp is
        ' then null and Value_Monitoringdaten falls through to an empty value.
        SQL.Append("SELECT tblMonitoringDaten.GUID_Daten AS GUID_Daten, tblMonitoringDaten.ID_Parameter AS ID_Parameter, tblMonitoringDaten.ID_Referenz AS ID_Referenz, tblMonitoringDaten.Wert AS Wert, tblMonitoringDaten.Wert_Long AS Wert_Long, tblMonitoringParameter.ID_Datentyp AS ID_Datentyp FROM tblMonitoringDaten ")
        SQL.Append("LEFT OUTER JOIN tblMonitoringParameter ON tblMonitoringDaten.ID_Parameter = tblMonitoringParameter.ID_Parameter")
        ' The filter sits inside its own parentheses in a subquery, so an OR in the caller's
        ' clause cannot widen the outer condition.
        If _WhereClause <> "" Then
            SQL.Append(" WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE (" & _WhereClause & "))")
        Else
            SQL.Append(" WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten)")
        End If
        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                ' The replace runs on the finished string, so every join in the statement gets the
                ' Access spelling.
                SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")

        End Select
        _Dataset_Monitoring = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False,
                                                         Application.Database.OLEDBTransaction, True, 0)
    End Sub


    ''' <summary>
    ''' Loads one row per stored count, keyed by record and count type, for Value_Anzahl.
    ''' </summary>
    Private Sub FillDataset_Anzahlen()

        Dim SQL As New System.Text.StringBuilder

        SQL.Append("SELECT tblDatenAnzahl.GUID_Daten AS GUID_Daten, tblDatenAnzahl.ID_AnzahlTyp AS ID_AnzahlTyp, tblDatenAnzahl.Anzahl AS Anzahl, tblUserRefList.ItemValue AS ItemValue FROM tblDatenAnzahl ")
        SQL.Append("LEFT OUTER JOIN tblUserRefList ON tblDatenAnzahl.ID_AnzahlTyp = tblUserRefList.ID_URef")
        If _WhereClause <> "" Then
            SQL.Append(" WHERE tblDatenAnzahl.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE (" & _WhereClause & "))")
        Else
            SQL.Append(" WHERE tblDatenAnzahl.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten)")
        End If
        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")

        End Select
        _Dataset_Anzahlen = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False,
                                                         Application.Database.OLEDBTransaction, True, 0)
    End Sub

    ''' <summary>
    ''' Access needs each additional join wrapped in parentheses: with "((" and two ")" the FROM
    ''' part reads ((tblAufnahmeDetails LEFT JOIN tblUserFields ...) LEFT JOIN tblUserRefList ...)
    ''' LEFT JOIN tblDaten ..., while on SQL Server both strings stay empty.
    ''' </summary>
    Private Sub FillDataset_AufnahmeDetails()


        Dim SQL As New System.Text.StringBuilder
        Dim ClauseStart As String = ""
        Dim ClauseEnd As String = ""

        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                ClauseStart = "((" : ClauseEnd = ")"

        End Select

        SQL.Append("SELECT tblAufnahmeDetails.GUID_Aufnahme AS GUID_Aufnahme, tblAufnahmeDetails.ID_Zusatzinfo AS ID_Zusatzinfo, ")
        SQL.Append("tblAufnahmeDetails.ID_Referenz AS ID_Referenz, tblAufnahmeDetails.Wert AS Wert, ")
        ' Wert_Referenz is the list text for ID_Referenz and is preferred over the raw Wert by
        ' Value_AufnahmeDetail.
        SQL.Append("tblUserFields.UserField AS UserField, tblUserRefList.ItemValue AS Wert_Referenz, tblDaten.GUID_Daten AS GUID_Daten ")
        SQL.Append("FROM " & ClauseStart & "tblAufnahmeDetails ")
        SQL.Append("LEFT OUTER JOIN tblUserFields ON tblAufnahmeDetails.ID_Zusatzinfo = tblUserFields.ID_UF ")
        SQL.Append(ClauseEnd & "LEFT OUTER JOIN tblUserRefList ON tblAufnahmeDetails.ID_Referenz = tblUserRefList.ID_URef ")
        ' Joining on GUID_Group attaches every record of a recording group to that group's detail
        ' rows, so one detail row appears once per record and can be selected by GUID_Daten.
        SQL.Append(ClauseEnd & "LEFT OUTER JOIN tblDaten ON tblAufnahmeDetails.GUID_Aufnahme = tblDaten.GUID_Group ")


        If _WhereClause <> "" Then
            ' Rows are limited by group, taking every group that contains at least one matching
            ' record.
            SQL.Append(" WHERE tblAufnahmeDetails.GUID_Aufnahme In (SELECT tblDaten.GUID_Group FROM tblDaten WHERE (" & _WhereClause & "))")
        Else
            SQL.Append(" WHERE tblAufnahmeDetails.GUID_Aufnahme In (SELECT tblDaten.GUID_Group FROM tblDaten)")
        End If

        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
        End Select

        _Dataset_Aufnahmedetails = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False,
                                                        Application.Database.OLEDBTransaction, True, 0)
    End Sub

    ''' <summary>
    ''' Fills both the reference dictionary and the details DataSet that the two Value_Detail_Text
    ''' overloads read.
    ''' </summary>
    Private Sub FillDataset_Details()

        Dim SQL As New System.Text.StringBuilder

        ' Cleared first so that Add does not meet keys from an earlier fill.
        _UserRefList_Details.Clear()

        Dim _DS_Refs = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_URef AS ID_URef, ID_UF AS ID_UF, ItemValue AS ItemValue FROM tblUserRefList",
                                                             Application.Database.CommandTimeOut, False,
                                                             Application.Database.OLEDBTransaction, True, 0)

        If _DS_Refs IsNot Nothing Then
            For Each DSR_REF As DataRow In _DS_Refs.Tables(0).Rows
                ' Key format matches the lookup in Value_Detail_Text, e.g. field 7 with list entry
                ' 42 gives "7-42".
                _UserRefList_Details.Add(DSR_REF("ID_UF") & "-" & DSR_REF("ID_URef"), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_REF("ItemValue"), "").ToString)
            Next
            _DS_Refs.Dispose()
        End If

        ' ID_DT carries the field's data type; Value_Detail_Text only translates values whose type
        ' is 11.
        SQL.Append("SELECT tblDetails.GUID_Daten AS GUID_Daten,tblDetails.ID_UF AS ID_UF,tblDetails.UserItem AS UserItem,tblUserFields.UserField AS UserField,tblUserFields.ID_DT AS ID_DT,tblDetails.Wert AS Wert FROM tblDetails ")
        SQL.Append("LEFT OUTER JOIN tblUserFields ON tblDetails.ID_UF = tblUserFields.ID_UF")

        If _WhereClause <> "" Then
            SQL.Append(" WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE (" & _WhereClause & "))")
        Else
            SQL.Append(" WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten)")
        End If
        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")

        End Select

        _Dataset_Details = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False,
                                                        Application.Database.OLEDBTransaction, True, 0)
    End Sub


    ''' <summary>
    ''' Two joins need only one level of parentheses for Access, "(" before the first table and ")"
    ''' before the second join.
    ''' </summary>
    Private Sub FillDataset_OrtsDetails()

        Dim SQL As New System.Text.StringBuilder
        Dim ClauseStart As String = ""
        Dim ClauseEnd As String = ""

        Select Case Application.Database.DBMS
            ' SQL Server needs no parentheses, so this branch leaves both strings empty.
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                ClauseStart = "(" : ClauseEnd = ")"

        End Select

        SQL.Append("SELECT tblGeometrieDetails.GUID_Ort AS GUID_Ort, tblGeometrieDetails.Wert AS Wert, tblGeometrieZusatzinfo.Kategorie AS Kategorie, ")
        SQL.Append("tblGeometrieZusatzinfo.Kriterium AS Kriterium, tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info, tblGeometrieZusatzinfo.ID_Zusatzinfo AS ID_Zusatzinfo, ")
        SQL.Append("tblGeometrieReferenzen.Referenz AS Referenz, tblGeometrieReferenzen.Wert As Wert_Referenz ")
        SQL.Append("FROM " & ClauseStart & "tblGeometrieDetails ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo = tblGeometrieZusatzinfo.ID_Zusatzinfo ")
        SQL.Append(ClauseEnd & "LEFT OUTER JOIN tblGeometrieReferenzen On tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz")

        If _WhereClause <> "" Then
            ' Many records can share a place, so DISTINCT collapses the place ids before the IN
            ' test.
            SQL.Append(" WHERE tblGeometrieDetails.GUID_Ort IN (Select DISTINCT GUID_Ort FROM tblDaten WHERE (" & _WhereClause & "))")
        Else
            SQL.Append(" WHERE tblGeometrieDetails.GUID_Ort IN (Select DISTINCT GUID_Ort FROM tblDaten)")

        End If

        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")

        End Select

        _Dataset_Ortsdetails = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False,
                                                        Application.Database.OLEDBTransaction, True, 0)

    End Sub

    ''' <summary>
    ''' Loads species details for the species of the selected records, limited to the current
    ''' Bundesland and the value set stored under 20016.
    ''' </summary>
    Private Sub FillDataset_ArtenDetails()

        Dim SQL As New System.Text.StringBuilder
        Dim ClauseStart As String = ""
        Dim ClauseEnd As String = ""

        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                ClauseStart = "(" : ClauseEnd = ")"

        End Select
        SQL.Append("Select tblArtendetails.ID_Art As ID_Art,tblArtendetails.ID_Bundesland As ID_Bundesland,tblArtenDetailTyp.ArtenDetailTyp As ArtenDetailTyp,")
        SQL.Append("tblArtendetails.Wert_Bit As Wert_Bit,tblArtendetails.Wert_Long As Wert_Long,tblArtenDetails.Wert_Memo As Wert_Memo,")
        SQL.Append("tblArtenDetails.Wert_String As Wert_String,tblArtenDetailReferenz.Referenz As Referenz,tblArtenDetailTyp.ID_ValueTyp As ID_ValueTyp ")

        SQL.Append("FROM " & ClauseStart & "tblArtendetails ")
        ' For link-type details Wert_Long holds the id of a tblArtenDetailReferenz row, whose
        ' Referenz text becomes the value.
        SQL.Append("LEFT OUTER JOIN tblArtenDetailReferenz On tblArtenDetails.Wert_Long  = tblArtenDetailReferenz.ID_ArtenDetailReferenz ")
        ' The detail type row supplies the name that Value_ArtenDetail matches on and the
        ' ID_ValueTyp that chooses the value column.
        SQL.Append(ClauseEnd & "LEFT OUTER JOIN tblArtenDetailTyp On tblArtenDetails.ID_Referenz = tblArtenDetailTyp.ID_Referenz ")

        If _WhereClause <> "" Then
            ' The Bundesland is inserted as a number, e.g. a Bundesland converting to 5 gives
            ' "ID_Bundesland In (5,20016)", so only that state's rows and the 20016 rows are
            ' loaded.
            SQL.Append(" WHERE tblArtendetails.ID_Art In (Select DISTINCT ID_Art FROM tblDaten WHERE (" & _WhereClause & ")) And ID_Bundesland In (" & CInt(Application.System.Bundesland) & ",20016)")
        Else
            SQL.Append(" WHERE tblArtendetails.ID_Art In (Select DISTINCT ID_Art FROM tblDaten) And ID_Bundesland In (" & CInt(Application.System.Bundesland) & ",20016)")
        End If

        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")

        End Select
        _Dataset_Artendetails = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False,
                                                         Application.Database.OLEDBTransaction, True, 0)

    End Sub

    ''' <summary>
    ''' Returns every monitoring value of one record for one parameter, joined with ", ", or an
    ''' empty string when there is none.
    ''' </summary>
    Public Function Value_Monitoringdaten(ByVal GUID_Daten As String, ByVal ID_Parameter As Integer) As String

        Dim DSR_Monitoring() As DataRow
        Dim ReferenzValue As String
        Dim SB As New System.Text.StringBuilder


        ' A fill that yields Nothing leaves the cache empty, so the next call tries the query
        ' again.
        If _Dataset_Monitoring Is Nothing Then Call FillDataset_Monitoring()

        If _Dataset_Monitoring Is Nothing Then
            Return ""
        Else
            ' Brings the GUID into the text form the DataTable holds for this DBMS, so the quoted
            ' comparison in the filter can match.
            GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(GUID_Daten, Application.Database.DBMS)
            DSR_Monitoring = _Dataset_Monitoring.Tables(0).Select("ID_Parameter=" & ID_Parameter & " AND GUID_Daten='" & GUID_Daten & "'")

            For Each _DRowMonitoring As DataRow In DSR_Monitoring
                ReferenzValue = ""
                ' The parameter's data type chooses the source of the value; a missing type
                ' becomes 0 and, like any unlisted type, leaves the value empty but still takes a
                ' place in the list.
                Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DRowMonitoring("ID_Datentyp"), 0)

                Case 1, 2, 6, 7 ' LOV/Checkbox/Behandlungsereignis/Label

                    ' A null ID_Referenz becomes 0, e.g. parameter 12 then looks up "12-0"; a key
                    ' not found leaves the value empty.
                    Dim ID_LookupKey = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DRowMonitoring("ID_Parameter"), "") & "-" & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DRowMonitoring("ID_Referenz"), 0).ToString
                    If _MonitoringReferenz.ContainsKey(ID_LookupKey) Then ReferenzValue = _MonitoringReferenz(ID_LookupKey)

                Case 3 ' Text
                    ReferenzValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DRowMonitoring("Wert"), "")

                Case 4 ' Zahl
                    ReferenzValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DRowMonitoring("Wert_Long"), "0")

                ' Date types return the stored ID_Referenz as it is, without any lookup.
                Case 5, 8 ' Datum
                    ReferenzValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DRowMonitoring("ID_Referenz"), "")
                End Select
                ' The separator goes only between items, e.g. two text rows "A" and "B" give "A,
                ' B".
                If SB.Length > 0 Then SB.Append(", ")
                SB.Append(ReferenzValue)
            Next
            Return SB.ToString
        End If

    End Function

    ''' <summary>
    ''' Only the first matching row is used when several share the record and info id.
    ''' </summary>
    Public Function Value_AufnahmeDetail(ByVal GUID_Daten As String, ByVal ID_Zusatzinfo As Integer) As String

        Dim DSR_Aufnahme() As DataRow
        Dim ReturnValue As String = ""


        If _Dataset_Aufnahmedetails Is Nothing Then Call FillDataset_AufnahmeDetails()

        If _Dataset_Aufnahmedetails Is Nothing Then
            Return ""
        Else
            GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(GUID_Daten, Application.Database.DBMS)
            DSR_Aufnahme = _Dataset_Aufnahmedetails.Tables(0).Select("ID_Zusatzinfo=" & ID_Zusatzinfo & " AND GUID_Daten='" & GUID_Daten & "'")
            If DSR_Aufnahme.Length > 0 Then
                ' The list text from the reference table wins; the raw Wert is used only when that
                ' text is null or blank.
                ReturnValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_Aufnahme(0)("Wert_Referenz"), "").ToString.Trim
                If ReturnValue.Trim = "" Then ReturnValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_Aufnahme(0)("Wert"), "").ToString.Trim
            End If
            Return ReturnValue
        End If

    End Function

    ''' <summary>
    ''' Returns the first matching count as text, or an empty string when there is no row or the
    ''' count is null.
    ''' </summary>
    Public Function Value_Anzahl(ByVal GUID_Daten As String, ByVal ID_AnzahlTyp As Integer) As String
        Dim DSR_Anzahl() As DataRow

        If _Dataset_Anzahlen Is Nothing Then Call FillDataset_Anzahlen()

        If _Dataset_Anzahlen Is Nothing Then
            Return ""
        Else
            GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(GUID_Daten, Application.Database.DBMS)
            DSR_Anzahl = _Dataset_Anzahlen.Tables(0).Select("ID_AnzahlTyp=" & ID_AnzahlTyp & " AND GUID_Daten='" & GUID_Daten & "'")
            If DSR_Anzahl.Count = 0 Then
                Return ""
            Else
                Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_Anzahl(0)("Anzahl"), "")
            End If
        End If

    End Function

    ''' <summary>
    ''' Looks a detail up by its UserItem name; a purely numeric name is treated as a field id and
    ''' handed to the Integer overload.
    ''' </summary>
    Public Function Value_Detail_Text(ByVal GUID_Daten As String, ByVal FieldName As String) As String

        Dim DSR_UserField() As DataRow
        Dim ReturnValue As String = ""

        If _Dataset_Details Is Nothing Then Call FillDataset_Details()

        If _Dataset_Details Is Nothing Then
            Return ""
        Else
            GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(GUID_Daten, Application.Database.DBMS)
            FieldName = FieldName.Trim

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(FieldName) Then
                ' E.g. " 15 " is trimmed to "15" and looked up as ID_UF 15.
                Return Value_Detail_Text(GUID_Daten, CInt(FieldName))
            Else

                ' The name is matched against UserItem with an exact, quoted comparison.
                DSR_UserField = _Dataset_Details.Tables(0).Select("UserItem='" & FieldName & "' AND GUID_Daten='" & GUID_Daten & "'")
                If DSR_UserField.Length > 0 Then
                    ReturnValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_UserField(0)("Wert"), "")
                    ' For data type 11 a numeric Wert is a list entry id and is translated through
                    ' the dictionary; if no entry exists the number itself is returned, and any
                    ' other type returns Wert unchanged.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ReturnValue) And NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_UserField(0)("ID_DT"), 0) = 11 Then
                        Dim Key = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_UserField(0)("ID_UF"), "").ToString & "-" & ReturnValue.Trim
                        If _UserRefList_Details.ContainsKey(Key) Then ReturnValue = _UserRefList_Details(Key)
                    End If
                End If

                Return ReturnValue
            End If
        End If

    End Function
    ''' <summary>
    ''' Same lookup as the name overload but matched on the field id, with the same translation for
    ''' type 11.
    ''' </summary>
    Public Function Value_Detail_Text(ByVal GUID_Daten As String, ByVal ID_UF As Integer) As String

        Dim DSR_UserField() As DataRow
        Dim ReturnValue As String = ""

        If _Dataset_Details Is Nothing Then Call FillDataset_Details()

        If _Dataset_Details Is Nothing Then
            Return ""
        Else
            GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(GUID_Daten, Application.Database.DBMS)
            DSR_UserField = _Dataset_Details.Tables(0).Select("ID_UF=" & ID_UF & " AND GUID_Daten='" & GUID_Daten & "'")
            If DSR_UserField.Length > 0 Then
                ReturnValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_UserField(0)("Wert"), "")
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ReturnValue) And NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_UserField(0)("ID_DT"), 0) = 11 Then
                    Dim Key = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_UserField(0)("ID_UF"), "").ToString & "-" & ReturnValue.Trim
                    If _UserRefList_Details.ContainsKey(Key) Then ReturnValue = _UserRefList_Details(Key)
                End If
            End If

            Return ReturnValue
        End If

    End Function

    ''' <summary>
    ''' Returns one place detail for a place GUID, preferring the reference text and falling back to
    ''' the stored Wert.
    ''' </summary>
    Public Function Value_OrtsDetail(ByVal GUID_Ort As String, ByVal ID_Zusatzinfo As Integer) As String

        Dim DSR_OrtsDetail() As DataRow
        Dim ReturnValue As String = ""


        If _Dataset_Ortsdetails Is Nothing Then Call FillDataset_OrtsDetails()

        If _Dataset_Ortsdetails Is Nothing Then
            Return ""
        Else
            GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(GUID_Ort, Application.Database.DBMS)
            DSR_OrtsDetail = _Dataset_Ortsdetails.Tables(0).Select("ID_Zusatzinfo=" & ID_Zusatzinfo & " AND GUID_Ort='" & GUID_Ort & "'")
            If DSR_OrtsDetail.Length > 0 Then
                ' Only the first matching row is read; a blank reference text falls back to the
                ' trimmed Wert.
                ReturnValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_OrtsDetail(0)("Wert_Referenz"), "").ToString.Trim
                If ReturnValue.Trim = "" Then ReturnValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DSR_OrtsDetail(0)("Wert"), "").ToString.Trim
            End If
            Return ReturnValue
        End If

    End Function

    ''' <summary>
    ''' Combines the species rows of the current Bundesland with the 20016 rows, returning the
    ''' Bundesland value when it is non-empty and the 20016 value otherwise.
    ''' </summary>
    Public Function Value_ArtenDetail(ByVal ID_Art As String, ByVal FieldName As String) As String

        Dim DSR_ArtenUserField() As DataRow
        Dim ReturnValue_Local As New System.Text.StringBuilder
        Dim ReturnValue_Global As New System.Text.StringBuilder
        Dim ReturnValue_Intern As String
        Dim ID_ValueTyp As Integer
        Dim ID_Bundesland As Integer

        If _Dataset_Artendetails Is Nothing Then Call FillDataset_ArtenDetails()
        If _Dataset_Artendetails Is Nothing Then Return ""

        ' ID_Art is inserted without quotes, so it has to be numeric text; FieldName is compared
        ' with ArtenDetailTyp.
        DSR_ArtenUserField = _Dataset_Artendetails.Tables(0).Select("ArtenDetailTyp='" & FieldName & "' AND ID_Art=" & ID_Art)

        For Each _dRow_ArtenUserfield In DSR_ArtenUserField
            ID_ValueTyp = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("ID_ValueTyp"), 0)
            ' A row with no Bundesland counts as a 20016 row.
            ID_Bundesland = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("ID_Bundesland"), 20016)
            Select Case ID_ValueTyp
                Case 1 ' Bit
                    ' Types 1 to 4 clear their builder before appending, so within each scope the
                    ' last matching row wins.
                    If ID_Bundesland = 20016 Then
                        ReturnValue_Global.Clear()
                        ' Any stored bit other than 1, including null, renders as "0".
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_Bit"), 0).ToString.Trim = "1" Then
                            ReturnValue_Global.Append("1")
                        Else
                            ReturnValue_Global.Append("0")
                        End If
                    Else
                        ReturnValue_Local.Clear()
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_Bit"), 0).ToString.Trim = "1" Then
                            ReturnValue_Local.Append("1")
                        Else
                            ReturnValue_Local.Append("0")
                        End If
                    End If

                Case 2 ' Integer
                    If ID_Bundesland = 20016 Then
                        ReturnValue_Global.Clear()
                        ' A non-numeric or null Wert_Long leaves the scope empty after its clear.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_Long"), "").ToString.Trim) Then
                            ReturnValue_Global.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_Long"), "").ToString.Trim)
                        End If
                    Else
                        ReturnValue_Local.Clear()
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_Long"), "").ToString.Trim) Then
                            ReturnValue_Local.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_Long"), "").ToString.Trim)
                        End If
                    End If
                Case 3 ' String
                    If ID_Bundesland = 20016 Then
                        ReturnValue_Global.Clear()
                        ReturnValue_Global.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_String"), "").ToString.Trim)
                    Else
                        ReturnValue_Local.Clear()
                        ReturnValue_Local.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_String"), "").ToString.Trim)
                    End If
                Case 4 'Memo
                    If ID_Bundesland = 20016 Then
                        ReturnValue_Global.Clear()
                        ReturnValue_Global.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_Memo"), "").ToString.Trim)
                    Else
                        ReturnValue_Local.Clear()
                        ReturnValue_Local.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Wert_Memo"), "").ToString.Trim)
                    End If
                ' Link rows accumulate instead of replacing, e.g. two 20016 rows with references
                ' "X" and "Y" give "X, Y".
                Case 5 ' Link
                    ReturnValue_Intern = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dRow_ArtenUserfield("Referenz"), "").ToString.Trim
                    If ID_Bundesland = 20016 Then
                        If ReturnValue_Global.Length > 0 Then ReturnValue_Global.Append(", ")
                        ReturnValue_Global.Append(ReturnValue_Intern)
                    Else
                        If ReturnValue_Local.Length > 0 Then ReturnValue_Local.Append(", ")
                        ReturnValue_Local.Append(ReturnValue_Intern)
                    End If
            End Select
        Next

        ' A local value always wins, e.g. 20016 "0" and local "1" return "1"; a local value that
        ' is empty lets the 20016 value through.
        If ReturnValue_Local.Length > 0 Then
            Return ReturnValue_Local.ToString
        ElseIf ReturnValue_Global.Length > 0 Then
            Return ReturnValue_Global.ToString
        Else
            Return ""

        End If

    End Function


End Class
