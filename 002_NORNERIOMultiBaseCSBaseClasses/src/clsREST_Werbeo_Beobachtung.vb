''' <summary>
''' Holds one observation record in flat public fields. Nested parts of the source record (sample,
''' locality, survey, recorder, determiner, validation) appear as underscore-joined field names.
''' Strings default to an empty string, numbers to zero and dates to Nothing, so only the dates can
''' show that a value was never set.
''' </summary>
Public Class clsREST_Werbeo_Beobachtung

  Public guid As String = ""
  ''' <summary>
  ''' Nullable, so a missing timestamp stays Nothing instead of turning into the default date.
  ''' </summary>
  Public modificationDate As DateTime? = Nothing
  Public amount As String = ""
  Public settlementStatus As String = ""

  Public taxon_id As Integer = 0
  Public taxon_name As String = ""
  Public taxon_group As String = ""

  Public sample_guid As String = ""
  Public sample_date_from As DateTime? = Nothing
  Public sample_date_to As DateTime? = Nothing
  Public sample_date_type As String = ""
  ''' <summary>
  ''' Integer position fields default to 0, which cannot be told apart from a real zero.
  ''' </summary>
  Public sample_locality_position_mtb As Integer = 0
  Public sample_locality_position_raster As Integer = 0
  Public sample_locality_position_wktepsg As Integer = 0
  Public sample_locality_position_wkt As String = ""
  Public sample_locality_position_type As String = ""
  Public sample_locality_position_epsg As Integer = 0
  ''' <summary>
  ''' The centre coordinates are Double and default to 0, so an unset position reads as latitude and
  ''' longitude zero.
  ''' </summary>
  Public sample_locality_position_posCenterLatitude As Double = 0
  Public sample_locality_position_posCenterLongitude As Double = 0
  Public sample_locality_blur As Integer = 0
  Public sample_locality_locationComment As String = ""
  Public sample_locality_locality As String = ""
  Public sample_survey_id As Integer = 0
  Public sample_survey_name As String = ""
  Public sample_survey_description As String = ""
  ''' <summary>
  ''' The recorder, determiner and validator IDs are Single, while the taxon and survey IDs are
  ''' Integer.
  ''' </summary>
  Public sample_recorder_id As Single = 0
  Public sample_recorder_firstName As String = ""
  Public sample_recorder_lastName As String = ""
  Public sample_recorder_guid As String = ""
  Public determiner_id As Single = 0
  Public determiner_firstName As String = ""
  Public determiner_lastName As String = ""
  Public determiner_guid As String = ""
  Public observers As String = ""

  Public comment As String = ""
  Public determinationComment As String = ""
  Public remark As String = ""
  Public externalKey As String = ""
  Public lifeStage As String = ""
  Public makropter As String = ""
  Public coveredArea As String = ""
  Public vitality As String = ""
  Public settlementStatusFukarek As String = ""
  Public bloomingSprouts As String = ""
  Public quantity As String = ""
  Public reproduction As String = ""
  Public sex As String = ""
  Public habitat As String = ""
  Public absence As String = ""

  Public validation_status As String = ""
  Public validation_validator_id As Single = 0
  Public validation_validator_firstName As String = ""
  Public validation_validator_lastName As String = ""
  Public validation_validator_guid As String = ""
  ''' <summary>
  ''' The validation time is also nullable, so an unvalidated record can leave it as Nothing.
  ''' </summary>
  Public validation_validationTime As DateTime? = Nothing
  Public validation_comment As String = ""

  ''' <summary>
  ''' Kept as strings like amount itself, so this class does no numeric parsing or range checking.
  ''' </summary>
  Public numericAmount As String = ""
  Public numericAmountAccuracy As String = ""

End Class
