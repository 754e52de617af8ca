' Collects change-log rows for records of tblDaten and tblDatenZusatz in memory and writes them to
' tblDatenLog in batches. Callers queue entries through AddLogIfChanged or through AddLog.
' AddLogIfChanged first reads the stored value and queues only a real change. AddLog preformats
' all ten insert values as one SQL tuple body per entry. The pending rows sit in a dictionary
' keyed by table, so Store must be called for each table to send them as INSERT statements and
' empty that table's queue. Nothing is queued unless an application is set, its data-logging
' option is on and the edition is at least Professional.
Imports System.Data.OleDb
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.DataType
Imports NORNERIO.Standard.Components
Imports Enums = NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' Log-Daten für die Detail-Felder in Tabelle Daten schreiben
''' </summary>
''' <remarks></remarks>
Public Class clsDatenLog

#Region "Private Variablen"
    Private _App As clsApplication
    ''' <summary>
    ''' Pending log lines for each table, keyed by the integer value of eLogTable; each string is
    ''' the comma-separated value list of one tblDatenLog row, without the surrounding parentheses.
    ''' </summary>
    Private _SQLs As New Dictionary(Of Integer, List(Of String))
    ''' <summary>
    ''' The table last returned by GetLogsFromDataBase, kept so the next call can dispose it.
    ''' </summary>
    Private _LogDataTable As DataTable = Nothing
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Logging für Daten aktiv
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property LogData As Boolean
        Get
            ' Without an application there are no options to read, so logging counts as off.
            If _App Is Nothing Then Return False
            Return _App.Optionen.Options.IsLogForDaten
        End Get
    End Property
    ''' <summary>
    ''' The enum values double as the keys of _SQLs.
    ''' </summary>
    Enum eLogTable
        tblDaten = 1
        tblDatenZusatz = 2
    End Enum
    ''' <summary>
    ''' Anwendungskomponente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Switching the application drops every queued entry, so logs built against the old
            ' connection are never stored through the new one.
            _SQLs.Clear()
        End Set
    End Property

    ReadOnly Property CountLogs(Table As eLogTable) As Integer
        Get
            ' Returns 0 for a table that never queued anything or whose entries were just stored
            ' or cleared.
            If Not _SQLs.ContainsKey(CInt(Table)) Then Return 0
            Return GetItems(Table).Count
        End Get
    End Property
    ReadOnly Property CountLogs() As Integer
        Get
            Dim i As Integer = 0
            ' Sums the queued entries over all tables; for example, 3 pending for tblDaten and 2
            ' for tblDatenZusatz give 5.
            For Each Table As String In _SQLs.Keys
                i += _SQLs.Item(CInt(Table)).Count
            Next
            Return i
        End Get
    End Property

    Private Function GetItems(Table As eLogTable) As List(Of String)
        ' A missing key yields a fresh empty list that is not put into the dictionary; AddLog
        ' registers it through SetItems after adding to it.
        If Not _SQLs.ContainsKey(CInt(Table)) Then Return New List(Of String)
        Return _SQLs.Item(CInt(Table))
    End Function
    Private Function SetItems(Table As eLogTable, Items As List(Of String)) As Boolean
        ' Any existing list for the table is replaced by the given one.
        If _SQLs.ContainsKey(CInt(Table)) Then _SQLs.Remove(CInt(Table))
        _SQLs.Add(CInt(Table), Items)
        Return True
    End Function

#End Region

#Region "Konstruktor"

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

#End Region

