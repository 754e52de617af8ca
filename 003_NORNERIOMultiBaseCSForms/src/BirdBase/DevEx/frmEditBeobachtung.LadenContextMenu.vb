' Loads an edited ringing or recovery record into the form's section panels and builds the form's
' context menus. ReloadData hands the current _Beobachtung and _Beringung to every panel, works
' out whether the observer's person type marks the central office, and refreshes each panel. It
' then fills the alias, reference and location displays and finally resets the pending location
' values. RefreshButtons and its helpers derive captions, edit rights and menu visibility from
' CanEdit and the record's Fundtyp, where the value 540 selects the Beringung texts and anything
' else the Wiederfund texts. CreateContextMenu binds every menu entry to Menu_Clicked, which turns
' the clicked entry's identifier into an action enum and dispatches to the form's copy, create,
' select and continue routines.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.GIS.Core
Imports NetTopologySuite
Imports System.Drawing

Namespace BirdBase.DevEx


    Partial Public Class frmEditBeobachtung
        Inherits frmBase



#Region "Laden"

        ''' <summary>
        ''' Rebuilds the whole form from _Beobachtung and _Beringung. The order matters: panels get
        ''' their records and CanEdit before their RefreshData calls, Biometrie reads the species
        ''' only after Artangaben has loaded it, and the location texts are built before the pending
        ''' location values are cleared at the end.
        ''' </summary>
        Private Sub ReloadData(Optional ReloadCombos As Boolean = False)

            ' When ReloadCombos is True, the shared combo datasets are refreshed first and the
            ' form's combo tables are reset from them, so the panels below bind against current
            ' lookup lists; the default False keeps the existing tables.
            If (ReloadCombos = True) Then
                _App.NetObjects.ComboBoxDatasets.Refresh()
                ResetComboDataTables()
            End If

            ' Only a value that passes the GUID check leads to a database lookup. A non-GUID
            ' value, a missing row or a null ID_Personentyp (NZ turns it into 0) all leave
            ' _ZentraleAsBeobachter False; only person type 3 sets it True.
            If (clsGlobalFunctions.IsGUID(_Beobachtung.GUID_Beobachter) = True) Then
                ' The criteria string is built by concatenation, with FormatGUID shaping the GUID
                ' for the OLEDB connection the DLookup runs against.
                Dim lPersonTyp As Integer = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_Beobachtung.GUID_Beobachter, _App.Database.OLEDBConnection)), 0)
                If (lPersonTyp = 3) Then
                    _ZentraleAsBeobachter = True
                Else
                    _ZentraleAsBeobachter = False
                End If
            Else
                _ZentraleAsBeobachter = False
            End If

            ' All seven section panels are handed the same observation object, so each panel reads
            ' from one shared record rather than its own copy of the fields.
            Allgemein.Beobachtung = _Beobachtung
            Artangaben.Beobachtung = _Beobachtung
            Biometrie.Beobachtung = _Beobachtung
            Ortsdaten.Beobachtung = _Beobachtung
            Statusangaben.Beobachtung = _Beobachtung
            Sonderkennzeichen.Beobachtung = _Beobachtung
            Bemerkung.Beobachtung = _Beobachtung

            ' The ringing record is handed to the same seven panels, so panels can show ringing
            ' data next to the observation.
            Allgemein.Beringung = _Beringung
            Artangaben.Beringung = _Beringung
            Biometrie.Beringung = _Beringung
            Ortsdaten.Beringung = _Beringung
            Statusangaben.Beringung = _Beringung
            Sonderkennzeichen.Beringung = _Beringung
            Bemerkung.Beringung = _Beringung

            ' Verification controls are hidden for Fundtyp 540 and shown for every other Fundtyp.
            Allgemein.IsZentraleAlsBeobachter = _ZentraleAsBeobachter
            Allgemein.IsShowVerifikation = Not (Beobachtung.ID_FundTyp = 540)

            ' Statusangaben gets the Fundtyp, and BereicheFreigeben pushes CanEdit to all areas
            ' before the RefreshData calls below, so each panel loads in its final editable or
            ' read-only state.
            Statusangaben.Fundtyp = Beobachtung.ID_FundTyp
            BereicheFreigeben()

            ' Ortsdaten, Aliasliste and Verweise are not refreshed here; they are filled further
            ' down by RefreshDataOrt, ReloadDataAlias and ReloadDataVerweise.
            Allgemein.RefreshData()
            Artangaben.RefreshData()
            Biometrie.RefreshData()
            Statusangaben.RefreshData()
            Sonderkennzeichen.RefreshData()
            Bemerkung.RefreshData()

            'Position der Spinneditbox in Biometrie schaffen:
            Biometrie.ID_Art = Artangaben.ID_Art

            'Datum für Beringungen erzwingen:
            If (Beobachtung.ID_FundTyp = 540) Then
                ' For Fundtyp 540 at the home Zentrale, an empty date is filled with the current
                ' date and time; an existing date is kept. The result of ZentraleByCode is used
                ' directly, so the record's Zentrale code must resolve.
                If (_App.NetObjects.BirdBaseZentralen.ZentraleByCode(_Beobachtung.Zentrale).IsHomeZentrale) Then
                    If Allgemein.Datum.HasValue = False Then Allgemein.Datum = Now
                End If
            End If


            'Anzahl unberingt testen:
            If (_Beobachtung.AnzahlUnberingt.HasValue) Then
                ' The nullable count is shown as text, for example 4 becomes "4"; a null count
                ' clears the field to an empty string instead of showing 0.
                Verweise.AnzahlUnberingt = CType(_Beobachtung.AnzahlUnberingt.Value, String)
            Else
                Verweise.AnzahlUnberingt = ""
            End If

            ' Alias and reference lists are reloaded from the record's data tables after the
            ' panels, so they reflect the same record.
            ReloadDataAlias()
            ReloadDataVerweise()

            'Ortsdaten einspielen:
            RefreshDataOrt()
            ' The coordinate lock flag is applied after RefreshDataOrt has already refreshed
            ' Ortsdaten, so the lock state follows the freshly loaded record.
            Ortsdaten.IsKoordinatenGesperrt = _Beobachtung.Flag_CoordsLocked

            ' An empty string clears any error log shown in the remark panel from the previously
            ' loaded record.
            Bemerkung.FehlerprotokollZeigen("")

            ' Pending location choices are discarded last; RefreshDataOrt above still used
            ' _NewVector_Meter while building the correction text.
            ClearNewData()

        End Sub

