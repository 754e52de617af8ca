' Loads one tblArtenTyp row by ID and exposes its type name and description trimmed. The
' constructors and the ID_ArtenTyp setter all call ReadFromDatabase, which clears both fields
' before querying. An ID of 0, a missing connection or a lookup that does not return exactly one
' row therefore yields empty strings.
Imports NORNERIO.Standard.Components

Public Class clsArtenTyp

#Region " Eigenschaften "

    ''' <summary>
    ''' Zero is treated as no record and suppresses the query.
    ''' </summary>
    Private _ID_ArtenTyp As Integer = 0
    Private _ArtenTyp As String = ""
    Private _Beschreibung As String = ""
    Public Property Application As clsApplication

    ''' <summary>
    ''' Getter, Setter
    ''' </summary>
    ''' <date>2015-08-13</date>
    ''' <decorations>
    ''' <deco group="MultiBase">tblArtenTyp</deco>
    ''' </decorations>
    Public Property ID_ArtenTyp As Integer
        Get
            Return _ID_ArtenTyp
        End Get
        Set(value As Integer)
            ' Assigning any ID, even the current one, runs a fresh query; assigning 0 just clears
            ' the fields.
            _ID_ArtenTyp = value
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property ArtenTyp As String
        Get
            Return _ArtenTyp.Trim
        End Get
    End Property

    Public ReadOnly Property Beschreibung As String
        Get
            Return _Beschreibung.Trim
        End Get
    End Property

#End Region

#Region " New "

    Public Sub New(Application As clsApplication, ID_ArtenTyp As Integer)
        ' Errors from the first read are caught and dropped, leaving the instance with cleared
        ' fields and the requested ID still stored.
        Try
            Me.Application = Application

            Me._ID_ArtenTyp = ID_ArtenTyp
            ReadFromDatabase()

        Catch ex As Exception

        End Try
    End Sub

    Public Sub New(Application As clsApplication)
        Try
            Me.Application = Application

            Me._ID_ArtenTyp = 0
            ReadFromDatabase()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Daten "

    ''' <summary>
    ''' Daten der Klasse anhand von ID_ArtenTyp aus tblArtenTyp lesen
    ''' </summary>
    ''' <date>2016-05-08</date>
    Private Sub ReadFromDatabase()
        ClearData()

        Dim sSQL As String
        Dim oData As New DataSet

        ' Checked after ClearData, so even this early exit resets previously loaded values.
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub 'Fehler: Keine Verbindungsinformationen zur Datenbasis
        If _ID_ArtenTyp = 0 Then Exit Sub 'Fehler: Keine ID_ArtenTyp bekannt

        sSQL = "SELECT * FROM tblArtenTyp" _
        & " WHERE ID_ArtenTyp=" & _ID_ArtenTyp

        oData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        ' A count other than one keeps the blank values set by ClearData.
        If oData.Tables(0).Rows.Count = 1 Then
            _ArtenTyp = NZ(oData.Tables(0).Rows(0).Item("ArtenTyp"), "")
            _Beschreibung = NZ(oData.Tables(0).Rows(0).Item("Beschreibung"), "")

        Else
            Exit Sub
        End If

    End Sub

    Private Sub ClearData()
        _ArtenTyp = ""
        _Beschreibung = ""

    End Sub

#End Region

End Class
