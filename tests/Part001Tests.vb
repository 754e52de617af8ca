Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>Part 001: the wizards (Assistenten), driven through their wizard buttons; modal message boxes are closed and noted.</summary>
<Collection("Part001")>
Public Class Part001Tests

    ''' <summary>Closes every modal window that opens while it runs and notes its title.</summary>
    Private Class CloseDialogs
        Implements IDisposable
        Private ReadOnly _Timer As New Timer With {.Interval = 200}
        Public ReadOnly Seen As New List(Of String)
        Public Sub New()
            AddHandler _Timer.Tick, Sub()
                                        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                            Seen.Add(f.Text)
                                            f.Close()
                                        Next
                                    End Sub
            _Timer.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    ' Job: product activation. Without a licence (no licence is ever handed out here) the wizard does not move on to the finish page.
    <Fact>
    Public Sub LicenseWizard_StaysOnAccountPage_WithoutALicence()
        Dim App As New clsApplication
        Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiLicense(App), dlg As New CloseDialogs
            frm.Show()
            Application.DoEvents()
            CType(frm.Controls.Find("txtUserName", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "tester"
            CType(frm.Controls.Find("txtPassword", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "secret"
            Dim wiz = CType(frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
            wiz.Weiter()
            Assert.Equal("Page_UserAccount_Benutzerdaten", wiz.SelectedPage.Name)
            Assert.NotEmpty(dlg.Seen)
            frm.Close()
        End Using
    End Sub

    ' Job: portal login (naturgucker.de). A remembered password is kept encrypted in the registry and shown in plain text when the wizard opens.
    <Fact>
    Public Sub NaturguckerWizard_ShowsRememberedPassword_Decrypted()
        Dim App As New clsApplication
        Dim Reg = App.NetObjects.Registry
        Reg.Save34uFormSetting(App.Version.AppTitle, "Assistents.frmAssiExportNaturgucker", "Password", NORNERIO.Standard.Components.clsGlobalFunctions.Encrypt("geheim"))
        Try
            Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportNaturgucker(App)
                frm.Show()
                Application.DoEvents()
                Assert.Equal("geheim", CType(frm.Controls.Find("txtPassword", True)(0), NORNERIO.Standard.Controls.DevEx.EingabePassword).Value)
                frm.Close()
            End Using
        Finally
            Reg.Delete34uFormSetting(App.Version.AppTitle, "Assistents.frmAssiExportNaturgucker", "Password")
        End Try
    End Sub

End Class
