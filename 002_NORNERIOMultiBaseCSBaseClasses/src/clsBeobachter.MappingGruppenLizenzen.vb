' Holds an observer's related records in memory and writes them back: the ring-stock report table,
' the delete-permission check, and three keyed collections for mappings to other observers, group
' memberships and licences. Add, edit and remove calls only change the in-memory collections. A
' removal just records the normalized key in that collection's deleted set, which the IsDeleted
' functions, SetLizenzenTable and the Store functions consult. Each Store function needs the
' observer's GUID to be set first; it then deletes or stores every entry and drops the cached
' collection and its deleted set. The ring table is rebuilt from the database on every call and
' replaces the cached one.
Option Explicit On
Option Strict On

Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports System.Data.OleDb
Imports System.Text
Imports System.Windows.Forms

Partial Public Class clsBeobachter

#Region "BeobachterMapping-Variablen"

#End Region

#Region "BeobachterGruppen-Variablen"

#End Region

#Region "BeobachterLizenzen-Variablen"

#End Region

#Region "BeobachterRingausgabe-Variablen"

#End Region

#Region "BeobachterRingausgabe-Properties"

  ''' <summary>
  ''' Reads this observer's rings, groups them through clsBeobachterRingausgabeSerien, lays the
  ''' groups out two per report row, and appends a spacer row and three total rows.
  ''' </summary>
  Private Function GetDataTableRingbestand() As DataTable

    Dim BeobachterRingeSerien As New clsBeobachterRingausgabeSerien
    Dim sqlString As New Text.StringBuilder
    Dim ds As DataSet
    Dim Ringserie As String
    Dim Ringnummer As String
    Dim DateAusgabe As Date?
    Dim ID_Ringverwendung As Integer
    Dim AnzahlRingNeuInBestand As Integer = 0

    ' The previous table is disposed before rebuilding, so a table returned by an earlier call
    ' must not be used after this one.
    _BeobachterRingausgabeTable?.Dispose()
    _BeobachterRingausgabeTable = Nothing

    'SELECT
    sqlString.Append("SELECT Ringserie AS Ringserie,Ringnummer AS Ringnummer,Date_Ausgabe AS Date_Ausgabe, ID_Ringverwendung AS ID_Ringverwendung ")
    'FROM
    sqlString.Append("FROM tblRinge ")
    sqlString.Append("INNER JOIN tblRingserien ON tblRingserien.GUID_Ringserie = tblRinge.GUID_Ringserie ")
    'WHERE
    ' Lost rings are read too: AddRing counts them apart, for the written-off and overall totals.
    sqlString.Append("WHERE GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " ")
    'ORDERBY
    sqlString.Append("ORDER BY Ringserie,Ringnummer,Date_Ausgabe")

    ds = _App.Database.GetDataset(sqlString.ToString)

    For Each DR As DataRow In ds.Tables(0).Rows
      ' NZ turns DBNull into an empty string or zero before trimming and converting.
      Ringserie = clsGlobalFunctions.NZ(DR.Item("Ringserie"), "").ToString.Trim
      Ringnummer = clsGlobalFunctions.NZ(DR.Item("Ringnummer"), "").ToString.Trim
      DateAusgabe = DBValueToNullableDate(DR.Item("Date_Ausgabe"), True)
      ID_Ringverwendung = CInt(clsGlobalFunctions.NZ(DR.Item("ID_Ringverwendung"), 0))

      ' Rings without an issue date never reach AddRing and appear in no group or total.
      If Not DateAusgabe.HasValue Then Continue For

      ' Ringnummer must be numeric text here, because CInt throws on empty or non-numeric text.
      BeobachterRingeSerien.AddRing(Ringserie, CInt(Ringnummer), DateAusgabe.Value, ID_Ringverwendung)
    Next

    _BeobachterRingausgabeTable = New DataTable
    _BeobachterRingausgabeTable.Columns.Add("Spalte1", System.Type.GetType("System.String"))
    _BeobachterRingausgabeTable.Columns.Add("Spalte2", System.Type.GetType("System.Int32"))
    _BeobachterRingausgabeTable.Columns.Add("Spalte3", System.Type.GetType("System.String"))
    _BeobachterRingausgabeTable.Columns.Add("SpalteLeer", System.Type.GetType("System.String"))
    _BeobachterRingausgabeTable.Columns.Add("SpalteLeer2", System.Type.GetType("System.String"))
    _BeobachterRingausgabeTable.Columns.Add("Spalte4", System.Type.GetType("System.String"))
    _BeobachterRingausgabeTable.Columns.Add("Spalte5", System.Type.GetType("System.Int32"))
    _BeobachterRingausgabeTable.Columns.Add("Spalte6", System.Type.GetType("System.String"))

    ' Each row of dt is read below for Ringserie, MinRingnummer, MaxRingnummer, Anzahl and
    ' Ausgabedatum.
    Dim dt As DataTable = BeobachterRingeSerien.DataTable

    Dim Zeile As Integer = 0
    Dim Spalte As Integer = 1
    Dim RingWert As String
    Dim NewRow As DataRow

    Dim TestRow As Boolean
    Dim DRTest As DataRow

    ' Even-indexed groups fill the left columns and odd-indexed groups fill the right ones. With
    ' three groups, the first pass puts group 0 left and group 1 right. The second pass puts group
    ' 2 left and leaves the right side empty. On the third pass indexes 4 and 5 are both out of
    ' range, so the loop exits.
    Do While True

      NewRow = _BeobachterRingausgabeTable.NewRow()

      TestRow = False
      '1. Spalte
      If Zeile <= dt.Rows.Count - 1 Then

        DRTest = dt.Rows(Zeile)
        ' The range text is the formatted lowest and highest ring number of the group joined by a
        ' hyphen, both formatted with the group's series.
        RingWert = _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(DRTest.Item("Ringserie")), CStr(DRTest.Item("MinRingnummer"))) & "-" & _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(DRTest.Item("Ringserie")), CStr(DRTest.Item("MaxRingnummer")))

        NewRow("Spalte1") = RingWert
        NewRow("Spalte2") = DRTest.Item("Anzahl")

        ' The date is tested as text, and anything that does not parse as a date shows as an empty
        ' cell.
        If IsDate(DRTest.Item("Ausgabedatum").ToString.Trim) = True Then
          NewRow("Spalte3") = CDate(DRTest.Item("Ausgabedatum").ToString.Trim).ToString("dd.MM.yyyy")
        Else
          NewRow("Spalte3") = ""
        End If

        ' Every group is counted once, whichever side it lands on, so this sum covers all groups.
        AnzahlRingNeuInBestand += CInt(DRTest.Item("Anzahl"))

        TestRow = True

      End If

      '2. Spalte
      If Spalte <= dt.Rows.Count - 1 Then

        DRTest = dt.Rows(Spalte)
        RingWert = _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(DRTest.Item("Ringserie")), CStr(DRTest.Item("MinRingnummer"))) & "-" & _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(DRTest.Item("Ringserie")), CStr(DRTest.Item("MaxRingnummer")))

        NewRow("Spalte4") = RingWert
        NewRow("Spalte5") = DRTest.Item("Anzahl")

        If IsDate(DRTest.Item("Ausgabedatum").ToString.Trim) = True Then
          NewRow("Spalte6") = CDate(DRTest.Item("Ausgabedatum").ToString.Trim).ToString("dd.MM.yyyy")
        Else
          NewRow("Spalte6") = ""
        End If

        AnzahlRingNeuInBestand += CInt(DRTest.Item("Anzahl"))

        TestRow = True

      End If

      ' A pass that filled neither side means both indexes have run past the groups, and that
      ' pass's empty row is discarded.
      If TestRow = True Then
        _BeobachterRingausgabeTable.Rows.Add(NewRow)
      Else
        Exit Do
      End If

      Zeile += 2
      Spalte += 2

    Loop

    ' The single space gives the separator row visible content in the first column.
    NewRow = _BeobachterRingausgabeTable.NewRow
    NewRow("Spalte1") = " "
    _BeobachterRingausgabeTable.Rows.Add(NewRow)

    NewRow = _BeobachterRingausgabeTable.NewRow()
    NewRow("Spalte4") = "Gesamtbestand:"
    ' With groups summing to 150 rings and 5 counted as lost, this shows 155, the next row shows
    ' 5, and the last row shows 150.
    NewRow("Spalte6") = AnzahlRingNeuInBestand + BeobachterRingeSerien.Anzahl_Verloren
    _BeobachterRingausgabeTable.Rows.Add(NewRow)

    NewRow = _BeobachterRingausgabeTable.NewRow()
    NewRow("Spalte4") = "davon abgeschrieben:"
    NewRow("Spalte6") = BeobachterRingeSerien.Anzahl_Verloren
    _BeobachterRingausgabeTable.Rows.Add(NewRow)

    NewRow = _BeobachterRingausgabeTable.NewRow()
    NewRow("Spalte4") = "verfügbar:"
    NewRow("Spalte6") = AnzahlRingNeuInBestand
    _BeobachterRingausgabeTable.Rows.Add(NewRow)

    Return _BeobachterRingausgabeTable

  End Function

