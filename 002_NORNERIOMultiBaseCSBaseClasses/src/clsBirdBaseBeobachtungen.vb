' Loads every observation record stored for one ring number and presents it as one ringing record
' plus an ordered list of recoveries. It also builds the views derived from that data:
' related-ring references, alias rings, a language-dependent life-history table with its legend,
' and flight-path line geometries. All database queries are built from the shared _Ringnummer.
' FillDataset rebuilds _Dataset, _Beringung and _Wiederfunde together, while the reference and
' alias datasets are cleared and reloaded lazily on next access. Set a ring number with
' SetNewRingnummer (which calls ResetAll) before reading data; UpdateKorrekturData runs the
' observation checker against this object and writes its findings back to the database.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Mathematics

''' <summary>
''' Diese Klasse enthält die Beringungs- und Wiederfunddaten einer Ringnummer und stellt zahlreiche Informationen, Eigenschaften und Funktionen bereit.
''' </summary>
Public Class clsBirdBaseBeobachtungen

    ''' <summary>
    ''' Localized captions for one language, filled by GetLegendSprache. The ColumnName_* values
    ''' become the column names of the life-history DataTable, so within one language they must all
    ''' differ, because DataTable.Columns.Add throws on a duplicate name.
    ''' </summary>
    Public Structure udtLegendSprache
        Dim ColumnName_Datum As String
        Dim ColumnName_Land As String
        Dim ColumnName_Ort As String
        Dim ColumnName_Koordinaten As String
        Dim ColumnName_Tagesdifferenz As String
        Dim ColumnName_Entfernung As String
        Dim ColumnName_Richtung As String
        Dim ColumnName_Geschlecht As String
        Dim ColumnName_Zusatzring As String
        Dim ColumnName_Umberingung As String
        Dim ColumnName_Fundzustand As String
        Dim ColumnName_Ringnummer As String
        Dim ColumnName_Vorgangsnummer As String

        ''' <summary>
        ''' Group captions under which GetDataTableLebensgeschichte registers entries in the
        ''' clsLegende, for example country codes, find states and centres.
        ''' </summary>
        Dim Legende_Landescode As String
        Dim Legende_Fundzustand As String
        Dim Legende_Zentrale As String
        Dim Legende_Tagesdifferenz As String
        Dim Legende_Entfernung As String
        Dim Legende_Geschlecht As String
        Dim Legende_Richtung As String
        Dim Legende_Zusatzring As String
        Dim Legende_Umberingung As String

        ''' <summary>
        ''' Legend texts for the sex codes. The life-history table itself writes only the letters
        ''' "M" and "F".
        ''' </summary>
        Dim Legende_Geschlecht_Maennlich As String
        Dim Legende_Geschlecht_Weiblich As String
    End Structure


    ''' <summary>
    ''' Application context handed to every lazily created helper and used for all database and GIS
    ''' access. Replacing it through the Application setter also drops the loaded observations.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Helpers created on first use through their properties, so constructing this class touches
    ''' neither the database nor the checker.
    ''' </summary>
    Private _Functions As clsBirdBaseFunctionsUpdateZusatzData
    Private _CheckBeobachtung As clsCheckBirdBaseBeobachtung
    ''' <summary>
    ''' Ring number that drives every SQL WHERE clause here. SetNewRingnummer sets it, and
    ''' FillDataset replaces it with a new object built from the ringing record once that record is
    ''' found.
    ''' </summary>
    Private _Ringnummer As clsBirdBaseRingnummer
    Private _BirdBaseFunctions As clsBirdBaseFunctions
    ''' <summary>
    ''' Result of the last FillDataset. After a complete fill, the row used as the ringing record
    ''' has been removed, so the table holds only the rows that were added to _Wiederfunde.
    ''' </summary>
    Private _Dataset As DataSet
    ''' <summary>
    ''' References of nests linked to this ring. The "Short" variant is a copy that keeps one row
    ''' per RingnummerText.
    ''' </summary>
    Private _DatasetVerweise As DataSet
    Private _DatasetVerweiseShort As DataSet
    ''' <summary>
    ''' Alias rings (additional ring, replacement ring, recovery readings) with readings repeated
    ''' later removed; see FillDatasetAlias.
    ''' </summary>
    Private _DatasetAlias As DataSet
    ''' <summary>
    ''' Rebuilt from scratch on every read of DataTableLebensgeschichte; the previous table is
    ''' disposed first.
    ''' </summary>
    Private _DataTableLebensgeschichte As DataTable

    ''' <summary>
    ''' Field-name collections prepared by SetStdFields and SetAllFields. Public properties expose
    ''' them as sorted collections.
    ''' </summary>
    Private _AdditionalFields As clsCollection
    Private _AllFields As clsCollection
    Private _StdFields As clsCollection

    ''' <summary>
    ''' Legend belonging to the last life-history table. It is replaced on each rebuild and is
    ''' Nothing until the table has been built once.
    ''' </summary>
    Private _LegendeLebensgeschichte As clsLegende

    ''' <summary>
    ''' Maps internal column names to display captions. ColumnCaption falls back to the raw name for
    ''' keys that are not present.
    ''' </summary>
    Private _ColumnCaption As Dictionary(Of String, String)

    ''' <summary>
    ''' Ringing record, or a blank placeholder created by the Beringung property. HasBeringung tells
    ''' the two apart.
    ''' </summary>
    Private _Beringung As clsBirdBaseBeobachtung
    ''' <summary>
    ''' Recovery rows in the order of the dataset. Public Wiederfund_* properties use index i for
    ''' row i, while SingleLinie and Flugstrecke use a combined index in which 0 is the ringing
    ''' record and i+1 is row i.
    ''' </summary>
    Private _Wiederfunde As List(Of DataRow)

    ''' <summary>
    ''' Each flag is True after FillDataset unless at least one loaded row carries False in the
    ''' column of the same name.
    ''' </summary>
    Private _Flag_KorrekturDataValid As Boolean
    Private _Flag_DataValid As Boolean
    Private _Flag_DruckstatusValid As Boolean

    ''' <summary>
    ''' Sums of the CountFehler and CountDruckpflicht columns over all loaded rows.
    ''' UpdateKorrekturData later overwrites _CountErrors with the number of findings.
    ''' </summary>
    Private _CountErrors As Integer
    Private _CountDruckpflicht As Integer

    ''' <summary>
    ''' Default property that collects the special-marker texts of the ringing record and of each
    ''' recovery, in order, one per line. Blank texts are skipped, and a text already collected
    ''' (compared trimmed and upper-cased) is not repeated. Example: ringing "Farbring A",
    ''' recoveries "farbring a " and "Halsband" produce "Farbring A", a newline, then "Halsband".
    ''' </summary>
    Default Public ReadOnly Property SonderkennzeichenTextKomplett(ID_Sprache As eSprache) As String
        Get
            Dim SB As New StringBuilder
            Dim Akt As String
            Dim Liste As New List(Of String)

            If HasBeringung = True Then
                Akt = Beringung.SonderkennzeichenTextKomplett(ID_Sprache)
                ' Empty Then branch: blank texts are neither appended nor remembered.
                If Akt.Trim = "" Then
                Else
                    SB.Append(Akt)
                    Liste.Add(Akt.Trim.ToUpper)
                End If
            End If

            If HasWiederfunde = True Then
                For i As Integer = 0 To Wiederfunde_Count - 1 Step 1
                    ' Wiederfund_Beobachtung builds a new observation object from the row on every
                    ' call.
                    Akt = Wiederfund_Beobachtung(i).SonderkennzeichenTextKomplett(ID_Sprache)
                    If Akt.Trim = "" Then
                    Else
                        If Liste.Contains(Akt.Trim.ToUpper) = True Then
                        Else
                            ' Inserts the newline only between entries, so the result never starts
                            ' with a line break even when the ringing record contributes nothing.
                            If SB.Length > 0 Then SB.Append(vbNewLine)
                            SB.Append(Akt)
                            Liste.Add(Akt.Trim.ToUpper)
                        End If
                    End If
                Next i
            End If

            Return SB.ToString
        End Get
    End Property

    ''' <summary>
    ''' Created on first use. UpdateKorrekturData calls Reset before and after each check run, so
    ''' results of one run do not carry into the next.
    ''' </summary>
    Private ReadOnly Property CheckBeobachtung() As clsCheckBirdBaseBeobachtung
        Get
            If _CheckBeobachtung Is Nothing Then _CheckBeobachtung = New clsCheckBirdBaseBeobachtung(_App)
            Return _CheckBeobachtung
        End Get
    End Property
    Public ReadOnly Property Functions() As clsBirdBaseFunctionsUpdateZusatzData
        Get
            If _Functions Is Nothing = True Then
                _Functions = New clsBirdBaseFunctionsUpdateZusatzData(_App)
            End If

            Return _Functions
        End Get
    End Property

    Public ReadOnly Property BirdBaseFunctions() As clsBirdBaseFunctions
        Get
            If _BirdBaseFunctions Is Nothing = True Then
                _BirdBaseFunctions = New clsBirdBaseFunctions(_App)
            End If

            Return _BirdBaseFunctions
        End Get
    End Property


    ''' <summary>
    ''' Setting a new application drops the ringing record and empties the recovery list, but leaves
    ''' _Ringnummer and the cached datasets in place. ResetAll or SetNewRingnummer reloads the data
    ''' with the new context.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            _Beringung = Nothing
            If _Wiederfunde Is Nothing = False Then _Wiederfunde.Clear()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die erste Art zurück, die in den Falldaten hinterlegt ist.
    ''' Gibt zunächst die Art der Beringung zurück, ist hier die Art nicht hinterlegt die des ersten Wiederfundes mit hinterlegter Art.
    ''' Sind weder WF noch Beringung vorhanden wird 0 zurückgegeben.
    ''' </summary>
    Public ReadOnly Property First_ID_Art() As Integer
        Get
            ' Reading Me.Beringung creates a blank placeholder when nothing is loaded, so the
            ' ringing species is always checked first. Otherwise the recoveries are scanned in
            ' list order, and the first positive ID_Art wins. NZ turns a DBNull into 0, so rows
            ' without a species are passed over, and 0 is the result when none has one.
            If Me.Beringung.ID_Art > 0 Then
                Return Beringung.ID_Art
            Else
                For Each Akt As DataRow In _Wiederfunde
                    If Standard.Components.clsGlobalFunctions.NZ(Akt("ID_Art"), 0) > 0 Then
                        Return Standard.Components.clsGlobalFunctions.NZ(Akt("ID_Art"), 0)
                    End If
                Next

                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Beringung_Datum() As Date?
        Get
            ' HasBeringung, not a Nothing check, is the test, because the Beringung property may
            ' hold a placeholder without GUID_Daten.
            If HasBeringung = False Then
                Return Nothing
            Else
                Return Beringung.Datum
            End If
        End Get
    End Property

    ''' <summary>
    ''' These flags report the state found by the last FillDataset. UpdateKorrekturData also sets
    ''' the correction flag to True after writing its results.
    ''' </summary>
    Public ReadOnly Property Flag_KorrekturDataValid() As Boolean
        Get
            Return _Flag_KorrekturDataValid
        End Get
    End Property

    Public ReadOnly Property Flag_DataValid() As Boolean
        Get
            Return _Flag_DataValid
        End Get
    End Property

    Public ReadOnly Property Flag_DruckstatusValid() As Boolean
        Get
            Return _Flag_DruckstatusValid
        End Get
    End Property

    ''' <summary>
    ''' Holds the CountFehler sum after FillDataset, or the number of checker findings after
    ''' UpdateKorrekturData, whichever ran last.
    ''' </summary>
    Public ReadOnly Property CountErrors() As Integer
        Get
            Return _CountErrors
        End Get
    End Property

    Public ReadOnly Property CountDruckpflicht() As Integer
        Get
            Return _CountDruckpflicht
        End Get
    End Property

    ''' <summary>
    ''' Same search order as First_ID_Art: the ringing record first, then the first recovery with a
    ''' positive ID_Geschlecht. The Integer found is returned as eGeschlecht, and 0 means none is
    ''' stored.
    ''' </summary>
    Public ReadOnly Property First_ID_Geschlecht() As eGeschlecht
        Get
            Dim Akt As Integer

            'Gibt erstes hinterlegtes Geschlecht zurück
            '#############################################
            If Beringung.ID_Geschlecht > 0 Then
                Return Beringung.ID_Geschlecht
            Else
                For Each Zeile As DataRow In _Wiederfunde
                    Akt = Standard.Components.clsGlobalFunctions.NZ(Zeile("ID_Geschlecht"), 0)
                    If Akt > 0 Then
                        Return Akt
                    End If
                Next

                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both alias texts are recomputed on every read from DataSetAlias, which loads the alias query
    ''' on first use.
    ''' </summary>
    Public ReadOnly Property RingAliasText(ID_Sprache As eSprache) As String
        Get
            Return GetRingAliasText(ID_Sprache)
        End Get
    End Property

    Public ReadOnly Property RingnummerAlias(ID_Sprache As eSprache) As String
        Get
            Return GetRingnummerAlias(ID_Sprache)
        End Get
    End Property

    ''' <summary>
    ''' Returns the live dictionary filled by SetAllFields, not a copy.
    ''' </summary>
    Public ReadOnly Property ColumnCaptions() As Dictionary(Of String, String)
        Get
            Return _ColumnCaption
        End Get
    End Property

    Public ReadOnly Property IsFieldInStdFields(ByVal Fieldname As String) As Boolean
        Get
            Return _StdFields.Contains(Fieldname)
        End Get
    End Property

    Public ReadOnly Property IsFieldInAdditionalFields(ByVal Fieldname As String) As Boolean
        Get
            Return _AdditionalFields.Contains(Fieldname)
        End Get
    End Property

    ''' <summary>
    ''' The three field lists are returned as sorted collections built from the internal
    ''' clsCollection objects.
    ''' </summary>
    Public ReadOnly Property AllFields() As Collection
        Get
            Return _AllFields.SortedCollection
        End Get
    End Property

    Public ReadOnly Property StdFields() As Collection
        Get
            Return _StdFields.SortedCollection
        End Get
    End Property

    Public ReadOnly Property AdditionalFields() As Collection
        Get
            Return _AdditionalFields.SortedCollection
        End Get
    End Property

    Public ReadOnly Property LegendeLebensgeschichte() As clsLegende
        Get
            Return _LegendeLebensgeschichte
        End Get
    End Property

    ''' <summary>
    ''' Each read rebuilds the table and replaces LegendeLebensgeschichte, so the legend matches
    ''' only the most recent table and language.
    ''' </summary>
    Public ReadOnly Property DataTableLebensgeschichte(ID_Sprache As eSprache) As DataTable
        Get
            Return GetDataTableLebensgeschichte(ID_Sprache)
        End Get
    End Property

    Public ReadOnly Property DataSet() As DataSet
        Get
            ' First access loads the observations with the data and print-status update checks
            ' enabled and the correction check disabled.
            If _Dataset Is Nothing = True Then
                FillDataset(True, "", True, False)
            End If

            Return _Dataset
        End Get
    End Property

    Public ReadOnly Property DatasetVerweise(RemoveDuplicateItems As Boolean) As DataSet
        Get
            ' Loads the full and the deduplicated reference sets together on first access. The
            ' parameter only selects which one is returned.
            If _DatasetVerweise Is Nothing = True Then FillDatasetVerweise()

            If RemoveDuplicateItems = True Then
                Return _DatasetVerweiseShort
            Else
                Return _DatasetVerweise
            End If
        End Get
    End Property

    Public ReadOnly Property DataSetAlias() As DataSet
        Get
            If _DatasetAlias Is Nothing = True Then FillDatasetAlias()
            Return _DatasetAlias
        End Get
    End Property

    Public ReadOnly Property RingnummerText(ByVal ExcludeKA As Boolean, Optional ByVal ExcludeRU As Boolean = False, Optional ByVal ReplaceUnbekannteZentrale As String = "") As String
        Get
            ' With no ring number set, the result is an empty string rather than an exception.
            If _Ringnummer Is Nothing Then
                Return ""
            Else
                Return _Ringnummer.RingnummerText(ExcludeKA, ExcludeRU, ReplaceUnbekannteZentrale)
            End If
        End Get
    End Property

    Public ReadOnly Property Ringnummer() As clsBirdBaseRingnummer
        Get
            ' When no ring number is set, a blank one with empty Zentrale, Ringserie and
            ' Ringnummer is created and kept, so later reads return the same object.
            If _Ringnummer Is Nothing = False Then
                Return _Ringnummer
            Else
                If _Ringnummer Is Nothing = True Then
                    _Ringnummer = New clsBirdBaseRingnummer(_App)
                    With _Ringnummer
                        .Zentrale = ""
                        .Ringserie = ""
                        .Ringnummer = ""
                    End With
                End If

                Return _Ringnummer
            End If
        End Get
    End Property

    Public ReadOnly Property HasBeringung() As Boolean
        Get
            ' A record counts as loaded only if it exists and has a non-empty GUID_Daten. The
            ' lazily created placeholder fails this test as long as its GUID_Daten is empty.
            If _Beringung Is Nothing Then
                Return False
            ElseIf _Beringung.GUID_Daten = "" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public ReadOnly Property HasWiederfunde() As Boolean
        Get
            ' _Wiederfunde is created in the constructor and only ever cleared, never set to
            ' Nothing, so Count is safe to read here.
            If _Wiederfunde.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property Wiederfunde_Count() As Integer
        Get
            Return _Wiederfunde.Count
        End Get
    End Property

    ''' <summary>
    ''' The GUID accessors return "" when no ringing object exists and otherwise the GUID in the
    ''' standard form from FormatGUID_Std, so comparisons with GUID_Equal see one format.
    ''' </summary>
    Public ReadOnly Property Beringung_GUID_Daten() As String
        Get
            If _Beringung Is Nothing Then
                Return ""
            Else
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Daten)
            End If
        End Get
    End Property

    Public ReadOnly Property Beringung_GUID_Ort() As String
        Get
            If _Beringung Is Nothing Then
                Return ""
            Else
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Ort)
            End If
        End Get
    End Property

    Public ReadOnly Property Beringung_GUID_Beobachter() As String
        Get
            If _Beringung Is Nothing Then
                Return ""
            Else
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_Beringung.GUID_Beobachter)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when no ringing object exists, the same value used for "no species".
    ''' </summary>
    Public ReadOnly Property Beringung_ID_Art() As Integer
        Get
            If _Beringung Is Nothing Then
                Return 0
            Else
                Return _Beringung.ID_Art
            End If
        End Get
    End Property


    ''' <summary>
    ''' A coordinate pair of exactly (0,0) counts as "no position" and yields Nothing. The property
    ''' reads _Beringung directly, so a ringing object must already exist.
    ''' </summary>
    Public ReadOnly Property Beringung_Point() As NetTopologySuite.Geometries.Point
        Get
            If _Beringung.xWGS84 = 0 And _Beringung.yWGS84 = 0 Then
                Return Nothing
            Else
                Return _App.NetObjects.CreatePoint(_Beringung.xWGS84, _Beringung.yWGS84)
            End If
        End Get
    End Property

    Public ReadOnly Property Beringung() As clsBirdBaseBeobachtung
        Get
            ' The placeholder copies the three ring-number parts from the Ringnummer property,
            ' which itself creates a blank ring number if needed, so this property never returns
            ' Nothing.
            If _Beringung Is Nothing = True Then
                _Beringung = New clsBirdBaseBeobachtung(_App)
                With _Beringung
                    .Zentrale = Ringnummer.Zentrale
                    .Ringnummer = Ringnummer.Ringnummer
                    .Ringserie = Ringnummer.Ringserie
                End With
            End If

            Return _Beringung
        End Get
    End Property

    ''' <summary>
    ''' Linear search comparing each row's GUID_Daten with GUID_Equal. The result is an index into
    ''' _Wiederfunde, or -1 when the list is empty or nothing matches.
    ''' </summary>
    Public ReadOnly Property Wiederfund_Get_Index(ByVal GUID_Daten As String) As Integer
        Get
            If _Wiederfunde.Count = 0 Then
                Return -1
            Else
                For i As Integer = 0 To _Wiederfunde.Count - 1 Step 1
                    If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Daten, Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(i)("GUID_Daten"), "").ToString) = True Then
                        Return i
                    End If
                Next

                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Out-of-range indexes, including negative ones, return "" instead of throwing. The sibling
    ''' accessors return "" or 0 in the same case.
    ''' </summary>
    Public ReadOnly Property Wiederfund_GUID_Daten(ByVal Index As Integer) As String
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return ""
            Else
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(Index)("GUID_Daten"), "").ToString)
            End If
        End Get
    End Property

    Public ReadOnly Property Wiederfund_GUID_Ort(ByVal Index As Integer) As String
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return ""
            Else
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(Index)("GUID_Ort"), "").ToString)
            End If
        End Get
    End Property

    Public ReadOnly Property Wiederfund_GUID_Beobachter(ByVal Index As Integer) As String
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return ""
            Else
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(Index)("GUID_Beobachter"), "").ToString)
            End If
        End Get
    End Property

    Public ReadOnly Property Wiederfund_ID_Art(ByVal Index As Integer) As Integer
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return 0
            Else
                Return Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(Index)("ID_Art"), 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Coordinate(0,0) for an invalid index, the same value a row without coordinates
    ''' produces through NZ, so callers cannot tell the two cases apart.
    ''' </summary>
    Public ReadOnly Property Wiederfund_Point(ByVal Index As Integer) As NetTopologySuite.Geometries.Coordinate
        Get
            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return New NetTopologySuite.Geometries.Coordinate(0, 0)
            Else
                Return New NetTopologySuite.Geometries.Coordinate(CDbl(Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(Index)("xWGS84"), 0)), CDbl(Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(Index)("yWGS84"), 0)))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new observation from the row with FromRow, so two calls for the same
    ''' index return different objects.
    ''' </summary>
    Public ReadOnly Property Wiederfund_Beobachtung(ByVal Index As Integer) As clsBirdBaseBeobachtung
        Get
            Dim GUID_Daten As String

            If Index < 0 Or Index >= Wiederfunde_Count Then
                Return Nothing
            Else
                GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(Index)("GUID_Daten"), "").ToString)

                Dim Daten As New clsBirdBaseBeobachtung(_App)
                Daten.FromRow(_Wiederfunde(Index))
                Return Daten
            End If
        End Get
    End Property

    ''' <summary>
    ''' Scans the recoveries in order and returns the observation for the first GUID match, or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Wiederfund_Beobachtung(ByVal GUID_Daten As String) As clsBirdBaseBeobachtung
        Get
            For i As Integer = 0 To Wiederfunde_Count - 1
                If Standard.Components.clsGlobalFunctions.GUID_Equal(Wiederfund_GUID_Daten(i), GUID_Daten) = True Then
                    Return Wiederfund_Beobachtung(i)
                End If
            Next

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Builds a comma-separated list of SQL GUID literals, ringing record first, then every
    ''' recovery, ready for use inside an IN (...) clause. With neither present, the result is an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property GUIDDatenInSQL() As String
        Get
            Dim SB As New StringBuilder

            If HasBeringung = True Then
                SB.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Beringung_GUID_Daten, _App.Database.OLEDBConnection, ",", True).ToString)
            End If

            For Each Row As DataRow In _Wiederfunde
                ' The comma is written only when something already precedes it, which covers the
                ' case without a ringing record.
                If SB.Length > 0 Then SB.Append(",")
                SB.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(Row.Item("GUID_Daten"), "").ToString, _App.Database.OLEDBConnection, ",", True).ToString)
            Next

            Return SB.ToString.Trim
        End Get
    End Property

    ''' <summary>
    ''' Sets every field to a defined starting state without any database access. _Ringnummer stays
    ''' Nothing until SetNewRingnummer is called, and the field lists and captions are prepared at
    ''' the end.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Nothing

        _Functions = Nothing
        _CheckBeobachtung = Nothing
        _Ringnummer = Nothing
        _BirdBaseFunctions = Nothing
        _Dataset = Nothing
        _DatasetVerweise = Nothing
        _DatasetVerweiseShort = Nothing
        _DatasetAlias = Nothing
        _DataTableLebensgeschichte = Nothing

        _AdditionalFields = New clsCollection()
        _AllFields = New clsCollection()
        _StdFields = New clsCollection()

        _LegendeLebensgeschichte = Nothing
        _ColumnCaption = New Dictionary(Of String, String)

        _Beringung = Nothing
        _Wiederfunde = New List(Of DataRow)

        _Flag_KorrekturDataValid = True
        _Flag_DataValid = True
        _Flag_DruckstatusValid = True

        _CountErrors = 0
        _CountDruckpflicht = 0

        _App = Application
        _Ringnummer = Nothing
        _Beringung = Nothing
        _Wiederfunde.Clear()

        _Dataset = Nothing

        _DatasetAlias = Nothing
        _DatasetVerweise = Nothing
        _DatasetVerweiseShort = Nothing

        SetStdFields()
        SetAllFields()
    End Sub


    ''' <summary>
    ''' Reloads the observation dataset at once with the given checks, while references and aliases
    ''' are only discarded and reloaded lazily on their next access.
    ''' </summary>
    Public Sub ResetAll(Optional ByVal CheckUpdateData As Boolean = True, Optional ByVal GUID_Daten As String = "", Optional ByVal CheckUpdateDruckstatus As Boolean = True, Optional CheckKorrekturData As Boolean = False)
        ResetDataset(CheckUpdateData, GUID_Daten, CheckUpdateDruckstatus, CheckKorrekturData)
        ResetVerweise()
        ResetAlias()
    End Sub

    Public Sub ResetDataset(Optional ByVal CheckUpdateData As Boolean = True, Optional ByVal GUID_Daten As String = "", Optional ByVal CheckUpdateDruckstatus As Boolean = True, Optional ByVal CheckKorrekturData As Boolean = False)
        FillDataset(CheckUpdateData, GUID_Daten, CheckUpdateDruckstatus, CheckKorrekturData)
    End Sub

    ''' <summary>
    ''' Disposes the cached alias dataset and clears the field, so the next DataSetAlias read runs
    ''' the query again.
    ''' </summary>
    Public Sub ResetAlias()
        If _DatasetAlias Is Nothing = False Then
            _DatasetAlias.Dispose()
        End If

        _DatasetAlias = Nothing
    End Sub

    ''' <summary>
    ''' Disposes both reference datasets; the next DatasetVerweise read fills them again.
    ''' </summary>
    Public Sub ResetVerweise()
        If _DatasetVerweise Is Nothing = False Then
            _DatasetVerweise.Dispose()
        End If

        _DatasetVerweise = Nothing

        If _DatasetVerweiseShort Is Nothing = False Then
            _DatasetVerweiseShort.Dispose()
        End If

        _DatasetVerweiseShort = Nothing
    End Sub

    ''' <summary>
    ''' Loads all nest references belonging to any nest in which this ring appears, matched either
    ''' through the linked tblDaten record or through the reference's own ring number. Rows that
    ''' point back at this ring are then removed, and each remaining row gets a display ring number
    ''' and a reference-type label. Finally a copy keeping one row per ring number is stored as the
    ''' short set.
    ''' </summary>
    Private Sub FillDatasetVerweise()
        Dim SB As New StringBuilder
        Dim Akt As String
        Dim RingnummerListe As New List(Of String)

        ' Existing sets are disposed first, so calling this again does not leave the old datasets
        ' in memory.
        If _DatasetVerweise Is Nothing = False Then _DatasetVerweise.Dispose()
        _DatasetVerweise = Nothing

        If _DatasetVerweiseShort Is Nothing = False Then _DatasetVerweiseShort.Dispose()
        _DatasetVerweiseShort = Nothing

        SB.Append("SELECT tblNestVerweise.GUID_Nest, tblNestVerweise.GUID_Verweis AS GUID_Verweis, tblNestVerweise.GUID_Daten AS GUID_Daten, tblNestVerweise.ID_VerweisTyp AS ID_VerweisTyp, ")
        SB.Append("tblDaten.RingnummerText AS RingnummerTextDaten, tblNestVerweise.RingnummerText AS RingnummerTextVerweise, '' AS RingnummerText, '' AS VerweisTyp, tblDaten.Datum AS Datum, tblNestVerweise.Ringnummer AS Ringnummer, tblNestVerweise.Ringserie AS Ringserie, tblNestVerweise.Zentrale AS Zentrale ")
        SB.Append("FROM tblNestVerweise ")
        SB.Append("LEFT OUTER JOIN tblDaten ON tblNestVerweise.GUID_Daten = tblDaten.GUID_Daten ")
        SB.Append("WHERE GUID_Nest IN (")
        SB.Append("SELECT DISTINCT GUID_Nest FROM tblNestVerweise ")
        SB.Append("LEFT OUTER JOIN tblDaten ON tblNestVerweise.GUID_Daten = tblDaten.GUID_Daten ")
        ' The same ring-number condition is applied to both tables, so a nest is found whether the
        ' match is stored in the data record or in the reference itself.
        SB.Append("WHERE " & _App.NetObjects.Functions.RingnummerInWhereClauseBirdBase(_Ringnummer, "tblDaten") & " OR " & _App.NetObjects.Functions.RingnummerInWhereClauseBirdBase(_Ringnummer, "tblNestverweise") & ") ")
        SB.Append("ORDER BY GUID_Daten ASC")

        _DatasetVerweise = _App.Database.GetDataset(SB.ToString())

        'Vorbereitung zum Anzeigen der Verweiszustände
        '#############################################################
        For i As Integer = _DatasetVerweise.Tables(0).Rows.Count - 1 To 0 Step -1
            Akt = Standard.Components.clsGlobalFunctions.NZ(_DatasetVerweise.Tables(0).Rows(i).Item("RingnummerTextDaten"), "")
            If Akt.Trim = "" Then
            Else
                ' Compares trimmed and lower-cased against the full ring text
                ' (RingnummerText(False)). A row naming this ring is dropped, and the GoTo skips
                ' the remaining assignments for that row.
                If Akt.Trim.ToLower = RingnummerText(False).Trim.ToLower Then
                    _DatasetVerweise.Tables(0).Rows.RemoveAt(i)
                    GoTo NextItem
                Else
                    _DatasetVerweise.Tables(0).Rows(i).Item("RingnummerText") = Akt
                End If
            End If

            ' Runs after the tblDaten text, so when both texts are set and differ from this ring,
            ' the tblNestVerweise text is the one left in RingnummerText.
            Akt = Standard.Components.clsGlobalFunctions.NZ(_DatasetVerweise.Tables(0).Rows(i).Item("RingnummerTextVerweise"), "")
            If Akt.Trim = "" Then
            Else
                If Akt.Trim.ToLower = RingnummerText(False).Trim.ToLower Then
                    _DatasetVerweise.Tables(0).Rows.RemoveAt(i)
                    GoTo NextItem
                Else
                    _DatasetVerweise.Tables(0).Rows(i).Item("RingnummerText") = Akt
                End If
            End If

            ' Assigns the label by ID pair: 515 or 516 gives one label, 517 or 518 the other, and
            ' every other value, including a missing one (NZ gives 0), gives "unbekannt".
            Dim ID_VerweisTyp As Object = Standard.Components.clsGlobalFunctions.NZ(_DatasetVerweise.Tables(0).Rows(i).Item("ID_VerweisTyp"), 0)
            Dim Flag As Boolean

            Flag = (ID_VerweisTyp = 515 OrElse ID_VerweisTyp = 516)
            If Flag = True Then
                _DatasetVerweise.Tables(0).Rows(i).Item("VerweisTyp") = "Partner / Elternteil"
            Else
                Flag = (ID_VerweisTyp = 517 OrElse ID_VerweisTyp = 518)
                If Flag = True Then
                    _DatasetVerweise.Tables(0).Rows(i).Item("VerweisTyp") = "Nestgeschwister / Kind"
                Else
                    _DatasetVerweise.Tables(0).Rows(i).Item("VerweisTyp") = "unbekannt"
                End If
            End If

