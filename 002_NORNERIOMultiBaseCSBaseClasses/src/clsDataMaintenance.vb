' Gathers database maintenance work from the current database: Quelle values that begin with a
' Durchgang number while the supplementary Durchgang field is still 0 or missing, pending FFH
' assessment changes written as UPDATE and DELETE statements, and places whose stored bounding
' boxes are invalid. It holds the application, an optional overriding database and lazily created
' bird, bat and coordinate helpers, and passes cancellation requests on to those helpers. Limits,
' exclusion flags and where clauses are plain settings. Each Add method first clears its list and
' then fills it from queries on DataBase.OLEDBConnection inside DataBase.OLEDBTransaction, so an
' application must be assigned before any of them runs.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports System.Text

Imports NetTopologySuite.Geometries
Imports Syncfusion.Pdf
Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Web

Partial Public Class clsDataMaintenance

    ''' <summary>
    ''' NameOf keeps the key in step with the class name, giving "BaseClasses.clsDataMaintenance".
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses." & NameOf(clsDataMaintenance)

    ''' <summary>
    ''' WithEvents lets this class handle the helper's events through Handles clauses. The instance
    ''' is created on first use by BirdBaseFunctions.
    ''' </summary>
    Private WithEvents _BirdBaseFunctions As clsBirdBaseFunctionsUpdateZusatzData
    Private _App As clsApplication
    Private _DataBase As clsApplication_Database
    Private _BatBaseFunctions As clsBatBaseFunctions
    Private _RefSystemCoords As clsRefSystemCoords

    Private _DataSet As DataSet
    Private _DataSetDetail As DataSet

    Private _Result_CheckWMSServices As DataTable

    Public Event LogAction As LogActionEventHandler
    Public Event LogError As LogErrorEventHandler


    Private Property Progress As Components.Forms.frmProgress

    ''' <summary>
    ''' Setting the flag also sets it on each helper that already exists. A helper created later by
    ''' the lazy getters does not receive the current value.
    ''' </summary>
    Public Property CancelRequested As Boolean
        Get
            Return _CancelRequested
        End Get
        Set(value As Boolean)
            _CancelRequested = value

            If (_BatBaseFunctions IsNot Nothing) Then _BatBaseFunctions.CancelRequested = value
            If (_BirdBaseFunctions IsNot Nothing) Then _BirdBaseFunctions.CancelRequested = value
            If (_RefSystemCoords IsNot Nothing) Then _RefSystemCoords.CancelRequested = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing while no application is assigned. Otherwise it builds the helper once and
    ''' reuses it on later calls.
    ''' </summary>
    Private ReadOnly Property RefSystemCoords As clsRefSystemCoords
        Get
            If (_App Is Nothing) Then Return Nothing
            If (_RefSystemCoords Is Nothing) Then _RefSystemCoords = New clsRefSystemCoords(_App)
            Return _RefSystemCoords
        End Get
    End Property
    ''' <summary>
    ''' An explicitly assigned database takes precedence. Assigning Nothing restores the fallback to
    ''' the application's own database.
    ''' </summary>
    Public Property DataBase As clsApplication_Database
        Get
            If (_DataBase Is Nothing) Then
                Return _App.Database
            Else
                Return _DataBase
            End If
        End Get
        Set(value As clsApplication_Database)
            _DataBase = value
        End Set
    End Property

    ''' <summary>
    ''' Like RefSystemCoords, it is created once on first use and returns Nothing while no
    ''' application is set.
    ''' </summary>
    Private ReadOnly Property BirdBaseFunctions As clsBirdBaseFunctionsUpdateZusatzData
        Get
            If (_App Is Nothing) Then Return Nothing
            If (_BirdBaseFunctions Is Nothing) Then _BirdBaseFunctions = New clsBirdBaseFunctionsUpdateZusatzData(_App)
            Return _BirdBaseFunctions
        End Get
    End Property
    Private ReadOnly Property BatBaseFunctions As clsBatBaseFunctions
        Get
            If (_App Is Nothing) Then Return Nothing
            If (_BatBaseFunctions Is Nothing) Then _BatBaseFunctions = New clsBatBaseFunctions(_App)
            Return _BatBaseFunctions
        End Get
    End Property

    Public Property MaxItems_BirdBase_Korrekturinformationen As Integer
        Get
            Return _MaxItems_BirdBase_Korrekturinformationen
        End Get
        Set(value As Integer)
            _MaxItems_BirdBase_Korrekturinformationen = value
        End Set
    End Property
    Public Property MaxItems_BatBase_Korrekturinformationen As Integer
        Get
            Return _MaxItems_BatBase_Korrekturinformationen
        End Get
        Set(value As Integer)
            _MaxItems_BatBase_Korrekturinformationen = value
        End Set
    End Property
    Public Property MaxItems_BirdBase_Druckstatus As Integer
        Get
            Return _MaxItems_BirdBase_Druckstatus
        End Get
        Set(value As Integer)
            _MaxItems_BirdBase_Druckstatus = value
        End Set
    End Property

    Public Property MaxItems_UpdateMTBRaster As Integer
        Get
            Return _MaxItems_UpdateMTBRaster
        End Get
        Set(value As Integer)
            _MaxItems_UpdateMTBRaster = value
        End Set
    End Property
    Public Property MaxItems_UpdateLAEARaster As Integer
        Get
            Return _MaxItems_UpdateLAEARaster
        End Get
        Set(value As Integer)
            _MaxItems_UpdateLAEARaster = value
        End Set
    End Property


    Public Property MaxItems_BirdBase As Integer
        Get
            Return _MaxItems_BirdBase
        End Get
        Set(value As Integer)
            _MaxItems_BirdBase = value
        End Set
    End Property

    Public Property Exclude_BirdBase_Druckstatus As Boolean
        Get
            Return _Exclude_BirdBase_Druckstatus
        End Get
        Set(value As Boolean)
            _Exclude_BirdBase_Druckstatus = value
        End Set
    End Property
    Public Property Exclude_BatBase_Korrekturinformationen As Boolean
        Get
            Return _Exclude_BatBase_Korrekturinformationen
        End Get
        Set(value As Boolean)
            _Exclude_BatBase_Korrekturinformationen = value
        End Set
    End Property
    Public Property Exclude_BirdBase_Korrekturinformationen As Boolean
        Get
            Return _Exclude_BirdBase_Korrekturinformationen
        End Get
        Set(value As Boolean)
            _Exclude_BirdBase_Korrekturinformationen = value
        End Set
    End Property

    Public Property Exclude_BirdBase As Boolean
        Get
            Return _Exclude_BirdBase
        End Get
        Set(value As Boolean)
            _Exclude_BirdBase = value
        End Set
    End Property

    Public Property Exclude_ReduceTransactionProtokoll As Boolean
        Get
            Return _Exclude_ReduceTransactionProtokoll
        End Get
        Set(value As Boolean)
            _Exclude_ReduceTransactionProtokoll = value
        End Set
    End Property
    Public Property Exclude_RefreshIndizes As Boolean
        Get
            Return _Exclude_RefreshIndizes
        End Get
        Set(value As Boolean)
            _Exclude_RefreshIndizes = value
        End Set
    End Property
    Public Property Exclude_BatBase As Boolean
        Get
            Return _Exclude_BatBase
        End Get
        Set(value As Boolean)
            _Exclude_BatBase = value
        End Set
    End Property

    Public Property WhereClause_BatBase As String
        Get
            Return _WhereClause_BatBase
        End Get
        Set(value As String)
            _WhereClause_BatBase = value
        End Set
    End Property
    Public Property WhereClause_BirdBase As String
        Get
            Return _WhereClause_BirdBase
        End Get
        Set(value As String)
            _WhereClause_BirdBase = value
        End Set
    End Property

    Public Property IsDoAllWorkItems As Boolean
        Get
            Return _IsDoAllWorkItems
        End Get
        Set(value As Boolean)
            _IsDoAllWorkItems = value
        End Set
    End Property

    Public Property IsShowProgress As Boolean
        Get
            Return _IsShowProgress
        End Get
        Set(value As Boolean)
            _IsShowProgress = value
        End Set
    End Property
    Public Property IsShowResult As Boolean
        Get
            Return _IsShowResult
        End Get
        Set(value As Boolean)
            _IsShowResult = value
        End Set
    End Property

    ''' <summary>
    ''' The setter calls ClearWorkItems on every assignment, including when the same application is
    ''' assigned again.
    ''' </summary>
    Private Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ClearWorkItems()
        End Set
    End Property

    ''' <summary>
    ''' The null-conditional Dispose calls and the reset to Nothing let this run repeatedly, or
    ''' before any dataset was loaded, without error.
    ''' </summary>
    Private Sub CloseDataset()
        _DataSet?.Dispose()
        _DataSet = Nothing
        _DataSetDetail?.Dispose()
        _DataSetDetail = Nothing
    End Sub
    Public Sub Dispose()
        CloseDataset()
    End Sub


    ''' <summary>
    ''' Each run rebuilds the distinct list of Quelle texts that start with a number followed by a
    ''' Durchgang marker and whose tblDatenZusatz.Durchgang is 0 or has no row. The left join with
    ''' ISNULL, COALESCE or NVL makes a missing supplementary row count as 0.
    ''' </summary>
    Private Sub AddQuelleDurchgaenge()
        Dim mySQL As New StringBuilder
        Dim ds As DataSet
        Dim strSQL As String = ""

        _QuelleDurchgaenge.Clear()

        ' For any DBMS other than SQL Server, PostgreSQL or Oracle, the method returns with the
        ' list left empty.
        Select Case _App.NetObjects.Access.DBMS(DataBase.OLEDBConnection)
            Case Enums.eDBMS.eSQLServer
                mySQL.Append("SELECT DISTINCT(d.Quelle) AS Quelle FROM tblDaten AS d ")
                mySQL.Append("LEFT OUTER JOIN tblDatenZusatz AS dz ON d.GUID_Daten = dz.GUID_Daten ")
                ' NULLIF turns a missing marker position of 0 into NULL, so LEFT gets a NULL
                ' length and yields NULL instead of failing. TRY_CAST of text that is not a number
                ' also yields NULL, and the <> 0 test then drops the row. Example: for "12. DG
                ' Mai", CHARINDEX('. DG') is 3, LEFT takes "12", and 12 <> 0 keeps the row.
                mySQL.Append("WHERE TRY_CAST(LEFT(d.Quelle, NULLIF(CHARINDEX('<DURCHGANG>', d.Quelle), 0) - 1) AS INT) <> 0 AND ISNULL(dz.Durchgang,0) = 0 AND d.Quelle LIKE '<DURCHGANGSQL>%'")

            Case Enums.eDBMS.ePostGreSQL
                mySQL.Append("SELECT DISTINCT(d.Quelle) AS Quelle FROM tblDaten AS d ")
                mySQL.Append("LEFT OUTER JOIN tblDatenZusatz AS dz ON d.GUID_Daten = dz.GUID_Daten ")
                ' In the pattern, \< becomes \. after substitution, so the period must appear
                ' literally after one or more leading digits.
                mySQL.Append("WHERE d.Quelle ~ '^[0-9]+\<DURCHGANG>' AND COALESCE(dz.Durchgang, 0) = 0 AND d.Quelle LIKE '<DURCHGANGSQL>%'")

            Case Enums.eDBMS.eOracle
                mySQL.Append("SELECT DISTINCT d.Quelle AS Quelle FROM tblDaten d ")
                mySQL.Append("LEFT OUTER JOIN tblDatenZusatz dz ON d.GUID_Daten = dz.GUID_Daten ")
                mySQL.Append("WHERE REGEXP_LIKE(d.Quelle, '^[0-9]+\<DURCHGANG>') AND NVL(dz.Durchgang, 0) = 0 AND d.Quelle LIKE '<DURCHGANGSQL>%'")

            Case Else
                Exit Sub
        End Select

        ' The eight passes combine four marker spellings, ". Durchgang", ". DG", ".Durchgang" and
        ' ".DG", with a LIKE prefix of one or two underscore wildcards. This matches one- or
        ' two-digit numbers: "3. DG" matches pass 1 and "12. DG" matches pass 3. The LIKE filter
        ' keeps each query narrow, and the number test in the WHERE clause confirms that the
        ' prefix is numeric.
        For x As Integer = 0 To 7
            Select Case x
                Case 0
                    strSQL = mySQL.ToString.Replace("<DURCHGANG>", ". Durchgang").Replace("<DURCHGANGSQL>", "_. Durchgang")
                Case 1
                    strSQL = mySQL.ToString.Replace("<DURCHGANG>", ". DG").Replace("<DURCHGANGSQL>", "_. DG")
                Case 2
                    strSQL = mySQL.ToString.Replace("<DURCHGANG>", ". Durchgang").Replace("<DURCHGANGSQL>", "__. Durchgang")
                Case 3
                    strSQL = mySQL.ToString.Replace("<DURCHGANG>", ". DG").Replace("<DURCHGANGSQL>", "__. DG")
                Case 4
                    strSQL = mySQL.ToString.Replace("<DURCHGANG>", ".Durchgang").Replace("<DURCHGANGSQL>", "_.Durchgang")
                Case 5
                    strSQL = mySQL.ToString.Replace("<DURCHGANG>", ".DG").Replace("<DURCHGANGSQL>", "_.DG")
                Case 6
                    strSQL = mySQL.ToString.Replace("<DURCHGANG>", ".Durchgang").Replace("<DURCHGANGSQL>", "__.Durchgang")
                Case 7
                    strSQL = mySQL.ToString.Replace("<DURCHGANG>", ".DG").Replace("<DURCHGANGSQL>", "__.DG")
            End Select

            ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, False, 0)
            If (ds IsNot Nothing) Then
                For Each R As DataRow In ds.Tables(0).Rows
                    ' A Quelle found in an earlier pass is skipped, so the list holds each text
                    ' only once.
                    If (_QuelleDurchgaenge.Contains(NZ(R("Quelle"), "")) = True) Then Continue For

                    _QuelleDurchgaenge.Add(NZ(R("Quelle"), ""))
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only collects statement strings in _FFHSQLs and runs none of them. Rows with ID_KBS = -2 are
    ''' paired with a row for the same ID_Art, GUID_Ort, Jahr and Flag_Zeitraum that has ID_KBS =
    ''' -1.
    ''' </summary>
    Private Sub AddFFHSQLs()
        Dim mySQL As New StringBuilder
        Dim ds As DataSet
        Dim strSQL As String = ""

        _FFHSQLs.Clear()

        Select Case _App.NetObjects.Access.DBMS(DataBase.OLEDBConnection)
            ' SQL Server Compact leaves the list empty. Every other DBMS, including those with
            ' empty branches, continues to the shared query.
            Case Enums.eDBMS.eSQLServerCompact
                Exit Sub

            Case Enums.eDBMS.ePostGreSQL
            Case Enums.eDBMS.eOracle
        End Select

        mySQL.Append("SELECT tblFFHBewertung.*, tblFFHBewertungNew.GUID_Bewertung AS GUID_Bewertung_New, tblFFHBewertungNew.Bewertung_Gutachterlich AS Bewertung_Gutachterlich_New  FROM tblFFHBewertung ")
        mySQL.Append("LEFT OUTER JOIN tblFFHBewertung tblFFHBewertungNew ")
        mySQL.Append("ON tblFFHBewertung.ID_Art = tblFFHBewertungNew.ID_Art AND tblFFHBewertung.GUID_Ort = tblFFHBewertungNew.GUID_Ort AND tblFFHBewertung.Jahr = tblFFHBewertungNew.Jahr AND tblFFHBewertung.Flag_Zeitraum = tblFFHBewertungNew.Flag_Zeitraum AND ")
        mySQL.Append("tblFFHBewertungNew.ID_KBS = -1 ")
        mySQL.Append("WHERE tblFFHBewertung.ID_KBS = -2")


        ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, mySQL.ToString, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, False, 0)
        If (ds Is Nothing) Then Exit Sub

        For Each R As DataRow In ds.Tables(0).Rows
            strSQL = ""
            ' The reason text is the trimmed Gutachterlich_Begruendung, or the trimmed Wert when
            ' that is blank. It is cut to 4000 characters, so a 5000-character text keeps only its
            ' first 4000.
            strSQL = NZ(R("Gutachterlich_Begruendung"), "").ToString.Trim
            If (strSQL = "") Then strSQL = NZ(R("Wert"), "").ToString.Trim
            If (strSQL.Length > 4000) Then strSQL = strSQL.Substring(0, 4000)

            ' A missing join partner gives DBNull for GUID_Bewertung_New, which NZ turns into an
            ' empty string. In that case the -2 row itself becomes the -1 row: its Bewertung moves
            ' to Bewertung_Gutachterlich and Bewertung is set to NULL.
            If (GUID_Empty(NZ(R("GUID_Bewertung_New"), "").ToString) = True) Then
                _FFHSQLs.Add("UPDATE tblFFHBewertung SET ID_KBS=-1" & _
                             ", Bewertung_Gutachterlich=" & NZ(R("Bewertung"), 0) & _
                             ", Bewertung=NULL" & _
                             ", Gutachterlich_Begruendung=" & FormatValue(strSQL, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False) & _
                             ", Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection, True) & _
                             " WHERE GUID_Bewertung=" & FormatGUID(NZ(R("GUID_Bewertung").ToString, ""), DataBase.OLEDBConnection))
            Else
                ' When a -1 row already exists, it receives the Bewertung and reason of the -2
                ' row.
                _FFHSQLs.Add("UPDATE tblFFHBewertung SET " & _
                             "Bewertung_Gutachterlich=" & NZ(R("Bewertung"), 0) & _
                             ", Gutachterlich_Begruendung=" & FormatValue(strSQL, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False) & _
                             ", Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection, True) & _
                             " WHERE GUID_Bewertung=" & FormatGUID(NZ(R("GUID_Bewertung_New").ToString, ""), DataBase.OLEDBConnection))

                ' The DELETE for the -2 row is added after the matching UPDATE, so running the
                ' list in order copies the values before the source row is removed.
                _FFHSQLs.Add("DELETE FROM tblFFHBewertung WHERE GUID_Bewertung=" & FormatGUID(NZ(R("GUID_Bewertung").ToString, ""), DataBase.OLEDBConnection))
            End If


        Next
    End Sub


    ''' <summary>
    ''' Collects the standardized GUID_Ort of non-deleted geometries whose bounding boxes cannot be
    ''' right. Three queries find boxes outside longitude -180..180 or latitude -90..90, boxes with
    ''' any NULL bound, and boxes with all four bounds at 0. An xMinBBox of 3500000, for example,
    ''' fails the first test.
    ''' </summary>
    Private Sub AddOrteBBox()
        Dim ds As DataSet
        Dim g As NetTopologySuite.Geometries.Geometry
        Dim objWKB As Object

        _OrteBBox.Clear()

        ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort, WKB AS WKB FROM tblGeometrie WHERE Flag_Deleted=0 AND (xMinBBox < -180 OR xMinBBox > 180 OR xMaxBBox < -180 OR xMaxBBox > 180 OR yMinBBox < -90 OR yMinBBox > 90 OR yMaxBBox < -90 OR yMaxBBox > 90)", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, False, 0)
        If (ds IsNot Nothing) Then
            For Each R As DataRow In ds.Tables(0).Rows
                ' A place found by an earlier query or row is skipped, so each place appears once
                ' across all three queries.
                If (_OrteBBox.Contains(FormatGUID_Std(NZ(R("GUID_Ort"), "").ToString)) = True) Then Continue For

                objWKB = R("WKB")
                ' The first query does not exclude NULL WKB in SQL, so this check is what stops
                ' BinaryToGeometry from receiving DBNull.
                If (objWKB Is DBNull.Value) Then Continue For
                g = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(objWKB)
                ' A geometry at exactly POINT (0 0) is left out of the list because an all-zero
                ' box is consistent with it. The comparison uses the upper-cased well-known text.
                If (g.AsText.Trim.ToUpper = "POINT (0 0)".ToUpper) Then Continue For
                _OrteBBox.Add(FormatGUID_Std(NZ(R("GUID_Ort"), "").ToString))
            Next
        End If

        ' Rows missing any bound are taken only when a WKB exists to compute a box from.
        ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort, WKB AS WKB FROM tblGeometrie WHERE Flag_Deleted=0 AND (xMinBBox IS NULL OR yMinBBox IS NULL OR xMaxBBox IS NULL OR yMaxBBox IS NULL) AND NOT WKB IS NULL", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, False, 0)
        If (ds IsNot Nothing) Then
            For Each R As DataRow In ds.Tables(0).Rows
                If (_OrteBBox.Contains(FormatGUID_Std(NZ(R("GUID_Ort"), "").ToString)) = True) Then Continue For

                objWKB = R("WKB")
                If (objWKB Is DBNull.Value) Then Continue For
                g = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(objWKB)
                If (g.AsText.Trim.ToUpper = "POINT (0 0)".ToUpper) Then Continue For
                _OrteBBox.Add(FormatGUID_Std(NZ(R("GUID_Ort"), "").ToString))
            Next
        End If

        ' An all-zero box is suspect unless the geometry itself is the origin point, which the
        ' check inside the loop filters out.
        ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort, WKB AS WKB FROM tblGeometrie WHERE Flag_Deleted=0 AND (xMinBBox=0 AND yMinBBox=0 AND xMaxBBox=0 AND yMaxBBox=0) AND NOT WKB IS NULL", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, False, 0)
        If (ds IsNot Nothing) Then
            For Each R As DataRow In ds.Tables(0).Rows
                If (_OrteBBox.Contains(FormatGUID_Std(NZ(R("GUID_Ort"), "").ToString)) = True) Then Continue For

                objWKB = R("WKB")
                If (objWKB Is DBNull.Value) Then Continue For
                g = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(objWKB)
                If (g.AsText.Trim.ToUpper = "POINT (0 0)".ToUpper) Then Continue For
                _OrteBBox.Add(FormatGUID_Std(NZ(R("GUID_Ort"), "").ToString))
            Next
        End If

    End Sub
End Class
