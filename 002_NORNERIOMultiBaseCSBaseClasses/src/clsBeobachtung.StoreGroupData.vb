' Keeps observation records that share a group GUID in step with each other. CheckGroupData reads
' the other rows of the group from tblDaten and fills any still-empty field of this object from
' the first of them, and StoreGroupData writes this object's shared fields back onto the unlocked
' rows of the group in tblDaten and tblTrash. CreateNewGroupItem builds a fresh object with the
' same shared values. SetNewFundpunktData takes new coordinates through the application-wide
' Fundpunkt object, StoreMappingLiteratur brings literature links in line with the in-memory list,
' and IsLocked counts active lock rows. All of them work on the private backing fields and the
' _HasChanges flags of the class.
#Region "Imports"

Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables

#End Region

Partial Public Class clsBeobachtung

#Region "Declarations"

#End Region

#Region "Backingfelder 'Zusatz'"

#End Region

#Region "Methoden"

#Region "Daten pflegen (tblDaten,tblDatenZusatz)"

    ''' <summary>
    ''' Fills only fields that are still empty, zero or Nothing, so values the user already set are
    ''' never overwritten. With an empty group GUID nothing is read. The source is whichever
    ''' remaining group row the query returns first, since the SELECT has no ORDER BY.
    ''' </summary>
    Private Sub CheckGroupData()

        If GUID_Empty(GUID_Group) Then
        Else

            Dim dt As DataTable = _App.Database.GetDataset("SELECT * FROM tblDaten WHERE GUID_Group=" & FormatGUID(GUID_Group, _App.Database.OLEDBConnection, ",", True)).Tables(0)

            If GUID_Empty(GUID_Daten) Then
            Else
                ' Runs backwards so RemoveAt does not shift rows that are still to be visited.
                ' Exit For stops after the first match, so only one row carrying this object's own
                ' GUID_Daten is dropped.
                For x As Integer = dt.Rows.Count - 1 To 0 Step -1
                    If GUID_Equal(dt.Rows(x).Item("GUID_Daten").ToString, GUID_Daten) Then
                        dt.Rows.RemoveAt(x)
                        Exit For
                    End If
                Next
            End If

            ' When the group holds no other record, nothing is taken over.
            If dt.Rows.Count = 0 Then
            Else

                ' The location is copied only when this object has none and the source row has
                ' one. Flag_Basisort is taken from that same row, so GUID and flag stay paired.
                If GUID_Empty(GUID_Ort) Then
                    If GUID_Empty(NZ(dt.Rows(0).Item("GUID_Ort"), "").ToString) Then
                    Else
                        Set_GUID_Ort(NZ(dt.Rows(0).Item("GUID_Ort"), "").ToString, CBool(dt.Rows(0).Item("Flag_Basisort")))
                    End If
                End If
                ' Coordinates count as unset only when both are 0. They are copied when either
                ' source value is non-zero, e.g. own (0, 0) and row (8.5, 0) leads to a copy.
                If xWGS84 = 0 AndAlso yWGS84 = 0 Then
                    If NZ(dt.Rows(0).Item("xWGS84"), 0) <> 0 OrElse NZ(dt.Rows(0).Item("yWGS84"), 0) <> 0 Then
                        SetNewFundpunkt(NZ(dt.Rows(0).Item("xWGS84"), ""), NZ(dt.Rows(0).Item("yWGS84"), ""), NZ(dt.Rows(0).Item("ID_Toleranz"), Nothing))
                    End If
                End If
                ' A tolerance of 0 is treated as unset. Later ID fields follow the same rule.
                If ID_Toleranz = 0 Then ID_Toleranz = CInt(NZ(dt.Rows(0).Item("ID_Toleranz"), 0))

                ' Text fields count as empty after trimming. Datum, Monat, Jahr and Hoehe are
                ' copied only when the row value passes IsDate or IsNumber, so a NULL or malformed
                ' cell leaves them Nothing.
                If Ortsbezeichnung.Trim = "" Then Ortsbezeichnung = CStr(NZ(dt.Rows(0).Item("Ortsbezeichnung"), ""))
                If Datum Is Nothing Then
                    If IsDate(dt.Rows(0).Item("Datum")) Then
                        Datum = dt.Rows(0).Item("Datum")
                    End If
                End If
                If Monat Is Nothing Then
                    If IsNumber(dt.Rows(0).Item("Monat")) Then
                        Monat = dt.Rows(0).Item("Monat")
                    End If
                End If
                If Jahr Is Nothing Then
                    If IsNumber(dt.Rows(0).Item("Jahr")) Then Jahr = dt.Rows(0).Item("Jahr")
                End If
                If GUID_Empty(GUID_Beobachter) Then GUID_Beobachter = NZ(dt.Rows(0).Item("GUID_Beobachter"), "").ToString
                If GUID_Empty(GUID_Herkunft) Then GUID_Herkunft = NZ(dt.Rows(0).Item("GUID_Herkunft"), "").ToString
                If ID_GenauigkeitDatum = 0 Then ID_GenauigkeitDatum = CInt(NZ(dt.Rows(0).Item("ID_GenauigkeitDatum"), 0))
                If Hoehe Is Nothing Then
                    If IsNumber(NZ(dt.Rows(0).Item("Hoehe"), "")) Then Hoehe = dt.Rows(0).Item("Hoehe")
                End If
                If Region.Trim = "" Then Region = CStr(NZ(dt.Rows(0).Item("Region"), ""))
                If Quelle.Trim = "" Then Quelle = CStr(NZ(dt.Rows(0).Item("Quelle"), ""))
                If Biotop.Trim = "" Then Biotop = CStr(NZ(dt.Rows(0).Item("Biotop"), ""))
                If ID_Herausgabegenauigkeit = 0 Then ID_Herausgabegenauigkeit = CInt(NZ(dt.Rows(0).Item("ID_Herausgabegenauigkeit"), 0))
                If ID_Verwendung = 0 Then ID_Verwendung = CInt(NZ(dt.Rows(0).Item("ID_Verwendung"), 0))

            End If

        End If

    End Sub


#End Region

#Region "Store"

    ''' <summary>
    ''' Add-ins 13 and 14 always clear the three validity flags and mark the Zusatz as changed, so
    ''' for them the additional record is stored on every call.
    ''' </summary>
    Private Sub StoreZusatz()

        Select Case ID_AddIn
            Case 13, 14
                Zusatz.Flag_DataValid = False
                Zusatz.Flag_DruckstatusValid = False
                Zusatz.Flag_KorrekturDataValid = False
                _HasChanges_Zusatz = True
        End Select


        ' The pending backing values are pushed into the Zusatz object before it is stored, so
        ' Store writes the current observer list and copy links.
        If _HasChanges_Zusatz Then
            Zusatz.WeitereBeobachter = _Zusatz_WeitereBeobachter
            Zusatz.GUID_Daten_Copy = _Zusatz_GUID_Daten_Copy
            Zusatz.GUID_Daten_Original = _Zusatz_GUID_Daten_Original
        End If

        If HasChangesZusatz Then
            ' The change flag is cleared only when Store reports success, so a failed write is
            ' tried again on the next call.
            If Zusatz.Store(False) Then _HasChanges_Zusatz = False
        End If

    End Sub

    ''' <summary>
    ''' sDatum, sMTB, sMTBQ, sLAEACellCode, sLAEA1CellCode and sDateCreate are placed into the SQL
    ''' exactly as given and must already be formatted SQL literals. All other values are formatted
    ''' here from the backing fields. Nothing runs when the group GUID is blank or equals
    ''' Guid.Empty.
    ''' </summary>
    Private Sub StoreGroupData(sDatum As String, sMTB As String, sMTBQ As String, sRaster As String, sLAEACellCode As String, sLAEARaster As String, sLAEA1CellCode As String, sDateCreate As String)

        Dim sbText As New StringBuilder

        If _GUID_Group.Trim = "" Then
        Else
            If GUID_Equal(_GUID_Group, System.Guid.Empty.ToString) Then
            Else
                ' A raster of "0" or "NULL" (any case, surrounding spaces ignored) is turned into
                ' an empty string before FormatValue sees it.
                If sRaster.Trim = "0" Then sRaster = ""
                If sRaster.Trim.ToUpper = "NULL" Then sRaster = ""
                If sLAEARaster.Trim = "0" Then sLAEARaster = ""
                If sLAEARaster.Trim.ToUpper = "NULL" Then sLAEARaster = ""

                ' #TABELLE# is a placeholder, so one SET clause can be run against tblDaten and
                ' then tblTrash.
                sbText.Append("UPDATE #TABELLE# Set " _
                              & "Ortsbezeichnung=" & FormatValue(_Ortsbezeichnung.Trim, True, True, "", _App.Database.DBMS, True, False, False) & "," _
                              & "MTB=" & sMTB & "," _
                              & "LAEACellCode=" & sLAEACellCode & "," _
                              & "LAEA1CellCode=" & sLAEA1CellCode & "," _
                              & "MTBQ=" & sMTBQ & "," _
                              )
                sbText.Append("ID_Toleranz=" & FormatValue(_ID_Toleranz, False, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              & "Datum=" & sDatum & "," _
                              & "Monat=" & FormatValue(_Monat, False, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              )
                sbText.Append("Jahr=" & FormatValue(_Jahr, False, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              & "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & "," _
                              )
                sbText.Append("GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & "," _
                              & "ID_GenauigkeitDatum=" & FormatValue(_ID_GenauigkeitDatum, False, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              )
                sbText.Append("GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & "," _
                              )
                sbText.Append("Flag_Basisort=" & FormatBoolean(_Flag_Basisort, _App.Database.OLEDBConnection) & "," _
                              )
                sbText.Append("Hoehe=" & FormatValue(_Hoehe, False, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                             & "Region=" & FormatValue(_Region.Trim, True, True, "", _App.Database.DBMS, True, False, False) & "," _
                             & "Quelle=" & FormatValue(_Quelle.Trim, True, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                             )
                sbText.Append("xWGS84=" & FormatValue(_xWGS84, False, False, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              & "yWGS84=" & FormatValue(_yWGS84, False, False, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              & "Raster=" & FormatValue(sRaster, True, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              & "LAEARaster=" & FormatValue(sLAEARaster, True, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              )
                sbText.Append("Biotop=" & FormatValue(_Biotop.Trim, True, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              & "Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ", " _
                              )
                sbText.Append("ID_Herausgabegenauigkeit=" & FormatValue(_ID_Herausgabegenauigkeit, False, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              & "ID_Verwendung=" & FormatValue(_ID_Verwendung, False, True, "", eDBMS.eUnbekannt, False, False, False) & "," _
                              )
                sbText.Append("Date_Changed=" & sDateCreate & " ")
                ' This object's own row is left out, and so is every group row that has a lock
                ' entry with ID_Entity 1 and ID_Locktype above 0. Locked records keep their
                ' values.
                sbText.Append("WHERE GUID_Group=" & FormatGUID(_GUID_Group, _App.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " " _
                              & "AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                ' The same statement updates live rows first and then group members held in
                ' tblTrash.
                Dim sSQL As String = sbText.ToString.Replace("#TABELLE#", "tblDaten")
                _App.Database.Execute(sSQL)

                sSQL = sbText.ToString.Replace("#TABELLE#", "tblTrash")
                _App.Database.Execute(sSQL)

                sbText.Clear()
                sbText.Append("UPDATE tblDatenZusatz SET " _
                              & "WeitereBeobachter=" & FormatValue(_Zusatz_WeitereBeobachter.Trim, True, True, "", eDBMS.eUnbekannt, False, False, False) & " " _
                              )
                ' The observer list is copied only to additional rows whose data row is an
                ' unlocked, other member of the group in tblDaten.
                sbText.Append("WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Group=" & FormatGUID(_GUID_Group, _App.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

                sSQL = sbText.ToString.Replace("#TABELLE#", "tblDaten")
                _App.Database.Execute(sSQL)

                sSQL = sbText.ToString.Replace("#TABELLE#", "tblTrash")
                _App.Database.Execute(sSQL)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when either the group or the own data GUID is blank. Otherwise the new
    ''' object shares the group GUID and every group-wide field but gets no GUID_Daten from this
    ''' one.
    ''' </summary>
    Public Function CreateNewGroupItem() As clsBeobachtung

        Dim nNewItem As New clsBeobachtung(_App)

        If _GUID_Group.Trim = "" Then
            Return Nothing
        ElseIf _GUID_Daten.Trim = "" Then
            Return Nothing
        Else
            nNewItem = New clsBeobachtung(_App)
            With nNewItem
                .GUID_Group = _GUID_Group
                .Datum = _Datum
                .Monat = _Monat
                .Jahr = _Jahr
                .Ortsbezeichnung = _Ortsbezeichnung
                ' Coordinates are set before Set_GUID_Ort, because SetNewFundpunktData refuses any
                ' change once a non-base location GUID is present. The grid values are handed over
                ' as they are, not recalculated.
                .SetNewFundpunktData(_xWGS84, _yWGS84, CType(_ID_Toleranz, clsEnums.eToleranz), _MTB, _MTBQ, _Raster, _LAEACellCode, _LAEARaster, _LAEA1CellCode)
                .GUID_Beobachter = _GUID_Beobachter
                .GUID_Herkunft = _GUID_Herkunft
                .Set_GUID_Ort(_GUID_Ort, _Flag_Basisort)
                .Hoehe = _Hoehe
                .Region = _Region
                .Quelle = _Quelle
                .Biotop = _Biotop
                .ID_GenauigkeitDatum = _ID_GenauigkeitDatum
                .ID_Herausgabegenauigkeit = _ID_Herausgabegenauigkeit
                .ID_Verwendung = _ID_Verwendung
                .Flag_Service = _Flag_Service
                .Zusatz_WeitereBeobachter = _Zusatz_WeitereBeobachter
            End With

            Return nNewItem
        End If

    End Function


