' Lets an administrator switch a fixed set of global options on and off, stored as values under
' one key in the local machine registry. The constructor applies the visual theme and title, then
' calls LoadProperties to fill the check boxes from the registry. The footer's OK button writes
' them back through SaveProperties before closing, while Cancel closes without writing. Read and
' write errors are shown as warnings; any other exception goes to ShowErrorMessage, which builds a
' detailed dialog and an error log entry.
Option Explicit On
Option Infer Off
Imports System.IO
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports Microsoft.Samples


Public Class frmMain

#Region "Const"
    Private Const cRegPath = "Software\MultiBaseCS"
    Private Const cRegPathWow6432Node = "Software\Wow6432Node\MultiBaseCS"
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Shared application object that supplies the theme, the title option, the help call, the
    ''' error translation and the error log.
    ''' </summary>
    Private _App As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
#End Region

#Region "Const"
    Private Const cHelpPathWeb = "https://hilfe.example/44_server/"
#End Region

#Region "Constructor"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Globales Theme aus dem entsprechenden Profil setzen
        KryptonManager.GlobalPaletteMode = DirectCast(_App.Optionen.ViewSettings.VisualTheme, ComponentFactory.Krypton.Toolkit.PaletteModeManager)

        Me.Text = "MultiBaseCS - Konfiguration für globale Einstellungen"
        ' The form is made wider when the version is appended to the title text.
        If _App.Optionen.Options.IsShowVersionInTitle = True Then
            Me.TextExtra = "Version " & Application.ProductVersion
            Me.Width = 500
        Else
            Me.Width = 400
        End If
        ' Runs after InitializeComponent, so the check boxes exist before they are filled.
        LoadProperties()

        _App.System.HelpPathWeb = cHelpPathWeb

    End Sub
#End Region

