' Shows the detail values of one record linked to a location as entries in a property grid.
' Setting Application, Ort or GUID_Ort clears the cached record GUID and record object.
' GUID_Aufnahme then looks up the record for the location on demand, and Aufnahme builds the
' record object from that GUID on demand. RefreshData reads Aufnahme, so Application must be set
' before GUID_Ort and before RefreshData.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class Zusatzmodule_Details_Fische_Standard
    'property variables
    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    Private _Aufnahme As clsAufnahme = Nothing
    Private _GUID_Aufnahme As String = ""


    '****************************************************************************************************
    Public Sub New()

        ' This call is required by the Designer.
        InitializeComponent()

    End Sub

#Region "Properties"


    '****************************************************************************************************
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' A Nothing value is ignored and the previous application stays. A new application
            ' drops the location and GUID, so Aufnahme returns Nothing until a location is set
            ' again.
            If Value Is Nothing Then Exit Property
            _App = Value
            _Ort = Nothing
            _GUID_Aufnahme = ""
        End Set
    End Property

    '****************************************************************************************************
    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal Value As clsOrt)
            ' Any assignment clears the caches, even of the same object, so the next access
            ' queries the record again.
            _Ort = Value
            _GUID_Aufnahme = ""
            _Aufnahme = Nothing
        End Set
    End Property
    '****************************************************************************************************
    Private ReadOnly Property Aufnahme() As clsAufnahme
        Get
            ' An empty GUID, from no location or no matching row, yields Nothing, which makes
            ' RefreshData stop after clearing the grid.
            If GUID_Aufnahme.Trim = "" Then
                Return Nothing
            Else
                If _Aufnahme Is Nothing Then
                    _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
                ElseIf Not GUID_Equal(_Aufnahme.GUID_Aufnahme, GUID_Aufnahme) Or (_App.Database.DataBasePath <> _Aufnahme.Application.Database.DataBasePath) Then
                    _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
                End If
                Return _Aufnahme
            End If
        End Get
    End Property
    '****************************************************************************************************
    Private ReadOnly Property GUID_Aufnahme() As String
        Get
            If _Ort Is Nothing Then
                Return ""
            Else
                ' Only an empty cache triggers the query, so while no row matches the lookup
                ' repeats on each access. NZ turns a missing result into "". The filter is the
                ' formatted location GUID and ID_Aufnahmetyp equal to 4.
                If _GUID_Aufnahme.Trim = "" Then
                    _GUID_Aufnahme = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Aufnahme", "tblAufnahme", "GUID_Ort=" & FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Aufnahmetyp=" & 4, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                End If
                Return _GUID_Aufnahme
            End If
        End Get
    End Property

    '****************************************************************************************************
    Public Property GUID_Ort() As String
        Get
            If _Ort Is Nothing Then
                Return ""
            Else
                Return _Ort.GUID_Ort
            End If
        End Get
        Set(ByVal Value As String)
            ' The value is ignored without an application because clsOrt is built with it. An
            ' existing clsOrt is reused by changing its GUID, and a GUID that GUID_Equal treats as
            ' equal keeps both caches.
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, Value, False)
                _GUID_Aufnahme = ""
                _Aufnahme = Nothing
            Else
                If Not GUID_Equal(_Ort.GUID_Ort, Value) Then
                    _Ort.GUID_Ort = Value
                    _GUID_Aufnahme = ""
                    _Aufnahme = Nothing
                End If
            End If

        End Set
    End Property
#End Region

#Region "Private Methods"
    '****************************************************************************************************
    Private Sub ClearForm()

        PropertyGridEx.Items.Clear()

    End Sub

#End Region

#Region "Public Methods"
    '****************************************************************************************************
    Public Sub RefreshData()
        ' The grid is cleared first, so old entries vanish even when there is no location or
        ' record.
        ClearForm()
        If _Ort Is Nothing Then Exit Sub
        If Aufnahme Is Nothing Then Exit Sub
        For Each row As DataRow In Aufnahme.Details.Dataset.Tables(0).Rows
            ' Rows with a blank UserField are skipped. Name, value and category are trimmed, and
            ' null values become empty strings.
            If NZ(row.Item("UserField"), "").ToString.Trim = "" Then Continue For
            PropertyGridEx.Items.Add(NZ(row.Item("UserField"), "").ToString.Trim, NZ(row("Wert"), "").ToString.Trim, True, NZ(row("Kategorie"), "").ToString.Trim, "", True)
        Next
        PropertyGridEx.ShowCustomProperties = True
        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        PropertyGridEx.Refresh()
    End Sub
#End Region

End Class
