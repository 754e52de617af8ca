' Describes one reference table (name, caption and ID field) and reads from the connection
' assigned to it. It caches the column schema and the highest ID_Version and ID values on first
' read. Assigning Connection clears all three caches, so TableName and IDFieldName should be set
' before any of them is read. The clsAccess helper is created lazily on first use.
Option Strict Off
Option Explicit On

Imports NORNERIO.MultiBaseCS.Tables

Public Class clsReferenzTableData

    ''' <summary>
    ''' Created on first use by the Access property.
    ''' </summary>
    Private _Acc As NORNERIO.Standard.Components.clsAccess = Nothing
    Private _Connection As Object = Nothing
    Private _Columns As DataColumnCollection = Nothing

    ''' <summary>
    ''' -1 means "not loaded yet"; the getters then query the database.
    ''' </summary>
    Private _LastIDVersion As Integer = -1
    Private _LastIDValue As Integer = -1

#Region "Properties"

    Public Property TableName() As String

    Public Property TableCaption() As String

    Public Property IDFieldName() As String

    Public Property CountNewItems() As Integer

    Public Property UpdateFlagVisible() As Boolean = True

    ''' <summary>
    ''' Clearing the caches keeps schema and ID values from an earlier database from being reused
    ''' with the new connection.
    ''' </summary>
    Public Property Connection() As Object
        Set(value As Object)
            _Connection = value
            'Lokale Werte löschen ...
            _Columns = Nothing
            _LastIDVersion = -1
            _LastIDValue = -1
        End Set
        Get
            Return _Connection
        End Get
    End Property

    ''' <summary>
    ''' Creates a new clsTables on every read and looks up the definition by TableName.
    ''' </summary>
    Public ReadOnly Property Table() As clsTable
        Get
            Dim l_Tables As New clsTables
            Return l_Tables.TableByName(Me.TableName)
        End Get
    End Property

    Private ReadOnly Property Access() As NORNERIO.Standard.Components.clsAccess
        Get
            If _Acc Is Nothing Then _Acc = New NORNERIO.Standard.Components.clsAccess
            Return _Acc
        End Get
    End Property

    Public Property LastIDVersion() As Integer
        Set(value As Integer)
            _LastIDVersion = value
        End Set
        Get
            'Die Verbindung zur Datenbank muss anfangs hergestellt werden!
            If _LastIDVersion = -1 Then
                ' Loaded once from the largest ID_Version in the whole table, unless a value was
                ' set beforehand.
                _LastIDVersion = Me.Access.DMax(Me.Connection, "ID_Version", Me.TableName, "", 0, Nothing, True)
            End If
            Return _LastIDVersion
        End Get
    End Property

    Public Property LastIDValue() As Integer
        Set(value As Integer)
            _LastIDValue = value
        End Set
        Get
            'Die Verbindung zur Datenbank muss anfangs hergestellt werden!
            If _LastIDValue = -1 Then
                If Me.IDFieldName.Trim <> "" Then
                    ' Takes the highest ID within the latest version; for example, with version 7
                    ' it is DMax(ID) WHERE ID_Version=7. Reading this may first load
                    ' LastIDVersion.
                    _LastIDValue = Me.Access.DMax(Me.Connection, Me.IDFieldName, Me.TableName, "ID_Version=" & Me.LastIDVersion, 0, Nothing, True)
                Else
                    'Keine ID Field 
                    _LastIDValue = 0
                End If
            End If
            Return _LastIDValue
        End Get
    End Property


    Public ReadOnly Property Columns() As DataColumnCollection
        Get
            If _Columns Is Nothing Then
                'Die Column Werte emitteln ... 
                Dim l_DataSet As DataSet = Me.Access.GetDataSet(Me.Connection, "SELECT * FROM " & Me.TableName & " WHERE " & If(Me.IDFieldName.Trim <> "", Me.IDFieldName & "=0", "1=0"), 0, False, Nothing, True, 0)
                _Columns = l_DataSet.Tables(0).Columns
            End If
            Return _Columns
        End Get
    End Property

    Public Function Contains_ID_Value(ID_Value As Integer) As Boolean
        ' Not cached, so each call runs a COUNT against the database; the result is True when at
        ' least one row has this ID.
        Return (Me.Access.DCount(Me.Connection, "*", Me.TableName, "" & Me.IDFieldName & "=" & ID_Value, 0, Nothing, True) > 0)
    End Function

#End Region

End Class
