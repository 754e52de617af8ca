' Serves as the base control for one options page: derived pages supply title, icons, help chapter
' and the load, store and check logic, and report edits through MerkeAenderung. It also turns its
' layout into search entries by walking the LayoutControl tree and recording each labelled, named
' control with its group path. ZeigeEinstellung later brings such a control back by name: it opens
' enclosing tabs and collapsed groups, scrolls, focuses and marks the control in bold. A timer
' removes the bold mark after cHervorhebungsdauer milliseconds.
Option Explicit On
Option Strict On
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Namespace DevEx
Public Class ctlOptionsseite
  Inherits ctlBase

  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Set by MerkeAenderung and cleared only by VergissAenderung; HasChanged reports it unless
  ''' overridden.
  ''' </summary>
  Private _HatAenderung As Boolean = False
  Private _Laedt As Boolean = False
  ''' <summary>
  ''' These hold the editor and caption currently shown in bold, each with the FontStyleDelta it had
  ''' before, so LoescheHervorhebung can restore them.
  ''' </summary>
  Private _HervorEdit As BaseEdit = Nothing
  Private _HervorEditStil As System.Drawing.FontStyle
  Private _HervorItem As LayoutControlItem = Nothing
  Private _HervorItemStil As System.Drawing.FontStyle
  ''' <summary>
  ''' Created on the first highlight; its first Tick stops it again through LoescheHervorhebung, so
  ''' it acts as a one-shot.
  ''' </summary>
  Private WithEvents _HervorUhr As System.Windows.Forms.Timer = Nothing

  ''' <summary>
  ''' Milliseconds the bold highlight remains, used as the timer interval.
  ''' </summary>
  Private Const cHervorhebungsdauer As Integer = 1500

#Region " App "

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      If LaedtBeimZuweisen Then LoadData()
    End Set
  End Property

  ''' <summary>
  ''' True: LoadData wird sofort direkt beim Zuweisen der Application geladen. Die Abgeleitete Klasse übernimmt beim Property Application die Initiale Zuweisung der Daten.
  ''' False: Die Ableitende Klasse ruft LoadDat aus z.B. dem Event HandleCreated auf um die Werte zu laden, so können z.B. Steuerelemente (LabelEdit) erst im Handle Create mit Werten befüllt werden
  ''' </summary>
  Protected Overridable ReadOnly Property LaedtBeimZuweisen As Boolean
    Get
      Return True
    End Get
  End Property

  Protected ReadOnly Property App As clsApplication
    Get
      Return _App
    End Get
  End Property

  ''' <summary>
  ''' Derived pages set this while filling their controls, so change events raised meanwhile are
  ''' ignored by MerkeAenderung.
  ''' </summary>
  Protected Property Laedt As Boolean
    Get
      Return _Laedt
    End Get
    Set(ByVal value As Boolean)
      _Laedt = value
    End Set
  End Property

#End Region

#Region " Beschreibung "

  <System.ComponentModel.Browsable(False)>
  Public Overridable ReadOnly Property Titel As String
    Get
      ' Defaults to the control's Name. The title also goes into each search entry and its
      ' Suchtext.
      Return Name
    End Get
  End Property

  <System.ComponentModel.Browsable(False)>
  Public Overridable ReadOnly Property Symbol As eIcons32
    Get
      Return eIcons32.Einstellung_weiß
    End Get
  End Property

  <System.ComponentModel.Browsable(False)>
  Public Overridable ReadOnly Property SymbolKlein As eIcons16
    Get
      ' Für reine Symbol-16-Einträge direkte Rückgabe
      Select Case Symbol
        Case eIcons32.Einstellung_schwarz : Return eIcons16.Einstellung_schwarz
        Case eIcons32.Optionen_weiß : Return eIcons16.Optionen_weiß
        Case eIcons32.Theme_schwarz : Return eIcons16.Theme_schwarz
        Case Else
          Dim icon16 As eIcons16
          ' Any other 32-pixel symbol maps to the 16-pixel member with the same name if one
          ' exists, otherwise to Einstellung_grau.
          If [Enum].TryParse(Of eIcons16)(Symbol.ToString, icon16) Then Return icon16

          'Wenn kein direktes 16x16-Symbol existiert, generisches Einstellungssymbol nutzen
          Return eIcons16.Einstellung_grau
      End Select
    End Get
  End Property

  <System.ComponentModel.Browsable(False)>
  Public Overridable ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
    Get
      Return clsEnums.eHelpContext.Optionen_Allgemein
    End Get
  End Property

#End Region

#Region " Daten übernehmen "

  Public Overridable Sub LoadData()

  End Sub

  Public Overridable Sub Store()

  End Sub

  ''' <summary>
  ''' Returns an empty string by default. Feld is passed ByRef, so an override can hand back the
  ''' control its message refers to.
  ''' </summary>
  Public Overridable Function Pruefen(ByRef Feld As Control) As String
    Return ""
  End Function


  <System.ComponentModel.Browsable(False)>
  Public Overridable ReadOnly Property HasChanged As Boolean
    Get
      Return _HatAenderung
    End Get
  End Property

  Protected Sub MerkeAenderung()
    ' Edits made while loading are not recorded, so filling the page leaves HasChanged false.
    If _Laedt = True Then Exit Sub
    _HatAenderung = True
  End Sub

  Protected Sub VergissAenderung()
    _HatAenderung = False
  End Sub

#End Region

#Region " Suchbegriffe "

  ''' <summary>
  ''' Maps a control Name to extra keywords that are added to that control's Suchtext; keys compare
  ''' case-insensitively. The base page registers none.
  ''' </summary>
  Protected Overridable Function Synonyme() As Dictionary(Of String, String)
    Return New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
  End Function

  Public Function Suchbegriffe(ByVal Abschnitt As clsOptionen.eOptionSection) As List(Of clsOptionsEintrag)
    Dim Eintraege As New List(Of clsOptionsEintrag)
    ' Pages without a LayoutControl or root group produce no entries.
    Dim Layout As LayoutControl = FindLayoutControl(Me)
    If Layout Is Nothing Then Return Eintraege
    If Layout.Root Is Nothing Then Return Eintraege
    ' Synonyme is called once per harvest, and its result is shared down the recursion.
    ErnteGruppe(Layout.Root, "", Eintraege, Synonyme(), Abschnitt)
    Return Eintraege
  End Function

  Private Sub ErnteGruppe(ByVal Gruppe As LayoutGroup,
                          ByVal Pfad As String,
                          ByVal Liste As List(Of clsOptionsEintrag),
                          ByVal Synonymliste As Dictionary(Of String, String),
                          ByVal Abschnitt As clsOptionen.eOptionSection)
    ' Tab groups recurse into each page, and plain groups recurse with their caption appended to
    ' the path. Only LayoutControlItems become entries; other items such as spacers are skipped.
    For Each Basis As BaseLayoutItem In Gruppe.Items
      Dim TabGruppe As TabbedControlGroup = TryCast(Basis, TabbedControlGroup)
      If TabGruppe IsNot Nothing Then
        For Each Reiter As LayoutGroup In TabGruppe.TabPages
          ' Tab captions are used even when hidden, unlike group captions, which Gruppentext drops
          ' unless TextVisible.
          ErnteGruppe(Reiter, VerbindePfad(Pfad, Reiter.Text), Liste, Synonymliste, Abschnitt)
        Next
        Continue For
      End If
      Dim UnterGruppe As LayoutGroup = TryCast(Basis, LayoutGroup)
      If UnterGruppe IsNot Nothing Then
        ErnteGruppe(UnterGruppe, VerbindePfad(Pfad, Gruppentext(UnterGruppe)), Liste, Synonymliste, Abschnitt)
        Continue For
      End If
      Dim Element As LayoutControlItem = TryCast(Basis, LayoutControlItem)
      If Element Is Nothing Then Continue For
      ErnteElement(Element, Pfad, Liste, Synonymliste, Abschnitt)
    Next
  End Sub

  Private Sub ErnteElement(ByVal Item As LayoutControlItem,
                           ByVal Pfad As String,
                           ByVal Liste As List(Of clsOptionsEintrag),
                           ByVal Synonymliste As Dictionary(Of String, String),
                           ByVal Abschnitt As clsOptionen.eOptionSection)
    Dim Ziel As Control = Item.Control
    If Ziel Is Nothing Then Exit Sub
    ' Plain labels are not indexed. Neither are controls without a Name, which ZeigeEinstellung
    ' could not find again.
    If TypeOf Ziel Is LabelControl Then Exit Sub
    If String.IsNullOrEmpty(Ziel.Name) Then Exit Sub
    Dim Beschriftung As String = ctlOptionsseite.Beschriftung(Item, Ziel)
    If Beschriftung.Length = 0 Then Exit Sub
    Dim Schlagwort As String = ""
    ' Schlagwort stays empty when no synonym is registered for this control.
    If Synonymliste.ContainsKey(Ziel.Name) Then Schlagwort = Synonymliste.Item(Ziel.Name)
    Dim Eintrag As New clsOptionsEintrag With {
      .Abschnitt = Abschnitt,
      .Seitentitel = Titel,
      .Gruppe = Pfad,
      .Beschriftung = Beschriftung,
      .Controlname = Ziel.Name
    }
    Eintrag.BeschriftungNormal = clsOptionsSuchindex.Normalisiere(Beschriftung)
    ' Suchtext joins label, group path, page title and synonyms, so a query can match any of them.
    ' BeschriftungNormal holds the label alone for ranking.
    Eintrag.Suchtext = clsOptionsSuchindex.Normalisiere(Beschriftung & " " & Pfad & " " & Titel & " " & Schlagwort)
    Liste.Add(Eintrag)
  End Sub

  ''' <summary>
  ''' Caption sources are tried in order: a CheckEdit's own caption, then the layout item's text if
  ''' visible, then the control's AccessibleName.
  ''' </summary>
  Private Shared Function Beschriftung(ByVal Item As LayoutControlItem, ByVal Ziel As Control) As String
    Dim Text As String = ""
    Dim AktivierBox As CheckEdit = TryCast(Ziel, CheckEdit)
    If AktivierBox IsNot Nothing Then Text = Sicher(AktivierBox.Properties.Caption)
    If Text.Length = 0 AndAlso Item.TextVisible Then Text = Sicher(Item.Text)
    If Text.Length = 0 Then Text = Sicher(Ziel.AccessibleName)
    If Text.Length = 0 Then Return ""
    ' Mnemonic ampersands and one trailing colon are removed, e.g. "&Breite:" becomes "Breite".
    Text = Text.Replace("&", "").Trim
    If Text.EndsWith(":", StringComparison.Ordinal) Then Text = Text.Substring(0, Text.Length - 1).TrimEnd
    Return Text
  End Function

  Private Shared Function Sicher(ByVal Text As String) As String
    If Text Is Nothing Then Return ""
    Return Text.Trim
  End Function

  Private Shared Function Gruppentext(ByVal Gruppe As LayoutGroup) As String
    If Not Gruppe.TextVisible Then Return ""
    If Gruppe.Text Is Nothing Then Return ""
    Return Gruppe.Text.Replace("&", "").Trim
  End Function

  Private Shared Function VerbindePfad(ByVal Pfad As String, ByVal Text As String) As String
    ' Empty parts are skipped. For example, "" joined with "Farben" gives "Farben", and that
    ' joined with "Text" gives "Farben / Text".
    If Text Is Nothing OrElse Text.Trim.Length = 0 Then Return Pfad
    If Pfad.Length = 0 Then Return Text.Trim
    Return Pfad & " / " & Text.Trim
  End Function

#End Region

#Region " Anzeigen "

  Public Sub ZeigeEinstellung(ByVal Controlname As String)
    If String.IsNullOrEmpty(Controlname) Then Exit Sub
    ' Nothing happens for an unknown name.
    Dim Ziel As Control = FindeControl(Me, Controlname)
    If Ziel Is Nothing Then Exit Sub
    Dim Item As LayoutControlItem = ItemZuControl(Ziel)
    ' Tabs and groups are opened first, because a control on a hidden tab or in a collapsed group
    ' cannot be scrolled into view or focused.
    If Item IsNot Nothing Then OeffneUmgebung(Item)
    ScrolleInSicht(Ziel, Item)
    SetzeFokus(Ziel)
    HebeHervor(Ziel, Item)
  End Sub

  ''' <summary>
  ''' A direct child with the name wins over any deeper control. Below that, subtrees are searched
  ''' in Controls order and the first match is returned.
  ''' </summary>
  Protected Shared Function FindeControl(ByVal Eltern As Control, ByVal Name As String) As Control
    If Eltern Is Nothing Then Return Nothing
    For Each Kind As Control In Eltern.Controls
      If String.Equals(Kind.Name, Name, StringComparison.Ordinal) Then Return Kind
    Next
    For Each Kind As Control In Eltern.Controls
      Dim Treffer As Control = FindeControl(Kind, Name)
      If Treffer IsNot Nothing Then Return Treffer
    Next
    Return Nothing
  End Function

  Private Function ItemZuControl(ByVal Ziel As Control) As LayoutControlItem
    Dim Layout As LayoutControl = FindLayoutControl(Me)
    If Layout Is Nothing Then Return Nothing
    Return Layout.GetItemByControl(Ziel)
  End Function

  ''' <summary>
  ''' Climbs from the item to the root. A tab page is selected in its tab group and the climb
  ''' continues from that group; any other step expands a collapsed parent group.
  ''' </summary>
  Private Shared Sub OeffneUmgebung(ByVal Item As LayoutControlItem)
    Dim Aktuell As BaseLayoutItem = Item
    While Aktuell IsNot Nothing
      Dim Gruppe As LayoutGroup = TryCast(Aktuell, LayoutGroup)
      If Gruppe IsNot Nothing AndAlso Gruppe.IsInTabbedGroup Then
        Dim Reiterleiste As TabbedControlGroup = TryCast(Gruppe.ParentTabbedGroup, TabbedControlGroup)
        If Reiterleiste IsNot Nothing Then
          Reiterleiste.SelectedTabPage = Gruppe
          Aktuell = Reiterleiste
          Continue While
        End If
      End If
      Dim Eltern As LayoutGroup = Aktuell.Parent
      If Eltern Is Nothing Then Exit While
      If Not Eltern.Expanded Then Eltern.Expanded = True
      Aktuell = Eltern
    End While
  End Sub

  Private Sub ScrolleInSicht(ByVal Ziel As Control, ByVal Item As BaseLayoutItem)
    Dim Layout As LayoutControl = FindLayoutControl(Me)
    ' The layout control's own scrolling is used when available. Otherwise the nearest
    ' auto-scrolling parent up to this page scrolls the control into view.
    If Layout IsNot Nothing AndAlso Item IsNot Nothing AndAlso Layout.FocusHelper IsNot Nothing Then
      Layout.FocusHelper.PlaceItemIntoView(Item)
      Exit Sub
    End If
    Dim Aktuell As Control = Ziel.Parent
    While Aktuell IsNot Nothing
      Dim Scrollbar As ScrollableControl = TryCast(Aktuell, ScrollableControl)
      If Scrollbar IsNot Nothing AndAlso Scrollbar.AutoScroll Then
        Scrollbar.ScrollControlIntoView(Ziel)
        Exit While
      End If
      ' The climb stops at this page, so containers outside it are never scrolled.
      If Aktuell Is Me Then Exit While
      Aktuell = Aktuell.Parent
    End While
  End Sub

  Private Shared Sub SetzeFokus(ByVal Ziel As Control)
    ' Controls that cannot be selected, for example hidden or disabled ones, get no focus at all.
    ' A panel is never selectable itself, so it may still pass focus to a child.
    If Not Ziel.CanSelect AndAlso Not TypeOf Ziel Is PanelControl Then Exit Sub
    ' A panel passes focus to its first visible, enabled editor if it has one, else it takes focus
    ' itself.
    If TypeOf Ziel Is PanelControl Then
      Dim Eingabe As BaseEdit = ErstesEingabefeld(Ziel)
      If Eingabe IsNot Nothing Then
        Eingabe.Focus()
        Exit Sub
      End If
    End If
    Ziel.Focus()
  End Sub

  ''' <summary>
  ''' Direct children are checked before nested ones, as in FindeControl.
  ''' </summary>
  Private Shared Function ErstesEingabefeld(ByVal Eltern As Control) As BaseEdit
    For Each Kind As Control In Eltern.Controls
      Dim Eingabe As BaseEdit = TryCast(Kind, BaseEdit)
      If Eingabe IsNot Nothing AndAlso Eingabe.Visible AndAlso Eingabe.Enabled Then Return Eingabe
    Next
    For Each Kind As Control In Eltern.Controls
      Dim Treffer As BaseEdit = ErstesEingabefeld(Kind)
      If Treffer IsNot Nothing Then Return Treffer
    Next
    Return Nothing
  End Function

