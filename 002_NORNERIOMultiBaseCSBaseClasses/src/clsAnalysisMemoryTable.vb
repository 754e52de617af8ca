' Accumulates per-key analysis values in an in-memory DataTable whose only built-in column is KEY.
' AddColumn registers further columns; AddValue, AppendValue and SetValue then look up the row for
' a key and create it when missing. Keys and column names are trimmed and upper-cased on every
' write and lookup, so "abc " and "ABC" address the same row or column. Each write is committed
' immediately with AcceptChanges, so rows never report pending changes.
Imports NORNERIO.Standard.Components

Public Class clsAnalysisMemoryTable

    Private _App As clsApplication

    Private _DataTable As DataTable = Nothing

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    Public ReadOnly Property Rows As DataRowCollection
        Get
            Return _DataTable.Rows
        End Get
    End Property

    ''' <summary>
    ''' Takes a raw DataTable filter expression rather than a key and returns only the first match,
    ''' or Nothing; since keys are stored upper-cased, filters on KEY must use upper case.
    ''' </summary>
    Default Public ReadOnly Property Row(ByVal FilterExpression As String) As DataRow
        Get
            Dim Rows As DataRow() = _DataTable.Select(FilterExpression)
            If Rows.Length > 0 Then
                Return Rows(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        _App = Application

        _DataTable = New DataTable
        _DataTable.Columns.Add(New DataColumn("KEY", System.Type.GetType("System.String")))
    End Sub

    Private Function GetRowInt(ByVal Key As String) As DataRow
        ' Single quotes are doubled so a key such as o'neil still forms a valid literal:
        ' KEY='O''NEIL'.
        Dim Rows As DataRow() = _DataTable.Select("KEY='" & Key.Trim.ToUpper.Replace("'", "''") & "'")
        If Rows.Length = 0 Then
            Return Nothing
        Else
            Return Rows(0)
        End If
    End Function

    Private Function AddNewRowInt(ByVal Key As String) As DataRow
        Dim Row = _DataTable.NewRow
        ' No quote escaping is needed here because the value is assigned directly, not parsed as a
        ' filter.
        Row("KEY") = Key.Trim.ToUpper
        _DataTable.Rows.Add(Row)
        Return Row
    End Function

    Public Function AddColumn(ByVal ColumnName As String, ByVal DataType As Type) As Boolean

        ' KEY is reserved and refused with False; an existing column returns True without changing
        ' its data type.
        If ColumnName.Trim.ToUpper = "KEY" Then Return False
        If _DataTable.Columns.Contains(ColumnName.Trim.ToUpper) Then Return True

        _DataTable.Columns.Add(New DataColumn(ColumnName.Trim.ToUpper, DataType))
        Return True
    End Function

    Public Function AddValue(ByVal Key As String, ByVal ColumnName As String, ByVal Value As Integer) As Boolean

        Dim Row As DataRow = GetRowInt(Key)

        ' The row is created before the column check, so a write rejected below can still leave a
        ' new row holding only its key.
        If Row Is Nothing Then
            Row = AddNewRowInt(Key)
        End If

        If Row Is Nothing Then
            Return False
        ElseIf Not _App.NetObjects.Access.IsColumnNumeric(_DataTable.Columns(ColumnName.Trim.ToUpper)) Then
            Return False
        Else
            ' The current cell is read through NZ with 0 as fallback, so a cell of 3 plus Value 2
            ' stores 5.
            Row(ColumnName.Trim.ToUpper) = clsGlobalFunctions.NZ(Row(ColumnName.Trim.ToUpper), 0) + Value
            Row.AcceptChanges()
            Return True
        End If
    End Function

    Public Function AppendValue(ByVal Key As String, ByVal ColumnName As String, ByVal Value As String) As Boolean

        Dim Row As DataRow = GetRowInt(Key)

        If Row Is Nothing Then
            Row = AddNewRowInt(Key)
        End If


        If Row Is Nothing Then
            Return False
        Else

            ' Values form a pipe-separated list: "A|B" plus "C" becomes "A|B|C", while "B" is
            ' found by the EndsWith check and leaves the cell unchanged.
            Dim VorgWert As String = clsGlobalFunctions.NZ(Row(ColumnName.Trim.ToUpper), "")
            If VorgWert.Trim = "" Then
                VorgWert = Value
            Else
                'Mehrfacheinträge oder eigener Wert schon vorhanden
                If VorgWert.Trim.ToLower = Value.Trim.ToLower Then Return True
                ' Unlike the whole-value check above, these membership checks are case-sensitive
                ' and use Value untrimmed.
                If VorgWert.StartsWith(Value & "|") Then Return True
                If VorgWert.Contains("|" & Value & "|") Then Return True
                If VorgWert.EndsWith("|" & Value) Then Return True

                VorgWert &= "|" & Value
            End If

            Row(ColumnName.Trim.ToUpper) = VorgWert
            Row.AcceptChanges()

            Return True
        End If

    End Function

    Public Function SetValue(ByVal Key As String, ByVal ColumnName As String, ByVal Value As String) As Boolean

        Dim Row As DataRow = GetRowInt(Key)

        If Row Is Nothing Then
            Row = AddNewRowInt(Key)
        End If


        If Row Is Nothing Then
            Return False
        Else

            ' Unlike AppendValue, this overwrites whatever the cell held.
            Row(ColumnName.Trim.ToUpper) = Value
            Row.AcceptChanges()

            Return True
        End If

    End Function

End Class
