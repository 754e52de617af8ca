' Keeps the Beobachtung control's sub-controls (Allgemein, Ort, Art, Bemerkungen,
' Fundpunktvorschau) in step with the current observation, sizes its two-column layout, and
' navigates and stores records. RefreshEnabled pushes the observation, find point and edit rights
' down to the sub-controls and decides the map and literature buttons. RefreshDesign and
' UebernehmeHoehen turn the sub-controls' heights into layout minimum sizes. LadeSpaltenbreite and
' the splitter handler share _Spaltenanteil to restore and persist the left column share in the
' registry. StoreData runs a fixed pipeline: validation, copying control values into _Beobachtung,
' change detection, Store, then copy-link bookkeeping and the Stored event.
Imports DevExpress.XtraLayout
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Namespace DevEx
    Partial Public Class Beobachtung
        Inherits ctlBase

        ''' <summary>
        ''' Fills Ort.Hoehe with an elevation looked up for the current find point, or tells the
        ''' user when none is available.
        ''' </summary>
        Private Sub CalcHoehe()

            If _Beobachtung Is Nothing Then Exit Sub
            ' A point of exactly (0, 0) is treated as "no find point set", so no lookup is made.
            If _Fundpunkt.X = 0 And _Fundpunkt.Y = 0 Then Exit Sub
            If Not Me.CanEditBeobachtung Then Exit Sub
            If Not Me.CanEditOrtData Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            Dim iHoehe As Integer = _App.NetObjects.MultiBaseCSAPI.GetElevation(_Fundpunkt.X, _Fundpunkt.Y)
            ' GetElevation signals failure with a value of -1000 or less; only larger values are
            ' written, e.g. 412 becomes Hoehe while -9999 shows the warning.
            If iHoehe > -1000 Then
                Me.Ort.Hoehe = iHoehe
            Else
                ' The wait cursor is reset before the dialog so the message is not shown with a
                ' busy cursor; the later reset covers the success path.
                Cursor.Current = Cursors.Default
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Höhe nicht ermittelt",
                                           "Die Höhe konnte für den angegebenen Punkt nicht ermittelt werden oder es liegen für diesen Bereich keine Höhenangaben vor.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation,
                                           MessageBoxDefaultButton.Button1)
            End If

            Cursor.Current = Cursors.Default

        End Sub

        ''' <summary>
        ''' Pushes the current observation state and rights into each sub-control, then sets the map
        ''' button and the literature button for the effective species.
        ''' </summary>
        Private Sub RefreshEnabled()

            Dim iArtID As Integer = 0

            If _App Is Nothing Then Exit Sub

            ' The edit rights are read once into locals so Allgemein, Ort and Art all receive the
            ' same values during this pass.
            Me.Allgemein.HatLesezeichen = Me.BookmarkHasBookmark
            Dim bCanEditBeobachtung As Boolean = Me.CanEditBeobachtung
            Dim bCanEditOrtData As Boolean = Me.CanEditOrtData

            'Steuerelemente neu initialisieren
            Me.Allgemein.Beobachtung = _Beobachtung
            Me.Allgemein.IsNeueBeobachtung = Me.Beobachtung_IsNew
            Me.Allgemein.CanEditBeobachtung = bCanEditBeobachtung
            Me.Allgemein.IstGesperrt = Me.IsLocked
            Me.Allgemein.RefreshEnabled()
            Me.Ort.Beobachtung = _Beobachtung
            Me.Ort.Fundpunkt = _Fundpunkt
            Me.Ort.CanEditBeobachtung = bCanEditBeobachtung
            Me.Ort.CanEditOrtData = bCanEditOrtData
            ' A location counts as linked whenever GUID_Ort is not an empty GUID.
            Me.Ort.HatOrt = Not clsGlobalFunctions.GUID_Empty(GUID_Ort)
            Me.Ort.IsBasisort = Me.Flag_Basisort
            Me.Ort.RefreshEnabled()
            Me.Art.Beobachtung = _Beobachtung
            Me.Art.IsNeueBeobachtung = Me.Beobachtung_IsNew
            Me.Art.CanEditBeobachtung = bCanEditBeobachtung
            Me.Art.RefreshEnabled()

            'Bemerkungen
            Me.Bemerkungen.IsReadOnly = Not bCanEditBeobachtung

            ' Each sub-control gets its inputs assigned before its own RefreshEnabled call, so
            ' that call works with the values set just above.
            Me.Fundpunktvorschau.IsShowWebTileMap = Me.IsShowWebTileMap

            'Kartenbutton
            If ov Is Nothing Then
                ' With ov Nothing the map button is always off; otherwise it is on for a new
                ' observation or when ov.GUID_Daten is not blank.
                Me.Ort.SetShowMapEnabled(False)
            Else
                Me.Ort.SetShowMapEnabled(Me.Beobachtung_IsNew Or ov.GUID_Daten.Trim <> "")
            End If

            'Artsichere Literaturbutton
            '------------------------

            'Sammelartnamen "holen" (wenn möglich)

            iArtID = Art.ID_Art

            ' For negative records and "nicht kartiert" entries the species actually meant is
            ' taken from ArtExtended, provided that holds a number; the same replacement is tried
            ' again for the second case.
            If _App.NetObjects.Functions.IsNegativNachweis(iArtID) _
                    And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.Art.ArtExtended) Then
                iArtID = Art.ArtExtended
            End If
            If _App.NetObjects.Functions.IsNichtKartiert(iArtID) _
                    And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.Art.ArtExtended) Then
                iArtID = Art.ArtExtended
            End If

            ' Only a positive ID that is none of negative record, dummy species or "nicht
            ' kartiert" gets a real literature lookup; everything else lands in the else branch.
            If iArtID > 0 _
                    And Not _App.NetObjects.Functions.IsNegativNachweis(iArtID) _
                    And Not _App.NetObjects.Functions.IsDummyArt(iArtID) _
                    And Not _App.NetObjects.Functions.IsNichtKartiert(iArtID) Then

                'Literatur-Button kann nur korrekt gesetzt werden, wenn tblLiteraturMapping 
                ' für die Art existiert
                If _LiteraturMappingCache_ID_Art <> iArtID Then
                    ' The DCount result is cached per species ID, so repeated refreshes for the
                    ' same species run the tblLiteraturMapping query only once until the species
                    ' changes.
                    _LiteraturMappingCache_Exists = 0 < _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                                                        "*",
                                                                                        "tblLiteraturMapping",
                                                                                        "ID_Art=" & iArtID,
                                                                                        0,
                                                                                        Nothing,
                                                                                        True)
                    _LiteraturMappingCache_ID_Art = iArtID
                End If

                Me.Art.SetLiteraturButton(_LiteraturMappingCache_Exists, True)

            Else
                ' For entries without a real species the button is called with (True, False)
                ' instead of the cached lookup result.
                Me.Art.SetLiteraturButton(True, False)
            End If

            '------------------------

        End Sub

        ''' <summary>
        ''' Refreshes the three sub-controls' design and then re-applies the layout heights that
        ''' depend on it.
        ''' </summary>
        Public Sub RefreshDesign()

            If _App Is Nothing Then Exit Sub

            Me.Allgemein.RefreshDesign()
            Me.Ort.RefreshDesign()
            Me.Art.RefreshDesign()

            UebernehmeHoehen()

            ' Nochmals in BeginInvoke Methode versuchen, falls es vor dem Aufruf der Methode noch nicht übernommen wurden (leider so)
            If Me.IsHandleCreated Then
                ' BeginInvoke needs a window handle, so the deferred second pass is only queued
                ' when one exists; it runs after pending messages, when the sub-controls may
                ' report final heights.
                Me.BeginInvoke(New MethodInvoker(AddressOf UebernehmeHoehen))
            End If


        End Sub

        ''' <summary>
        ''' Collects content heights from the sub-controls and writes them as layout minimum sizes
        ''' inside one BeginUpdate/EndUpdate pair, so the layout recalculates once at the end.
        ''' </summary>
        Private Sub UebernehmeHoehen()

            If _App Is Nothing Then Exit Sub

            Me.LayoutMain.BeginUpdate()

            ' The sub-controls report their heights before SetzeMindestmass reads their
            ' GewuenschteHoehe values.
            Me.Allgemein.MeldeInhaltshoehe()
            Me.Ort.MeldeInhaltshoehe()
            Me.Art.MeldeInhaltshoehe()

            SetzeMindesthoehe(Me.itemBemerkungen, Me.Bemerkungen.Mindesthoehe)
            SetzeMindesthoehe(Me.itemFundpunkt, Me.Fundpunktvorschau.Mindesthoehe)

            SetzeMindestbreite(Me.itemBemerkungen)
            SetzeMindestbreite(Me.itemFundpunkt)

            SetzeMindestmass()

            Me.LayoutMain.EndUpdate()

        End Sub

        ''' <summary>
        ''' The root minimum height is the taller of the two column sums plus fixed margins; e.g.
        ''' left heights 200 + 150 + 80 = 430 give 430 + 32 + 20 = 482.
        ''' </summary>
        Private Sub SetzeMindestmass()

            Dim iHoeheLinks As Integer = Me.Allgemein.GewuenschteHoehe + Me.Ort.GewuenschteHoehe + Me.Bemerkungen.Mindesthoehe
            Dim iHoeheRechts As Integer = Me.Art.GewuenschteHoehe + Me.Fundpunktvorschau.Mindesthoehe

            iHoeheLinks = iHoeheLinks + 32 + 20
            iHoeheRechts = iHoeheRechts + cAbstandSpalte + 20

            ' Width allows two minimum-width columns plus 25 pixels; with a font height of 13 that
            ' is 299 * 2 + 25 = 623.
            Me.Root.MinSize = New Size(Me.MindestbreiteSpalte * 2 + 5 + 20, Math.Max(iHoeheLinks, iHoeheRechts))

        End Sub

        ''' <summary>
        ''' Fixes only the minimum height and leaves the width constraints as they are; a MaxSize
        ''' height of 0 leaves the height unbounded in the DevExpress layout.
        ''' </summary>
        Private Sub SetzeMindesthoehe(oItem As LayoutControlItem, iHoehe As Integer)

            oItem.MinSize = New Drawing.Size(oItem.MinSize.Width, iHoehe)
            oItem.MaxSize = New Drawing.Size(oItem.MaxSize.Width, 0)
            ' Custom constraints are required for the MinSize/MaxSize values set above to be
            ' honoured by the layout item.
            oItem.SizeConstraintsType = SizeConstraintsType.Custom

        End Sub

        ''' <summary>
        ''' Counterpart of SetzeMindesthoehe for width: the minimum becomes one column width and the
        ''' maximum width is left unbounded.
        ''' </summary>
        Private Sub SetzeMindestbreite(oItem As LayoutControlItem)

            oItem.MinSize = New Drawing.Size(Me.MindestbreiteSpalte, oItem.MinSize.Height)
            oItem.MaxSize = New Drawing.Size(0, oItem.MaxSize.Height)
            oItem.SizeConstraintsType = SizeConstraintsType.Custom

        End Sub

        ''' <summary>
        ''' Restores the saved left column share from the registry; the default 0 and any value
        ''' outside 20..80 leave the current widths untouched.
        ''' </summary>
        Private Sub LadeSpaltenbreite()

            If _App Is Nothing Then Exit Sub


            Dim iSpaltenanteil As Integer
            If Not Integer.TryParse(_App.NetObjects.Registry.[Get34uFormSetting](_App.Version.AppTitle, cRegistryName, "SpaltenanteilLinks", 0), iSpaltenanteil) Then Exit Sub
            If iSpaltenanteil < 20 Or iSpaltenanteil > 80 Then Exit Sub

            Dim iMaximalbreite As Integer = Me.GruppeLinks.Width + Me.GruppeRechts.Width
            ' Below 100 pixels of total width the groups are not laid out yet, so no share is
            ' applied.
            If iMaximalbreite < 100 Then Exit Sub

            ' Storing the share first lets the splitter handler recognise the resulting position
            ' as unchanged and skip a registry write.
            _Spaltenanteil = iSpaltenanteil
            ' The division yields a Double that is rounded on assignment; e.g. 800 pixels total at
            ' 40 % gives a left width of 320.
            Me.GruppeLinks.Width = iMaximalbreite * iSpaltenanteil / 100

        End Sub

        ''' <summary>
        ''' Persists the left column share whenever the user moves the splitter, ignoring moves
        ''' before _IsInit is set.
        ''' </summary>
        Private Sub splitterSpalten_PositionChanged(sender As Object, e As EventArgs) Handles splitterSpalten.PositionChanged

            If Not _IsInit Then Exit Sub
            If _App Is Nothing Then Exit Sub

            Dim iMaximalbreite As Integer = Me.GruppeLinks.Width + Me.GruppeRechts.Width
            If iMaximalbreite < 100 Then Exit Sub
            ' Positions where either column is at or below its minimum width are not saved.
            If Not (Me.GruppeLinks.Width > Me.MindestbreiteSpalte) Then Exit Sub
            If Not (Me.GruppeRechts.Width > Me.MindestbreiteSpalte) Then Exit Sub

            ' Share in whole percent, rounded; e.g. left 300 of 800 gives 37.5, which rounds to
            ' 38.
            Dim iSpaltenanteil As Integer = Me.GruppeLinks.Width * 100 / iMaximalbreite
            If iSpaltenanteil < 20 Or iSpaltenanteil > 80 Then Exit Sub
            ' Skipping an unchanged share avoids a registry write on every pixel the splitter
            ' moves within the same percent.
            If iSpaltenanteil = _Spaltenanteil Then Exit Sub

            _Spaltenanteil = iSpaltenanteil
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SpaltenanteilLinks", iSpaltenanteil)

        End Sub

        ''' <summary>
        ''' Column minimum width scales with the control font: 23 font heights, e.g. 15 * 23 = 345
        ''' pixels.
        ''' </summary>
        Private ReadOnly Property MindestbreiteSpalte() As Integer
            Get
                Return Me.Font.Height * 23
            End Get
        End Property

        ''' <summary>
        ''' Puts focus on the date field in Allgemein when asked, otherwise on the control as a
        ''' whole.
        ''' </summary>
        Public Sub SetFocus(SetFocusToDatum As Boolean)

            If SetFocusToDatum Then

                Me.Allgemein.SetFocusToDatum()

            Else

                Me.Focus()

            End If

        End Sub

        ''' <summary>
        ''' Besides the sub-controls, the Bemerkungen border gets the preserve-field colour when the
        ''' remark is set to be carried over to new records, and is reset with Nothing otherwise.
        ''' </summary>
        Public Sub RefreshBackColors()
            If _App Is Nothing Then Exit Sub

            Me.Allgemein.RefreshBackColors()
            Me.Ort.RefreshBackColors()
            Me.Art.RefreshBackColors()


            If Optionen.NewDataPreserveFields.IsPreserveBemerkung Then
                Me.Bemerkungen.SetBorderColor(_App.System.EingabePreserveFieldColor)
            Else
                Me.Bemerkungen.SetBorderColor(Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Delegates the required-field refresh to the three sections that have required fields.
        ''' </summary>
        Public Sub RefreshPflichtfelder()

            If _App Is Nothing Then Exit Sub

            Me.Allgemein.RefreshPflichtfelder()
            Me.Ort.RefreshPflichtfelder()
            Me.Art.RefreshPflichtfelder()

        End Sub

        ''' <summary>
        ''' Switches to the copy only if it has a GUID and its record status is OK; otherwise
        ''' VerweisErreichbar has already shown why not.
        ''' </summary>
        Public Sub NavigateToCopy()

            If GUID_Copy.Trim() <> "" Then

                If VerweisErreichbar(GUID_Copy,
                                     "Die Kopie",
                                     "Zur Kopie wechseln") Then
                    GUID_Daten = GUID_Copy
                End If

            End If

        End Sub

        ''' <summary>
        ''' Same as NavigateToCopy but for the record this observation was copied from.
        ''' </summary>
        Public Sub NavigateToOriginal()

            If GUID_Original.Trim() <> "" Then

                If VerweisErreichbar(GUID_Original,
                                     "Das Original",
                                     "Zum Original wechseln") Then
                    GUID_Daten = GUID_Original
                End If

            End If
        End Sub

        ''' <summary>
        ''' Returns True only for eDataStatus.IsOK; every other status shows an information dialog
        ''' built from Subjekt, with Titel as its caption, and returns False.
        ''' </summary>
        Private Function VerweisErreichbar(GUID As String, Subjekt As String, Titel As String) As Boolean

            Dim strInfoSitUnsicher As String

            Select Case _App.NetObjects.Functions.GetStatus_Daten(GUID, _App)

                Case clsEnums.eDataStatus.IsOK
                    Return True

                Case clsEnums.eDataStatus.IsRecycled
                    strInfoSitUnsicher = Subjekt & " dieser Beobachtung befindet sich im Papierkorb."

                Case clsEnums.eDataStatus.IsDeleted
                    strInfoSitUnsicher = Subjekt & " dieser Beobachtung wurde gelöscht."

                Case Else
                    ' Any status other than recycled or deleted is reported with the generic "no
                    ' longer present" text.
                    strInfoSitUnsicher = Subjekt & " dieser Beobachtung ist nicht mehr vorhanden."

            End Select

            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Verknüpfter Datensatz nicht mehr vorhanden",
                                       strInfoSitUnsicher,
                                       Titel,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Information,
                                       MessageBoxDefaultButton.Button1)

            Return False

        End Function

        ''' <summary>
        ''' Picks the first, previous, next or last record ID and assigns it to GUID_Daten, unless a
        ''' navigation or load is already running or Cancel is True after Navigating.
        ''' </summary>
        Public Sub Navigate(Direction As clsEnums.eNavigation, IsExcludeAddIn As Boolean)

            Dim Cancel As Boolean = False

            If NavigationInProgress Then Exit Sub
            If LoadInProgress Then Exit Sub

            RaiseEvent Navigating(Cancel)

            If Cancel Then Exit Sub

            ' The flag is set for the whole lookup so re-entrant calls hit the
            ' NavigationInProgress guard above and return early.
            _NavigationInProgress = True

            Select Case Direction

                Case clsEnums.eNavigation.First
                    GUID_Daten = Functions.GetGUID_Daten_First(_App,
                                                               "",
                                                               IsExcludeAddIn)

                Case clsEnums.eNavigation.Prev
                    ' Without a current observation there is no ID_Daten to step from, so Prev and
                    ' Next both fall back to the first record.
                    If _Beobachtung Is Nothing Then
                        GUID_Daten = Functions.GetGUID_Daten_First(_App,
                                                                   "",
                                                                   IsExcludeAddIn)
                    Else
                        GUID_Daten = Functions.GetGUID_Daten_Prev(_App,
                                                                  _Beobachtung.ID_Daten,
                                                                  "",
                                                                  IsExcludeAddIn)
                    End If

                Case clsEnums.eNavigation.Next
                    If _Beobachtung Is Nothing Then
                        GUID_Daten = Functions.GetGUID_Daten_First(_App,
                                                                   "",
                                                                   IsExcludeAddIn)
                    Else
                        GUID_Daten = Functions.GetGUID_Daten_Next(_App,
                                                                  _Beobachtung.ID_Daten,
                                                                  "",
                                                                  IsExcludeAddIn)
                    End If

                Case clsEnums.eNavigation.Last
                    GUID_Daten = Functions.GetGUID_Daten_Last(_App,
                                                              "",
                                                              IsExcludeAddIn)

            End Select

            _NavigationInProgress = False

            ' After every completed navigation focus returns to the date field.
            Me.Allgemein.SetFocusToDatum()

        End Sub

        ''' <summary>
        ''' Asks every section to validate and collects all messages, so one failing section does
        ''' not hide the errors of the others.
        ''' </summary>
        Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing,
                                  Optional Exclude_RequiredFields_Anzahl As Boolean = False,
                                  Optional Exclude_RequiredFields_GenauigkeitAnzahl As Boolean = False,
                                  Optional Exclude_RequiredFields_Einheit As Boolean = False) As Boolean

            Dim ok As Boolean = True

            ' Errors is ByRef, so a list created here also reaches the caller.
            If Errors Is Nothing Then

                Errors = New List(Of String)

            End If

            If Not Me.Allgemein.CanStore(Errors) Then ok = False
            If Not Me.Ort.CanStore(Errors) Then ok = False
            ' The three Exclude flags only relax Art's required-field checks.
            If Not Me.Art.CanStore(Errors,
                                   Exclude_RequiredFields_Anzahl,
                                   Exclude_RequiredFields_GenauigkeitAnzahl,
                                   Exclude_RequiredFields_Einheit) Then ok = False


            CanStore = ok

        End Function

        ''' <summary>
        ''' Copies the edited values from the sub-controls into _Beobachtung; returns False only
        ''' when there is no observation object.
        ''' </summary>
        Private Function WriteDataToBeobachtung() As Boolean

            If _Beobachtung Is Nothing Then Return False

            Me.Allgemein.WriteDataToBeobachtung()
            Me.Art.WriteDataToBeobachtung()

            With Me._Beobachtung

                ' Zuerst den Flag und dann überschreiben des Flags durch setzen der ID_Ort und Flag_Basisort
                If Not clsGlobalFunctions.GUID_Empty(Me.GUID_Ort) Then
                    .Set_GUID_Ort(Me.GUID_Ort, Me.Flag_Basisort)
                Else
                    .Set_GUID_Ort("", False)
                End If

                ' Alleinige Ortsdaten setzen wenn
                If clsGlobalFunctions.GUID_Empty(Me.GUID_Ort) Or Me.Flag_Basisort Then

                    .Ortsbezeichnung = Me.Ort.Ortsbezeichnung

                    ' A numeric Toleranz is passed with the new point and also stored as
                    ' ID_Toleranz; without one the point is set with Nothing as third argument.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.Ort.Toleranz) Then
                        ' SetNewFundpunkt runs only when X or Y actually differs from the stored
                        ' WGS84 values, so unchanged points are not reset.
                        If .xWGS84 <> _Fundpunkt.X Or .yWGS84 <> _Fundpunkt.Y Then
                            .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y,
                                             4326,
                                             CType(Me.Ort.Toleranz, clsEnums.eToleranz))
                        End If

                        .ID_Toleranz = Me.Ort.Toleranz
                    Else
                        If .xWGS84 <> _Fundpunkt.X Or .yWGS84 <> _Fundpunkt.Y Then
                            .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, Nothing)
                        End If
                    End If

                    .Region = Me.Ort.Region

                    ' The height is trimmed and a dot turned into a comma before checking; e.g. "
                    ' 512.5 " is stored as "512,5", and text that fails the check clears Hoehe.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.Ort.Hoehe.Trim().Replace(".", ",")) Then
                        .Hoehe = Me.Ort.Hoehe.Trim().Replace(".", ",")
                    Else
                        .Hoehe = Nothing
                    End If

                    .Biotop = Me.Ort.Biotop

                End If

                .Bemerkung = Me.Bemerkungen.Wert

                ' While the record is a copy, the source GUID is kept as GUID_Daten_Original.
                If _GUID_Daten_Copy.Trim <> "" Then
                    .GUID_Daten_Original = _GUID_Daten_Copy
                End If

            End With

            Return True

        End Function

        ''' <summary>
        ''' Checks the chosen Verhalten, Nachweistyp, Reproduktion and Einheit entries against the
        ''' species, its group and category and the configured Bundesland; all failures are joined
        ''' into ErrorMessage.
        ''' </summary>
        Private Function CheckRefItemsValid(ByRef ErrorMessage As String) As Boolean

            Dim sSingleError As String = ""
            Dim oErrors As List(Of String) = New List(Of String)
            Dim iIDArt As Integer = 0
            Dim iIDGruppe As Integer = 0
            Dim iIDKategorie As Integer = 0


            iIDArt = Me.Art.ID_Art

            ' With no species selected there is nothing to check the entries against, so the
            ' result is valid.
            If iIDArt = 0 Then
                Return True
            End If

            iIDGruppe = _App.NetObjects.ArtData.ArtData(iIDArt).ID_Gruppe
            iIDKategorie = _App.NetObjects.ArtData.ArtData(iIDArt).ID_Kategorie

            'Verhalten
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.Art.Verhalten) Then
                If Not _App.NetObjects.InvalidRefListItems.IsItemValid(clsTables.eTables.tblBeobachtungVerhalten,
                                                                       Me.Art.Verhalten,
                                                                       iIDKategorie,
                                                                       iIDGruppe,
                                                                       iIDArt,
                                                                       _App.System.Bundesland,
                                                                       sSingleError) Then
                    ' sSingleError is reused for each check; only messages from failing checks are
                    ' added.
                    oErrors.Add(sSingleError)
                End If
            End If

            'Nachweistyp
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.Art.Nachweistyp) Then
                If Not _App.NetObjects.InvalidRefListItems.IsItemValid(clsTables.eTables.tblBeobachtungNachweistypen,
                                                                       Me.Art.Nachweistyp,
                                                                       iIDKategorie,
                                                                       iIDGruppe,
                                                                       iIDArt,
                                                                       _App.System.Bundesland,
                                                                       sSingleError) Then
                    oErrors.Add(sSingleError)
                End If
            End If

            'Reproduktion
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.Art.Reproduktion) Then
                If Not _App.NetObjects.InvalidRefListItems.IsItemValid(clsTables.eTables.tblBeobachtungReproduktion,
                                                                       Me.Art.Reproduktion,
                                                                       iIDKategorie,
                                                                       iIDGruppe,
                                                                       iIDArt,
                                                                       _App.System.Bundesland,
                                                                       sSingleError) Then
                    oErrors.Add(sSingleError)
                End If
            End If

            'Einheit
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.Art.Einheit) Then
                If Not _App.NetObjects.InvalidRefListItems.IsItemValid(clsTables.eTables.tblArtenEinheit,
                                                                       Me.Art.Einheit,
                                                                       iIDKategorie,
                                                                       iIDGruppe,
                                                                       iIDArt,
                                                                       _App.System.Bundesland,
                                                                       sSingleError) Then
                    oErrors.Add(sSingleError)
                End If
            End If

            If oErrors.Count = 0 Then
                Return True
            End If

            ' Messages are joined with line breaks into one text for the caller.
            ErrorMessage = clsGlobalFunctions.StringListToString(oErrors, "", "", True, "", vbCrLf)

            Return False

        End Function

        ''' <summary>
        ''' Validates and saves the observation in a fixed order and reports failures through
        ''' ErrorMessage; a deleted observation or missing edit right returns True without saving.
        ''' </summary>
        Private Function StoreData(Optional DoReloadData As Boolean = False,
                                   Optional ByRef ErrorMessage As String = "") As Boolean

            Dim Errors As List(Of String) = New List(Of String)
            Dim IsDataNew As Boolean = False

            If _Beobachtung Is Nothing Then
                ErrorMessage = "Das Beobachtungsobjekt konnte nicht initialisiert werden."
                Return False
            End If

            'Ist gelöscht
            '----------
            If _Beobachtung.IsDeleted Then Return True

            'Zum Ändern freigegeben?
            '----------------------
            If Not CanEditBeobachtung Then Return True

            ' Reference-list errors are reported before the required-field checks, so the user
            ' sees them first.
            If Not CheckRefItemsValid(ErrorMessage) Then Return False

            'Kann speichern
            '-------------

            If Not CanStore(Errors) Then
                ErrorMessage = clsGlobalFunctions.StringListToString(Errors, "", "", True, "", vbCrLf)
                Return False
            End If

            'Daten ins Objekt übertragen
            '--------------------------

            If Not WriteDataToBeobachtung() Then
                ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden."
                Return False
            End If

            'Keine Änderungen - Rückgabe erfolgreich
            '--------------------------------------

            If Not _Beobachtung.HasChanges And Not _Beobachtung.HasChangesDetails And Not _Beobachtung.HasChangesZusatz And Not _Beobachtung.HasChangesAutoData Then
                ' Nothing changed in any of the four change areas: Stored(False) is raised and the
                ' call counts as success without writing.
                RaiseEvent Stored(False)
                Return True
            End If

            'Verarbeiten
            '----------

            If _Beobachtung.GUID_Daten.Trim = "" Then IsDataNew = True

            If Not _Beobachtung.CanStore Then
                ErrorMessage = clsGlobalFunctions.StringListToString(_Beobachtung.LastCanStoreErrors, "", "", True, "", vbCrLf)
                Return False
            End If

            Dim strWaitDesc As String

            'Warte-Text festlegen
            If IsDataNew Then
                strWaitDesc = "Beobachtung wird gespeichert... (Neue Beobachtung)"
            Else
                strWaitDesc = "Beobachtung wird gespeichert... (ID_Daten: " & _Beobachtung.ID_Daten & ")"
            End If

            RaiseEvent SetWaitDescription(strWaitDesc)

            If _GUID_Daten_Copy.Trim <> "" Then
                _Beobachtung.GUID_Daten_Original = _GUID_Daten_Copy
            End If

            If IsDataNew Then
                ' Only new records update the preserved field values in the registry.
                Application.NetObjects.Functions.WritePreserveDataToRegistry(_Beobachtung)
            End If

            With _Beobachtung

                If .Store(True) Then

                    ' After saving a copy, the source record's Zusatz gets the new record's GUID;
                    ' its lock is disabled only around this write and enabled again afterwards.
                    If _GUID_Daten_Copy.Trim <> "" Then
                        _App.NetObjects.LockItems.Item_Disable_Lock(_GUID_Daten_Copy)

                        Dim oZusatz As clsBeobachtungZusatz = New clsBeobachtungZusatz(_App, _GUID_Daten_Copy)
                        oZusatz.GUID_Daten_Copy = _Beobachtung.GUID_Daten
                        oZusatz.Store(True)

                        _App.NetObjects.LockItems.Item_Enable_Lock(_GUID_Daten_Copy)

                        ' Clearing the copy GUID makes later saves of this record skip the copy
                        ' bookkeeping.
                        _GUID_Daten_Copy = ""
                    End If

                    ' Region and Quelle of the saved record are passed to the combo box datasets
                    ' with their dataset types.
                    _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Region, clsComboBoxDatasets.eComboDatasetTyp.CDT_Regionen)
                    _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Quelle, clsComboBoxDatasets.eComboDatasetTyp.CDT_Quelle)

                    ' Either a full reload or just a refresh of the sub-controls' enabled state
                    ' follows a successful save.
                    If DoReloadData Then
                        ReloadData(False)
                    Else
                        RefreshEnabled()
                    End If

                    RaiseEvent Stored(True)

                    Return True
                Else
                    ' A failed Store reports the object's LastCanStoreErrors in the same joined
                    ' format as the earlier checks.
                    ErrorMessage = clsGlobalFunctions.StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
                    Return False
                End If

            End With

        End Function

        ''' <summary>
        ''' Each MenuClick handler prepares its menu's item states first, then shows it at the click
        ''' point converted to this control's client coordinates.
        ''' </summary>
        Private Sub Allgemein_MenuClick(ScreenPosition As System.Drawing.Point) Handles Allgemein.MenuClick

            ContextMenu_Allgemein_Vorbereiten()
            _ContextMenu_Allgemein.ShowPopup(Me, Me.PointToClient(ScreenPosition))

        End Sub

        Private Sub Ort_MenuClick(ScreenPosition As System.Drawing.Point) Handles Ort.MenuClick

            ContextMenu_Ort_Vorbereiten()
            _ContextMenu_Ort.ShowPopup(Me, Me.PointToClient(ScreenPosition))

        End Sub

        Private Sub Art_MenuClick(ScreenPosition As System.Drawing.Point) Handles Art.MenuClick

            ContextMenu_Art_Vorbereiten()
            _ContextMenu_Art.ShowPopup(Me, Me.PointToClient(ScreenPosition))

        End Sub

        ''' <summary>
        ''' Sets enabled, visible and check states of the Allgemein menu from the current record,
        ''' view options, application type and lock rights.
        ''' </summary>
        Private Sub ContextMenu_Allgemein_Vorbereiten()

            'Punkt "Sammler und Bestimmer kopieren" ausgrauen
            Dim IsNewData As Boolean = False

            If _Beobachtung IsNot Nothing Then

                If _Beobachtung.GUID_Daten.Trim = "" Then IsNewData = True

            End If

            ' The three create entries are enabled only for an unsaved record; with no observation
            ' object they stay disabled.
            _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CreateBeobachter).Enabled = IsNewData
            _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CreateSammlung).Enabled = IsNewData
            _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CreateHerkunft).Enabled = IsNewData


            '---------
            _MenuHelferAllgemein.HakenSetzen(30011, Optionen.ViewControlSettings.IsBestimmer)
            _MenuHelferAllgemein.HakenSetzen(30018, Optionen.ViewControlSettings.IsWeitereBeobachter)
            _MenuHelferAllgemein.HakenSetzen(30019, Optionen.ViewControlSettings.IsDatumsgenauigkeit)

            _MenuHelferAllgemein.HakenSetzen(30012, Optionen.ViewControlSettings.IsSammlung)
            _MenuHelferAllgemein.HakenSetzen(30013, Optionen.ViewControlSettings.IsQuelle)
            _MenuHelferAllgemein.HakenSetzen(30014, Optionen.ViewControlSettings.IsHerkunft)
            _MenuHelferAllgemein.HakenSetzen(30015, Optionen.ViewControlSettings.IsSynchronisation)
            _MenuHelferAllgemein.HakenSetzen(30016, Optionen.ViewControlSettings.IsHerausgabe)
            _MenuHelferAllgemein.HakenSetzen(30017, Optionen.ViewControlSettings.IsVerwendung)

            _MenuHelferAllgemein.HakenSetzen(30020, Optionen.ViewControlSettings.IsLiteratur)

            ' The Ringnummer copy entry is hidden by default and shown only when the observation's
            ' ID_AddIn is 13 or 14.
            _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CopyRingnummer).Visible = False

            If _Beobachtung IsNot Nothing Then

                Select Case _Beobachtung.ID_AddIn

                    Case 13
                        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CopyRingnummer).Visible = True

                    Case 14
                        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CopyRingnummer).Visible = True

                End Select

            End If

            ' The copy entry and its separator appear only when AppType is above 200.
            _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Copy).Visible = _App.Version.AppType > 200
            _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CopySeperator).Visible = _App.Version.AppType > 200

            'Sperre aufheben, sperren aktiv anzeigen

            If GUID_Daten.Trim() <> "" Then

                ' Locking needs both the UserRights switch and the user's own right; Enable is
                ' then shown for unlocked records and Disable for locked ones.
                Dim CanUserLock As Boolean = _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.AllowLockItems, "", "", "")

                _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Lock_Splitter).Visible = CanUserLock
                _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Lock_Enable).Visible = CanUserLock And Not Me._IsLocked
                _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Lock_Disable).Visible = CanUserLock And Me._IsLocked

            Else

                ' A record without GUID_Daten has nothing to lock, so all three lock entries are
                ' hidden.
                _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Lock_Disable).Visible = False
                _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Lock_Enable).Visible = False
                _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Lock_Splitter).Visible = False

            End If

        End Sub

        ''' <summary>
        ''' Filter and species profile need a selected species (ID_Art &gt; 0); editing the entry
        ''' name needs only a loaded observation.
        ''' </summary>
        Private Sub ContextMenu_Art_Vorbereiten()

            'den Menüeinträgen im Art-Kontextmenü in Abhängigkeit ob Beobachtung initialisiert ist die korrekte
            'Aktivierung (Enabled) geben
            If _Beobachtung Is Nothing Then
                _MenuHelferArt.Eintrag(cMenu_Art_FilterArt).Enabled = False
                _MenuHelferArt.Eintrag(cMenu_Art_ShowArtensteckbrief).Enabled = False
                _MenuHelferArt.Eintrag(cMenu_Art_EditErfassungsname).Enabled = False
            Else
                _MenuHelferArt.Eintrag(cMenu_Art_FilterArt).Enabled = Me.Art.ID_Art > 0
                _MenuHelferArt.Eintrag(cMenu_Art_ShowArtensteckbrief).Enabled = Me.Art.ID_Art > 0
                _MenuHelferArt.Eintrag(cMenu_Art_EditErfassungsname).Enabled = True
            End If

            ' The check marks mirror the ViewControlSettings switches for the optional Art fields.
            _MenuHelferArt.HakenSetzen(30026, Optionen.ViewControlSettings.IsAllochthonie)
            _MenuHelferArt.HakenSetzen(30029, Optionen.ViewControlSettings.IsAnzahlBluehend)
            _MenuHelferArt.HakenSetzen(30028, Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich)
            _MenuHelferArt.HakenSetzen(30030, Optionen.ViewControlSettings.IsAnzahlDetails)
            _MenuHelferArt.HakenSetzen(30027, Optionen.ViewControlSettings.IsEinheit)
            _MenuHelferArt.HakenSetzen(30031, Optionen.ViewControlSettings.IsNachweissicherheit)
            _MenuHelferArt.HakenSetzen(30025, Optionen.ViewControlSettings.IsQualitaet)
            _MenuHelferArt.HakenSetzen(30032, Optionen.ViewControlSettings.IsAlter)
            _MenuHelferArt.HakenSetzen(30034, Optionen.ViewControlSettings.IsSubstrat)
            _MenuHelferArt.HakenSetzen(30035, Optionen.ViewControlSettings.IsSubstratzustand)
            _MenuHelferArt.HakenSetzen(30036, Optionen.ViewControlSettings.IsTraegerbaum)
            _MenuHelferArt.HakenSetzen(30037, Optionen.ViewControlSettings.IsDeckungsgrad)

        End Sub

        ''' <summary>
        ''' Ort menu entries follow the location-data edit right and whether a location is linked.
        ''' </summary>
        Private Sub ContextMenu_Ort_Vorbereiten()

            _MenuHelferOrt.Eintrag(cMenu_Ort_CalcHoehe).Enabled = Me.CanEditOrtData
            _MenuHelferOrt.Eintrag(cMenu_Ort_CoordsPaste).Enabled = Me.CanEditOrtData
            ' Saving as a location is offered only while no location is linked and CanSaveOrt
            ' allows it; clearing needs a linked location plus the edit right.
            _MenuHelferOrt.Eintrag(cMenu_Ort_SaveOrt).Enabled = clsGlobalFunctions.GUID_Empty(GUID_Ort) And CanSaveOrt
            _MenuHelferOrt.Eintrag(cMenu_Ort_ClearOrt).Enabled = Not clsGlobalFunctions.GUID_Empty(GUID_Ort) And Me.CanEditBeobachtung
            _MenuHelferOrt.Eintrag(cMenu_Ort_EditOrt).Enabled = Not clsGlobalFunctions.GUID_Empty(GUID_Ort)

            If _Beobachtung Is Nothing Then
                ' This later assignment overrides the value above, so without an observation
                ' saving a location is always disabled.
                _MenuHelferOrt.Eintrag(cMenu_Ort_SaveOrt).Enabled = False
            End If

            ' The check marks mirror the ViewControlSettings switches for the optional Ort fields.
            _MenuHelferOrt.HakenSetzen(30023, Optionen.ViewControlSettings.IsBiotop)
            _MenuHelferOrt.HakenSetzen(30022, Optionen.ViewControlSettings.IsHoehe)
            _MenuHelferOrt.HakenSetzen(30021, Optionen.ViewControlSettings.IsRegion)
            _MenuHelferOrt.HakenSetzen(30024, Optionen.ViewControlSettings.IsShapeInformationen)
            _MenuHelferOrt.HakenSetzen(30047, Optionen.ViewControlSettings.IsSynonymeNummer)
            _MenuHelferOrt.HakenSetzen(30048, Optionen.ViewControlSettings.IsKoordinaten)

        End Sub

    End Class

End Namespace
