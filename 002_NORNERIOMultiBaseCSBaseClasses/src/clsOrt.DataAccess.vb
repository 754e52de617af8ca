Partial Public Class clsOrt

    ''' <summary>
    ''' Liefert oder bestimmt, ob der Ort im Normalfall verfügbar ist.
    ''' </summary>
    Public Property Flag_Visible As Boolean
        Get
            Return _Flag_Visible
        End Get
        Set(value As Boolean)
            ' Setting the same value again does not mark the record as changed.
            If value <> _Flag_Visible Then
                _Flag_Visible = value
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Datensatz im Rahmen eines Services hochgeladen
    ''' </summary>
    Public Property Flag_Service As Boolean
        Get
            Return _Flag_Service
        End Get
        Set(value As Boolean)
            If Flag_Service = value Then Exit Property
            ' A locked flag is left unchanged without any error, so callers must read the
            ' property back to know whether the value was taken.
            If Not CanEditFlagService Then Exit Property
            _HasChanges = True
            _Flag_Service = value
        End Set
    End Property

    ''' <summary>
    ''' Gibt an, ob das Flag Service verändert werden darf
    ''' </summary>
    Public ReadOnly Property CanEditFlagService As Boolean
        Get
            ' Once the service flag is set and the upload date lies after the year 2000, the
            ' flag is locked. An unset Date has year 1, so a flag without an upload date stays
            ' editable.
            If _Flag_Service And Not _Date_Service_Upload.Year <= 2000 Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' FFH-Zeitraum
    ''' </summary>
    Public Property Flag_FFHZeitraum_3 As Boolean
        Get
            Return _Flag_FFHZeitraum_3
        End Get
        Set(value As Boolean)
            If Flag_FFHZeitraum_3 <> value Then
                _HasChanges = True
                _Flag_FFHZeitraum_3 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' FFH-Zeitraum
    ''' </summary>
    Public Property Flag_FFHZeitraum_4 As Boolean
        Get
            Return _Flag_FFHZeitraum_4
        End Get
        Set(value As Boolean)
            If Flag_FFHZeitraum_4 <> value Then
                _HasChanges = True
                _Flag_FFHZeitraum_4 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' FFH-Zeitraum
    ''' </summary>
    Public Property Flag_FFHZeitraum_5 As Boolean
        Get
            Return _Flag_FFHZeitraum_5
        End Get
        Set(value As Boolean)
            If Flag_FFHZeitraum_5 <> value Then
                _HasChanges = True
                _Flag_FFHZeitraum_5 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' FFH-Zeitraum
    ''' </summary>
    Public Property Flag_FFHZeitraum_6 As Boolean
        Get
            Return _Flag_FFHZeitraum_6
        End Get
        Set(value As Boolean)
            If Flag_FFHZeitraum_6 <> value Then
                _HasChanges = True
                _Flag_FFHZeitraum_6 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' FFH-Zeitraum
    ''' </summary>
    Public Property Flag_FFHZeitraum_7 As Boolean
        Get
            Return _Flag_FFHZeitraum_7
        End Get
        Set(value As Boolean)
            If Flag_FFHZeitraum_7 <> value Then
                _HasChanges = True
                _Flag_FFHZeitraum_7 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Landesinterne Identifikationsnummer des Habitat-Objektes
    ''' </summary>
    Public Property ID_Ort_FFH_Land As String
        Get
            Return _ID_Ort_FFH_Land
        End Get
        Set(value As String)
            ' Trim is called on both the new value and the field, so neither may be Nothing.
            ' Values differing only by leading or trailing blanks count as unchanged, e.g. "ab
            ' " equals "ab".
            If value.Trim <> _ID_Ort_FFH_Land.Trim Then
                _ID_Ort_FFH_Land = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nationale Identifikationsnummer des Habitatobjektes
    ''' </summary>
    Public Property ID_Ort_FFH_BfN As String
        Get
            ' The getter passes the raw field through GetFFHIDOrtBfN, while the setter
            ' compares against the raw field, so the value read back may differ from the one
            ' written.
            Return _App.NetObjects.Functions.GetFFHIDOrtBfN(_ID_Ort_FFH_BfN)
        End Get
        Set(value As String)
            If value.Trim <> _ID_Ort_FFH_BfN.Trim Then
                _ID_Ort_FFH_BfN = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Art-Code von Art-Habitat-Flächen
    ''' </summary>
    Public Property ID_Art_FFH_BfN As Integer
        Get
            Return _ID_Art_FFH_BfN
        End Get
        Set(value As Integer)
            If ID_Art_FFH_BfN <> value Then
                _HasChanges = True
                _ID_Art_FFH_BfN = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' LRT-Code von LRT-Flächen
    ''' </summary>
    Public Property ID_LRT_FFH_BfN As Integer
        Get
            Return _ID_LRT_FFH_BfN
        End Get
        Set(value As Integer)
            If _ID_LRT_FFH_BfN <> value Then
                _HasChanges = True
                _ID_LRT_FFH_BfN = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Eine Referenz-ID, die frei vergeben werden kann.
    ''' </summary>
    Public Property RefID As String
        Get
            Return _RefID
        End Get
        Set(value As String)
            ' Trims before cutting, so only text beyond 255 characters after trimming is lost.
            ' A 300-character value keeps its first 255, and the stored value is trimmed
            ' again, so it can end up shorter if the cut leaves trailing blanks.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If value.Trim <> _RefID.Trim Then
                _RefID = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Bestimmung der Länge in Metern, bei Linien und Polygonen. Eine Multilinie wird mehrfach erfasst.
    ''' </summary>
    Public Property Length As Double
        Get
            Dim dArea As Double = 0.0
            Dim dLength As Double = 0.0
            ' A stored length above zero wins. Zero or a negative value falls through to
            ' computing from the geometry on each call, and the computed value is not cached
            ' in _Length.
            If _Length > 0 Then
                Return _Length
            End If
            If Geometry Is Nothing Then Return 0.0
            ' 4326 is the EPSG code for WGS84 longitude/latitude. The area returned alongside
            ' the length is discarded here.
            _App.NetObjects.GISFunctions.GetAreaAndLength(Geometry, 4326, dArea, dLength)
            Return dLength
        End Get
        Set(value As Double)
            ' Setting 0 does not mean "no length": the getter then derives the length from
            ' Geometry again.
            If value <> _Length Then
                _Length = value
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Der Perimeter aus der Datenbank
    ''' </summary>
    Public Property Perimeter As Double
        Get
            Return _Perimeter
        End Get
        Set(value As Double)
            If value <> _Perimeter Then
                _Perimeter = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Width As Double
        Get
            Return _Width
        End Get
        Set(value As Double)
            If value <> _Width Then
                _Width = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Height As Double
        Get
            Return _Height
        End Get
        Set(value As Double)
            If value <> _Height Then
                _Height = value
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gibt eine Liste mit den GUIDs der Parents zurück, getrennt durch Komma.
    ''' </summary>
    Public ReadOnly Property Parents_GUIDs As String
        Get
            Dim sGUIDs As New Text.StringBuilder

            ' Parents are loaded lazily on first use. After Dispose sets _Parents to Nothing,
            ' the next access queries them again.
            If _Parents Is Nothing Then FillParents()

            If Parents = 0 Then
                Return ""
            End If
            For i As Integer = 0 To Parents - 1
                ' The separator goes in only after the first entry, e.g. two parents give
                ' "g1,g2", with each GUID formatted for the current connection.
                If sGUIDs.ToString = "" Then
                    sGUIDs.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_Parents.Item(i).GUID_Ort, _App.Database.OLEDBConnection, ",", True))
                Else
                    sGUIDs.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(_Parents.Item(i).GUID_Ort, _App.Database.OLEDBConnection, ",", True))
                End If
            Next
            Return sGUIDs.ToString
        End Get
    End Property

    ''' <summary>
    ''' Der Pfad des Ortes, getrennt durch \
    ''' </summary>
    Public ReadOnly Property Parents_Path As String
        Get
            Dim sPath As New Text.StringBuilder

            If _Parents Is Nothing Then FillParents()

            If Parents = 0 Then
                Return ""
            End If
            For i As Integer = 0 To Parents - 1
                If sPath.ToString = "" Then
                    sPath.Append(_Parents.Item(i).Ortsbezeichnung)
                Else
                    sPath.Append("\" & _Parents.Item(i).Ortsbezeichnung)
                End If
            Next
            Return sPath.ToString
        End Get
    End Property

    ''' <summary>
    ''' Ermittelt, ob der Ort in der Datenbank verwendet wird.
    ''' </summary>
    Public ReadOnly Property UseStatus As Standard.BaseClasses.clsDataCounter
        Get
            ' Queried anew on every access, so store the result when it is needed more than
            ' once.
            Return Application.NetObjects.Functions.GetUseStatus(Application, NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGeometrie, _GUID_Ort)
        End Get
    End Property


    ''' <summary>
    ''' Gibt an, ob der Ort ein KO-Ort ist
    ''' </summary>
    Public Property IsBatBaseOrt As Boolean
        Get
            ' Type 22 marks the place. Setting this property adds or removes that type in
            ' Mapping_Ortstypen.
            Return Mapping_Ortstypen.Contains(22)
        End Get
        Set(value As Boolean)
            If value Then
                Mapping_ID_Ortstyp_Add(22)
            Else
                Mapping_ID_Ortstyp_Delete(22)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gibt an, ob der Ort ein Ort mit Vogel-Vorkommen ist (Ortstyp 28 oder 29)
    ''' </summary>
    Public ReadOnly Property IsBirdBaseOrt As Boolean
        Get
            If Mapping_Ortstypen.Contains(29) Then Return True
            If Mapping_Ortstypen.Contains(28) Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob der Ort ein Ort mit einem unterschutz stehendem Gebiet ist
    ''' </summary>
    Public ReadOnly Property IsFFHUG As Boolean
        Get
            If Mapping_Ortstypen.Contains(12) Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob der Langtext aus NORNERIO-Projektik (Maßnahme/Planung) verwendet werden soll oder nicht.
    ''' </summary>
    Public ReadOnly Property IsFFHManagementPlanung As Boolean
        Get
            If Mapping_Ortstypen.Contains(44) Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stellt ein Feld zum Handling von Bundesländern nach xWGS und yWGS zur Verfügung (Nummerierung nach Koordinaten)
    ''' </summary>
    Public ReadOnly Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            ' x is passed as longitude and y as latitude, and the lookup runs on every access.
            Return _App.NetObjects.Bundesland.BundeslandFromPoint(New NetTopologySuite.Geometries.Coordinate(_xWGS84, _yWGS84), "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")
        End Get
    End Property


    ''' <summary>
    ''' Stellt ein Feld zum Handling von Bundesländern nach ID_Ort_FFH_BfN zur Verfügung
    ''' </summary>
    Public ReadOnly Property Bundesland_ID_Ort_FFH_BfN As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            ' Built from the ID_Ort_FFH_BfN getter, so it uses the value after GetFFHIDOrtBfN,
            ' not the raw field.
            Return _App.NetObjects.Functions.GetBundeslandFromFFHCode(ID_Ort_FFH_BfN)
        End Get
    End Property

    ''' <summary>
    ''' Gibt die FFH-Bioregion anhand der Koordinaten zurück.
    ''' </summary>
    Public ReadOnly Property BioGeoReg_Coords As clsEnums.eBioGeogrRegion
        Get
            Return _App.NetObjects.Functions.GetFFHBioReg(Me.xWGS84, Me.yWGS84)
        End Get
    End Property

    ''' <summary>
    ''' Gibt die FFH-Bioregion anhand des FFH_BfN_Codes zurück.
    ''' </summary>
    Public ReadOnly Property BioGeoReg_ID_Ort_FFH_BfN As clsEnums.eBioGeogrRegion
        Get
            ' Like Bundesland_ID_Ort_FFH_BfN, this reads the converted ID_Ort_FFH_BfN getter
            ' value.
            Return _App.NetObjects.Functions.GetFFHBioReg(Me.ID_Ort_FFH_BfN)
        End Get
    End Property

    ''' <summary>
    ''' Erstellt ein neues Objekt, das auf einen Ort auf Basis seiner GUID hinweist. Der Datensatz wird gelesen.
    ''' </summary>
    ''' <param name="sGUID_Ort">Die GUID des Ortes</param>
    ''' <param name="UseAsCopy">Wenn diese Checkbox aktiv ist, so wird der Ort gelesen, allerdings nicht auf Basis der Ort-GUID sondern GUID_Ort_Orignal</param>
    Public Sub New(ByVal Application As clsApplication, ByVal sGUID_Ort As String, Optional ByVal UseAsCopy As Boolean = False)
        Me.Application = Application
        ' A string that is not a GUID reads nothing and gives a new, empty place.
        If Standard.Components.clsGlobalFunctions.IsGUID(sGUID_Ort) Then
            _GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort)
            _ID_Ort = 0
            ReadFromDatabase(UseAsCopy)
        Else
            ClearData()
        End If
    End Sub

    ''' <summary>
    ''' Erstellt ein neues Objekt, das auf einen Ort auf Basis seiner ID hinweist. Der Datensatz wird gelesen.
    ''' </summary>
    ''' <param name="ID_Ort">Die ID des Ortes</param>
    ''' <param name="UseAsCopy">Wenn diese Checkbox aktiv ist, so wird der Ort gelesen, allerdings nicht auf Basis der Ort-GUID sondern GUID_Ort_Orignal</param>
    Public Sub New(ByVal Application As clsApplication, ByVal ID_Ort As Integer, Optional ByVal UseAsCopy As Boolean = False)
        Me.Application = Application
        ' Clearing the GUID leaves the ID as the only key for the read.
        _GUID_Ort = ""
        _ID_Ort = ID_Ort
        ReadFromDatabase(UseAsCopy)
    End Sub

    ''' <summary>
    ''' Entfernt den Ort aus dem Speicher.
    ''' </summary>
    Public Sub Dispose()
        ' Each field is set to Nothing after release; for _Parents this makes Parents_GUIDs
        ' and Parents_Path reload it on later use.
        If Not _Dataset_Regionen Is Nothing Then _Dataset_Regionen.Dispose()
        _Dataset_Regionen = Nothing

        If Not _Datatable_BiberrevierItems Is Nothing Then _Datatable_BiberrevierItems.Dispose()
        _Datatable_BiberrevierItems = Nothing

        If Not _ChildData_DataTable Is Nothing Then _ChildData_DataTable.Dispose()
        _ChildData_DataTable = Nothing

        If Not _Mapping_Ortstypen Is Nothing Then _Mapping_Ortstypen.Clear()
        _Mapping_Ortstypen = Nothing

        If Not _Mapping_Regionen Is Nothing Then _Mapping_Regionen.Clear()
        _Mapping_Regionen = Nothing

        If Not _Childs Is Nothing Then _Childs.Clear()
        _Childs = Nothing

        If Not _Parents Is Nothing Then _Parents.Clear()
        _Parents = Nothing

        _Geometry = Nothing

        If Not _Details Is Nothing Then _Details.Dispose()
        _Details = Nothing

        If Not _Dataset_Gefaehrdungen Is Nothing Then _Dataset_Gefaehrdungen.Dispose()
        _Dataset_Gefaehrdungen = Nothing
        If Not _Dataset_Konflikte Is Nothing Then _Dataset_Konflikte.Dispose()
        _Dataset_Konflikte = Nothing
        If Not _Dataset_Massnahmen Is Nothing Then _Dataset_Massnahmen.Dispose()
        _Dataset_Massnahmen = Nothing
        If Not _Dataset_TimeLine Is Nothing Then _Dataset_TimeLine.Dispose()
        _Dataset_TimeLine = Nothing

        If Not _Dataset_Ortstypen Is Nothing Then _Dataset_Ortstypen.Dispose()
        _Dataset_Ortstypen = Nothing
        If Not _Dataset_ShapeData Is Nothing Then _Dataset_ShapeData.Dispose()
        _Dataset_ShapeData = Nothing
    End Sub

    ''' <summary>
    ''' Eigene Routine zur Prüfung des Edit-Status.
    ''' Prüft Benutzerrechte, ID-Owner
    ''' </summary>
    Public Function CanEdit(ByRef CanEditText As String) As Boolean
        ' This one GUID is never editable, whatever the user's rights. It is tested before the
        ' owner check.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort, "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
            CanEditText = "Der Ort kann nicht bearbeitet werden."
            Return False
        End If
        ' An owner ID above zero marks an official place that only the same owner may edit.
        ' Zero or below goes straight to the general rights check.
        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then
            CanEditText = "Der Ort ist ein offizieller Ort. Sie besitzen keine Rechte zum Bearbeiten dieses offiziellen Ortes."
            Return False
        End If
        Return clsGlobalFunctions.CanEditOrt(_App, GUID_Ort, GUID_User, CanEditText)
    End Function

    ''' <summary>
    ''' Prüft, ob ein Ort gelöscht werden kann.
    ''' </summary>
    Public Function CanDelete(ByRef CanDeleteText As String) As Boolean
        Return clsGlobalFunctions.CanDeleteOrt(_App, GUID_Ort, GUID_User, CanDeleteText)
    End Function

    ''' <summary>
    ''' Setzt die GUID_Ort auf Null in Ort.
    ''' </summary>
    ''' <remarks>GUID_Ort kann nicht auf NULL gesetzt.
    ''' Hierfür wurde diese Funktion implementiert.</remarks>
    Public Function GUID_Ort_Delete() As Boolean
        ' An empty string stands for NULL, since GUID_Ort cannot be set to Nothing. Both
        ' change flags are raised so the record and its geometry count as changed. The place
        ' types are read while the GUID still names the original, so the copy stores them too.
        If _Mapping_Ortstypen Is Nothing Then FillMappingOrtstypen()
        _HasChangesMappingOrtsTypen = True
        _GUID_Ort = ""
        _HasChanges = True
        _HasChangesGeometry = True
        Return True
    End Function

    ''' <summary>
    ''' Lädt alle Daten zum Ort neu.
    ''' </summary>
    Public Sub ReloadData()
        ReadFromDatabase(False)
    End Sub

    ''' <summary>
    ''' Ermittelt die Regionen-Mapping
    ''' </summary>
    Private Function FillMappingRegionen(Optional Datum As Date? = Nothing) As Boolean
        ' Parents_GUIDs loads the parents first if needed, so this call can cost two queries.
        _Mapping_Regionen = _App.NetObjects.Functions.GetMappingRegionen(_App, _GUID_Ort, Parents_GUIDs, False, Datum)
        ' The loaded mapping matches the database, so pending mapping changes are dropped.
        _HasChangesMappingRegionen = False
        Return True
    End Function

    ''' <summary>
    ''' z.B. Wiesent\Thuisbrunn\Grünbuch\GR09\Harnschreier
    ''' </summary>
    Private Sub FillParents()
        _Parents = _App.NetObjects.Functions.GetParents(_App, _GUID_Ort, _GUID_Parent)
    End Sub

    ''' <summary>
    ''' Ermittelt die Ortstypen-Mapping
    ''' </summary>
    Private Sub FillMappingOrtstypen()
        Dim dataset As DataSet

        ' The list is replaced even when the query fails, which leaves it empty. Rows with a
        ' non-numeric ID_Ortstyp are skipped.
        _Mapping_Ortstypen = New List(Of Integer)
        If Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_Ort) Then
            dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Ortstyp AS ID_Ortstyp FROM tblGeometrieOrtstypen WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Else
            dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Ortstyp AS ID_Ortstyp FROM tblGeometrieOrtstypen WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        End If
        If Not dataset Is Nothing Then
            If dataset.Tables.Item(0).Rows.Count > 0 Then
                For Each row As DataRow In dataset.Tables.Item(0).Rows
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(row.Item("ID_Ortstyp")) Then
                        _Mapping_Ortstypen.Add(row.Item("ID_Ortstyp"))
                    End If
                Next row
            End If
        End If
        ' Freshly loaded from the database, so the mapping counts as unchanged.
        _HasChangesMappingOrtsTypen = False
    End Sub

    ''' <summary>
    ''' Diese Funktion dient der Ermittlung von Child-Elemente
    ''' </summary>
    Private Sub FillChilds()
        Dim dataset As DataSet
        Dim sSQL As String
        Dim objOrtsdaten As clsOrtsdaten
        Dim sb As New Text.StringBuilder
        Dim sSQLAddendum As String = ""

        ' _Childs is always a new list before the early exits, so callers get an empty list
        ' rather than Nothing when there is no connection or no identifying GUID or ID.
        _Childs = New List(Of clsOrtsdaten)
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_Ort) And _ID_Ort = 0 Then Exit Sub

        ' This GUID asks for the top level: every place with no parent or whose parent row
        ' does not exist, except children of the parent GUID excluded below.
        If Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Ort, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") Then
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    ' Entries with ID_Verwendung of -2 or lower count as disabled and are left
                    ' out unless _ChildsIncludeDisabled is set. NULL is kept.
                    If Not _ChildsIncludeDisabled Then sSQLAddendum = " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)"
                    sb.Append("SELECT A.* FROM (")
                    sb.Append("SELECT GUID_Ort AS 'GUID_Ort', GUID_Parent AS 'GUID_Parent', Ortsbezeichnung AS 'Ortsbezeichnung', Flag_Group AS 'Flag_Group', Geometrietyp AS 'Geometrietyp', ID_Verwendung AS 'ID_Verwendung' FROM tblGeometrie B ")
                    ' SQL Server removes the excluded parent in the query. The other database
                    ' systems get it filtered out row by row further down.
                    sb.Append("WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent NOT IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie) AND NOT GUID_Parent IN (" & Standard.Components.clsGlobalFunctions.FormatGUID("0D2CA10C-6EA3-4AE6-8206-83D153A03D1C", _App.Database.OLEDBConnection, ",", True) & ")" & sSQLAddendum & " UNION ")
                    sb.Append("SELECT GUID_Ort AS 'GUID_Ort', GUID_Parent AS 'GUID_Parent', Ortsbezeichnung AS 'Ortsbezeichnung', Flag_Group AS 'Flag_Group', Geometrietyp AS 'Geometrietyp', ID_Verwendung AS 'ID_Verwendung' FROM tblGeometrie C ")
                    sb.Append("WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent IS NULL" & sSQLAddendum & ") A ")
                    Standard.Components.clsGlobalFunctions.ReplaceAsStatements(sb, _App.Database.OLEDBConnection)
                    sSQL = sb.ToString

                Case Else
                    If Not _ChildsIncludeDisabled Then sSQLAddendum = " AND (A.ID_Verwendung > -2 OR A.ID_Verwendung IS NULL)"
                    sSQL = "SELECT A.GUID_Ort,A.GUID_Parent,A.Ortsbezeichnung,A.Flag_Group,A.Geometrietyp,A.ID_Verwendung" & " " & _
                            "FROM tblGeometrie A LEFT OUTER JOIN tblGeometrie B ON A.GUID_Parent=B.GUID_Ort WHERE A.Flag_Deleted=0 AND A.Flag_Visible=1 AND (B.GUID_Ort IS NULL OR A.GUID_Parent IS NULL)" & sSQLAddendum
            End Select
        Else
            If Not _ChildsIncludeDisabled Then sSQLAddendum = " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)"
            sb.Clear()
            sb.Append("SELECT GUID_Ort AS GUID_Ort,GUID_Parent AS GUID_Parent,Ortsbezeichnung AS Ortsbezeichnung,Flag_Group AS Flag_Group,Geometrietyp AS Geometrietyp,ID_Verwendung AS ID_Verwendung,")
            ' The counts use the same filters as the list query, so they agree with the
            ' children that would be listed for that place.
            sb.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent = A.GUID_Ort" & sSQLAddendum & ") AS Childs,")
            sb.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent = A.GUID_Ort AND Flag_Group=1" & sSQLAddendum & ") AS ChildGroups ")
            sb.Append("FROM tblGeometrie A ")
            sb.Append("WHERE A.Flag_Deleted=0 AND A.Flag_Visible=1 AND A.GUID_Parent=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & sSQLAddendum)
            sSQL = sb.ToString
        End If

        dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        If Not dataset Is Nothing Then
            For Each row As DataRow In dataset.Tables.Item(0).Rows
                Select Case _App.Database.DBMS
                    Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    Case Else
                        ' Counterpart of the exclusion that SQL Server does in its query.
                        ' Without it, children of that parent would show as top-level places.
                        If Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Ort, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") Then
                            If Standard.Components.clsGlobalFunctions.GUID_Equal(Standard.Components.clsGlobalFunctions.NZ(row.Item("GUID_Parent"), "").ToString, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}") Then Continue For
                        End If
                End Select

                objOrtsdaten = New clsOrtsdaten(Application)
                With objOrtsdaten
                    .Geometrietyp = Standard.Components.clsGlobalFunctions.NZ(row.Item("Geometrietyp"), 0)
                    .GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(row.Item("GUID_Ort"), "").ToString)
                    .IsGroup = Standard.Components.clsGlobalFunctions.NZ(row.Item("Flag_Group"), 0)
                    .Ortsbezeichnung = Standard.Components.clsGlobalFunctions.NZ(row.Item("Ortsbezeichnung"), "")
                    .ID_Verwendung = Standard.Components.clsGlobalFunctions.NZ(row.Item("ID_Verwendung"), 0)

                    ' Passed on so that the child applies the same disabled filter.
                    .IncludeDisabled = _ChildsIncludeDisabled

                    ' Only the per-parent query delivers these columns, so top-level entries
                    ' keep their default counts.
                    If row.Table.Columns.Contains("Childs") Then .NumChilds = Standard.Components.clsGlobalFunctions.NZ(row.Item("Childs"), 0)
                    If row.Table.Columns.Contains("ChildGroups") Then .NumChildGroups = Standard.Components.clsGlobalFunctions.NZ(row.Item("ChildGroups"), 0)
                End With
                _Childs.Add(objOrtsdaten)
            Next
            dataset.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Erzwingt eine neue Berechnung der Details.
    ''' </summary>
    Public Sub ResetDetails()
        _Details = Nothing
    End Sub
End Class
