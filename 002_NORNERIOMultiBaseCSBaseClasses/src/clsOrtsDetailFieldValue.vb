' Loads one row of tblGeometrieReferenzen, keyed by ID_Referenz, into read-only properties. The ID
' is the only settable value, and assigning it reruns ReadFromDatabase. ReadFromDatabase always
' clears first, so a missing row, an ID of 0 or a missing connection each leave the cleared
' defaults. Unlike the other classes' loads, exceptions thrown by the constructor reach the
' caller.
Imports System.Data
Imports System.Math
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums
Imports TaskDialogInterop
Imports NORNERIO.Standard
Imports DevExpress.Spreadsheet
Imports Microsoft
Imports DevExpress.XtraCharts.Native


Public Class clsOrtsDetailFieldValue

    Public Property Application As clsApplication

    Private _ID_Referenz As Integer = 0
    Private _ID_Zusatzinfo As Integer = 0
    Private _Referenz As String = ""
    Private _Wert As String = ""
    Private _Beschreibung As String = ""
    ''' <summary>
    ''' Starts as False, but ClearData sets it to True, so after any load that finds no row it reads
    ''' True.
    ''' </summary>
    Private _Flag_Visible As Boolean = False

    Public Property ID_Referenz() As Integer
        Get
            Return _ID_Referenz
        End Get
        Set(ByVal value As Integer)
            ' Assigning 0 clears every other field and queries nothing.
            _ID_Referenz = value
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property Flag_Visible() As Boolean
        Get
            Return _Flag_Visible
        End Get
    End Property

    Public ReadOnly Property ID_Zusatzinfo() As Integer
        Get
            Return _ID_Zusatzinfo
        End Get
    End Property

    Public ReadOnly Property Wert() As String
        Get
            Return _Wert
        End Get
    End Property

    Public ReadOnly Property Beschreibung() As String
        Get
            Return _Beschreibung
        End Get
    End Property

    Public ReadOnly Property Referenz() As String
        Get
            Return _Referenz
        End Get
    End Property

    ''' <summary>
    ''' Constructor fuer Reference
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication,
                   ByVal ID_Referenz As Integer)

        ' Exceptions while loading are passed on to the caller.
        Try
            Me.Application = Application

            Me._ID_Referenz = ID_Referenz

            ReadFromDatabase()

        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub ReadFromDatabase()
        Dim DS As DataSet

        ' Clearing happens before the early exits, so stale values never survive a reload.
        ' ClearData does not reset _ID_Referenz.
        ClearData()

        If Me.Application.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        If _ID_Referenz = 0 Then Exit Sub

        DS = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieReferenzen WHERE ID_Referenz=" & _ID_Referenz, Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
        ' Exactly one matching row is required. With zero rows, the fields keep their cleared
        ' values, and _ID_Referenz keeps the requested ID.
        If DS.Tables(0).Rows.Count = 1 Then
            _Wert = NZ(DS.Tables(0).Rows(0).Item("Wert"), "")
            _Beschreibung = NZ(DS.Tables(0).Rows(0).Item("Beschreibung"), "")
            _Referenz = NZ(DS.Tables(0).Rows(0).Item("Referenz"), "")
            ' This is overwritten with the stored value, so after a successful load the ID comes
            ' from the row itself.
            _ID_Referenz = NZ(DS.Tables(0).Rows(0).Item("ID_Referenz"), 0)
            _ID_Zusatzinfo = NZ(DS.Tables(0).Rows(0).Item("ID_Zusatzinfo"), 0)
            _Flag_Visible = NZ(DS.Tables(0).Rows(0).Item("Flag_Visible"), 0)
        End If

    End Sub

    Private Sub ClearData()
        _Wert = ""
        _Beschreibung = ""
        _ID_Zusatzinfo = 0
        _Referenz = ""
        _Flag_Visible = True
    End Sub


End Class
