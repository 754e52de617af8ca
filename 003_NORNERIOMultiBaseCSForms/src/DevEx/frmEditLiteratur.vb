' Lets the user create or edit a single literature source record (clsLiteratur) in a dialog. When
' the form is shown, ID_Literatur decides between a new and an existing record. The fields are
' then cleared, the four drop-down lists are filled from fixed defaults plus the distinct values
' already in tblLiteratur, the record's values are loaded, and guests are locked out. OK validates
' the year, copies the trimmed field values back into the record and calls Store. On success it
' hands the new ID back through ID_Literatur; otherwise it shows the record's error list. The
' placeholder "- keine Auswahl -" stands for an empty value both when loading and when saving.
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Public Class frmEditLiteratur
    ''' <summary>
    ''' Key under which the window status is restored in Load and saved in Closing.
    ''' </summary>
    Private Const cRegistryName = "Forms.frmEditLiteratur"
    ''' <summary>
    ''' Always the first entry of every drop-down list. AuswahlSetzen maps an empty value to it, and
    ''' Auswahlwert maps it back to "" before saving.
    ''' </summary>
    Private Const cKeineAuswahl = "- keine Auswahl -"
    ''' <summary>
    ''' Created only in the Shown handler. FillCombos, FuelleAuswahl and the OK handler all
    ''' dereference it, so they depend on Shown having run first.
    ''' </summary>
    Private _Literatur As clsLiteratur

    Public Property Application As clsApplication
    ''' <summary>
    ''' 0 means a new record. After a successful Store it holds the stored record's ID, so the
    ''' caller can read it once the dialog returns OK.
    ''' </summary>
    Public Property ID_Literatur As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Caps eight free-text fields at 255 characters; title, subtitle, keyword, year and file name
    ''' are not limited here.
    ''' </summary>
    Private Sub InitForm()
        txtBandNr.MaxLength = 255
        txtHeft.MaxLength = 255
        txtJahrgang.MaxLength = 255
        txtJournal.MaxLength = 255
        txtSeiten.MaxLength = 255
        txtSignatur.MaxLength = 255
        txtVerlag.MaxLength = 255
        txtVermerk.MaxLength = 255
    End Sub

    Private Sub FillCombos()
        ' Without a database connection no list is filled. AuswahlSetzen then only sets the value,
        ' because the control has no DataTable to extend.
        If _Literatur.Application.Database.OLEDBConnection Is Nothing Then Return
        ' Author and journal get no defaults, only the values already used in the table.
        FuelleAuswahl(txtAutor, {}, "SELECT Autor FROM tblLiteratur", "Autor")
        FuelleAuswahl(txtDokumententyp,
                      {"Buch", "Bericht", "Gutachten", "Kapitel in einem Buch", "Diplomarbeit",
                       "Dissertation/ Habilitation", "Unveröffentlichtes Manuskript", "Webangebot", "Zeitschriftenaufsatz",
                       "Sonstiges"},
                        "SELECT Dokumententyp FROM tblLiteratur",
                        "Dokumententyp")
        FuelleAuswahl(txtZeitschrift, {}, "SELECT Zeitschrift FROM tblLiteratur", "Zeitschrift")
        FuelleAuswahl(txtVorhanden,
                      {"Abschrift", "Original", "Fotokopie", "Digitales Dokument", "sonstiges"},
                      "SELECT Vorhanden FROM tblLiteratur",
                      "Vorhanden")
    End Sub

    ''' <summary>
    ''' Builds a one-column table for a drop-down. Example: defaults {"Buch"} and rows "buch ",
    ''' "Atlas" and an empty value give "Buch" (the default wins the case-insensitive duplicate
    ''' check), then "Atlas"; the empty value is skipped. After sorting and inserting the
    ''' placeholder the list is placeholder, Atlas, Buch.
    ''' </summary>
    Private Sub FuelleAuswahl(Auswahl As FilterTextBox, Vorgaben As String(), SQL As String, Spalte As String)
        Dim Werte As New List(Of String)
        ' HashSet.Add returns False for a duplicate, so a single call both tests for and records a
        ' value, ignoring case under the current culture.
        Dim vorhandeneWerte As New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
        Dim DS As DataSet
        Dim DT As New DataTable

        For Each Wert In Vorgaben
            If (vorhandeneWerte.Add(Wert.Trim)) Then Werte.Add(Wert.Trim)
        Next
        ' The query runs on the record's connection and transaction, so it sees uncommitted rows
        ' of that transaction.
        DS = Application.NetObjects.Access.GetDataSet(_Literatur.Application.Database.OLEDBConnection, SQL, _Literatur.Application.Database.CommandTimeOut, False, _Literatur.Application.Database.OLEDBTransaction, True, 0)
        If DS IsNot Nothing AndAlso DS.Tables.Count > 0 Then
            For Each R As DataRow In DS.Tables(0).Rows
                ' Values are trimmed before comparing, and blank or whitespace-only cells never
                ' become list entries.
                Dim Wert As String = CStr(NZ(R(Spalte), "")).Trim
                If Wert <> "" AndAlso vorhandeneWerte.Add(Wert) Then
                    Werte.Add(Wert)
                End If
            Next
        End If
        DS?.Dispose()
        ' Sorting happens after the merge, so the defaults lose their given order. The placeholder
        ' is inserted afterwards so it stays at the top.
        Werte.Sort(StringComparer.CurrentCultureIgnoreCase)
        Werte.Insert(0, cKeineAuswahl)

        DT.Columns.Add("Wert", GetType(String))
        For Each Wert In Werte
            DT.Rows.Add(Wert)
        Next
        With Auswahl
            .Type = FilterTextBox.eType.DropDownList
            .OwnerForm = Me
            ' The same column serves as both the stored value and the displayed text.
            .AddDataTable(DT, "Wert", "Wert", New List(Of String) From {"Wert"})
            If .MustRefresh Then .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Selects a value, first adding it to the list if it is missing, so a stored value that the
    ''' list lacks can still be shown.
    ''' </summary>
    Private Sub AuswahlSetzen(Auswahl As FilterTextBox, Wert As String)
        Dim SuchWert As String = If(Wert, "").Trim

        If SuchWert = "" Then SuchWert = cKeineAuswahl
        Dim DT As DataTable = Auswahl.DataTable
        ' Single quotes are doubled so that a value like O'Brien does not break the filter
        ' expression.
        If DT IsNot Nothing AndAlso DT.Select("Wert = '" & SuchWert.Replace("'", "''") & "'").Length = 0 Then
            DT.Rows.Add(SuchWert)
        End If
        Auswahl.Value = SuchWert
    End Sub


    ''' <summary>
    ''' Sizes the visibility layout item so the checkbox gets exactly its best size. Example: item
    ''' 200, checkbox 150, best size 120 gives 170. Setting min and max to the same width stops the
    ''' layout from stretching the item.
    ''' </summary>
    Private Sub SichtbarBreiteSetzen()
        Dim gewünschteBreite As Integer = itemIsVisible.Width - chkIsVisible.Width + chkIsVisible.CalcBestSize.Width
        itemIsVisible.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemIsVisible.MinSize = New Size(gewünschteBreite, 0)
        itemIsVisible.MaxSize = New Size(gewünschteBreite, 0)
    End Sub

    ''' <summary>
    ''' The checkbox's best size scales with DPI, so the width is recomputed after a DPI change.
    ''' </summary>
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)

        SichtbarBreiteSetzen()
    End Sub

    Private Sub frmEditLiteratur_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Order matters here: the record must exist before FillCombos reads its connection, the
        ' lists must be filled before AuswahlSetzen, and RechteSetzen runs last so the locks apply
        ' to the loaded fields.
        SichtbarBreiteSetzen()
        InitForm()
        If ID_Literatur = 0 Then
            ' Neuen Eintrag erzeugen
            _Literatur = New clsLiteratur(Application)
            ClearData()
            Text = "Literaturquelle hinzufügen"
            BearbeitungTitelSetzen(Root,
                                   "Literaturquelle",
                                   "Neue Literaturquelle",
                                   True,
                                   "")
            ' ClearData unchecks this box, so new entries are explicitly made visible by default.
            chkIsVisible.Checked = True
            ' Placeholder text until Store assigns a real GUID.
            txtGUIDLiteratur.Value = "Neuer Eintrag"
            FillCombos()
            AuswahlSetzen(txtAutor, "")
            AuswahlSetzen(txtDokumententyp, "")
            AuswahlSetzen(txtVorhanden, "")
            AuswahlSetzen(txtZeitschrift, "")
        Else
            ' Bestehenden Eintrag bearbeiten
            _Literatur = New clsLiteratur(Application, ID_Literatur)
            ClearData()
            Text = "Literaturquelle bearbeiten"
            BearbeitungTitelSetzen(Root,
                                   "Literaturquelle",
                                   "Neue Literaturquelle",
                                   False,
                                   _Literatur.Titel)
            txtGUIDLiteratur.Value = _Literatur.GUID_Literatur
            FillCombos()
            With _Literatur
                txtDateiname.Value = .Dateiname
                txtHeft.Value = .Heft
                ' A year of 0 or less leaves the field empty, matching the OK handler, which saves
                ' an empty year as 0.
                If .Jahr > 0 Then txtJahr.Value = CStr(.Jahr)
                txtJahrgang.Value = .Jahrgang
                txtSchlagwort.Value = .Schlagwort
                txtSeiten.Value = .Seiten
                txtSignatur.Value = .Signatur
                txtTitel.Value = .Titel
                txtUntertitel.Value = .Untertitel
                txtVerlag.Value = .Verlag
                txtBandNr.Value = .BandNr
                txtVermerk.Value = .Vermerk
                txtJournal.Value = .Journal

                chkIsVisible.Checked = .Flag_Visible
                chkGeprueft.Checked = .Flag_Geprueft

                AuswahlSetzen(txtAutor, .Autor)
                AuswahlSetzen(txtDokumententyp, .Dokumententyp)
                AuswahlSetzen(txtVorhanden, .Vorhanden)
                AuswahlSetzen(txtZeitschrift, .Zeitschrift)
            End With
        End If

        RechteSetzen()
        txtTitel.FocusEditor()
    End Sub

    ''' <summary>
    ''' Only the Gast_1 group counts as guest; without an Application nobody is treated as a guest.
    ''' </summary>
    Private ReadOnly Property IstGast As Boolean
        Get
            Return Application IsNot Nothing AndAlso
                   Application.User.UserGroup = clsEnums.eUserGroup.Gast_1
        End Get
    End Property

    ''' <summary>
    ''' Locks every input field, both flags and the OK button for guests; the GUID field is not
    ''' touched.
    ''' </summary>
    Private Sub RechteSetzen()
        Dim darfBearbeiten As Boolean = Not IstGast

        ' Texteingaben aktivieren/sperren
        For Each txt In {txtTitel, txtUntertitel, txtJahr, txtJahrgang, txtJournal, txtHeft,
                         txtSeiten, txtBandNr, txtVerlag, txtSignatur, txtSchlagwort, txtVermerk}
            txt.IsReadOnly = Not darfBearbeiten
        Next
        ' Auswahlfelder aktivieren/sperren
        For Each Feld In {txtAutor, txtDokumententyp, txtZeitschrift, txtVorhanden}
            Feld.IsReadOnly = Not darfBearbeiten
        Next
        ' Dateiname (Button-Feld): als Ganzes sperren
        txtDateiname.IsReadOnly = Not darfBearbeiten
        ' Flags aktivieren/sperren
        chkIsVisible.Enabled = darfBearbeiten
        chkGeprueft.Enabled = darfBearbeiten
        ' OK-Button sperren
        FormFooter.OKButtonEnabled = darfBearbeiten

        ' Hands the permission result to the shared notice together with the text shown when
        ' editing is not allowed.
        KeinRechtAnzeigen(darfBearbeiten, "", "Sie besitzen keine Berechtigung, Literaturquellen zu bearbeiten.", False)
    End Sub

    Private Sub frmEditLiteratur_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Skips the status handling when no Application is set, since AppTitle would be
        ' unreachable.
        If Application Is Nothing Then Return
        Application.NetObjects.Controls.RestoreFormStatus(Me, Application.Version.AppTitle, cRegistryName, Width, Height)
    End Sub

    Private Sub frmEditLiteratur_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Application Is Nothing Then Return
        Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle, cRegistryName)
    End Sub

    Private Sub ClearData()
        txtDateiname.Value = ""
        txtHeft.Value = ""
        txtGUIDLiteratur.Value = ""
        txtJahr.Value = ""
        txtJahrgang.Value = ""
        txtSchlagwort.Value = ""
        txtSeiten.Value = ""
        txtSignatur.Value = ""
        txtTitel.Value = ""
        txtUntertitel.Value = ""
        txtVerlag.Value = ""
        ' The drop-down fields are reset to the placeholder rather than to "", even before their
        ' lists exist.
        txtAutor.Value = cKeineAuswahl
        txtDokumententyp.Value = cKeineAuswahl
        txtVorhanden.Value = cKeineAuswahl
        txtZeitschrift.Value = cKeineAuswahl
        txtJournal.Value = ""
        txtBandNr.Value = ""
        txtVermerk.Value = ""

        chkGeprueft.Checked = False
        chkIsVisible.Checked = False
    End Sub

    ''' <summary>
    ''' The value is trimmed only for the placeholder comparison; any other value is returned
    ''' untrimmed.
    ''' </summary>
    Private Function Auswahlwert(Auswahl As FilterTextBox) As String
        Dim Wert As String = If(Auswahl.Value?.ToString, "")

        If Wert.Trim = cKeineAuswahl Then Return "" Else Return Wert
    End Function

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim Errors As List(Of String)
        Dim jahr As Integer = 0

        ' An empty year is saved as 0. Otherwise only whole numbers from 1 up to next year are
        ' accepted: if the current year is Y, Y+1 passes and Y+2 or "ca. 1900" is rejected.
        ' Nothing is saved and focus returns to the field.
        If txtJahr.Value.Trim <> "" Then
            If Not Integer.TryParse(txtJahr.Value.Trim, jahr) OrElse
               jahr < 1 OrElse jahr > Date.Today.Year + 1 Then
                clsTaskDialog.
                    ZeigeMeldung(Nothing,
                                 "Ungültiges Jahr",
                                 "Bitte geben Sie das Jahr als ganze Zahl bis " & Date.Today.Year + 1 & " an.",
                                 Application.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Exclamation,
                                 MessageBoxDefaultButton.Button1)
                txtJahr.Focus()
                Return
            End If
        End If

        With _Literatur
            .Dateiname = txtDateiname.Value.Trim
            .Heft = txtHeft.Value.Trim
            .Jahr = jahr
            .Jahrgang = txtJahrgang.Value.Trim
            .Schlagwort = txtSchlagwort.Value.Trim
            .Seiten = txtSeiten.Value.Trim
            .Signatur = txtSignatur.Value.Trim
            .Titel = txtTitel.Value.Trim
            .Untertitel = txtUntertitel.Value.Trim
            .Verlag = txtVerlag.Value.Trim
            .BandNr = txtBandNr.Value.Trim
            .Vermerk = txtVermerk.Value.Trim
            .Journal = txtJournal.Value.Trim

            .Flag_Visible = chkIsVisible.Checked
            .Flag_Geprueft = chkGeprueft.Checked

            .Zeitschrift = Auswahlwert(txtZeitschrift)
            .Dokumententyp = Auswahlwert(txtDokumententyp)
            .Autor = Auswahlwert(txtAutor)
            .Vorhanden = Auswahlwert(txtVorhanden)
            ' On failure the form stays open so the input can be corrected. If Store fails with an
            ' empty error list, no message appears at all.
            If .Store Then
                ID_Literatur = .ID_Literatur
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
            Else
                Errors = .LastCanStoreErrors
                If Errors.Count > 0 Then
                    clsTaskDialog.
                        ZeigeMeldung(Nothing,
                                     "Daten nicht gespeichert",
                                     StringListToString(Errors,
                                                        "Die Daten konnten nicht gespeichert werden:",
                                                        "",
                                                        True,
                                                        "",
                                                        vbNewLine),
                                     Application.Version.AppTitle,
                                     MessageBoxButtons.OK,
                                     MessageBoxIcon.Exclamation,
                                     MessageBoxDefaultButton.Button1)
                End If
            End If
        End With
    End Sub

    Private Sub txtDateiname_ButtonClick(Sender As Object) Handles txtDateiname.ButtonClick
        Dim Registry As New NORNERIO.Standard.BaseClasses.clsRegistry
        Dim OpenFile As New OpenFileDialog
        Using OpenFile
        Dim FI As IO.FileInfo
        Dim Verzeichnis As String = ""
        Dim Datei As String

        ' Checked again here so a guest gets a message instead of a file dialog.
        If IstGast Then
            clsTaskDialog.
                ZeigeMeldung(Nothing,
                             "Keine Berechtigung",
                             "Sie besitzen keine Berechtigung, Literaturquellen zu bearbeiten.",
                             Application.Version.AppTitle,
                             MessageBoxButtons.OK,
                             MessageBoxIcon.Exclamation,
                             MessageBoxDefaultButton.Button1)
            Return
        End If

        With OpenFile
            .Filter = "Alle Dateien (*.*)|*.*"
            .FilterIndex = 1
            ' The setting holds the last chosen file's full path; only its directory is used as
            ' the start folder.
            Verzeichnis = Registry.Get34uAppSetting(Application.Version.AppTitle, "LastOpenLiteraturFile", "")
            If Verzeichnis <> "" Then
                FI = New IO.FileInfo(Verzeichnis)
                Verzeichnis = FI.DirectoryName
            End If
            .InitialDirectory = Verzeichnis
            .Title = "Literaturquelle öffnen"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.*"
            If .ShowDialog(Me) <> DialogResult.OK Then Return
            Datei = .FileName
            If Datei = "" Then Return
            ' The path is saved before the existence check below, so even a rejected file sets the
            ' next start folder.
            Registry.Save34uAppSetting(Application.Version.AppTitle, "LastOpenLiteraturFile", Datei)
        End With
        ' Only a path that exists at this moment is written into the field; otherwise the field
        ' keeps its old value.
        If Not IO.File.Exists(Datei) Then Return

        txtDateiname.Value = Datei
        End Using
    End Sub
End Class
End Namespace
