' Lets the user browse, edit and save one Aufnahme record, split across four sections
' (Genehmigung, Probestelle, Befischung, Beobachtungswerte), with the Fangprotokoll list of
' observations below and a detail column showing either a map (Karte) or Standardwerte. Assigning
' Application resets the cached objects, hands the application to every part and runs InitControl
' once. LoadData saves pending edits, switches the current key and calls RefreshData, which pushes
' the state into the sections through VerteileZustand. Store runs WriteDataToAufnahme, CanStore,
' the Aufnahme's own Store and StoreAufnahmeDetails, in that order. The lazily built Aufnahme, Ort
' and AddInDataList objects are rebound to the current keys on each access. Dialogs, map editing
' and lock changes are left to the host through events.
Imports DevExpress.XtraLayout
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class Fischkataster
   Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region " Konstanten "

   'Konstanten für die Registry
   Private Const cRegistryName As String = "UserControls.Fischkataster"

   'Kennungen für die Schaltflaechen
   Private Const cKnopf_Lock As String = "Lock"
   ''' <summary>
   ''' Each identifier is passed to Kopfschaltflaechen when its button is created and is matched
   ''' against KennungVon(e) in the button handlers, so every value must stay distinct from the
   ''' other button identifiers.
   ''' </summary>
   Private Const cKnopf_AufnahmeSearch As String = "AufnahmeSearch"
   Private Const cKnopf_OrtEdit As String = "OrtEdit"
   Private Const cKnopf_OrtShowMap As String = "OrtShowMap"
   Private Const cKnopf_KarteVerorten As String = "KarteVerorten"
   Private Const cKnopf_Koordinatenassistent As String = "Koordinatenassistent"
   Private Const cKnopf_SaveData As String = "SaveData"

   'Konstanten zur Ausrichtung
   Private Const cMindestbreite As Integer = 640     ' Mindestbreite des gesamten Layouts
   ''' <summary>
   ''' Minimum height of the list row in SetzeMindestmass, in logical units that are scaled with
   ''' LogicalToDeviceUnits before use.
   ''' </summary>
   Private Const cMindesthoeheListe As Integer = 140 ' Mindesthöhe des Fangprotokolls

   ''' <summary>
   ''' Added once per column in SetzeMindestmass for the gap between the two stacked sections.
   ''' </summary>
   Private Const cAbstandBereiche As Integer = 12    ' Abstand zwischen den Bereichen einer Spalte
   ''' <summary>
   ''' Added on top of the taller of the two section columns to leave room for the header of
   ''' grpDaten.
   ''' </summary>
   Private Const cKopfDatenbereich As Integer = 60   ' Zuschlag für den Kopf des Daten-Bereiches
   ''' <summary>
   ''' Counted into the total minimum height between the data row and the list row.
   ''' </summary>
   Private Const cBreiteSplitter As Integer = 10     ' Breite der Splitter

   ''' <summary>
   ''' Percentage of the combined grpDaten and grpDetail width given to grpDaten; with 1000 pixels
   ''' in total, 70 gives grpDaten 700 pixels.
   ''' </summary>
   Private Const cAnteilDatenVorgabe As Integer = 70 ' Standard-Anteil der Datenspalten an der gesamten Breite in Prozent
   ''' <summary>
   ''' Applied as the minimum width of both itemKarte and itemStandardwerte in
   ''' SetzeMindestbreiteDetail.
   ''' </summary>
   Private Const cMindestbreiteDetail As Integer = 280 ' So breit sollen die Detail-Werte mindestens sein


#End Region


#Region " Events "

   ''' <summary>
   ''' These events hand actions to the host, which opens the dialogs, the map and the lock
   ''' handling; the control only decides when each event may be raised.
   ''' </summary>
   Public Event IsWriteProtectedChanged()
   Public Event IsPreserveOrtChanged()
   Public Event AufnahmeChanged()
   ''' <summary>
   ''' A handler sets Cancel to True to stop Navigate before any query runs or any record is saved.
   ''' </summary>
   Public Event Navigating(ByRef Cancel As Boolean)
   ''' <summary>
   ''' Raised only after the current record has been saved, so the host can work with a stored
   ''' Aufnahme.
   ''' </summary>
   Public Event AddBeobachtung(ByVal IsNegativNachweis As Boolean, ByVal IsNichtKartiert As Boolean, ByVal IsBeifang As Boolean, ByVal ID_Kategorie As clsEnums.eKategorie)
   Public Event EditBeobachtung(ByVal GUID_Daten As String, ByVal CanEdit As Boolean)
   Public Event SelectionChanged()
   Public Event SearchAufnahme()
   Public Event EditOrt(ByVal GUID_Ort As String)
   Public Event ShowInMap(ByVal GUID_Ort As String)
   Public Event ShowDatensatz(ByVal GUID_Daten As String)
   ''' <summary>
   ''' Carries the current start point and the present edit permission, so the host can open the map
   ''' read-only.
   ''' </summary>
   Public Event EditInMap(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal GUID_Ort As String, ByVal CanEdit As Boolean)
   ''' <summary>
   ''' Raised with the inverted lock state after a successful save; _IsLocked itself is only re-read
   ''' from LockItems in RefreshData.
   ''' </summary>
   Public Event SetNewLockStatus(ByVal NewStatus As Boolean)
   Public Event EditArt(ByVal GUID_Daten As String)
   Public Event EditAufnahme(ByVal GUID_Daten As String)


#End Region


#Region " Variablen "

   ''' <summary>
   ''' Cached objects, created against _App; the Application setter clears all of them so that none
   ''' keeps a reference to an earlier application.
   ''' </summary>
   Private _App As clsApplication = Nothing
   Private _Aufnahme As clsAufnahme = Nothing
   Private _Ort As clsOrt = Nothing
   Private _AddInDataList As clsAddInDataList = Nothing

   ''' <summary>
   ''' Start point of the record; it is created lazily in several places and copied into the
   ''' Aufnahme's xWGS84 and yWGS84 by WriteDataToAufnahme.
   ''' </summary>
   Private _Fundpunkt As clsFundpunkt = Nothing

   ''' <summary>
   ''' Cancel uses this key to return to the record that was shown before a new one was started.
   ''' </summary>
   Private _GUID_Aufnahme As String = ""      'Aktuell gültiger Schlüssel zur Aufnahme
   Private _GUID_Aufnahme_Last As String = "" 'Zuletzt gültiger Schlüssel einer Aufnahme
   ''' <summary>
   ''' Set by LoadData; together with an empty _GUID_Aufnahme it marks an unsaved new record.
   ''' </summary>
   Private _Aufnahme_IsNew As Boolean = False
   ''' <summary>
   ''' Set from a row count in RefreshData and again from the list in Fangprotokoll_ListeGeladen.
   ''' </summary>
   Private _Aufnahme_HasData As Boolean = False
   Private _GUID_Ort As String = ""           'Aktuell gültiger Schlüssel zum Ort

   ''' <summary>
   ''' Keeps InitControl to a single run, even when Application is assigned again.
   ''' </summary>
   Private _IsInit As Boolean = False
   Private _IsWriteProtected As Boolean = False
   ''' <summary>
   ''' Re-read from LockItems.Group_Locked in every RefreshData on a loaded record.
   ''' </summary>
   Private _IsLocked As Boolean = False               'Gesperrte Aufnahme
   ''' <summary>
   ''' While True, grpDaten_CustomButtonChecked ignores toggles, so a button state set by code does
   ''' not trigger a lock change.
   ''' </summary>
   Private _IsZustandSetzen As Boolean

   ''' <summary>
   ''' Re-entry guard for SetzeSpaltenaufteilung; it also tells the splitter handler that a position
   ''' change came from code and not from the mouse.
   ''' </summary>
   Private _IsSpaltenaufteilungSetzen As Boolean = False
   ''' <summary>
   ''' Collapses many SizeChanged events into one queued SetzeSpaltenaufteilung call.
   ''' </summary>
   Private _IsSpaltenaufteilungAngefordert As Boolean = False
   ''' <summary>
   ''' Share of grpDaten in percent; a mouse drag stores a value clamped to 20..90, and
   ''' LadeAufteilung resets it to the default.
   ''' </summary>
   Private _AnteilDaten As Integer = cAnteilDatenVorgabe

   Private _NavigationInProgress As Boolean = False
   Private _LoadInProgress As Boolean = False

   ''' <summary>
   ''' Written by the DetailModus setter, but the getter always reads the registry, so this field is
   ''' not what the control uses.
   ''' </summary>
   Private _DetailModus As eDetailModus = eDetailModus.None

   Private _frmSearchOrte As frmSearchOrte = Nothing

   ''' <summary>
   ''' Fixed order of the four sections; every loop runs over them in this order, which decides
   ''' which section writes, checks and stores first.
   ''' </summary>
   Private ReadOnly _Bereiche As List(Of IFischkatasterBereich)

