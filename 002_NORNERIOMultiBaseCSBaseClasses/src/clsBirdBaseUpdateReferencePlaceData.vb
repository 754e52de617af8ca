' Holds the inputs for updating a reference place: WGS84 coordinates, a direction and distance
' offset, tolerance, description, update mode and flags for using the new tolerance and
' description. Assigning GUID_Ort loads the matching clsOrt through Ort and copies its
' description, coordinates and tolerance, resetting the offset to zero. Application must be set
' before GUID_Ort, because Ort builds clsOrt from it.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsBirdBaseUpdateReferencePlaceData
    Private _Ort As clsOrt = Nothing
    Private _GUID_Ort As String = ""
    Public Property Application As clsApplication
    Public Property xWGS84 As Double = 0
    Public Property yWGS84 As Double = 0
    Public Property Vector_Grad As Integer = 0
    Public Property Vector_Meter As Integer = 0
    Public Property ID_Toleranz As Integer = 0
    Public Property Ortsbezeichnung As String = ""
    Public Property UseNewToleranz As Boolean = False
    Public Property UseNewOrtsbezeichnung As Boolean = False
    Public Property UpdateMode As clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode = clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtNewDirectionCorrectur
    Public Property GUID_Ort As String
        Get
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            ' Stores the raw value before reading Ort, since Ort loads the place for this new
            ' GUID; the getter returns it in standard format.
            _GUID_Ort = value
            Me.Ortsbezeichnung = Ort.Ortsbezeichnung
            Me.xWGS84 = Ort.xWGS84
            Me.yWGS84 = Ort.yWGS84
            Me.Vector_Grad = 0
            Me.Vector_Meter = 0
            Me.ID_Toleranz = Ort.ID_Toleranz
        End Set
    End Property
    Public ReadOnly Property Ort As clsOrt
        Get
            ' Returns Nothing for an empty GUID; otherwise the cached place is reused and reloaded
            ' only when its GUID differs from the current one.
            If GUID_Empty(GUID_Ort) Then Return Nothing
            If _Ort Is Nothing Then
                _Ort = New clsOrt(Application, GUID_Ort, False)
            Else
                If Not GUID_Equal(GUID_Ort, _Ort.GUID_Ort) Then
                    _Ort = New clsOrt(Application, GUID_Ort, False)
                End If
            End If
            Return _Ort
        End Get
    End Property
    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub
End Class
