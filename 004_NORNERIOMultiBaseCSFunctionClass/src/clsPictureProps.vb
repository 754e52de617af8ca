' Wraps one clsImageProps loaded from a file and exposes its IPTC fields, EXIF tags and XML tags
' as plain values. LoadImage must succeed first. Until then, and whenever the underlying object
' throws, the IPTC and EXIF accessors catch the exception and return "" or 0. An empty result
' therefore does not distinguish a missing tag from a missing image.
Imports NORNERIO.Standard.Components

Public Class clsPictureProps

    Private _ImageProps As clsImageProps

    ''' <summary>
    ''' Returns False without touching the current image when the file does not exist, so a
    ''' previously loaded image stays in use; a load that throws clears it instead.
    ''' </summary>
    Public Function LoadImage(FileName As String) As Boolean
        Try

            If IO.File.Exists(FileName) = False Then Return False

            _ImageProps = New clsImageProps(FileName)

            Return True

        Catch ex As Exception
            _ImageProps = Nothing
            Return False
        End Try
    End Function

#Region "IPIC"

    ''' <summary>
    ''' Each IPTC property below reads one field of the loaded image's IPTC tags and returns "" when
    ''' reading throws, including when no image is loaded.
    ''' </summary>
    Public ReadOnly Property IPCT_ApplicationName As String
        Get
            Try
                Return _ImageProps.IPTCTags.ApplicationName

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Joins all non-Nothing author entries with ", ": {"A", Nothing, "B"} gives "A, B", and a
    ''' missing list gives "".
    ''' </summary>
    Public ReadOnly Property IPCT_Autors As String
        Get
            Dim sRet As String = ""

            Try
                If _ImageProps.IPTCTags.Author Is Nothing = False Then
                    With _ImageProps.IPTCTags
                        For Each sAutor As String In .Author
                            If sAutor Is Nothing = False Then

                                If sRet = "" Then
                                    sRet = sAutor
                                Else
                                    sRet = sRet & ", " & sAutor.ToString
                                End If

                            End If
                        Next
                    End With
                End If

                Return sRet
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_CameraManufacturer As String
        Get
            Try
                Return _ImageProps.IPTCTags.CameraManufacturer

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_CameraModel As String
        Get
            Try
                Return _ImageProps.IPTCTags.CameraModel

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same joining rule as IPCT_Autors, applied to the keyword list.
    ''' </summary>
    Public ReadOnly Property IPCT_Keywords As String
        Get
            Dim sRet As String = ""
            Try

                If _ImageProps.IPTCTags.Keywords Is Nothing = False Then
                    With _ImageProps.IPTCTags
                        For Each sKeyword As String In .Keywords
                            If sKeyword Is Nothing = False Then
                                If sRet = "" Then
                                    sRet = sKeyword
                                Else
                                    sRet = sRet & ", " & sKeyword
                                End If

                            End If
                        Next
                    End With
                End If

                Return sRet

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_Comment As String
        Get
            Try
                Return _ImageProps.IPTCTags.Comment

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_Copyright As String
        Get
            Try
                Return _ImageProps.IPTCTags.Copyright

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_DateTaken As String
        Get
            Try
                Return _ImageProps.IPTCTags.DateTaken

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_Format As String
        Get
            Try
                Return _ImageProps.IPTCTags.Format

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_Location As String
        Get
            Try
                Return _ImageProps.IPTCTags.Location

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The only numeric IPTC field, so it falls back to 0 rather than "".
    ''' </summary>
    Public ReadOnly Property IPCT_Rating As Integer
        Get
            Try
                Return _ImageProps.IPTCTags.Rating

            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_Subject As String
        Get
            Try
                Return _ImageProps.IPTCTags.Subject

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_Title As String
        Get
            Try
                Return _ImageProps.IPTCTags.Title

            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Looks up the tag by key with TryGetValue and returns its Value, or "" when the tag is absent
    ''' or no image is loaded.
    ''' </summary>
    Public Function EXIFTagValue(Type As clsImageProps.EXIFKeys) As String
        Dim ExifTag As clsExifTag = Nothing
        Try
            If _ImageProps.EXIFTags.TryGetValue(Type, ExifTag) = True Then
                Return ExifTag.Value
            End If
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as EXIFTagValue, returning the tag's FieldName instead.
    ''' </summary>
    Public Function EXIFTagFieldName(Type As clsImageProps.EXIFKeys) As String
        Dim ExifTag As clsExifTag = Nothing
        Try
            If _ImageProps.EXIFTags.TryGetValue(Type, ExifTag) = True Then
                Return ExifTag.FieldName
            End If
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same lookup again, returning the tag's Description.
    ''' </summary>
    Public Function EXIFTagDescription(Type As clsImageProps.EXIFKeys) As String
        Dim ExifTag As clsExifTag = Nothing
        Try
            If _ImageProps.EXIFTags.TryGetValue(Type, ExifTag) = True Then
                Return ExifTag.Description
            End If
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Passes both the key and the name straight to clsImageProps, defaulting to 0 and "". Unlike
    ''' the other accessors it has no Try, so exceptions reach the caller, including the
    ''' NullReferenceException raised when no image is loaded.
    ''' </summary>
    Public Function XMLTagValue(Optional Type As clsImageProps.XMLKeys = 0, Optional TypeName As String = "") As String
        Return _ImageProps.XMLTagValue(Type, TypeName)
    End Function


End Class
