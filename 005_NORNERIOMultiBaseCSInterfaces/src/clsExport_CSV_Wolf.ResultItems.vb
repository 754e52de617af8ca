' Formats single values for a CSV export and builds the export file path. Each value helper first
' finds a raw string, either passed in or picked from DataRows whose ID column matches. It then
' cuts that string to MaxLength and swaps in DefaultValue if the result is blank. Finally it wraps
' the string in the configured delimiter, Properties.Textbegrenzung. The two row helpers build
' their value in a StringBuilder before these shared steps.
Imports System.Data.SqlClient
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles.Resources
Imports System.Linq
Imports System.Data.SqlServerCe

Partial Public Class clsExport_CSV_Wolf

#Region "Regions"

    Private Function GetResultItem(Value As String, Optional MaxLength As Integer = 0, Optional ByVal DefaultValue As String = "",
                                   Optional ByVal AddTextbegrenzung As Boolean = True) As Object

        Dim myResultValue As String = Value

        If MaxLength > 0 Then
            If myResultValue.Length > MaxLength Then
                myResultValue = myResultValue.Substring(0, MaxLength)
            End If
        End If

        ' The cut happens before this check, so DefaultValue is never shortened to MaxLength. A
        ' value of only spaces counts as blank here.
        If myResultValue.Trim = "" AndAlso DefaultValue.Trim <> "" Then
            myResultValue = DefaultValue
        End If

        If AddTextbegrenzung = True Then
            ' Doubling of embedded delimiters happens only when the trimmed delimiter is a single
            ' quote. For example, O'Neil becomes 'O''Neil'.
            If Properties.Textbegrenzung.Trim = "'" Then
                myResultValue = myResultValue.Replace(Properties.Textbegrenzung, "" & Properties.Textbegrenzung & Properties.Textbegrenzung)
            End If
            ' Quoting comes after truncation, so the returned string can be longer than MaxLength.
            ' For example, abcd with MaxLength 3 becomes 'abc', five characters.
            myResultValue = Properties.Textbegrenzung & myResultValue & Properties.Textbegrenzung
        End If

        Return myResultValue

    End Function

    Private Function GetResultRowDetailItem(oRows_Details() As DataRow, ID_UF As Integer, Optional MaxLength As Integer = 0, Optional ByVal DefaultValue As String = "",
                                            Optional ByVal AddTextbegrenzung As Boolean = True) As String


        Dim sb As New StringBuilder
        Dim myResultValue As String = ""

        Dim an_DataReader As Data.DataRow

        ' Every matching row clears the buffer, so the last matching row wins. Within a row, a
        ' non-blank ItemValue is used ahead of Wert. If no row matches, the value is empty and the
        ' default applies.
        For Each an_DataReader In oRows_Details
            If NZ(an_DataReader("ID_UF"), 0) <> ID_UF Then
                Continue For
            End If
            If NZ(an_DataReader("ItemValue"), "").ToString.Trim <> "" Then
                sb.Clear()
                sb.Append(NZ(an_DataReader("ItemValue"), "").ToString.Trim)
            Else
                sb.Clear()
                sb.Append(NZ(an_DataReader("Wert"), "").ToString.Trim)
            End If
        Next

        myResultValue = sb.ToString()

        If MaxLength > 0 Then
            If myResultValue.Length > MaxLength Then
                myResultValue = myResultValue.Substring(0, MaxLength)
            End If
        End If

        If myResultValue.Trim = "" AndAlso DefaultValue.Trim <> "" Then
            myResultValue = DefaultValue
        End If

        If AddTextbegrenzung = True Then
            If Properties.Textbegrenzung.Trim = "'" Then
                myResultValue = myResultValue.Replace(Properties.Textbegrenzung, "" & Properties.Textbegrenzung & Properties.Textbegrenzung)
            End If
            myResultValue = Properties.Textbegrenzung & myResultValue & Properties.Textbegrenzung
        End If

        Return myResultValue

    End Function

    Private Function GetResultRowMonitoringItem(oRows_Monitoring() As DataRow, ID_Parameter As Integer, Optional MaxLength As Integer = 0, Optional ByVal DefaultValue As String = "",
                                            Optional ByVal AddTextbegrenzung As Boolean = True) As String


        Dim sb As New StringBuilder
        Dim myResultValue As String = ""

        Dim an_DataReader As DataRow

        For Each an_DataReader In oRows_Monitoring

            If NZ(an_DataReader("ID_Parameter"), 0) <> ID_Parameter Then
                Continue For
            End If

            ' Datentyp 1 and 6 append Referenz, separated by commas, so rows A then B give "A, B".
            ' All other handled types clear the buffer, so the last such row wins, and a later one
            ' also discards a list built so far. Unlisted type numbers leave the buffer as it is.
            Select Case NZ(an_DataReader("ID_Datentyp"), 0)

                Case 1, 6
                    If sb.Length > 0 Then
                        sb.Append(", ")
                    End If
                    sb.Append(NZ(an_DataReader("Referenz"), "").ToString.Trim)

                Case 2, 7
                    sb.Clear()
                    sb.Append(NZ(an_DataReader("Referenz"), "").ToString.Trim)

                Case 3
                    sb.Clear()
                    sb.Append(NZ(an_DataReader("Wert"), "").ToString.Trim)

                Case 4
                    sb.Clear()
                    sb.Append(NZ(an_DataReader("Wert_Long"), "").ToString.Trim)

                Case 5, 8 ' Boolean
                    sb.Clear()
                    ' Only an ID_Referenz of "1" gives Ja. Any other value, including a null read
                    ' as "0", gives Nein.
                    If NZ(an_DataReader("ID_Referenz"), "0").ToString.Trim = "1" Then
                        sb.Append("Ja")
                    Else
                        sb.Append("Nein")
                    End If

            End Select

        Next

        myResultValue = sb.ToString()

        If MaxLength > 0 Then
            If myResultValue.Length > MaxLength Then
                myResultValue = myResultValue.Substring(0, MaxLength)
            End If
        End If

        If myResultValue.Trim = "" AndAlso DefaultValue.Trim <> "" Then
            myResultValue = DefaultValue
        End If

        If AddTextbegrenzung = True Then
            If Properties.Textbegrenzung.Trim = "'" Then
                myResultValue = myResultValue.Replace(Properties.Textbegrenzung, "" & Properties.Textbegrenzung & Properties.Textbegrenzung)
            End If
            myResultValue = Properties.Textbegrenzung & myResultValue & Properties.Textbegrenzung
        End If

        Return myResultValue

    End Function

    Private Function GetFilePath(FileName As String) As String

        Dim myFilePath As String = ""

        myFilePath = Properties.ExportFolder.Trim()
        ' A folder ending in ":" gets no backslash, so "C:" plus "a.csv" gives "C:a.csv". Any
        ' other folder gets one backslash unless it already ends with one, so "D:\Export" gives
        ' "D:\Export\a.csv".
        If Not myFilePath.EndsWith(":") Then
            If Not myFilePath.EndsWith("\") Then
                myFilePath &= "\"
            End If
        End If

        Return myFilePath & FileName

    End Function

#End Region

End Class
