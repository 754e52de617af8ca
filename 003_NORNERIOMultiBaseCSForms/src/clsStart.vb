Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms

''' <summary>
''' The program's start: splash, licence, database (connection dialog or the INI's standard database when the
''' admin settings switch the dialog off), table version, user login, timers, then the main window.
''' </summary>
Public Class clsStart

    Private Const cMsgNoLicense As String = "Es wurde keine Lizenz für MultiBaseCS-Server konfiguriert oder die Lizenz konnte nicht abgerufen werden."

    <STAThread>
    Public Shared Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf ShowThreadException

        Dim Main As frmMain = StartSession(New clsApplication)
        If Main IsNot Nothing Then System.Windows.Forms.Application.Run(Main)
    End Sub

    ''' <summary>The dialog .NET shows for a fault in an event handler (Mono would end the message loop): Continue goes on, Quit ends the program.</summary>
    Private Shared Sub ShowThreadException(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Using dlg As New ThreadExceptionDialog(e.Exception)
            If dlg.ShowDialog() = DialogResult.Abort Then
                System.Windows.Forms.Application.Exit()
                Environment.Exit(0)
            End If
        End Using
    End Sub

    ''' <summary>Runs the session start; returns the main window (not yet shown), or Nothing when the user cancels.</summary>
    Public Shared Function StartSession(App As clsApplication) As frmMain
        Dim Splash As frmSplash = Nothing
        Dim LicenseMsg As String = ""

        With App.Version
            If .AppPath = "" Then .AppPath = System.Windows.Forms.Application.StartupPath
            Dim v As Version = GetType(clsStart).Assembly.GetName.Version
            .Version_Major = v.Major
            .Version_Minor = v.Minor
            .Version_Build = v.Build
            .Version_Revision = v.Revision
            .AppType = clsEnums.eAppType.Server
        End With

        If Not App.Optionen.AdminSettings.IsNoSplashScreen Then
            Splash = New frmSplash
            Splash.InfoApplikation = App.Version.AppTitle
            Splash.InfoVersion = App.Version.Version
            Splash.Show()
            Splash.Refresh()
        End If
        Dim HideSplash As clsApplication.HideSplashEventHandler = Sub() If Splash IsNot Nothing Then Splash.Hide()
        AddHandler App.HideSplash, HideSplash

        Try
            If Not App.ServerCheckLicenseDataBase(LicenseMsg) AndAlso LicenseMsg.Trim = "" Then LicenseMsg = cMsgNoLicense
            If Splash IsNot Nothing Then
                Splash.InfoDetails = LicenseMsg
                Splash.Hide()
            End If

            If Not ConnectDataBase(App, Nothing) Then Return Nothing

            App.InitTimers()

            Dim Main As New frmMain(App)
            Main.LicenseMessage = LicenseMsg
            Return Main
        Finally
            RemoveHandler App.HideSplash, HideSplash
            If Splash IsNot Nothing Then Splash.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Chooses and opens the project database, creates or converts its tables when the table version asks for it
    ''' and logs the user in when user management is on (else the session runs as the database's admin account). False when the user cancels or the database can't be used.
    ''' </summary>
    Public Shared Function ConnectDataBase(App As clsApplication, Owner As IWin32Window) As Boolean
        Dim ErrorMsg As String = ""
        Dim IniDataBase As String = App.Version.INIFileData.Default_ConnectionString_DataBase.Trim

        If App.Optionen.AdminSettings.IsNoDataBaseConnectionDialog AndAlso IniDataBase <> "" Then
            App.Database.ConnectDataBaseConnectionString(IniDataBase, ErrorMsg, True, False, True)
            If ErrorMsg <> "" Then Return False
        Else
            Do
                ErrorMsg = ""
                Using frm As New DevEx.frmConnection(App)
                    If frm.ShowDialog(Owner) <> DialogResult.OK Then Return False
                    App.Database.CommandTimeOut = frm.CommandTimeOut
                    App.Database.EnableTraceLog = frm.IsEnableTraceLog
                    Try
                        Select Case frm.ConnectionType
                            Case clsEnums.eConnectionType.File, clsEnums.eConnectionType.UDLFile
                                App.Database.ConnectDataBase(frm.Filename, True, True, ErrorMsg)
                            Case Else
                                App.Database.ConnectDataBaseConnectionString(frm.ConnectionString, ErrorMsg, True, False, True)
                        End Select
                    Catch ex As Exception
                        ErrorMsg = ex.Message
                        MessageBox.Show(ErrorMsg, App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                End Using
            Loop Until ErrorMsg = ""
        End If

        Try
            If App.Database.Version.MustUpdateDataBase Then
                If Not App.Database.Version.UpdateDataBase(False, ErrorMsg, False) Then
                    If ErrorMsg <> "" Then MessageBox.Show(ErrorMsg, App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

        If App.UseLogin Then
            Using frm As New DevEx.frmLogin
                frm.Application = App
                If frm.ShowDialog(Owner) <> DialogResult.OK Then Return False
            End Using
        Else
            App.User.LoadAdmin()
        End If

        Return True
    End Function

End Class
