' Builds DevExpress popup menus in two styles that share one instance. The Add… methods append
' items to the menu last created by AddContextMenu or MenueAnlegen and find them again by scanning
' Tag values. The German-named methods add items, check items and submenus to any given popup or
' submenu through Aufnehmen. They register each item under its Kennung for later lookup by Eintrag
' and HakenSetzen, and they apply a separator requested earlier by TrennerSetzen to the next item
' added. Verzeichnis_Leeren resets that registry and the pending separator.
Option Strict On
Option Explicit On
Option Infer Off

Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports System.Windows.Forms

Namespace Global.NORNERIO.Standard.DevEx
  Public Class clsContextMenu

#Region "Attribute"
    ''' <summary>
    ''' Menu that AddContextMenuItem and AddContextMenuCheckItem append to; it is Nothing until
    ''' AddContextMenu or MenueAnlegen runs, and each later call to either replaces it.
    ''' </summary>
    Private _ContextMenu As DXPopupMenu
    Private _Res As New clsRessourcen
    ''' <summary>
    ''' Registry of items from EintragAnlegen, HakenAnlegen and UntermenuAnlegen, keyed by Kennung;
    ''' reusing a Kennung overwrites the entry while the older item stays in its menu.
    ''' </summary>
    Private _Eintraege As New Dictionary(Of Integer, DXMenuItem)
    ''' <summary>
    ''' Maps a separator Kennung to the item whose BeginGroup draws that separator.
    ''' </summary>
    Private _Trenner As New Dictionary(Of Integer, DXMenuItem)
    ''' <summary>
    ''' Placeholder returned by Eintrag for unknown ids; it is created once and never added to any
    ''' menu.
    ''' </summary>
    Private _Blind As DXMenuItem = Nothing
    ''' <summary>
    ''' Pending separator request, set by TrennerSetzen and consumed by the next Aufnehmen.
    ''' </summary>
    Private _TrennerOffen As Boolean = False
    Private _TrennerKennung As Integer = 0
