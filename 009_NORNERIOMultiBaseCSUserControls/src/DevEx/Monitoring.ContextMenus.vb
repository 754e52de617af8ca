' Builds the three DevExpress context menus of the Monitoring control and sends every entry's
' click through Menu_Clicked, which picks an action from the clicked item's numeric Tag or an
' optional tag string. The general menu creates master data, handles the place assignment, copies
' key values to the clipboard and toggles which input fields are shown. The list menu deletes grid
' rows, and the add menu starts a new primary-data entry for each add-in type. Toggles go through
' ChangeFieldsVisible into Optionen, and place changes go through Set_GUID_Ort or
' Set_GUID_Ort_Data. These share _Beobachtung, _GUID_Ort, _Flag_Basisort, _Ort and _Fundpunkt, and
' both refresh buttons, point data and map once that state is set.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.Utils.Menu

Namespace DevEx
    Partial Public Class Monitoring
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region " ContextMenus "

        ''' <summary>
        ''' Anlegen der ContextMenus
        ''' </summary>
        Private Sub CreateContextMenu()

            '---------------------------------------------------------
            ''' <summary>Allgemein</summary>
            _ContextMenu_Allgemein = _MenuHelferAllgemein.MenueAnlegen(Me)

            'EintragAnlegen(ContextMenu, MenuConstant As Integer, Titel As String, Icon As Image, 
            'Hint As String, Eventhandler As EventHandler)
            _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateBeobachter, "Neuen Beobachter/Bestimmer anlegen", Nothing, "Neuen Beobachter/Bestimmer anlegen", AddressOf Me.Menu_Clicked)
            ' Menu_Clicked chooses its Case from the clicked item's Tag, so each constant given
            ' here needs a matching Case there, or the click does nothing.
            _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateHerkunft, "Neue Herkunft anlegen", Nothing, "Neue Herkunft anlegen", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateSammlung, "Neue Sammlung anlegen", Nothing, "Neue Sammlung anlegen", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.TrennerSetzen(0)

            ' The icons come from the application's shared 16-pixel resource images, and entries
            ' without an icon pass Nothing.
            _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_SaveOrt, "Ort speichern", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Speichern), "Ort speichern", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_EditOrt, "Ort bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Bearbeiten), "Öffnet den Dialog zum Bearbeiten des Ortes.", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_ClearOrt, "Ortszuordnung löschen", Nothing, "Ortszuordnung löschen", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.TrennerSetzen(0)

            'UntermenuAnlegen(ContextMenu, MenuConstant As Integer, Titel As String, Icon As Image)
            Dim SubMenu As DXSubMenuItem = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Copy, "Schlüsselwerte kopieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Kopieren))
            'EintragAnlegen(ContextMenu, MenuConstant As Integer, Titel As String, Icon As Image, 
            'Hint As String, Eventhandler As EventHandler)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyGUIDDaten, "GUID-Daten kopieren", Nothing, "GUID-Daten kopieren", AddressOf Me.Menu_Clicked)
            ' The Daten entries copy keys of the record itself. The entries after the separator
            ' copy keys read from the combo fields on the Allgemein panel.
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyIDDaten, "ID-Daten kopieren", Nothing, "ID-Daten kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.TrennerSetzen(0)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyGUIDBeobachter, "GUID-Beobachter kopieren", Nothing, "GUID-Beobachter kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyGUIDBestimmer, "GUID-Bestimmer kopieren", Nothing, "GUID-Bestimmer kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyGUIDHerkunft, "GUID-Herkunft kopieren", Nothing, "GUID-Herkunft kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyGUIDOrt, "GUID-Ort kopieren", Nothing, "GUID-Ort/GUID-Basis kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyGUIDSammlung, "GUID-Sammlung kopieren", Nothing, "GUID-Sammlung kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyIDHerausgabe, "ID-Herausgabe kopieren", Nothing, "ID-Herausgabe kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyIDQualitaet, "ID-Qualität kopieren", Nothing, "ID-Qualität kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyIDToleranz, "ID-Toleranz kopieren", Nothing, "ID-Toleranz kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.EintragAnlegen(SubMenu, cMenu_Allgemein_CopyIDVerwendung, "ID-Verwendung kopieren", Nothing, "ID-Verwendung kopieren", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.TrennerSetzen(cMenu_Allgemein_CopySeperator)

            'UntermenuAnlegen(ContextMenu, MenuConstant As Integer, Titel As String, Icon As Image)
            SubMenu = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Fields, "Sichtbarkeit von Eingabefeldern", Nothing)
            ' HakenAnlegen builds check entries. All twelve constants here also appear in
            ' Menu_Clicked's grouped Case and in ChangeFieldsVisible's Select, so a new field has
            ' to be added to all three lists.
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Bestimmer, "Bestimmer", Nothing, "Bestimmer", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_WeitereBeobachter, "Weitere Beobachter", Nothing, "Weitere Beobachter", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Quelle, "Quelle", Nothing, "Quelle", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Sammlung, "Sammlung", Nothing, "Sammlung", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Herkunft, "Herkunft", Nothing, "Herkunft", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Qualitaet, "Qualität", Nothing, "Qualität", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Herausgabegenauigkeit, "Herausgabegenauigkeit", Nothing, "Herausgabegenauigkeit", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Verwendung, "Verwendung", Nothing, "Verwendung", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Koordinaten, "Koordinaten", Nothing, "Koordinaten", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Territorium, "Territorium", Nothing, "Territorium", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Aktenzeichen, "Aktenzeichen", Nothing, "Aktenzeichen", AddressOf Me.Menu_Clicked)
            _MenuHelferAllgemein.HakenAnlegen(SubMenu, eMenuConstants.cMenu_Beobachtung_Field_Shape, "Shape-Informationen", Nothing, "Shape-Informationen", AddressOf Me.Menu_Clicked)

            '---------------------------------------------------------
            ''' <summary>List</summary>
            _ContextMenu_List = _MenuHelferList.MenueAnlegen(DataGridMonitoring)

            'EintragAnlegen(ContextMenu, MenuConstant As Integer, Titel As String, Icon As Image, 
            'Hint As String, Eventhandler As EventHandler)
            _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_DeleteItem, "Eintrag löschen", Nothing, "Eintrag löschen", AddressOf Me.Menu_Clicked)

            ' The list menu is anchored to the grid rather than to the control and is handed to
            ' the grid through ContextMenuDev, so it belongs to right-clicks on the rows.
            DataGridMonitoring.ContextMenuDev = _ContextMenu_List

            '---------------------------------------------------------
            ''' <summary>Zugefügte Primärdatenerfassungen</summary>
            _ContextMenu_AddBeobachtung = _MenuHelferAddBeobachtung.MenueAnlegen(Me)

            ''' <summary>Muss verfügbar sein: Siehe clsEnums_MultiBaseCS</summary>
            For Each Temp_eAddInType As clsEnums.eAddInType In {
              clsEnums.eAddInType.Beute,
              clsEnums.eAddInType.Losung,
              clsEnums.eAddInType.Loesung,
              clsEnums.eAddInType.Spuren,
              clsEnums.eAddInType.Wildunfall,
              clsEnums.eAddInType.SwarovskiTGMLogger,
              clsEnums.eAddInType.Gewicht_Eingabe_Schmal,
              clsEnums.eAddInType.Misch_Karte_Grosse_Eingabe,
              clsEnums.eAddInType.Klein_Karte_Grosse_Eingabe,
              clsEnums.eAddInType.Pirschmark,
              clsEnums.eAddInType.AnimalTracer}
                'Der Beschreibungstext steht in den Ressourcen: clsEnums_MultiBaseCS 
                Dim sType As String = clsEnums.GetEnumDescription(Temp_eAddInType).Replace("Monitoring Wolf: ", "")
                ' The Tag is the enum value times 100, for example an add-in value of 3 gives Tag
                ' 300. Menu_Clicked matches the same products, so a type added to this array
                ' without a Case there does nothing when clicked. The caption is the enum
                ' description with every occurrence of "Monitoring Wolf: " removed.
                _MenuHelferAddBeobachtung.EintragAnlegen(_ContextMenu_AddBeobachtung, (Temp_eAddInType * 100), sType, Nothing, sType, AddressOf Me.Menu_Clicked)
            Next

        End Sub

        ''' <summary>
        ''' Setzen von Hinweisen der Sichtbarkeit
        ''' Muss hier geprüft werden, ob das Feld am Formular enthalten ist?
        ''' </summary>
        ''' <param name="nField"></param>
        Public Sub ChangeFieldsVisible(nField As eMenuConstants)
            ' Each known field flips exactly one Boolean in the Wolf view settings. Any other
            ' value changes nothing but still reaches the Store and refresh below.
            Select Case nField
                Case eMenuConstants.cMenu_Beobachtung_Field_WeitereBeobachter
                    Optionen.ViewControlSettingsWolf.IsWeitereBeobachter = Not (Optionen.ViewControlSettingsWolf.IsWeitereBeobachter)
                Case eMenuConstants.cMenu_Beobachtung_Field_Bestimmer
                    Optionen.ViewControlSettingsWolf.IsBestimmer = Not (Optionen.ViewControlSettingsWolf.IsBestimmer)
                Case eMenuConstants.cMenu_Beobachtung_Field_Sammlung
                    Optionen.ViewControlSettingsWolf.IsSammlung = Not (Optionen.ViewControlSettingsWolf.IsSammlung)
                Case eMenuConstants.cMenu_Beobachtung_Field_Quelle
                    Optionen.ViewControlSettingsWolf.IsQuelle = Not (Optionen.ViewControlSettingsWolf.IsQuelle)
                Case eMenuConstants.cMenu_Beobachtung_Field_Herkunft
                    Optionen.ViewControlSettingsWolf.IsHerkunft = Not (Optionen.ViewControlSettingsWolf.IsHerkunft)
                Case eMenuConstants.cMenu_Beobachtung_Field_Herausgabegenauigkeit
                    Optionen.ViewControlSettingsWolf.IsHerausgabe = Not (Optionen.ViewControlSettingsWolf.IsHerausgabe)
                Case eMenuConstants.cMenu_Beobachtung_Field_Verwendung
                    Optionen.ViewControlSettingsWolf.IsVerwendung = Not (Optionen.ViewControlSettingsWolf.IsVerwendung)
                Case eMenuConstants.cMenu_Beobachtung_Field_Koordinaten
                    Optionen.ViewControlSettingsWolf.IsKoordinaten = Not (Optionen.ViewControlSettingsWolf.IsKoordinaten)
                Case eMenuConstants.cMenu_Beobachtung_Field_Territorium
                    Optionen.ViewControlSettingsWolf.IsTerritorium = Not (Optionen.ViewControlSettingsWolf.IsTerritorium)
                Case eMenuConstants.cMenu_Beobachtung_Field_Aktenzeichen
                    Optionen.ViewControlSettingsWolf.IsAktenzeichen = Not (Optionen.ViewControlSettingsWolf.IsAktenzeichen)
                Case eMenuConstants.cMenu_Beobachtung_Field_Shape
                    Optionen.ViewControlSettingsWolf.IsShapeInformationen = Not (Optionen.ViewControlSettingsWolf.IsShapeInformationen)
                Case eMenuConstants.cMenu_Beobachtung_Field_Qualitaet
                    Optionen.ViewControlSettingsWolf.IsQualitaet = Not (Optionen.ViewControlSettingsWolf.IsQualitaet)
            End Select
            ' The settings are stored before the redesign, so the persisted state already matches
            ' what RefreshDesign shows.
            Optionen.Store()

            ' RefreshDesign is what applies the changed flags to the visible layout. Without it
            ' the toggle would only take effect on a later redesign.
            Me.RefreshDesign()

            ' Point data is reloaded only when the shape information has just been switched on.
            ' Switching it off, or toggling any other field, skips the reload.
            Select Case nField
                Case eMenuConstants.cMenu_Beobachtung_Field_Shape
                    If Optionen.ViewControlSettingsWolf.IsShapeInformationen Then Me.RefreshDataFundpunkt()
            End Select

        End Sub

        ''' <summary>
        ''' sTag lets a caller trigger an action without a menu item. A non-blank sTag wins over the
        ''' sender's Tag.
        ''' </summary>
        Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

            ' nTag stays Object because it holds either the item's Tag or the string from sTag. It
            ' is converted to Integer only after the numeric check.
            Dim nTag As Object = Nothing

            ' Open combo drop-downs are closed before any action runs.
            Me.CloseCombos()

            ' A blank or whitespace-only sTag means the call came from a menu item. If the sender
            ' is not a DXMenuItem, nTag stays Nothing, fails the number test and the method
            ' returns.
            If sTag.Trim = "" Then
                Dim Item As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
                If Item IsNot Nothing Then nTag = Item.Tag
                If Not IsNumber(nTag) Then Exit Sub
            Else
                ' A non-numeric sTag ends the call without any action.
                If Not IsNumber(sTag) Then Exit Sub
                nTag = sTag
            End If

            ' Pending window messages are processed before the chosen action starts.
            Application.DoEvents()

            ' A numeric string such as "300" converts to the Integer that the add-in Cases below
            ' compare against.
            Select Case CType(nTag, Integer)

                ' Each add-in Case undoes the factor of 100 used when the add menu was built and
                ' passes the plain enum value to AddBeobachtung.
                Case clsEnums.eAddInType.Beute * 100
                    AddBeobachtung(clsEnums.eAddInType.Beute)
                Case clsEnums.eAddInType.Losung * 100
                    AddBeobachtung(clsEnums.eAddInType.Losung)
                Case clsEnums.eAddInType.Loesung * 100
                    AddBeobachtung(clsEnums.eAddInType.Loesung)
                Case clsEnums.eAddInType.Spuren * 100
                    AddBeobachtung(clsEnums.eAddInType.Spuren)
                Case clsEnums.eAddInType.Wildunfall * 100
                    AddBeobachtung(clsEnums.eAddInType.Wildunfall)
                Case clsEnums.eAddInType.SwarovskiTGMLogger * 100
                    AddBeobachtung(clsEnums.eAddInType.SwarovskiTGMLogger)
                Case clsEnums.eAddInType.Gewicht_Eingabe_Schmal * 100
                    AddBeobachtung(clsEnums.eAddInType.Gewicht_Eingabe_Schmal)
                Case clsEnums.eAddInType.Misch_Karte_Grosse_Eingabe * 100
                    AddBeobachtung(clsEnums.eAddInType.Misch_Karte_Grosse_Eingabe)
                Case clsEnums.eAddInType.Klein_Karte_Grosse_Eingabe * 100
                    AddBeobachtung(clsEnums.eAddInType.Klein_Karte_Grosse_Eingabe)
                Case clsEnums.eAddInType.Pirschmark * 100
                    AddBeobachtung(clsEnums.eAddInType.Pirschmark)
                Case clsEnums.eAddInType.AnimalTracer * 100
                    AddBeobachtung(clsEnums.eAddInType.AnimalTracer)

                ' Deletes the row selected in the monitoring grid. This is the only entry of the
                ' list menu.
                Case cMenu_List_DeleteItem
                    DeleteSelectedParameter_Standard()

                ' The clipboard is cleared first in every copy Case, so a missing record or an
                ' empty key leaves it empty rather than holding an older value.
                Case cMenu_Allgemein_CopyGUIDBeobachter
                    Clipboard.Clear()

                    If _Beobachtung Is Nothing Then Exit Sub
                    ' Comboliste gives "" when the field has no value. Only a non-empty GUID is
                    ' copied, in the standard format from FormatGUID_Std.
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Monitoring.Comboliste(Allgemein.txtBeobachter)) Then
                        Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Monitoring.Comboliste(Allgemein.txtBeobachter)))
                    End If

                Case cMenu_Allgemein_CopyGUIDBestimmer
                    Clipboard.Clear()

                    If _Beobachtung Is Nothing Then Exit Sub
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Monitoring.Comboliste(Allgemein.txtBestimmer)) Then
                        Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Monitoring.Comboliste(Allgemein.txtBestimmer)))
                    End If

                Case cMenu_Allgemein_CopyGUIDHerkunft
                    Clipboard.Clear()

                    If _Beobachtung Is Nothing Then Exit Sub
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Monitoring.Comboliste(Allgemein.txtHerkunft)) Then
                        Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Monitoring.Comboliste(Allgemein.txtHerkunft)))
                    End If

                ' GUID_Daten is the record's own key and is read from the control rather than from
                ' a combo field.
                Case cMenu_Allgemein_CopyGUIDDaten
                    Clipboard.Clear()

                    If _Beobachtung Is Nothing Then Exit Sub
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                        Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
                    End If

                ' The numeric record ID is copied with no emptiness test, so a set record always
                ' puts its ID on the clipboard.
                Case cMenu_Allgemein_CopyIDDaten
                    Clipboard.Clear()

                    If _Beobachtung Is Nothing Then Exit Sub
                    Clipboard.SetText(CStr(_Beobachtung.ID_Daten))

                Case cMenu_Allgemein_CopyGUIDOrt
                    Clipboard.Clear()

                    If _Beobachtung Is Nothing Then Exit Sub
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                        Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
                    End If

                Case cMenu_Allgemein_CopyGUIDSammlung
                    Clipboard.Clear()

                    If _Beobachtung Is Nothing Then Exit Sub
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Monitoring.Comboliste(Allgemein.txtSammlung)) Then
                        Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Monitoring.Comboliste(Allgemein.txtSammlung)))
                    End If

                ' Unlike the GUID Cases, the ID Cases do not need a loaded record. They copy the
                ' combo value only when it is numeric.
                Case cMenu_Allgemein_CopyIDHerausgabe
                    Clipboard.Clear()

                    If IsNumber(Monitoring.Comboliste(Allgemein.txtHerausgabe)) Then
                        Clipboard.SetText(Monitoring.Comboliste(Allgemein.txtHerausgabe))
                    End If

                Case cMenu_Allgemein_CopyIDQualitaet
                    Clipboard.Clear()

                    If IsNumber(Monitoring.Comboliste(Allgemein.txtQualitaet)) Then
                        Clipboard.SetText(Monitoring.Comboliste(Allgemein.txtQualitaet))
                    End If

                Case cMenu_Allgemein_CopyIDToleranz
                    Clipboard.Clear()

                    If IsNumber(Monitoring.Comboliste(Allgemein.txtToleranz)) Then
                        Clipboard.SetText(Monitoring.Comboliste(Allgemein.txtToleranz))
                    End If

                Case cMenu_Allgemein_CopyIDVerwendung
                    Clipboard.Clear()

                    If IsNumber(Monitoring.Comboliste(Allgemein.txtVerwendung)) Then
                        Clipboard.SetText(Monitoring.Comboliste(Allgemein.txtVerwendung))
                    End If

                Case eMenuConstants.cMenu_Beobachtung_Field_Bestimmer,
                    eMenuConstants.cMenu_Beobachtung_Field_Sammlung,
                    eMenuConstants.cMenu_Beobachtung_Field_Quelle,
                    eMenuConstants.cMenu_Beobachtung_Field_Herkunft,
                    eMenuConstants.cMenu_Beobachtung_Field_Herausgabegenauigkeit,
                    eMenuConstants.cMenu_Beobachtung_Field_Verwendung,
                    eMenuConstants.cMenu_Beobachtung_Field_WeitereBeobachter,
                    eMenuConstants.cMenu_Beobachtung_Field_Koordinaten,
                    eMenuConstants.cMenu_Beobachtung_Field_Territorium,
                    eMenuConstants.cMenu_Beobachtung_Field_Shape,
                    eMenuConstants.cMenu_Beobachtung_Field_Qualitaet,
                    eMenuConstants.cMenu_Beobachtung_Field_Aktenzeichen
                    ' The Tag is cast back to eMenuConstants, so ChangeFieldsVisible receives the
                    ' same field constant the check entry was built with.
                    ChangeFieldsVisible(CType(nTag, eMenuConstants))

                ' Saving a place needs edit rights on the current record.
                Case eMenuConstants.cMenu_Beobachtung_Ortszuordnung_Neu
                    If Not Me.CanEditBeobachtung Then Exit Sub

                    Dim iToleranz As Integer = 0
                    ' A tolerance that is missing or not numeric falls back to 0. For example, "
                    ' 25 " is trimmed and gives 25.
                    If IsNumber(Monitoring.Comboliste(Allgemein.txtToleranz).Trim) Then
                        iToleranz = CInt(Monitoring.Comboliste(Allgemein.txtToleranz).Trim)
                    End If

                    ' The wait cursor spans the event call, which covers the time the subscribers
                    ' take to handle SaveOrt.
                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor
                    ' The name and the X and Y of the current find point go out with the
                    ' tolerance. The remaining arguments are passed as empty strings and 0.
                    RaiseEvent SaveOrt(Allgemein.txtOrtsbezeichnung.Value, _Fundpunkt.X, _Fundpunkt.Y, iToleranz, "", 0, "")
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default

                ' Removing the assignment needs edit rights and an existing place GUID. It then
                ' asks for confirmation.
                Case eMenuConstants.cMenu_Beobachtung_Ortszuordnung_Entfernen
                    If Not Me.CanEditBeobachtung Then Exit Sub
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = True Then Exit Sub

                    ' Only a Yes answer calls Set_GUID_Ort with an empty string and False. Any
                    ' other answer leaves the assignment unchanged.
                    If clsTaskDialog.ZeigeMeldung(Nothing, "Ortszuordnung löschen?",
                                                  "Möchten Sie die Ortszuordnung für diese Beobachtung wirklich löschen?", _App.Version.AppTitle,
                                                  System.Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) =
                                                    Windows.Forms.DialogResult.Yes Then Set_GUID_Ort("", False)

                ' Editing the place checks only that a place GUID exists. It does not check
                ' CanEditBeobachtung, unlike the other place actions.
                Case eMenuConstants.cMenu_Beobachtung_Ortszuordnung_Edit
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = False Then
                        Me.UseWaitCursor = True
                        Me.Cursor = Cursors.WaitCursor
                        RaiseEvent EditOrt()
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                    End If

                ' Creating master data is left to the host through events. This control does not
                ' create the records itself.
                Case cMenu_Allgemein_CreateBeobachter
                    RaiseEvent CreateBeobachter()

                Case cMenu_Allgemein_CreateSammlung
                    RaiseEvent CreateSammlung()

                Case cMenu_Allgemein_CreateHerkunft
                    RaiseEvent CreateHerkunft()

            End Select

        End Sub

