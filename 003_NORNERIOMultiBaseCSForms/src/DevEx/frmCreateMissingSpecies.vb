' Lets the user report a species that is missing from the species list and passes the report to
' Referenz.AddMissingSpecies. When shown, the form restores the reporter's name, e-mail and phone
' from stored form settings and fills the category list. Choosing a category loads the matching
' species groups. On OK it checks the required fields and tries to match the entered names against
' known species, asking for confirmation if one is found. It then sends the report and, on
' success, saves the contact data and clears the species fields.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmCreateMissingSpecies


#Region "Konstanten"

    ''' <summary>
    ''' Placeholder entry with key 0 in both combo boxes; every check in this form treats key 0 as
    ''' no selection.
    ''' </summary>
    Private Const cKeineAuswahl As String = "- keine Auswahl -"

#End Region


#Region "Declarations"

    ''' <summary>
    ''' Settings section under which the reporter's contact data is read in Shown and written after
    ''' a successful send.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmCreateMissingSpecies"

    Private _App As clsApplication
    ''' <summary>
    ''' Stays False until Shown has filled both combo boxes, so ValueChanged events raised while
    ''' txtKategorie is being filled do not rebuild txtGruppe.
    ''' </summary>
    Private _IsLoaded As Boolean = False

#End Region


#Region "Eigenschaften"

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Application = _App
        End Get
        Set(Value As clsApplication)
            ' Nothing is ignored, so an assigned application cannot be cleared; Shown and the OK
            ' handler dereference _App, so it must be set before the form is displayed.
            If Value Is Nothing Then Exit Property
            _App = Value
        End Set
    End Property

#End Region


#Region "Control Ereignisse"

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        ' The three fields marked here match the three checks at the start of the OK handler.
        MyBase.OnLoad(e)

        ' Pflichtfelder kennzeichnen
        Pflichtfelder.Kennzeichnen(Me.txtArtWissenschaftlich, True)
        Pflichtfelder.Kennzeichnen(Me.txtKategorie, True)
        Pflichtfelder.Kennzeichnen(Me.txtUserName, True)

    End Sub

    Private Sub frmCreateMissingSpecies_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The default empty string gives blank fields on first use; these values are only written
        ' back after a report was accepted.
        txtUserName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MelderName", "")
        txtUserEMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MelderEMail", "")
        txtUserTelefon.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MelderTelefon", "")

        With txtKategorie
            .Clear()
            .AddItem(0, cKeineAuswahl)
            ' Categories (tblKategorie) use the fixed keys 1 to 7. Key 0 is reserved for cKeineAuswahl, which the
            ' checks below treat as nothing chosen.
            For i = 1 To 7
                ' Each category's display text is looked up by its key in the in-memory category
                ' data.
                .AddItem(i, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien, CStr(i),
                    4))
            Next
            ' Starts on the placeholder; because _IsLoaded is still False, the resulting
            ' ValueChanged does not touch txtGruppe.
            .Value = CStr(0)
            .Refresh()
        End With

        With txtGruppe
            .Clear()
            .AddItem(0, cKeineAuswahl)
            .Value = CStr(0)
            ' The group list stays locked until a real category is chosen.
            .IsReadOnly = True
            .Refresh()
        End With

        _IsLoaded = True

    End Sub

    Private Sub txtKategorie_ValueChanged(Sender As Object) Handles txtKategorie.ValueChanged

        Dim iKategorie As Integer = 0

        If _IsLoaded = False Then Exit Sub

        ' A non-numeric value leaves iKategorie at 0, so it is handled like the placeholder.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtKategorie.Value) = True Then iKategorie = CInt(txtKategorie.Value)

        If iKategorie = 0 Then
            With txtGruppe
                .Clear()
                .AddItem(0, cKeineAuswahl)
                .Value = CStr(0)
                .IsReadOnly = True
                .Refresh()
            End With
        Else
            With txtGruppe
                .Clear()
                ' The group list is replaced by the species groups belonging to the chosen
                ' category and unlocked; switching back to key 0 restores the locked placeholder.
                .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Artengruppe, True,
                    iKategorie, 0, "", ""),
                    _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Artengruppe),
                    _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Artengruppe))
                .Value = CStr(0)
                .IsReadOnly = False
                .Refresh()
            End With
        End If

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' DialogResult is set before closing so the caller can tell a cancel from a normal close.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        Dim iRet As DialogResult
        Dim sBuilder As New Text.StringBuilder

        Dim Referenz As clsReferenz
        Dim Art As clsArt
        Dim sSynonyme As String = ""

        ' Prüfungen durchführen
        If txtArtWissenschaftlich.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine wissenschaftliche Artbezeichnung angegeben",
                    "Bitte geben Sie die wissenschaftliche Artbezeichnung an.", _App.Version.AppTitle,
                    MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            txtArtWissenschaftlich.FocusEditor()
            Exit Sub
        End If

        ' CInt relies on the combo value being one of the numeric keys added in Shown.
        If CInt(txtKategorie.Value) = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Kategorie ausgewählt", "Bitte wählen Sie eine Kategorie aus.",
                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            txtKategorie.FocusEditor()
            Exit Sub
        End If

        If txtUserName.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Name angegeben", "Bitte geben Sie Ihren Namen an.",
                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            txtUserName.FocusEditor()
            Exit Sub
        End If

        ' Ermittlung der Art zur Information des Nutzers und Abbruch, wenn Art schon bekannt ist (optional)
        Art = New clsArt(_App)

        ' Lookup cascade: the scientific name alone, then the scientific name with the author
        ' appended, then the German name. Each step runs only while ID_Art is still 0, so the
        ' first match wins. For example, if "Parus major" finds nothing and the author field holds
        ' "Linnaeus", the second step searches "Parus major Linnaeus".
        If Art.ID_Art = 0 AndAlso txtArtWissenschaftlich.Value.Trim <> "" Then
            Art.ArtFromString(txtArtWissenschaftlich.Value.Trim, CInt(txtKategorie.Value), True)
        End If
        If Art.ID_Art = 0 AndAlso txtArtWissenschaftlich.Value.Trim <> "" AndAlso txtAutor.Value.Trim <> "" Then
            Art.ArtFromString(txtArtWissenschaftlich.Value.Trim & " " & txtAutor.Value.Trim, CInt(txtKategorie.Value),
                              True)
        End If
        If Art.ID_Art = 0 AndAlso txtArtDeutsch.Value.Trim <> "" Then
            Art.ArtFromString(txtArtDeutsch.Value.Trim, CInt(txtKategorie.Value), True)
        End If

        If Art.ID_Art > 0 Then

            ' NZ turns a missing or null memo into an empty string, so the synonym line is skipped
            ' below.
            sSynonyme = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Synonyme",
                "tblArtenMemos", "ID_Art=" & Art.ID_Art, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), ""))

            sBuilder.Append("Wir konnten folgende Art im System finden:" & ControlChars.CrLf & ControlChars.CrLf)
            sBuilder.Append("Art-Wissenschaftlich: " & Art.Art_Wissenschaftlich & ControlChars.CrLf)
            sBuilder.Append("Autor: " & Art.Autor & ControlChars.CrLf)
            sBuilder.Append("Art-Deutsch: " & Art.Art_Deutsch & ControlChars.CrLf)
            If sSynonyme.Trim <> "" Then sBuilder.Append(ControlChars.CrLf & "Andere Schreibweisen: " & sSynonyme & ControlChars.CrLf & ControlChars.CrLf)
            sBuilder.Append("Taxon-Typ: " & Art.ArtenTyp.ArtenTyp & ControlChars.CrLf)
            sBuilder.Append("Taxon-Status: " & clsEnums.GetEnumDescription(Art.ID_TaxaStatus) & ControlChars.CrLf & ControlChars.CrLf)
            sBuilder.Append("Möchten Sie die Artmeldung trotzdem senden?")

            iRet = clsTaskDialog.ZeigeMeldung(Nothing, "Art bereits vorhanden", sBuilder.ToString, _App.Version.AppTitle,
                                      MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            ' Any answer other than Yes stops here without sending, and the dialog stays open with
            ' its input.
            If iRet <> Windows.Forms.DialogResult.Yes Then Exit Sub

        End If

        ' Fehlende Art weiterleiten
        Referenz = _App.NetObjects.Referenz
        Dim blnRet As Boolean
        Try
            ' The group is passed as 0 when none was chosen. Exceptions are logged and shown, and
            ' the handler returns with all input kept so the user can retry.
            blnRet = Referenz.AddMissingSpecies(txtArtWissenschaftlich.Value, txtAutor.Value, txtArtDeutsch.Value, CInt(txtKategorie.Value),
                                                    CInt(txtGruppe.Value), txtBemerkungen.Value, txtUserName.Value, txtUserEMail.Value, txtUserTelefon.Value)
        Catch ex As Exception

            _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.Forms", "frmCreateMissingSpecies", "FormFooter_OKButtonClick", 0, 0, "", False)
            clsTaskDialog.ZeigeMeldung(Nothing, "Artmeldung nicht gesendet", "Die Artmeldung konnte nicht gesendet werden. Der Server ist nicht erreichbar oder hat einen Fehler gemeldet." & ControlChars.CrLf & ControlChars.CrLf & ex.Message,
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try

        ' False means the service already holds this report; neither the settings nor the fields
        ' are changed.
        If blnRet = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Artmeldung bereits vorhanden", "Diese Artmeldung ist bereits im System vorhanden.",
                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else

            ' Benutzereinstellungen
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                "MelderName", txtUserName.Value.Trim)
            ' Contact data is stored only after a successful send, so the next Shown pre-fills the
            ' reporter's details.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                "MelderEMail", txtUserEMail.Value.Trim)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                "MelderTelefon", txtUserTelefon.Value.Trim)

            ' Only the species names are cleared. Category, group, remarks and contact data
            ' remain, so another species of the same category can be reported without closing the
            ' dialog.
            txtArtDeutsch.Value = ""
            txtArtWissenschaftlich.Value = ""
            txtAutor.Value = ""

            clsTaskDialog.ZeigeMeldung(Nothing, "Artmeldung gesendet", "Die Artmeldung wurde gesendet.",
                   _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        End If

    End Sub


#End Region


End Class
End Namespace
