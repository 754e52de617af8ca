' Shows a checklist of list columns built from a clsColumnSettings object and writes each check
' the user toggles back into that object. Setting Application, which the constructor does, creates
' or rebinds the settings object. LoadData then fills the list once through FillList, with _NoToDo
' raised so the check states copied from the settings do not count as edits. After that, the
' ItemCheck handler sets HasChanged and copies the new state into the setting named by the item's
' Tag, and Store persists the settings only when HasChanged is true. Which columns appear depends
' on the database system, the application type and the user's lock right.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses

Imports NORNERIO.Standard.GIS

Imports NORNERIO.MultiBaseCS.BaseClasses

Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' Column-choice panel whose list items carry the settings property name in Tag, so the check
''' handler can find the setting without relying on an item's position.
''' </summary>
Public Class ctlListenspalten

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The Application argument is needed before LoadData, because FillList reads both the settings
    ''' object and _App.Database, _App.Version and _App.UserRights.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Assigned through the property, not the field, so the setter also creates the
        ' clsColumnSettings instance that FillList, ItemCheck and Store use.
        Me.Application = Application
    End Sub


    ''' <summary>
    ''' Holds the column flags that are shown and edited here; created by the Application setter and
    ''' kept for the life of the control.
    ''' </summary>
    Private _ColumnSettings As clsColumnSettings = Nothing

    Private _App As clsApplication = Nothing
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' The field is set before the settings object is touched, so a new settings object is
            ' built from the application just assigned.
            _App = Value
            ' Only the first assignment creates the settings object; later assignments rebind the
            ' same instance, so edits already made to it are kept.
            If _ColumnSettings Is Nothing Then
                _ColumnSettings = New clsColumnSettings(_App)
            Else
                _ColumnSettings.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' Becomes true on the first check change outside a fill and is never reset here, so Store
    ''' keeps writing on each later call.
    ''' </summary>
    Private _HasChanged As Boolean = False
    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    ''' <summary>
    ''' True only while LoadData runs FillList; SetItemChecked raises ItemCheck during the fill, and
    ''' the handler returns at once while this is set.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Set by FillList only after all loops have finished, which turns later LoadData calls into
    ''' no-ops.
    ''' </summary>
    Private _ReadSettings As Boolean = False
