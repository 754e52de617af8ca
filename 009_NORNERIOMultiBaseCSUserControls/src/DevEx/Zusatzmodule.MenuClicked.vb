' Moves between records of the add-in panel and carries out its context-menu commands, saving the
' current Aufnahme around each of them. Navigate and Menu_Clicked both call Aufnahme_Store before
' they change the record or raise an event, so pending edits are written first, and a failed store
' stops the action. Menu_Clicked turns a numeric tag, taken from the clicked DXMenuItem or passed
' in as text, into a new AddInType, a new DetailModus, a grid command, or a request to create,
' edit, copy or show a Beobachtung. Those requests go to the host through events such as
' AddBeobachtung, EditBeobachtung and CopyBeobachtung. Before a new observation is requested,
' AufnahmeFuerNeueBeobachtung makes sure an Aufnahme GUID exists, and another store follows the
' event.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports D = NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports System.Text

Namespace DevEx

   Partial Public Class Zusatzmodule
      Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


      ''' <summary>
      ''' Moves the current record one step in the given direction, either among Aufnahmen or among
      ''' Orte depending on IsUseAufnahme, after saving the current Aufnahme. The result is written
      ''' into GUID_Aufnahme or GUID_Ort; nothing is returned.
      ''' </summary>
      Public Sub Navigate(ByVal Direction As D.eNavigation)
         Dim oCancel As Boolean = False
         Dim sErrMsg As String = ""


         ' Both guards make a call during a running navigation or load a silent no-op, so a second
         ' click can't start a lookup while the first one is still assigning GUIDs.
         If NavigationInProgress Then Exit Sub
         If LoadInProgress Then Exit Sub

         ' Subscribers get the chance to veto the move; the flag is read right after the event,
         ' and a True value leaves before anything is stored or changed.
         RaiseEvent Navigating(oCancel)
         If oCancel Then Exit Sub

         ' The flag is set before the store so that any reentrant Navigate call triggered while
         ' saving hits the guard above.
         _NavigationInProgress = True
         ' Only an existing Aufnahme is stored, with DeleteIfNoBeobachtungen True and messages
         ' shown. If the store fails the flag is cleared and the record stays where it is, so
         ' unsaved data is not left behind by moving away.
         If _Aufnahme IsNot Nothing Then
            If Not Me.Aufnahme_Store(True, sErrMsg, True) Then
               _NavigationInProgress = False
               Exit Sub
            End If
         End If

         ' First and Last need no starting point, while Previous and Next pass the current GUID as
         ' the anchor of the lookup. Only the Ort lookups take the alphabetic sort option, so the
         ' order of Orte follows that setting, while Aufnahmen are looked up without it.
         Select Case Direction
            Case D.eNavigation.First
               If IsUseAufnahme Then
                  GUID_Aufnahme = _App.NetObjects.Functions.GetGUID_Aufnahme_First(_App, ID_AddIn_In_SQL)
               Else
                  GUID_Ort = _App.NetObjects.Functions.GetGUID_Ort_First(_App, _App.Optionen.AddInSettings.IsSortAlphabetic, ID_AddIn_In_SQL)
               End If
            Case D.eNavigation.Previous
               If IsUseAufnahme Then
                  GUID_Aufnahme = _App.NetObjects.Functions.GetGUID_Aufnahme_Prev(_App, GUID_Aufnahme, ID_AddIn_In_SQL)
               Else
                  GUID_Ort = _App.NetObjects.Functions.GetGUID_Ort_Prev(_App, GUID_Ort, _App.Optionen.AddInSettings.IsSortAlphabetic, ID_AddIn_In_SQL)
               End If

            Case D.eNavigation.Next
               If IsUseAufnahme Then
                  GUID_Aufnahme = _App.NetObjects.Functions.GetGUID_Aufnahme_Next(_App, GUID_Aufnahme, ID_AddIn_In_SQL)
               Else
                  GUID_Ort = _App.NetObjects.Functions.GetGUID_Ort_Next(_App, GUID_Ort, _App.Optionen.AddInSettings.IsSortAlphabetic, ID_AddIn_In_SQL)
               End If


            Case D.eNavigation.Last
               If IsUseAufnahme Then
                  GUID_Aufnahme = _App.NetObjects.Functions.GetGUID_Aufnahme_Last(_App, ID_AddIn_In_SQL)
               Else
                  GUID_Ort = _App.NetObjects.Functions.GetGUID_Ort_Last(_App, _App.Optionen.AddInSettings.IsSortAlphabetic, ID_AddIn_In_SQL)
               End If
         End Select

         ' Cleared only on the normal path; every early exit above either happens before the flag
         ' is set or resets it itself.
         _NavigationInProgress = False

      End Sub



      ''' <summary>
      ''' Saves the current Aufnahme and returns whether that worked. It returns True without doing
      ''' anything when the add-in data list doesn't use Aufnahmen, and also for every AddInType
      ''' other than Gewoelle, because only that type has a storing branch here. ErrorMsg is ByRef,
      ''' so the caller receives the message written by the store or the default text below.
      ''' </summary>
      Public Function Aufnahme_Store(ByVal DeleteIfNoBeobachtungen As Boolean, ByRef ErrorMsg As String, Optional ByVal ShowErrorMsg As Boolean = False) As Boolean
         ' Starts as False; only the Gewoelle branch assigns it before it is read.
         Dim Res As Boolean

         If Not AddInDataList.IsUseAufnahme Then Return True

         Select Case AddInType
            Case D.eAddInType.Gewoelle
               Res = Zusatzmodule_Daten_Gewoelle.Store(DeleteIfNoBeobachtungen, ErrorMsg)

               ' The details view is refreshed whenever it is visible, whether or not the store
               ' succeeded, so it always reflects what is in the store after the attempt.
               If Zusatzmodule_Details_Gewoelle.Visible Then
                  Zusatzmodule_Details_Gewoelle.RefreshData(True)
               End If
            Case Else
               Return True
         End Select

         ' The message box appears only when the caller asked for it. An empty message from the
         ' store is replaced by a generic text first, so the dialog never shows a blank body and
         ' the caller also gets that text back through ErrorMsg.
         If Not Res AndAlso ShowErrorMsg Then
            If ErrorMsg.Trim = "" Then ErrorMsg = "Die Daten der Aufnahme konnten nicht gespeichert werden."
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Aufnahme nicht gespeichert", ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
         End If

         Return Res

      End Function


      ''' <summary>
      ''' Prepares the Aufnahme that a new Beobachtung will belong to and returns False when the
      ''' observation must not be created. The store passes False for DeleteIfNoBeobachtungen, since
      ''' the Aufnahme still has no observations at this point, and shows its own error message.
      ''' </summary>
      Private Function AufnahmeFuerNeueBeobachtung() As Boolean
         Dim ErrMsg As String = ""

         If Not Me.Aufnahme_Store(False, ErrMsg, True) Then Return False

         ' A successful store is not enough: when Aufnahmen are in use, an empty GUID_Aufnahme
         ' means there is nothing to attach the observation to. For example, if Aufnahme_Store
         ' returns True but GUID_Aufnahme is still "", the user gets a warning and the caller
         ' exits without raising AddBeobachtung.
         If AddInDataList.IsUseAufnahme AndAlso GUID_Aufnahme.Trim = "" Then
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Aufnahme nicht gespeichert", "Die Aufnahme konnte nicht gespeichert werden; die Beobachtung wird deshalb nicht angelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
         End If

         Return True

      End Function


      ''' <summary>
      ''' Gemeinsamer Event-Handler für Kontextmenü-Einträge
      ''' </summary>
      ''' <param name="e">Nicht benötigt</param>
      Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
         Dim oTag As Object = Nothing
         Dim oMenuItem As DXMenuItem
         Dim AddIn As Integer
         Dim NewValue As String = ""
         Dim Input As NORNERIO.Standard.Components.Forms.DevEx.frmInputExt = Nothing
         Dim Hinweis As StringBuilder = Nothing

         ' A non-empty sTag takes precedence over the sender, which lets other code run a menu
         ' command by passing its number as text. Otherwise the tag comes from the DXMenuItem; a
         ' sender of another type, or a tag that is not a number, ends the handler without effect.
         If sTag.Trim = "" Then
            oMenuItem = TryCast(sender, DXMenuItem)
            If oMenuItem IsNot Nothing Then oTag = oMenuItem.Tag
            If Not IsNumber(oTag) Then Exit Sub
         Else
            If Not IsNumber(sTag) Then Exit Sub
            oTag = sTag
         End If

         Application.DoEvents() ' sonst werden Daten nicht geladen

         ' The tag numbers fall into groups. 0 to 25 choose the AddInType, 100 to 112 choose the
         ' DetailModus, and 400050 and the 600000 range are grid commands. The 400000, 500000 and
         ' 700000 ranges create observations. These three ranges differ only in the AddBeobachtung
         ' call: the 500000 entries pass True as the fourth argument and the 700000 entries pass
         ' True as the last one. For example, "500003" raises a Revierbeobachtung with the fourth
         ' argument True.
         Select Case CInt(oTag)

            Case 1
               AddInType = D.eAddInType.Biberrevier
            Case 4
               AddInType = D.eAddInType.Großvögel
            Case 25
               AddInType = D.eAddInType.Maerz
            Case 2
               AddInType = D.eAddInType.Amphibien
            Case 6
               AddInType = D.eAddInType.Baeume
            Case 7
               AddInType = D.eAddInType.Fledermaeuse
            Case 5
               AddInType = D.eAddInType.Gewoelle
            Case 3
               AddInType = D.eAddInType.Biber
            Case 0
               AddInType = D.eAddInType.Unbekannt

            Case 103
               DetailModus = eDetailModus.Biberrevierdetails
            Case 101
               DetailModus = eDetailModus.Fische_Details
            Case 104
               DetailModus = eDetailModus.MapViewer
            Case 106
               DetailModus = eDetailModus.Biberrevierkarte
            Case 102
               DetailModus = eDetailModus.Großvoegel_Details
            Case 105
               DetailModus = eDetailModus.Gewoelle_Details
            Case 100
               DetailModus = eDetailModus.Ortsdaten
            Case 107
               DetailModus = eDetailModus.Biber_Details
            Case 108
               DetailModus = eDetailModus.Journal_Gefaehrdungen
            Case 109
               DetailModus = eDetailModus.Journal_Konflikte
            Case 110
               DetailModus = eDetailModus.Journal_Massnahmen
            Case 111
               DetailModus = eDetailModus.Dokumentation
            Case 112
               DetailModus = eDetailModus.Fledermaeuse_Details

            Case 400050, 600006 ' Dialog zur Auswahl der sichtbaren Spalten anzeigen
               ShowColumnSelector()

            Case 600001   ' In die Zwischenablage kopieren
               ' The value is normalised through NZ and trimmed first, because Clipboard.SetText
               ' throws on an empty string; a blank cell value simply does nothing.
               If ((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.LastContextMenuValue, "")).ToString).Trim = "" Then Exit Sub
               System.Windows.Forms.Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case 600003 ' Datensatz löschen
               ' The first store passes a literal for the ByRef message and shows nothing, so a
               ' failure silently cancels the delete. After the delete the Aufnahme is stored
               ' again, this time with messages, and with DeleteIfNoBeobachtungen True.
               If Not Aufnahme_Store(True, "") Then Exit Sub
               DeleteSelectedBeobachtungen()
               If Not Aufnahme_Store(True, "", True) Then Exit Sub

            Case 600005   ' Datensatz kopieren
               ' Copying creates a new observation, so it is gated by CanAddBeobachtung as well as
               ' by exactly one selected row.
               If Not CanAddBeobachtung Then Exit Sub
               If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
               If Not Aufnahme_Store(True, "") Then Exit Sub
               ' The nested NZ calls give a missing ID_AddIn cell a default before it goes into
               ' the Integer variable. ID_Kategorie is handled the same way with an empty-string
               ' default.
               AddIn = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "ID_AddIn"), ""), 0)
               RaiseEvent CopyBeobachtung(GUID_Daten_Selected, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "ID_Kategorie"), ""), AddIn, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer)
               ' Runs after the host has handled the copy request. It stores with
               ' DeleteIfNoBeobachtungen False, and its result is ignored.
               Aufnahme_Store(False, "", True)

            Case 600002   ' Datensatz bearbeiten
               ' Editing is not gated by CanAddBeobachtung; instead CanEdit is passed along with
               ' the event, so the receiver decides whether the record may be changed.
               If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
               If Not Aufnahme_Store(True, "") Then Exit Sub
               AddIn = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "ID_AddIn"), ""), 0)
               RaiseEvent EditBeobachtung(GUID_Daten_Selected, CanEdit, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "ID_Kategorie"), ""), AddIn)


            Case 600004 ' Datensatz anzeigen
               ' Showing a record also needs exactly one selected row and a successful silent
               ' store first.
               If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
               If Not Aufnahme_Store(True, "") Then Exit Sub
               RaiseEvent ShowDatensatz(GUID_Daten_Selected)

            Case 400002 ' Ortsbeobachtung neu
               ' Every "neu" entry follows the same sequence: check CanAddBeobachtung, ensure an
               ' Aufnahme with a GUID, raise AddBeobachtung with the current Aufnahme, Herkunft,
               ' Sammlung and Bestimmer GUIDs, then store again with DeleteIfNoBeobachtungen False
               ' and messages shown, ignoring the result.
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Ortsbeobachtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400003 ' Biberbeobachtung neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Revierbeobachtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400004 ' Fischereibeobachtung neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Sichtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400005 ' Amphibienbeobachtung neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400006 ' Vogelbeobachtung neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Zaehlung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400007 ' Brandbeobachtung neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Brandbeobachtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400008 ' ZusatzmoduleScavenger neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Scavenger, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400010 ' Baumbeobachtung neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               ' Unlike the entries above, the tree and bat entries pass a fixed AddInType instead
               ' of the panel's current one. The same holds for their 500000 and 700000
               ' counterparts.
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, D.eAddInType.Baeume, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400011 ' Fledermausbeobachtung neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, D.eAddInType.Fledermaeuse, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 400012 ' Massnahmenbeobachtung neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               ' The category comes from the add-in data list instead of a fixed enum value.
               RaiseEvent AddBeobachtung(AddInDataList.ID_Kategorie, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            ' Records the stock of a territory from a short code typed by the user. This entry
            ' uses a plain silent Aufnahme_Store instead of AufnahmeFuerNeueBeobachtung, so no
            ' check for an empty GUID_Aufnahme is made.
            Case 400013
               If Not CanAddBeobachtung Then Exit Sub
               If Not Aufnahme_Store(True, "") Then Exit Sub
               ' The hint lists the accepted input codes for the user. The entered text is not
               ' checked against them here; it is passed on exactly as typed.
               Hinweis = New StringBuilder
               With Hinweis
                  .Append("Eingabeformate: " & vbNewLine)
                  .Append("3o: Revier besetzt, 3 adulte Tiere" & vbNewLine)
                  .Append("3u: Revier besetzt, 3 Tiere, Alter unbekannt" & vbNewLine)
                  .Append("3m2: Revier besetzt, Familie, 3 adulte Tiere, 2 juvenile Tiere" & vbNewLine)
                  .Append("e: Revier besetzt, Einzeltier" & vbNewLine)
                  .Append("u: Revier besetzt, Status unbekannt" & vbNewLine)
                  .Append("m: Revier besetzt, Biberfamilie mit Jungen" & vbNewLine)
                  .Append("o: Revier besetzt, Biberfamilie ohne Jungen" & vbNewLine)
                  .Append("?: Revier nicht kontrolliert" & vbNewLine)
                  .Append("-: Revier nicht besetzt" & vbNewLine)
               End With

               Input = New NORNERIO.Standard.Components.Forms.DevEx.frmInputExt(_App.Version.AppTitle, Hinweis.ToString, "")
               With Input
                  .Height = 310
                  .Width = 450
                  .IsShowCaption = True
                  .IsShowHeader = True
                  .IsMultiLine = False
                  .HeaderText = "Bestand erfassen"
               End With

               ' NewValue stays empty unless the dialog is confirmed with OK, and the form is
               ' disposed right after its value has been read.
               If Input.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                  NewValue = Input.Value
               End If
               Input.Dispose()
               Input = Nothing

               ' Blank or cancelled input raises nothing and skips the follow-up store. Otherwise
               ' the text travels as the third argument, with the AddInType fixed to Biberrevier
               ' regardless of the panel's current type.
               If NewValue.Trim <> "" Then
                  RaiseEvent AddBeobachtung(AddInDataList.ID_Kategorie, D.eAddInType.Biberrevier, NewValue, False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                  Aufnahme_Store(False, "", True)
               End If

            ' Same entries as the 400000 range with the same categories and AddInTypes, except
            ' that True is passed as the fourth argument of AddBeobachtung.
            Case 500002 ' Ortsbeobachtung mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Ortsbeobachtung, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 500003 ' Biberbeobachtung mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Revierbeobachtung, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 500004 ' Fischereibeobachtung mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Sichtung, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 500005 ' Amphibienbeobachtung mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 500006 ' Vogelbeobachtung mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Zaehlung, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 500007 ' Brandbeobachtung mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Brandbeobachtung, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 500008 ' ZusatzmoduleScavenger mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Scavenger, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 500010 ' Baumbeobachtung mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, D.eAddInType.Baeume, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)
            Case 500011 ' Fledermausbeobachtung mit Geolokation neu
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, D.eAddInType.Fledermaeuse, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
               Aufnahme_Store(False, "", True)

            ' Same entries as the 400000 range with the same categories and AddInTypes, except
            ' that True is passed as the last argument of AddBeobachtung while the fourth stays
            ' False.
            Case 700002 ' Ortsbeobachtung ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Ortsbeobachtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
            Case 700003 ' Biberbeobachtung ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Revierbeobachtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
            Case 700004 ' Fischereibeobachtung ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Sichtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
            Case 700005 ' Amphibienbeobachtung ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
            Case 700006 ' Vogelbeobachtung ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Zaehlung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
            Case 700007 ' Brandbeobachtung ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Brandbeobachtung, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
            Case 700008 ' ZusatzmoduleScavenger ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Scavenger, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
            Case 700010 ' Baumbeobachtung ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, D.eAddInType.Baeume, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
            ' Tag numbers not listed in this Select fall through without any action or store.
            Case 700011 ' Fledermausbeobachtung ohne Geometrie neu (versehentliche Zeichnung wird verworfen)
               If Not CanAddBeobachtung Then Exit Sub
               If Not AufnahmeFuerNeueBeobachtung() Then Exit Sub
               RaiseEvent AddBeobachtung(D.eKategorie.Beobachtung, D.eAddInType.Fledermaeuse, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
               Aufnahme_Store(False, "", True)
         End Select
      End Sub


   End Class

End Namespace
