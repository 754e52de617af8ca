' Manages the database side of an observation record (clsBeobachtung): deleting it, writing its
' detail values, and resolving its linked people, origin, collection and atlas entries.
' StoreJoinData turns pending text entries into stored linked records and copies their GUIDs into
' the GUID fields. CheckVisibleStatusJoins then makes the records those fields point to visible
' and not deleted again. The Add_ and Reset_ helpers change text fields and the shared
' pending-join and user-detail dictionaries, which the store methods read and then clear. The Set_
' methods map a category to a fixed species ID and keep the negative-record and not-mapped species
' mutually exclusive.
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class clsBeobachtung

 ''' <summary>
 ''' Removes every row keyed by this record's GUID_Daten from tblDaten and its dependent tables, one
 ''' statement per table, all on the application's shared connection and current transaction. If
 ''' InsertToDeletedRecords is True, it then logs the standard-formatted GUID through the global
 ''' deleted-records helper. The result is True once all statements have been issued.
 ''' </summary>
 Public Function Delete(InsertToDeletedRecords As Boolean) As Boolean

  ' Return Nothing in a Boolean function yields False, so a locked record or a user without edit
  ' rights gets False and nothing is deleted.
  If Me.IsLocked = True Then Return Nothing
  If _App.User.HasRights(eUserRights.eEdit, _GUID_User, "", "") = False Then Return Nothing

  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                                                 "DELETE FROM tblDaten WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                                                 _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                                                 "DELETE FROM tblTrash WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                                                 _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblDetails WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                 "DELETE FROM tblRingnummerHistory WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                 _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblDatenZusatz WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblLiteraturMapping WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                                "DELETE FROM tblDatenLog WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                                _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblDatenGeometrie WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblDatenRegionen WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblDatenDuplikate WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblDatenAnzahl WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblRingnummerAlias WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                        "DELETE FROM tblKorrekturInformationen WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                        _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblNestverweise WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                         "DELETE FROM tblMonitoringDaten WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _
                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

  ' Logging happens only after all deletes, so a failing Execute above leaves no deleted-records
  ' entry for this GUID.
  If InsertToDeletedRecords = True Then
   clsGlobalFunctions.InsertToDeletedRecords(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Me._GUID_Daten), 0)
  End If

  Return True

 End Function

 ''' <summary>
 ''' Keeps detail number 3 of this record in step with _Detail_DummyArt. When the text is set and
 ''' the species is a dummy species, the text is stored. Otherwise any existing detail 3 is deleted.
 ''' Reset_Detail_DummyArt relies on this: it clears the text and sets the flag, so the next call
 ''' takes the delete branch.
 ''' </summary>
 Private Sub StoreDetails()

  ' A record without a GUID has no rows to attach details to, and an unchanged flag means there is
  ' nothing to write.
  If _GUID_Daten.Trim = "" Then Exit Sub
  If _HasChanges_Details = False Then Exit Sub

  ' Detail loading and storing below use this connection, so it is opened here if closed; an
  ' already open connection is left as is.
  If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _
   _App.Database.OLEDBConnection.Open()

  Dim Detail As clsDetail

  If _Detail_DummyArt.Trim <> "" And _
     _App.NetObjects.Functions.IsDummyArt(_ID_Art) = True Then
   Detail = New clsDetail(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten), 3, _ID_Kategorie)
   Detail.Wert = _Detail_DummyArt.Trim
   Detail.Store(False)

  Else
   ' The detail is loaded only to learn whether a stored row exists; an empty GUID_Detail means
   ' there is none to delete.
   Detail = New clsDetail(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten), 3, _ID_Kategorie)
   If Detail.GUID_Detail.Trim <> "" Then Detail.Delete()
  End If

  ' Clearing the flag prevents a second write, and dropping the cached _Details forces detail data
  ' to be fetched again instead of being read from a stale copy.
  _HasChanges_Details = False
  _Details = Nothing

 End Sub

 ''' <summary>
 ''' Writes each pending user detail as a detail row whose field key is the dictionary key, then
 ''' empties the dictionary so the same values are not written twice.
 ''' </summary>
 Private Sub StoreUserDetails()

  If _GUID_Daten.Trim = "" Then Exit Sub
  If _UserDetails.Count = 0 Then Exit Sub

  Dim kvp As KeyValuePair(Of String, String)

  For Each kvp In _UserDetails
   Dim Detail As New clsDetail(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten), kvp.Key, _ID_Kategorie)
   Detail.Wert = kvp.Value
   Detail.Store(True)
  Next

  Me.ClearUserDetails()

 End Sub

 ''' <summary>
 ''' Makes the linked records this observation refers to visible again and clears their deleted
 ''' flag. Origin and observer rows whose GUID appears in tblLockStatus with ID_Entity 4 or 3 and
 ''' ID_Locktype above 0 are left untouched. Collection and atlas rows have no such lock filter.
 ''' </summary>
 Private Sub CheckVisibleStatusJoins()

  If _GUID_Herkunft.Trim <> "" Then _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
       "UPDATE tblHerkunft SET Flag_Visible=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & _
          ",Flag_Deleted=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(False, _App.Database.OLEDBConnection) & _
          " WHERE GUID_Herkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & " AND NOT " & _
          "GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", _
       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

  If _GUID_Sammlung.Trim <> "" Then _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
       "UPDATE tblSammlung SET Flag_Visible=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & _
          ",Flag_Deleted=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(False, _App.Database.OLEDBConnection) & _
          " WHERE GUID_Sammlung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection, ",", True), _
       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

  ' Any one non-empty observer, determiner or checker GUID triggers a single update that matches
  ' all three GUIDs in one IN list.
  If _GUID_Beobachter.Trim <> "" Or _
      _GUID_Bestimmer.Trim <> "" Or _
     _GUID_GeprueftVon.Trim <> "" Then _
   _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
       "UPDATE tblBeobachter SET Flag_Visible=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & _
          ",Flag_Deleted=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(False, _App.Database.OLEDBConnection) & _
          " WHERE GUID_Beobachter IN (" & _
                        NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & "," & _
                        NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Bestimmer, _App.Database.OLEDBConnection, ",", True) & "," & _
                        NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_GeprueftVon, _App.Database.OLEDBConnection, ",", True) & ")" & " AND NOT " & _
          "GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", _
       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

  ' Literature is reached through tblLiteraturMapping rather than a field of this record, so this
  ' update runs every time; when there is no mapping, the subquery matches no rows.
  _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
   "UPDATE tblLiteratur SET Flag_Visible=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & _
          ",Flag_Deleted=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(False, _App.Database.OLEDBConnection) & _
          " WHERE GUID_Literatur IN (SELECT GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ")", _
   _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

  If _GUID_Atlas.Trim <> "" Then _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
       "UPDATE tblAtlas SET Flag_Visible=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & _
          ",Flag_Deleted=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(False, _App.Database.OLEDBConnection) & _
          " WHERE GUID_Atlas=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Atlas, _App.Database.OLEDBConnection, ",", True), _
       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)


 End Sub

 ''' <summary>
 ''' Resolves each pending join text (observer, determiner, checker, origin, collection, atlas) into
 ''' a linked record and stores the resulting GUID in the matching field. The key picks the class;
 ''' keys other than the six handled ones are skipped. A record is stored when it is new (ID 0),
 ''' flagged deleted or hidden, and its GUID is copied only when its ID is above 0 after that. The
 ''' pending dictionary is cleared at the end, so each entry is processed once.
 ''' </summary>
 Private Sub StoreJoinData()

  Dim kvp As KeyValuePair(Of String, String)
  ' Change is declared once before the loop, not per entry, so after one entry sets it, it stays
  ' True for every later entry in the same pass.
  Dim Change As Boolean = False

  If _JoinChanges.Count = 0 Then Exit Sub

  For Each kvp In _JoinChanges

   Select Case kvp.Key

    Case "Beobachter"
     ' The constructor is given the pending text; a zero ID afterwards is read as a record that
     ' does not yet exist and must be stored.
     Dim Item As New clsBeobachter(_App, kvp.Value.Trim, "", "")
     If Item.ID_Beobachter = 0 Then Change = True
     If Item.Flag_Deleted = True Then
      Item.Flag_Deleted = False
      Change = True
     End If
     If Item.Flag_Visible = False Then
      Item.Flag_Visible = True
      Change = True
     End If
     If Change = True Then Item.Store(False, False)
     If Item.ID_Beobachter > 0 Then _GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Item.GUID_Beobachter)

    Case "Bestimmer"
     Dim Item As New clsBeobachter(_App, kvp.Value.Trim, "", "")
     If Item.ID_Beobachter = 0 Then Change = True
     If Item.Flag_Deleted = True Then
      Item.Flag_Deleted = False
      Change = True
     End If
     If Item.Flag_Visible = False Then
      Item.Flag_Visible = True
      Change = True
     End If
     If Change = True Then Item.Store(False, False)
     If Item.ID_Beobachter > 0 Then _GUID_Bestimmer = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Item.GUID_Beobachter)

    Case "GeprueftVon"
     Dim Item As New clsBeobachter(_App, kvp.Value.Trim, "", "")
     If Item.ID_Beobachter = 0 Then Change = True
     If Item.Flag_Deleted = True Then
      Item.Flag_Deleted = False
      Change = True
     End If
     If Item.Flag_Visible = False Then
      Item.Flag_Visible = True
      Change = True
     End If
     If Change = True Then Item.Store(False, False)
     If Item.ID_Beobachter > 0 Then _GUID_GeprueftVon = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Item.GUID_Beobachter)

    Case "Herkunft"
     Dim Item As New clsHerkunft(_App, kvp.Value.Trim, "")
     If Item.ID_Herkunft = 0 Then Change = True
     If Item.Flag_Deleted = True Then
      Item.Flag_Deleted = False
      Change = True
     End If
     If Item.Flag_Visible = False Then
      Item.Flag_Visible = True
      Change = True
     End If
     If Change = True Then Item.Store(False)
     If Item.ID_Herkunft > 0 Then _GUID_Herkunft = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Item.GUID_Herkunft)

    Case "Sammlung"
     Dim Item As New clsSammlung(_App, kvp.Value.Trim, "")
     If Item.ID_Sammlung = 0 Then Change = True
     If Item.Flag_Deleted = True Then
      Item.Flag_Deleted = False
      Change = True
     End If
     If Item.Flag_Visible = False Then
      Item.Flag_Visible = True
      Change = True
     End If
     If Change = True Then Item.Store(False)
     If Item.ID_Sammlung > 0 Then _GUID_Sammlung = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Item.GUID_Sammlung)

    Case "Atlas"
     Dim Item As New clsAtlas(_App, kvp.Value.Trim, "")
     If Item.ID_Atlas = 0 Then Change = True
     If Item.Flag_Deleted = True Then
      Item.Flag_Deleted = False
      Change = True
     End If
     If Item.Flag_Visible = False Then
      Item.Flag_Visible = True
      Change = True
     End If
     If Change = True Then Item.Store(False)
     If Item.ID_Atlas > 0 Then _GUID_Atlas = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Item.GUID_Atlas)

   End Select

  Next

  Me.ClearJoinChanges()

 End Sub

 ''' <summary>
 ''' Adds a line break only when a remark already exists, so an empty remark never starts with a
 ''' blank line.
 ''' </summary>
 Public Sub Add_Leerzeile_Bemerkung()
  If Me.Bemerkung <> "" Then Me.Bemerkung &= vbNewLine
 End Sub

 ''' <summary>
 ''' Appends trimmed text on a new line unless the existing remark already contains it, compared
 ''' without regard to case. Example: with remark "Nest gefunden", adding "NEST" is skipped, while
 ''' adding "Brut" gives "Nest gefunden" + newline + "Brut".
 ''' </summary>
 Public Sub Add_Bemerkung(ByVal sText As String)
  If sText.Trim <> "" Then
   If Me.Bemerkung.Trim = "" Then
    Me.Bemerkung = sText.Trim
   Else
    If Me.Bemerkung.Trim.ToLower.Contains(sText.Trim.ToLower) = False Then Me.Bemerkung &= vbNewLine & sText.Trim
   End If
  End If
 End Sub

 Public Sub Reset_Bemerkung()
  Me.Bemerkung = ""
 End Sub

 ''' <summary>
 ''' Joins place names with ", ", skipping the new text only when it equals the whole current value
 ''' without regard to case. Example: "Wald" plus "wald" stays "Wald", but "Wald, Feld" plus "Feld"
 ''' becomes "Wald, Feld, Feld", because only the full string is compared.
 ''' </summary>
 Public Sub Add_Ortsbezeichnung(ByVal sText As String)
  If sText.Trim <> "" Then
   If Me.Ortsbezeichnung = "" Then
    Me.Ortsbezeichnung = sText.Trim
   Else
    If Me.Ortsbezeichnung.Trim.ToLower <> sText.Trim.ToLower Then Me.Ortsbezeichnung &= ", " & sText.Trim
   End If
  End If
 End Sub

 Public Sub Reset_Ortsbezeichnung()
  Me.Ortsbezeichnung = ""
 End Sub

 ''' <summary>
 ''' Clears both the GUID and the display text and drops any pending join, so a later StoreJoinData
 ''' cannot fill the field back in. The main change flag is set so the cleared values are saved.
 ''' </summary>
 Public Sub Reset_Beobachter()
  Me._GUID_Beobachter = ""
  Me._Beobachter = ""
  If _JoinChanges.ContainsKey("Beobachter") = True Then _JoinChanges.Remove("Beobachter")
  Me._HasChanges = True
 End Sub

 ''' <summary>
 ''' Sets the extra-data change flag only when there was text to clear, so resetting an empty value
 ''' causes no write.
 ''' </summary>
 Public Sub Reset_WeitereBeobachter()
  If _Zusatz_WeitereBeobachter.Trim = "" Then Exit Sub
  Me._Zusatz_WeitereBeobachter = ""
  Me._HasChanges_Zusatz = True
 End Sub

 Public Sub Reset_Bestimmer()
  Me._GUID_Bestimmer = ""
  Me._Bestimmer = ""
  If _JoinChanges.ContainsKey("Bestimmer") = True Then _JoinChanges.Remove("Bestimmer")
  Me._HasChanges = True
 End Sub

 Public Sub Reset_GeprueftVon()
  Me._GUID_GeprueftVon = ""
  Me._GeprueftVon = ""
  If _JoinChanges.ContainsKey("GeprueftVon") = True Then _JoinChanges.Remove("GeprueftVon")
  Me._HasChanges = True
 End Sub

 Public Sub Reset_Herkunft()
  Me._GUID_Herkunft = ""
  Me._Herkunft = ""
  If _JoinChanges.ContainsKey("Herkunft") = True Then _JoinChanges.Remove("Herkunft")
  Me._HasChanges = True
 End Sub

 Public Sub Reset_Sammlung()
  Me._GUID_Sammlung = ""
  Me._Sammlung = ""
  If _JoinChanges.ContainsKey("Sammlung") = True Then _JoinChanges.Remove("Sammlung")
  Me._HasChanges = True
 End Sub

 ''' <summary>
 ''' Only removes a pending user detail that has not yet been stored; a detail row already in the
 ''' database is not affected.
 ''' </summary>
 Public Sub Reset_UserDetail(ByVal FieldName As String)
  If _UserDetails.ContainsKey(FieldName.Trim) = True Then _UserDetails.Remove(FieldName.Trim)
 End Sub

 ''' <summary>
 ''' Marks the details as changed only if there was text to clear, which lets StoreDetails delete
 ''' the stored detail 3 row.
 ''' </summary>
 Public Sub Reset_Detail_DummyArt()

  If _Detail_DummyArt.Trim = "" Then Exit Sub
  _Detail_DummyArt = ""
  _HasChanges_Details = True
  
 End Sub

 ''' <summary>
 ''' Appends with ", " and, unlike the remark and place helpers, does no duplicate check, so the
 ''' same text can appear twice.
 ''' </summary>
 Public Sub Add_AnzahlDetails(ByVal sText As String)

  If sText.Trim <> "" Then
   If Me.AnzahlDetails = "" Then
    Me.AnzahlDetails = sText.Trim
   Else
    Me.AnzahlDetails &= ", " & sText.Trim
   End If
  End If

 End Sub

 ''' <summary>
 ''' Builds the new observer text from the current Beobachter value plus sText and saves it as the
 ''' single pending "Beobachter" join. Example: current "Meier" plus "Schulz" queues "Meier,
 ''' Schulz". The old entry is removed first so there is only ever one pending value per key.
 ''' </summary>
 Public Sub Add_Beobachter(ByVal sText As String)

  Dim s As String = Me.Beobachter

  If _JoinChanges.ContainsKey("Beobachter") = True Then _JoinChanges.Remove("Beobachter")

  If s.Trim = "" Then
   s = sText
  Else
   s = s & ", " & sText
  End If

  _JoinChanges.Add("Beobachter", s.Trim)

 End Sub

 ''' <summary>
 ''' Same pattern as Add_Beobachter, based on the current Bestimmer value and the "Bestimmer" join
 ''' key.
 ''' </summary>
 Public Sub Add_Bestimmer(ByVal sText As String)

  Dim s As String = Me.Bestimmer

  If _JoinChanges.ContainsKey("Bestimmer") = True Then _JoinChanges.Remove("Bestimmer")

  If s.Trim = "" Then
   s = sText
  Else
   s = s & ", " & sText
  End If

  _JoinChanges.Add("Bestimmer", s.Trim)

 End Sub

 ''' <summary>
 ''' Same pattern as Add_Beobachter, based on the current GeprueftVon value and the "GeprueftVon"
 ''' join key.
 ''' </summary>
 Public Sub Add_GeprueftVon(ByVal sText As String)

  Dim s As String = Me.GeprueftVon

  If _JoinChanges.ContainsKey("GeprueftVon") = True Then _JoinChanges.Remove("GeprueftVon")

  If s.Trim = "" Then
   s = sText
  Else
   s = s & ", " & sText
  End If

  _JoinChanges.Add("GeprueftVon", s.Trim)

 End Sub

 ''' <summary>
 ''' Looks up the named species across all categories. It returns False and leaves the record
 ''' unchanged when no species is found; otherwise it passes the species ID to the overload below.
 ''' </summary>
 Public Function Set_Negativnachweis(ID_Kategorie As eKategorie, Negativnachweis As String) As Boolean

  Dim Art As New clsArt(_App)

  If Art.ArtFromString(Negativnachweis, eKategorie.Alle, False) = False Then Return False

  Me.Set_Negativnachweis(ID_Kategorie, Art.ID_Art)

  Return True

 End Function

 ''' <summary>
 ''' Sets ID_Art to the fixed value for the given category (Voegel gives 10000004) and records the
 ''' species with the negative result. Categories without a Case, such as Alle, leave ID_Art as it
 ''' was. The dummy-species detail is cleared, and the not-mapped species is reset to 0 so the two
 ''' states cannot both be set.
 ''' </summary>
 Public Sub Set_Negativnachweis(ID_Kategorie As eKategorie, ID_Art_Negativnachweis As Integer)

  Select Case ID_Kategorie
   Case eKategorie.Amphibien_Reptilien
    Me.ID_Art = 10000001
   Case eKategorie.Fische
    Me.ID_Art = 10000002
   Case eKategorie.Saeugetiere
    Me.ID_Art = 10000003
   Case eKategorie.Voegel
    Me.ID_Art = 10000004
   Case eKategorie.Wirbellose
    Me.ID_Art = 10000005
   Case eKategorie.Pflanzen
    Me.ID_Art = 10000006
   Case eKategorie.Pilze
    Me.ID_Art = 10000007
  End Select

  Me.ID_Art_Negativnachweis = ID_Art_Negativnachweis

  Me.Reset_Detail_DummyArt()

  Me.ID_Art_NichtKartiert = 0

 End Sub

 ''' <summary>
 ''' Looks up the named species across all categories. It returns False and leaves the record
 ''' unchanged when no species is found; otherwise it passes the species ID to the overload below.
 ''' </summary>
 Public Function Set_NichtKartiert(ID_Kategorie As eKategorie, NichtKartiert As String) As Boolean

  Dim Art As New clsArt(_App)

  If Art.ArtFromString(NichtKartiert, eKategorie.Alle, False) = False Then Return False

  Me.Set_NichtKartiert(ID_Kategorie, Art.ID_Art)

  Return True

 End Function

 ''' <summary>
 ''' Mirrors Set_Negativnachweis with its own range of fixed IDs (Voegel gives 10000014). It records
 ''' the not-mapped species, clears the dummy-species detail and resets the negative-record species
 ''' to 0.
 ''' </summary>
 Public Sub Set_NichtKartiert(ID_Kategorie As eKategorie, ID_Art_NichtKartiert As Integer)

  Select Case ID_Kategorie
   Case eKategorie.Amphibien_Reptilien
    Me.ID_Art = 10000011
   Case eKategorie.Fische
    Me.ID_Art = 10000012
   Case eKategorie.Saeugetiere
    Me.ID_Art = 10000013
   Case eKategorie.Voegel
    Me.ID_Art = 10000014
   Case eKategorie.Wirbellose
    Me.ID_Art = 10000015
   Case eKategorie.Pflanzen
    Me.ID_Art = 10000016
   Case eKategorie.Pilze
    Me.ID_Art = 10000017
  End Select

  Me.ID_Art_NichtKartiert = ID_Art_NichtKartiert

  Me.Reset_Detail_DummyArt()

  Me.ID_Art_Negativnachweis = 0

 End Sub

End Class
