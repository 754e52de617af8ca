' Dialog form that maps its heading, description text and description visibility onto layout
' controls. The footer's OK button closes it with an OK result, and when OK is shown the footer's
' accept button also serves as the cancel button.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace Components.Forms.DevEx
Public Class frmShowProperties

#Region "Eigenschaften"

    Public Property Heading As String
        Get
            ' The heading is kept as the text of the layout root group, not in a separate field.
            Return Root.Text
        End Get
        Set(value As String)
            Root.Text = value
        End Set
    End Property
    Public Property Description As String
        Get
            Return lblDescription.Text
        End Get
        Set(value As String)
            lblDescription.Text = value
        End Set
    End Property

    Public Property IsDescriptionVisible As Boolean
        Get
            ' Only Always reads as visible; any other visibility value returns False.
            Return itemDescription.Visibility = LayoutVisibility.Always
        End Get
        Set(value As Boolean)
            itemDescription.Visibility = If(value, LayoutVisibility.Always, LayoutVisibility.Never)
        End Set
    End Property

#End Region

#Region "Überschriebene Methoden"

    Protected Overrides Sub ApplyCancelButton()

        ' CancelButton anwenden, falls das Formular noch keinen hat.
        If CancelButton IsNot Nothing Then
            Exit Sub
        End If

        ' Wenn der OK-Button nicht da ist, gibt's auch keinen CancelButton.
        If Not FormFooter.OKButtonVisible Then
            Exit Sub
        End If

        ' Verweis darauf auch dem Cancelbutton zuweisen.
        CancelButton = FormFooter.AcceptButton

    End Sub


#End Region

#Region "EventHandler"

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = DialogResult.OK
        ' Close also ends the form when it was shown non-modally.
        Close()
    End Sub

    Private Sub frmShowProperties_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        PropertyGridEx.Dispose()
    End Sub

#End Region

End Class
End Namespace
