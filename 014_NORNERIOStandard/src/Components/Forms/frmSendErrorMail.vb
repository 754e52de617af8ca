Imports System.Text

Namespace Components.Forms
''' <summary>
''' Error report dialog: the caller sets AppTitle and adds application and machine details with
''' AddAppInfo; the user describes the error, and Senden copies the report to the clipboard and
''' opens a new message in the user's mail program.
''' </summary>
Public Class frmSendErrorMail

    Private ReadOnly _AppInfo As New List(Of KeyValuePair(Of String, String))

    Public Property AppTitle As String = ""

    ''' <summary>
    ''' Adds one line of details, shown in the list and sent with the report. Nothing and DBNull
    ''' values are sent as empty text.
    ''' </summary>
    Public Sub AddAppInfo(ByVal Name As String, ByVal Value As Object)
        Dim sValue As String = ""
        If Value IsNot Nothing AndAlso Not TypeOf Value Is DBNull Then sValue = Value.ToString
        _AppInfo.Add(New KeyValuePair(Of String, String)(Name, sValue))
        lvAppInfo.Items.Add(New ListViewItem(New String() {Name, sValue}))
    End Sub

    ''' <summary>
    ''' The text of the report: the user's description, then one "Name: Value" line per detail in
    ''' the order they were added.
    ''' </summary>
    Public Function GetReportText() As String
        Dim sb As New StringBuilder
        sb.AppendLine(txtDescription.Text.Trim)
        sb.AppendLine()
        For Each oItem As KeyValuePair(Of String, String) In _AppInfo
            sb.AppendLine(oItem.Key & ": " & oItem.Value)
        Next
        Return sb.ToString
    End Function

    Private Sub frmSendErrorMail_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Text = If(AppTitle.Trim = "", "Fehlerbericht", AppTitle & " - Fehlerbericht")
    End Sub

    Private Sub cmdSend_Click(sender As Object, e As EventArgs) Handles cmdSend.Click
        If txtDescription.Text.Trim = "" Then
            MessageBox.Show("Bitte beschreiben Sie den Fehler.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim sReport As String = GetReportText()
        Clipboard.SetText(sReport)
        Try
            Process.Start("mailto:?subject=" & Uri.EscapeDataString(AppTitle & " - Fehlerbericht") & "&body=" & Uri.EscapeDataString(sReport))
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Es wurde kein E-Mail-Programm gefunden. Der Fehlerbericht wurde in die Zwischenablage kopiert.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
