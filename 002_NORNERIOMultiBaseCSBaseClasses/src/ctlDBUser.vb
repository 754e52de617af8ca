' A Windows Forms user control that lists the current database users in a read-only grid and
' offers two buttons that only the DatenbankAdmin_4 group sees: one for exclusive database access
' and one for posting a message. FillGrid is the central path. It loads the user dataset, binds
' it, and then calls RefreshButtons, so button icons and tooltips follow every reload. The
' exclusive-access state is read from Application.Session_ExclusiveUserName each time and is not
' cached in the control.
Imports System.Windows.Forms
Imports NORNERIO.Standard.RessourcenFiles

Public Class ctlDBUser
    Private _App As clsApplication
    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

#Region "initialisieren , Load"

    ''' <summary>
    ''' Application must be assigned before RefreshButtons runs, because that method reads
    ''' Application.User and Application.NetObjects.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.InitializeComponent()
        Me.Application = Application
        Me.RefreshButtons()
    End Sub
    Public Function LoadData() As Boolean
        Return FillGrid()
    End Function

    ''' <summary>
    ''' An empty or blank exclusive user name shows the Lock icon with the request tooltip. Any
    ''' other name shows UnLock with the release tooltip.
    ''' </summary>
    Private Sub RefreshButtons()

        Me.cmdExclusive.ToolTipTitle = "Exklusiver Datenbankzugriff"

        If Application.User.UserGroup <> clsEnums.eUserGroup.DatenbankAdmin_4 Then
            Me.cmdExclusive.Visible = False
            Me.cmdAddMessage.Visible = False
        Else
            Dim ExclusiveUserName As String = Me.Application.Session_ExclusiveUserName.Trim.ToUpper
            Me.cmdExclusive.Visible = True
            Me.cmdAddMessage.Visible = Application.Messages_IsAvailable

            Me.cmdAddMessage.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.O_16_Comment)
            Me.cmdAddMessage.ToolTipImage = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.O_16_Comment)

            If ExclusiveUserName.Trim <> "" Then
                Me.cmdExclusive.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.O_16_UnLock)
                Me.cmdExclusive.ToolTipImage = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.O_16_UnLock)
                Me.cmdExclusive.ToolTipBody = "Exklusiven Datenbankzugriff aufheben"
            Else
                Me.cmdExclusive.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.O_16_Lock)
                Me.cmdExclusive.ToolTipImage = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.O_16_Lock)
                Me.cmdExclusive.ToolTipBody = "Exklusiven Datenbankzugriff anfordern"
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns False when no application is set or the dataset could not be loaded. In the second
    ''' case errMsg is shown first.
    ''' </summary>
    Public Function FillGrid() As Boolean
        Dim ds As DataSet = Nothing
        Dim errMsg As String = ""
        If _App Is Nothing Then Return False
        ' Account session mode loads users from License_Account. Every other mode falls back to
        ' License_DataBase.
        Select Case Me._App.System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                ds = Me._App.License_Account.GetUserDataset(errMsg)
            Case Else
                ds = Me._App.License_DataBase.GetUserDataset(errMsg)
        End Select
        If ds Is Nothing Then
            _App.ShowMsgBox_Error(errMsg)
            Return False
        End If

        With Me.DataGridView
            ' Clearing columns before rebinding stops columns from an earlier fill from staying
            ' alongside the new ones.
            .Columns.Clear()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ReadOnly = True
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = True
            .AllowUserToOrderColumns = False
            .RowHeadersVisible = False
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader)
            .ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            .GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundCustom1
            .DataSource = ds.Tables(0)
            ' Fill weights are relative. 28, 17 and 55 add up to 100, so the first three columns
            ' get roughly 28%, 17% and 55% of the width. The table must therefore have at least
            ' three columns.
            .Columns(0).FillWeight = 10 * 2.8
            .Columns(1).FillWeight = 10 * 1.7
            .Columns(2).FillWeight = 10 * 5.5

            .Visible = True
            ' Binding selects the first row automatically. Clearing it leaves no row highlighted.
            If .Rows.Count > 0 Then .Rows(0).Selected = False
        End With

        ' Updating the buttons here means a refresh also picks up exclusive-access changes made
        ' elsewhere.
        Me.RefreshButtons()

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Clears the first-row selection again when the control becomes visible.
    ''' </summary>
    Private Sub ctlDBUser_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.DataGridView.Rows Is Nothing Then Exit Sub
        If Me.DataGridView.Rows.Count > 0 Then Me.DataGridView.Rows(0).Selected = False
    End Sub

    Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        FillGrid()
    End Sub

    Private Sub cmdAddMessage_Click(sender As Object, e As EventArgs) Handles cmdAddMessage.Click

        Dim Message As String = ""
        Dim MessageID As Integer = 0

        ' The check is repeated here even though the button is hidden for other groups.
        If Application.User.UserGroup <> clsEnums.eUserGroup.DatenbankAdmin_4 Then Exit Sub

        Dim frm As New NORNERIO.Standard.Components.Forms.frmInputExt
        With frm
            .IsShowHeader = True
            .HeaderText = "Nachricht erstellen"
            .Text = _App.Version.AppTitle
            .IsMultiLine = True
            .Width = 450
            .Height = 250

            .Value = ""
            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
                Message = .Value
            Else
                Exit Sub
            End If
        End With

        If String.IsNullOrWhiteSpace(Message) Then Exit Sub
        MessageID = Me.Application.Message_Add(_App.Database.DataBaseNameWithInstance(), Message, 30)
        ' A new ID is stored in Messages_HasShown. An ID of zero or less is not stored.
        If MessageID > 0 Then _App.Messages_HasShown.Add(MessageID)

    End Sub

    Private Sub cmdExclusive_Click(sender As Object, e As EventArgs) Handles cmdExclusive.Click
        If Me.Application.User.UserGroup <> clsEnums.eUserGroup.DatenbankAdmin_4 Then Exit Sub

        Dim ExclusiveUserName As String = Me.Application.Session_ExclusiveUserName.Trim.ToUpper
        Dim bGetAccess As Boolean
        ' The click toggles the state. For example, an empty name means access is requested
        ' (True), while a name such as "ADMIN" means it is released (False).
        If ExclusiveUserName.Trim = "" Then
            bGetAccess = True
        Else
            bGetAccess = False
        End If
        Me.Application.Session_Renew(bGetAccess)
        ' Reloading also runs RefreshButtons, so the lock icon follows the new session state.
        FillGrid()
    End Sub


End Class
