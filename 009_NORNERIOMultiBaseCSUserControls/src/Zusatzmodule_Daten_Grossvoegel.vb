' Fills five text fields from a clsOrt object. Set Application first: its setter drops the current
' Ort, and the GUID_Ort setter does nothing without it. Assigning Ort redraws the fields through
' RefreshData, while setting GUID_Ort creates or retargets the Ort without redrawing.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Public Class Zusatzmodule_Daten_Grossvoegel

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing

#Region "Properties"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value is ignored, so the current application and Ort stay in place.
            If value Is Nothing Then Exit Property
            _App = value
            _Ort = Nothing
        End Set
    End Property

    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As clsOrt)
            _Ort = value
            Call RefreshData()
        End Set
    End Property

    Public Property GUID_Ort() As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(ByVal value As String)
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
            Else
                ' Only a differing GUID is written, so a matching Ort is left untouched.
                If GUID_Equal(_Ort.GUID_Ort, value) = False Then
                    _Ort.GUID_Ort = value
                End If
            End If
        End Set
    End Property

#End Region

    Private Sub ClearForm()
        txtBetreuer.Value = ""
        txtBemerkung.Value = ""
        txtMTB.Value = ""
        txtOrtsbezeichnung.Value = ""
        txtRegion.Value = ""
    End Sub

    Public Sub RefreshData()
        ' Clearing first means a Nothing Ort leaves every field empty instead of showing old
        ' values.
        Call ClearForm()
        If _Ort Is Nothing Then Exit Sub

        Me.SuspendLayout()

        txtOrtsbezeichnung.Value = _Ort.Ortsbezeichnung
        If _Ort.MTB.HasValue Then
            If _Ort.MTB.Value > 0 Then
                ' Below 8, MTBQ_Text is appended: MTB 5432 with MTBQ_Text "2" gives "5432/2".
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
        ' GUID_Betreuer is looked up as a Beobachter entry in the in-memory data, in German.
        txtBetreuer.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, _Ort.GUID_Betreuer, clsEnums.eSprache.German)
        txtBemerkung.Value = _Ort.Bemerkung

        Me.ResumeLayout()
    End Sub
End Class
