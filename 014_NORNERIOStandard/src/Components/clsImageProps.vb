' Reads an image file's metadata once, in the constructor, through MetadataExtractor and keeps the
' list of metadata directories for later lookups. GetProperty_EXIF, GetProperty_IPTC and
' GetProperty_GPS each take a numeric tag ID from the matching nested enum. Each picks a directory
' of the matching kind from that shared list and returns the library's text description of the
' tag. All three return an empty string when the file was missing, the read failed, or no
' directory of that kind exists. Only the EXIF DateTime tag is reformatted afterwards.
Option Strict On
Option Explicit On
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif
Imports MetadataExtractor.Formats.Iptc

Namespace Components
Public Class clsImageProps
	''' <summary>
	''' Shared by all three getters. It stays Nothing when the path does not exist or reading
	''' throws, and each getter checks for that, and for an empty list, before searching.
	''' </summary>
	Private _Directories As IReadOnlyList(Of MetadataExtractor.Directory) = Nothing

	''' <summary>
	''' A missing file returns early, and any exception from the reader, such as an unrecognised
	''' file format, is swallowed. A failed read therefore looks to callers exactly like an image
	''' without metadata.
	''' </summary>
	Sub New(ImagePath As String)
		If System.IO.File.Exists(ImagePath) = False Then
			Exit Sub
		End If
		Try
			_Directories = ImageMetadataReader.ReadMetadata(ImagePath)
		Catch ex As Exception
			_Directories = Nothing
		End Try
	End Sub

	Function GetProperty_EXIF(ItemID As eEXIF) As String
		Dim ResultString As String = ""
		If _Directories Is Nothing Then
			Return ""
		ElseIf _Directories.Count = 0 Then
			Return ""
		End If
		' MetadataExtractor spreads EXIF tags over several directories derived from
		' ExifDirectoryBase, so the first non-GPS one that holds the tag is used.
		Dim directory = _Directories.OfType(Of ExifDirectoryBase)().FirstOrDefault(Function(d) Not TypeOf d Is GpsDirectory AndAlso d.ContainsTag(ItemID))
		If directory Is Nothing Then
			Return ""
		End If

		ResultString = clsGlobalFunctions.NZ(directory?.GetDescription(ItemID), "").ToString
		Select Case ItemID
			Case eEXIF.TagDateTime
				' Only the DateTime tag is rewritten. When the description is at least ten
				' characters long and the trimmed text has colons at positions 4 and 7, those two
				' colons become hyphens, so "YYYY:MM:DD hh:mm:ss" turns into "YYYY-MM-DD
				' hh:mm:ss". Substring(8) keeps the time part and its colons unchanged, and any
				' other shape is returned as read.
				If ResultString.Length > 9 Then
					If ResultString.Trim.Substring(4, 1) = ":" AndAlso ResultString.Trim.Substring(7, 1) = ":" Then
						ResultString = ResultString.Trim.Substring(0, 4) & "-" & ResultString.Trim.Substring(5, 2) & "-" & ResultString.Trim.Substring(8)
					End If
				End If
		End Select
		Return ResultString

	End Function

	Function GetProperty_IPTC(ItemID As eIPTC) As String
		Dim ResultString As String = ""
		If _Directories Is Nothing Then
			Return ""
		ElseIf _Directories.Count = 0 Then
			Return ""
		End If
		' Only the first IPTC directory is consulted, so tags held in any further IPTC directory
		' of the same file cannot be reached through this method.
		Dim directory = _Directories.OfType(Of IptcDirectory)().FirstOrDefault
		If directory Is Nothing Then
			Return ""
		End If

		ResultString = clsGlobalFunctions.NZ(directory?.GetDescription(ItemID), "").ToString
		Return ResultString

	End Function

	Function GetProperty_GPS(ItemID As eGPS) As String
		Dim ResultString As String = ""
		If _Directories Is Nothing Then
			Return ""
		ElseIf _Directories.Count = 0 Then
			Return ""
		End If
		' GPS tags live in their own directory, which GetProperty_EXIF filters out, so GPS values
		' can only be read here. Only the first GPS directory is used.
		Dim directory = _Directories.OfType(Of GpsDirectory)().FirstOrDefault
		If directory Is Nothing Then
			Return ""
		End If

		ResultString = clsGlobalFunctions.NZ(directory?.GetDescription(ItemID), "").ToString
		Return ResultString

	End Function

#Region "EXIF"
	''' <summary>
	''' Values are the numeric EXIF and TIFF tag IDs, handed directly to ContainsTag and
	''' GetDescription; the braced numbers are their decimal forms, for example &amp;H9286 is 37510.
	''' Some members are written in decimal instead, such as TagDateTime = 306, which equals
	''' &amp;H132. GetProperty_EXIF searches every non-GPS EXIF directory, so this one enum reaches
	''' tags from the main image, sub-IFD and interoperability directories alike.
	''' </summary>
	Public Enum eEXIF
		TagInteropIndex = &H1
		TagImageNumber = &H9211                          ' {37393}
		TagSecurityClassification = &H9212               ' {37394}
		TagImageHistory = &H9213                         ' {37395}
		TagSubjectLocationTiffEp = &H9214                ' {37396}
		TagExposureIndexTiffEp = &H9215                  ' {37397}
		TagStandardIdTiffEp = &H9216                     ' {37398}
		TagMakernote = &H927C                            ' {37500}
		TagFocalPlaneYResolutionTiffEp = &H920F          ' {37391}
		TagUserComment = &H9286                          ' {37510}
		TagSubsecondTimeOriginal = &H9291                ' {37521}
		TagSubsecondTimeDigitized = &H9292               ' {37522}
		TagWinTitle = &H9C9B                             ' {40091}
		TagWinComment = &H9C9C                           ' {40092}
		TagWinAuthor = &H9C9D                            ' {40093}
		TagWinKeywords = &H9C9E                          ' {40094}
		TagWinSubject = &H9C9F                           ' {40095}
		TagSubsecondTime = &H9290                        ' {37520}
		TagFlashpixVersion = &HA000                      ' {40960}
		TagFocalPlaneXResolutionTiffEp = &H920E          ' {37390}
		TagSpatialFreqResponseTiffEp = &H920C            ' {37388}
		TagTimeZone = &H9010
		TagTimeZoneOriginal = &H9011
		TagTimeZoneDigitized = &H9012
		TagComponentsConfiguration = &H9101              ' {37121}
		TagCompressedAverageBitsPerPixel = &H9102        ' {37122}
		TagShutterSpeed = &H9201                         ' {37377}
		TagAperture = &H9202                             ' {37378}
		TagNoise = &H920D                                ' {37389}
		TagBrightnessValue = &H9203                      ' {37379}
		TagMaxAperture = &H9205                          ' {37381}
		TagSubjectDistance = &H9206                      ' {37382}
		TagMeteringMode = &H9207                         ' {37383}
		TagWhiteBalance = &H9208                         ' {37384}
		TagFlash = &H9209                                ' {37385}
		TagFocalLength = &H920A                          ' {37386}
		TagFlashEnergyTiffEp = &H920B                    ' {37387}
		TagExposureBias = &H9204                         ' {37380}
		TagColorSpace = &HA001                           ' {40961}
		TagExifImageWidth = &HA002                       ' {40962}
		TagExifImageHeight = &HA003                      ' {40963}
		TagSharpness = &HA40A                            ' {41994}
		TagDeviceSettingDescription = &HA40B             ' {41995}
		TagSubjectDistanceRange = &HA40C                 ' {41996}
		TagImageUniqueId = &HA420                        ' {42016}
		TagCameraOwnerName = &HA430                      ' {42032}
		TagBodySerialNumber = &HA431                     ' {42033}
		TagLensSpecification = &HA432                    ' {42034}
		TagSaturation = &HA409                           ' {41993}
		TagLensMake = &HA433                             ' {42035}
		TagLensSerialNumber = &HA435                     ' {42037}
		TagGamma = &HA500                                ' {42240}
		TagPrintImageMatchingInfo = &HC4A5               ' {50341}
		TagPanasonicTitle = &HC6D2                       ' {50898}
		TagPanasonicTitle2 = &HC6D3                      ' {50899}
		TagPadding = &HEA1C                              ' {59932}
		TagLens = &HFDEA                                 ' {65002}
		TagLensModel = &HA434
		TagContrast = &HA408
		TagGainControl = &HA407
		TagSceneCaptureType = &HA406
		TagRelatedSoundFile = &HA004
		TagFlashEnergy = &HA20B
		TagSpatialFreqResponse = &HA20C
		TagFocalPlaneXResolution = &HA20E
		TagFocalPlaneYResolution = &HA20F
		TagFocalPlaneResolutionUnit = &HA210
		TagSubjectLocation = &HA214
		TagExposureIndex = &HA215
		TagSensingMethod = &HA217
		TagFileSource = &HA300
		TagSceneType = &HA301
		TagCfaPattern = &HA302
		TagCustomRendered = &HA401
		TagExposureMode = &HA402
		TagWhiteBalanceMode = &HA403
		TagDigitalZoomRatio = &HA404
		Tag35MMFilmEquivFocalLength = &HA405

		TagDateTimeDigitized = &H9004                        '' {36868}
		TagDateTimeOriginal = &H9003                         '' {36867}
		TagExifVersion = &H9000
		TagSubIfdOffset = 330
		TagYResolution = &H11B
		TagPlanarConfiguration = &H11C
		TagPageName = &H11D
		TagResolutionUnit = &H128
		TagPageNumber = &H129
		TagTransferFunction = &H12D
		TagSoftware = &H131
		TagXResolution = &H11A
		''' <summary>
		''' This is the only member that triggers the colon-to-hyphen rewrite in GetProperty_EXIF.
		''' TagDateTimeOriginal and TagDateTimeDigitized are returned in whatever form the library
		''' describes them.
		''' </summary>
		TagDateTime = 306
		TagHostComputer = &H13C
		TagPredictor = &H13D
		TagWhitePoint = &H13E
		TagPrimaryChromaticities = &H13F
		TagTileWidth = &H142
		TagTileLength = &H143
		TagTileOffsets = &H144
		TagArtist = &H13B
		TagTileByteCounts = &H145
		TagMaxSampleValue = &H119
		TagStripByteCounts = &H117
		TagSubfileType = 255
		TagImageWidth = &H100
		TagImageHeight = &H101
		TagBitsPerSample = &H102
		TagCompression = &H103
		TagPhotometricInterpretation = &H106
		TagThresholding = &H107
		TagMinSampleValue = &H118
		TagFillOrder = &H10A
		TagImageDescription = &H10E
		TagMake = &H10F
		TagModel = &H110
		TagStripOffsets = &H111
		TagOrientation = &H112
		TagSamplesPerPixel = &H115
		TagRowsPerStrip = &H116
		TagDocumentName = 269

		TagSelfTimerMode = &H882B                 '34859
		TagTransferRange = &H156
		TagJpegTables = &H15B
		TagExposureTime = &H829A
		TagFNumber = &H829D
		TagIptcNaa = &H83BB
		TagPhotoshopSettings = &H8649
		TagInterColorProfile = &H8773
		TagExposureProgram = &H8822
		TagSpectralSensitivity = &H8824
		TagCopyright = &H8298
		TagIsoEquivalent = &H8827
		TagInterlace = &H8829
		TagTimeZoneOffsetTiffEp = &H882A
		TagSelfTimerModeTiffEp = &H882B
		TagSensitivityType = &H8830
		TagStandardOutputSensitivity = &H8831
		TagRecommendedExposureIndex = &H8832

		''' <summary>
		''' This shares &amp;H882A with TagTimeZoneOffsetTiffEp, just as TagSelfTimerMode and
		''' TagSelfTimerModeTiffEp share &amp;H882B. Either name asks for the same tag, but
		''' converting such a value back to a name may give either member.
		''' </summary>
		TagTimeZoneOffset = &H882A

		TagOptoElectricConversionFunction = &H8828
		TagBatteryLevel = &H828F
		TagCfaPattern2 = &H828E
		TagCfaRepeatPatternDim = &H828D

		TagJpegProc = &H200
		TagJpegRestartInterval = &H203
		TagJpegLosslessPredictors = &H205
		TagJpegPointTransforms = &H206
		TagJpegQTables = &H207
		TagJpegDcTables = &H208
		TagJpegAcTables = &H209
		TagYCbCrCoefficients = &H211
		TagYCbCrSubsampling = &H212
		TagYCbCrPositioning = &H213
		TagReferenceBlackWhite = &H214

		TagStripRowCounts = &H22F


		TagApplicationNotes = &H2BC

		TagRelatedImageFileFormat = &H1000
		TagRelatedImageWidth = &H1001
		TagRelatedImageHeight = &H1002

		TagRating = &H4746

		TagNewSubfileType = &HFE
		TagInteropVersion = 2
	End Enum