#End Region


   Public Sub New()

      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()

      'Liste der Bereiche
      Dim L As New List(Of IFischkatasterBereich)
      ' The sections are fields created by InitializeComponent, so they exist only after that
      ' call; the order added here is the order used everywhere.
      L.Add(Genehmigung)
      L.Add(Probestelle)
      L.Add(Befischung)
      L.Add(Beobachtungswerte)

      _Bereiche = L

      'Kopfschaltflächen anlegen
      KopfschaltflaechenAnlegen()

   End Sub

   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property IsLocked() As Boolean
      Get
         Return _IsLocked
      End Get
   End Property

   ''' <summary>
   ''' The mode is kept per user in the registry and is read on every access; without an application
   ''' the map view is assumed.
   ''' </summary>
   <System.ComponentModel.Browsable(False)>
   <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
   Public Property DetailModus() As eDetailModus
      Get
         If _App Is Nothing Then Return eDetailModus.MapViewer

         ' The default is passed as the enum converted to a string, and the stored string is
         ' converted back to the enum with CType.
         Return CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailModus", CStr(eDetailModus.MapViewer)), eDetailModus)
      End Get
      Set(value As eDetailModus)
         ' Without an application the new value is dropped, because there is nowhere to persist
         ' it.
         If _App Is Nothing Then Exit Property

         _DetailModus = value
         _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailModus", CStr(_DetailModus))
         ' RefreshDesign switches the visible detail item, and RefreshMap then redraws only if the
         ' new mode is the map.
         RefreshDesign()
         RefreshMap()
      End Set
   End Property

   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property Fundpunkt() As clsFundpunkt
      Get
         ' Created on first access, so callers never get Nothing from this property.
         If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

         Return _Fundpunkt
      End Get
   End Property

   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property GUID_Daten_Selected As String
      Get
         Return Fangprotokoll.GUID_Daten_Selected
      End Get
   End Property


   <System.ComponentModel.Browsable(False)>
   <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
   Public Property Application() As clsApplication
      Get
         Return _App
      End Get
      Set(App As clsApplication)
         ' Assigning Nothing is ignored and leaves the current application and caches as they
         ' were.
         If App Is Nothing Then Exit Property

         _App = App

         'Zwischengespeicherte Objekte zurücksetzen
         _Ort = Nothing
         _Aufnahme = Nothing
         _AddInDataList = Nothing
         _Fundpunkt = Nothing

         'Jedem Teilbereich die Application mitteilen
         For Each Bereich As IFischkatasterBereich In _Bereiche
            Bereich.Application = _App
         Next Bereich

         'Liste zuweisen
         Fangprotokoll.AddInDataList = AddInDataList

         'Alles weitere aufbauen
         InitControl()

         ' The detail controls are assigned after InitControl, whose RefreshDesign has already
         ' decided which of them is visible.
         Karte.Application = _App
         Standardwerte.Application = _App

      End Set
   End Property

   ''' <summary>
   ''' One search dialog is stored in Application.Objects and reused; its filter settings are
   ''' reapplied on every access, so the state the stored instance was left in is overwritten before
   ''' each use.
   ''' </summary>
   Private ReadOnly Property SearchOrte() As frmSearchOrte
      Get
         If _frmSearchOrte Is Nothing Then
            If Application.Objects.Exists(clsApplication_Objects.eObjects.OrtSearch) = False Then
               Application.Objects.AddObject(clsApplication_Objects.eObjects.OrtSearch, New frmSearchOrte(Application, "", ""))
            End If
            _frmSearchOrte = DirectCast(Application.Objects.GetObject(clsApplication_Objects.eObjects.OrtSearch), frmSearchOrte)
         End If
         With _frmSearchOrte
            .Include_Gliederung = False
            .Include_Regionen = False
            .Include_Ortstypen = False
            .Include_ID_Ortstypen_Set(0)
            .Filter_ID_Ortstypen_Set(0)
            .Filter_ID_Ortstyp = 18       'Im Fischkataster nur Fangstellen
            .Filter_Ortstyp_Enabled = True
            .MultiSelect = False
            .IsShowVerknuepfungsmodus = False
            .ParentRegistryName = cRegistryName
         End With

         Return _frmSearchOrte
      End Get
   End Property

   ''' <summary>
   ''' With an empty key this returns Nothing unless a new record is flagged; in that case a
   ''' clsAufnahme with an empty key is created. A single object is kept and re-keyed whenever the
   ''' current key changes, instead of a new one being built.
   ''' </summary>
   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property Aufnahme() As clsAufnahme
      Get
         'Nur Aufnahmen mit gültigem Schlüssel
         If clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) Then
            If _Aufnahme_IsNew = False Then Return Nothing
         End If

         'Objekt anlegen oder auf den aktuellen Schlüssel setzen
         If _Aufnahme Is Nothing Then
            _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
         Else
            If clsGlobalFunctions.GUID_Equal(_Aufnahme.GUID_Aufnahme, GUID_Aufnahme) = False Then
               _Aufnahme.GUID_Aufnahme = GUID_Aufnahme
            End If
         End If

         'Und zurücksenden
         Return _Aufnahme
      End Get
   End Property

   ''' <summary>
   ''' Follows the same pattern as Aufnahme: one clsOrt is kept and re-keyed, and an empty GUID_Ort
   ''' gives Nothing.
   ''' </summary>
   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property Ort() As clsOrt
      Get
         'Nur Orte mit gültigem Schlüssel
         If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return Nothing

         'Objekt anlegen oder auf den aktuellen Schlüssel setzen
         If _Ort Is Nothing Then
            _Ort = New clsOrt(_App, GUID_Ort, False)
         Else
            If clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, GUID_Ort) = False Then
               _Ort.GUID_Ort = GUID_Ort
            End If
         End If

         'Und zurücksenden
         Return _Ort
      End Get
   End Property

   ''' <summary>
   ''' Built once per application; each access copies the key of the cached _Aufnahme field (not the
   ''' Aufnahme property, so no Aufnahme object is created here) into the list, which keeps the list
   ''' on the shown record.
   ''' </summary>
   Private ReadOnly Property AddInDataList() As clsAddInDataList
      Get
         If _AddInDataList Is Nothing Then
            _AddInDataList = New clsAddInDataList
            _AddInDataList.Application = _App
            _AddInDataList.AddInType = clsEnums.eAddInType.FischkatasterBeobachtung
         End If
         If _Aufnahme IsNot Nothing Then
            If clsGlobalFunctions.GUID_Equal(_AddInDataList.GUID_Aufnahme, _Aufnahme.GUID_Aufnahme) = False Then
               _AddInDataList.GUID_Aufnahme = _Aufnahme.GUID_Aufnahme
            End If
         End If
         Return _AddInDataList
      End Get
   End Property

   ''' <summary>
   ''' True only if the object exists, the new flag is set and the key is still empty; once Store
   ''' writes the saved key into _GUID_Aufnahme this turns False.
   ''' </summary>
   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property Aufnahme_IsNew() As Boolean
      Get
         If (_Aufnahme Is Nothing) Then Return False
         If (_Aufnahme_IsNew = False) Then Return False
         If (clsGlobalFunctions.GUID_Empty(GUID_Aufnahme)) Then Return True
         Return False
      End Get
   End Property

   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property Aufnahme_HasData() As Boolean
      Get
         Return _Aufnahme_HasData
      End Get
   End Property

   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property LoadInProgress() As Boolean
      Get
         Return _LoadInProgress
      End Get
   End Property

   ''' <summary>
   ''' All key properties return the keys normalised through FormatGUID_Std, so compare them with
   ''' GUID_Equal rather than as raw strings.
   ''' </summary>
   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property GUID_Aufnahme() As String
      Get
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme)
      End Get
   End Property

   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property GUID_Ort() As String
      Get
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
      End Get
   End Property

   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property GUID_Aufnahme_Last() As String
      Get
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme_Last)
      End Get
   End Property

   <System.ComponentModel.Browsable(False)>
   <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
   Public Property IsWriteProtected() As Boolean
      Get
         Return _IsWriteProtected
      End Get
      Set(WriteProtected As Boolean)
         ' There is no check for an unchanged value, so every assignment refreshes the enabled
         ' states and raises the event.
         _IsWriteProtected = WriteProtected

         RefreshEnabled()
         RaiseEvent IsWriteProtectedChanged()
      End Set
   End Property

   <System.ComponentModel.Browsable(False)>
   <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
   Public Property IsPreserveOrt() As Boolean
      Get
         If _App Is Nothing Then Return False

         ' Stored as "1" or "0"; with no stored value the default "1" makes this True.
         Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsPreserveOrt", "1"))
      End Get
      Set(NewValue As Boolean)
         If _App Is Nothing Then Exit Property
         ' Comparing with the stored value first means IsPreserveOrtChanged is raised only on a
         ' real change.
         If IsPreserveOrt = NewValue Then Exit Property

         _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsPreserveOrt", CStr((IIf(NewValue, "1", "0"))))
         RaiseEvent IsPreserveOrtChanged()
      End Set
   End Property

   ''' <summary>
   ''' The checks run in order and the first failing one decides. A new record returns the result of
   ''' HasRights() right away, so IsWriteProtected and IsLocked are not checked for it; an existing
   ''' record must pass both.
   ''' </summary>
   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property CanEdit() As Boolean
      Get
         If _App Is Nothing Then Return False
         If _Aufnahme Is Nothing Then Return False

         'Neue Aufnahme - braucht gezielte Rechte
         If AddInDataList.CanEditData = False Then Return False
         If _App.CanEditFileDataBase = False Then Return False
         If Aufnahme_IsNew Then Return _App.User.HasRights()

         'Endgültiger Schreibschutz?
         If IsWriteProtected Then Return False

         'Gesperrtes Element
         If IsLocked Then Return False

         'Bearbeitung erlaubt
         Return True
      End Get
   End Property

   ''' <summary>
   ''' Depends only on whether the database can be edited; user rights and the current record play
   ''' no part.
   ''' </summary>
   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property CanAddAufnahme() As Boolean
      Get
         If _App Is Nothing Then Return False
         If _App.CanEditFileDataBase = False Then Return False

         Return True
      End Get
   End Property

   <System.ComponentModel.Browsable(False)>
   Public ReadOnly Property NavigationInProgress() As Boolean
      Get
         Return _NavigationInProgress
      End Get
   End Property

   ''' <summary>
   ''' Returns the key with the smallest ID_Aufnahme among records of the FischkatasterBeobachtung
   ''' type, limited to the given Ort when one is passed; if nothing matches, NZ turns the null into
   ''' an empty string.
   ''' </summary>
   Public Function GetGUID_Aufnahme_First(ByVal GUID_Ort As String) As String
      Dim Where As String
      If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
         Where = "ID_Aufnahmetyp=" & clsEnums.eAddInType.FischkatasterBeobachtung
      Else
         Where = "ID_Aufnahmetyp=" & clsEnums.eAddInType.FischkatasterBeobachtung & " AND GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
      End If
      Select Case _App.Database.DBMS
         ' The Access branch compares the subquery with IN, and the other database systems use =;
         ' both select the same single row.
         Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
            Return clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN (SELECT MIN(ID_Aufnahme) FROM tblAufnahme WHERE " & Where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
         Case Else
            Return clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme=(SELECT MIN(ID_Aufnahme) FROM tblAufnahme WHERE " & Where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
      End Select
   End Function

   ''' <summary>
   ''' Mirrors GetGUID_Aufnahme_First with MAX, giving the key with the largest ID_Aufnahme under
   ''' the same filter, or an empty string.
   ''' </summary>
   Public Function GetGUID_Aufnahme_Last(ByVal GUID_Ort As String) As String
      Dim Where As String
      If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
         Where = "ID_Aufnahmetyp=" & clsEnums.eAddInType.FischkatasterBeobachtung
      Else
         Where = "ID_Aufnahmetyp=" & clsEnums.eAddInType.FischkatasterBeobachtung & " AND GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
      End If
      Select Case _App.Database.DBMS
         Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
            Return clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN (SELECT MAX(ID_Aufnahme) FROM tblAufnahme WHERE " & Where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
         Case Else
            Return clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme=(SELECT MAX(ID_Aufnahme) FROM tblAufnahme WHERE " & Where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
      End Select
   End Function

   ''' <summary>
   ''' The current record is located through this control's GUID_Aufnahme and not through the
   ''' parameter, which only filters by Ort. If no larger ID matches, the last record is returned;
   ''' with IDs 3, 7 and 9 and current 9, the result is 9 again, so navigation stays put at the end.
   ''' </summary>
   Public Function GetGUID_Aufnahme_Next(ByVal GUID_Ort As String) As String
      Dim Where As String
      If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
         Where = "ID_Aufnahmetyp=" & clsEnums.eAddInType.FischkatasterBeobachtung
      Else
         Where = "ID_Aufnahmetyp=" & clsEnums.eAddInType.FischkatasterBeobachtung & " AND GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
      End If
      Select Case _App.Database.DBMS
         Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
            'Kleinste ID nach der aktuellen Aufnahme
            Dim Result As String = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN " & _
                                                                             "(SELECT MIN(ID_Aufnahme) FROM tblAufnahme WHERE ID_Aufnahme > " & _
                                                                             "(SELECT ID_Aufnahme FROM tblAufnahme WHERE GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & ")" & _
                                                                             " AND " & Where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            If Result.Trim = "" Then
               'Nicht gefunden, dann die letzte Aufnahme
               Return GetGUID_Aufnahme_Last(GUID_Ort)
            Else
               Return Result
            End If
         Case Else
            'Kleinste ID nach der aktuellen Aufnahme
            Dim Result As String = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme=" & _
                                                                             "(SELECT MIN(ID_Aufnahme) FROM tblAufnahme WHERE ID_Aufnahme > " & _
                                                                             "(SELECT ID_Aufnahme FROM tblAufnahme WHERE GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & ")" & _
                                                                             " AND " & Where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            If Result.Trim = "" Then
               'Nicht gefunden, dann die letzte Aufnahme
               Return GetGUID_Aufnahme_Last(GUID_Ort)
            Else
               Return Result
            End If
      End Select
   End Function

   ''' <summary>
   ''' Mirror of GetGUID_Aufnahme_Next: the largest matching ID below the current one; with IDs 3, 7
   ''' and 9 and current 3, the fallback to the first record returns 3.
   ''' </summary>
   Public Function GetGUID_Aufnahme_Prev(ByVal GUID_Ort As String) As String
      Dim Where As String
      If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
         Where = "ID_Aufnahmetyp=" & clsEnums.eAddInType.FischkatasterBeobachtung
      Else
         Where = "ID_Aufnahmetyp=" & clsEnums.eAddInType.FischkatasterBeobachtung & " AND GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
      End If
      Select Case _App.Database.DBMS
         Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
            'Größte ID vor der aktuellen Aufnahme
            Dim Result As String = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN " & _
                                                                             "(SELECT MAX(ID_Aufnahme) FROM tblAufnahme WHERE ID_Aufnahme < " & _
                                                                             "(SELECT ID_Aufnahme FROM tblAufnahme WHERE GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & ")" & _
                                                                             " AND " & Where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            If Result.Trim = "" Then
               'Nicht gefunden, dann die erste Aufnahme
               Return GetGUID_Aufnahme_First(GUID_Ort)
            Else
               Return Result
            End If
         Case Else
            'Größte ID vor der aktuellen Aufnahme
            Dim Result As String = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme=" & _
                                                                             "(SELECT MAX(ID_Aufnahme) FROM tblAufnahme WHERE ID_Aufnahme < " & _
                                                                             "(SELECT ID_Aufnahme FROM tblAufnahme WHERE GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & ")" & _
                                                                             " AND " & Where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            If Result.Trim = "" Then
               'Nicht gefunden, dann die erste Aufnahme
               Return GetGUID_Aufnahme_First(GUID_Ort)
            Else
               Return Result
            End If
      End Select
   End Function

   ''' <summary>
   ''' Returns False only when a navigation is already running or a Navigating handler cancels;
   ''' otherwise it returns True, even if LoadData refused to switch because the current record
   ''' could not be saved.
   ''' </summary>
   Public Function Navigate(ByVal Direction As clsEnums.eNavigation, ByVal GUID_Ort As String) As Boolean
      Dim Cancel As Boolean = False
      Dim GUID As String = ""

      If NavigationInProgress Then Return False

      'Möchte ein Empfänger die Navigation unterbinden?
      RaiseEvent Navigating(Cancel)
      If Cancel Then Return False

      'Simple Up/Down-Navigation
      _NavigationInProgress = True

      Try
      Select Case Direction
         Case clsEnums.eNavigation.FirstItem
            GUID = GetGUID_Aufnahme_First(GUID_Ort)
         Case clsEnums.eNavigation.PrevItem
            ' Without a current record there is nothing to step from, so Prev starts at the first
            ' record and Next at the last.
            If Aufnahme Is Nothing Then
               GUID = GetGUID_Aufnahme_First(GUID_Ort)
            Else
               GUID = GetGUID_Aufnahme_Prev(GUID_Ort)
            End If
         Case clsEnums.eNavigation.NextItem
            If Aufnahme Is Nothing Then
               GUID = GetGUID_Aufnahme_Last(GUID_Ort)
            Else
               GUID = GetGUID_Aufnahme_Next(GUID_Ort)
            End If
         Case clsEnums.eNavigation.LastItem
            GUID = GetGUID_Aufnahme_Last(GUID_Ort)
      End Select

      'Neue Daten laden
      LoadData(GUID, False)

      'Fokus auf das erste Feld setzen
      If Aufnahme_IsNew Or Me.GUID_Aufnahme.Trim <> "" Then
         Genehmigung.FokusErstesFeld()
      End If

      Finally
         ' Cleared in Finally so that an exception in a query or in LoadData does not block all
         ' later navigation.
         _NavigationInProgress = False
      End Try
      Return True

   End Function


   ''' <summary>
   ''' Runs from the constructor before any application exists, so the buttons get their images
   ''' later in InitControl; the lock button starts hidden until RefreshEnabled decides whether it
   ''' applies.
   ''' </summary>
   Private Sub KopfschaltflaechenAnlegen()

      'Knopf für Schreibschutz
      Kopfschaltflaechen.AnlegenUmschalter(grpDaten, Nothing, "Änderungsschutz", cKnopf_Lock)
      'Aktionen
      Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Fangprotokoll suchen", cKnopf_AufnahmeSearch)
      Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Gewässer bearbeiten", cKnopf_OrtEdit)
      Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Gewässer in der Karte anzeigen", cKnopf_OrtShowMap)
      Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Startpunkt in der Karte verorten", cKnopf_KarteVerorten)
      Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Startpunkt mit dem Raster- und Koordinatenassistenten setzen", cKnopf_Koordinatenassistent)
      Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Daten speichern", cKnopf_SaveData)

      'Zustände default
      Kopfschaltflaechen.Zeigen(grpDaten, cKnopf_Lock, False)

   End Sub

   ''' <summary>
   ''' Needs a non-null _App because the images come from the application's resources; the
   ''' Application setter checks this before the call.
   ''' </summary>
   Private Sub InitControl()
      If _IsInit Then Exit Sub
      _LoadInProgress = True

      Kopfschaltflaechen.Knopf(grpDaten, cKnopf_Lock).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock)
      Kopfschaltflaechen.Knopf(grpDaten, cKnopf_AufnahmeSearch).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FindDialog)
      Kopfschaltflaechen.Knopf(grpDaten, cKnopf_OrtEdit).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PropertySheet)
      Kopfschaltflaechen.Knopf(grpDaten, cKnopf_OrtShowMap).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Earth_Location)
      Kopfschaltflaechen.Knopf(grpDaten, cKnopf_KarteVerorten).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.LocationPin)
      Kopfschaltflaechen.Knopf(grpDaten, cKnopf_Koordinatenassistent).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MTBQ)
      Kopfschaltflaechen.Knopf(grpDaten, cKnopf_SaveData).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Save)

      Fangprotokoll.Application = _App
      RefreshDesign()

      _IsInit = True
      _LoadInProgress = False
   End Sub

   ''' <summary>
   ''' Shows the map or the default values in the detail column, or hides the column and its
   ''' splitter for any other mode. The split is then reset to the default, and the heights are
   ''' taken over twice: once now and once more after the pending window messages, when the layout
   ''' has its new sizes.
   ''' </summary>
   Private Sub RefreshDesign()
      If _App Is Nothing Then Exit Sub

      LayoutMain.BeginUpdate()

      Select Case DetailModus
         Case eDetailModus.MapViewer
            grpDetail.Text = "Übersichtskarte"
            itemKarte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            itemStandardwerte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            grpDetail.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            splitterSpalten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

         Case eDetailModus.DefaultValues
            grpDetail.Text = "Standardwerte"
            itemKarte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            itemStandardwerte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            grpDetail.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            splitterSpalten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
         Case Else
            grpDetail.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            splitterSpalten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
      End Select

      LayoutMain.EndUpdate()

      'Spaltenaufteilung erneut sicherstellen
      LadeAufteilung()
      UebernehmeHoehen()

      ' BeginInvoke needs a window handle, so the queued second pass happens only once the control
      ' has been created.
      If Me.IsHandleCreated Then
         BeginInvoke(New MethodInvoker(AddressOf UebernehmeHoehen))
      End If

   End Sub

   ''' <summary>
   ''' Repeats the split and the height handling once the control is loaded, when real sizes exist;
   ''' before Application is set there is nothing to arrange.
   ''' </summary>
   Protected Overrides Sub OnLoad(e As EventArgs)
      MyBase.OnLoad(e)

      If _App Is Nothing Then Exit Sub

      LadeAufteilung()
      UebernehmeHoehen()

   End Sub

   ''' <summary>
   ''' The order matters: labels are aligned per column, then each section reports its content
   ''' height, and only then can SetzeMindestmass read GewuenschteHoehe. The split is applied after
   ''' EndUpdate so that it works with the settled widths.
   ''' </summary>
   Private Sub UebernehmeHoehen()
      If _App Is Nothing Then Exit Sub

      LayoutMain.BeginUpdate()

      'Beschriftungen je Spalte einheitlich ausrichten
      FischkatasterZeilen.BeschriftungenAngleichen(Genehmigung.LayoutMain, Probestelle.LayoutMain)
      FischkatasterZeilen.BeschriftungenAngleichen(Befischung.LayoutMain, Beobachtungswerte.LayoutMain)

      'Inhaltshöhen melden
      Genehmigung.MeldeInhaltshoehe()
      Probestelle.MeldeInhaltshoehe()
      Befischung.MeldeInhaltshoehe()
      Beobachtungswerte.MeldeInhaltshoehe()

      SetzeMindestbreiteDetail()
      SetzeMindestmass()

      LayoutMain.EndUpdate()

      'Spalten so aufziehen, wie es ursprünglich geplant war
      SetzeSpaltenaufteilung()
      SchiebeZeilenteilerNachOben()

   End Sub

   ''' <summary>
   ''' At 100 percent scaling, with heights of 200 and 150 in one column and 180 and 160 in the
   ''' other, the columns give 362 and 352; the larger plus 60 is 422, and 422 + 10 + 140 gives a
   ''' minimum height of 572 at a width of 640.
   ''' </summary>
   Private Sub SetzeMindestmass()
      Dim HoeheZeileAppearance As Integer = Genehmigung.GewuenschteHoehe +
                               Probestelle.GewuenschteHoehe +
                               LogicalToDeviceUnits(cAbstandBereiche)
      Dim HoeheFangprotokoll As Integer = Befischung.GewuenschteHoehe +
                               Beobachtungswerte.GewuenschteHoehe +
                               LogicalToDeviceUnits(cAbstandBereiche)
      Dim HoeheZeileData As Integer = Math.Max(HoeheZeileAppearance, HoeheFangprotokoll) +
                               LogicalToDeviceUnits(cKopfDatenbereich)

      Dim HoeheZeileListe As Integer = LogicalToDeviceUnits(cMindesthoeheListe)


      Root.MinSize = New Size(LogicalToDeviceUnits(cMindestbreite), HoeheZeileData + LogicalToDeviceUnits(cBreiteSplitter) + HoeheZeileListe)
   End Sub


   ''' <summary>
   ''' A maximum width of zero leaves the width unbounded in the DevExpress layout, and Custom
   ''' constraints make the layout apply these sizes to both detail items.
   ''' </summary>
   Private Sub SetzeMindestbreiteDetail()
      For Each Item As DevExpress.XtraLayout.LayoutControlItem In {itemKarte, itemStandardwerte}
         Item.MinSize = New Size(LogicalToDeviceUnits(cMindestbreiteDetail), Item.MinSize.Height)
         Item.MaxSize = New Size(0, Item.MaxSize.Height)
         Item.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Next Item

   End Sub

   ''' <summary>
   ''' Throws away any share set by dragging the splitter; called from RefreshDesign and OnLoad.
   ''' </summary>
   Private Sub LadeAufteilung()
      _AnteilDaten = cAnteilDatenVorgabe
      SetzeSpaltenaufteilung()
   End Sub

   ''' <summary>
   ''' Does nothing while hidden or while already running. A combined width under 100 pixels is
   ''' taken as not yet laid out. With 1200 pixels and a share of 70 grpDaten becomes 840; the guard
   ''' flag makes the splitter handler ignore the resulting move.
   ''' </summary>
   Private Sub SetzeSpaltenaufteilung()
      If _App Is Nothing Then Exit Sub

      'Nicht aufrufen, wenn wir gerade im Aufruf sind!
      If _IsSpaltenaufteilungSetzen Then Exit Sub

      'Bei ausgeblendetem Detailbereich nichts aufteilen
      If grpDetail.Visibility <> DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then Exit Sub

      'Gesamt-Breite ausrechnen
      Dim Gesamtbreite As Integer = grpDaten.Width + grpDetail.Width
      If Gesamtbreite < 100 Then Exit Sub

      _IsSpaltenaufteilungSetzen = True
      Try
         'Spalten aufziehen, wie wir es uns gedacht haben
         grpDaten.Width = CInt(Gesamtbreite * _AnteilDaten / 100)
      Finally
         _IsSpaltenaufteilungSetzen = False
      End Try

   End Sub

   ''' <summary>
   ''' BeginInvoke needs a window handle, so nothing is queued before it exists; the flag keeps a
   ''' burst of resize events to one queued call, which runs after the current layout pass.
   ''' </summary>
   Private Sub LayoutMain_SizeChanged(sender As Object, e As EventArgs) Handles LayoutMain.SizeChanged

      'Nicht aufrufen, wenn wir gerade im Aufruf sind!
      If _IsSpaltenaufteilungAngefordert Then Exit Sub
      If IsHandleCreated = False Then Exit Sub

      _IsSpaltenaufteilungAngefordert = True
      BeginInvoke(New MethodInvoker(Sub()
                                       _IsSpaltenaufteilungAngefordert = False
                                       SetzeSpaltenaufteilung()
                                    End Sub))
   End Sub

   ''' <summary>
   ''' Only a drag with the left mouse button is stored as the new share; with grpDaten at 950 of
   ''' 1000 pixels the ratio 95 is clamped to 90.
   ''' </summary>
   Private Sub splitterSpalten_PositionChanged(sender As Object, e As EventArgs) Handles splitterSpalten.PositionChanged
      'Verschieben der Spalten per Maus abfangen

      'Über Code ausgelöst?
      If _IsSpaltenaufteilungSetzen Then Exit Sub
      'Aufruf per Maus, ist die linke Maustaste gedrückt?
      If Windows.Forms.Control.MouseButtons <> Windows.Forms.MouseButtons.Left Then Exit Sub

      'Gesamt-Breite ausrechnen
      Dim Gesamtbreite As Integer = grpDaten.Width + grpDetail.Width
      If Gesamtbreite < 100 Then Exit Sub

      'Neu ausrechnen
      _AnteilDaten = Math.Max(20, Math.Min(90, CInt(grpDaten.Width * 100 / Gesamtbreite)))

   End Sub


   ''' <summary>
   ''' The layout does not go below the group's minimum height, so setting 1 pushes the row divider
   ''' up as far as that minimum allows.
   ''' </summary>
   Private Sub SchiebeZeilenteilerNachOben()
      grpOben.Height = 1                  ' Zeilenteiler bis an die Mindesthöhe nach oben schieben
   End Sub

   ''' <summary>
   ''' Redraws only in map mode; Ort is Nothing when no Ort key is set, and the start point can also
   ''' be Nothing.
   ''' </summary>
   Public Sub RefreshMap()
      If DetailModus <> eDetailModus.MapViewer Then Exit Sub

      Karte.Anzeigen(Ort, _Fundpunkt)
   End Sub

   ''' <summary>
   ''' Enables every section, the list and the two position buttons from one CanEdit value, then
   ''' shows or hides the lock button and sets its tooltip and checked state.
   ''' </summary>
   Private Sub RefreshEnabled()
      Dim WriteEnabled As Boolean = CanEdit

      For Each Bereich As IFischkatasterBereich In _Bereiche
         Bereich.CanEdit() = WriteEnabled
      Next Bereich

      Fangprotokoll.CanEdit = WriteEnabled

      Kopfschaltflaechen.Freigeben(grpDaten, cKnopf_KarteVerorten, WriteEnabled)
      Kopfschaltflaechen.Freigeben(grpDaten, cKnopf_Koordinatenassistent, WriteEnabled)

      'Verschluss-Knopf
      Dim CanLockItems As Boolean
      ' Locking needs both the application-wide AllowLockItems switch and the user's LockItem
      ' right.
      If If(_App IsNot Nothing, _App.UserRights.AllowLockItems, False) Then
         CanLockItems = _App.User.HasRights(clsEnums.eUserRights.LockItem)
      Else
         CanLockItems = False
      End If

      ' The lock button needs a saved record (a non-empty key that is not new) and is shown when
      ' the record is already locked or the user may lock, so a locked record shows the button
      ' even to users who cannot unlock it.
      Dim CanDoLock As Boolean = Not (clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) OrElse Aufnahme_IsNew) AndAlso
                                 (IsLocked OrElse CanLockItems)

      Kopfschaltflaechen.Zeigen(grpDaten, cKnopf_Lock, CanDoLock)

      'Beschriftung
      If IsLocked Then
         If CanLockItems Then
            Kopfschaltflaechen.HinweisSetzen(grpDaten, cKnopf_Lock, "Änderungsschutz aktiv, hier klicken, um den Änderungsschutz auszuschalten")
         Else
            Kopfschaltflaechen.HinweisSetzen(grpDaten, cKnopf_Lock, "Änderungsschutz aktiv")
         End If
      Else
         Kopfschaltflaechen.HinweisSetzen(grpDaten, cKnopf_Lock, "Änderungsschutz nicht aktiv, hier klicken, um den Änderungsschutz einzuschalten")
      End If
      ' The flag keeps the button's checked-state change from re-entering
      ' grpDaten_CustomButtonChecked as if the user had clicked.
      _IsZustandSetzen = True
      Try
         Kopfschaltflaechen.ZustandSetzen(grpDaten, cKnopf_Lock, IsLocked)
      Finally
         _IsZustandSetzen = False
      End Try

   End Sub

   Private Sub RefreshPflichtfelder()
      For Each Bereich As IFischkatasterBereich In _Bereiche
         Bereich.RefreshPflichtfelder()
      Next Bereich
   End Sub

   ''' <summary>
   ''' Reads the Aufnahme property once, which may create or re-key the object, and gives the same
   ''' instance to all sections; Probestelle also receives the Ort and the start point.
   ''' </summary>
   Private Sub VerteileZustand()
      Dim MyAufnahme As clsAufnahme = Aufnahme
      For Each Bereich As IFischkatasterBereich In _Bereiche
         With Bereich
            .Aufnahme = MyAufnahme
            .IsNeueAufnahme = Aufnahme_IsNew
            .HatBeobachtungen = _Aufnahme_HasData
         End With
      Next Bereich

      Probestelle.Ort = Ort
      Probestelle.Fundpunkt = _Fundpunkt

   End Sub

   Public Sub CloseCombos()
      For Each Bereich As IFischkatasterBereich In _Bereiche
         Bereich.CloseCombos()
      Next Bereich
   End Sub

   ''' <summary>
   ''' DoEvents lets the cursor change paint at once, but it also processes other pending messages
   ''' while the caller is in the middle of its work.
   ''' </summary>
   Public Sub SetWaitCursor(ByVal WaitCursorEnabled As Boolean)
      If WaitCursorEnabled Then
         UseWaitCursor = True
         Me.Cursor = Cursors.WaitCursor
         Windows.Forms.Application.DoEvents()
      Else
         UseWaitCursor = False
         Me.Cursor = Cursors.Default
         Windows.Forms.Application.DoEvents()
      End If
   End Sub

   ''' <summary>
   ''' Returns False for an empty key and True, without reloading, when the key is already shown;
   ''' otherwise the result of LoadData.
   ''' </summary>
   Public Function LoadAufnahme(ByVal GUID_Aufnahme As String) As Boolean
      If _App Is Nothing Then Return False
      If clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) Then Return False
      If clsGlobalFunctions.GUID_Equal(GUID_Aufnahme, _GUID_Aufnahme) Then Return True

      Return LoadData(GUID_Aufnahme, False)
   End Function

   Public Function LoadBeobachtung(ByVal GUID_Daten As String) As Boolean
      If _App Is Nothing Then Return False

      ' The Aufnahme of an observation is its GUID_Group in tblDaten; an unknown GUID_Daten gives
      ' an empty key and so False.
      Dim GUID_Aufnahme As String = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Group", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False).ToString, ""))
      If clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) Then Return False
      If clsGlobalFunctions.GUID_Equal(GUID_Aufnahme, _GUID_Aufnahme) Then Return True

      Return LoadData(GUID_Aufnahme, False)
   End Function

   ''' <summary>
   ''' Saves the shown record first; if that fails a message is shown and the old record stays. Then
   ''' the flags are reset, the previous key moves to _GUID_Aufnahme_Last, and the sections and the
   ''' list are refreshed. RefreshData must run before RefreshList, because the list takes its key
   ''' from the _Aufnahme that RefreshData fills.
   ''' </summary>
   Private Function LoadData(ByVal GUID_Aufnahme As String, ByVal IsNewAufnahme As Boolean) As Boolean
      Dim ErrorMessage As String = ""

      If _App Is Nothing Then Return False

      If Aufnahme IsNot Nothing Then
         If Store(False, ErrorMessage) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Aufnahme nicht gespeichert", ErrorMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            'Falls ein Fehler vorliegt, nicht weiter machen!
            Return False
         End If
      End If

      'Zustand zurücksetzen, Aufnahme_HasData wird anhand der neuen Daten geprüft
      _Aufnahme_HasData = False
      _Aufnahme_IsNew = IsNewAufnahme

      _GUID_Aufnahme_Last = _GUID_Aufnahme
      _GUID_Aufnahme = GUID_Aufnahme

      ' Dropping the cached object for an empty key makes the Aufnahme property build a fresh,
      ' empty clsAufnahme for a new record, rather than re-keying the old one.
      If clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) Then
         _Aufnahme = Nothing
      End If

      SuspendLayout()

      'Neue Daten laden
      RefreshData()
      RefreshList(True)
      RaiseEvent AufnahmeChanged()
      ResumeLayout(True)

      Return True
   End Function

   Public Sub AddNewAufnahme()
      ' Goes through LoadData, so the shown record is saved first and the new record is refused if
      ' that save fails.
      LoadData("", True)
   End Sub

   ''' <summary>
   ''' For a new record the key and flags are cleared first, so that in LoadData the Aufnahme
   ''' property returns Nothing and the unsaved record is not stored; then the previous record is
   ''' loaded, or an empty form if there was none. An existing record is only redisplayed from the
   ''' current Aufnahme object.
   ''' </summary>
   Public Function Cancel() As Boolean

      If Aufnahme_IsNew Then
         'Neue Aufnahme abgebrochen, also vorherige Aufnahme laden
         _GUID_Aufnahme = ""
         _Aufnahme_IsNew = False
         _Aufnahme_HasData = False
         Return LoadData(Me.GUID_Aufnahme_Last, False)
      Else
         RefreshData()
         Return True
      End If
   End Function

   Public Sub ReloadData_Ort()
      If Ort Is Nothing Then Exit Sub

      'Namen neu einlesen
      Ort.ReloadData()
      RefreshData()
   End Sub

   ''' <summary>
   ''' ReloadCombos also refreshes the shared UTM code combo data. With no record every section is
   ''' refreshed and cleared. Otherwise the Ort key and start point come from the Aufnahme, the
   ''' observation count and lock state are read, and the mandatory fields, the map and the enabled
   ''' states follow, with the enabled states last because CanEdit depends on _IsLocked.
   ''' </summary>
   Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)
      If _App Is Nothing Then Exit Sub

      If ReloadCombos Then
         _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Code_UTM_Standard)
      End If

      Standardwerte.RefreshData(ReloadCombos)

      'Alles neu einlesen
      If Aufnahme Is Nothing Then
         'Keine Aufnahme angegeben, auf Anfang
         VerteileZustand()
         For Each Bereich As IFischkatasterBereich In _Bereiche
            Bereich.RefreshData(ReloadCombos)
         Next Bereich
         ClearForm()
      Else
         _GUID_Ort = Aufnahme.GUID_Ort

         If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

         ' The point is reset only when a coordinate differs, so an unchanged record keeps the
         ' existing clsFundpunkt state.
         If _Fundpunkt.X <> Aufnahme.xWGS84 Or _Fundpunkt.Y <> Aufnahme.yWGS84 Then
            _Fundpunkt.SetNewFundpunkt(Aufnahme.xWGS84, Aufnahme.yWGS84, 4326)
         End If

         ' A new record has no stored observations yet, so the count query runs only for saved
         ' keys.
         If Aufnahme_IsNew = False AndAlso clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) = False Then
            _Aufnahme_HasData = CInt(clsGlobalFunctions.NZ(_App.Database.DCount("*", "tblDaten", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True)), 0)) > 0
         End If

         VerteileZustand()
         For Each Bereich As IFischkatasterBereich In _Bereiche
            Bereich.RefreshData(ReloadCombos)
         Next
         _IsLocked = False
         If _App.NetObjects.LockItems.Group_Locked(GUID_Aufnahme) Then
            _IsLocked = True
         End If

         'Pflichtfelder in Feldbeschriftungen ausweisen
         RefreshPflichtfelder()

         'Karte aktualisieren
         RefreshMap()

         'Ausgabe anpassen
         RefreshEnabled()

      End If

   End Sub

   ''' <summary>
   ''' RefreshEnabled after clearing leaves the now empty sections in the state that CanEdit allows
   ''' without a record.
   ''' </summary>
   Private Sub ClearForm()

      For Each Bereich As IFischkatasterBereich In _Bereiche
         Bereich.ClearForm()
      Next

      'Ausgabe anpassen
      RefreshEnabled()
   End Sub

   ''' <summary>
   ''' Returns True without saving when there is no record or editing is not allowed, so callers
   ''' treat both as success. Each failing step sets ErrorMessage and returns False; unexpected
   ''' exceptions are wrapped. The section details are stored even when the Aufnahme itself has no
   ''' changes.
   ''' </summary>
   Public Function Store(Optional ReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean
      Dim Errors As New List(Of String)

      Try

         'Notwendig? Leer oder nicht bearbeitbar?
         If clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) Then
            If Aufnahme_IsNew = False Then Return True
         End If
         If CanEdit = False Then Return True

         SetWaitCursor(True)

         'Oberflächen-Einträge in Klasse schreiben
         If WriteDataToAufnahme() = False Then
            SetWaitCursor(False)
            ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden."
            Return False
         End If

         'Speicherbarkeit der Bereiche prüfen, Fehler auswerten
         If CanStore(Errors) = False Then
            SetWaitCursor(False)
            ErrorMessage = clsGlobalFunctions.StringListToString(Errors, "", "", True, "", vbCrLf)
            Return False
         End If

         'Dann die aufnahme-orientierten Daten!
         With _Aufnahme
            If .HasChanges Then
               If .CanStore = False Then
                  SetWaitCursor(False)
                  ErrorMessage = clsGlobalFunctions.StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
                  Return False
               Else
                  If .Store Then
                     'Aktive Aufnahmekennung sicher übernehmen
                     _GUID_Aufnahme = _Aufnahme.GUID_Aufnahme
                  Else
                     SetWaitCursor(False)
                     ErrorMessage = clsGlobalFunctions.StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
                     Return False
                  End If
               End If
            End If
         End With

         'Detaildaten der Bereiche speichern
         If StoreAufnahmeDetails() = False Then
            SetWaitCursor(False)
            ErrorMessage = "Die eingegebenen Daten konnten nicht vollständig gespeichert werden."
            Return False
         End If

         ' The list is reloaded only when asked, for example not when LoadData stores before a
         ' switch, since it reloads afterwards anyway.
         If ReloadData Then RefreshList(True)

         RefreshEnabled()  'Setzen der aktuellen Daten
         RaiseEvent AufnahmeChanged()

         SetWaitCursor(False)

         Return True

      Catch ex As Exception
         Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
      Finally
         SetWaitCursor(False)
      End Try
   End Function

   ''' <summary>
   ''' Sets the record type, the Ort key and the coordinates, using 0 and 0 when there is no start
   ''' point, then lets each section write its values; the first section that returns False stops
   ''' the loop, so the later ones are not written.
   ''' </summary>
   Private Function WriteDataToAufnahme() As Boolean
      If Aufnahme Is Nothing Then Return False

      'Zustand setzen
      VerteileZustand()

      'Ort und Startpunkt übernehmen
      With Aufnahme
         .ID_Aufnahmetyp = clsEnums.eAddInType.FischkatasterBeobachtung
         .GUID_Ort = GUID_Ort
         If _Fundpunkt IsNot Nothing Then
            .xWGS84 = _Fundpunkt.X
            .yWGS84 = _Fundpunkt.Y
         Else
            .xWGS84 = 0
            .yWGS84 = 0
         End If
      End With


      'Werte aus den Bereichen übernehmen
      For Each Bereich As IFischkatasterBereich In _Bereiche
         If Bereich.WriteDataToAufnahme = False Then Return False
      Next Bereich

      Return True

   End Function

   ''' <summary>
   ''' Unlike the write and store loops, every section is checked even after a failure, so Errors
   ''' collects the messages of all sections for one combined report.
   ''' </summary>
   Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean
      Dim IsStorable As Boolean = True
      If Errors Is Nothing Then Errors = New List(Of String)

      VerteileZustand()

      For Each Bereich As IFischkatasterBereich In _Bereiche
         If Bereich.CanStore(Errors) = False Then
            IsStorable = False
         End If
      Next Bereich

      Return IsStorable
   End Function

   ''' <summary>
   ''' Stops at the first section that fails; sections stored before it stay stored.
   ''' </summary>
   Private Function StoreAufnahmeDetails() As Boolean
      For Each Bereich As IFischkatasterBereich In _Bereiche
         If Bereich.StoreAufnahmeDetails() = False Then
            Return False
         End If
      Next Bereich

      Return True
   End Function

   ''' <summary>
   ''' Used before any action that leaves the record or hands it to the host, so such actions run
   ''' only on saved data.
   ''' </summary>
   Private Function SpeichernOderMelden() As Boolean
      Dim ErrorMessage As String = ""

      If Store(False, ErrorMessage) Then
         'OK gespeichert
         Return True
      Else
         'Nicht gespeichert
         clsTaskDialog.ZeigeMeldung(Nothing, "Aufnahme nicht gespeichert", ErrorMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
         Return False
      End If
   End Function

   ''' <summary>
   ''' Changes only the start point held by the control and Probestelle; it reaches the Aufnahme
   ''' when Store calls WriteDataToAufnahme.
   ''' </summary>
   Public Sub Set_Koordinate(ByVal xWGS84 As Double, ByVal yWGS84 As Double)
      If CanEdit() = False Then Exit Sub

      SetWaitCursor(True)

      If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
      If _Fundpunkt.X <> xWGS84 OrElse _Fundpunkt.Y <> yWGS84 Then
         _Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
      End If

      Probestelle.Fundpunkt = _Fundpunkt
      Probestelle.RefreshOrt()
      RefreshEnabled()
      RefreshMap()

      SetWaitCursor(False)

   End Sub

   ''' <summary>
   ''' An empty key clears the Ort but keeps the start point. Any other key is normalised, and
   ''' reading Ort then builds or re-keys the clsOrt, whose coordinates replace the current start
   ''' point.
   ''' </summary>
   Public Sub Set_GUID_Ort(ByVal New_GUID_Ort As String)
      If Aufnahme Is Nothing Then Exit Sub
      If CanEdit() = False Then Exit Sub
      SetWaitCursor(True)

      If clsGlobalFunctions.GUID_Empty(New_GUID_Ort) Then
         _GUID_Ort = ""
         _Ort = Nothing
      Else

         'Ort kopieren
         _GUID_Ort = clsGlobalFunctions.FormatGUID_Std(New_GUID_Ort)

         'Orte haben immer Fundpunkte
         If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
         _Fundpunkt.SetNewFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)

      End If

      'Fundpunkt-Anpassung (Zuweisung oder Löschung) setzen
      Probestelle.Ort = Ort
      Probestelle.Fundpunkt = _Fundpunkt
      Probestelle.RefreshOrt()
      RefreshEnabled()
      RefreshMap()


      SetWaitCursor(False)

   End Sub

   Public Sub SearchOrt()
      Dim GUID As String

      If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
      If Aufnahme Is Nothing Then Exit Sub
      If CanEdit() = False Then Exit Sub

      SetWaitCursor(True)

      With SearchOrte
         .IsShowVerknuepfungsmodus = False
         If .ShowDialog = DialogResult.OK Then
            ' Only a single chosen Ort is applied; with MultiSelect off, any other count leaves
            ' the Ort unchanged.
            If .Selected_GUIDs_Ort.Count = 1 Then
               GUID = .Selected_GUIDs_Ort(0).ToString()
               Set_GUID_Ort(GUID)
            End If
         End If
      End With

      SetWaitCursor(False)

   End Sub

   ''' <summary>
   ''' The dialog receives the current start point; only a new point, a deleted point or a new point
   ''' group is applied, and Set_Koordinate handles its own wait cursor.
   ''' </summary>
   Private Sub SetKoordinate_Assi()
      Using frmX As New frmKoordinaten
         If CanEdit() = False Then Exit Sub
         If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

         'Aktuelle Koordinate an den Assistenten übergeben
         SetWaitCursor(True)

         With frmX
            .Application = _App
            .xWGS84 = _Fundpunkt.X
            .yWGS84 = _Fundpunkt.Y

            If .ShowDialog = DialogResult.OK Then
               'Ergebnis auswerten
               Select Case .Result
                  Case frmKoordinaten.Result_frmAssiKoordinaten.NewPoint, _
                       frmKoordinaten.Result_frmAssiKoordinaten.PointDeleted, _
                       frmKoordinaten.Result_frmAssiKoordinaten.NewPointGroup
                     Set_Koordinate(frmX.xWGS84, frmX.yWGS84)

               End Select
            End If
         End With
      End Using

      SetWaitCursor(False)
   End Sub

   ''' <summary>
   ''' Reassigning AddInDataList before each list call makes the list use the key of the current
   ''' record.
   ''' </summary>
   Public Sub RefreshList(ByVal ReloadDataset As Boolean)
      If _App Is Nothing Then Exit Sub

      'Zuweisung der AddInDataList als Aktualisierungsschritt
      Fangprotokoll.AddInDataList = AddInDataList

      Fangprotokoll.RefreshList(ReloadDataset)
   End Sub

   Public Sub ShowColumnSelector()
      'Zuweisung der AddInDataList als Aktualisierungsschritt
      Fangprotokoll.AddInDataList = AddInDataList

      Fangprotokoll.ShowColumnSelector()
   End Sub

   Public Function RemoveColumn(ByVal ColumnName As String) As Boolean
      'Zuweisung der AddInDataList als Aktualisierungsschritt
      Fangprotokoll.AddInDataList = AddInDataList

      Return Fangprotokoll.RemoveColumn(ColumnName)
   End Function

   ''' <summary>
   ''' Both an empty selection count and an empty key list end without any prompt.
   ''' </summary>
   Public Sub DeleteSelectedBeobachtungen()
      If Not CanEdit() Then Exit Sub
      If Fangprotokoll.AnzahlAusgewaehlt = 0 Then Exit Sub

      SetWaitCursor(True)

      Dim GUIDs_Daten As List(Of String) = Fangprotokoll.GUIDs_Daten_Selected
      If GUIDs_Daten.Count = 0 Then
         SetWaitCursor(False)
         Exit Sub
      End If

      Call DeleteBeobachtung(GUIDs_Daten)

      SetWaitCursor(False)
   End Sub

   ''' <summary>
   ''' Asks once, using singular or plural wording, then reuses one clsBeobachtung re-keyed per row.
   ''' Only rows for which HasRights with EditForeignData and the row's GUID_User is True are moved
   ''' to the trash; the others are skipped without a message before the list reloads.
   ''' </summary>
   Private Sub DeleteBeobachtung(ByVal GUIDs_Daten As List(Of String))
      Dim Beobachtung As clsBeobachtung = Nothing

      If GUIDs_Daten.Count = 0 Then Exit Sub

      If AddInDataList.CanEditData = False Then Exit Sub

      Select Case GUIDs_Daten.Count
         Case 1
            If clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung löschen?", "Möchten Sie diese Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Exit Sub
         Case Else
            If clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen löschen?", "Möchten Sie diese Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Exit Sub
      End Select


      For Each GUID_Daten As String In GUIDs_Daten
         If Beobachtung Is Nothing Then
            Beobachtung = New clsBeobachtung(_App, GUID_Daten)
         Else
            Beobachtung.GUID_Daten = GUID_Daten
         End If
         If _App.User.HasRights(clsEnums.eUserRights.EditForeignData, Beobachtung.GUID_User) Then
            Beobachtung.Flag_Trash = True
            Beobachtung.Store(True)
         End If
      Next GUID_Daten

      'Liste aktualisieren
      RefreshList(True)

   End Sub

   ''' <summary>
   ''' Search, Ort editing and map display are handed to the host; positioning and saving are
   ''' handled here.
   ''' </summary>
   Private Sub grpDaten_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpDaten.CustomButtonClick
      'Aktionen an den Aufrufer weitergeben, der die Dialoge abhandelt
      Select Case Kopfschaltflaechen.KennungVon(e)
         Case cKnopf_AufnahmeSearch
            RaiseEvent SearchAufnahme()
         Case cKnopf_OrtEdit
            RaiseEvent EditOrt(GUID_Ort)
         Case cKnopf_OrtShowMap
            RaiseEvent ShowInMap(GUID_Ort)
         Case cKnopf_KarteVerorten
            StartpunktInKarteVerorten()
         Case cKnopf_Koordinatenassistent
            StartpunktMitAssistentSetzen()
         Case cKnopf_SaveData
            SpeichernOderMelden()
      End Select
   End Sub

   ''' <summary>
   ''' Toggles made by code are ignored. A user who may lock first saves the record, and only on
   ''' success is the inverted state requested from the host; RefreshEnabled then resets the button
   ''' to IsLocked, so without rights or after a failed save the button goes back to its old state.
   ''' </summary>
   Private Sub grpDaten_CustomButtonChecked(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpDaten.CustomButtonChecked, grpDaten.CustomButtonUnchecked
      'Beim Setzen des Zustands über Code nichts auslösen
      If _IsZustandSetzen Then Exit Sub

      Select Case Kopfschaltflaechen.KennungVon(e)
         Case cKnopf_Lock
            Dim CanLockItems As Boolean
            If _App.UserRights.AllowLockItems Then
               CanLockItems = _App.User.HasRights(clsEnums.eUserRights.LockItem)
            Else
               CanLockItems = False
            End If
            If CanLockItems Then
               If SpeichernOderMelden() Then
                  RaiseEvent SetNewLockStatus(Not IsLocked)
               End If
            End If

            RefreshEnabled()
      End Select
   End Sub

   Private Sub Probestelle_SearchOrtClick() Handles Probestelle.SearchOrtClick
      SearchOrt()
   End Sub

   ''' <summary>
   ''' The edit check runs after the combo boxes are closed and the layout has settled; a missing
   ''' start point is created first, so the event always carries coordinates.
   ''' </summary>
   Private Sub StartpunktInKarteVerorten()
      'Combos schließen, damit sie keinen Fokus mit dem nun folgenden Design blockieren
      CloseCombos()

      'Etwas warten, damit Layout sich setzen kann
      Windows.Forms.Application.DoEvents()

      If CanEdit() = False Then Exit Sub

      If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
      RaiseEvent EditInMap(_Fundpunkt.X, _Fundpunkt.Y, GUID_Ort, CanEdit)
   End Sub


   Private Sub StartpunktMitAssistentSetzen()
      'Combos schließen, damit sie keinen Fokus mit dem nun folgenden Design blockieren
      CloseCombos()

      'Etwas warten, damit Layout sich setzen kann
      Windows.Forms.Application.DoEvents()

      If CanEdit() = False Then Exit Sub

      SetKoordinate_Assi()
   End Sub


   ''' <summary>
   ''' The record must be editable and loaded, and saving it first means the new observation is
   ''' added to a stored Aufnahme.
   ''' </summary>
   Private Sub Fangprotokoll_AddBeobachtungClick(ByVal IsNegativNachweis As Boolean, ByVal IsNichtKartiert As Boolean, ByVal IsBeifang As Boolean, ID_Kategorie As clsEnums.eKategorie) Handles Fangprotokoll.AddBeobachtungClick
      If CanEdit() = False Then Exit Sub
      If Aufnahme Is Nothing Then Exit Sub
      If SpeichernOderMelden = False Then Exit Sub

      'Neue Beobachtung an den Aufrufer weitergeben
      RaiseEvent AddBeobachtung(IsNegativNachweis, IsNichtKartiert, IsBeifang, ID_Kategorie)
   End Sub

   Private Sub Fangprotokoll_EditBeobachtungClick(GUID_Daten As String) Handles Fangprotokoll.EditBeobachtungClick
      'Combos schließen, damit sie keinen Fokus mit dem nun folgenden Design blockieren
      CloseCombos()
      If SpeichernOderMelden() = False Then Exit Sub

      'Bearbeitung an den Aufrufer weitergeben
      RaiseEvent EditBeobachtung(GUID_Daten, CanEdit())
   End Sub

   ''' <summary>
   ''' Unlike EditBeobachtungClick, a double-click neither closes the combo boxes nor saves before
   ''' handing over.
   ''' </summary>
   Private Sub Fangprotokoll_BeobachtungDoubleClick(GUID_Daten As String) Handles Fangprotokoll.BeobachtungDoubleClick
      'Doppelklick - Das Bearbeiten aufrufen
      RaiseEvent EditBeobachtung(GUID_Daten, CanEdit())
   End Sub

   Private Sub Fangprotokoll_DeleteBeobachtungClick() Handles Fangprotokoll.DeleteBeobachtungClick
      'Combos schließen, damit sie keinen Fokus mit dem nun folgenden Design blockieren
      CloseCombos()
      If SpeichernOderMelden() = False Then Exit Sub

      DeleteSelectedBeobachtungen()
   End Sub

   Private Sub Fangprotokoll_ShowDatensatzClick(GUID_Daten As String) Handles Fangprotokoll.ShowDatensatzClick
      'Combos schließen, damit sie keinen Fokus mit dem nun folgenden Design blockieren
      CloseCombos()
      If SpeichernOderMelden = False Then Exit Sub

      RaiseEvent ShowDatensatz(GUID_Daten)
   End Sub

   ''' <summary>
   ''' Without edit rights the user gets a message instead of a silent return, and nothing is saved
   ''' or raised.
   ''' </summary>
   Private Sub Fangprotokoll_EditArtClick(GUID_Daten As String) Handles Fangprotokoll.EditArtClick
      CloseCombos()
      If CanEdit() = False Then
         clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
         Exit Sub
      End If
      If SpeichernOderMelden = False Then Exit Sub

      RaiseEvent EditArt(GUID_Daten)
   End Sub

   Private Sub Fangprotokoll_EditAufnahmeClick(GUID_Daten As String) Handles Fangprotokoll.EditAufnahmeClick
      CloseCombos()
      If CanEdit() = False Then
         clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
         Exit Sub
      End If
      If SpeichernOderMelden = False Then Exit Sub

      RaiseEvent EditAufnahme(GUID_Daten)
   End Sub

   Private Sub Fangprotokoll_SelectionChanged() Handles Fangprotokoll.SelectionChanged
      RaiseEvent SelectionChanged()
   End Sub

   ''' <summary>
   ''' Keeps the observation flag in line with what the list actually loaded, after the count taken
   ''' in RefreshData.
   ''' </summary>
   Private Sub Fangprotokoll_ListeGeladen() Handles Fangprotokoll.ListeGeladen
      _Aufnahme_HasData = Fangprotokoll.HatBeobachtungen
   End Sub

   ''' <summary>
   ''' Overloads hides the base Dispose without arguments; the cached objects are released and the
   ''' list cleaned up before the base control is disposed.
   ''' </summary>
   Public Overloads Sub Dispose()

      _Ort?.Dispose()
      _Ort = Nothing

      Fangprotokoll.Aufraeumen()
      _Aufnahme = Nothing
      _AddInDataList = Nothing

      MyBase.Dispose()
   End Sub

   ''' <summary>
   ''' None hides the detail column and its splitter; the values are stored in the registry as
   ''' numbers by the DetailModus setter.
   ''' </summary>
   Public Enum eDetailModus
      None = 0
      MapViewer = 1
      DefaultValues = 2
   End Enum
End Class
End Namespace