#End Region

  ''' <summary>
  ''' Runs the checks in order, and the first one that fails sets CanDeleteText and returns False.
  ''' When every check passes, CanDeleteText is left unchanged.
  ''' </summary>
  Public Function CanDelete(ByRef CanDeleteText As String) As Boolean

    If IsLocked = True Then
      CanDeleteText = "Der Beobachter besitzt einen Änderungsschutz."
      Return False
    End If

    ' An ID_Owner above zero marks an official observer, which only its own owner or otNorderen
    ' may delete.
    If ID_Owner > 0 Then
      If ID_Owner <> _App.UserRights.ID_Owner AndAlso _App.UserRights.ID_Owner <> clsEnums.eSpecialOwner.otNorderen Then
        CanDeleteText = "Der Beobachter ist ein offizieller Beobachter. Sie besitzen keine Rechte zum Löschen dieses offiziellen Beobachters."
        Return False
      End If
    End If

    If Me.HasLockedChilds Then
      CanDeleteText = "Abhängige Elemente besitzen einen Änderungsschutz."
      Return False
    End If

    ' BatBase person types depend on AllowEditBatBaseOrte, and the BirdBase types below depend on
    ' AllowEditBirdBaseOrte.
    If _ID_Personentyp = clsEnums.ePersonentyp.BatBase_Beringer And _App.UserRights.AllowEditBatBaseOrte = False Then
      CanDeleteText = "Der Beobachter ist ein BatBase-Beringer. Sie besitzen keine Rechte zum Löschen dieses Beobachters."
      Return False
    End If
    If _ID_Personentyp = clsEnums.ePersonentyp.BatBase_Finder And _App.UserRights.AllowEditBatBaseOrte = False Then
      CanDeleteText = "Der Beobachter ist ein BatBase-Finder. Sie besitzen keine Rechte zum Löschen dieses Beobachters."
      Return False
    End If

    If _ID_Personentyp = clsEnums.ePersonentyp.BirdBase_Beringer And _App.UserRights.AllowEditBirdBaseOrte = False Then
      CanDeleteText = "Der Beobachter ist ein BirdBase-Beringer. Sie besitzen keine Rechte zum Löschen dieses Beobachters."
      Return False
    End If
    ' A BirdBase finder is blocked only outside the BirdBase edition; in that edition it can be
    ' deleted without the BirdBase right.
    If _ID_Personentyp = clsEnums.ePersonentyp.BirdBase_Finder And _App.Version.AppEdition <> clsEnums.eAppEdition.BirdBase And _App.UserRights.AllowEditBirdBaseOrte = False Then
      CanDeleteText = "Der Beobachter ist ein BirdBase-Finder. Sie besitzen keine Rechte zum Löschen dieses Beobachters."
      Return False
    End If
    If _ID_Personentyp = clsEnums.ePersonentyp.BirdBase_Zentrale And _App.UserRights.AllowEditBirdBaseOrte = False Then
      CanDeleteText = "Der Eintrag ist eine BirdBase-Zentrale. Sie besitzen keine Rechte zum Löschen dieses Eintrages."
      Return False
    End If
    If _ID_Personentyp = clsEnums.ePersonentyp.BirdBase_EWFBeringerGruppe And _App.UserRights.AllowEditBirdBaseOrte = False Then
      CanDeleteText = "Der Eintrag ist eine EWF-Beringer-Gruppe. Sie besitzen keine Rechte zum Löschen dieses Eintrages."
      Return False
    End If

    Return True

  End Function

