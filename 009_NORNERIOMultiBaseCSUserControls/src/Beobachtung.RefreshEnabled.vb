' Recomputes this observation control's whole display state from the current record, the user's
' rights and the database type, and writes the results into its controls. It covers the header
' colour and text, the place icon, the read-only flags of every field, button states, the lock
' indicator and the navigation and literature buttons. The code reads shared fields such as _App,
' _Beobachtung, pl, GUID_Ort, GUID_Daten and DetailModus. Apart from the controls, it writes only
' the two literature-mapping cache fields. Several states are first reset and then set again only
' when their condition holds, so no value from a previously shown record survives a refresh.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Tools
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums


''' <summary>
''' Describes a Beobachtung.
''' </summary>
Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl


#Region "RefreshEnabled"

    ''' <summary>
    ''' Refresh all enabled properties for all Buttons and Edit Controls.
    ''' </summary>
    Private Sub RefreshEnabled()

        ' Stays 0 unless a species number can be read below, and 0 fails the ID_Art > 0 test, so
        ' the species literature button ends up disabled.
        Dim ID_Art As Integer = 0

        ' Nearly every step below uses _App (DBMS, images, rights, DCount), so without it the
        ' control is left entirely unchanged.
        If _App Is Nothing Then Exit Sub

        ' The geographic-items info button is hidden for Access and PostgreSQL and shown for any
        ' other DBMS.
        Select Case _App.Database.DBMS
            Case eDBMS.eAccess, eDBMS.ePostGreSQL
                cmdInfoGeographicItems.Visible = False
            Case Else
                cmdInfoGeographicItems.Visible = True
        End Select

        ' Gold is set on the normal, disabled and common states so the bookmark highlight shows
        ' whether or not the header is enabled; Nothing assigns Color.Empty, which clears the
        ' override.
        If BookmarkHasBookmark = True Then
            HeaderAllgemein.StateNormal.HeaderPrimary.Back.Color1 = Color.Gold
            HeaderAllgemein.StateNormal.HeaderPrimary.Back.Color2 = Color.Gold
            HeaderAllgemein.StateDisabled.HeaderPrimary.Back.Color1 = Color.Gold
            HeaderAllgemein.StateDisabled.HeaderPrimary.Back.Color2 = Color.Gold
            HeaderAllgemein.StateCommon.HeaderPrimary.Back.Color1 = Color.Gold
            HeaderAllgemein.StateCommon.HeaderPrimary.Back.Color2 = Color.Gold
        Else
            HeaderAllgemein.StateNormal.HeaderPrimary.Back.Color1 = Nothing
            HeaderAllgemein.StateNormal.HeaderPrimary.Back.Color2 = Nothing
            HeaderAllgemein.StateDisabled.HeaderPrimary.Back.Color1 = Nothing
            HeaderAllgemein.StateDisabled.HeaderPrimary.Back.Color2 = Nothing
            HeaderAllgemein.StateCommon.HeaderPrimary.Back.Color1 = Nothing
            HeaderAllgemein.StateCommon.HeaderPrimary.Back.Color2 = Nothing
        End If

        '*** Change ico in Ortangabe Headergroup
        If Not GUID_Empty(GUID_Ort) Then
            ' With a place assigned, the icon tells a base place from a used place; with no place,
            ' the image is removed.
            If Flag_Basisort = False Then
                HeaderOrt.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.VerwendeterOrt)
            Else
                HeaderOrt.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.OrtBasis)
            End If
        Else
            HeaderOrt.ValuesPrimary.Image = Nothing
        End If

        '*** Assign ReadOnly
        Dim IsEditBeobachtung As Boolean = CanEditBeobachtung
        ' Both rights are read once; place-related fields below need both, and all other fields
        ' need only the observation right.
        Dim IsEditOrt As Boolean = CanEditOrtData

        txtDatum.IsReadOnly = Not IsEditBeobachtung
        txtDatum.IsButtonEnabled = IsEditBeobachtung
        txtMonat.IsReadOnly = Not IsEditBeobachtung
        txtBeobachter.IsReadOnly = Not IsEditBeobachtung
        txtBestimmer.IsReadOnly = Not IsEditBeobachtung
        txtDatumsgenauigkeit.IsReadOnly = Not IsEditBeobachtung
        txtWeitereBeobachter.IsReadOnly = Not IsEditBeobachtung
        txtSammlung.IsReadOnly = Not IsEditBeobachtung

        txtQuelle.IsReadOnly = Not IsEditBeobachtung
        txtHerkunft.IsReadOnly = Not IsEditBeobachtung
        ' When pl exists, its CanEditFlagService right must also hold; because Or is used, any
        ' missing right makes the field read-only, e.g. IsEditBeobachtung True and
        ' CanEditFlagService False gives False Or True = True.
        If Not pl Is Nothing Then
            txtSyncronisation.IsReadOnly = Not IsEditBeobachtung Or Not pl.CanEditFlagService
        Else
            txtSyncronisation.IsReadOnly = Not IsEditBeobachtung
        End If
        txtVerwendung.IsReadOnly = Not IsEditBeobachtung
        txtHerausgabe.IsReadOnly = Not IsEditBeobachtung

        ' The place-name button follows only the observation right, while editing the text also
        ' depends on the place right.
        txtOrtsbezeichnung.IsButtonEnabled = IsEditBeobachtung
        ' Without a place, Flag_Basisort is ignored; with a place, the name is editable only for a
        ' base place, e.g. both rights True but Flag_Basisort False gives read-only.
        If GUID_Empty(GUID_Ort) Then
            txtOrtsbezeichnung.IsReadOnly = Not IsEditOrt Or Not IsEditBeobachtung
        Else
            txtOrtsbezeichnung.IsReadOnly = Not IsEditOrt Or Not IsEditBeobachtung Or Not Flag_Basisort
        End If
        txtToleranz.IsReadOnly = Not IsEditOrt Or Not IsEditBeobachtung
        txtRegion.IsReadOnly = Not IsEditOrt Or Not IsEditBeobachtung

        txtHoehe.IsReadOnly = Not IsEditOrt Or Not IsEditBeobachtung
        txtHoehe.IsButtonEnabled = IsEditOrt And IsEditBeobachtung
        txtBiotop.IsReadOnly = Not IsEditOrt Or Not IsEditBeobachtung

        ' The species fields and all the detail fields that follow depend only on the observation
        ' right.
        txtArt.IsReadOnly = Not IsEditBeobachtung
        txtArtExtended.IsReadOnly = Not IsEditBeobachtung
        txtNachweistyp.IsReadOnly = Not IsEditBeobachtung

        txtAlter.IsReadOnly = Not IsEditBeobachtung
        txtVerhalten.IsReadOnly = Not IsEditBeobachtung
        txtQualitaet.IsReadOnly = Not IsEditBeobachtung
        txtReproduktion.IsReadOnly = Not IsEditBeobachtung
        txtSubstrat.IsReadOnly = Not IsEditBeobachtung
        txtSubstratzustand.IsReadOnly = Not IsEditBeobachtung
        txtDeckungsgrad.IsReadOnly = Not IsEditBeobachtung
        txtTraegerbaum.IsReadOnly = Not IsEditBeobachtung
        txtQuartier.IsReadOnly = Not IsEditBeobachtung
        chkAllochthonie.Enabled = IsEditBeobachtung
        Me.Anzahl.IsReadOnly = Not IsEditBeobachtung
        txtGenauigkeitAnzahl.IsReadOnly = Not IsEditBeobachtung
        txtEinheit.IsReadOnly = Not IsEditBeobachtung
        txtNachweissicherheit.IsReadOnly = Not IsEditBeobachtung
        txtAnzahlMaennlich.IsReadOnly = Not IsEditBeobachtung
        txtAnzahlWeiblich.IsReadOnly = Not IsEditBeobachtung
        txtDetails.IsReadOnly = Not IsEditBeobachtung

        ' The count button depends on whether the observation is new, not on the user's rights.
        Me.Anzahl.IsButtonEnabled = Beobachtung_IsNew
        ' The remark box uses ReadOnly rather than IsReadOnly, unlike the other fields.
        txtBemerkung.ReadOnly = Not IsEditBeobachtung


        '*** Assign Disabled
        cmdOrtRasterAssistent.Enabled = CInt(IIf(IsEditOrt And IsEditBeobachtung, ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True], ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]))
        cmdOrtCoordsCode.Enabled = CInt(IIf(IsEditOrt And IsEditBeobachtung, ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True], ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]))
        cmdOrtSearch.Enabled = CInt(IIf(IsEditBeobachtung, ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True], ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]))
        ' Without pl the map button is disabled; otherwise it is enabled for a new observation or
        ' when pl.GUID_Daten is non-blank after trimming.
        If pl Is Nothing Then
            cmdOrtShowMap.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Else
            cmdOrtShowMap.Enabled = CInt(IIf((Me.Beobachtung_IsNew = True) Or (pl.GUID_Daten.Trim() <> ""), ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True], ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]))
        End If
        cmdArtSearch.Enabled = CInt(IIf(IsEditBeobachtung, ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True], ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]))

        '*** Remove description
        HeaderAllgemein.ValuesPrimary.Description = ""

        '*** reset lock button state
        Me.cmdLock.Visible = False
        Me.cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]

        '*** assign header
        If Not _Beobachtung Is Nothing Then
            ' An empty GUID_Daten is treated as new and labelled only when ID_Kategorie > 0; a
            ' saved record with ID_Daten > 0 shows its ID, plus Ringnummer for Birdbase or
            ' RingnummerText for BatBase.
            If GUID_Empty(GUID_Daten) Then
                If _Beobachtung.ID_Kategorie > 0 Then
                    HeaderAllgemein.ValuesPrimary.Description = "Neue Beobachtung"
                End If
            Else
                If _Beobachtung.ID_Daten > 0 Then
                    Select Case _Beobachtung.ID_AddIn
                        Case eAddInType.Birdbase
                            HeaderAllgemein.ValuesPrimary.Description = "ID_Daten: " & _Beobachtung.ID_Daten & ", Ringnummer: " & _Beobachtung.Ringnummer
                        Case eAddInType.BatBase
                            HeaderAllgemein.ValuesPrimary.Description = "ID_Daten: " & _Beobachtung.ID_Daten & ", Ringnummer: " & _Beobachtung.RingnummerText
                        Case Else
                            HeaderAllgemein.ValuesPrimary.Description = "ID_Daten: " & _Beobachtung.ID_Daten
                    End Select
                End If
            End If
        End If

        '*** check lock state
        If Not GUID_Empty(GUID_Daten) Then
            '*** lock indicator
            If Me.IsLocked Then
                '*** is locked
                cmdLock.Visible = True
                ' A locked record always shows the checked lock button; only the tooltip depends
                ' on whether the user may unlock.
                cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
                ' Toggling the lock needs both AllowLockItems and the eEditLockStatus right.
                If _App.UserRights.AllowLockItems And _App.[User].HasRights(eUserRights.eEditLockStatus, "", "", "") Then
                    '*** allow unlock
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv, hier klicken um den Änderungsschutz auszuschalten"
                Else
                    '*** do not allow unlock
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv"
                End If
            Else
                '*** is not locked
                cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
                ' An unlocked record shows the lock button only to users allowed to lock it; for
                ' everyone else it stays hidden from the reset above.
                If _App.UserRights.AllowLockItems And _App.[User].HasRights(eUserRights.eEditLockStatus, "", "", "") Then
                    '*** allow lock
                    cmdLock.ToolTipTitle = "Änderungsschutz nicht aktiv, hier klicken um den Änderungsschutz einzuschalten"
                    cmdLock.Visible = True
                End If
            End If
        End If

        ' The checked state mirrors IsShowWebTileMap, and the tooltip names the other map type.
        cmdMapType.Checked = CType(IIf(Me.IsShowWebTileMap, ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True], ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]), ComponentFactory.Krypton.Toolkit.ButtonEnabled)
        If Me.IsShowWebTileMap Then
            cmdMapType.ToolTipTitle = "Fundpunkt auf Übersichtskarte anzeigen"
        Else
            cmdMapType.ToolTipTitle = "Fundpunkt auf WebTileServer-Karte anzeigen"
        End If

        '*** Goto Bookmarks -------------------------------------------------------
        If Not _Beobachtung Is Nothing Then
            ' Each goto button is shown only when its GUID is non-blank after trimming; with no
            ' record loaded both are hidden.
            cmdGotoOriginal.Visible = CType(IIf(_Beobachtung.GUID_Daten_Original.Trim() <> "", True, False), Boolean)
            cmdGotoCopy.Visible = CType(IIf(_Beobachtung.GUID_Daten_Copy.Trim() <> "", True, False), Boolean)
        Else
            cmdGotoCopy.Visible = False
            cmdGotoOriginal.Visible = False
        End If


        '*** Enable Goto Group button
        If Not _Beobachtung Is Nothing Then
            ' The group button needs a non-blank GUID_Group; the add-in button needs ID_AddIn > 0,
            ' and its tooltip uses that enum value's description.
            cmdGotoGroup.Visible = (_Beobachtung.GUID_Group.Trim() <> "")
            If _Beobachtung.ID_AddIn > 0 Then
                cmdGotoAddIn.Visible = True
                cmdGotoAddIn.ToolTipTitle = "Zur Erweiterung " & GetEnumDescription(CType(_Beobachtung.ID_AddIn, eAddInType)) & " wechseln"
            Else
                cmdGotoAddIn.Visible = False
            End If
        Else
            cmdGotoGroup.Visible = False
            cmdGotoAddIn.Visible = False
        End If

        ' All three info buttons are cleared first, then at most one is checked by DetailModus;
        ' any other mode leaves none checked.
        cmdInfoArt.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        cmdInfoBeobachtung.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        cmdInfoGeographicItems.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]

        Select Case DetailModus
            Case eDetailModus.InfoArt
                cmdInfoArt.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
            Case eDetailModus.InfoBeobachtung
                cmdInfoBeobachtung.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
            Case eDetailModus.InfoGeographicItems
                cmdInfoGeographicItems.Checked = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
        End Select

        ' The species is taken from txtArt when it is numeric. A negative-record or not-mapped
        ' species is replaced by a numeric txtArtExtended, e.g. a negative-record ID with
        ' txtArtExtended "123" yields 123. The second test checks the possibly replaced value.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then
            ID_Art = CInt(txtArt.Value)
        End If
        If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) And Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArtExtended.Value) Then
            ID_Art = CInt(txtArtExtended.Value)
        End If
        If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) And Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArtExtended.Value) Then
            ID_Art = CInt(txtArtExtended.Value)
        End If

        ' Species literature is offered only for a positive ID that is not a negative record,
        ' dummy or not-mapped species.
        If ID_Art > 0 And Not _App.NetObjects.Functions.IsNegativNachweis(ID_Art) And Not _App.NetObjects.Functions.IsDummyArt(ID_Art) And Not _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then

            '*** Check Relations
            cmdArtLiteratur.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

            ' DCount runs only when the species differs from the one cached by the last refresh;
            ' repeated refreshes of the same species reuse the stored result.
            If _LiteraturMappingCache_ID_Art <> ID_Art Then
                _LiteraturMappingCache_Exists = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteraturMapping", "ID_Art=" & CStr(ID_Art), 0, Nothing, True) > 0
                _LiteraturMappingCache_ID_Art = ID_Art
            End If

            ' The icon is Buch when mapping rows exist for the species and Buch_Star when there
            ' are none.
            If _LiteraturMappingCache_Exists Then
                cmdArtLiteratur.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Buch)
            Else
                cmdArtLiteratur.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Buch_Star)
            End If

        Else
            cmdArtLiteratur.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Buch)
            cmdArtLiteratur.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        End If


        ' Observation literature defaults to the Buch icon and a disabled button; only a loaded,
        ' non-new record gets the count-based icon, and the button is enabled only with the
        ' observation right.
        cmdLiteraturBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Buch)
        txtLiteratur.IsButtonEnabled = False
        If Not _Beobachtung Is Nothing Then
            If Not Beobachtung_IsNew Then
                If IsEditBeobachtung Then txtLiteratur.IsButtonEnabled = True
                If _Beobachtung.Mapping_Literatur_Count > 0 Then
                    cmdLiteraturBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Buch)
                Else
                    cmdLiteraturBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Buch_Star)
                End If
            End If
        End If

    End Sub

#End Region

End Class
