Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Namespace DevEx

''' <summary>
''' Unterdrückt die Anzeige eines Dropdowns für Felder, die schreibgeschützt sind.
''' </summary>
Public NotInheritable Class clsSchreibschutz

  ' Schlüssel = Feld
  ' Wert      = Platzhalter
  Private Shared ReadOnly _Eingerichtet As New System.Runtime.CompilerServices.ConditionalWeakTable(Of DevExpress.XtraEditors.PopupBaseEdit, Object)

  Private Sub New()
  End Sub

  ''' <summary>
  ''' Richtet ein Feld ein.
  ''' </summary>
  Public Shared Sub Einrichten(Feld As DevExpress.XtraEditors.PopupBaseEdit)

    If Feld Is Nothing Then Exit Sub

    Dim Eingerichtet1 As Object = Nothing
    ' Already set-up fields are skipped, so QueryPopUp is never subscribed twice.
    If _Eingerichtet.TryGetValue(Feld, Eingerichtet1) Then Exit Sub
    _Eingerichtet.Add(Feld, New Object())

    AddHandler Feld.QueryPopUp, AddressOf Feld_QueryPopUp

  End Sub

  ''' <summary>
  ''' Richtet alle Felder innerhalb des angegebenen Containers ein.
  ''' </summary>
  ''' <param name="Container">Der Container der einzurichtenden Felder.</param>
  Public Shared Sub AlleEinrichten(Container As Control)

    If Container Is Nothing Then Exit Sub

    ' Only controls that are not PopupBaseEdit are searched for children.
    For Each Feld As Control In Container.Controls
      Dim AsPopupBaseEdit As PopupBaseEdit = TryCast(Feld, PopupBaseEdit)
      If Not AsPopupBaseEdit Is Nothing Then
        Einrichten(AsPopupBaseEdit)
      ElseIf Feld.HasChildren Then
        AlleEinrichten(Feld)
      End If
    Next

  End Sub

  Private Shared Sub Feld_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs)
    Dim Feld As PopupBaseEdit = TryCast(sender, PopupBaseEdit)
    ' ReadOnly is read when the popup is requested, so later changes apply without setting the
    ' field up again.
    If Not Feld Is Nothing AndAlso Feld.Properties.ReadOnly Then e.Cancel = True
  End Sub

End Class

End Namespace