NextItem:
        Next i

        ' The helper columns can only be dropped after the loop, because the loop reads them for
        ' every row.
        _DatasetVerweise.Tables(0).Columns.Remove("RingnummerTextDaten")
        _DatasetVerweise.Tables(0).Columns.Remove("RingnummerTextVerweise")

        ' DataSet.Copy duplicates both schema and rows, so the removals below leave the full set
        ' untouched.
        _DatasetVerweiseShort = _DatasetVerweise.Copy

        ' Walking from the end keeps, for each RingnummerText, the row with the highest position
        ' in GUID_Daten order, and removes earlier rows with the same text. The comparison is
        ' exact, including case.
        For i As Integer = _DatasetVerweiseShort.Tables(0).Rows.Count - 1 To 0 Step -1
            Akt = Standard.Components.clsGlobalFunctions.NZ(_DatasetVerweiseShort.Tables(0).Rows(i).Item("RingnummerText"), "")
            If RingnummerListe.Contains(Akt) Then
                _DatasetVerweiseShort.Tables(0).Rows.RemoveAt(i)
            Else
                RingnummerListe.Add(Akt)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Loads the alias rows of the three alias types for this ring, sorted by the date of the
    ''' linked data record. Additional-ring and replacement rows are always kept. A reading row is
    ''' removed when its alias number already occurred earlier in date order. Example: additional
    ''' ring "X1" in 2010 and a reading "X1" in 2012 leave only the first; a reading "X1" in 2009
    ''' followed by additional ring "X1" in 2010 keeps both.
    ''' </summary>
    Private Sub FillDatasetAlias()
        Dim SB As New StringBuilder
        Dim Akt As String
        Dim RingnummerAlias As New List(Of String)
        Dim ListDel As New List(Of String)

        If _DatasetAlias Is Nothing = False Then
            _DatasetAlias.Dispose()
        End If
        _DatasetAlias = Nothing

        SB.Append("SELECT tblRingnummerAlias.GUID_Daten AS GUID_Daten, tblRingnummerAlias.GUID_RingnummerAlias AS GUID_RingnummerAlias, ")
        SB.Append("tblRingnummerAlias.ARNText AS Alias_Ringnummer, ")
        SB.Append("tblUserRefList.ItemValue AS AliasTyp, tblDaten.Datum AS Datum, tblRingnummerAlias.ID_AliasTyp AS ID_AliasTyp ")
        SB.Append("FROM tblRingnummerAlias ")
        SB.Append("LEFT OUTER JOIN tblUserRefList ON tblRingnummerAlias.ID_AliasTyp=tblUserRefList.ID_URef ")
        SB.Append("LEFT OUTER JOIN tblDaten ON tblRingnummerAlias.GUID_Daten=tblDaten.GUID_Daten ")
        SB.Append("WHERE ID_AliasTyp IN (" & eAliasTyp.Zusatzring & "," & eAliasTyp.Umberingung & "," & eAliasTyp.Ringablesung_Wiederfund & ") AND ")
        SB.Append(_App.NetObjects.Functions.RingnummerInWhereClauseBirdBase(_Ringnummer, "tblRingnummerAlias") & " ")
        SB.Append("ORDER BY tblDaten.Datum")

        _DatasetAlias = _App.Database.GetDataset(SB.ToString())

        'Vorbereitung zum Anzeigen der Umberingungen
        '###############################################
        For Each Row As DataRow In _DatasetAlias.Tables(0).Rows
            Akt = Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "")
            ' NZ maps a missing type to 0, which falls into Case Else and is handled like a
            ' reading.
            Dim AliasTyp As eAliasTyp = Standard.Components.clsGlobalFunctions.NZ(Row("ID_AliasTyp"), 0)

            Select Case AliasTyp
                Case eAliasTyp.Umberingung, eAliasTyp.Zusatzring
                    ' Additional-ring and replacement rows are never marked for removal, but they
                    ' register their number, so later readings of the same ring are dropped.
                    If RingnummerAlias.Contains(Akt) = False Then RingnummerAlias.Add(Akt)

                Case Else
                    If RingnummerAlias.Contains(Akt) = False Then
                        RingnummerAlias.Add(Akt)
                    Else
                        ListDel.Add(Standard.Components.clsGlobalFunctions.NZ(Row.Item("GUID_RingnummerAlias"), "").ToString)
                    End If
            End Select
        Next

        ' Removal happens in a second pass, because removing rows while a For Each runs over Rows
        ' would break the enumeration. The Exit For after each Remove is needed for the same
        ' reason and deletes one row per collected GUID.
        For Each AktDel As String In ListDel
            For Each Row As DataRow In _DatasetAlias.Tables(0).Rows
                If Standard.Components.clsGlobalFunctions.GUID_Equal(Standard.Components.clsGlobalFunctions.NZ(Row.Item("GUID_RingnummerAlias"), "").ToString, AktDel) = True Then
                    _DatasetAlias.Tables(0).Rows.Remove(Row)
                    Exit For
                End If
            Next

        Next
    End Sub

    ''' <summary>
    ''' Checks the ringing record first and returns the cached Beringung object itself. For a
    ''' recovery, a newly built observation is returned. Nothing means no record with that GUID is
    ''' loaded.
    ''' </summary>
    Public Function GetBeobachtung(GUID_Daten As String) As clsBirdBaseBeobachtung
        If Standard.Components.clsGlobalFunctions.GUID_Equal(Me.Beringung_GUID_Daten, GUID_Daten) = True Then
            Return Beringung
        Else
            For i As Integer = 0 To Wiederfunde_Count - 1 Step 1
                If Standard.Components.clsGlobalFunctions.GUID_Equal(Wiederfund_GUID_Daten(i), GUID_Daten) = True Then
                    Return Wiederfund_Beobachtung(i)
                End If
            Next

            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' German captions are returned for eSprache.German; every other language value receives the
    ''' English set.
    ''' </summary>
    Public Function GetLegendSprache(ID_Sprache As eSprache) As udtLegendSprache
        Dim Legende As New udtLegendSprache

        Select Case ID_Sprache
            Case eSprache.German
                With Legende
                    .ColumnName_Datum = "Datum"
                    .ColumnName_Land = "La"
                    .ColumnName_Ort = "Ort, Kreis, Bundesland"
                    .ColumnName_Koordinaten = "Koordinaten"
                    .ColumnName_Tagesdifferenz = "T.nB"
                    .ColumnName_Entfernung = "Entf."
                    .ColumnName_Richtung = "Ric"
                    .ColumnName_Geschlecht = "G"
                    .ColumnName_Zusatzring = "Z"
                    .ColumnName_Umberingung = "U"
                    .ColumnName_Fundzustand = "F"
                    .ColumnName_Ringnummer = "Ring"
                    .ColumnName_Vorgangsnummer = "Vorgangsnr."

                    .Legende_Landescode = "Landescode"
                    .Legende_Fundzustand = "Fundzustand"
                    .Legende_Zentrale = "Zentrale"
                    .Legende_Tagesdifferenz = "Tage nach der Beringung"
                    .Legende_Entfernung = "Entfernung zwischen Beringungsort und Fundort"
                    .Legende_Richtung = "Richtung zwischen Beringungsort und Fundort"
                    .Legende_Geschlecht = "Geschlecht"
                    .Legende_Geschlecht_Maennlich = "M: männlich"
                    .Legende_Geschlecht_Weiblich = "F: weiblich"
                    .Legende_Zusatzring = "*=Ringnummer zusätzlicher Ring (Zusatzberingung)"
                    .Legende_Umberingung = "*=Ringnummer neuer Ring (Umberingung)"
                End With

            Case Else
                With Legende
                    .ColumnName_Datum = "Date"
                    .ColumnName_Land = "Co"
                    .ColumnName_Ort = "Place"
                    .ColumnName_Koordinaten = "Coordinates"
                    .ColumnName_Tagesdifferenz = "D.aR"
                    .ColumnName_Entfernung = "Dist."
                    .ColumnName_Richtung = "Dir"
                    .ColumnName_Geschlecht = "G"
                    .ColumnName_Zusatzring = "A"
                    .ColumnName_Umberingung = "R"
                    .ColumnName_Fundzustand = "S"
                    .ColumnName_Ringnummer = "Ring"
                    .ColumnName_Vorgangsnummer = "Reference No."

                    .Legende_Landescode = "Country"
                    .Legende_Fundzustand = "Status"
                    .Legende_Zentrale = "Centre"
                    .Legende_Tagesdifferenz = "Days after ringing"
                    .Legende_Entfernung = "Distance between ringing place and finding place"
                    .Legende_Richtung = "Direction between ringing place and finding place"
                    .Legende_Geschlecht = "Gender"
                    .Legende_Geschlecht_Maennlich = "M: male"
                    .Legende_Geschlecht_Weiblich = "F: female"
                    .Legende_Zusatzring = "*=additional ring"
                    .Legende_Umberingung = "*=new ring"
                End With
        End Select

        Return Legende
    End Function

    ''' <summary>
    ''' Builds the life-history table: the ringing row first, then one row for each displayable row
    ''' of DataSet, in its date order. Every value is stored as a string, and each country code,
    ''' find state and centre used is also registered in a newly created legend. Reading DataSet
    ''' here triggers FillDataset if no data has been loaded yet.
    ''' </summary>
    Private Function GetDataTableLebensgeschichte(ID_Sprache As eSprache) As System.Data.DataTable
        Dim Akt As DataRow
        Dim Region As clsBirdBaseFunctions.udtOrtsRegionen = Nothing
        Dim SB As New System.Text.StringBuilder
        Dim Datum As Date?
        Dim Text As String
        Dim Genauigkeit As Boolean = False
        Dim Legend As udtLegendSprache

        Legend = GetLegendSprache(ID_Sprache)

        ' Clears the region cache before the GetOrtsRegionen lookups below.
        BirdBaseFunctions.ClearOrtsRegionen()

        ' The old table is disposed before a new one replaces it, and the old legend's groups are
        ' cleared so the new legend starts empty.
        If _DataTableLebensgeschichte Is Nothing = False Then
            _DataTableLebensgeschichte.Dispose()
            _DataTableLebensgeschichte = Nothing
        End If

        If _LegendeLebensgeschichte Is Nothing = False Then
            If _LegendeLebensgeschichte.Groups Is Nothing = False Then _LegendeLebensgeschichte.Groups.Clear()
            _LegendeLebensgeschichte = Nothing

        End If

        If _LegendeLebensgeschichte Is Nothing = True Then
            _LegendeLebensgeschichte = New clsLegende
        End If

        _DataTableLebensgeschichte = New DataTable

        With _DataTableLebensgeschichte
            ' Column names come from the chosen language, so callers must address columns through
            ' the same udtLegendSprache values.
            .Columns.Add(Legend.ColumnName_Datum, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Land, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Ort, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Koordinaten, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Tagesdifferenz, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Entfernung, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Richtung, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Geschlecht, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Zusatzring, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Umberingung, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Fundzustand, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Ringnummer, Type.GetType("System.String"))
            .Columns.Add(Legend.ColumnName_Vorgangsnummer, Type.GetType("System.String"))
        End With

        'Beringungsdaten hinzufügen, wenn diese vorhanden sind
        '########################################################
        If HasBeringung Then
            Akt = _DataTableLebensgeschichte.NewRow
            Region = BirdBaseFunctions.GetOrtsRegionen(Beringung_GUID_Ort, Beringung_Datum)

            With Akt
                If IsDate(Beringung_Datum) Then .Item(Legend.ColumnName_Datum) = Beringung_Datum.Value.ToString("dd.MM.yyyy")
                .Item(Legend.ColumnName_Land) = Region.LandKuerzel
                _LegendeLebensgeschichte.AddItem(Legend.Legende_Landescode, Region.LandKuerzel, Region.Land)

                SB.Clear()
                If Beringung.Ort Is Nothing = False Then SB.Append(Beringung.Ort.Ortsbezeichnung)
                ' A line break is added only when Kreis or Bundesland is present, and ", " only
                ' when both are. Example: place "Hiddensee", Kreis "Rügen", no Bundesland gives
                ' "Hiddensee", newline, "Rügen".
                If Region.Kreis.Trim <> "" Or Region.Bundesland.Trim <> "" Then SB.Append(vbNewLine)
                If Region.Kreis.Trim <> "" Then SB.Append(Region.Kreis)
                If Region.Bundesland.Trim <> "" Then
                    If Region.Kreis.Trim <> "" Then SB.Append(", ")
                    SB.Append(Region.Bundesland)
                End If
                .Item(Legend.ColumnName_Ort) = SB.ToString

                ' Genauigkeit starts False and turns True only for ID_Toleranz above 1. It is
                ' passed on to the degree formatter for both coordinates.
                If Beringung.ID_Toleranz > 1 Then Genauigkeit = True
                SB.Clear()
                ' Latitude-style y value is formatted first and x second, one per line; a doubled
                ' single quote in the formatted text is replaced by a double quote.
                Text = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(Beringung.yWGS84, 4, True, Genauigkeit)
                SB.Append(Text.Replace("''", """"))
                Text = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(Beringung.xWGS84, 4, False, Genauigkeit)
                SB.Append(vbNewLine & Text.Replace("''", """"))
                .Item(Legend.ColumnName_Koordinaten) = SB.ToString

                ' Only IDs 1 and 2 produce a letter; any other sex value leaves the cell empty.
                Select Case Beringung.ID_Geschlecht
                    Case 1
                        .Item(Legend.ColumnName_Geschlecht) = "M"
                    Case 2
                        .Item(Legend.ColumnName_Geschlecht) = "F"
                End Select

                ' The cell shows the short find-state code, while the legend pairs that code with
                ' its text in the requested language.
                .Item(Legend.ColumnName_Fundzustand) = _App.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.Fundzustand, Beringung.ID_Fundzustand)
                _LegendeLebensgeschichte.AddItem(Legend.Legende_Fundzustand, _App.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.Fundzustand, Beringung.ID_Fundzustand), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundzustand, Beringung.ID_Fundzustand, ID_Sprache))
                .Item(Legend.ColumnName_Ringnummer) = Beringung.RingnummerText(True, False, "")
                .Item(Legend.ColumnName_Vorgangsnummer) = Beringung.Aktenzeichen

                ' The centre code is also resolved through BirdBaseZentralen to its name for the
                ' legend.
                _LegendeLebensgeschichte.AddItem(Legend.Legende_Zentrale, Beringung.Zentrale, _App.NetObjects.BirdBaseZentralen(Beringung.Zentrale).Name)
            End With

            _DataTableLebensgeschichte.Rows.Add(Akt)
        End If

        'Wiederfunde hinzufügen
        '##########################################################
        For Each aktDaten As DataRow In DataSet.Tables(0).Rows
            'Wenn Sonderkennzeichen dann nur hinzufügen, falls auch ein Alias-Ring verwendet wurde
            Select Case CInt(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_Fundtyp"), 0))
                ' Rows with ID_Fundtyp 541 are listed only when they carry an alias type; without
                ' one, Continue For skips them.
                Case 541
                    If CType(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_AliasTyp"), 0), Integer) = 0 Then Continue For
            End Select

            'Ungültige Daten dürfen nicht angezeigt werden
            Select Case CType(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_Qualitaet"), 0), Integer)
                ' Rows with quality 1 or 3 fall into this empty case and are not shown.
                Case 1, 3

                Case Else
                    Akt = _DataTableLebensgeschichte.NewRow

                    ' Datum is reset for each row, so a row without a valid date passes Nothing to
                    ' GetOrtsRegionen instead of the previous row's date.
                    Datum = Nothing
                    If IsDate(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Datum"), "")) = True Then Datum = CType(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Datum"), ""), Date)
                    Region = BirdBaseFunctions.GetOrtsRegionen(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("GUID_Ort"), "").ToString, Datum)

                    With Akt
                        If IsDate(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Datum"), "")) = True Then .Item(Legend.ColumnName_Datum) = CType(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Datum"), ""), Date).ToString("dd.MM.yyyy")
                        .Item(Legend.ColumnName_Land) = Region.LandKuerzel
                        _LegendeLebensgeschichte.AddItem(Legend.Legende_Landescode, Region.LandKuerzel, Region.Land)

                        SB.Clear()
                        SB.Append(Region.Ortsbezeichnung)
                        If Region.Kreis.Trim <> "" Or Region.Bundesland.Trim <> "" Then SB.Append(vbNewLine)
                        If Region.Kreis.Trim <> "" Then SB.Append(Region.Kreis)
                        If Region.Bundesland.Trim <> "" Then
                            If Region.Kreis.Trim <> "" Then SB.Append(", ")
                            SB.Append(Region.Bundesland)
                        End If
                        .Item(Legend.ColumnName_Ort) = SB.ToString

                        ' Reset for each row, so the precision flag of one recovery does not carry
                        ' over to the next.
                        Genauigkeit = False
                        If CInt(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_Toleranz"), 0)) > 1 Then Genauigkeit = True
                        SB.Clear()
                        Text = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(CDbl(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("yWGS84"), "")), 4, True, Genauigkeit)
                        SB.Append(Text.Replace("''", """"))
                        Text = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(CDbl(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("xWGS84"), "")), 4, False, Genauigkeit)
                        SB.Append(vbNewLine & Text.Replace("''", """"))
                        .Item(Legend.ColumnName_Koordinaten) = SB.ToString

                        ' Tagesdifferenz and distance are filled only for recoveries; the ringing
                        ' row leaves those cells empty.
                        .Item(Legend.ColumnName_Tagesdifferenz) = Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Tagesdifferenz"), "")
                        ' Distance and direction appear only for a Flugstrecke above 500. Values
                        ' below 1000 show "1", larger ones are divided by 1000 and rounded with
                        ' Math.Round's default to-even rule. Examples: 800 gives "1", 1499 gives
                        ' "1", 2500 gives "2", 3500 gives "4".
                        If CInt(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Flugstrecke"), 0)) > 500 Then
                            Dim Akt_Flugstrecke As Integer = Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Flugstrecke"), 0)
                            If Akt_Flugstrecke < 1000 Then
                                .Item(Legend.ColumnName_Entfernung) = "1"
                            Else
                                .Item(Legend.ColumnName_Entfernung) = Math.Round(CInt(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Flugstrecke"), 0)) / 1000, 0)
                            End If
                            .Item(Legend.ColumnName_Richtung) = Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Flugrichtung"), "")
                        End If

                        Select Case CInt(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_Geschlecht"), 0))
                            Case 1
                                .Item(Legend.ColumnName_Geschlecht) = "M"
                            Case 2
                                .Item(Legend.ColumnName_Geschlecht) = "F"
                        End Select

                        ' Alias types 524 and 525 put a "*" into the additional-ring or
                        ' replacement column; the matching legend texts explain the marker.
                        If CInt(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_AliasTyp"), 0)) = 524 Then
                            .Item(Legend.ColumnName_Zusatzring) = "*"
                        End If

                        If CInt(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_AliasTyp"), 0)) = 525 Then
                            .Item(Legend.ColumnName_Umberingung) = "*"
                        End If

                        .Item(Legend.ColumnName_Fundzustand) = _App.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.Fundzustand, Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_Fundzustand"), 0))
                        _LegendeLebensgeschichte.AddItem(Legend.Legende_Fundzustand, _App.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.Fundzustand, Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_Fundzustand"), 0)), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundzustand, CInt(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("ID_Fundzustand"), 0)), ID_Sprache))
                        ' RingnummerLeben was set by FillDataset; the prefix "K.A. " is removed
                        ' before display.
                        .Item(Legend.ColumnName_Ringnummer) = Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("RingnummerLeben"), "").ToString.Replace("K.A. ", "")
                        .Item(Legend.ColumnName_Vorgangsnummer) = Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Aktenzeichen"), "")

                        _LegendeLebensgeschichte.AddItem(Legend.Legende_Zentrale, Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Zentrale"), ""), _App.NetObjects.BirdBaseZentralen(Standard.Components.clsGlobalFunctions.NZ(aktDaten.Item("Zentrale"), "")).Name)
                    End With

                    _DataTableLebensgeschichte.Rows.Add(Akt)
            End Select

        Next

        Return _DataTableLebensgeschichte
    End Function

    ''' <summary>
    ''' Queries all observation rows of the current ring number, optionally narrowed to one
    ''' GUID_Daten, in date order, and then fills the class state from them. If rows are stale and
    ''' the matching update is requested, the update runs and the method calls itself with those
    ''' checks switched off. The correction branch works the same way, so at most three nested fills
    ''' happen. When done, the first row with ID_Fundtyp 540 is the ringing record and every other
    ''' row is a recovery.
    ''' </summary>
    Private Sub FillDataset(
               Optional ByVal DoUpdateData As Boolean = True,
               Optional ByVal GUID_Daten As String = "",
               Optional ByVal DoUpdateDruckstatus As Boolean = True,
               Optional ByVal DoUpdateKorrekturData As Boolean = False)


        Dim DatumErstesErgebnis As Date? = Nothing
        Dim AktItem As clsBirdBaseBeobachtung
        Dim SB As New StringBuilder
        Dim Zeilen() As DataRow
        Dim GUID_DatenErstbeobachtung As String = ""
        Dim Ringnummer As String = ""
        Dim RingnummerAlias As String = ""
        Dim lngRingtyp As eRingTyp = eRingTyp.ErsterRing
        Dim bolFlag_DataValid As Boolean = False
        Dim bolFlag_DruckstatusValid As Boolean = False
        Dim bolFlag_KorrekturDataValid As Boolean = False
        Dim bolFlag_DoRefresh As Boolean = False
        Dim strStep As String = ""

        strStep = "0"

        ' The loaded state is cleared before the query, so a failed or empty query leaves no old
        ' observations behind.
        _Beringung = Nothing
        If _Wiederfunde Is Nothing = False Then _Wiederfunde.Clear()

        If _Dataset Is Nothing = False Then _Dataset.Dispose()
        _Dataset = Nothing

        strStep = "10"

        'Update Dataset
        '#####################################################
        SB.Append(BirdBaseFunctions.GetBeobachtungenSQL(True))
        SB.Append("WHERE ")
        ' _Ringnummer must be set (by SetNewRingnummer) before this runs, since the WHERE clause
        ' and the assignments below use it.
        SB.Append(_App.NetObjects.Functions.RingnummerInWhereClauseBirdBase(_Ringnummer, "tblDaten") & " ")

        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
            SB.Append(" AND tblDaten.GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " ")
        End If

        ' Sorting by date, then ID_Fundtyp, then ID_Daten makes the choice of ringing record and
        ' the order of recoveries repeatable.
        SB.Append("ORDER BY tblDaten.Datum, tblDaten.ID_Fundtyp, tblDaten.ID_Daten")

        ' The flags start True and are cleared further down by any row whose own flag is False.
        _Flag_KorrekturDataValid = True
        _Flag_DataValid = True
        _Flag_DruckstatusValid = True

        strStep = "20"

        _Dataset = _App.Database.GetDataset(SB.ToString)
        ' When the query returns nothing, the method stops with _Dataset still Nothing, so the
        ' DataSet property returns Nothing as well.
        If _Dataset Is Nothing Then Exit Sub

        ' Rows without a date are moved to the end, so an undated record is never taken in place
        ' of a dated ringing record.
        BirdBaseFunctions.MoveNullDatumToEnd(_Dataset.Tables(0))

        'Prüfen, ob neu eingepflegt werden muss
        '###############################################
        If DoUpdateData = True Or DoUpdateDruckstatus = True Then
            ' The scan stops once both kinds of stale rows have been found, because nothing more
            ' can change the decision.
            For Each row As DataRow In _Dataset.Tables(0).Rows
                If CBool(Standard.Components.clsGlobalFunctions.NZ(row.Item("Flag_DataValid"), 0)) = False Then bolFlag_DataValid = True
                If CBool(Standard.Components.clsGlobalFunctions.NZ(row.Item("Flag_DruckstatusValid"), 0)) = False Then bolFlag_DruckstatusValid = True

                If bolFlag_DataValid = True And bolFlag_DruckstatusValid = True Then Exit For
            Next

            If DoUpdateData = True And bolFlag_DataValid = True Then
                ' The updates are called with bReset False; with True they would call ResetAll and
                ' so start a new, nested fill.
                UpdateZusatzData(False)
                bolFlag_DoRefresh = True
            End If

            If DoUpdateDruckstatus = True And bolFlag_DruckstatusValid = True Then
                UpdateDruckstatus(False)
                bolFlag_DoRefresh = True
            End If

            If bolFlag_DoRefresh = True Then
                ' The recursive call passes False for both update checks, so this branch cannot
                ' run again inside it; only the correction check is carried through.
                FillDataset(False, GUID_Daten, False, DoUpdateKorrekturData)
                Exit Sub
            End If
        End If

        strStep = "30"

        If DoUpdateKorrekturData = True Then
            For Each row As DataRow In _Dataset.Tables(0).Rows
                If CBool(Standard.Components.clsGlobalFunctions.NZ(row.Item("Flag_KorrekturDataValid"), 0)) = False Then bolFlag_KorrekturDataValid = True
                If bolFlag_KorrekturDataValid = True Then Exit For
            Next

            If bolFlag_KorrekturDataValid = True Then
                ' _Beringung and _Wiederfunde are filled here before UpdateKorrekturData, because
                ' the checker reads this object through those members. The Beringung row is still
                ' in the table at this point.
                For Each Row As DataRow In _Dataset.Tables(0).Rows
                    If CInt(Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_FundTyp"), 0)) = 540 And _Beringung Is Nothing = True Then
                        AktItem = New clsBirdBaseBeobachtung(_App)
                        AktItem.FromRow(Row)
                        _Beringung = AktItem
                    Else
                        Dim Akt_ID_Fundtyp As Object = Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_Fundtyp"), 0)
                        If Akt_ID_Fundtyp = 540 Then Row.Item("ID_Fundtyp") = 541
                        _Wiederfunde.Add(Row)
                    End If
                Next

                ' Forced, so the check runs even though the flags were reset to True above;
                ' afterwards a fresh fill without any further checks replaces this partial state.
                UpdateKorrekturData(True)
                FillDataset(False, GUID_Daten, False, False)

                Exit Sub
            End If
        End If

        'Füllen der Klasseninhalte und Nachbearbeiten des Dataset
        '###############################################################
        strStep = "40"
        ' The counters are reset here rather than at the top, because any earlier recursive fill
        ' has already produced its own totals.
        _CountErrors = 0
        _CountDruckpflicht = 0

        For Each Row As DataRow In _Dataset.Tables(0).Rows
            ' The first row sets the running ring text and copies its Zentrale, Ringserie and
            ' Ringnummer into _Ringnummer.
            If Ringnummer.Trim = "" Then
                Ringnummer = Standard.Components.clsGlobalFunctions.NZ(Row("RingnummerText"), "")
                lngRingtyp = eRingTyp.ErsterRing

                _Ringnummer.Zentrale = Standard.Components.clsGlobalFunctions.NZ(Row.Item("Zentrale"), "")
                _Ringnummer.Ringserie = Standard.Components.clsGlobalFunctions.NZ(Row.Item("Ringserie"), "")
                _Ringnummer.Ringnummer = Standard.Components.clsGlobalFunctions.NZ(Row.Item("Ringnummer"), "")
            End If

            ' Alias parts are joined with spaces and trimmed, so a row without alias data gives an
            ' empty string.
            RingnummerAlias = Standard.Components.clsGlobalFunctions.NZ(Row("Alias_Zentrale"), "") & " " & Standard.Components.clsGlobalFunctions.NZ(Row("Alias_Ringserie"), "") & " " & Standard.Components.clsGlobalFunctions.NZ(Row("Alias_Ringnummer"), "")
            RingnummerAlias = RingnummerAlias.Trim

            ' An additional ring is shown for that row only and leaves the running ring unchanged.
            ' A replacement ring becomes the running ring for this row and all later rows, with
            ' the ring type set to GewechselterRing. Example: rows A, B (replacement alias "DEW
            ' 2"), C give C the RingnummerLeben "DEW 2". An alias row with empty alias data keeps
            ' the values read from the database.
            Select Case Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_AliasTyp"), 0)
                Case eAliasTyp.Zusatzring
                    If RingnummerAlias.Trim <> "" Then
                        Row.Item("RingnummerLeben") = RingnummerAlias
                        Row.Item("ID_RingtypLeben") = 440
                    End If

                Case eAliasTyp.Umberingung
                    If RingnummerAlias.Trim <> "" Then
                        Ringnummer = RingnummerAlias
                        Row.Item("RingnummerLeben") = Ringnummer
                        lngRingtyp = eRingTyp.GewechselterRing
                        Row.Item("ID_RingtypLeben") = lngRingtyp
                    End If

                Case Else
                    Row.Item("RingnummerLeben") = Ringnummer
                    Row.Item("ID_RingtypLeben") = lngRingtyp
            End Select

            ' The ring-type label is set only for the three IDs listed; any other value keeps the
            ' label read from the database.
            Select Case CInt(Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_RingtypLeben"), 0))
                Case 440
                    Row.Item("RingtypLeben") = "Zusatzring"
                Case 532
                    Row.Item("RingtypLeben") = "Erster Ring"
                Case 441
                    Row.Item("RingtypLeben") = "Gewechselter Ring"
            End Select

            'Korrektur Datenbankherkunft
            '###################################################
            Select Case Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Row.Item("GUID_Datenbankherkunft"), "").ToString)
                ' Known source GUIDs are replaced by readable source names; rows with any other
                ' GUID keep their stored value.
                Case "{7E8DF1EB-A6F2-4C2C-846B-425F760B7310}" 'Online
                    Row("Datenbankherkunft") = "Online-Eingabe"

                Case "{E1F0FEC3-0A1A-484F-AF95-36F03F7656BF}" 'BeriHidd
                    Row("Datenbankherkunft") = "BeriHidd-Import"

                Case "{0EB41DBA-FB87-4AD6-B2F3-F9601B25DFE8}" 'BerisoftIDs
                    Row("Datenbankherkunft") = "BeriSoft-Datenübernahme"

                Case "{2BE84865-0518-4B33-BC4C-9E59B66B2C8A}" 'ICORA
                    Row("Datenbankherkunft") = "ICORA.de-Import"

                Case "{AB3A8B51-3A1A-4B56-B618-1B023E5379A7}" 'GEESE
                    Row("Datenbankherkunft") = "GEESE.org-Import"
            End Select


            ' A single row whose flag is False is enough to mark the whole ring as invalid for
            ' that flag.
            If CBool(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Flag_KorrekturDataValid"), 0)) = False Then _Flag_KorrekturDataValid = False
            If CBool(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Flag_DataValid"), 0)) = False Then _Flag_DataValid = False
            If CBool(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Flag_DruckstatusValid"), 0)) = False Then _Flag_DruckstatusValid = False

            _CountErrors += CInt(Standard.Components.clsGlobalFunctions.NZ(Row.Item("CountFehler"), 0))
            _CountDruckpflicht += CInt(Standard.Components.clsGlobalFunctions.NZ(Row.Item("CountDruckpflicht"), 0))

            strStep = "50"

            'Bestimmung des Datums der Erstbeobachtung
            '################################################
            If IsDate(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Datum"), "")) = True Then
                If DatumErstesErgebnis Is Nothing = True Then
                    DatumErstesErgebnis = CDate(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Datum"), ""))
                ElseIf DatumErstesErgebnis > CDate(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Datum"), "")) Then
                    DatumErstesErgebnis = CDate(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Datum"), ""))
                End If
            End If


            ' Accepting the changes keeps the display values written above from marking the row as
            ' modified.
            Select Case Row.RowState
                Case DataRowState.Modified
                    Row.AcceptChanges()
            End Select

            'ggf. wird der Datensatz kein Beringungsdatensatz mehr sein.
            '##########################################################
            If CInt(Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_FundTyp"), 0)) = 540 And _Beringung Is Nothing = True Then
                AktItem = New clsBirdBaseBeobachtung(_App)
                AktItem.FromRow(Row)
                _Beringung = AktItem
            Else
                Dim Akt_ID_Fundtyp As Object = Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_Fundtyp"), 0)
                If Akt_ID_Fundtyp = 540 Then Row.Item("ID_Fundtyp") = 541
                _Wiederfunde.Add(Row)
            End If
        Next

        'Ringnummer auf Basis der Beringung setzen
        '###############################################################
        strStep = "60"
        ' The ring number is rebuilt from the ringing record as a new object, so an object passed
        ' to SetNewRingnummer earlier is no longer the one held here.
        If HasBeringung Then
            _Ringnummer = New clsBirdBaseRingnummer(_App)
            With _Ringnummer
                .Zentrale = Beringung.Zentrale
                .Ringserie = Beringung.Ringserie
                .Ringnummer = Beringung.Ringnummer
            End With
        End If

        strStep = "70"
        ' The ringing row is removed from the table, so DataSet afterwards lists only recoveries.
        ' The rows in _Wiederfunde stay in the table. The filter string is formatted with
        ' FormatGUID_DataTable for the DataTable.Select syntax of the current DBMS.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(Beringung.GUID_Daten) = False Then
            GUID_DatenErstbeobachtung = Beringung.GUID_Daten
            Zeilen = _Dataset.Tables(0).Select("GUID_Daten='" & Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(GUID_DatenErstbeobachtung, _App.Database.DBMS) & "'")
            If Zeilen.Length > 0 Then _Dataset.Tables(0).Rows.Remove(Zeilen(0))
        End If
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of alias ring numbers with a type suffix. Replacement and
    ''' additional rings come first in alias-set order, then readings whose number is not listed
    ''' yet. Each number appears once, compared exactly. Example in German: additional ring "X1",
    ''' reading "X1", reading "Y2" give "X1 (Z), Y2 (A)".
    ''' </summary>
    Private Function GetRingnummerAlias(ID_Sprache As eSprache) As String
        Dim SB As New StringBuilder
        Dim ReplaceText As String
        Dim ZusatzringText As String
        Dim ReadOnlyText As String
        Dim listCheck As New List(Of String)
        Dim ID_AliasTyp As eAliasTyp

        Select Case ID_Sprache
            Case eSprache.German
                ReplaceText = "U"
                ZusatzringText = "Z"
                ReadOnlyText = "A"

            Case Else
                ReplaceText = "Repl."
                ZusatzringText = "Add."
                ReadOnlyText = "Read"

        End Select

        ' DataSetAlias loads the alias query on first access; FillDatasetAlias has already removed
        ' repeated readings.
        For Each Row As DataRow In DataSetAlias.Tables(0).Rows
            If listCheck.Contains(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "")) Then
                Continue For
            End If

            ID_AliasTyp = Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_AliasTyp"), 0)

            Select Case ID_AliasTyp
                Case eAliasTyp.Umberingung
                    If SB.Length > 0 Then SB.Append(", ")
                    SB.Append(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "") & " (" & ReplaceText & ")")
                    listCheck.Add(Row.Item("Alias_Ringnummer"))

                Case eAliasTyp.Zusatzring
                    If SB.Length > 0 Then SB.Append(", ")
                    SB.Append(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "") & " (" & ZusatzringText & ")")
                    listCheck.Add(Row.Item("Alias_Ringnummer"))
            End Select
        Next

        ' The second pass adds only readings, so a ring already named as replacement or additional
        ' ring is not listed again as a reading.
        For Each Row As DataRow In DataSetAlias.Tables(0).Rows
            If listCheck.Contains(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "")) Then
                Continue For
            End If

            ID_AliasTyp = Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_AliasTyp"), 0)

            Select Case ID_AliasTyp
                Case eAliasTyp.Ringablesung_Wiederfund
                    If SB.Length > 0 Then SB.Append(", ")
                    SB.Append(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "") & " (" & ReadOnlyText & ")")
                    listCheck.Add(Row.Item("Alias_Ringnummer"))
            End Select
        Next

        Return SB.ToString
    End Function

    ''' <summary>
    ''' Builds one line per ring: the first ring, then each new alias number in the date order of
    ''' the alias set. Replacement and additional rings show their date when it parses. An alias
    ''' number equal to one already listed, including the first ring, is skipped.
    ''' </summary>
    Private Function GetRingAliasText(ID_Sprache As eSprache) As String
        Dim SB As New StringBuilder
        Dim ListRingnummer As New List(Of String)

        Dim TextErstring As String
        Dim TextNeuerRing As String
        Dim TextZusatzring As String
        Dim TextUmberingung As String
        Dim TextAngebrachtAm As String

        Select Case ID_Sprache
            Case eSprache.German
                TextErstring = "Erstring"
                TextNeuerRing = "Neuer Ring"
                TextZusatzring = "Zusätzlicher Ring"
                TextUmberingung = "Umberingung am"
                TextAngebrachtAm = "Angebracht am"

            Case Else
                TextErstring = "First Ring"
                TextNeuerRing = "New Ring"
                TextZusatzring = "Additional Ring"
                TextUmberingung = "replaced on"
                TextAngebrachtAm = "attached on"

        End Select

        ' The first ring is written without the KA part (RingnummerText(True)) and registered, so
        ' an alias row with the same text is not listed again.
        SB.Append(TextErstring & ": " & RingnummerText(True))
        ListRingnummer.Add(RingnummerText(True))

        For Each Row As DataRow In DataSetAlias.Tables(0).Rows
            If ListRingnummer.Contains(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "")) = True Then
                Continue For
            End If

            ' The number is registered before the type is checked, so a reading row, which prints
            ' nothing, still suppresses a later replacement or additional ring with the same
            ' number.
            ListRingnummer.Add(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), ""))

            Select Case CType(Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_AliasTyp"), 0), Integer)
                Case eAliasTyp.Umberingung
                    If IsDate(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Datum"), "")) = True Then
                        If SB.Length > 0 Then SB.Append(vbNewLine)
                        SB.Append(TextNeuerRing & ": " & Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "") & " (" & TextUmberingung & ": " & CType(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Datum"), ""), Date).ToString("dd.MM.yyyy") & ")")
                    Else
                        If SB.Length > 0 Then SB.Append(vbNewLine)
                        SB.Append(TextNeuerRing & ": " & Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), ""))
                    End If

                Case eAliasTyp.Zusatzring
                    If IsDate(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Datum"), "")) = True Then
                        If SB.Length > 0 Then SB.Append(vbNewLine)
                        SB.Append(TextZusatzring & ": " & Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), "") & " (" & TextAngebrachtAm & ": " & CType(Standard.Components.clsGlobalFunctions.NZ(Row.Item("Datum"), ""), Date).ToString("dd.MM.yyyy") & ")")
                    Else
                        If SB.Length > 0 Then SB.Append(vbNewLine)
                        SB.Append(TextZusatzring & ": " & Standard.Components.clsGlobalFunctions.NZ(Row.Item("Alias_Ringnummer"), ""))
                    End If
            End Select
        Next

        Return SB.ToString
    End Function

    ''' <summary>
    ''' Returns the caption from _ColumnCaption, or the column name unchanged when no caption is
    ''' stored.
    ''' </summary>
    Public Function ColumnCaption(ColumnName As String) As String
        If _ColumnCaption.ContainsKey(ColumnName) Then
            Return _ColumnCaption.Item(ColumnName)
        Else
            Return ColumnName
        End If
    End Function

    ''' <summary>
    ''' Delegates to Functions for the current ring number. With bReset True, the whole state is
    ''' reloaded through ResetAll with its default checks. FillDataset passes False to avoid
    ''' starting a nested fill.
    ''' </summary>
    Public Function UpdateZusatzData(ByVal bReset As Boolean) As Boolean
        Functions.UpdateZusatzDataRingnummer(_Ringnummer)
        If bReset Then ResetAll()
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as UpdateZusatzData, for the print status.
    ''' </summary>
    Public Function UpdateDruckstatus(ByVal bReset As Boolean) As Boolean
        Functions.UpdateDruckstatusRingnummer(_Ringnummer)
        If bReset Then ResetAll()
        Return True
    End Function


    ''' <summary>
    ''' Runs the observation checker against this object and replaces the stored correction
    ''' information of every loaded record. Old entries of types 1 to 99 are deleted, new findings
    ''' are inserted with fresh GUIDs in one multi-row INSERT, and the records are then flagged
    ''' valid in tblDatenZusatz. It returns at once when the flag is already valid and Force is
    ''' False.
    ''' </summary>
    Public Function UpdateKorrekturData(ByVal Force As Boolean) As Boolean
        Dim SB As New StringBuilder
        Dim SB_Values As New StringBuilder
        Dim SQL As String

        If Me.Flag_KorrekturDataValid = True And Force = False Then Return True

        ' The GUID list covers the ringing record and every row of DataSet, and it bounds both the
        ' DELETE and the final UPDATE.
        If HasBeringung Then
            SB.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Beringung_GUID_Daten, _App.Database.OLEDBConnection, ",", True))
        End If

        For Each Row As DataRow In DataSet.Tables(0).Rows
            If SB.Length > 0 Then SB.Append(",")
            SB.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(Row.Item("GUID_Daten"), "").ToString, _App.Database.OLEDBConnection, ",", True))
        Next

        CheckBeobachtung.Reset()
        ' The check runs before the DELETE, so its findings are ready when the old entries are
        ' removed.
        CheckBeobachtung.CheckBirdBaseBeobachtungen(Me, False)

        If SB.Length > 0 Then
            ' Only types 1 to 99 are deleted, so correction entries of other types on the same
            ' records are kept.
            _App.Database.Execute("DELETE FROM tblKorrekturInformationen WHERE GUID_Daten IN (" & SB.ToString & ") AND ID_KorrekturTyp BETWEEN 1 AND 99")
        End If

        SB_Values.Clear()
        For Each Akt As clsKorrekturInformationenItem In CheckBeobachtung.KorrekturData
            ' Findings without a GUID_Daten are not written, since they could not be linked to a
            ' record.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Akt.GUID_Daten) = True Then Continue For

            If SB_Values.Length > 0 Then SB_Values.Append(",")
            SB_Values.Append("(" & Standard.Components.clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & "," & Standard.Components.clsGlobalFunctions.FormatGUID(Akt.GUID_Daten, _App.Database.OLEDBConnection, ",", True) & "," & CInt(Akt.ID_KorrekturTyp).ToString & "," & Standard.Components.clsGlobalFunctions.FormatValue(Akt.Bemerkung, True, True, "", Nothing, False, False, False) & ")")
        Next

        ' When the checker found nothing, no INSERT is sent, and the records are still flagged
        ' valid below.
        If SB_Values.Length > 0 Then
            SQL = "INSERT INTO tblKorrekturInformationen (GUID_KorrekturInformationen,GUID_Daten,ID_KorrekturTyp,Bemerkung) VALUES " & SB_Values.ToString
            _App.Database.Execute(SQL)
        End If

        ' CountErrors now reflects the number of findings, including any without a GUID, not the
        ' column sum from FillDataset.
        _CountErrors = CheckBeobachtung.KorrekturData.Count
        _Flag_KorrekturDataValid = True
        CheckBeobachtung.Reset()

        If SB.ToString.Trim <> "" Then
            _App.Database.Execute("UPDATE tblDatenZusatz SET Flag_KorrekturDataValid=1 WHERE GUID_Daten IN (" & SB.ToString & ")")
        End If

        SB.Clear()

        Return True
    End Function

    ''' <summary>
    ''' Stores the given ring number and reloads everything through ResetAll. After a ringing record
    ''' is found, FillDataset replaces the stored object with a new one built from that record.
    ''' </summary>
    Public Function SetNewRingnummer(ByVal oRingnummer As clsBirdBaseRingnummer, Optional ByVal CheckUpdateData As Boolean = True, Optional ByVal GUID_Daten As String = "", Optional ByVal CheckUpdateDruckstatus As Boolean = True, Optional ByVal CheckKorrekturData As Boolean = False) As Boolean
        _Ringnummer = oRingnummer

        ResetAll(CheckUpdateData, GUID_Daten, CheckUpdateDruckstatus, CheckKorrekturData)
        Return True
    End Function

    ''' <summary>
    ''' Convenience overload that builds a ring number from its three parts and passes the checks on
    ''' unchanged.
    ''' </summary>
    Public Function SetNewRingnummer(ByVal NewZentrale As String, ByVal NewRingserie As String, ByVal NewRingnummer As String, Optional ByVal CheckUpdateData As Boolean = True, Optional ByVal GUID_Daten As String = "", Optional ByVal CheckUpdateDrucktstatus As Boolean = True, Optional CheckKorrekturData As Boolean = False) As Boolean
        Dim oRingnummer As New clsBirdBaseRingnummer(_App)

        With oRingnummer
            .Zentrale = NewZentrale
            .Ringserie = NewRingserie
            .Ringnummer = NewRingnummer
        End With
        Return SetNewRingnummer(oRingnummer, CheckUpdateData, GUID_Daten, CheckUpdateDrucktstatus, CheckKorrekturData)
    End Function

    ''' <summary>
    ''' Translates two record GUIDs into combined indexes (0 for the ringing record, i+1 for
    ''' recovery i) and delegates to the index overload. It returns Nothing when both GUIDs resolve
    ''' to the same record or neither is found. If only one is found, the remaining -1 makes the
    ''' index overload return Nothing.
    ''' </summary>
    Public Function SingleLinie(ByVal GUID_Daten_Start As String, ByVal GUID_Daten_Ende As String, Optional ZentralpunktWGS84 As NetTopologySuite.Geometries.Coordinate = Nothing) As NetTopologySuite.Geometries.LineString
        Dim IndexStart As Integer = -1
        Dim IndexEnde As Integer = -1

        If HasBeringung = True Then
            If Standard.Components.clsGlobalFunctions.GUID_Equal(_Beringung.GUID_Daten, GUID_Daten_Start) = True Then IndexStart = 0
            If Standard.Components.clsGlobalFunctions.GUID_Equal(_Beringung.GUID_Daten, GUID_Daten_Ende) = True Then IndexEnde = 0
        End If

        For i As Integer = 0 To _Wiederfunde.Count - 1 Step 1
            If IndexStart = -1 Then If Standard.Components.clsGlobalFunctions.GUID_Equal(Wiederfund_GUID_Daten(i), GUID_Daten_Start) = True Then IndexStart = i + 1

            If IndexEnde = -1 Then If Standard.Components.clsGlobalFunctions.GUID_Equal(Wiederfund_GUID_Daten(i), GUID_Daten_Ende) = True Then IndexEnde = i + 1
            ' The search stops as soon as both indexes are known.
            If IndexStart > -1 And IndexEnde > -1 Then Exit For
        Next

        If IndexStart = IndexEnde Then Return Nothing

        Return SingleLinie(IndexStart, IndexEnde, ZentralpunktWGS84)
    End Function

    ''' <summary>
    ''' Returns a two-point line from the start record to the end record, using the combined index:
    ''' 0 is the ringing record, n is recovery n-1. IndexStart must be below Wiederfunde_Count and
    ''' IndexEnde between 1 and Wiederfunde_Count. Equal indexes mean "to the next record". Example
    ''' with three recoveries: (0,2) joins the ringing place to the second recovery, and (1,1) joins
    ''' the first recovery to the second.
    ''' </summary>
    Public Function SingleLinie(ByVal IndexStart As Integer, ByVal IndexEnde As Integer, Optional ZentralpunktWGS84 As NetTopologySuite.Geometries.Coordinate = Nothing) As NetTopologySuite.Geometries.LineString
        Dim coords_Orig(1) As NetTopologySuite.Geometries.Coordinate
        Dim coord_Start As NetTopologySuite.Mathematics.Vector3D

        If IndexStart < 0 Or IndexStart >= Wiederfunde_Count Then Return Nothing
        If IndexStart = 0 And HasBeringung = False Then Return Nothing
        If IndexEnde = IndexStart Then IndexEnde = IndexStart + 1

        If IndexEnde < 1 Or IndexEnde > Wiederfunde_Count Then Return Nothing

        Dim xStart As Double
        Dim yStart As Double
        If IndexStart = 0 Then
            xStart = _Beringung.xWGS84
            yStart = _Beringung.yWGS84
        Else
            xStart = Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(IndexStart - 1).Item("xWGS84"), 0)
            yStart = Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(IndexStart - 1).Item("yWGS84"), 0)
        End If

        Dim xEnde As Double = Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(IndexEnde - 1).Item("xWGS84"), 0)
        Dim yEnde As Double = Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(IndexEnde - 1).Item("yWGS84"), 0)

        ' Both points are shifted by the same vector, so the line keeps its shape but starts from
        ' the central point when one is given.
        coord_Start = GetZentralpunktVector(ZentralpunktWGS84)

        coords_Orig(0) = New NetTopologySuite.Geometries.Coordinate(xStart + coord_Start.X, yStart + coord_Start.Y)
        coords_Orig(1) = New NetTopologySuite.Geometries.Coordinate(xEnde + coord_Start.X, yEnde + coord_Start.Y)

        Return _App.NetObjects.Factory.CreateLineString(coords_Orig)
    End Function

    ''' <summary>
    ''' Builds one line through the positions of the selected records: all records when GUIDs_Daten
    ''' is Nothing, otherwise those whose GUID is in the collection, always in ringing-then-recovery
    ''' order. Records at exactly (0,0) are skipped. Fewer than two usable points give Nothing.
    ''' </summary>
    Public ReadOnly Property Flugstrecke(Optional GUIDs_Daten As clsGUIDCollection = Nothing, Optional ZentralpunktWGS84 As NetTopologySuite.Geometries.Coordinate = Nothing, Optional ReturnEmptyLine As Boolean = False) As NetTopologySuite.Geometries.Geometry
        Get
            Dim Indexe As New List(Of Integer)

            If GUIDs_Daten Is Nothing Then
                If HasBeringung = True Then Indexe.Add(0)

                For i As Integer = 0 To _Wiederfunde.Count - 1 Step 1
                    Indexe.Add(i + 1)
                Next
            Else
                If HasBeringung = True Then
                    If GUIDs_Daten.Contains(_Beringung.GUID_Daten) = True Then Indexe.Add(0)
                End If

                For i As Integer = 0 To _Wiederfunde.Count - 1 Step 1
                    If GUIDs_Daten.Contains(Wiederfund_GUID_Daten(i)) = True Then Indexe.Add(i + 1)
                Next
            End If

            If Indexe.Count = 0 Then Return Nothing

            Dim coord_Start As NetTopologySuite.Mathematics.Vector3D
            Dim coord_Akt_x As Double
            Dim coord_Akt_y As Double
            Dim coords() As NetTopologySuite.Geometries.Coordinate
            Dim coords_Orig() As NetTopologySuite.Geometries.Coordinate
            Dim index As Integer

            coord_Start = GetZentralpunktVector(ZentralpunktWGS84)
            ReDim coords_Orig(Indexe.Count - 1)

            ' index counts only points actually placed, so coords_Orig fills from the front, and
            ' skipped records leave unused Nothing slots at the end. Example: ringing (10,50),
            ' recovery 1 at (0,0), recovery 2 at (11,51) fill slots 0 and 1, leave slot 2 Nothing,
            ' and produce a two-point line.
            index = 0
            For Each akt As Integer In Indexe
                If akt = 0 Then
                    If _Beringung.xWGS84 <> 0 Or _Beringung.yWGS84 <> 0 Then
                        coords_Orig(index) = New NetTopologySuite.Geometries.Coordinate(_Beringung.xWGS84 + coord_Start.X, _Beringung.yWGS84 + coord_Start.Y)
                        index += 1
                        coord_Akt_x = _Beringung.xWGS84 + coord_Start.X
                        coord_Akt_y = _Beringung.yWGS84 + coord_Start.Y
                    End If
                Else
                    If Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(akt - 1).Item("xWGS84"), 0) <> 0 Or Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(akt - 1).Item("yWGS84"), 0) <> 0 Then
                        coords_Orig(index) = New NetTopologySuite.Geometries.Coordinate(CDbl(Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(akt - 1).Item("xWGS84"), 0) + coord_Start.X), CDbl(Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(akt - 1).Item("yWGS84"), 0) + coord_Start.Y))
                        index += 1
                        coord_Akt_x = Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(akt - 1).Item("xWGS84"), 0) + coord_Start.X
                        coord_Akt_y = Standard.Components.clsGlobalFunctions.NZ(_Wiederfunde(akt - 1).Item("yWGS84"), 0) + coord_Start.Y
                    End If

                End If

            Next

            If index < 2 Then Return Nothing

            ' Copies the filled slots into an array of exact length, because CreateLineString must
            ' not receive Nothing entries.
            ReDim coords(index - 1)
            index = 0
            For index_Orig As Integer = 0 To coords_Orig.Length - 1 Step 1
                If coords_Orig(index_Orig) Is Nothing = False Then
                    coords(index) = coords_Orig(index_Orig)
                    index += 1
                End If
            Next

            Return _App.NetObjects.Factory.CreateLineString(coords)
        End Get
    End Property

    ''' <summary>
    ''' Length of the full, unfiltered flight path, computed by GetAreaAndLength with SRID 4326 (WGS
    ''' 84). A missing path, a point geometry or a failed calculation gives 0.
    ''' </summary>
    Public ReadOnly Property Flugstrecke_Laenge() As Double
        Get
            Dim Functions As New NORNERIO.Standard.GIS.clsFunctions
            Dim Flaeche, Laenge As Double

            Dim Line As NetTopologySuite.Geometries.Geometry = Flugstrecke

            If Line Is Nothing Then
                Return 0
            ElseIf Line.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.Point Then
                Return 0
            ElseIf Functions.GetAreaAndLength(Flugstrecke, 4326, Flaeche, Laenge) = False Then
                Return 0
            Else
                Return Laenge
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the offset from the ringing point to the given central point, built with the from/to
    ''' Vector3D constructor. Adding it moves the ringing point onto the central point and shifts
    ''' every other point by the same amount. Example: ringing (10,50) and central point (0,0) give
    ''' (-10,-50), so a recovery at (12,53) is drawn at (2,3). Without a central point or a ringing
    ''' record, the zero vector leaves coordinates unchanged.
    ''' </summary>
    Public Function GetZentralpunktVector(ZentralpunktWGS84 As NetTopologySuite.Geometries.Coordinate) As NetTopologySuite.Mathematics.Vector3D
        If ZentralpunktWGS84 Is Nothing = True Then
            Return New NetTopologySuite.Mathematics.Vector3D(0, 0, 0)
        ElseIf HasBeringung = False Then
            Return New NetTopologySuite.Mathematics.Vector3D(0, 0, 0)
        Else
            Dim Vector As New NetTopologySuite.Mathematics.Vector3D(Me.Beringung_Point.Coordinate, ZentralpunktWGS84)

            Return Vector
        End If
    End Function

    ''' <summary>
    ''' Same length calculation for a geometry given by the caller, for example a path from
    ''' Flugstrecke filtered by GUIDs.
    ''' </summary>
    Public ReadOnly Property Flugstrecke_Laenge(Line As NetTopologySuite.Geometries.Geometry) As Double
        Get
            Dim Functions As New NORNERIO.Standard.GIS.clsFunctions
            Dim Flaeche, Laenge As Double

            If Line Is Nothing Then
                Return 0
            ElseIf Line.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.Point Then
                Return 0
            ElseIf Functions.GetAreaAndLength(Line, 4326, Flaeche, Laenge) = False Then
                Return 0
            Else
                Return Laenge
            End If
        End Get
    End Property

    ''' <summary>
    ''' Clears both the standard and additional field lists, then adds the standard field names from
    ''' a comma-separated string.
    ''' </summary>
    Private Sub SetStdFields()
        _StdFields.Clear()
        _AdditionalFields.Clear()

        _StdFields.AddItemsToCollection("Datum,Fundort,Beobachter,xWGS84,yWGS84,Bemerkung", ",")
    End Sub

    ''' <summary>
    ''' Fills the list of all field names and the caption map. Clearing first allows repeated calls.
    ''' Without that, Dictionary.Add would throw on the existing keys, and for the same reason each
    ''' caption key may be listed only once.
    ''' </summary>
    Private Sub SetAllFields()
        _AllFields.Clear()
        _AllFields.AddItemsToCollection("GUID_Daten,Ringnummer,GUID_Ort,xWGS84,yWGS84,Datum", ",")
        _AllFields.AddItemsToCollection("Bemerkung,Zentrale,Ringserie,Vector_Grad,Vector_Meter,Qualitaet,RingnummerText,RingnummerLeben,RingtypLeben", ",")
        _AllFields.AddItemsToCollection("Masse,LenFluegel,LenTeilfeder,Fett,Muskel,Ortsbezeichnung,Fundort,ID_Vorgang,DatumWiedervorlage", ",")
        _AllFields.AddItemsToCollection("Zeitdifferenz,Tagesdifferenz,Flugstrecke,Flugrichtung,Brutnummer,AnzahlUnberingt", ",")
        _AllFields.AddItemsToCollection("wwZeitdifferenz,wwTagesdifferenz,wwFlugstrecke,wwFlugrichtung,Flag_Gedruckt", ",")
        _AllFields.AddItemsToCollection("Aktenzeichen,ID_Geschlecht,Sonderkennzeichen,Datenbankherkunft", ",")
        _AllFields.AddItemsToCollection("Fundtyp,GenaugkeitDatum,Beobachter,Art_German,Art_wissenschaftlich,Autor,Art_BirdBase", ",")
        _AllFields.AddItemsToCollection("Herkunft,Art_wissenschaftlich_Wirtsvogel,Art_BirdBase_Wirtsvogel,Altersdefinition", ",")
        _AllFields.AddItemsToCollection("Toleranz,Fundzustand,Fundursache,Fundstatus,BStatus_1,BStatus_2,BStatus_3,BStatus_4,Bearbeitungsstatus", ",")
        _AllFields.AddItemsToCollection("VerifikationRing,ArtSonderkennzeichen,InhaltSonderkennzeichen,CountFehler,CountDruckpflicht", ",")

        _ColumnCaption.Clear()
        _ColumnCaption.Add("DatumWiedervorlage", "Wiedervorlage")
        _ColumnCaption.Add("Flag_Gedruckt", "Gedruckt")
        _ColumnCaption.Add("Art_German", "Art (German)")
        _ColumnCaption.Add("Art_wissenschaftlich", "Art (Wissenschaftlich)")
        _ColumnCaption.Add("Art_BirdBase", "Art")
        _ColumnCaption.Add("Art_wissenschaftlich_Wirtsvogel", "Art Wirtsvogel (Wissenschaftlich)")
        _ColumnCaption.Add("Art_BirdBase_Wirtsvogel", "Art Wirtsvogel")
        _ColumnCaption.Add("RingnummerText", "Ringnummer (vollständig)")
        _ColumnCaption.Add("RingnummerLeben", "Ringnummer (Leben)")
        _ColumnCaption.Add("RingtypLeben", "Ringtyp (Leben)")
        _ColumnCaption.Add("AnzahlUnberingt", "Anzahl (unberingt)")
        _ColumnCaption.Add("ArtSonderkennzeichen", "Sonderkennzeichen (Art)")
        _ColumnCaption.Add("InhaltSonderkennzeichen", "Sonderkennzeichen (Inhalt)")
        _ColumnCaption.Add("Vector_Grad", "Richtungskorrektur (Grad)")
        _ColumnCaption.Add("Vector_Meter", "Richtungskorrektur (Meter)")
        _ColumnCaption.Add("Qualitaet", "Qualität")
        _ColumnCaption.Add("GenaugkeitDatum", "Genauigkeit (Datum)")
        _ColumnCaption.Add("VerifikationRing", "Verifikation (Ring)")
        _ColumnCaption.Add("VerweisTyp", "Typ")

        _ColumnCaption.Add("CountFehler", "Fehleranzahl")
        _ColumnCaption.Add("CountDruckpflicht", "Druckpflichtige Dokumente")
        _ColumnCaption.Add("xWGS84", "X")
        _ColumnCaption.Add("yWGS84", "Y")
        _ColumnCaption.Add("Masse", "Gewicht")
        _ColumnCaption.Add("LenTeilfeder", "Teilfederlänge")
        _ColumnCaption.Add("LenFluegel", "Flügellänge")
        _ColumnCaption.Add("wwZeitdifferenz", "Zeitdifferenz (WF)")
        _ColumnCaption.Add("wwTagesdifferenz", "Tagesdifferenz (WF)")
        _ColumnCaption.Add("wwFlugstrecke", "Flugstrecke (WF)")
        _ColumnCaption.Add("wwFlugrichtung", "Flugrichtung (WF)")
    End Sub
End Class
