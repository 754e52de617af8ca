' A user control that shows one place's data in read-only fields: designation, MTB, region,
' Betreuer and remark. Set Application first, because it supplies the KryptonManager and the
' Betreuer lookup, and GUID_Ort does nothing without it. Assigning Ort fills the fields through
' RefreshData, which clears them first.
Option Explicit On
Option Infer Off
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit

Public Class Zusatzmodule_Daten_Großvoegel
    Private Const cRegistryName As String = "UserControls.Zusatzmodule_Großvoegel_Allgemein"

#Region "    Declarations"

    Private _IsInit As Boolean = False

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing

#End Region

#Region "    Properties"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Return
            _App = value
            ' Changing the application drops the current place, but the fields are not refreshed
            ' and keep their old values.
            _Ort = Nothing
            Me.KryptonManager = _App.System.KryptonManager
        End Set
    End Property

    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            _Ort = value
            RefreshData()
        End Set
    End Property

    Public Property GUID_Ort() As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(value As String)
            If _App Is Nothing Then Return
            ' Neither branch calls RefreshData, so after setting GUID_Ort the caller must call
            ' RefreshData to update the fields.
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
            Else
                If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) Then _Ort.GUID_Ort = value
            End If
        End Set
    End Property

#End Region

#Region "    General Sub-Procedures"

    ''' <summary>
    ''' Any error while clearing is caught and ignored.
    ''' </summary>
    Private Sub ClearForm()
        Try
            txtBetreuer.Value = ""
            txtBemerkung.Value = ""
            txtMTB.Value = ""
            txtOrtsbezeichnung.Value = ""
            txtRegion.Value = ""
        Catch ex As Exception
        End Try
    End Sub

    Public Sub RefreshData()

        Try
            ClearForm()
            If _Ort Is Nothing Then Exit Sub

            Me.SuspendLayout()

            txtOrtsbezeichnung.Value = _Ort.Ortsbezeichnung

            If _Ort.MTB.HasValue Then
                If _Ort.MTB.Value > 0 Then
                    ' With MTB 4711 and MTBQ_Text "3", an ID_Toleranz below 8 gives "4711/3",
                    ' while 8 or above gives "4711". A missing MTB or one of zero or less leaves
                    ' the field empty.
                    If _Ort.ID_Toleranz < 8 Then
                        txtMTB.Value = CStr(_Ort.MTB.Value) & "/" & _Ort.MTBQ_Text
                    Else
                        txtMTB.Value = CStr(_Ort.MTB.Value)
                    End If
                Else
                    txtMTB.Value = ""
                End If
            Else
                txtMTB.Value = ""
            End If
            txtRegion.Value = _Ort.Region
            ' If this lookup fails, the Catch below stops the fill, so the remark stays empty.
            txtBetreuer.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Benutzer, _Ort.GUID_Betreuer)
            txtBemerkung.Value = _Ort.Bemerkung
        Catch ex As Exception
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

#End Region
End Class