#End Region

    ''' <summary>
    ''' Returns True without rebuilding once a fill has completed, so calling it each time the panel
    ''' is shown keeps the user's unsaved checks.
    ''' </summary>
    Public Function LoadData() As Boolean
        Try
            If _ReadSettings Then Return True

            ' Raised before FillList so the ItemCheck events caused by SetItemChecked leave
            ' HasChanged and the settings untouched.
            _NoToDo = True

            FillList()

            ' Cleared again so that clicks the user makes after loading are treated as edits.
            _NoToDo = False
            Return True
        Catch ex As Exception
            ' If an exception were to leave this method early, _NoToDo would stay true and later
            ' checks would be ignored.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Persists the column settings, but only if a check changed since construction; returns True
    ''' when there was nothing to write.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _HasChanged Then
                ' The result of the settings object's own Store is passed straight back to the
                ' caller.
                Return _ColumnSettings.Store
            Else
                Return True
            End If

        Catch ex As Exception
            ' Any exception thrown by the settings store is turned into a False result, not
            ' rethrown.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the checklist in four blocks: nine base columns, seventeen Red List columns,
    ''' columns picked from cases 12 to 65, and, when the database is not Access, up to 26 further
    ''' columns. Each pass of a loop fills oItem through a Select Case and adds it only if a Case
    ''' gave it a Tag, with its checked state taken from the matching settings property.
    ''' </summary>
    Private Function FillList() As Boolean
        ' One item object is reused across passes until it is added; a pass that sets no Tag
        ' leaves it blank for the next index.
        Dim oItem As New ComponentFactory.Krypton.Toolkit.KryptonListItem
        Dim index As Integer = 0
        Dim index2 As eBundeslaender = eBundeslaender.Deutschland
        ' Receives the position returned by Items.Add, so the check state is set on the item just
        ' added.
        Dim lngAdded As Integer = 0
        ' Carries the stored flag from the Select Case to SetItemChecked; in passes that add
        ' nothing it keeps an older value, which is never used.
        Dim bln As Boolean = False
        Dim bl As clsBundesland = Nothing

        Try

            ' Clearing first means a repeated fill cannot duplicate entries; Sorted is turned off
            ' so items keep the order in which they are added.
            lstSpalten.Items.Clear()
            lstSpalten.Sorted = False

            '##############################################
            lstSpalten.CheckOnClick = False

            ' Every index from 1 to 9 has a Case, so all nine base columns are always listed.
            For index = 1 To 9
                Select Case index
                    Case 1 : oItem.ShortText = "ID-Beobachtung" : oItem.Tag = "ID_Daten" : bln = _ColumnSettings.ID_Daten
                    Case 2 : oItem.ShortText = "Ringnummer" : oItem.Tag = "Ringnummer" : bln = _ColumnSettings.Ringnummer
                    Case 3 : oItem.ShortText = "Beringung" : oItem.Tag = "Flag_Beringung" : bln = _ColumnSettings.Flag_Beringung
                    Case 4 : oItem.ShortText = "Kategorie" : oItem.Tag = "Kategorie" : bln = _ColumnSettings.Kategorie
                    Case 5 : oItem.ShortText = "Datum" : oItem.Tag = "Datum" : bln = _ColumnSettings.Datum
                    Case 6 : oItem.ShortText = "Art deutsch" : oItem.Tag = "Art_deutsch" : bln = _ColumnSettings.Art_deutsch
                    Case 7 : oItem.ShortText = "Art wissenschaftlich" : oItem.Tag = "Art_wissenschaftlich" : bln = _ColumnSettings.Art_wissenschaftlich
                    Case 8 : oItem.ShortText = "Artengruppe" : oItem.Tag = "Gruppe" : bln = _ColumnSettings.Gruppe
                    Case 9 : oItem.ShortText = "Artenuntergruppe" : oItem.Tag = "Untergruppe" : bln = _ColumnSettings.Untergruppe
                End Select
                ' A Tag of Nothing means no Case set this item, so the item is neither added nor
                ' replaced and stays blank for the next index.
                If oItem.Tag Is Nothing Then
                Else
                    ' Empty tags are also skipped, but the item is then replaced, unlike the
                    ' Nothing case.
                    If Not oItem.Tag.ToString = "" Then
                        lngAdded = lstSpalten.Items.Add(oItem)
                        ' Copies the stored flag into the new item; this raises ItemCheck, which
                        ' _NoToDo makes a no-op during the fill.
                        lstSpalten.SetItemChecked(lngAdded, bln)
                    End If
                    ' A fresh item is needed after each add, because the list keeps a reference to
                    ' the object that was added.
                    oItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                End If
            Next index

            ' All seventeen cases set index2 and bln, and the Tag built below is never empty, so
            ' this block always adds seventeen Red List items.
            For index = 1 To 17
                Select Case index
                    Case 1
                        ' The Case picks which settings property gives the initial check, while
                        ' the Tag comes from index2, so the enum member and the property chosen in
                        ' the same Case must name the same setting for a stored check to show
                        ' correctly.
                        index2 = eBundeslaender.Brandenburg : bln = _ColumnSettings.RL20001
                    Case 2
                        index2 = eBundeslaender.Berlin : bln = _ColumnSettings.RL20002
                    Case 3
                        ' Baden_Wuerttemberg is read from RL20017 while Bayern, one Case later,
                        ' uses RL20003, so the property suffix does not follow the Case number.
                        index2 = eBundeslaender.Baden_Wuerttemberg : bln = _ColumnSettings.RL20017
                    Case 4
                        index2 = eBundeslaender.Bayern : bln = _ColumnSettings.RL20003
                    Case 5
                        index2 = eBundeslaender.Bremen : bln = _ColumnSettings.RL20004
                    Case 6
                        index2 = eBundeslaender.Hessen : bln = _ColumnSettings.RL20005
                    Case 7
                        index2 = eBundeslaender.Hamburg : bln = _ColumnSettings.RL20006
                    Case 8
                        index2 = eBundeslaender.Mecklenburg_Vorpommern : bln = _ColumnSettings.RL20007
                    Case 9
                        index2 = eBundeslaender.Niedersachsen : bln = _ColumnSettings.RL20008
                    Case 10
                        index2 = eBundeslaender.Nordrhein_Westfalen : bln = _ColumnSettings.RL20009
                    Case 11
                        index2 = eBundeslaender.Rheinland_Pfalz : bln = _ColumnSettings.RL20010
                    Case 12
                        index2 = eBundeslaender.Saarland : bln = _ColumnSettings.RL20011
                    Case 13
                        index2 = eBundeslaender.Sachsen : bln = _ColumnSettings.RL20012
                    Case 14
                        index2 = eBundeslaender.Sachsen_Anhalt : bln = _ColumnSettings.RL20013
                    Case 15
                        index2 = eBundeslaender.Schleswig_Holstein : bln = _ColumnSettings.RL20014
                    Case 16
                        index2 = eBundeslaender.Thüringen : bln = _ColumnSettings.RL20015
                    Case 17
                        ' Deutschland comes last, so the whole-country Red List item follows the
                        ' sixteen state items.
                        index2 = eBundeslaender.Deutschland : bln = _ColumnSettings.RL20016
                End Select

                ' clsBundesland supplies the display name for the state, which is appended to
                ' "Rote Liste" in the item text.
                bl = New clsBundesland(index2)
                oItem.ShortText = "Rote Liste " & bl.Name
                ' The Tag is built from the enum's integer value, not from the loop index: a
                ' member with value 20005 would give "RL20005". ItemCheck recognises only
                ' "RL20001" to "RL20017".
                oItem.Tag = "RL" & CInt(index2)
                ' Tag has just been assigned a non-empty string, so both tests here always pass in
                ' this loop.
                If oItem.Tag Is Nothing Then
                Else
                    If Not oItem.Tag.ToString = "" Then
                        lngAdded = lstSpalten.Items.Add(oItem)
                        lstSpalten.SetItemChecked(lngAdded, bln)
                    End If
                    oItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                End If
            Next index


            '##############################################

            For index = 1 To 65
                ' Indexes 1 to 11 have no Case, so oItem keeps a Nothing Tag and those passes add
                ' nothing. Real entries start at Case 12.
                Select Case index
                    ' Tag and display text may differ, as here: the item shows "Natura 2000" but
                    ' stores its state in the FFH property.
                    Case 12 : oItem.ShortText = "Natura 2000" : oItem.Tag = "FFH" : bln = _ColumnSettings.FFH
                    Case 13 : oItem.ShortText = "BNatschG" : oItem.Tag = "BNatschG" : bln = _ColumnSettings.BNatschG
                    Case 14 : oItem.ShortText = "SysCode" : oItem.Tag = "SysCode" : bln = _ColumnSettings.SysCode
                    Case 15 : oItem.ShortText = "SysCode weltweit" : oItem.Tag = "wwSysCode" : bln = _ColumnSettings.wwSysCode
                    Case 16 : oItem.ShortText = "Ortsbezeichnung" : oItem.Tag = "Ortsbezeichnung" : bln = _ColumnSettings.Ortsbezeichnung
                    Case 17 : oItem.ShortText = "Monat" : oItem.Tag = "Monat" : bln = _ColumnSettings.Monat
                    Case 18 : oItem.ShortText = "Jahr" : oItem.Tag = "Jahr" : bln = _ColumnSettings.Jahr
                    Case 19 : oItem.ShortText = "MTB" : oItem.Tag = "MTB" : bln = _ColumnSettings.MTB
                    Case 20 : oItem.ShortText = "Quadrant" : oItem.Tag = "Quadrant" : bln = _ColumnSettings.Quadrant
                    Case 21 : oItem.ShortText = "Raster" : oItem.Tag = "Raster" : bln = _ColumnSettings.Raster
                    Case 22 : oItem.ShortText = "Koordinaten" : oItem.Tag = "xWGS84" : bln = _ColumnSettings.xWGS84
                    Case 23 : oItem.ShortText = "Toleranz" : oItem.Tag = "Toleranz" : bln = _ColumnSettings.Toleranz
                    Case 24 : oItem.ShortText = "Region" : oItem.Tag = "Region" : bln = _ColumnSettings.Region
                    Case 25 : oItem.ShortText = "Höhe" : oItem.Tag = "Hoehe" : bln = _ColumnSettings.Hoehe
                    Case 26 : oItem.ShortText = "Biotop" : oItem.Tag = "Biotop" : bln = _ColumnSettings.Biotop
                    Case 27 : oItem.ShortText = "Beobachter" : oItem.Tag = "Beobachter" : bln = _ColumnSettings.Beobachter
                    Case 28 : oItem.ShortText = "Bestimmer" : oItem.Tag = "Bestimmer" : bln = _ColumnSettings.Bestimmer
                    Case 29 : oItem.ShortText = "Quelle" : oItem.Tag = "Quelle" : bln = _ColumnSettings.Quelle
                    Case 30 : oItem.ShortText = "Verhalten" : oItem.Tag = "Verhalten" : bln = _ColumnSettings.Verhalten
                    Case 31 : oItem.ShortText = "Nachweistyp" : oItem.Tag = "Nachweistyp" : bln = _ColumnSettings.Nachweistyp
                    ' The single-line If governs every statement after Then on the line, so with
                    ' an Access database the item gets no Tag and is skipped. Cases 36 to 38 and
                    ' 46 to 52 follow the same pattern.
                    Case 32 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Reproduktion" : oItem.Tag = "Reproduktion" : bln = _ColumnSettings.Reproduktion
                    Case 33 : oItem.ShortText = "Herkunft" : oItem.Tag = "Herkunft" : bln = _ColumnSettings.Herkunft
                    Case 34 : oItem.ShortText = "Kontakt" : oItem.Tag = "Kontakt" : bln = _ColumnSettings.Kontakt
                    Case 35 : oItem.ShortText = "Erfassungstyp" : oItem.Tag = "Erfassungstyp" : bln = _ColumnSettings.Erfassungstyp
                    Case 36 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Erfassungsname" : oItem.Tag = "Erfassungsname" : bln = _ColumnSettings.Erfassungsname
                    Case 37 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Weitere Beobachter" : oItem.Tag = "WeitereBeobachter" : bln = _ColumnSettings.WeitereBeobachter
                    Case 38 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Qualität" : oItem.Tag = "Qualitaet" : bln = _ColumnSettings.Qualitaet
                    Case 39 : oItem.ShortText = "Sammlung" : oItem.Tag = "Sammlung" : bln = _ColumnSettings.Sammlung
                    ' Atlas, Herausgabegenauigkeit and Verwendung appear only for the Server
                    ' application type on a database that is not Access; VB's And evaluates both
                    ' sides.
                    Case 40 : If _App.Version.AppType = clsEnums.eAppType.Server And Not _App.Database.DBMS = eDBMS.eAccess Then oItem.ShortText = "Atlas" : oItem.Tag = "Atlas" : bln = _ColumnSettings.Atlas
                    Case 41 : If _App.Version.AppType = clsEnums.eAppType.Server And Not _App.Database.DBMS = eDBMS.eAccess Then oItem.ShortText = "Herausgabegenauigkeit" : oItem.Tag = "Herausgabegenauigkeit" : bln = _ColumnSettings.Herausgabegenauigkeit
                    Case 42 : If _App.Version.AppType = clsEnums.eAppType.Server And Not _App.Database.DBMS = eDBMS.eAccess Then oItem.ShortText = "Verwendung" : oItem.Tag = "Verwendung" : bln = _ColumnSettings.Verwendung
                    Case 43 : oItem.ShortText = "Angesalbt" : oItem.Tag = "Allochthonie" : bln = _ColumnSettings.Allochthonie
                    Case 44 : oItem.ShortText = "Anzahl" : oItem.Tag = "Anzahl" : bln = _ColumnSettings.Anzahl
                    Case 45 : oItem.ShortText = "Einheit" : oItem.Tag = "Einheit" : bln = _ColumnSettings.Einheit
                    Case 46 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Besatz" : oItem.Tag = "Besatz" : bln = _ColumnSettings.Besatz
                    Case 47 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Revierstatus" : oItem.Tag = "Revierstatus" : bln = _ColumnSettings.Revierstatus
                    Case 48 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Quartiertyp" : oItem.Tag = "Quartiertyp" : bln = _ColumnSettings.Quartiertyp
                    Case 49 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Stadium" : oItem.Tag = "Stadium" : bln = _ColumnSettings.Stadium
                    Case 50 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Substrat" : oItem.Tag = "Substrat" : bln = _ColumnSettings.Substrat
                    Case 51 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Substratzustand" : oItem.Tag = "Substratzustand" : bln = _ColumnSettings.Substratzustand
                    Case 52 : If _App.Database.DBMS <> eDBMS.eAccess Then oItem.ShortText = "Wuchsstelle" : oItem.Tag = "Wuchsstelle" : bln = _ColumnSettings.Wuchsstelle
                    Case 53 : oItem.ShortText = "Details zur Anzahl" : oItem.Tag = "Details" : bln = _ColumnSettings.Details
                    Case 54 : oItem.ShortText = "Anzahl männlich" : oItem.Tag = "AnzahlMaennl" : bln = _ColumnSettings.AnzahlMaennl
                    Case 55 : oItem.ShortText = "Anzahl weiblich" : oItem.Tag = "AnzahlWeibl" : bln = _ColumnSettings.AnzahlWeibl
                    Case 56 : oItem.ShortText = "Anzahl blühend" : oItem.Tag = "AnzahlBluehend" : bln = _ColumnSettings.AnzahlBluehend
                    Case 57 : oItem.ShortText = "Anzahl nicht blühend" : oItem.Tag = "AnzahlNichtBluehend" : bln = _ColumnSettings.AnzahlNichtBluehend
                    Case 58 : oItem.ShortText = "Bemerkung" : oItem.Tag = "Bemerkung" : bln = _ColumnSettings.Bemerkung
                    Case 59 : oItem.ShortText = "Merkmal" : oItem.Tag = "Merkmal" : bln = _ColumnSettings.Merkmal
                    Case 60 : oItem.ShortText = "Filter" : oItem.Tag = "Flag_Filter" : bln = _ColumnSettings.Flag_Filter
                    ' Compares enum values by order, so the Export column is offered only to
                    ' application types whose value is greater than Professional.
                    Case 61 : If _App.Version.AppType > clsEnums.eAppType.Professional Then oItem.ShortText = "Export" : oItem.Tag = "Flag_Export" : bln = _ColumnSettings.Flag_Export
                    ' Lock protection is listed only when three conditions hold together: Server
                    ' application type, the user's AllowLockItems right and a SQL Server database.
                    Case 62 : If _App.Version.AppType = clsEnums.eAppType.Server And _App.UserRights.AllowLockItems And _App.Database.DBMS = eDBMS.eSQLServer Then oItem.ShortText = "Änderungsschutz" : oItem.Tag = "ID_LockType" : bln = _ColumnSettings.ID_LockType
                    Case 63 : oItem.ShortText = "Synchronisation" : oItem.Tag = "Flag_Service" : bln = _ColumnSettings.Flag_Service
                    Case 64 : oItem.ShortText = "Erstellungsdatum" : oItem.Tag = "Date_Create" : bln = _ColumnSettings.Date_Create
                    Case 65 : oItem.ShortText = "Änderungsdatum" : oItem.Tag = "Date_Changed" : bln = _ColumnSettings.Date_Changed
                End Select
                ' Same add-or-skip rule as the earlier blocks, so columns whose conditions failed
                ' leave no gap in the list.
                If oItem.Tag Is Nothing Then
                Else
                    If Not oItem.Tag.ToString = "" Then
                        lngAdded = lstSpalten.Items.Add(oItem)
                        lstSpalten.SetItemChecked(lngAdded, bln)
                    End If
                    oItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                End If
            Next index

            ' The whole block of measurement, age and flight columns is left out for Access
            ' databases.
            If _App.Database.DBMS <> eDBMS.eAccess Then
                ' Index 5 has no Case, so this loop adds at most 26 items.
                For index = 1 To 27
                    Select Case index
                        Case 1 : oItem.ShortText = "Gewicht" : oItem.Tag = "Masse" : bln = _ColumnSettings.Masse
                        Case 2 : oItem.ShortText = "Länge Daumen" : oItem.Tag = "LenDaumen" : bln = _ColumnSettings.LenDaumen
                        Case 3 : oItem.ShortText = "Länge Unterarm" : oItem.Tag = "LenUnterarm" : bln = _ColumnSettings.LenUnterarm
                        Case 4 : oItem.ShortText = "Länge 5. Finger" : oItem.Tag = "Len5Finger" : bln = _ColumnSettings.Len5Finger
                        ' The Alter item starts at index 6 because nothing is assigned to index 5.
                        Case 6 : oItem.ShortText = "Alter" : oItem.Tag = "Alter" : bln = _ColumnSettings.Alter
                        Case 7 : oItem.ShortText = "Geburtszeitpunkt" : oItem.Tag = "Geburt" : bln = _ColumnSettings.Geburt
                        Case 8 : oItem.ShortText = "Lebensalter" : oItem.Tag = "Lebensalter" : bln = _ColumnSettings.Lebensalter
                        Case 9 : oItem.ShortText = "Geschlecht" : oItem.Tag = "ID_Geschlecht" : bln = _ColumnSettings.ID_Geschlecht
                        Case 10 : oItem.ShortText = "Unklare Meldung" : oItem.Tag = "ID_UnklareMeldung" : bln = _ColumnSettings.ID_UnklareMeldung
                        Case 11 : oItem.ShortText = "Publiziert" : oItem.Tag = "Flag_Publiziert" : bln = _ColumnSettings.Flag_Publiziert
                        Case 12 : oItem.ShortText = "Benachrichtigt" : oItem.Tag = "Flag_Benachrichtigt" : bln = _ColumnSettings.Flag_Benachrichtigt
                        Case 13 : oItem.ShortText = "Aktenzeichen" : oItem.Tag = "Aktenzeichen" : bln = _ColumnSettings.Aktenzeichen
                        ' The "Not Access" part always holds inside this block, so in effect only
                        ' the Server application type decides whether Zentrale is shown.
                        Case 14 : If _App.Version.AppType = clsEnums.eAppType.Server And Not _App.Database.DBMS = eDBMS.eAccess Then oItem.ShortText = "Zentrale" : oItem.Tag = "Zentrale" : bln = _ColumnSettings.Zentrale
                        Case 15 : oItem.ShortText = "BatBase Biotop" : oItem.Tag = "BatBase_Biotop" : bln = _ColumnSettings.BatBase_Biotop
                        Case 16 : oItem.ShortText = "Habitat" : oItem.Tag = "Habitat" : bln = _ColumnSettings.Habitat
                        Case 17 : oItem.ShortText = "Zeitdifferenz" : oItem.Tag = "Zeitdifferenz" : bln = _ColumnSettings.Zeitdifferenz
                        Case 18 : oItem.ShortText = "Tagesdifferenz" : oItem.Tag = "Tagesdifferenz" : bln = _ColumnSettings.Tagesdifferenz
                        Case 19 : oItem.ShortText = "Flugstrecke" : oItem.Tag = "Flugstrecke" : bln = _ColumnSettings.Flugstrecke
                        Case 20 : oItem.ShortText = "Flugrichtung" : oItem.Tag = "Flugrichtung" : bln = _ColumnSettings.Flugrichtung
                        Case 21 : oItem.ShortText = "wwZeitdifferenz" : oItem.Tag = "wwZeitdifferenz" : bln = _ColumnSettings.wwZeitdifferenz
                        Case 22 : oItem.ShortText = "wwTagesdifferenz" : oItem.Tag = "wwTagesdifferenz" : bln = _ColumnSettings.wwTagesdifferenz
                        Case 23 : oItem.ShortText = "wwFlugstrecke" : oItem.Tag = "wwFlugstrecke" : bln = _ColumnSettings.wwFlugstrecke
                        Case 24 : oItem.ShortText = "wwFlugrichtung" : oItem.Tag = "wwFlugrichtung" : bln = _ColumnSettings.wwFlugrichtung
                        Case 25 : oItem.ShortText = "Körperseite" : oItem.Tag = "Koerperseite" : bln = _ColumnSettings.Koerperseite
                        Case 26 : oItem.ShortText = "Verletzung" : oItem.Tag = "Verletzung" : bln = _ColumnSettings.Verletzung
                        Case 27 : oItem.ShortText = "Aktueller Zustand" : oItem.Tag = "AktuellerZustand" : bln = _ColumnSettings.AktuellerZustand
                    End Select
                    If oItem.Tag Is Nothing Then
                    Else
                        If Not oItem.Tag.ToString = "" Then
                            lngAdded = lstSpalten.Items.Add(oItem)
                            lstSpalten.SetItemChecked(lngAdded, bln)
                        End If
                        oItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                    End If
                Next index
            End If
            '##############################################

            _ReadSettings = True
            ' Reached only after every block has finished, so _ReadSettings is set only by a
            ' complete fill.
            Return True

        Catch ex As Exception
            ' On failure _ReadSettings stays false, so the next LoadData call clears the list and
            ' tries the whole fill again.
            Return False


        End Try
    End Function

    ''' <summary>
    ''' Copies a user's check change into the settings property named by the item's Tag. ItemCheck
    ''' fires before the list applies the change, so e.NewValue holds the state being set, not the
    ''' current one.
    ''' </summary>
    Private Sub lstSpalten_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstSpalten.ItemCheck
        Try
            ' Checks set while LoadData fills the list only mirror the stored values.
            If _NoToDo Then Exit Sub

            ' Set before the tag is examined, so any check event outside a fill marks the panel
            ' changed, even one whose tag matches no Case.
            _HasChanged = True

            ' The item is looked up by e.Index, and its Tag, not its position, picks the setting,
            ' so the mapping still holds after the list has been sorted.
            Dim item As ComponentFactory.Krypton.Toolkit.KryptonListItem = CType(lstSpalten.Items(e.Index), ComponentFactory.Krypton.Toolkit.KryptonListItem)

            ' Both sides are upper-cased, so tags match whatever their case. An item without a Tag
            ' would throw here, and the empty Catch would end the handler after HasChanged was
            ' already set.
            Select Case item.Tag.ToString.ToUpper
                ' CUInt turns the CheckState into its number: Unchecked gives 0 and Checked gives
                ' 1. Checking "Datum" therefore stores 1 in _ColumnSettings.Datum.
                Case "ID_Daten".ToUpper : _ColumnSettings.ID_Daten = CUInt(e.NewValue)
                Case "Ringnummer".ToUpper : _ColumnSettings.Ringnummer = CUInt(e.NewValue)
                Case "Flag_Beringung".ToUpper : _ColumnSettings.Flag_Beringung = CUInt(e.NewValue)
                Case "Kategorie".ToUpper : _ColumnSettings.Kategorie = CUInt(e.NewValue)
                Case "Datum".ToUpper : _ColumnSettings.Datum = CUInt(e.NewValue)
                Case "Art_deutsch".ToUpper : _ColumnSettings.Art_deutsch = CUInt(e.NewValue)
                Case "Art_wissenschaftlich".ToUpper : _ColumnSettings.Art_wissenschaftlich = CUInt(e.NewValue)
                Case "Gruppe".ToUpper : _ColumnSettings.Gruppe = CUInt(e.NewValue)
                Case "Untergruppe".ToUpper : _ColumnSettings.Untergruppe = CUInt(e.NewValue)
                    '##########################################################################################################
                Case "RL20001".ToUpper : _ColumnSettings.RL20001 = CUInt(e.NewValue)
                ' The RL cases compare against the Tags FillList builds from "RL" plus the enum's
                ' integer value; a Tag outside RL20001 to RL20017 matches no Case and changes no
                ' setting.
                Case "RL20002".ToUpper : _ColumnSettings.RL20002 = CUInt(e.NewValue)
                Case "RL20003".ToUpper : _ColumnSettings.RL20003 = CUInt(e.NewValue)
                Case "RL20004".ToUpper : _ColumnSettings.RL20004 = CUInt(e.NewValue)
                Case "RL20005".ToUpper : _ColumnSettings.RL20005 = CUInt(e.NewValue)
                Case "RL20006".ToUpper : _ColumnSettings.RL20006 = CUInt(e.NewValue)
                Case "RL20007".ToUpper : _ColumnSettings.RL20007 = CUInt(e.NewValue)
                Case "RL20008".ToUpper : _ColumnSettings.RL20008 = CUInt(e.NewValue)
                Case "RL20009".ToUpper : _ColumnSettings.RL20009 = CUInt(e.NewValue)
                Case "RL20010".ToUpper : _ColumnSettings.RL20010 = CUInt(e.NewValue)
                Case "RL20011".ToUpper : _ColumnSettings.RL20011 = CUInt(e.NewValue)
                Case "RL20012".ToUpper : _ColumnSettings.RL20012 = CUInt(e.NewValue)
                Case "RL20013".ToUpper : _ColumnSettings.RL20013 = CUInt(e.NewValue)
                Case "RL20014".ToUpper : _ColumnSettings.RL20014 = CUInt(e.NewValue)
                Case "RL20015".ToUpper : _ColumnSettings.RL20015 = CUInt(e.NewValue)
                Case "RL20016".ToUpper : _ColumnSettings.RL20016 = CUInt(e.NewValue)
                Case "RL20017".ToUpper : _ColumnSettings.RL20017 = CUInt(e.NewValue)
                    '##########################################################################################################
                Case "FFH".ToUpper : _ColumnSettings.FFH = CUInt(e.NewValue)
                Case "BNatschG".ToUpper : _ColumnSettings.BNatschG = CUInt(e.NewValue)
                    '##########################################################################################################
                Case "SysCode".ToUpper : _ColumnSettings.SysCode = CUInt(e.NewValue)
                Case "wwSysCode".ToUpper : _ColumnSettings.wwSysCode = CUInt(e.NewValue)
                Case "Ortsbezeichnung".ToUpper : _ColumnSettings.Ortsbezeichnung = CUInt(e.NewValue)
                Case "Monat".ToUpper : _ColumnSettings.Monat = CUInt(e.NewValue)
                Case "Jahr".ToUpper : _ColumnSettings.Jahr = CUInt(e.NewValue)
                Case "MTB".ToUpper : _ColumnSettings.MTB = CUInt(e.NewValue)
                Case "Quadrant".ToUpper : _ColumnSettings.Quadrant = CUInt(e.NewValue)
                Case "Raster".ToUpper : _ColumnSettings.Raster = CUInt(e.NewValue)
                Case "xWGS84".ToUpper : _ColumnSettings.xWGS84 = CUInt(e.NewValue)
                Case "Toleranz".ToUpper : _ColumnSettings.Toleranz = CUInt(e.NewValue)
                Case "Region".ToUpper : _ColumnSettings.Region = CUInt(e.NewValue)
                Case "Hoehe".ToUpper : _ColumnSettings.Hoehe = CUInt(e.NewValue)
                Case "Biotop".ToUpper : _ColumnSettings.Biotop = CUInt(e.NewValue)
                    '##########################################################################################################
                Case "Beobachter".ToUpper : _ColumnSettings.Beobachter = CUInt(e.NewValue)
                Case "Bestimmer".ToUpper : _ColumnSettings.Bestimmer = CUInt(e.NewValue)
                Case "Quelle".ToUpper : _ColumnSettings.Quelle = CUInt(e.NewValue)
                Case "Verhalten".ToUpper : _ColumnSettings.Verhalten = CUInt(e.NewValue)
                Case "Nachweistyp".ToUpper : _ColumnSettings.Nachweistyp = CUInt(e.NewValue)
                Case "Reproduktion".ToUpper : _ColumnSettings.Reproduktion = CUInt(e.NewValue)
                Case "Herkunft".ToUpper : _ColumnSettings.Herkunft = CUInt(e.NewValue)
                Case "Kontakt".ToUpper : _ColumnSettings.Kontakt = CUInt(e.NewValue)
                Case "Erfassungstyp".ToUpper : _ColumnSettings.Erfassungstyp = CUInt(e.NewValue)
                Case "Erfassungsname".ToUpper : _ColumnSettings.Erfassungsname = CUInt(e.NewValue)
                Case "WeitereBeobachter".ToUpper : _ColumnSettings.WeitereBeobachter = CUInt(e.NewValue)
                Case "Qualitaet".ToUpper : _ColumnSettings.Qualitaet = CUInt(e.NewValue)
                Case "Sammlung".ToUpper : _ColumnSettings.Sammlung = CUInt(e.NewValue)
                    '##########################################################################################################
                Case "Atlas".ToUpper : _ColumnSettings.Atlas = CUInt(e.NewValue)
                Case "Herausgabegenauigkeit".ToUpper : _ColumnSettings.Herausgabegenauigkeit = CUInt(e.NewValue)
                Case "Verwendung".ToUpper : _ColumnSettings.Verwendung = CUInt(e.NewValue)
                Case "Allochthonie".ToUpper : _ColumnSettings.Allochthonie = CUInt(e.NewValue)
                Case "Anzahl".ToUpper : _ColumnSettings.Anzahl = CUInt(e.NewValue)
                Case "Einheit".ToUpper : _ColumnSettings.Einheit = CUInt(e.NewValue)
                Case "Besatz".ToUpper : _ColumnSettings.Besatz = CUInt(e.NewValue)
                Case "Revierstatus".ToUpper : _ColumnSettings.Revierstatus = CUInt(e.NewValue)
                Case "Quartiertyp".ToUpper : _ColumnSettings.Quartiertyp = CUInt(e.NewValue)
                Case "Stadium".ToUpper : _ColumnSettings.Stadium = CUInt(e.NewValue)
                Case "Substrat".ToUpper : _ColumnSettings.Substrat = CUInt(e.NewValue)
                Case "Substratzustand".ToUpper : _ColumnSettings.Substratzustand = CUInt(e.NewValue)
                Case "Wuchsstelle".ToUpper : _ColumnSettings.Wuchsstelle = CUInt(e.NewValue)
                Case "Details".ToUpper : _ColumnSettings.Details = CUInt(e.NewValue)
                Case "AnzahlMaennl".ToUpper : _ColumnSettings.AnzahlMaennl = CUInt(e.NewValue)
                Case "AnzahlWeibl".ToUpper : _ColumnSettings.AnzahlWeibl = CUInt(e.NewValue)
                Case "AnzahlBluehend".ToUpper : _ColumnSettings.AnzahlBluehend = CUInt(e.NewValue)
                Case "AnzahlNichtBluehend".ToUpper : _ColumnSettings.AnzahlNichtBluehend = CUInt(e.NewValue)
                    '##########################################################################################################
                Case "Bemerkung".ToUpper : _ColumnSettings.Bemerkung = CUInt(e.NewValue)
                Case "Merkmal".ToUpper : _ColumnSettings.Merkmal = CUInt(e.NewValue)
                    '##########################################################################################################
                Case "Flag_Filter".ToUpper : _ColumnSettings.Flag_Filter = CUInt(e.NewValue)
                Case "Flag_Export".ToUpper : _ColumnSettings.Flag_Export = CUInt(e.NewValue)
                Case "Flag_Service".ToUpper : _ColumnSettings.Flag_Service = CUInt(e.NewValue)
                Case "ID_LockType".ToUpper : _ColumnSettings.ID_LockType = CUInt(e.NewValue)
                    '##########################################################################################################
                Case "Date_Create".ToUpper : _ColumnSettings.Date_Create = CUInt(e.NewValue)
                Case "Date_Changed".ToUpper : _ColumnSettings.Date_Changed = CUInt(e.NewValue)
                ' Case order has no effect on the result, because each Tag matches exactly one
                ' Case.
                Case "Geburt".ToUpper : _ColumnSettings.Geburt = CUInt(e.NewValue)

                    '##########################################################################################################
                Case "LenDaumen".ToUpper : _ColumnSettings.LenDaumen = CUInt(e.NewValue)
                Case "LenUnterarm".ToUpper : _ColumnSettings.LenUnterarm = CUInt(e.NewValue)
                Case "Len5Finger".ToUpper : _ColumnSettings.Len5Finger = CUInt(e.NewValue)
                Case "Alter".ToUpper : _ColumnSettings.Alter = CUInt(e.NewValue)
                Case "Masse".ToUpper : _ColumnSettings.Masse = CUInt(e.NewValue)
                Case "Lebensalter".ToUpper : _ColumnSettings.Lebensalter = CUInt(e.NewValue)
                Case "ID_Geschlecht".ToUpper : _ColumnSettings.ID_Geschlecht = CUInt(e.NewValue)
                Case "ID_UnklareMeldung".ToUpper : _ColumnSettings.ID_UnklareMeldung = CUInt(e.NewValue)
                Case "Flag_Publiziert".ToUpper : _ColumnSettings.Flag_Publiziert = CUInt(e.NewValue)
                Case "Flag_Benachrichtigt".ToUpper : _ColumnSettings.Flag_Benachrichtigt = CUInt(e.NewValue)
                Case "Aktenzeichen".ToUpper : _ColumnSettings.Aktenzeichen = CUInt(e.NewValue)
                Case "Zentrale".ToUpper : _ColumnSettings.Zentrale = CUInt(e.NewValue)
                Case "Zeitdifferenz".ToUpper : _ColumnSettings.Zeitdifferenz = CUInt(e.NewValue)
                Case "Tagesdifferenz".ToUpper : _ColumnSettings.Tagesdifferenz = CUInt(e.NewValue)
                Case "Flugstrecke".ToUpper : _ColumnSettings.Flugstrecke = CUInt(e.NewValue)
                Case "Flugrichtung".ToUpper : _ColumnSettings.Flugrichtung = CUInt(e.NewValue)
                Case "wwZeitdifferenz".ToUpper : _ColumnSettings.wwZeitdifferenz = CUInt(e.NewValue)
                Case "wwTagesdifferenz".ToUpper : _ColumnSettings.wwTagesdifferenz = CUInt(e.NewValue)
                Case "wwFlugstrecke".ToUpper : _ColumnSettings.wwFlugstrecke = CUInt(e.NewValue)
                Case "wwFlugrichtung".ToUpper : _ColumnSettings.wwFlugrichtung = CUInt(e.NewValue)
                Case "Koerperseite".ToUpper : _ColumnSettings.Koerperseite = CUInt(e.NewValue)
                Case "Verletzung".ToUpper : _ColumnSettings.Verletzung = CUInt(e.NewValue)
                Case "AktuellerZustand".ToUpper : _ColumnSettings.AktuellerZustand = CUInt(e.NewValue)
                Case "BatBase_Biotop".ToUpper : _ColumnSettings.BatBase_Biotop = CUInt(e.NewValue)
                Case "Habitat".ToUpper : _ColumnSettings.Habitat = CUInt(e.NewValue)
            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the list's look in step with the application-wide Krypton palette whenever that
    ''' palette changes.
    ''' </summary>
    Private Sub KryptonManager_GlobalPaletteChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KryptonManager.GlobalPaletteChanged
        Select Case KryptonManager.GlobalPaletteMode
            Case ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalSystem
                lstSpalten.PaletteMode = PaletteMode.Global
            Case ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
                ' Only the Office2007Blue global mode gives the list its own fixed palette; every
                ' other mode, including Case Else, lets it follow the global palette.
                lstSpalten.PaletteMode = PaletteMode.Office2010Blue
            Case ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalOffice2003
                lstSpalten.PaletteMode = PaletteMode.Global
            Case Else
                lstSpalten.PaletteMode = PaletteMode.Global
        End Select
    End Sub

    ''' <summary>
    ''' Sorts the column list alphabetically once; the button then disappears, and since FillList
    ''' runs only once, the sorted order stays for the life of the control.
    ''' </summary>
    Private Sub cmdSorted_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSorted.Click
        Try
            ' Sorting moves items, but each keeps its Tag and check state, so ItemCheck still
            ' updates the right setting afterwards.
            lstSpalten.Sorted = True
            ' The button is disabled as well as hidden, so it cannot trigger a second sort.
            Me.cmdSorted.Enabled = ButtonEnabled.False
            Me.cmdSorted.Visible = False

        Catch ex As Exception

        End Try
    End Sub
End Class
