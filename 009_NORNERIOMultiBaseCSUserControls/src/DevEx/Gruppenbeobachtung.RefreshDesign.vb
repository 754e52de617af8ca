' Builds the location, elevation, enabled-state and layout behaviour of the observation-group
' editor control. Set_GUID_Ort takes a selected place, may ask before overwriting location fields
' that already differ, then pushes the place data through RefreshDataOrt, or only calls
' RefreshEnabled if the user declines. RefreshEnabled derives read-only states, header buttons,
' the lock symbol and the header description from CanEditGroup, CanEditOrtData and the bound group
' object, then rebuilds the header text. RefreshDesign arranges both layout groups from the view
' options and finishes by marking required fields. The fields _GUID_Ort, _Flag_Basisort,
' _Fundpunkt and _Beschreibung carry state between these steps.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits ctlBase

#Region "Private Properties"
    ''' <summary>
    ''' Both strings feed the header text in RefreshHeaderAllgemein, which calls Trim on them, so
    ''' each needs a string value before that method runs; RefreshEnabled resets _Beschreibung to an
    ''' empty string on every call.
    ''' </summary>
    Private _Ladezeit,
         _Beschreibung As String
#End Region

#Region "Ereignisse"
#End Region

#Region "Kopfschalter"
#End Region

#Region "Steuerelemente"
#End Region

#Region "Public Funktionen"
    ''' <summary>
    ''' Assigns a place to the group; Force reapplies the place even when the GUID and the
    ''' base-place flag are unchanged. Does nothing without a bound group or without edit rights.
    ''' </summary>
    Public Sub Set_GUID_Ort(ByVal New_GUID_Ort As String, ByVal New_Flag_Basisort As Boolean, Optional ByVal Force As Boolean = False)
        Dim myOrt As clsOrt
        Dim myResult As DialogResult
        Dim bIsLocationChanged As Boolean = False
        Dim bIsChanged As Boolean = False
        Dim bIsOrtChanged As Boolean = False

        If _BeobachtungGroupBasis Is Nothing Then Exit Sub
        If Not CanEditGroup Then Exit Sub


        ' GUID_Equal compares the GUIDs, so formatting differences alone should not count as a
        ' change; either a different GUID or a different base-place flag triggers the update.
        If Not GUID_Equal(Me.GUID_Ort, New_GUID_Ort) Then bIsChanged = True
        If Not (Me.Flag_Basisort = New_Flag_Basisort) Then bIsChanged = True

        If Not bIsChanged And Not Force Then
            RefreshEnabled()
        Else
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' The GUID and flag are stored before any dialog, so they remain taken over even when
            ' the user later declines to replace the location fields.
            _GUID_Ort = FormatGUID_Std(New_GUID_Ort)
            _Flag_Basisort = New_Flag_Basisort

            ' Clearing the place only empties the synonym/number field; coordinates, name, region
            ' and the other location fields keep their current values.
            If GUID_Empty(Me.GUID_Ort) Then
                txtSynonymeNummer.Value = ""
                RefreshEnabled()

                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                myOrt = New clsOrt(_App, Me.GUID_Ort, False)
            End If

            ' _Fundpunkt is created on demand because the comparisons below read its X and Y.
            If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
            If New_Flag_Basisort Then
                ' Asks only when the observation already holds location data: a non-zero
                ' coordinate, a non-blank name, biotope or region, or a tolerance above 0. A fresh
                ' record at (0,0) with blank texts and tolerance 0 takes the place silently.
                If (Not ((_Fundpunkt.X = 0) AndAlso (_Fundpunkt.Y = 0) AndAlso (txtOrtsbezeichnung.Value.Trim = "") AndAlso (CType(txtBiotop.Value, String).Trim = "") AndAlso (CType(txtRegion.Value, String).Trim = ""))) OrElse (CType(txtToleranz.Value, Integer) > 0) Then
                    ' The dialog appears when coordinates, tolerance, or the trimmed,
                    ' case-insensitive name or region differ from the place, or when the biotope
                    ' differs; e.g. name "Wiese" versus place name "wiese " counts as equal.
                    If Not ((_Fundpunkt.X = myOrt.xWGS84) AndAlso (_Fundpunkt.Y = myOrt.yWGS84) AndAlso (txtOrtsbezeichnung.Value.Trim.ToLower = myOrt.Ortsbezeichnung.Trim.ToLower) AndAlso (CType(txtToleranz.Value, Integer) = myOrt.ID_Toleranz) AndAlso (CType(txtRegion.Value, String).Trim.ToLower = myOrt.Region.Trim.ToLower)) OrElse (CType(txtBiotop.Value, String).Trim.ToLower <> myOrt.Biotop.Trim.ToLower) Then
                        myResult = clsTaskDialog.ZeigeMeldung(Nothing, "Ortsinformationen ersetzen?", "Diese Beobachtung besitzt bereits Ortsinformationen, die von denen des ausgewählten Ortes abweichen." & vbCrLf & vbCrLf & "Möchten Sie die Ortsinformationen des ausgewählten Ortes übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        ' Answering No sets bIsOrtChanged, which here means "keep the existing
                        ' location fields"; Yes leaves it False and the place data is applied
                        ' below.
                        If (myResult = DialogResult.No) Then bIsOrtChanged = True
                    End If
                End If
            End If

            If Not bIsOrtChanged Then
                ' The find point is reset only when a coordinate actually differs; 4326 is the
                ' EPSG code for WGS84, matching the xWGS84/yWGS84 values passed in.
                If (Not (_Fundpunkt.X = myOrt.xWGS84)) Or (Not (_Fundpunkt.Y = myOrt.yWGS84)) Then
                    _Fundpunkt.SetNewFundpunkt(myOrt.xWGS84, myOrt.yWGS84, 4326)
                    bIsLocationChanged = True
                End If
                ' Every location field, including grid, LAEA cell codes, height, biotope and
                ' synonyms, is taken from the place object in one call.
                RefreshDataOrt(myOrt.Ortsbezeichnung, myOrt.xWGS84, myOrt.yWGS84, myOrt.ID_Toleranz, myOrt.Fundpunkt.TK25Raster, myOrt.Fundpunkt.TK25Quadrant_Text, myOrt.Raster, myOrt.LAEACellCode, myOrt.LAEARaster, myOrt.LAEA1CellCode, myOrt.Region, myOrt.Hoehe, myOrt.Biotop, myOrt.Synonyme, myOrt.Nummer)
            Else
                ' After a declined replacement only the enabled states and header symbol are
                ' refreshed; the visible location fields stay as they were.
                RefreshEnabled()
            End If


            ' The map opens only for a base place, only when the option asks for it and only if
            ' the place data was accepted.
            If _Flag_Basisort AndAlso Optionen.LocalizationSettings.IsOpenMapAfterSetBasisOrt AndAlso Not bIsOrtChanged Then
                ' The wait cursor is reset before raising ShowInMap so the handler does not run
                ' under it.
                Cursor.Current = Cursors.Default
                RaiseEvent ShowInMap(0, 0, myOrt.GUID_Ort, CanEditGroup)
            End If

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End If
    End Sub
#End Region

#Region "Höhe errmitteln"
    ''' <summary>
    ''' Asks the API for the elevation at the current find point and writes it into txtHoehe. A
    ''' point at exactly (0,0) counts as "no point" and is skipped, as are read-only states.
    ''' </summary>
    Private Sub CalcHoehe()
        Dim iElevation As Integer

        If _BeobachtungGroupBasis Is Nothing Then Exit Sub
        If (_Fundpunkt.X = 0) And (_Fundpunkt.Y = 0) Then Exit Sub
        If Not CanEditGroup Then Exit Sub
        If Not CanEditOrtData Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' Höhe errechnen
        iElevation = _App.NetObjects.MultiBaseCSAPI.GetElevation(_Fundpunkt.X, _Fundpunkt.Y)
        ' Results of -1000 or below are treated as failure; e.g. 312 is written to txtHoehe, while
        ' -9999 produces the warning dialog instead.
        If iElevation > -1000 Then
            txtHoehe.Value = iElevation
        Else
            ' The cursor is reset before the modal warning so the dialog is not shown with a wait
            ' cursor.
            Cursor.Current = Cursors.Default
            clsTaskDialog.ZeigeMeldung(Nothing, "Höhe nicht ermittelt", "Die Höhe konnte für den angegebenen Punkt nicht ermittelt werden oder es liegen für diesen Bereich keine Höhenangaben vor.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Sichtbarkeit und Texte der Steuerelemente aktualisieren"

#Region "Control dynamic Enabled"
    ''' <summary>
    ''' Recomputes everything that depends on edit rights and on the bound group: the location
    ''' caption icon, read-only flags, header buttons, the lock symbol and tooltip, and navigation
    ''' buttons, then rebuilds the general header text.
    ''' </summary>
    Private Sub RefreshEnabled()
        Dim bIsLocked As Boolean = False

        ' Kopfsymbol für die Ortsinformationen festlegen
        If Not GUID_Empty(Me.GUID_Ort) Then
            ' A non-base place and a base place get different caption icons; without a place a
            ' blank image is used.
            If Not Me.Flag_Basisort Then
                grpOrt.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Icon_erg_punkte)
            Else
                grpOrt.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Icon_erg_punkte_BasisOrt)
            End If
        Else
            ' The blank caption image is a 1-pixel-wide bitmap with the height and resolution of
            ' the regular icon, created once and cached, presumably to keep the caption height the
            ' same with and without an icon. If _App or the icon is missing, the caption gets
            ' Nothing.
            If _LeeresKopfsymbol Is Nothing Then
                If _App IsNot Nothing Then
                    Dim myHeight As Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Icon_erg_punkte)
                    If myHeight IsNot Nothing Then
                        _LeeresKopfsymbol = New Bitmap(1, myHeight.Height)
                        DirectCast(_LeeresKopfsymbol, Bitmap).SetResolution(myHeight.HorizontalResolution, myHeight.VerticalResolution)
                    End If
                End If
            End If
            grpOrt.CaptionImageOptions.Image = _LeeresKopfsymbol
        End If


        ' Control-Enabled festlegen
        txtDatum.Properties.ReadOnly = Not Me.CanEditGroup
        txtMonat.IsReadOnly = Not Me.CanEditGroup
        txtBeobachter.IsReadOnly = Not Me.CanEditGroup
        txtWeitereBeobachter.IsReadOnly = Not Me.CanEditGroup
        txtGenauigkeitDatum.IsReadOnly = Not Me.CanEditGroup
        txtQuelle.IsReadOnly = Not Me.CanEditGroup
        txtHerkunft.IsReadOnly = Not Me.CanEditGroup
        txtHerausgabe.IsReadOnly = Not Me.CanEditGroup
        txtVerwendung.IsReadOnly = Not Me.CanEditGroup
        If Not _BeobachtungGroupBasis Is Nothing Then
            ' The synchronisation field additionally requires CanEditFlagService on the bound
            ' group; without a group only CanEditGroup decides.
            txtSyncronisation.IsReadOnly = ((Not Me.CanEditGroup) Or (Not _BeobachtungGroupBasis.CanEditFlagService))
        Else
            txtSyncronisation.IsReadOnly = Not Me.CanEditGroup
        End If
        txtOrtsbezeichnung.IsButtonEnabled = Me.CanEditGroup
        ' Without a place the name is editable whenever location data and the group may be edited;
        ' with a place it is editable only when that place is a base place, so a non-base place
        ' locks the name.
        If GUID_Empty(Me.GUID_Ort) Then
            txtOrtsbezeichnung.IsReadOnly = Not Me.CanEditOrtData Or (Not Me.CanEditGroup)
        Else
            txtOrtsbezeichnung.IsReadOnly = (Not Me.CanEditOrtData) Or (Not Me.CanEditGroup) Or Not Me.Flag_Basisort
        End If
        txtToleranz.IsReadOnly = (Not Me.CanEditOrtData) Or (Not Me.CanEditGroup)
        txtRegion.IsReadOnly = (Not Me.CanEditOrtData) Or (Not Me.CanEditGroup)
        txtHoehe.IsReadOnly = Not Me.CanEditOrtData Or Not Me.CanEditGroup
        txtHoehe.IsButtonEnabled = Me.CanEditOrtData And Me.CanEditGroup
        txtBiotop.IsReadOnly = Not Me.CanEditOrtData Or Not Me.CanEditGroup

        ' Kopfschaltfläche festlegen
        Kopfschaltflaechen.Freigeben(grpOrt, cKnopf_OrtRasterAssistent, Me.CanEditOrtData And Me.CanEditGroup)
        Kopfschaltflaechen.Freigeben(grpOrt, cKnopf_OrtCoordsCode, Me.CanEditOrtData And Me.CanEditGroup)
        Kopfschaltflaechen.Freigeben(grpOrt, cKnopf_OrtSearch, Me.CanEditGroup)
        Kopfschaltflaechen.Freigeben(grpOrt, cKnopf_OrtShowMap, _BeobachtungGroupBasis IsNot Nothing)

        ' Kopfsymbol festlegen
        _Beschreibung = ""

        ' The lock button is hidden first and shown below only for a saved record that is locked,
        ' or when the user may lock items in service mode.
        Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_Lock, False)


        ' An empty GUID_Daten_BeobachtungGroupBasis marks an unsaved record; it is described as
        ' new only when its category ID is above 0.
        If GUID_Daten_BeobachtungGroupBasis.Trim = "" Then
            If Not (_BeobachtungGroupBasis Is Nothing) Then
                If _BeobachtungGroupBasis.ID_Kategorie > 0 Then
                    _Beschreibung = "Neue Beobachtung"
                End If
            End If
        Else
            ' Änderungsschutz als Kopfsymbol anzeigen und Tooltip setzen
            If Me.IsLocked Then
                Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_Lock, True)
                bIsLocked = True
                ' Unlocking by click is offered only when locking is allowed and the user has
                ' service-mode rights; otherwise the tooltip just reports the lock.
                If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.ServiceModus) Then
                    Kopfschaltflaechen.HinweisSetzen(grpAllgemein, cKnopf_Lock, "Änderungsschutz aktiv, hier klicken, um den Änderungsschutz auszuschalten")
                Else
                    Kopfschaltflaechen.HinweisSetzen(grpAllgemein, cKnopf_Lock, "Änderungsschutz aktiv")
                End If
            Else
                If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.ServiceModus) Then
                    Kopfschaltflaechen.HinweisSetzen(grpAllgemein, cKnopf_Lock, "Änderungsschutz nicht aktiv, hier klicken, um den Änderungsschutz einzuschalten")
                    Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_Lock, True)
                End If
            End If
        End If

        ' _IsZustandSetzen is raised only for the duration of the programmatic state change;
        ' Finally resets it even if ZustandSetzen throws.
        _IsZustandSetzen = True

        Try
            ' Kopfschalter "Lock/Unlock" setzen 
            Kopfschaltflaechen.ZustandSetzen(grpAllgemein, cKnopf_Lock, bIsLocked)
        Finally
            _IsZustandSetzen = False
        End Try

        ' Steuerelemente nach außen verbergen
        '... GotoEinzeldatensatz und GotoAddIn anpassen
        If _BeobachtungGroupBasis IsNot Nothing Then
            ' The single-record button appears only when the bound group has a non-blank
            ' GUID_Daten.
            Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_GotoEinzeldatensatz, Not (_BeobachtungGroupBasis.GUID_Daten.Trim = ""))
            If _BeobachtungGroupBasis.ID_AddIn > 0 Then
                Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_GotoAddIn, True)
                ' ID_AddIn is cast to eAddInType and its enum description is inserted into the
                ' tooltip, e.g. "Zur Erweiterung <description> wechseln".
                Kopfschaltflaechen.HinweisSetzen(grpAllgemein, cKnopf_GotoAddIn, "Zur Erweiterung " & clsEnums.GetEnumDescription(DirectCast(_BeobachtungGroupBasis.ID_AddIn, clsEnums.eAddInType)) & " wechseln")
            Else
                Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_GotoAddIn, False)
            End If
        Else
            Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_GotoEinzeldatensatz, False)
            Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_GotoAddIn, False)
        End If

        ' Runs last because it reads _Beschreibung, which is set earlier in this method.
        RefreshHeaderAllgemein()
    End Sub
