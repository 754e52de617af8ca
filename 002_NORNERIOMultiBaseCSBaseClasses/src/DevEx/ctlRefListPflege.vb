' Provides an options page for maintaining reference lists: the user picks either the standard
' reference database or one given by a connection file, sees which rights their account has for
' editing reference data, can check or create the database structure, and can reimport the
' reference lists. LoadData creates or rebinds the clsRefListPflege settings object and fills the
' controls through ReadSettings while Laedt is set. The change handlers then copy user edits into
' that object and mark the page as changed, and Store writes them back only when something
' changed.
Imports System.Text

Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class ctlRefListPflege
    Inherits ctlOptionsseite

#Region "Konstruktor und Init"

    ''' <summary>
    ''' Clears the designer text of the login label so it stays empty until CheckLoginData fills it
    ''' during loading.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        lblLoginResult.Text = ""

    End Sub

#End Region

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Referenzlistenpflege"
        End Get

    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.Administration
        End Get
    End Property

    Protected Overrides ReadOnly Property LaedtBeimZuweisen As Boolean
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Does nothing without an application; otherwise reuses an existing settings object by only
    ''' rebinding its Application, so repeated loads keep one instance.
    ''' </summary>
    Public Overrides Sub LoadData()

        If App Is Nothing Then Exit Sub

        If _Options Is Nothing Then
            _Options = New clsRefListPflege(App)
        Else
            _Options.Application = App
        End If

        ReadSettings()

    End Sub

    ''' <summary>
    ''' Writes the settings only when the page was loaded and something was edited; VergissAenderung
    ''' then clears the change flag, so a second Store call in a row does nothing.
    ''' </summary>
    Public Overrides Sub Store()

        If _Options Is Nothing Then Exit Sub
        If Not HasChanged Then Exit Sub

        _Options.Store()

        VergissAenderung()

    End Sub


#Region "Einstellungen"

    ''' <summary>
    ''' Stays Nothing until LoadData runs, and every handler that writes to it checks for that
    ''' first.
    ''' </summary>
    Private _Options As clsRefListPflege = Nothing
    ''' <summary>
    ''' Positions in optDatenbank: index 0 is the standard database and index 1 is the database
    ''' given by the connection file.
    ''' </summary>
    Private Const cStandarddatenbank As Integer = 0
    Private Const cBenutzerdatenbank As Integer = 1


    ''' <summary>
    ''' Laedt stays True for the whole method, so setting the text box and option group here does
    ''' not fire handlers that would mark the page changed or write back into _Options.
    ''' </summary>
    Private Sub ReadSettings()

        Laedt = True

        App.Parameter.ReadParameters()

        Dim data As New clsUDLData

        ' Both fields are reset first, so an empty stored connection string leaves the text box
        ' and its Tag blank instead of showing values from an earlier load.
        txtReferenzdatenbankConnectionString.Value = ""
        txtReferenzdatenbankConnectionString.Tag = ""

        If App.Parameter.ConnectionStringReferenz.Value.Trim <> "" Then

            data.FromConnectionString(App.Parameter.ConnectionStringReferenz.Value)
            ' The displayed Value and the Tag are built with different second arguments; the Tag
            ' form is the one later passed on for connecting, storing and importing.
            txtReferenzdatenbankConnectionString.Value = data.ConnectionString(False, True)
            txtReferenzdatenbankConnectionString.Tag = data.ConnectionString(False, False)

        End If

        If _Options.UseConnectionStringDataBase Then
            optDatenbank.SelectedIndex = cBenutzerdatenbank
        Else
            optDatenbank.SelectedIndex = cStandarddatenbank
        End If

        CheckLoginData()

        Laedt = False

    End Sub

#End Region

    ''' <summary>
    ''' Builds the label text in steps: two early exits cover a missing or inactive account, then a
    ''' role line (administrator, then species editor, then profile-only editor) is followed by one
    ''' count line per list type that has at least one editable entry. For example, 3 categories and
    ''' no species groups give only the line "Kategorien: 3" after the role line.
    ''' </summary>
    Private Sub CheckLoginData()

        Dim usertext As New StringBuilder

        ' nicht am MultiBaseCS Benutzerkonto angemeldet
        If Not App.AuthServer_IstAngemeldet Then

            If App.AuthServer_UserName.Trim = "" Then
                lblLoginResult.Text =
                    "Es ist kein MultiBaseCS Benutzerkonto hinterlegt." & vbCrLf &
                    "Bitte tragen Sie die Zugangsdaten in den Optionen im Bereich MultiBaseCS Benutzerkonto ein."
            Else
                lblLoginResult.Text =
                    "Sie sind zurzeit nicht am MultiBaseCS Benutzerkonto angemeldet." & vbCrLf &
                    "Bitte melden Sie sich in den Optionen im Bereich MultiBaseCS Benutzerkonto an."
            End If
            Exit Sub

        End If

        ' am MultiBaseCS Benutzerkonto angemeldet
        If Not App.NetObjects.Referenz.IsUser() Then
            lblLoginResult.Text =
                "Ihr MultiBaseCS Benutzerkonto besitzt keine Berechtigung für die MultiBaseCS-Referenzlistenpflege" & vbCrLf &
                "oder die Zugangsdaten sind nicht gültig."
        Else

            If App.NetObjects.Referenz.IsAdmin() Then
                usertext.Append("Benutzermodus: Administrator" & vbCrLf & vbCrLf)
            ElseIf App.NetObjects.Referenz.IsAllowEditArten() Then
                usertext.Append("Benutzermodus: Bearbeiter (Artdaten und Steckbriefdaten)" & vbCrLf & vbCrLf)
            Else
                usertext.Append("Benutzermodus: Bearbeiter (nur Steckbriefdaten)" & vbCrLf & vbCrLf)
            End If

            Dim _r As List(Of Integer)
            Dim _t As List(Of String)

            _r = App.NetObjects.Referenz.GetCanEditKategories()
            If _r.Count > 0 Then usertext.Append("Kategorien: " & _r.Count & vbCrLf)

            _r = App.NetObjects.Referenz.GetCanEditArtengruppen()
            If _r.Count > 0 Then usertext.Append("Artengruppen: " & _r.Count & vbCrLf)

            Dim tdd As New clsTables
            ' The table names from clsTables.EditReferenceTables are handed to the server call,
            ' and the count shown is the number of names it returns.
            _t = App.NetObjects.Referenz.GetCanEditRefTables(tdd.EditReferenceTables)
            If _t.Count > 0 Then usertext.Append("Referenztabellen: " & _t.Count & vbCrLf)

            _r = App.NetObjects.Referenz.GetCanEditUserRefLists()
            If _r.Count > 0 Then usertext.Append("Benutzer-Referenzlisten: " & _r.Count & vbCrLf)

            _r = App.NetObjects.Referenz.GetCanEditBiotopLists()
            If _r.Count > 0 Then usertext.Append("Biotoplisten: " & _r.Count & vbCrLf)

            lblLoginResult.Text = usertext.ToString

        End If

    End Sub

#Region "Datenbankstruktur prüfen"

    ''' <summary>
    ''' Connects to the chosen database, confirms it is a reference database, then creates the
    ''' structure if needed; each failure shows a message and returns before the busy state is
    ''' started.
    ''' </summary>
    Private Sub CheckDataBase()

        Dim RefEditor As New clsReferenzEditor(App)
        RefEditor.Eigentuemer = Me

        If optDatenbank.SelectedIndex = cStandarddatenbank Then
            If Not RefEditor.DataBase_SetDataBaseStandard Then
                Zeigefehler("Keine Verbindung zur Datenbank", "Es konnte keine Verbindung mit der ausgewählten Datenbank hergestellt werden." & vbCrLf & vbCrLf & "Bitte wählen Sie eine andere Datenbank aus.")
                Exit Sub
            End If
        Else
            ' The user database is opened with the Tag string, not the displayed Value.
            If Not RefEditor.DataBase_SetDataBasePath(txtReferenzdatenbankConnectionString.Tag) Then
                Zeigefehler("Keine Verbindung zur Datenbank", "Es konnte keine Verbindung mit der ausgewählten Datenbank hergestellt werden." & vbCrLf & vbCrLf & "Bitte wählen Sie eine andere Datenbank aus.")
                Exit Sub
            End If
        End If

        If Not RefEditor.DataBase_IsReferenzDB Then
            Zeigefehler("Keine Referenz-Datenbank", "Die ausgewählte Datenbank ist keine MultiBaseCS Referenz-Datenbank." & vbCrLf & vbCrLf & "Bitte wählen Sie eine andere Datenbank aus.")
            Exit Sub
        End If

        ' BusyStart runs only on this branch, while BusyEnd below is reached after either branch.
        If RefEditor.DataBase_MustCheckDataBaseStructure Then
            App.BusyStart("CheckReferenzDataBase")
            If Not RefEditor.DataBase_CheckDataBaseStructure Then
                Zeigefehler("Tabellenstruktur nicht erstellt", "Die notwendige Tabellenstruktur konnte in der ausgewählten Datenbank nicht erzeugt werden." & vbCrLf & vbCrLf & "Bitte wählen Sie eine andere Datenbank aus.")
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Datenbankstruktur erstellt", "Die erforderliche Datenbankstruktur wurde erstellt.",
                                           App.Version.AppTitle,
                                           Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
            End If
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Datenbankstruktur vorhanden", "Die ausgewählte MultiBaseCS Referenz-Datenbank besitzt die erforderliche Datenbankstruktur.",
                                           App.Version.AppTitle,
                                           Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
        End If

        App.BusyEnd("CheckReferenzDataBase")

        ' Restores the normal cursor once the check has finished, whichever message was shown.
        SetzeZeiger()

    End Sub

    ''' <summary>
    ''' Resets the cursor before showing the warning, so the early exits in CheckDataBase, which
    ''' skip the SetzeZeiger call at its end, still leave a normal cursor.
    ''' </summary>
    Private Sub Zeigefehler(ByVal Hauptanweisung As String, ByVal Meldung As String)

        SetzeZeiger()
        clsTaskDialog.ZeigeMeldung(Nothing, Hauptanweisung, Meldung,
                                   App.Version.AppTitle,
                                   Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)

    End Sub

    Private Sub SetzeZeiger()

        UseWaitCursor = False
        Cursor = Cursors.Default

    End Sub