#Region "BeobachterMapping"

  Public Function MappingIsDeleted(ByVal GUID_Mapping As String) As Boolean

    ' Keys are normalized with FormatGUID_Std before lookup, so the same GUID in another format
    ' still matches.
    If _BeobachterMappingDeleted.Contains(FormatGUID_Std(GUID_Mapping)) = True Then
      Return True
    Else
      Return False
    End If

  End Function

  Public Function MappingAdd(ByVal GUID_Beobachter As String, Optional ByVal GUID_Mapping As String = "") As Boolean

    ' An unsaved observer gets a GUID here, so the new mapping's parent GUID is not empty.
    If _GUID_Beobachter = "" Then _GUID_Beobachter = FormatGUID_Std(Guid.NewGuid.ToString)

    For Each KVP As KeyValuePair(Of String, clsBeobachterMapping) In Me.Mapping
      ' Entries marked deleted are ignored, so re-adding a removed observer creates a new entry
      ' while the old one stays marked for deletion.
      If MappingIsDeleted(KVP.Key) Then
        Continue For
      End If
      If GUID_Equal(GUID_Beobachter, KVP.Value.GUID_Beobachter) Then
        ' True also means the observer was already mapped and nothing was added.
        Return True   'Beobachter schon vorhanden
      End If
    Next

    Dim BeobachterMapping As New clsBeobachterMapping(_App, GUID_Mapping)       'Neues Mapping-Object erzeugen und angegebene Informationen übernehmen
    With BeobachterMapping
      .GUID_Beobachter = GUID_Beobachter
      .GUID_ParentBeobachter = Me.GUID_Beobachter
    End With

    ' Without a given mapping GUID the entry is keyed by a fresh random GUID. Otherwise the given
    ' GUID serves as both key and mapping GUID.
    If GUID_Empty(GUID_Mapping) = True Then
      Me.Mapping.Add(Guid.NewGuid.ToString, BeobachterMapping)
    Else
      Me.Mapping.Add(GUID_Mapping, BeobachterMapping)
    End If

    Return True

  End Function

  Public Function MappingRemove(ByVal GUID_Mapping As String) As Boolean

    ' Removal only marks the key and always returns True. The entry stays in the collection until
    ' StoreBeobachterMapping runs.
    If _BeobachterMappingDeleted.Contains(FormatGUID_Std(GUID_Mapping)) = True Then
      Return True
    Else
      _BeobachterMappingDeleted.Add(FormatGUID_Std(GUID_Mapping))
      Return True
    End If

  End Function

  ''' <summary>
  ''' Rebuilds the licence table from the in-memory licences and leaves out entries marked deleted,
  ''' so the table reflects unsaved edits.
  ''' </summary>
  Private Sub SetLizenzenTable()

    _BeobachterLizenzenTable?.Dispose()
    _BeobachterLizenzenTable = Nothing
    _BeobachterLizenzenTable = New DataTable

    Dim NewRow As DataRow

    With _BeobachterLizenzenTable
      .Columns.Add(New DataColumn("GUID_BeobachterLizenz", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("GUID_Beobachter", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("DatumStart", Type.GetType("System.DateTime")))
      .Columns.Add(New DataColumn("DatumEnde", Type.GetType("System.DateTime")))
      .Columns.Add(New DataColumn("Bundesland", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("Bemerkung", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("ID_Bundesland", Type.GetType("System.Int32")))
    End With

    For Each KVP As KeyValuePair(Of String, clsBeobachterLizenz) In Me.Lizenzen
      If LizenzenIsDeleted(KVP.Key) = True Then
        Continue For
      End If

      NewRow = _BeobachterLizenzenTable.NewRow

      With NewRow
        .Item("GUID_BeobachterLizenz") = FormatGUID_Std(KVP.Key)
        .Item("GUID_Beobachter") = FormatGUID_Std(KVP.Value.GUID_Beobachter)
        ' An unset start or end date leaves the cell DBNull.
        If KVP.Value.DatumStart.HasValue Then .Item("DatumStart") = KVP.Value.DatumStart
        If KVP.Value.DatumEnde.HasValue Then .Item("DatumEnde") = KVP.Value.DatumEnde
        ' Both the display name and the numeric ID of the state are kept, the name coming from
        ' GetBundeslandName.
        .Item("Bundesland") = GetBundeslandName(KVP.Value.ID_Bundesland)
        .Item("Bemerkung") = KVP.Value.Bemerkung
        .Item("ID_Bundesland") = KVP.Value.ID_Bundesland
      End With

      _BeobachterLizenzenTable.Rows.Add(NewRow)
    Next

  End Sub

  Private Function StoreBeobachterMapping() As Boolean

    Dim stab As New System.Text.StringBuilder

    ' A collection that was never loaded has no pending changes to write.
    If _BeobachterMapping Is Nothing Then Return True

    ' Returns False without writing anything, so the observer must be stored before its mappings.
    If GUID_Empty(GUID_Beobachter) = True Then Return False    'Beobachter muss zuerst gespeichert werden

    For Each KVP As KeyValuePair(Of String, clsBeobachterMapping) In Me.Mapping

      If _BeobachterMappingDeleted.Contains(FormatGUID_Std(KVP.Key)) Then
        ' An entry with an empty mapping GUID was never persisted, so removing it only drops it.
        If GUID_Empty(KVP.Value.GUID_Mapping) = False Then
          KVP.Value.Delete(False)
        End If
      Else
        KVP.Value.Store(False)
      End If
    Next

    ' Resetting the cache and clearing the deleted set stop the same changes from being applied
    ' twice, and a later call returns early at the Nothing check.
    _BeobachterMapping = Nothing
    _BeobachterMappingDeleted.Clear()

    Return True

  End Function

#End Region

#Region "BeobachterGruppen"

  Public Function GruppenIsDeleted(ByVal GUID_Mapping As String) As Boolean

    If _BeobachterGruppenDeleted.Contains(FormatGUID_Std(GUID_Mapping)) = True Then
      Return True
    Else
      Return False
    End If

  End Function

  Public Function GruppenAdd(ByVal GUID_Beobachter As String) As Boolean

    ' An official observer owned by someone else cannot change its groups. Unlike CanDelete,
    ' otNorderen gets no exception here.
    If Me.ID_Owner > 0 And Me.ID_Owner <> _App.UserRights.ID_Owner Then
      Return False
    End If

    For Each KVP As KeyValuePair(Of String, clsBeobachterMapping) In Me.Gruppen
      If GruppenIsDeleted(KVP.Key) = True Then
        Continue For
      End If
      ' Here this observer is the child and the group is the parent, the reverse of MappingAdd, so
      ' the parent GUID is compared.
      If GUID_Equal(GUID_Beobachter, KVP.Value.GUID_ParentBeobachter) Then
        Return True   'Beobachter schon vorhanden
      End If
    Next

    Dim BeobachterMapping As New clsBeobachterMapping(_App)       'Neues Mapping-Object erzeugen und angegebene Informationen übernehmen

    ' An empty mapping GUID marks the entry as unsaved, so StoreBeobachterGruppen skips Delete if
    ' it is removed before being stored.
    BeobachterMapping.SetGUIDMapping("")

    With BeobachterMapping
      .GUID_Beobachter = Me.GUID_Beobachter
      .GUID_ParentBeobachter = GUID_Beobachter
    End With

    Me.Gruppen.Add(Guid.NewGuid.ToString, BeobachterMapping)

    Return True

  End Function

  Public Function GruppenRemove(ByVal GUID_Mapping As String) As Boolean

    ' The same owner rule as GruppenAdd applies, so a refused removal leaves nothing marked.
    If Me.ID_Owner > 0 And Me.ID_Owner <> _App.UserRights.ID_Owner Then
      Return False
    End If

    If _BeobachterGruppenDeleted.Contains(FormatGUID_Std(GUID_Mapping)) = True Then
      Return True
    Else
      _BeobachterGruppenDeleted.Add(FormatGUID_Std(GUID_Mapping))
      Return True
    End If

  End Function

  Private Function StoreBeobachterGruppen() As Boolean

    Dim stab As New System.Text.StringBuilder

    If _BeobachterGruppen Is Nothing Then Return True

    ' The observer must be stored first, as for mappings.
    If GUID_Empty(GUID_Beobachter) = True Then Return False    'Beobachter muss zuerst gespeichert werden

    For Each KVP As KeyValuePair(Of String, clsBeobachterMapping) In Me.Gruppen

      If _BeobachterGruppenDeleted.Contains(FormatGUID_Std(KVP.Key)) Then
        If GUID_Empty(KVP.Value.GUID_Mapping) = False Then
          KVP.Value.Delete(False)
        End If
      Else
        KVP.Value.Store(False)
      End If
    Next

    _BeobachterGruppen = Nothing
    ' Groups follow the same write-back pattern as StoreBeobachterMapping, including dropping
    ' entries that were never persisted.
    _BeobachterGruppenDeleted?.Clear()

    Return True

  End Function

#End Region

#Region "BeobachterLizenzen"

  Public Function LizenzenIsDeleted(ByVal GUID_BeobachterLizenz As String) As Boolean

    If _BeobachterLizenzenDeleted.Contains(FormatGUID_Std(GUID_BeobachterLizenz)) = True Then
      Return True
    Else
      Return False
    End If

  End Function

  ''' <summary>
  ''' Nothing is checked for duplicates here, so identical licences can be added more than once,
  ''' each under its own random key.
  ''' </summary>
  Public Function LizenzAdd(ByVal DatumStart As Date?, ByVal DatumEnde As Date?, ByVal ID_Bundesland As eBundeslaender, ByVal Bemerkung As String) As Boolean

    Dim BeobachterLizenz As New clsBeobachterLizenz(_App)       'Neues Lizenz-Object erzeugen und angegebene Informationen übernehmen

    ' The licence starts with an empty GUID and counts as unsaved until it is stored.
    BeobachterLizenz.SetGUIDBeobachterLizenz("")

    With BeobachterLizenz
      .GUID_Beobachter = Me.GUID_Beobachter
      .DatumStart = DatumStart
      .DatumEnde = DatumEnde
      .ID_Bundesland = ID_Bundesland
      .Bemerkung = Bemerkung
    End With

    Me.Lizenzen.Add(Guid.NewGuid.ToString, BeobachterLizenz)

    Return True

  End Function

  Public Function LizenzEdit(ByVal GUID_BeobachterLizenz As String, ByVal DatumStart As Date?, ByVal DatumEnde As Date?, ByVal ID_Bundesland As eBundeslaender, ByVal Bemerkung As String) As Boolean

    Dim BeobachterLizenz As clsBeobachterLizenz = Nothing
    Dim KeyLizenz As String = ""

    For Each KVP As KeyValuePair(Of String, clsBeobachterLizenz) In Me.Lizenzen

      ' Entries marked deleted are matched too, and an edited entry keeps its deleted mark, so
      ' SetLizenzenTable goes on hiding it.
      If GUID_Equal(GUID_BeobachterLizenz, KVP.Key) Then
        KeyLizenz = KVP.Key
        Exit For
      End If

    Next

    ' An unknown key adds a new licence under a fresh random key, not under the GUID that was
    ' passed in.
    If KeyLizenz.Trim = "" Then
      Return Me.LizenzAdd(DatumStart, DatumEnde, ID_Bundesland, Bemerkung)
    Else
      ' The entry is taken out and re-added under the same key, so the key and its deleted status
      ' stay tied to it.
      BeobachterLizenz = _BeobachterLizenzen.Item(KeyLizenz)
      _BeobachterLizenzen.Remove(KeyLizenz)

      With BeobachterLizenz
        .GUID_Beobachter = Me.GUID_Beobachter
        .DatumStart = DatumStart
        .DatumEnde = DatumEnde
        .ID_Bundesland = ID_Bundesland
        .Bemerkung = Bemerkung
      End With

      Me.Lizenzen.Add(KeyLizenz, BeobachterLizenz)
    End If

    Return True

  End Function

  Public Function LizenzenRemove(ByVal GUID_BeobachterLizenz As String) As Boolean

    ' Removal only marks the key and always returns True, as for mappings.
    If _BeobachterLizenzenDeleted.Contains(FormatGUID_Std(GUID_BeobachterLizenz)) = True Then
      Return True
    Else
      _BeobachterLizenzenDeleted.Add(FormatGUID_Std(GUID_BeobachterLizenz))
      Return True
    End If

  End Function

  Private Function StoreBeobachterLizenzen() As Boolean

    Dim stab As New System.Text.StringBuilder

    If _BeobachterLizenzen Is Nothing Then Return True

    ' The observer must be stored first, so its GUID can be written into each licence.
    If GUID_Empty(GUID_Beobachter) = True Then Return False    'Beobachter muss zuerst gespeichert werden

    For Each KVP As KeyValuePair(Of String, clsBeobachterLizenz) In Me.Lizenzen

      If _BeobachterLizenzenDeleted.Contains(FormatGUID_Std(KVP.Key)) Then
        ' A licence with an empty GUID was never persisted, so removing it only drops it.
        If GUID_Empty(KVP.Value.GUID_BeobachterLizenz) = False Then
          KVP.Value.Delete(False)
        End If
      Else
        KVP.Value.Store(False)
      End If

    Next

    _BeobachterLizenzen = Nothing
    _BeobachterLizenzenDeleted?.Clear()

    Return True

  End Function

#End Region

End Class
