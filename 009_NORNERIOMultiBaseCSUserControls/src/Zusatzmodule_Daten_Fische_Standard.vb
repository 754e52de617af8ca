' A user control that shows a location (Ort) and one recording (Aufnahme) found for it. Setting
' Application, Ort or GUID_Ort clears the cached recording GUID. GUID_Aufnahme then looks it up in
' tblAufnahme by location and ID_Aufnahmetyp 4, and Aufnahme builds a clsAufnahme from that GUID
' on demand. RefreshData clears the fields, then fills them from the location and, when one is
' found, the recording. Application must be set before GUID_Ort or RefreshData can load anything.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Public Class Zusatzmodule_Daten_Fische_Standard
    Dim _App As clsApplication = Nothing
    Dim _Ort As clsOrt = Nothing
    Dim _Aufnahme As clsAufnahme = Nothing
    Dim _GUID_Aufnahme As String = ""

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored, so the current application and its location stay in place.
            If value Is Nothing Then Exit Property
            _App = value
            ' The old location belongs to the previous application, so it is dropped along with
            ' the cached GUID.
            _Ort = Nothing
            _GUID_Aufnahme = ""
        End Set
    End Property

    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            _Ort = value
            _GUID_Aufnahme = ""
        End Set
    End Property

    Private ReadOnly Property Aufnahme As clsAufnahme
        Get
            ' With no location or no matching row this returns Nothing, and RefreshData then
            ' leaves the recording fields empty.
            If GUID_Aufnahme.Trim = "" Then
                Return Nothing
            Else
                If _Aufnahme Is Nothing Then
                    _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
                Else
                    ' A new object is built when the GUID differs or the database path has
                    ' changed, so a recording loaded from another database is not reused.
                    If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Aufnahme.GUID_Aufnahme, GUID_Aufnahme) Or _App.Database.DataBasePath <> _Aufnahme.Application.Database.DataBasePath Then _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)

                End If

                Return _Aufnahme
            End If


        End Get
    End Property

    Private ReadOnly Property GUID_Aufnahme As String
        Get
            If _Ort Is Nothing Then
                Return ""
            Else
                If _GUID_Aufnahme.Trim = "" Then
                    ' NZ turns a missing result into "". An empty result is not kept, so the
                    ' lookup runs again on each read until a row exists.
                    _GUID_Aufnahme = BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Aufnahme", "tblAufnahme", "GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND " & "ID_Aufnahmetyp=" & 4, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                End If
                Return _GUID_Aufnahme

            End If

        End Get
    End Property


    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then
                Return ""
            Else
                Return _Ort.GUID_Ort
            End If
        End Get
        Set(value As String)
            ' Without an application no clsOrt can be built, so the value is dropped.
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
                _GUID_Aufnahme = ""
            Else
                ' An equal GUID keeps the cache. Otherwise the existing location object is changed
                ' in place.
                If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) Then
                    _Ort.GUID_Ort = value
                    _GUID_Aufnahme = ""

                End If
            End If
        End Set
    End Property


    Private Sub ClearForm()
        txtAnlass.Value = ""
        txtBewirtschaftungsart.Value = ""
        txtDatum.Value = ""
        txtDurchfuehrender.Value = ""
        txtErfassungskategorie.Value = ""
        txtGewaesser.Value = ""
        txtHierarchie.Value = ""
        txtNummer.Value = ""
        txtProbestrecke.Value = ""

    End Sub
    Public Sub RefreshData()
        ClearForm()
        If _Ort Is Nothing Then Exit Sub

        Me.SuspendLayout()
        txtProbestrecke.Value = Ort.Ortsbezeichnung

        txtGewaesser.Value = Ort.Gewaesser

        txtHierarchie.Value = Ort.Parents_Path
        txtNummer.Value = Ort.Nummer
        If Not Aufnahme Is Nothing Then
            txtAnlass.Value = Aufnahme.Details.GetWertText(36)
            txtBewirtschaftungsart.Value = Aufnahme.Details.GetWertText(38)
            txtDatum.Value = CStr(Aufnahme.Datum.Value)
            ' The observer name is read from memory data in German.
            txtDurchfuehrender.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.beobachter, Aufnahme.GUID_Beobachter, clsEnums.eSprache.German)
            txtErfassungskategorie.Value = Aufnahme.Details.GetWertText(37)
        End If
        Me.ResumeLayout()
    End Sub

End Class