#End Region

    ''' <summary>
    ''' Adds search keywords keyed by control name to those from the base class; Dictionary.Add
    ''' throws if the base already holds one of these keys.
    ''' </summary>
    Protected Overrides Function Synonyme() As Dictionary(Of String, String)

        Dim dicSyn As Dictionary(Of String, String) = MyBase.Synonyme()
        dicSyn.Add("txtReferenzdatenbankConnectionString", "UDL Verbindungszeichenfolge ConnectionString SQL Server Referenzdatenbank")
        dicSyn.Add("optDatenbank", "Referenzdatenbank Standarddatenbank eigene Datenbank Artenliste")
        dicSyn.Add("cmdReloadRefLists", "Referenzlisten neu laden initialisieren importieren Artenliste")

        Return dicSyn

    End Function


    ' Folder of the connection file last chosen on this page; the text box holds a connection string.
    Private _LastFolder As String = ""

    ''' <summary>
    ''' Which source the stored connection string comes from decides what happens: an ini-file admin
    ''' value or a database parameter only shows a notice, and every other source lets the user pick
    ''' a connection file.
    ''' </summary>
    Private Sub txtReferenzdatenbankConnectionString_ButtonClick(ByVal Sender As Object) Handles txtReferenzdatenbankConnectionString.ButtonClick

        Dim [of] As OpenFileDialog
        Dim _file As String = ""

        Select Case App.Parameter.ConnectionStringReferenz.SourceType

            Case clsApplication_Parameter.eApplicationParameterType.IniFileAdminValue
                clsTaskDialog.ZeigeMeldung(Nothing, "Einstellung durch Ini-Datei festgelegt", "Die Datenbankverbindung wird durch Einstellungen in der Ini-Datei festgelegt." & vbCrLf & vbCrLf & "Sie können diese Einstellung hier nicht verändern.",
                                           App.Version.AppTitle,
                                           Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)

            Case clsApplication_Parameter.eApplicationParameterType.ParameterValue
                clsTaskDialog.ZeigeMeldung(Nothing, "Einstellung durch Datenbank festgelegt", "Die Datenbankverbindung wird durch Einstellungen in der Datenbank festgelegt." & vbCrLf & vbCrLf & "Sie können diese Einstellung hier nicht verändern.",
                                           App.Version.AppTitle,
                                           Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)

            Case Else
                [of] = New OpenFileDialog
                With [of]
                    If _LastFolder.Trim <> "" Then
                        If IO.Directory.Exists(_LastFolder) Then
                            .InitialDirectory = _LastFolder
                        End If
                    End If
                    .Filter = "Microsoft Data Link Datei|*.udl|Connection-String Datei|*.ConnectionString|Alle unterstützen Dateien|*.udl;*.ConnectionString"
                    ' Index 3 selects the third filter pair, the one that shows both .udl and
                    ' .ConnectionString files.
                    .FilterIndex = 3
                    .Title = "Verbindungsdatei zur Referenzdatenbank auswählen"
                    If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                    _file = .FileName
                End With

                ' A blank or missing path leaves the current connection unchanged; only a valid
                ' pick updates the remembered folder.
                If _file.Trim = "" Then Exit Sub
                If Not IO.File.Exists(_file) Then Exit Sub
                _LastFolder = IO.Path.GetDirectoryName(_file)

                Dim udl As New clsUDLData
                udl.FromUDLFile(_file)
                ' The Tag is set before Value because assigning Value raises ValueChanged, which
                ' copies the Tag into the settings and would otherwise store the previous string.
                txtReferenzdatenbankConnectionString.Tag = udl.ConnectionString(False, False)
                txtReferenzdatenbankConnectionString.Value = udl.ConnectionString(False, True)

        End Select

    End Sub

    ''' <summary>
    ''' Choosing a connection file implies the user database, so the option group switches to it; if
    ''' the index actually changes, SelectedIndexChanged also sets UseConnectionStringDataBase.
    ''' </summary>
    Private Sub txtReferenzdatenbankConnectionString_ValueChanged(ByVal Sender As Object) Handles txtReferenzdatenbankConnectionString.ValueChanged

        If Laedt Then Exit Sub
        If _Options Is Nothing Then Exit Sub

        optDatenbank.SelectedIndex = cBenutzerdatenbank

        MerkeAenderung()

        _Options.ConnectionStringReferenz = txtReferenzdatenbankConnectionString.Tag

    End Sub

    ''' <summary>
    ''' Only index 1 counts as using the connection string, so any other index stores False.
    ''' </summary>
    Private Sub optDatenbank_SelectedIndexChanged(sender As Object, e As EventArgs) Handles optDatenbank.SelectedIndexChanged

        If Laedt Then Exit Sub
        If _Options Is Nothing Then Exit Sub

        MerkeAenderung()

        _Options.UseConnectionStringDataBase = (optDatenbank.SelectedIndex = cBenutzerdatenbank)

    End Sub

    Private Sub cmdCheckDataBase_Click(sender As Object, e As EventArgs) Handles cmdCheckDataBase.Click
        CheckDataBase()
    End Sub

    ''' <summary>
    ''' The standard database is imported through a fixed connection string built from this
    ''' machine's name and the MULTIBASECS instance; the user database needs a connection file to
    ''' have been chosen first, or a warning is shown instead.
    ''' </summary>
    Private Sub cmdReloadRefLists_Click(sender As Object, e As EventArgs) Handles cmdReloadRefLists.Click

        If optDatenbank.SelectedIndex = cStandarddatenbank Then
            ' Referenzdatenbank auf dem MultiBaseCS Server einlesen
            App.DoImportReferenzData("Provider=SQLOLEDB.1;Password=PASSWORD_PLACEHOLDER;User ID=MultiBaseCS_HomeUser;Initial Catalog=MultiBaseCS_Referenz;Data Source=" & System.Environment.MachineName & "\MULTIBASECS")
        Else
            ' The Tag is tested, not the displayed Value, because the Tag is the string passed on
            ' to the import.
            If String.IsNullOrWhiteSpace(txtReferenzdatenbankConnectionString.Tag) Then
                Zeigefehler("Keine Verbindungsdatei ausgewählt", "Bitte wählen Sie zuerst die Verbindungsdatei zur Referenzdatenbank aus.")
            Else
                App.DoImportReferenzData(txtReferenzdatenbankConnectionString.Tag)
            End If
        End If

    End Sub

End Class
End Namespace
