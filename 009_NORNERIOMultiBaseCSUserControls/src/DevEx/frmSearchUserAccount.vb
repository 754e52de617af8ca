' Dialog that searches accounts through a clsAccountUser and returns the row the user picks. The
' constructor restores the saved window state, sets up the layout and list, and runs a first
' search with an empty term. Each search replaces _DataTable, binds it to lstBeobachter and
' updates the hit label. OK or a double-click copies the selected row into _BeobachterData; OK and
' Cancel both release the account object and the table and close with the matching DialogResult.
' The caller reads the chosen row through BeobachterData.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx

Public Class frmSearchUserAccount
    Inherits Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Passed to the list as its RegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmSearchUserAccount"

    '-----------------------------------------------------------------------------------------------------
    'DEFINITION DER KONSTANTEN, DIE IM GESAMTEN MODUL BENÖTIGT WERDEN UND ZUR AUSSENDARSTELLUNG GEHÖREN!
    '-----------------------------------------------------------------------------------------------------

    Private Const cZeilenBreiteSuchen As Integer = 7
    ''' <summary>
    ''' Added to the height of the search field to give the fixed height of the search group.
    ''' </summary>
    Private Const cKartenrand As Integer = 8

    '-----------------------------------------------------------------------------------------------------
    'DEFINITION DER KLASSENINTERNEN VARIABLEN UND RESSOURCEN!
    '-----------------------------------------------------------------------------------------------------

    Private _DataTable As DataTable = Nothing
    Private _IsFormLoaded As Boolean = False
    Private _UserAccount As clsAccountUser = Nothing
    Private _BeobachterData As udtBeobachterData = Nothing

    ''' <summary>
    ''' The constructor overwrites the default instance with the one passed in, before anything else
    ''' reads it.
    ''' </summary>
    Public ReadOnly Property Application As New clsApplication
    Public Property HeaderText As String
        Get
            Return Root.Text
        End Get

        Set
            Root.Text = Value
        End Set

    End Property

    ''' <summary>
    ''' Returns Nothing unless a row was applied, because a reset structure has a GUID_Beobachter of
    ''' Nothing. After Cancel or ClearData the caller therefore gets Nothing.
    ''' </summary>
    Public ReadOnly Property BeobachterData As udtBeobachterData?
        Get
            Dim lngRetVal As udtBeobachterData?
            If _BeobachterData.GUID_Beobachter Is Nothing Then Return Nothing
            lngRetVal = _BeobachterData
            Return lngRetVal
        End Get

    End Property

    Public Structure udtBeobachterData
        Dim GUID_Beobachter As String
        Dim Vorname As String
        Dim Nachname As String
        Dim EMail As String
        Dim PLZ As String
        Dim Ort As String
        Dim Institution As String
        Dim Anrede As String
    End Structure

    ''' <summary>
    ''' Created on first access with the proxy taken from Application. After OK or Cancel sets it to
    ''' Nothing, the next access builds a new instance.
    ''' </summary>
    Private ReadOnly Property UserAccount() As clsAccountUser
        Get

            If _UserAccount Is Nothing Then
                _UserAccount = New clsAccountUser()
                _UserAccount.Proxy = Application.Proxy.Proxy
            End If

            Return _UserAccount
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        MyBase.new()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Application = Application

        'Gespeicherte Fenstereinstellungen wiederherstellen
        Application.NetObjects.Controls.RestoreFormStatus(Me, Application.Version.AppTitle, 800, 550, -1, -1, System.Windows.Forms.FormStartPosition.CenterScreen, System.Windows.Forms.FormWindowState.Normal)

        'Initialisieren des Dialogs und der Liste
        InitForm()
        ' The initial search uses an empty term, so the list is filled before the user types
        ' anything.
        SearchUser("", False)

        'Suchwert löschen
        txtSuchwert.Text = ""

        'Der Dialog wurde erfolgreich initialisiert
        _IsFormLoaded = True

    End Sub

    Private Sub InitForm()

        'Suche-Button initialisieren
        With cmdSearch
            .ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BeobachterSearch)
            .ToolTip = "Im öffentlichen Verzeichnis suchen"
        End With

        'Einrichten des Treffer-Labels in der Fußzeile
        Standard.Controls.DevEx.Fusszeile.Einrichten(lblTreffer)

        'Maße aus Schriftgröße übernehmen
        UebernehmeMasse()

        InitList()

    End Sub

    ''' <summary>
    ''' Column captions, hidden columns and grid look are set here. The look comes from the
    ''' application's view options.
    ''' </summary>
    Private Sub InitList()

        With lstBeobachter
            'Listensteuerung: Generelles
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

            'Diese Spalten gar nicht anzeigen
            .ExcludeColumns.Add("GUID_Beobachter")

            'Spaltenüberschriften nicht aus Datenbank ableiten
            .ColumnCaptions_Set("eMail", "E-Mail-Adresse")
            ' GUID_Beobachter is only hidden from view. It stays in the bound table, so ApplyData
            ' can still read it from the selection.
            .ColumnCaptions_Set("Plz", "PLZ")

        End With

        'Schriftart für Gruppentitel
        Dim fntListItem As Font = Standard.Controls.clsFunctions.GetListItemFont(Application.Optionen.ViewSettings.ListItemSize,
                                                                              Application.Optionen.ViewSettings.ListItemFont)
        Dim sFontstyle As FontStyle = FontStyle.Bold

        ' A bold copy of the list font is used for the group title. When no font is available the
        ' title keeps its default appearance.
        If fntListItem IsNot Nothing Then
            Root.AppearanceGroup.Font = New Font(fntListItem, sFontstyle)
            Root.AppearanceGroup.Options.UseFont = True
        End If

    End Sub

    ''' <summary>
    ''' Pins the search group to one row: minimum and maximum height are equal and the widths are
    ''' kept. For example, a field height of 24 gives 8 + 24 = 32. This runs after the form is shown
    ''' and after a DPI change, when itemSuchwert.Height reflects the final scaling.
    ''' </summary>
    Private Sub KarteAnpassen()

        Dim intZeilenHoehe As Integer = cKartenrand + itemSuchwert.Height

        'Gruppenfeld für Suchbegriff
        grpSuche.MinSize = New Size(grpSuche.MinSize.Width, intZeilenHoehe)
        grpSuche.MaxSize = New Size(grpSuche.MaxSize.Width, intZeilenHoehe)

    End Sub

    ''' <summary>
    ''' Ties the button width to the font. With Font.Height 15 the width is 15 * 7 = 105. Min and
    ''' max size are equal and the constraints are Custom, so the width cannot change.
    ''' </summary>
    Private Sub UebernehmeMasse()

        Dim intDefaultButtonWidth As Integer = Font.Height * cZeilenBreiteSuchen

        'Breite für Suchen-Button
        itemSuchen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemSuchen.MinSize = New Size(intDefaultButtonWidth, 0)
        itemSuchen.MaxSize = New Size(intDefaultButtonWidth, 0)

    End Sub

    ''' <summary>
    ''' Font.Height and the field height change with the DPI, so both sizes are recalculated after
    ''' the base handling.
    ''' </summary>
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)

        MyBase.OnDpiChangedAfterParent(e)

        'Maße aus Schriftgröße übernehmen
        UebernehmeMasse()

        'Karte anpassen
        KarteAnpassen()

    End Sub

    ''' <summary>
    ''' Clears the search term, selection and results before the base disposal runs.
    ''' </summary>
    Public Overloads Sub Dispose()
        ClearData()

        MyBase.Dispose()

    End Sub

    Private Sub ClearData()

        _IsFormLoaded = False

        'Suchwert löschen
        txtSuchwert.Text = ""

        'Auswahl in der Liste leeren
        lstBeobachter.AuswahlLeeren()

        'Gefundene Beobachter löschen
        _DataTable?.Dispose()
        _DataTable = Nothing
        ' Assigning Nothing to the structure resets every field to Nothing, so BeobachterData
        ' returns Nothing afterwards.
        _BeobachterData = Nothing

    End Sub

    Private Sub ApplyData()

        ' Without a selection nothing happens and the dialog stays open.
        If lstBeobachter.AnzahlAusgewaehlt = 0 Then Exit Sub
        _BeobachterData = Nothing

        With _BeobachterData
            ' MultiSelect is off, so each call reads the value of the single selected row.
            .GUID_Beobachter = lstBeobachter.SelectedValues("GUID_Beobachter", "|", False)
            .Anrede = lstBeobachter.SelectedValues("Anrede", "|", False)
            .EMail = lstBeobachter.SelectedValues("EMail", "|", False)
            .Institution = lstBeobachter.SelectedValues("Institution", "|", False)
            .Nachname = lstBeobachter.SelectedValues("Nachname", "|", False)
            .PLZ = lstBeobachter.SelectedValues("PLZ", "|", False)
            .Ort = lstBeobachter.SelectedValues("Ort", "|", False)
            .Vorname = lstBeobachter.SelectedValues("Vorname", "|", False)
        End With

        ' The values were copied into the structure above, so the account object and the table can
        ' be released before closing.
        _UserAccount?.Dispose()
        _UserAccount = Nothing
        _DataTable?.Dispose()
        _DataTable = Nothing

        DialogResult = System.Windows.Forms.DialogResult.OK

        Close()

    End Sub

    ''' <summary>
    ''' A trimmed term of one or two characters is too short. With ShowErrorMsg the user sees a
    ''' message and the list stays unchanged. Otherwise the term is replaced by an empty one. For
    ''' example, "ab" from a grid refresh searches with "".
    ''' </summary>
    Private Sub SearchUser(ByVal SearchText As String, ByVal ShowErrorMsg As Boolean)

        'Suchbegriff überprüfen
        If SearchText.Trim.Length < 3 AndAlso SearchText.Trim <> "" Then
            If ShowErrorMsg = True Then
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Suchbegriff zu kurz", "Es müssen mindestens 3 Zeichen für die Suche " &
                                                                   "im öffentlichen Verzeichnis verwendet werden.",
                                                            Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            SearchText = ""
        End If

        'Suchen nach Beobachter
        _DataTable = UserAccount.SearchUser(SearchText)
        lstBeobachter.SetDataSource(_DataTable, True, True)

        ' A table of Nothing counts as zero hits and shows "Keine Treffer". Otherwise the count is
        ' formatted through clsGlobalFunctions.FormatTausendertrennzeichen and followed by "
        ' Treffer".
        Dim lngCount As Integer = If(_DataTable Is Nothing, 0, _DataTable.Rows.Count)
        lblTreffer.Text = If(lngCount = 0, "Keine Treffer", clsGlobalFunctions.FormatTausendertrennzeichen(lngCount).ToString & " Treffer")

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' The structure is reset so the caller reads Nothing from BeobachterData after Cancel.
        _BeobachterData = Nothing

        _UserAccount?.Dispose()
        _UserAccount = Nothing

        _DataTable?.Dispose()
        _DataTable = Nothing

        DialogResult = System.Windows.Forms.DialogResult.Cancel

        Close()

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ApplyData()
    End Sub

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        SearchUser(txtSuchwert.Text.Trim, True)
    End Sub

    ''' <summary>
    ''' A double-click on any cell applies the selection, just like OK.
    ''' </summary>
    Private Sub lstBeobachter_CellDoubleClick(ByVal Button As Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles lstBeobachter.CellDoubleClick
        ApplyData()
    End Sub

    Private Sub txtSuchwert_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSuchwert.KeyDown

        If e.KeyCode <> Keys.Enter Then Exit Sub

        ' Marking the key as handled and suppressing KeyPress stops the Enter from being processed
        ' further after it has started the search.
        e.Handled = True
        e.SuppressKeyPress = True

        SearchUser(txtSuchwert.Text.Trim, True)
    End Sub

    Private Sub frmSearchUserAccount_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        KarteAnpassen()
        'ersten Control Focus setzen
        txtSuchwert.Focus()
    End Sub

    ''' <summary>
    ''' A refresh repeats the current term without a message, so a too-short term falls back to the
    ''' empty search.
    ''' </summary>
    Private Sub lstBeobachter_RefreshGrid() Handles lstBeobachter.RefreshGrid

        SearchUser(txtSuchwert.Text.Trim, False)

    End Sub

    ''' <summary>
    ''' Runs on every close, including the closes started by OK and Cancel.
    ''' </summary>
    Private Sub frmSearchUserAccount_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Forms-Einstellungen dauerhaft sichern
        Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle)
    End Sub

End Class

End Namespace
