' Buffers survey records (Aufnahme, with their detail rows) and observation records (Beobachtung,
' with Zusatz, detail, count and literature rows), then writes them to the database in batches
' rather than one statement per record. Each Add call checks a record, fills some defaults, and
' passes it to one of two paths chosen per call by UseBulkImport. The bulk path appends rows to
' in-memory DataTables shaped like the target tables. The multi-insert path appends preformatted
' SQL value tuples to string lists. When any buffer of a kind reaches its flush interval, the Add
' call writes that kind out; primary keys are counted up locally from a table maximum read on
' first need. Rows below the interval stay in memory until the caller calls Flush after the last
' Add.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums

Public Class clsMultiImport

#Region "Fields"

    ''' <summary>
    ''' Row count at which an Add on the bulk path triggers a flush. It is compared with each
    ''' pending DataTable on its own, so one large child table can force a flush while the main
    ''' table is still small.
    ''' </summary>
    Private _FlushIntervall_BulkImport As Integer = 1000
    ''' <summary>
    ''' Tuple count at which an Add on the multi-insert path triggers a flush, compared with each
    ''' pending string list on its own. The property setter never lets it rise above 900.
    ''' </summary>
    Private _FlushIntervall_MultiInsert As Integer = 900

    ''' <summary>
    ''' Pending VALUES tuples for tblDaten, one string per observation, in the column order that
    ''' Flush_Beobachtungen_MultiImport declares. Each list in this group is emptied only after its
    ''' INSERT reports affected rows, so a failed write keeps the tuples for the next flush.
    ''' </summary>
    Private _MultiInsert_Beobachtungen As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Zusatz tuples taken from each observation's Zusatz.InsertSQL. Exactly one is added per
    ''' observation, so this list grows in step with _MultiInsert_Beobachtungen until the two are
    ''' flushed.
    ''' </summary>
    Private _MultiInsert_Beobachtungen_Zusatz As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Literature-mapping tuples, added only for observations whose GUID_Literatur is not empty, so
    ''' this list is usually shorter than the main list.
    ''' </summary>
    Private _MultiInsert_Beobachtungen_Literatur As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Detail tuples from each detail object's InsertSQL, already linked to their observation
    ''' through GUID_Daten before they are added.
    ''' </summary>
    Private _MultiInsert_Details As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Count tuples from each count's InsertSQL; counts whose ID_AnzahlTyp is 0 are never added.
    ''' </summary>
    Private _MultiInsert_Anzahlen As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Survey tuples for tblAufnahme, one per survey, in the column order of
    ''' Flush_Aufnahmen_MultiImport.
    ''' </summary>
    Private _MultiInsert_Aufnahmen As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Survey detail tuples; they are written only after the survey tuples they belong to, or on
    ''' their own when no survey tuples are pending.
    ''' </summary>
    Private _MultiInsert_AufnahmeDetails As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Last ID_Daten handed out on the multi-insert path. 0 means the next observation without its
    ''' own ID first reads the table maximum. It is set back to 0 after tblDaten rows are written.
    ''' </summary>
    Private _MultiInsert_ID_Daten As Integer = 0
    ''' <summary>
    ''' Last ID_Mapping handed out on the multi-insert path, with 0 meaning the table maximum is
    ''' read on next use. No flush in this class sets it back to 0, so later mappings keep counting
    ''' from the last value.
    ''' </summary>
    Private _MultiInsert_ID_Mapping As Integer = 0
    ''' <summary>
    ''' Last ID_Aufnahme handed out on the multi-insert path. It is cleared after a successful
    ''' survey insert so the next survey reads the new maximum.
    ''' </summary>
    Private _MultiInsert_ID_Aufnahme As Integer = 0

    ''' <summary>
    ''' Bulk buffers, one per target table. Each is created on first need from a zero-row query, so
    ''' its columns match the live table. It is disposed and set to Nothing once its own bulk write
    ''' succeeds.
    ''' </summary>
    Private _Bulk_tblDaten As DataTable = Nothing
    Private _Bulk_tblDatenZusatz As DataTable = Nothing
    Private _Bulk_tblDetails As DataTable = Nothing
    Private _Bulk_tblDatenAnzahl As DataTable = Nothing
    Private _Bulk_tblLiteraturMapping As DataTable = Nothing
    Private _Bulk_tblAufnahme As DataTable = Nothing
    Private _Bulk_tblAufnahmeDetails As DataTable = Nothing

    ''' <summary>
    ''' Key counters for the bulk path. Each is set back to 0 only when its DataTable is created
    ''' anew, so the first row after a successful flush reads the table maximum again.
    ''' </summary>
    Private _Bulk_ID_Daten As Integer = 0
    Private _Bulk_ID_Mapping As Integer = 0
    Private _Bulk_ID_Aufnahme As Integer = 0

    ''' <summary>
    ''' Distinct place GUIDs queued while UpdateOrtsdaten is on. Flush_Update_Ortsdaten processes
    ''' each one once and then empties the list.
    ''' </summary>
    Private _UpdateOrtsdaten_GUIDs_Ort As List(Of String) = New List(Of String)

#End Region

