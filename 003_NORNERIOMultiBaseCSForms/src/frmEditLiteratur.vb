''' <summary>
''' Windows form that adds a literature reference or edits a stored one, with the record held in a
''' clsLiteratur object. When the form is shown, the Shown handler applies field limits. It then
''' creates a blank record when ID_Literatur is 0, or loads that record otherwise. Next it clears
''' the controls, fills the four combos from fixed entries and distinct values in tblLiteratur, and
''' copies the record into the controls. The OK handler writes the trimmed control values back,
''' turns the "- keine Auswahl -" placeholder into an empty string and calls Store. On success it
''' reports the stored ID through ID_Literatur and closes with DialogResult.OK. The file button
''' picks a file name and remembers the last choice in the registry.
''' </summary>
Public Class frmEditLiteratur
    ''' <summary>
    ''' Must be set before the form is shown, because the Shown handler passes it to clsLiteratur
    ''' and the combo queries use its NetObjects.Access.
    ''' </summary>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Holds the record being edited; it is assigned in the Shown handler and read back and stored
    ''' by the OK handler.
    ''' </summary>
    Dim _Literatur As NORNERIO.MultiBaseCS.BaseClasses.clsLiteratur
    ''' <summary>
    ''' 0 selects add mode; any other value loads that record. After a successful Store it holds the
    ''' record's ID, so the caller can read it once the dialog returns OK.
    ''' </summary>
    Public Property ID_Literatur As Integer = 0



    ''' <summary>
    ''' Only these text boxes and two combos get a 255-character limit; the other fields keep their
    ''' default length.
    ''' </summary>
    Private Sub InitForm()
        '--- Setzt alle Einstellungen 

        txtBandNr.MaxLength = 255
        txtHeft.MaxLength = 255
        txtJahrgang.MaxLength = 255
        txtJournal.MaxLength = 255
        txtSeiten.MaxLength = 255
        txtSignatur.MaxLength = 255
        txtVerlag.MaxLength = 255
        txtVermerk.MaxLength = 255

        'Combobox
        cboDokumententyp.MaxLength = 255
        cboVorhanden.MaxLength = 255

    End Sub
    ''' <summary>
    ''' Füllt die jeweiligen Combos mit den Daten aus der Datenbank
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillCombos()

        ' Without a connection the method returns before adding anything, so no combo gets even
        ' the placeholder item.
        If _Literatur.Application.Database.OLEDBConnection Is Nothing Then Exit Sub

        'A-Combo
        cboAutor.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
        ' There is no DISTINCT, so one row is read per stored reference, and each non-blank value
        ' not yet in the list is added as an item.
        Dim sSQL = "SELECT Autor FROM tblLiteratur"
        ' Unlike the later queries, this call passes 0 and Nothing where they pass the database's
        ' CommandTimeOut and OLEDBTransaction.
        Dim ds As DataSet = Application.NetObjects.Access.GetDataSet(_Literatur.Application.Database.OLEDBConnection, sSQL, 0, False, Nothing, True, 0)
        Dim sText As String
        ' The placeholder is seeded into the set so a stored value equal to it is not listed
        ' twice. The default HashSet comparison is case-sensitive, so "Müller" and "müller" both
        ' become items.
        Dim oSeen As New HashSet(Of String) From {"- keine Auswahl -"}
        For Each oRow As DataRow In ds.Tables(0).Rows
            ' NZ turns a database null into "", so Trim below cannot fail on DBNull.
            sText = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Autor"), ""))
            ' The blank test uses the trimmed text, but the untrimmed text is added and
            ' remembered, so "Müller " and "Müller" are separate items.
            If sText.Trim <> "" AndAlso oSeen.Add(sText) Then cboAutor.AddItem(sText, sText, "", Nothing)
        Next

        'D-Combo
        cboDokumententyp.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
        cboDokumententyp.AddItem("Buch", "Buch", "", Nothing)
        cboDokumententyp.AddItem("Bericht", "Bericht", "", Nothing)
        cboDokumententyp.AddItem("Gutachten", "Gutachten", "", Nothing)
        cboDokumententyp.AddItem("Kapitel in einem Buch", "Kapitel in einem Buch", "", Nothing)
        cboDokumententyp.AddItem("Diplomarbeit", "Diplomarbeit", "", Nothing)
        cboDokumententyp.AddItem("Dissertation/ Habilitation", "Dissertation/ Habilitation", "", Nothing)
        cboDokumententyp.AddItem("Unveröffentlichtes Manuskript", "Unveröffentlichtes Manuskript", "", Nothing)
        cboDokumententyp.AddItem("Webangebot", "Webangebot", "", Nothing)
        cboDokumententyp.AddItem("Zeitschriftenaufsatz", "Zeitschriftenaufsatz", "", Nothing)
        cboDokumententyp.AddItem("Sonstiges", "Sonstiges", "", Nothing)

        ' The fixed types are seeded so a stored value matching one is not added again; other
        ' stored types are appended after "Sonstiges" in row order.
        oSeen = New HashSet(Of String) From {"- keine Auswahl -", "Buch", "Bericht", "Gutachten", "Kapitel in einem Buch", "Diplomarbeit", "Dissertation/ Habilitation", "Unveröffentlichtes Manuskript", "Webangebot", "Zeitschriftenaufsatz", "Sonstiges"}
        sSQL = "SELECT Dokumententyp FROM tblLiteratur"
        ds = Application.NetObjects.Access.GetDataSet(_Literatur.Application.Database.OLEDBConnection, sSQL, _Literatur.Application.Database.CommandTimeOut, False, _Literatur.Application.Database.OLEDBTransaction, True, 0)
        For Each oRow As DataRow In ds.Tables(0).Rows
            sText = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Dokumententyp"), ""))
            If sText.Trim <> "" AndAlso oSeen.Add(sText) Then cboDokumententyp.AddItem(sText, sText, "", Nothing)
        Next

        'Z-Combo
        cboZeitschrift.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
        oSeen = New HashSet(Of String) From {"- keine Auswahl -"}
        sSQL = "SELECT Zeitschrift FROM tblLiteratur"
        ds = Application.NetObjects.Access.GetDataSet(_Literatur.Application.Database.OLEDBConnection, sSQL, _Literatur.Application.Database.CommandTimeOut, False, _Literatur.Application.Database.OLEDBTransaction, True, 0)
        For Each oRow As DataRow In ds.Tables(0).Rows
            sText = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Zeitschrift"), ""))
            If sText.Trim <> "" AndAlso oSeen.Add(sText) Then cboZeitschrift.AddItem(sText, sText, "", Nothing)
        Next

        'V-Combo
        cboVorhanden.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
        cboVorhanden.AddItem("Abschrift", "Abschrift", "", Nothing)
        cboVorhanden.AddItem("Original", "Original", "", Nothing)
        cboVorhanden.AddItem("Fotokopie", "Fotokopie", "", Nothing)
        cboVorhanden.AddItem("Digitales Dokument", "Digitales Dokument", "", Nothing)
        cboVorhanden.AddItem("sonstiges", "sonstiges", "", Nothing)
        ' The fixed list here uses lower-case "sonstiges", so a stored "Sonstiges" would still be
        ' appended as its own item.
        oSeen = New HashSet(Of String) From {"- keine Auswahl -", "Abschrift", "Original", "Fotokopie", "Digitales Dokument", "sonstiges"}
        sSQL = "SELECT Vorhanden FROM tblLiteratur"
        ds = Application.NetObjects.Access.GetDataSet(_Literatur.Application.Database.OLEDBConnection, sSQL, _Literatur.Application.Database.CommandTimeOut, False, _Literatur.Application.Database.OLEDBTransaction, True, 0)
        For Each oRow As DataRow In ds.Tables(0).Rows
            sText = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Vorhanden"), ""))
            If sText.Trim <> "" AndAlso oSeen.Add(sText) Then cboVorhanden.AddItem(sText, sText, "", Nothing)
        Next

    End Sub


    ''' <summary>
    ''' Order matters: controls are cleared before values are set, and FillCombos runs before an
    ''' edited record's combo values are assigned.
    ''' </summary>
    Private Sub frmEditBeobachter_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        InitForm()
        If ID_Literatur = 0 Then
            _Literatur = New NORNERIO.MultiBaseCS.BaseClasses.clsLiteratur(Application)
            ' ClearData unchecks chkIsVisible; the next lines then give new entries visible by
            ' default and a placeholder GUID text.
            ClearData()
            Me.Text = "Literaturquelle hinzufügen"
            Header.Values.Heading = "Literaturquelle hinzufügen"

            chkIsVisible.Checked = True
            txtGUIDLiteratur.Value = "Neuer Eintrag"
            ' These combo values are set before FillCombos adds the items.
            cboAutor.Value = "- keine Auswahl -"
            cboDokumententyp.Value = "- keine Auswahl -"
            cboVorhanden.Value = "- keine Auswahl -"
            cboZeitschrift.Value = "- keine Auswahl -"

            FillCombos()
        Else
            _Literatur = New NORNERIO.MultiBaseCS.BaseClasses.clsLiteratur(Application, ID_Literatur)
            ClearData()
            Me.Text = "Literaturquelle bearbeiten"
            Header.Values.Heading = "Literaturquelle bearbeiten"
            txtGUIDLiteratur.Value = _Literatur.GUID_Literatur

            ' The combos are filled first so the record's stored values already exist as items
            ' when they are assigned below.
            FillCombos()

            With _Literatur
                txtDateiname.Value = .Dateiname
                txtHeft.Value = .Heft
                ' A year of 0 or less leaves the field blank from ClearData, which matches the OK
                ' handler storing 0 for an empty field.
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

                ' Empty or whitespace-only stored values show the placeholder, which the OK
                ' handler turns back into "".
                If .Autor.Trim <> "" Then
                    cboAutor.Value = .Autor
                Else
                    cboAutor.Value = "- keine Auswahl -"
                End If
                If .Dokumententyp.Trim <> "" Then
                    cboDokumententyp.Value = .Dokumententyp
                Else
                    cboDokumententyp.Value = "- keine Auswahl -"
                End If

                If .Vorhanden.Trim <> "" Then
                    cboVorhanden.Value = .Vorhanden
                Else
                    cboVorhanden.Value = "- keine Auswahl -"
                End If

                If .Zeitschrift.Trim <> "" Then
                    cboZeitschrift.Value = .Zeitschrift
                Else
                    cboZeitschrift.Value = "- keine Auswahl -"
                End If

            End With
        End If

        txtTitel.Focus()
    End Sub
    ''' <summary>
    ''' Resets every input to its empty state, including the GUID text and both check boxes.
    ''' </summary>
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

        cboAutor.Value = "- keine Auswahl -"
        cboDokumententyp.Value = "- keine Auswahl -"
        cboVorhanden.Value = "- keine Auswahl -"
        cboZeitschrift.Value = "- keine Auswahl -"

        txtJournal.Value = ""
        txtBandNr.Value = ""
        txtVermerk.Value = ""

        chkGeprueft.Checked = False
        chkIsVisible.Checked = False
    End Sub
    ''' <summary>
    ''' Closes without touching _Literatur, so nothing is stored.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '------------------------------------------------------------------------------------------
    ' OK
    '------------------------------------------------------------------------------------------
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' All text fields are trimmed before they are assigned, so leading and trailing spaces are
        ' never stored from them.
        With _Literatur
            .Dateiname = txtDateiname.Value.Trim
            .Heft = txtHeft.Value.Trim
            ' .Jahr is assigned when the trimmed text is numeric, and an empty field removes the
            ' year. A non-numeric field leaves the loaded value in place.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahr.Value.Trim) Then
                .Jahr = CInt(txtJahr.Value.Trim)
            ElseIf txtJahr.Value.Trim = "" Then
                .Jahr = 0
            End If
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

            ' Only the placeholder becomes an empty value. The comparison trims, but the value is
            ' stored as entered, so " Buch" keeps its space.
            If cboZeitschrift.Value.Trim <> "- keine Auswahl -" Then
                .Zeitschrift = cboZeitschrift.Value
            Else
                .Zeitschrift = ""
            End If

            If cboDokumententyp.Value.Trim <> "- keine Auswahl -" Then
                .Dokumententyp = cboDokumententyp.Value
            Else
                .Dokumententyp = ""
            End If

            If cboAutor.Value.Trim <> "- keine Auswahl -" Then
                .Autor = cboAutor.Value
            Else
                .Autor = ""
            End If

            If cboVorhanden.Value.Trim <> "- keine Auswahl -" Then
                .Vorhanden = cboVorhanden.Value
            Else
                .Vorhanden = ""
            End If

            ' On success the record's ID is copied out, which gives a newly added entry its
            ' assigned ID for the caller.
            If .Store Then
                ID_Literatur = .ID_Literatur
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' If Store fails and LastCanStoreErrors is empty, no message is shown and the form
                ' simply stays open.
                Dim errors As List(Of String) = .LastCanStoreErrors
                If errors.Count > 0 Then
                    ' The errors are joined under the heading with CRLF as separator and shown
                    ' with the application's title.
                    MessageBox.Show(NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(errors, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbCrLf),
                                   Application.Version.AppTitle,
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Exclamation)
                End If
            End If
        End With
    End Sub

    Private Sub txtDateiname_ButtonClick() Handles txtDateiname.ButtonClick
        Dim oReg As New NORNERIO.Standard.BaseClasses.clsRegistry
        Dim sFile As String = ""
        Dim oFI As IO.FileInfo

        Using oFileDialog As New OpenFileDialog
        With oFileDialog
            .Filter = "Alle Dateien (*.*)|*.*"
            .FilterIndex = 1
            ' The registry keeps the last chosen full path; only its folder is used as the start
            ' directory, for example "C:\Docs\a.pdf" gives "C:\Docs".
            sFile = oReg.Get34uAppSetting(Application.Version.AppTitle, "LastOpenLiteraturFile", "")
            If sFile <> "" Then
                oFI = New IO.FileInfo(sFile)
                sFile = oFI.DirectoryName
            End If
            .InitialDirectory = sFile

            .Title = "Literaturquelle öffnen"
            .CheckPathExists = True
            ' RestoreDirectory resets the process's current directory after the dialog closes, so
            ' picking a file does not change relative paths elsewhere.
            .RestoreDirectory = True
            .DefaultExt = "*.*"
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sFile = .FileName
                If sFile = "" Then Exit Sub
                ' The setting is saved before the existence check below, so it is updated even if
                ' the field is then left unchanged.
                oReg.Save34uAppSetting(Application.Version.AppTitle, "LastOpenLiteraturFile", sFile)
            Else
                Exit Sub
            End If
        End With
        End Using

        ' A chosen path that no longer exists leaves the file name field as it was.
        If Not IO.File.Exists(sFile) Then Exit Sub
        txtDateiname.Value = sFile

    End Sub

End Class
