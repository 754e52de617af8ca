' Shows a list of log lines in a dialog. Lines given before the form appears are held in a list
' and loaded into the list box in one batch when the form is shown. After that, AddLog writes
' straight to the list box instead of the list. The _IsShown flag decides which of the two paths
' is used.
Namespace Components.Forms
Public Class frmShowLogsSimple

    Private _Logs As New List(Of String)
    Private _IsShown As Boolean = False

    ''' <summary>
    ''' Replacing the list only affects what is loaded on Shown. Lines added after the form is shown
    ''' go to the list box, not into this list.
    ''' </summary>
    Public Property LogItems As List(Of String)
        Get
            Return _Logs
        End Get
        Set(value As List(Of String))
            _Logs = value
        End Set
    End Property

    Public Property Heading As String
        Get
            Return KryptonHeader.Values.Heading

        End Get
        Set(value As String)
            KryptonHeader.Values.Heading = value.Trim
        End Set
    End Property

    Public Property Caption As String
        Get
            Return lblStatus.Text
        End Get
        Set(value As String)
            lblStatus.Text = value.Trim
        End Set
    End Property


    Public Property IsCaptionVisible As Boolean
        Get
            Return PanelStatus.Visible
        End Get
        Set(value As Boolean)
            PanelStatus.Visible = value
        End Set
    End Property

    Private Sub frmShowLogsSimple_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            lstItems.BeginUpdate()

            lstItems.Items.Clear()

            For Each strLine As String In _Logs
                Try
                    lstItems.Items.Add(strLine)
                Catch exItem As Exception
                    System.Diagnostics.Debug.WriteLine(exItem.ToString())
                End Try
            Next
        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine(ex.ToString())
        Finally
            ' This is set in Finally so that AddLog switches to the list box even if loading the
            ' list failed.
            _IsShown = True
            lstItems.EndUpdate()
        End Try

    End Sub

    Public Sub AddLog(LogText As String)

        Try
            If _IsShown = True Then

                lstItems.Items.Add(LogText)
                ' Visible rows are Height / ItemHeight, computed with floating division. For
                ' example, 200 / 20 gives 10 rows, and with TopIndex 5 the sum is 15. The view
                ' follows the newest line only while Count - 1 is 15 or less, so a user who has
                ' scrolled further up keeps their place.
                If (lstItems.Height / lstItems.ItemHeight) + lstItems.TopIndex >= lstItems.Items.Count - 1 Then
                    lstItems.TopIndex = lstItems.Items.Count - 1
                End If


            Else
                _Logs.Add(LogText)

            End If


        Catch ex As Exception
            Throw
        End Try


    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub
End Class
End Namespace