#End Region

#Region "Fundortdaten (tblOrte)"

#Region "Neuen Fundpunkt setzen"

    ''' <summary>
    ''' Returns False without changes when the record is tied to a location that is not a base
    ''' location. It returns True without changes when both coordinates match to 7 decimals and the
    ''' tolerance is the same; e.g. 8.12345671 and 8.12345674 both round to 8.1234567. Otherwise the
    ''' point goes through the shared Fundpunkt object.
    ''' </summary>
    Public Function SetNewFundpunktData(NewXWGS84 As Double, NewYWGS84 As Double, NewToleranz As clsEnums.eToleranz,
                                        NewMTB As Integer?, NewMTBQ As Integer?,
                                        NewRaster As String,
                                        NewLAEACellCode As Integer?, NewLAEARaster As String,
                                        NewLAEA1CellCode As Integer?) As Boolean

        If _GUID_Ort.Trim <> "" AndAlso Flag_Basisort = False Then Return False

        If Math.Round(NewXWGS84, 7) = Math.Round(_xWGS84, 7) AndAlso Math.Round(NewYWGS84, 7) = Math.Round(_yWGS84, 7) _
             AndAlso NewToleranz = _ID_Toleranz Then
            Return True
        Else
            ' Fundpunkt is one object on _App, so every call overwrites its state. X and Y must be
            ' read back right after this call.
            _App.NetObjects.Fundpunkt.SetNewFundpunkt(NewXWGS84, NewYWGS84, 4326) 'In WGS84 X/Y transformieren

            ' The grid values come from the caller unchanged. _IsRasterValuesCalc is set so they
            ' count as already calculated.
            If _App.NetObjects.Fundpunkt.HasCoordinates Then 'Koordinaten wurden in WGS84 übergeben, damit ist sicher gestellt, dass die Transformation fehlerlos verlaufen ist
                _xWGS84 = _App.NetObjects.Fundpunkt.X
                _yWGS84 = _App.NetObjects.Fundpunkt.Y
                _ID_Toleranz = NewToleranz
                _MTB = NewMTB
                _MTBQ = NewMTBQ
                _Raster = NewRaster
                _LAEACellCode = NewLAEACellCode
                _LAEARaster = NewLAEARaster
                _LAEA1CellCode = NewLAEA1CellCode
                _IsRasterValuesCalc = True
                _HasChanges = True

                Return True
            End If
        End If

        ' Reached only when Fundpunkt produced no coordinates. The backing fields then keep their
        ' old values.
        Return False

    End Function


