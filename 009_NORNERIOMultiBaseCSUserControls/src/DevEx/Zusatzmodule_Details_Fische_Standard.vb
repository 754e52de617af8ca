' Shows the details of one recording of a location, read-only, in a DevExpress property grid.
' GUID_Aufnahme finds the tblAufnahme row of the current Ort with ID_Aufnahmetyp 4 and caches its
' GUID. Aufnahme builds and caches a clsAufnahme from that GUID. The Ort and GUID_Ort setters
' clear both caches, and RefreshData fills the grid from that Aufnahme's Details dataset.
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx
Public Class Zusatzmodule_Details_Fische_Standard

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    Private _Aufnahme As clsAufnahme = Nothing
    Private _GUID_Aufnahme As String = ""

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set
            If Value Is Nothing Then Exit Property
            _App = Value
            _Ort = Nothing
            _GUID_Aufnahme = ""
        End Set
    End Property


    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set
            _Ort = Value
            _GUID_Aufnahme = ""
            _Aufnahme = Nothing
        End Set
    End Property


    Private ReadOnly Property Aufnahme As clsAufnahme
        Get
            If GUID_Aufnahme.Trim() = "" Then Return Nothing
            If _Aufnahme Is Nothing Then
                _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
            Else
                ' The cached object is rebuilt when the GUID changes or when the application's
                ' DataBasePath differs from the one the object was built with.
                If Not GUID_Equal(_Aufnahme.GUID_Aufnahme, GUID_Aufnahme) Or _App.Database.DataBasePath <> _Aufnahme.Application.Database.DataBasePath Then
                    _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
                End If
            End If

            Return _Aufnahme
        End Get
    End Property

    Private ReadOnly Property GUID_Aufnahme As String
        Get
            If _Ort Is Nothing Then Return ""
            ' The lookup runs only while the cache is blank. If the Ort has no such recording, the
            ' null result becomes "", so the query repeats on every read.
            If _GUID_Aufnahme.Trim() = "" Then _GUID_Aufnahme = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Aufnahme", "tblAufnahme", "GUID_Ort=" & FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Aufnahmetyp=" & 4, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            Return _GUID_Aufnahme
        End Get
    End Property


    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, Value, False)
                _GUID_Aufnahme = ""
                _Aufnahme = Nothing
            Else
                If Not clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, Value) Then
                    _Ort.GUID_Ort = Value
                    _GUID_Aufnahme = ""
                    _Aufnahme = Nothing
                End If
            End If
        End Set
    End Property


    Private Sub ClearForm()
        PropertyGridEx.ClearRows
    End Sub


    Public Sub RefreshData()
        Call ClearForm()

        If _Ort Is Nothing Then Exit Sub
        ' The grid stays empty when no Ort is set or no matching recording exists.
        If Me.Aufnahme Is Nothing Then Exit Sub

        For Each dr As DataRow In Me.Aufnahme.Details.Dataset.Tables(0).Rows
            ' Rows without a UserField label are skipped. The others are added with an empty info
            ' text and no Tag.
            If NZ(dr.Item("UserField"), "").ToString().Trim() = "" Then Continue For

            PropertyGridEx.AddRow(
                NZ(dr.Item("UserField"), "").ToString().Trim(),
                NZ(dr.Item("Wert"), "").ToString().Trim(),
                True,
                NZ(dr.Item("Kategorie"), "").ToString().Trim(),
                "",
                True
            )
        Next

        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        Call PropertyGridEx.Refresh
    End Sub

End Class
End Namespace
