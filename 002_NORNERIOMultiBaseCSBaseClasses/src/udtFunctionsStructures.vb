''' <summary>
''' Further structures that clsFunctions returns or queues (GetDatumFromExcelString,
''' ParseBiberTastaturKuerzel, GetArtenNodeStyle, OracleUpdateCLOB_Add); callers name them as
''' clsFunctions.udt...
''' </summary>
Partial Public Class clsFunctions

    ''' <summary>A date read from Excel cells, with month and year, or the error that stopped it.</summary>
    Public Structure udtDatum
        Public Datum As Date?
        Public Monat As Integer?
        Public Jahr As Integer?
        Public HasError As Boolean
        Public ErrorText As String
        Public ErrorField As String
        Public ErrorValue As String
    End Structure

    ''' <summary>Territory status, occupancy and counts read from a beaver keyboard code.</summary>
    Public Structure udtParseBiberData
        Public ID_Revierstatus As Integer
        Public ID_Besatz As Integer
        Public Anzahl As Integer
        Public Anzahl_Adult As Integer
        Public Anzahl_Juvenil As Integer
    End Structure

    ''' <summary>How a species node is drawn: icon key, font colour and font style.</summary>
    Public Structure udtNodeStyle
        Public ImageKey As String
        Public FontColor As Color
        Public FontStyle As FontStyle
    End Structure

    ''' <summary>One queued CLOB write: table, column, value and the WHERE clause of its row.</summary>
    Public Structure udtOracleCLOBUpdates
        Public TableName As String
        Public FieldName As String
        Public FieldValue As String
        Public WhereClause As String
    End Structure

End Class
