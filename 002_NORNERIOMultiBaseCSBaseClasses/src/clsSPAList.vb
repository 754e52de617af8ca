' Loads survey records for a chosen set of locations and species from the database and turns them
' into four DataTable views comparing each species' counts between survey passes. DoWork must run
' first: it queries tblDaten in batches of location GUIDs, filters and flags each row, and fills
' the two shared stores, _Data (one clsSPAData per kept record) and _Durchgaenge (the pass numbers
' seen per location). The DataTable properties rebuild their tables from those stores on every
' read, using the private lookup helpers. Cancelling from the progress window sets _WorkState,
' which DoWork checks before each location.
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms

Public Class clsSPAList

#Region "Properties"

    ''' <summary>
    ''' Cancellation flag shared by DoWork, the WorkState setter and the progress window's cancel
    ''' handler; DoWork sets InProgress at its start and NoWork when it ends or is cancelled.
    ''' </summary>
    Private _WorkState As eWorkState = eWorkState.NoWork
    Private _NumWorkDone As Integer = 0

    ''' <summary>
    ''' Pass numbers per location key, filled by DoWork for every row that survives the pass-0 and
    ''' quality-3 filters, even if its species is later dropped; the GetMaxDurchgang overloads read
    ''' only this dictionary.
    ''' </summary>
    Private _Durchgaenge As New Dictionary(Of String, SortedSet(Of Integer))
    ''' <summary>
    ''' Records kept by the last DoWork run; every DataTable builder and lookup helper searches this
    ''' list in stored order.
    ''' </summary>
    Private _Data As New List(Of clsSPAData)

    ''' <summary>
    ''' Progress window held WithEvents so that its CancelClicked event reaches
    ''' _Progress_CancelClicked while DoWork runs.
    ''' </summary>
    Private WithEvents _Progress As _
        NORNERIO.Standard.Components.Forms.frmProgress = Nothing

    Public Property Application As clsApplication = Nothing
    Public Property GUIDsOrte As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Has no default, so it must be assigned before DoWork, which reads its Count and tests each
    ''' row's species against it.
    ''' </summary>
    Public Property IDsArten As List(Of Integer)
    ''' <summary>
    ''' Only rows whose tblDaten.GUID_Herkunft matches this value are loaded.
    ''' </summary>
    Public Property GUID_Herkunft As String = ""

    ''' <summary>
    ''' Callers can only request a cancel: the setter ignores the assigned value and turns
    ''' InProgress into CancelQuestioned; in any other state the assignment does nothing.
    ''' </summary>
    Public Property WorkState As eWorkState
        Get
            Return _WorkState
        End Get
        Set
            If _WorkState = eWorkState.InProgress Then _WorkState = eWorkState.CancelQuestioned
        End Set
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a new table from _Data, so it reflects the most recent DoWork run and costs
    ''' a full rebuild every time.
    ''' </summary>
    Public ReadOnly Property DataTableDataFull As DataTable
        Get
            Return GetDataTableDataFull()
        End Get
    End Property

    Public ReadOnly Property DataTableDataShort As DataTable
        Get
            Return GetDataTableDataShort()
        End Get
    End Property

    Public ReadOnly Property DataTableSummaryFull As DataTable
        Get
            Return GetDataTableSummaryFull()
        End Get
    End Property

    Public ReadOnly Property DataTableSummaryShort As DataTable
        Get
            Return GetDataTableSummaryShort()
        End Get
    End Property

#End Region

