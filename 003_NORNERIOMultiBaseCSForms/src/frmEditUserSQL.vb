' Lets the user add a user-defined SQL statement or view and edit an existing one, with a name,
' description and table type. The caller sets Application and, for an existing record, ID_SQL,
' then shows the form. When the form is shown, it loads the record into the controls and decides
' from ownership and user group whether editing is allowed. OK writes the controls back into the
' same record object and stores it. Cancel closes the form without storing anything.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums


Public Class frmEditUserSQL

    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditUserSQL"


    ''' <summary>
    ''' Created anew each time the form is shown, either empty or loaded by ID; the OK handler
    ''' writes into this same instance, so saving relies on Shown having run first.
    ''' </summary>
    Private _UserSQL As BaseClasses.clsUserSQL
    Public Property Application As New BaseClasses.clsApplication
    ''' <summary>
    ''' Nothing assigned to an Integer is 0, so an ID_SQL of 0 marks a new record throughout the
    ''' form; after a successful save it holds the stored record's ID for the caller.
    ''' </summary>
    Public Property ID_SQL As Integer = Nothing


    Private Sub FillCombos()

        ' Clearing first keeps the four entries from being added twice if the form is shown again.
        cboTableType.Clear()
        cboTableType.AddItem(BaseClasses.clsEnums.eUserSQLTableType.tblDaten, "Beobachtungsdaten", "", Nothing)
        cboTableType.AddItem(BaseClasses.clsEnums.eUserSQLTableType.tblMasterData_Arten, "Stammdaten (Arten)", "", Nothing)
        cboTableType.AddItem(BaseClasses.clsEnums.eUserSQLTableType.tblMasterData_Beobachter, "Stammdaten (Beobachter)", "", Nothing)
        cboTableType.AddItem(BaseClasses.clsEnums.eUserSQLTableType.tblOrte, "Orte und Gebiete", "", Nothing)

    End Sub

    Private Sub frmEditUserSQL_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If ID_SQL = Nothing Then
            _UserSQL = New BaseClasses.clsUserSQL(Application)
            ClearData()
            FillCombos()
            cboTableType.Value = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserSQLTableType.tblDaten
        Else
            ' Passing the ID makes the record object load the existing statement, whose values
            ' then fill the controls.
            _UserSQL = New BaseClasses.clsUserSQL(Application, ID_SQL)
            ClearData()
            FillCombos()
            With _UserSQL
                txtSQLStatement.Value = .SQLStatement
                txtBeschreibung.Value = .Description
                txtIDSQL.Value = .ID_SQL
                cboTableType.Value = .ID_TableType
                txtBezeichnung.Value = .SQLName
            End With
        End If 'Datenbank-Daten befüllen

        'Zugriff auf den Datensatz prüfen:
        txtSQLStatement.IsReadOnly = False
        txtBeschreibung.IsReadOnly = False
        txtBezeichnung.IsReadOnly = False
        cboTableType.IsReadOnly = False
        FormFooter.OKButtonVisible = True

        If ID_SQL = Nothing Then    'Neuer Datensatz wird hinzugefügt:
            Header.Values.Heading = "SQL-Statement hinzufügen"
            cboTableType.Focus()
        Else    'Vorhandenen Datensatz anzeigen
            ' Only the statement's owner or a user in group DatenbankAdmin_4 may edit; anyone else
            ' gets read-only controls and no OK button, so Store cannot be reached for another
            ' user's statement.
            If _UserSQL.ID_User = Application.User.ID_User _
                        Or Application.User.UserGroup = BaseClasses.clsEnums.eUserGroup.DatenbankAdmin_4 Then    'Eigenes Statement oder Root
                Header.Values.Heading = "SQL-Statement bearbeiten"
                cboTableType.Focus()
            Else    'Fremdes Statement:
                Header.Values.Heading = "SQL-Statement anzeigen"
                cboTableType.Focus()
                txtSQLStatement.IsReadOnly = True
                txtBeschreibung.IsReadOnly = True
                txtBezeichnung.IsReadOnly = True
                cboTableType.IsReadOnly = True
                FormFooter.OKButtonVisible = False
            End If  'Eigener Benutzer/Fremdes Statement

        End If  'Neuer Datensatz/bestehend

    End Sub

    Private Sub ClearData()

        txtSQLStatement.Value = ""
        txtBeschreibung.Value = ""
        txtIDSQL.Value = ""
        txtBezeichnung.Value = ""
        cboTableType.Value = BaseClasses.clsEnums.eUserSQLTableType.tblDaten

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        With _UserSQL
            ' Name and statement are trimmed, while the description is stored exactly as typed.
            .SQLName = txtBezeichnung.Value.Trim
            .SQLStatement = txtSQLStatement.Value.Trim
            .ID_TableType = cboTableType.Value
            .Description = txtBeschreibung.Value

            If .Store Then

                ' Copying the ID back lets the caller find out which ID a newly added record
                ' received.
                ID_SQL = .ID_SQL
                DialogResult = Windows.Forms.DialogResult.OK
                Close()

            Else

                Dim Errors As List(Of String) = .LastCanStoreErrors
                ' When Store fails but reports no errors, no message appears and the form stays
                ' open, leaving the user's input in place.
                If Errors.Count > 0 Then
                    Windows.Forms.MessageBox.Show(clsGlobalFunctions.StringListToString(Errors, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbCrLf),
                                                  Application.Version.AppTitle,
                                                  Windows.Forms.MessageBoxButtons.OK,
                                                  Windows.Forms.MessageBoxIcon.Exclamation)
                End If

            End If
        End With

    End Sub

End Class
