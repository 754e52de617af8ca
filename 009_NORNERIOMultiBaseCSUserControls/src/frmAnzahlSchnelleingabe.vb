''' <summary>
''' Shows a small dialog for entering a count quickly, with a caller-set caption, and returns OK or
''' Cancel through DialogResult. The caller then reads the entered text from Value. Help comes from
''' the footer button or the help key.
''' </summary>
Public Class frmAnzahlSchnelleingabe
    Public Property Caption() As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal value As String)
            lblCaption.Text = value
        End Set
    End Property
    Public Property Application As BaseClasses.clsApplication

    ''' <summary>
    ''' Reads txtAnzahl each time it is called, so the text is there even after Cancel; callers
    ''' should check DialogResult first.
    ''' </summary>
    Public ReadOnly Property Value() As String
        Get
            Return txtAnzahl.Value
        End Get
    End Property

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Application must be set before help is requested, because this call goes through it.
    ''' </summary>
    Private Sub ShowHelp()
        Application.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Eingabe_Beobachtung_erfassen, "Schnelleingabe_Anzahl")
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        ShowHelp()
    End Sub
    Private Sub frmAnzahlSchnelleingabe_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ShowHelp()
    End Sub

    ''' <summary>
    ''' Focus is set on Shown rather than on Load so typing starts straight away.
    ''' </summary>
    Private Sub frmAnzahlSchnelleingabe_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.txtAnzahl.Focus()
    End Sub

    ''' <summary>
    ''' Return, whether caught by the input control or by the form, acts like the OK button; all
    ''' other keys are ignored here.
    ''' </summary>
    Private Sub txtAnzahl_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtAnzahl.ControlKeyDown, Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
        End Select
    End Sub
End Class
