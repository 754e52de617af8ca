' Runs one of ten timed database or calculation benchmarks five times and compares the average run
' time with a fixed baseline. The constructor fixes the test. DoBenchmarkTest then loops over
' passes 1 to 5 and hands each pass to a private per-test method. That method updates the progress
' form, pauses, prepares its input, and wraps the measured work between SetStartTime and
' SetEndTime for that pass number. These two helpers fill the ten Time_n_Start/Ende properties,
' from which Time_AVG and then Time_Reference_Percent are derived.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsBenchmarkTest

    ''' <summary>
    ''' The members are matched by Select Case in Time_Reference, Caption and DoBenchmarkTest. A new
    ''' member needs a case in all three, or it gets a reference of 0, an empty caption, and a False
    ''' result on the first pass.
    ''' </summary>
    Enum eBenchmarkTest
        ConnectDatabase = 1
        GetDataset_Arten = 2
        GetDataset_ArtenDetails = 3
        GetDatasets_ShapeExport = 4
        GetObjects_Daten = 5
        GetObjects_Geometry = 6
        Calculate_Koords = 7
        Calculate_Geometry = 8
        GetCount_Arten = 9
        GetCount_ArtenDetails = 10
    End Enum

#Region "Properties"

    Public Property Application As clsApplication
    ''' <summary>
    ''' Defaults to ConnectDatabase, but the constructor always overwrites it.
    ''' </summary>
    Public Property BenchmarkTest As eBenchmarkTest = eBenchmarkTest.ConnectDatabase

    ''' <summary>
    ''' Each Start/Ende pair holds DateTime.Now.Ticks (100-nanosecond units) for the pass with the
    ''' same number. A pair stays 0 until its pass reaches SetStartTime and SetEndTime, and a later
    ''' DoBenchmarkTest call overwrites it.
    ''' </summary>
    Public Property Time_1_Start As Long = 0
    Public Property Time_2_Start As Long = 0
    Public Property Time_3_Start As Long = 0
    Public Property Time_4_Start As Long = 0
    Public Property Time_5_Start As Long = 0
    Public Property Time_1_Ende As Long = 0
    Public Property Time_2_Ende As Long = 0
    Public Property Time_3_Ende As Long = 0
    Public Property Time_4_Ende As Long = 0
    Public Property Time_5_Ende As Long = 0

    ''' <summary>
    ''' Sums the five end-minus-start durations and divides by five, whether or not every pass
    ''' completed. For example, durations of 100, 200, 300, 400 and 502 ticks sum to 1502.
    ''' </summary>
    Public ReadOnly Property Time_AVG As Long
        Get
            Dim l_AVG As Long = 0

            l_AVG += (Time_1_Ende - Time_1_Start)
            l_AVG += (Time_2_Ende - Time_2_Start)
            l_AVG += (Time_3_Ende - Time_3_Start)
            l_AVG += (Time_4_Ende - Time_4_Start)
            l_AVG += (Time_5_Ende - Time_5_Start)

            ' The / operator yields a Double, and CLng rounds half to even. For example, 1502 / 5
            ' = 300.4 becomes 300.
            Return CLng(l_AVG / 5)
        End Get
    End Property

    ''' <summary>
    ''' Average as a percentage of the baseline. For ConnectDatabase (baseline 10414), an average of
    ''' 20828 ticks gives 100 * 20828 / 10414 = 200, so values above 100 mean slower than the
    ''' baseline.
    ''' </summary>
    Public ReadOnly Property Time_Reference_Percent As Integer
        Get
            ' Time_Reference is 0 only for a value outside the enum. Returning 100 avoids a
            ' division by zero.
            If Time_Reference = 0 Then Return 100
            Return CInt((100 * Time_AVG) / Time_Reference)
        End Get
    End Property

    ''' <summary>
    ''' Fixed per-test baseline in ticks, compared against Time_AVG by Time_Reference_Percent.
    ''' </summary>
    Public ReadOnly Property Time_Reference As Long
        Get
            Select Case BenchmarkTest
                Case eBenchmarkTest.ConnectDatabase
                    Return 10414 'TICKS
                Case eBenchmarkTest.GetDataset_Arten
                    Return 22406318 'TICKS
                Case eBenchmarkTest.GetDataset_ArtenDetails
                    Return 4036453 'TICKS
                Case eBenchmarkTest.GetCount_Arten
                    Return 3237649 'TICKS
                Case eBenchmarkTest.GetCount_ArtenDetails
                    Return 1328790 'TICKS
                Case eBenchmarkTest.Calculate_Geometry
                    Return 238892 'TICKS
                Case eBenchmarkTest.Calculate_Koords
                    Return 24590779 'TICKS
                Case eBenchmarkTest.GetDatasets_ShapeExport
                    Return 9702765 'TICKS
                Case eBenchmarkTest.GetObjects_Daten
                    Return 15567765 'TICKS
                Case eBenchmarkTest.GetObjects_Geometry
                    Return 16457809 'TICKS

                Case Else
                    Return 0

            End Select
        End Get
    End Property

    ''' <summary>
    ''' German progress text shown on the progress form at the start of every pass.
    ''' </summary>
    Public ReadOnly Property Caption As String
        Get
            Select Case BenchmarkTest
                Case eBenchmarkTest.ConnectDatabase
                    Return "Herstellen einer Datenbankverbindung"
                Case eBenchmarkTest.GetDataset_Arten
                    Return "Abrufen einer Datentabelle: tblArten"
                Case eBenchmarkTest.GetDataset_ArtenDetails
                    Return "Abrufen einer Datentabelle: tblArtenDetails"
                Case eBenchmarkTest.Calculate_Koords
                    Return "Berechnen von Koordinaten: tblDaten"
                Case eBenchmarkTest.Calculate_Geometry
                    Return "Berechnen von Koordinaten: tblGeometrie"
                Case eBenchmarkTest.GetCount_Arten
                    Return "Zählen von Datensätzen: tblArten"
                Case eBenchmarkTest.GetCount_ArtenDetails
                    Return "Zählen von Datensätzen: tblArtenDetails"
                Case eBenchmarkTest.GetDatasets_ShapeExport
                    Return "Abrufen eines Datasets für Shape-Export"
                Case eBenchmarkTest.GetObjects_Daten
                    Return "Abrufen von Objekten: Beobachtung"
                Case eBenchmarkTest.GetObjects_Geometry
                    Return "Abrufen von Objekten: Orte und Gebiete"
                Case Else
                    Return ""

            End Select
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Stores the application context whose database connection and helper objects every test
    ''' method uses.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal BenchmarkTest As eBenchmarkTest)

        Me.Application = Application
        Me.BenchmarkTest = BenchmarkTest

    End Sub

    ''' <summary>
    ''' Returns True only if all five passes report success. Any exception that escapes the loop
    ''' turns into False.
    ''' </summary>
    Public Function DoBenchmarkTest(ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean
        Dim l_Return As Boolean = True

        Try

            ' The pass number i selects which Time_n pair the called method fills.
            For i = 1 To 5
                Select Case BenchmarkTest
                    Case eBenchmarkTest.ConnectDatabase
                        ' VB's And does not short-circuit, so every pass still runs after an
                        ' earlier failure; only the result stays False.
                        l_Return = l_Return And DoBenchmarkTest_Connection(i, Progress)
                    Case eBenchmarkTest.GetDataset_Arten
                        l_Return = l_Return And DoBenchmarkTest_GetDataset_Arten(i, Progress)
                    Case eBenchmarkTest.GetDataset_ArtenDetails
                        l_Return = l_Return And DoBenchmarkTest_GetDataset_ArtenDetails(i, Progress)
                    Case eBenchmarkTest.GetCount_Arten
                        l_Return = l_Return And DoBenchmarkTest_GetCount_Arten(i, Progress)
                    Case eBenchmarkTest.GetCount_ArtenDetails
                        l_Return = l_Return And DoBenchmarkTest_GetCount_ArtenDetails(i, Progress)
                    Case eBenchmarkTest.Calculate_Geometry
                        l_Return = l_Return And DoBenchmarkTest_Calculate_Geometry(i, Progress)
                    Case eBenchmarkTest.Calculate_Koords
                        l_Return = l_Return And DoBenchmarkTest_Calculate_Koords(i, Progress)
                    Case eBenchmarkTest.GetDatasets_ShapeExport
                        l_Return = l_Return And DoBenchmarkTest_GetDatasets_ShapeExport(i, Progress)
                    Case eBenchmarkTest.GetObjects_Daten
                        l_Return = l_Return And DoBenchmarkTest_GetObjects_Daten(i, Progress)
                    Case eBenchmarkTest.GetObjects_Geometry
                        l_Return = l_Return And DoBenchmarkTest_GetObjects_Geometry(i, Progress)
                    Case Else
                        ' Reached only for an undefined enum value. It returns on the first pass,
                        ' so no timings are recorded.
                        Return False
                End Select
            Next

            Return l_Return

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Times constructing location objects for up to 50 GUIDs from tblGeometrie. Only the
    ''' construction loop falls inside the measured interval.
    ''' </summary>
    Private Function DoBenchmarkTest_GetObjects_Geometry(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            ' The one-second pause comes before SetStartTime, so it never counts toward the
            ' measured time.
            System.Threading.Thread.Sleep(1000)

            ' The GUID list is fetched outside the timed section, so only object construction is
            ' measured.
            Dim l_Dataset As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT TOP 50 GUID_Ort FROM tblGeometrie", 0, False, Nothing)
            Dim Ort As NORNERIO.MultiBaseCS.BaseClasses.clsOrt

            SetStartTime(Durchgang)
            For Each Row As DataRow In l_Dataset.Tables(0).Rows
                ' NZ replaces a null GUID with an empty string. Each new object replaces the
                ' previous one, so only construction cost matters.
                Ort = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(Me.Application, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Item("GUID_Ort"), "").ToString, False)
            Next
            SetEndTime(Durchgang)

            l_Dataset = Nothing
            Ort = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as the geometry test, but builds an observation object for each of up to 50
    ''' tblDaten GUIDs.
    ''' </summary>
    Private Function DoBenchmarkTest_GetObjects_Daten(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            Dim l_Dataset As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT TOP 50 GUID_Daten FROM tblDaten", 0, False, Nothing)
            Dim Beobachtung As clsBeobachtung

            SetStartTime(Durchgang)
            For Each Row As DataRow In l_Dataset.Tables(0).Rows
                Beobachtung = New clsBeobachtung(Me.Application, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Item("GUID_Daten"), "").ToString)
            Next
            SetEndTime(Durchgang)

            l_Dataset = Nothing
            Beobachtung = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Times building an observation dataset for up to 1000 GUIDs, sent as one or more IN-list
    ''' queries. Each query's length is bounded by the database's MaxQueryLength.
    ''' </summary>
    Private Function DoBenchmarkTest_GetDatasets_ShapeExport(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            Dim l_Dataset As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT TOP 1000 GUID_Daten FROM tblDaten", 0, False, Nothing)

            SetStartTime(Durchgang)
            ' The collection object and string builder are created inside the timed interval, so
            ' their setup counts too.
            Dim l_Beobachtungen As New clsBeobachtungen(Application)
            Dim l_Str As New System.Text.StringBuilder
            Dim Dataset As DataSet
            For i = 0 To l_Dataset.Tables(0).Rows.Count - 1

                ' The first GUID of a batch goes in without a leading comma. This relies on l_Str
                ' being emptied after each query.
                If l_Str.ToString = "" Then
                    l_Str.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_Dataset.Tables(0).Rows(i).Item("GUID_Daten"), "").ToString, Application.Database.OLEDBConnection, ",", True))
                Else
                    l_Str.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_Dataset.Tables(0).Rows(i).Item("GUID_Daten"), "").ToString, Application.Database.OLEDBConnection, ",", True))
                End If

                ' The length check happens after appending, so a batch can exceed MaxQueryLength
                ' by one GUID. The last-row test flushes the remainder. For example, 1000 short
                ' GUIDs under a large limit produce one query at i = 999, and an empty result runs
                ' no query at all.
                If (l_Str.ToString.Length > Application.Database.MaxQueryLength) Or i = l_Dataset.Tables(0).Rows.Count - 1 Then
                    l_Beobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & l_Str.ToString & ")"
                    l_Beobachtungen.OrderClause = "tblDaten.GUID_Ort"
                    l_Beobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                    ' Reads the Dataset property after setting the where, order and type clauses
                    ' for this batch. The result is not kept beyond the next batch.
                    Dataset = l_Beobachtungen.Dataset
                    ' Emptying the builder starts the next batch and restores the no-leading-comma
                    ' case.
                    l_Str.Clear()
                End If

            Next
            SetEndTime(Durchgang)

            l_Dataset = Nothing
            l_Beobachtungen = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Times, for up to 300 rows with both coordinates present, setting a point with code 4326,
    ''' reading its TK25 raster value with argument 4, and getting its coordinate for code 31468.
    ''' </summary>
    Private Function DoBenchmarkTest_Calculate_Koords(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            Dim l_Dataset As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT TOP 300 xWGS84,yWGS84 FROM tblDaten WHERE NOT xWGS84 IS NULL AND NOT yWGS84 IS NULL", 0)
            Dim l_Fundpunkt As New clsFundpunkt

            SetStartTime(Durchgang)
            ' Row has no declared type here, so Row.Item is resolved late-bound at run time.
            For Each Row In l_Dataset.Tables(0).Rows

                ' The query already excludes nulls, so the 0 fallback from NZ is not expected to
                ' apply.
                Dim X As Double = CDbl(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Item("xWGS84"), 0))
                Dim Y As Double = CDbl(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Item("yWGS84"), 0))

                ' A single clsFundpunkt is reused and reset for each row rather than created anew.
                l_Fundpunkt.SetNewFundpunkt(X, Y, 4326)
                Dim Raster As String = l_Fundpunkt.TK25RasterValue(4)
                l_Fundpunkt.GetCoordinate(31468)

            Next
            SetEndTime(Durchgang)
            l_Dataset = Nothing
            l_Fundpunkt = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads up to 50 locations whose Geometrietyp is 3 or 5 and collects their geometries. Only
    ''' the projection loop afterwards is timed.
    ''' </summary>
    Private Function DoBenchmarkTest_Calculate_Geometry(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            Dim l_Dataset As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT TOP 50 GUID_Ort FROM tblGeometrie WHERE Geometrietyp IN (3,5)", 0, False, Nothing)
            Dim l_Ort As clsOrt
            Dim l_List As New List(Of Geometry)

            For Each Row As DataRow In l_Dataset.Tables(0).Rows
                l_Ort = New clsOrt(Me.Application, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Item("GUID_Ort"), "").ToString, False)
                l_List.Add(l_Ort.Geometry)
            Next
            ' The timer starts after all objects are loaded, so database access and object
            ' construction are excluded from this test.
            SetStartTime(Durchgang)
            For Each Geom In l_List
                ' Each geometry is passed to ProjectGeometry with source "4326" and target
                ' "31468". The return value is not used.
                Application.NetObjects.Projection.ProjectGeometry(Geom, "4326", "31468")
            Next
            SetEndTime(Durchgang)

            l_Dataset = Nothing
            l_Ort = Nothing
            l_List = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Times creating a new connection from the database path and opening and closing it once. The
    ''' application's existing connection is not touched.
    ''' </summary>
    Private Function DoBenchmarkTest_Connection(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            Dim l_Path As String = Application.Database.DataBasePath
            SetStartTime(Durchgang)
            ' Connecting falls inside the measured interval along with the open and close state
            ' changes.
            Dim l_OLEDBConnection As Object = Application.NetObjects.Access.ConnectDatabase(l_Path, "", True, False)
            Application.NetObjects.Access.SetConnState(l_OLEDBConnection, ConnectionState.Open, False)
            Application.NetObjects.Access.SetConnState(l_OLEDBConnection, ConnectionState.Closed, False)
            SetEndTime(Durchgang)
            l_OLEDBConnection = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Times one full read of tblArten over the application's existing connection.
    ''' </summary>
    Private Function DoBenchmarkTest_GetDataset_Arten(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            SetStartTime(Durchgang)
            Dim l_Dataset As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblArten", 0, False, Nothing)
            SetEndTime(Durchgang)
            l_Dataset = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same as the tblArten read, but for every row of tblArtenDetails.
    ''' </summary>
    Private Function DoBenchmarkTest_GetDataset_ArtenDetails(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            SetStartTime(Durchgang)
            Dim l_Dataset As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblArtenDetails", 0, False, Nothing)
            SetEndTime(Durchgang)
            l_Dataset = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Times a COUNT(*) with several LIKE patterns on tblArten. It uses the database's command
    ''' timeout and current transaction, and NZ turns a null scalar into an empty string.
    ''' </summary>
    Private Function DoBenchmarkTest_GetCount_Arten(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            SetStartTime(Durchgang)
            Dim Anzahl As String = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.ExecuteScalar(Application.Database.OLEDBConnection, "SELECT COUNT(*) AS Anzahl FROM tblArten WHERE (Art_wissenschaftlich LIKE '%t%' AND NOT Autor LIKE '%u%') OR (Art_deutsch LIKE '%i%' AND NOT Autor LIKE '%u%')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), ""))
            SetEndTime(Durchgang)

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Times a COUNT(*) on tblArtenDetails filtered by LIKE on a string column and a memo column.
    ''' Timeout and transaction come from the database object, as in the tblArten count.
    ''' </summary>
    Private Function DoBenchmarkTest_GetCount_ArtenDetails(ByVal Durchgang As Integer, ByVal Progress As NORNERIO.Standard.frmProgressStyle) As Boolean

        Try

            With Progress
                .InfoText = Caption
                .Value = Durchgang
            End With
            System.Threading.Thread.Sleep(1000)

            SetStartTime(Durchgang)
            Dim Anzahl As String = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.ExecuteScalar(Application.Database.OLEDBConnection, "SELECT COUNT(*) FROM tblArtenDetails WHERE Wert_String LIKE '%si%' OR Wert_Memo LIKE '%sa%'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), ""))
            SetEndTime(Durchgang)

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the current tick count into the start field for passes 1 to 5. Any other pass number
    ''' leaves all fields unchanged, and any exception is swallowed.
    ''' </summary>
    Private Sub SetStartTime(ByVal Durchgang As Integer)

        Try
            Select Case Durchgang
                Case 1
                    Me.Time_1_Start = Now.Ticks
                Case 2
                    Me.Time_2_Start = Now.Ticks
                Case 3
                    Me.Time_3_Start = Now.Ticks
                Case 4
                    Me.Time_4_Start = Now.Ticks
                Case 5
                    Me.Time_5_Start = Now.Ticks
            End Select
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of SetStartTime for the end fields. Time_AVG assumes each pass called both helpers
    ''' with the same pass number.
    ''' </summary>
    Private Sub SetEndTime(ByVal Durchgang As Integer)

        Try
            Select Case Durchgang
                Case 1
                    Me.Time_1_Ende = Now.Ticks
                Case 2
                    Me.Time_2_Ende = Now.Ticks
                Case 3
                    Me.Time_3_Ende = Now.Ticks
                Case 4
                    Me.Time_4_Ende = Now.Ticks
                Case 5
                    Me.Time_5_Ende = Now.Ticks
            End Select
        Catch ex As Exception
        End Try

    End Sub

#End Region 'Methods

End Class
