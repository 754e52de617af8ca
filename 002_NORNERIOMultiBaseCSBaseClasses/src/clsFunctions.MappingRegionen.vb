' Looks up, caches and selects region mappings for places (Orte), and also holds helpers for
' observer names, MBCX archive inspection and resetting the export and filter flags in tblDaten.
' MappingRegionen_Init loads every visible, non-deleted mapping of one region type into
' _Mapping_Regionen_Data, keyed by the standard-formatted place GUID. MappingRegionen_Get serves
' lists from that cache, reloading only when the region type changes, and MappingRegionen_Clear
' discards it. GetMappingRegionen instead queries the database on every call for a place and its
' parents, marking inherited rows and rows whose end date has passed. GetFirstRegion_Datum then
' picks one mapping from such a list, preferring rows whose date range fits over undated valid
' rows over undated invalid rows.
Imports DevExpress.Utils.CommonDialogs.Internal
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Drawing
Imports System.Windows.Forms
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class clsFunctions

#Region "Fields"
#End Region

#Region "Enumns"
#End Region

#Region "Constructor"
#End Region

#Region "Destructor"
#End Region

#Region "Properties"
#End Region

#Region "Methods"

    ''' <summary>
    ''' Chooses one mapping of the requested region type for a place at a given date. It scans the
    ''' place's own rows first, then either the supplied Parents or the parent GUIDs looked up here,
    ''' and sorts matches into three candidates. Date-fitting rows are combined through
    ''' GetRegionByDatum. Undated rows go to the first valid or first invalid slot.
    ''' </summary>
    Public Function GetFirstRegion_Datum(Application As clsApplication, GUID_Ort As String, ID_Regiontyp As eRegionTyp, Datum As Date?, Optional Mapping_Regionen As List(Of clsRegionMappingDaten) = Nothing, Optional Parents As List(Of clsOrtsdaten) = Nothing) As clsRegionMappingDaten


        Dim RegionByDatum As clsRegionMappingDaten = Nothing
        Dim IsValid As clsRegionMappingDaten = Nothing
        Dim IsNotValid As clsRegionMappingDaten = Nothing

        ' Without a date no range can be tested, so the choice is handed to GetFirstRegion_Valid
        ' with the same optional lists.
        If Datum Is Nothing Then
            Return Me.GetFirstRegion_Valid(Application, GUID_Ort, ID_Regiontyp, Mapping_Regionen, Parents)
        End If

        ' The Datum given here is not passed on, so the IsValid flags of a list loaded at this
        ' point are computed against today's date.
        If Mapping_Regionen Is Nothing Then
            Mapping_Regionen = Me.GetMappingRegionen(Application, GUID_Ort)
        End If

        ' An empty mapping list ends the search before any parent lookup is made.
        If Mapping_Regionen.Count = 0 Then
            Return Nothing
        End If

        Dim Parent_GUIDs As List(Of String) = Nothing

        ' Parent GUIDs are looked up only when no Parents list was supplied, so at most one of the
        ' two parent loops below runs.
        If Parents Is Nothing Then
            Parent_GUIDs = Me.GetParentsGUIDs(Application, GUID_Ort, "")
        End If


        'Einbeziehung des Ortes und der Parents
        Dim GUIDSuche As String = GUID_Ort
        ' This first pass matches only rows belonging to the place itself, so its undated rows
        ' take the fallback slots before any parent's rows can.
        For Each rMapping As clsRegionMappingDaten In Mapping_Regionen
            ' Rows whose trimmed region name equals "Euring Regionen", ignoring case, never take
            ' part in the selection.
            If rMapping.Region.Trim.ToLower = "Euring Regionen".ToLower Then
                Continue For
            End If
            If clsGlobalFunctions.GUID_Equal(rMapping.GUID_Ort, GUIDSuche) And rMapping.ID_Regiontyp = ID_Regiontyp Then

                'is Datum in Spanne
                If IsRegionInDatum(rMapping, Datum) = True Then
                    ' When several rows fit the date, GetRegionByDatum decides between the
                    ' candidate so far and the new row, and the earlier candidate is always passed
                    ' first.
                    RegionByDatum = GetRegionByDatum(RegionByDatum, rMapping)
                ElseIf rMapping.Datum_Start Is Nothing And rMapping.Datum_Ende Is Nothing Then
                    ' Only rows with neither start nor end date reach the fallback slots; a row
                    ' with a range that does not cover Datum is ignored entirely.
                    If rMapping.IsValid Then
                        If IsValid Is Nothing Then
                            IsValid = rMapping
                        End If
                    Else
                        If IsNotValid Is Nothing Then
                            IsNotValid = rMapping
                        End If
                    End If
                End If

            End If
        Next

        'Einbeziehung der Parents
        If Parents IsNot Nothing Then

            ' Parents are walked from the last index to the first, so for the fallback slots the
            ' first undated row met from the end of the list is kept.
            For i As Integer = Parents.Count - 1 To 0 Step -1
                GUIDSuche = Parents(i).GUID_Ort

                For Each rMapping As clsRegionMappingDaten In Mapping_Regionen
                    If rMapping.Region.Trim.ToLower = "Euring Regionen".ToLower Then
                        Continue For
                    End If
                    If clsGlobalFunctions.GUID_Equal(rMapping.GUID_Ort, GUIDSuche) And rMapping.ID_Regiontyp = ID_Regiontyp Then

                        'is Datum in Spanne
                        If IsRegionInDatum(rMapping, Datum) = True Then
                            RegionByDatum = GetRegionByDatum(RegionByDatum, rMapping)
                        ElseIf rMapping.Datum_Start Is Nothing And rMapping.Datum_Ende Is Nothing Then
                            If rMapping.IsValid Then
                                If IsValid Is Nothing Then
                                    IsValid = rMapping
                                End If
                            Else
                                If IsNotValid Is Nothing Then
                                    IsNotValid = rMapping
                                End If
                            End If
                        End If

                    End If
                Next

            Next

        End If

        'Einbeziehung der Parents
        If Parent_GUIDs IsNot Nothing Then

            ' Same scan as above over the looked-up parent GUIDs, again from the end of the list
            ' to its start.
            For i As Integer = Parent_GUIDs.Count - 1 To 0 Step -1
                GUIDSuche = Parent_GUIDs(i)

                For Each rMapping As clsRegionMappingDaten In Mapping_Regionen
                    If rMapping.Region.Trim.ToLower = "Euring Regionen".ToLower Then
                        Continue For
                    End If
                    If clsGlobalFunctions.GUID_Equal(rMapping.GUID_Ort, GUIDSuche) And rMapping.ID_Regiontyp = ID_Regiontyp Then

                        'is Datum in Spanne
                        If IsRegionInDatum(rMapping, Datum) = True Then
                            RegionByDatum = GetRegionByDatum(RegionByDatum, rMapping)
                        ElseIf rMapping.Datum_Start Is Nothing And rMapping.Datum_Ende Is Nothing Then
                            If rMapping.IsValid Then
                                If IsValid Is Nothing Then
                                    IsValid = rMapping
                                End If
                            Else
                                If IsNotValid Is Nothing Then
                                    IsNotValid = rMapping
                                End If
                            End If
                        End If

                    End If
                Next

            Next

        End If


        'ergebnistyp priorisieren
        If RegionByDatum IsNot Nothing Then
            ' A date-fitting row wins even if it comes from a parent. For example, an undated
            ' valid row on the place loses to a parent row whose range covers Datum.
            Return RegionByDatum
        ElseIf IsValid IsNot Nothing Then
            Return IsValid
        ElseIf IsNotValid IsNot Nothing Then
            Return IsNotValid
        Else
            Return Nothing
        End If

    End Function


    ''' <summary>
    ''' Builds the cache for one region type with a single query over all places, then groups the
    ''' rows by FormatGUID_Std of GUID_Ort. MappingRegionen_Get must therefore look keys up in the
    ''' same format. The function always returns True.
    ''' </summary>
    Public Function MappingRegionen_Init(Application As clsApplication, ID_Regiontyp As eRegionTyp) As Boolean
        Dim rSQL As New System.Text.StringBuilder
        'doppelte Namen unterscheiden
        rSQL.Append("SELECT tblGeometrieRegionMapping.*, tblBeobachter.Beobachter, tblBeobachter.Zentrale, ")
        rSQL.Append("tblRegionen.Region AS Region, tblRegionen.Kuerzel AS Kuerzel, tblRegionen.Flag_Valid AS Flag_Valid, tblRegionen.GUID_Zentrale AS GUID_Zentrale, ")
        rSQL.Append("tblRegionen.Region_German AS Region_German, tblRegionen.Region_English AS Region_English, tblRegionen.Region_French AS Region_French, tblRegionen.Region_Spanish AS Region_Spanish, tblRegionen.Euring AS Euring ")
        rSQL.Append("FROM tblGeometrieRegionMapping ")
        rSQL.Append("INNER JOIN tblRegionen ON tblGeometrieRegionMapping.GUID_Region=tblRegionen.GUID_Region ")
        rSQL.Append("LEFT OUTER JOIN tblBeobachter ON tblRegionen.GUID_Zentrale=tblBeobachter.GUID_Beobachter ")
        ' The region type is filtered in SQL by its integer value, so every returned row has the
        ' requested type and the parameter is copied into each object below.
        rSQL.Append("WHERE tblRegionen.Flag_Deleted=0 AND tblRegionen.Flag_Visible=1 AND tblRegionen.ID_Regiontyp=" & CInt(ID_Regiontyp))

        ' Any earlier cache is replaced, not merged, so the dictionary only ever holds one region
        ' type.
        _Mapping_Regionen_Data = New Dictionary(Of String, List(Of clsRegionMappingDaten))

        Dim rDataSource As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, rSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        Dim rData As clsRegionMappingDaten
        Dim rList As List(Of clsRegionMappingDaten)

        For Each rRow_Mapping As DataRow In rDataSource.Tables(0).Rows

            rData = New clsRegionMappingDaten(Application)
            With rData
                .Datum_Start = clsGlobalFunctions.DBValueToNullableDate(rRow_Mapping("Datum_Start"), False)
                .Datum_Ende = clsGlobalFunctions.DBValueToNullableDate(rRow_Mapping("Datum_Ende"), False)
                .GUID_Ort = clsGlobalFunctions.NZ(rRow_Mapping("GUID_Ort"), "").ToString
                .GUID_Region = clsGlobalFunctions.NZ(rRow_Mapping("GUID_Region"), "").ToString
                .GUID_Zentrale = clsGlobalFunctions.NZ(rRow_Mapping("GUID_Zentrale"), "").ToString
                .ID_Regiontyp = ID_Regiontyp
                ' A null Flag_Valid becomes 0 and therefore False.
                .IsValid = CBool(clsGlobalFunctions.NZ(rRow_Mapping("Flag_Valid"), 0))
                .Region = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region"), ""))
                .Region_German = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region_German"), ""))
                .Region_English = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region_English"), ""))
                .Region_Spanish = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region_Spanish"), ""))
                .Region_French = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region_French"), ""))
                .Kuerzel = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Kuerzel"), ""))
                .Euring = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Euring"), ""))
                .Zentrale = clsGlobalFunctions.NZ(rRow_Mapping("Zentrale"), "").ToString
                ' Cached rows are all marked as not inherited, and MappingRegionen_Get does not
                ' change this. Callers of that method cannot tell parent rows apart by this flag.
                .IsInherit = False
            End With

            ' Rows of one place are appended to one list in the order the query returns them,
            ' because this query has no ORDER BY.
            If _Mapping_Regionen_Data.ContainsKey(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(rRow_Mapping("GUID_Ort"), "").ToString)) Then
                _Mapping_Regionen_Data(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(rRow_Mapping("GUID_Ort"), "").ToString)).Add(rData)
            Else
                rList = New List(Of clsRegionMappingDaten)
                rList.Add(rData)
                _Mapping_Regionen_Data.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(rRow_Mapping("GUID_Ort"), "").ToString), rList)
            End If

        Next

        ' Remembers the loaded type so MappingRegionen_Get can detect a switch and reload.
        _Mapping_Regionen_ID_Regiontyp = ID_Regiontyp

        If rDataSource IsNot Nothing Then
            rDataSource.Dispose()
        End If

        rDataSource = Nothing

        Return True

    End Function

    ''' <returns>Beinhaltet Region_default, Region_UP, Valid und NotValid Regionen</returns>
    Public Function MappingRegionen_Get(
                    Application As clsApplication,
                    GUID_Ort As String,
                    ID_Regiontyp As eRegionTyp,
                    OnlyForOrt As Boolean) As List(Of clsRegionMappingDaten)

        ' Collects cached mappings for the place and, unless OnlyForOrt is set, for its parents.
        ' The place's own rows come first, then each parent's rows in the order GetParentsGUIDs
        ' returns them.
        Dim rReturnValue As New List(Of clsRegionMappingDaten)
        Dim rGUIDs As New List(Of String)

        ' Two fixed place GUIDs, a missing connection and an empty GUID all yield an empty list
        ' before any parent lookup or cache load happens.
        Select Case clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Return New List(Of clsRegionMappingDaten)
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                Return New List(Of clsRegionMappingDaten)
        End Select

        If Application.Database.OLEDBConnection Is Nothing Then
            Return New List(Of clsRegionMappingDaten)
        End If

        If GUID_Ort = "" Then
            Return New List(Of clsRegionMappingDaten)
        End If

        'GUID hinzufügen
        rGUIDs.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Ort))

        'Parents hinzufügen
        If OnlyForOrt = False Then
            ' Parent GUIDs are normalised with FormatGUID_Std, so they match the keys written by
            ' MappingRegionen_Init.
            For Each item In Me.GetParentsGUIDs(Application, GUID_Ort, "")
                rGUIDs.Add(clsGlobalFunctions.FormatGUID_Std(item))
            Next
        End If

        'gleiche Daten nicht neu einlesen
        If CInt(_Mapping_Regionen_ID_Regiontyp) > 0 Then
            ' After MappingRegionen_Clear the stored type is Nothing, which for an enum is 0, so
            ' this test is skipped and the Nothing dictionary triggers a load. For example, if the
            ' cache holds type A and type B is requested, the cache is cleared and then rebuilt
            ' for B.
            If _Mapping_Regionen_ID_Regiontyp <> ID_Regiontyp Then
                Me.MappingRegionen_Clear()
            End If
        End If

        'initilalisieren
        If _Mapping_Regionen_Data Is Nothing Then
            ' The full load happens once per region type; later calls with the same type only do
            ' dictionary lookups.
            Me.MappingRegionen_Init(Application, ID_Regiontyp)
        End If

        'Regionen hinzufügen
        For Each rGUID As String In rGUIDs

            ' Places without mappings are skipped. A GUID listed twice in rGUIDs adds its rows
            ' twice, since no de-duplication is done.
            If Not _Mapping_Regionen_Data.ContainsKey(rGUID) Then
                Continue For
            End If

            For Each item In _Mapping_Regionen_Data(rGUID)
                rReturnValue.Add(item)
            Next
        Next

        Return rReturnValue

    End Function

    ''' <summary>
    ''' Setting both fields to Nothing forces the next MappingRegionen_Get to reload, whatever type
    ''' it asks for.
    ''' </summary>
    Public Sub MappingRegionen_Clear()

        If _Mapping_Regionen_Data IsNot Nothing Then
            _Mapping_Regionen_Data.Clear()
        End If

        _Mapping_Regionen_Data = Nothing
        _Mapping_Regionen_ID_Regiontyp = Nothing

    End Sub


    ''' <summary>
    ''' Memberfunktion zum Ausgeben aller Daten (ClsMappingRegionenDaten) zu einem Ort. 
    ''' </summary>
    Public Function GetMappingRegionen(Application As clsApplication, GUID_Ort As String, Optional Parents_GUIDs As String = "", Optional OnlyForOrt As Boolean = False, Optional Datum As Date? = Nothing) As List(Of clsRegionMappingDaten)
        ' The date defaults to today and is only used by the end-date check that can turn IsValid
        ' off.
        If Datum Is Nothing Then
            Datum = Now.Date
        End If

        ' Same early exits as in MappingRegionen_Get, so both methods return an empty list for the
        ' same inputs.
        Select Case clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Return New List(Of clsRegionMappingDaten)
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                Return New List(Of clsRegionMappingDaten)
        End Select


        If Application.Database.OLEDBConnection Is Nothing Then Return New List(Of clsRegionMappingDaten)
        If GUID_Ort = "" Then Return New List(Of clsRegionMappingDaten)

        Dim rL As New List(Of clsRegionMappingDaten)
        Dim rData As clsRegionMappingDaten

        If OnlyForOrt = False Then
            ' A caller-supplied Parents_GUIDs is put verbatim into IN (...), so it must already be
            ' comma-separated GUID literals. The list built here uses FormatGUID with the
            ' connection to produce them.
            If Parents_GUIDs.Trim = "" Then
                Dim rSB As New System.Text.StringBuilder
                For Each item In Me.GetParentsGUIDs(Application, GUID_Ort, "")
                    If rSB.Length > 0 Then
                        rSB.Append(",")
                    End If

                    rSB.Append(clsGlobalFunctions.FormatGUID(item, Application.Database.OLEDBConnection, ",", True))

                Next
                Parents_GUIDs = rSB.ToString
            End If
        End If


        'doppelte Benennungen klarstellen
        Dim rSQL As New System.Text.StringBuilder

        ' Unlike MappingRegionen_Init, this query is not limited to one region type, so
        ' ID_Regiontyp is aliased and read from each row.
        rSQL.Append("SELECT tblGeometrieRegionMapping.*,tblBeobachter.Beobachter,tblBeobachter.Zentrale,")
        rSQL.Append("tblRegionen.Region AS Region,tblRegionen.Kuerzel AS Kuerzel,tblRegionen.Flag_Valid AS Flag_Valid,tblRegionen.ID_Regiontyp AS ID_Regiontyp,tblRegionen.GUID_Zentrale AS GUID_Zentrale,")
        rSQL.Append("tblRegionen.Region_German AS Region_German,tblRegionen.Region_English AS Region_English,tblRegionen.Region_French AS Region_French,tblRegionen.Region_Spanish AS Region_Spanish,tblRegionen.Euring AS Euring ")
        rSQL.Append("FROM tblGeometrieRegionMapping ")
        rSQL.Append("INNER JOIN tblRegionen ON tblGeometrieRegionMapping.GUID_Region=tblRegionen.GUID_Region ")
        rSQL.Append("LEFT OUTER JOIN tblBeobachter ON tblRegionen.GUID_Zentrale=tblBeobachter.GUID_Beobachter ")
        rSQL.Append("WHERE tblRegionen.Flag_Deleted=0 AND tblRegionen.Flag_Visible=1 ")

        ' With OnlyForOrt set, or with no parents, only the place itself is queried; otherwise the
        ' place and all its parents are queried together.
        If OnlyForOrt Then
            rSQL.Append("AND GUID_Ort= " & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " ")
        ElseIf Parents_GUIDs.Trim = "" Then
            rSQL.Append("AND GUID_Ort= " & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " ")
        Else

            rSQL.Append("AND (GUID_Ort IN (" & Parents_GUIDs & ") OR GUID_Ort= " & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & ") ")
        End If

        ' Rows arrive sorted by region name but are inserted at index 0 below, so the returned
        ' list is in descending name order. For example, rows Alpha and Beta come back as Beta,
        ' Alpha.
        rSQL.Append("ORDER BY tblRegionen.Region")

        Dim rResult As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, rSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        For Each rRow_Mapping As DataRow In rResult.Tables(0).Rows

            rData = New clsRegionMappingDaten(Application)
            With rData
                .Datum_Start = clsGlobalFunctions.DBValueToNullableDate(rRow_Mapping("Datum_Start"), False)
                .Datum_Ende = clsGlobalFunctions.DBValueToNullableDate(rRow_Mapping("Datum_Ende"), False)
                .GUID_Ort = clsGlobalFunctions.NZ(rRow_Mapping("GUID_Ort"), "").ToString
                .GUID_Region = clsGlobalFunctions.NZ(rRow_Mapping("GUID_Region"), "").ToString
                .GUID_Zentrale = clsGlobalFunctions.NZ(rRow_Mapping("GUID_Zentrale"), "").ToString
                .ID_Regiontyp = clsGlobalFunctions.NZ(rRow_Mapping("ID_Regiontyp"), 0)
                .IsValid = CBool(clsGlobalFunctions.NZ(rRow_Mapping("Flag_Valid"), 0))
                .Region = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region"), ""))
                .Region_German = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region_German"), ""))
                .Region_English = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region_English"), ""))
                .Region_Spanish = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region_Spanish"), ""))
                .Region_French = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Region_French"), ""))
                .Kuerzel = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Kuerzel"), ""))
                .Euring = CStr(clsGlobalFunctions.NZ(rRow_Mapping("Euring"), ""))
                .Zentrale = clsGlobalFunctions.NZ(rRow_Mapping("Zentrale"), "").ToString

                ' A row is inherited when it belongs to a parent rather than to the requested
                ' place.
                If clsGlobalFunctions.GUID_Equal(GUID_Ort, clsGlobalFunctions.NZ(rRow_Mapping("GUID_Ort"), "").ToString) Then
                    .IsInherit = False
                Else
                    .IsInherit = True
                End If

                'DatumEnde kleiner DatumStart (1900)
                If .Datum_Ende IsNot Nothing Then
                    ' End dates on or before 1900-01-01 count as unset. Any later end date earlier
                    ' than Datum forces IsValid to False, whatever Flag_Valid says.
                    If rData.Datum_Ende > #1/1/1900# Then
                        If rData.Datum_Ende < Datum Then
                            .IsValid = False
                        End If
                    End If
                End If

            End With

            rL.Insert(0, rData)

        Next

        If rResult IsNot Nothing Then
            rResult.Dispose()
        End If

        rResult = Nothing

        Return rL

    End Function


    ''' <summary>
    ''' Optimiert Beobachternamen. Erkennt abgekürzte Vornamen oder Mehrfachnamen 
    ''' und stellt jeweils den längeren Namensteil voran.
    ''' </summary>
    Public Function OptimizeBeobachterName(Beobachter As String) As String
        ' Puts the longer name part first. For example, "J. Doe" has one dot, splits into "J" and
        ' "Doe", and since "J" is shorter the result is "Doe, J.". Beobachter must not be Nothing,
        ' because Trim is called on it.
        Dim rReturnValue = ""

        ' The space replacement runs once, so only pairs are merged; a run of three spaces becomes
        ' two.
        If Beobachter.Trim = "" Then Return ""

        'Mehrfache Leerzeichen auslöschen
        Beobachter = Beobachter.Replace("  ", " ")

        ' Exactly one dot means a single name made of an abbreviated part and a full part.
        If Standard.BaseClasses.clsGlobalFunctions.StringCount(Beobachter, ".") = 1 Then
            Dim split = Beobachter.Split(New Char() {"."c})
            ' If either side of the dot is blank, as in "Doe.", nothing is built and the
            ' space-cleaned input is returned.
            If split(0).Trim <> "" And split(1).Trim <> "" Then
                If split(0).Trim.Length < split(1).Trim.Length Then
                    rReturnValue = split(1).Trim & ", " & split(0).Trim & "."
                Else
                    rReturnValue = split(0).Trim & ", " & split(1).Trim & "."
                End If
            End If
        ElseIf Standard.BaseClasses.clsGlobalFunctions.StringCount(Beobachter, ",") = 1 And Standard.BaseClasses.clsGlobalFunctions.StringCount(Beobachter, ".") = 2 Then
            ' Handles two names separated by one comma. For example, "J. Doe, K. Roe" becomes
            ' "Doe, J., Roe, K.".
            Dim split1 = Beobachter.Split(New Char() {","c})

            'was ist das?
            If Standard.BaseClasses.clsGlobalFunctions.StringCount(split1(0).Trim, ".") > 1 Then Return Beobachter
            If Standard.BaseClasses.clsGlobalFunctions.StringCount(split1(1).Trim, ".") > 1 Then Return Beobachter

            Dim split2 As String()
            Dim rTemp As String

            'Beobachter 1
            split2 = split1(0).Trim.Split(New Char() {"."c})
            If split2(0).Trim.Length < split2(1).Trim.Length Then
                rTemp = split2(1).Trim & ", " & split2(0).Trim & "."
            Else
                rTemp = split2(0).Trim & ", " & split2(1).Trim & "."
            End If

            'Beobachter 2 (wahrscheinlich Zentrale)
            split2 = split1(1).Trim.Split(New Char() {"."c})
            If split2(0).Trim.Length < split2(1).Trim.Length Then
                rTemp = rTemp & ", " & split2(1).Trim & ", " & split2(0).Trim & "."
            Else
                rTemp = rTemp & ", " & split2(0).Trim & ", " & split2(1).Trim & "."
            End If
            rReturnValue = rTemp
        End If

        ' If no pattern applied, the input is returned with only the space cleanup.
        If rReturnValue.Trim <> "" Then
            Return rReturnValue
        Else
            Return Beobachter
        End If

    End Function

    'Eigentlich gibt es für diese Prüfung ein Datenbank-Feld. Das wurde aber verworfen.
    Public Function MBCXDataBaseFileExtension(MBCXFileName As String) As String

        ' Tells which database file an MBCX archive carries by scanning its entries from last to
        ' first. The first file entry whose name contains "multibasecs" decides the result. The
        ' Finally block closes the archive on every return path.
        Dim rZIP As New ZipFile(MBCXFileName)

        If rZIP Is Nothing Then Return ""
        Try

        rZIP.Password = "<ZIP_PASSWORD>"
        Dim rZipEntry As ZipEntry

        For i As Integer = CInt(rZIP.Count - 1) To 0 Step -1

            rZipEntry = rZIP.EntryByIndex(i)
            If rZipEntry.IsFile Then

                ' Names are compared trimmed and ignoring case, and include any folder path. For
                ' example, "data/multibasecs.mbcs" contains the marker but matches neither exact
                ' name, so "" is returned.
                If rZipEntry.Name.Trim.ToLower.Contains("multibasecs") Then

                    If rZipEntry.Name.Trim.ToLower = "multibasecs.mbcs" Then
                        Return ".mbcs"
                    ElseIf rZipEntry.Name.Trim.ToLower = "multibasecs.mbce" Then
                        Return ".mbce"
                    Else
                        Return ""
                    End If


                End If

            End If
        Next

        Return ""
        Finally
            rZIP.Close()
        End Try

    End Function

    ''' <summary>
    ''' Clears Flag_Export on every tblDaten row that is still set, except rows listed in
    ''' tblLockStatus with ID_Entity 1 and a lock type above 0, so locked records keep their export
    ''' mark. Always returns True.
    ''' </summary>
    Public Function Reset_Flag_Export(Application As clsApplication)
        Application.NetObjects.Access.UpdateFieldValue(Application.Database.OLEDBConnection, "tblDaten", "Flag_Export", "0", "Flag_Export=1 AND NOT GUID_Daten In (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, Nothing, True)
        Return True
    End Function

    ''' <summary>
    ''' On MySQL and SQL Server the filter is a flag column in tblDaten that is reset to 0. On any
    ''' other DBMS the rows of Application.Database.FilterTable are deleted instead.
    ''' </summary>
    Public Sub Reset_Flag_Filter(Application As clsApplication)
        Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)

            Case eDBMS.eMySQL, eDBMS.eSQLServer
                Application.NetObjects.Access.UpdateFieldValue(Application.Database.OLEDBConnection, "tblDaten", "Flag_Filter", "0", "Flag_Filter=1", 5000, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, Nothing, True)
            Case Else
                Application.NetObjects.Access.DeleteRows(Application.Database.OLEDBConnection, Application.Database.FilterTable, "", 1000, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, Nothing, False, True, True)
        End Select
    End Sub


#End Region


End Class
