' Holds one entry of tblGeometrieZusatzinfo, found by its ID_Zusatzinfo, by matching Kriterium, or
' filled from values the caller passes in. ReadFromDatabase resolves the ID when it is 0, clears
' the fields and reloads them from the single matching row. Assigning ID_Zusatzinfo runs that
' reload again. RefListDataset builds its list of choices on first read, based on ID_Datentyp, and
' keeps it until ClearData drops it. Application must be set before any load, because every
' database step goes through Application.Database.
Imports System.Data
Imports System.Math
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums
Imports TaskDialogInterop
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard
Imports DevExpress.Spreadsheet
Imports Microsoft
Imports DevExpress.XtraCharts.Native


Public Class clsOrtsDetailField

    ''' <summary>
    ''' A value of 0 means no record is resolved yet: ReadFromDatabase then looks the ID up by
    ''' Kriterium, and RefListDataset returns Nothing.
    ''' </summary>
    Private _ID_Zusatzinfo As Integer = 0
    ''' <summary>
    ''' Cache behind RefListDataset. ClearData resets it, so each successful reload and the third
    ''' constructor force a fresh query.
    ''' </summary>
    Private _RefListDataset As DataSet = Nothing

    Public Property Application As clsApplication

    ''' <summary>
    ''' Assigning reloads every other property from the database. Assigning 0 makes the reload match
    ''' on the current Kriterium. If no ID is resolved, the other properties keep their previous
    ''' values.
    ''' </summary>
    Public Property ID_Zusatzinfo() As Integer
        Get
            Return _ID_Zusatzinfo
        End Get
        Set(ByVal value As Integer)
            _ID_Zusatzinfo = value
            ReadFromDatabase()
        End Set
    End Property

    Public Property ID_Datentyp() As clsEnums.eDataTypeGebieteDetails = CType(0, clsEnums.eDataTypeGebieteDetails)
    Public Property IsVisible() As Boolean = False
    Public Property Kriterium_Info() As String = ""
    Public Property Kriterium() As String = ""
    Public Property Kategorie() As String = ""

    ''' <summary>
    ''' Built on first read and cached. It returns Nothing when there is no connection, when the ID
    ''' is 0, for any ID_Datentyp other than eInteger or eAuswahlliste, and for a DBMS outside the
    ''' three handled ones. In those cases strSQL stays empty and nothing is cached.
    ''' </summary>
    Public ReadOnly Property RefListDataset() As DataSet
        Get
            Dim strSQL As String = ""

            If Me.Application.Database.OLEDBConnection Is Nothing Then
                Return Nothing
            Else
                If _ID_Zusatzinfo = 0 Then
                    Return Nothing
                End If

                If _RefListDataset Is Nothing Then
                    Dim NewRow As System.Data.DataRow
                    ' eInteger lists the distinct Wert values stored for this field in
                    ' tblGeometrieDetails, with each value serving as both ID and Wert. The three
                    ' DBMS branches differ only in how the aliases are quoted: brackets, single
                    ' quotes or double quotes.
                    Select Case Me.ID_Datentyp
                        Case clsEnums.eDataTypeGebieteDetails.eInteger
                            Select Case Me.Application.NetObjects.Access.DBMS(Me.Application.Database.OLEDBConnection)
                                Case eDBMS.eAccess
                                    strSQL = "SELECT DISTINCT(Wert) AS [ID],(Wert) AS [Wert] " _
                                            & "FROM tblGeometrieDetails " _
                                            & "WHERE ID_Zusatzinfo=" & _ID_Zusatzinfo & " " _
                                            & "ORDER BY Wert"

                                Case eDBMS.eSQLServer
                                    strSQL = "SELECT DISTINCT(Wert) AS 'ID',(Wert) AS 'Wert' " _
                                            & "FROM tblGeometrieDetails " _
                                            & "WHERE ID_Zusatzinfo=" & _ID_Zusatzinfo & " " _
                                            & "ORDER BY Wert"

                                Case eDBMS.ePostGreSQL
                                    strSQL = "SELECT DISTINCT(Wert) AS ""ID"",(Wert) AS ""Wert"" " _
                                            & "FROM tblGeometrieDetails " _
                                            & "WHERE ID_Zusatzinfo=" & _ID_Zusatzinfo & " " _
                                            & "ORDER BY Wert"
                            End Select

                            ' An empty string here means the DBMS matched none of the cases above.
                            If strSQL.Trim = "" Then
                                ' Nothing
                            Else
                                _RefListDataset = Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, strSQL, Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
                                ' Inserts a blank entry at index 0 so the list starts with an
                                ' empty choice. For example, stored values 3 and 7 give the rows
                                ' (0,""), (3,3), (7,7).
                                NewRow = _RefListDataset.Tables(0).NewRow
                                With NewRow
                                    .Item("ID") = 0
                                    .Item("Wert") = ""
                                End With
                                _RefListDataset.Tables(0).Rows.InsertAt(NewRow, 0)
                            End If

                        ' eAuswahlliste lists the reference rows of this field that have
                        ' Flag_Visible=1, using ID_Referenz as ID and ordered by Wert.
                        Case clsEnums.eDataTypeGebieteDetails.eAuswahlliste
                            Select Case Me.Application.NetObjects.Access.DBMS(Me.Application.Database.OLEDBConnection)
                                Case eDBMS.eAccess
                                    strSQL = "SELECT ID_Referenz AS [ID],Wert AS [Wert] " _
                                            & "FROM tblGeometrieReferenzen " _
                                            & "WHERE Flag_Visible=1 AND " _
                                            & "ID_Zusatzinfo=" & _ID_Zusatzinfo & " " _
                                            & "ORDER BY Wert"

                                Case eDBMS.eSQLServer
                                    strSQL = "SELECT ID_Referenz AS 'ID',Wert AS 'Wert' " _
                                            & "FROM tblGeometrieReferenzen " _
                                            & "WHERE Flag_Visible=1 AND " _
                                            & "ID_Zusatzinfo=" & _ID_Zusatzinfo & " " _
                                            & "ORDER BY Wert"

                                Case eDBMS.ePostGreSQL
                                    strSQL = "SELECT ID_Referenz AS ""ID"",Wert AS ""Wert"" " _
                                            & "FROM tblGeometrieReferenzen " _
                                            & "WHERE Flag_Visible=1 AND " _
                                            & "ID_Zusatzinfo=" & _ID_Zusatzinfo & " " _
                                            & "ORDER BY Wert"
                            End Select

                            If strSQL.Trim = "" Then
                            Else
                                _RefListDataset = Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, strSQL, Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
                                ' The placeholder row has ID 0, which no reference row is expected
                                ' to use, so selecting it means no reference was chosen.
                                NewRow = _RefListDataset.Tables(0).NewRow
                                With NewRow
                                    .Item("ID") = 0
                                    .Item("Wert") = "- keine Auswahl -"
                                End With
                                _RefListDataset.Tables(0).Rows.InsertAt(NewRow, 0)
                            End If
                    End Select
                End If
                Return _RefListDataset
            End If
        End Get
    End Property

    ''' <summary>
    ''' Constructor für Reference
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication,
                   ByVal ID_Zusatzinfo As Integer)

        ' Any exception during loading is caught and discarded, so the caller receives an object
        ' that may hold only cleared values.
        Try
            Me.Application = Application
            ' Clearing before the ID is set leaves defined defaults even when ReadFromDatabase
            ' exits early because there is no connection or the ID is 0.
            ClearData()

            Me._ID_Zusatzinfo = ID_Zusatzinfo
            ReadFromDatabase()

        Catch ex As Exception
        End Try

    End Sub

    Public Sub New(ByVal Application As clsApplication,
                   ByVal Kriterium As String)


        Try
            Me.Application = Application
            ' Starting from 0 makes ReadFromDatabase resolve the ID by matching Kriterium, so
            ' Kriterium has to be assigned before the call.
            Me._ID_Zusatzinfo = 0
            Me.Kriterium = Kriterium
            ReadFromDatabase()

        Catch ex As Exception
        End Try

    End Sub

    Public Sub New(ByVal Application As clsApplication,
                   ByVal ID_Zusatzinfo As Integer,
                   ByVal Kategorie As String,
                   ByVal Kriterium As String,
                   ByVal Kriterium_Info As String,
                   ByVal ID_Datentyp As Integer,
                   ByVal IsVisible As Boolean)

        ' Copies the given values without any database access. RefListDataset still queries lazily
        ' later, using this ID and data type.
        Try
            Me.Application = Application
            Me._ID_Zusatzinfo = ID_Zusatzinfo
            Me.Kategorie = Kategorie
            Me.Kriterium = Kriterium
            Me.Kriterium_Info = Kriterium_Info
            ' The integer is converted to the enum as it stands, without checking that it is a
            ' defined member.
            Me.ID_Datentyp = ID_Datentyp
            Me.IsVisible = IsVisible
            Me._RefListDataset = Nothing
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ReadFromDatabase()
        ' Without a connection, nothing changes, including the ID.
        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        Dim DS As DataSet

        ' The ID is resolved through a LIKE match on Kriterium, with single quotes doubled: for
        ' example, a'b becomes 'a''b'. Any % or _ in Kriterium still acts as a wildcard.
        ' PostgreSQL and Oracle wrap both sides in UPPER so the match ignores case.
        If _ID_Zusatzinfo = 0 Then
            Select Case Me.Application.Database.DBMS
                Case eDBMS.ePostGreSQL, eDBMS.eOracle
                    _ID_Zusatzinfo = NZ(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "ID_Zusatzinfo", "tblGeometrieZusatzinfo", "UPPER(Kriterium) LIKE UPPER('" & Replace(Me.Kriterium, "'", "''") & "')", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), 0)
                Case Else
                    _ID_Zusatzinfo = NZ(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "ID_Zusatzinfo", "tblGeometrieZusatzinfo", "Kriterium LIKE '" & Replace(Me.Kriterium, "'", "''") & "'", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), 0)
            End Select
        End If

        ' Exiting here skips ClearData, so an unresolved Kriterium leaves the current values in
        ' place.
        If _ID_Zusatzinfo = 0 Then Exit Sub


        ' Clearing first drops the cached list and leaves defaults if the row is missing.
        ClearData()

        DS = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieZusatzinfo WHERE ID_Zusatzinfo=" & _ID_Zusatzinfo, Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
        ' Fields are copied only when exactly one row comes back. Zero rows leave the cleared
        ' defaults.
        If DS.Tables(0).Rows.Count = 1 Then
            Kategorie = NZ(DS.Tables(0).Rows(0).Item("Kategorie"), "")
            Kriterium = NZ(DS.Tables(0).Rows(0).Item("Kriterium"), "")
            Kriterium_Info = NZ(DS.Tables(0).Rows(0).Item("Kriterium_Info"), "")
            ID_Datentyp = NZ(DS.Tables(0).Rows(0).Item("ID_Datentyp"), 0)
            IsVisible = NZ(DS.Tables(0).Rows(0).Item("Flag_Visible"), False)
        End If

    End Sub

    Private Sub ClearData()
        Kategorie = ""
        ID_Datentyp = CType(0, clsEnums.eDataTypeGebieteDetails)
        Kriterium = ""
        Kriterium_Info = ""
        IsVisible = False
        _RefListDataset = Nothing
    End Sub

End Class
