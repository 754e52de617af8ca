Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>022 AdminConfig saves the admin flags; the main program's reader (002 clsAdminSettings) sees them.</summary>
<Collection("Part022")>
Public Class Part022Tests

    ''' <summary>Opens 022's dialog, returns the box's loaded state, sets it and confirms with OK.</summary>
    Private Shared Function SetThroughAdminConfig(name As String, value As Boolean) As Boolean
        Using frm As New MultiBaseCS_AdminConfig.frmMain
            frm.Show()
            Application.DoEvents()
            Dim chk = CType(frm.Controls.Find(name, True).First(), CheckBox)
            Dim loaded = chk.Checked
            chk.Checked = value
            CType(frm.Controls.Find("cmdOK", True).First(), Button).PerformClick()
            Return loaded
        End Using
    End Function

    ' Job: set and clear a flag in the AdminConfig dialog; it is read back, and the main program's admin settings follow it.
    <Fact>
    Public Sub AdminFlag_SetAndCleared_ReachesAdminSettings()
        ' The dialog saves every flag, and saved flags outrank the admin INI of the other tests' program starts: put them back after.
        Dim Saved As Dictionary(Of String, Object)
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Saved = Key.GetValueNames.ToDictionary(Function(n) n, Function(n) Key.GetValue(n))
        End Using
        Try
            SetThroughAdminConfig("chkNoSplashScreen", True)
            Assert.True(New clsAdminSettings(New clsApplication).IsNoSplashScreen)
            Assert.True(SetThroughAdminConfig("chkNoSplashScreen", False))
            Assert.False(New clsAdminSettings(New clsApplication).IsNoSplashScreen)
            Assert.False(SetThroughAdminConfig("chkNoSplashScreen", False))
        Finally
            Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
                For Each n In Key.GetValueNames.Where(Function(v) Not Saved.ContainsKey(v)) : Key.DeleteValue(n) : Next
                For Each n In Saved.Keys : Key.SetValue(n, Saved(n)) : Next
            End Using
        End Try
    End Sub

End Class
