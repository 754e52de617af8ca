' Builds the wildcard popup menu on a BarManager bound to this control. It holds one BarCheckItem
' per mode, each tagged with its menu id and stored in _MenuEintraege under that id. When the user
' checks an entry, the handler maps the tag back to an eWildCardModus and assigns WildCardModus.
' That setter refreshes the checkmarks and raises the filter again.
#Region "Usings"

Imports DevExpress.Utils
Imports DevExpress.XtraBars

Imports NORNERIO.Standard.BaseClasses

#End Region

Namespace DevEx

 Partial Public Class SimpleFilterBar

#Region "Methoden - Initialisierung"

  ''' <summary>
  ''' Legt das Menü für den Platzhaltermodus an.
  ''' </summary>
  Private Sub MenuWildcardAnlegen()
    Me._BarManager = New DevExpress.XtraBars.BarManager(Me.components)
    Me._BarManager.Form = Me

    Me._MenuWildcard = New PopupMenu(Me._BarManager)

    MenuEintragAnlegen(cCMenu_Wildcard_Keine, "&entspricht", "Sucht nach Elementen, die dem angegebenen Wert entsprechen")
    ' "beginnt mit" uses Hinten because LikeMuster then puts the % at the end, e.g. abc becomes
    ' 'abc%'; "endet mit" likewise uses Vorn.
    MenuEintragAnlegen(cCMenu_Wildcard_Hinten, "&beginnt mit", "Sucht nach Elementen, die mit dem angegebenen Wert beginnen")
    MenuEintragAnlegen(cCMenu_Wildcard_Vorn, "e&ndet mit", "Sucht nach Elementen, die mit dem angegebenen Wert enden")
    MenuEintragAnlegen(cCMenu_Wildcard_VornUndHinten, "ent&hält", "Sucht nach Elementen, die den angegebenen Wert enthalten")

    ' Checks the entry for the default mode VornUndHinten.
    HakenSetzen()
  End Sub

  ''' <summary>
  ''' Legt einen Eintrag an
  ''' </summary>
  Private Sub MenuEintragAnlegen(ByVal Kennung As Integer, ByVal Beschriftung As String, ByVal Hinweis As String)
    Dim oMenuItem = New BarCheckItem(_BarManager)

    oMenuItem.Caption = Beschriftung
    oMenuItem.Tag = Kennung
    ' The shared group makes the entries mutually exclusive, so checking one unchecks the previous
    ' entry, which also raises CheckedChanged.
    oMenuItem.GroupIndex = 1
    oMenuItem.Hint = Hinweis
    oMenuItem.SuperTip = New SuperToolTip
    oMenuItem.SuperTip.Items.Add(Hinweis)

    AddHandler oMenuItem.CheckedChanged, AddressOf MenuEintrag_CheckedChanged

    _MenuWildcard.AddItem(oMenuItem)

    ' Dictionary.Add throws on a repeated id, so each id can be registered only once.
    Me._MenuEintraege.Add(Kennung, oMenuItem)
  End Sub

#End Region

#Region "Methoden - Events Menüeinträge"

  ''' <summary>
  ''' Ein Menüeintrag wurde angeklickt
  ''' </summary>
  Private Sub MenuEintrag_CheckedChanged(sender As Object, e As ItemClickEventArgs)
    If _SetzeHaken = True Then Exit Sub

    Dim MenuItem = TryCast(sender, BarCheckItem)
    If MenuItem Is Nothing Then Exit Sub
    ' Skips the event raised for the entry that was just unchecked.
    If MenuItem.Checked = False Then Exit Sub
    If clsGlobalFunctions.IsNumber(MenuItem.Tag) = False Then Exit Sub

    ' The WildCardModus setter exits early if the mode did not change, so no extra filter is
    ' raised.
    Select Case CInt(MenuItem.Tag)
      Case cCMenu_Wildcard_Keine : Me.WildCardModus = eWildCardModus.Keine
      Case cCMenu_Wildcard_Vorn : Me.WildCardModus = eWildCardModus.Vorn
      Case cCMenu_Wildcard_Hinten : Me.WildCardModus = eWildCardModus.Hinten
      Case cCMenu_Wildcard_VornUndHinten : Me.WildCardModus = eWildCardModus.VornUndHinten
    End Select
  End Sub

#End Region

End Class
End Namespace
