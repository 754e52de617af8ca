' Manages one observation record's place assignment, its list of linked literature, and the
' resetting and copying of its state. Set_GUID_Ort checks a new place key against the geometry
' table, then updates the base-place flag and the place key, marking changes and optionally
' logging old and new values. When the record is not a base place, it pulls place data in. The
' literature keys are loaded lazily from tblLiteraturMapping into _Mapping_Literatur; delete and
' clear edit that list and set its change flag. ClearData empties every field, cache and change
' flag, and CopyBeobachtung stores a blanked-identity copy and links both records.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF
Imports DotSpatial.Data
Imports GMap.NET
Imports System.Web
Partial Public Class clsBeobachtung
#Region "Declarations"

    'Data

    'Detail
#End Region
#Region "Properties"
    ''' <summary>
    ''' Returns False only when a non-blank key has no geometry row, and in that case nothing on the
    ''' object has changed yet. Every other path returns True, including an unchanged key and flag.
    ''' </summary>
    Public Function Set_GUID_Ort(ByVal New_GUID_Ort As String, ByVal New_Flag_Basisort As Boolean) As Boolean
        Dim Key As String
        ' An empty GUID is turned into a blank key, so it skips the existence check and clears the
        ' place assignment like an empty argument would.
        If clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, New_GUID_Ort) Then
            New_GUID_Ort = ""
        End If
        Key = New_GUID_Ort
        If Key.Trim <> "" Then
            ' This check runs before any field is touched, so a rejected key leaves the flag, key
            ' and change state as they were.
            If _App.NetObjects.Functions.Exist_tblGeometrie_GUID_Ort(_App, Key) = False Then
                Return False
            End If
        End If
        'FLAG_BASISORT
        If Me._Flag_Basisort <> New_Flag_Basisort Then
            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten = True Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten,
                                "Flag_Basisort", CStr(CInt(Me.Flag_Basisort)), CStr(CInt(New_Flag_Basisort)), "", "")
            End If
            _Flag_Basisort = New_Flag_Basisort
        End If
        'ORTS-GUID
        If clsGlobalFunctions.GUID_Equal(_GUID_Ort, Key) = False Then
            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten = True Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_Ort",
                                Me.GUID_Ort, Key, "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Ortszuordnung",
                                  _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Ort, Me.GUID_Ort, clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Ort, Key, clsEnums.eSprache.German), "", "")
            End If
            ' The trimmed key is stored in standard GUID format, so later GUID_Equal checks
            ' compare against a normalized value.
            _GUID_Ort = clsGlobalFunctions.FormatGUID_Std(Key.Trim)
        End If
        'When changing the Ort-GUID we must set the data for the ort and this datas will be saved
        If Me.Flag_Basisort = False Then
            SetDataFromOrt()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Any access loads the list first. An index of -1 or one equal to the count returns Nothing,
    ''' and each valid read builds a fresh clsLiteratur from the stored key.
    ''' </summary>
    Public ReadOnly Property Mapping_Literatur_Item_Literatur(ByVal Index As Integer) As clsLiteratur
        Get
            If _Mapping_Literatur Is Nothing Then FillMappingLiteratur()
            If Index < 0 Or Index >= Mapping_Literatur_Count Then
                Return Nothing
            Else
                Return New clsLiteratur(_App, _Mapping_Literatur(Index))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the list from the database and resets the change flag, so any unsaved additions or
    ''' removals are discarded.
    ''' </summary>
    Private Function FillMappingLiteratur() As Boolean
        _Mapping_Literatur = New List(Of String)
        Dim DS As DataSet
        ' A record with a blank key queries with the empty GUID instead of putting a blank value
        ' into the SQL.
        If _GUID_Daten.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True),
                                                   _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True),
                                                   _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        End If
        If DS Is Nothing = False Then
            If DS.Tables(0).Rows.Count > 0 Then
                For Each R As DataRow In DS.Tables(0).Rows
                    ' Null or blank rows are skipped. Keys are normalized with FormatGUID_Std,
                    ' which lets the Contains check in Mapping_Literatur_Delete match inputs
                    ' written in other formats.
                    If clsGlobalFunctions.NZ(R.Item("GUID_Literatur"), "").ToString.Trim <> "" Then
                        _Mapping_Literatur.Add(clsGlobalFunctions.FormatGUID_Std(R.Item("GUID_Literatur").ToString))
                    End If
                Next
            End If
        End If
        _HasChanges_MappingLiteratur = False
        Return True
    End Function
    Public Function Mapping_Literatur_Delete(ByVal GUID_Literatur As String) As Boolean
        Dim Key As String
        If _Mapping_Literatur Is Nothing Then FillMappingLiteratur()
        ' The argument is normalized the same way as the loaded keys. A key that is not in the
        ' list still returns True but leaves the change flag alone.
        Key = clsGlobalFunctions.FormatGUID_Std(GUID_Literatur)
        If _Mapping_Literatur.Contains(Key) = True Then
            _Mapping_Literatur.Remove(Key)
            _HasChanges_MappingLiteratur = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' Unlike Mapping_Literatur_Clear, this only drops the cached list without marking a change, so
    ''' the next access reloads it from tblLiteraturMapping.
    ''' </summary>
    Public Sub Mapping_Literatur_Reset()
        _Mapping_Literatur = Nothing
    End Sub
    ''' <summary>
    ''' The list is loaded before it is emptied so that the change flag covers a known state. An
    ''' empty list marked as changed is what a later save sees.
    ''' </summary>
    Public Function Mapping_Literatur_Clear() As Boolean
        If _Mapping_Literatur Is Nothing Then FillMappingLiteratur()
        _Mapping_Literatur.Clear()
        _HasChanges_MappingLiteratur = True
        Return True
    End Function
    ''' <summary>
    ''' Returns the literature rows for the keys in Mapping_Literatur_INSQL, with fixed column
    ''' aliases. The result is not cached.
    ''' </summary>
    Public Function Mapping_Literatur_Dataset() As DataSet
        Dim SBSel As New System.Text.StringBuilder
        Dim Keys As String = Me.Mapping_Literatur_INSQL
        SBSel.Append("SELECT GUID_Literatur AS 'GUID_Literatur', Titel AS 'Titel',Autor AS 'Autor',Jahr AS 'Jahr',Vermerk AS 'Vermerk',Zeitschrift AS 'Zeitschrift',Journal AS 'Journal',BandNr AS 'BandNr',Heft AS 'Heft',Seiten AS 'Seiten' ")
        SBSel.Append("FROM tblLiteratur ")
        ' With no keys, the filter ID_Literatur=0 keeps the statement valid instead of producing
        ' an empty IN () list.
        If Keys.Trim = "" Then
            SBSel.Append("WHERE ID_Literatur=0")
        Else
            SBSel.Append("WHERE GUID_Literatur IN (" & Keys & ")")
        End If
        ' The finished statement goes through ReplaceAsStatements with the connection before it is
        ' executed.
        clsGlobalFunctions.ReplaceAsStatements(SBSel, _App.Database.OLEDBConnection)
        Return _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SBSel.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End Function
