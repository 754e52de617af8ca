' Lets a caller pick one field from a supplied list and set a font name, size and color. The
' caller fills Felder and the other properties before showing the dialog. After the dialog closes,
' the caller reads the values back and checks DialogResult for OK or Cancel.
Namespace DevEx
Public Class frmBeschriftung

    Public WriteOnly Property Felder As List(Of String)
        Set(value As List(Of String))
            ' Setting the list replaces earlier entries, and Nothing leaves the list empty.
            cboFeld.Clear()
            If value Is Nothing Then
                Exit Property
            End If

            For Each lItem In value
                cboFeld.AddItem(lItem, lItem)
            Next
        End Set
    End Property

    Public Property Feld As String
        Get
            ' With no selection the getter returns an empty string instead of Nothing.
            If cboFeld.Value Is Nothing Then
                Return ""
            End If
            Return CStr(cboFeld.Value).Trim
        End Get
        Set(value As String)
            cboFeld.Value = value
        End Set
    End Property

    Public Property Schriftart As String
        Get
            Dim lWert = edtSchriftart.Text.Trim
            ' Text that is blank or only whitespace falls back to the default font name, so the
            ' getter never returns an empty name.
            If lWert = "" Then
                Return cSchriftVorgabe
            End If
            Return lWert
        End Get
        Set(value As String)
            If value Is Nothing OrElse value.Trim = "" Then
                value = cSchriftVorgabe
            End If
            edtSchriftart.EditValue = value.Trim
        End Set
    End Property

    Public Property Schriftgroesse As Single
        Get
            Return Convert.ToSingle(spnGroesse.Value)
        End Get
        Set(value As Single)
            ' Out-of-range sizes are clamped, then rounded to a whole number, so 80 becomes 72 and
            ' 10.6 becomes 11.
            If value < cGroesseKleinst Then
                value = cGroesseKleinst
            End If
            If value > cGroesseGroesst Then
                value = cGroesseGroesst
            End If
            spnGroesse.Value = CDec(Math.Round(CDbl(value)))
        End Set
    End Property

    Public Property Schriftfarbe As Drawing.Color
        Get
            Return edtFarbe.Color
        End Get
        Set(value As Drawing.Color)
            edtFarbe.Color = value
        End Set
    End Property

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' DialogResult is set before Close, so a ShowDialog caller receives OK; the Cancel handler
        ' does the same with Cancel.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Const cSchriftVorgabe As String = "Segoe UI"
    Private Const cGroesseKleinst As Single = 6
    Private Const cGroesseGroesst As Single = 72

    Private Sub frmBeschriftung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus is placed on the field list once the form is visible.
        cboFeld.Focus()
    End Sub

End Class
End Namespace
