' Menu commands of the Beobachtung control are turned into actions here: Menu_Clicked reads a
' numeric command from the clicked ToolStripMenuItem's Tag, or from an explicit tag string, and
' dispatches it to date entry, clipboard copies, location and map handling, lock status, creation
' events and field visibility. Field-visibility commands go through ChangeFieldsVisible, which
' flips one flag in Optionen.ViewControlSettings, persists the options and then rebuilds the
' layout, calling StoreData and RefreshData around that rebuild for an existing record. Many
' commands only raise events and leave the actual work to the control's host. Editing actions are
' gated on CanEditBeobachtung and, for coordinate work, also on CanEditOrtData, while
' ShowDatePicker and ShowCoordsCode open modal dialogs whose results are written back into the
' control.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports NORNERIO.Standard.Components

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

#Region "Public Functions"
    ''' <summary>
    ''' Toggles one field-visibility flag and brings the control in line with it. Each call negates
    ''' the current value rather than setting a given one, so calling twice with the same constant
    ''' restores the original state, and the options are stored both times.
    ''' </summary>
    Public Sub ChangeFieldsVisible(ByVal nField As eMenuConstants)
        ' Holds the flag's value after the toggle: True means the field has just been switched on.
        Dim bState As Boolean

        ' Each case negates one ViewControlSettings flag and copies the new value into bState.
        ' Example: if IsBestimmer was False, the first case sets it to True and bState becomes
        ' True.
        Select Case nField
            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Bestimmer
                Me.Optionen.ViewControlSettings.IsBestimmer = Not Me.Optionen.ViewControlSettings.IsBestimmer
                bState = Me.Optionen.ViewControlSettings.IsBestimmer

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_WeitereBeobachter
                Me.Optionen.ViewControlSettings.IsWeitereBeobachter = Not Me.Optionen.ViewControlSettings.IsWeitereBeobachter
                bState = Me.Optionen.ViewControlSettings.IsWeitereBeobachter

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Datumsgenauigkeit
                Me.Optionen.ViewControlSettings.IsDatumsgenauigkeit = Not Me.Optionen.ViewControlSettings.IsDatumsgenauigkeit
                bState = Me.Optionen.ViewControlSettings.IsDatumsgenauigkeit

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Sammlung
                Me.Optionen.ViewControlSettings.IsSammlung = Not Me.Optionen.ViewControlSettings.IsSammlung
                bState = Me.Optionen.ViewControlSettings.IsSammlung

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Quelle
                Me.Optionen.ViewControlSettings.IsQuelle = Not Me.Optionen.ViewControlSettings.IsQuelle
                bState = Me.Optionen.ViewControlSettings.IsQuelle

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herkunft
                Me.Optionen.ViewControlSettings.IsHerkunft = Not Me.Optionen.ViewControlSettings.IsHerkunft
                bState = Me.Optionen.ViewControlSettings.IsHerkunft

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Synchronisation
                Me.Optionen.ViewControlSettings.IsSynchronisation = Not Me.Optionen.ViewControlSettings.IsSynchronisation
                bState = Me.Optionen.ViewControlSettings.IsSynchronisation

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herausgabe
                Me.Optionen.ViewControlSettings.IsHerausgabe = Not Me.Optionen.ViewControlSettings.IsHerausgabe
                bState = Me.Optionen.ViewControlSettings.IsHerausgabe

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Verwendung
                Me.Optionen.ViewControlSettings.IsVerwendung = Not Me.Optionen.ViewControlSettings.IsVerwendung
                bState = Me.Optionen.ViewControlSettings.IsVerwendung

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Literatur
                Me.Optionen.ViewControlSettings.IsLiteratur = Not Me.Optionen.ViewControlSettings.IsLiteratur
                bState = Me.Optionen.ViewControlSettings.IsLiteratur

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Hoehe
                Me.Optionen.ViewControlSettings.IsHoehe = Not Me.Optionen.ViewControlSettings.IsHoehe
                bState = Me.Optionen.ViewControlSettings.IsHoehe

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_ShapeInfo
                Me.Optionen.ViewControlSettings.IsShapeInformationen = Not Me.Optionen.ViewControlSettings.IsShapeInformationen
                bState = Me.Optionen.ViewControlSettings.IsShapeInformationen

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_SynonymeNummer
                Me.Optionen.ViewControlSettings.IsSynonymeNummer = Not Me.Optionen.ViewControlSettings.IsSynonymeNummer
                bState = Me.Optionen.ViewControlSettings.IsSynonymeNummer

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Region
                Me.Optionen.ViewControlSettings.IsRegion = Not Me.Optionen.ViewControlSettings.IsRegion
                bState = Me.Optionen.ViewControlSettings.IsRegion

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Biotop
                Me.Optionen.ViewControlSettings.IsBiotop = Not Me.Optionen.ViewControlSettings.IsBiotop
                bState = Me.Optionen.ViewControlSettings.IsBiotop

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Allochthonie
                Me.Optionen.ViewControlSettings.IsAllochthonie = Not Me.Optionen.ViewControlSettings.IsAllochthonie
                bState = Me.Optionen.ViewControlSettings.IsAllochthonie

            ' The constant and the flag are named differently here and in the next two cases
            ' (AnzahlBNB drives IsAnzahlBluehend, AnzahlMW drives IsAnzahlMaennlichWeiblich,
            ' Details drives IsAnzahlDetails), as with ShapeInfo and IsShapeInformationen above,
            ' so search by constant when changing a field.
            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlBNB
                Me.Optionen.ViewControlSettings.IsAnzahlBluehend = Not Me.Optionen.ViewControlSettings.IsAnzahlBluehend
                bState = Me.Optionen.ViewControlSettings.IsAnzahlBluehend

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlMW
                Me.Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich = Not Me.Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich
                bState = Me.Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Details
                Me.Optionen.ViewControlSettings.IsAnzahlDetails = Not Me.Optionen.ViewControlSettings.IsAnzahlDetails
                bState = Me.Optionen.ViewControlSettings.IsAnzahlDetails

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Einheit
                Me.Optionen.ViewControlSettings.IsEinheit = Not Me.Optionen.ViewControlSettings.IsEinheit
                bState = Me.Optionen.ViewControlSettings.IsEinheit

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Nachweissicherheit
                Me.Optionen.ViewControlSettings.IsNachweissicherheit = Not Me.Optionen.ViewControlSettings.IsNachweissicherheit
                bState = Me.Optionen.ViewControlSettings.IsNachweissicherheit

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Qualitaet
                Me.Optionen.ViewControlSettings.IsQualitaet = Not Me.Optionen.ViewControlSettings.IsQualitaet
                bState = Me.Optionen.ViewControlSettings.IsQualitaet

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Alter
                Me.Optionen.ViewControlSettings.IsAlter = Not Me.Optionen.ViewControlSettings.IsAlter
                bState = Me.Optionen.ViewControlSettings.IsAlter

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substrat
                Me.Optionen.ViewControlSettings.IsSubstrat = Not Me.Optionen.ViewControlSettings.IsSubstrat
                bState = Me.Optionen.ViewControlSettings.IsSubstrat

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substratzustand
                Me.Optionen.ViewControlSettings.IsSubstratzustand = Not Me.Optionen.ViewControlSettings.IsSubstratzustand
                bState = Me.Optionen.ViewControlSettings.IsSubstratzustand

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Traegerbaum
                Me.Optionen.ViewControlSettings.IsTraegerbaum = Not Me.Optionen.ViewControlSettings.IsTraegerbaum
                bState = Me.Optionen.ViewControlSettings.IsTraegerbaum

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Deckungsgrad
                Me.Optionen.ViewControlSettings.IsDeckungsgrad = Not Me.Optionen.ViewControlSettings.IsDeckungsgrad
                bState = Me.Optionen.ViewControlSettings.IsDeckungsgrad

            ' Any constant without a case leaves the options untouched and skips storing and
            ' refreshing entirely; a new visibility entry needs a case here as well as in the list
            ' in Menu_Clicked.
            Case Else
                Return
        End Select

        ' The changed flag is persisted straight away, before the layout is rebuilt, so it is kept
        ' even if a later refresh step fails.
        Me.Optionen.Store()

        ' A new record only needs the layout rebuilt. For an existing one, showing a field (bState
        ' True) places RefreshDesign between StoreData(True, "") and RefreshData(False), so
        ' StoreData runs while the old layout is still in place and the data is refreshed into the
        ' new one; hiding a field (bState False) rebuilds the layout alone.
        If Me.Beobachtung_IsNew Then
            RefreshDesign()
        Else
            If bState Then StoreData(True, "")

            RefreshDesign()

            If bState Then RefreshData(False)
        End If

        ' Two fields need their own loaders after the general refresh: Literatur is reloaded on
        ' every toggle, whether shown or hidden and whether the record is new, while ShapeInfo
        ' loads the find-point data only when the field has just become visible.
        Select Case nField
            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Literatur
                RefreshDataLiteratur()

            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_ShapeInfo
                If Me.Optionen.ViewControlSettings.IsShapeInformationen Then
                    RefreshDataFundpunkt(0, 0)
                End If
        End Select
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Shared handler for the control's menu items. When sTag is blank after trimming, the command
    ''' number comes from the sender's Tag; otherwise sTag is used and the sender is ignored, which
    ''' lets code run a command without a menu item. Example: sTag "12" gives objTag "12", whereas
    ''' sTag "  " falls back to the item's Tag. A non-numeric tag ends the call before any command
    ''' runs.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs, Optional ByVal sTag As String = "")
        Dim objTag As Object = Nothing
        Dim objCurrent As System.Windows.Forms.ToolStripMenuItem

        ' Open drop-downs are closed first, even when the tag later turns out to be unusable.
        CloseCombos()

        If sTag.Trim = "" Then
            ' TryCast yields Nothing for any other sender type, leaving objTag Nothing before the
            ' IsNumber check.
            objCurrent = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)
            If objCurrent IsNot Nothing Then objTag = objCurrent.Tag
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(objTag) Then Exit Sub
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            objTag = sTag
        End If

        ' Application.DoEvents processes queued window messages, such as pending repaints, before
        ' the command starts.
        System.Windows.Forms.Application.DoEvents()

        ' objTag is either the item's Tag or a numeric string; CInt converts both, and every case
        ' below compares against that integer.
        Select Case CInt(objTag)
            Case cMenu_Datum_Heute
                ' Writes today's date as dd.MM.yyyy and the month field as month/year with no zero
                ' padding, so month three gives "3/" followed by the four-digit year; nothing
                ' changes when the record cannot be edited.
                If CanEditBeobachtung Then
                    txtDatum.Value = Now.Date.ToString("dd.MM.yyyy")
                    txtMonat.Value = Now.Month & "/" & Now.Year
                End If

            Case cMenu_Datum_Calender
                If CanEditBeobachtung Then
                    ShowDatePicker()
                End If

            ' Only the day field is emptied; txtMonat keeps its previous value.
            Case cMenu_Datum_Delete
                If CanEditBeobachtung Then
                    txtDatum.Value = ""
                End If


            ' Every copy command below clears the clipboard first, so when nothing is copied the
            ' clipboard ends up empty rather than holding older content. NZ turns a null
            ' GUID_Daten into an empty string before the comparison.
            Case cMenu_Allgemein_CopyGUIDDaten
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing AndAlso CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Daten, "")) <> "" Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Daten, "")))

            ' The ID copies test only that a record is loaded, not that the value is non-empty,
            ' and pass the NZ-converted text to SetText.
            Case cMenu_Allgemein_CopyIDDaten
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Daten, "")))

            Case cMenu_Allgemein_CopyRingnummer
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    ' The ring number comes from Ringnummer for Birdbase and from RingnummerText
                    ' for BatBase; any other AddIn type leaves the clipboard cleared.
                    Select Case _Beobachtung.AddIn
                        Case eAddInType.Birdbase
                            If CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.Ringnummer, "")) <> "" Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.Ringnummer, "")))
                        Case eAddInType.BatBase
                            If CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.RingnummerText, "")) <> "" Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.RingnummerText, "")))
                    End Select

                End If

            ' The GUID copies compare the raw property with an empty string before NZ is applied,
            ' and copy only a non-empty value.
            Case cMenu_Allgemein_CopyGUIDBeobachter
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    If _Beobachtung.GUID_Beobachter <> "" Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Beobachter, "")))
                End If

            Case cMenu_Allgemein_CopyGUIDBestimmer
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    If _Beobachtung.GUID_Bestimmer <> "" Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Bestimmer, "")))
                End If

            Case cMenu_Allgemein_CopyGUIDHerkunft
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    If _Beobachtung.GUID_Herkunft <> "" Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Herkunft, "")))
                End If

            Case cMenu_Allgemein_CopyGUIDOrt
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    If _Beobachtung.GUID_Ort <> "" Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Ort, "")))
                End If

            Case cMenu_Allgemein_CopyGUIDSammlung
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    If _Beobachtung.GUID_Sammlung <> "" Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Sammlung, "")))
                End If


            'Art
            Case cMenu_Allgemein_CopyIDArt
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Art, "")))

            'Einheit
            Case cMenu_Allgemein_CopyIDEinheit
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Einheit, "")))

            'Herausgabegenauigkeit
            Case cMenu_Allgemein_CopyIDHerausgabe
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Herausgabegenauigkeit, "")))

            'Nachweistyp
            Case cMenu_Allgemein_CopyIDNachweistyp
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Nachweistyp, "")))

            'Qualität
            Case cMenu_Allgemein_CopyIDQualitaet
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Qualitaet, "")))

            'Quartiertyp
            Case cMenu_Allgemein_CopyIDQuartier
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Quartiertyp, "")))

            'Reproduktion
            Case cMenu_Allgemein_CopyIDReproduktion
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Reproduktion, "")))

            'Toleranz
            Case cMenu_Allgemein_CopyIDToleranz
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Toleranz, "")))

            'Verhalten
            Case cMenu_Allgemein_CopyIDVerhalten
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Verhalten, "")))

            'Verwendung
            Case cMenu_Allgemein_CopyIDVerwendung
                Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Verwendung, "")))


            '==> Orte
            Case cMenu_Ort_ShowInMap
                ' Needs a loaded record. The event carries the current find point, the location
                ' GUID or an empty string when GUID_Empty reports none, and an editable flag that
                ' is True only when both CanEditOrtData and CanEditBeobachtung are True.
                If _Beobachtung Is Nothing Then Exit Sub
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                    RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, GUID_Ort, CanEditOrtData And CanEditBeobachtung)
                Else
                    RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, "", CanEditOrtData And CanEditBeobachtung)
                End If

            Case cMenu_Ort_Map_Dateibasiert
                ' Each map-type choice stores the options before raising MapTypeChanged, so
                ' handlers that read the stored settings already see the new type.
                Me.Optionen.LocalizationSettings.MapType = eMapTypes.Images
                Me.Optionen.Store()

                RaiseEvent MapTypeChanged()

            Case cMenu_Ort_Map_WebTileServer
                Me.Optionen.LocalizationSettings.MapType = eMapTypes.WebTileServer
                Me.Optionen.Store()

                RaiseEvent MapTypeChanged()

            Case cMenu_Ort_Map_WMS
                Me.Optionen.LocalizationSettings.MapType = eMapTypes.WMS
                Me.Optionen.Store()

                RaiseEvent MapTypeChanged()

            ' Reset and EPSG change only raise events, with no permission check; the host does the
            ' work.
            Case cMenu_Ort_Map_ResetMapControl
                RaiseEvent ResetMapControl()

            Case cMenu_Ort_Map_ChangeDisplayEPSG
                RaiseEvent DisplayEPSGChange()

            Case cMenu_Ort_SaveOrt
                ' Height and tolerance default to 0 when their text is not numeric. Example: " 450
                ' " is trimmed and gives 450, while an empty box gives 0.
                If Not CanEditBeobachtung Then Exit Sub

                Dim iHoehe As Integer = 0
                Dim iToleranz As Integer = 0

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHoehe.Value.Trim) Then iHoehe = CInt(txtHoehe.Value.Trim)
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtToleranz.Value.Trim) Then iToleranz = CInt(txtToleranz.Value.Trim)

                ' The wait cursor spans the SaveOrt event because its handlers run synchronously
                ' inside RaiseEvent; the default cursor is restored once they return.
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                RaiseEvent SaveOrt(txtOrtsbezeichnung.Value, _Fundpunkt.X, _Fundpunkt.Y, iToleranz, txtBiotop.Value, iHoehe, txtRegion.Value)
                Cursor.Current = System.Windows.Forms.Cursors.Default

            Case cMenu_Ort_CalcHoehe
                ' With Or, the command stops when either permission is missing; both are required
                ' for height calculation, coordinate paste, the raster assistant and coordinate
                ' codes.
                If Not CanEditBeobachtung Or Not CanEditOrtData Then Exit Sub

                CalcHoehe()

            Case cMenu_Ort_CoordsPaste
                If Not CanEditBeobachtung Or Not CanEditOrtData Then Exit Sub

                CoordsPaste()

            Case cMenu_Ort_ClearOrt
                ' Clearing needs edit rights and an assigned location, and asks for confirmation
                ' in a Yes/No box titled with the application title; only Yes calls Set_GUID_Ort
                ' with an empty GUID.
                If Not CanEditBeobachtung Then Exit Sub
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Exit Sub
                If MessageBox.Show("Möchten Sie die Ortszuordnung für diese Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Set_GUID_Ort("", False, False)
                End If

            Case cMenu_Ort_EditOrt
                ' Editing the location raises EditOrt without checking CanEditBeobachtung; it only
                ' requires an assigned location.
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then RaiseEvent EditOrt(GUID_Ort)

            Case cMenu_Ort_RasterAssistent
                If Not CanEditBeobachtung Or Not CanEditOrtData Then Exit Sub

                ShowRasterAssistent()

            Case cMenu_Ort_CoordsCode
                If Not CanEditBeobachtung Or Not CanEditOrtData Then Exit Sub

                ShowCoordsCode()

            Case cMenu_Ort_SearchOrt
                If Not CanEditBeobachtung Then Exit Sub
                SearchOrt()

            Case cMenu_Allgemein_Lock_Disable

                ' Both lock commands require the application to allow locking and the user to hold
                ' eEditLockStatus. StoreData(False, "") runs before the event and RefreshEnabled
                ' after it, so the enabled state is recomputed once the handlers have run.
                If _App.UserRights.AllowLockItems And _App.User.HasRights(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                    StoreData(False, "")
                    ' Disabling protection passes False and enabling passes True (the new lock status).
                    RaiseEvent SetNewLockStatus(False)
                    RefreshEnabled()
                End If

            Case cMenu_Allgemein_Lock_Enable
                If _App.UserRights.AllowLockItems And _App.User.HasRights(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                    StoreData(False, "")
                    RaiseEvent SetNewLockStatus(True)
                    RefreshEnabled()
                End If

            ' The create commands only raise events; the host decides what happens.
            Case cMenu_Allgemein_CreateBeobachter
                RaiseEvent CreateBeobachter()

            Case cMenu_Allgemein_CreateSammlung
                RaiseEvent CreateSammlung()

            Case cMenu_Allgemein_CreateHerkunft
                RaiseEvent CreateHerkunft()

            Case cMenu_Allgemein_EditWeitereBeobachter
                EditWeitereBeobachter()

            ' Every constant in this list has a matching case in ChangeFieldsVisible. A constant
            ' added only there is never reached from the menu, and one added only here returns
            ' from ChangeFieldsVisible without effect.
            Case eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Bestimmer, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_WeitereBeobachter, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Datumsgenauigkeit, _
                 eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Sammlung, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Quelle, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herkunft, _
                 eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Synchronisation, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herausgabe, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Verwendung,
                 eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Literatur, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Region, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Biotop, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Hoehe, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_ShapeInfo,
                 eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Allochthonie, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Details, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlBNB, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlMW, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Einheit, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Qualitaet, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Nachweissicherheit, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Alter,
                 eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substrat, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substratzustand, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Traegerbaum, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Deckungsgrad, eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_SynonymeNummer
                ' objTag is converted to the enum here; it holds either the item's Tag or the
                ' numeric sTag string.
                ChangeFieldsVisible(CType(objTag, eMenuConstants))

            Case cMenu_Allgemein_Reload_Data
                ' Reloading goes through Beobachtung_Cancel with False rather than through
                ' ReloadData.
                Beobachtung_Cancel(False)

            Case cMenu_DetailInfos_Copy
                ' Unlike the other copy commands, this one does not clear the clipboard, so an
                ' empty last detail value leaves the existing clipboard content in place.
                If _LastDetailValue.Length = 0 Then Exit Sub
                Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_LastDetailValue, "")))

            Case cMenu_Art_FilterArt
                ' Filtering needs a positive numeric species value, whereas the species profile
                ' below accepts any numeric value, including 0.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) AndAlso CInt(txtArt.Value) > 0 Then RaiseEvent FilterArt(CInt(txtArt.Value))

            Case cMenu_Art_EditErfassungsname
                EditErfassungsname()

            Case cMenu_Art_SearchArt
                If Not CanEditBeobachtung Then Exit Sub
                SearchArt()

            Case cMenu_Art_ShowArtensteckbrief
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then RaiseEvent ShowArtensteckbrief(CInt(txtArt.Value))
        End Select
    End Sub

    ''' <summary>
    ''' Opens the date picker as a modal dialog anchored to the date box. The box's Location is
    ''' converted to screen coordinates through tlpAllgemein, then shifted one pixel left and down
    ''' by the box height minus one, so the picker's top edge overlaps the box's bottom border.
    ''' Example: a box at screen point (300, 200) with height 20 places the picker at (299, 219).
    ''' </summary>
    Private Sub ShowDatePicker()
        Dim frmDate As New NORNERIO.Standard.Components.Forms.frmDatePicker
        Dim P As Point = Me.tlpAllgemein.PointToScreen(Me.txtDatum.Location)

        P.Offset(-1, Me.txtDatum.Height - 1)
        With frmDate
            .Location = P
            ' MaxDate is today, so no future date can be picked; a current value is preselected
            ' only when IsDate accepts it.
            .MaxDate = Now.Date
            .Width = 200

            If IsDate(Me.txtDatum.Value) Then .Datum = CDate(Me.txtDatum.Value)

            ' On OK both fields are written in the same formats as the today command uses.
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Me.txtDatum.Value = frmDate.Datum.ToString("dd.MM.yyyy")
                Me.txtMonat.Value = frmDate.Datum.Month & "/" & frmDate.Datum.Year
            End If
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        frmDate.Dispose()
    End Sub
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Reloads the current record by its GUID_Daten and does nothing when no record is loaded or
    ''' the GUID is blank; CancelSave is passed through to LoadData while every other argument is
    ''' fixed.
    ''' </summary>
    Public Sub ReloadData(Optional ByVal CancelSave As Boolean = False)
        If _Beobachtung Is Nothing Then Exit Sub
        If _Beobachtung.GUID_Daten.Trim = "" Then Exit Sub

        LoadData(_Beobachtung.GUID_Daten, True, CancelSave, 0, 0, 0, 0, "", False, True)
    End Sub

    ''' <summary>
    ''' Opens the coordinate-code dialog seeded with the current find point in WGS84. On OK the
    ''' returned coordinates are applied through Set_Fundpunkt with the value 1 cast to eToleranz
    ''' and 5 as the last argument. The method checks no permissions itself; Menu_Clicked checks
    ''' both edit rights before calling it.
    ''' </summary>
    Public Sub ShowCoordsCode()
        Dim frmKoordCodes As New frmKoordinatenCodes()
        With frmKoordCodes
            .Application = _App
            .xWGS84 = _Fundpunkt.X
            .yWGS84 = _Fundpunkt.Y
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Set_Fundpunkt(.xWGS84, .yWGS84, CType(1, eToleranz), 5)
            End If
        End With
        ' The dialog is disposed explicitly for the same reason as the date picker.
        If frmKoordCodes IsNot Nothing Then frmKoordCodes.Dispose()
    End Sub
#End Region


End Class