#End Region

#End Region

#Region "Store Literatur"

    ''' <summary>
    ''' Returns True at once when there is no list or no pending change. Otherwise it deletes links
    ''' no longer in the list, inserts the missing ones, and clears the change flag.
    ''' </summary>
    Public Function StoreMappingLiteratur() As Boolean

        If _Mapping_Literatur Is Nothing Then
            Return True
        ElseIf Not _HasChanges_MappingLiteratur Then
            Return True
        Else

            Dim sInSQL As String = Mapping_Literatur_INSQL

            ' An empty IN list would make invalid SQL, so in that case every link of this record
            ' is deleted.
            If sInSQL.Trim = "" Then
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblLiteraturMapping WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            Else
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblLiteraturMapping WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Literatur In (" & sInSQL & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End If

            ' The new key is the table-wide maximum plus one per insert; e.g. a maximum of 41 and
            ' two new links give 42 and 43. An empty table starts at 1.
            Dim iID_Mapping As Integer = CInt(NZ(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Mapping", "tblLiteraturMapping", "", 0, Nothing, True), 0))

            For Each sID_Literatur As String In _Mapping_Literatur
                ' Links that already exist are skipped, so running this again creates no
                ' duplicates.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteraturMapping", "GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " And GUID_Literatur=" & FormatGUID(sID_Literatur, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    iID_Mapping += 1
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblLiteraturMapping (ID_Mapping,GUID_Literatur,GUID_Daten) VALUES (" & iID_Mapping & "," & FormatGUID(sID_Literatur, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                Else
                End If
            Next

            ' This runs after the delete, so only literature still linked to this record gets a
            ' new change date.
            clsGlobalFunctions.UpdateChangeDateByWhereClause(_App, clsCloudTables.eCloudTables.tblLiteratur, "GUID_Literatur IN (SELECT GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ")", False)

            _HasChanges_MappingLiteratur = False

            Return True

        End If

    End Function

#End Region

#End Region

#Region "User-LaufzeitEigenschaften"

#Region "Extended"

    ''' <summary>
    ''' Counts lock rows for this GUID_Daten with a type above 0 whose Flag_Deleted is 0 or NULL.
    ''' One such row is enough to report the record as locked.
    ''' </summary>
    Public ReadOnly Property IsLocked() As Boolean
        Get
            Dim iLockCount As Integer = 0
            iLockCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted Is NULL) AND GUID_Item=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            If iLockCount > 0 Then Return True Else Return False
        End Get
    End Property


#End Region

#End Region

End Class
