''' <summary>
''' Holds one observation as a flat record of observer, species, place, form and protocol values,
''' each starting at zero, an empty string, False or Nothing until assigned. It also owns two lists,
''' one of detail items and one of media items. Both lists are created with the instance and cannot
''' be replaced, so callers change their contents only through the Clear and Add methods or direct
''' list calls. The keyed Details_Add overload updates an existing entry with the same sex and age
''' rather than adding a second one, while the item overloads append whatever they are given.
''' </summary>
Public Class clsREST_Ornitho_Beobachtung

    ''' <summary>
    ''' Nullable, so a missing date stays Nothing instead of taking the default Date value.
    ''' </summary>
    Public Property observers_datum As Date? = Nothing

    Public Property observers_id As Integer = 0

    Public Property observers_uid As Integer = 0

    Public Property observers_traid As Integer = 0

    Public Property observers_name As String = ""

    Public Property observers_code As String = ""

    Public Property observers_guid As String = ""

    Public Property observers_anonymous As Integer = 0

    Public Property observers_id_sighting As Integer = 0

    Public Property observers_id_universal As String = ""

    Public Property observers_xWGS84 As Double = 0

    Public Property observers_yWGS84 As Double = 0

    Public Property observers_precision As String = ""

    Public Property observers_estimation_code As String = ""

    Public Property observers_location_accuracy As String = ""

    Public Property observers_count As Integer = 0

    Public Property observers_altitude As Integer = 0

    Public Property observers_flight_number As Integer = 0

    Public Property observers_hidden As Integer = 0

    Public Property observers_source As String = ""

    ''' <summary>
    ''' Nullable for the same reason: Nothing means no creation date was set.
    ''' </summary>
    Public Property observers_date_create As Date? = Nothing

    Public Property observers_atlas_code As String = ""

    Public Property observers_comment As String = ""

    Public Property observers_hidden_comment As String = ""

    Public Property observers_observation_detail As String = ""

    Public Property observers_resting_habitat As String = ""

    Public Property observers_occupied_nest_number As Integer = 0

    Public Property observers_nest_number As Integer = 0

    Public Property species_euring_id As Integer = 0

    Public Property species_dda_id As Integer = 0

    Public Property species_id As Integer = 0

    Public Property species_name As String = ""

    Public Property species_latinname As String = ""

    Public Property species_rarity As String = ""

    Public Property place_id As Integer = 0

    Public Property place_name As String = ""

    Public Property place_xWGS84 As Double = 0

    Public Property place_yWGS84 As Double = 0

    Public Property place_altitude As Integer = 0

    Public Property place_type As String = ""

    Public Property place_municipality As String = ""

    Public Property place_county As String = ""

    Public Property place_country As String = ""

    Public Property place_loc_precision As Integer = 0

    Public Property form_id_form_universal As String = ""

    Public Property form_time_start As String = ""

    Public Property form_time_stop As String = ""

    Public Property form_full As Boolean = False

    Public Property form_comment As String = ""

    Public Property form_hidden_comment As String = ""

    Public Property form_lat As Double = 0

    Public Property form_lon As Double = 0

    Public Property form_trace As String = ""

    Public Property protocol_protocol_name As String = ""

    Public Property protocol_site_code As String = ""

    Public Property protocol_local_site_code As String = ""

    Public Property protocol_visit_number As String = ""

    Public Property protocol_sequence_number As String = ""

    Public Property protocol_list_type As String = ""

    Public Property protocol_waterbird_coverage_id As String = ""

    Public Property protocol_waterbird_conditions_id As String = ""

    Public Property protocol_waterbird_coverage_text As String = ""

    Public Property protocol_waterbird_conditions_text As String = ""

    Public Property protocol_wkt As String = ""

    ''' <summary>
    ''' The list is created once per instance and the property has no setter, so the reference is
    ''' fixed while its contents stay mutable.
    ''' </summary>
    Public ReadOnly Property Details As New Generic.List(Of clsREST_Ornitho_Beobachtung_Detail)

    Public ReadOnly Property Medias As New Generic.List(Of clsREST_Ornitho_Beobachtung_Media)

    Public Sub Details_Clear()

        Details.Clear()

    End Sub

    ''' <summary>
    ''' Appends as given, with no check for Nothing or for an entry that has the same sex and age,
    ''' unlike the keyed overload below.
    ''' </summary>
    Public Sub Details_Add(ByVal oItem As clsREST_Ornitho_Beobachtung_Detail)

        Details.Add(oItem)

    End Sub

    ''' <summary>
    ''' Returns False only when both sex and age are blank after trimming, and True otherwise. Both
    ''' arguments must not be Nothing, because Trim is called on them.
    ''' </summary>
    Public Function Details_Add(ByVal count As Integer, ByVal sex As String, ByVal age As String) As Boolean
        If sex.Trim = "" And age.Trim = "" Then
            Return False
        End If
        For Each oDetail As clsREST_Ornitho_Beobachtung_Detail In Me.Details
            ' Sex and age are compared trimmed and case-insensitively. For example, an entry ("M",
            ' "adult", count 2) followed by a call with (5, " m ", "Adult") ends with count 5. The
            ' count is replaced, not summed, and the stored sex and age keep their old spelling.
            If oDetail.sex.Trim.ToLower = sex.Trim.ToLower And oDetail.age.Trim.ToLower = age.Trim.ToLower Then
                oDetail.count = count
                Return True
            End If
        Next
        ' A new entry is created only when no existing one matches. Its distance and section are
        ' set to empty strings.
        Dim oNew As New clsREST_Ornitho_Beobachtung_Detail
        With oNew
            .count = count
            .sex = sex
            .age = age
            .distance = ""
            .section = ""
        End With
        Me.Details.Add(oNew)
        Return True
    End Function

    Public Sub Medias_Clear()

        Medias.Clear()

    End Sub

    ''' <summary>
    ''' Appends with no check for duplicates, in the same way as the detail item overload.
    ''' </summary>
    Public Sub Medias_Add(ByVal oItem As clsREST_Ornitho_Beobachtung_Media)

        Medias.Add(oItem)

    End Sub

End Class