#Region "Public Funktionen"

    ''' <summary>
    ''' Löscht die ungespeicherten Logs für die Tabelle
    ''' </summary>
    ''' <param name="Table"></param>
    ''' <remarks></remarks>
    Public Sub ClearLogs(Table As eLogTable)
        ' Discards the table's queued entries without writing them; Store calls this after sending
        ' them.
        If _SQLs.ContainsKey(CInt(Table)) Then _SQLs.Remove(CInt(Table))
    End Sub

    ''' <summary>
    ''' Abfrage des aktuellen Wertes aus der Datenbank und Vergleich mit den neuen Daten wenn das Logging für Daten aktiv ist.
    ''' ACHTUNG: Nicht für Feldunabhängige Logs geeignet, wenn das Feld in der Datenbank leer ist, der Wert im Dialog aber nicht!!!
    ''' </summary>
    ''' <param name="GUID_Daten">Id des Datensatzes</param>
    ''' <param name="Table">Tabelle aus der gelesen werden soll</param>
    ''' <param name="FieldName">Name des Feldes zum Wert</param>
    ''' <param name="ValueNew">Neuer Wert des Feldes</param>
    ''' <param name="Description">Beschreibung</param>
    ''' <param name="LogText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddLogIfChanged(GUID_Daten As String,
                Table As eLogTable, FieldName As String, ValueNew As String,
                Optional Description As String = "", Optional LogText As String = "") As Boolean

        Dim sValueOld As String
        Dim sTable As String = ""

        ' Both the data-logging option and the Professional edition check must pass; otherwise
        ' nothing is read or queued and False is returned.
        If LogData = False Then Return False
        If _App.Version.AppType < clsEnums.eAppType.Professional Then Return False

        ' Blank ids and the empty GUID are rejected, since no stored row can be looked up or
        ' logged for them.
        If GUID_Daten.Trim = "" Then Return False
        If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Daten, System.Guid.Empty.ToString) Then Return False

        Select Case Table
            Case eLogTable.tblDaten
                sTable = "tblDaten"
            Case eLogTable.tblDatenZusatz
                sTable = "tblDatenZusatz"
        End Select

        ' Reads the field's current stored value for the record; a NULL value and a missing row
        ' both become an empty string before the comparison.
        sValueOld = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, FieldName, sTable, "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True)), "").ToString
        ' GUID values are compared with GUID_Equal and other values with Is_Equal; an equal pair
        ' returns True with nothing queued, so True means either unchanged or queued.
        If Standard.Components.clsGlobalFunctions.IsGUID(sValueOld) Then
            If Standard.Components.clsGlobalFunctions.GUID_Equal(sValueOld, ValueNew) = True Then Return True
        Else
            If Standard.Components.clsGlobalFunctions.Is_Equal(sValueOld, ValueNew) = True Then Return True
        End If
        ' Only a differing value reaches AddLog, which repeats the checks above and queues the old
        ' and new values.
        Return AddLog(GUID_Daten, Table, FieldName, sValueOld, ValueNew, Description, LogText)

    End Function
    ''' <summary>
    ''' Schreibt einen Log-Text in die Liste aller ungespeicherten Logs und cached ihn
    ''' </summary>
    ''' <param name="GUID_Daten">Id des Datensatzes</param>
    ''' <param name="Table">Tabelle aus der gelesen werden soll</param>
    ''' <param name="FieldName">Name des Feldes zum Wert</param>
    ''' <param name="ValueOld">Alter Wert des Feldes</param>
    ''' <param name="ValueNew">Neuer Wert des Feldes</param>
    ''' <param name="Description">Beschreibung</param>
    ''' <param name="LogText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddLog(GUID_Daten As String,
                Table As eLogTable, FieldName As String, ValueOld As String, ValueNew As String,
                Optional Description As String = "", Optional LogText As String = "") As Boolean

        Dim sLine As New System.Text.StringBuilder
        Dim sTable As String = ""

        If LogData = False Then Return False
        If _App.Version.AppType < clsEnums.eAppType.Professional Then Return False

        If GUID_Daten.Trim = "" Then Return False
        If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Daten, System.Guid.Empty.ToString) Then Return False

        Select Case Table
            Case eLogTable.tblDaten
                sTable = "tblDaten"
            Case eLogTable.tblDatenZusatz
                sTable = "tblDatenZusatz"
        End Select

        ' Builds the ten values in the column order StoreLogs lists: a new log GUID, the record
        ' GUID, table name, field name, old value, new value, description, user GUID, current time
        ' and LogText, each formatted for the connection.
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",")
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ",")
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatValue(sTable, True, True) & ",")
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatValue(FieldName, True, True) & ",")
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatValue(ValueOld, True, True) & ",")
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatValue(ValueNew, True, True) & ",")
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatValue(Description, True, True) & ",")
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & ",")
        sLine.Append(Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, True) & ",")

        ' For SQL Server Compact, LogText is cut to its first 4000 characters, so a 5000-character
        ' text stores characters 1 to 4000; other systems get the full text.
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eSQLServerCompact
                If LogText.Length > 4000 Then
                    sLine.Append(Standard.Components.clsGlobalFunctions.FormatValue(LogText.Substring(0, 4000), True, True))
                Else
                    sLine.Append(Standard.Components.clsGlobalFunctions.FormatValue(LogText, True, True))
                End If
            Case Else
                sLine.Append(Standard.Components.clsGlobalFunctions.FormatValue(LogText, True, True))
        End Select

        ' Fetching, appending and storing the list back keeps the entries in the order they were
        ' logged, which is the order Store inserts them.
        Dim oItems As List(Of String) = GetItems(Table)
        oItems.Add(sLine.ToString)
        SetItems(Table, oItems)

        Return True
    End Function

    ''' <summary>
    ''' Die zwischengespeicherten Logs werden auf die Datenbank geschrieben (insert)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Store(Table As eLogTable) As Boolean

        Dim sb As StringBuilder = New StringBuilder

        ' With logging off or an edition below Professional nothing can have been queued, so this
        ' counts as success.
        If LogData = False Then Return True
        If _App.Version.AppType < clsEnums.eAppType.Professional Then Return True

        If CountLogs(Table) = 0 Then Return True

        ' Only MySQL and SQL Server Compact are written; for any other system False is returned
        ' and the queue is left untouched.
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eMySQL, Enums.eDBMS.eSQLServerCompact
            Case Else
                Return False
        End Select

        For Each sLines As String In GetItems(Table)
            Select Case _App.Database.DBMS
                ' MySQL collects several tuples, comma-separated, into one multi-row INSERT. The
                ' batch is sent once its length passes MaxQueryLength minus 100; for example, with
                ' a limit of 8000 it is flushed after the append that takes it past 7900
                ' characters.
                Case Enums.eDBMS.eMySQL
                    If sb.Length > 0 Then sb.Append(",")
                    sb.Append("(")
                    sb.Append(sLines)
                    sb.Append(")")
                    If sb.Length > _App.Database.MaxQueryLength - 100 Then
                        StoreLogs(sb.ToString)
                        sb.Clear()
                    End If
                Case Enums.eDBMS.eSQLServerCompact
                    ' SQL Server Compact gets one INSERT per entry, so the buffer is sent and
                    ' emptied on every pass.
                    sb.Append("(")
                    sb.Append(sLines)
                    sb.Append(")")
                    StoreLogs(sb.ToString)
                    sb.Clear()
            End Select
        Next

        ' Sends the last MySQL batch, which stayed below the threshold.
        If sb.Length > 0 Then StoreLogs(sb.ToString)

        ' The queue is emptied once every entry has been sent.
        ClearLogs(Table)

        Return True
    End Function

    ''' <summary>
    ''' Puts the INSERT column list in front of the collected tuples and runs the statement on the
    ''' application's connection inside its current transaction; returns True if at least one row
    ''' was affected.
    ''' </summary>
    Private Function StoreLogs(sLogs As String) As Boolean
        Dim sb As New StringBuilder

        sb.Append("INSERT INTO tblDatenLog ")
        sb.Append("(GUID_Log,GUID_Daten,Tablename,Fieldname,ValueOld,ValueNew,Description,GUID_User,ChangeDate,LogText) ")
        sb.Append("VALUES ")
        sb.Append(sLogs)

        If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sb.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function GetLogsFromDataBase(GUID_Daten As String) As DataTable
        Dim sb As New StringBuilder

        ' Disposes the table handed out by the previous call, so a caller must not keep using an
        ' earlier result after calling again.
        If _LogDataTable IsNot Nothing Then
            _LogDataTable.Dispose()
            _LogDataTable = Nothing
        End If

        sb.Append("SELECT TableName AS Tabelle, FieldName AS Feld, ValueOld AS AlterWert, ")
        sb.Append("ValueNew AS NeuerWert, Description AS Beschreibung, ChangeDate AS Änderungsdatum, ")
        sb.Append("LogText AS LogText, UserName AS Benutzername ")
        sb.Append("FROM tblDatenLog ")
        ' The left join keeps log rows whose user is not in tblUser; for those rows Benutzername
        ' is NULL.
        sb.Append("LEFT OUTER JOIN tblUser ON tblDatenLog.GUID_User=tblUser.GUID_User ")
        sb.Append("WHERE GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))

        ' Only the first table of the returned dataset is kept and handed out.
        _LogDataTable = _App.Database.GetDataset(sb.ToString).Tables(0)

        Return _LogDataTable
    End Function

#End Region

End Class
