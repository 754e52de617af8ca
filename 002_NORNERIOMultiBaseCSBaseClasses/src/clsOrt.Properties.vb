' Exposes the region, parent, child, change-state, date, text and journal data of one place record
' as properties. FirstRegion_Valid and FirstRegion_Datum share a single cached mapping list
' (_Mapping_Regionen), tagged with the date it was loaded for, plus a cached parent list; the text
' variants and Regionen read the same cache. Child and ChildData share a child list that is
' reloaded whenever the IncludeDisabled flag changes, and Child and Parent build a new clsOrt from
' each stored GUID. The DataSet properties at the end run a database query on every read and
' dispose the DataSet they returned last time. The Synonyme and Ortsbezeichnung setters raise the
' change flags read by HasChanges and HasChangesForDaten.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsOrt

    ' Date the cached mapping list was loaded for by the region lookups below.
    Private _Mapping_Regionen_Datum As Date?

#Region "Abgeleitete Properties durch UserRefListing"

    ''' <summary>
    ''' Liefert die erste gültige Region des angegebenen Regiontyps.
    ''' </summary>
    ''' <param name="ID_Regiontyp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FirstRegion_Valid(ID_Regiontyp As clsEnums.eRegionTyp) As clsRegionMappingDaten
        Get
            ' The mapping is loaded with Nothing as date when no list is cached or the cached
            ' list was loaded by FirstRegion_Datum for a specific date.
            ' Parents are loaded as well because the lookup receives both lists.
            If _Mapping_Regionen Is Nothing OrElse _Mapping_Regionen_Datum.HasValue Then
                _Mapping_Regionen = Nothing
                _Mapping_Regionen_Datum = Nothing
                Call FillMappingRegionen(Nothing)
            End If
            If _Parents Is Nothing Then Call FillParents()
            ' An empty mapping list returns Nothing before the shared lookup is called, so callers
            ' must handle Nothing even when the place has parents.
            If Me.Mapping_Regionen_Count = 0 Then Return Nothing
            ' The shared function decides which mapping counts as the first valid one of the type;
            ' this property only makes sure both lists are loaded first.
            Return _App.NetObjects.Functions.GetFirstRegion_Valid(_App, Me.GUID_Ort, ID_Regiontyp, _Mapping_Regionen, _Parents)
        End Get
    End Property

    ''' <summary>
    ''' Liefert die erste Region des angegebenen Regiontyps zum angegebenen Datum.
    ''' </summary>
    ''' <param name="ID_Regiontyp"></param>
    ''' <param name="Datum"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FirstRegion_Datum(ID_Regiontyp As clsEnums.eRegionTyp, Datum As Date?) As clsRegionMappingDaten
        Get
            ' The mapping list is loaded while none is cached or the cached one was loaded for
            ' another date, so the list always matches Datum. Parents are loaded before the count
            ' check, so they stay cached even when this returns Nothing.
            If _Mapping_Regionen Is Nothing OrElse Not Nullable.Equals(_Mapping_Regionen_Datum, Datum) Then
                _Mapping_Regionen = Nothing
                _Mapping_Regionen_Datum = Datum
                Call FillMappingRegionen(Datum)
            End If
            If _Parents Is Nothing Then Call FillParents()
            ' As in FirstRegion_Valid, no mappings for this date gives Nothing, with the freshly
            ' loaded date-specific list left in the cache.
            If Me.Mapping_Regionen_Count = 0 Then Return Nothing
            ' Datum is passed both here and to the fill above, so the lookup works on a list
            ' loaded for the same date it filters by.
            Return _App.NetObjects.Functions.GetFirstRegion_Datum(_App, Me.GUID_Ort, ID_Regiontyp, Datum, _Mapping_Regionen, _Parents)
        End Get
    End Property

    ''' <summary>
    ''' Returns the region name in the requested language, falling back to the neutral Region text
    ''' when the translation is blank or the language is not one of the four handled cases; no
    ''' region gives an empty string.
    ''' </summary>
    Public ReadOnly Property FirstRegion_ValidText(ID_Regiontyp As clsEnums.eRegionTyp, ID_Sprache As clsEnums.eSprache) As String
        Get
            ' Going through FirstRegion_Valid can drop a cached list that FirstRegion_Datum loaded
            ' for a date and reload the list without a date.
            Dim regMappingData As clsRegionMappingDaten = Me.FirstRegion_Valid(ID_Regiontyp)

            ' An empty string, not Nothing, lets callers concatenate or display the result
            ' directly.
            If regMappingData Is Nothing Then Return ""

            ' Each case returns only when the trimmed translation is non-blank; otherwise control
            ' leaves the Select. Example: French with Region_French = "  " trims to "", so Region
            ' is returned instead.
            Select Case ID_Sprache
                Case clsEnums.eSprache.English : If regMappingData.Region_English.Trim <> "" Then Return regMappingData.Region_English
                Case clsEnums.eSprache.Spanish : If regMappingData.Region_Spanish.Trim <> "" Then Return regMappingData.Region_Spanish
                Case clsEnums.eSprache.French : If regMappingData.Region_French.Trim <> "" Then Return regMappingData.Region_French
                Case clsEnums.eSprache.German : If regMappingData.Region_German.Trim <> "" Then Return regMappingData.Region_German
            End Select

            ' Reached for blank translations and for any language value without a case.
            Return regMappingData.Region

        End Get

    End Property

    ''' <summary>
    ''' Same language fallback as FirstRegion_ValidText, but the region is chosen for Datum through
    ''' FirstRegion_Datum.
    ''' </summary>
    Public ReadOnly Property FirstRegion_DatumText(ID_Regiontyp As clsEnums.eRegionTyp, ID_Sprache As clsEnums.eSprache, Datum As Date?) As String
        Get
            ' The date also determines which mapping list is loaded and used.
            Dim regMappingData As clsRegionMappingDaten = Me.FirstRegion_Datum(ID_Regiontyp, Datum)

            ' No region for the type and date gives an empty string.
            If regMappingData Is Nothing Then Return ""

            ' A blank translation falls through the Select to the neutral Region text below.
            Select Case ID_Sprache
                Case clsEnums.eSprache.English : If regMappingData.Region_English.Trim <> "" Then Return regMappingData.Region_English
                Case clsEnums.eSprache.Spanish : If regMappingData.Region_Spanish.Trim <> "" Then Return regMappingData.Region_Spanish
                Case clsEnums.eSprache.French : If regMappingData.Region_French.Trim <> "" Then Return regMappingData.Region_French
                Case clsEnums.eSprache.German : If regMappingData.Region_German.Trim <> "" Then Return regMappingData.Region_German
            End Select

            ' Fallback for blank translations and unhandled languages.
            Return regMappingData.Region

        End Get

    End Property

    ''' <summary>
    ''' Builds a one-table DataSet view of the cached region mappings for display. The DataSet and
    ''' its nine columns are created once and kept in _Dataset_Regionen; each read clears and
    ''' refills the rows, so every caller holds the same instance and sees its rows replaced.
    ''' </summary>
    Public ReadOnly Property Regionen As DataSet
        Get
            Dim dt As DataTable = Nothing
            Dim dr As DataRow = Nothing
            Dim regData As clsRegionMappingDaten = Nothing

            ' The table schema is built only on the first read or after ResetRegionen; the
            ' trailing comments give each column's index.
            If _Dataset_Regionen Is Nothing Then

                _Dataset_Regionen = New DataSet
                dt = New DataTable()

                dt.Columns.Add("GUID_Region", System.Type.GetType("System.String")) '0
                dt.Columns.Add("Region", System.Type.GetType("System.String")) '1
                dt.Columns.Add("Kuerzel", System.Type.GetType("System.String")) '2
                dt.Columns.Add("Euring", System.Type.GetType("System.String")) '3
                dt.Columns.Add("Zentrale", System.Type.GetType("System.String")) '4
                dt.Columns.Add("Regiontyp", System.Type.GetType("System.String")) '5
                dt.Columns.Add("IsValid", System.Type.GetType("System.Boolean")) '6
                dt.Columns.Add("Datum_Start", System.Type.GetType("System.DateTime")) '7
                dt.Columns.Add("Datum_Ende", System.Type.GetType("System.DateTime")) '8

                _Dataset_Regionen.Tables.Add(dt)

            End If

            ' Rows are cleared before the refill so repeated reads do not duplicate mappings.
            _Dataset_Regionen.Tables(0).Rows.Clear()

            ' The list is loaded only if none is cached, so a list loaded earlier by
            ' FirstRegion_Datum for a specific date is shown as it is.
            If _Mapping_Regionen Is Nothing Then Call FillMappingRegionen()

            If Me.Mapping_Regionen_Count > 0 Then
                ' Walks indexes 0 to Count - 1 through Mapping_Regionen_Item.
                For tmpL = 0 To Mapping_Regionen_Count - 1

                    regData = Me.Mapping_Regionen_Item(tmpL)

                    dr = _Dataset_Regionen.Tables(0).NewRow()

                    With dr
                        .Item("GUID_Region") = regData.GUID_Region
                        ' Inherited mappings are marked in the display text, e.g. Region "X"
                        ' becomes "X (geerbt)", so this column cannot be used as the raw region
                        ' name.
                        If regData.IsInherit Then
                            .Item("Region") = regData.Region & " (geerbt)"
                        Else
                            .Item("Region") = regData.Region
                        End If
                        .Item("Kuerzel") = regData.Kuerzel
                        .Item("Euring") = regData.Euring
                        .Item("Zentrale") = regData.Zentrale
                        .Item("Regiontyp") = regData.Regiontyp
                        .Item("IsValid") = regData.IsValid
                        ' Missing start or end dates leave the cell DBNull instead of writing a
                        ' placeholder date.
                        If regData.Datum_Start IsNot Nothing Then .Item("Datum_Start") = regData.Datum_Start
                        If regData.Datum_Ende IsNot Nothing Then .Item("Datum_Ende") = regData.Datum_Ende
                    End With

                    _Dataset_Regionen.Tables(0).Rows.Add(dr)

                Next
            End If

            Return _Dataset_Regionen
        End Get
    End Property

    ''' <summary>
    ''' Disposes the region DataSet and drops the cached mapping list, so the next Regionen or
    ''' FirstRegion read rebuilds both from the fill calls.
    ''' </summary>
    Public Sub ResetRegionen()
        If _Dataset_Regionen IsNot Nothing Then
            _Dataset_Regionen?.Dispose()
            _Dataset_Regionen = Nothing
        End If

        ' With the list set to Nothing, both FirstRegion properties take their reload branch on
        ' the next call.
        _Mapping_Regionen = Nothing
    End Sub

    ''' <summary>
    ''' Liefert die Anzahl der Parents eines Ortes
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Parents As Integer
        Get
            ' Loads the parent list on first use; this property returns its count, which Parent
            ' and ParentData use for their range checks.
            If _Parents Is Nothing Then Call FillParents()
            Return _Parents.Count
        End Get
    End Property

    ''' <summary>
    ''' Liefert den Child-Ort zurück. 
    ''' Dies hat den Vorteil, dass nur Daten für GUID_Ort gezogen werden muss und nicht die geometrischen Daten.
    '''
    ''' Das Property ist recht langsam, da alle Parents eines Ortes ermittelt und die aktuelle Region dazubestimmt werden muss.
    ''' Es soll und darf daher nur mit GetAllData=False aufgerufen werden.
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Child(Index As Integer, Optional IncludeDisabled As Boolean = False) As clsOrt
        Get

            ' The cached child list belongs to one IncludeDisabled setting; a different flag
            ' stores the new value and drops the list so the fill below reloads it. Alternating
            ' true and false calls therefore reload on every call.
            If IncludeDisabled <> _ChildsIncludeDisabled Then
                _ChildsIncludeDisabled = IncludeDisabled
                _Childs = Nothing
            End If

            If _Childs Is Nothing Then Call FillChilds()

            ' An empty list or an index outside 0 to Count - 1 gives Nothing rather than an
            ' exception.
            If _Childs.Count = 0 Then Return Nothing

            If Index < 0 Or Index >= _Childs.Count Then Return Nothing

            ' The stored GUID is normalised first; an empty result is treated as no child.
            Dim tmpGUID As String = FormatGUID_Std(_Childs(Index).GUID_Ort)

            If tmpGUID <> "" Then
                ' Each call constructs a new clsOrt with False as third argument, so loops over
                ' children should keep the result instead of reading Child(i) repeatedly.
                Return New clsOrt(_App, tmpGUID, False)
            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Liefert den Parent eines Ortes. 
    ''' Das Property ist recht langsam, da alle Parents eines Ortes ermittelt und die aktuelle Region dazubestimmt werden muss.
    ''' Es soll und darf daher nur mit GetAllData=False aufgerufen werden.
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Parent(Index As Integer) As clsOrt
        Get
            ' Parents are loaded once and reused; only ResetRegionen-independent code shown here
            ' touches _Parents, so the list stays until the object is discarded.
            If _Parents Is Nothing Then Call FillParents()

            ' Index checks use the Parents count, so an index from 0 to Parents - 1 is valid and
            ' anything else gives Nothing.
            If Me.Parents = 0 Then Return Nothing
            If Index < 0 Or Index >= Me.Parents Then Return Nothing

            ' A blank normalised GUID gives Nothing instead of a place object.
            Dim tmpGUID As String = FormatGUID_Std(_Parents(Index).GUID_Ort)
            If tmpGUID <> "" Then
                Return New clsOrt(_App, tmpGUID, False)
            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Liefert den Daten des Childs ohne die geoemtrischen Daten
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ChildData(Index As Integer, Optional IncludeDisabled As Boolean = False) As clsOrtsdaten
        Get

            ' Same flag-keyed cache handling as Child, so mixing Child and ChildData calls with
            ' different flags also forces reloads.
            If IncludeDisabled <> _ChildsIncludeDisabled Then
                _ChildsIncludeDisabled = IncludeDisabled
                _Childs = Nothing
            End If


            If _Childs Is Nothing Then Call FillChilds()

            If _Childs.Count = 0 Then Return Nothing

            If Index < 0 Or Index >= _Childs.Count Then Return Nothing
            ' Returns the cached list element itself instead of constructing a clsOrt, so no
            ' further place load happens.
            Return _Childs(Index)
        End Get
    End Property

    ''' <summary>
    ''' Liefert den Daten des Parents ohne die geoemtrischen Daten
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ParentData(Index As Integer) As clsOrtsdaten
        Get
            ' Shares the parent list and range rule with Parent, returning the stored element
            ' rather than a new clsOrt.
            If _Parents Is Nothing Then Call FillParents()

            If Me.Parents = 0 Then Return Nothing
            If Index < 0 Or Index >= Me.Parents Then Return Nothing
            Return _Parents(Index)

        End Get
    End Property

#End Region


    ''' <summary>
    ''' Liefert True, wenn eine Feld außer Geometrie im Dataset ausser des aktuellen Datums verändert wurde. 
    ''' Es enthält nicht die Geometrieelemente, der Ortstypen, Regionen und Prop /Methods etc
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HasChangesForDaten() As Boolean
        Get
            ' Set by the Ortsbezeichnung setter in this file; Synonyme changes raise only
            ' HasChanges.
            Return _HasChangesForDaten
        End Get
    End Property

    ''' <summary>
    ''' Liefert True, wenn ein Feld oder ein Geometrieelement verändert wurde. 
    '''  Es enthält auch die Geometrieelemente und Methods etc
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            ' Both text setters in this file raise this flag when the trimmed value differs from
            ' the stored one.
            Return _HasChanges
        End Get
    End Property

    ''' <summary>
    ''' This flag and the two mapping flags below are only read here; no code in this file sets
    ''' them.
    ''' </summary>
    Public ReadOnly Property HasChangesGeometry() As Boolean
        Get
            Return _HasChangesGeometry
        End Get
    End Property

    Public ReadOnly Property HasChangesMappingOrtsTypen() As Boolean
        Get
            Return _HasChangesMappingOrtsTypen
        End Get
    End Property

    Public ReadOnly Property HasChangesMappingRegionen() As Boolean
        Get
            Return _HasChangesMappingRegionen
        End Get
    End Property

#Region "Allgemeine Properties"

    ''' <summary>
    ''' Liefert das Datum der letzten Änderung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Date_Changed() As Date
        Get
            Return _Date_Changed
        End Get
    End Property

    ''' <summary>
    ''' Liefert das Datum des letzten Service-Uploads
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Date_Service_Upload() As Date
        Get
            Return _Date_Service_Upload
        End Get
    End Property

    ''' <summary>
    ''' Liefert das Datum des letzten Service-Downloads
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Date_Service_Download() As Date
        Get
            Return _Date_Service_Download
        End Get
    End Property

    ''' <summary>
    ''' Liefert das Datum der Anlage
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Date_Create() As Date
        Get
            Return _Date_Create
        End Get
    End Property


    ''' <summary>
    ''' Liefert das Datum der Anlage
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Date_Insert() As Date
        Get
            ' Reads Nullable.Value, so this throws InvalidOperationException while _Date_Insert
            ' has no value.
            Return _Date_Insert.Value
        End Get
    End Property

    ''' <summary>
    ''' The setter trims the input, keeps at most 255 characters and flags a change only when the
    ''' trimmed text differs from the trimmed stored value.
    ''' </summary>
    Property Synonyme() As String
        Get
            Return _Synonyme
        End Get
        Set(ByVal nVal As String)

            ' Example: 300 characters with surrounding spaces are trimmed first and then cut to
            ' the first 255 characters.
            If nVal.Trim.Length > 255 Then nVal = nVal.Trim.Substring(0, 255)

            ' Assigning the same text with different surrounding spaces leaves the value and the
            ' change flags untouched.
            If nVal.Trim <> _Synonyme.Trim Then
                _Synonyme = nVal.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same trim and 255-character limit as Synonyme, but a change here raises both HasChanges and
    ''' HasChangesForDaten.
    ''' </summary>
    Property Ortsbezeichnung() As String
        Get
            Return _Ortsbezeichnung
        End Get
        Set(ByVal nVal As String)

            If nVal.Trim.Length > 255 Then nVal = nVal.Trim.Substring(0, 255)

            If nVal.Trim <> _Ortsbezeichnung.Trim Then
                _Ortsbezeichnung = nVal.Trim
                _HasChanges = True
                ' Marks the place's own data as changed, which Synonyme does not do.
                _HasChangesForDaten = True
            End If
        End Set
    End Property

#End Region

#Region "DataSets der erweiterten Eigenschaften"

    ''' <summary>
    ''' Queries the place types of this place, joined to tblOrtstyp for their names and sorted by
    ''' name, on every read.
    ''' </summary>
    Public ReadOnly Property OrtsTypen() As DataSet
        Get
            Dim tmpSQL As String


            ' Without a GUID the query runs against the empty GUID instead of returning Nothing,
            ' so callers get a DataSet with the same columns.
            If _GUID_Ort.Trim = "" Then

                tmpSQL = "SELECT tblGeometrieOrtstypen.ID_Ortstyp AS 'ID_Ortstyp',tblGeometrieOrtstypen.GUID_Ort AS 'GUID_Ort',tblOrtstyp.Ortstyp AS 'Ortstyp' " & _
                       "FROM tblGeometrieOrtstypen INNER JOIN tblOrtstyp ON tblGeometrieOrtstypen.ID_Ortstyp = tblOrtstyp.ID_Ortstyp " & _
                       "WHERE GUID_Ort=" & FormatGUID(System.Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True) & " " & _
                       "ORDER BY Ortstyp"

            Else

                tmpSQL = "SELECT tblGeometrieOrtstypen.ID_Ortstyp AS 'ID_Ortstyp',tblGeometrieOrtstypen.GUID_Ort AS 'GUID_Ort',tblOrtstyp.Ortstyp AS 'Ortstyp' " & _
                         "FROM tblGeometrieOrtstypen INNER JOIN tblOrtstyp ON tblGeometrieOrtstypen.ID_Ortstyp = tblOrtstyp.ID_Ortstyp " & _
                         "WHERE GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " " & _
                         "ORDER BY Ortstyp"

            End If

            ' The SQL uses quoted AS aliases and is passed with the connection through
            ' ReplaceAsStatements before execution; new queries here follow the same pattern.
            ReplaceAsStatements(tmpSQL, _App.Database.OLEDBConnection)

            ' The DataSet returned by the previous read is disposed here, so callers must not keep
            ' using an older OrtsTypen result after reading the property again.
            If _Dataset_Ortstypen IsNot Nothing Then
                _Dataset_Ortstypen.Dispose()
                _Dataset_Ortstypen = Nothing
            End If

            ' Runs on the application's connection with its command timeout and current
            ' transaction object, and keeps the new DataSet for disposal on the next read.
            _Dataset_Ortstypen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            Return _Dataset_Ortstypen
        End Get
    End Property

    ''' <summary>
    ''' Queries the shape attribute rows (field name, type and value) stored for this place.
    ''' </summary>
    Public ReadOnly Property ShapeData() As DataSet
        Get
            Dim tmpSQL As String

            ' The empty-GUID branch returns a new DataSet without storing it, so it neither
            ' replaces nor disposes the cached _Dataset_ShapeData.
            If _GUID_Ort.Trim = "" Then
                tmpSQL = "SELECT tblGeometrieShapeData.GUID_GeometrieShapeData AS 'GUID_GeometrieShapeData',tblGeometrieShapeData.GUID_Ort AS 'GUID_Ort',tblGeometrieShapeData.FieldName AS 'FieldName',tblGeometrieShapeData.FieldType AS 'FieldType',tblGeometrieShapeData.Wert AS 'Wert' " & _
                    "FROM tblGeometrieShapeData " & _
                    "WHERE GUID_Ort=" & FormatGUID(System.Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True)
                ReplaceAsStatements(tmpSQL, _App.Database.OLEDBConnection)

                Return _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
            Else
                tmpSQL = "SELECT tblGeometrieShapeData.GUID_GeometrieShapeData AS 'GUID_GeometrieShapeData',tblGeometrieShapeData.GUID_Ort AS 'GUID_Ort',tblGeometrieShapeData.FieldName AS 'FieldName',tblGeometrieShapeData.FieldType AS 'FieldType',tblGeometrieShapeData.Wert AS 'Wert' " & _
                       "FROM tblGeometrieShapeData " & _
                       "WHERE GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True)
                ReplaceAsStatements(tmpSQL, _App.Database.OLEDBConnection)

                ' Only the branch with a real GUID disposes and replaces the cached DataSet.
                If _Dataset_ShapeData IsNot Nothing Then
                    _Dataset_ShapeData.Dispose()
                    _Dataset_ShapeData = Nothing
                End If

                _Dataset_ShapeData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                Return _Dataset_ShapeData
            End If
        End Get
    End Property

    ''' <summary>
    ''' Queries the timeline entries of this place, newest date first; the LEFT OUTER JOIN keeps
    ''' entries without a matching type, with TimeLineTyp left null.
    ''' </summary>
    Public ReadOnly Property TimeLine() As DataSet
        Get
            Dim tmpSQL As String

            ' As in ShapeData, the empty-GUID query is returned uncached and leaves
            ' _Dataset_TimeLine as it is.
            If _GUID_Ort.Trim = "" Then
                tmpSQL = "SELECT Datum AS 'Datum',tblUserRefList.ItemValue AS 'TimeLineTyp',Beschreibung AS 'Beschreibung',Bemerkung AS 'Bemerkung',GUID_GeometrieTimeLine AS 'GUID_GeometrieTimeLine',GUID_Ort AS 'GUID_Ort',ID_TimeLineTyp AS 'ID_TimeLineTyp' " & _
                      "FROM tblGeometrieTimeLine LEFT OUTER JOIN tblUserRefList ON tblGeometrieTimeLine.ID_TimeLineTyp = tblUserRefList.ID_URef " & _
                      "WHERE GUID_Ort=" & FormatGUID(System.Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True) & " ORDER BY Datum DESC"
                ReplaceAsStatements(tmpSQL, _App.Database.OLEDBConnection)

                Return _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            Else
                tmpSQL = "SELECT Datum AS 'Datum',tblUserRefList.ItemValue AS 'TimeLineTyp',Beschreibung AS 'Beschreibung',Bemerkung AS 'Bemerkung',GUID_GeometrieTimeLine AS 'GUID_GeometrieTimeLine',GUID_Ort AS 'GUID_Ort',ID_TimeLineTyp AS 'ID_TimeLineTyp' " & _
                       "FROM tblGeometrieTimeLine LEFT OUTER JOIN tblUserRefList ON tblGeometrieTimeLine.ID_TimeLineTyp = tblUserRefList.ID_URef " & _
                       "WHERE GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " ORDER BY Datum DESC"
                ReplaceAsStatements(tmpSQL, _App.Database.OLEDBConnection)

                ' A previously returned timeline DataSet is disposed before the new query result
                ' takes its place.
                If _Dataset_TimeLine IsNot Nothing Then
                    _Dataset_TimeLine.Dispose()
                    _Dataset_TimeLine = Nothing
                End If

                _Dataset_TimeLine = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                Return _Dataset_TimeLine
            End If
        End Get
    End Property

    ''' <summary>
    ''' Queries journal entries of the measure type for this place, or with AddChildOrte also those
    ''' of places whose GUID_Parent is this place, which covers direct children only.
    ''' </summary>
    Public ReadOnly Property Massnahmen(AddChildOrte As Boolean) As DataSet
        Get

            Dim tmpSQL As String

            Dim sb As New Text.StringBuilder

            sb.Append("SELECT tblGeometrieJournal.Datum AS 'Datum',tblGeometrieJournal.Datum_Ende AS 'Datum_Ende',tblUserRefList.ItemValue AS 'Status_Massnahme',")
            sb.Append("tabDetail.ItemValue AS 'Detail-Typ',tblGeometrieJournal.Beschreibung AS 'Beschreibung',tblGeometrieJournal.Bemerkung AS 'Bemerkung',")
            sb.Append("tblGeometrieJournal.GUID_GeometrieJournal AS 'GUID_GeometrieJournal',tblGeometrieJournal.GUID_Ort AS 'GUID_Ort',tblGeometrieJournal.ID_Status_Massnahme AS 'ID_Status_Massnahme',")
            sb.Append("tblGeometrieJournal.ID_DetailTyp AS 'ID_DetailTyp',tblGeometrieJournal.Kosten_Massnahme AS 'Kosten_Massnahme',")
            ' Place status and name come from tblGeometrie, so each row shows which place it
            ' belongs to when child entries are included.
            sb.Append("tabOrtstatus.ItemValue AS Ortsstatus, ")
            sb.Append("tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
            sb.Append("FROM tblGeometrieJournal ")
            sb.Append("LEFT OUTER JOIN tblUserRefList ON tblGeometrieJournal.ID_Status_Massnahme = tblUserRefList.ID_URef ")
            ' tblUserRefList is joined three times under different aliases to resolve status,
            ' detail type and place status separately.
            sb.Append("LEFT OUTER JOIN tblUserRefList tabDetail ON tblGeometrieJournal.ID_DetailTyp = tabDetail.ID_URef ")
            sb.Append("LEFT OUTER JOIN tblGeometrie ON tblGeometrieJournal.GUID_Ort = tblGeometrie.GUID_Ort ")
            sb.Append("LEFT OUTER JOIN tblUserRefList tabOrtstatus ON tblGeometrie.ID_Status = tabOrtstatus.ID_URef ")

            ' Without a GUID the filter is only the empty GUID, with no journal-type condition and
            ' no ordering.
            If _GUID_Ort.Trim = "" Then
                sb.Append("WHERE tblGeometrieJournal.GUID_Ort=" & FormatGUID(System.Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True))
            Else
                ' The parentheses around the OR make the journal-type condition apply to both the
                ' place and its children; without them, AND binds tighter and child entries of
                ' every type would be returned.
                If AddChildOrte Then
                    sb.Append("WHERE (tblGeometrieJournal.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " " & _
                                "OR tblGeometrie.GUID_Parent=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") " & _
                                "AND ID_JournalTyp=" & eOrtJournalType.Massnahme & " " & _
                                "ORDER BY Datum DESC")
                Else
                    sb.Append("WHERE tblGeometrieJournal.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_JournalTyp=" & eOrtJournalType.Massnahme & " ORDER BY Datum DESC")
                End If
            End If

            tmpSQL = sb.ToString
            ReplaceAsStatements(tmpSQL, _App.Database.OLEDBConnection)

            ' Disposes the previous Massnahmen DataSet, so an earlier result must not be used
            ' after another read.
            If _Dataset_Massnahmen IsNot Nothing Then
                _Dataset_Massnahmen.Dispose()
                _Dataset_Massnahmen = Nothing
            End If

            _Dataset_Massnahmen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            Return _Dataset_Massnahmen
        End Get
    End Property

    ''' <summary>
    ''' Same query shape as Massnahmen for the hazard journal type, without the end date, status and
    ''' cost columns.
    ''' </summary>
    Public ReadOnly Property Gefaehrdungen(AddChildOrte As Boolean) As DataSet
        Get
            Dim tmpSQL As String

            Dim sb As New Text.StringBuilder

            sb.Append("SELECT tblGeometrieJournal.Datum AS 'Datum',")
            sb.Append("tabDetail.ItemValue AS 'Detail-Typ',tblGeometrieJournal.Beschreibung AS 'Beschreibung',tblGeometrieJournal.Bemerkung AS 'Bemerkung',")
            sb.Append("tblGeometrieJournal.GUID_GeometrieJournal AS 'GUID_GeometrieJournal',tblGeometrieJournal.GUID_Ort AS 'GUID_Ort',")
            sb.Append("tblGeometrieJournal.ID_DetailTyp AS 'ID_DetailTyp',")
            sb.Append("tabOrtstatus.ItemValue AS Ortsstatus, ")
            sb.Append("tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
            sb.Append("FROM tblGeometrieJournal ")
            sb.Append("LEFT OUTER JOIN tblUserRefList ON tblGeometrieJournal.ID_Status_Massnahme = tblUserRefList.ID_URef ")
            sb.Append("LEFT OUTER JOIN tblUserRefList tabDetail ON tblGeometrieJournal.ID_DetailTyp = tabDetail.ID_URef ")
            sb.Append("LEFT OUTER JOIN tblGeometrie ON tblGeometrieJournal.GUID_Ort = tblGeometrie.GUID_Ort ")
            sb.Append("LEFT OUTER JOIN tblUserRefList tabOrtstatus ON tblGeometrie.ID_Status = tabOrtstatus.ID_URef ")

            If _GUID_Ort.Trim = "" Then
                sb.Append("WHERE tblGeometrieJournal.GUID_Ort=" & FormatGUID(System.Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True))
            Else
                If AddChildOrte Then
                    ' The OR is parenthesised as in Massnahmen so the type filter covers child
                    ' entries too.
                    sb.Append("WHERE (tblGeometrieJournal.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " " & _
                                "OR tblGeometrie.GUID_Parent=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") " & _
                                "AND ID_JournalTyp=" & eOrtJournalType.Gefaehrung & " " & _
                                "ORDER BY Datum DESC")
                Else
                    sb.Append("WHERE tblGeometrieJournal.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_JournalTyp=" & eOrtJournalType.Gefaehrung & " ORDER BY Datum DESC")
                End If
            End If

            tmpSQL = sb.ToString
            ReplaceAsStatements(tmpSQL, _App.Database.OLEDBConnection)

            ' Replaces and disposes the previously returned hazard DataSet.
            If _Dataset_Gefaehrdungen IsNot Nothing Then
                _Dataset_Gefaehrdungen.Dispose()
                _Dataset_Gefaehrdungen = Nothing
            End If

            _Dataset_Gefaehrdungen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            Return _Dataset_Gefaehrdungen
        End Get
    End Property

    ''' <summary>
    ''' Same query shape as Gefaehrdungen, filtered to the conflict journal type.
    ''' </summary>
    Public ReadOnly Property Konflikte(AddChildOrte As Boolean) As DataSet
        Get

            Dim tmpSQL As String

            Dim sb As New Text.StringBuilder

            sb.Append("SELECT tblGeometrieJournal.Datum AS 'Datum',")
            sb.Append("tabDetail.ItemValue AS 'Detail-Typ',tblGeometrieJournal.Beschreibung AS 'Beschreibung',tblGeometrieJournal.Bemerkung AS 'Bemerkung',")
            sb.Append("tblGeometrieJournal.GUID_GeometrieJournal AS 'GUID_GeometrieJournal',tblGeometrieJournal.GUID_Ort AS 'GUID_Ort',")
            sb.Append("tblGeometrieJournal.ID_DetailTyp AS 'ID_DetailTyp',")
            sb.Append("tabOrtstatus.ItemValue AS Ortsstatus, ")
            sb.Append("tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
            sb.Append("FROM tblGeometrieJournal ")
            sb.Append("LEFT OUTER JOIN tblUserRefList ON tblGeometrieJournal.ID_Status_Massnahme = tblUserRefList.ID_URef ")
            sb.Append("LEFT OUTER JOIN tblUserRefList tabDetail ON tblGeometrieJournal.ID_DetailTyp = tabDetail.ID_URef ")
            sb.Append("LEFT OUTER JOIN tblGeometrie ON tblGeometrieJournal.GUID_Ort = tblGeometrie.GUID_Ort ")
            sb.Append("LEFT OUTER JOIN tblUserRefList tabOrtstatus ON tblGeometrie.ID_Status = tabOrtstatus.ID_URef ")

            If _GUID_Ort.Trim = "" Then
                sb.Append("WHERE tblGeometrieJournal.GUID_Ort=" & FormatGUID(System.Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True))
            Else
                If AddChildOrte Then
                    ' Includes direct children through GUID_Parent, with the type filter applied
                    ' to both alternatives.
                    sb.Append("WHERE (tblGeometrieJournal.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " " & _
                                "OR tblGeometrie.GUID_Parent=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") " & _
                                "AND ID_JournalTyp=" & eOrtJournalType.Konflikt & " " & _
                                "ORDER BY Datum DESC")
                Else
                    sb.Append("WHERE tblGeometrieJournal.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_JournalTyp=" & eOrtJournalType.Konflikt & " ORDER BY Datum DESC")
                End If
            End If

            tmpSQL = sb.ToString

            ReplaceAsStatements(tmpSQL, _App.Database.OLEDBConnection)

            If _Dataset_Konflikte IsNot Nothing Then
                _Dataset_Konflikte.Dispose()
                _Dataset_Konflikte = Nothing
            End If

            ' Runs the query with the same connection, timeout and transaction arguments as the
            ' other journal properties and keeps the result for disposal on the next read.
            _Dataset_Konflikte = _App.NetObjects.Access.GetDataSet(
                _App.Database.OLEDBConnection, tmpSQL,
                _App.Database.CommandTimeOut, False,
                _App.Database.OLEDBTransaction, True, 0)

            Return _Dataset_Konflikte

        End Get
    End Property

#End Region


End Class
