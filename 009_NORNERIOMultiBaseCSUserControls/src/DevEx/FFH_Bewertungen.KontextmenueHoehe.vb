' Keeps the context menus of this control in step with the current selection, location GUIDs and
' user rights, and sizes the lower Gesamtbewertung grid by moving the splitter of SplitterGrid.
' Grid and popup events refresh the enabled state and captions of menu entries just before they
' appear. Resize and row-count events call HoeheGesamtbewertungAnpassen, which can queue itself
' again through HoeheGesamtbewertungNachreichen; the flags _HoeheLaeuft and _HoeheNachgereicht and
' the counter _HoeheVersuche coordinate those runs, and every step is written to a log file.
' Evaluations can also be copied from another year, and the change log of one criterion can be
' shown.
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class FFH_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Fensterhöhe"

#Region "Höhenabgleich - hängt sonst nach"

    ' Problem: Bei jedem neuen Datensatz wird die Anzahl der Zeilen in der Tabelle neu ermittelt.
    ' Die Höhe wird daher zusätzlich nach dem laufenden Durchgang noch einmal angepasst.

#End Region

#End Region

    ' eigene OrtsKontextmenues - Map und auf Edit im Grid 

    ' IDs für die Kontextmenueinträge

    ' Neue Beobachtung mit einer bestimmten Rechtegrundlage

    ' List

    ' ListGesamtbewertung


    Private Sub DataGrid_Bewertungen_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles DataGrid_Bewertungen.ContextMenuOeffnet

        ' Editing, deleting and the parameter info need exactly one selected row, so with zero or
        ' several rows these entries are disabled.
        _MenuHelferList.Eintrag(cCMenu_List_Edit_Gutachterlich_Begruendung).Enabled = DataGrid_Bewertungen.AnzahlAusgewaehlt = 1
        _MenuHelferList.Eintrag(cCMenu_List_Edit_Bemerkung).Enabled = DataGrid_Bewertungen.AnzahlAusgewaehlt = 1
        _MenuHelferList.Eintrag(cCMenu_List_Delete_Bewertung).Enabled = DataGrid_Bewertungen.AnzahlAusgewaehlt = 1
        _MenuHelferList.Eintrag(cCMenu_List_Show_ParameterInfos).Enabled = DataGrid_Bewertungen.AnzahlAusgewaehlt = 1
        ' The log entry starts disabled and is enabled only when exactly one row is selected and
        ' its Anzahl_Logs is numeric and above zero; "3" enables it, while "0", empty or text
        ' leaves it off.
        _MenuHelferList.Eintrag(cCMenu_List_Show_Logs).Enabled = False
        If DataGrid_Bewertungen.AnzahlAusgewaehlt = 1 Then
            ' The IsNumber check runs first so that CInt is never given a non-numeric value.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.AusgewaehlterWert(0, "Anzahl_Logs")) Then
                If CInt(DataGrid_Bewertungen.AusgewaehlterWert(0, "Anzahl_Logs")) > 0 Then
                    _MenuHelferList.Eintrag(cCMenu_List_Show_Logs).Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the UG and TG entries before returning the map popup; returns Nothing when no map
    ''' menu exists, so callers have to handle Nothing.
    ''' </summary>
    Public Function KartenMenue() As DevExpress.Utils.Menu.DXPopupMenu
        If _ContextMenu_Map Is Nothing Then Return Nothing

        ' Freigabe der Menueeinträge auf den Ort überprüfen
        OrtsmenuesFreigeben()

        Return _ContextMenu_Map

    End Function

    ''' <summary>
    ''' Works like KartenMenue, but for the popup used on the edit field in the grid.
    ''' </summary>
    Public Function BearbeitenMenue() As DevExpress.Utils.Menu.DXPopupMenu
        If _ContextMenu_Edit Is Nothing Then Return Nothing

        ' Freigabe der Menueeinträge auf den Ort überprüfen
        OrtsmenuesFreigeben()

        Return _ContextMenu_Edit

    End Function

    ''' <summary>
    ''' Refreshing on BeforePopup also covers a popup shown without KartenMenue, so location changes
    ''' made since the last call still count.
    ''' </summary>
    Private Sub Map_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Map.BeforePopup

        OrtsmenuesFreigeben()

    End Sub

    Private Sub Edit_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Edit.BeforePopup

        OrtsmenuesFreigeben()

    End Sub

    ''' <summary>
    ''' Both menus share the same two flags: UG entries follow GUID_Ort_UG and TG entries follow
    ''' GUID_Ort_TF, in the map and in the edit menu alike.
    ''' </summary>
    Private Sub OrtsmenuesFreigeben()
        ' Freigabe der Menueeinträge auf den Ort überprüfen

        Dim bUG As Boolean = OrtGesetzt(GUID_Ort_UG)
        Dim bTG As Boolean = OrtGesetzt(GUID_Ort_TF)

        _MenuHelferMap.Eintrag(cCMenu_Map_UG).Enabled = bUG
        _MenuHelferMap.Eintrag(cCMenu_Map_TG).Enabled = bTG

        _MenuHelferEdit.Eintrag(cCMenu_Edit_UG).Enabled = bUG
        _MenuHelferEdit.Eintrag(cCMenu_Edit_TG).Enabled = bTG

    End Sub

    ''' <summary>
    ''' Returns False for Nothing, for empty or whitespace-only text and for any value GUID_Equal
    ''' matches to Guid.Empty. Because OrElse short-circuits, Trim is never called on Nothing.
    ''' </summary>
    Private Function OrtGesetzt(sGUID As String) As Boolean
        ' Prüfung, ob eine gültige GUID vorhanden ist

        If sGUID Is Nothing OrElse sGUID.Trim = "" OrElse Standard.Components.clsGlobalFunctions.GUID_Equal(sGUID, Guid.Empty.ToString) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' The only entry of this grid is enabled just when exactly one row is selected.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles DataGrid_Gesamtbewertung.ContextMenuOeffnet
        _MenuHelferList_Gesamtbewertung.Eintrag(cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung).Enabled = DataGrid_Gesamtbewertung.AnzahlAusgewaehlt = 1
    End Sub

    ''' <summary>
    ''' This property depends on CanStore alone; the user right kann_eintragen is checked separately
    ''' when the observation menu is refreshed.
    ''' </summary>
    Public ReadOnly Property CanAddBeobachtung As Boolean
        Get
            Return CanStore
        End Get
    End Property

    ''' <summary>
    ''' Captions and enabled state are rebuilt before returning; returns Nothing when no observation
    ''' menu exists.
    ''' </summary>
    Public Function BeobachtungsMenue() As DevExpress.Utils.Menu.DXPopupMenu
        If _ContextMenu_Beobachtung Is Nothing Then Return Nothing

        ' Freigabe der Menueeinträge auf den Ort überprüfen
        BeobachtungsMenueAktualisieren()

        Return _ContextMenu_Beobachtung
    End Function

    Private Sub Beobachtung_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Beobachtung.BeforePopup
        BeobachtungsMenueAktualisieren()
    End Sub

    ''' <summary>
    ''' Called on every request and popup, so a change of display mode, location or rights shows up
    ''' the next time the menu opens.
    ''' </summary>
    Private Sub BeobachtungsMenueAktualisieren()

        Dim bRightsOK As Boolean
        Dim sArt As String

        bRightsOK = _App.User.HasRights(clsEnums.eUserRights.kann_eintragen)
        ' If ArtDisplayModus matches none of the five cases, sArt stays empty and every caption
        ' starts with a space.
        sArt = ""
        Select Case _App.Optionen.Options.ArtDisplayModus
            Case clsEnums.eArtDisplayModus.Art_Deutsch
                sArt = ArtData.Art_Deutsch
            Case clsEnums.eArtDisplayModus.Art_subgenus
                sArt = ArtData.Art_Subgenus
            Case clsEnums.eArtDisplayModus.Art_subgenus_Autor
                sArt = ArtData.Art_Subgenus_Autor
            Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                sArt = ArtData.Art_Wissenschaftlich
            Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                sArt = ArtData.Art_Wissenschaftlich_Autor
        End Select

        ' Only the six FFH entries get the species name in their caption; the two Beibeobachtung
        ' entries keep their caption and only have their enabled state set below.
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_TG_FFH).Caption = sArt & " zum Teilgebiet erfassen"
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_UG_FFH).Caption = sArt & " zum Untersuchungsgebiet erfassen"
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_TG_FFH_Negativnachweis).Caption = sArt & " (Negativnachweis) zum Teilgebiet erfassen"
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_UG_FFH_Negativnachweis).Caption = sArt & " (Negativnachweis) zum Untersuchungsgebiet erfassen"
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_TG_FFH_NichtKartiert).Caption = sArt & " (Nicht Kartiert) zum Teilgebiet erfassen"
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_UG_FFH_NichtKartiert).Caption = sArt & " (Nicht Kartiert) zum Untersuchungsgebiet erfassen"

        ' Each TG entry needs GUID_Ort_TF to differ from Guid.Empty, to be non-blank, and the
        ' right kann_eintragen. And is not short-circuiting, so all three operands are evaluated
        ' every time.
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_TG_FFH).Enabled = (Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)) And (GUID_Ort_TF.Trim <> "") And bRightsOK
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_TG_FFH_Negativnachweis).Enabled = (Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)) And (GUID_Ort_TF.Trim <> "") And bRightsOK
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_TG_FFH_NichtKartiert).Enabled = (Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)) And (GUID_Ort_TF.Trim <> "") And bRightsOK
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_TG_Beibeobachtung).Enabled = (Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)) And (GUID_Ort_TF.Trim <> "") And bRightsOK
        ' The UG entries apply the same three conditions to GUID_Ort_UG.
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_UG_FFH).Enabled = (Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)) And (GUID_Ort_UG.Trim <> "") And bRightsOK
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_UG_FFH_Negativnachweis).Enabled = (Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)) And (GUID_Ort_UG.Trim <> "") And bRightsOK
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_UG_FFH_NichtKartiert).Enabled = (Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)) And (GUID_Ort_UG.Trim <> "") And bRightsOK
        _MenuHelferBeobachtung.Eintrag(cCMenu_AddBeobachtung_UG_Beibeobachtung).Enabled = (Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)) And (GUID_Ort_UG.Trim <> "") And bRightsOK
    End Sub

    ''' <summary>
    ''' Queues one deferred HoeheGesamtbewertungAnpassen through BeginInvoke so that it runs only
    ''' after the current message has been handled. Without a window handle BeginInvoke cannot be
    ''' used, so nothing is queued.
    ''' </summary>
    Private Sub HoeheGesamtbewertungNachreichen()
        ' Die Anpassung wird nach dem laufenden Durchgang noch einmal ausgeführt
        ' Dazu muss erst dieser Lauf verstrichen sein - daher den Aufruf in die Warteschlange geben

        If Not Me.IsHandleCreated Then Exit Sub
        ' _HoeheNachgereicht allows at most one pending call. The delegate clears it before
        ' adjusting, so that adjustment may queue a further one.
        If _HoeheNachgereicht Then Exit Sub ' Einer ist bereits unterwegs
        _HoeheNachgereicht = True

        Try
            Me.BeginInvoke(Sub()
                               _HoeheNachgereicht = False
                               HoeheGesamtbewertungAnpassen("nachgereicht")
                           End Sub)
        Catch ex As Exception
            ' If BeginInvoke throws, the flag is reset; otherwise no later call could ever be
            ' queued.
            _HoeheNachgereicht = False
        End Try
    End Sub

    ''' <summary>
    ''' Reacts to the grid's own size change right away, without a deferred repeat.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_Resize(sender As Object, e As EventArgs) Handles DataGrid_Gesamtbewertung.Resize
        ' Größe des Grids ist geändert worden, Höhe neu berechnen
        HoeheGesamtbewertungAnpassen("GitterResize")
    End Sub

    ''' <summary>
    ''' The immediate adjustment may still see the old layout, so a deferred run follows and works
    ''' with values that have settled.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_ZeilenzahlGeaendert() Handles DataGrid_Gesamtbewertung.ZeilenzahlGeaendert
        HoeheGesamtbewertungAnpassen("Zeilenzahl")
        HoeheGesamtbewertungNachreichen() ' folgt nach diesem Lauf
    End Sub

    ''' <summary>
    ''' A new overall height of the splitter changes how much room is left, so the position is
    ''' computed again.
    ''' </summary>
    Private Sub SplitterGrid_Resize(sender As Object, e As EventArgs) Handles SplitterGrid.Resize
        ' Größe des Splitters ist geändert worden, Höhe neu berechnen
        HoeheGesamtbewertungAnpassen("TeilerResize")
    End Sub

    ''' <summary>
    ''' Derives the lower panel height from the grid's needed height plus the group frame. If that
    ''' would leave too little room above, the height is capped and the grid scrolls. Settling can
    ''' take several passes, so the method re-queues itself at most five times in a row.
    ''' </summary>
    Private Sub HoeheGesamtbewertungAnpassen(Optional ByVal sAusloeser As String = "?")
        ' Die Gesamtbewertung im unteren Teil soll vollständig sichtbar sein.
        ' Daher wird die Splitterposition so gesetzt, dass die benötigte Höhe des Gitters passt,
        ' ohne die Mindesthöhe der Bewertungen im oberen Teil zu unterschreiten.

        If _HoeheLaeuft Then
            ' Setting SplitterPosition below raises Resize events that call back in here;
            ' _HoeheLaeuft stops those nested calls.
            HoeheProtokollieren(sAusloeser, "ABBRUCH - laeuft bereits")
            Exit Sub
        End If

        ' When PanelSichtbar reports that panel 2 is hidden, nothing changes, not even
        ' _HoeheVersuche.
        If Not PanelSichtbar(SplitterGrid, 2) Then
            HoeheProtokollieren(sAusloeser, "ABBRUCH - Panel2 nicht sichtbar")
            Exit Sub
        End If

        ' benötigte Höhe des Gitters der Gesamtbewertung ermitteln
        Dim iHoehe As Integer = DataGrid_Gesamtbewertung.BenoetigteHoehe
        ' iGewuenscht keeps the grid height without the frame and is later compared with the
        ' grid's actual height.
        Dim iGewuenscht As Integer = iHoehe ' ursprünglich benötigte Höhe merken
        HoeheProtokollieren(sAusloeser, "BenoetigteHoehe=" & iHoehe)
        ' A needed height of zero or less means the grid cannot report yet; the method waits for a
        ' deferred retry instead of guessing.
        If iHoehe <= 0 Then ' Gitter ist noch nicht im Stande zur Auskunft
            HoeheProtokollieren(sAusloeser, "ABBRUCH - Hoehe 0, Versuch " & _HoeheVersuche)
            ' begrenzte Anzahl von Nachreichungen, bis das Gitter Auskunft geben kann
            If _HoeheVersuche < 5 Then
                ' _HoeheVersuche is shared with the capped case below and reset only by an
                ' uncapped run. After five retries in a row, no further call is queued, and only a
                ' new event starts another run.
                _HoeheVersuche += 1
                HoeheGesamtbewertungNachreichen() ' folgt nach diesem Lauf
            End If
            Exit Sub
        End If

        ' Der Rahmen der Gruppe um das Gitter wird zur benötigten Höhe hinzugezählt.
        Dim iBelegung As Integer = (Me.grpGesamtbewertung.Height - Me.DataGrid_Gesamtbewertung.Height)
        If iBelegung > 0 Then iHoehe += iBelegung

        ' Prüfen, ob für die Bewertungen oben noch die Mindesthöhe bleibt.
        Dim iRest As Integer = Me.SplitterGrid.Height - iHoehe - Me.SplitterGrid.SplitterBounds.Height
        ' The minimum height is converted to device units so that the comparison also holds at
        ' higher DPI scaling.
        Dim iDeckelung As Integer = Me.LogicalToDeviceUnits(cMindesthoeheBewertungen)
        Dim bGedeckelt As Boolean = iRest < iDeckelung
        HoeheProtokollieren(sAusloeser, String.Format("Zeilen={0} Rahmen={1} Teiler={2} Leiste={3} SplitterPos={4} " & "-> gewuenscht={5} Rest={6} Mindest={7} gedeckelt={8}", _
            Me.DataGrid_Gesamtbewertung.AnzahlZeilen, iBelegung, Me.SplitterGrid.Height, Me.SplitterGrid.SplitterBounds.Height, _
            Me.SplitterGrid.SplitterPosition, iHoehe, iRest, iDeckelung, bGedeckelt))
        If bGedeckelt Then
            ' Mindesthöhe unterschritten, Höhe begrenzen - das Gitter erhält einen Bildlauf.
            iHoehe = Me.SplitterGrid.Height - iDeckelung - Me.SplitterGrid.SplitterBounds.Height
            ' A capped result may come from a layout that has not settled yet, so it is retried
            ' after this pass, within the same limit of five.
            If _HoeheVersuche < 5 Then
                ' begrenzte Anzahl von Nachreichungen, bis sich das Layout eingeschwungen hat
                _HoeheVersuche += 1
                HoeheGesamtbewertungNachreichen() ' folgt nach diesem Lauf
            End If
        Else
            ' Neuanfang, alten Versuch vergessen
            _HoeheVersuche = 0
        End If

        ' senkrechten Bildlauf nur bei begrenzter Höhe
        Dim Bildlauf As NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf = If(bGedeckelt, NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Immer, NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus)
        ' The scrollbar mode is assigned only when it differs from the current one.
        If Me.DataGrid_Gesamtbewertung.BildlaufSenkrecht <> Bildlauf Then
            Me.DataGrid_Gesamtbewertung.BildlaufSenkrecht = Bildlauf
        End If

        ' bloß nichts anfassen wo es rein passt
        If iHoehe <= 0 Then
            ' A zero or negative value appears when capping on a SplitterGrid smaller than the
            ' minimum; for example, height 400 with minimum 500 gives -105, and the splitter is
            ' left as it is.
            Me.HoeheProtokollieren(sAusloeser, "ABBRUCH - gerechnete Hoehe " & iHoehe)
            Exit Sub
        End If
        ' iHoehe is used directly as SplitterPosition, so when they already match, setting it
        ' again would change nothing.
        If iHoehe = Me.SplitterGrid.SplitterPosition Then
            ' The position is right but the grid has not grown to iGewuenscht yet, so only a
            ' relayout is forced.
            If Me.DataGrid_Gesamtbewertung.Height < iGewuenscht Then
                ' Position stimmt bereits, das Gitter ist aber noch zu klein - Layout anstossen
                Me.HoeheProtokollieren(sAusloeser, String.Format("Position stimmt, Gitter zu klein ({0} statt {1}) - Layout wird angestossen", Me.DataGrid_Gesamtbewertung.Height, iGewuenscht))
                LayoutNachziehen()

            Else
                Me.HoeheProtokollieren(sAusloeser, "nichts zu tun - SplitterPosition steht schon auf " & iHoehe)

            End If
            Exit Sub
        End If

        ' Splitterposition setzen und Layout nachziehen
        Try
            ' The flag is set during the assignment so that Resize handlers raised by it return at
            ' once. Finally resets it even when setting the position or the layout throws.
            _HoeheLaeuft = True
            Me.SplitterGrid.SplitterPosition = iHoehe
            LayoutNachziehen()
        Finally
            _HoeheLaeuft = False
        End Try

        ' Logs the values as they are after the change, so a layout that lags behind shows up as a
        ' difference between iHoehe and the actual sizes.
        Me.HoeheProtokollieren(sAusloeser, String.Format("GESETZT auf {0} - danach SplitterPos={1} Panel2={2} Gruppe={3} Gitter={4} (Gitter soll {5})", _
            iHoehe, Me.SplitterGrid.SplitterPosition, Me.SplitterGrid.Panel2.Height, Me.grpGesamtbewertung.Height, Me.DataGrid_Gesamtbewertung.Height, Me.DataGrid_Gesamtbewertung.BenoetigteHoehe))
    End Sub

    ''' <summary>
    ''' Each Padding assignment makes Panel2 lay out its children again. Ending at zero leaves the
    ''' padding itself unchanged.
    ''' </summary>
    Private Sub LayoutNachziehen()
        ' Ein kurzer Wechsel der Innenabstände erzwingt ein neues Layout im unteren Teil.
        Me.SplitterGrid.Panel2.Padding = New Padding(0, 0, 1, 0)
        Me.SplitterGrid.Panel2.Padding = New Padding(0, 0, 0, 0)
    End Sub

    Private Sub HoeheProtokollieren(sAusloeser As String, sText As String)
        ' Protokoll der Höhenberechnung
        Dim sZeile As String = "[FFH-Hoehe] " & DateTime.Now.ToString("HH:mm:ss.fff") & "  " & sAusloeser.PadRight(16) & " | " & sText ' Zeile zusammensetzen
        Try
            ' The first entry of a run overwrites the file with a header; later entries are
            ' appended. The flag is set before writing, so a failed creation is not tried again.
            If Not _ProtokollBegonnen Then
                ' Datei beim ersten Eintrag neu anlegen
                _ProtokollBegonnen = True ' nur einmal je Programmlauf
                IO.File.WriteAllText(_Protokolldatei, "FFH-Hoehe, Lauf vom " & DateTime.Now.ToString("dd.MM.yyyy HH:mm:ss") & Environment.NewLine)
            End If
            ' Any IO error is swallowed by the empty Catch, so the height logic goes on even when
            ' the log file cannot be written.
            IO.File.AppendAllText(_Protokolldatei, sZeile & Environment.NewLine) ' anfügen
        Catch ex As Exception
            ' Protokollieren darf niemals einen Fehler auslösen
        End Try
    End Sub

    ''' <summary>
    ''' Only forwards to CopyBewertungen.
    ''' </summary>
    Private Sub cmdCopy_Click()
        CopyBewertungen()
    End Sub

#Region "Änderungsprotokoll der Kriterien"

    ''' <summary>
    ''' Reads ID_KBS and Kriterium from the given row and shows that criterion's log entries, newest
    ''' first, in a modal read-only table. It returns without a dialog when the row, a numeric ID of
    ''' at least 1 or the dataset is missing.
    ''' </summary>
    Public Sub ShowKBSLogs(Zeilennummer As Integer)
        ' Änderungshistorie eines Bewertungskriteriums anzeigen

        Dim lID_KBS As Integer = 0
        Dim sKriterium As String = ""
        Dim odsTmp As DataSet = Nothing

        If DataGrid_Bewertungen.Zeile(Zeilennummer).Row Is Nothing Then Exit Sub

        ' A non-numeric ID_KBS leaves lID_KBS at 0, which the check after the next line rejects.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBS")) Then lID_KBS = DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBS")
        sKriterium = DataGrid_Bewertungen.Wert(Zeilennummer, "Kriterium")
        If lID_KBS < 1 Then Exit Sub

        odsTmp = _App.Database.GetDataset("SELECT Datum AS Datum, LogText AS LogText FROM tblFFHKBSLog WHERE ID_KBS=" & lID_KBS & " ORDER BY Datum DESC")
        If odsTmp Is Nothing Then Exit Sub

        ' Using disposes the dialog once ShowDialog returns.
        Using frmShowLogs As New Standard.Components.Forms.DevEx.frmShowTable

            Dim GridLogs As Standard.Controls.DevEx.GridEx = frmShowLogs.GridGroupingEx
            With GridLogs
                .AppTitle = _App.Version.AppTitle
                ' Kontextmenü auf den Spaltenköpfen abschalten
                .InternContextmenuOnHeaders_ShowColumnSelector = False
                .InternContextmenuOnHeaders_ShowRemoveColumn = False
                .InternContextmenuOnHeaders_Enabled = False
                .MultiSelect = True
                .IsUseAlternatingRowColor = True
                .IsUseGridLines = True
                .IsReadOnly = True

                ' Column widths and captions are set before binding, and fitting to the content is
                ' done only after the data is in.
                .FixedColumnWidths_Set("Datum", 100)
                .ColumnCaptions_Set("LogText", "Protokolleintrag")

                ' BeginUpdate and EndUpdate bracket the binding so that the grid redraws once.
                .BeginUpdate()
                .SetDataSource(odsTmp.Tables(0), True, True)
                .EndUpdate(True)
                .Refresh()
                .SetColumnWidthsResizeToFit(500)
            End With

            ' A blank criterion name would leave an empty heading, so a generic one is used.
            If sKriterium.Trim = "" Then
                sKriterium = "Bewertungskriterium"
            End If

            With frmShowLogs
                .Text = "Änderungsprotokoll"
                .Heading = sKriterium
                ' Shows the number of log entries next to the table.
                .AnzahlAnzeigen(odsTmp.Tables(0).Rows.Count)
                .ShowDialog(Me)
            End With

        End Using

        odsTmp.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Copies the evaluation entries of one earlier year into the current year _Jahr for this
    ''' ID_Art and GUID_Ort. The user picks the source year, confirms replacing existing data, and
    ''' then gets the number of copied entries.
    ''' </summary>
    Public Sub CopyBewertungen()
        Dim odsTmp As DataSet
        Dim sSQL As New Text.StringBuilder
        Dim lJahr As Integer
        Dim iVorhandeneStandardjahre As New SortedSet(Of Integer)

        ' Saves pending changes first, so that the existence check and the copy work on the stored
        ' state.
        Store(True)

        Using dlgInput As New NORNERIO.Standard.Controls.DevEx.frmInput

            With dlgInput
                .IsHeaderVisible = True
                .Text = _App.Version.AppTitle
                .HeaderText = "Bewertungsmerkmale übernehmen"
                .InputType = NORNERIO.Standard.Controls.DevEx.frmInput.eInputType.Numeric
                .ClearItems()
            End With

            ' Lists the years with Flag_Zeitraum=0 that have entries for this species and
            ' location, limited to visible KBS rows of ID_Projekt 1. The flag column is named
            ' after the Bundesland enum value, so a value of 5 filters on Flag_5.
            sSQL.Append("SELECT DISTINCT tblFFHBewertung.Jahr AS Jahr FROM tblFFHBewertung ")
            sSQL.Append("LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
            sSQL.Append("WHERE ")
            sSQL.Append("tblFFHBewertung.Flag_Zeitraum=0 " &
                        "AND tblFFHKBS.ID_Art=" & ID_Art &
                        " AND tblFFHBewertung.GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True))
            ' Einträge sollen nur für das passende Bundesland übernommen werden.
            sSQL.Append("AND tblFFHKBS.Flag_" & CInt(Application.System.Bundesland) & "=1 ")
            sSQL.Append("AND tblFFHKBS.Flag_Visible=1 AND tblFFHKBS.ID_Projekt=1 ")
            sSQL.Append("ORDER BY tblFFHBewertung.Jahr")

            odsTmp = _App.Database.GetDataset(sSQL.ToString)

            ' SortedSet removes duplicates and keeps the years ascending; NZ turns a null year
            ' into 0. The current year is left out: rows 2019, 2021 and 2021 with _Jahr 2021 leave
            ' {2019}.
            For Each row As DataRow In odsTmp.Tables(0).Rows
                lJahr = CInt(Standard.Components.clsGlobalFunctions.NZ(row("Jahr"), 0))
                If Not iVorhandeneStandardjahre.Contains(lJahr) Then
                    If lJahr <> _Jahr Then ' verhindern, dass aus dem eigenen Jahr übernommen wird
                        iVorhandeneStandardjahre.Add(lJahr)
                    End If
                End If
            Next

            odsTmp.Dispose()

            For Each lJahr In iVorhandeneStandardjahre
                dlgInput.AddItem(lJahr, "aus Jahr " & lJahr & " übernehmen")
            Next
            ' The last element of the ascending set is the latest year, so it is preselected.
            dlgInput.Value = CStr(iVorhandeneStandardjahre(iVorhandeneStandardjahre.Count - 1)) ' jüngstes Jahr vorauswählen

            ' Cancelling ends here without copying; the earlier Store remains in effect.
            If dlgInput.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub

            lJahr = dlgInput.Value

        End Using

        ' Checks the target year _Jahr, not the chosen source year. Any answer other than Yes
        ' stops before anything is copied.
        If Functions.Exist_tblFFHBewertung(_App, ID_Art, GUID_Ort, _Jahr) Then
            If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Vorhandene Daten ersetzen?", "Für das angegebene Jahr sind bereits Daten in der Datenbank enthalten." & vbNewLine & vbNewLine &
                                                                     "Möchten Sie diese Daten wirklich ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        End If
        ' lJahr is reused: it passes the source year, and the returned value it then holds is the
        ' number of copied entries, which chooses the message below.
        lJahr = _App.NetObjects.Functions.Copy_tblFFHBewertungen(_App, ID_Art, GUID_Ort, lJahr, _Jahr)
        ' Reloads before the message so that the grids already show the copied entries.
        ReloadData()
        ' Picks singular or plural wording: 0 gives the not-copied notice, 1 the singular text,
        ' and any other count the number in the plural text.
        Select Case lJahr
            Case 0
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Bewertungsmerkmale übernommen", "Es konnte kein Bewertungsmerkmal übernommen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Case 1
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Bewertungsmerkmal übernommen", "Es wurde 1 Bewertungsmerkmal übernommen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Case Else
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Bewertungsmerkmale übernommen", "Es wurden " & lJahr & " Bewertungsmerkmale übernommen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End Select

    End Sub

    ''' <summary>
    ''' Relayouts the upper panel right away, but defers the height of the lower part until this
    ''' resize pass is over.
    ''' </summary>
    Private Sub FFH_Bewertungen_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Ein kurzer Wechsel der Innenabstände erzwingt ein neues Layout im oberen Teil.
        Me.SplitterGrid.Panel1.Padding = New Padding(0, 0, 1, 0)
        Me.SplitterGrid.Panel1.Padding = New Padding(0, 0, 0, 0)
        ' Höhe der Gesamtbewertung nach diesem Lauf neu anpassen
        HoeheGesamtbewertungNachreichen()
    End Sub

End Class
End Namespace