#End Region


        ''' <summary>
        ''' Passes the observation's alias table to the alias list, which rebuilds its display from
        ''' it.
        ''' </summary>
        Private Sub ReloadDataAlias()
            Aliasliste.RefreshData(Beobachtung.DataTableAlias)
        End Sub

        ''' <summary>
        ''' Passes the observation's reference table to the references panel, which rebuilds its
        ''' display from it.
        ''' </summary>
        Private Sub ReloadDataVerweise()
            Verweise.RefreshData(_Beobachtung.DataTableVerweise)
        End Sub

        ''' <summary>
        ''' Resets all pending location values to empty or zero. With _NewVector_Meter at 0,
        ''' RefreshDataOrt stops using a pending vector and computes the offset from Valid_Ort and
        ''' Valid_Point instead.
        ''' </summary>
        Private Sub ClearNewData()
            _NewOrt = Nothing
            _NewGUID_Ort = ""
            _NewPoint_X = 0
            _NewPoint_Y = 0
            _NewVector_Grad = 0
            _NewVector_Meter = 0
        End Sub

        ''' <summary>
        ''' Builds the location panel's title hint from Valid_Ort's type, quality and tolerance. For
        ''' example, a checked reference place with tolerance GENAU gives "Referenzort, geprüft,
        ''' sekundengenau"; a place of neither type with tolerance GENAU gives just "sekundengenau".
        ''' </summary>
        Private Sub RefreshHeaders()

            Dim lText As New Text.StringBuilder

            Ortsdaten.Ueberschrift = "Ortsdaten"
            Ortsdaten.UeberschriftHinweis = ""

            ' Without a valid place, the title stays "Ortsdaten" with an empty hint and nothing
            ' else is evaluated.
            If (IsNothing(Valid_Ort)) Then
                Exit Sub
            ElseIf (Valid_Ort.IsOrtstyp(clsOrt.eOrtsTyp.REFERENZORT)) Then
                lText.Append("Referenzort")
                If (Valid_Ort.ID_Qualitaet = clsOrt.eQualitaet.GEPRUEFT) Then lText.Append(", geprüft")
            ElseIf (Valid_Ort.IsOrtstyp(clsOrt.eOrtsTyp.FUNDORT)) Then
                lText.Append("Fundort")
                If (Valid_Ort.ID_Qualitaet = clsOrt.eQualitaet.GEPRUEFT) Then lText.Append(", geprüft")
            End If

            ' Tolerances other than GENAU and KM1 add nothing, so the hint then shows only the
            ' type and quality part, or stays empty.
            Select Case Valid_Ort.ID_Toleranz
                Case clsOrt.eToleranz.GENAU
                    ' The comma is added only when type text came before, so the hint never starts
                    ' with ", ".
                    If (lText.Length > 0) Then lText.Append(", ")
                    lText.Append("sekundengenau")

                Case clsOrt.eToleranz.KM1 'hier wird die Richtung nur aus Secunden ermittelt!

                    Dim lTestRichtung As Integer
                    _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Valid_Ort.xWGS84, Nothing, Nothing, lTestRichtung)
                    If (lTestRichtung = 0) Then _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Valid_Ort.yWGS84, Nothing, Nothing, lTestRichtung)

                    If (lText.Length > 0) Then lText.Append(", ")
                    lText.Append("sekundengenau")

            End Select

            ' The hint is only replaced when text was collected; otherwise the empty value set
            ' above remains.
            If (lText.Length > 0) Then Ortsdaten.UeberschriftHinweis = lText.ToString

        End Sub

        ''' <summary>
        ''' Copies the form's CanEdit to all nine editable areas, including the alias list,
        ''' references and location panel, so every area follows one edit permission.
        ''' </summary>
        Private Sub BereicheFreigeben()
            Allgemein.CanEdit = CanEdit
            Artangaben.CanEdit = CanEdit
            Biometrie.CanEdit = CanEdit
            Statusangaben.CanEdit = CanEdit
            Sonderkennzeichen.CanEdit = CanEdit
            Bemerkung.CanEdit = CanEdit
            Aliasliste.CanEdit = CanEdit
            Verweise.CanEdit = CanEdit
            Ortsdaten.CanEdit = CanEdit
        End Sub

        ''' <summary>
        ''' Refreshes permissions, captions and footer state from the current record; it re-runs
        ''' BereicheFreigeben so CanEdit changes after loading reach every area.
        ''' </summary>
        Private Sub RefreshButtons()
            BereicheFreigeben()

            ' Coordinate editing has its own permission, separate from the general CanEdit.
            Ortsdaten.CanEditKoordinaten = CanEditKoordinaten
            ' The map option is offered only when a valid point exists, since the map needs
            ' coordinates to show.
            Ortsdaten.IsKarteMoeglich = Not (Valid_Point Is Nothing)
            ' The ampersand marks the access-key letter in the label; Fundtyp 540 switches the
            ' label to the ringing place.
            Ortsdaten.OrtBeschriftung = IIf(Beobachtung.ID_FundTyp = 540, "&Beringungsort", "&Fundort")

            Dim lIsBeringung = (Beobachtung.ID_FundTyp = 540)
            Me.Text = IIf(lIsBeringung, "Beringung", "Wiederfund")

            ' The tree root shows the same process title that Vorgangstitel builds, including the
            ' file number for existing records.
            Root.Text = Vorgangstitel()
            Allgemein.Ueberschrift = IIf(lIsBeringung, "Beringungsdaten", "Wiederfunddaten")

            'Nur zentrale eigene hören sich so an...
            Allgemein.IsShowImWeb = GUID_Equal(Beobachtung.GUID_Datenbankherkunft, "{7E8DF1EB-A6F2-4C2C-846B-425F760B7310}")
            ' The header buttons are rebuilt after IsShowImWeb is set, so the web option appears
            ' or disappears immediately; it depends only on the record's source database GUID
            ' matching the fixed GUID above.
            Allgemein.RefreshHeaderButtons()


            ' The Weiter menu and the OK button follow CanEdit, so a read-only record can neither
            ' be saved nor continued.
            RefreshWeiterMenue()

            FormFooter.OKButtonEnabled = CanEdit

        End Sub

        ''' <summary>
        ''' Enables the footer's extra button under CanEdit and shows the Ausland entry, added by
        ''' CreateContextMenu to the same helper, only for users with the right to edit BirdBase
        ''' places.
        ''' </summary>
        Private Sub RefreshWeiterMenue()
            FormFooter.ExtraButtonEnabled = CanEdit
            ' AndAlso short-circuits, so with no _App the entry is hidden without touching
            ' UserRights.
            _MenuHelferWeiter.Eintrag(cMenu_Weiter_Ausland).Visible = Not _App Is Nothing AndAlso _App.UserRights.AllowEditBirdBaseOrte
        End Sub

        ''' <summary>
        ''' Returns the process title. A new record gets an "erfassen" title and ignores the file
        ''' number; an existing one with Aktenzeichen " 123 " and Fundtyp other than 540 gives
        ''' "Wiederfund bearbeiten – AZ 123".
        ''' </summary>
        Private Function Vorgangstitel() As String
            Dim lIsBeringung = (Beobachtung.ID_FundTyp = 540)

            If (Beobachtung_IsNew = True) Then
                Return IIf(lIsBeringung, "Neue Beringung erfassen", "Neuen Wiederfund erfassen")
            Else
                Vorgangstitel = IIf(lIsBeringung, "Beringung bearbeiten", "Wiederfund bearbeiten")
                ' A blank or whitespace-only file number adds no suffix, so the title never ends
                ' with an empty "AZ".
                If (Beobachtung.Aktenzeichen.Trim <> "") Then
                    Vorgangstitel &= " – AZ " & Beobachtung.Aktenzeichen.Trim
                End If
            End If

        End Function

        ''' <summary>
        ''' Fills the location panel's three texts (place name, coordinates, direction correction)
        ''' and then refreshes the panel. Missing place or point leaves the related text empty, and
        ''' an empty name becomes the "- keine Auswahl -" placeholder.
        ''' </summary>
        Private Sub RefreshDataOrt()

            Dim lFarbeText As New Text.StringBuilder
            Dim lMyVector As Double = 0
            Dim lMyRichtung As Double = 0
            Dim lRegion As clsRegionMappingDaten

            ' The general panel's date drives which region is looked up, so the region label
            ' depends on the date currently entered.
            Dim lDatum = Allgemein.Datum

            Ortsdaten.OrtText = ""
            If (Not Valid_Ort Is Nothing) Then

                lFarbeText = New Text.StringBuilder
                lFarbeText.Append(Valid_Ort.Ortsbezeichnung.Trim)

                ' When the option is on, the first TK25 region is appended, falling back to the
                ' first KREIS region; with a date, regions valid on that date are used, without
                ' one the currently valid regions. The result reads like "<Ortsbezeichnung>
                ' (<Region>)"; if neither region exists, the bare name is kept.
                If (_App.Optionen.BirdBaseSettings.IsShowKreisOnReferenzort = True) Then
                    If (lDatum.HasValue = True) Then
                        lRegion = Valid_Ort.FirstRegion_Datum(clsEnums.eRegionTyp.TK25, lDatum.Value)
                        If (lRegion Is Nothing) Then lRegion = Valid_Ort.FirstRegion_Datum(clsEnums.eRegionTyp.KREIS, lDatum.Value)
                    Else
                        lRegion = Valid_Ort.FirstRegion_Valid(clsEnums.eRegionTyp.TK25)
                        If (lRegion Is Nothing) Then lRegion = Valid_Ort.FirstRegion_Valid(clsEnums.eRegionTyp.KREIS)
                    End If
                    If (Not lRegion Is Nothing) Then lFarbeText.Append(" (" & lRegion.Region & ")")
                End If

                Ortsdaten.OrtText = lFarbeText.ToString

            End If
            ' A place with a blank name ends up with the same placeholder as no place at all.
            If (Ortsdaten.OrtText.Trim = "") Then Ortsdaten.OrtText = "- keine Auswahl -"

            Ortsdaten.KoordinatenText = ""
            If (Not Valid_Point Is Nothing) Then
                ' The coordinates are formatted in the notation chosen in the view settings.
                Ortsdaten.KoordinatenText = GetKoordinatenText(Valid_Point.X, Valid_Point.Y, _App.Optionen.ViewSettings.Notation)
            End If

            ' The correction text is only built when a place exists. A pending vector from a new
            ' location choice wins over the computed one; otherwise it is computed from the
            ' place's WGS84 coordinates to the valid point.
            Ortsdaten.RichtungskorrekturText = ""
            If (Not Valid_Ort Is Nothing) Then
                If (_NewVector_Meter > 0) Then
                    Ortsdaten.RichtungskorrekturText = GetVectorText(_NewVector_Meter, _NewVector_Grad, _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad)
                ElseIf (Not Valid_Point Is Nothing) Then
                    ' A computed length of 1 or less is treated as 0 and the angle stays 0, so
                    ' tiny offsets from rounding show as no correction instead of a random
                    ' direction.
                    lMyVector = _App.NetObjects.GISFunctions.GetLengthFromWGS84(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Valid_Point.X, Valid_Point.Y)
                    If (lMyVector > 1) Then
                        lMyRichtung = _App.NetObjects.GISFunctions.GetAngle(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Valid_Point.X, Valid_Point.Y)
                    Else
                        lMyVector = 0
                    End If
                    ' The display options decide whether the length and the angle appear in the
                    ' text.
                    Ortsdaten.RichtungskorrekturText = GetVectorText(lMyVector, lMyRichtung, _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad)
                End If
            End If

            ' The panel is refreshed only after all three texts are set, so it shows them
            ' together.
            Ortsdaten.RefreshData()

        End Sub

#Region "Context-Menu"

        ''' <summary>
        ''' Builds seven context menus with their helpers and binds every entry to Menu_Clicked. It
        ''' returns early without _App, because icons come from the application's resource files.
        ''' Most menus are attached to the form, the reference-list menu to Verweise and the Weiter
        ''' menu to the form footer.
        ''' </summary>
        Private Sub CreateContextMenu()

            If (_App Is Nothing) Then Exit Sub

            '###################################################
            ' Kontextmenü für Allgemein anlegen

            _ContextMenu_Allgemein = _MenuHelferAllgemein.MenueAnlegen(Me)

            _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateBeobachter, "Neuen Beringer/Finder anlegen",
                                                _App.NetObjects.RessourcenFiles.GetImage(eIcons16.kontakt_Neu16),
                                                "Neuen Beobachter/Bestimmer anlegen", AddressOf Menu_Clicked)

            _MenuHelferAllgemein.TrennerSetzen(0)

            ' The two copy actions sit in a submenu rather than directly in the general menu.
            Dim lMenuCopy = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Copy, "Schlüsselwerte kopieren", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.kopieren16))
            _MenuHelferAllgemein.EintragAnlegen(lMenuCopy, cMenu_Allgemein_Copy_GUID_Daten, "GUID-Daten kopieren", Nothing, "GUID-Daten kopieren", AddressOf Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(lMenuCopy, cMenu_Allgemein_Copy_Aktenzeichen, "Aktenzeichen kopieren", Nothing, "Aktenzeichen kopieren", AddressOf Menu_Clicked)

            _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_ResetCmoboBoxen, "Auswahllisten aktualisieren",
                                                            _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SchnellerAufruf16),
                                                            "Auswahllisten aktualisieren", AddressOf Menu_Clicked)


            '###################################################
            ' Kontextmenü für Ort anlegen

            _ContextMenu_Ort = _MenuHelferOrt.MenueAnlegen(Me)

            _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_CreateOrt_Referenz, "Neuen Referenzort anlegen", Nothing, "Neuen Referenzort anlegen", AddressOf Menu_Clicked)
            _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_CreateOrt_Fundort, "Neuen Fundort anlegen", Nothing, "Neuen Fundort anlegen", AddressOf Menu_Clicked)

            _MenuHelferOrt.TrennerSetzen(0)

            _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_EditOrt, "Ort bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.stift16),
                                          "Öffnet den Dialog zum Bearbeiten des Ortes.", AddressOf Menu_Clicked)

            '######################################################
            ' Kontextmenü für Nestverweis anlegen
            _ContextMenu_AddNestverweis = _MenuHelferAddNestverweis.MenueAnlegen(Me)

            ' Each family-link menu lists the home-ring variants first and, after the separator,
            ' the Ausland (foreign ring) variants.
            _MenuHelferAddNestverweis.EintragAnlegen(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Partner_Home, "Partner", Nothing, "Partner erfassen", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweis.EintragAnlegen(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Kinder_Home, "Kinder", Nothing, "Kinder erfassen", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweis.EintragAnlegen(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Eltern_Home, "Eltern", Nothing, "Eltern erfassen", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweis.EintragAnlegen(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Geschwister_Home, "Nestgeschwister", Nothing, "Nestgeschwister erfassen", AddressOf Menu_Clicked)

            _MenuHelferAddNestverweis.TrennerSetzen(0)

            _MenuHelferAddNestverweis.EintragAnlegen(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Partner_NotHome, "Partner (Ausland)", Nothing, "Partner erfassen (Auslandsring)", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweis.EintragAnlegen(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Kinder_NotHome, "Kinder (Ausland)", Nothing, "Kinder erfassen (Auslandsring)", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweis.EintragAnlegen(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Eltern_NotHome, "Eltern (Ausland)", Nothing, "Eltern erfassen (Auslandsring)", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweis.EintragAnlegen(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Geschwister_NotHome, "Nestgeschwister (Ausland)", Nothing, "Nestgeschwister erfassen (Auslandsring)", AddressOf Menu_Clicked)

            '######################################################
            ' Kontextmenü für Nestverweis (auswählen) anlegen
            _ContextMenu_SelectNestverweis = _MenuHelferSelectNestverweis.MenueAnlegen(Me)

            _MenuHelferSelectNestverweis.EintragAnlegen(_ContextMenu_SelectNestverweis, cMenu_SelectNestverweis_Partner, "Partner", Nothing, "Partner zuordnen", AddressOf Menu_Clicked)
            _MenuHelferSelectNestverweis.EintragAnlegen(_ContextMenu_SelectNestverweis, cMenu_SelectNestverweis_Kinder, "Kinder", Nothing, "Kinder zuordnen", AddressOf Menu_Clicked)
            _MenuHelferSelectNestverweis.EintragAnlegen(_ContextMenu_SelectNestverweis, cMenu_SelectNestverweis_Eltern, "Eltern", Nothing, "Eltern zuordnen", AddressOf Menu_Clicked)
            _MenuHelferSelectNestverweis.EintragAnlegen(_ContextMenu_SelectNestverweis, cMenu_SelectNestverweis_Geschwister, "Nestgeschwister", Nothing, "Nestgeschwister zuordnen", AddressOf Menu_Clicked)

            '######################################################
            ' Kontextmenü für Nestverweis-Info anlegen
            _ContextMenu_AddNestverweisInfo = _MenuHelferAddNestverweisInfo.MenueAnlegen(Me)

            _MenuHelferAddNestverweisInfo.EintragAnlegen(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Partner_Home, "Partner", Nothing, "Partner erfassen", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweisInfo.EintragAnlegen(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Kinder_Home, "Kinder", Nothing, "Kinder erfassen", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweisInfo.EintragAnlegen(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Eltern_Home, "Eltern", Nothing, "Eltern erfassen", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweisInfo.EintragAnlegen(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Geschwister_Home, "Nestgeschwister", Nothing, "Nestgeschwister erfassen", AddressOf Menu_Clicked)

            _MenuHelferAddNestverweisInfo.TrennerSetzen(0)

            _MenuHelferAddNestverweisInfo.EintragAnlegen(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Partner_NotHome, "Partner (Ausland)", Nothing, "Partner erfassen (Auslandsring)", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweisInfo.EintragAnlegen(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Kinder_NotHome, "Kinder (Ausland)", Nothing, "Kinder erfassen (Auslandsring)", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweisInfo.EintragAnlegen(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Eltern_NotHome, "Eltern (Ausland)", Nothing, "Eltern erfassen (Auslandsring)", AddressOf Menu_Clicked)
            _MenuHelferAddNestverweisInfo.EintragAnlegen(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Geschwister_NotHome, "Nestgeschwister (Ausland)", Nothing, "Nestgeschwister erfassen (Auslandsring)", AddressOf Menu_Clicked)

            '######################################################
            ' Kontextmenü für Nestverweise anlegen
            _ContextMenu_Nestverweis = _MenuHelferNestverweis.MenueAnlegen(Verweise)

            ' These three entries act on the marked rows of the reference list.
            _MenuHelferNestverweis.EintragAnlegen(_ContextMenu_Nestverweis, cMenu_Nestverweise_SetFundtyp, "Fundtyp festlegen...", Nothing, "Fundtyp für die markierten Nestverweise festlegen", AddressOf Menu_Clicked)
            _MenuHelferNestverweis.EintragAnlegen(_ContextMenu_Nestverweis, cMenu_Nestverweise_SetGeschlecht, "Geschlecht festlegen...", Nothing, "Geschlecht für die markierten Nestverweise festlegen", AddressOf Menu_Clicked)
            _MenuHelferNestverweis.EintragAnlegen(_ContextMenu_Nestverweis, cMenu_Nestverweise_SetAlter, "Alter festlegen...", Nothing, "Alter für die markierten Nestverweise festlegen", AddressOf Menu_Clicked)

            ' The reference-list menu becomes Verweise's list menu, so right-clicking the list
            ' opens it.
            Verweise.Listenmenue = _ContextMenu_Nestverweis

            '######################################################
            ' Kontextmenü für Weiter-Menü anlegen
            _ContextMenu_Weiter = _MenuHelferWeiter.MenueAnlegen(FormFooter)

            ' The Weiter entries save the current record and start the next one;
            ' RefreshWeiterMenue later controls the Ausland entry's visibility.
            _MenuHelferWeiter.EintragAnlegen(_ContextMenu_Weiter, cMenu_Weiter_Heimat, "Heimatzentrale", Nothing, "Datensatz speichern und gleich den nächsten der Heimatzentrale erfassen", AddressOf Menu_Clicked)
            _MenuHelferWeiter.EintragAnlegen(_ContextMenu_Weiter, cMenu_Weiter_Ausland, "Ausland", Nothing, "Datensatz speichern und gleich den nächsten einer Auslandszentrale erfassen", AddressOf Menu_Clicked)
            _MenuHelferWeiter.EintragAnlegen(_ContextMenu_Weiter, cMenu_Weiter_Wiederfund, "Wiederfund", Nothing, "Datensatz speichern und gleich einen Wiederfund derselben Ringnummer erfassen", AddressOf Menu_Clicked)

        End Sub

        ''' <summary>
        ''' Shared handler for all context-menu entries. It reads the clicked entry's identifier,
        ''' ignores it when not numeric, and casts it to the action enum; values without a matching
        ''' case do nothing.
        ''' </summary>
        Private Sub Menu_Clicked(sender As Object, e As EventArgs)

            Dim lKennung = clsContextMenu.KennungVon(sender)
            If (IsNumber(lKennung) = False) Then Exit Sub

            Select Case CType(lKennung, enumContextMenuAktionen)
                Case enumContextMenuAktionen.mnuAllg_CopyGUID

                    ' The clipboard is cleared first, so it ends up empty when there is no GUID;
                    ' the non-empty check is needed because Clipboard.SetText throws on an empty
                    ' or null string.
                    Clipboard.Clear()
                    If Not Beobachtung Is Nothing AndAlso CStr(NZ(Beobachtung.GUID_Daten, "")) <> "" Then
                        Clipboard.SetText(NZ(Beobachtung.GUID_Daten, ""))
                    End If

                Case enumContextMenuAktionen.mnuAllg_CopyAktenzeichen

                    ' Same pattern as the GUID copy: the clipboard is cleared and filled only with
                    ' a non-empty file number.
                    Clipboard.Clear()
                    If Not Beobachtung Is Nothing AndAlso CStr(NZ(Beobachtung.Aktenzeichen, "")) <> "" Then
                        Clipboard.SetText(NZ(Beobachtung.Aktenzeichen, ""))
                    End If


                Case enumContextMenuAktionen.mnuAllg_CreateBeobachter
                    CreateBeobachter()
                Case enumContextMenuAktionen.mnuAllg_ResetComboBoxen
                    RefreshComboBoxen()

                ' True creates a reference place, False a find place.
                Case enumContextMenuAktionen.mnuOrt_AddReferenzort
                    CreateOrt(True)
                Case enumContextMenuAktionen.mnuOrt_AddFundort
                    CreateOrt(False)
                Case enumContextMenuAktionen.mnuOrt_EditOrt
                    EditOrt()

                ' The non-WH cases pass True as third argument and the WH cases False; the first
                ' two arguments pass the pair of reference types and the fourth a flag per case.
                Case enumContextMenuAktionen.mnuNestverweis_AddPartnerHome
                    CreateVerweis(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTPARTNER, True, True)
                Case enumContextMenuAktionen.mnuNestverweis_AddPartnerNothome
                    CreateVerweis(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTKINDER, True, False)
                Case enumContextMenuAktionen.mnuNestverweis_AddKindHome
                    CreateVerweis(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTKINDER, True, False)
                Case enumContextMenuAktionen.mnuNestverweis_AddKindNothome
                    CreateVerweis(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTPARTNER, True, True)

                Case enumContextMenuAktionen.mnuNestverweis_AddPartnerHomeWH
                    CreateVerweis(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTPARTNER, False, True)
                Case enumContextMenuAktionen.mnuNestverweis_AddPartnerNothomeWH
                    CreateVerweis(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTKINDER, False, False)
                Case enumContextMenuAktionen.mnuNestverweis_AddKindHomeWH
                    CreateVerweis(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTKINDER, False, False)
                Case enumContextMenuAktionen.mnuNestverweis_AddKindNothomeWH
                    CreateVerweis(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTPARTNER, False, True)

                ' Selecting an existing link passes only the pair of reference types, with no
                ' further flags.
                Case enumContextMenuAktionen.mnuNestverweis_SelectPair
                    SelectVerweis(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTPARTNER)
                Case enumContextMenuAktionen.mnuNestverweis_SelectSibl
                    SelectVerweis(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTKINDER)
                Case enumContextMenuAktionen.mnuNestverweis_SelectChild
                    SelectVerweis(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTKINDER)
                Case enumContextMenuAktionen.mnuNestverweis_SelectParent
                    SelectVerweis(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTPARTNER)

                ' The info variants call CreateVerweisInfo with the same argument pattern as the
                ' matching CreateVerweis cases above.
                Case enumContextMenuAktionen.mnuNestverweisInfo_AddPartnerHome
                    CreateVerweisInfo(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTPARTNER, True, True)
                Case enumContextMenuAktionen.mnuNestverweisInfo_AddPartnerNothome
                    CreateVerweisInfo(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTKINDER, True, False)
                Case enumContextMenuAktionen.mnuNestverweisInfo_AddKindHome
                    CreateVerweisInfo(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTKINDER, True, False)
                Case enumContextMenuAktionen.mnuNestverweisInfo_AddKindNothome
                    CreateVerweisInfo(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTPARTNER, True, True)

                Case enumContextMenuAktionen.mnuNestverweisInfo_AddPartnerHomeWH
                    CreateVerweisInfo(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTPARTNER, False, True)
                Case enumContextMenuAktionen.mnuNestverweisInfo_AddPartnerNothomeWH
                    CreateVerweisInfo(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTKINDER, False, False)
                Case enumContextMenuAktionen.mnuNestverweisInfo_AddKindHomeWH
                    CreateVerweisInfo(clsEnums.eVerweisTyp.BRUTPARTNER, clsEnums.eVerweisTyp.BRUTKINDER, False, False)
                Case enumContextMenuAktionen.mnuNestverweisInfo_AddKindNothomeWH
                    CreateVerweisInfo(clsEnums.eVerweisTyp.BRUTKINDER, clsEnums.eVerweisTyp.BRUTPARTNER, False, True)

                ' The three bulk actions apply to the references marked in the list.
                Case enumContextMenuAktionen.mnuNestverweis_SetAlter
                    SetVerweiseAlter()
                Case enumContextMenuAktionen.mnuNestverweis_SetGeschlecht
                    SetVerweiseGeschlecht()
                Case enumContextMenuAktionen.mnuNestverweis_SetFundtyp
                    SetVerweiseFundtyp()

                Case enumContextMenuAktionen.mnuWeiterHeimat
                    WeiterHeimat()

                Case enumContextMenuAktionen.mnuWeiterAusland
                    WeiterAusland()
                ' The Wiederfund entry calls DoCarryOn with only its third flag set, unlike the
                ' other Weiter entries, which have their own routines.
                Case enumContextMenuAktionen.cMenuWeiter_Wiederfund
                    DoCarryOn(False, False, True)

            End Select
        End Sub

#End Region

    End Class


End Namespace