#End Region
#Region "Funktionen"
    ''' <summary>
    ''' Resets every data field to its blank state, then the join, detail, user-detail and count
    ''' caches, and only then all change flags. After this, the object reports no pending changes.
    ''' </summary>
    Private Sub ClearData()
        _Art = Nothing
        _Details = Nothing
        _DatenAnzahlen = Nothing

        _ID_Kategorie = clsEnums.eKategorie.Alle
        _Ortsbezeichnung = ""
        _MTB = Nothing
        _MTBQ = Nothing
        _ID_Toleranz = 0
        _Monat = Nothing
        _Jahr = Nothing
        _Datum = Nothing
        _Datum_GeprueftAm = Nothing
        _ID_Art = 0
        _ID_Art_NichtKartiert = 0
        _ID_Art_Negativnachweis = 0
        _GUID_Beobachter = ""
        _GUID_GeprueftVon = ""

        _ID_Verhalten = 0
        _ID_Reproduktion = 0
        _ID_Nachweistyp = 0
        _GUID_Herkunft = ""
        _GUID_Import = ""
        _AnzahlDetails = ""
        _Geprueft_Info = ""
        _ID_Einheit = 0
        _AnzahlMaennl = Nothing
        _AnzahlWeibl = Nothing
        _AnzahlBluehend = Nothing
        _AnzahlNichtBluehend = Nothing
        _Allochthonie = False

        _Bemerkung = ""
        _Merkmal = ""
        _GUID_Datenbankherkunft = ""
        _GUID_Daten_Insert = ""
        _ReferenzNr = ""
        _RefID = 0
        _Flag = False
        _Flag_Export = False
        _Flag_Filter = False
        _Flag_Trash = False
        _Flag_Basisort = False

        _GUID_User = ""
        _GUID_Creator = ""
        ' Creation, change and service dates reset to 1900-01-01 here, while Clear_GUID_Daten uses
        ' Date.MinValue for the same fields.
        _Date_Create = New Date(1900, 1, 1)
        _Date_Insert = Nothing
        _Flag_LastImport = False

        _GUID_Group = ""
        _GUID_Ort = ""
        _sDBHerkunft = ""
        _Hoehe = Nothing
        _Region = ""
        _ID_Qualitaet = 0
        _Quelle = ""
        _xWGS84 = 0
        _yWGS84 = 0
        _Raster = ""
        _LAEACellCode = 0
        _LAEA1CellCode = 0
        _LAEARaster = ""
        _Biotop = ""
        _GUID_Bestimmer = ""
        _GUID_Sammlung = ""
        _Date_Changed = New Date(1900, 1, 1)
        _ID_AddIn = 0
        _ID_Schicht = 0
        _ID_Deckungsgrad = 0
        _AnzahlJuvenil = Nothing
        _AnzahlAdult = Nothing
        _LenUnterarm = Nothing
        _Len5Finger = Nothing
        _LenDaumen = Nothing
        _Masse = Nothing
        _ID_Habitat = 0
        _ID_Material = 0
        _ID_Besatz = 0
        _ID_Revierstatus = 0
        _GUID_Kasten = ""
        _GUID_Atlas = ""
        _Date_Service_Upload = New Date(1900, 1, 1)
        _Date_Service_Download = New Date(1900, 1, 1)
        _Flag_Service = False
        _Flag_Aggregiert = False
        _AnzahlTFJuvenil = Nothing
        _AnzahlTFAdult = Nothing
        _AnzahlGeschJuvenil = Nothing
        _AnzahlGeschAdult = Nothing
        _AnzahlGeschGesamt = Nothing
        _AnzahlWFMaennl = Nothing
        _AnzahlWFWeibl = Nothing
        _Anzahl_Max = Nothing
        _Anzahl_Min = Nothing
        _Vector_Grad = Nothing
        _Vector_Meter = Nothing
        _ID_Verwendung = 0
        _ID_Herausgabegenauigkeit = 0
        _Ringnummer = ""
        _Ringserie = ""
        _Zentrale = ""
        _Anzahl_1 = Nothing
        _Anzahl_2 = Nothing
        _Anzahl_3 = Nothing
        _Anzahl_4 = Nothing
        _Anzahl_5 = Nothing
        _Anzahl_6 = Nothing
        _Anzahl_7 = Nothing
        _Anzahl_8 = Nothing
        _Anzahl_9 = Nothing
        _Anzahl_10 = Nothing
        _Anzahl_11 = Nothing
        _Anzahl_12 = Nothing
        _Masse_kg_gesamt = Nothing
        _ID_Quartiertyp = 0
        _ID_Stadium = 0
        _ID_Substrat = 0
        _ID_Substratzustand = 0
        _ID_Traegerbaum = 0
        _ID_Wuchsstelle = 0
        _ID_Alter = 0
        _ID_Nachweissicherheit = 0
        _ID_GenauigkeitAnzahl = 0
        _ID_GenauigkeitDatum = 0
        _ID_FundTyp = 0
        _IsRasterValuesCalc = False
        _Erfassungsname = ""
        _Zusatz_GUID_Daten_Copy = ""
        _Zusatz_GUID_Daten_Original = ""

        _Zusatz_WeitereBeobachter = ""

        ClearJoinData()
        ClearDetailData()
        ClearUserDetails()
        ClearAnzahlen()
        ClearJoinChanges()

        _HasChanges = False
        _HasChanges_Trash = False
        _HasChanges_Zusatz = False
        _HasChanges_AutoData = False
        _HasChanges_MappingLiteratur = False
        _HasChangesUserRefData = False

        ' Dropping the literature list makes the next access reload it for whatever key the record
        ' has then.
        _Mapping_Literatur = Nothing

        ' This clears the shared log for the whole tblDaten table, not just the entries for this
        ' record.
        _App.NetObjects.DatenLog.ClearLogs(clsDatenLog.eLogTable.tblDaten)
    End Sub
    ''' <summary>
    ''' Returns Nothing if the copy fails to store, leaving the original unchanged. Otherwise the
    ''' original stores the copy's key, and the result of that second Store is not checked.
    ''' </summary>
    Public Function CopyBeobachtung() As clsBeobachtung
        Dim GUID_DatenCopy As String = ""
        Dim GUID_DatenOriginal As String = ""
        ' NEW Beobachtung
        GUID_DatenOriginal = GUID_Daten
        ' The copy starts as a fresh load of the current key, so it holds the stored state, not
        ' unsaved edits made on Me.
        Dim Beob As New clsBeobachtung(_App, GUID_DatenOriginal)
        ' Blanks the key, owner, creator and timestamps so the copy no longer carries the
        ' original's identity before it is stored.
        Beob.Clear_GUID_Daten()
        With Beob
            .GUID_Daten_Original = GUID_DatenOriginal
            .GUID_Daten_Copy = ""
        End With
        If Beob.Store(True) = False Then Return Nothing
        ' Read after Store, when the copy's key is available, and written back so the original
        ' points to its copy.
        Me.GUID_Daten_Copy = Beob.GUID_Daten
        Me.Store(True)
        Return Beob
    End Function
    Public Sub ClearJoinChanges()
        _JoinChanges.Clear()
    End Sub
    ''' <summary>
    ''' Drops the cached detail object too, so the details are rebuilt on the next access.
    ''' </summary>
    Public Sub ClearUserDetails()
        _UserDetails.Clear()
        _Details = Nothing
    End Sub
    Public Sub ClearAnzahlen()
        _DatenAnzahlen = Nothing
    End Sub
    ''' <summary>
    ''' Empties the resolved lookup texts and resets the filled flag, so the display values are
    ''' filled again for the current IDs.
    ''' </summary>
    Private Sub ClearJoinData()
        Me._IsJoinDataFilled = False
        _Alter = ""
        _Kategorie = ""
        _Toleranz = ""
        _Beobachter = ""
        _Bestimmer = ""
        _Verhalten = ""
        _Reproduktion = ""
        _Nachweistyp = ""
        _Herkunft = ""
        _Einheit = ""
        _Datenbankherkunft = ""
        _Sammlung = ""
        _Qualitaet = ""
        _Schicht = ""
        _Deckungsgrad = ""
        _Atlas = ""

        _Habitat = ""
        _Material = ""
        _Besatz = ""
        _Revierstatus = ""
        _Verwendung = ""
        _Herausgabegenauigkeit = ""
        _Quartiertyp = ""
        _Stadium = ""
        _Substrat = ""
        _Substratzustand = ""
        _Traegerbaum = ""
        _Wuchsstelle = ""
    End Sub
    ''' <summary>
    ''' Resets the detail-loaded flag and the detail change flag together, so stale detail edits are
    ''' not saved.
    ''' </summary>
    Private Sub ClearDetailData()
        Me._IsDetailDataFilled = False
        _HasChanges_Details = False
        _Detail_DummyArt = ""
    End Sub
    ''' <summary>
    ''' Always returns True as an Object. It leaves every other field intact, which is what lets
    ''' CopyBeobachtung reuse the loaded data under a new identity.
    ''' </summary>
    Public Function Clear_GUID_Daten() As Object
        _GUID_Daten = ""
        _GUID_User = ""
        _GUID_Creator = ""
        _Date_Changed = Date.MinValue
        _Date_Create = Date.MinValue
        _Date_Insert = Nothing
        _Date_Service_Download = Date.MinValue
        _Date_Service_Upload = Date.MinValue
        Return True
    End Function
#End Region
End Class
