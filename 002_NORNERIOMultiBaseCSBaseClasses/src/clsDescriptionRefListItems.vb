''' <summary>
''' Looks up description texts for a reference-list item in tblDescriptionRefListItems, which is
''' read in full once and cached as a DataTable. GetDescriptionItems filters that cache in memory by
''' reference table, item, taxonomic scope and federal state, and Refresh discards the cache so the
''' next lookup reloads it.
''' </summary>
Public Class clsDescriptionRefListItems
    Private _DataTable As DataTable = Nothing

    Public Property Application As clsApplication
    ''' <summary>
    ''' Loaded on first access; later lookups reuse this table until Refresh clears it.
    ''' </summary>
    Private ReadOnly Property DataTable As DataTable
        Get
            If _DataTable Is Nothing Then
                _DataTable = Application.Database.GetDataset("SELECT * FROM tblDescriptionRefListItems").Tables(0)
            End If
            Return _DataTable
        End Get
    End Property

    Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

    Public Sub Refresh()
        _DataTable?.Dispose()
        _DataTable = Nothing
    End Sub

    Public Function GetDescriptionItems(Table As Tables.clsTables.eTables, ID_Kategorie As Integer, ID_Gruppe As Integer,
                                        ID_Art As Integer, ID_RefListItem As Integer, Bundesland As Standard.BaseClasses.Enums.eBundeslaender) As List(Of String)

        Dim Daten As New List(Of String)
        Dim sql As New Text.StringBuilder
        Dim WhereClause As New Text.StringBuilder

        ' A species fills in its own category and group when the caller passes 0, so species-level
        ' calls also match broader rows.
        If ID_Art > 0 And ID_Kategorie = 0 Then
            ID_Kategorie = Application.NetObjects.ArtData(ID_Art).ID_Kategorie
        End If
        If ID_Art > 0 And ID_Gruppe = 0 Then
            ID_Gruppe = Application.NetObjects.ArtData(ID_Art).ID_Gruppe
        End If
        If ID_Kategorie = 0 Then Return Daten
        If ID_RefListItem = 0 Then Return Daten

        ' Scope parts are joined with OR: category 3, group 7 and species 12 give (ID_Kategorie=3
        ' OR ID_Gruppe=7 OR ID_Art=12).
        If ID_Kategorie > 0 Then WhereClause.Append("ID_Kategorie=" & ID_Kategorie)
        If ID_Gruppe > 0 Then
            If WhereClause.Length > 0 Then WhereClause.Append(" OR ")
            WhereClause.Append("ID_Gruppe=" & ID_Gruppe)
        End If
        If ID_Art > 0 Then
            If WhereClause.Length > 0 Then WhereClause.Append(" OR ")
            WhereClause.Append("ID_Art=" & ID_Art)
        End If

        sql.Append("ID_RefListTable=" & Table & " AND ")
        sql.Append("ID_RefListItem=" & ID_RefListItem & " AND ")
        sql.Append("(" & WhereClause.ToString & ") AND ")
        ' Rows with Bundesland 0 apply to every state, and other rows apply only to the requested
        ' one.
        sql.Append("(Bundesland=0 OR Bundesland=" & Bundesland & ")")
        Dim rows() As DataRow = DataTable.Select(sql.ToString)
        If rows.Length = 0 Then Return Daten

        ' Null or empty descriptions are skipped; duplicates are kept in the order Select returns
        ' them.
        For Each row As DataRow In rows
            If Standard.Components.clsGlobalFunctions.NZ(row("Description"), "") = "" Then
                Continue For
            End If
            Daten.Add(Standard.Components.clsGlobalFunctions.NZ(row("Description"), ""))
        Next

        Return Daten

    End Function

End Class
