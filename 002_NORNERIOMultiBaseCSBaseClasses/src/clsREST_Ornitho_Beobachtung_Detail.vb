''' <summary>
''' Holds one detail entry of an observation: count, sex, age, distance and section. Sex is stored
''' as F, M, FT, MT or U, and sex_MBCS translates it to and from W, M, WF, MF or U. The constructor
''' sets the strings to empty so that Trim does not fail on Nothing.
''' </summary>
Public Class clsREST_Ornitho_Beobachtung_Detail

    Public Sub New()
        count = 0
        sex = ""
        age = ""
        distance = ""
        section = ""
    End Sub

    Property count As Integer
    Property sex As String
    Public Property sex_MBCS As String
        Get
            ' Unknown codes come back trimmed and uppercased, so "ft " gives "WF".
            Select Case sex.Trim.ToUpper


                Case "F"
                    Return "W"


                Case "M"
                    Return "M"


                Case "FT"
                    Return "WF"

                Case "MT"
                    Return "MF"

                Case "U"
                    Return "U"

                Case Else
                    Return sex.Trim.ToUpper

            End Select
        End Get


        Set(value As String)
            ' Both code sets are accepted: "w" or "F" stores "F", and "mf" stores "MT". Assigning
            ' Nothing throws at Trim.
            Dim Txt As String = value.Trim.ToUpper
            Select Case Txt

                Case "W", "F"
                    sex = "F"

                Case "M"
                    sex = "M"

                Case "WF", "FT"
                    sex = "FT"

                Case "MT", "MF"
                    sex = "MT"

                Case "U"
                    sex = "U"

                Case Else
                    sex = value.Trim.ToUpper

            End Select
        End Set
    End Property
    Public Property age As String
    Property distance As String
    Property section As String

End Class
