' A dialog for editing a validity period (start and end date) of a named unit. The two date
' properties read and write the date editors, and both treat an empty editor as Nothing. OK and
' Apply first check the period. Apply also raises Uebernommen with the dates and records that data
' was handed over, so any later close reports OK.
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors.Controls

Namespace DevEx

Public Class frmEditRegionenData

#Region " Events "

    Public Event Uebernommen(ByVal Datum_Start As Date?, ByVal Datum_Ende As Date?)

#End Region

#Region " Fields "

    ''' <summary>
    ''' Set by Apply and read in OnFormClosing, so the caller sees OK even when the dialog is
    ''' cancelled after an Apply.
    ''' </summary>
    Private _HasSaved As Boolean = False

#End Region

#Region " Properties "

    Public Property EinheitName As String = ""

    Public Property Datum_Start As Date?
        Get
            Return DatumOderNichts(txtDatumStart)
        End Get
        Set(value As Date?)
            DatumSetzen(txtDatumStart, value)
        End Set
    End Property

    Public Property Datum_Ende As Date?
        Get
            Return DatumOderNichts(txtDatumEnde)
        End Get
        Set(value As Date?)
            DatumSetzen(txtDatumEnde, value)
        End Set
    End Property

    Private Shared Function DatumOderNichts(ByVal oFeld As DevExpress.XtraEditors.DateEdit) As Date?
        If oFeld.EditValue Is Nothing Then Return Nothing
        ' A DateTime equal to the default date (Nothing, i.e. Date.MinValue) also counts as no
        ' date, even when EditValue is not Nothing.
        If oFeld.DateTime = Nothing Then Return Nothing
        Return oFeld.DateTime
    End Function

    Private Shared Sub DatumSetzen(ByVal oFeld As DevExpress.XtraEditors.DateEdit, ByVal Datum As Date?)
        If Datum.HasValue Then
            oFeld.EditValue = Datum.Value
        Else
            oFeld.EditValue = Nothing
        End If
    End Sub

#End Region

#Region " Buttons "

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Overloads Function ZeitraumPruefen() As Boolean
        Dim dtStart = Me.Datum_Start
        Dim dtEnde = Me.Datum_Ende

        ' The check runs only when both dates are set, so an open start or end always passes.
        ' Example: start 10.05., end 01.05. shows the warning, moves focus to the end field and
        ' returns False.
        If dtStart.HasValue AndAlso dtEnde.HasValue AndAlso dtEnde.Value < dtStart.Value Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Gültigkeitszeitraum", "Das Ende der Gültigkeit liegt vor ihrem Beginn. Bitte prüfen Sie die beiden Daten.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Me.txtDatumEnde.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If Not Me.ZeitraumPruefen() Then
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        If Not Me.ZeitraumPruefen() Then
            Exit Sub
        End If

        RaiseEvent Uebernommen(Me.Datum_Start, Me.Datum_Ende)
        Me._HasSaved = True
    End Sub

#End Region

#Region " Forms "

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' After Apply, a close with Cancel or the window's close box is turned into OK.
        If Me._HasSaved AndAlso Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub frmEditRegionenData_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The caption is set on Shown, so an EinheitName assigned after construction but before
        ' the dialog is shown is included.
        MyBase.BearbeitungTitelSetzen(Me.Root, "Gültigkeit", "", False, Me.EinheitName)
    End Sub

#End Region

End Class
End Namespace
