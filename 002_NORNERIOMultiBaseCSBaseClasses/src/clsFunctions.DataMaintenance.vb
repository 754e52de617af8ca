Partial Public Class clsFunctions

    ''' <summary>A reporting period (3 is 2007-2012) is enabled when tblGeometrie of the open database has its Flag_FFHZeitraum_n field.</summary>
    Public Function IsFFHDataPeriodEnabled(ByVal Period As Integer, ByVal App As clsApplication) As Boolean
        If App Is Nothing OrElse App.Database Is Nothing OrElse App.Database.OLEDBConnection Is Nothing Then Return False
        Return App.Database.ExistField("tblGeometrie", "Flag_FFHZeitraum_" & Period)
    End Function

    ''' <summary>The years of all enabled reporting periods (3 to 7) as a list for SQL IN (...); "0" when none is enabled.</summary>
    Public Function GetFFHDataPeriodEnabledJahreInSQL(ByVal App As clsApplication) As String
        Dim Jahre As New List(Of String)
        For Period As Integer = 3 To 7
            If IsFFHDataPeriodEnabled(Period, App) Then Jahre.Add(GetFFHDataPeriodJahrInSQL(GetFFHDataPeriodStartJahrByPeriod(Period)))
        Next
        Return If(Jahre.Count = 0, "0", String.Join(",", Jahre))
    End Function

    ''' <summary>
    ''' Runs the statements of a SQL script file one by one. Statements end at a line holding only GO and, when
    ''' SplitOnSemicolon, at a ';' closing a line. Returns the number of statements run without error (-1 if the file
    ''' is missing); FailedNumber is the number of the last failing statement (0 when none failed). With FailOnError
    ''' the run stops at the first failing statement.
    ''' </summary>
    Public Function ImportSQLFile(ByVal App As clsApplication, ByVal FileName As String, ByVal SplitOnSemicolon As Boolean, ByVal CommandTimeOut As Integer,
                                  ByRef FailedNumber As Integer, ByRef FailedSQL As String, ByRef FailedError As String, ByVal FailOnError As Boolean) As Integer
        FailedNumber = 0 : FailedSQL = "" : FailedError = ""
        If Not IO.File.Exists(FileName) Then Return -1
        Dim Statements As New List(Of String), SB As New System.Text.StringBuilder
        For Each sLine As String In IO.File.ReadAllLines(FileName)
            If sLine.Trim.ToUpper = "GO" Then
                Statements.Add(SB.ToString) : SB.Clear() : Continue For
            End If
            If SplitOnSemicolon AndAlso sLine.TrimEnd.EndsWith(";") Then
                SB.AppendLine(sLine.TrimEnd.TrimEnd(";"c))
                Statements.Add(SB.ToString) : SB.Clear()
            Else
                SB.AppendLine(sLine)
            End If
        Next
        Statements.Add(SB.ToString)
        Dim nExecuted As Integer = 0, nNumber As Integer = 0
        For Each sSQL As String In Statements
            If sSQL.Trim = "" Then Continue For
            nNumber += 1
            Try
                If App.NetObjects.Access.Execute(App.Database.OLEDBConnection, sSQL, CommandTimeOut, App.Database.OLEDBTransaction, True) < 0 Then Throw New Exception("Keine Datenbankverbindung.")
                nExecuted += 1
            Catch ex As Exception
                FailedNumber = nNumber : FailedSQL = sSQL.Trim : FailedError = ex.Message
                If FailOnError Then Exit For
            End Try
        Next
        Return nExecuted
    End Function

End Class
