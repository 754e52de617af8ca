' Shows one database user's details: the header gives the username, account status and last login,
' and a list view shows each right from the passed hashtable, checked where the user holds it. The
' constructor keeps the user and the rights table and fills the headings at once. The rights list
' is filled only when the form is first shown, under a wait cursor.
Option Explicit On
Imports NORNERIO.Standard.Components

Public Class frmUserInfo
    Private mUser As clsDatabaseUser
    Private mUserRights As Hashtable

    Public Sub New(ByVal User As clsDatabaseUser, _
                    ByVal UserRights As Hashtable, _
                    Optional ByVal AppHelpPath As String = "", _
                    Optional ByVal HelpTopicId As String = "")
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If System.IO.File.Exists(AppHelpPath) Then
            ' Help is set up only when the path names an existing file, so the default empty path
            ' leaves the form without help.
            With HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        mUser = User
        mUserRights = UserRights
        DisplayUserDescription()
    End Sub

    Private Sub FillUserRights()
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        lstUserRights.Items.Clear()

        Dim lvi As ListViewItem
        Dim de As DictionaryEntry
        ' Each entry becomes one row: the key is kept in Tag as the right's id and the value is
        ' the visible text. Rows follow the hashtable's enumeration order, not key order.
        For Each de In mUserRights
            lvi = New ListViewItem
            With lvi
                .Tag = de.Key
                .Text = de.Value.ToString
                ' CInt needs each key to convert to an integer. A row is checked only when
                ' GetUserRight returns exactly 1.
                If mUser.GetUserRight(CInt(lvi.Tag), 0) = 1 Then
                    .Checked = True
                Else
                    .Checked = False
                End If
            End With

            lstUserRights.Items.Add(lvi)
        Next

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DisplayUserDescription()
        Dim u As New Ressourcen16.clsRessources

        Dim lastLogin As String
        Dim status As String

        ' A LastLogin equal to its type's default value counts as never logged in.
        If mUser.LastLogin = Nothing Then
            lastLogin = "noch kein Login"
        Else
            lastLogin = mUser.LastLogin.ToString
        End If

        If mUser.Locked Then
            status = "gesperrt"
        Else
            status = "normal"
        End If

        ' Windows group accounts show no last-login part in the heading.
        If mUser.WindowsGroup Then
            HeaderGroup.ValuesSecondary.Heading = mUser.Username & " (" & "Account Status" & ": " & status & ")"
        Else
            HeaderGroup.ValuesSecondary.Heading = mUser.Username & " (" & "Letztes Login" & ": " & lastLogin & ", Account Status: " & status & ")"
        End If
        HeaderGroup.ValuesPrimary.Heading = mUser.Username
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub frmUserInfo_Shown(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles Me.Shown
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        FillUserRights()

        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub
End Class
