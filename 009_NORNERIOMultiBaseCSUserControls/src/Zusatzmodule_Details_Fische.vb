' Shows the free-form detail fields of one Ort's tblAufnahme record with ID_Aufnahmetyp 4 in a
' property grid. Setting Application, Ort or GUID_Ort clears the cached record GUID and, for Ort
' and GUID_Ort, the cached clsAufnahme. The private GUID_Aufnahme and Aufnahme getters rebuild
' these lazily when RefreshData reads them, and RefreshData then adds one grid item per detail
' row. Application should be set first: GUID_Ort is ignored without it, and a refresh with an Ort
' but no Application fails.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.PropertyGridEx

Public Class Zusatzmodule_Details_Fische
    Private Const cRegistryName As String = "UserControls.Zusatzmodule_Details_Fische"

    Private _IsInit As Boolean = False

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    ''' <summary>
    ''' _GUID_Aufnahme caches the looked-up record GUID, with "" meaning not looked up yet.
    ''' _Aufnahme caches the loaded record, and the setters below clear the two together.
    ''' </summary>
    Private _Aufnahme As clsAufnahme = Nothing '30.06.2015
    Private _GUID_Aufnahme As String = "" '30.06.2015
#Region " Eigenschaften Application "

    ''' <value>Parent application</value>
    ''' <returns>Parent application</returns>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing fails the TypeOf test, so assigning Nothing leaves the current application
            ' and selection untouched.
            If TypeOf value Is clsApplication Then
            Else
                Exit Property
            End If
            _App = value
            ' The location and cached GUID belong to the previous database, so they are dropped.
            ' _Aufnahme is kept, but the Aufnahme getter replaces it once its database path
            ' differs.
            _Ort = Nothing
            _GUID_Aufnahme = "" '30.06.2015

            KryptonManager = _App.System.KryptonManager
        End Set
    End Property
#End Region 'Eigenschaften Application

#Region " Eigenschaften Ort "
    ''' <summary>
    ''' Ort
    ''' </summary>
    ''' <value>clsOrt-Instanz</value>
    ''' <returns>Ort</returns>
    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As clsOrt)
            ' Clearing the cached record here makes the next refresh look up the record for the
            ' new location.
            _Ort = value
            _GUID_Aufnahme = "" '30.06.2015
            _Aufnahme = Nothing '01.07.2015
        End Set
    End Property

    ''' <summary>
    ''' clsAufnahme
    ''' </summary>
    ''' <value>Referenz auf clsAufnahme</value>
    ''' <returns>Referenz auf clsAufnahme</returns>
    Private ReadOnly Property Aufnahme() As clsAufnahme
        Get
            ' Without a record GUID there is nothing to load, and RefreshData then leaves the grid
            ' empty.
            If GUID_Aufnahme.Trim = "" Then Return Nothing
            If _Aufnahme Is Nothing Then
                _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
            ElseIf Not GUID_Equal(_Aufnahme.GUID_Aufnahme, GUID_Aufnahme) Or _App.Database.DataBasePath <> _Aufnahme.Application.Database.DataBasePath Then
                _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
            Else
                'Nichts tun, der weiter oben angelegte Datensatz wird weiterverwendet
            End If
            Return _Aufnahme
        End Get
    End Property

    ''' <summary>
    ''' GUID_Aufnahme
    ''' </summary>
    ''' <value>GUID_Aufnahme</value>
    ''' <returns>GUID_Aufnahme</returns>
    Private ReadOnly Property GUID_Aufnahme() As String
        Get
            If _Ort Is Nothing Then Return ""
            ' Looks up a tblAufnahme GUID for this Ort with ID_Aufnahmetyp 4, and NZ turns a
            ' missing result into "". That empty value is not kept as a cache, so the query runs
            ' again on each access until such a record exists.
            If _GUID_Aufnahme.Trim = "" Then _GUID_Aufnahme = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Aufnahme", "tblAufnahme", "GUID_Ort=" & FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Aufnahmetyp=" & 4, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString
            Return _GUID_Aufnahme
        End Get
    End Property
#End Region 'Eigenschaften Ort

#Region " Public Eigenschaften "

    ''' <summary>
    ''' GUID des selektierten Ortes
    ''' </summary>
    ''' <value>GUID des selektierten Ortes</value>
    ''' <returns>GUID des selektierten Ortes</returns>
    Public Property GUID_Ort() As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(ByVal value As String)
            ' Without an application no clsOrt can be built, so the value is silently ignored.
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
                _GUID_Aufnahme = "" '30.06.2015
                _Aufnahme = Nothing '01.07.2015
            Else
                ' An unchanged GUID keeps the caches. A new GUID is written into the existing
                ' clsOrt, so an object handed in through Ort changes as well.
                If Not GUID_Equal(_Ort.GUID_Ort, value) Then
                    _Ort.GUID_Ort = value
                    _GUID_Aufnahme = "" '30.06.2015
                    _Aufnahme = Nothing '01.07.2015
                End If
            End If
        End Set
    End Property
#End Region 'Public Eigenschaften

#Region " Private Methoden "

    ''' <summary>
    ''' PropertyGrid leeren
    ''' </summary>
    Private Sub ClearForm()
        Try
            ' Errors while clearing are swallowed so the refresh always goes on.
            PropertyGridEx.Items.Clear()
        Catch ex As Exception

        End Try
    End Sub
#End Region 'Private Methoden

#Region " Public Methoden "

    ''' <summary>
    ''' Aktualisieren
    ''' </summary>
    Public Sub RefreshData()
        Try
            Call ClearForm()

            ' The grid is already cleared, so no values from a previous location remain.
            If _Ort Is Nothing Then
                Exit Sub
            End If

            If Aufnahme Is Nothing Then Exit Sub

            For Each DataRow As DataRow In Aufnahme.Details.Dataset.Tables(0).Rows
                ' Rows with a blank UserField are skipped. The others become items named by
                ' UserField, with the trimmed Wert as value, Kategorie as category and an empty
                ' description.
                If NZ(DataRow("UserField"), "").ToString.Trim = "" Then
                Else
                    PropertyGridEx.Items.Add(NZ(DataRow("UserField"), "").ToString.Trim, NZ(DataRow("Wert"), "").ToString.Trim, True, NZ(DataRow("Kategorie"), "").ToString.Trim, "", True)
                End If
            Next

            PropertyGridEx.ShowCustomProperties = True '12.02.2016
            PropertyGridEx.Refresh()
        Catch ex As Exception
            ' Errors reach the caller unchanged, while the Großvoegel control shows them in a
            ' message box instead.
            Throw
        End Try
    End Sub
#End Region 'Public Methoden

End Class