#Region "Constructor, Destructor"

    ''' <summary>
    ''' GUIDsOrte starts as an empty collection tied to the same application, so locations can be
    ''' added straight after construction.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        MyBase.New
        Me.Application = Application
        GUIDsOrte = New clsGUIDCollection(Me.Application)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Each call clears the previous results and reloads them from the database; when cancelled,
    ''' _Data and _Durchgaenge keep whatever was gathered before the cancel was seen.
    ''' </summary>
    Public Sub DoWork(Optional ShowProgress As Boolean = True)
        '-------------------------------------------------------
        Dim bNewProgress As Boolean = False

        Dim sGUIDsOrte As New Text.StringBuilder
        Dim sSQL As New Text.StringBuilder

        Dim ds As DataSet
        Dim GUID_Ort As String
        Dim Ortsbezeichnung As String
        Dim Durchgang As Integer

        Dim ID_Art As Integer
        Dim ID_Einheit As Integer
        Dim ID_Qualitaet As Integer

        Dim AnzahlMin As Integer
        Dim AnzahlMax As Integer
        Dim Jahr As Integer
        Dim IsUnsicher As Boolean
        Dim IsNichtKartiert As Boolean

        Dim dataDurchgaenge As New SortedSet(Of Integer)
        Dim dataNew As clsSPAData

        ' The three guards run before any state changes, so an early exit leaves _WorkState, _Data
        ' and _Durchgaenge untouched.
        If Application.Database.OLEDBConnection Is Nothing Then
            MessageBox.Show("Es ist keine gültige Datenbankverbindung vorhanden.",
                            Application.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If GUIDsOrte.Count = 0 Then
            MessageBox.Show("Es sind keine Orte für die Auswertung vorhanden.",
                            Application.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If IDsArten.Count = 0 Then
            MessageBox.Show("Es sind keine Arten für die Auswertung vorhanden.",
                            Application.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Must be set before the loop so that the WorkState setter and the cancel handler can move
        ' it to CancelQuestioned.
        _WorkState = eWorkState.InProgress

        ' A progress window that already exists is reused and then left open at the end; only a
        ' window created here is flagged for closing.
        If ShowProgress Then
            If _Progress Is Nothing Then
                _Progress = New frmProgress(False)
                bNewProgress = True
            End If
        End If

        If _Progress IsNot Nothing Then
            With _Progress
                .AllowCancel = True
                .MinValue = 0

                .Value = 0
                .Increment = 1

                .InfoText = "Daten werden verarbeitet... Bitte warten..."
                .Show(Application.System.MainWindow)
                .Refresh()
            End With
        End If

        ' Both stores are cleared even though the query runs later in batches, so results from an
        ' earlier call never mix with this one.
        _Durchgaenge.Clear()
        _Data.Clear()

        For idxOrt = 0 To GUIDsOrte.Count - 1
            ' Cancellation is only noticed between locations, so a batch query already running
            ' finishes before the work stops.
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then _Progress.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Exit Sub
            End If

            ' The first GUID of a batch is appended without a leading comma so the IN list stays
            ' well formed.
            If sGUIDsOrte.ToString = "" Then
                sGUIDsOrte.Append(clsGlobalFunctions.FormatGUID(
                    GUIDsOrte(idxOrt),
                    Application.Database.OLEDBConnection, ",", True))
            Else
                sGUIDsOrte.Append(
                    ("," & clsGlobalFunctions.FormatGUID(
                    GUIDsOrte(idxOrt),
                    Application.Database.OLEDBConnection, ",", True)))
            End If

            ' A batch is sent once the list grows past MaxQueryLength or the last location is
            ' reached; the check runs after appending, so one batch can exceed the limit by one
            ' GUID. Example: with three locations and the limit passed after the second, the first
            ' query covers locations one and two and the second covers location three.
            If sGUIDsOrte.ToString.Length > Application.Database.MaxQueryLength _
                Or idxOrt = GUIDsOrte.Count - 1 Then

                sSQL.Clear()
                sSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, Jahr AS Jahr, ")
                sSQL.Append("Anzahl_Min AS Anzahl_Min, Anzahl_Max AS Anzahl_Max, ID_Einheit AS ID_Einheit, ID_Art AS ID_Art, ")
                sSQL.Append("ID_Qualitaet AS ID_Qualitaet, ID_Art_NichtKartiert AS ID_Art_NichtKartiert, Durchgang AS Durchgang ")
                sSQL.Append("FROM tblDaten ")
                sSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                ' The batch GUIDs go into an IN list and GUID_Herkunft is formatted for the DBMS,
                ' so each query returns every record of those locations from that origin.
                sSQL.Append("WHERE tblDaten.GUID_Ort IN (" & sGUIDsOrte.ToString & ") AND " &
                            "tblDaten.GUID_Herkunft=" & clsGlobalFunctions.FormatGUID(GUID_Herkunft, Application.Database.DBMS, ",", True))

                ' Cleared before the query runs so the next batch starts empty even when this one
                ' returns nothing.
                sGUIDsOrte.Clear()

                ds = Application.NetObjects.Access.GetDataSet(
                    Application.Database.OLEDBConnection,
                    sSQL.ToString(), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, False, 0)

                ' This Continue For belongs to the location loop, so a failed or empty query drops
                ' this batch and moves on to the next location.
                If ds Is Nothing Then Continue For
                If ds.Tables(0).Rows.Count = 0 Then Continue For

                For Each dr As DataRow In ds.Tables(0).Rows
                    IsUnsicher = False
                    IsNichtKartiert = False

                    ID_Qualitaet = NZ(dr("ID_Qualitaet"), 0)
                    ID_Einheit = NZ(dr("ID_Einheit"), 0)
                    ID_Art = NZ(dr("ID_Art"), 0)
                    AnzahlMin = NZ(dr("Anzahl_Min"), 0)
                    AnzahlMax = NZ(dr("Anzahl_Max"), 0)
                    Jahr = NZ(dr("Jahr"), 0)
                    Ortsbezeichnung = NZ(dr("Ortsbezeichnung"), "")
                    ' The GUID is passed through FormatGUID_Std and used as the key for
                    ' _Durchgaenge and as the GUID stored in each record.
                    GUID_Ort = clsGlobalFunctions.FormatGUID_Std(NZ(dr("GUID_Ort"), "").ToString)
                    Durchgang = NZ(dr("Durchgang"), 0)

                    ' Prüfungen vornehmen:
                    If Durchgang = 0 Then
                        ' Rows without a pass number take no part in any comparison and are not
                        ' added to _Durchgaenge.
                        _Progress?.PerformStep()
                        Continue For
                    End If

                    ' Vorkommen nicht nachgewiesen:
                    Select Case ID_Qualitaet
                        ' Quality 3 drops the row completely, before its pass is recorded for the
                        ' location.
                        Case 3
                            ' Art im Gebiet aufgrund anderweitiger Daten als nicht vorkommend belegt:
                            _Progress?.PerformStep()
                            Continue For

                        Case 1
                            ' Quality 1 keeps the row but marks it as uncertain, which shows up in
                            ' the Unsicher columns of the tables.
                            IsUnsicher = True

                    End Select

                    ' Liegt die Art in der Liste der nicht kartierten Taxa vor?
                    If Application.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                        ' The species ID is replaced by the row's ID_Art_NichtKartiert value and
                        ' the counts are zeroed, so the IDsArten check below tests the replacement
                        ' ID, not the original one.
                        ID_Art = NZ(dr("ID_Art_NichtKartiert"), 0)
                        AnzahlMin = 0
                        AnzahlMax = 0
                        IsNichtKartiert = True
                    End If

                    ' Passes are recorded before the species filter, so a location's highest pass
                    ' can come from a visit where only other species were counted.
                    If _Durchgaenge.ContainsKey(GUID_Ort) Then
                        If Not _Durchgaenge(GUID_Ort).Contains(Durchgang) Then
                            _Durchgaenge(GUID_Ort).Add(Durchgang)
                        End If
                    Else
                        dataDurchgaenge = New SortedSet(Of Integer)
                        dataDurchgaenge.Add(Durchgang)
                        _Durchgaenge.Add(GUID_Ort, dataDurchgaenge)
                    End If

                    ' Rows of species outside the selection stop here, after their pass has been
                    ' recorded.
                    If Not IDsArten.Contains(ID_Art) Then
                        _Progress?.PerformStep()
                        Continue For
                    End If

                    dataNew = New clsSPAData
                    dataNew.SetData(GUID_Ort, Ortsbezeichnung, ID_Art, Jahr, Durchgang,
                                    AnzahlMin, AnzahlMax, IsUnsicher, IsNichtKartiert)

                    _Data.Add(dataNew)

                Next

            End If

        Next

        ' Only a window created in this call is closed, so a window supplied from outside stays
        ' open for the caller.
        If bNewProgress = True Then
            If _Progress IsNot Nothing Then _Progress.CloseProgress()
            _Progress = Nothing
        End If

        _WorkState = eWorkState.NoWork


    End Sub

    ''' <summary>
    ''' Runs when the user presses cancel in the progress window; only a Yes answer requests the
    ''' stop, which DoWork acts on at its next location.
    ''' </summary>
    Private Sub _Progress_CancelClicked() _
        Handles _Progress.CancelClicked

        If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?",
                           Application.Version.AppTitle,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = eWorkState.CancelQuestioned
        End If

    End Sub

    ''' <summary>
    ''' One row per species and location, comparing pass 1 with the location's highest recorded
    ''' pass. A row is kept only if at least one of the two lookups finds a record, and the flag
    ''' columns are only ever set to True, never False.
    ''' </summary>
    Private Function GetDataTableDataShort() As DataTable
        Dim dt As DataTable
        Dim dr As DataRow
        Dim blnOK As Boolean = False

        Dim data As clsSPAData
        Dim MaxDurchgang As Integer

        dt = New DataTable

        dt.Columns.Add(New DataColumn("Artname", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("Ortsbezeichnung", Type.GetType("System.String")))

        ' Ersterfassung
        dt.Columns.Add(New DataColumn("Jahr_Ersterfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Anzahl_Min_Ersterfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Anzahl_Max_Ersterfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Unsicher_Ersterfassung", Type.GetType("System.Boolean")))
        dt.Columns.Add(New DataColumn("NichtKartiert_Ersterfassung", Type.GetType("System.Boolean")))

        ' Letzterfassung
        dt.Columns.Add(New DataColumn("Jahr_LetzteErfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Durchgang_LetzteErfassung", Type.GetType("System.Int32")))

        dt.Columns.Add(New DataColumn("Anzahl_Min_LetzteErfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Anzahl_Max_LetzteErfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Unsicher_LetzteErfassung", Type.GetType("System.Boolean")))
        dt.Columns.Add(New DataColumn("NichtKartiert_LetzteErfassung", Type.GetType("System.Boolean")))

        ' Species and locations come from _Data in first-appearance order, so every pair visited
        ' has at least one record.
        For Each ID_Art In GetArten()
            For Each GUID_Ort In GetOrte(ID_Art)
                dr = dt.NewRow
                blnOK = False

                With dr
                    .Item("Artname") = Application.NetObjects.ArtData(ID_Art).Art_Deutsch
                    .Item("Ortsbezeichnung") = GetOrtsbezeichnung(GUID_Ort)

                    ' Ersterfassung:
                    data = GetDataErfassung(GUID_Ort, ID_Art, 1)

                    ' Durchgang > 0 marks a hit: every stored record passes it because DoWork
                    ' drops pass 0, and the fallback from GetDataErfassung is treated as a miss.
                    If data.Durchgang > 0 Then
                        .Item("Jahr_Ersterfassung") = data.Jahr
                        .Item("Anzahl_Min_Ersterfassung") = data.AnzahlMin
                        .Item("Anzahl_Max_Ersterfassung") = data.AnzahlMax
                        If data.IsUnsicher Then .Item("Unsicher_Ersterfassung") = True
                        If data.IsNichtKartiert Then .Item("NichtKartiert_Ersterfassung") = True

                        blnOK = True
                    Else
                        .Item("Jahr_Ersterfassung") = DBNull.Value
                        .Item("Anzahl_Min_Ersterfassung") = DBNull.Value
                        .Item("Anzahl_Max_Ersterfassung") = DBNull.Value
                    End If

                    ' Letzterfassung
                    MaxDurchgang = GetMaxDurchgang(GUID_Ort)
                    data = GetDataErfassung(GUID_Ort, ID_Art, MaxDurchgang)

                    If data.Durchgang > 0 Then
                        .Item("Jahr_LetzteErfassung") = data.Jahr
                        .Item("Durchgang_LetzteErfassung") = data.Durchgang
                        .Item("Anzahl_Min_LetzteErfassung") = data.AnzahlMin
                        .Item("Anzahl_Max_LetzteErfassung") = data.AnzahlMax
                        If data.IsUnsicher Then .Item("Unsicher_LetzteErfassung") = True
                        If data.IsNichtKartiert Then .Item("NichtKartiert_LetzteErfassung") = True

                        blnOK = True
                    Else
                        .Item("Jahr_LetzteErfassung") = DBNull.Value
                        .Item("Durchgang_LetzteErfassung") = DBNull.Value
                        .Item("Anzahl_Min_LetzteErfassung") = DBNull.Value
                        .Item("Anzahl_Max_LetzteErfassung") = DBNull.Value
                    End If
                End With

                If blnOK Then dt.Rows.Add(dr)
            Next
        Next

        Return dt
    End Function

    ''' <summary>
    ''' One row per species and location with a column group for every pass from 2 up to the highest
    ''' pass of any location. Max_Durchgang holds the row's own location maximum, so later columns
    ''' stay null where that location had no such pass.
    ''' </summary>
    Private Function GetDataTableDataFull() As DataTable
        Dim dt As DataTable
        Dim dr As DataRow
        Dim blnOK As Boolean = False

        Dim data As clsSPAData
        Dim MaxDurchgang As Integer

        dt = New DataTable

        dt.Columns.Add(New DataColumn("Artname", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("Ortsbezeichnung", Type.GetType("System.String")))

        ' Ersterfassung
        dt.Columns.Add(New DataColumn("Jahr_Ersterfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Anzahl_Min_Ersterfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Anzahl_Max_Ersterfassung", Type.GetType("System.Int32")))

        dt.Columns.Add(New DataColumn("Unsicher_Ersterfassung", Type.GetType("System.Boolean")))
        dt.Columns.Add(New DataColumn("NichtKartiert_Ersterfassung", Type.GetType("System.Boolean")))

        ' Max. Durchgang:
        dt.Columns.Add(New DataColumn("Max_Durchgang", Type.GetType("System.Int32")))

        ' Schleife über die folgenden Durchgange
        MaxDurchgang = GetMaxDurchgang()

        If MaxDurchgang > 1 Then
            For idx As Integer = 2 To MaxDurchgang
                dt.Columns.Add(New DataColumn("Jahr_" & idx, Type.GetType("System.Int32")))
                dt.Columns.Add(New DataColumn("Anzahl_Min_" & idx, Type.GetType("System.Int32")))
                dt.Columns.Add(New DataColumn("Anzahl_Max_" & idx, Type.GetType("System.Int32")))

                dt.Columns.Add(New DataColumn("Unsicher_" & idx, Type.GetType("System.Boolean")))
                dt.Columns.Add(New DataColumn("NichtKartiert_" & idx, Type.GetType("System.Boolean")))
            Next
        End If

        For Each ID_Art In GetArten()
            For Each GUID_Ort In GetOrte(ID_Art)
                dr = dt.NewRow
                blnOK = False

                With dr
                    .Item("Artname") = Application.NetObjects.ArtData(ID_Art).Art_Deutsch
                    .Item("Ortsbezeichnung") = GetOrtsbezeichnung(GUID_Ort)
                    .Item("Max_Durchgang") = GetMaxDurchgang(GUID_Ort)

                    ' Ersterfassung:
                    data = GetDataErfassung(GUID_Ort, ID_Art, 1)
                    If data.Durchgang > 0 Then
                        .Item("Jahr_Ersterfassung") = data.Jahr
                        .Item("Anzahl_Min_Ersterfassung") = data.AnzahlMin
                        .Item("Anzahl_Max_Ersterfassung") = data.AnzahlMax
                        If data.IsUnsicher Then .Item("Unsicher_Ersterfassung") = True
                        If data.IsNichtKartiert Then .Item("NichtKartiert_Ersterfassung") = True

                        blnOK = True
                    Else
                        .Item("Jahr_Ersterfassung") = DBNull.Value
                        .Item("Anzahl_Min_Ersterfassung") = DBNull.Value
                        .Item("Anzahl_Max_Ersterfassung") = DBNull.Value
                    End If

                    ' Schleife über die folgenden Kontrollen:
                    For idx As Integer = 2 To MaxDurchgang
                        data = GetDataErfassung(GUID_Ort, ID_Art, idx)
                        If data.Durchgang > 0 Then
                            .Item("Jahr_" & idx) = data.Jahr
                            .Item("Anzahl_Min_" & idx) = data.AnzahlMin
                            .Item("Anzahl_Max_" & idx) = data.AnzahlMax
                            If data.IsUnsicher Then .Item("Unsicher_" & idx) = True
                            If data.IsNichtKartiert Then .Item("NichtKartiert_" & idx) = True

                            blnOK = True
                        Else
                            .Item("Jahr_" & idx.ToString) = DBNull.Value
                            .Item("Anzahl_Min_" & idx) = DBNull.Value
                            .Item("Anzahl_Max_" & idx) = DBNull.Value
                        End If
                    Next
                End With

                ' A row is kept if any pass, first or later, produced a record for this species at
                ' this location.
                If blnOK Then dt.Rows.Add(dr)
            Next
        Next

        Return dt
    End Function

    ''' <summary>
    ''' One row per species, summing counts over all of its locations for pass 1 and for each later
    ''' pass, with the years joined as sorted text and a trend text per later pass. Every species in
    ''' _Data gets a row, even one with no pass-1 record.
    ''' </summary>
    Private Function GetDataTableSummaryFull() As DataTable
        Dim dt As DataTable
        Dim dr As DataRow
        Dim data As clsSPAData

        Dim MaxDurchgang As Integer = 0
        Dim GUIDs_Ort As List(Of String)

        Dim sJahr As New Text.StringBuilder

        Dim AnzahlMin_Ersterfassung As Integer = 0
        Dim AnzahlMax_Ersterfassung As Integer = 0
        Dim Jahr_Ersterfassung As New SortedSet(Of Integer)

        Dim AnzahlMin_Current As Integer = 0
        Dim AnzahlMax_Current As Integer = 0
        Dim Jahr_Current As New SortedSet(Of Integer)

        Dim AnzahlMaxTendenz_Last As Double = 0
        Dim AnzahlMaxTendenz_Current As Double = 0

        Dim Unsicher_Ersterfassung As Boolean = False
        Dim Unsicher_Current As Boolean = False
        Dim NichtKartiert_Ersterfassung As Boolean = False
        Dim NichtKartiert_Current As Boolean = False

        dt = New DataTable

        dt.Columns.Add(New DataColumn("Artname", Type.GetType("System.String")))

        ' Tendenz:
        MaxDurchgang = GetMaxDurchgang()

        If MaxDurchgang > 1 Then
            For idx = 2 To MaxDurchgang
                dt.Columns.Add(New DataColumn("SPATendenz_" & idx, Type.GetType("System.String")))
                dt.Columns.Add(New DataColumn("SPATendenzValue_" & idx, Type.GetType("System.String")))
            Next
        End If

        ' Ersterfassung:
        dt.Columns.Add(New DataColumn("Jahr_Ersterfassung", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("Anzahl_Min_Ersterfassung", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Anzahl_Max_Ersterfassung", Type.GetType("System.Int32")))

        dt.Columns.Add(New DataColumn("Unsicher_Ersterfassung", Type.GetType("System.Boolean")))
        dt.Columns.Add(New DataColumn("NichtKartiert_Ersterfassung", Type.GetType("System.Boolean")))

        ' Schleife über die folgenden Kontrollen:
        If MaxDurchgang > 1 Then
            For idx = 2 To MaxDurchgang
                dt.Columns.Add(New DataColumn("Jahr_" & idx, Type.GetType("System.String")))
                dt.Columns.Add(New DataColumn("Anzahl_Min_" & idx, Type.GetType("System.Int32")))
                dt.Columns.Add(New DataColumn("Anzahl_Max_" & idx, Type.GetType("System.Int32")))

                dt.Columns.Add(New DataColumn("Unsicher_" & idx, Type.GetType("System.Boolean")))
                dt.Columns.Add(New DataColumn("NichtKartiert_" & idx, Type.GetType("System.Boolean")))
            Next
        End If

        ' Alle Arten durchlaufen:
        For Each ID_Art In GetArten()
            AnzahlMin_Ersterfassung = 0
            AnzahlMax_Ersterfassung = 0
            Jahr_Ersterfassung.Clear()

            Unsicher_Ersterfassung = False
            NichtKartiert_Ersterfassung = False

            ' Ersterfassung für alle Orte:
            GUIDs_Ort = GetOrte(ID_Art)

            ' Pass-1 sums and flags are collected over the locations of this species only; a
            ' missing record adds nothing.
            For Each GUID_Ort In GUIDs_Ort
                data = GetDataErfassung(GUID_Ort, ID_Art, 1)

                If data.Durchgang > 0 Then
                    AnzahlMin_Ersterfassung += data.AnzahlMin
                    AnzahlMax_Ersterfassung += data.AnzahlMax

                    If Not Jahr_Ersterfassung.Contains(data.Jahr) Then
                        Jahr_Ersterfassung.Add(data.Jahr)
                    End If

                    If data.IsUnsicher Then Unsicher_Ersterfassung = True
                    If data.IsNichtKartiert Then NichtKartiert_Ersterfassung = True
                End If
            Next

            ' Einfügen der Werte:
            dr = dt.NewRow
            dr.Item("Artname") = Application.NetObjects.ArtData(ID_Art).Art_Deutsch

            ' When no location has a pass-1 record, the pass-1 columns stay null, but the trend
            ' for later passes is still computed from the zero sums.
            If Jahr_Ersterfassung.Count > 0 Then
                sJahr.Clear()

                For Each Jahr In Jahr_Ersterfassung
                    If sJahr.Length > 0 Then sJahr.Append(", ")
                    sJahr.Append(Jahr)
                Next

                dr.Item("Jahr_Ersterfassung") = sJahr.ToString
                dr.Item("Anzahl_Min_Ersterfassung") = AnzahlMin_Ersterfassung
                dr.Item("Anzahl_Max_Ersterfassung") = AnzahlMax_Ersterfassung
                dr.Item("Unsicher_Ersterfassung") = Unsicher_Ersterfassung
                dr.Item("NichtKartiert_Ersterfassung") = NichtKartiert_Ersterfassung
            End If

            ' Schleife über die folgenden Kontrollen:
            If MaxDurchgang > 1 Then
                For idx = 2 To MaxDurchgang
                    AnzahlMin_Current = 0
                    AnzahlMax_Current = 0
                    Unsicher_Current = False
                    NichtKartiert_Current = False
                    Jahr_Current.Clear()

                    For Each GUID_Ort In GUIDs_Ort
                        data = GetDataErfassung(GUID_Ort, ID_Art, idx)

                        If data.Durchgang > 0 Then
                            AnzahlMin_Current += data.AnzahlMin
                            AnzahlMax_Current += data.AnzahlMax

                            If Not Jahr_Current.Contains(data.Jahr) Then
                                Jahr_Current.Add(data.Jahr)
                            End If

                            If data.IsUnsicher Then Unsicher_Current = True
                            If data.IsNichtKartiert Then NichtKartiert_Current = True
                        End If
                    Next

                    ' Einfügen der Werte:
                    AnzahlMaxTendenz_Last = AnzahlMin_Current / AnzahlMin_Ersterfassung
                    AnzahlMaxTendenz_Current = AnzahlMax_Current / AnzahlMax_Ersterfassung

                    sJahr.Clear()

                    For Each Jahr In Jahr_Current
                        If sJahr.Length > 0 Then sJahr.Append(", ")
                        sJahr.Append(Jahr)
                    Next

                    ' The trend is the mean of the two ratios. Example: pass 1 sums to min 10 and
                    ' max 20, pass 2 to min 15 and max 20, giving ratios 1.5 and 1.0 and a mean of
                    ' 1.25, which yields "21 bis 30 %" and "+ 25 %".
                    dr.Item("SPATendenz_" & idx) = GetTendenzText((AnzahlMaxTendenz_Current + AnzahlMaxTendenz_Last) / 2)
                    dr.Item("SPATendenzValue_" & idx) = GetTendenzValueText((AnzahlMaxTendenz_Current + AnzahlMaxTendenz_Last) / 2)
                    dr.Item("Jahr_" & idx.ToString) = sJahr.ToString
                    dr.Item("Anzahl_Min_" & idx) = AnzahlMin_Current
                    dr.Item("Anzahl_Max_" & idx) = AnzahlMax_Current
                    dr.Item("Unsicher_" & idx) = Unsicher_Current
                    dr.Item("NichtKartiert_" & idx) = NichtKartiert_Current
                Next
            End If

            dt.Rows.Add(dr)

        Next

        Return dt
    End Function

    ''' <summary>
    ''' One row per species, comparing the pass-1 sums over its locations with the sums taken at
    ''' each location's own highest pass, and turning them into one overall trend.
    ''' </summary>
    Private Function GetDataTableSummaryShort() As DataTable
        Dim dt As DataTable
        Dim dr As DataRow
        Dim data As clsSPAData

        Dim GUIDs_Ort As List(Of String)
        Dim MaxDurchgang As Integer

        Dim AnzahlMin_First As Integer
        Dim AnzahlMax_First As Integer
        Dim AnzahlMin_Last As Integer
        Dim AnzahlMax_Last As Integer

        Dim SPATendenz_Last As Double = 0.0
        Dim SPATendenz_Current As Double = 0.0
        Dim SPATendenz As Double = 0.0

        Dim Unsicher_Erstendenz As Boolean = False
        Dim Unsicher_Endtendenz As Boolean = False
        Dim NichtKartiert_Erstendenz As Boolean = False
        Dim NichtKartiert_Endtendenz As Boolean = False

        dt = New DataTable
        dt.Columns.Add(New DataColumn("Artname", Type.GetType("System.String")))

        dt.Columns.Add(New DataColumn("SPATendenz", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("SPATendenzValue", Type.GetType("System.String")))

        dt.Columns.Add(New DataColumn("Anzahl_Min_First", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Anzahl_Max_First", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Unsicher_Ersterfassung", Type.GetType("System.Boolean")))
        dt.Columns.Add(New DataColumn("NichtKartiert_Ersterfassung", Type.GetType("System.Boolean")))
        dt.Columns.Add(New DataColumn("Anzahl_Min_Last", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Anzahl_Max_Last", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Unsicher_Last", Type.GetType("System.Boolean")))
        dt.Columns.Add(New DataColumn("NichtKartiert_Last", Type.GetType("System.Boolean")))

        For Each ID_Art In GetArten()
            AnzahlMin_First = 0
            AnzahlMax_First = 0
            AnzahlMin_Last = 0
            AnzahlMax_Last = 0

            Unsicher_Erstendenz = False
            Unsicher_Endtendenz = False
            NichtKartiert_Erstendenz = False
            NichtKartiert_Endtendenz = False

            GUIDs_Ort = GetOrte(ID_Art)

            For Each GUID_Ort In GUIDs_Ort
                data = GetDataErfassung(GUID_Ort, ID_Art, 1)

                If data.Durchgang > 0 Then
                    AnzahlMin_First += data.AnzahlMin
                    AnzahlMax_First += data.AnzahlMax
                    If data.IsUnsicher Then Unsicher_Erstendenz = True
                    If data.IsNichtKartiert Then NichtKartiert_Erstendenz = True
                End If
            Next

            ' Unlike the pass-1 loop, this loop has no Durchgang check, so each location adds
            ' whatever GetDataErfassung returns for its highest pass, including the fallback
            ' object on a miss.
            For Each GUID_Ort In GUIDs_Ort
                MaxDurchgang = GetMaxDurchgang(GUID_Ort)
                data = GetDataErfassung(GUID_Ort, ID_Art, MaxDurchgang)

                AnzahlMin_Last += data.AnzahlMin
                AnzahlMax_Last += data.AnzahlMax
                If data.IsUnsicher Then Unsicher_Endtendenz = True
                If data.IsNichtKartiert Then NichtKartiert_Endtendenz = True
            Next

            dr = dt.NewRow

            With dr
                .Item("Artname") = Application.NetObjects.ArtData(ID_Art).Art_Deutsch
                .Item("Anzahl_Min_First") = AnzahlMin_First
                .Item("Anzahl_Max_First") = AnzahlMax_First
                .Item("Anzahl_Min_Last") = AnzahlMin_Last
                .Item("Anzahl_Max_Last") = AnzahlMax_Last

                ' Same averaged min/max ratio as in the full summary. Example: first sums min 8
                ' and max 10, last sums min 4 and max 6, giving (0.5 + 0.6) / 2 = 0.55, which
                ' yields "-41 bis -60 %" and "- 45 %".
                SPATendenz_Last = AnzahlMin_Last / AnzahlMin_First
                SPATendenz_Current = AnzahlMax_Last / AnzahlMax_First
                SPATendenz = (SPATendenz_Current + SPATendenz_Last) / 2

                .Item("SPATendenz") = GetTendenzText(SPATendenz)
                .Item("SPATendenzValue") = GetTendenzValueText(SPATendenz)

                .Item("Unsicher_Ersterfassung") = Unsicher_Erstendenz
                .Item("Unsicher_Last") = Unsicher_Endtendenz
                .Item("NichtKartiert_Ersterfassung") = NichtKartiert_Erstendenz
                .Item("NichtKartiert_Last") = NichtKartiert_Endtendenz
            End With

            dt.Rows.Add(dr)
        Next

        Return dt
    End Function

    ''' <summary>
    ''' Turns a ratio into a signed percentage change. Zero gives an empty string, Infinity "&gt;
    ''' 100 %" and NaN "- 100 %".
    ''' </summary>
    Private Function GetTendenzValueText(ByVal dTendenz As Double) As String
        Dim sText As String
        Dim iValue As Integer

        If dTendenz = 0 Then Return ""

        If Double.IsInfinity(dTendenz) Then Return "> 100 %"
        If Double.IsNaN(dTendenz) Then Return "- 100 %"

        ' The conversion of the Double to Integer rounds to the nearest whole number, with halves
        ' rounded to even. Example: 0.7 gives 70, which becomes "- 30 %", and 1.0 gives "± 0 %".
        iValue = dTendenz * 100

        If iValue = 100 Then
            sText = "± 0 %"
            Return sText

        ElseIf iValue > 100 Then
            iValue -= 100
            sText = "+ " & iValue & " %"

            Return sText

        ElseIf iValue < 100 Then
            iValue = 100 - iValue
            sText = "- " & iValue & " %"

            Return sText

        End If

        Return ""
    End Function

    ''' <summary>
    ''' Maps a ratio onto percentage bands, checked from the top down, so the first matching
    ''' threshold wins. Example: 1.25 fails &gt; 1.3 but passes &gt; 1.2, giving "21 bis 30 %". NaN
    ''' fails every comparison and ends in the last band, while Infinity passes &gt; 2.
    ''' </summary>
    Private Function GetTendenzText(ByVal dTendenz As Double) As String
        If dTendenz = 0 Then Return ""

        If dTendenz > 2 Then Return "> 100 %"
        If dTendenz > 1.5 Then Return "51 bis 100 %"
        If dTendenz > 1.4 Then Return "41 bis 50 %"
        If dTendenz > 1.3 Then Return "31 bis 40 %"
        If dTendenz > 1.2 Then Return "21 bis 30 %"
        If dTendenz >= 1.1 Then Return "10 bis 20 %"
        ' The band from 0.9 up to 1.1 (1.1 itself excluded) counts as no real change.
        If dTendenz >= 0.9 Then Return "±10 %"
        If dTendenz >= 0.8 Then Return "-10 bis -20 %"
        If dTendenz >= 0.7 Then Return "-21 bis -30 %"
        If dTendenz >= 0.6 Then Return "-31 bis -40 %"
        If dTendenz >= 0.4 Then Return "-41 bis -60 %"

        Return "-61 bis -100 %"
    End Function

    ''' <summary>
    ''' Linear search over _Data, so when several records share location, species and pass, the
    ''' first one stored wins. Locations are compared with GUID_Equal, not by plain string equality.
    ''' Without a match it returns a new empty clsSPAData, which callers detect with Durchgang &gt;
    ''' 0.
    ''' </summary>
    Private Function GetDataErfassung(GUID_Ort As String, ID_Art As Integer, Durchgang As Integer) As clsSPAData
        For Each data As clsSPAData In _Data
            If ID_Art <> data.ID_Art Then Continue For
            If data.Durchgang <> Durchgang Then Continue For
            If Not GUID_Equal(data.GUID_Ort, GUID_Ort) Then Continue For

            Return data
        Next

        Return New clsSPAData
    End Function

    ''' <summary>
    ''' Highest pass over every location; returns 0 when DoWork has stored no passes.
    ''' </summary>
    Private Function GetMaxDurchgang() As Integer
        Dim Maximum As Integer = 0

        For Each key In _Durchgaenge.Keys
            For Each MaxDurchgang In _Durchgaenge(key)
                If MaxDurchgang > Maximum Then Maximum = MaxDurchgang
            Next
        Next

        Return Maximum
    End Function

    ''' <summary>
    ''' Highest pass of the locations whose keys match according to GUID_Equal; returns 0 for a
    ''' location with no recorded passes.
    ''' </summary>
    Private Function GetMaxDurchgang(GUID_Ort As String) As Integer
        Dim Maximum As Integer = 0

        For Each key In _Durchgaenge.Keys
            If Not GUID_Equal(key, GUID_Ort) Then Continue For

            For Each MaxDurchgang In _Durchgaenge(key)
                If MaxDurchgang > Maximum Then Maximum = MaxDurchgang
            Next
        Next

        Return Maximum
    End Function

    ''' <summary>
    ''' Distinct species IDs in the order they first appear in _Data; the list sets the row order of
    ''' every table.
    ''' </summary>
    Private Function GetArten() As List(Of Integer)
        Dim List As New List(Of Integer)

        For Each data As clsSPAData In _Data
            If List.Contains(data.ID_Art) Then Continue For
            List.Add(data.ID_Art)
        Next

        Return List
    End Function

    ''' <summary>
    ''' Distinct location GUIDs recorded for one species, in first-appearance order. Duplicates are
    ''' removed with exact string matching, not GUID_Equal.
    ''' </summary>
    Private Function GetOrte(ID_Art) As List(Of String)
        Dim List As New List(Of String)

        For Each data As clsSPAData In _Data
            If data.ID_Art <> ID_Art Then Continue For
            If List.Contains(data.GUID_Ort) Then Continue For

            List.Add(data.GUID_Ort)
        Next

        Return List
    End Function

    ''' <summary>
    ''' Takes the name from the first record at that location and returns an empty string if there
    ''' is none.
    ''' </summary>
    Private Function GetOrtsbezeichnung(GUID_Ort As String) As String
        For Each data As clsSPAData In _Data
            If GUID_Equal(data.GUID_Ort, GUID_Ort) = False Then Continue For

            Return data.Ortsbezeichnung
        Next

        Return ""
    End Function


#End Region

    ''' <summary>
    ''' NoWork when idle, InProgress while DoWork runs, and CancelQuestioned once a stop has been
    ''' requested.
    ''' </summary>
    Public Enum eWorkState
        NoWork
        InProgress
        CancelQuestioned
    End Enum

End Class