#End Region

#Region "Header mit Beschreibung, Ladezeit und Bemerkung zum generellen Datensatz aktualisieren"
    ''' <summary>
    ''' Builds the header from a fixed title, an optional load time and an optional description.
    ''' With load time "0,4" and description "Neue Beobachtung" it yields "Allgemeine Angaben
    ''' (Ladezeit: 0,4 Sekunden)" followed by ten spaces and the Wortgetreu result.
    ''' </summary>
    Private Sub RefreshHeaderAllgemein()
        Dim myText As String = "Allgemeine Angaben"

        If Not _Ladezeit.Trim = "" Then myText &= " (Ladezeit: " & _Ladezeit & " Sekunden)"
        If Not _Beschreibung.Trim = "" Then
            myText &= "          " & Beschriftung.Wortgetreu(_Beschreibung)
        End If
        grpAllgemein.Text = myText
    End Sub
#End Region

#Region "Sichtbarkeit und Texte der Steuerelemente aktualisieren"
    ''' <summary>
    ''' Rebuilds both row layouts inside BeginUpdate/EndUpdate; the Finally block ends the update
    ''' even when a step throws, so the layout is not left suspended. Each item's Visibility is set
    ''' before its row is added.
    ''' </summary>
    Public Sub RefreshDesign()
        If _App Is Nothing Then Exit Sub

        LayoutMain.BeginUpdate()
        Try
            ZeilenlayoutAllgemein.Beginne()
            ZeilenlayoutAllgemein.Zeile(itemDatum, itemMonat)
            itemGenauigkeitDatum.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit)
            ZeilenlayoutAllgemein.Zeile(itemGenauigkeitDatum, Nothing)
            ZeilenlayoutAllgemein.Zeile(itemBeobachter, Nothing)
            itemWeitereBeobachter.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsWeitereBeobachter)
            ZeilenlayoutAllgemein.Zeile(itemWeitereBeobachter, Nothing)
            ' A field marked as required is shown even if the view options hide it; the same rule
            ' applies to Herkunft, Herausgabe and Verwendung.
            Dim bShow As Boolean = Optionen.ViewControlSettingsGroup.IsQuelle
            If Optionen.RequiredFields.Quelle Then bShow = True
            itemQuelle.Visibility = Sichtbarkeit(bShow)
            ZeilenlayoutAllgemein.Zeile(itemQuelle, Nothing)
            bShow = Optionen.ViewControlSettingsGroup.IsHerkunft
            If Optionen.RequiredFields.Herkunft Then bShow = True
            itemHerkunft.Visibility = Sichtbarkeit(bShow)
            itemSyncronisation.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsFlagService)
            ZeilenlayoutAllgemein.Zeile(itemHerkunft, itemSyncronisation)
            bShow = Optionen.ViewControlSettingsGroup.IsHerausgabe
            If Optionen.RequiredFields.Herausgabe Then bShow = True
            Dim bShowVerwendung As Boolean = Optionen.ViewControlSettingsGroup.IsVerwendung
            If Optionen.RequiredFields.Verwendung Then bShowVerwendung = True
            itemHerausgabe.Visibility = Sichtbarkeit(bShow)
            itemVerwendung.Visibility = Sichtbarkeit(bShowVerwendung)
            ZeilenlayoutAllgemein.Zeile(itemHerausgabe, itemVerwendung)
            ZeilenlayoutAllgemein.Abschluss()

            ' Ort
            ZeilenlayoutOrt.Beginne()
            ZeilenlayoutOrt.Zeile(itemOrtsbezeichnung, Nothing)
            itemSynonymeNummer.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsSynonymeNummer)
            ZeilenlayoutOrt.Zeile(itemSynonymeNummer, Nothing)
            ZeilenlayoutOrt.Zeile(itemMTB, itemX)
            ZeilenlayoutOrt.Zeile(itemLAEA, itemY)
            ZeilenlayoutOrt.Zeile(itemToleranz, Nothing)
            bShow = Optionen.ViewControlSettingsGroup.IsShapeInformationen
            ' Shape information is shown only when the option is on and shape info can actually be
            ' retrieved.
            If bShow Then bShow = _App.ShapeInfo.CanGetShapeInfo
            itemRegion.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsRegion)
            itemShapeInfo.Visibility = Sichtbarkeit(bShow)
            itemShapeInfo.Text = _App.ShapeInfo.ShapeInfoFieldCaption
            ' The caption becomes the accessible name only when it is not blank, so an empty
            ' caption keeps the previous name.
            If Not _App.ShapeInfo.ShapeInfoFieldCaption.Trim = "" Then
                txtShapeInfo.AccessibleName = _App.ShapeInfo.ShapeInfoFieldCaption
            End If
            ZeilenlayoutOrt.Zeile(itemRegion, itemShapeInfo)
            itemHoehe.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsHoehe)
            ZeilenlayoutOrt.Zeile(itemHoehe, Nothing)
            itemBiotop.Visibility = Sichtbarkeit(Optionen.ViewControlSettingsGroup.IsBiotop)
            ZeilenlayoutOrt.Zeile(itemBiotop, Nothing)
            ZeilenlayoutOrt.Abschluss()

            ' Unabhängige Objekte
            RefreshPflichtfelder()

        Finally
            LayoutMain.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Maps a flag to Always or Never; no other LayoutVisibility value is produced.
    ''' </summary>
    Private Function Sichtbarkeit(ByVal bSichtbar As Boolean) As LayoutVisibility
        If bSichtbar Then
            Return LayoutVisibility.Always
        Else
            Return LayoutVisibility.Never
        End If
    End Function

    ''' <summary>
    ''' Marks each field only when marking is enabled globally and the field is required. txtMonat
    ''' follows the Jahr requirement, and txtX and txtY share the Koordinaten requirement.
    ''' </summary>
    Private Sub RefreshPflichtfelder()
        If _App Is Nothing Then Exit Sub

        Dim bMarkRequiredControls As Boolean = Optionen.ViewSettings.IsMarkRequiredControls
        Dim myPflichtfelder As clsRequiredFields = Optionen.RequiredFields


        Pflichtfelder.Kennzeichnen(txtDatum, bMarkRequiredControls AndAlso myPflichtfelder.Datum)
        Pflichtfelder.Kennzeichnen(txtMonat, bMarkRequiredControls AndAlso myPflichtfelder.Jahr)
        Pflichtfelder.Kennzeichnen(txtBeobachter, bMarkRequiredControls AndAlso myPflichtfelder.Beobachter)
        Pflichtfelder.Kennzeichnen(txtQuelle, bMarkRequiredControls AndAlso myPflichtfelder.Quelle)
        Pflichtfelder.Kennzeichnen(txtHerkunft, bMarkRequiredControls AndAlso myPflichtfelder.Herkunft)
        Pflichtfelder.Kennzeichnen(txtHerausgabe, bMarkRequiredControls AndAlso myPflichtfelder.Herausgabe)
        Pflichtfelder.Kennzeichnen(txtVerwendung, bMarkRequiredControls AndAlso myPflichtfelder.Verwendung)
        Pflichtfelder.Kennzeichnen(txtOrtsbezeichnung, bMarkRequiredControls AndAlso myPflichtfelder.Ortsbezeichnung)
        Pflichtfelder.Kennzeichnen(txtX, bMarkRequiredControls AndAlso myPflichtfelder.Koordinaten)
        Pflichtfelder.Kennzeichnen(txtY, bMarkRequiredControls AndAlso myPflichtfelder.Koordinaten)
        Pflichtfelder.Kennzeichnen(txtToleranz, bMarkRequiredControls AndAlso myPflichtfelder.Toleranz)

        myPflichtfelder = Nothing
    End Sub
#End Region

#Region "Anzeigeoptionen für das Grid anpassen"
    ''' <summary>
    ''' Applies the grid colour and grid-line settings and forces both scrollbars to be permanently
    ''' visible. List item size and font come from the view settings.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Optionen.AppSettings.IsShowGridLines
            .BildlaufWaagerecht = GridEx.eBildlauf.Immer
            .BildlaufSenkrecht = GridEx.eBildlauf.Immer

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub
#End Region

#End Region

#Region "Set_GUID_Ort"

    ''' <summary>
    ''' True focuses the date field; False focuses the control itself.
    ''' </summary>
    Public Sub SetFocus(ByVal SetFocusToDatum As Boolean)
        If SetFocusToDatum Then txtDatum.Focus() Else MyBase.Focus()
    End Sub
#End Region


    ''' <summary>
    ''' StoreData is called first, so whatever it transfers into BeobachtungGroupBasis is in place
    ''' before the object is written to the registry; without a bound group nothing is written.
    ''' </summary>
    Public Sub WritePreserveDataToRegistry()
        If BeobachtungGroupBasis Is Nothing Then Exit Sub

        StoreData(False, "")
        Application.NetObjects.Functions.WritePreserveDataToRegistry(BeobachtungGroupBasis)
    End Sub

End Class
End Namespace
