' Resets, clears and deletes a clsBeobachter observer record. ClearData returns every field to its
' default and clears the change flags. In the BirdBase edition it then presets the salutation, the
' language and a region looked up by name. Delete first asks CanDelete. It then either nulls every
' database reference to this observer's GUID or redirects those references to a replacement GUID,
' removes the observer's detail data, and returns the result of Store. Each write runs on the
' connection and transaction held by Application.Database, and Clear_GUID_Replace shares the
' _HasChanges dirty flag with the rest of the class.
Imports System.Net.Mail
Imports System.Runtime.InteropServices.WindowsRuntime
Imports System.Windows
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachter

#Region "Declares"

#End Region

#Region "Constructors"

#End Region

#Region "Properties"

#Region "Properties"

#Region "Read/write"

  ''' <summary>
  ''' Clears the replacement GUID that Delete records when it is given a replacement. _HasChanges is
  ''' raised only when the stored value is not already empty, so calling this on a cleared field
  ''' does not mark the object dirty.
  ''' </summary>
  Public Sub Clear_GUID_Replace()
    If Not Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Replace, "") Then
      _GUID_Replace = ""
      _HasChanges = True
    End If
  End Sub

#End Region

#End Region

#Region "Methods"

  ''' <summary>
  ''' True when GetIsEWF judges the given GUID against this observer's own GUID. The parameter has
  ''' the same name as the property, so Me. is what selects the object's own value for the first
  ''' argument.
  ''' </summary>
  Public Function IsEWFBeobachter(ByVal GUID_Beobachter As String) As Boolean
    Return Functions.GetIsEWF(Me.GUID_Beobachter, GUID_Beobachter)
  End Function

  ''' <summary>
  ''' Returns every field to its empty default and clears both change flags, so a reused object
  ''' keeps nothing from a previous record. The list of deleted mappings is emptied in place rather
  ''' than replaced, so that list must already exist.
  ''' </summary>
  Private Sub ClearData()

    _Beobachter = ""
    _Bemerkung = ""
    _ExternalKey = ""
    _RefID = 0
    _ID_Owner = 0
    _Flag = False
    _Flag_Deleted = False
    _NewID = 0
    ' Enum fields fall back to their KeineAuswahl member and numeric IDs to 0; the edition
    ' defaults at the end of this method may overwrite some of them.
    _ID_Personentyp = ePersonentyp.KeineAuswahl
    _Flag_Visible = True
    _Vorname = ""
    _Nachname = ""
    _PLZ = ""
    _Region = ""
    _Ort = ""
    _Strasse = ""
    _Institution = ""
    _Telefon = ""
    _Ansprechberinger = ""
    _Beringergemeinschaft = ""
    _Mobiltelefon = ""
    _eMail = ""
    _Fax = ""
    _ID_Sprache = eSprache.KeineAuswahl
    _ID_Adressierung = eAdressierung.KeineAuswahl
    _ID_BeringerStatus = 0
    _ID_Aktivitaet = 0
    _ID_Mitteilung = 0
    _Arten = ""
    _Software = ""
    _Code_Beringer = ""
    _GUID_VerweisBeobachter = ""
    _GUID_Ansprechberinger = ""
    _GUID_Replace = ""
    _GUID_Import = ""
    _AdresseAlternativ = ""
    _Zentrale = ""
    _Alias_Zentrale = ""
    _Verweis_Zentrale = ""
    _Flag_Aktuell = False
    _Flag_HomeZentrale = False
    _Inschrift = ""
    _Flag_Kontakt = False
    _Flag_eMail_OnlineAuskunft = False
    _Flag_OnlineAuskunft = False
    _Euring = ""
    _GUID_Region = ""
    _Namenszusatz = ""
    _ID_Anrede = 0
    ' Both change flags end up False, so a freshly cleared object counts as unmodified until a
    ' setter or Clear_GUID_Replace marks it.
    _HasChanges = False
    _HasChangesAdressierung = False
    _Flag_Service = False
    _Geburtsdatum = Nothing
    _Date_Changed = Nothing
    _Date_Create = Nothing
    _Date_Insert = Nothing
    _Date_Service_Upload = Nothing
    _Date_Service_Download = Nothing
    _GUID_Replace = ""
    ' The mapping object is dropped, while the list of deleted mappings is emptied in place.
    _BeobachterMapping = Nothing
    _BeobachterMappingDeleted.Clear()
    ' Only in the BirdBase edition does a cleared record start with salutation ID 551, German as
    ' its language and the region named Deutschland. Other editions keep the blank defaults set
    ' above.
    If _App.Version.AppEdition = eAppEdition.BirdBase Then
      _ID_Anrede = 551
      _ID_Sprache = eSprache.German
      ' The lookup picks a row of tblRegionen with ID_Regiontyp 2 that is not flagged deleted and
      ' whose name matches Deutschland. On MySQL and Oracle both sides are wrapped in UPPER so the
      ' match ignores case; every other DBMS uses a plain LIKE.
      Select Case _App.Database.DBMS
        Case eDBMS.eMySQL, eDBMS.eOracle
          ' NZ with "" as fallback turns a missing lookup result into "", so _GUID_Region stays
          ' empty when no such region row exists.
          _GUID_Region = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Region", "tblRegionen", "ID_Regiontyp=" & 2 & " AND Flag_Deleted=0 AND UPPER(Region) LIKE UPPER('Deutschland')", 0, Nothing, True), "").ToString
        Case Else
          _GUID_Region = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Region", "tblRegionen", "ID_Regiontyp=" & 2 & " AND Flag_Deleted=0 AND Region LIKE 'Deutschland'", 0, Nothing, True), "").ToString
      End Select
    End If
  End Sub

  ''' <summary>
  ''' Deletes this observer. It returns False with nothing changed when CanDelete refuses, or when
  ''' no replacement is given, Force is off and UseStatus still shows uses. Otherwise references are
  ''' nulled or moved to GUID_Replace, detail data is removed, and the outcome of Store is returned.
  ''' </summary>
  Public Function Delete(
                         ByVal GUID_Replace As String,
                         ByVal Force As Boolean) As Boolean

    ' Filled by CanDelete; Delete itself neither shows nor returns this text.
    Dim Meldung As String = ""

    If CanDelete(Meldung) Then
      ' Without a replacement and without Force, any remaining use stops the delete. For example,
      ' a UseStatus summing to 3 with Force False returns False before any UPDATE runs; the same
      ' call with Force True goes on and nulls those references.
      If GUID_Empty(GUID_Replace) AndAlso Not Force Then
        If UseStatus.Sum > 0 Then
          Return False
        End If
      End If
      ' No replacement given: every column that points at this observer is set to NULL. That
      ' covers observation data, trash, other observers, licences, mappings, geometry, recordings,
      ' FFH assessments, imports, ring issue and rings.
      If GUID_Empty(GUID_Replace) Then
        ' Each statement runs on the shared OLEDB connection with the configured timeout and the
        ' transaction object held by Application.Database. Most of them also stamp Date_Changed
        ' with the current time.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET " & _
                                              "GUID_Beobachter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        ' tblTrash gets the same nulling as tblDaten, column by column, so trashed rows keep no
        ' link to the removed observer.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblTrash SET " & _
                                              "GUID_Beobachter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        ' Besides the observer column, tblDaten and tblTrash also reference the person in
        ' GUID_Bestimmer and GUID_GeprueftVon. Each column needs its own statement because the
        ' WHERE clause differs.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET " & _
                                              "GUID_Bestimmer=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Bestimmer=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblTrash SET " & _
                                              "GUID_Bestimmer=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Bestimmer=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET " & _
                                              "GUID_GeprueftVon=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_GeprueftVon=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblTrash SET " & _
                                              "GUID_GeprueftVon=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_GeprueftVon=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        ' Other observers that point at this one as their reference observer or their contact
        ' ringer lose that link; this observer's own row is left to Store.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblBeobachter SET " & _
                                              "GUID_VerweisBeobachter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_VerweisBeobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblBeobachter SET " & _
                                              "GUID_Ansprechberinger=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Ansprechberinger=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        ' The licence and mapping tables, like tblRingausgabe below, are updated without setting
        ' Date_Changed. The mapping table is cleared both where this observer is the child and
        ' where it is the parent.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblBeobachterLizenzen SET " & _
                                              "GUID_Beobachter=NULL " & _
                                         "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblBeobachterMapping SET " & _
                                              "GUID_Beobachter=NULL " & _
                                         "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblBeobachterMapping SET " & _
                                              "GUID_ParentBeobachter=NULL " & _
                                         "WHERE GUID_ParentBeobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        ' Four separate person roles on tblGeometrie are cleared, one statement per column.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblGeometrie SET " & _
                                              "GUID_Betreuer=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Betreuer=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblGeometrie SET " & _
                                              "GUID_Paechter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Paechter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblGeometrie SET " & _
                                              "GUID_Bearbeiter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Bearbeiter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblGeometrie SET " & _
                                              "GUID_Eigentuemer=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Eigentuemer=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblAufnahme SET " & _
                                              "GUID_Beobachter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblFFHBewertung SET " & _
                                              "GUID_Beobachter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblFFHLRTBewertung SET " & _
                                              "GUID_Beobachter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblImporte SET " & _
                                              "GUID_Beobachter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                         "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblRingausgabe SET " & _
                                              "GUID_Beobachter=NULL " & _
                                        "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        ' In tblRinge both the current observer column and the earlier one are cleared.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblRinge SET " & _
                                              "GUID_Beobachter=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                        "WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblRinge SET " & _
                                              "GUID_Beobachter_Alt=NULL, " & _
                                              "Date_Changed=" & FormatDate(Now(), Application.Database.OLEDBConnection, False) & " " & _
                                        "WHERE GUID_Beobachter_Alt=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), _
                                    Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
      Else
        ' When a replacement is given, ReplaceGUIDBeobachter points references from this
        ' observer's GUID at GUID_Replace instead of nulling them. The standard-formatted
        ' replacement is kept in _GUID_Replace so that it is stored with the record.
        Application.NetObjects.Functions.ReplaceGUIDBeobachter(Application, _GUID_Beobachter, GUID_Replace)
        _GUID_Replace = FormatGUID_Std(GUID_Replace)
      End If

      ' Runs on both paths, so detail data keyed by this observer's GUID is removed before the
      ' record is stored.
      _App.NetObjects.Functions.DeleteGUIDBeobachterDetails(_App, _GUID_Beobachter)

      ' UseStatus is checked again after the references were cleared or moved. Only a total of
      ' zero flags the record deleted and hides it; if uses remain, the row is still stored, but
      ' without those flags.
      If UseStatus.Sum = 0 Then
        Flag_Deleted = True
        Flag_Visible = False
      End If
      ' The result of Store is what the caller gets back as the outcome of the delete. CanDelete
      ' has already checked the owner, so Store does not check it again.
      Return Store(False, True)
    Else
      ' CanDelete refused, so no statement was executed and nothing is stored.
      Return False
    End If
  End Function

#End Region

#End Region

End Class
