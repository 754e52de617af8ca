' Builds, for each place GUID, a sorted comma-separated list of its place type names. On the first
' Value_OrtsTypen call, the rows joining tblGeometrieOrtstypen with tblOrtstyp for every
' non-deleted geometry are loaded into one cached DataSet. WhereClause can narrow those rows, and
' later calls reuse the cache. Changing WhereClause drops the cache, so the next call reloads.
Imports System.Text

Public Class clsOrteOrtstypen

    Public Property Application As clsApplication


    Private _Dataset_Ortstypen As DataSet = Nothing
    Private _WhereClause As String = ""
    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' The comparison is made after trimming, so a value that differs only by surrounding
            ' spaces keeps the cached data.
            If value.Trim = _WhereClause Then Exit Property
            _WhereClause = value.Trim
            _Dataset_Ortstypen = Nothing
        End Set
    End Property


    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
        _Dataset_Ortstypen = Nothing
    End Sub

    Private Sub FillDataset_OrtsTypen()
        Dim strSQL As New StringBuilder
        strSQL.Append("SELECT tblGeometrieOrtstypen.GUID_Ort AS GUID_Ort,")
        strSQL.Append("tblGeometrieOrtstypen.ID_Ortstyp AS ID_Ortstyp, ")
        strSQL.Append("tblOrtstyp.Ortstyp AS Ortstyp ")
        strSQL.Append("FROM tblGeometrieOrtstypen ")
        strSQL.Append("INNER JOIN tblOrtstyp ON tblGeometrieOrtstypen.ID_Ortstyp = tblOrtstyp.ID_Ortstyp ")
        If _WhereClause <> "" Then
            ' The clause sits inside the subquery over tblGeometrie, in parentheses and joined by
            ' AND to Flag_Deleted=0. It can therefore filter on tblGeometrie columns but cannot
            ' let deleted geometries through.
            strSQL.Append(" WHERE tblGeometrieOrtstypen.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE tblGeometrie.Flag_Deleted=0 AND (" & _WhereClause & "))")
        Else
            strSQL.Append(" WHERE tblGeometrieOrtstypen.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE tblGeometrie.Flag_Deleted=0)")
        End If


        _Dataset_Ortstypen = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

    End Sub
    Public Function Value_OrtsTypen(ByVal GUID_Ort As String) As String
        If _Dataset_Ortstypen Is Nothing Then
            FillDataset_OrtsTypen()
        End If
        ' The GUID is formatted for DataTable.Select according to the database's DBMS before it is
        ' matched against the cached rows.
        Dim ResultSet() As DataRow = _Dataset_Ortstypen.Tables(0).Select("GUID_Ort='" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(GUID_Ort, Application.Database.DBMS) & "'")
        Dim OrtsTypenDatasets As New SortedList
        Dim Str As New StringBuilder
        If ResultSet.Length > 0 Then
            For Each DataRowOrtstyp As DataRow In ResultSet
                ' SortedList keys the rows by type name, so the output is alphabetical: rows
                ' "Wald" and "Acker" give "Acker, Wald". A GUID without rows returns an empty
                ' string.
                OrtsTypenDatasets.Add(DataRowOrtstyp.Item("Ortstyp"), DataRowOrtstyp.Item("Ortstyp"))
            Next
            For Each sOrtstyp As String In OrtsTypenDatasets.Values
                If Str.ToString.Trim = "" Then
                    Str.Append(sOrtstyp.Trim)
                Else
                    Str.Append(", " & sOrtstyp.Trim)
                End If
            Next
        End If

        Return Str.ToString
    End Function

End Class
