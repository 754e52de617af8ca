''' <summary>
''' Runs one benchmark test for each value of clsBenchmarkTest.eBenchmarkTest against the
''' application's OLE DB connection and shows a progress window while they run. It then reports each
''' test's reference time, measured average and ratio in a read-only text dialog. DoBenchmarkTest
''' must run before ShowResult or the lookup properties, because it fills the test list that they
''' read.
''' </summary>
Public Class clsBenchmark
    Private _App As BaseClasses.clsApplication
    Private _Tests As New List(Of clsBenchmarkTest)
    Private _Progress As Standard.frmProgressStyle

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the value for the first test in the list whose kind matches. If no test matches, for
    ''' example before DoBenchmarkTest has run, the result is Nothing, which for a Long is 0.
    ''' </summary>
    Default Public ReadOnly Property Time_AVG(ByVal BenchmarkTest As clsBenchmarkTest.eBenchmarkTest) As Long
        Get
            For Each Test In _Tests
                If Test.BenchmarkTest = BenchmarkTest Then
                    Return Test.Time_AVG
                End If
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Uses the same first-match lookup as Time_AVG. When no test matches, it returns 0.
    ''' </summary>
    Public ReadOnly Property Time_Reference_Percent(ByVal BenchmarkTest As clsBenchmarkTest.eBenchmarkTest) As Long
        Get
            For Each Test In _Tests
                If Test.BenchmarkTest = BenchmarkTest Then
                    Return Test.Time_Reference_Percent
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        _App = Application
    End Sub

    Public Function DoBenchmarkTest() As Boolean
        Try
            Dim Erg As Boolean = True

            ' Both checks return False without clearing the previous results, so earlier results
            ' stay readable after a refused run.
            If _App Is Nothing Then Return False
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            _Tests.Clear()

            ' Builds one test object per enum member, in the order GetValues returns, which is the
            ' sort order of the underlying values. Adding an enum member therefore adds a test.
            Dim ValArray As Integer() = [Enum].GetValues(GetType(clsBenchmarkTest.eBenchmarkTest))
            Dim BT As clsBenchmarkTest
            For Each Val As Integer In ValArray
                BT = New clsBenchmarkTest(_App, Val)
                _Tests.Add(BT)
            Next

            _Progress = New Standard.frmProgressStyle(False, _App.Version.AppTitle)
            With _Progress
                .MinValue = 0
                .MaxValue = 5
                .Value = 0
                .InfoText = "Leistungstests werden vorbereitet... Bitte warten..."
                .hWndOwner = _App.System.hwnd
                .Show()
            End With

            For Each Test As clsBenchmarkTest In _Tests
                ' The non-short-circuiting And makes every test run even after one fails. Erg ends
                ' True only if all of them return True.
                Erg = Erg And Test.DoBenchmarkTest(_Progress)
            Next

            _Progress.CloseProgress()
            _Progress = Nothing

            Return Erg
        Catch ex As Exception
            ' On an exception the progress window is closed so it does not stay open. _Tests may
            ' then hold tests that never ran.
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            Return False
        End Try
    End Function

    Public Sub ShowResult()
        Try
            Dim ErgText As New Text.StringBuilder

            ' Lists the tests in the same order DoBenchmarkTest ran them. With an empty list, the
            ' dialog opens with no text.
            For Each Test As clsBenchmarkTest In _Tests
                ErgText.Append(Test.Caption & vbNewLine)
                ErgText.Append("Referenz-Zeit: " & Test.Time_Reference & vbNewLine)
                ErgText.Append("Test-Zeit: " & Test.Time_AVG & vbNewLine)
                ErgText.Append("Test-Zeit-Verhältnis: " & Test.Time_Reference_Percent & " %" & vbNewLine)
                ErgText.Append("--------------------" & vbNewLine & vbNewLine)
            Next

            Dim frm As New Standard.frmInputExtStyle(_App.Version.AppTitle, "Ergebnis des MultiBaseCS-Leistungstests", ErgText.ToString)
            frm.Size = New Drawing.Size(600, 500)
            frm.ScrollBars = Windows.Forms.ScrollBars.Vertical
            frm.IsReadOnly = True
            ' Exceptions while building or showing the dialog are ignored, so a failure here shows
            ' nothing.
            frm.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub
End Class
