' Modal quick-entry dialog that shows a caption above a single count field and returns the entered
' text through Value, which the caller reads after DialogResult.OK. The footer's OK and Cancel
' buttons set the result and close the form. Its Help button and the form's own help request both
' open the same help topic through Application, which the caller must assign before help is used.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAnzahlSchnelleingabe

#Region " Konstruktor "

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region " Eigenschaften "

    ''' <summary>
    ''' Reads and writes the label directly, so a value set before showing the dialog is what
    ''' appears.
    ''' </summary>
    Public Property Caption() As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal value As String)
            lblCaption.Text = value
        End Set
    End Property


    Public Property Application() As BaseClasses.clsApplication

    Public ReadOnly Property Value As String
        Get
            Return txtAnzahl.Value
        End Get
    End Property

#End Region

#Region " Private Methoden "


    Private Sub ShowHelp()
        Application.System.ShowHelp(eHelpContext.Eingabe_Beobachtung_erfassen, "Schnelleingabe_Anzahl")
    End Sub

#End Region

#Region " Eventbehandlung "

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Schließen des Dialogs mit OK
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Schließen des Dialogs mit Abbrechen
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        Me.ShowHelp()
    End Sub

    Private Sub frmAnzahlSchnelleingabe_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Me.ShowHelp()
    End Sub

    ''' <summary>
    ''' The count field gets focus on Shown, once the form is visible, so the user can type straight
    ''' away.
    ''' </summary>
    Private Sub frmAnzahlSchnelleingabe_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtAnzahl.Focus()
    End Sub

#End Region

End Class
End Namespace
