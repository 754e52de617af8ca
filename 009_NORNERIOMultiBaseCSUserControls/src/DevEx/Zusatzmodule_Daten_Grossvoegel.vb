' Shows one location's details in a set of text fields. Assigning Ort calls RefreshData, which
' clears every field and refills it from that location. The caretaker's name is looked up in the
' application's in-memory data. Application must be set before GUID_Ort can create a location.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class Zusatzmodule_Daten_Grossvoegel

    Private _App As clsApplication = Nothing
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            ' A new application drops the current location, but the fields keep their old text
            ' until Ort is set or RefreshData runs.
            _Ort = Nothing
        End Set
    End Property

    Private _Ort As clsOrt = Nothing
    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            _Ort = value
            RefreshData()
        End Set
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
            ' Neither branch refreshes the fields, so RefreshData must be called afterwards.
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
            Else
                If Not clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) Then
                    _Ort.GUID_Ort = value
                End If
            End If
        End Set
    End Property

    Private Sub ClearForm()
        txtBetreuer.Value = ""
        txtBemerkung.Value = ""
        txtMTB.Value = ""
        txtOrtsbezeichnung.Value = ""
        txtRegion.Value = ""
    End Sub

    Public Sub RefreshData()
        ClearForm()
        If _Ort Is Nothing Then Exit Sub

        SuspendLayout()

        txtOrtsbezeichnung.Value = _Ort.Ortsbezeichnung

        If _Ort.MTB.HasValue Then
            If _Ort.MTB.Value > 0 Then
                ' For MTB 1234, a tolerance below 8 shows "1234/" plus the quadrant text, while 8
                ' or more shows "1234". A missing, zero or negative MTB stays blank.
                If _Ort.ID_Toleranz < 8 Then
                    txtMTB.Value = _Ort.MTB.Value & "/" & _Ort.MTBQ_Text
                Else
                    txtMTB.Value = _Ort.MTB.Value
                End If
            Else
                txtMTB.Value = ""
            End If
        Else
            txtMTB.Value = ""
        End If
        txtRegion.Value = _Ort.Region

        ' This needs Application to be set, otherwise _App is Nothing here.
        txtBetreuer.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, _Ort.GUID_Betreuer, clsEnums.eSprache.German)

        txtBemerkung.Value = _Ort.Bemerkung

        ResumeLayout()

    End Sub


    Public Sub New()
        InitializeComponent()
    End Sub
End Class
End Namespace