#Region "Properties"

    ''' <summary>
    ''' Timeout handed to every query and bulk writer call that takes one. The constructor copies it
    ''' from the database object, so a different value must be set after construction.
    ''' </summary>
    Public Property CommandTimeOut As Integer = 0

    ''' <summary>
    ''' Only permits the bulk path. UseBulkImport still decides per call whether the current
    ''' connection can take it.
    ''' </summary>
    Public Property AllowBulkImport As Boolean = False

    ''' <summary>
    ''' Re-evaluated on every Add and flush call. SQL Server connections always qualify. Oracle and
    ''' PostgreSQL connections qualify only while no transaction is open. Every other connection
    ''' type uses multi-row INSERT statements. Each path flushes only its own buffers. Rows buffered
    ''' before a transaction is opened or closed on Oracle or PostgreSQL can therefore sit in the
    ''' other path's buffers after the switch.
    ''' </summary>
    Private ReadOnly Property UseBulkImport As Boolean
        Get

            If Not AllowBulkImport Then
                Return False
            End If

            ' Checked before any type test so that the tests below never read the connection of a
            ' missing application.
            If Application Is Nothing Then
                Return False
            End If

            ' SQL Server qualifies whether or not a transaction is open; its bulk writer below
            ' receives the current transaction.
            If TypeOf Application.Database.OLEDBConnection Is System.Data.SqlClient.SqlConnection Then
                Return True
            End If

            ' Oracle qualifies only outside a transaction. Inside one, records go through INSERT
            ' ALL statements instead.
            If TypeOf Application.Database.OLEDBConnection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

                If Application.Database.HasTransaction Then
                    Return False
                Else
                    Return True
                End If

            End If

            If TypeOf Application.Database.OLEDBConnection Is Npgsql.NpgsqlConnection Then

                If Application.Database.HasTransaction Then
                    Return False
                Else
                    Return True
                End If

            End If

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Supplies the connection, transaction, DBMS kind, current user, species data and helper
    ''' objects used by every method. Apart from UseBulkImport, members read it without a null
    ''' check.
    ''' </summary>
    Public Property Application As clsApplication = Nothing

    ''' <summary>
    ''' The setter clamps values above 10000 down to 10000 and sets no lower bound. With 0 or less,
    ''' every bulk Add flushes, because a table's row count is always at least zero.
    ''' </summary>
    Public Property FlushIntervall_BulkImport As Integer
        Get
            Return _FlushIntervall_BulkImport
        End Get
        Set(value As Integer)

            _FlushIntervall_BulkImport = value

            ' A value of 25000 is stored as 10000; 500 is stored unchanged.
            If _FlushIntervall_BulkImport > 10000 Then _FlushIntervall_BulkImport = 10000

        End Set
    End Property

    ''' <summary>
    ''' For SQL Server Compact the getter returns 1 whatever was set, so every survey or observation
    ''' is flushed by the Add that buffered it. For every other DBMS it returns the stored value.
    ''' The getter reads Application.Database.DBMS, so Application must be set before it is used.
    ''' </summary>
    Public Property FlushIntervall_MultiInsert As Integer
        Get

            Select Case Application.Database.DBMS
                Case eDBMS.eAccess
                    Debug.Print("")
                Case eDBMS.Firebird2_1_ODBC
                    Debug.Print("")

                Case eDBMS.eMySQL
                    Debug.Print("")

                Case eDBMS.eMySQL
                    Debug.Print("")

                Case eDBMS.eOracle, eDBMS.eOracle

                Case eDBMS.ePostGreSQL
                Case eDBMS.eSQLServerCompact
                    Return 1
                Case eDBMS.eSQLServer

            End Select

            ' Stored value for every DBMS other than SQL Server Compact, already capped to 900 by
            ' the setter.
            Return _FlushIntervall_MultiInsert

        End Get
        Set(value As Integer)

            ' Values above 900 are cut to 900, so setting 2000 stores 900. Smaller values,
            ' including 0 or negatives, are kept as given, and 0 makes every multi-insert Add
            ' flush.
            _FlushIntervall_MultiInsert = value

            If _FlushIntervall_MultiInsert > 900 Then _FlushIntervall_MultiInsert = 900

        End Set
    End Property

    ''' <summary>
    ''' When on, Add_Beobachtung queues each qualifying observation's place so
    ''' Flush_Update_Ortsdaten can refresh it after the rows are written.
    ''' </summary>
    Public Property UpdateOrtsdaten As Boolean = False

    ''' <summary>
    ''' Runs both checks even after the first fails, so LastCanStoreErrors can hold two messages at
    ''' once. A record whose category is Alle fails. A record whose three species IDs (ID_Art,
    ''' ID_Art_Negativnachweis, ID_Art_NichtKartiert) are all 0 fails. A single non-zero species ID
    ''' is enough to pass the second check.
    ''' </summary>
    Private ReadOnly Property CanStore_Beobachtung(oBeobachtung As clsMultiImport_Beobachtung) As Boolean
        Get

            CanStore_Beobachtung = True

            ' Each check starts from an empty list, so LastCanStoreErrors always describes the
            ' most recently checked record only.
            _LastCanStoreErrors.Clear()

            ' Alle is the enum value treated here as no category chosen.
            If oBeobachtung.ID_Kategorie = clsEnums.eKategorie.Alle Then
                CanStore_Beobachtung = False
                _LastCanStoreErrors.Add("Es wurde keine Kategorie angegeben.")
            End If

            ' Example: ID_Art 0 with ID_Art_Negativnachweis 42 passes, because only all three
            ' being 0 is rejected.
            If oBeobachtung.ID_Art = 0 AndAlso oBeobachtung.ID_Art_Negativnachweis = 0 AndAlso oBeobachtung.ID_Art_NichtKartiert = 0 Then
                CanStore_Beobachtung = False
                _LastCanStoreErrors.Add("Es wurde keine Art angegeben.")
            End If

        End Get
    End Property

    ''' <summary>
    ''' Clears the shared error list, so messages from an earlier observation check do not remain
    ''' after a survey check.
    ''' </summary>
    Private ReadOnly Property CanStore_Aufnahme(oAufnahme As clsMultiImport_Aufnahme) As Boolean
        Get

            CanStore_Aufnahme = True

            _LastCanStoreErrors.Clear()

        End Get
    End Property

    ''' <summary>
    ''' Shared by both CanStore checks. The public property hands out this same list instance, so a
    ''' caller holding the reference sees it cleared and refilled on the next Add.
    ''' </summary>
    Private _LastCanStoreErrors As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Read it right after an Add that returned False to learn why; the next Add call replaces its
    ''' content.
    ''' </summary>
    Public ReadOnly Property LastCanStoreErrors() As List(Of String)
        Get
            Return _LastCanStoreErrors
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Needs a non-null application, because the timeout is read from Application.Database at once.
    ''' </summary>
    Sub New(Application As clsApplication)

        Me.Application = Application

        ' Copies the database's timeout as the starting value for CommandTimeOut.
        Me.CommandTimeOut = Me.Application.Database.CommandTimeOut

    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Returns False and buffers nothing when there is no connection, when GUID_Aufnahme is blank,
    ''' or when the survey check fails. Otherwise it hands the record to the bulk or the
    ''' multi-insert path. The result is that path's result, which reports buffering, not whether a
    ''' triggered flush succeeded.
    ''' </summary>
    Public Function Add_Aufnahme(oAufnahme As clsMultiImport_Aufnahme) As Boolean
        If Me.Application.Database.OLEDBConnection Is Nothing Then
            oAufnahme = Nothing
            Return False
        End If

        ' GUID_Aufnahme is the link the detail rows inherit below, so a survey without it is
        ' refused before anything is buffered.
        If oAufnahme.GUID_Aufnahme.Trim = "" Then
            oAufnahme = Nothing
            Return False
        End If

        If Not Me.CanStore_Aufnahme(oAufnahme) Then
            oAufnahme = Nothing
            Return False
        End If

        ' Changes the caller's object: a blank GUID_User becomes the current user's GUID in
        ' standard form, so both paths always write an owner.
        If oAufnahme.GUID_User.Trim = "" Then oAufnahme.GUID_User = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Me.Application.User.GUID_User)

        ' The path is chosen for this record alone; see UseBulkImport for what happens when the
        ' choice changes between calls.
        If Me.UseBulkImport Then
            Return Add_Aufnahme_BulkImport(oAufnahme)
        Else
            Return Add_Aufnahme_MultiImport(oAufnahme)
        End If

    End Function

    ''' <summary>
    ''' Appends one tblAufnahme row, plus one tblAufnahmeDetails row per detail. Returns False only
    ''' when a schema query fails, before any row is added. A flush it triggers does not change the
    ''' True result.
    ''' </summary>
    Private Function Add_Aufnahme_BulkImport(oAufnahme As clsMultiImport_Aufnahme) As Boolean

        ' The zero-row query (WHERE 1=0) returns only the table's columns. That gives a DataTable
        ' whose schema matches tblAufnahme without loading any data. The query is issued with the
        ' current transaction.
        If _Bulk_tblAufnahme Is Nothing Then

            Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblAufnahme WHERE 1=0", Me.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
            If ds Is Nothing Then
                Return False
            End If

            _Bulk_tblAufnahme = ds.Tables(0)
            ' A new table means no survey IDs are pending in memory, so the counter is cleared to
            ' force a new maximum lookup below.
            _Bulk_ID_Aufnahme = 0

        End If

        ' Created independently of the survey table. If an earlier flush wrote the surveys but not
        ' the details, only the survey table is rebuilt, and the kept detail rows stay in this
        ' one.
        If _Bulk_tblAufnahmeDetails Is Nothing Then

            Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblAufnahmeDetails WHERE 1=0", Me.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
            If ds Is Nothing Then
                Return False
            End If

            _Bulk_tblAufnahmeDetails = ds.Tables(0)

        End If

        ' A survey with its own positive ID is stored under that ID and moves the counter there,
        ' so later surveys without an ID continue from it. Otherwise the counter is seeded once
        ' from the table maximum and then incremented. With a maximum of 57, the next two surveys
        ' get 58 and 59. After a survey that brings ID 100, the next one gets 101.
        If oAufnahme.ID_Aufnahme > 0 Then
            _Bulk_ID_Aufnahme = oAufnahme.ID_Aufnahme
        Else
            If _Bulk_ID_Aufnahme = 0 Then _Bulk_ID_Aufnahme = Me.Application.NetObjects.Access.DMax(Me.Application.Database.OLEDBConnection, "ID_Aufnahme", "tblAufnahme", "", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True)
            _Bulk_ID_Aufnahme += 1
        End If

        Dim row As DataRow = _Bulk_tblAufnahme.NewRow()

        ' Optional GUIDs, dates and RefID are assigned only when present. Otherwise the column
        ' keeps the new row's default value.
        With row

            If oAufnahme.GUID_Aufnahme.Trim <> "" Then .Item("GUID_Aufnahme") = oAufnahme.GUID_Aufnahme
            If oAufnahme.GUID_User.Trim <> "" Then .Item("GUID_User") = oAufnahme.GUID_User
            If oAufnahme.GUID_Beobachter.Trim <> "" Then .Item("GUID_Beobachter") = oAufnahme.GUID_Beobachter
            If oAufnahme.GUID_Ort.Trim <> "" Then .Item("GUID_Ort") = oAufnahme.GUID_Ort
            If oAufnahme.GUID_Import.Trim <> "" Then .Item("GUID_Import") = oAufnahme.GUID_Import
            If oAufnahme.GUID_Datenbankherkunft.Trim <> "" Then .Item("GUID_Datenbankherkunft") = oAufnahme.GUID_Datenbankherkunft
            If oAufnahme.Datum.HasValue Then .Item("Datum") = oAufnahme.Datum.Value
            If oAufnahme.Datum_Genehmigung.HasValue Then .Item("DatumGenehmigung") = oAufnahme.Datum_Genehmigung.Value
            If oAufnahme.RefID > 0 Then .Item("RefID") = oAufnahme.RefID

            ' These columns are always assigned, with 0 for unset IDs. Text values are trimmed
            ' first, so the text properties must not be Nothing.
            .Item("ID_Aufnahme") = _Bulk_ID_Aufnahme
            .Item("ID_Art") = oAufnahme.ID_Art
            .Item("ID_Aufnahmetyp") = oAufnahme.ID_Aufnahmetyp
            .Item("Gesamtdeckung") = oAufnahme.Gesamtdeckung
            .Item("Lage") = oAufnahme.Lage
            .Item("Hangneigung") = oAufnahme.Hangneigung
            .Item("ReferenzNr") = oAufnahme.ReferenzNr

            ' Trimming here matches the multi-insert path, which also trims these texts before
            ' formatting them.
            .Item("Boden") = oAufnahme.Boden.Trim
            .Item("WeitereBeobachter") = oAufnahme.WeitereBeobachter.Trim
            .Item("Aktenzeichen") = oAufnahme.Aktenzeichen.Trim
            .Item("Abschnitt") = oAufnahme.Abschnitt.Trim
            .Item("Lagebeschreibung") = oAufnahme.Lagebeschreibung.Trim
            .Item("Bemerkung") = oAufnahme.Bemerkung.Trim

            .Item("Flag_B1") = oAufnahme.Flag_B1
            .Item("Flag_B2") = oAufnahme.Flag_B2
            .Item("Flag_B3") = oAufnahme.Flag_B3
            .Item("Flag_S1") = oAufnahme.Flag_S1
            .Item("Flag_S2") = oAufnahme.Flag_S2
            .Item("Flag_K1") = oAufnahme.Flag_K1
            .Item("Flag_K2") = oAufnahme.Flag_K2
            .Item("Flag_M1") = oAufnahme.Flag_M1

            If oAufnahme.Deckung_B1.HasValue Then .Item("Deckung_B1") = oAufnahme.Deckung_B1
            If oAufnahme.Deckung_B2.HasValue Then .Item("Deckung_B2") = oAufnahme.Deckung_B2
            If oAufnahme.Deckung_B3.HasValue Then .Item("Deckung_B3") = oAufnahme.Deckung_B3
            If oAufnahme.Deckung_S1.HasValue Then .Item("Deckung_S1") = oAufnahme.Deckung_S1
            If oAufnahme.Deckung_S2.HasValue Then .Item("Deckung_S2") = oAufnahme.Deckung_S2
            If oAufnahme.Deckung_K1.HasValue Then .Item("Deckung_K1") = oAufnahme.Deckung_K1
            If oAufnahme.Deckung_K2.HasValue Then .Item("Deckung_K2") = oAufnahme.Deckung_K2
            If oAufnahme.Deckung_M1.HasValue Then .Item("Deckung_M1") = oAufnahme.Deckung_M1

            If oAufnahme.Hoehe_B1.HasValue Then .Item("Hoehe_B1") = oAufnahme.Hoehe_B1
            If oAufnahme.Hoehe_B2.HasValue Then .Item("Hoehe_B2") = oAufnahme.Hoehe_B2
            If oAufnahme.Hoehe_B3.HasValue Then .Item("Hoehe_B3") = oAufnahme.Hoehe_B3
            If oAufnahme.Hoehe_S1.HasValue Then .Item("Hoehe_S1") = oAufnahme.Hoehe_S1
            If oAufnahme.Hoehe_S2.HasValue Then .Item("Hoehe_S2") = oAufnahme.Hoehe_S2
            If oAufnahme.Hoehe_K1.HasValue Then .Item("Hoehe_K1") = oAufnahme.Hoehe_K1
            If oAufnahme.Hoehe_K2.HasValue Then .Item("Hoehe_K2") = oAufnahme.Hoehe_K2
            If oAufnahme.Hoehe_M1.HasValue Then .Item("Hoehe_M1") = oAufnahme.Hoehe_M1

            ' Coordinates go in as numbers, and the bulk writer handles their formatting. The
            ' multi-insert path turns them into text with a dot as decimal separator instead.
            .Item("xWGS84") = oAufnahme.xWGS84
            .Item("yWGS84") = oAufnahme.yWGS84

            ' Timestamps come from the local clock of the machine running this code, not from the
            ' database server.
            .Item("Date_Create") = Now
            .Item("Date_Insert") = Now
            .Item("Date_Changed") = Now

        End With

        _Bulk_tblAufnahme.Rows.Add(row)

        ' Details without their own GUID_Aufnahme are linked to the parent survey. This changes
        ' the detail objects the caller passed in.
        For Each oAufnahmeDetail In oAufnahme.AufnahmeDetails

            If oAufnahmeDetail.GUID_Aufnahme.Trim = "" Then oAufnahmeDetail.GUID_Aufnahme = oAufnahme.GUID_Aufnahme

            row = _Bulk_tblAufnahmeDetails.NewRow()

            With row

                ' Every detail row gets a new random GUID, so adding the same survey twice
                ' produces two separate sets of detail rows.
                .Item("GUID_Detail") = System.Guid.NewGuid.ToString
                .Item("ID_Zusatzinfo") = oAufnahmeDetail.ID_Zusatzinfo
                .Item("GUID_Aufnahme") = oAufnahmeDetail.GUID_Aufnahme

                ' A missing reference is written as an explicit DBNull rather than left at the
                ' column default.
                If oAufnahmeDetail.ID_Referenz.HasValue Then
                    .Item("ID_Referenz") = oAufnahmeDetail.ID_Referenz.Value
                Else
                    .Item("ID_Referenz") = DBNull.Value
                End If

                .Item("Wert") = oAufnahmeDetail.Wert

            End With

            _Bulk_tblAufnahmeDetails.Rows.Add(row)

        Next

        ' Either table reaching the interval writes pending surveys, and only surveys; observation
        ' tables wait for their own threshold or for Flush. With the default of 1000, a first
        ' survey that carries 1000 details flushes at once because the detail table alone reaches
        ' the limit.
        If _Bulk_tblAufnahme.Rows.Count >= Me.FlushIntervall_BulkImport OrElse _Bulk_tblAufnahmeDetails.Rows.Count >= Me.FlushIntervall_BulkImport Then
            FlushAufnahmen()
        End If

        ' True here means the survey was buffered; the FlushAufnahmen result above is not passed
        ' on.
        Return True

    End Function

    ''' <summary>
    ''' Formats the survey as one parenthesised VALUES tuple and buffers it with its detail tuples.
    ''' It flushes when either list reaches the interval. The tuple's value order must match the
    ''' column list in Flush_Aufnahmen_MultiImport one for one. It returns True on every path
    ''' through it.
    ''' </summary>
    Private Function Add_Aufnahme_MultiImport(oAufnahme As clsMultiImport_Aufnahme) As Boolean

        Dim sb As New StringBuilder

        Dim Datum As String

        ' IsDate on an empty nullable is False, which writes the SQL keyword NULL. A value with
        ' any non-zero hour, minute or second is formatted with True as the third argument. An
        ' exact midnight value is formatted with False. So 00:00:01 takes the first branch and
        ' 00:00:00 the second.
        If IsDate(oAufnahme.Datum) Then

            If oAufnahme.Datum.Value.Hour > 0 OrElse oAufnahme.Datum.Value.Minute > 0 OrElse oAufnahme.Datum.Value.Second > 0 Then
                Datum = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oAufnahme.Datum, Me.Application.Database.OLEDBConnection, True)
            Else
                Datum = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oAufnahme.Datum, Me.Application.Database.OLEDBConnection, False)
            End If

        Else
            Datum = "NULL"
        End If

        Dim Datum_Genehmigung As String

        ' The approval date is always formatted with False, whatever time of day it carries.
        If IsDate(oAufnahme.Datum_Genehmigung) Then
            Datum_Genehmigung = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oAufnahme.Datum_Genehmigung, Me.Application.Database.OLEDBConnection, False)
        Else
            Datum_Genehmigung = "NULL"
        End If

        ' A positive ID supplied with the survey is used as is and becomes the base for the next
        ' one. Without one, the first lookup adds 1 to the maximum directly and later surveys
        ' increment. That gives the same numbers as the bulk path: a maximum of 57 yields 58, then
        ' 59.
        If oAufnahme.ID_Aufnahme > 0 Then
            _MultiInsert_ID_Aufnahme = oAufnahme.ID_Aufnahme
        Else
            If _MultiInsert_ID_Aufnahme = 0 Then
                _MultiInsert_ID_Aufnahme = Me.Application.NetObjects.Access.DMax(Me.Application.Database.OLEDBConnection, "ID_Aufnahme", "tblAufnahme", "", Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) + 1
            Else
                _MultiInsert_ID_Aufnahme += 1
            End If
        End If

        ' One timestamp string, formatted with False, fills Date_Create, Date_Insert and
        ' Date_Changed. All three therefore get the same value.
        Dim SysDate As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, Me.Application.Database.OLEDBConnection, False)

        ' The tuple is plain SQL text. GUIDs go through FormatGUID, texts and nullable numbers
        ' through FormatValue, booleans through FormatBoolean, and integer IDs and the numeric
        ' cover values are appended directly. A column added here needs its name at the same
        ' position in the Flush_Aufnahmen_MultiImport field list.
        sb.Append("(")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oAufnahme.GUID_Aufnahme, Me.Application.Database.OLEDBConnection, ",", True) & "," & _MultiInsert_ID_Aufnahme & ",")
        sb.Append(oAufnahme.ID_Aufnahmetyp & "," & oAufnahme.ID_Art & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oAufnahme.GUID_Ort, Me.Application.Database.OLEDBConnection, ",", True) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oAufnahme.GUID_Beobachter, Me.Application.Database.OLEDBConnection, ",", True) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oAufnahme.GUID_User, Me.Application.Database.OLEDBConnection, ",", True) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oAufnahme.GUID_Import, Me.Application.Database.OLEDBConnection, ",", True) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oAufnahme.GUID_Datenbankherkunft, Me.Application.Database.OLEDBConnection, ",", True) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.RefID, False, True, "0", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.ReferenzNr, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(Datum & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Boden.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & oAufnahme.Gesamtdeckung & "," & oAufnahme.Hangneigung & "," & oAufnahme.Lage & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Bemerkung.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_B1, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_B2, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_B3, Me.Application.Database.OLEDBConnection) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_S1, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_S2, Me.Application.Database.OLEDBConnection) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_K1, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_K2, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_M1, Me.Application.Database.OLEDBConnection) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Deckung_B1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Deckung_B2, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Deckung_B3, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Deckung_S1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Deckung_S2, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Deckung_K1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Deckung_K2, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Deckung_M1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Hoehe_B1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Hoehe_B2, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Hoehe_B3, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Hoehe_S1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Hoehe_S2, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Hoehe_K1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Hoehe_K2, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Hoehe_M1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oAufnahme.Flag_Service, Me.Application.Database.OLEDBConnection) & "," & SysDate & "," & SysDate & "," & SysDate & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.WeitereBeobachter.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(Datum_Genehmigung & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Aktenzeichen.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        ' ToString follows the current culture, so a decimal comma is replaced to form a SQL
        ' numeric literal: 8,25 becomes 8.25.
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Abschnitt.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & oAufnahme.xWGS84.ToString.Replace(",", ".") & ",")
        sb.Append(oAufnahme.yWGS84.ToString.Replace(",", ".") & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oAufnahme.Lagebeschreibung.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False))
        sb.Append(")")

        ' One string per survey. Its detail tuples come from each detail's InsertSQL in the loop
        ' below.
        _MultiInsert_Aufnahmen.Add(sb.ToString)

        For Each oAufnahmeDetail In oAufnahme.AufnahmeDetails

            ' Blank detail GUIDs take the survey's GUID, as on the bulk path. This also changes
            ' the caller's detail objects.
            If oAufnahmeDetail.GUID_Aufnahme.Trim = "" Then oAufnahmeDetail.GUID_Aufnahme = oAufnahme.GUID_Aufnahme

            _MultiInsert_AufnahmeDetails.Add(oAufnahmeDetail.InsertSQL)

        Next

        ' On SQL Server Compact the interval reads as 1, so every survey is written at once.
        ' Elsewhere a survey with many details can trigger the flush through the detail list
        ' alone.
        If _MultiInsert_Aufnahmen.Count >= Me.FlushIntervall_MultiInsert OrElse _MultiInsert_AufnahmeDetails.Count >= Me.FlushIntervall_MultiInsert Then
            FlushAufnahmen()
        End If

        oAufnahme = Nothing
        sb?.Clear()
        sb = Nothing

        Return True


    End Function

    ''' <summary>
    ''' Rejects a record when there is no connection, when GUID_Daten is blank, or when
    ''' CanStore_Beobachtung fails, with reasons left in LastCanStoreErrors. It then prepares the
    ''' record: fills GUID_User, queues its place for an update, and turns DummyArt text into a
    ''' detail. Only after that is it handed to the bulk or multi-insert path.
    ''' </summary>
    Public Function Add_Beobachtung(oBeobachtung As clsMultiImport_Beobachtung) As Boolean
        If Me.Application.Database.OLEDBConnection Is Nothing Then
            oBeobachtung = Nothing
            Return False
        End If

        ' GUID_Daten links the Zusatz, detail, count and literature rows to the observation, so a
        ' record without it is refused before the species check runs.
        If oBeobachtung.GUID_Daten.Trim = "" Then
            oBeobachtung = Nothing
            Return False
        End If

        If Not Me.CanStore_Beobachtung(oBeobachtung) Then
            oBeobachtung = Nothing
            Return False
        End If

        ' Changes the caller's object, so both paths write the current user as owner when none was
        ' given.
        If oBeobachtung.GUID_User.Trim = "" Then oBeobachtung.GUID_User = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Me.Application.User.GUID_User)

        ' A place is queued only when updates are on, its GUID is not empty, and the observation
        ' is not flagged Basisort. Contains keeps each string once, so 500 observations at one
        ' place cause one update. The strings are compared as written, so spellings that differ in
        ' case or braces are queued separately.
        If Me.UpdateOrtsdaten AndAlso Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(oBeobachtung.GUID_Ort) AndAlso Not oBeobachtung.Flag_Basisort Then
            If Not _UpdateOrtsdaten_GUIDs_Ort.Contains(oBeobachtung.GUID_Ort) Then _UpdateOrtsdaten_GUIDs_Ort.Add(oBeobachtung.GUID_Ort)
        End If

        ' Only for a dummy species with non-blank text. The detail is added to the record before
        ' either path copies its details, so it is written together with them.
        If oBeobachtung.IsDummyArt AndAlso oBeobachtung.Detail_DummyArt.Trim <> "" Then
            oBeobachtung.Add_Detail(3, "", oBeobachtung.Detail_DummyArt)
        End If

        ' As with surveys, the path is decided for this record alone.
        If Me.UseBulkImport Then
            Return Add_Beobachtung_BulkImport(oBeobachtung)
        Else
            Return Add_Beobachtung_MultiImport(oBeobachtung)
        End If

    End Function

    ''' <summary>
    ''' Appends one row each to tblDaten and tblDatenZusatz, one tblDetails row per detail, and one
    ''' tblDatenAnzahl row per typed count. When a literature GUID is set, it also adds one
    ''' tblLiteraturMapping row. Returns False only when a schema query fails. Tables created before
    ''' that failure stay created but receive no row.
    ''' </summary>
    Private Function Add_Beobachtung_BulkImport(oBeobachtung As clsMultiImport_Beobachtung) As Boolean

        ' Same zero-row schema query as for surveys. A new table also clears the ID_Daten counter
        ' so the maximum is read again.
        If _Bulk_tblDaten Is Nothing Then

            Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblDaten WHERE 1=0", Me.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
            If ds Is Nothing Then
                Return False
            End If

            _Bulk_tblDaten = ds.Tables(0)
            _Bulk_ID_Daten = 0

        End If

        ' The mapping counter is reset together with its table, so the first mapping after a
        ' successful flush reads the table maximum again.
        If _Bulk_tblLiteraturMapping Is Nothing Then

            Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblLiteraturMapping WHERE 1=0", Me.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
            If ds Is Nothing Then
                Return False
            End If

            _Bulk_tblLiteraturMapping = ds.Tables(0)
            _Bulk_ID_Mapping = 0

        End If

        ' The Zusatz, detail and count tables have no locally counted key: their rows are
        ' identified by GUIDs.
        If _Bulk_tblDatenZusatz Is Nothing Then

            Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz WHERE 1=0", Me.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
            If ds Is Nothing Then
                Return False
            End If

            _Bulk_tblDatenZusatz = ds.Tables(0)

        End If

        If _Bulk_tblDetails Is Nothing Then

            Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE 1=0", Me.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
            If ds Is Nothing Then
                Return False
            End If

            _Bulk_tblDetails = ds.Tables(0)

        End If

        If _Bulk_tblDatenAnzahl Is Nothing Then

            Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl WHERE 1=0", Me.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
            If ds Is Nothing Then
                Return False
            End If

            _Bulk_tblDatenAnzahl = ds.Tables(0)

        End If

        ' Same ID rule as for surveys. A supplied positive ID is used and becomes the base;
        ' otherwise the counter starts at the table maximum and is incremented. A maximum of 310
        ' gives 311 and 312 for two observations without IDs.
        If oBeobachtung.ID_Daten > 0 Then
            _Bulk_ID_Daten = oBeobachtung.ID_Daten
        Else
            If _Bulk_ID_Daten = 0 Then _Bulk_ID_Daten = Me.Application.NetObjects.Access.DMax(Me.Application.Database.OLEDBConnection, "ID_Daten", "tblDaten", "", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True)
            _Bulk_ID_Daten += 1
        End If

        Dim row As DataRow = _Bulk_tblDaten.NewRow()

        With row

            ' Optional GUIDs are assigned only when non-blank and otherwise keep the row default.
            If oBeobachtung.GUID_Daten.Trim <> "" Then .Item("GUID_Daten") = oBeobachtung.GUID_Daten
            If oBeobachtung.GUID_User.Trim <> "" Then .Item("GUID_User") = oBeobachtung.GUID_User
            ' GUID_Creator receives the same user GUID as GUID_User; the multi-insert path also
            ' writes GUID_User twice for these two columns.
            If oBeobachtung.GUID_User.Trim <> "" Then .Item("GUID_Creator") = oBeobachtung.GUID_User
            If oBeobachtung.GUID_Group.Trim <> "" Then .Item("GUID_Group") = oBeobachtung.GUID_Group
            If oBeobachtung.GUID_Beobachter.Trim <> "" Then .Item("GUID_Beobachter") = oBeobachtung.GUID_Beobachter
            If oBeobachtung.GUID_Bestimmer.Trim <> "" Then .Item("GUID_Bestimmer") = oBeobachtung.GUID_Bestimmer
            If oBeobachtung.GUID_Import.Trim <> "" Then .Item("GUID_Import") = oBeobachtung.GUID_Import
            If oBeobachtung.GUID_Datenbankherkunft.Trim <> "" Then .Item("GUID_Datenbankherkunft") = oBeobachtung.GUID_Datenbankherkunft
            If oBeobachtung.GUID_Herkunft.Trim <> "" Then .Item("GUID_Herkunft") = oBeobachtung.GUID_Herkunft
            If oBeobachtung.GUID_Sammlung.Trim <> "" Then .Item("GUID_Sammlung") = oBeobachtung.GUID_Sammlung
            If oBeobachtung.GUID_Atlas.Trim <> "" Then .Item("GUID_Atlas") = oBeobachtung.GUID_Atlas
            If oBeobachtung.GUID_Kasten.Trim <> "" Then .Item("GUID_Kasten") = oBeobachtung.GUID_Kasten
            If oBeobachtung.GUID_Ort.Trim <> "" Then .Item("GUID_Ort") = oBeobachtung.GUID_Ort
            If oBeobachtung.GUID_GeprueftVon.Trim <> "" Then .Item("GUID_GeprueftVon") = oBeobachtung.GUID_GeprueftVon
            ' Month and year are first taken from the explicit values when positive. A present
            ' Datum then overwrites both. So Monat 3 together with a Datum in month 7 stores 7.
            If oBeobachtung.Monat.HasValue AndAlso oBeobachtung.Monat > 0 Then .Item("Monat") = oBeobachtung.Monat
            If oBeobachtung.Jahr.HasValue AndAlso oBeobachtung.Jahr > 0 Then .Item("Jahr") = oBeobachtung.Jahr
            ' Datum is written as a full value here. Only the multi-insert path varies its
            ' formatting by whether a time of day is set.
            If oBeobachtung.Datum.HasValue Then
                .Item("Datum") = oBeobachtung.Datum.Value
                .Item("Monat") = oBeobachtung.Datum.Value.Month
                .Item("Jahr") = oBeobachtung.Datum.Value.Year
            End If
            If oBeobachtung.Datum_GeprueftAm.HasValue Then .Item("Datum_GeprueftAm") = oBeobachtung.Datum_GeprueftAm.Value

            ' ID_Kategorie is stored as the enum's integer value. All IDs in this block are
            ' written even when 0.
            .Item("ID_Daten") = _Bulk_ID_Daten
            .Item("ID_Kategorie") = CInt(oBeobachtung.ID_Kategorie)
            .Item("ID_Art") = oBeobachtung.ID_Art
            .Item("ID_Toleranz") = oBeobachtung.ID_Toleranz
            .Item("ID_Verhalten") = oBeobachtung.ID_Verhalten
            .Item("ID_Reproduktion") = oBeobachtung.ID_Reproduktion
            .Item("ID_Nachweistyp") = oBeobachtung.ID_Nachweistyp
            .Item("ID_Qualitaet") = oBeobachtung.ID_Qualitaet
            .Item("ID_Besatz") = oBeobachtung.ID_Besatz
            .Item("ID_Revierstatus") = oBeobachtung.ID_Revierstatus
            .Item("ID_Quartiertyp") = oBeobachtung.ID_Quartiertyp
            .Item("ID_Einheit") = oBeobachtung.ID_Einheit
            .Item("ID_AddIn") = oBeobachtung.ID_AddIn
            .Item("ID_Habitat") = oBeobachtung.ID_Habitat
            .Item("ID_Material") = oBeobachtung.ID_Material
            .Item("ID_Herausgabegenauigkeit") = oBeobachtung.ID_Herausgabegenauigkeit
            .Item("ID_Verwendung") = oBeobachtung.ID_Verwendung
            .Item("ID_Schicht") = oBeobachtung.ID_Schicht
            .Item("ID_Deckungsgrad") = oBeobachtung.ID_Deckungsgrad
            .Item("ID_Stadium") = oBeobachtung.ID_Stadium
            .Item("ID_Substrat") = oBeobachtung.ID_Substrat
            .Item("ID_Wuchsstelle") = oBeobachtung.ID_Wuchsstelle
            .Item("ID_Substratzustand") = oBeobachtung.ID_Substratzustand
            .Item("ID_Traegerbaum") = oBeobachtung.ID_Traegerbaum
            .Item("ID_Alter") = oBeobachtung.ID_Alter
            .Item("ID_GenauigkeitDatum") = oBeobachtung.ID_GenauigkeitDatum
            .Item("ID_GenauigkeitAnzahl") = oBeobachtung.ID_GenauigkeitAnzahl
            .Item("ID_FundTyp") = oBeobachtung.ID_FundTyp
            .Item("ID_Nachweissicherheit") = oBeobachtung.ID_Nachweissicherheit
            .Item("ID_Art_Negativnachweis") = oBeobachtung.ID_Art_Negativnachweis
            .Item("ID_Art_NichtKartiert") = oBeobachtung.ID_Art_NichtKartiert

            .Item("Flag_Basisort") = oBeobachtung.Flag_Basisort
            .Item("Flag_Aggregiert") = oBeobachtung.Flag_Aggregiert

            .Item("Allochthonie") = oBeobachtung.Allochthonie

            .Item("Ortsbezeichnung") = oBeobachtung.Ortsbezeichnung.Trim
            .Item("Bemerkung") = oBeobachtung.Bemerkung.Trim
            .Item("Quelle") = oBeobachtung.Quelle.Trim
            .Item("Merkmal") = oBeobachtung.Merkmal.Trim
            .Item("ReferenzNr") = oBeobachtung.ReferenzNr.Trim
            .Item("Details") = oBeobachtung.AnzahlDetails.Trim
            .Item("Geprueft_Info") = oBeobachtung.Geprueft_Info.Trim

            If oBeobachtung.RefID > 0 Then .Item("RefID") = oBeobachtung.RefID

            ' A blank capture name is replaced by the name registered for ID_Art in the species
            ' data. This changes the caller's object; the multi-insert path does the same.
            If oBeobachtung.Erfassungsname.Trim = "" Then
                oBeobachtung.Erfassungsname = Me.Application.NetObjects.ArtData.ArtData(oBeobachtung.ID_Art).Erfassungsname
            End If

            .Item("Erfassungsname") = oBeobachtung.Erfassungsname.Trim

            .Item("xWGS84") = oBeobachtung.xWGS84
            .Item("yWGS84") = oBeobachtung.yWGS84

            ' Grid cell numbers are written only when present. Raster and LAEARaster are always
            ' assigned as the record holds them.
            If oBeobachtung.MTB.HasValue Then .Item("MTB") = oBeobachtung.MTB
            If oBeobachtung.MTBQ.HasValue Then .Item("MTBQ") = oBeobachtung.MTBQ

            ' Raster is assigned unconditionally, unlike MTB and MTBQ just above.
            .Item("Raster") = oBeobachtung.Raster
            If oBeobachtung.LAEACellCode.HasValue Then .Item("LAEACellCode") = oBeobachtung.LAEACellCode
            .Item("LAEARaster") = oBeobachtung.LAEARaster
            If oBeobachtung.LAEA1CellCode.HasValue Then .Item("LAEA1CellCode") = oBeobachtung.LAEA1CellCode


            .Item("Region") = oBeobachtung.Region
            If oBeobachtung.Hoehe.HasValue Then .Item("Hoehe") = oBeobachtung.Hoehe.Value
            .Item("Biotop") = oBeobachtung.Biotop


            .Item("Date_Create") = Now
            .Item("Date_Insert") = Now
            .Item("Date_Changed") = Now

            ' The bulk path writes fixed flag values: Flag_LastImport is True and the others are
            ' False, whatever the record holds. The multi-insert path takes Flag, Flag_Export,
            ' Flag_Filter, Flag_LastImport and Flag_Service from the record instead.
            .Item("Flag_Export") = False
            .Item("Flag_Filter") = False
            .Item("Flag_LastImport") = True
            .Item("Flag_Service") = False
            .Item("Flag_Beringung") = False
            .Item("Flag") = False
            .Item("Flag_DownloadQuery") = False

            ' Counts and measurements are written only when present, so unset values stay at the
            ' column default rather than 0.
            If oBeobachtung.AnzahlMin.HasValue Then .Item("Anzahl_Min") = oBeobachtung.AnzahlMin.Value
            If oBeobachtung.AnzahlMax.HasValue Then .Item("Anzahl_Max") = oBeobachtung.AnzahlMax.Value
            If oBeobachtung.AnzahlMaennlich.HasValue Then .Item("AnzahlMaennl") = oBeobachtung.AnzahlMaennlich.Value
            If oBeobachtung.AnzahlWeiblich.HasValue Then .Item("AnzahlWeibl") = oBeobachtung.AnzahlWeiblich.Value
            If oBeobachtung.AnzahlBluehend.HasValue Then .Item("AnzahlBluehend") = oBeobachtung.AnzahlBluehend.Value
            If oBeobachtung.AnzahlNichtBluehend.HasValue Then .Item("AnzahlNichtBluehend") = oBeobachtung.AnzahlNichtBluehend.Value
            If oBeobachtung.AnzahlJuvenil.HasValue Then .Item("AnzahlJuvenil") = oBeobachtung.AnzahlJuvenil.Value
            If oBeobachtung.AnzahlAdult.HasValue Then .Item("AnzahlAdult") = oBeobachtung.AnzahlAdult.Value
            If oBeobachtung.AnzahlGeschAdult.HasValue Then .Item("AnzahlGeschAdult") = oBeobachtung.AnzahlGeschAdult.Value
            If oBeobachtung.AnzahlGeschGesamt.HasValue Then .Item("AnzahlGeschGesamt") = oBeobachtung.AnzahlGeschGesamt.Value
            If oBeobachtung.AnzahlGeschJuvenil.HasValue Then .Item("AnzahlGeschJuvenil") = oBeobachtung.AnzahlGeschJuvenil.Value
            If oBeobachtung.AnzahlTFAdult.HasValue Then .Item("AnzahlTFAdult") = oBeobachtung.AnzahlTFAdult.Value
            If oBeobachtung.AnzahlTFJuvenil.HasValue Then .Item("AnzahlTFJuvenil") = oBeobachtung.AnzahlTFJuvenil.Value
            If oBeobachtung.AnzahlWFMaennl.HasValue Then .Item("AnzahlWFMaennl") = oBeobachtung.AnzahlWFMaennl.Value
            If oBeobachtung.AnzahlWFWeibl.HasValue Then .Item("AnzahlWFWeibl") = oBeobachtung.AnzahlWFWeibl.Value

            If oBeobachtung.Anzahl_1.HasValue Then .Item("Anzahl_1") = oBeobachtung.Anzahl_1.Value
            If oBeobachtung.Anzahl_2.HasValue Then .Item("Anzahl_2") = oBeobachtung.Anzahl_2.Value
            If oBeobachtung.Anzahl_3.HasValue Then .Item("Anzahl_3") = oBeobachtung.Anzahl_3.Value
            If oBeobachtung.Anzahl_4.HasValue Then .Item("Anzahl_4") = oBeobachtung.Anzahl_4.Value
            If oBeobachtung.Anzahl_5.HasValue Then .Item("Anzahl_5") = oBeobachtung.Anzahl_5.Value
            If oBeobachtung.Anzahl_6.HasValue Then .Item("Anzahl_6") = oBeobachtung.Anzahl_6.Value
            If oBeobachtung.Anzahl_7.HasValue Then .Item("Anzahl_7") = oBeobachtung.Anzahl_7.Value
            If oBeobachtung.Anzahl_8.HasValue Then .Item("Anzahl_8") = oBeobachtung.Anzahl_8.Value
            If oBeobachtung.Anzahl_9.HasValue Then .Item("Anzahl_9") = oBeobachtung.Anzahl_9.Value
            If oBeobachtung.Anzahl_10.HasValue Then .Item("Anzahl_10") = oBeobachtung.Anzahl_10.Value
            If oBeobachtung.Anzahl_11.HasValue Then .Item("Anzahl_11") = oBeobachtung.Anzahl_11.Value
            If oBeobachtung.Anzahl_12.HasValue Then .Item("Anzahl_12") = oBeobachtung.Anzahl_12.Value

            If oBeobachtung.LenUnterarm.HasValue Then .Item("LenUnterarm") = oBeobachtung.LenUnterarm.Value
            If oBeobachtung.Len5Finger.HasValue Then .Item("Len5Finger") = oBeobachtung.Len5Finger.Value
            If oBeobachtung.LenDaumen.HasValue Then .Item("LenDaumen") = oBeobachtung.LenDaumen.Value
            If oBeobachtung.Masse.HasValue Then .Item("Masse") = oBeobachtung.Masse.Value

        End With

        _Bulk_tblDaten.Rows.Add(row)

        ' Exactly one tblDatenZusatz row per observation, linked by GUID_Daten, even when the
        ' Zusatz object holds only default values.
        row = _Bulk_tblDatenZusatz.NewRow

        With row

            If oBeobachtung.GUID_Daten.Trim <> "" Then .Item("GUID_Daten") = oBeobachtung.GUID_Daten

            If oBeobachtung.Zusatz.Geburt.HasValue Then .Item("Geburt") = oBeobachtung.Zusatz.Geburt
            If oBeobachtung.Zusatz.DatumWiedervorlage.HasValue Then .Item("DatumWiedervorlage") = oBeobachtung.Zusatz.DatumWiedervorlage.Value

            .Item("Lebensalter") = oBeobachtung.Zusatz.Lebensalter

            ' Gender and the unclear-report marker are stored as their enum's integer value.
            .Item("ID_Geschlecht") = CInt(oBeobachtung.Zusatz.Geschlecht)
            .Item("ID_UnklareMeldung") = CInt(oBeobachtung.Zusatz.ID_UnklareMeldung)
            .Item("ID_Verletzung") = oBeobachtung.Zusatz.ID_Verletzung
            .Item("ID_Koerperseite") = oBeobachtung.Zusatz.ID_Koerperseite
            .Item("ID_AktuellerZustand") = oBeobachtung.Zusatz.ID_AktuellerZustand
            .Item("ID_Biotop") = oBeobachtung.Zusatz.ID_Biotop
            .Item("ID_VerifikationRing") = oBeobachtung.Zusatz.ID_VerifikationRing

            .Item("Flag_Publiziert") = oBeobachtung.Zusatz.Flag_Publiziert
            .Item("Flag_Benachrichtigt") = oBeobachtung.Zusatz.Flag_Benachrichtigt
            .Item("Flag_DataValid") = oBeobachtung.Zusatz.Flag_DataValid
            .Item("Flag_KorrekturDataValid") = oBeobachtung.Zusatz.Flag_KorrekturDataValid
            .Item("Flag_DruckstatusValid") = oBeobachtung.Zusatz.Flag_DruckstatusValid
            .Item("Flag_CoordsLocked") = oBeobachtung.Zusatz.Flag_CoordsLocked

            .Item("Aktenzeichen") = oBeobachtung.Zusatz.Aktenzeichen.Trim
            .Item("Zeitdifferenz") = oBeobachtung.Zusatz.Zeitdifferenz.Trim
            .Item("Tagesdifferenz") = oBeobachtung.Zusatz.Tagesdifferenz
            .Item("Flugstrecke") = oBeobachtung.Zusatz.Flugstrecke
            .Item("Flugrichtung") = oBeobachtung.Zusatz.Flugrichtung.Trim
            .Item("WWZeitdifferenz") = oBeobachtung.Zusatz.WWZeitdifferenz.Trim
            .Item("WWTagesdifferenz") = oBeobachtung.Zusatz.WWTagesdifferenz
            .Item("WWFlugstrecke") = oBeobachtung.Zusatz.WWFlugstrecke
            .Item("WWFlugrichtung") = oBeobachtung.Zusatz.WWFlugrichtung.Trim

            ' The copy and original GUIDs are set only when non-blank; the texts in this block are
            ' trimmed and always written.
            If oBeobachtung.Zusatz.GUID_Daten_Copy.Trim <> "" Then .Item("GUID_Daten_Copy") = oBeobachtung.Zusatz.GUID_Daten_Copy
            If oBeobachtung.Zusatz.GUID_Daten_Original.Trim <> "" Then .Item("GUID_Daten_Original") = oBeobachtung.Zusatz.GUID_Daten_Original
            .Item("WeitereBeobachter") = oBeobachtung.Zusatz.WeitereBeobachter.Trim
            .Item("Formular_ID") = oBeobachtung.Zusatz.Formular_ID.Trim

            .Item("ID_Bearbeitungsstatus") = oBeobachtung.Zusatz.ID_Bearbeitungsstatus

            If oBeobachtung.Zusatz.LenFluegel.HasValue Then .Item("LenFluegel") = oBeobachtung.Zusatz.LenFluegel.Value
            If oBeobachtung.Zusatz.LenTeilfeder.HasValue Then .Item("LenTeilfeder") = oBeobachtung.Zusatz.LenTeilfeder.Value
            If oBeobachtung.Zusatz.Fett.HasValue Then .Item("Fett") = oBeobachtung.Zusatz.Fett.Value
            If oBeobachtung.Zusatz.Muskel.HasValue Then .Item("Muskel") = oBeobachtung.Zusatz.Muskel.Value
            If oBeobachtung.Zusatz.Durchgang.HasValue Then .Item("Durchgang") = oBeobachtung.Zusatz.Durchgang.Value

            .Item("ID_Art_Wirtsvogel") = oBeobachtung.Zusatz.ID_Art_Wirtsvogel
            .Item("ID_Fundzustand") = oBeobachtung.Zusatz.ID_Fundzustand
            .Item("ID_Fundursache") = oBeobachtung.Zusatz.ID_Fundursache
            .Item("ID_Fundstatus") = oBeobachtung.Zusatz.ID_Fundstatus
            .Item("ID_BStatus_1") = oBeobachtung.Zusatz.ID_BStatus_1
            .Item("ID_BStatus_2") = oBeobachtung.Zusatz.ID_BStatus_2
            .Item("ID_BStatus_3") = oBeobachtung.Zusatz.ID_BStatus_3
            .Item("ID_BStatus_4") = oBeobachtung.Zusatz.ID_BStatus_4
            .Item("ID_Vorgang") = oBeobachtung.Zusatz.ID_Vorgang

            If oBeobachtung.Zusatz.Brutnummer.HasValue Then .Item("Brutnummer") = oBeobachtung.Zusatz.Brutnummer.Value
            If oBeobachtung.Zusatz.AnzahlUnberingt.HasValue Then .Item("AnzahlUnberingt") = oBeobachtung.Zusatz.AnzahlUnberingt.Value

        End With

        _Bulk_tblDatenZusatz.Rows.Add(row)

        ' Details without a GUID_Daten are linked to the observation, which changes the caller's
        ' objects. Each row gets a new random GUID_Details, so adding a record twice produces
        ' separate rows.
        For Each oDetail In oBeobachtung.Details

            If oDetail.GUID_Daten.Trim = "" Then oDetail.GUID_Daten = oBeobachtung.GUID_Daten

            row = _Bulk_tblDetails.NewRow()

            With row

                .Item("GUID_Details") = System.Guid.NewGuid.ToString
                .Item("GUID_Daten") = oDetail.GUID_Daten
                .Item("ID_UF") = oDetail.ID_UF
                .Item("UserItem") = oDetail.UserItem
                .Item("Wert") = oDetail.Wert

            End With

            _Bulk_tblDetails.Rows.Add(row)

        Next

        ' Counts with ID_AnzahlTyp 0 are skipped entirely. The rest are linked to the observation
        ' when they carry no GUID_Daten, and each gets its own random GUID_DatenAnzahl.
        For Each oAnzahl In oBeobachtung.Anzahlen

            If oAnzahl.ID_AnzahlTyp = 0 Then
                Continue For
            End If

            If oAnzahl.GUID_Daten.Trim = "" Then oAnzahl.GUID_Daten = oBeobachtung.GUID_Daten

            row = _Bulk_tblDatenAnzahl.NewRow()

            With row

                .Item("GUID_DatenAnzahl") = Guid.NewGuid.ToString
                .Item("GUID_Daten") = oAnzahl.GUID_Daten
                .Item("ID_AnzahlTyp") = oAnzahl.ID_AnzahlTyp
                .Item("Anzahl") = oAnzahl.Anzahl

            End With

            _Bulk_tblDatenAnzahl.Rows.Add(row)

        Next

        ' Only a non-empty literature GUID yields a mapping row. Its ID_Art is 0, its Bemerkung
        ' empty and its RefID NULL, the same fixed values the multi-insert tuple carries.
        If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(oBeobachtung.GUID_Literatur) Then

            ' The mapping counter is separate from the observation counter. It is seeded from the
            ' tblLiteraturMapping maximum on first use, so a maximum of 12 gives 13, then 14.
            If _Bulk_ID_Mapping = 0 Then _Bulk_ID_Mapping = Me.Application.NetObjects.Access.DMax(Me.Application.Database.OLEDBConnection, "ID_Mapping", "tblLiteraturMapping", "", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True)
            _Bulk_ID_Mapping += 1

            row = _Bulk_tblLiteraturMapping.NewRow()

            With row

                .Item("ID_Mapping") = _Bulk_ID_Mapping
                .Item("ID_Art") = 0
                .Item("Bemerkung") = ""
                .Item("RefID") = DBNull.Value
                .Item("GUID_Literatur") = oBeobachtung.GUID_Literatur
                .Item("GUID_Daten") = oBeobachtung.GUID_Daten

            End With

            _Bulk_tblLiteraturMapping.Rows.Add(row)

        End If


        ' Any of the five tables reaching the interval triggers the full Flush, which writes
        ' pending surveys first and then observations. Its result is not returned; this method
        ' still returns True.
        If _Bulk_tblDaten.Rows.Count >= Me.FlushIntervall_BulkImport OrElse _Bulk_tblDatenZusatz.Rows.Count >= Me.FlushIntervall_BulkImport OrElse _Bulk_tblDetails.Rows.Count >= Me.FlushIntervall_BulkImport OrElse _Bulk_tblDatenAnzahl.Rows.Count >= Me.FlushIntervall_BulkImport OrElse _Bulk_tblLiteraturMapping.Rows.Count >= Me.FlushIntervall_BulkImport Then
            Flush()
        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds one VALUES tuple for tblDaten and adds it, with the Zusatz, literature, detail and
    ''' count tuples, to their lists. It flushes everything when any list reaches the interval. The
    ''' tuple must follow the column order declared in Flush_Beobachtungen_MultiImport. It returns
    ''' True on every path through it.
    ''' </summary>
    Private Function Add_Beobachtung_MultiImport(oBeobachtung As clsMultiImport_Beobachtung) As Boolean

        Dim sb As New StringBuilder

        ' Grid values start as the SQL keyword NULL and are replaced only when IsNumber accepts
        ' them. The replacements go in unquoted, so a missing MTB writes NULL and an MTB of 5634
        ' writes 5634.
        Dim MTB As String = "NULL"
        Dim MTBQ As String = "NULL"
        Dim Raster As String = "NULL"
        Dim LAEACellCode As String = "NULL"
        Dim LAEARaster As String = "NULL"
        Dim LAEA1CellCode As String = "NULL"

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oBeobachtung.MTB) Then
            MTB = CStr(oBeobachtung.MTB.Value)
        End If

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oBeobachtung.MTBQ) Then MTBQ = CStr(oBeobachtung.MTBQ.Value)
        ' Raster and LAEARaster are copied as they stand once IsNumber accepts them; the other
        ' grid values are converted with CStr.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oBeobachtung.Raster) Then Raster = oBeobachtung.Raster
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oBeobachtung.LAEACellCode) Then LAEACellCode = CStr(oBeobachtung.LAEACellCode.Value)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oBeobachtung.LAEARaster) Then LAEARaster = oBeobachtung.LAEARaster
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oBeobachtung.LAEA1CellCode) Then LAEA1CellCode = CStr(oBeobachtung.LAEA1CellCode.Value)

        Dim Datum As String

        ' Same date handling as for surveys: a time of day other than midnight selects True as the
        ' third FormatDate argument, exact midnight False, and no value writes NULL.
        If IsDate(oBeobachtung.Datum) Then

            If oBeobachtung.Datum.Value.Hour > 0 OrElse oBeobachtung.Datum.Value.Minute > 0 OrElse oBeobachtung.Datum.Value.Second > 0 Then
                Datum = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oBeobachtung.Datum, Me.Application.Database.OLEDBConnection, True)
            Else
                Datum = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oBeobachtung.Datum, Me.Application.Database.OLEDBConnection, False)
            End If

        Else
            Datum = "NULL"
        End If

        Dim Datum_GeprueftAm As String

        If IsDate(oBeobachtung.Datum_GeprueftAm) Then
            Datum_GeprueftAm = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oBeobachtung.Datum_GeprueftAm, Me.Application.Database.OLEDBConnection, False)
        Else
            Datum_GeprueftAm = "NULL"
        End If

        ' A supplied positive ID is used and becomes the base. Otherwise the first lookup returns
        ' maximum plus 1, and later observations add 1 each.
        If oBeobachtung.ID_Daten > 0 Then
            _MultiInsert_ID_Daten = oBeobachtung.ID_Daten
        Else
            If _MultiInsert_ID_Daten = 0 Then
                _MultiInsert_ID_Daten = Me.Application.NetObjects.Access.DMax(Me.Application.Database.OLEDBConnection, "ID_Daten", "tblDaten", "", Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) + 1
            Else
                _MultiInsert_ID_Daten += 1
            End If
        End If

        ' One timestamp string fills Date_Create and Date_Insert at the tuple's middle and
        ' Date_Changed further on.
        Dim SysDate As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, Me.Application.Database.OLEDBConnection, False)

        ' Same fallback as the bulk path: a blank capture name takes the registered name of ID_Art
        ' and is written back to the record.
        If oBeobachtung.Erfassungsname.Trim = "" Then
            oBeobachtung.Erfassungsname = Me.Application.NetObjects.ArtData.ArtData(oBeobachtung.ID_Art).Erfassungsname
        End If

        ' Columns are appended in the exact order of the Flush_Beobachtungen_MultiImport field
        ' list. Inserting or moving a value here without the same change there shifts every later
        ' value into the wrong column.
        sb.Append("(")

        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True) & "," & _MultiInsert_ID_Daten & ",")
        sb.Append(CInt(oBeobachtung.ID_Kategorie) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Ortsbezeichnung.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & MTB & "," & LAEACellCode & "," & LAEA1CellCode & "," & MTBQ & "," & oBeobachtung.ID_Toleranz & "," & Datum & "," &
                       NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Monat, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Jahr, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & oBeobachtung.ID_Art & "," &
                       oBeobachtung.ID_Art_Negativnachweis & "," & oBeobachtung.ID_Art_NichtKartiert & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Beobachter, Me.Application.Database.OLEDBConnection, ",", True) & ",")
        sb.Append(oBeobachtung.ID_Verhalten & "," & oBeobachtung.ID_Reproduktion & "," & oBeobachtung.ID_Nachweistyp & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Herkunft, Me.Application.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlDetails.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & oBeobachtung.ID_Einheit & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlMaennlich, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlWeiblich, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlBluehend, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlNichtBluehend, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oBeobachtung.Allochthonie, Me.Application.Database.OLEDBConnection) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Bemerkung.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Merkmal.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Datenbankherkunft, Me.Application.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.ReferenzNr.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  oBeobachtung.RefID & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oBeobachtung.Flag, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oBeobachtung.Flag_Export, Me.Application.Database.OLEDBConnection) & ",")
        ' GUID_User is appended twice: the first fills GUID_User, the second GUID_Creator.
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oBeobachtung.Flag_Filter, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_User, Me.Application.Database.OLEDBConnection, ",", True) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_User, Me.Application.Database.OLEDBConnection, ",", True) & ",")
        ' The two SysDate values fill Date_Create and Date_Insert. Date_Changed gets the third one
        ' after GUID_Sammlung.
        sb.Append(SysDate & "," & SysDate & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oBeobachtung.Flag_LastImport, Me.Application.Database.OLEDBConnection) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Group, Me.Application.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Ort, Me.Application.Database.OLEDBConnection, ",", True) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.sDBHerkunft.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Hoehe, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Region.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & oBeobachtung.ID_Qualitaet & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Quelle.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  oBeobachtung.xWGS84.ToString.Replace(",", ".") & "," & oBeobachtung.yWGS84.ToString.Replace(",", ".") & "," & Raster & "," & LAEARaster & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Biotop.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Bestimmer, Me.Application.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Sammlung, Me.Application.Database.OLEDBConnection, ",", True) & "," &
                  SysDate & "," & oBeobachtung.ID_AddIn & "," & oBeobachtung.ID_Schicht & "," & oBeobachtung.ID_Deckungsgrad & ",")
        ' Measurements are turned into text with a dot as decimal separator before FormatValue. An
        ' empty nullable gives an empty string at this point.
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlJuvenil, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlAdult, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.LenUnterarm.ToString.Replace(",", "."), False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Len5Finger.ToString.Replace(",", "."), False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.LenDaumen.ToString.Replace(",", "."), False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Masse.ToString.Replace(",", "."), False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & oBeobachtung.ID_Habitat & "," & oBeobachtung.ID_Material & ",")
        sb.Append(oBeobachtung.ID_Besatz & "," & oBeobachtung.ID_Revierstatus & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Kasten, Me.Application.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oBeobachtung.Flag_Service, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oBeobachtung.Flag_Aggregiert, Me.Application.Database.OLEDBConnection) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlTFJuvenil, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlTFAdult, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlGeschJuvenil, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlGeschAdult, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlGeschGesamt, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlWFMaennl, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlWFWeibl, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(oBeobachtung.ID_Verwendung & "," & oBeobachtung.ID_Herausgabegenauigkeit & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Ringnummer.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_1, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_2, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_3, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_4, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_5, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_6, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_7, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_8, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_9, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_10, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_11, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Anzahl_12, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Masse_kg_gesamt.ToString.Replace(",", "."), False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(oBeobachtung.ID_Quartiertyp & "," & oBeobachtung.ID_Stadium & "," & oBeobachtung.ID_Substrat & "," & oBeobachtung.ID_Substratzustand & "," & oBeobachtung.ID_Traegerbaum & "," & oBeobachtung.ID_Wuchsstelle & "," & oBeobachtung.ID_Alter & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Zentrale, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(oBeobachtung.Flag_Basisort, Me.Application.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Vector_Grad, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Vector_Meter, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlMin, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.AnzahlMax, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," & oBeobachtung.ID_GenauigkeitDatum & ",")
        sb.Append(oBeobachtung.ID_GenauigkeitAnzahl & "," & oBeobachtung.ID_FundTyp & "," & oBeobachtung.ID_Nachweissicherheit & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Import, Me.Application.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Ringserie.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.RingnummerText.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ",")
        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_GeprueftVon, Me.Application.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Geprueft_Info.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                  Datum_GeprueftAm & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oBeobachtung.Erfassungsname.Trim, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False))
        sb.Append(")")

        ' The main and Zusatz tuples are added together, so both lists hold one entry per
        ' observation until flushed.
        _MultiInsert_Beobachtungen.Add(sb.ToString)
        ' The Zusatz InsertSQL must yield its values in the column order of
        ' Flush_Beobachtungen_Zusatz_MultiImport.
        _MultiInsert_Beobachtungen_Zusatz.Add(oBeobachtung.Zusatz.InsertSQL)


        ' A mapping tuple is built only for a non-empty literature GUID. Its counter starts at the
        ' tblLiteraturMapping maximum plus 1 and then increments, just like the bulk counter.
        If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(oBeobachtung.GUID_Literatur) Then

            If _MultiInsert_ID_Mapping = 0 Then
                _MultiInsert_ID_Mapping = Me.Application.NetObjects.Access.DMax(Me.Application.Database.OLEDBConnection, "ID_Mapping", "tblLiteraturMapping", "", Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) + 1
            Else
                _MultiInsert_ID_Mapping += 1
            End If

            ' The builder is cleared and reused. Its main tuple is already stored, so nothing is
            ' lost.
            sb?.Clear()
            sb.Append("(")

            sb.Append(_MultiInsert_ID_Mapping & ",0,'',NULL,")
            sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Literatur, Me.Application.Database.OLEDBConnection, ",", True) & ",")
            sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True))

            sb.Append(")")

            _MultiInsert_Beobachtungen_Literatur.Add(sb.ToString)

        End If


        ' Details without a GUID_Daten are linked to the observation before their InsertSQL is
        ' taken, so the tuple already carries the link.
        For Each oDetail In oBeobachtung.Details

            If oDetail.GUID_Daten.Trim = "" Then oDetail.GUID_Daten = oBeobachtung.GUID_Daten

            _MultiInsert_Details.Add(oDetail.InsertSQL)

        Next

        ' Counts of type 0 are left out, as on the bulk path.
        For Each oAnzahl In oBeobachtung.Anzahlen

            If oAnzahl.ID_AnzahlTyp = 0 Then
                Continue For
            End If

            If oAnzahl.GUID_Daten.Trim = "" Then oAnzahl.GUID_Daten = oBeobachtung.GUID_Daten

            _MultiInsert_Anzahlen.Add(oAnzahl.InsertSQL)

        Next

        ' Any list reaching the interval writes all pending surveys and observations through
        ' Flush. On SQL Server Compact, where the interval reads as 1, that happens after every
        ' observation.
        If _MultiInsert_Beobachtungen.Count >= Me.FlushIntervall_MultiInsert OrElse _MultiInsert_Beobachtungen_Zusatz.Count >= Me.FlushIntervall_MultiInsert OrElse _MultiInsert_Details.Count >= Me.FlushIntervall_MultiInsert OrElse _MultiInsert_Anzahlen.Count >= Me.FlushIntervall_MultiInsert OrElse _MultiInsert_Beobachtungen_Literatur.Count >= Me.FlushIntervall_MultiInsert Then
            Flush()
        End If

        oBeobachtung = Nothing
        sb?.Clear()
        sb = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Writes the buffered survey table and then its detail table through the bulk writer that
    ''' matches the connection's runtime type. Success is combined with AndAlso, so a failed write
    ''' skips every later one in the same call. A table is disposed only after its own write
    ''' succeeded, so failed or skipped tables keep their rows for the next flush. Any other
    ''' connection type returns False and leaves the buffers as they are.
    ''' </summary>
    Private Function Flush_Aufnahmen_BulkImport() As Boolean
        Dim Success As Boolean = True

        ' The provider is chosen from the connection object's runtime type, not from the DBMS
        ' setting used by the multi-insert path.
        If TypeOf Me.Application.Database.OLEDBConnection Is System.Data.SqlClient.SqlConnection Then
            'SQLServer BulkInsert

            If _Bulk_tblAufnahme IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.SQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, System.Data.SqlClient.SqlConnection), "tblAufnahme", _Bulk_tblAufnahme, Me.CommandTimeOut, CType(Me.Application.Database.OLEDBTransaction, System.Data.SqlClient.SqlTransaction), 0, True)
                ' Disposed and set to Nothing once written. The next Add then builds a fresh
                ' empty table and restarts the ID counter from DMax.
                If Success Then
                    _Bulk_tblAufnahme?.Dispose()
                    _Bulk_tblAufnahme = Nothing
                End If
            End If

            ' Details are written only when the surveys before them succeeded or were not pending,
            ' so parent rows reach the database first.
            If _Bulk_tblAufnahmeDetails IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.SQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, System.Data.SqlClient.SqlConnection), "tblAufnahmeDetails", _Bulk_tblAufnahmeDetails, Me.CommandTimeOut, CType(Me.Application.Database.OLEDBTransaction, System.Data.SqlClient.SqlTransaction), 0, True)
                If Success Then
                    _Bulk_tblAufnahmeDetails?.Dispose()
                    _Bulk_tblAufnahmeDetails = Nothing
                End If
            End If

        ElseIf TypeOf Me.Application.Database.OLEDBConnection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            'Oracle BulkInsert

            If _Bulk_tblAufnahme IsNot Nothing Then
                ' The Oracle writer receives the connection and the transaction without a cast.
                ' UseBulkImport only selects this path while no transaction is open.
                Success = Success AndAlso Me.Application.NetObjects.Access.OracleBulkInsert(Me.Application.Database.OLEDBConnection, "tblAufnahme", _Bulk_tblAufnahme, Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, 0, True)
                If Success Then
                    _Bulk_tblAufnahme?.Dispose()
                    _Bulk_tblAufnahme = Nothing
                End If
            End If

            If _Bulk_tblAufnahmeDetails IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.OracleBulkInsert(Me.Application.Database.OLEDBConnection, "tblAufnahmeDetails", _Bulk_tblAufnahmeDetails, Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, 0, True)
                If Success Then
                    _Bulk_tblAufnahmeDetails?.Dispose()
                    _Bulk_tblAufnahmeDetails = Nothing
                End If
            End If

        ElseIf TypeOf Me.Application.Database.OLEDBConnection Is Npgsql.NpgsqlConnection Then
            'PostgreSQL BulkInsert

            If _Bulk_tblAufnahme IsNot Nothing Then
                ' The PostgreSQL writer is given only the connection, table name, data and flag:
                ' no timeout and no transaction are passed.
                Success = Success AndAlso Me.Application.NetObjects.Access.PostgreSQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection), "tblAufnahme", _Bulk_tblAufnahme, True)
                If Success Then
                    _Bulk_tblAufnahme?.Dispose()
                    _Bulk_tblAufnahme = Nothing
                End If
            End If

            If _Bulk_tblAufnahmeDetails IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.PostgreSQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection), "tblAufnahmeDetails", _Bulk_tblAufnahmeDetails, True)
                If Success Then
                    _Bulk_tblAufnahmeDetails?.Dispose()
                    _Bulk_tblAufnahmeDetails = Nothing
                End If
            End If

        Else
            ' Reached only if the connection type changed since the rows were buffered. Nothing is
            ' written and the buffers remain.
            Return False
        End If

        Return Success

    End Function

    ''' <summary>
    ''' Joins all buffered survey tuples into one INSERT statement, runs it, and on success writes
    ''' the detail tuples. If the statement reports fewer than one affected row, the survey list,
    ''' the detail list and the ID counter stay as they are, so a later flush sends the same tuples
    ''' again.
    ''' </summary>
    Private Function Flush_Aufnahmen_MultiImport() As Boolean

        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If

        ' With no survey rows, only the tblAufnahmeDetails rows still waiting from an earlier
        ' call are written.
        If _MultiInsert_Aufnahmen.Count = 0 Then
            Return Flush_AufnahmeDetails_MultiImport()
        End If

        Dim Result As Boolean = True
        Dim sb As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim z As Integer = 0

        ' One column list serves every tuple. It must match, one for one, the value order built in
        ' Add_Aufnahme_MultiImport.
        sbFields.Append("(GUID_Aufnahme,ID_Aufnahme,")
        sbFields.Append("ID_Aufnahmetyp,ID_Art,GUID_Ort,GUID_Beobachter,GUID_User,GUID_Import,GUID_Datenbankherkunft,RefID,ReferenzNr,Datum,Boden,Gesamtdeckung,Hangneigung,")
        sbFields.Append("Lage,Bemerkung,Flag_B1,Flag_B2,Flag_B3,Flag_S1,Flag_S2,Flag_K1,Flag_K2,Flag_M1,Deckung_B1,")
        sbFields.Append("Deckung_B2,Deckung_B3,Deckung_S1,Deckung_S2,Deckung_K1,Deckung_K2,Deckung_M1,Hoehe_B1,Hoehe_B2,")
        sbFields.Append("Hoehe_B3,Hoehe_S1,Hoehe_S2,Hoehe_K1,Hoehe_K2,Hoehe_M1,Flag_Service,Date_Create,Date_Insert,Date_Changed,")
        sbFields.Append("WeitereBeobachter,DatumGenehmigung,Aktenzeichen,Abschnitt,xWGS84,yWGS84,Lagebeschreibung")
        sbFields.Append(") VALUES ")

        Select Case Me.Application.Database.DBMS
            ' For Oracle each tuple becomes its own INTO clause of an INSERT ALL, which must end
            ' in a subquery. SELECT 1 FROM DUAL supplies a one-row subquery, so every INTO runs
            ' once. Two surveys give INSERT ALL INTO TBLAUFNAHME (...) VALUES (a) INTO TBLAUFNAHME
            ' (...) VALUES (b) SELECT 1 FROM DUAL.
            Case eDBMS.eOracle, eDBMS.eOracle
                sb.Append("INSERT ALL ")

                For Each sValue As String In _MultiInsert_Aufnahmen
                    sb.Append("INTO TBLAUFNAHME ")
                    sb.Append(sbFields.ToString)
                    sb.Append(sValue & " ")
                Next

                sb.Append("SELECT 1 FROM DUAL")

            ' Other systems get one multi-row INSERT. z places a comma before every tuple after
            ' the first, so three tuples give VALUES (a),(b),(c).
            Case Else
                sb.Append("INSERT INTO tblAufnahme ")
                sb.Append(sbFields.ToString)

                For Each sValue In _MultiInsert_Aufnahmen
                    If z = 0 Then
                        sb.Append(sValue)
                    Else
                        sb.Append("," & sValue)
                    End If
                    z += 1
                Next

        End Select

        ' The shared query object receives the statement first and the timeout second, and the
        ' whole batch runs as a single command.
        Me.Application.NetObjects.Query.InitQuery(sb.ToString)
        Me.Application.NetObjects.Query.CommandTimeOut = Me.CommandTimeOut
        ' The affected-row count is the only success signal; zero or a negative count is treated
        ' as failure.
        If Me.Application.NetObjects.Query.ExecuteNonQuery < 1 Then
            sb?.Clear()
            sb = Nothing
            Return False
        Else
            ' Clearing the counter makes the next survey without an ID read the table maximum,
            ' which now includes the rows just written. Details follow only after their surveys. A
            ' detail failure is returned but does not undo the survey insert.
            _MultiInsert_ID_Aufnahme = 0
            _MultiInsert_Aufnahmen.Clear()
            Result = Result AndAlso Flush_AufnahmeDetails_MultiImport()
            sb?.Clear()
            sb = Nothing
            Return Result
        End If

    End Function

    ''' <summary>
    ''' Writes the five observation tables in the order tblDaten, tblDatenZusatz, tblDetails,
    ''' tblDatenAnzahl, tblLiteraturMapping, so main rows arrive before rows that reference them by
    ''' GUID_Daten. The AndAlso chain stops at the first failure and keeps that table and all later
    ''' ones for the next flush. For each supported provider, the queued place updates run after the
    ''' writes whether or not they succeeded, and their result is not part of the return value.
    ''' </summary>
    Private Function Flush_Beobachtungen_BulkImport() As Boolean
        Dim Success As Boolean = True

        If TypeOf Me.Application.Database.OLEDBConnection Is System.Data.SqlClient.SqlConnection Then
            'SQLServer BulkInsert

            If _Bulk_tblDaten IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.SQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, System.Data.SqlClient.SqlConnection), "tblDaten", _Bulk_tblDaten, Me.CommandTimeOut, CType(Me.Application.Database.OLEDBTransaction, System.Data.SqlClient.SqlTransaction), 0, True)
                If Success Then
                    _Bulk_tblDaten?.Dispose()
                    _Bulk_tblDaten = Nothing
                End If
            End If

            If _Bulk_tblDatenZusatz IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.SQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, System.Data.SqlClient.SqlConnection), "tblDatenZusatz", _Bulk_tblDatenZusatz, Me.CommandTimeOut, CType(Me.Application.Database.OLEDBTransaction, System.Data.SqlClient.SqlTransaction), 0, True)
                If Success Then
                    _Bulk_tblDatenZusatz?.Dispose()
                    _Bulk_tblDatenZusatz = Nothing
                End If
            End If

            If _Bulk_tblDetails IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.SQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, System.Data.SqlClient.SqlConnection), "tblDetails", _Bulk_tblDetails, Me.CommandTimeOut, CType(Me.Application.Database.OLEDBTransaction, System.Data.SqlClient.SqlTransaction), 0, True)
                If Success Then
                    _Bulk_tblDetails?.Dispose()
                    _Bulk_tblDetails = Nothing
                End If
            End If

            If _Bulk_tblDatenAnzahl IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.SQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, System.Data.SqlClient.SqlConnection), "tblDatenAnzahl", _Bulk_tblDatenAnzahl, Me.CommandTimeOut, CType(Me.Application.Database.OLEDBTransaction, System.Data.SqlClient.SqlTransaction), 0, True)
                If Success Then
                    _Bulk_tblDatenAnzahl?.Dispose()
                    _Bulk_tblDatenAnzahl = Nothing
                End If
            End If

            ' Mapping rows go last. Their counter stays in step with this table and restarts from
            ' the maximum when the table is rebuilt.
            If _Bulk_tblLiteraturMapping IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.SQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, System.Data.SqlClient.SqlConnection), "tblLiteraturMapping", _Bulk_tblLiteraturMapping, Me.CommandTimeOut, CType(Me.Application.Database.OLEDBTransaction, System.Data.SqlClient.SqlTransaction), 0, True)
                If Success Then
                    _Bulk_tblLiteraturMapping?.Dispose()
                    _Bulk_tblLiteraturMapping = Nothing
                End If
            End If

            ' Place updates follow the table writes so they can see the observations just
            ' inserted.
            Flush_Update_Ortsdaten()

        ElseIf TypeOf Me.Application.Database.OLEDBConnection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            'Oracle BulkInsert

            If _Bulk_tblDaten IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.OracleBulkInsert(Me.Application.Database.OLEDBConnection, "tblDaten", _Bulk_tblDaten, Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, 0, True)
                If Success Then
                    _Bulk_tblDaten?.Dispose()
                    _Bulk_tblDaten = Nothing
                End If
            End If

            If _Bulk_tblDatenZusatz IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.OracleBulkInsert(Me.Application.Database.OLEDBConnection, "tblDatenZusatz", _Bulk_tblDatenZusatz, Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, 0, True)
                If Success Then
                    _Bulk_tblDatenZusatz?.Dispose()
                    _Bulk_tblDatenZusatz = Nothing
                End If
            End If

            If _Bulk_tblDetails IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.OracleBulkInsert(Me.Application.Database.OLEDBConnection, "tblDetails", _Bulk_tblDetails, Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, 0, True)
                If Success Then
                    _Bulk_tblDetails?.Dispose()
                    _Bulk_tblDetails = Nothing
                End If
            End If

            If _Bulk_tblDatenAnzahl IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.OracleBulkInsert(Me.Application.Database.OLEDBConnection, "tblDatenAnzahl", _Bulk_tblDatenAnzahl, Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, 0, True)
                If Success Then
                    _Bulk_tblDatenAnzahl?.Dispose()
                    _Bulk_tblDatenAnzahl = Nothing
                End If
            End If

            If _Bulk_tblLiteraturMapping IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.OracleBulkInsert(Me.Application.Database.OLEDBConnection, "tblLiteraturMapping", _Bulk_tblLiteraturMapping, Me.CommandTimeOut, Me.Application.Database.OLEDBTransaction, 0, True)
                If Success Then
                    _Bulk_tblLiteraturMapping?.Dispose()
                    _Bulk_tblLiteraturMapping = Nothing
                End If
            End If

            Flush_Update_Ortsdaten()

        ElseIf TypeOf Me.Application.Database.OLEDBConnection Is Npgsql.NpgsqlConnection Then
            'PostgreSQL BulkInsert

            If _Bulk_tblDaten IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.PostgreSQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection), "tblDaten", _Bulk_tblDaten, True)
                If Success Then
                    _Bulk_tblDaten?.Dispose()
                    _Bulk_tblDaten = Nothing
                End If
            End If

            If _Bulk_tblDatenZusatz IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.PostgreSQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection), "tblDatenZusatz", _Bulk_tblDatenZusatz, True)
                If Success Then
                    _Bulk_tblDatenZusatz?.Dispose()
                    _Bulk_tblDatenZusatz = Nothing
                End If
            End If

            If _Bulk_tblDetails IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.PostgreSQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection), "tblDetails", _Bulk_tblDetails, True)
                If Success Then
                    _Bulk_tblDetails?.Dispose()
                    _Bulk_tblDetails = Nothing
                End If
            End If

            If _Bulk_tblDatenAnzahl IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.PostgreSQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection), "tblDatenAnzahl", _Bulk_tblDatenAnzahl, True)
                If Success Then
                    _Bulk_tblDatenAnzahl?.Dispose()
                    _Bulk_tblDatenAnzahl = Nothing
                End If
            End If

            If _Bulk_tblLiteraturMapping IsNot Nothing Then
                Success = Success AndAlso Me.Application.NetObjects.Access.PostgreSQLBulkInsert(CType(Me.Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection), "tblLiteraturMapping", _Bulk_tblLiteraturMapping, True)
                If Success Then
                    _Bulk_tblLiteraturMapping?.Dispose()
                    _Bulk_tblLiteraturMapping = Nothing
                End If
            End If

            Flush_Update_Ortsdaten()

        Else
            Return False
        End If

        Return Success

    End Function

    ''' <summary>
    ''' Writes the main tuples as one INSERT. It then writes the Zusatz, literature, detail and
    ''' count lists and runs the place updates, each step only if all earlier ones succeeded. A
    ''' failed main insert returns False before any child list is touched, keeping every list and
    ''' the ID counter for a retry.
    ''' </summary>
    Private Function Flush_Beobachtungen_MultiImport() As Boolean

        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If

        ' With no main rows, only the Zusatz, literature, detail and count lists still waiting
        ' from an earlier call and the place updates are written.
        If _MultiInsert_Beobachtungen.Count = 0 Then
            Return Flush_Beobachtungen_Zusatz_MultiImport() AndAlso Flush_Literatur_MultiImport() AndAlso Flush_Details_MultiImport() AndAlso Flush_Anzahlen_MultiImport() AndAlso Flush_Update_Ortsdaten()
        End If

        Dim Result As Boolean = True
        Dim sb As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim z As Integer = 0

        ' The column list must match, position by position, the value order built in
        ' Add_Beobachtung_MultiImport, including GUID_User before GUID_Creator and the three date
        ' columns.
        sbFields.Append("(GUID_Daten,ID_Daten,")
        sbFields.Append("ID_Kategorie,Ortsbezeichnung,MTB,LAEACellCode,LAEA1CellCode,MTBQ,ID_Toleranz,Datum,Monat,Jahr,ID_Art,ID_Art_Negativnachweis,ID_Art_NichtKartiert,GUID_Beobachter,")
        sbFields.Append("ID_Verhalten,ID_Reproduktion,ID_Nachweistyp,GUID_Herkunft,Details,ID_Einheit,")
        sbFields.Append("AnzahlMaennl,AnzahlWeibl,AnzahlBluehend,AnzahlNichtBluehend,Allochthonie,")
        sbFields.Append("Bemerkung,Merkmal,GUID_Datenbankherkunft,ReferenzNr,RefID,Flag,Flag_Export,")
        sbFields.Append("Flag_Filter,GUID_User,GUID_Creator,Date_Create,Date_Insert,Flag_LastImport,GUID_Group,GUID_Ort,")
        sbFields.Append("sDBHerkunft,Hoehe,Region,ID_Qualitaet,Quelle,xWGS84,yWGS84,Raster,LAEARaster,Biotop,")
        sbFields.Append("GUID_Bestimmer,GUID_Sammlung,Date_Changed,ID_AddIn,ID_Schicht,ID_Deckungsgrad,")
        sbFields.Append("AnzahlJuvenil,AnzahlAdult,LenUnterarm,Len5Finger,LenDaumen,Masse,ID_Habitat,ID_Material,")
        sbFields.Append("ID_Besatz,ID_Revierstatus,GUID_Kasten,GUID_Atlas,Flag_Service,Flag_Aggregiert,AnzahlTFJuvenil,")
        sbFields.Append("AnzahlTFAdult,AnzahlGeschJuvenil,AnzahlGeschAdult,AnzahlGeschGesamt,AnzahlWFMaennl,AnzahlWFWeibl,")
        sbFields.Append("ID_Verwendung,ID_Herausgabegenauigkeit,Ringnummer,Anzahl_1,Anzahl_2,Anzahl_3,")
        sbFields.Append("Anzahl_4,Anzahl_5,Anzahl_6,Anzahl_7,Anzahl_8,Anzahl_9,Anzahl_10,Anzahl_11,Anzahl_12,Masse_kg_gesamt,")
        sbFields.Append("ID_Quartiertyp,ID_Stadium,ID_Substrat,ID_Substratzustand,ID_Traegerbaum,ID_Wuchsstelle,ID_Alter,Zentrale,")
        sbFields.Append("Flag_Basisort,Vector_Grad,Vector_Meter,Anzahl_Min,Anzahl_Max,ID_GenauigkeitDatum,")
        sbFields.Append("ID_GenauigkeitAnzahl,ID_FundTyp,ID_Nachweissicherheit,GUID_Import,Ringserie,RingnummerText,")
        sbFields.Append("GUID_GeprueftVon,Geprueft_Info,Datum_GeprueftAm,Erfassungsname")
        sbFields.Append(") VALUES ")

        Select Case Me.Application.Database.DBMS
            ' Same INSERT ALL form as for surveys, with one INTO TBLDATEN clause per tuple and the
            ' closing DUAL subquery.
            Case eDBMS.eOracle, eDBMS.eOracle
                sb.Append("INSERT ALL ")

                For Each sValue As String In _MultiInsert_Beobachtungen
                    sb.Append("INTO TBLDATEN ")
                    sb.Append(sbFields.ToString)
                    sb.Append(sValue & " ")
                Next

                sb.Append("SELECT 1 FROM DUAL")

            Case Else
                sb.Append("INSERT INTO tblDaten ")
                sb.Append(sbFields.ToString)

                For Each sValue In _MultiInsert_Beobachtungen
                    If z = 0 Then
                        sb.Append(sValue)
                    Else
                        sb.Append("," & sValue)
                    End If
                    z += 1
                Next

        End Select

        Me.Application.NetObjects.Query.InitQuery(sb.ToString)
        Me.Application.NetObjects.Query.CommandTimeOut = Me.CommandTimeOut
        If Me.Application.NetObjects.Query.ExecuteNonQuery < 1 Then
            sb?.Clear()
            sb = Nothing
            Return False
        Else
            ' The ID_Daten counter is cleared so the next observation without an ID reads the new
            ' maximum; the literature counter is left as it is.
            _MultiInsert_ID_Daten = 0
            _MultiInsert_Beobachtungen.Clear()
            ' Each child step runs only if everything before it succeeded. A failure stops the
            ' chain, and the remaining lists stay buffered.
            Result = Result AndAlso Flush_Beobachtungen_Zusatz_MultiImport()
            Result = Result AndAlso Flush_Literatur_MultiImport()
            Result = Result AndAlso Flush_Details_MultiImport()
            Result = Result AndAlso Flush_Anzahlen_MultiImport()
            Result = Result AndAlso Flush_Update_Ortsdaten()
            sb?.Clear()
            sb = Nothing
            Return Result
        End If

    End Function

    ''' <summary>
    ''' Calls the application's place update once for each queued GUID, then empties the queue. With
    ''' an empty queue nothing is called. It returns True after the loop.
    ''' </summary>
    Private Function Flush_Update_Ortsdaten() As Boolean

        For Each sGUID_Ort As String In _UpdateOrtsdaten_GUIDs_Ort
            Me.Application.NetObjects.Functions.UpdateOrtsdaten(Me.Application, sGUID_Ort)
        Next

        ' The queue is emptied after every run, so each place is updated once per flush even if
        ' more observations for it arrive later.
        _UpdateOrtsdaten_GUIDs_Ort.Clear()

        Return True

    End Function

    ''' <summary>
    ''' An empty list counts as success. On an insert with affected rows the list is emptied.
    ''' Otherwise it is kept for the next call and False is returned.
    ''' </summary>
    Private Function Flush_Beobachtungen_Zusatz_MultiImport() As Boolean

        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If

        If _MultiInsert_Beobachtungen_Zusatz.Count = 0 Then
            Return True
        End If

        Dim sb As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim z As Integer = 0

        ' Column list for the tuples produced by each Zusatz object's InsertSQL; those tuples must
        ' give their values in this order.
        sbFields.Append("(GUID_Daten,")
        sbFields.Append("Zeitdifferenz,Tagesdifferenz,Flugstrecke,Flugrichtung,")
        sbFields.Append("wwZeitdifferenz,wwTagesdifferenz,wwFlugstrecke,wwFlugrichtung,")
        sbFields.Append("Geburt,Lebensalter,ID_UnklareMeldung,ID_Geschlecht,Flag_Publiziert,")
        sbFields.Append("ID_Koerperseite,ID_Verletzung,ID_AktuellerZustand,ID_Biotop,")
        sbFields.Append("LenFluegel,LenTeilfeder,Fett,Muskel,Durchgang,ID_Art_Wirtsvogel,ID_Fundzustand,ID_Fundursache,")
        sbFields.Append("ID_Fundstatus,ID_BStatus_1,ID_BStatus_2,ID_BStatus_3,ID_BStatus_4,")
        sbFields.Append("Flag_Benachrichtigt,Flag_CoordsLocked,Aktenzeichen,Flag_DataValid,Flag_KorrekturDataValid,Flag_DruckstatusValid,")
        sbFields.Append("DatumWiedervorlage,ID_Bearbeitungsstatus,ID_VerifikationRing,ID_Vorgang,")
        sbFields.Append("GUID_Daten_Copy,GUID_Daten_Original,WeitereBeobachter,")
        sbFields.Append("AnzahlUnberingt,Brutnummer,Formular_ID")

        sbFields.Append(") VALUES ")

        Select Case Me.Application.Database.DBMS
            Case eDBMS.eOracle, eDBMS.eOracle
                sb.Append("INSERT ALL ")

                For Each sValue As String In _MultiInsert_Beobachtungen_Zusatz
                    sb.Append("INTO TBLDATENZUSATZ ")
                    sb.Append(sbFields.ToString)
                    sb.Append(sValue & " ")
                Next

                sb.Append("SELECT 1 FROM DUAL")

            Case Else
                sb.Append("INSERT INTO tblDatenZusatz ")
                sb.Append(sbFields.ToString)

                For Each sValue In _MultiInsert_Beobachtungen_Zusatz
                    If z = 0 Then
                        sb.Append(sValue)
                    Else
                        sb.Append("," & sValue)
                    End If
                    z += 1
                Next

        End Select

        Me.Application.NetObjects.Query.InitQuery(sb.ToString)
        Me.Application.NetObjects.Query.CommandTimeOut = Me.CommandTimeOut
        ' Only a positive affected-row count empties the list, matching the rule used for the main
        ' table.
        If Me.Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            _MultiInsert_Beobachtungen_Zusatz.Clear()
        Else
            sb?.Clear()
            sb = Nothing
            Return False
        End If

        sb?.Clear()
        sb = Nothing
        Return True

    End Function

    ''' <summary>
    ''' Writes all buffered literature-mapping tuples in one statement, using the INSERT ALL form
    ''' for Oracle and a multi-row INSERT elsewhere.
    ''' </summary>
    Private Function Flush_Literatur_MultiImport() As Boolean

        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If

        If _MultiInsert_Beobachtungen_Literatur.Count = 0 Then
            Return True
        End If

        Dim sb As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim z As Integer = 0

        ' Matches the fixed tuple layout built in Add_Beobachtung_MultiImport: ID, 0, empty text,
        ' NULL, literature GUID, observation GUID.
        sbFields.Append("(ID_Mapping,ID_Art,Bemerkung,RefID,GUID_Literatur,GUID_Daten")

        sbFields.Append(") VALUES ")

        Dim Result As Boolean

        Select Case Me.Application.Database.DBMS
            Case eDBMS.eOracle, eDBMS.eOracle
                sb.Append("INSERT ALL ")

                For Each sValue As String In _MultiInsert_Beobachtungen_Literatur
                    sb.Append("INTO TBLLITERATURMAPPING ")
                    sb.Append(sbFields.ToString)
                    sb.Append(sValue & " ")
                Next

                sb.Append("SELECT 1 FROM DUAL")

            Case Else
                sb.Append("INSERT INTO tblLiteraturMapping ")
                sb.Append(sbFields.ToString)

                For Each sValue In _MultiInsert_Beobachtungen_Literatur
                    If z = 0 Then
                        sb.Append(sValue)
                    Else
                        sb.Append("," & sValue)
                    End If
                    z += 1
                Next

        End Select

        Me.Application.NetObjects.Query.InitQuery(sb.ToString)
        Me.Application.NetObjects.Query.CommandTimeOut = Me.CommandTimeOut
        ' The list is emptied only after a successful insert. On failure it stays and is
        ' written again in a later call.
        If Me.Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            _MultiInsert_Beobachtungen_Literatur.Clear()
            Result = True
        Else
            Result = False
        End If

        sb?.Clear()
        sb = Nothing
        Return Result

    End Function

    ''' <summary>
    ''' Writes the count tuples of all buffered observations in one statement. An empty list counts
    ''' as success, and a failed insert keeps the tuples for the next call.
    ''' </summary>
    Private Function Flush_Anzahlen_MultiImport() As Boolean

        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If

        If _MultiInsert_Anzahlen.Count = 0 Then
            Return True
        End If

        Dim sb As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim z As Integer = 0

        ' Each count's InsertSQL must provide these four values in this order.
        sbFields.Append("(GUID_DatenAnzahl,GUID_Daten,ID_AnzahlTyp,Anzahl")

        sbFields.Append(") VALUES ")

        Dim Result As Boolean

        Select Case Me.Application.Database.DBMS
            Case eDBMS.eOracle, eDBMS.eOracle
                sb.Append("INSERT ALL ")

                For Each sValue As String In _MultiInsert_Anzahlen
                    sb.Append("INTO TBLDATENANZAHL ")
                    sb.Append(sbFields.ToString)
                    sb.Append(sValue & " ")
                Next

                sb.Append("SELECT 1 FROM DUAL")

            Case Else
                sb.Append("INSERT INTO tblDatenAnzahl ")
                sb.Append(sbFields.ToString)

                For Each sValue In _MultiInsert_Anzahlen
                    If z = 0 Then
                        sb.Append(sValue)
                    Else
                        sb.Append("," & sValue)
                    End If
                    z += 1
                Next

        End Select

        Me.Application.NetObjects.Query.InitQuery(sb.ToString)
        Me.Application.NetObjects.Query.CommandTimeOut = Me.CommandTimeOut
        If Me.Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            _MultiInsert_Anzahlen.Clear()
            Result = True
        Else
            Result = False
        End If

        sb?.Clear()
        sb = Nothing
        Return Result

    End Function

    ''' <summary>
    ''' Writes all buffered survey detail tuples in one statement. Flush_Aufnahmen_MultiImport calls
    ''' it after a successful survey insert, or directly when no survey tuples are pending.
    ''' </summary>
    Private Function Flush_AufnahmeDetails_MultiImport() As Boolean

        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If

        ' With nothing buffered there is no statement to run, and the call counts as success.
        If _MultiInsert_AufnahmeDetails.Count = 0 Then
            Return True
        End If

        Dim sb As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim z As Integer = 0

        ' Each survey detail's InsertSQL must give its values in this order.
        sbFields.Append("(GUID_Detail,ID_Zusatzinfo,GUID_Aufnahme,ID_Referenz,Wert")

        sbFields.Append(") VALUES ")

        Dim Result As Boolean

        Select Case Me.Application.Database.DBMS
            Case eDBMS.eOracle, eDBMS.eOracle
                sb.Append("INSERT ALL ")

                For Each sValue As String In _MultiInsert_AufnahmeDetails
                    sb.Append("INTO TBLAUFNAHMEDETAILS ")
                    sb.Append(sbFields.ToString)
                    sb.Append(sValue & " ")
                Next

                sb.Append("SELECT 1 FROM DUAL")

            Case Else
                sb.Append("INSERT INTO tblAufnahmeDetails ")
                sb.Append(sbFields.ToString)

                For Each sValue In _MultiInsert_AufnahmeDetails
                    If z = 0 Then
                        sb.Append(sValue)
                    Else
                        sb.Append("," & sValue)
                    End If
                    z += 1
                Next

        End Select

        Me.Application.NetObjects.Query.InitQuery(sb.ToString)
        Me.Application.NetObjects.Query.CommandTimeOut = Me.CommandTimeOut
        If Me.Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            _MultiInsert_AufnahmeDetails.Clear()
            Result = True
        Else
            Result = False
        End If

        sb?.Clear()
        sb = Nothing
        Return Result

    End Function

    ''' <summary>
    ''' Writes all buffered observation detail tuples in one statement. It is emptied only when rows
    ''' were affected and kept otherwise.
    ''' </summary>
    Private Function Flush_Details_MultiImport() As Boolean

        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If

        If _MultiInsert_Details.Count = 0 Then
            Return True
        End If

        Dim sb As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim z As Integer = 0

        ' Each detail's InsertSQL must provide these five values in this order.
        sbFields.Append("(GUID_Details,ID_UF,UserItem,Wert,GUID_Daten")

        sbFields.Append(") VALUES ")

        Dim Result As Boolean

        Select Case Me.Application.Database.DBMS
            Case eDBMS.eOracle, eDBMS.eOracle
                sb.Append("INSERT ALL ")

                For Each sValue As String In _MultiInsert_Details
                    sb.Append("INTO TBLDETAILS ")
                    sb.Append(sbFields.ToString)
                    sb.Append(sValue & " ")
                Next

                sb.Append("SELECT 1 FROM DUAL")

            Case Else
                sb.Append("INSERT INTO tblDetails ")
                sb.Append(sbFields.ToString)

                For Each sValue In _MultiInsert_Details
                    If z = 0 Then
                        sb.Append(sValue)
                    Else
                        sb.Append("," & sValue)
                    End If
                    z += 1
                Next

        End Select

        Me.Application.NetObjects.Query.InitQuery(sb.ToString)
        Me.Application.NetObjects.Query.CommandTimeOut = Me.CommandTimeOut
        If Me.Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            _MultiInsert_Details.Clear()
            Result = True
        Else
            Result = False
        End If

        sb?.Clear()
        sb = Nothing
        Return Result

    End Function

    ''' <summary>
    ''' Writes everything buffered: surveys first, then observations, on whichever path
    ''' UseBulkImport selects now. With AndAlso, a failed survey write skips the observations, which
    ''' stay buffered. Call it after the last Add; buffers below the interval are not written
    ''' otherwise.
    ''' </summary>
    Public Function Flush() As Boolean
        Dim blnResult As Boolean = True

        ' Only the current path's buffers are flushed. Buffers filled earlier on the other path
        ' are left as they are.
        If Me.UseBulkImport Then
            blnResult = blnResult AndAlso Flush_Aufnahmen_BulkImport()
            blnResult = blnResult AndAlso Flush_Beobachtungen_BulkImport()
        Else
            ' On the multi-insert path a survey failure leaves the observation lists and their ID
            ' counters unchanged for a later Flush.
            blnResult = blnResult AndAlso Flush_Aufnahmen_MultiImport()
            blnResult = blnResult AndAlso Flush_Beobachtungen_MultiImport()
        End If

        Return blnResult

    End Function

    ''' <summary>
    ''' Writes only surveys and their details. Add_Aufnahme calls it when its own buffers reach the
    ''' interval, leaving observation buffers alone.
    ''' </summary>
    Public Function FlushAufnahmen() As Boolean
        Dim blnResult As Boolean = True

        If Me.UseBulkImport Then
            blnResult = blnResult AndAlso Flush_Aufnahmen_BulkImport()
        Else
            blnResult = blnResult AndAlso Flush_Aufnahmen_MultiImport()
        End If

        Return blnResult

    End Function


#End Region

End Class
