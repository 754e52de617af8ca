' Shows a read-only summary of one database user. The constructor stores the user and the rights
' table, attaches optional help, and fills the header and status label. The rights checklist is
' filled only after the form is shown.
Imports DevExpress.XtraEditors.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports System.Windows.Forms

Namespace Components.Forms.DevEx
Public Class frmUserInfo
	Private mUser As clsDatabaseUser
	Private mUserRights As Hashtable

	''' <summary>
	''' Help is attached only when AppHelpPath names an existing file.
	''' </summary>
	Public Sub New(User As clsDatabaseUser, UserRights As Hashtable, Optional AppHelpPath As String = "", Optional HelpTopicId As String = "")
		InitializeComponent()
		If System.IO.File.Exists(AppHelpPath) Then
			With HelpProvider
				.HelpNamespace = AppHelpPath
				.SetHelpNavigator(Me, Windows.Forms.HelpNavigator.Topic)
				.SetHelpKeyword(Me, HelpTopicId)
			End With
		End If
		mUser = User
		mUserRights = UserRights
		DisplayUserDescription()
	End Sub

	Public Sub New
		InitializeComponent()
	End Sub
	
	Private Sub FillUserRights()
			Me.Cursor = Cursors.WaitCursor
			Application.DoEvents()
        lstUserRights.Items.Clear()

        ' Each entry's key becomes the item value and its value's text becomes the caption; the
        ' item is checked only when GetUserRight returns 1.
        For Each UR In mUserRights
            Dim CL As DictionaryEntry= UR
			Dim DefaultState As CheckState = CheckState.Unchecked 
			If mUser.GetUserRight(CL.Key, 0)= 1 Then 
				DefaultState = CheckState.Checked 
			End If
			lstUserRights.Items.Add(new CheckedListBoxItem(CL.Key,CL.Value.ToString, DefaultState))
		Next
		Me.Cursor = Cursors.Default
	End Sub

	Private Sub DisplayUserDescription
		
		Dim LastLoginString As String
		' A LastLogin equal to its type's default is shown as "no login yet".
		If mUser.LastLogin = Nothing Then
			LastLoginString = "noch kein Login"
		Else
			LastLoginString = mUser.LastLogin.ToString
		End If
		Dim XL As String
		If mUser.Locked Then
			XL = "gesperrt"
		Else
			XL = "normal"
		End If

		Header.Text = mUser.Username
		' Windows group accounts show no last-login part.
		If mUser.WindowsGroup Then
			lblUserInfo.Text = "Account Status: " & XL
		Else
			lblUserInfo.Text = "Letztes Login: " & LastLoginString & ", Account Status: " & XL
		End If

	End Sub
	
	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		me.Close
	End Sub

	''' <summary>
	''' Filling the list after Shown lets the form paint first, and DoEvents lets the wait cursor
	''' appear.
	''' </summary>
	Private Sub frmUserInfo_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
		Me.Cursor = Cursors.WaitCursor
		Application.DoEvents()
        FillUserRights()
		Me.Cursor = Cursors.Default
		Application.DoEvents()

	End Sub

End Class
End Namespace