#End Region
#Region "Methoden"

    Public Function AddContextMenu(ByVal contextOwnerControl As Control) As DXPopupMenu
      _ContextMenu = New DXPopupMenu(contextOwnerControl, DirectCast(Nothing, DevExpress.Utils.DPI.ScaleHelper))
      Return _ContextMenu
    End Function
    ''' <summary>
    ''' Precondition: AddContextMenu or MenueAnlegen has run, because the item goes straight into
    ''' _ContextMenu. Returns that menu, not the new item.
    ''' </summary>
    Public Function AddContextMenuItem(ByVal Text As String, ByVal MenuConstants As Integer, ByVal HelpContext As Integer,
                                       ByVal ImageEnum16 As eIcons16,
                                       Optional ByVal AccessibleDescription As String = "",
                                       Optional ByVal ShortcutKeys As Keys = Keys.None,
                                       Optional ByVal Visible As Boolean = True,
                                       Optional ByVal Enabled As Boolean = True,
                                       Optional ByVal Checked As Boolean = False,
                                       Optional ByVal Separator As Boolean = False,
                                       Optional ByRef ClickHandler As EventHandler = Nothing) As DXPopupMenu

      Dim mI As DXMenuItem
      mI = New DXMenuItem(Text)
      With mI
        .Tag = MenuConstants
        ' Keys.None is 0, so a shortcut is only assigned when one was given.
        If ShortcutKeys <> 0 Then .Shortcut = ShortcutKeys
        .ImageOptions.Image = _Res.GetImage(ImageEnum16)
        .Visible = Visible
        .Enabled = Enabled
        ' BeginGroup draws a separator line above this item.
        .BeginGroup = Separator
      End With
      If ClickHandler IsNot Nothing Then AddHandler mI.Click, ClickHandler
      _ContextMenu.Items.Add(mI)
      Return _ContextMenu
    End Function

    Public Overloads Function AddContextMenuCheckItem(ByVal Text As String, ByVal MenuConstants As Integer, ByVal Checked As Boolean,
                                                      Optional ByVal AccessibleDescription As String = "",
                                                      Optional ByVal Separator As Boolean = False,
                                                      Optional ByRef ClickHandler As EventHandler = Nothing) As DXPopupMenu

      Dim mI As DXMenuCheckItem
      mI = New DXMenuCheckItem(Text)
      With mI
        .Tag = MenuConstants
        .Checked = Checked
        .BeginGroup = Separator
      End With
      ' The handler is wired to CheckedChanged, not Click, so it runs whenever the check state
      ' toggles.
      If Not ClickHandler Is Nothing Then AddHandler mI.CheckedChanged, ClickHandler
      _ContextMenu.Items.Add(mI)
      Return _ContextMenu
    End Function

    Public Function GetMenuCheckItem(ByVal menu As DXPopupMenu, ByVal MenuConstants As Integer) As DXMenuCheckItem

      ' Scans only the top-level items of menu and returns the first check item whose Tag converts
      ' to MenuConstants, or Nothing if none matches; each checked Tag must be convertible by
      ' CInt.
      For Each item As DXMenuItem In menu.Items
        Dim cItem As DXMenuCheckItem = TryCast(item, DXMenuCheckItem)
        If cItem IsNot Nothing AndAlso cItem.Tag IsNot Nothing AndAlso CInt(cItem.Tag) = MenuConstants Then
          Return cItem
        End If
      Next
      Return Nothing

    End Function
    Public Function GetMenuItem(ByVal menu As DXPopupMenu, ByVal MenuConstants As Integer) As DXMenuItem

      ' Same scan as GetMenuCheckItem but over every item type, so whichever plain or check item
      ' with that Tag comes first is returned.
      For Each item As DXMenuItem In menu.Items
        If Not item.Tag Is Nothing AndAlso CInt(item.Tag) = MenuConstants Then
          Return item
        End If
      Next
      Return Nothing

    End Function
    ''' <summary>
    ''' Neues Kontextmenü im Besitz des Steuerelements <paramref name="Besitzer"/> anlegen.
    ''' </summary>
    ''' <param name="Besitzer">Steuerelement, dem das anzulegende Kontextmenü gehören soll.</param>
    ''' <returns>Angelegtes Menüelement.</returns>
    Public Function MenueAnlegen(ByVal Besitzer As Control) As DXPopupMenu
      ' Das Menü anlegen.
      _ContextMenu = New DXPopupMenu(Besitzer, DirectCast(Nothing, DevExpress.Utils.DPI.ScaleHelper))
      Return _ContextMenu
    End Function
    Public Function Eintrag(ByVal Kennung As Integer) As DXMenuItem
      Dim res As DXMenuItem = Nothing

      ' An unknown Kennung yields the shared placeholder instead of Nothing, so a caller can set
      ' Visible or Enabled without a null check; such changes appear in no menu.
      If _Eintraege.TryGetValue(Kennung, res) Then
        Return res
      Else
        If (_Blind Is Nothing) Then _Blind = New DXMenuItem()
        Return _Blind
      End If
    End Function
    Public Function EintragAnlegen(ByVal Ziel As Object, ByVal Kennung As Integer, ByVal Beschriftung As String, ByVal Bild As Image,
                                   ByVal Hinweis As String, Optional ByVal Klick As System.EventHandler = Nothing) As DXMenuItem
      Dim res As DXMenuItem

      res = New DXMenuItem(Beschriftung)
      ' Tag holds the Kennung so that KennungVon can recover it from a click sender.
      res.Tag = Kennung
      If Bild IsNot Nothing Then res.ImageOptions.Image = Bild
      ' A tooltip is only attached when Hinweis has non-blank text.
      If Hinweis IsNot Nothing AndAlso Hinweis.Trim <> "" Then
        res.SuperTip = New SuperToolTip()
        res.SuperTip.Items.Add(Hinweis)
      End If
      If Klick IsNot Nothing Then AddHandler res.Click, Klick
      ' Aufnehmen runs first so that a pending separator lands on this item.
      Aufnehmen(Ziel, res)
      _Eintraege(Kennung) = res
      Return res
    End Function
    Public Function HakenAnlegen(ByVal Ziel As Object, ByVal Kennung As Integer, ByVal Beschriftung As String, ByVal Bild As Image,
                                 ByVal Hinweis As String, Optional ByVal Klick As System.EventHandler = Nothing) As DXMenuCheckItem
      Dim res As New DXMenuCheckItem(Beschriftung)

      res.Tag = Kennung
      If Bild IsNot Nothing Then res.ImageOptions.Image = Bild
      If Hinweis IsNot Nothing AndAlso Hinweis.Trim <> "" Then
        res.SuperTip = New SuperToolTip()
        res.SuperTip.Items.Add(Hinweis)
      End If
      ' Unlike AddContextMenuCheckItem, this wires the handler to Click.
      If Klick IsNot Nothing Then AddHandler res.Click, Klick
      Aufnehmen(Ziel, res)
      _Eintraege(Kennung) = res
      Return res
    End Function
    Public Sub HakenSetzen(ByVal Kennung As Integer, ByVal Gesetzt As Boolean)
      Dim Eintrag As DXMenuItem = Nothing

      ' An unknown Kennung is ignored silently, while a known id that belongs to a non-check item
      ' throws.
      If Not _Eintraege.TryGetValue(Kennung, Eintrag) Then Return
      Dim haken As DXMenuCheckItem = TryCast(Eintrag, DXMenuCheckItem)
      If haken Is Nothing Then Throw New InvalidOperationException("Der Menüeintrag mit der Kennung " & Kennung.ToString &
                                                                   " führt keinen Haken. Er ist mit EintragAnlegen angelegt; für einen Eintrag, der einen Zustand zeigt, ist HakenAnlegen zu verwenden.")
      ' Skips the assignment when the state already matches.
      If haken.Checked = Gesetzt Then Return
      haken.Checked = Gesetzt
    End Sub
    ''' <summary>
    ''' The returned submenu can be passed as Ziel to nest further entries under it.
    ''' </summary>
    Public Function UntermenuAnlegen(ByVal Ziel As Object, ByVal Kennung As Integer, ByVal Beschriftung As String,
                                     ByVal Bild As Image) As DXSubMenuItem
      Dim res As New DXSubMenuItem(Beschriftung)

      res.Tag = Kennung
      If Bild IsNot Nothing Then res.ImageOptions.Image = Bild
      Aufnehmen(Ziel, res)
      _Eintraege(Kennung) = res
      Return res
    End Function
    ''' <summary>
    ''' Einen Trennstrich vor den nächsten Eintrag im Kontextmenü setzen.
    ''' </summary>
    ''' <param name="Kennung">Optional; wird verwendet, um die Sichtbarkeit des Trenners
    ''' mit einem späteren Aufruf von <c>TrennerZeigen()</c> auszuwechseln. Wird keine
    ''' Kennung angegeben, bleibt der Trenner immer sichbar.</param>
    Public Sub TrennerSetzen(Optional ByVal Kennung As Integer = 0)
      ' Example: TrennerSetzen(5) followed by EintragAnlegen(menu, 10, ...) gives item 10
      ' BeginGroup = True and records _Trenner(5) = item 10, so TrennerZeigen(5, False) later
      ' hides the line above it. A second TrennerSetzen before any item is added replaces the
      ' first Kennung.
      _TrennerOffen = True
      _TrennerKennung = Kennung
    End Sub

    Public Sub TrennerZeigen(ByVal Kennung As Integer, ByVal Sichtbar As Boolean)
      Dim res As DXMenuItem = Nothing

      ' Unknown ids are ignored; toggling BeginGroup shows or hides the line above the recorded
      ' item.
      If _Trenner.TryGetValue(Kennung, res) Then res.BeginGroup = Sichtbar
    End Sub
    ''' <summary>
    ''' For use with a Click handler's sender: returns the Tag holding the Kennung, or Nothing for
    ''' anything that is not a DXMenuItem.
    ''' </summary>
    Public Shared Function KennungVon(ByVal Sender As Object) As Object
      Dim mi As DXMenuItem = TryCast(Sender, DXMenuItem)

      If mi IsNot Nothing Then Return mi.Tag
      Return Nothing
    End Function

    Public Sub Verzeichnis_Leeren()
      ' Only the lookup tables and the pending separator are reset; items stay in their menus, and
      ' _Blind is kept.
      _Eintraege.Clear()
      _Trenner.Clear()
      _TrennerOffen = False
      _TrennerKennung = 0
    End Sub
    ''' <summary>
    ''' Einen Menüeintrag einfügen. Der Menüeintrag wird an den Ende von <paramref name="Ziel"/> eingefügt.
    ''' Das <paramref name="Ziel"/> kann ein DXPopupMenu oder ein DXSubMenuItem sein.
    ''' Anderenfalls wird der Eintrag ohne Fehlermeldung nicht aufgenommen.
    ''' </summary>
    ''' <param name="Ziel">Wohin den Eintrag aufnehmen?</param>
    ''' <param name="Eintrag">Aufzunehmender Menüeintrag.</param>
    Private Sub Aufnehmen(ByVal Ziel As Object, ByVal Eintrag As DXMenuItem)
      ' The pending separator is consumed here, before the type check, so it is used up even when
      ' Ziel is neither type and the item is not added.
      If _TrennerOffen Then
        Eintrag.BeginGroup = True
        ' Kennung 0 marks a fixed separator that is not recorded for TrennerZeigen.
        If _TrennerKennung <> 0 Then _Trenner(_TrennerKennung) = Eintrag
        _TrennerOffen = False
        _TrennerKennung = 0
      End If
      Dim Menu As DXPopupMenu = TryCast(Ziel, DXPopupMenu)
      If Menu IsNot Nothing Then
        Menu.Items.Add(Eintrag)
      Else
        Dim Untermenu As DXSubMenuItem = TryCast(Ziel, DXSubMenuItem)
        If Untermenu IsNot Nothing Then Untermenu.Items.Add(Eintrag)
      End If
    End Sub
#End Region

  End Class

End Namespace
