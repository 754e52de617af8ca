' A modal dialog that searches user accounts through clsAccountUser and hands the chosen row back
' to the caller in BeobachterData. The constructor restores the saved window layout, sets up the
' search button and grid, and runs an empty search so the grid starts filled. The search button,
' the Enter key and a grid refresh all go through SearchUser, which replaces _DataTable and
' rebinds the grid. OK or a double-click goes through ApplyData, which copies the selected row's
' fields, releases the account and table, and closes with OK. Cancel resets the data and closes
' with Cancel.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Public Class frmSearchUserAccount

    Const cRegistryName As String = "UserControls.frmSearchUserAccount"

    Private _DataTable As DataTable = Nothing

    Private _IsFormLoaded As Boolean = False
    Private _UserAccount As clsAccountUser = Nothing

    Public Structure udtBeobachterData
        Public GUID_Beobachter As String
        Public Vorname As String
        Public Nachname As String
        Public EMail As String
        Public PLZ As String
        Public Ort As String
        Public Institution As String
        Public Anrede As String
    End Structure

    Private _BeobachterData As New udtBeobachterData

    Private _Application As clsApplication = New clsApplication

#Region " Properties "

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _Application
        End Get
    End Property
    Public Property HeaderText() As String
        Get
            Return Header.Text
        End Get
        Set(ByVal value As String)
            Header.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The nullable returned here is always given a value, so HasValue is always True. Callers
    ''' should check the dialog result instead; after Cancel every field is Nothing.
    ''' </summary>
    Public ReadOnly Property BeobachterData() As udtBeobachterData?
        Get
            Return New udtBeobachterData?(_BeobachterData)
        End Get
    End Property
    Private ReadOnly Property UserAccount() As clsAccountUser
        Get
            ' The account is created on first use with the application's proxy. ApplyData, Cancel
            ' and Dispose set it to Nothing, so a later search builds a fresh one.
            If _UserAccount Is Nothing Then
                _UserAccount = New clsAccountUser
                _UserAccount.Proxy = Application.Proxy.Proxy
            End If
            Return _UserAccount
        End Get
    End Property
#End Region

