' Creates the header buttons on the Root group and keeps the wildcard menu's checkmarks in line
' with the current mode. KopfschaltflaechenAnlegen adds a hidden result-count button and a
' filter-icon button. A click on the filter-icon button opens the wildcard popup. HakenSetzen
' raises _SetzeHaken while it changes Checked, so MenuEintrag_CheckedChanged ignores those changes
' and does not set the mode again.
#Region "Using"

Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Imports NORNERIO.Standard.RessourcenFiles

#End Region

Namespace DevEx

 Partial Public Class SimpleFilterBar

#Region "Methoden - Initialisierung"

  ''' <summary>
  ''' Legt die Knöpfe am Kopfbalken fest
  ''' </summary>
  Private Sub KopfschaltflaechenAnlegen()
    Dim ImageClass = New clsRessourcen

    ' The result-count button starts with no image, no text and hidden; HeaderDescription shows it
    ' once a non-empty caption is set.
    Dim oButton As GroupBoxButton = Kopfschaltflaechen.Anlegen(Me.Root, Nothing, "", cKnopfTrefferText)
    If oButton IsNot Nothing Then
      oButton.UseCaption = False
      oButton.Visible = False
    End If

    oButton = Kopfschaltflaechen.Anlegen(Me.Root, ImageClass.GetImage(eIcons16.Filter), "Platzhaltermodus festlegen", cKnopfWildcard)
    ' AllowChangeWildCardModus later finds this same button again by cKnopfWildcard to change its
    ' visibility.
    If oButton IsNot Nothing Then oButton.Visible = _AllowChangeWildCardModus
  End Sub

  ''' <summary>
  ''' Legt den Wildcard-Modus auf dem Popupmenu fest
  ''' </summary>
  Private Sub HakenSetzen()
    ' Until MenuWildcardAnlegen has filled the dictionary, there are no entries to check.
    If _MenuEintraege.Count = 0 Then Exit Sub

    ' Finally resets the flag even if a lookup by id throws.
    _SetzeHaken = True
    Try
      _MenuEintraege(cCMenu_Wildcard_Keine).Checked = _WildCardModus = eWildCardModus.Keine
      _MenuEintraege(cCMenu_Wildcard_Vorn).Checked = _WildCardModus = eWildCardModus.Vorn
      _MenuEintraege(cCMenu_Wildcard_Hinten).Checked = _WildCardModus = eWildCardModus.Hinten
      _MenuEintraege(cCMenu_Wildcard_VornUndHinten).Checked = _WildCardModus = eWildCardModus.VornUndHinten
    Finally
      _SetzeHaken = False
    End Try
  End Sub

#End Region

#Region "Methoden - Events Kopfbalken"

  ''' <summary>
  ''' In der Gruppe wurde auf eine Schaltfläche geklickt
  ''' </summary>
  Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
    ' Other buttons, such as the result-count button, do nothing when clicked.
    If Kopfschaltflaechen.KennungVon(e) <> cKnopfWildcard Then Exit Sub

    ' Menü anzeigen
    _MenuWildcard.ShowPopup(MousePosition)
  End Sub

#End Region

End Class
End Namespace
