' Shows a database user's account summary and a checklist of that user's rights. The constructor
' stores the user and a rights table, attaches an optional help file and sets the headings right
' away. The rights list is built only when the form is shown, from those same two fields. The
' parameterless constructor sets neither field.
Imports System.IO
Imports System.Windows.Forms

Namespace Components.Forms
Public Class frmUserInfo

    Private mUser As clsDatabaseUser
    Private mUserRights As Hashtable

    Public Sub New(User As clsDatabaseUser, UserRights As Hashtable, Optional AppHelpPath As String = "", Optional HelpTopicId As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Help is attached only when the path names an existing file, so the empty default skips
        ' it.
        If File.Exists(AppHelpPath) Then
            With Me.HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        mUser = User
        mUserRights = UserRights

        DisplayUserDescription()

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub FillUserRights()

        Dim lstItem As ListViewItem
        Dim currItem As IDictionaryEnumerator
        Dim currRight As DictionaryEntry

        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        lstUserRights.Items.Clear()

        ' Each entry's key is a right id cast to Integer, and its value is the item text; items
        ' follow hashtable order.
        currItem = mUserRights.GetEnumerator

        Do While currItem.MoveNext

            currRight = currItem.Current

            lstItem = New ListViewItem

            With lstItem
                .Tag = currRight.Key
                .Text = currRight.Value.ToString

                ' Only a granted read right checks the item; every other result leaves it
                ' unchecked.
                If mUser.GetUserRight(CType(lstItem.Tag, Integer), clsDatabaseUser.Operationstyp.Lesen) = clsDatabaseUser.AccessRight.Granted Then
                    .Checked = True
                Else
                    .Checked = False
                End If

            End With

            lstUserRights.Items.Add(lstItem)

        Loop

        Cursor = Cursors.Default

    End Sub

    Private Sub DisplayUserDescription()

        Dim LastLogin As String
        Dim ObjektStatus As String

        Dim objResources As New NORNERIO.Standard.RessourcenFiles.clsRessourcen

        ' A default (Nothing) date counts as never logged in.
        If mUser.LastLogin = Nothing Then
            LastLogin = "noch kein Login"
        Else
            LastLogin = mUser.LastLogin.ToString
        End If

        If mUser.Locked Then
            ObjektStatus = "gesperrt"
        Else
            ObjektStatus = "normal"
        End If

        ' Windows-group accounts leave out the last-login part of the heading.
        If mUser.WindowsGroup Then
            HeaderGroup.ValuesSecondary.Heading = mUser.Username & " (Account Status: " & ObjektStatus & ")"
        Else
            HeaderGroup.ValuesSecondary.Heading = mUser.Username & " (Letztes Login: " & LastLogin & ", Account Status: " & ObjektStatus & ")"
        End If

        HeaderGroup.ValuesPrimary.Heading = mUser.Username

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.Close()

    End Sub

    Private Sub frmUserInfo_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' DoEvents lets the wait cursor appear before the list is built.
        Cursor = Cursors.WaitCursor

        Application.DoEvents()

        FillUserRights()

        Cursor = Cursors.Default
        Application.DoEvents()

    End Sub
End Class
End Namespace
