' Loads and caches the assessment rows for one species (ID_Art), location (GUID_Ort) and year, and
' builds from them a grid-ready table of overall ratings. Each key or option setter calls
' ClearData when its value changes, so the next read of Dataset, DataTable or
' DataTableGesamtbewertungen reloads lazily. FillDataset fetches the main dataset through
' GetFFHBewertungenDataset, and FillDatasetGesamtbewertungen queries tblFFHBewertung for the
' year-level overall rating. CreateDataTableGesamtbewertungen copies the overall-rating rows from
' the main dataset and then appends the year row through AddGesamtbewertung, which reads the
' second dataset, so both datasets must be filled before the table is built.
Imports NORNERIO.MultiBaseCS

Public Class clsFFHKBSItems
    ''' <summary>
    ''' Replaced by the constructors' argument or by the Application setter.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' A value of Nothing in this field and the three below means "not loaded yet"; the property
    ''' getters use that to trigger a fill or rebuild.
    ''' </summary>
    Private _Dataset As DataSet = Nothing
    Private _DatasetGesamtbewertungen As DataSet = Nothing
    Private _DataTable As DataTable = Nothing
    Private _DataTableGesamtbewertungen As DataTable = Nothing
    ''' <summary>
    ''' A zero year, an empty location or a zero species makes both fill methods return without
    ''' loading anything.
    ''' </summary>
    Private _Jahr As Integer = 0
    Private _GUID_Ort As String = ""
    Private _ID_Art As Integer = 0
    ''' <summary>
    ''' Starts at a fixed enum value rather than None, so the Bundesland guard in the fill methods
    ''' passes unless a caller sets None.
    ''' </summary>
    Private _Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = CType(20016, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
    ''' <summary>
    ''' These four options are passed to GetFFHBewertungenDataset, except AddEmptyParameter, which
    ''' is passed inverted to CreateFFHDataTable.
    ''' </summary>
    Private _UseZusatzInfo_TG As Boolean = False
    Private _AddZusatzInfo As Boolean = False
    Private _AddParameter As Boolean = True
    Private _AddEmptyParameter As Boolean = True

    Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Unlike the other setters, this one does not compare the old and new value, so any
            ' assignment discards the cached data.
            _App = Value
            ' All datasets and derived tables are dropped here.
            Call ClearData()
        End Set
    End Property

    Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal Value As Integer)

            ' Only a real change drops the cache; assigning the same year keeps the loaded data.
            If _Jahr <> Value Then
                _Jahr = Value

                Call ClearData()

            End If

        End Set

    End Property

    ''' <summary>
    ''' Returns the same value as Jahr; the WHERE clause in FillDatasetGesamtbewertungen reads the
    ''' year through this property.
    ''' </summary>
    Private ReadOnly Property Jahr_Bewertung() As Integer
        Get

            Return _Jahr

        End Get

    End Property

    Property GUID_Ort() As String
        Get
            Return _GUID_Ort
        End Get
        Set(ByVal Value As String)

            ' Both sides are trimmed before comparing, so " x" and "x" count as equal and do not
            ' clear the cache; Value must not be Nothing because Trim is called on it.
            If _GUID_Ort.Trim <> Value.Trim Then
                _GUID_Ort = Value.Trim

                Call ClearData()

            End If

        End Set

    End Property

    Property ID_Art() As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal Value As Integer)

            If _ID_Art <> Value Then
                _ID_Art = Value

                Call ClearData()

            End If

        End Set

    End Property

    Property AddEmptyParameter() As Boolean
        Get
            Return _AddEmptyParameter
        End Get
        Set(ByVal Value As Boolean)
            ' Passed negated to CreateFFHDataTable, so a change has to force the derived table to
            ' be rebuilt.
            If _AddEmptyParameter <> Value Then
                _AddEmptyParameter = Value

                Call ClearData()

            End If
        End Set
    End Property

    Property AddParameter() As Boolean
        Get
            Return _AddParameter
        End Get
        Set(ByVal Value As Boolean)
            If _AddParameter <> Value Then
                _AddParameter = Value

                Call ClearData()

            End If
        End Set
    End Property

    Property AddZusatzInfo() As Boolean
        Get
            Return _AddZusatzInfo
        End Get
        Set(ByVal Value As Boolean)
            If _AddZusatzInfo <> Value Then
                _AddZusatzInfo = Value

                Call ClearData()

            End If
        End Set
    End Property

    Property UseZusatzInfoTG() As Boolean
        Get
            Return _UseZusatzInfo_TG
        End Get
        Set(ByVal Value As Boolean)
            If _UseZusatzInfo_TG <> Value Then
                _UseZusatzInfo_TG = Value

                Call ClearData()

            End If
        End Set
    End Property

    Property Bundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(ByVal Value As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
            ' This property only takes part in the None guard of the fill methods; the query in
            ' FillDataset receives _App.System.Bundesland.
            If _Bundesland <> Value Then
                _Bundesland = Value

                Call ClearData()

            End If
        End Set
    End Property

    ''' <summary>
    ''' If FillDataset returns early because a key is unset or there is no connection, _Dataset
    ''' stays Nothing and the count is 0.
    ''' </summary>
    ReadOnly Property Dataset_Items() As Integer
        Get
            If _Dataset Is Nothing Then Call FillDataset()
            If _Dataset Is Nothing Then Return 0
            ' Counts the rows of the first table only.
            Return _Dataset.Tables(0).Rows.Count

        End Get
    End Property

    ReadOnly Property Dataset() As DataSet
        Get
            ' Can still return Nothing when a guard in FillDataset stopped the load.
            If _Dataset Is Nothing Then Call FillDataset()
            Return _Dataset

        End Get
    End Property

    ReadOnly Property DatasetGesamtbewertungen() As DataSet
        Get
            If _DatasetGesamtbewertungen Is Nothing Then Call FillDatasetGesamtbewertungen()
            Return _DatasetGesamtbewertungen

        End Get
    End Property

    ReadOnly Property DataTable() As DataTable
        Get
            If _Dataset Is Nothing Then Call FillDataset()
            ' The derived table is built once per load and cached; ClearDataTable drops it so it
            ' is rebuilt from the already cached dataset without a new query.
            If _DataTable Is Nothing Then _DataTable = _App.NetObjects.Functions.CreateFFHDataTable(_App, _Dataset, Jahr, Not (AddEmptyParameter))
            Return _DataTable
        End Get
    End Property

    ReadOnly Property DataTableGesamtbewertungen() As DataTable
        Get
            ' The order matters: the main dataset supplies the overall-rating rows and the second
            ' dataset the year row that AddGesamtbewertung reads.
            If _Dataset Is Nothing Then Call FillDataset()
            If _DatasetGesamtbewertungen Is Nothing Then Call FillDatasetGesamtbewertungen()
            If _DataTableGesamtbewertungen Is Nothing Then Call CreateDataTableGesamtbewertungen()
            Return _DataTableGesamtbewertungen
        End Get
    End Property

    ''' <summary>
    ''' Keys stay at their defaults, so nothing can load until GUID_Ort, ID_Art and Jahr are set.
    ''' </summary>
    Sub New(ByVal Application As clsApplication)

        MyBase.New()

        _App = Application

    End Sub

    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so GUID_Ort is stored untrimmed here.
    ''' </summary>
    Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String, ByVal ID_Art As Integer, ByVal Jahr As Integer)

        Me.New(Application)

        _GUID_Ort = GUID_Ort
        _ID_Art = ID_Art
        _Jahr = Jahr

        Call ClearData()

    End Sub

    ''' <summary>
    ''' Drops only the derived tables and keeps both datasets, so the next access rebuilds the
    ''' tables without querying the database; the tables are not disposed here, unlike in ClearData.
    ''' </summary>
    Public Sub ClearDataTable()
        _DataTable = Nothing
        _DataTableGesamtbewertungen = Nothing
    End Sub

    ''' <summary>
    ''' Disposes each object that exists and resets it to Nothing, so calling it repeatedly does no
    ''' harm.
    ''' </summary>
    Public Sub ClearData()

        If _Dataset IsNot Nothing Then
            _Dataset.Dispose()
        End If

        _Dataset = Nothing

        If _DatasetGesamtbewertungen IsNot Nothing Then
            _DatasetGesamtbewertungen.Dispose()
        End If

        _DatasetGesamtbewertungen = Nothing

        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
        End If

        _DataTable = Nothing

        If _DataTableGesamtbewertungen IsNot Nothing Then
            _DataTableGesamtbewertungen.Dispose()
        End If

        _DataTableGesamtbewertungen = Nothing

    End Sub

    Private Sub CreateDataTableGesamtbewertungen()

        Dim ID_KBS As Integer = 0

        ' The schema is created before the guards, so even without data the caller gets a table
        ' with all columns.
        _DataTableGesamtbewertungen = New DataTable

        With _DataTableGesamtbewertungen
            .Columns.Add(New DataColumn("ID_KBS", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("A_Bedeutung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("B_Bedeutung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("C_Bedeutung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("A", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("B", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("C", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Kriterium_Info", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Kriterium", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bewertung_DB", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Grid", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Text", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_DB", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_Grid", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_Text", Type.GetType("System.String")))
            ' The two byte-array columns are not filled in this class.
            .Columns.Add(New DataColumn("Img_Gutachterlich_Begruendung", Type.GetType("System.Byte[]")))
            .Columns.Add(New DataColumn("Img_Status", Type.GetType("System.Byte[]")))
            .Columns.Add(New DataColumn("Gutachterlich_Begruendung_DB", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Gutachterlich_Begruendung_Grid", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("GUID_Bewertung", Type.GetType("System.String")))
        End With

        ' Leaving here yields a table with columns but no rows, and the year row from
        ' AddGesamtbewertung is not added either.
        If _Dataset Is Nothing Then Exit Sub
        If _Dataset.Tables(0).Rows.Count = 0 Then Exit Sub

        For Each ds As DataRow In _Dataset.Tables(0).Rows

            ID_KBS = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("ID_KBS"), 0)

            ' Keeps only rows whose ID_KBS matches one of the three overall-rating groups;
            ' GetIDKBS is evaluated again for each row.
            Select Case ID_KBS
                Case _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen),
                    _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat),
                    _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population)
                Case Else
                    Continue For
            End Select

            Dim newRow As DataRow

            newRow = _DataTableGesamtbewertungen.NewRow

            With newRow
                .Item("ID_KBS") = ID_KBS
                .Item("A_Bedeutung") = "hervorragend"
                .Item("B_Bedeutung") = "gut"
                .Item("C_Bedeutung") = "mittel bis schlecht"
                .Item("A") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("A"), "")
                .Item("B") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("B"), "")
                .Item("C") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("C"), "")
                .Item("Kriterium_Info") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Kriterium_Info"), "")
                .Item("Kriterium") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Kriterium"), "")
                .Item("Bewertung_DB") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Bewertung"), 0)

                ' Maps the stored rating to a letter, e.g. Bewertung 2 gives Bewertung_DB 2 and
                ' Bewertung_Text "B", while a null value becomes 0 and shows "---".
                Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Bewertung"), 0)

                    Case 1 : .Item("Bewertung_Text") = "A"
                    Case 2 : .Item("Bewertung_Text") = "B"
                    Case 3 : .Item("Bewertung_Text") = "C"
                    Case Else : .Item("Bewertung_Text") = "---"

                End Select

                ' The Grid columns start as copies of the DB values, so both hold the same value
                ' until something changes one of them.
                .Item("Bewertung_Grid") = .Item("Bewertung_DB")
                .Item("Bewertung_Gutachterlich_DB") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Bewertung_Gutachterlich"), 0)

                ' The expert rating uses the same mapping, e.g. 3 becomes "C" and 0 or null
                ' becomes "---".
                Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Bewertung_Gutachterlich"), 0)

                    Case 1 : .Item("Bewertung_Gutachterlich_Text") = "A"
                    Case 2 : .Item("Bewertung_Gutachterlich_Text") = "B"
                    Case 3 : .Item("Bewertung_Gutachterlich_Text") = "C"
                    Case Else : .Item("Bewertung_Gutachterlich_Text") = "---"

                End Select

                .Item("Bewertung_Gutachterlich_Grid") = .Item("Bewertung_Gutachterlich_DB")
                .Item("Gutachterlich_Begruendung_DB") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Gutachterlich_Begruendung"), "")
                .Item("Gutachterlich_Begruendung_Grid") = .Item("Gutachterlich_Begruendung_DB")
                ' A null GUID becomes an empty string.
                .Item("GUID_Bewertung") = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("GUID_Bewertung"), "")).ToString

            End With

            _DataTableGesamtbewertungen.Rows.Add(newRow)

        Next

        ' Added after the loop, so the year row is always the last row of the table.
        Call AddGesamtbewertung(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr))

    End Sub

    ''' <summary>
    ''' Builds one row for the given ID_KBS from the matching row of _DatasetGesamtbewertungen, or a
    ''' row with zero ratings when none matches.
    ''' </summary>
    Private Sub AddGesamtbewertung(ByVal ID_KBS As Integer)
        Dim ds As DataRow
        Dim newRow As DataRow


        ds = Nothing

        ' Only the first matching row is used; further rows with the same ID_KBS are ignored.
        Dim rows = _DatasetGesamtbewertungen.Tables(0).Select("ID_KBS=" & ID_KBS)

        If rows.Length > 0 Then
            ds = rows(0)
        End If

        newRow = _DataTableGesamtbewertungen.NewRow

        With newRow
            .Item("ID_KBS") = ID_KBS
            .Item("A_Bedeutung") = "hervorragend"
            .Item("B_Bedeutung") = "gut"
            .Item("C_Bedeutung") = "mittel bis schlecht"
            ' Here A, B and C hold the meaning texts themselves instead of criteria texts taken
            ' from data.
            .Item("A") = "hervorragend"
            .Item("B") = "gut"
            .Item("C") = "mittel bis schlecht"

            ' Only the year ID sets Kriterium and Kriterium_Info; any other ID leaves both columns
            ' null.
            Select Case ID_KBS

                Case _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr)
                    .Item("Kriterium") = "Gesamtbewertung Untersuchungsgebiet"
                    .Item("Kriterium_Info") = "Aggregation der Gesamtbewertung für das Untersuchungsgebiet."
            End Select

            If ds IsNot Nothing Then

                .Item("Bewertung_DB") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Bewertung"), 0)

                Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Bewertung"), 0)

                    Case 1 : .Item("Bewertung_Text") = "A"
                    Case 2 : .Item("Bewertung_Text") = "B"
                    Case 3 : .Item("Bewertung_Text") = "C"
                    Case Else : .Item("Bewertung_Text") = "---"

                End Select

                .Item("Bewertung_Grid") = .Item("Bewertung_DB")
                .Item("Bewertung_Gutachterlich_DB") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Bewertung_Gutachterlich"), 0)

                Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Bewertung_Gutachterlich"), 0)

                    Case 1 : .Item("Bewertung_Gutachterlich_Text") = "A"
                    Case 2 : .Item("Bewertung_Gutachterlich_Text") = "B"
                    Case 3 : .Item("Bewertung_Gutachterlich_Text") = "C"
                    Case Else : .Item("Bewertung_Gutachterlich_Text") = "---"

                End Select

                .Item("Bewertung_Gutachterlich_Grid") = .Item("Bewertung_Gutachterlich_DB")
                .Item("Gutachterlich_Begruendung_DB") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Gutachterlich_Begruendung"), "")
                .Item("Gutachterlich_Begruendung_Grid") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("Gutachterlich_Begruendung"), "")
                .Item("GUID_Bewertung") = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds("GUID_Bewertung"), "")).ToString

            Else

                ' With no stored rating both ratings are 0, both texts "---", and the remaining
                ' text fields are empty.
                .Item("Bewertung_DB") = 0
                .Item("Bewertung_Text") = "---"
                .Item("Bewertung_Grid") = .Item("Bewertung_DB")
                .Item("Bewertung_Gutachterlich_DB") = 0
                .Item("Bewertung_Gutachterlich_Text") = "---"
                .Item("Bewertung_Gutachterlich_Grid") = .Item("Bewertung_DB")
                .Item("Gutachterlich_Begruendung_DB") = ""
                .Item("Gutachterlich_Begruendung_Grid") = ""
                .Item("GUID_Bewertung") = ""

            End If

        End With

        _DataTableGesamtbewertungen.Rows.Add(newRow)

    End Sub

    Private Sub FillDataset()

        ' If any guard fails, _Dataset stays Nothing, so the next property access tries the load
        ' again.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Jahr = 0 Then Exit Sub
        If Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.None Then Exit Sub
        If ID_Art = 0 Then Exit Sub
        If GUID_Ort.Trim = "" Then Exit Sub

        _Dataset = _App.NetObjects.Functions.GetFFHBewertungenDataset(_App, ID_Art, GUID_Ort, Jahr,
                                                                      _App.System.Bundesland, True, AddParameter,
                                                                      AddZusatzInfo, UseZusatzInfoTG, 1)

    End Sub

    Private Sub FillDatasetGesamtbewertungen()
        Dim StrWhere As String = ""
        Dim sbIDKBS As New Text.StringBuilder

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Jahr = 0 Then Exit Sub
        If Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.None Then Exit Sub
        If ID_Art = 0 Then Exit Sub
        If GUID_Ort.Trim = "" Then Exit Sub

        ' The IN list holds a single ID, the one for the year-level overall rating.
        sbIDKBS.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr))

        ' Matches the location, the rating year, the species and rows with Flag_Zeitraum 0;
        ' FormatGUID formats the location for the active connection.
        StrWhere = "tblFFHBewertung.GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) _
            & " AND tblFFHBewertung.Jahr=" & Jahr_Bewertung _
            & " AND tblFFHBewertung.Flag_Zeitraum=0" _
            & " AND tblFFHBewertung.ID_Art=" & CStr(ID_Art) _
            & " AND ID_KBS IN (" & sbIDKBS.ToString & ")"

        ' Sorted by ID_KBS in descending order; the query runs inside the database's current
        ' transaction and uses its command timeout.
        _DatasetGesamtbewertungen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFFHBewertung WHERE " & StrWhere & " ORDER BY tblFFHBewertung.ID_KBS DESC", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

    End Sub

    ''' <summary>
    ''' Returns the Kriterium names of the given group whose computed or expert rating is 3 (C),
    ''' joined by commas; e.g. X with Bewertung 3, Y with Bewertung_Gutachterlich 3 and Z with 2
    ''' give "X,Y".
    ''' </summary>
    Public Function Get_C_Bewertungen(ByVal ID_KBSGruppe As clsEnums.eKBSGruppe) As String

        ' Reading Dataset triggers the lazy load; when loading is blocked the result is an empty
        ' string.
        If Dataset Is Nothing Then Return ""

        Dim sb As New System.Text.StringBuilder

        For Each dr As DataRow In Dataset.Tables(0).Rows

            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_KBSGruppe"), 0) <> CInt(ID_KBSGruppe) Then Continue For

            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Bewertung"), 0) = 3 OrElse NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Bewertung_Gutachterlich"), 0) = 3 Then

                ' A comma is written only between names, without a following space, so no leading
                ' or trailing separator appears.
                If sb.Length > 0 Then
                    sb.Append(",")
                End If

                sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Kriterium"), ""))
            End If
        Next

        ' Returns an empty string when no row in the group has a C rating.
        Return sb.ToString.Trim

    End Function

End Class
