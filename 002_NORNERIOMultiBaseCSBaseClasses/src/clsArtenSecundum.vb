' Loads one record of tblArtenSecundum by its ID and exposes its text fields trimmed, along with a
' nullable year. Both constructors and the ID_Secundum setter go through ReadFromDatabase. That
' method always clears the cached fields first, so a failed or empty lookup leaves blank strings
' and a Nothing year rather than stale values. Application must be set before any read, because
' the connection and the query helper are reached through it.
Imports NORNERIO.Standard.Components

Public Class clsArtenSecundum

#Region " Eigenschaften "

    ''' <summary>
    ''' Zero means no record; ReadFromDatabase skips the query while it holds 0.
    ''' </summary>
    Private _ID_Secundum As Integer = 0
    Private _Secundum As String = ""
    Private _Autor As String = ""
    ''' <summary>
    ''' Nullable, so a missing year stays Nothing instead of becoming 0.
    ''' </summary>
    Private _Jahr As Integer? = Nothing
    Private _Bemerkung As String = ""
    Public Property Application As clsApplication

    ''' <summary>
    ''' Getter, Setter
    ''' </summary>
    ''' <date>2015-07-29</date>
    ''' <decorations>
    ''' <deco group="MultiBase">tblArtenSecundum</deco>
    ''' </decorations>
    Public Property ID_Secundum As Integer
        Get
            Return _ID_Secundum
        End Get
        Set(value As Integer)
            _ID_Secundum = value
            ' This reload runs outside any Try, so a query error here reaches the caller, unlike
            ' in the constructors.
            ReadFromDatabase()
        End Set
    End Property

    ''' <summary>
    ''' Getter
    ''' </summary>
    ''' <date>2014-05-19</date>
    ''' <decorations>
    ''' <deco group="MultiBase">tblArtenSecundum.Secundum</deco>
    ''' </decorations>
    Public ReadOnly Property Secundum As String
        Get
            Return _Secundum.Trim
        End Get
    End Property

    Public ReadOnly Property Autor As String
        Get
            Return _Autor.Trim
        End Get
    End Property

    Public ReadOnly Property Bemerkung As String
        Get
            Return _Bemerkung.Trim
        End Get
    End Property

    Public ReadOnly Property Jahr As Integer?
        Get
            Return _Jahr
        End Get
    End Property

#End Region

#Region " New "

    Public Sub New(Application As clsApplication, ID_Secundum As Integer)
        ' Any exception during the first read is caught and dropped. Because ClearData runs before
        ' the query, the object is then left with empty fields.
        Try

            Me.Application = Application

            Me._ID_Secundum = ID_Secundum
            ReadFromDatabase()

        Catch ex As Exception

        End Try
    End Sub

    Public Sub New(Application As clsApplication)
        Try

            Me.Application = Application

            Me._ID_Secundum = 0
            ReadFromDatabase()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Daten "

    ''' <summary>
    ''' Daten der Klasse anhand von ID_Secundum aus tblArtenSecundum lesen
    ''' </summary>
    ''' <date>2016-05-08</date>
    Private Sub ReadFromDatabase()
        ClearData()

        Dim sSQL As String
        Dim oData As New DataSet

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub 'Fehler: Keine Verbindungsinformationen zur Datenbasis
        If _ID_Secundum = 0 Then Exit Sub 'Fehler: Keine ID_Secundum bekannt


        sSQL = "SELECT * FROM tblArtenSecundum" _
        & " WHERE ID_Secundum=" & _ID_Secundum

        oData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        ' Exactly one row is required; zero or several matches leave the fields as cleared.
        If oData.Tables(0).Rows.Count = 1 Then
            _Secundum = NZ(oData.Tables(0).Rows(0).Item("Secundum"), "")
            _Autor = NZ(oData.Tables(0).Rows(0).Item("Autor"), "")
            ' Only the remark goes through RemoveInvalidChars; the other strings are stored as
            ' read.
            _Bemerkung = RemoveInvalidChars(NZ(oData.Tables(0).Rows(0).Item("Bemerkung"), ""))
            _Jahr = DBValueToNullableInteger(oData.Tables(0).Rows(0).Item("Jahr"))
        Else
            Exit Sub
        End If

    End Sub

    Private Sub ClearData()
        _Secundum = ""
        _Autor = ""
        _Bemerkung = ""
        _Jahr = Nothing
    End Sub

#End Region

End Class
