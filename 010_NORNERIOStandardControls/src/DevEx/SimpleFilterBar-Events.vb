Imports DevExpress.XtraEditors.Controls

Namespace DevEx

 Partial Public Class SimpleFilterBar

  ''' <summary>
  ''' Initialisiert das Filterobjekt, wenn sich der Inhalt verändert.
  ''' </summary>
  Private Sub SimpleFilterBar_FilterChanged(ByVal FilterText As String, ByVal FilterField As String) Handles Me.FilterChanged
    ' The parameters are ignored. The current text and field are read from the controls again.
    If SetBindingSource(Me.txtSuchtext.Value, Me.GewaehltesFeld) = True Then

      RaiseEvent BindingSourceChanged(_Binding)
    End If
  End Sub

  ''' <summary>
  ''' Startet die Suche nach einer Pause.
  ''' </summary>
  Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
    ' Stopped first so each pause gives exactly one search.
    Timer.Stop()
    ' A tick already pending when auto-start was switched off is discarded.
    If AutoStartSearch = False Then Exit Sub

    SetNewFilterInt()
  End Sub

  ''' <summary>
  ''' Ein neues Feld wurde gewählt
  ''' </summary>
  Private Sub cboSuchfeld_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSuchfeld.SelectedIndexChanged
    SetNewFilterInt()
  End Sub

  ''' <summary>
  ''' Die Suche wurde angestoßen
  ''' </summary>
  Private Sub txtSuchtext_ButtonClick(Sender As Object) Handles txtSuchtext.ButtonClick
    SetNewFilterInt()
  End Sub

  ''' <summary>
  ''' Der Inhalt des Suchtextes hat sich geändert, setzen wir einen Timer, damit die Suche
  ''' nach dem letzten Buchstaben erfolgt.
  ''' </summary>
  Private Sub txtSuchtext_ValueChanged(Sender As Object) Handles txtSuchtext.ValueChanged
    ' Sicherheitshalber doppelte Triggerung unterdrücken
    If _UnterdrueckeSuche = True Then Exit Sub

    ' Automatischer Start aus?
    If AutoStartSearch = False Then Exit Sub

    ' Timer aufgreifen, die Haltezeit beginnt neu
    Timer.Stop()
    ' Restarting makes the search run 700 ms after the last keystroke.
    Timer.Start()
  End Sub

  ''' <summary>
  ''' Tastatur-Events auswerten. 
  ''' </summary>
  ''' <param name="Sender">absendendes Objekt</param>
  ''' <param name="e">Daten zum Tastendruck</param>
  Private Sub txtSuchtext_ControlKeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs) Handles txtSuchtext.ControlKeyDown
    Select Case e.KeyCode
      Case Keys.Enter
        ' Enter applies at once, even when AutoStartSearch is off.
        SetNewFilterInt()

      Case Keys.Escape
        Me.txtSuchtext.Value = ""
        SetNewFilterInt()

      Case Keys.Up, Keys.Down
        RaiseEvent ListeNavigieren(e)
        ' Handled, so the keys do not also move the caret in the text box.
        e.Handled = True
        e.SuppressKeyPress = True

      Case Else
        Exit Sub

    End Select
  End Sub

End Class

End Namespace