#End Region

#Region " Hervorhebung "

  ''' <summary>
  ''' Hebt das Ziel-Control am Bildschirm hervor, indem Eingabefeld und Beschriftung für eine begrenzte
  ''' Zeit fett dargestellt werden. Der ursprüngliche Schriftstil wird gemerkt und danach wiederhergestellt.
  ''' </summary>
  ''' <param name="Ziel">Das Control, das fett dargestellt wird.</param>
  ''' <param name="Item">Das Layout-Item mit der Beschriftung, kann Nothing sein.</param>
  Protected Overridable Sub HebeHervor(ByVal Ziel As Control, ByVal Item As LayoutControlItem)
    ' Any earlier highlight is restored first, so the styles saved below are never an already bold
    ' state.
    LoescheHervorhebung()

    Dim Edit As BaseEdit = TryCast(Ziel, BaseEdit)
    If Edit IsNot Nothing Then
      _HervorEdit = Edit
      _HervorEditStil = Edit.Properties.Appearance.FontStyleDelta
      Edit.Properties.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
    End If

    If Item IsNot Nothing AndAlso Item.TextVisible Then
      _HervorItem = Item
      ' The caption is only marked when it is shown.
      _HervorItemStil = Item.AppearanceItemCaption.FontStyleDelta
      Item.AppearanceItemCaption.FontStyleDelta = System.Drawing.FontStyle.Bold
    End If

    ' No timer runs when neither an editor nor a visible caption was marked.
    If _HervorEdit Is Nothing AndAlso _HervorItem Is Nothing Then Exit Sub
    If _HervorUhr Is Nothing Then _HervorUhr = New System.Windows.Forms.Timer With {.Interval = cHervorhebungsdauer}
    ' Stop followed by Start restarts the interval, so a repeated call keeps the new highlight for
    ' the full duration.
    _HervorUhr.Stop()
    _HervorUhr.Start()
  End Sub

  Protected Sub LoescheHervorhebung()
    ' Stopping here makes the timer fire once per highlight and lets a direct call cancel a
    ' pending Tick.
    If _HervorUhr IsNot Nothing Then _HervorUhr.Stop()

    If _HervorEdit IsNot Nothing Then
      _HervorEdit.Properties.Appearance.FontStyleDelta = _HervorEditStil
      _HervorEdit = Nothing
    End If

    If _HervorItem IsNot Nothing Then
      _HervorItem.AppearanceItemCaption.FontStyleDelta = _HervorItemStil
      _HervorItem = Nothing
    End If
  End Sub

  Private Sub HervorUhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _HervorUhr.Tick
    LoescheHervorhebung()
  End Sub

#End Region

#Region " Dispose "

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      ' The page disposes the timer it created in HebeHervor; Finally makes sure MyBase.Dispose
      ' still runs.
      If disposing AndAlso _HervorUhr IsNot Nothing Then
        _HervorUhr.Stop()
        _HervorUhr.Dispose()
        _HervorUhr = Nothing
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

#End Region

#Region " Layout "

  Protected Overrides Sub ApplyLayoutZeilen()
    MyBase.ApplyLayoutZeilen()
    Dim LayoutControl As DevExpress.XtraLayout.LayoutControl = FindLayoutControl(Me)
    If LayoutControl Is Nothing Then Exit Sub
    ' Item captions are aligned across the whole LayoutControl rather than per group, applied
    ' after the base layout step.
    LayoutControl.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignMode.AlignInLayoutControl
  End Sub

#End Region

End Class
End Namespace
