' Loads correction records joined to their tblDaten rows into a DataSet, with an optional filter
' and row cap, and adds readable text for the correction type and the add-in. Dataset is filled on
' first read. Changing MaxItems, WhereClause or Application calls Reset, which disposes the cached
' DataSet so the next read queries again.
Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsKorrekturInformationenList

    Private _App As clsApplication

    ''' <summary>
    ''' A value of 0 or less means no row limit.
    ''' </summary>
    Private _MaxItems As Integer = 0
    Private _WhereClause As String = ""

    Private _Dataset As DataSet = Nothing

    Public Property MaxItems() As Integer
        Get

            Return _MaxItems
        End Get
        Set(ByVal value As Integer)
            ' Setting the same value keeps the cached data.
            If (value = _MaxItems) Then Exit Property
            _MaxItems = value
            Reset()
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Resets even when the same application is assigned again.
            Reset()
        End Set
    End Property

    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' The values are compared after trimming, so whitespace-only changes do not reset. The
            ' value must not be Nothing.
            If value.Trim = _WhereClause.Trim Then Exit Property
            _WhereClause = value.Trim
            Reset()
        End Set
    End Property

    Public ReadOnly Property Dataset() As DataSet
        Get
            If _Dataset Is Nothing Then FillDataset()
            Return _Dataset
        End Get
    End Property

    Sub New(ByVal Application As clsApplication)
        _App = Application
        Reset()
    End Sub

    Sub Reset()
        ' Disposes the cached DataSet, so a caller still holding the object obtained from Dataset
        ' is left with a disposed instance.
        _Dataset?.Dispose()
        _Dataset = Nothing
    End Sub

    Private Sub FillDataset()
        Dim strSQL As New StringBuilder

        Dim strWhere As New StringBuilder

        strSQL.Append("SELECT ")
        ' The row limit is written differently for each DBMS: TOP here for Access and SQL Server,
        ' ROWNUM in the WHERE part for Oracle, and LIMIT at the end for MySQL. Any other DBMS gets
        ' no limit.
        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    strSQL.Append("TOP " & _MaxItems & " ")
            End Select
        End If

        strSQL.Append("GUID_KorrekturInformationen AS GUID_KorrekturInformationen, tblKorrekturInformationen.GUID_Daten AS GUID_Daten, ID_KorrekturTyp AS ID_KorrekturTyp, tblKorrekturInformationen.Bemerkung AS Bemerkung, ")
        ' The empty KorrekturTyp and AddIn columns are placeholders that are filled with enum
        ' descriptions after loading.
        strSQL.Append("'' AS KorrekturTyp, ID_AddIn AS ID_AddIn, '' AS AddIn, Datum AS Datum ")
        strSQL.Append("FROM tblKorrekturInformationen ")
        strSQL.Append("INNER JOIN tblDaten ON tblKorrekturInformationen.GUID_Daten=tblDaten.GUID_Daten ")

        If _WhereClause.Trim <> "" Then
            ' The parentheses keep an OR in the caller's clause from escaping the ROWNUM
            ' condition. For example, Oracle with MaxItems 50 and the clause a=1 OR b=2 gives
            ' WHERE (a=1 OR b=2) AND  ROWNUM <= 50.
            strWhere.Append("(" & _WhereClause & ")")
        End If
        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    If strWhere.Length > 0 Then
                        strWhere.Append(" AND ")
                    End If
                    strWhere.Append(" ROWNUM <= " & MaxItems)
            End Select
        End If

        If strWhere.Length > 0 Then
            strSQL.Append(" WHERE " & strWhere.ToString)
        End If

        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                    strSQL.Append(" LIMIT " & MaxItems)
            End Select
        End If

        _Dataset = _App.Database.GetDataset(strSQL.ToString)

        For Each objRow As DataRow In _Dataset.Tables(0).Rows
            ' Rows with an ID of zero or less keep the empty placeholder text.
            If NZ(objRow("ID_KorrekturTyp"), 0) > 0 Then
                Dim strTextValue As String = clsEnums.GetEnumDescription(CType(NZ(objRow("ID_KorrekturTyp"), 0), clsEnums.eKorrekturTyp))
                objRow("KorrekturTyp") = strTextValue
            End If

            If NZ(objRow("ID_AddIn"), 0) > 0 Then
                Dim strTextValue As String = clsEnums.GetEnumDescription(CType(NZ(objRow("ID_AddIn"), 0), clsEnums.eAddInType))
                objRow("AddIn") = strTextValue
            End If
        Next
    End Sub

End Class
