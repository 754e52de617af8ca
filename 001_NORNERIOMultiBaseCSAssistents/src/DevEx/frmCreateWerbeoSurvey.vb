' Dialog that collects a name and an optional description for a new WerBeo project inside a geo
' project. The caller can prefill both through the properties and read them back after the dialog
' closes. OK closes the dialog only when the trimmed name is not empty; otherwise it warns and
' stays open.
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
''' <summary>
''' Dialog zur Ersteinrichtung des WerBeo-Projektes innerhalb eines GeoProjektes
''' </summary>
Public Class frmCreateWerbeoSurvey

#Region "Eigenschaften"

    ''' <summary>
    ''' Bezeichnung des WerBeo-Projektes
    ''' </summary>
    Public Property SurveyName As String
        Get
            ' Trimming makes a name of only spaces read as "", so the OK handler rejects it.
            Return Me.txtSurveyName.Value.Trim
        End Get
        Set(value As String)
            Me.txtSurveyName.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Freitext zur Beschreibung des Projektes
    ''' </summary>
    Public Property SurveyDescription As String
        Get
            Return Me.txtSurveyDescription.Value.Trim
        End Get
        Set(value As String)
            Me.txtSurveyDescription.Value = value
        End Set
    End Property

#End Region


#Region "Ereignisse"

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick

        ' Eingabe prüfen
        If Me.SurveyName = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                "Keine Bezeichnung angegeben",
                                "Bitte geben Sie eine Bezeichnung für das Projekt an.",
                                "MultiBaseCS",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                MessageBoxDefaultButton.Button1)
            ' DialogResult stays unset, so the dialog stays open and the user is returned to the
            ' missing name.
            Me.txtSurveyName.Focus()

        Else

            ' The caller of ShowDialog reads this result to tell a confirmed entry from a cancel.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

#End Region

End Class
End Namespace
