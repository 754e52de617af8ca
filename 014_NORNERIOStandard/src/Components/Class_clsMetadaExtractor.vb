' Decodes EXIF GPS coordinate values from raw bytes. clsEXIFGPSRational splits a 24-byte buffer
' into three consecutive 8-byte rationals for hours (degrees), minutes and seconds.
' clsEXIFRational reads each one as a 4-byte numerator followed by a 4-byte denominator. Text
' output shows each part as a double rounded to two decimals.
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif

Namespace Components
    Friend NotInheritable Class clsEXIFGPSRational
        Private _hours As clsEXIFRational
        Private _minutes As clsEXIFRational
        Private _seconds As clsEXIFRational

        Public Property Hours As clsEXIFRational
            Get
                Return _hours
            End Get
            Set(value As clsEXIFRational)
                _hours = value
            End Set
        End Property

        Public Property Minutes As clsEXIFRational
            Get
                Return _minutes
            End Get
            Set(value As clsEXIFRational)
                _minutes = value
            End Set
        End Property

        Public Property Seconds As clsEXIFRational
            Get
                Return _seconds
            End Get
            Set(value As clsEXIFRational)
                _seconds = value
            End Set
        End Property

        ''' <summary>
        ''' bytes must hold at least 24 bytes, or Array.Copy throws; any bytes after offset 24 are
        ''' ignored.
        ''' </summary>
        Public Sub New(bytes As Byte())
            Dim hoursBytes As Byte() = New Byte(7) {}
            Dim minutesBytes As Byte() = New Byte(7) {}
            Dim secondsBytes As Byte() = New Byte(7) {}
            Array.Copy(bytes, 0, hoursBytes, 0, 8)
            Array.Copy(bytes, 8, minutesBytes, 0, 8)
            Array.Copy(bytes, 16, secondsBytes, 0, 8)

            _hours = New clsEXIFRational(hoursBytes)
            _minutes = New clsEXIFRational(minutesBytes)
            _seconds = New clsEXIFRational(secondsBytes)
        End Sub

        Public Overrides Function ToString() As String
            ' Example: rationals 48/1, 30/1 and 1234/100 give the text 48° 30' 12.34".
            Return _hours.ToDouble & "° " & _minutes.ToDouble & "' " & _seconds.ToDouble & """"
        End Function

        Public Overloads Function ToString(separator As String) As String
            Return _hours.ToDouble & separator & _minutes.ToDouble & separator & _seconds.ToDouble
        End Function
    End Class

    Friend NotInheritable Class clsEXIFRational
        Private _num As Int32
        Private _denom As Int32

        Public Sub New(bytes As Byte())
            Dim numBytes As Byte() = New Byte(3) {}
            Dim denomBytes As Byte() = New Byte(3) {}
            Array.Copy(bytes, 0, numBytes, 0, 4)
            Array.Copy(bytes, 4, denomBytes, 0, 4)

            ' BitConverter reads the four bytes in the machine's byte order as signed 32-bit
            ' integers.
            _num = BitConverter.ToInt32(numBytes, 0)
            _denom = BitConverter.ToInt32(denomBytes, 0)
        End Sub
        Public Function ToDouble() As Double
            ' Example: 1/3 gives 0.33. A zero denominator does not throw because the division is
            ' done in Double; it gives Infinity, or NaN for 0/0.
            Return Math.Round(Convert.ToDouble(_num) / Convert.ToDouble(_denom), 2)
        End Function

        Public Overloads Function ToString(separator As String) As String
            ' Shows the raw fraction without dividing, for example 1234/100.
            Return _num.ToString() & separator & _denom.ToString()
        End Function

        Public Overrides Function ToString() As String
            Return ToString("/")
        End Function
    End Class

End Namespace
