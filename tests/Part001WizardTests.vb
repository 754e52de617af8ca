' Drives two delete wizards non-modally on throwaway PostgreSQL databases and inspects the
' database afterwards. NewSession clones the project template, adds the MultiBaseCS table if it is
' missing, connects a session and updates the schema. Scalar runs SQL on the plain Npgsql string
' with the single parameter @o. The place test shows frmAssiDeleteOrt for a place an observation
' uses, picks force delete, finishes, and passes the wizard's answers to clsOrt.Delete. The region
' test cancels frmAssiDeleteItem and checks that the region row is still there and not flagged
' deleted.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 001: the smaller wizards, driven non-modal through their wizard buttons.</summary>
<Collection("Part001")>
Public Class Part001WizardTests

    ''' <summary>
    ''' Returns the connected session, and Cs receives the Npgsql string without the Provider
    ''' prefix, which is the form Scalar needs.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_p001w_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private Shared Function Scalar(Cs As String, Sql As String, Ort As Guid) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                cmd.Parameters.AddWithValue("o", Ort)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' Job: a place still used by an observation is deleted through frmAssiDeleteOrt with "force delete";
    ' the caller (ctlOrteUndGebiete.DeleteOrtIntern) then deletes it with the wizard's answers.
    <Fact>
    Public Sub DeleteOrtWizard_ForceDelete_DeletesUsedPlace_AndDetachesObservation()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Ort = Guid.NewGuid
        ' The observation refers to the place through GUID_Ort, which puts the place in use. The
        ' observation's own GUID is inlined as text because only @o is bound.
        Scalar(Cs, "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Teich', 0, 0, 0, 1); " &
                   "INSERT INTO tblDaten (GUID_Daten, GUID_Ort) VALUES ('" & Guid.NewGuid.ToString & "', @o)", Ort)
        Dim O As New clsOrt(App, Ort.ToString, False)
        ' A positive UseStatus sum confirms the place is in use before the wizard opens, so the
        ' force-delete path is the one under test.
        Assert.True(O.UseStatus.Sum > 0)
        Using frm As New NORNERIO.MultiBaseCS.Assistents.frmAssiDeleteOrt(App) With {.Ort = O}
            frm.Show()
            Application.DoEvents()
            Assert.True(frm.Visible)
            ' Force delete is selected before DoFinish, which runs the Syncfusion wizard's finish
            ' step without a click. The wizard should then report IsForceDelete.
            CType(frm.Controls.Find("optForceDelete", True)(0), ComponentFactory.Krypton.Toolkit.KryptonRadioButton).Checked = True
            CType(frm.Controls.Find("WizardControl", True)(0), Syncfusion.Windows.Forms.Tools.WizardControl).DoFinish()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.True(frm.IsForceDelete)
            ' Delete receives the replacement place chosen in the wizard and the force flag, the
            ' same answers the calling list takes from the wizard.
            Assert.True(O.Delete(frm.GUID_Ort_Replace, frm.IsForceDelete))
        End Using
        ' After the forced delete, no observation refers to the place any more.
        Assert.Equal(0L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblDaten WHERE GUID_Ort = @o", Ort)))
    End Sub

    ' Job: the assistant for deleting a used spatial unit (frmAssiDeleteItem, opened by the Regionen page) is left with
    ' its Cancel button, and the caller (ctlRegionen.DeleteRegionIntern) then deletes nothing.
    <Fact>
    Public Sub DeleteItemWizard_UsedRegion_CancelLeavesWizard()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Region = Guid.NewGuid
        ' The observer row's GUID_Region links it to the new region, which gives the region a use.
        Scalar(Cs, "INSERT INTO tblRegionen (GUID_Region, ID_Region, GUID_Parent, Region, Flag_Group, Flag_Valid, Flag_Deleted, Flag_Visible, ID_Regiontyp, ID_Owner) VALUES (@o, 1, 'E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685', 'Landkreis Test', 0, 1, 0, 1, 5, 0); " &
                   "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible, GUID_Region) VALUES ('" & Guid.NewGuid.ToString & "', 'Zentrale', 0, 1, @o)", Region)
        Dim R As New clsRegion(App, Region.ToString)
        ' A positive UseStatus sum confirms that the wizard is opened for a region that is in use.
        Assert.True(R.UseStatus.Sum > 0)
        Using frm As New NORNERIO.MultiBaseCS.Assistents.frmAssiDeleteItem(App)
            frm.AddDeleteItem(R)
            frm.Show()
            Application.DoEvents()
            Dim Wizard = CType(frm.Controls.Find("WizardControl", True)(0), Syncfusion.Windows.Forms.Tools.WizardControl)
            ' Visibility is checked first because Button.PerformClick does nothing on a button
            ' that cannot be selected.
            Assert.True(Wizard.CancelButton.Visible)
            Wizard.CancelButton.PerformClick()
            Assert.Equal(DialogResult.Cancel, frm.DialogResult)
        End Using
        ' Exactly one matching row with Flag_Deleted 0 shows that the region was neither removed
        ' nor flagged as deleted.
        Assert.Equal(1L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblRegionen WHERE GUID_Region = @o AND Flag_Deleted = 0", Region)))
    End Sub

End Class
