' Wraps a clsImageProps object loaded from a file and exposes its IPTC, EXIF and XMP metadata as
' plain strings and numbers for display. LoadImage must run first, because every accessor reads
' the shared _ImageProps field that it sets. The IPTC and EXIF accessors catch any exception,
' including the one raised while no image is loaded, and return an empty string or zero instead.
' IPTC tags that hold lists are joined into one comma-separated string, and XMP lookups are passed
' straight through without that protection.
Namespace Components
''' <summary>
''' Kapselt die Funktionalität von clsImageProps und ermöglicht den schnellen Zugriff auf die
''' gebräuchlichsten Eigenschften von Bildern. Sollte z.B. für die Anzeige der Icon-Eigenschaften
''' im Viewer verwendet werden. Somit ist ein direkter Zugriff auf clsImageProps optional.
''' </summary>
Public Class clsPictureProps
    ''' <summary>
    ''' Stays Nothing until LoadImage succeeds, and is set back to Nothing when constructing
    ''' clsImageProps throws.
    ''' </summary>
    Private _ImageProps As NORNERIO.Standard.clsImageProps

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A file that does not exist returns False but leaves the earlier metadata in place, so the
    ''' previous image stays readable; only a failure inside the clsImageProps constructor clears
    ''' it.
    ''' </summary>
    Public Function LoadImage(ByVal FileName As String) As Boolean
        Try
            If Not System.IO.File.Exists(FileName) Then Return False
            _ImageProps = New clsImageProps(FileName)
            Return True
        Catch ex As Exception
            _ImageProps = Nothing
            Return False
        End Try
    End Function

#Region "IPTC Tag Accessor funktionen"

    ''' <summary>
    ''' The Try block turns a missing image into ""; a tag that the reader itself returns as Nothing
    ''' is passed on as Nothing.
    ''' </summary>
    Public ReadOnly Property IPCT_ApplicationName() As String
        Get
            Try
                Return _ImageProps.IPTCTags.ApplicationName
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Joins the author entries with ", " and skips Nothing entries, so {"A", Nothing, "B"} gives
    ''' "A, B" and a missing list gives "".
    ''' </summary>
    Public ReadOnly Property IPCT_Autors() As String
        Get
            Dim str1 As String = ""
            Try
                If _ImageProps.IPTCTags.Author IsNot Nothing Then
                    For Each entry As String In _ImageProps.IPTCTags.Author
                        If entry IsNot Nothing Then
                            ' An empty entry seen while str1 is still "" adds no separator, so
                            ' {"", "B"} gives "B", while {"A", "", "B"} gives "A, , B".
                            If str1 = "" Then
                                str1 = entry
                            Else
                                str1 = str1 & ", " & entry.ToString
                            End If
                        End If
                    Next
                End If
                Return str1
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property IPCT_CameraManufacturer() As String
        Get
            Try
                Return _ImageProps.IPTCTags.CameraManufacturer
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property IPCT_CameraModel() As String
        Get
            Try
                Return _ImageProps.IPTCTags.CameraModel
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Uses the same joining rule as the author list, applied to the keyword entries.
    ''' </summary>
    Public ReadOnly Property IPCT_Keywords() As String
        Get
            Dim str1 As String = ""
            Try
                If _ImageProps.IPTCTags.Keywords IsNot Nothing Then
                    For Each entry As String In _ImageProps.IPTCTags.Keywords
                        If entry IsNot Nothing Then
                            If str1 = "" Then
                                str1 = entry
                            Else
                                str1 = str1 & ", " & entry
                            End If
                        End If
                    Next
                End If
                Return str1
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property IPCT_Comment() As String
        Get
            Try
                Return _ImageProps.IPTCTags.Comment
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property IPCT_Copyright() As String
        Get
            Try
                Return _ImageProps.IPTCTags.Copyright
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property IPCT_DateTaken() As String
        Get
            Try
                Return _ImageProps.IPTCTags.DateTaken
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property IPCT_Format() As String
        Get
            Try
                Return _ImageProps.IPTCTags.Format
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property IPCT_Location() As String
        Get
            Try
                Return _ImageProps.IPTCTags.Location
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 both when no image is loaded and when reading fails, so a stored rating of 0 looks
    ''' the same as an error.
    ''' </summary>
    Public ReadOnly Property IPCT_Rating() As Integer
        Get
            Try
                Return _ImageProps.IPTCTags.Rating
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property
    Public ReadOnly Property IPCT_Subject() As String
        Get
            Try
                Return _ImageProps.IPTCTags.Subject
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property IPCT_Title() As String
        Get
            Try
                Return _ImageProps.IPTCTags.Title
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

#End Region

#Region "EXIF Funktionen"
    ''' <summary>
    ''' Looks the key up in the EXIF dictionary with TryGetValue; an absent key and a missing image
    ''' both return "".
    ''' </summary>
    Public Function EXIFTagValue(ByVal Type As clsImageProps.EXIFKeys) As String
        Dim curTag As clsExifTag = Nothing
        Try
            If _ImageProps.EXIFTags.TryGetValue(Type, curTag) Then
                Return curTag.Value
            Else
                Return ""
            End If
        Catch ex As Exception

            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Uses the same dictionary lookup as EXIFTagValue but returns the tag's field name.
    ''' </summary>
    Public Function EXIFTagFieldName(ByVal Type As clsImageProps.EXIFKeys) As String
        Dim curTag As clsExifTag = Nothing
        Try
            If _ImageProps.EXIFTags.TryGetValue(Type, curTag) Then
                Return curTag.FieldName
            Else
                Return ""
            End If
        Catch ex As Exception

            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Uses the same dictionary lookup but returns the tag's description text.
    ''' </summary>
    Public Function EXIFTagDescription(ByVal Type As clsImageProps.EXIFKeys) As String
        Dim curTag As clsExifTag = Nothing
        Try
            If _ImageProps.EXIFTags.TryGetValue(Type, curTag) Then
                Return curTag.Description
            Else
                Return ""
            End If
        Catch ex As Exception

            Return ""
        End Try
    End Function

#End Region

#Region "XMP Funktionen"
    ''' <summary>
    ''' Forwards both optional arguments unchanged and has no Try block, so calling it before a
    ''' successful LoadImage raises a NullReferenceException.
    ''' </summary>
    Public Function XMLTagValue(Optional ByVal Type As clsImageProps.XMLKeys = clsImageProps.XMLKeys.Unknown, Optional ByVal TypeName As String = "") As String
        Return _ImageProps.XMLTagValue(Type, TypeName)
    End Function
#End Region

End Class
End Namespace
