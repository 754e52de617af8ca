Imports System.Globalization
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository

Namespace DevEx

''' <summary>
''' Bindet ein DateEdit-Feld ein.
''' </summary>
''' <remarks>
''' Zeigt die Zeit nur dann mit an, wenn nicht <see cref="TimeSpan.Zero"/>, wenn
''' das Feld gerade nicht den Fokus hat oder wenn Zeiteingabe aufgerufen wurde.
''' </remarks>
Public NotInheritable Class clsDatumsfeld

  Private ReadOnly _Feld As DateEdit

  ''' <summary>
  ''' -1 means no digit preceded the current key; otherwise it is the part the last digit went into.
  ''' </summary>
  Private _TeilDerZiffer As Integer = -1
  ''' <summary>
  ''' Empty means the mask has no time part, and all time handling is skipped.
  ''' </summary>
  Private _MaskeMitZeit As String = ""
  Private _ZeitWirdEingegeben As Boolean

  ' Schlüssel = Feld
  ' Wert      = Platzhalter für Instanz der Klasse zum Einrichten des Feldes
  Private Shared ReadOnly _Eingerichtet As New System.Runtime.CompilerServices.ConditionalWeakTable(Of DateEdit, clsDatumsfeld)

  Private Sub New(Feld As DateEdit)
    _Feld = Feld
  End Sub

  Public Shared Sub Einrichten(Feld As DateEdit)

    If Feld Is Nothing Then Exit Sub

    Select Case CType(Feld.Properties, RepositoryItemTextEdit).Mask.MaskType
      Case MaskType.DateTime, MaskType.DateTimeAdvancingCaret
      Case Else : Exit Sub
    End Select

    ' Reached only for DateTime masks; both kinds end up as advancing caret.
    CType(Feld.Properties, RepositoryItemTextEdit).Mask.MaskType = MaskType.DateTimeAdvancingCaret

    Dim Eingerichtet1 As clsDatumsfeld = Nothing
    ' Repeated calls reuse the instance and attach handlers once, but the mask is evaluated again
    ' each time.
    If Not _Eingerichtet.TryGetValue(Feld, Eingerichtet1) Then

      Eingerichtet1 = New clsDatumsfeld(Feld)
      _Eingerichtet.Add(Feld, Eingerichtet1)

      AddHandler Feld.KeyPress, AddressOf Eingerichtet1.Feld_KeyPress
      AddHandler Feld.Leave, AddressOf Eingerichtet1.Feld_Leave
      AddHandler Feld.EditValueChanged, AddressOf Eingerichtet1.Feld_EditValueChanged

    End If

    Dim TatsächlicheMaske As String = CType(Feld.Properties, RepositoryItemTextEdit).Mask.EditMask

    ' Wenn die Maske eine Zeitanzeige enthält:
    If TatsächlicheMaske.Contains(" HH") Then

      ' The full mask is kept even after the field switches to the date-only mask.
      Eingerichtet1._MaskeMitZeit = TatsächlicheMaske

      ' Masken zeitweilig ausschalten, sonst werden die Maske überschrieben,
      ' wenn sich der Eingabewert ändert (z.B. nach einem Einfügen)
      CType(Feld.Properties, RepositoryItemTextEdit).UseMaskAsDisplayFormat = False
      CType(Feld.Properties, RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = False

      Feld.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime

    ElseIf Eingerichtet1._MaskeMitZeit <> "" Then

      ' Falls die Maskeneinstellung geändert wurde, die Zeitinformationen löschen:
      If Not Eingerichtet1._MaskeMitZeit.StartsWith(TatsächlicheMaske & " HH") Then
        ' With "dd.MM.yyyy HH:mm" stored, the current mask "dd.MM.yyyy" keeps it; any other mask
        ' drops the time mask.
        Eingerichtet1._MaskeMitZeit = ""
      End If

    End If

    Eingerichtet1.MaskeAnpassen()

  End Sub

  ' Maske ohne Zeitsuffix
  Private ReadOnly Property MaskeOhneZeit As String
    Get
      ' Requires a stored mask containing " HH". "dd.MM.yyyy HH:mm" gives "dd.MM.yyyy".
      Return _MaskeMitZeit.Substring(0, _MaskeMitZeit.IndexOf(" HH"))
    End Get
  End Property

  ''' <summary>
  ''' Setzt je nach Gegebenheiten die Eingabemaske zurück.
  ''' </summary>
  Private Sub MaskeAnpassen()

    If _MaskeMitZeit = "" Then Exit Sub

    ' Nothing, non-dates and midnight get the date-only mask unless time entry is open.
    If _ZeitWirdEingegeben OrElse TypeOf _Feld.EditValue Is Date AndAlso CDate(_Feld.EditValue).TimeOfDay <> TimeSpan.Zero Then
      MaskeSetzen(_MaskeMitZeit)
    Else
      MaskeSetzen(MaskeOhneZeit)
    End If

  End Sub

  Private Sub MaskeSetzen(Maske As String)

    ' Maske unverändert => nichts zu tun
    If CType(_Feld.Properties, RepositoryItemTextEdit).Mask.EditMask = Maske Then Exit Sub

    ' All three are set so editing and display use the same format.
    _Feld.Properties.EditMask = Maske
    CType(_Feld.Properties, RepositoryItemTextEdit).Mask.EditMask = Maske
    _Feld.Properties.DisplayFormat.FormatString = Maske

  End Sub

  ''' <summary>
  ''' Setzt die Mask, so dass die Zeit eingegeben werden kann. 
  ''' </summary>
  Private Function ZeitOeffnen() As Boolean
    Dim EditValue As DateTime
    ' If the text does not parse as a date, the space is not consumed and is treated as a
    ' separator.
    If Not DateTime.TryParseExact(_Feld.Text, MaskeOhneZeit, CultureInfo.CurrentCulture, DateTimeStyles.None, EditValue) Then Return False
    _ZeitWirdEingegeben = True
    MaskeSetzen(_MaskeMitZeit)
    ' Set after the mask change so the text is rendered with the time part.
    _Feld.EditValue = EditValue
    ' For "dd.MM.yyyy", start 11 selects the two hour digits after the space.
    _Feld.SelectionStart = MaskeOhneZeit.Length + 1
    _Feld.SelectionLength = 2
    Return True
  End Function

  Private Sub Feld_Leave(sender As Object, e As EventArgs)
    _ZeitWirdEingegeben = False
    ' Fokusverlust (Leave) kann noch *vor* Deaktivierung (ContainsFocus=False) erfolgen
    If _Feld.IsHandleCreated Then
      ' Deferred so the mask is adapted only after focus has actually left.
      _Feld.BeginInvoke(New MethodInvoker(AddressOf MaskeAnpassen))
    End If
  End Sub

  Private Sub Feld_EditValueChanged(sender As Object, e As EventArgs)
    ' While focused the mask stays, so typing is not reformatted.
    If Not _Feld.ContainsFocus Then MaskeAnpassen()
  End Sub

  Public Shared Sub AlleEinrichten(Container As Control)
    If Container Is Nothing Then Exit Sub
    For Each c As Control In Container.Controls
      Dim AsDateEdit As DateEdit = TryCast(c, DateEdit)
      If Not AsDateEdit Is Nothing Then
        Einrichten(AsDateEdit)
      ElseIf c.HasChildren Then
        AlleEinrichten(c)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Ermittelt, welcher Teil der Ziffer momentan am Cursor steht. 
  ''' </summary>
  ''' <returns>
  ''' Index, welcher Teil der Ziffer aktuell am Cursor steht. 
  ''' Die einzelnen Teile werden durch ':', '.', oder ' ' markiert. 
  ''' </returns>
  ''' <remarks>
  ''' Wenn man mit einem Cursor durchgeht, soll man bei 12:00:00 sehen, an welcher Stelle man sich aktuell befindet. 
  ''' Dies wird mit dieser Funktion ermittelt. Z.B: bei 12:00:00 vor oder innerhalb von 12 -> 0; nach dem ersten : -> 1; nach dem zweiten : -> 2. 
  ''' </remarks>
  Private Function TeilAmCursor() As Integer

    Dim Text As String = If(_Feld.Text, "")
    Dim SelectionStart As Integer = Math.Min(Math.Max(_Feld.SelectionStart, 0), Text.Length)
    Dim Wert As Integer = 0
    ' For "12:00:00" with the caret at 4 this counts 1.
    For i = 0 To SelectionStart - 1 : Select Case Text(i)
      Case " "c, "."c, ":"c : Wert += 1
    End Select : Next

    Return Wert

  End Function

  Private Sub Feld_KeyPress(sender As Object, e As KeyPressEventArgs)

    If Char.IsDigit(e.KeyChar) Then
      ' Immer den Teil der Ziffer hinzufügen, um zu wissen, ob man sich in einem anderen Teil befindet.
      _TeilDerZiffer = TeilAmCursor()
      Exit Sub
    End If

    ' Leertaste am Ende des Datums öffnet die Zeiteingabe.
    If e.KeyChar = " "c AndAlso
       _MaskeMitZeit <> "" AndAlso
       Not _Feld.Properties.ReadOnly AndAlso
       CType(_Feld.Properties, RepositoryItemTextEdit).Mask.EditMask <> _MaskeMitZeit AndAlso
       _Feld.SelectionStart + _Feld.SelectionLength >= If(_Feld.Text, "").Length AndAlso
       ZeitOeffnen() Then
      ' The space is consumed only at the end of the text, with a date-only mask, an editable
      ' field and a parsable date.
      e.Handled = True
    Else
      Select Case e.KeyChar
        ' A separator typed after a digit is swallowed when the caret already moved into a later
        ' part.
        Case " "c, "."c, ":"c : If _TeilDerZiffer >= 0 AndAlso TeilAmCursor() > _TeilDerZiffer Then e.Handled = True
      End Select
    End If

    ' Reset so only a separator directly after a digit can be skipped.
    _TeilDerZiffer = -1

  End Sub

End Class

End Namespace