#Region "Form Handlers"
    ''' <summary>
    ''' Each check box is read from its own registry value of the same name, passing "False" as the
    ''' default argument for GetSetting.
    ''' </summary>
    Private Sub LoadProperties()
        Try
            Dim clsReg As New NORNERIO.Standard.BaseClasses.clsRegistry
            chkNoAutoCheckUpdate.Checked = clsReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoAutoCheckUpdate", CStr(False))
            chkNoBrowserConnection.Checked = clsReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoBrowserConnection", CStr(False))
            chkNoDataBaseConnectionDialog.Checked = clsReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoDataBaseConnectionDialog", CStr(False))
            chkNoShowServerName.Checked = clsReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoShowServerName", CStr(False))
            chkNoShowUserList.Checked = clsReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoShowUserList", CStr(False))
            chkNoSplashScreen.Checked = clsReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoSplashScreen", CStr(False))
            chkNoLastDataBaseList.Checked = clsReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoLastDataBaseList", CStr(False))
        Catch ex As System.Security.SecurityException
            MessageBox.Show("Sie verfügen nicht über die erforderlichen Berechtigungen, um die gewünschten Einstellungen lesen zu können.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As System.SystemException
            MessageBox.Show("Beim Laden der Einstellungen ist ein Fehler aufgetreten.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every check box state to the registry value named after it; the value names must
    ''' match those read in LoadProperties.
    ''' </summary>
    Private Sub SaveProperties()
        Try
            Dim clsReg As New clsRegistry
            clsReg.SaveSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoAutoCheckUpdate", chkNoAutoCheckUpdate.Checked)
            clsReg.SaveSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoBrowserConnection", chkNoBrowserConnection.Checked)
            clsReg.SaveSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoDataBaseConnectionDialog", chkNoDataBaseConnectionDialog.Checked)
            clsReg.SaveSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoShowServerName", chkNoShowServerName.Checked)
            clsReg.SaveSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoShowUserList", chkNoShowUserList.Checked)
            clsReg.SaveSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoSplashScreen", chkNoSplashScreen.Checked)
            clsReg.SaveSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, cRegPath, "NoLastDataBaseList", chkNoLastDataBaseList.Checked)
        Catch ex As System.Security.SecurityException
            MessageBox.Show("Sie verfügen nicht über die erforderlichen Berechtigungen, um die Einstellungen speichern zu können.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As System.IO.IOException
            MessageBox.Show("Die Einstellungen konnten nicht gespeichert werden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As System.SystemException
            MessageBox.Show("Beim Speichern der Einstellungen ist ein Fehler aufgetreten.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            ShowErrorMessage(ex)
        End Try
    End Sub
#End Region

#Region "Footer Handlers"
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Failures inside SaveProperties are caught and shown there, so the form still closes
        ' after a failed save.
        SaveProperties()
        Me.Close()
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        _App.System.ShowHelp(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eHelpContext.Installation_Konfiguration_AdminKonfiguration, "")
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Gathers the message of each inner exception as the cause and merges all stack traces into a
    ''' short call list, then shows both in a task dialog and passes them to the error log.
    ''' </summary>
    Private Sub ShowErrorMessage(ByRef exc As Exception, Optional ByVal sDebugInfo As String = "")
        Dim aST As StackTrace = New StackTrace
        Dim sCause As String = ""
        Dim sStack As String = ""
        Dim bsCause As StringBuilder = New StringBuilder
        Dim bsStack As StringBuilder = New StringBuilder
        Dim bIsEndFound As Boolean = False
        Dim clsException As System.Exception = exc
        Dim aErrorID As New List(Of String)
        Dim sStackItem As String
        Dim aItems() As String
        Dim sLastItem As String = ""

        Try
            ' Frame 1 is the method that called ShowErrorMessage, such as LoadProperties, and is
            ' recorded as the error's origin.
            Dim sMethodName As String = aST.GetFrame(1).GetMethod.Name
            Dim sClassName As String = aST.GetFrame(1).GetMethod.ReflectedType.FullName

            bsStack.Append(exc.StackTrace.ToString)
            ' Walks the InnerException chain and leaves it through Exit Do once no further inner
            ' exception exists.
            Do Until bIsEndFound = True
                If clsException Is Nothing OrElse clsException.InnerException Is Nothing Then
                    Exit Do
                End If
                ' A message that already appears anywhere in the collected cause text is not added
                ' again.
                If bsCause.ToString.Contains(clsException.InnerException.Message) = False Then
                    If bsCause.Length > 0 Then
                        bsCause.Append(vbNewLine)
                    End If
                    bsCause.Append(_App.NetObjects.Access.TranslateOracleError(clsException.InnerException.Message))
                End If
                If bsStack.Length > 0 Then
                    bsStack.Insert(0, vbNewLine)
                End If
                ' Each inner trace is put in front, so the innermost exception's frames come first
                ' and the outer trace comes last.
                bsStack.Insert(0, clsException.InnerException.StackTrace)
                clsException = clsException.InnerException
            Loop

            If bsCause.Length > 0 Then
                sCause = "Ursache:" & vbNewLine & bsCause.ToString
            End If

            If bsStack.Length > 0 Then
                aItems = Split(bsStack.ToString, vbNewLine)
                bsStack.Clear()
                For i As Integer = aItems.GetLowerBound(0) To aItems.GetUpperBound(0)
                    ' Lines with no "(" or with "(" as their first character are skipped.
                    If aItems(i).IndexOf("(") < 1 Then Continue For
                    ' Keeps the text between the second character and the first "(", so "   bei
                    ' Ns.Cls.Method(String s)" becomes "bei Ns.Cls.Method" after trimming.
                    sStackItem = aItems(i).ToString.Substring(1, aItems(i).IndexOf("(") - 1).Trim
                    ' Removes the German "bei " prefix of localized stack lines, leaving only the
                    ' method's full name.
                    If sStackItem.StartsWith("bei ") = True Then
                        sStackItem = sStackItem.Substring(4).Trim
                    End If
                    ' A frame equal to the one just before it is written once, so repeated
                    ' consecutive frames collapse to one line.
                    If sLastItem <> sStackItem Then
                        If bsStack.Length > 0 Then bsStack.Append(vbNewLine)
                        bsStack.Append(sStackItem)

                    End If

                    sLastItem = sStackItem
                Next
            End If

            If bsStack.Length > 0 Then
                sStack = "Aufrufliste: " & vbNewLine & bsStack.ToString
            End If

            ' The wait cursor is reset so the dialog is not shown under a busy cursor.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, "MultiBaseCS", exc.Message, TaskDialogIcon.Warning, sCause, TaskDialogCommonButtons.Ok, sStack, 270, "Falls Sie den Fehler nicht selber eingrenzen können, geben Sie bitte diese Informationen an den Anwender-Support weiter.", TaskDialogIcon.Information)
            ' The log receives the cause text and call list without the headings added for the
            ' dialog.
            _App?.AddErrorLog(exc.Message, sClassName, sMethodName, bsCause.ToString, bsStack.ToString, sDebugInfo, 0, False)
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
