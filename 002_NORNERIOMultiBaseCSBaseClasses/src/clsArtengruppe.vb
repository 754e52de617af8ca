' Represents a species group from tblArtengruppen, exposing its common and scientific names, its
' category ID and a combined display text. ReadFromDatabase loads the group row eagerly from the
' constructors and the ID_Artengruppe setter. The member species IDs from tblArten are fetched
' lazily and cached until the next reload clears the cache. ID_Arten_FFH runs an uncached query on
' each call, narrowing the members to those flagged in tblFFHKBS for a given federal state.
Imports NORNERIO.Standard.Components

Public Class clsArtengruppe

#Region " Eigenschaften "

    Private _ID_Artengruppe As Integer = 0
    Private _Artengruppe As String = ""
    Private _Artengruppe_Wissenschaftlich As String = ""
    Private _ID_Kategorie As Integer = 0
    ''' <summary>
    ''' Nothing means not yet loaded; ClearData resets it, so a changed group ID forces a new member
    ''' query.
    ''' </summary>
    Private _ID_Arten As List(Of Integer) = Nothing
    Public Property Application As clsApplication

    Public Property ID_Artengruppe As Integer
        Get
            Return _ID_Artengruppe
        End Get
        Set(value As Integer)
            _ID_Artengruppe = value
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property DisplayText As String
        Get
            ' The scientific name comes first, and the common name is appended after " - " only
            ' when it differs. For example, "Aves" and "Voegel" give "Aves - Voegel", two equal
            ' names give "Aves", and an empty scientific name gives "Voegel" alone.
            Dim sResult As String = ""
            If Artengruppe_Wissenschaftlich.Trim <> "" Then sResult = Artengruppe_Wissenschaftlich.Trim
            If Artengruppe.Trim <> "" And Artengruppe.Trim <> Artengruppe_Wissenschaftlich.Trim Then
                If sResult.Trim = "" Then
                    sResult = Artengruppe.Trim
                Else
                    sResult = sResult & " - " & Artengruppe.Trim
                End If
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property Artengruppe As String
        Get
            Return _Artengruppe.Trim
        End Get
    End Property

    Public ReadOnly Property Artengruppe_Wissenschaftlich As String
        Get
            Return _Artengruppe_Wissenschaftlich.Trim
        End Get
    End Property

    Public ReadOnly Property ID_Kategorie As Integer
        Get
            Return _ID_Kategorie
        End Get
    End Property

    Public ReadOnly Property ID_Arten As List(Of Integer)
        Get
            Try
                Dim sSQL As String = ""
                Dim oData As New DataSet

                ' The list is built once, and the same instance is returned on later calls, so
                ' changes a caller makes to it persist until the next reload.
                If _ID_Arten Is Nothing Then
                    _ID_Arten = New List(Of Integer)

                    sSQL = "SELECT ID_Art AS ID_Art" _
                    & " FROM tblArten" _
                    & " WHERE ID_Gruppe=" & _ID_Artengruppe

                    oData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                    For i = 0 To oData.Tables(0).Rows.Count - 1
                        _ID_Arten.Add(NZ(oData.Tables(0).Rows(i).Item("ID_Art"), 0))
                    Next
                End If
                Return _ID_Arten
            Catch ex As Exception
                ' Dropping the partial cache lets the next access retry the query from scratch,
                ' while this caller gets an empty list.
                _ID_Arten = Nothing
                Return New List(Of Integer)
            End Try
        End Get
    End Property

    Public ReadOnly Property ID_Arten_FFH(Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As List(Of Integer)
        Get
            Dim sSQL As String = ""
            Dim oData As New DataSet

            Dim oReturnData As New List(Of Integer)

            Try
                ' An empty list rather than Nothing is returned for a missing connection, a zero
                ' group ID or any query error.
                If Application.Database.OLEDBConnection Is Nothing Then Return oReturnData 'Fehler: Keine Verbindungsinformationen zur Datenbasis
                If _ID_Artengruppe = 0 Then Return oReturnData

                ' The state column is chosen by concatenating the Bundesland value into the name
                ' Flag_. A species qualifies if any tblFFHKBS row for it has that flag set to 1.
                sSQL = "SELECT ID_Art AS ID_Art" _
                    & " FROM tblArten" _
                    & " WHERE ID_Gruppe=" & _ID_Artengruppe _
                    & " AND ID_Art IN (SELECT DISTINCT ID_Art FROM tblFFHKBS WHERE Flag_" & Bundesland & "=1)"
                oData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                For i = 0 To oData.Tables(0).Rows.Count - 1
                    oReturnData.Add(NZ(oData.Tables(0).Rows(i).Item("ID_Art"), 0))
                Next

                Return oReturnData

            Catch ex As Exception
                Return New List(Of Integer)
            End Try
        End Get
    End Property

#End Region

#Region " New "

    ''' <summary>
    ''' There is no Try here, so an error in the initial read reaches the caller, unlike the
    ''' constructors of clsArtenSecundum and clsArtenTyp.
    ''' </summary>
    Public Sub New(Application As clsApplication, ID_Artengruppe As Integer)
        Me.Application = Application

        Me._ID_Artengruppe = ID_Artengruppe
        ReadFromDatabase()
    End Sub

    Public Sub New(Application As clsApplication)
        Me.Application = Application

        Me._ID_Artengruppe = 0

        ReadFromDatabase()
    End Sub

#End Region

#Region " Daten "

    Private Sub ReadFromDatabase()
        ClearData()

        Dim sSQL As String
        Dim oData As New DataSet

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub 'Fehler: Keine Verbindungsinformationen zur Datenbasis
        If _ID_Artengruppe = 0 Then Exit Sub

        sSQL = "SELECT * FROM tblArtengruppen" _
        & " WHERE ID_Gruppe=" & _ID_Artengruppe

        oData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        ' Only a single matching row is accepted; otherwise the names stay empty and ID_Kategorie
        ' stays 0.
        If oData.Tables(0).Rows.Count = 1 Then
            _Artengruppe = NZ(oData.Tables(0).Rows(0).Item("Gruppe"), "")
            _Artengruppe_Wissenschaftlich = NZ(oData.Tables(0).Rows(0).Item("Gruppe_wiss"), "")
            _ID_Kategorie = NZ(oData.Tables(0).Rows(0).Item("ID_Kategorie"), 0)
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Resetting the member cache here keeps ID_Arten in step with whichever group ID was last
    ''' loaded.
    ''' </summary>
    Private Sub ClearData()
        _Artengruppe_Wissenschaftlich = ""
        _Artengruppe = ""
        _ID_Kategorie = 0

        _ID_Arten = Nothing
    End Sub

#End Region

End Class
