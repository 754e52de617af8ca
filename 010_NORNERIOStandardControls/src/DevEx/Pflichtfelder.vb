Imports DevExpress.XtraLayout

Namespace DevEx

  ''' <summary>
  ''' Kennzeichnet Pflichtfelder einheitlich durch eine fette Beschriftung und den Hinweis "Pflichtfeld" in der
  ''' AccessibleDescription.
  ''' </summary>
  Public NotInheritable Class Pflichtfelder

    ''' <summary>
    ''' Der Hinweis, den das Pflichtfeld in der AccessibleDescription trägt.
    ''' </summary>
    Public Const Hinweis As String = "Pflichtfeld"

    ''' <summary>
    ''' Holds only shared members and is not instantiated.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Kennzeichnet das Eingabefeld und sein Layoutelement als Pflichtfeld oder nimmt die Kennzeichnung zurück.
    ''' Liefert, ob eine sichtbare Beschriftung gekennzeichnet wurde.
    ''' </summary>
    Public Shared Function Kennzeichnen(ByVal Feld As System.Windows.Forms.Control, ByVal Pflicht As Boolean) As Boolean
      If Feld Is Nothing Then Return False
      ' The layout item is marked first, but the field gets its hint either way.
      Dim Markiert As Boolean = Kennzeichnen(FindeElement(Feld), Pflicht)
      'Der Hinweis gilt auch für Felder ohne Layoutelement.
      HinweisSetzen(Feld, Pflicht)
      Return Markiert
    End Function

    ''' <summary>
    ''' Kennzeichnet das Layoutelement als Pflichtfeld oder nimmt die Kennzeichnung zurück.
    ''' Liefert, ob das Element eine sichtbare, nichtleere Beschriftung hat.
    ''' </summary>
    Public Shared Function Kennzeichnen(ByVal Element As LayoutControlItem, ByVal Pflicht As Boolean) As Boolean
      If Element Is Nothing Then Return False

      ' FontStyleDelta is a set of flags, so only the Bold flag is added or removed.
      Dim alt As FontStyle = Element.AppearanceItemCaption.FontStyleDelta
      Dim neu As FontStyle
      If Pflicht Then
        'vorhandene Schriftänderungen bleiben erhalten
        neu = alt Or FontStyle.Bold
      Else
        'vorhandene Schriftänderungen bleiben erhalten, nur das Fett entfällt
        neu = alt And Not FontStyle.Bold
      End If
      ' Nothing is written if the style is already right.
      If neu <> alt Then Element.AppearanceItemCaption.FontStyleDelta = neu
      HinweisSetzen(Element, Pflicht)

      ' The result reports whether a visible caption carries the mark, not whether anything
      ' changed.
      Return Element.TextVisible AndAlso Element.Text.Trim <> ""

    End Function

    ''' <summary>
    ''' Sucht das Layoutelement des Eingabefeldes im nächsten übergeordneten LayoutControl.
    ''' </summary>
    Public Shared Function FindeElement(ByVal Feld As System.Windows.Forms.Control) As LayoutControlItem
      If Feld Is Nothing Then Return Nothing

      ' Kind is the direct child of the current parent, so a field nested in a panel inside the
      ' layout matches the item of that panel.
      Dim Kind As Control = Feld
      Dim Eltern As Control = Feld.Parent
      While Eltern IsNot Nothing
        Dim Layout As LayoutControl = TryCast(Eltern, LayoutControl)
        If Layout IsNot Nothing Then
          For Each Element As BaseLayoutItem In Layout.Items
            Dim Item As LayoutControlItem = TryCast(Element, LayoutControlItem)
            If Item IsNot Nothing AndAlso Item.Control Is Kind Then Return Item
          Next
          'Nur das nächste LayoutControl wird durchsucht.
          Return Nothing
        End If
        Kind = Eltern
        Eltern = Eltern.Parent
      End While
      Return Nothing
    End Function

    Private Shared Sub HinweisSetzen(ByVal Feld As System.Windows.Forms.Control, ByVal Pflicht As Boolean)
      ' A missing description counts as empty.
      Dim Hinweistext As String = If(Feld.AccessibleDescription, "")
      If Pflicht Then
        'Eine eigene Beschreibung wird nicht überschrieben.
        If Hinweistext.Trim = "" Then Feld.AccessibleDescription = Hinweis
      Else
        'Eine eigene Beschreibung bleibt erhalten.
        If Hinweistext = Hinweis Then Feld.AccessibleDescription = ""
      End If
    End Sub

    Private Shared Sub HinweisSetzen(ByVal Element As LayoutControlItem, ByVal Pflicht As Boolean)
      Dim Hinweistext As String = If(Element.AccessibleDescription, "")
      If Pflicht Then
        'Eine eigene Beschreibung wird nicht überschrieben.
        If Hinweistext.Trim = "" Then Element.AccessibleDescription = Hinweis
      Else
        'Eine eigene Beschreibung bleibt erhalten.
        If Hinweistext = Hinweis Then Element.AccessibleDescription = ""
      End If
    End Sub

  End Class

End Namespace
