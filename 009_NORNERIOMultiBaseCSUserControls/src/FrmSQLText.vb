''' <summary>
''' Shows why a query failed: the SQL statement (in CtlFrameSQL, hidden for users without ShowSQL),
''' the error and a hint how to solve it. Written from its caller Beobachtungen_List.SetFilter.
''' </summary>
Public Class FrmSQLText
    Inherits Form

    Public ReadOnly CtlFrameSQL As New GroupBox With {.Text = "SQL", .Dock = DockStyle.Fill}
    Private ReadOnly _SQL As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
    Private ReadOnly _Error As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Top, .Height = 80}
    Private ReadOnly _Solution As New Label With {.Dock = DockStyle.Top, .Height = 40}
    Private ReadOnly _OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}

    Public Sub New()
        Size = New Size(600, 420)
        StartPosition = FormStartPosition.CenterParent
        CtlFrameSQL.Controls.Add(_SQL)
        Controls.AddRange(New Control() {CtlFrameSQL, _Solution, _Error, _OK})
        AcceptButton = _OK
    End Sub

    Public Property Text_SQL As String
        Get
            Return _SQL.Text
        End Get
        Set(value As String)
            _SQL.Text = value
        End Set
    End Property

    Public Property Text_Error As String
        Get
            Return _Error.Text
        End Get
        Set(value As String)
            _Error.Text = value
        End Set
    End Property

    Public Property Text_Solution1 As String
        Get
            Return _Solution.Text
        End Get
        Set(value As String)
            _Solution.Text = value
        End Set
    End Property
End Class
