' Lists the database's current users in a grid on an options page, with header buttons to reload
' the list, toggle exclusive database access and post a message to users. The three buttons are
' built once, then RefreshButtons sets their visibility, icons and captions from the user group
' and the current exclusive-lock state. FillGrid loads users from the account or database license
' depending on session mode, then refreshes the buttons so they follow the state just loaded.
' Exclusive toggling and messages do nothing unless the user group is DatenbankAdmin_4.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses.clsApplication_System
Imports NORNERIO.Standard.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout

Namespace DevEx
Public Class ctlDBUser
    Inherits ctlOptionsseite

    ''' <summary>
    ''' Header buttons are created once by CreateHeaderButtons, and HeaderButton_Click identifies
    ''' the clicked one by reference against these fields; a set _cmdRefresh marks that creation has
    ''' already happened.
    ''' </summary>
    Private _cmdRefresh As GroupBoxButton = Nothing
    Private _cmdExclusive As GroupBoxButton = Nothing
    Private _cmdAddMessage As GroupBoxButton = Nothing

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Datenbankbenutzer"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.Data_Scroll
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel() As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Datenbankbenutzer
        End Get
    End Property

    Protected Overrides ReadOnly Property LaedtBeimZuweisen As Boolean
        Get
            Return False
        End Get
    End Property


    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(Application As clsApplication)
        MyBase.New()
        InitializeComponent()

        ' Application is assigned first because CreateHeaderButtons and RefreshButtons return
        ' without effect while App is Nothing; LoadData repeats both calls later.
        Me.Application = Application
        CreateHeaderButtons()
        Me.RefreshButtons()
    End Sub

    Private Sub CreateHeaderButtons()
        If App Is Nothing Then Return
        ' This guard stops repeated calls from the constructor and LoadData from adding the
        ' buttons and the click handler a second time.
        If _cmdRefresh IsNot Nothing Then Return

        _cmdAddMessage = NeueSchaltflaeche("Nachricht für Datenbankbenutzer hinzufügen")
        _cmdExclusive = NeueSchaltflaeche("Exklusiven Datenbankzugriff anfordern")
        _cmdRefresh = NeueSchaltflaeche("Aktualisiert die Benutzerliste")

        ' Clearing drops any header buttons already on the group box, so it holds exactly these
        ' three in this order.
        grpGitter.CustomHeaderButtons.Clear()

        grpGitter.CustomHeaderButtons.Add(_cmdAddMessage)
        grpGitter.CustomHeaderButtons.Add(_cmdExclusive)
        grpGitter.CustomHeaderButtons.Add(_cmdRefresh)

        AddHandler grpGitter.CustomButtonClick, AddressOf HeaderButton_Click

    End Sub

    Private Shared Function NeueSchaltflaeche(ByVal Beschreibung As String) As GroupBoxButton
        Dim cmd As GroupBoxButton = New GroupBoxButton()
        With cmd
            .Caption = Beschreibung
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With

        Return cmd

    End Function

    ''' <summary>
    ''' Dispatches by reference comparison with the stored buttons; clicks on any other header
    ''' button are ignored.
    ''' </summary>
    Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)
        If e.Button Is _cmdRefresh Then
            FillGrid()
        ElseIf e.Button Is _cmdExclusive Then
            Exklusivzugriff_Umschalten()
        ElseIf e.Button Is _cmdAddMessage Then
            Nachricht_Hinzufuegen()
        End If

    End Sub

    Private Sub RefreshButtons()
        If App Is Nothing Then Return
        If _cmdExclusive Is Nothing Then Return

        ' Non-admins see only the refresh button; admins also get the exclusive toggle and, when
        ' Application.Messages_IsAvailable is true, the message button.
        If Not Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4 Then
            _cmdExclusive.Visible = False
            _cmdAddMessage.Visible = False
            _cmdRefresh.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Refresh)

            LayoutMain.Refresh()

        Else
            Dim BenutzerExklusivGesperrt As String = Application.Session_ExclusiveUserName().Trim.ToUpper

            _cmdExclusive.Visible = True
            _cmdAddMessage.Visible = Application.Messages_IsAvailable

            _cmdRefresh.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Refresh)
            _cmdAddMessage.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Mail_Information)

            ' A non-empty exclusive user name means exclusive access is currently held, so the
            ' button offers to release it with an open-lock icon; otherwise it offers to request
            ' it.
            If BenutzerExklusivGesperrt.Trim <> "" Then
                _cmdExclusive.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Lock_Open)
                _cmdExclusive.Caption = "Exklusiven Datenbankzugriff aufheben"
            Else
                _cmdExclusive.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Lock)
                _cmdExclusive.Caption = "Exklusiven Datenbankzugriff anfordern"
            End If
            LayoutMain.Refresh()

        End If
    End Sub

    Public Overrides Sub LoadData()
        CreateHeaderButtons()
        Me.RefreshButtons()

        FillGrid()
    End Sub

    Public Function FillGrid() As Boolean
        Dim dSet As DataSet = Nothing
        Dim strErrMsg As String = ""

        If App Is Nothing Then Return False

        ' Account session mode reads users from the account license and every other mode from the
        ' database license; a Nothing result is treated as failure, and strErrMsg is shown in the
        ' error box.
        Select Case App.System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                dSet = App.License_Account.GetUserDataset(strErrMsg)
            Case Else
                dSet = App.License_DataBase.GetUserDataset(strErrMsg)
        End Select

        If dSet Is Nothing Then
            App.ShowMsgBox_Error("Benutzer konnten nicht geladen werden", strErrMsg)
            Return False
        End If

        ' Only the first table of the returned set is shown; the buttons are refreshed afterwards
        ' so the exclusive caption reflects the state just loaded.
        SetDataTable(dSet.Tables(0))
        Me.RefreshButtons()

        Return True

    End Function

    ''' <summary>
    ''' Widths and font are applied after binding so they act on the columns of the new table; the
    ''' selection is then cleared so no row starts focused.
    ''' </summary>
    Sub SetDataTable(ByVal oTable As DataTable)

        gridUsers.DataSource = oTable
        Me.ApplySpaltenbreiten()
        Me.ApplyListenschrift()
        gridUsers.Visible = True

        ClearSelection()

    End Sub

    Private Sub ApplySpaltenbreiten()
        ' Widths go to the leading columns by position; with only two columns, 28 and 17 are
        ' applied and the loop exits at index 2.
        Dim iWidths() As Integer = {28, 17, 55}
        For i As Integer = 0 To iWidths.Length - 1
            If i < viewUsers.Columns.Count Then
                viewUsers.Columns(i).Width = iWidths(i)
            Else
                Exit For
            End If
        Next

    End Sub

    Private Sub ApplyListenschrift()
        If App Is Nothing Then Exit Sub
        If App.Optionen Is Nothing Then Exit Sub

        NORNERIO.Standard.Controls.clsFunctions.SetGridViewFont(viewUsers, App.Optionen.ViewSettings.ListItemSize, App.Optionen.ViewSettings.ListItemFont)
    End Sub

    Private Sub ClearSelection()
        ' Empty grids are skipped; setting FocusedRowHandle to Integer.MinValue leaves no row
        ' focused.
        If viewUsers.RowCount < 1 Then Exit Sub
        viewUsers.ClearSelection()
        viewUsers.FocusedRowHandle = Integer.MinValue
    End Sub

    ''' <summary>
    ''' Runs on every visibility change, so reopening the page does not show a leftover selection.
    ''' </summary>
    Private Sub ctlDBUser_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Me.ClearSelection()
    End Sub

    Private Sub Exklusivzugriff_Umschalten()
        If Not Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4 Then Exit Sub

        Dim BenutzerExklusivGesperrt As String = Application.Session_ExclusiveUserName().Trim.ToUpper
        Dim BenutzerExklusivSperren As Boolean

        ' If someone currently holds exclusive access, the session is renewed with False to
        ' release it; otherwise it is renewed with True to request it. FillGrid then reloads both
        ' users and buttons.
        If BenutzerExklusivGesperrt.Trim <> "" Then
            BenutzerExklusivSperren = False
        Else
            BenutzerExklusivSperren = True
        End If

        Application.Session_Renew(BenutzerExklusivSperren)
        FillGrid()

    End Sub

    Private Sub Nachricht_Hinzufuegen()
        Dim strMessage As String = ""
        Dim intID As Integer = 0

        If Not Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4 Then Exit Sub

        Using frmNeu As New frmInputExt
            With frmNeu
                .IsShowHeader = True
                .HeaderText = "Nachricht erstellen"
                .Text = App.Version.AppTitle
                .IsMultiLine = True
                .Width = 450
                .Height = 250
                .Value = ""

                If .ShowDialog(App.System.MainWindow) = Windows.Forms.DialogResult.OK Then
                    strMessage = .Value
                Else
                    Exit Sub
                End If
            End With
        End Using

        ' Cancelled dialogs and whitespace-only text both end here without calling Message_Add.
        If String.IsNullOrWhiteSpace(strMessage) Then Exit Sub
        intID = Application.Message_Add(App.Database.DataBaseNameWithInstance, strMessage, 30)
        ' Only a positive ID returned by Message_Add is added to App.Messages_HasShown.
        If intID > 0 Then
            App.Messages_HasShown.Add(intID)
        End If
    End Sub

End Class
End Namespace