#End Region

#Region " Changes im Datenbestand "

        ''' <summary>
        ''' Shared, so it is also called as Monitoring.Comboliste. It turns a field's Value into
        ''' text and gives "" when the Value is Nothing, which lets callers test and copy without a
        ''' null check.
        ''' </summary>
        Private Shared Function Comboliste(Feld As NORNERIO.Standard.Controls.DevEx.FilterTextBox) As String
            If Feld.Value Is Nothing Then Return ""
            Return Feld.Value.ToString
        End Function


        ''' <summary>
        ''' Neu gesetzte Beobachter in die Combo übernehmen, verstecken
        ''' </summary>
        Sub RefreshCombo_Beobachter()
            ' Each combo is passed its own current value through CheckCombo. Observer and
            ' determiner share one refresh because both draw on the Beobachter data.
            CheckCombo(Allgemein.txtBeobachter, Comboliste(Allgemein.txtBeobachter))
            CheckCombo(Allgemein.txtBestimmer, Comboliste(Allgemein.txtBestimmer))
        End Sub

        ''' <summary>
        ''' Neu gesetzte Sammlung in die Combo übernehmen, verstecken
        ''' </summary>
        Sub RefreshCombo_Sammlung()
            ' Passes the Sammlung combo its current value through CheckCombo, the same way as for
            ' the observers.
            CheckCombo(Allgemein.txtSammlung, Comboliste(Allgemein.txtSammlung))
        End Sub

        ''' <summary>
        ''' Neu gesetzte Herkunft in die Combo übernehmen, verstecken
        ''' </summary>
        Sub RefreshCombo_Herkunft()
            ' Passes the Herkunft combo its current value through CheckCombo, the same way as for
            ' the observers.
            CheckCombo(Allgemein.txtHerkunft, Comboliste(Allgemein.txtHerkunft))
        End Sub

        Sub ReLoadCombo_Beobachter()
            ' Reloads the application-wide combo dataset of this type. The RefreshCombo methods,
            ' by contrast, only re-check the value each field already holds.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End Sub
        ''' <summary>
        ''' Reloads the application-wide Sammlung dataset.
        ''' </summary>
        Sub ReLoadCombo_Sammlung()
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
        End Sub
        ''' <summary>
        ''' Reloads the application-wide Herkunft dataset.
        ''' </summary>
        Sub ReLoadCombo_Herkunft()
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        End Sub

