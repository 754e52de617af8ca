' Creates a new record or edits an existing one in a dialog, using a clsBeobachter object whose
' ID_Personentyp is set to Zentrale on saving. The caller sets Application and ID_Beobachter
' before showing the form. Load restores the window size and position. Shown builds _Beobachter,
' resets and fills the fields and lookup lists, and then locks them according to CanEdit. The OK
' handler copies the fields back and stores the record; if storing succeeds, it hands the new ID
' back through ID_Beobachter. Closing saves the window state, and KeinRechtGrund uses _Beobachter
' for its per-record check once Shown has set it.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses.clsTaskDialogButton
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components

Namespace DevEx
Public Class frmEditZentrale

#Region "Eigenschaften"

    ''' <summary>
    ''' Key under which RestoreFormStatus and SaveFormStatus keep this form's size and position
    ''' between openings.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditZentrale"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditZentrale"

    ''' <summary>
    ''' Record being created or edited. It is Nothing until Shown runs, so KeinRechtGrund skips the
    ''' per-record check before then.
    ''' </summary>
    Private _Beobachter As clsBeobachter

    ''' <summary>
    ''' Must be set before the form is shown. Load and Closing exit early when it is Nothing, but
    ''' Shown and KeinRechtGrund use it without a check.
    ''' </summary>
    Public Property Application As clsApplication = Nothing

    ''' <summary>
    ''' 0 means a new record. After a successful OK it holds the stored record's ID, so the caller
    ''' can read it back.
    ''' </summary>
    Public Property ID_Beobachter As Integer = 0

    ''' <summary>
    ''' Re-runs every rights check on each access, so Shown evaluates the rules many times. True
    ''' only when no refusal reason is found.
    ''' </summary>
    Public ReadOnly Property CanEdit() As Boolean
        Get
            Return KeinRechtGrund() = ""
        End Get
    End Property
#End Region

#Region "Methoden"

    ''' <summary>
    ''' Checks in a fixed order and returns the first refusal: guest user group, then an application
    ''' type other than Server, then the missing BirdBase edit right, then the record's own CanEdit.
    ''' If the record refuses but gives only blanks as its reason, a generic message is returned
    ''' instead.
    ''' </summary>
    Private Function KeinRechtGrund() As String
        If Application.User.UserGroup = clsEnums.eUserGroup.Gast Then Return "Sie besitzen keine Berechtigung, Zentralen zu bearbeiten."
        If Application.Version.AppType <> clsEnums.eAppType.Server Then Return "Zentralen werden nur in der Server-Ausgabe bearbeitet."
        If Not Application.UserRights.AllowEditBirdBaseOrte Then Return "Sie besitzen kein Recht, BirdBase-Daten zu bearbeiten."
        If Not _Beobachter Is Nothing Then
            Dim KeinRecht As String = ""
            If Not _Beobachter.CanEdit(KeinRecht, False) Then
                Return If(KeinRecht.Trim = "", "Sie besitzen keine Berechtigung, diese Zentrale zu bearbeiten.", KeinRecht)
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Loads the tblBeobachter list only when the control has no table yet or the dataset is no
    ''' longer cached; otherwise it reuses the loaded table. A blank selection becomes EmptyItemText
    ''' so the empty entry is shown selected.
    ''' </summary>
    Private Sub FuelleZentralen(ByVal Auswahl As FilterTextBox, ByVal SelectedValue As String)
        Dim MitAlle As New List(Of String)
        Dim Wert As String = SelectedValue
        If Wert.Trim = "" Then Wert = Application.NetObjects.ComboBoxDatasets.EmptyItemText

        If Auswahl.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.tblBeobachter) Then
            MitAlle.Clear()
            MitAlle.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblBeobachter))
            With Auswahl
                .Type = FilterTextBox.eType.AutoCompleteAppendStringHeader
                .OwnerForm = ParentForm
                ' The value column is "Zentrale" rather than ValueMember, so the control's value
                ' is that column's text. The OK handler compares this text with the short code.
                .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.tblBeobachter, True, 0, , "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblBeobachter), "Zentrale", MitAlle)
            End With
        End If
        If Auswahl.MustRefresh Then Auswahl.Refresh()
        Auswahl.Value = Wert
    End Sub

    ''' <summary>
    ''' Country lookup whose rows are filtered to regions of type Land. A blank selection becomes
    ''' the formatted empty GUID.
    ''' </summary>
    Private Sub FuelleLand(ByVal SelectedValue As String)
        Dim MitAlle As New List(Of String)
        Dim Wert As String = SelectedValue
        If Wert.Trim = "" Then Wert = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

        If txtLand.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.tlkpRegion) Then
            MitAlle.Clear()
            MitAlle.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tlkpRegion))
            With txtLand
                .Type = FilterTextBox.eType.AutoCompleteAppendStringHeader
                .OwnerForm = ParentForm
                Dim Filter As String = "ID_Regiontyp=" & CInt(clsEnums.eRegiontyp.Land)
                .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.tlkpRegion, True, 0, , Filter, ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tlkpRegion), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.tlkpRegion), MitAlle)
            End With
        Else
            ' When the table is reused, ClearValues is called on it before the selected value is
            ' checked.
            With txtLand
                Application.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tlkpRegion)
            End With
        End If

        ' Adds the selected value to the table when it is missing, so the assignment of Value at
        ' the end finds a matching row.
        If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtLand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tlkpRegion, Wert) Then
            With txtLand
                Application.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tlkpRegion, Wert)
            End With
        End If

        If txtLand.MustRefresh Then txtLand.Refresh()
        txtLand.Value = Wert
    End Sub

    ''' <summary>
    ''' Numeric lookup used for language and addressing. Only a numeric selection is kept: "3" stays
    ''' "3", while "" or "abc" becomes "0". The table is reloaded or reused the same way as in
    ''' FuelleLand.
    ''' </summary>
    Private Sub FuelleStandardliste(ByVal Auswahl As FilterTextBox, ByVal Datensatz As clsComboBoxDatasets.eComboDatasetTyp, ByVal SelectedValue As String)
        Dim MitAlle As New List(Of String)
        Dim Wert As String = "0"
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(SelectedValue) Then Wert = SelectedValue

        If Auswahl.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(Datensatz) Then
            MitAlle.Clear()
            MitAlle.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(Datensatz))
            With Auswahl
                .Type = FilterTextBox.eType.AutoCompleteAppendStringHeader
                .OwnerForm = ParentForm
                .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(Datensatz, True, 0, , "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(Datensatz), Application.NetObjects.ComboBoxDatasets.ValueMember(Datensatz), MitAlle)
            End With
        Else
            With Auswahl
                Application.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, Datensatz)
            End With
        End If

        If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(Auswahl.DataTable, Datensatz, Wert) Then
            With Auswahl
                Application.NetObjects.ComboBoxDatasets.AddValue(.DataTable, Datensatz, Wert)
            End With
        End If

        If Auswahl.MustRefresh Then Auswahl.Refresh()
        Auswahl.Value = Wert
    End Sub

    ''' <summary>
    ''' Turns a Nothing value into "", so callers can Trim, ToUpper or compare the result without a
    ''' null check.
    ''' </summary>
    Private Function Auswahlwert(ByVal Auswahl As FilterTextBox) As String
        Return If(Auswahl.Value?.ToString(), "")
    End Function

#End Region

#Region "Ereignismethoden"

    Private Sub frmEditZentrale_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        ' ID 0 selects the new-record path; any other ID loads that record.
        If ID_Beobachter = 0 Then
            ' Neuanlage
            BearbeitungTitelSetzen(Root, "Zentrale", "Neue Zentrale", True, "")
            _Beobachter = New clsBeobachter(Application, 0)

            ' #### Datenübergabe an die Eingabefelder >>>
            ClearData()
            ' Guid.Empty.ToString is not blank, so FuelleLand uses it as given and does not apply
            ' FormatGUID_Std.
            FuelleLand(Guid.Empty.ToString)
            FuelleStandardliste(txtSprache, clsComboBoxDatasets.eComboDatasetTyp.tlkpSprache, "0")
            FuelleZentralen(txtAlias, "")
            FuelleZentralen(txtVerweis, "")
            FuelleStandardliste(txtAdressierung, clsComboBoxDatasets.eComboDatasetTyp.tlkpAdressierung, "0")
            ' Placeholder text shown until the record has been stored and has a GUID.
            txtGUIDZentrale.Value = "Neuer Eintrag"
            chkIsVisible.Checked = True
            ' #### <<< Datenübergabe an die Eingabefelder ####

        Else
            ' Editieren
            _Beobachter = New clsBeobachter(Application, ID_Beobachter)
            ' The record's Beobachter text is passed as the title detail in edit mode; the
            ' new-record path passes "".
            BearbeitungTitelSetzen(Root, "Zentrale", "Neue Zentrale", False, _Beobachter.Beobachter)

            ' #### Datenübergabe an die Eingabefelder >>>
            ClearData()
            ' ClearData has already run, so any field not listed here keeps its default value.
            With _Beobachter
                txtBemerkung.Value = .Bemerkung
                txtBeringungszentrale.Value = .Beobachter
                txteMail.Value = .eMail
                txtGUIDZentrale.Value = .GUID_Beobachter
                txtMobiltelefon.Value = .Mobiltelefon
                txtOrt.Value = .Ort
                txtPLZ.Value = .PLZ
                txtStrasse.Value = .Strasse
                txtTelefon.Value = .Telefon
                txtEuring.Value = .Euring
                txtFax.Value = .Fax
                txtInschrift.Value = .Inschrift
                txtKontakt.Value = .Nachname
                txtKuerzel.Value = .Zentrale
                txtNamenszusatz.Value = .Namenszusatz
                chkIsVisible.Checked = .Flag_Visible
                chkHomeZentrale.Checked = .Flag_HomeZentrale
                chkAktuell.Checked = .Flag_Aktuell
            End With
            FuelleLand(_Beobachter.GUID_Region)
            ' CStr(CInt(...)) gives the numeric string that FuelleStandardliste requires, for
            ' example 2 becomes "2".
            FuelleStandardliste(txtSprache, clsComboBoxDatasets.eComboDatasetTyp.tlkpSprache, CStr(CInt(_Beobachter.ID_Sprache)))
            FuelleZentralen(txtAlias, _Beobachter.Alias_Zentrale)
            FuelleZentralen(txtVerweis, _Beobachter.Verweis_Zentrale)
            FuelleStandardliste(txtAdressierung, clsComboBoxDatasets.eComboDatasetTyp.tlkpAdressierung, CStr(CInt(_Beobachter.ID_Adressierung)))
            ' #### <<< Datenübergabe an die Eingabefelder ####
        End If

        ' Every input follows CanEdit except txtGUIDZentrale, which this block leaves unchanged.
        chkIsVisible.Enabled = CanEdit
        txtBeringungszentrale.IsReadOnly = Not CanEdit
        txtKuerzel.IsReadOnly = Not CanEdit
        txtNamenszusatz.IsReadOnly = Not CanEdit
        txtKontakt.IsReadOnly = Not CanEdit
        txtOrt.IsReadOnly = Not CanEdit
        txtPLZ.IsReadOnly = Not CanEdit
        txtStrasse.IsReadOnly = Not CanEdit
        txteMail.IsReadOnly = Not CanEdit
        txtMobiltelefon.IsReadOnly = Not CanEdit
        txtFax.IsReadOnly = Not CanEdit
        txtTelefon.IsReadOnly = Not CanEdit
        txtBemerkung.IsReadOnly = Not CanEdit
        txtAdressierung.IsReadOnly = Not CanEdit
        txtAlias.IsReadOnly = Not CanEdit
        txtVerweis.IsReadOnly = Not CanEdit
        txtSprache.IsReadOnly = Not CanEdit
        txtLand.IsReadOnly = Not CanEdit
        txtEuring.IsReadOnly = Not CanEdit
        txtInschrift.IsReadOnly = Not CanEdit
        chkAktuell.Enabled = CanEdit
        chkHomeZentrale.Enabled = CanEdit

        txtBeringungszentrale.FocusEditor()
        With FormFooter
            ' The OK and Apply buttons are disabled without rights; the OK handler checks CanEdit
            ' again as well.
            .OKButtonEnabled = CanEdit
            .ApplyButtonEnabled = CanEdit
        End With

        ' Passes the current rights result and the first refusal reason, with a fallback text for
        ' the case where no reason is given.
        KeinRechtAnzeigen(CanEdit, KeinRechtGrund, "Sie besitzen keine Berechtigung, diese Zentrale zu bearbeiten.", False)

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    Private Sub frmEditZentrale_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Application Is Nothing Then Exit Sub
        ' Defaults of centred and normal window state apply when nothing has been saved under
        ' cRegistryName.
        Application.NetObjects.Controls.RestoreFormStatus(Me, Application.Version.AppTitle, cRegistryName, Width, Height, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
    End Sub

    Private Sub frmEditZentrale_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If Application Is Nothing Then Exit Sub
        ' Runs on every close, so the window state is saved after both OK and Cancel, since both
        ' handlers call Close.
        Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Resets to new-record defaults: "0" for language and addressing, the empty GUID for country,
    ''' Aktuell and Visible checked, HomeZentrale unchecked. The Fuelle calls afterwards set the
    ''' list values again.
    ''' </summary>
    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtBeringungszentrale.Value = ""
        txteMail.Value = ""
        txtGUIDZentrale.Value = ""
        txtMobiltelefon.Value = ""
        txtKontakt.Value = ""
        txtOrt.Value = ""
        txtPLZ.Value = ""
        txtStrasse.Value = ""
        txtTelefon.Value = ""
        txtEuring.Value = ""
        txtFax.Value = ""
        txtInschrift.Value = ""
        txtKuerzel.Value = ""
        txtNamenszusatz.Value = ""
        txtAlias.Value = ""
        txtVerweis.Value = ""
        txtSprache.Value = "0"
        txtLand.Value = Guid.Empty.ToString
        txtAdressierung.Value = "0"
        chkAktuell.Checked = True
        chkIsVisible.Checked = True
        chkHomeZentrale.Checked = False
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Closes without copying any field into _Beobachter, so nothing is stored.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If Not CanEdit Then Exit Sub
        With _Beobachter
            .ID_Personentyp = clsEnums.ePersonentyp.Zentrale
            .Beobachter = txtBeringungszentrale.Value.Trim
            ' Short code is stored upper-cased; the alias and reference comparisons below also
            ' compare upper-cased text.
            .Zentrale = txtKuerzel.Value.Trim.ToUpper
            .Namenszusatz = txtNamenszusatz.Value.Trim
            .Nachname = txtKontakt.Value.Trim
            .Strasse = txtStrasse.Value.Trim
            .Ort = txtOrt.Value.Trim
            .PLZ = txtPLZ.Value.Trim
            .eMail = txteMail.Value.Trim
            .Mobiltelefon = txtMobiltelefon.Value.Trim
            .Telefon = txtTelefon.Value.Trim
            .Fax = txtFax.Value.Trim
            .Bemerkung = txtBemerkung.Value.Trim
            ' CInt relies on the fill step having forced these values to numeric strings.
            .ID_Sprache = CInt(txtSprache.Value)
            .ID_Adressierung = CInt(txtAdressierung.Value)
            ' Region GUID is taken untrimmed from the country control.
            .GUID_Region = Auswahlwert(txtLand)
            .Euring = txtEuring.Value.Trim
            .Inschrift = txtInschrift.Value.Trim
            .Flag_Aktuell = chkAktuell.Checked
            .Flag_Visible = chkIsVisible.Checked
            .Flag_HomeZentrale = chkHomeZentrale.Checked

            ' Choosing the empty entry, compared case-insensitively, clears the alias.
            If Auswahlwert(txtAlias).Trim.ToLower = Application.NetObjects.ComboBoxDatasets.EmptyItemText.Trim.ToLower Then
                .Alias_Zentrale = ""
            Else
                ' An alias equal to the record's own short code leaves Alias_Zentrale unchanged.
                ' For example, short code "abc" with alias "ABC" keeps the previous alias.
                If Auswahlwert(txtAlias).Trim.ToUpper <> txtKuerzel.Value.Trim.ToUpper Then .Alias_Zentrale = Auswahlwert(txtAlias).Trim.ToUpper
            End If
            ' Same rules for the reference: the empty entry clears it, and a value equal to the
            ' own short code leaves it unchanged.
            If Auswahlwert(txtVerweis).Trim.ToLower = Application.NetObjects.ComboBoxDatasets.EmptyItemText.Trim.ToLower Then
                .Verweis_Zentrale = ""
            Else
                If Auswahlwert(txtVerweis).Trim.ToUpper <> txtKuerzel.Value.Trim.ToUpper Then .Verweis_Zentrale = Auswahlwert(txtVerweis).Trim.ToUpper
            End If

            ' Only a successful Store copies the ID back and closes with OK; on failure the dialog
            ' stays open for correction.
            If .Store(False, False) Then
                ' Store ist OK > Dialog schließen
                ID_Beobachter = .ID_Beobachter
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            Else
                ' Daten konnten nicht gespeichert werden
                Dim Errors As List(Of String) = .LastCanStoreErrors
                ' Lists each error on its own line under a heading. If Store fails with an empty
                ' error list, no message appears.
                If Errors.Count > 0 Then ZeigeMeldung(Nothing, "Daten nicht gespeichert", StringListToString(Errors, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbCrLf), Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        End With
    End Sub

#End Region

End Class
End Namespace
