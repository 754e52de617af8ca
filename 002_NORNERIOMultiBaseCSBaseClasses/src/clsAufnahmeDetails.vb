' Loads, for one recording identified by GUID_Aufnahme, its detail rows joined with their
' user-field definition and reference-list entry, and offers lookups by position, by ID_Zusatzinfo
' or by user-field name, plus Add and Delete. The DataSet is filled lazily on the first read of
' Dataset. It is dropped when Application or GUID_Aufnahme is set, and after a successful Add or
' Delete, so the next read queries the database again. Each lookup wraps the matching row in a new
' clsAufnahmeDetail through SetDataFromDataRow, and writes go through that object's Store and
' Delete.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsAufnahmeDetails
    Private _App As clsApplication
    ''' <summary>
    ''' Kept in standard GUID format; empty means no recording is selected, and FillDataset then
    ''' loads no rows.
    ''' </summary>
    Private _GUID_Aufnahme As String = ""
    Private _Dataset As DataSet

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            ' Dropping the cache makes the next read query through the new application's database.
            ReloadData()
        End Set
    End Property


    Public Property GUID_Aufnahme As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme)
        End Get
        Set(ByVal Value As String)
            ' The value is trimmed and normalised before it is stored, so the getter and the SQL
            ' filter both see the standard form.
            _GUID_Aufnahme = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value.Trim())
            ReloadData()
        End Set
    End Property


    Public ReadOnly Property Count() As Integer
        Get
            ' Reading Dataset loads the rows if they are not cached yet.
            Return Dataset.Tables(0).Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' Default property that scans the rows in order and wraps the first row with a matching
    ''' ID_Zusatzinfo. An id of 0 is treated as "none", and every call builds a fresh detail object.
    ''' </summary>
    Default Public ReadOnly Property ItemFromIDZusatzinfo(ID_Zusatzinfo As Integer) As clsAufnahmeDetail
        Get
            If ID_Zusatzinfo = 0 Then Return Nothing

            For Each R As DataRow In Dataset.Tables(0).Rows
                If R("ID_Zusatzinfo") = ID_Zusatzinfo Then
                    Dim ret As New clsAufnahmeDetail(_App)
                    ret.SetDataFromDataRow(R)
                    Return ret
                End If
            Next R

            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Walks the rows counting up to Index after the bounds check, so Index 2 wraps the third row,
    ''' and an index of -1 or Count returns Nothing.
    ''' </summary>
    Public ReadOnly Property Item(Index As Integer) As clsAufnahmeDetail
        Get
            Dim i As Integer = 0
            If Index < 0 Or Index >= Count Then Return Nothing
            For Each R As DataRow In Dataset.Tables(0).Rows
                If i = Index Then
                    Dim ret As New clsAufnahmeDetail(_App)
                    ret.SetDataFromDataRow(R)
                    Return ret
                End If
                i += 1
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Item(UserField As String) As clsAufnahmeDetail
        Get
            If UserField.Trim() = "" Then Return Nothing

            For Each R As DataRow In Dataset.Tables(0).Rows
                ' Comparison trims and ignores case on both sides, and a null UserField from an
                ' unmatched join counts as empty.
                If NZ(R("UserField"), "").ToString.Trim.ToLower = UserField.Trim.ToLower Then
                    Dim ret As New clsAufnahmeDetail(_App)
                    ret.SetDataFromDataRow(R)
                    Return ret
                End If
            Next R

            Return Nothing
        End Get
    End Property


    Public ReadOnly Property Dataset() As DataSet
        Get
            ' Lazy load: the cache is filled on demand and stays Nothing if FillDataset found no
            ' connection.
            If (_Dataset Is Nothing) Then FillDataset()
            Return _Dataset
        End Get
    End Property

    Public ReadOnly Property Item_Wert(Index As Integer) As String
        Get
            If Index < 0 OrElse Not Index < Count Then Return ""
            Return NZ(Dataset.Tables(0).Rows(Index)("Wert"), "").ToString
        End Get
    End Property
    Public ReadOnly Property Item_Wert_Referenz(Index As Integer) As String
        Get
            If Index < 0 OrElse Not Index < Count Then Return ""
            ' ItemValue comes from the joined reference-list entry and is null when the row has no
            ' matching entry.
            Return NZ(Dataset.Tables(0).Rows(Index)("ItemValue"), "").ToString
        End Get
    End Property
    Public ReadOnly Property Item_ID_Referenz(Index As Integer) As Integer
        Get
            ' Nothing converts to 0 for an Integer result.
            If Index < 0 OrElse Not Index < Count Then Return Nothing
            Return NZ(Dataset.Tables(0).Rows(Index)("ID_Referenz"), 0)
        End Get
    End Property
    Public ReadOnly Property Item_ID_Zusatzinfo(Index As Integer) As Integer
        Get
            If Index < 0 OrElse Not Index < Count Then Return Nothing
            Return NZ(Dataset.Tables(0).Rows(Index)("ID_Zusatzinfo"), 0)
        End Get
    End Property


    Public Sub New(Application As clsApplication)
        _App = Application
        _GUID_Aufnahme = ""
        _Dataset = Nothing
    End Sub

    ''' <summary>
    ''' Takes the GUID without querying; rows are loaded on the first read of Dataset.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Aufnahme As String)
        _App = Application
        _GUID_Aufnahme = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme)
        _Dataset = Nothing
    End Sub

    Public Sub ReloadData()
        ' The old DataSet is disposed before the reference is cleared, so callers must not keep
        ' using a DataSet they read earlier.
        _Dataset?.Dispose()
        _Dataset = Nothing
    End Sub

    Public Sub Dispose()
        ReloadData()
    End Sub
    Private Sub FillDataset()
        Dim SQl As New Text.StringBuilder
        Dim SQLWhere As String
        Dim sL, sQ As String
        sL = ""
        sQ = ""
        ' For Access the first join is wrapped in parentheses, giving "FROM (tblAufnahmeDetails
        ' LEFT OUTER JOIN tblUserFields ON …) LEFT OUTER JOIN tblUserRefList …"; other DBMS get no
        ' brackets.
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eAccess
                sL = "("
                sQ = ")"
        End Select
        ' Without a connection the method returns early and leaves _Dataset as Nothing.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        If _GUID_Aufnahme.Trim() = "" Then
            ' The condition 1=0 returns the column layout with no rows.
            SQLWhere = "1=0"
        Else
            SQLWhere = "GUID_Aufnahme=" & FormatGUID(_GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True)
        End If

        Sql.Append("SELECT tblAufnahmeDetails.GUID_Detail AS GUID_Detail, tblAufnahmeDetails.GUID_Aufnahme AS GUID_Aufnahme, ")
        Sql.Append("tblAufnahmeDetails.ID_Zusatzinfo, tblAufnahmeDetails.ID_Referenz AS ID_Referenz, ")
        Sql.Append("tblUserFields.UserField AS UserField, tblUserFields.ID_DT AS ID_DT, tblAufnahmeDetails.Wert AS Wert, ")
        Sql.Append("tblUserFields.Kategorie AS Kategorie, tblUserRefList.ItemValue AS ItemValue ")
        Sql.Append("FROM " & sL & "tblAufnahmeDetails ")
        Sql.Append("LEFT OUTER JOIN tblUserFields ON tblAufnahmeDetails.ID_Zusatzinfo = tblUserFields.ID_UF ")
        ' The reference entry must match both ID_Referenz and the detail's own user field, so an
        ' id only resolves within its field's list.
        Sql.Append(sQ & "LEFT OUTER JOIN tblUserRefList ON tblAufnahmeDetails.ID_Referenz = tblUserRefList.ID_URef AND tblAufnahmeDetails.ID_Zusatzinfo = tblUserRefList.ID_UF ")

        If SQLWhere <> "" Then Sql.Append(" WHERE " & SQLWhere)

        ReplaceAsStatements(Sql, _App.Database.OLEDBConnection)

        ' The DBMS is read from the connection itself before Access's LEFT JOIN spelling is
        ' applied.
        Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
            Case Enums.eDBMS.eAccess
                Sql.Replace("LEFT OUTER JOIN", "LEFT JOIN")
        End Select

        _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Sql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

    End Sub

    ''' <summary>
    ''' Returns False only for id 0. It returns True when there is nothing to delete, meaning no row
    ''' or a row without a detail GUID, and also after deleting and clearing the cache.
    ''' </summary>
    Public Function Delete(ID_Zusatzinfo As Integer) As Boolean
        Dim D As clsAufnahmeDetail

        If ID_Zusatzinfo = 0 Then Return False

        D = Me.ItemFromIDZusatzinfo(ID_Zusatzinfo)

        If D Is Nothing Then Return True
        If GUID_Empty(D.GUID_Detail) Then Return True

        D.Delete()
        _Dataset = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Stores or updates one value for a user field; an empty Wert together with ID_Referenz 0
    ''' means the existing entry is removed and Nothing is returned.
    ''' </summary>
    Public Function Add(ID_Zusatzinfo As Integer, Wert As String, ID_Referenz As Integer) As clsAufnahmeDetail
        Dim D As clsAufnahmeDetail

        D = Me.ItemFromIDZusatzinfo(ID_Zusatzinfo)

        If Wert.Trim() = "" AndAlso ID_Referenz = 0 Then

            If D IsNot Nothing Then
                D.Delete()
                Me.ReloadData()
            End If
            Return Nothing
        Else
            If D IsNot Nothing Then
                ' When ID_Referenz is above 0 only the reference is compared and set, and Wert is
                ' ignored. For example, an existing reference 5 passed again returns the existing
                ' object without storing.
                If ID_Referenz > 0 Then
                    'Nur den Wert ersetzen, wenn anders als vorhandener Wert
                    If D.ID_Referenz = ID_Referenz Then Return D
                Else
                    'Nur den Wert ersetzen, wenn anders als vorhandener Wert
                    If D.Wert.Trim() = Wert.Trim() Then Return D
                End If
            End If

            ' A new detail is bound to this recording's GUID and the given user field.
            If D Is Nothing Then D = New clsAufnahmeDetail(_App, _GUID_Aufnahme, ID_Zusatzinfo)
            If ID_Referenz > 0 Then
                D.ID_Referenz = ID_Referenz
            Else
                D.Wert = Wert
            End If

            ' Nothing is returned when the detail refuses to store or when Store fails. Only a
            ' successful store reloads the cache.
            If Not D.CanStore Then Return Nothing

            If D.Store Then
                ReloadData()
                Return D
            Else
                Return Nothing
            End If

        End If
    End Function

    Public Function GetUserField(ID_Zusatzinfo As Integer) As String
        Dim SearchRows() As DataRow
        If Dataset Is Nothing Then Return ""

        ' DataTable.Select filters the cached rows, and only the first match is used.
        SearchRows = Dataset.Tables(0).Select("ID_Zusatzinfo=" & CStr(ID_Zusatzinfo))
        If SearchRows.Length = 0 Then Return ""
        Return CStr(NZ(SearchRows(0)("UserField"), ""))
    End Function

    Public Function GetIDReferenz(ID_Zusatzinfo As Integer) As Integer
        Dim SearchRows() As DataRow
        If Dataset Is Nothing Then Return 0

        SearchRows = Dataset.Tables(0).Select("ID_Zusatzinfo=" & CStr(ID_Zusatzinfo))
        If SearchRows.Length = 0 Then Return 0
        Return CInt(NZ(SearchRows(0)("ID_Referenz"), 0))
    End Function


    Public Function GetWert(ID_Zusatzinfo As Integer) As String
        Dim SearchRows() As DataRow
        If Dataset Is Nothing Then Return ""

        SearchRows = Dataset.Tables(0).Select("ID_Zusatzinfo=" & CStr(ID_Zusatzinfo))
        If SearchRows.Length = 0 Then Return ""
        Return CStr(NZ(SearchRows(0)("Wert"), ""))
    End Function
    ''' <summary>
    ''' Returns the display text: the reference-list entry when present, otherwise the raw Wert.
    ''' </summary>
    Public Function GetWertText(ID_Zusatzinfo As Integer) As String
        Dim SearchRows() As DataRow
        Dim Ret As String = ""

        If Dataset Is Nothing Then Return ""

        SearchRows = Dataset.Tables(0).Select("ID_Zusatzinfo=" & CStr(ID_Zusatzinfo))
        If SearchRows.Length = 0 Then Return ""

        If NZ(SearchRows(0)("ItemValue"), "").ToString.Trim <> "" Then
            Ret = CStr(NZ(SearchRows(0)("ItemValue"), ""))
        Else
            Ret = CStr(NZ(SearchRows(0)("Wert"), ""))
        End If

        ' For ID_DT "9", a text of "1" gives "Ja" and any other text, including an empty one,
        ' gives "Nein".
        If NZ(SearchRows(0)("ID_DT"), "") = "9" Then
            Select Case Ret
                Case "1"
                    Return "Ja"
                Case Else
                    Return "Nein"
            End Select
        End If

        Return Ret
    End Function

End Class
