' A user control that shows read-only site and survey fields. Callers set Application, then Ort or
' GUID_Ort, and call RefreshData. RefreshData clears every text box, fills the site fields from
' the Ort object, and fills the survey fields only when a matching survey record is found. The
' survey GUID is looked up lazily from tblAufnahme and cached until the site or application
' changes. The survey object is rebuilt whenever its GUID or database path no longer match.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Namespace DevEx
Public Class Zusatzmodule_Daten_Fische_Standard
    Inherits Standard.Controls.DevEx.ctlBase

    ' Datenanbindung
    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    Private _Aufnahme As clsAufnahme = Nothing
    Private _GUID_Aufnahme As String = ""


#Region " Properties "
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A null value is ignored, so the current application stays bound. A new application
            ' clears the site and the cached survey GUID, because both belong to the previous one.
            If value Is Nothing Then Return
            _App = value

            _Ort = Nothing
            _GUID_Aufnahme = ""

        End Set
    End Property

    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            _Ort = value

            _GUID_Aufnahme = ""
        End Set
    End Property


    Private ReadOnly Property Aufnahme() As clsAufnahme
        Get
            ' An empty GUID means no survey row exists, so Nothing is returned and RefreshData
            ' skips the survey fields.
            If GUID_Aufnahme.Trim = "" Then Return Nothing
            If _Aufnahme Is Nothing Then
                _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
            Else
                ' The cached survey is rebuilt when its GUID differs or when the application now
                ' points to another database path, so data from an earlier site or database is not
                ' shown.
                If Not clsGlobalFunctions.GUID_Equal(_Aufnahme.GUID_Aufnahme, GUID_Aufnahme) Or
                    _App.Database.DataBasePath <> _Aufnahme.Application.Database.DataBasePath Then _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
            End If
            Return _Aufnahme
        End Get
    End Property

    Private ReadOnly Property GUID_Aufnahme() As String
        Get
            If _Ort Is Nothing Then Return ""
            ' Only surveys of type 4 for this site are looked up. A missing row leaves the cache
            ' as "", so the lookup runs again on every read until a row is found.
            If _GUID_Aufnahme.Trim = "" Then _GUID_Aufnahme = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Aufnahme", "tblAufnahme", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND " & "ID_Aufnahmetyp=" & CStr(4), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            Return _GUID_Aufnahme
        End Get
    End Property

    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(value As String)
            ' Without an application no clsOrt can be built, so the value is dropped.
            If _App Is Nothing Then Return

            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
                _GUID_Aufnahme = ""
            ElseIf Not clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) Then
                ' The existing site object is reused with the new GUID. Clearing the cache forces
                ' a fresh survey lookup for that site.
                _Ort.GUID_Ort = value
                _GUID_Aufnahme = ""
            End If
        End Set
    End Property


#End Region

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
        ' Clearing first ensures no values from a previous site remain when the site is missing or
        ' has no survey.
        ClearForm()
        If _Ort Is Nothing Then Return
        Me.SuspendLayout()
        txtProbestrecke.Value = Ort.Ortsbezeichnung
        txtGewaesser.Value = Ort.Gewaesser
        txtHierarchie.Value = Ort.Parents_Path
        txtNummer.Value = Ort.Nummer

        If Aufnahme Is Nothing = False Then
            txtAnlass.Value = Aufnahme.Details.GetWertText(eDetails.AnlassBefischung)
            txtBewirtschaftungsart.Value = Aufnahme.Details.GetWertText(eDetails.Bewirtschaftungsart)
            txtDatum.Value = CStr(Aufnahme.Datum.Value)
            ' The observer name comes from the in-memory data, keyed by the survey's observer
            ' GUID.
            txtDurchfuehrender.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Aufnahme.GUID_Beobachter, clsEnums.eSprache.Strukturname)
            txtErfassungskategorie.Value = Aufnahme.Details.GetWertText(eDetails.ErfassungskategorieBefischung)
        End If
        Me.ResumeLayout()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
End Namespace
