' Adds one string constant per table to the partial clsTables, and each value is spelled exactly
' like its constant's name.
Namespace NORNERIO.MultiBaseCS.Tables
Partial Public Class clsTables

    ' The table names as text, for callers that compare names read from a database (002 clsReferenz).
    Public Const tblArten As String = "tblArten"
    ''' <summary>
    ''' Const values are copied into each calling assembly when it is compiled, so after a value
    ''' here changes, the callers must be rebuilt to see it.
    ''' </summary>
    Public Const tblArtenDetails As String = "tblArtenDetails"
    Public Const tblArtenIDMapping As String = "tblArtenIDMapping"
    Public Const tblArtenImages As String = "tblArtenImages"
    Public Const tblArtenMemos As String = "tblArtenMemos"
    Public Const tblArtenMemosBundesland As String = "tblArtenMemosBundesland"
    Public Const tblArtenPhaenogramm As String = "tblArtenPhaenogramm"
    Public Const tblArtenRegionMapping As String = "tblArtenRegionMapping"
    Public Const tblDeletedArten As String = "tblDeletedArten"
    Public Const tblFFHLRTArten As String = "tblFFHLRTArten"
    Public Const tblGeographicItems As String = "tblGeographicItems"
    Public Const tblOrtssuche As String = "tblOrtssuche"
    Public Const tblUserRefList As String = "tblUserRefList"

End Class
End Namespace
