' Holds a lazily loaded list of tblKorrekturElemente rows, each joined to its owner's name in
' tblUserRefList and filtered by WhereClause. The Dataset property runs FillDataset on first read.
' Setting a different WhereClause or calling Reset drops the cached data, so the next read runs
' the query again.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Public Class clsKorrekturElementeList
    Private _App As clsApplication
    Private _Dataset As DataSet = Nothing
    Private _WhereClause As String = ""

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property
    ''' <summary>
    ''' Wird ausgewertet in FillDataset()
    ''' </summary>
    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' Surrounding spaces are ignored, so only a real filter change drops the
            ' cached dataset.
            If Not _WhereClause.Trim = value.Trim Then Reset()
            _WhereClause = value
        End Set
    End Property
    Public ReadOnly Property Dataset As DataSet
        Get
            ' The query runs here only when no dataset is cached, so changing the filter takes
            ' effect on the next read.
            If _Dataset Is Nothing Then Call FillDataset()
            Return _Dataset
        End Get
    End Property
    Public Sub New(ByVal Application As clsApplication)

        _App = Application

    End Sub
    Private Sub FillDataset()
        Dim sbSql As New System.Text.StringBuilder
        Dim Rck As String

        sbSql.Append("SELECT tblKorrekturElemente.GUID_KorrekturElement AS GUID_KorrekturElement, ")
        sbSql.Append("tblKorrekturElemente.GUID_Ort AS GUID_Ort, tblKorrekturElemente.GUID_Daten AS GUID_Daten, ")
        sbSql.Append("tblKorrekturElemente.ID_Status AS ID_Status, tblKorrekturElemente.Bemerkung AS Bemerkung, ")
        sbSql.Append("tblKorrekturElemente.KorrekturInfo AS KorrekturInfo, tblKorrekturElemente.Date_Create AS Date_Create, ")
        sbSql.Append("tblKorrekturElemente.Date_Changed AS Date_Changed, ")
        ' The empty Status column is a placeholder that the loop after loading fills. The LEFT
        ' OUTER JOIN keeps elements whose owner has no matching row, with a null Eigentümer.
        sbSql.Append("tblKorrekturElemente.ID_Owner AS ID_Owner, '' AS Status, tblUserRefList.ItemValue AS Eigentümer ")
        sbSql.Append("FROM tblKorrekturElemente ")
        sbSql.Append("LEFT OUTER JOIN tblUserRefList ON tblKorrekturElemente.ID_Owner=tblUserRefList.ID_URef ")
        ' The filter text is inserted verbatim after WHERE, so it must use names valid in this
        ' joined query, for example tblKorrekturElemente.ID_Status.
        If Not _WhereClause.Trim = "" Then sbSql.Append(" WHERE " & _WhereClause.Trim)

        ' The previous dataset is passed to DisposeDataset before the new one takes its place.
        Reset()

        ' The SQL and the database's DBMS are passed to ReplaceFieldAlias, and its result is the
        ' text that gets executed.
        Rck = _App.NetObjects.Access.ReplaceFieldAlias(sbSql.ToString, _App.Database.DBMS)
        _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Rck, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        ' Status füllen
        With _Dataset.Tables(0)
            For Each mRow As DataRow In .Rows
                ' A null ID_Status is treated as 0 before it is cast to eKorrekturElementStatus,
                ' and the enum's description becomes the visible Status text.
                mRow("Status") = clsEnums.GetEnumDescription(CType(NZ(mRow("ID_Status"), 0), clsEnums.eKorrekturElementStatus))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Called by the WhereClause setter and by FillDataset; it passes the cached dataset to
    ''' DisposeDataset.
    ''' </summary>
    Public Sub Reset()
        clsGlobalFunctions.DisposeDataset(_Dataset)
    End Sub


End Class ' clsKorrekturElementeList
