' Dialog handlers of the observation edit form that change the links (Verweise), aliases, location
' and observer of the observation held in _Beobachtung / Beobachtung. The three SetVerweise
' methods share one pattern: load a lookup table, let the user pick a single value in a list
' search dialog, and apply it to every selected row of the Verweise list except the row for the
' observation's own ring. Location, alias, link and observer handlers open editing dialogs,
' several of them cached in form fields and reused between calls. On OK they push the result into
' the observation, and the methods that change links or aliases end by reloading the matching
' grid.
Namespace BirdBase.DevEx
    Partial Public Class frmEditBeobachtung
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region " Declarations"

#End Region

#Region " --- Dialog"

        ''' <summary>
        ''' Sets one age value on all selected linked rings. The wait cursor is shown before the
        ''' lookup table loads and is reset on both exits: inside the Using block on cancel, or
        ''' after ReloadDataVerweise on success.
        ''' </summary>
        Private Sub SetVerweiseAlter()
            Using FrmSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                Dim DT As DataTable
                Dim ID_Alter As Integer
                Dim Zentrale As String
                Dim Ringserie As String
                Dim Ringnummer As String
                Dim Ring As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer

                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                ' DoEvents lets the cursor change paint before the blocking data load that
                ' follows.
                System.Windows.Forms.Application.DoEvents()

                ' The table fills the search dialog. Its rows are keyed by ID_Alter, which becomes
                ' the dialog's IndexColumn below, so SelectedValue returns that key.
                DT = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Alter, True, 4, cID_Modul, "", "")

                With FrmSearch
                    _App.NetObjects.Functions.SetStyle_ListSearch(FrmSearch, _App)
                    ' The key column is excluded from the text search and hidden through
                    ' ShowIndexColumn, so the user searches and sees only the description columns.
                    .ExcludeSearchColumns.Clear()
                    .ExcludeSearchColumns.Add("ID_Alter")
                    .Datatable = DT
                    .IndexColumn = "ID_Alter"
                    .HeaderTitle = "Alter auswählen"
                    .Text = "MultiBaseCS"
                    .ShowIndexColumn = False
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("Altersdefinition")
                    .VisibleColumns.Add("Euring")
                    ' Single selection, so SelectedValue holds exactly one ID_Alter.
                    .MultiSelect = False
                End With

                ' Any result other than OK aborts without touching the observation or reloading
                ' the list.
                If FrmSearch.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    Return
                End If
                ID_Alter = FrmSearch.SelectedValue

                ' One ring object is created once and refilled by SetData on each loop pass, so
                ' each SetVerweisAlter call receives the current row's ring data.
                Ring = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
                ' The loop runs over the rows selected in the Verweise grid. With no selection it
                ' does nothing, and the list is still reloaded afterwards.
                For Each row As DataRowView In Verweise.AusgewaehlteZeilen
                    Zentrale = row.Item("Zentrale")
                    Ringserie = row.Item("Ringserie")
                    Ringnummer = row.Item("Ringnummer")

                    ' A row whose Zentrale, Ringserie and Ringnummer all equal the observation's
                    ' own ring is skipped. For example, if the observation is ring DEW/AB/1234 and
                    ' rows for DEW/AB/1234 and DEW/AB/1235 are selected, only the second is
                    ' changed. Because this is the non-short-circuit And, all three comparisons
                    ' always run.
                    If Zentrale = _Beobachtung.Zentrale And
                    Ringserie = _Beobachtung.Ringserie And
                    Ringnummer = _Beobachtung.Ringnummer Then
                        ' Nichts machen...
                    Else
                        ' The Zentrale code from the grid is turned into its GUID through the
                        ' BirdBaseZentralen lookup before the ring data is set.
                        Ring.SetData(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).GUID_Zentrale, Ringserie, Ringnummer)
                        Me.Beobachtung.SetVerweisAlter(Ring, ID_Alter)
                    End If
                Next
            End Using

            ' Reloading after the Using block means the grid shows the stored values only once the
            ' search dialog has been disposed.
            Call ReloadDataVerweise()

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Same flow as SetVerweiseAlter, but applies a find type (Fundtyp) to the selected linked
        ''' rings.
        ''' </summary>
        Private Sub SetVerweiseFundtyp()
            Using FrmSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                Dim DT As DataTable
                Dim ID_FundTyp As Integer
                Dim Zentrale As String
                Dim Ringserie As String
                Dim Ringnummer As String
                Dim Ring As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer

                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()

                ' Unlike the age and sex lookups, this one passes a row filter that keeps only the
                ' rows whose ID_URef is one of the two listed values. The dialog therefore offers
                ' only those two find types.
                DT = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundtyp, True, 4, cID_Modul, "ID_URef=540 OR ID_URef=542", "")

                With FrmSearch
                    _App.NetObjects.Functions.SetStyle_ListSearch(FrmSearch, _App)
                    .ExcludeSearchColumns.Clear()
                    .ExcludeSearchColumns.Add("ID_URef")
                    .Datatable = DT
                    ' ID_URef is the key, so SelectedValue yields the ID_URef of the chosen row.
                    ' That value is stored as ID_FundTyp.
                    .IndexColumn = "ID_URef"
                    .HeaderTitle = "Fundtyp auswählen"
                    .Text = "MultiBaseCS"
                    .ShowIndexColumn = False
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("ItemValue")
                    ' The generic ItemValue column gets a readable caption, because it is the only
                    ' visible column.
                    .ColumnCaptions.Add("ItemValue", "Fundtyp")
                    .MultiSelect = False
                End With

                ' Cancelling restores the cursor and leaves every linked ring unchanged.
                If FrmSearch.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    Return
                End If
                ID_FundTyp = FrmSearch.SelectedValue

                Ring = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
                For Each row As DataRowView In Verweise.AusgewaehlteZeilen
                    Zentrale = row.Item("Zentrale")
                    Ringserie = row.Item("Ringserie")
                    Ringnummer = row.Item("Ringnummer")

                    ' The observation's own ring is excluded here too, so only linked rings get
                    ' the new find type.
                    If Zentrale = _Beobachtung.Zentrale And
                    Ringserie = _Beobachtung.Ringserie And
                    Ringnummer = _Beobachtung.Ringnummer Then
                        ' Nichts machen...
                    Else
                        Ring.SetData(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).GUID_Zentrale, Ringserie, Ringnummer)
                        ' Applies the chosen find type to the linked ring through the observation
                        ' object. The grid is refreshed only after the loop, by
                        ' ReloadDataVerweise.
                        Me.Beobachtung.SetVerweisFundtyp(Ring, ID_FundTyp)
                    End If
                Next
            End Using

            Call ReloadDataVerweise()

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Same flow as the other two SetVerweise methods, applying a sex (Geschlecht) value to the
        ''' selected linked rings.
        ''' </summary>
        Private Sub SetVerweiseGeschlecht()
            Using FrmSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                Dim DT As DataTable
                Dim ID_Geschlecht As Integer
                Dim Zentrale As String
                Dim Ringserie As String
                Dim Ringnummer As String
                Dim Ring As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer

                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()

                ' The sex lookup has no row filter, so every row the dataset returns is offered.
                DT = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Geschlecht, True, 4, cID_Modul, "", "")

                With FrmSearch
                    _App.NetObjects.Functions.SetStyle_ListSearch(FrmSearch, _App)
                    .ExcludeSearchColumns.Clear()
                    .ExcludeSearchColumns.Add("ID_Geschlecht")
                    .Datatable = DT
                    .IndexColumn = "ID_Geschlecht"
                    .HeaderTitle = "Geschlecht auswählen"
                    .Text = "MultiBaseCS"
                    .ShowIndexColumn = False
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("Geschlecht")
                    .MultiSelect = False
                End With

                ' Cancelling returns early after restoring the cursor.
                If FrmSearch.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    Return
                End If
                ID_Geschlecht = FrmSearch.SelectedValue

                Ring = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
                For Each row As DataRowView In Verweise.AusgewaehlteZeilen
                    Zentrale = row.Item("Zentrale")
                    Ringserie = row.Item("Ringserie")
                    Ringnummer = row.Item("Ringnummer")

                    ' Rows for the observation's own ring are skipped, as in the other two
                    ' handlers.
                    If Zentrale = _Beobachtung.Zentrale And
                    Ringserie = _Beobachtung.Ringserie And
                    Ringnummer = _Beobachtung.Ringnummer Then
                        ' Nichts machen...
                    Else
                        Ring.SetData(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).GUID_Zentrale, Ringserie, Ringnummer)
                        ' Only rings other than the observation's own reach SetVerweisGeschlecht.
                        Me.Beobachtung.SetVerweisGeschlecht(Ring, ID_Geschlecht)
                    End If
                Next
            End Using

            Call ReloadDataVerweise()

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Opens the location editor on the current Valid_Ort. Only on OK is the edited location's
        ''' GUID applied through SetNewOrt, so cancelling leaves the observation's location
        ''' unchanged.
        ''' </summary>
        Private Sub EditOrt()
            Using FrmEditOrt As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditOrt(_App)
                FrmEditOrt.Ort = Valid_Ort
                If FrmEditOrt.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    SetNewOrt(FrmEditOrt.GUID_Ort)
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Creates a new location below an existing one. The user first picks a spatial region,
        ''' then the method resolves a location GUID from it. CreateReferenzort decides whether the
        ''' new location is tagged as a reference location or a citizen-scientist location.
        ''' </summary>
        Private Sub CreateOrt(CreateReferenzort As Boolean)
            Dim lstGUIDs As New List(Of String)
            Dim GUID_Region As String = ""
            Dim sGuid As String = ""
            Dim CitizenOrt As NORNERIO.MultiBaseCS.BaseClasses.clsOrt = Nothing

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            ' Any open popup is closed before the modal region dialog is shown.
            ClosePopup()
            Me.Cursor = Cursors.Default

            sGuid = ""
            ' The loop repeats the region choice while the user keeps picking a valid region that
            ' yields no location. It ends when a location GUID is found, or when the user cancels
            ' and GUID_Region stays empty.
            Do
                GUID_Region = ""
                With SearchRegionen
                    If .ShowDialog(Me) = DialogResult.OK Then
                        GUID_Region = .Selected_GUID_Region
                    End If
                End With
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(GUID_Region) = True Then
                    ' A region can map to zero, one or several location GUIDs.
                    lstGUIDs = _App.NetObjects.Functions.GetGUIDs_OrtFromGUID_RegionList(GUID_Region, _App)
                    ' With no location, the user is told to pick another region. sGuid stays
                    ' empty, so the loop asks again.
                    If lstGUIDs.Count = 0 Then
                        NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Räumliche Einheit keinem Ort zugeordnet", "Es ist bisher keinem Ort diese räumliche Einheit zugeordnet." & vbNewLine & vbNewLine &
                                                                                "Bitte wählen Sie eine andere räumliche Einheit aus oder ordnen Sie zunächst einem Ort diese räumliche Einheit zu.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ElseIf lstGUIDs.Count = 1 Then
                        sGuid = lstGUIDs(0)
                    Else
                        ' With several locations, the first one is the default. The first location
                        ' whose Flag_Group is True replaces it. For example, with locations A, B
                        ' and C where only B has Flag_Group set, B is used. If none is flagged, A
                        ' is used.
                        sGuid = lstGUIDs(0)
                        For Each ortGUID As String In lstGUIDs
                            CitizenOrt = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, ortGUID, False)
                            If CitizenOrt.Flag_Group = True Then
                                sGuid = CitizenOrt.GUID_Ort
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' A GUID found ends the loop at once. The Loop While condition only handles the
                ' cancel case.
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(sGuid) Then Exit Do
            Loop While NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(GUID_Region) = True

            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(sGuid) = True Then
                ' The location editor is cached in _EditOrt. A fresh instance receives the chosen
                ' GUID through its constructor. A reused instance has GUID_Ort cleared and
                ' GUID_Parent set to the chosen GUID instead.
                If _EditOrt Is Nothing Then
                    _EditOrt = New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditOrt(_App, sGuid, _App.User.GUID_User)
                Else
                    _EditOrt.GUID_Ort = ""
                    _EditOrt.GUID_Parent = sGuid
                End If
                With _EditOrt
                    ' The location type mapping is added to the editor's location before it is
                    ' shown, so the saved location carries the requested type.
                    If CreateReferenzort = True Then
                        .Ort.Mapping_ID_Ortstyp_Add(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtstyp.ReferenzOrt)
                    Else
                        .Ort.Mapping_ID_Ortstyp_Add(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtstyp.CitizenScientistOrt)
                    End If
                End With
                ' Only an OK result applies the new location's GUID to the observation.
                If _EditOrt.ShowDialog(Me) = DialogResult.OK Then
                    SetNewOrt(_EditOrt.GUID_Ort)
                End If
            End If
            ' The cursor is reset on every path, including when no location was chosen.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Opens the observer editor to create a person, then sets the resulting observer as ringer
        ''' through Allgemein.SetzeBeringer.
        ''' </summary>
        Private Sub CreateBeobachter()
            Dim Ereignis As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditBeobachter
            Dim ID_Beobachter As Integer = 0
            Dim GUID_Beobachter As String = ""
            Dim FundTyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            Call ClosePopup()

            With Ereignis
                .Application = _App
                FundTyp = _Beobachtung.ID_FundTyp
                ' The person type follows the observation's find type. A direct find creates a
                ' Beobachter, and every other find type creates a Finder.
                Select Case FundTyp
                    Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.DirekterFund
                        .New_Personentyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePersonentyp.Beobachter
                    Case Else
                        .New_Personentyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePersonentyp.Finder
                End Select
                ' The editor is prefilled with the last ringer text shown in Allgemein.
                .New_Beobachter = Allgemein.BeringerLetzterText
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ID_Beobachter = .ID_Beobachter
                    ' The editor returns an integer ID, and the GUID is looked up in
                    ' tblBeobachter. NZ turns a missing result into an empty string.
                    If ID_Beobachter > 0 Then
                        GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "ID_Beobachter=" & ID_Beobachter, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True).ToString, "")
                    End If
                    ' This runs on every OK result, even when ID_Beobachter is 0 or less. In that
                    ' case SetzeBeringer receives an empty GUID.
                    Call Allgemein.SetzeBeringer(GUID_Beobachter)
                End If
            End With
            ' The editor is created per call rather than cached, so it is disposed here.
            Ereignis?.Dispose()
            Ereignis = Nothing
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Adds an alias ring (re-ringing, extra ring or ring reading) to the observation. The
        ''' type-specific captions are set on a cached capture dialog, which is reused between
        ''' calls.
        ''' </summary>
        Private Sub AddAlias(ByVal ID_AliasTyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAliasTyp, ByVal IsHomeZentrale As Boolean)
            Dim Ring As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer

            If _frmCreateBeobachtung Is Nothing Then
                _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
            End If
            With _frmCreateBeobachtung
                ' All settings are reassigned on each call, because the cached dialog keeps the
                ' values from its previous use.
                .IsHomeZentrale = IsHomeZentrale
                Select Case ID_AliasTyp
                    ' Beringung and Zusatzring both mark the capture as a ringing. Every other
                    ' alias type is treated as a ring reading with IsBeringung False.
                    Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAliasTyp.Beringung
                        .IsBeringung = True
                        .Titel = "Umberingung"
                        .Ueberschrift = "Neue Umberingung erfassen"
                    Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAliasTyp.Zusatzring
                        .IsBeringung = True
                        .Titel = "Zusatzring"
                        .Ueberschrift = "Neuen Zusatzring erfassen"
                    Case Else
                        .IsBeringung = False
                        .Titel = "Ringablesung"
                        .Ueberschrift = "Neue Ringablesung erfassen"
                End Select
            End With
            If _frmCreateBeobachtung.ShowDialog(Me) = DialogResult.OK Then
                Ring = _frmCreateBeobachtung.RingnummerData
                ' An OK result without ring data ends the method with no change.
                If Ring Is Nothing Then Exit Sub
                ' CanAddAlias decides whether the ring may be added. If it refuses, nothing is
                ' added and the alias list is not reloaded.
                If Beobachtung.CanAddAlias(Ring) = True Then
                    Call Beobachtung.AddAlias(Ring, ID_AliasTyp)
                    Call ReloadDataAlias()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Links an existing observation, found with the ring search dialog, to the current one.
        ''' ID_VerweisTyp is the link type of this observation, and ID_VerweisTyp_Verweis is the
        ''' type recorded for the added link.
        ''' </summary>
        Private Sub SelectVerweis(ID_VerweisTyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp, ID_VerweisTyp_Verweis As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp)
            If _frmSearchRing Is Nothing Then
                _frmSearchRing = New frmSearchRing(_App)
            End If
            With _frmSearchRing
                ' The cached search dialog is limited to searching observations, because a link
                ' needs an observation's data GUID.
                .IsAllowSearchRinge = False
                .IsAllowSearchBeobachtungen = True
            End With
            If _frmSearchRing.ShowDialog(Me) = DialogResult.OK Then
                Dim DataGUID As String = _frmSearchRing.GUID_Daten
                ' An empty GUID means nothing usable was selected, so the method leaves before
                ' changing anything.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(DataGUID) = True Then Exit Sub
                ' The observation's own link type is overwritten only when it is not already in a
                ' nest, so an existing nest membership is kept.
                If Beobachtung.IsInNest = False Then
                    Beobachtung.ID_Verweistyp = ID_VerweisTyp
                End If
                Beobachtung.AddVerweis(DataGUID, ID_VerweisTyp_Verweis)
                ' For nest links, the find status is recalculated from the number of nest siblings
                ' after the link is added.
                Select Case Beobachtung.ID_Verweistyp
                    Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp.Nestverweis
                        'We add a verweis to a nest, so in reality we add "jungvögel"
                        Statusangaben.SetzeFundstatus(Functions.AnzahlJungvoegelToBStatus(Beobachtung.CountNestgeschwister))
                End Select
                ReloadDataVerweise()
            End If
        End Sub

        ''' <summary>
        ''' Deletes every selected link and then refreshes the find status and the link grid. With
        ''' no selection it returns before doing anything.
        ''' </summary>
        Private Sub DeleteSelectedVerweise()
            If Verweise.AnzahlAusgewaehlt = 0 Then Exit Sub
            Dim sGUID As String
            Dim sZentrale As String
            Dim sRingserie As String
            Dim sRingnummer As String
            For Each row As DataRowView In Verweise.AusgewaehlteZeilen
                ' NZ maps DBNull cells to empty strings, so DeleteVerweis always receives four
                ' strings, even for rows without a ring number.
                sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("GUID_Verweis"), "").ToString
                sZentrale = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("Zentrale"), "").ToString
                sRingserie = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("Ringserie"), "").ToString
                sRingnummer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("Ringnummer"), "").ToString

                Call Beobachtung.DeleteVerweis(sGUID, sZentrale, sRingserie, sRingnummer)
            Next

            ' After deleting nest links the sibling count has changed, so the find status derived
            ' from it is recalculated, just as SelectVerweis does after adding one.
            Select Case Beobachtung.ID_Verweistyp
                Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp.Nestverweis
                    Statusangaben.SetzeFundstatus(Functions.AnzahlJungvoegelToBStatus(Beobachtung.CountNestgeschwister))
            End Select
            ReloadDataVerweise()
        End Sub

        ''' <summary>
        ''' Deletes every selected alias ring and reloads the alias grid. It returns at once when
        ''' nothing is selected.
        ''' </summary>
        Private Sub DeleteSelectedAlias()
            If Aliasliste.AnzahlAusgewaehlt = 0 Then Exit Sub
            Dim sGUID As String
            Dim sZentrale As String
            Dim sRingserie As String
            Dim sRingnummer As String
            For Each row As DataRowView In Aliasliste.AusgewaehlteZeilen
                ' Empty cells become empty strings before the values are passed to DeleteAlias.
                sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("GUID_RingnummerAlias"), "").ToString
                sZentrale = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("Zentrale"), "").ToString
                sRingserie = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("Ringserie"), "").ToString
                sRingnummer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("Ringnummer"), "").ToString

                Call Beobachtung.DeleteAlias(sGUID, sZentrale, sRingserie, sRingnummer)
            Next
            Call ReloadDataAlias()
        End Sub

        ''' <summary>
        ''' Builds the caption for a link from the two link types. Both set to Verweis_Nachkomme
        ''' gives Partner. Only the first set gives Kind, only the second gives Elternteil, and
        ''' neither gives Nestgeschwister.
        ''' </summary>
        Private Shared Function VerweisBezeichnung(ID_VerweisTyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp, ID_VerweisTyp_Verweis As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp) As String
            Dim isKind As Boolean
            Dim isParent As Boolean

            isKind = (ID_VerweisTyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp.Verweis_Nachkomme)
            isParent = (ID_VerweisTyp_Verweis = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp.Verweis_Nachkomme)
            If isKind = True AndAlso isParent = True Then
                Return "Partner"
            Else
                If isKind Then
                    Return "Kind"
                Else
                    If isParent Then
                        Return "Elternteil"
                    Else
                        Return "Nestgeschwister"
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' Creates links to new rings. In multi-select mode several rings come from the nest-links
        ''' dialog; otherwise one ring comes from the capture dialog. Each ring is then checked and
        ''' added to the observation.
        ''' </summary>
        Private Sub CreateVerweisInfo(ID_VerweisTyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp, ID_VerweisTyp_Verweis As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp, IsHomeZentrale As Boolean, IsMultiSelect As Boolean)
            Dim lstRing As New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer)
            Dim Ring As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer
            Dim CountAll As Integer = 0
            Dim CountAdded As Integer = 0
            Dim CountAlreadyExists As Integer = 0
            Dim CountCanNotAdd As Integer = 0

            If IsMultiSelect = True Then
                If _frmCreateNestverweise Is Nothing Then _frmCreateNestverweise = New frmCreateNestverweise(_App)
                With _frmCreateNestverweise
                    .IsHomeZentrale = IsHomeZentrale
                    ' The multi-select dialog is labelled Nestgeschwister for nest links and
                    ' Kinder for any other link type.
                    .Verweisart = IIf(ID_VerweisTyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerweisTyp.Nestverweis, "Nestgeschwister", "Kinder")
                End With
                ' Cancelling the multi-select dialog adds nothing and skips the reload.
                If _frmCreateNestverweise.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                For Each Ring In _frmCreateNestverweise.RingnummerData
                    lstRing.Add(Ring)
                Next
            Else
                If _frmCreateBeobachtung Is Nothing Then _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
                With _frmCreateBeobachtung
                    .IsHomeZentrale = IsHomeZentrale
                    .IsBeringung = False
                    .Titel = "Nestverweis"
                    ' The heading comes from VerweisBezeichnung, for example "Kind erfassen" when
                    ' only ID_VerweisTyp is Verweis_Nachkomme.
                    .Ueberschrift = VerweisBezeichnung(ID_VerweisTyp, ID_VerweisTyp_Verweis) & " erfassen"
                End With

                If _frmCreateBeobachtung.ShowDialog(Me) = DialogResult.OK Then
                    Ring = _frmCreateBeobachtung.RingnummerData
                    If Ring Is Nothing Then Exit Sub
                    lstRing.Add(Ring)
                Else
                    Exit Sub
                End If
            End If
            ' An empty ring list, as when the dialog returned no rings, ends the method without
            ' reloading.
            If lstRing.Count = 0 Then Exit Sub
            CountAll = lstRing.Count
            For Each Ring In lstRing
                ' A ring whose formatted text equals the observation's own ring cannot link to
                ' itself and is counted as not addable.
                If Beobachtung.RingnummerText(True, False, "") = Ring.RingnummerText(True, False, "") Then
                    CountCanNotAdd += 1
                Else
                    ' Rings refused by CanAddVerweis are counted in the same way and skipped.
                    If Beobachtung.CanAddVerweis(Ring) = False Then
                        CountCanNotAdd += 1
                    Else
                        ' As in SelectVerweis, the observation's own link type is set only when it
                        ' is not already in a nest.
                        If Beobachtung.IsInNest = False Then
                            Beobachtung.ID_Verweistyp = ID_VerweisTyp
                        End If
                        Beobachtung.AddVerweis(Ring, ID_VerweisTyp_Verweis, True)
                        CountAdded += 1
                    End If
                End If
            Next

            ' The grid is reloaded once after all rings are processed, not after each one.
            Call ReloadDataVerweise()
        End Sub

#End Region


    End Class
End Namespace
