Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Issue 39 item 1 (species route of a new database), issue 37 item 9 (reference service stand-in), issue 35 item 1 (session user without user management).</summary>
Public Class Part039ReferenzTests

    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static

    Private Shared Function NewDatabase() As String
        Return CStr(GetType(Part003Tests).GetMethod("NewDatabase", Flags).Invoke(Nothing, Nothing))
    End Function

    Private Shared Function Start(Cs As String) As frmMain
        Return CType(GetType(Part003Tests).GetMethod("Start", Flags).Invoke(Nothing, {Cs, Nothing}), frmMain)
    End Function

    Private Shared Sub Exec(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    Private Shared Function Scalar(Cs As String, Sql As String) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : Return cmd.ExecuteScalar : End Using
        End Using
    End Function

    ''' <summary>Answers the modal dialogs that open while an action runs, one step per dialog (others are closed).</summary>
    Private Class Answers
        Implements IDisposable
        Private ReadOnly _Timer As New Timer With {.Interval = 200}
        Private ReadOnly _Steps As New Queue(Of Action(Of Form))
        Private ReadOnly _Done As New HashSet(Of Form)
        Public ReadOnly Seen As New List(Of String)
        Public Sub New(ParamArray Steps() As Action(Of Form))
            For Each s In Steps : _Steps.Enqueue(s) : Next
            AddHandler _Timer.Tick, Sub()
                                        Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not _Done.Contains(x))
                                        If f Is Nothing Then Return
                                        _Done.Add(f)
                                        Seen.Add(f.GetType.Name & ": " & f.Text)
                                        If _Steps.Count = 0 Then f.Close() Else _Steps.Dequeue()(f)
                                    End Sub
            _Timer.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    ''' <summary>Points the reference service proxy (002 My.Settings) at the given address.</summary>
    Private Shared Sub SetServiceUrl(Url As String)
        Dim t = GetType(clsApplication).Assembly.GetType("NORNERIO.MultiBaseCS.BaseClasses.My.MySettings")
        Dim Settings = t.GetProperty("Default").GetValue(Nothing)
        t.GetProperty("Item", New Type() {GetType(String)}).SetValue(Settings, Url, New Object() {"AK_MultiBaseCS_BaseClasses_MBCS_Referenz_MBCS_Referenz"})
    End Sub

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True).First, T)
    End Function

    ' Job (issue 35.1): with user management off (a new database), the start makes the database's admin account the
    ' session user, so the rights checks of Stammdaten deletes (Admin group) and Korrektureintrag pass.
    <Fact>
    Public Sub Start_WithoutUserManagement_SessionUserIsAdmin()
        Dim Main = Start(NewDatabase())
        Try
            Dim App = Main.Application
            Assert.False(CBool(App.UseLogin))
            Assert.Equal(clsEnums.eUserGroup.Admin_3, App.User.UserGroup)
            Assert.NotEqual("", If(App.User.GUID_User, "").Trim)
            Assert.True(App.User.EditKorrekturItems)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
