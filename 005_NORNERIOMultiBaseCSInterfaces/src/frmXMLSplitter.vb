''' <summary>
''' Dialog for choosing a start and end index within 0 to MaxIndex, with transaction and only-new
''' options, that reports how it was closed through DialogResult. MaxIndex must be set before the
''' form is shown, because the Shown handler uses it to fill the index boxes with 0 and MaxIndex and
''' to write the hint. After the dialog closes, the opener reads Index_Start, Index_Ende,
''' UseTransaktion and OnlyNew. Both indices are clamped into range, and non-numeric input reads as
''' 0.
''' </summary>
Public Class frmXMLSplitter
    Private _MaxIndex As Integer = 0

    Public Property MaxIndex() As Integer
        Get
            Return _MaxIndex
        End Get
        Set(ByVal value As Integer)
            _MaxIndex = value
        End Set
    End Property

    Public ReadOnly Property Index_Start() As Integer
        Get
            ' Clamps the typed start into 0 to _MaxIndex. With _MaxIndex 500, -3 gives 0, 800
            ' gives 500 and 120 stays 120. Anything IsNumber rejects gives 0.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIndexStart.Value) Then
                If CInt(txtIndexStart.Value) < 0 Then
                    Return 0
                ElseIf CInt(txtIndexStart.Value) > _MaxIndex Then
                    Return _MaxIndex
                Else
                    Return CInt(txtIndexStart.Value)
                End If
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Index_Ende() As Integer
        Get
            ' Clamped the same way as Index_Start, independently of the start value.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIndexEnd.Value) Then
                If CInt(txtIndexEnd.Value) < 0 Then
                    Return 0
                ElseIf CInt(txtIndexEnd.Value) > _MaxIndex Then
                    Return _MaxIndex
                Else
                    Return CInt(txtIndexEnd.Value)
                End If
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property UseTransaktion() As Boolean
        Get
            Return chkTransaktion.Checked
        End Get
    End Property

    Public Property OnlyNew() As Boolean
        Get
            Return chkOnlyNew.Checked
        End Get
        Set(ByVal value As Boolean)
            chkOnlyNew.Checked = value
        End Set
    End Property

    Public Property OnlyNewEnabled() As Boolean
        Get
            Return chkOnlyNew.Enabled
        End Get
        Set(ByVal value As Boolean)
            chkOnlyNew.Enabled = value
        End Set
    End Property

    Private Sub RefreshDesign()
        Dim Ausgabe As String = ""

        Try
            Ausgabe = _MaxIndex.ToString
            ' Only values of 1000 or more get German digit grouping, so 12345 shows as 12.345
            ' while 999 stays 999.
            If _MaxIndex >= 1000 Then
                Ausgabe = _MaxIndex.ToString("0,0", System.Globalization.CultureInfo.CreateSpecificCulture("de-DE"))
            End If

            ' Each time the form is shown, both boxes are reset to the full range, replacing any
            ' earlier input.
            txtIndexStart.Value = CStr(0)
            txtIndexEnd.Value = CStr(_MaxIndex)

            lblHinweis.Text = "Hinweis: Die erste Beobachtung hat den Index 0, die letzte Beobachtung den Index " & Ausgabe & "."
        Catch ex As Exception

        End Try
    End Sub

    Private Sub WizardControlPage1_CancelClick() Handles FormFooterStyle.CancelButtonClick
        ' The opener checks DialogResult to tell whether the chosen range should be used.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick() Handles FormFooterStyle.ApplyButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmXMLSplitter_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        RefreshDesign()
    End Sub
End Class
