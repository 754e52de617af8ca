' Collects observation records that share one sample identifier and exposes sample-level values,
' plus a survey record with free-form tags. A clsREST_Werbeo_Sample keeps no sample fields of its
' own: each sample property reads the matching sample_ field of the first stored observation.
' While the list is empty, these properties fall back to defaults. AddBeobachtung keeps the list
' to a single sample by comparing each newcomer's sample_guid with that of the first observation.
' The survey class records whether its tags mark it as a MultiBaseCS survey.
Imports NORNERIO.Standard.Components

Public Class clsREST_Werbeo_Sample

  ''' <summary>
  ''' Created in the constructor and never replaced, so the properties below can read it without a
  ''' null check; Dispose only empties it.
  ''' </summary>
  Private _Beobachtungen As List(Of clsREST_Werbeo_Beobachtung)

#Region "Properties"
  ''' <summary>
  ''' Every sample property checks this first, so Item(0) is read only when at least one observation
  ''' exists.
  ''' </summary>
  Public ReadOnly Property HasBeobachtungen() As Boolean
    Get
      If _Beobachtungen.Count = 0 Then
        Return False
      Else
        Return True
      End If
    End Get
  End Property
  ''' <summary>
  ''' Nullable, so an empty sample yields a real null here, unlike the numeric properties below.
  ''' </summary>
  Public ReadOnly Property date_from() As Nullable(Of Date)
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_date_from
      End If
    End Get
  End Property
  Public ReadOnly Property date_to() As Nullable(Of Date)
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_date_to
      End If
    End Get
  End Property

  Public ReadOnly Property date_type() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_date_type
      End If
    End Get
  End Property
  ''' <summary>
  ''' Returning Nothing from an Integer property converts to the type default, so an empty sample
  ''' gives 0, which cannot be told apart from a stored 0. The same holds for the other Integer,
  ''' Double and Single properties.
  ''' </summary>
  Public ReadOnly Property locality_blur() As Integer
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_locality_blur
      End If
    End Get
  End Property
  Public ReadOnly Property locality_locality() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_locality_locality
      End If
    End Get
  End Property
  Public ReadOnly Property locality_locationComment() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_locality_locationComment
      End If
    End Get
  End Property
  Public ReadOnly Property locality_position_epsg() As Integer
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_locality_position_epsg
      End If
    End Get
  End Property

  Public ReadOnly Property locality_position_mtb() As Integer
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_locality_position_mtb
      End If
    End Get
  End Property
  Public ReadOnly Property locality_position_posCenterLatitude() As Double
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_locality_position_posCenterLatitude
      End If
    End Get
  End Property
  Public ReadOnly Property locality_position_posCenterLongitude() As Double
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_locality_position_posCenterLongitude
      End If
    End Get
  End Property

  Public ReadOnly Property locality_position_raster() As Integer
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_locality_position_raster
      End If
    End Get
  End Property
  Public ReadOnly Property locality_position_wkt() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_locality_position_wkt
      End If
    End Get
  End Property
  Public ReadOnly Property locality_position_type() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_locality_position_type
      End If
    End Get
  End Property
  Public ReadOnly Property locality_position_wktepsg() As Integer
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_locality_position_wktepsg
      End If
    End Get
  End Property

  Public ReadOnly Property recorder_firstName() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_recorder_firstName
      End If
    End Get
  End Property
  ''' <summary>
  ''' Nothing becomes 0.0 for this Single property when there are no observations.
  ''' </summary>
  Public ReadOnly Property recorder_id() As Single
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_recorder_id
      End If
    End Get
  End Property
  Public ReadOnly Property recorder_lastName() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_recorder_lastName
      End If
    End Get
  End Property
  Public ReadOnly Property survey_description() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_survey_description
      End If
    End Get
  End Property
  Public ReadOnly Property survey_name() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_survey_name
      End If
    End Get
  End Property

  Public ReadOnly Property survey_id() As Integer
    Get
      If HasBeobachtungen = False Then
        Return Nothing
      Else
        Return _Beobachtungen.Item(0).sample_survey_id
      End If
    End Get
  End Property
  Public ReadOnly Property guid() As String
    Get
      If HasBeobachtungen = False Then
        Return ""
      Else
        Return _Beobachtungen.Item(0).sample_guid
      End If
    End Get
  End Property
  ''' <summary>
  ''' Returns the internal list itself, so items added through it skip the guid check in
  ''' AddBeobachtung.
  ''' </summary>
  Public ReadOnly Property Beobachtungen() As List(Of clsREST_Werbeo_Beobachtung)
    Get
      Return _Beobachtungen
    End Get
  End Property
#End Region


  Public Sub New()
    _Beobachtungen = New List(Of clsREST_Werbeo_Beobachtung)
  End Sub
  ''' <summary>
  ''' Observations are added only through this path if callers want one sample per list. As long as
  ''' GUID_Empty reports the current guid as empty, any observation is taken, including the first.
  ''' After that, one is added only when GUID_Equal matches its sample_guid with the first
  ''' observation's. Any other observation is dropped without notice.
  ''' </summary>
  Public Sub AddBeobachtung(oBeobachtung As clsREST_Werbeo_Beobachtung)

    If clsGlobalFunctions.GUID_Empty(Me.guid) Then

      _Beobachtungen.Add(oBeobachtung)
    Else
      If clsGlobalFunctions.GUID_Equal(Me.guid, oBeobachtung.sample_guid) Then
        _Beobachtungen.Add(oBeobachtung)
      End If

    End If

    'AddBeobachtung
  End Sub
  ''' <summary>
  ''' Afterwards HasBeobachtungen is False, so all sample properties return their defaults again.
  ''' The list object stays usable for further adds.
  ''' </summary>
  Public Sub Dispose()
    If _Beobachtungen IsNot Nothing Then
      _Beobachtungen.Clear()
    End If

  End Sub

End Class
''' <summary>
''' Plain holder for survey metadata. Its tags feed IsMultiBaseCSSurvey.
''' </summary>
Public Class clsREST_Werbeo_Survey
  Public Property name As String = ""
  Public Property id As Integer = 0
  Public Property availability As String = "RESTRICTED" ' PUBLIC, RESTRICTED, PRIVATE
  Public Property description As String = ""
  ''' <summary>
  ''' Filled in the constructor and exposed read-only through tags, so callers can change its
  ''' contents but cannot replace the list.
  ''' </summary>
  Private Property _Tags As List(Of String)
  Public ReadOnly Property tags As List(Of String)
    Get
      Return _Tags
    End Get
  End Property
  Public Sub New()
    _Tags = New List(Of String)
  End Sub
  ''' <summary>
  ''' Stops at the first tag that matches either marker. Both sides are lower-cased, so "mbcs" or
  ''' "MultiBaseCs" count. Tags added through AddTag are trimmed first, so " MBCS " also matches. A
  ''' survey without tags returns False.
  ''' </summary>
  Public ReadOnly Property IsMultiBaseCSSurvey()
    Get

      For Each s As String In _Tags

        If s.ToLower = "MBCS".ToLower Then
          Return True
        End If

        If s.ToLower = "MultiBaseCS".ToLower Then
          Return True
        End If

      Next

      Return False

    End Get
  End Property
  ''' <summary>
  ''' Trim here is what lets padded tags match in IsMultiBaseCSSurvey. A null Tag would fail on
  ''' Trim.
  ''' </summary>
  Public Sub AddTag(Tag As String)

    _Tags.Add(Tag.Trim)

  End Sub
End Class