#End Region

#Region " Primärdaten und Änderungen durch Parameter "

        ''' <summary>
        ''' Wenn GUID-Ort und GPS-Daten kein Widerspruch enthalten -> nur Daten ändern, GUID-Ort bleibt
        ''' </summary>
        ''' <param name="GUID_Ort">GUID des Ortes, dessen Daten zugewiesen werden sollen</param>
        Sub Set_GUID_Ort_Data(GUID_Ort As String)
            'Zu bearbeitende Primärdaten?
            If _Beobachtung Is Nothing Then Exit Sub
            ' Without a loaded record or without edit rights, nothing changes and the cursor is
            ' never switched.
            If Not Me.CanEditBeobachtung Then Exit Sub

            'Cursor anpassen
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            'Nach außen führen
            _GUID_Ort = ""
            ' The stored place link, its base flag and the place object are all reset. Only the
            ' coordinates, name and tolerance of the loaded place are kept below, so afterwards
            ' the record has the place's data but no link to it.
            _Flag_Basisort = False
            _Ort = Nothing

            ' The place is loaded from the GUID that was passed in.
            Dim Temp_Ort As New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, GUID_Ort, False)
            'Kein Test auf Data_default!

            If _Fundpunkt Is Nothing Then _Fundpunkt = New NORNERIO.MultiBaseCS.BaseClasses.clsFundpunkt
            ' The find point is created if it is missing and then set from the place's WGS84
            ' coordinates. 4326 is the EPSG code of WGS 84.
            _Fundpunkt.SetNewFundpunkt(Temp_Ort.xWGS84, Temp_Ort.yWGS84, 4326)

            ' The place name replaces whatever was typed in the location field.
            Allgemein.txtOrtsbezeichnung.Value = Temp_Ort.Ortsbezeichnung

            ' The place's tolerance ID goes into the tolerance combo as text, so a later save
            ' reads it back through Comboliste.
            CheckCombo(Allgemein.txtToleranz, CStr(Temp_Ort.ID_Toleranz))

            ' Buttons, point data and map are refreshed only after all the state above is set, so
            ' they show the new coordinates.
            Me.RefreshButtons()
            Me.RefreshDataFundpunkt()
            Me.RefreshMap()

            'Cursor anpassen
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' GUID-Ort ändern, Abschalten der Forms, da Parameter die Daten ändern, die hier von Primärdaten angezeigt werden
        ''' </summary>
        ''' <param name="New_GUID_Ort">Neue GUID des Ortes</param>
        ''' <param name="New_Flag_Basisort">Neu GUID-Basisort</param>
        ''' <remarks>
        ''' 20211206 Basisort wird für Erstellung des GUID-Ortes für das Datum aus GPS benötigt, das ist noch nicht in Mapbender3 enthalten
        ''' </remarks>
        Sub Set_GUID_Ort(ByVal New_GUID_Ort As String, ByVal New_Flag_Basisort As Boolean)
            'Zu bearbeitende Primärdaten?
            If _Beobachtung Is Nothing Then Exit Sub
            ' Without a loaded record or without edit rights, nothing changes and the cursor is
            ' never switched.
            If Not Me.CanEditBeobachtung Then Exit Sub

            'Cursor anpassen
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' An empty GUID clears the link, flag and place object only. The find point, name and
            ' tolerance keep their earlier values.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(New_GUID_Ort) = True Then
                'Nach außen führen
                _GUID_Ort = ""
                _Flag_Basisort = False
                _Ort = Nothing
            Else
                'Nach außen führen
                'Ort
                Dim Temp_Ort As New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, New_GUID_Ort, False)
                If Temp_Ort Is Nothing Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' The GUID is stored in the standard format, the same format the copy entries put
                ' on the clipboard.
                _GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(New_GUID_Ort)
                ' The base flag is stored only together with a non-empty place. The clearing
                ' branch always resets it to False.
                _Flag_Basisort = New_Flag_Basisort
                _Ort = Temp_Ort

                If _Fundpunkt Is Nothing Then _Fundpunkt = New NORNERIO.MultiBaseCS.BaseClasses.clsFundpunkt

                ' The coordinates are read through the Ort property right after _Ort was assigned.
                ' They are passed with EPSG 4326, as in Set_GUID_Ort_Data.
                _Fundpunkt.SetNewFundpunkt(Me.Ort.xWGS84, Me.Ort.yWGS84, 4326)

                ' Name and tolerance are taken from the place, as in Set_GUID_Ort_Data, but here
                ' the place link is kept.
                Allgemein.txtOrtsbezeichnung.Value = Me.Ort.Ortsbezeichnung
                CheckCombo(Allgemein.txtToleranz, CStr(Me.Ort.ID_Toleranz))
            End If

            ' The refresh runs after both branches, so clearing the place also updates buttons,
            ' point data and map.
            Me.RefreshButtons()
            Me.RefreshDataFundpunkt()
            Me.RefreshMap()

            'Cursor anpassen
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Sub 'Set_GUID_Ort

#End Region

    End Class
End Namespace
