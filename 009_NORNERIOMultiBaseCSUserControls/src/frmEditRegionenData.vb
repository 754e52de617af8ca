''' <summary>
''' Dialog form that edits a start and an end date through two text inputs, exposing each as a
''' nullable Date, while the footer buttons set the dialog result and close the form.
''' </summary>
Public Class frmEditRegionenData


#Region "Form/Footer"

    ''' <summary>
    ''' DialogResult is set before Close so that a modal caller can see which button dismissed the
    ''' form.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

    Public Property Datum_Start As Date?
        Get
            ' Text that IsDate cannot parse, including an empty field, reads back as Nothing
            ' rather than throwing.
            If IsDate(txtDatumStart.Value) Then
                Return CDate(txtDatumStart.Value)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Not value.HasValue Then
                txtDatumStart.Value = ""
            Else
                If Not IsDate(value.Value) Then
                    txtDatumStart.Value = ""
                Else
                    ' A date of 5 March 2024 is shown as "05.03.2024".
                    txtDatumStart.Value = value.Value.ToString("dd.MM.yyyy")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Works like Datum_Start, but it is independent of it, and nothing here compares the end date
    ''' with the start date.
    ''' </summary>
    Public Property Datum_Ende As Date?
        Get
            If IsDate(txtDatumEnde.Value) Then
                Return CDate(txtDatumEnde.Value)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Not value.HasValue Then
                txtDatumEnde.Value = ""
            Else
                If Not IsDate(value.Value) Then
                    txtDatumEnde.Value = ""
                Else
                    txtDatumEnde.Value = value.Value.ToString("dd.MM.yyyy")
                End If
            End If
        End Set
    End Property


End Class
