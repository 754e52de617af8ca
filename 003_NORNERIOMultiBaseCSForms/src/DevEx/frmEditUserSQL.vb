' A dialog for creating or editing one stored user SQL statement. The Shown handler builds the
' clsUserSQL object: empty when ID_SQL is 0, otherwise loaded by that ID. It copies the record
' into the editors and makes them read-only when the current user may not change it. The OK
' handler writes the editors back into that same object and stores it. Load and Closing restore
' and save the window's size and position under one registry key, and callers set Application and
' ID_SQL before the form is shown.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses


Namespace DevEx
    Public Class frmEditUserSQL
        ''' <summary>
        ''' Used by both RestoreFormStatus and SaveFormStatus, so the saved window layout is found
        ''' again only while the two calls share this key.
        ''' </summary>
        Private Const cRegistryName As String = "Forms.frmEditUserSQL"
        ''' <summary>
        ''' Assigned only in the Shown handler; the OK handler reads and stores this same instance.
        ''' </summary>
        Private _UserSQL As clsUserSQL
        Public Property Application As New clsApplication
        ''' <summary>
        ''' 0 selects a new record. After a successful store it holds the stored record's ID, so the
        ''' caller can read it once the dialog returns OK.
        ''' </summary>
        Public Property ID_SQL As Integer = 0

        ''' <summary>
        ''' The list is cleared first so that calling this again does not add duplicate entries.
        ''' Each item's key is the enum value, which later goes through CInt in the OK handler.
        ''' </summary>
        Private Sub FillCombos()
            cboTableType.Clear()
            cboTableType.AddItem(clsEnums.eUserSQLTableType.tblDaten, "Beobachtungsdaten")
            cboTableType.AddItem(clsEnums.eUserSQLTableType.tblMasterData_Arten, "Stammdaten (Arten)")
            cboTableType.AddItem(clsEnums.eUserSQLTableType.tblMasterData_Beobachter, "Stammdaten (Beobachter)")
            cboTableType.AddItem(clsEnums.eUserSQLTableType.tblOrte, "Orte und Gebiete")
        End Sub

        Private Sub ClearData()
            txtSQLStatement.Value = ""
            txtBeschreibung.Value = ""
            txtIDSQL.Value = ""
            txtBezeichnung.Value = ""
            cboTableType.Value = CStr(clsEnums.eUserSQLTableType.tblDaten)
        End Sub

        Private Sub frmEditUserSQL_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            If ID_SQL = 0 Then
                _UserSQL = New clsUserSQL(Application)
                ClearData()
                FillCombos()
                ' Set again after FillCombos, because the value set in ClearData was applied
                ' before the list had any items.
                cboTableType.Value = CStr(clsEnums.eUserSQLTableType.tblDaten)
            Else
                _UserSQL = New clsUserSQL(Application, ID_SQL)
                ClearData()
                FillCombos()
                With _UserSQL
                    txtSQLStatement.Value = .SQLStatement
                    txtBeschreibung.Value = .Description
                    txtIDSQL.Value = CStr(.ID_SQL)
                    cboTableType.Value = CStr(.ID_TableType)
                    txtBezeichnung.Value = .SQLName
                End With
            End If
            ' All editors are unlocked first; only the read-only branch below locks them again.
            txtSQLStatement.IsReadOnly = False
            txtBeschreibung.IsReadOnly = False
            txtBezeichnung.IsReadOnly = False
            cboTableType.IsReadOnly = False
            FormFooter.OKButtonVisible = True
            FormFooter.OKButtonEnabled = True
            KeinRechtAnzeigen(True, "", "", False)
            If ID_SQL = 0 Then
                BearbeitungTitelSetzen(Root, "SQL-Statement", "Neues SQL-Statement", True, "")
                cboTableType.FocusEditor()
            Else
                ' The record is editable if the current user owns it, or is Admin_3, or is
                ' DatenbankAdmin_4. For example, with owner 5, current user 7 and group Admin_3,
                ' the AndAlso is False, Not makes it True, and the record is editable. A different
                ' owner with an ordinary group falls to the Else branch.
                If Not (_UserSQL.ID_User <> Application.User.ID_User AndAlso Application.User.UserGroup <> clsEnums.eUserGroup.Admin_3) OrElse Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4 Then
                    BearbeitungTitelSetzen(Root, "SQL-Statement", "Neues SQL-Statement", False, _UserSQL.SQLName)
                    cboTableType.FocusEditor()
                Else
                    BearbeitungTitelSetzen(Root, "SQL-Statement", "Neues SQL-Statement", False, _UserSQL.SQLName)
                    Me.Text = "SQL-Statement anzeigen"
                    AccessibleName = Me.Text
                    cboTableType.FocusEditor()
                    txtSQLStatement.IsReadOnly = True
                    txtBeschreibung.IsReadOnly = True
                    txtBezeichnung.IsReadOnly = True
                    cboTableType.IsReadOnly = True
                    FormFooter.OKButtonEnabled = False
                    KeinRechtAnzeigen(False, "Das SQL-Statement gehört einem anderen Benutzer. Ändern dürfen es nur er und Administratoren.", "", False)
                End If
            End If
        End Sub

        Private Sub frmEditUserSQL_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' Application starts as a new instance but a caller can set it to Nothing, and without
            ' it there is nowhere to read the saved layout.
            If Application Is Nothing Then Exit Sub

            With Application
                .NetObjects.Controls.RestoreFormStatus(Me, .Version.AppTitle, cRegistryName, Me.Width, Me.Height, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
            End With
        End Sub

        Private Sub frmEditUserSQL_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
            If Application Is Nothing Then Exit Sub

            With Application
                ' Saving here on Closing is what lets the next Load restore this size and
                ' position.
                .NetObjects.Controls.SaveFormStatus(Me, .Version.AppTitle, cRegistryName)
            End With
        End Sub

        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Sub

        Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
            With _UserSQL
                ' The name and the statement are trimmed, while the description is stored exactly
                ' as typed.
                .SQLName = txtBezeichnung.Value.Trim
                .SQLStatement = txtSQLStatement.Value.Trim
                ' The combo value is the enum's number as a string, set through CStr in the Shown
                ' handler, so CInt turns it back into the table type.
                .ID_TableType = CInt(cboTableType.Value)
                .Description = txtBeschreibung.Value
                If .Store Then
                    Me.ID_SQL = .ID_SQL
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    ' If Store fails, the dialog stays open with the user's input. A message
                    ' appears only when Store reported reasons; with an empty list nothing is
                    ' shown.
                    Dim mListe = .LastCanStoreErrors
                    If mListe.Count > 0 Then
                        NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", StringListToString(mListe, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbCrLf), Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                    End If
                End If
            End With
        End Sub
    End Class
End Namespace