#Region " Constructor "

    Sub New(Application As clsApplication)
        MyBase.New()

        InitializeComponent()
        _Application = Application
        ' Restores the saved size and position, falling back to 800 x 550 centred on the screen.
        Application.NetObjects.Controls.RestoreFormStatus(Me, Application.Version.AppTitle, 800, 550, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        InitForm()

        ' ShowErrorMsg is False, so no message box can appear while the form is still being
        ' constructed.
        SearchUser("", False)

        txtSuchwert.Value = ""

        _IsFormLoaded = True

    End Sub


#End Region

#Region " Destroyer "

    ''' <summary>
    ''' Clears the search text, selection, table and result, then releases the account and the form.
    ''' </summary>
    Public Overloads Sub Dispose()
        ClearData()
        _UserAccount?.Dispose()
        _UserAccount = Nothing
        MyBase.Dispose()
    End Sub

#End Region

#Region " Clear "

    Private Sub ClearData()

        ' Resets the same state that Cancel and ApplyData reset, and also empties the search box
        ' and the grid selection.
        _IsFormLoaded = False

        txtSuchwert.Text = ""
        lstBeobachter.Table.SelectedRecords.Clear()
        ' The table is disposed before the reference is dropped, and the null-conditional call
        ' makes this harmless when no search has run.
        _DataTable?.Dispose()
        _DataTable = Nothing
        _BeobachterData = New udtBeobachterData

    End Sub

#End Region

#Region " Cancel "

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        _BeobachterData = New udtBeobachterData
        _UserAccount?.Dispose()
        _UserAccount = Nothing
        _DataTable?.Dispose()
        _DataTable = Nothing
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()

    End Sub

#End Region

#Region " OK "

    Private Sub ApplyData()

        ' With no row selected, OK or a double-click does nothing and the dialog stays open.
        If lstBeobachter.Table.SelectedRecords.Count = 0 Then Exit Sub

        _BeobachterData = New udtBeobachterData

        With _BeobachterData

            ' MultiSelect is set False in InitList, so at most one row is selected when these
            ' values are read.
            .GUID_Beobachter = lstBeobachter.SelectedValues("GUID_Beobachter", "|", False)
            .Anrede = lstBeobachter.SelectedValues("Anrede", "|", False)
            .EMail = lstBeobachter.SelectedValues("EMail", "|", False)
            .Institution = lstBeobachter.SelectedValues("Institution", "|", False)
            .Nachname = lstBeobachter.SelectedValues("Nachname", "|", False)
            .PLZ = lstBeobachter.SelectedValues("PLZ", "|", False)
            .Ort = lstBeobachter.SelectedValues("Ort", "|", False)
            .Vorname = lstBeobachter.SelectedValues("Vorname", "|", False)

        End With

        ' The account and table are released before Close, so the form no longer holds them while
        ' the caller reads BeobachterData.
        _UserAccount?.Dispose()
        _UserAccount = Nothing
        _DataTable?.Dispose()
        _DataTable = Nothing
        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ApplyData()
    End Sub


#End Region

#Region " Init "

    Private Sub InitList()

        With lstBeobachter
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName
            .ShowRowHeaders = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeColumns = True
            .AllowUserResizeRows = False
            .MultiSelect = False

            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .SelectionBackColor = Application.System.SelectionColor

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            ' The GUID column is only hidden from view; it stays in the bound table, so ApplyData
            ' can still read it.
            .ExcludeColumns.Add("GUID_Beobachter")

            .ColumnCaptions_Set("eMail", "E-Mail-Adresse")
            .ColumnCaptions_Set("Plz", "PLZ")
        End With


    End Sub

    Private Sub SearchUser(SearchText As String, Optional ShowErrorMsg As Boolean = True)

        ' Worked example: "ab" trims to length 2 and is not empty, so it is rejected. With
        ' ShowErrorMsg the message appears and the current results remain; without it, the search
        ' runs with "" instead. An empty term and "  abc " (length 3 after trimming) both pass.
        If SearchText.Trim.Length < 3 AndAlso SearchText.Trim <> "" Then
            If ShowErrorMsg Then
                MessageBox.Show("Es müssen mindestens 3 Zeichen für die Suche im öffentlichen Verzeichnis verwendet werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                SearchText = ""
            End If
        End If

        ' The result is kept in _DataTable so that Cancel, OK and ClearData can dispose it later.
        _DataTable = UserAccount.SearchUser(SearchText)
        lstBeobachter.SetDataSource(_DataTable, True, True)
    End Sub

    Private Sub InitForm()

        cmdSearch.Values.Image = Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Search)
        ToolTip.SetToolTip(cmdSearch, "In öffentlichem Verzeichnis suchen")

        InitList()

    End Sub


#End Region

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click

        ' The search button and the Enter key both search with the message enabled, so a term that
        ' is too short is reported to the user.
        SearchUser(txtSuchwert.Value.Trim, True)
    End Sub

    Private Sub lstBeobachter_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles lstBeobachter.CellDoubleClick
        ApplyData()
    End Sub

    Private Sub txtSuchwert_ControlKeyDown(ByVal Sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSuchwert.ControlKeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                SearchUser(txtSuchwert.Value.Trim, True)
            Case Else
        End Select
    End Sub

    Private Sub frmSearchUserAccount_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Focus is set on Shown rather than in the constructor, because the controls can only take
        ' focus once the form is visible.
        txtSuchwert.Focus()

    End Sub

    Private Sub lstBeobachter_RefreshGrid() Handles lstBeobachter.RefreshGrid
        ' A refresh repeats the current search with the message suppressed, so a term shorter than
        ' three characters silently becomes an empty search.
        SearchUser(txtSuchwert.Value.Trim, False)
    End Sub
End Class