#End Region

#Region "GPS"
	''' <summary>
	''' GPS tag IDs restart at zero and overlap EXIF IDs; for instance TagLatitudeRef and
	''' eEXIF.TagInteropIndex are both 1. That is why these IDs are only looked up in the GPS
	''' directory.
	''' </summary>
	Public Enum eGPS
		TagVersionId = &H0
		TagHPositioningError = &H1F
		TagDifferential = &H1E
		TagDateStamp = &H1D
		TagAreaInformation = &H1C
		TagProcessingMethod = &H1B
		TagDestDistance = &H1A
		TagDestDistanceRef = &H19
		TagDestBearing = &H18
		TagDestBearingRef = &H17
		TagDestLongitude = &H16
		TagDestLongitudeRef = &H15
		TagDestLatitude = &H14
		TagDestLatitudeRef = &H13
		TagImgDirection = &H11
		TagImgDirectionRef = &H10
		TagMapDatum = &H12
		TagTrackRef = &HE
		TagLatitudeRef = &H1
		TagLatitude = &H2
		TagLongitudeRef = &H3
		TagLongitude = &H4
		TagAltitudeRef = &H5
		TagTrack = &HF
		TagTimeStamp = &H7
		TagAltitude = &H6
		TagStatus = &H9
		TagMeasureMode = &HA
		TagDop = &HB
		TagSpeedRef = &HC
		TagSpeed = &HD
		TagSatellites = &H8
	End Enum
#End Region

#Region "IPTC"
	''' <summary>
	''' Each ID packs the IPTC record number in the high byte and the dataset number in the low
	''' byte. For example, &amp;H278 is record 2, dataset 120, and TagCopyrightNotice = 628 is
	''' &amp;H274, record 2, dataset 116, while &amp;H100 is record 1, dataset 0.
	''' </summary>
	Public Enum eIPTC
		TagEnvelopeRecordVersion = &H100
		TagContact = &H276
		TagCopyrightNotice = 628
		TagSource = &H273
		TagCredit = &H26E
		TagHeadline = &H269
		TagOriginalTransmissionReference = &H267
		TagCountryOrPrimaryLocationName = &H265
		TagCountryOrPrimaryLocationCode = &H264
		TagProvinceOrState = &H25F
		TagSubLocation = &H25C
		TagCity = &H25A
		TagByLineTitle = &H255
		TagByLine = &H250
		TagObjectCycle = &H24B
		TagOriginatingProgram = &H241
		TagCaption = &H278
		TagLocalCaption = &H279
		TagCaptionWriter = &H27A
		TagRasterizedCaption = &H27D
		TagObjectPreviewData = &H2CA
		TagObjectPreviewFileFormatVersion = &H2C9
		TagObjectPreviewFileFormat = &H2C8
		TagOwnerId = &H2BC
		TagUniqueDocumentId = &H2BB
		TagShortDocumentId = &H2BA
		TagMasterDocumentId = &H2B9
		TagDigitalTimeCreated = &H23F
		TagJobId = &H2B8
		TagAudioDuration = &H299
		TagAudioSamplingResolution = &H298
		TagAudioSamplingRate = &H297
		TagAudioType = &H296
		TagLanguageIdentifier = &H287
		TagImageOrientation = &H283
		TagImageType = &H282
		TagAudioOutcue = &H29A
		TagDigitalDateCreated = &H23E
		TagProgramVersion = &H246
		TagDateCreated = &H237
		TagObjectAttributeReference = &H204
		TagTimeCreated = &H23C
		TagApplicationRecordVersion = &H200
		TagArmVersion = &H17A
		TagArmIdentifier = &H178
		TagUniqueObjectName = &H164
		TagCodedCharacterSet = &H15A
		TagObjectName = &H205
		TagTimeSent = &H150
		TagEnvelopePriority = &H13C
		TagProductId = &H132
		TagEnvelopeNumber = &H128
		TagServiceId = &H11E
		TagFileVersion = &H116
		TagFileFormat = &H114
		TagDestination = &H105
		TagDateSent = &H146
		TagEditStatus = &H207
		TagObjectTypeReference = &H203
		TagUrgency = &H20A
		TagReferenceNumber = &H232
		TagReferenceDate = &H22F
		TagReferenceService = &H22D
		TagEditorialUpdate = &H208
		TagSpecialInstructions = &H228
		TagExpirationTime = &H226
		TagExpirationDate = &H225
		TagReleaseTime = &H223
		TagActionAdvised = &H22A
		TagContentLocationName = &H21B
		TagContentLocationCode = &H21A
		TagKeywords = &H219
		TagFixtureId = &H216
		TagSupplementalCategories = &H214
		TagReleaseDate = &H21E
		TagCategory = &H20F
		TagSubjectReference = &H20C
	End Enum
#End Region

End Class
End Namespace
