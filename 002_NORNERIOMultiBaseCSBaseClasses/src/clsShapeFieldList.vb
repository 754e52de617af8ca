Imports System.Xml
Imports System.IO
Imports NORNERIO.Standard.BaseClasses.Enums

#Region "Hilfsklasse ShapeFieldList"

''' <summary>
''' Holds two independent collections, the ordered field list and the GUID list, plus the switches
''' that steer Init. Nothing is built until Init or FromText runs, and several accessors return
''' Nothing or do nothing while the application's OLEDB connection is Nothing.
''' </summary>
Public Class clsShapeFieldList

#Region ""

    ''' <summary>
    ''' Selects which fixed catalogue Init builds and which dynamic groups it may add. Beobachtungen
    ''' and Excel take the same branch everywhere. XML and KML_GML_GPX share the observation
    ''' catalogue but have their own extras, and Orte and TransponierteOrte start from the place
    ''' columns instead. Orte and KML_GML_GPX also make five of the IsInsert* getters report False.
    ''' </summary>
    Public Enum eFieldListType
        Beobachtungen = 1
        Orte = 2
        KML_GML_GPX = 3
        XML = 4
        TransponierteOrte = 5
        Excel = 6
    End Enum

#End Region

#Region "Interne Variablen"

    ''' <summary>
    ''' Application context shared by the constructor and the Application property. It supplies the
    ''' connection, transaction, timeout, query length limit, DBMS kind, edition, region value and
    ''' the helper objects that run queries, so almost every member dereferences it without a null
    ''' check.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Defaults to Beobachtungen, so a list initialised without setting the type gets the
    ''' observation catalogue.
    ''' </summary>
    Private _FieldListType As eFieldListType = eFieldListType.Beobachtungen
    ''' <summary>
    ''' Record GUIDs kept in FormatGUID_Std form and without duplicates; Init uses them to restrict
    ''' its dynamic queries unless _UseForAllGUIDs is set. For Orte, the place-detail and shape-data
    ''' queries match them against GUID_Ort; every other query matches them against GUID_Daten.
    ''' </summary>
    Private _GUIDs As New List(Of String)
    ''' <summary>
    ''' The ordered field list. Order matters because name lookups return the first match and
    ''' RefreshFieldNames hands out name indexes in list order within each pass.
    ''' </summary>
    Private _FieldList As New List(Of clsShapeField)
    ''' <summary>
    ''' Raw values of the IsInsert* switches, each False by default, so Init adds no dynamic fields
    ''' unless a caller turns a switch on. Read them through the properties, which override five of
    ''' them for some list types.
    ''' </summary>
    Private _IsInsertOrtsDetails As Boolean = False
    Private _IsInsertShapeData As Boolean = False
    Private _IsInsertDetails As Boolean = False
    Private _IsInsertMonitoring As Boolean = False
    Private _IsInsertAufnahmeDaten As Boolean = False
    Private _IsInsertAufnahmeDetails As Boolean = False
    Private _IsInsertAnzahlen As Boolean = False
    Private _IsInsertArtenDetails As Boolean = False
    ''' <summary>
    ''' When True, each dynamic query in Init runs once over all records instead of in batches
    ''' restricted to _GUIDs, so the GUID list may stay empty.
    ''' </summary>
    Private _UseForAllGUIDs As Boolean = False

#End Region

#Region "Properties/Eigenschaften"

    ''' <summary>
    ''' Replaces the application context used by every later query; the constructor sets the same
    ''' backing field.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before Init, which reads it to choose the catalogue. Changing it afterwards does
    ''' not rebuild the list, but it does change what the gated IsInsert* getters return and which
    ''' branch the AddDataset helpers take on later calls.
    ''' </summary>
    Public Property FieldListType() As eFieldListType
        Get
            Return _FieldListType
        End Get
        Set(ByVal value As eFieldListType)
            _FieldListType = value
        End Set
    End Property

    ''' <summary>
    ''' Read only inside Init, where it decides between one query over all records and GUID batches
    ''' for every dynamic group.
    ''' </summary>
    Public Property UseForAllGUIDs As Boolean
        Get
            Return _UseForAllGUIDs
        End Get
        Set(value As Boolean)
            _UseForAllGUIDs = value
        End Set
    End Property

    ''' <summary>
    ''' Read by Init for any list type. In batch mode the query also narrows species details by the
    ''' System.Bundesland value; the all-records query does not.
    ''' </summary>
    Public Property IsInsertArtenDetails As Boolean
        Get
            Return _IsInsertArtenDetails
        End Get
        Set(value As Boolean)
            _IsInsertArtenDetails = value
        End Set
    End Property

    ''' <summary>
    ''' Only has an effect when FieldListType is Orte; for every other type, Init adds no shape-data
    ''' fields even when this is True.
    ''' </summary>
    Public Property IsInsertShapeData As Boolean
        Get
            Return _IsInsertShapeData
        End Get
        Set(value As Boolean)
            _IsInsertShapeData = value
        End Set
    End Property

    ''' <summary>
    ''' Acted on by Init for Beobachtungen, Excel, TransponierteOrte and Orte. For XML and
    ''' KML_GML_GPX no query case matches the list type, so no place-detail fields are added.
    ''' </summary>
    Public Property IsInsertOrtsDetails As Boolean
        Get
            Return _IsInsertOrtsDetails
        End Get
        Set(value As Boolean)
            _IsInsertOrtsDetails = value
        End Set
    End Property

    ''' <summary>
    ''' The stored value is returned only for types other than Orte and KML_GML_GPX. For those two
    ''' the getter reports False whatever was set, which is how Init skips detail fields for them.
    ''' The setter always stores, so switching the type back restores the earlier choice.
    ''' </summary>
    Public Property IsInsertDetails As Boolean
        Get
            Select Case _FieldListType
                Case eFieldListType.Orte
                    Return False
                Case eFieldListType.KML_GML_GPX
                    Return False
                Case Else
                    Return _IsInsertDetails
            End Select
        End Get
        Set(value As Boolean)
            _IsInsertDetails = value
        End Set
    End Property

    ''' <summary>
    ''' Same type gate as IsInsertDetails: for Orte and KML_GML_GPX the recording-data columns are
    ''' never added, whatever was stored.
    ''' </summary>
    Public Property IsInsertAufnahmeDaten As Boolean
        Get
            Select Case _FieldListType
                Case eFieldListType.Orte
                    Return False
                Case eFieldListType.KML_GML_GPX
                    Return False
                Case Else
                    Return _IsInsertAufnahmeDaten
            End Select
        End Get
        Set(value As Boolean)
            _IsInsertAufnahmeDaten = value
        End Set
    End Property

    ''' <summary>
    ''' Same type gate: recording-detail fields are skipped for Orte and KML_GML_GPX.
    ''' </summary>
    Public Property IsInsertAufnahmeDetails As Boolean
        Get
            Select Case _FieldListType
                Case eFieldListType.Orte
                    Return False
                Case eFieldListType.KML_GML_GPX
                    Return False
                Case Else
                    Return _IsInsertAufnahmeDetails
            End Select
        End Get
        Set(value As Boolean)
            _IsInsertAufnahmeDetails = value
        End Set
    End Property

    ''' <summary>
    ''' Same type gate: monitoring parameter fields are skipped for Orte and KML_GML_GPX. The
    ''' property name differs from its backing field _IsInsertMonitoring.
    ''' </summary>
    Public Property IsInsertMonitoringDaten As Boolean
        Get
            Select Case _FieldListType
                Case eFieldListType.Orte
                    Return False
                Case eFieldListType.KML_GML_GPX
                    Return False
                Case Else
                    Return _IsInsertMonitoring
            End Select
        End Get
        Set(value As Boolean)
            _IsInsertMonitoring = value
        End Set
    End Property

    ''' <summary>
    ''' Same type gate: count-type fields from the reference list are skipped for Orte and
    ''' KML_GML_GPX.
    ''' </summary>
    Public Property IsInsertAnzahlen As Boolean
        Get
            Select Case _FieldListType
                Case eFieldListType.Orte
                    Return False
                Case eFieldListType.KML_GML_GPX
                    Return False
                Case Else
                    Return _IsInsertAnzahlen
            End Select
        End Get
        Set(value As Boolean)
            _IsInsertAnzahlen = value
        End Set
    End Property

#Region "Properties: GUID's"

    ''' <summary>
    ''' Counts the stored GUIDs. Unlike the GUID indexer, it does not check the connection, so it
    ''' stays valid without one.
    ''' </summary>
    Public ReadOnly Property Count_GUIDs() As Integer
        Get
            Return _GUIDs.Count
        End Get
    End Property

    ''' <summary>
    ''' Default indexer of the class, so list(i) yields a GUID string rather than a field; fields
    ''' are reached through Item. It returns Nothing instead of throwing when there is no connection
    ''' or the index lies outside 0 to Count_GUIDs - 1.
    ''' </summary>
    Default Public ReadOnly Property GUID(ByVal Index As Integer) As String
        Get
            If _App.Database.OLEDBConnection Is Nothing Then
                Return Nothing
            ElseIf Index < 0 Or Index >= Count_GUIDs Then
                Return Nothing
            Else
                ' The stored value is passed through FormatGUID_Std again on the way out, so
                ' callers see the same form Add_GUID stored.
                Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUIDs(Index))
            End If
        End Get
    End Property

#End Region

#Region "Properties: Fields"

    ''' <summary>
    ''' Number of fields currently in the list; zero until Init or FromText fills it, and reset to
    ''' zero by Clear.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return _FieldList.Count
        End Get
    End Property

    ''' <summary>
    ''' Positional access with the same Nothing-on-failure rule as the GUID indexer. SetFieldCation,
    ''' SetFieldVisible and RefreshFieldNames call it with indexes taken from the list itself, so
    ''' they depend on the connection being present.
    ''' </summary>
    Public ReadOnly Property Item(ByVal Index As Integer) As clsShapeField
        Get
            ' Without a connection every lookup yields Nothing, even for a valid index.
            If _App.Database.OLEDBConnection Is Nothing Then
                Return Nothing
            ElseIf Index < 0 Or Index >= Count Then
                Return Nothing
            Else
                Return _FieldList(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Looks up by the field's Key, not by FieldName as GetFieldIndex does, trimming and
    ''' lowercasing both sides. It returns the first match, or Nothing when none matches or there is
    ''' no connection.
    ''' </summary>
    Public ReadOnly Property Item(ByVal Key As String) As clsShapeField
        Get
            If _App.Database.OLEDBConnection Is Nothing Then
                Return Nothing
            Else
                For i = 0 To _FieldList.Count - 1
                    ' Linear scan over the whole list; for example, a stored Key of " Datum"
                    ' matches a lookup for "datum".
                    If _FieldList(i).Key.Trim.ToLower = Key.Trim.ToLower Then
                        Return _FieldList(i)
                    End If
                Next
                Return Nothing
            End If
        End Get
    End Property

#End Region

#End Region

#Region "New/Dispose"

    ''' <summary>
    ''' The application object must be supplied here, because the accessors, Add_GUID, Clear and
    ''' Init all dereference _App.Database without checking it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

#End Region

#Region "Functions: Add_GUID/Remove_GUID/Clear/GetFieldIndex/Init"

    ''' <summary>
    ''' Adds a record GUID in its FormatGUID_Std form and skips it when that form is already
    ''' present, so two inputs that format identically are stored once.
    ''' </summary>
    Public Sub Add_GUID(ByVal GUID As String)

        ' Without a connection the GUID is dropped without notice, so later GUID-restricted
        ' queries in Init will not see it.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' The check and the add both use the formatted value, which keeps the list free of
        ' duplicates in the form Init later passes to FormatGUID.
        If Not _GUIDs.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID)) Then
            _GUIDs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID))
        End If

    End Sub

    ''' <summary>
    ''' Removes the entry whose FormatGUID_Std form matches the given value; an unknown GUID or a
    ''' missing connection leaves the list unchanged.
    ''' </summary>
    Public Sub Remove_GUID(ByVal GUID As String)

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' Formatting before the lookup lets a caller remove a GUID in any input form that formats
        ' to the stored one.
        If _GUIDs.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID)) Then
            _GUIDs.Remove(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID))
        End If

    End Sub

    ''' <summary>
    ''' Empties both the GUID list and the field list, but leaves the type, the switches and
    ''' UseForAllGUIDs as they are. Call it before running Init again, because Init only appends.
    ''' </summary>
    Public Sub Clear()

        ' With no connection, Clear does nothing, so old fields and GUIDs stay in place.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        _GUIDs.Clear()
        _FieldList.Clear()

    End Sub

    ''' <summary>
    ''' Returns the position of a field by FieldName, comparing trimmed upper-case text, or -1 when
    ''' absent. The default source type Favoriten acts as a wildcard: only the name is compared and
    ''' the first match wins. Passing Favoriten explicitly behaves the same, so this method cannot
    ''' restrict a lookup to fields whose own source is Favoriten.
    ''' </summary>
    Public Function GetFieldIndex(ByVal DataSetFieldName As String, Optional ByVal DataSourceType As clsShapeField.eDataSourceType = clsShapeField.eDataSourceType.Favoriten) As Integer

        Dim i As Integer

        For i = 0 To _FieldList.Count - 1
            ' Example: with a Favoriten field and an OrtsDaten field of the same name, the default
            ' finds whichever comes first, while passing OrtsDaten skips straight to the place
            ' field.
            If DataSourceType = clsShapeField.eDataSourceType.Favoriten Then
                If _FieldList(i).FieldName.Trim.ToUpper = DataSetFieldName.Trim.ToUpper Then
                    Return i
                End If
            Else
                ' A non-wildcard lookup must match both name and source type; the AddDataset
                ' helpers rely on this to test for duplicates only within their own group.
                If _FieldList(i).FieldName.Trim.ToUpper = DataSetFieldName.Trim.ToUpper AndAlso _FieldList(i).DataSourceType = DataSourceType Then
                    Return i
                End If
            End If
        Next

        ' The AddDataset helpers and the name-based setters treat -1 as "not present".
        Return -1

    End Function

    ''' <summary>
    ''' Makes the fields named by a list of eDataTransferFieldTransponiert values visible and gives
    ''' them default captions, then applies caller-supplied captions on top. Enum values without a
    ''' case are ignored, names not present in the list are skipped without error, and
    ''' AttributFields must not be Nothing. Call it after Init, since it only edits existing fields.
    ''' </summary>
    Public Sub FromAttributFieldsTransponiert(ByVal AttributFields As List(Of clsEnums.eDataTransferFieldTransponiert), ByVal AttributFields_Captions As Dictionary(Of clsEnums.eDataTransferFieldTransponiert, String), ByVal IsShapeFieldName As Boolean)

        ' Helper that supplies the default caption for each enum value; IsShapeFieldName is passed
        ' through unchanged to its GetInitFieldName.
        Dim Transponiert As New clsTransponierteOrte(Application)

        ' A missing caption dictionary is replaced by an empty one, so the second loop simply does
        ' nothing.
        If AttributFields_Captions Is Nothing Then AttributFields_Captions = New Dictionary(Of clsEnums.eDataTransferFieldTransponiert, String)

        ' First pass: each requested value makes its field visible and sets its default caption.
        ' Most values use the Favoriten wildcard, so they reach the first field of that name
        ' whatever its source. SetFieldVisible leaves the visibility of standard fields unchanged,
        ' while the caption is set regardless.
        For Each field In AttributFields
            Select Case field
                Case clsEnums.eDataTransferFieldTransponiert.Aktenzeichen
                    SetFieldVisible("Aktenzeichen", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Aktenzeichen", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Alter
                    SetFieldVisible("Alter", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Alter", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlBluehend
                    SetFieldVisible("AnzahlBluehend", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("AnzahlBluehend", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlMaennl
                    SetFieldVisible("AnzahlMaennl", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("AnzahlMaennl", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlNichtBluehend
                    SetFieldVisible("AnzahlNichtBluehend", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("AnzahlNichtBluehend", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlWeibl
                    SetFieldVisible("AnzahlWeibl", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("AnzahlWeibl", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Anzahl_Max
                    SetFieldVisible("Anzahl_Max", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Anzahl_Max", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Anzahl_Min
                    SetFieldVisible("Anzahl_Min", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Anzahl_Min", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Art_Deutsch
                    SetFieldVisible("Art_Deutsch", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Art_Deutsch", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Art_Wissenschaftlich
                    SetFieldVisible("Art_Wissenschaftlich", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Art_Wissenschaftlich", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Atlas
                    SetFieldVisible("Atlas", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Atlas", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Bemerkung
                    SetFieldVisible("Bemerkung", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Bemerkung", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Beobachter
                    SetFieldVisible("Beobachter", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Beobachter", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Besatz
                    SetFieldVisible("Besatz", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Besatz", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Bestimmer
                    SetFieldVisible("Bestimmer", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Bestimmer", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Biotop
                    SetFieldVisible("Biotop", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Biotop", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Datum
                    SetFieldVisible("Datum", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Datum", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Details
                    SetFieldVisible("Details", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Details", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Einheit
                    SetFieldVisible("Einheit", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Einheit", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.GenauigkeitAnzahl
                    SetFieldVisible("GenauigkeitAnzahl", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("GenauigkeitAnzahl", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.GenauigkeitDatum
                    SetFieldVisible("GenauigkeitDatum", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("GenauigkeitDatum", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Geschlecht
                    SetFieldVisible("Geschlecht", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Geschlecht", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Herkunft
                    SetFieldVisible("Herkunft", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Herkunft", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Hoehe
                    SetFieldVisible("Hoehe", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Hoehe", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Kategorie
                    SetFieldVisible("Kategorie", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Kategorie", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Monat
                    SetFieldVisible("Monat", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Monat", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Jahr
                    SetFieldVisible("Jahr", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Jahr", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Nachweistyp
                    SetFieldVisible("Nachweistyp", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Nachweistyp", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Raster
                    SetFieldVisible("Raster", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Raster", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Region
                    SetFieldVisible("Region", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Region", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Reproduktion
                    SetFieldVisible("Reproduktion", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Reproduktion", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Revierstatus
                    SetFieldVisible("Revierstatus", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Revierstatus", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Sammlung
                    SetFieldVisible("Sammlung", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Sammlung", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Toleranz
                    SetFieldVisible("Toleranz", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Toleranz", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Verhalten
                    SetFieldVisible("Verhalten", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Verhalten", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Weitere_Beobachter
                    SetFieldVisible("Weitere_Beobachter", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Weitere_Beobachter", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Qualitaet
                    SetFieldVisible("Qualitaet", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Qualitaet", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Quartiertyp
                    SetFieldVisible("Quartiertyp", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Quartiertyp", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Quelle
                    SetFieldVisible("Quelle", True, clsShapeField.eDataSourceType.Favoriten)
                    SetFieldCation("Quelle", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.Favoriten)
                ' From here on, the place values target OrtsDaten fields explicitly, so a place
                ' field is reached even when an observation field of the same name comes earlier
                ' in the list.
                Case clsEnums.eDataTransferFieldTransponiert.Synonyme
                    SetFieldVisible("Synonyme", True, clsShapeField.eDataSourceType.OrtsDaten)
                    SetFieldCation("Synonyme", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.Nummer
                    SetFieldVisible("Nummer", True, clsShapeField.eDataSourceType.OrtsDaten)
                    SetFieldCation("Nummer", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.KastenNummer
                    SetFieldVisible("KastenNummer", True, clsShapeField.eDataSourceType.OrtsDaten)
                    SetFieldCation("KastenNummer", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.Gewaesser
                    SetFieldVisible("Gewaesser", True, clsShapeField.eDataSourceType.OrtsDaten)
                    SetFieldCation("Gewaesser", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDaten)
                ' BemerkungOrt, BiotopOrt, HoeheOrt and RegionOrt share their field names with
                ' Bemerkung, Biotop, Hoehe and Region above; only the OrtsDaten source type tells
                ' them apart.
                Case clsEnums.eDataTransferFieldTransponiert.BemerkungOrt
                    SetFieldVisible("Bemerkung", True, clsShapeField.eDataSourceType.OrtsDaten)
                    SetFieldCation("Bemerkung", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.BiotopOrt
                    SetFieldVisible("Biotop", True, clsShapeField.eDataSourceType.OrtsDaten)
                    SetFieldCation("Biotop", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.HoeheOrt
                    SetFieldVisible("Hoehe", True, clsShapeField.eDataSourceType.OrtsDaten)
                    SetFieldCation("Hoehe", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.RegionOrt
                    SetFieldVisible("Region", True, clsShapeField.eDataSourceType.OrtsDaten)
                    SetFieldCation("Region", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDaten)
                ' These two values address OrtsDetails fields whose FieldName is the text 13 or
                ' 14. Such fields exist only if Init added place-detail fields under those names;
                ' otherwise both calls do nothing.
                Case clsEnums.eDataTransferFieldTransponiert.Baumart
                    SetFieldVisible("13", True, clsShapeField.eDataSourceType.OrtsDetails)
                    SetFieldCation("13", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDetails)
                Case clsEnums.eDataTransferFieldTransponiert.BekanntSeit_Erstansiedlung
                    SetFieldVisible("14", True, clsShapeField.eDataSourceType.OrtsDetails)
                    SetFieldCation("14", Transponiert.GetInitFieldName(field, IsShapeFieldName), clsShapeField.eDataSourceType.OrtsDetails)
            End Select
        Next

        ' Second pass: explicit captions replace the defaults set above. It does not touch
        ' visibility, so a caption for a value that was not in AttributFields renames a field that
        ' may stay hidden. Enumeration order has no effect, because each key maps to exactly one
        ' lookup.
        For Each attr In AttributFields_Captions
            Select Case attr.Key
                Case clsEnums.eDataTransferFieldTransponiert.Aktenzeichen
                    SetFieldCation("Aktenzeichen", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Alter
                    SetFieldCation("Alter", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlBluehend
                    SetFieldCation("AnzahlBluehend", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlMaennl
                    SetFieldCation("AnzahlMaennl", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlNichtBluehend
                    SetFieldCation("AnzahlNichtBluehend", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.AnzahlWeibl
                    SetFieldCation("AnzahlWeibl", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Anzahl_Max
                    SetFieldCation("Anzahl_Max", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Anzahl_Min
                    SetFieldCation("Anzahl_Min", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Art_Deutsch
                    SetFieldCation("Art_Deutsch", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Art_Wissenschaftlich
                    SetFieldCation("Art_Wissenschaftlich", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Atlas
                    SetFieldCation("Atlas", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Bemerkung
                    SetFieldCation("Bemerkung", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Beobachter
                    SetFieldCation("Beobachter", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Besatz
                    SetFieldCation("Besatz", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Bestimmer
                    SetFieldCation("Bestimmer", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Biotop
                    SetFieldCation("Biotop", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Datum
                    SetFieldCation("Datum", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Details
                    SetFieldCation("Details", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Einheit
                    SetFieldCation("Einheit", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.GenauigkeitAnzahl
                    SetFieldCation("GenauigkeitAnzahl", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.GenauigkeitDatum
                    SetFieldCation("GenauigkeitDatum", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Geschlecht
                    SetFieldCation("Geschlecht", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Herkunft
                    SetFieldCation("Herkunft", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Hoehe
                    SetFieldCation("Hoehe", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Kategorie
                    SetFieldCation("Kategorie", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Monat
                    SetFieldCation("Monat", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Jahr
                    SetFieldCation("Jahr", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Nachweistyp
                    SetFieldCation("Nachweistyp", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Raster
                    SetFieldCation("Raster", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Region
                    SetFieldCation("Region", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Reproduktion
                    SetFieldCation("Reproduktion", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Revierstatus
                    SetFieldCation("Revierstatus", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Sammlung
                    SetFieldCation("Sammlung", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Toleranz
                    SetFieldCation("Toleranz", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Verhalten
                    SetFieldCation("Verhalten", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Weitere_Beobachter
                    SetFieldCation("Weitere_Beobachter", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Qualitaet
                    SetFieldCation("Qualitaet", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Quartiertyp
                    SetFieldCation("Quartiertyp", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                Case clsEnums.eDataTransferFieldTransponiert.Quelle
                    SetFieldCation("Quelle", attr.Value, clsShapeField.eDataSourceType.Favoriten)
                ' Nummer comes before Synonyme here, the reverse of the first pass; since each key
                ' targets a different field, the order changes nothing.
                Case clsEnums.eDataTransferFieldTransponiert.Nummer
                    SetFieldCation("Nummer", attr.Value, clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.Synonyme
                    SetFieldCation("Synonyme", attr.Value, clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.KastenNummer
                    SetFieldCation("KastenNummer", attr.Value, clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.Gewaesser
                    SetFieldCation("Gewaesser", attr.Value, clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.BemerkungOrt
                    SetFieldCation("Bemerkung", attr.Value, clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.BiotopOrt
                    SetFieldCation("Biotop", attr.Value, clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.HoeheOrt
                    SetFieldCation("Hoehe", attr.Value, clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.RegionOrt
                    SetFieldCation("Region", attr.Value, clsShapeField.eDataSourceType.OrtsDaten)
                Case clsEnums.eDataTransferFieldTransponiert.Baumart
                    SetFieldCation("13", attr.Value, clsShapeField.eDataSourceType.OrtsDetails)
                Case clsEnums.eDataTransferFieldTransponiert.BekanntSeit_Erstansiedlung
                    SetFieldCation("14", attr.Value, clsShapeField.eDataSourceType.OrtsDetails)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Appends the catalogue for the current FieldListType in a fixed sequence: core columns,
    ''' general attributes, edition extras, place attributes, then dynamic groups read from the
    ''' database for each enabled switch, and finally the XML default visibility. It never clears
    ''' the list, so calling it twice without Clear duplicates every fixed field; the dynamic groups
    ''' skip names already present in their own source type. Any enabled query-backed switch needs a
    ''' non-null connection, which is opened here if needed and left open.
    ''' </summary>
    Public Sub Init()

        ' A single DataSet variable and a single StringBuilder are reused by every dynamic block.
        ' sWhere is always empty when a block starts, because each batch loop clears it after the
        ' flush on its final index.
        Dim oDataSet As DataSet = Nothing
        Dim sWhere As New System.Text.StringBuilder

        ' First group: the key and coordinate columns that start every list. Observation-like
        ' types get X, Y, EPSG, category and species identifiers and names; the two place types
        ' get the place GUID, name, centre point, EPSG and the MTB pair.
        Select Case _FieldListType

            Case eFieldListType.Beobachtungen, eFieldListType.KML_GML_GPX, eFieldListType.XML, eFieldListType.Excel
                _FieldList.Add(New clsShapeField("X", "X", clsShapeField.eFieldDataType.tDouble, True, True, clsShapeField.eDataSourceType.OtherData, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Y", "Y", clsShapeField.eFieldDataType.tDouble, True, True, clsShapeField.eDataSourceType.OtherData, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("EPSG", "EPSG", clsShapeField.eFieldDataType.tInt32, True, True, clsShapeField.eDataSourceType.OtherData, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("ID_Kategorie", "ID_Kat", clsShapeField.eFieldDataType.tInt32, True, True, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("ID_Art", "ID_Art", clsShapeField.eFieldDataType.tInt32, True, True, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_Deutsch", "Art_Deu", clsShapeField.eFieldDataType.tString, True, True, clsShapeField.eDataSourceType.Arten, "Artbezeichnung (deutsch)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_wissenschaftlich", "Art_wiss", clsShapeField.eFieldDataType.tString, True, True, clsShapeField.eDataSourceType.Arten, "Artbezeichnung (wissenschaftlich)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Autor", "Autor", clsShapeField.eFieldDataType.tString, True, True, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))

            ' Orte and TransponierteOrte share these leading columns; they diverge in the later
            ' groups.
            Case eFieldListType.Orte, eFieldListType.TransponierteOrte
                _FieldList.Add(New clsShapeField("GUID_Ort", "GUID_Ort", clsShapeField.eFieldDataType.tGuid, True, True, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Ortsbezeichnung", "Ortsname", clsShapeField.eFieldDataType.tString, True, True, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("xCenter", "xCenter", clsShapeField.eFieldDataType.tDouble, True, True, clsShapeField.eDataSourceType.OtherData, "xCenter (Zentrumspunkt)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("yCenter", "yCenter", clsShapeField.eFieldDataType.tDouble, True, True, clsShapeField.eDataSourceType.OtherData, "yCenter (Zentrumspunkt)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("EPSG", "EPSG", clsShapeField.eFieldDataType.tInt32, True, True, clsShapeField.eDataSourceType.OtherData, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("MTB", "MTB", clsShapeField.eFieldDataType.tInt32, True, True, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("MTBQ", "MTBQ", clsShapeField.eFieldDataType.tInt32, True, True, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))

        End Select

        ' Second group: the general attribute catalogue. Orte has no case here, so a plain place
        ' list gets no species, date or count columns from this group.
        Select Case _FieldListType
            Case eFieldListType.Beobachtungen, eFieldListType.KML_GML_GPX, eFieldListType.XML, eFieldListType.Excel
                _FieldList.Add(New clsShapeField("Kategorie", "Kategorie", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Code_EU", "Code_EU", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Euring", "Euring", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("SysCode", "SysCode", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("wwSysCode", "wwSysCode", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("SystemCode", "SystemCode", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_User", "Art_User", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_Kuerzel", "Art_Kurz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Art-Kürzel", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Gruppe", "Gruppe", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Gruppe_Wiss", "Gr_Wiss", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Gruppe Wissenschaftlich", 10, 64, 64))
                _FieldList.Add(New clsShapeField("FFH", "Natura2000", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "Natura 2000 / FFH", 10, 64, 64))
                _FieldList.Add(New clsShapeField("BNatschG", "BNatschG", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("andere_Schreibweisen", "Art_Schr", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_wissenschaftlich_Valid", "Art_Guelti", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Artbezeichnung (gültig)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Autor_Valid", "Aut_Guelti", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Autor (gültig)", 10, 64, 64))
                ' Adds one RL column per value from 20001 through 20017, seventeen in all, each
                ' cast to eBundeslaender. The first argument is RL followed by the number, and the
                ' second and caption come from the helper lookups. Only the source type differs:
                ' the value equal to System.Bundesland gets Favoriten, all others get Arten.
                For i = 20001 To 20017
                    If _App.System.Bundesland = i Then
                        _FieldList.Add(New clsShapeField("RL" & i, "RL_" & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(CType(i, eBundeslaender)), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(i, eBundeslaender)), 10, 64, 64))
                    Else
                        _FieldList.Add(New clsShapeField("RL" & i, "RL_" & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(CType(i, eBundeslaender)), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(i, eBundeslaender)), 10, 64, 64))
                    End If
                Next
                ' Place name column for all four observation-like types, placed before the
                ' type-specific block below.
                _FieldList.Add(New clsShapeField("Ortsbezeichnung", "Ort", clsShapeField.eFieldDataType.tString, False, True, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))

                ' Type-specific identifier and count columns. Beobachtungen and Excel get both
                ' GUIDs, the centre point, Details, AnzahlMaennl, AnzahlWeibl and Wolfsjahr; XML
                ' gets GUID_Daten and ID_Daten under shorter names. The remaining type,
                ' KML_GML_GPX, falls to Case Else and gets only Details and the two count columns.
                Select Case _FieldListType
                    Case eFieldListType.Beobachtungen, eFieldListType.Excel
                        _FieldList.Add(New clsShapeField("GUID_Ort", "GUID_Ort", clsShapeField.eFieldDataType.tGuid, True, True, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("GUID_Daten", "GUID_Daten", clsShapeField.eFieldDataType.tGuid, True, True, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("xCenter", "xCenter", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.OtherData, "xCenter (Zentrumspunkt)", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("yCenter", "yCenter", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.OtherData, "yCenter (Zentrumspunkt)", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("Details", "Details", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("AnzahlMaennl", "Anzahl_maennlich", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl männlich", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("AnzahlWeibl", "Anzahl_weiblich", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl weiblich", 10, 64, 64))
                        ' FieldLength is set after construction through the object initialiser: 10
                        ' here, 19 and 10 for the two date text columns below, and 0 for
                        ' Bemerkung.
                        _FieldList.Add(New clsShapeField("Wolfsjahr", "Wolfsjahr", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OtherData, "Wolfsjahr", 10, 64, 64) With {.FieldLength = 10})

                    Case eFieldListType.XML
                        _FieldList.Add(New clsShapeField("GUID_Daten", "GUID", clsShapeField.eFieldDataType.tGuid, True, True, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("ID_Daten", "ID", clsShapeField.eFieldDataType.tInt32, True, True, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("Details", "Anzahl_Details", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("AnzahlMaennl", "Anzahl_maennlich", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl männlich", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("AnzahlWeibl", "Anzahl_weiblich", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl weiblich", 10, 64, 64))

                    Case Else
                        _FieldList.Add(New clsShapeField("Details", "Details", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("AnzahlMaennl", "AnzahlM", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl männlich", 10, 64, 64))
                        _FieldList.Add(New clsShapeField("AnzahlWeibl", "AnzahlW", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl weiblich", 10, 64, 64))

                End Select

                ' From here, all four observation-like types receive the same grid, LAEA, date,
                ' observer and quantity columns.
                _FieldList.Add(New clsShapeField("MTB", "MTB", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "TK25: MTB", 10, 64, 64))
                _FieldList.Add(New clsShapeField("MTBQ", "MTBQ", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "TK25: MTBQ", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Raster", "Raster", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "TK25: Rasterwert", 10, 64, 64))
                _FieldList.Add(New clsShapeField("LAEACellCode", "LAEACell", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "LAEA: Cell-Code", 10, 64, 64))
                _FieldList.Add(New clsShapeField("LAEACellName", "LAEAName", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "LAEA: Cell-Name", 10, 64, 64))
                _FieldList.Add(New clsShapeField("LAEARaster", "LAEARaster", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "LAEA: Rasterwert", 10, 64, 64))
                _FieldList.Add(New clsShapeField("LAEA1CellCode", "LAEA1Cell", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "LAEA: Cell-Code (1km)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("LAEA1CellName", "LAEA1Name", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "LAEA: Cell-Name (1km)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Toleranz", "Toleranz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Biotop", "Biotop", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Hoehe", "Hoehe", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Region", "Region", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Datum", "Datum", clsShapeField.eFieldDataType.tDateTime, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("DatumOhneUhrzeit", "DatumKurz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Datum (ohne Uhrzeit)", 10, 64, 64) With {.FieldLength = 19})
                _FieldList.Add(New clsShapeField("DatumText", "DatumText", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Datum (YYYY-MM-DD)", 10, 64, 64) With {.FieldLength = 10})
                _FieldList.Add(New clsShapeField("Uhrzeit", "Uhrzeit", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Tag", "Tag", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Monat", "Monat", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Jahr", "Jahr", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Beobachter", "Beobachter", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Bestimmer", "Bestimmer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Herkunft", "Herkunft", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Quelle", "Quelle", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Verhalten", "Verhalten", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Nachweistyp", "Nachweis", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Nachweissicherheit", "NachwSich", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Anzahl_Min", "Anzahl", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Favoriten, "Anzahl", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Anzahl_Max", "Anzahl_Max", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Favoriten, "Anzahl (Maximum)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("GenauigkeitAnzahl", "GenauigkeitAnzahl", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Genauigkeit (Anzahl)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("GenauigkeitDatum", "GenauigkeitDatum", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Genauigkeit (Datum)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Einheit", "Einheit", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlBluehend", "AnzahlB", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl blühend", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlNichtBluehend", "AnzahlNB", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl nicht blühend", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Altersdefinition", "Altersdefinition", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                ' Bemerkung is the only column in this group whose FieldLength is overridden to 0
                ' after construction.
                _FieldList.Add(New clsShapeField("Bemerkung", "Bemerkung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64) With {.FieldLength = 0})
                _FieldList.Add(New clsShapeField("Merkmal", "Merkmal", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))

                ' Twelve numbered count columns, Anzahl_1 to Anzahl_12, under the Anzahlen source
                ' type, followed by the fixed named count columns of the same source.
                For i = 1 To 12
                    _FieldList.Add(New clsShapeField("Anzahl_" & i, "Anzahl" & i, clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "", 10, 64, 64))
                Next

                _FieldList.Add(New clsShapeField("AnzahlJuvenil", "AnzJu", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl juvenil", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlAdult", "AnzAd", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl adult", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlTFJuvenil", "AnzTFJu", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl juvenil (Totfund)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlTFAdult", "AnzTFAd", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl adult (Totfund)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlWFMaennl", "AnzWFMae", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl männlich (Wiederfunde)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlWFWeibl", "AnzWFWei", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl weiblich (Wiederfunde)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlGeschJuvenil", "AnzGJu", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl juvenil (geschätzt)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlGeschAdult", "AnzGAd", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl adult (geschätzt)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlGeschGesamt", "AnzGGes", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, "Anzahl gesamt (geschätzt)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Allochthonie", "Allochthonie", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Negativnachweis", "NegNachw", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("NichtKartiert", "NichtKart", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Nicht kartierte Art", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Erfassungsname", "ErfName", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Erweiterung", "Erweiterung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("GeprueftVon", "GeprVon", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Geprüft von", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Datum_GeprueftAm", "GeprAm", clsShapeField.eFieldDataType.tDateTime, False, False, clsShapeField.eDataSourceType.Daten, "Geprüft am", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Geprueft_Info", "GeprInfo", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Geprüft (Info)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("WeitereBeobachter", "WBeobacht", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Weitere Beobachter", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Formular_ID", "FormularID", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Formular-ID", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Geschlecht", "Geschlecht", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("NachweissicherheitErst", "NachwSichE", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Nachweissicherheit (Erstbewertung)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Durchgang", "Durchgang", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Durchgang", 10, 64, 64))

                ' These attribute columns are added only when the DBMS is not Access; the same
                ' split recurs for the place types below.
                If _App.Database.DBMS <> eDBMS.eAccess Then
                    _FieldList.Add(New clsShapeField("Sammlung", "Sammlung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Atlas", "Atlas", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Reproduktion", "Repro", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Qualitaet", "Qualitaet", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "Qualität", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Besatz", "Besatz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Revierstatus", "Revierstat", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Quartiertyp", "Quartiert", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Habitat", "Habitat", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Material", "Material", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Schicht", "Schicht", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Deckungsgrad", "Deckungsgrad", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Stadium", "Stadium", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Substrat", "Substrat", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Substratzustand", "Substratz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Traegerbaum", "Traegerb", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Trägerbaum", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Wuchsstelle", "Wuchsstell", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Herausgabegenauigkeit", "Herausgabe", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Verwendung", "Verwendung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                End If

            ' Transposed place lists get the observation attributes with their own shorter second
            ' arguments. Most use 6 instead of 10 as the eighth constructor argument, and the
            ' species columns come at the end rather than the start.
            Case eFieldListType.TransponierteOrte
                _FieldList.Add(New clsShapeField("Beobachter", "Beobac", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Bestimmer", "Bestim", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Herkunft", "Herkunft", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Quelle", "Quelle", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Verhalten", "Verhalten", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Nachweistyp", "Nachweis", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Anzahl_Min", "Anzahl", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Anzahl_Max", "AnzMax", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Favoriten, "Anzahl (Maximum)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("GenauigkeitAnzahl", "GenAnz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Genauigkeit (Anzahl)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Details", "Details", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Einheit", "Einheit", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlBluehend", "AnzBL", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl blühend", 6, 64, 64))
                _FieldList.Add(New clsShapeField("AnzahlNichtBluehend", "AnzNBL", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "Anzahl nicht blühend", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Bemerkung", "Bemerkung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64) With {.FieldLength = 0})
                _FieldList.Add(New clsShapeField("Merkmal", "Merkmal", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Ringnummer", "Ringnummer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Ringserie", "Ringserie", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                _FieldList.Add(New clsShapeField("Allochthonie", "Allochthonie", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))

                ' Here the twelve numbered counts use source type Daten and the names Anz1 to
                ' Anz12, unlike the Anzahlen source used for observation lists.
                For i = 1 To 12
                    _FieldList.Add(New clsShapeField("Anzahl_" & i, "Anz" & i, clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                Next

                ' Same non-Access extras as above; Traegerbaum and the last two pass 10 as the
                ' eighth argument, while the rest of this block passes 6.
                If _App.Database.DBMS <> eDBMS.eAccess Then
                    _FieldList.Add(New clsShapeField("Sammlung", "Sammlung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Atlas", "Atlas", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Reproduktion", "Repro", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Qualitaet", "Qualitaet", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "Qualität", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Besatz", "Besatz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Revierstatus", "Revierstat", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Quartiertyp", "Quartiert", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Habitat", "Habitat", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Material", "Material", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Schicht", "Schicht", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Deckungsgrad", "Deckungsgrad", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Stadium", "Stadium", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Substrat", "Substrat", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Substratzustand", "Substratz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Wuchsstelle", "Wuchsstell", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 6, 64, 64))
                    _FieldList.Add(New clsShapeField("Traegerbaum", "Traegerb", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "Trägerbaum", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Herausgabegenauigkeit", "Herausgabe", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Verwendung", "Verwendung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Daten, "", 10, 64, 64))
                End If

                ' Species columns follow the observation attributes for this type. All of them
                ' pass False in the fourth and fifth arguments, whereas the leading species
                ' columns of the observation lists pass True.
                _FieldList.Add(New clsShapeField("Art_Deutsch", "Art_Deutsch", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Artbezeichnung (deutsch)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_wissenschaftlich", "Art_wissenschaftlich", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Artbezeichnung (wissenschaftlich)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("ID_Kategorie", "ID_Kat", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("ID_Art", "ID_Art", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Autor", "Autor", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_User", "Art_User", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Artbezeichnung (benutzerdefiniert)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("SystemCode", "SystemCode", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Kategorie", "Kategorie", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Code_EU", "Code_EU", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Euring", "Euring", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("SysCode", "SysCode", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("wwSysCode", "wwSysCode", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_Kuerzel", "Art_Kurz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Art-Kürzel", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Gruppe", "Gruppe", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Gruppe_Wiss", "Gr_Wiss", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Gruppe Wissenschaftlich", 10, 64, 64))
                _FieldList.Add(New clsShapeField("FFH", "Natura2000", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "Natura 2000 / FFH", 10, 64, 64))
                _FieldList.Add(New clsShapeField("BNatschG", "BNatschG", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "", 10, 64, 64))
                ' The first argument here is andere Schreibweisen with a space, while the
                ' observation catalogue uses andere_Schreibweisen; name lookups treat the two as
                ' different.
                _FieldList.Add(New clsShapeField("andere Schreibweisen", "Art_Schr", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "", 10, 64, 64))

                ' RL columns for transposed lists. The source assignment mirrors the observation
                ' block: the current System.Bundesland value gets Arten and every other value gets
                ' Favoriten.
                For i = 20001 To 20017
                    If _App.System.Bundesland = i Then
                        _FieldList.Add(New clsShapeField("RL" & i, "RL_" & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(CType(i, eBundeslaender)), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Arten, "Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(i, eBundeslaender)), 10, 64, 64))
                    Else
                        _FieldList.Add(New clsShapeField("RL" & i, "RL_" & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(CType(i, eBundeslaender)), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Favoriten, "Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(i, eBundeslaender)), 10, 64, 64))
                    End If
                Next

        End Select

        ' Third group: edition-specific columns, added only for Beobachtungen and Excel and only
        ' on a server database.
        Select Case _FieldListType
            Case eFieldListType.Beobachtungen, eFieldListType.Excel
                If _App.Database.IsServerDataBase Then
                    ' When AppEdition matches the edition tested here, ring, recovery, distance
                    ' and body-measurement columns are added under their own source type. Any
                    ' other edition gets a second set, under another source type, only when the
                    ' add-in option tested below is enabled.
                    Select Case _App.Version.AppEdition
                        Case clsEnums.eAppEdition.BirdBase
                            _FieldList.Add(New clsShapeField("Zentrale", "Zentrale", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Ringserie", "Ringserie", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Ringnummer", "Ringnummer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            ' This field and the one above both pass Ringnummer as second
                            ' argument; if the names derived from it coincide, RefreshFieldNames
                            ' separates them by index.
                            _FieldList.Add(New clsShapeField("RingnummerText", "Ringnummer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Ringnummer (Text)", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Fundtyp", "Fundtyp", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Aktenzeichen", "AktZeichen", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Zeitdifferenz", "ZeitDiff", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Tagesdifferenz", "TagDiff", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Flugstrecke", "FlugStre", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Flugrichtung", "FlugRich", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("wwZeitdifferenz", "wwZeitDiff", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("wwTagesdifferenz", "wwTagDiff", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("wwFlugstrecke", "wwFlugStre", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("wwFlugrichtung", "wwFlugRich", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Masse", "Gewicht", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BirdBase, "Gewicht", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("LenFluegel", "LenFluegel", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BirdBase, "Flügellänge", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("LenTeilfeder", "LenTeilfed", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BirdBase, "Teilfelderlänge", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Art_Wirtsvogel", "ArtWirtsvo", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Art (Wirtsvogel)", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Fett", "Fett", clsShapeField.eFieldDataType.tSingle, False, False, clsShapeField.eDataSourceType.BirdBase, "Fett", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Muskel", "Muskel", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Muskel", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Fundzustand", "Fundzustan", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Fundursache", "Fundursach", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Fundstatus", "Fundstatus", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("BStatus_1", "BStatus_1", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("BStatus_2", "Brutstatus", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Brutstatus", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("BStatus_3", "BStatus_3", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("BStatus_4", "BStatus_4", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("VerifikationRing", "VerifRing", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Verifikation des Ringes", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Brutnummer", "Brutnummer", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.BirdBase, "", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("AnzahlUnberingt", "AnzahlUnbe", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.BirdBase, "Anzahl unberingte", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("Sonderkennzeichen", "SKZ", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Sonderkennzeichen", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("SonderkennzeichenArt", "SKZ_Art", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Sonderkennzeichen (Art)", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("SonderkennzeichenInhalt", "SKZ_Inhalt", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Sonderkennzeichen (Inhalt)", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("SonderkennzeichenArtKuerzel", "SKZ_Art_K", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Sonderkennzeichen (Art, Kürzel)", 10, 64, 64))
                            _FieldList.Add(New clsShapeField("SonderkennzeichenInhaltKuerzel", "SKZ_Inh_K", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BirdBase, "Sonderkennzeichen (Inhalt, Kürzel)", 10, 64, 64))

                        Case Else
                            ' With the add-in option off, this group adds nothing for editions
                            ' other than the one tested above.
                            If _App.Optionen.AddInSettings.IsShowModul_BatBase Then
                                _FieldList.Add(New clsShapeField("LenUnterarm", "LUnterarm", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BatBase, "Länge Unterarm", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Len5Finger", "L5Finger", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BatBase, "Länge 5.Finger", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("LenDaumen", "LDaumen", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BatBase, "Länge Daumen", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Masse", "Gewicht", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BatBase, "Gewicht", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Ringnummer", "Ringnummer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Fundtyp", "Fundtyp", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Zeitdifferenz", "ZeitDiff", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Tagesdifferenz", "TagDiff", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Flugstrecke", "FlugStre", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Flugrichtung", "FlugRich", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("wwZeitdifferenz", "wwZeitDiff", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("wwTagesdifferenz", "wwTagDiff", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("wwFlugstrecke", "wwFlugStre", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("wwFlugrichtung", "wwFlugRich", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("UnklareMeldung", "UnklareMel", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Verletzung", "Verletzung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("Koerperseite", "Koerperseite", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "Verletzung: Körperseite", 10, 64, 64))
                                _FieldList.Add(New clsShapeField("AktuellerZustand", "AktZustand", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.BatBase, "Verletzung: Aktueller Zustand", 10, 64, 64))
                            End If

                    End Select
                End If

        End Select

        ' Fourth group: place attributes. Observation lists get them as OrtsDaten columns, with an
        ' FFH, habitat and type block only on server databases; transposed and plain place lists
        ' get their own sets, guarded by the non-Access check instead.
        Select Case _FieldListType
            Case eFieldListType.Beobachtungen, eFieldListType.Excel
                _FieldList.Add(New clsShapeField("Nummer", "Nummer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Ort_Synonyme", "OrtSynonym", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Synonyme", 10, 64, 64))
                _FieldList.Add(New clsShapeField("KastenNummer", "KastenNr", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Kasten-Nummer", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Gewaesser", "Gewaesser", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Gewässer", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Betreuer", "Betreuer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Bearbeiter", "Bearbeiter", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Bearbeiter", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Paechter", "Paechter", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Pächter", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Eigentuemer", "Eigentueme", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Eigentümer", 10, 64, 64))
                ' Ort_Ortsbezeichnung repeats the place name as an OrtsDaten column, separate from
                ' the Favoriten Ortsbezeichnung added earlier, so a Favoriten lookup of
                ' Ortsbezeichnung does not reach it.
                _FieldList.Add(New clsShapeField("Ort_Ortsbezeichnung", "OrtOrtsbez", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Ortsbezeichnung", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Ortszuordnung (Typ)", "OrtsZuoTyp", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                If _App.Database.IsServerDataBase Then
                    _FieldList.Add(New clsShapeField("ID_Art_FFH_BfN", "ArtFFHBfN", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "ID_Art (FFH)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("ID_LRT_FFH_BfN", "LRTFFHBfN", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "ID_LRT (FFH)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("ID_Ort_FFH_BfN", "OrtFFHBfN", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Ortskennung (FFH, BfN)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("ID_Ort_FFH_Land", "OrtFFHLand", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Ortskennung (FFH, Bundesland)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("ID_Art_Habitat", "ArtHabitat", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "ID_Art (Habitat)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Art_Deutsch_Habitat", "ArtDeuHab", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Artbezeichnung (Habitat, deutsch)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Art_Wissenschaftlich_Habitat", "ArtWissHab", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Artbezeichnung (Habitat, wissenschaftlich)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Autor_Habitat", "AutorHab", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Autor (Habitat)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Kastentyp", "Kastentyp", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Landschaftstyp", "Landschaft", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Gewaessertyp", "Gewaessert", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Gewässertyp", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Ortstypen", "Ortstypen", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OtherData, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Naturraum", "Naturraum", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Einzugsgebiet", "Einzugsgebiet", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Ortsstatus", "Ortsstatus", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Biberrevierdetail", "Biberrevierdetail", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                End If

            ' Transposed lists get the place grid, height, biotope and region values as OrtsDaten
            ' columns. FieldFromAttributFieldsTransponiert addresses several of these through its
            ' Ort-suffixed enum values.
            Case eFieldListType.TransponierteOrte
                _FieldList.Add(New clsShapeField("Synonyme", "Synonyme", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Synonyme", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Nummer", "Nummer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("KastenNummer", "KastenNr", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Kasten-Nummer", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Raster", "Raster", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Toleranz", "Toleranz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Hoehe", "Hoehe", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Höhe", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Biotop", "Biotop", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Region", "Region", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Gewaesser", "Gewaesser", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Gewässer", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Betreuer", "Betreuer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Bearbeiter", "Bearbeiter", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Bearbeiter", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Paechter", "Paechter", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Pächter", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Eigentuemer", "Eigentueme", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Eigentümer", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Bemerkung", "Bemerkung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64) With {.FieldLength = 0})

                If _App.Database.DBMS <> eDBMS.eAccess Then
                    _FieldList.Add(New clsShapeField("Kastentyp", "Kastentyp", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Landschaftstyp", "Landschaft", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Gewaessertyp", "Gewaessert", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Gewässertyp", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Ortstypen", "Ortstypen", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OtherData, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Naturraum", "Naturraum", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Einzugsgebiet", "Einzugsgebiet", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Ortsstatus", "Ortsstatus", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Biberrevierdetail", "Biberrevierdetail", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                End If

            ' Plain place lists add the FFH and habitat columns unconditionally. On non-Access
            ' databases they also get geometry measures such as area, length, perimeter, width and
            ' height.
            Case eFieldListType.Orte
                _FieldList.Add(New clsShapeField("Synonyme", "Synonyme", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Nummer", "Nummer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("KastenNummer", "KastenNr", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Kasten-Nummer", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Raster", "Raster", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Toleranz", "Toleranz", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Hoehe", "Hoehe", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Höhe", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Biotop", "Biotop", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Region", "Region", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Gewaesser", "Gewaesser", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Gewässer", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Betreuer", "Betreuer", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Bearbeiter", "Bearbeiter", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Bearbeiter", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Paechter", "Paechter", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Pächter", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Eigentuemer", "Eigentueme", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Eigentümer", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Bemerkung", "Bemerkung", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64) With {.FieldLength = 0})
                _FieldList.Add(New clsShapeField("ID_Art_FFH_BfN", "ArtFFHBfN", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "ID_Art (FFH)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("ID_Ort_FFH_BfN", "OrtFFHBfN", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Ortskennung (FFH, BfN)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("ID_Ort_FFH_Land", "OrtFFHLand", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Ortskennung (FFH, Bundesland)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("ID_Art_Habitat", "ArtHabitat", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDaten, "ID_Art (FFH)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_Deutsch_Habitat", "ArtDeuHab", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Artbezeichnung (Habitat, deutsch)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Art_Wissenschaftlich_Habitat", "ArtWissHab", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Artbezeichnung (Habitat, wissenschaftlich)", 10, 64, 64))
                _FieldList.Add(New clsShapeField("Autor_Habitat", "AutorHab", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Autor (Habitat)", 10, 64, 64))

                If _App.Database.DBMS <> eDBMS.eAccess Then
                    _FieldList.Add(New clsShapeField("Kastentyp", "Kastentyp", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Landschaftstyp", "Landschaft", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Gewaessertyp", "Gewaessert", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Gewässertyp", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Ortstypen", "Ortstypen", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OtherData, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Area", "Flaeche", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Fläche (Geometrie)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Length", "Laenge", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Linienlänge (Geometrie)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Perimeter", "Umfang", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Umfang (Geometrie)", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Width", "Breite", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Breite", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Height", "Hoehe", clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.OrtsDaten, "Hoehe", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Naturraum", "Naturraum", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Einzugsgebiet", "Einzugsgebiet", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Ortsstatus", "Ortsstatus", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                    _FieldList.Add(New clsShapeField("Biberrevierdetail", "Biberrevierdetail", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDaten, "", 10, 64, 64))
                End If

        End Select

        ' Fifth part: dynamic groups. Each block opens the shared connection if needed, then
        ' either queries once for all records or walks _GUIDs in batches. Every resulting DataSet
        ' is passed to an AddDataset helper that skips names already present.
        If IsInsertDetails Then
            ' Nothing in Init closes the connection again, so it stays open for the caller after
            ' this point.
            If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

            ' With UseForAllGUIDs, the predefined detail fields are the tblUserFields rows
            ' actually used in tblDetails, leaving out ID_UF 4 and 5. The free items are the
            ' distinct UserItem values of detail rows without an ID_UF.
            If _UseForAllGUIDs Then
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE NOT ID_UF IN (4,5) AND ID_UF IN (SELECT DISTINCT(ID_UF) FROM tblDetails)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                AddDataset_VordefinierteZusatzfelder(oDataSet)

                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT(UserItem) FROM tblDetails WHERE (ID_UF IS NULL OR ID_UF=0)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                AddDataset_BenutzerdefinierteZusatzfelder(oDataSet)
            Else
                ' Batch loop, repeated in the same shape by every dynamic block. Each GUID,
                ' formatted for the connection by FormatGUID, is appended comma-separated, and the
                ' queries run whenever the text exceeds MaxQueryLength or the last GUID has been
                ' added. With an empty GUID list nothing runs and no fields are added.
                For i = 0 To _GUIDs.Count - 1
                    ' The first GUID of a batch is appended without a leading comma, so the IN
                    ' list never starts with an empty entry.
                    If sWhere.ToString = "" Then
                        sWhere.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    Else
                        sWhere.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    End If

                    ' The length test comes after appending, so a batch may exceed the limit by
                    ' one GUID. If each formatted GUID took 40 characters and MaxQueryLength were
                    ' 100, the text would be 40, 81, then 122 after the third GUID, so the first
                    ' query would carry three GUIDs before the text restarts.
                    If sWhere.ToString.Length > _App.Database.MaxQueryLength Or i = _GUIDs.Count - 1 Then
                        ' Predefined fields are limited to those referenced by detail rows of the
                        ' GUIDs in this batch, again without ID_UF 4 and 5.
                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE NOT ID_UF IN (4,5) AND ID_UF IN (SELECT DISTINCT(ID_UF) FROM tblDetails WHERE GUID_Daten IN (" & sWhere.ToString & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                        AddDataset_VordefinierteZusatzfelder(oDataSet)

                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT(UserItem) FROM tblDetails WHERE (ID_UF IS NULL OR ID_UF=0) AND GUID_Daten IN (" & sWhere.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                        AddDataset_BenutzerdefinierteZusatzfelder(oDataSet)

                        ' Clearing after every flush starts the next batch and leaves sWhere empty
                        ' for the next block.
                        sWhere.Clear()
                    End If
                Next
            End If

        End If

        ' Count-type fields come from visible tblUserRefList entries with ID_UF 119. With GUIDs,
        ' only entries used as ID_AnzahlTyp in tblDatenAnzahl for the batch are kept.
        If IsInsertAnzahlen Then
            If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

            If _UseForAllGUIDs Then
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserRefList WHERE Flag_Visible=1 AND ID_UF=119", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                AddDataset_Anzahlfelder(oDataSet)
            Else
                For i = 0 To _GUIDs.Count - 1
                    If sWhere.ToString = "" Then
                        sWhere.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    Else
                        sWhere.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    End If

                    If sWhere.ToString.Length > _App.Database.MaxQueryLength Or i = _GUIDs.Count - 1 Then
                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserRefList WHERE Flag_Visible=1 AND ID_UF=119 AND ID_URef IN (SELECT DISTINCT(ID_AnzahlTyp) FROM tblDatenAnzahl WHERE GUID_Daten IN (" & sWhere.ToString & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                        AddDataset_Anzahlfelder(oDataSet)

                        sWhere.Clear()
                    End If
                Next
            End If
        End If

        ' Monitoring fields are the tblMonitoringParameter rows that occur in tblMonitoringDaten,
        ' taken either for all records or for the batch GUIDs.
        If IsInsertMonitoringDaten Then
            If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

            If _UseForAllGUIDs Then
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblMonitoringParameter WHERE ID_Parameter IN (SELECT DISTINCT(ID_Parameter) FROM tblMonitoringDaten)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                AddDataset_MonitoringDaten(oDataSet)
            Else
                For i = 0 To _GUIDs.Count - 1
                    If sWhere.ToString = "" Then
                        sWhere.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    Else
                        sWhere.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    End If

                    If sWhere.ToString.Length > _App.Database.MaxQueryLength Or i = _GUIDs.Count - 1 Then
                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblMonitoringParameter WHERE ID_Parameter IN (SELECT DISTINCT(ID_Parameter) FROM tblMonitoringDaten WHERE GUID_Daten IN (" & sWhere.ToString & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                        AddDataset_MonitoringDaten(oDataSet)

                        sWhere.Clear()
                    End If
                Next
            End If
        End If

        ' Recording-data columns are fixed and need no query, so this block neither opens the
        ' connection nor reads the GUIDs. The getter's type gate keeps them out of Orte and
        ' KML_GML_GPX lists.
        If IsInsertAufnahmeDaten Then
            _FieldList.Add(New clsShapeField("DatumAufnahme", "DatumAuf", clsShapeField.eFieldDataType.tDateTime, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "Datum (Aufnahme)", 10, 64, 64))
            _FieldList.Add(New clsShapeField("DatumGenehmigung", "DatumGen", clsShapeField.eFieldDataType.tDateTime, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "Datum (Genehmigung)", 10, 64, 64))
            _FieldList.Add(New clsShapeField("Boden", "Boden", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "", 10, 64, 64))
            _FieldList.Add(New clsShapeField("Gesamtdeckung", "Gesamtdeck", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "", 10, 64, 64))
            _FieldList.Add(New clsShapeField("Hangneigung", "Hangneig", clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "", 10, 64, 64))
            _FieldList.Add(New clsShapeField("BemerkungAufnahme", "BemerkAufn", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "", 10, 64, 64))
            _FieldList.Add(New clsShapeField("AktenzeichenAufnahme", "AktenzAuf", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "", 10, 64, 64))
            _FieldList.Add(New clsShapeField("Abschnitt", "Abschnitt", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "", 10, 64, 64))
            _FieldList.Add(New clsShapeField("Lagebeschreibung", "Lagebeschr", clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.AufnahmeDaten, "", 10, 64, 64))
        End If

        ' Recording-detail fields are tblUserFields entries referenced as ID_Zusatzinfo in
        ' tblAufnahmeDetails. This loop is the only one that uses OrElse, which gives the same
        ' result as Or here.
        If IsInsertAufnahmeDetails Then
            If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

            If _UseForAllGUIDs Then
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE ID_UF IN (SELECT DISTINCT(ID_Zusatzinfo) FROM tblAufnahmeDetails)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                AddDataset_AufnahmeDetailFelder(oDataSet)
            Else
                For i = 0 To _GUIDs.Count - 1
                    If sWhere.ToString = "" Then
                        sWhere.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    Else
                        sWhere.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    End If

                    If sWhere.ToString.Length > _App.Database.MaxQueryLength OrElse i = _GUIDs.Count - 1 Then
                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE ID_UF IN (SELECT DISTINCT(ID_Zusatzinfo) FROM tblAufnahmedetails WHERE GUID_Daten IN (" & sWhere.ToString & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                        AddDataset_AufnahmeDetailFelder(oDataSet)

                        sWhere.Clear()
                    End If
                Next
            End If

        End If

        ' Place-detail fields come from tblGeometrieZusatzinfo, excluding ID_Datentyp 99.
        ' Observation-like and transposed lists reach them through the places of their records in
        ' tblDaten; Orte reaches them directly.
        If IsInsertOrtsDetails Then
            If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

            If _UseForAllGUIDs Then
                Select Case _FieldListType
                    Case eFieldListType.Beobachtungen, eFieldListType.TransponierteOrte, eFieldListType.Excel
                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieZusatzinfo WHERE NOT ID_Datentyp IN (99) AND ID_Zusatzinfo IN (SELECT DISTINCT(ID_Zusatzinfo) FROM tblGeometrieDetails WHERE GUID_Ort IN (SELECT DISTINCT(GUID_Ort) FROM tblDaten))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                        AddDataset_OrtsDetailFelder(oDataSet)
                    Case eFieldListType.Orte
                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieZusatzinfo WHERE NOT ID_Datentyp IN (99) AND ID_Zusatzinfo IN (SELECT DISTINCT(ID_Zusatzinfo) FROM tblGeometrieDetails)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                        AddDataset_OrtsDetailFelder(oDataSet)
                End Select
            Else
                ' In batch mode, the GUIDs are treated as record GUIDs for Beobachtungen,
                ' TransponierteOrte and Excel, and as place GUIDs for Orte. For XML and
                ' KML_GML_GPX, the loop only builds and clears the text without querying.
                For i = 0 To _GUIDs.Count - 1
                    If sWhere.ToString = "" Then
                        sWhere.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    Else
                        sWhere.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    End If

                    If sWhere.ToString.Length > _App.Database.MaxQueryLength Or i = _GUIDs.Count - 1 Then
                        Select Case _FieldListType
                            Case eFieldListType.Beobachtungen, eFieldListType.TransponierteOrte, eFieldListType.Excel
                                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieZusatzinfo WHERE NOT ID_Datentyp IN (99) AND ID_Zusatzinfo IN (SELECT DISTINCT(ID_Zusatzinfo) FROM tblGeometrieDetails WHERE GUID_Ort IN (SELECT DISTINCT(GUID_Ort) FROM tblDaten WHERE GUID_Daten IN (" & sWhere.ToString & ")))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                                AddDataset_OrtsDetailFelder(oDataSet)
                            Case eFieldListType.Orte
                                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieZusatzinfo WHERE NOT ID_Datentyp IN (99) AND ID_Zusatzinfo IN (SELECT DISTINCT(ID_Zusatzinfo) FROM tblGeometrieDetails WHERE GUID_Ort IN (" & sWhere.ToString & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                                AddDataset_OrtsDetailFelder(oDataSet)
                        End Select

                        sWhere.Clear()
                    End If
                Next
            End If

        End If

        ' Shape-data fields are the distinct FieldName values of tblGeometrieShapeData, each with
        ' the MIN of its FieldType. Only Orte reaches the queries, because the outer Select has no
        ' other case.
        If IsInsertShapeData Then
            Select Case _FieldListType
                Case eFieldListType.Orte
                    If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

                    If _UseForAllGUIDs Then
                        Select Case _FieldListType
                            Case eFieldListType.Orte
                                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT MIN(FieldName) AS FieldName,MIN(FieldType) AS FieldType from tblGeometrieShapeData GROUP BY FieldName", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                            Case eFieldListType.Beobachtungen, eFieldListType.TransponierteOrte, eFieldListType.Excel
                                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT MIN(FieldName) AS FieldName,MIN(FieldType) AS FieldType from tblGeometrieShapeData WHERE GUID_Ort IN (SELECT DISTINCT(GUID_Ort) FROM tblDaten) GROUP BY FieldName", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        End Select
                        AddDataset_ShapeDataFelder(oDataSet)
                    Else
                        For i = 0 To _GUIDs.Count - 1
                            If sWhere.ToString = "" Then
                                sWhere.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                            Else
                                sWhere.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                            End If

                            ' For Orte, the batch holds place GUIDs compared directly with
                            ' GUID_Ort in tblGeometrieShapeData.
                            If sWhere.ToString.Length > _App.Database.MaxQueryLength Or i = _GUIDs.Count - 1 Then
                                Select Case _FieldListType
                                    Case eFieldListType.Orte
                                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT MIN(FieldName) AS FieldName,MIN(FieldType) AS FieldType from tblGeometrieShapeData WHERE GUID_Ort IN (" & sWhere.ToString & ") GROUP BY FieldName", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                                    Case eFieldListType.Beobachtungen, eFieldListType.TransponierteOrte, eFieldListType.Excel
                                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT MIN(FieldName) AS FieldName,MIN(FieldType) AS FieldType from tblGeometrieShapeData WHERE GUID_Ort IN (SELECT DISTINCT(GUID_Ort) FROM tblDaten WHERE GUID_Daten IN (" & sWhere.ToString & ")) GROUP BY FieldName", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                                End Select
                                AddDataset_ShapeDataFelder(oDataSet)

                                sWhere.Clear()
                            End If
                        Next
                    End If

            End Select
        End If

        ' Species-detail types are tblArtenDetailTyp rows with at least one of Flag_1 to Flag_7
        ' set. In batch mode they are narrowed to reference IDs used by the species of the batch
        ' records, with ID_Bundesland equal to System.Bundesland or 20016; the all-records query
        ' applies no such filter.
        If IsInsertArtenDetails Then
            If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

            If _UseForAllGUIDs Then
                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenDetailTyp WHERE Flag_1=1 OR Flag_2=1 OR Flag_3=1 OR Flag_4=1 OR Flag_5=1 OR Flag_6=1 OR Flag_7=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                AddDataset_ArtenDetails(oDataSet)
            Else
                For i = 0 To _GUIDs.Count - 1
                    If sWhere.ToString = "" Then
                        sWhere.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    Else
                        sWhere.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                    End If

                    If sWhere.ToString.Length > _App.Database.MaxQueryLength Or i = _GUIDs.Count - 1 Then
                        oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenDetailTyp WHERE (Flag_1=1 OR Flag_2=1 OR Flag_3=1 OR Flag_4=1 OR Flag_5=1 OR Flag_6=1 OR Flag_7=1) AND ID_Referenz IN (SELECT DISTINCT ID_Referenz FROM tblArtenDetails WHERE ID_Art IN (SELECT DISTINCT ID_Art FROM tblDaten WHERE GUID_Daten IN (" & sWhere.ToString & ")) AND ID_Bundesland IN (" & CStr(CInt(_App.System.Bundesland)) & ",20016))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                        AddDataset_ArtenDetails(oDataSet)

                        sWhere.Clear()
                    End If
                Next
            End If

        End If

        ' Last step, for XML lists only: a fixed set of fields is made visible by name through the
        ' Favoriten wildcard, so each call reaches the first field of that name whatever its
        ' source. Names absent from the XML catalogue, and standard fields, are left as they are.
        Select Case _FieldListType
            Case eFieldListType.XML
                SetFieldVisible("ID_Daten", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("GUID_Daten", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Datum", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Monat", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Jahr", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Beobachter", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Bestimmer", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Quelle", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Herkunft", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Ortsbezeichnung", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("X", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Y", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Raster", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("MTB", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("MTBQ", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("LAEACellCode", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("LAEACellName", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("LAEA1CellCode", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("LAEA1CellName", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("LAEARaster", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("LAEA1CellCode", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Toleranz", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Hoehe", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("ID_Art", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Art_Deutsch", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Art_Wissenschaftlich", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Autor", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Anzahl_Min", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("AnzahlMaennl", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("AnzahlWeibl", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("AnzahlBluehend", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("AnzahlNichtBluehend", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Details", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Reproduktion", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Nachweistyp", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Verhalten", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Qualitaet", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Allochthonie", True, clsShapeField.eDataSourceType.Favoriten)
                SetFieldVisible("Bemerkung", True, clsShapeField.eDataSourceType.Favoriten)

        End Select

    End Sub

#End Region

#Region "Functions: Add Fields"

    ''' <summary>
    ''' Appends predefined detail fields for an ID_UF list that the caller supplies as the inner
    ''' text of an SQL IN clause, such as 12,15, inserted verbatim; ID_UF 4 and 5 stay excluded.
    ''' Unlike Init, it does not open the connection first, and duplicates are skipped by the shared
    ''' helper.
    ''' </summary>
    Public Sub AppendDetails_Vordefiniert(ByVal ID_UF_IN_SQL As String)
        Dim oDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE NOT ID_UF IN (4,5) AND ID_UF IN (" & ID_UF_IN_SQL & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
        AddDataset_VordefinierteZusatzfelder(oDataSet)
    End Sub

    ''' <summary>
    ''' Appends free detail fields for the UserItem values given as the inner text of an SQL IN
    ''' clause, so text items must arrive already quoted for SQL. Only items that occur in
    ''' tblDetails rows without an ID_UF produce fields.
    ''' </summary>
    Public Sub AppendDetails_Benutzerdefiniert(ByVal UserItem_IN_SQL As String)
        Dim oDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT(UserItem) FROM tblDetails WHERE (ID_UF IS NULL OR ID_UF=0) AND UserItem IN (" & UserItem_IN_SQL & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
        AddDataset_BenutzerdefinierteZusatzfelder(oDataSet)
    End Sub

    ''' <summary>
    ''' Appends place-detail fields for the given ID_Zusatzinfo list, excluding ID_Datentyp 99 as
    ''' Init does. The list text is inserted verbatim into the IN clause, and the connection is not
    ''' opened here.
    ''' </summary>
    Public Sub AppendOrtsdetails(ByVal ID_Zusatzinfo_IN_SQL As String)
        Dim oDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieZusatzinfo WHERE NOT ID_Datentyp IN (99) AND ID_Zusatzinfo IN (" & ID_Zusatzinfo_IN_SQL & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
        AddDataset_OrtsDetailFelder(oDataSet)
    End Sub

#Region "Private Functions: AddDataset_ArtenDetails/AddDataset_MonitoringDaten/AddDataset_VordefinierteZusatzfelder"

    ''' <summary>
    ''' Adds one field per species-detail type row not yet present under ArtenDetails, using
    ''' ArtenDetailTyp as name. ID_ValueTyp 1 or 2 gives tInt32 and anything else gives tString. A
    ''' Nothing DataSet is ignored, and only Tables(0) is read.
    ''' </summary>
    Private Sub AddDataset_ArtenDetails(ByVal oDataset As DataSet)

        If Not oDataset Is Nothing Then
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ' Because each GUID batch runs its own query, the same type can arrive several
                ' times; this test keeps one field per name.
                If GetFieldIndex(oRow("ArtenDetailTyp"), clsShapeField.eDataSourceType.ArtenDetails) = -1 Then
                    ' The list type only changes the eighth constructor argument: 6 for
                    ' TransponierteOrte and 10 otherwise. The monitoring, predefined,
                    ' recording-detail and free-item helpers split the same way; the count,
                    ' place-detail and shape-data helpers always pass 10.
                    Select Case FieldListType
                        Case eFieldListType.TransponierteOrte
                            Select Case oRow("ID_ValueTyp")
                                Case 1, 2
                                    _FieldList.Add(New clsShapeField(oRow("ArtenDetailTyp"), oRow("ArtenDetailTyp"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.ArtenDetails, "", 6, 64, 64))
                                Case Else
                                    _FieldList.Add(New clsShapeField(oRow("ArtenDetailTyp"), oRow("ArtenDetailTyp"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.ArtenDetails, "", 6, 64, 64))
                            End Select
                        Case Else
                            Select Case oRow("ID_ValueTyp")
                                Case 1, 2
                                    _FieldList.Add(New clsShapeField(oRow("ArtenDetailTyp"), oRow("ArtenDetailTyp"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.ArtenDetails, "", 10, 64, 64))
                                Case Else
                                    _FieldList.Add(New clsShapeField(oRow("ArtenDetailTyp"), oRow("ArtenDetailTyp"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.ArtenDetails, "", 10, 64, 64))
                            End Select
                    End Select
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds monitoring parameter fields whose captions combine the monitoring type caption with the
    ''' parameter name. ID_Datentyp 4 gives tDouble, 5 or 8 gives tInt32, and any other value gives
    ''' tString.
    ''' </summary>
    Private Sub AddDataset_MonitoringDaten(ByVal oDataset As DataSet)

        Dim MonTyp As String

        If Not oDataset Is Nothing Then
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ' Rows without an ID_Parameter are skipped, since both the duplicate test and the
                ' new field are keyed on it.
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("ID_Parameter"), "").ToString.Trim <> "" Then
                    ' The duplicate test looks for a Monitoringdaten field whose FieldName is MON_
                    ' followed by the parameter ID, for example MON_17 for ID 17.
                    If GetFieldIndex("MON_" & oRow("ID_Parameter"), clsShapeField.eDataSourceType.Monitoringdaten) = -1 Then
                        MonTyp = _App.NetObjects.Functions.GetMonitoringTypCaption(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("ID_MonitoringTyp"), 0))
                        ' A parameter whose monitoring type has a blank caption is dropped
                        ' entirely, rather than being given a caption without a type.
                        If MonTyp.Trim = "" Then Continue For
                        ' For a type caption "Typ A" and a parameter "Temperatur", the caption
                        ' becomes "Typ A: Temperatur".
                        MonTyp = MonTyp & ": " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Parameter"), "").ToString.Trim

                        Select Case FieldListType
                            Case eFieldListType.TransponierteOrte
                                Select Case oRow("ID_Datentyp")
                                    Case 4
                                        _FieldList.Add(New clsShapeField(oRow("ID_Parameter"), oRow("Parameter"), clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.Monitoringdaten, MonTyp, 6, 64, 64))
                                    Case 5, 8
                                        _FieldList.Add(New clsShapeField(oRow("ID_Parameter"), oRow("Parameter"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Monitoringdaten, MonTyp, 6, 64, 64))
                                    Case Else
                                        _FieldList.Add(New clsShapeField(oRow("ID_Parameter"), oRow("Parameter"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Monitoringdaten, MonTyp, 6, 64, 64))
                                End Select
                            Case Else
                                Select Case oRow("ID_Datentyp")
                                    Case 4
                                        _FieldList.Add(New clsShapeField(oRow("ID_Parameter"), oRow("Parameter"), clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.Monitoringdaten, MonTyp, 10, 64, 64))
                                    Case 5, 8
                                        _FieldList.Add(New clsShapeField(oRow("ID_Parameter"), oRow("Parameter"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Monitoringdaten, MonTyp, 10, 64, 64))
                                    Case Else
                                        _FieldList.Add(New clsShapeField(oRow("ID_Parameter"), oRow("Parameter"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Monitoringdaten, MonTyp, 10, 64, 64))
                                End Select

                        End Select
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds predefined detail fields from tblUserFields rows. Blank UserField names are skipped,
    ''' and existing Zusatzfelder fields of that name are not added again. ID_DT 3 gives tDouble, 9
    ''' gives tInt32 and anything else gives tString, and the caption is the name followed by "
    ''' (VD)".
    ''' </summary>
    Private Sub AddDataset_VordefinierteZusatzfelder(ByVal oDataset As DataSet)
        If Not oDataset Is Nothing Then
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("UserField"), "").ToString.Trim <> "" Then
                    ' Each GUID batch runs its own query, so the same user field can arrive
                    ' several times; this test keeps a single field per name.
                    If GetFieldIndex(oRow("UserField"), clsShapeField.eDataSourceType.Zusatzfelder) = -1 Then
                        Select Case FieldListType
                            Case eFieldListType.TransponierteOrte
                                Select Case oRow("ID_DT")
                                    Case 3
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.Zusatzfelder, oRow("UserField") & " (VD)", 6, 64, 64))
                                    Case 9
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Zusatzfelder, oRow("UserField") & " (VD)", 6, 64, 64))
                                    Case Else
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Zusatzfelder, oRow("UserField") & " (VD)", 6, 64, 64))
                                End Select
                            Case Else
                                Select Case oRow("ID_DT")
                                    Case 3
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.Zusatzfelder, oRow("UserField") & " (VD)", 10, 64, 64))
                                    Case 9
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Zusatzfelder, oRow("UserField") & " (VD)", 10, 64, 64))
                                    Case Else
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Zusatzfelder, oRow("UserField") & " (VD)", 10, 64, 64))
                                End Select

                        End Select
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same scheme for recording-detail fields under AufnahmeDetails, except that the caption is
    ''' the plain UserField name without a suffix.
    ''' </summary>
    Private Sub AddDataset_AufnahmeDetailFelder(ByVal oDataset As DataSet)
        If Not oDataset Is Nothing Then
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("UserField"), "").ToString.Trim <> "" Then
                    If GetFieldIndex(oRow("UserField"), clsShapeField.eDataSourceType.AufnahmeDetails) = -1 Then
                        Select Case FieldListType
                            Case eFieldListType.TransponierteOrte
                                Select Case oRow("ID_DT")
                                    Case 3
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.AufnahmeDetails, oRow("UserField"), 6, 64, 64))
                                    Case 9
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.AufnahmeDetails, oRow("UserField"), 6, 64, 64))
                                    Case Else
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.AufnahmeDetails, oRow("UserField"), 6, 64, 64))
                                End Select
                            Case Else
                                Select Case oRow("ID_DT")
                                    Case 3
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tDouble, False, False, clsShapeField.eDataSourceType.AufnahmeDetails, oRow("UserField"), 10, 64, 64))
                                    Case 9
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.AufnahmeDetails, oRow("UserField"), 10, 64, 64))
                                    Case Else
                                        _FieldList.Add(New clsShapeField(oRow("ID_UF"), oRow("UserField"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.AufnahmeDetails, oRow("UserField"), 10, 64, 64))
                                End Select

                        End Select
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Free detail items become tString fields named by their UserItem text. They share the
    ''' Zusatzfelder source type with predefined fields, so a free item with the same name as a
    ''' predefined field is not added again.
    ''' </summary>
    Private Sub AddDataset_BenutzerdefinierteZusatzfelder(ByVal oDataset As DataSet)
        If Not oDataset Is Nothing Then
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("UserItem"), "").ToString.Trim <> "" Then
                    If GetFieldIndex(oRow("UserItem"), clsShapeField.eDataSourceType.Zusatzfelder) = -1 Then
                        Select Case FieldListType
                            Case eFieldListType.TransponierteOrte
                                _FieldList.Add(New clsShapeField(oRow("UserItem"), oRow("UserItem"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Zusatzfelder, "", 6, 64, 64))
                            Case Else
                                _FieldList.Add(New clsShapeField(oRow("UserItem"), oRow("UserItem"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.Zusatzfelder, "", 10, 64, 64))
                        End Select
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Count-type entries become tInt32 fields keyed by ID_URef, with ItemValue as their caption;
    ''' entries with a blank ItemValue are skipped.
    ''' </summary>
    Private Sub AddDataset_Anzahlfelder(ByVal oDataset As DataSet)
        If Not oDataset Is Nothing Then
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("ItemValue"), "").ToString.Trim <> "" Then
                    ' The duplicate test passes the numeric ID_URef as the field name, so it
                    ' matches Anzahlen fields whose FieldName is the text of that number.
                    If GetFieldIndex(oRow("ID_URef"), clsShapeField.eDataSourceType.Anzahlen) = -1 Then
                        _FieldList.Add(New clsShapeField(oRow("ID_URef"), oRow("ItemValue"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.Anzahlen, oRow("ItemValue"), 10, 64, 64))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Place-detail rows with a Kriterium become OrtsDetails fields. ID_Datentyp 1 or 2 gives
    ''' tInt32, other values give tString, and Kriterium serves as the caption.
    ''' </summary>
    Private Sub AddDataset_OrtsDetailFelder(ByVal oDataset As DataSet)
        If Not oDataset Is Nothing Then
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Kriterium"), "").ToString.Trim <> "" Then
                    ' The duplicate test looks up the Kriterium text under OrtsDetails, so
                    ' repeated batches add each criterion once.
                    If GetFieldIndex(oRow("Kriterium"), clsShapeField.eDataSourceType.OrtsDetails) = -1 Then
                        Select Case oRow("ID_Datentyp")
                            Case 1, 2
                                _FieldList.Add(New clsShapeField(oRow("ID_Zusatzinfo"), oRow("Kriterium"), clsShapeField.eFieldDataType.tInt32, False, False, clsShapeField.eDataSourceType.OrtsDetails, oRow("Kriterium"), 10, 64, 64))
                            Case Else
                                _FieldList.Add(New clsShapeField(oRow("ID_Zusatzinfo"), oRow("Kriterium"), clsShapeField.eFieldDataType.tString, False, False, clsShapeField.eDataSourceType.OrtsDetails, oRow("Kriterium"), 10, 64, 64))
                        End Select
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shape-data attributes become ShapeData fields only when the name is non-blank and FieldType
    ''' is numeric. The stored number is cast straight to eFieldDataType, so the table values must
    ''' follow that enum's numbering.
    ''' </summary>
    Private Sub AddDataset_ShapeDataFelder(ByVal oDataset As DataSet)
        If Not oDataset Is Nothing Then
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ' And evaluates both tests. Both go through NZ first, so null columns arrive as
                ' empty text and fail the checks instead of throwing.
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("FieldName"), "").ToString.Trim <> "" And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("FieldType"), "").ToString.Trim) Then
                    If GetFieldIndex(oRow("FieldName"), clsShapeField.eDataSourceType.ShapeData) = -1 Then
                        _FieldList.Add(New clsShapeField(oRow("FieldName"), oRow("FieldName"), CType(CInt(oRow("FieldType")), clsShapeField.eFieldDataType), False, False, clsShapeField.eDataSourceType.ShapeData, "", 10, 64, 64))
                    End If
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Sets the caption of the field found by GetFieldIndex; with the default Favoriten any source
    ''' type matches, and an unknown name is ignored.
    ''' </summary>
    Public Sub SetFieldCation(ByVal DataSetFieldName As String, ByVal FieldCation As String, Optional ByVal DataSourceType As clsShapeField.eDataSourceType = clsShapeField.eDataSourceType.Favoriten)
        Dim fIndex As Integer = GetFieldIndex(DataSetFieldName, DataSourceType)
        If Not fIndex = -1 Then
            Me.Item(fIndex).FieldCaption = FieldCation
        End If
    End Sub

    ''' <summary>
    ''' Changes the visibility of the named field unless it is a standard field, whose visibility
    ''' stays as it was built; unknown names are ignored.
    ''' </summary>
    Public Sub SetFieldVisible(ByVal DataSetFieldName As String, ByVal NewStatus As Boolean, Optional ByVal DataSourceType As clsShapeField.eDataSourceType = clsShapeField.eDataSourceType.Favoriten)
        Dim fIndex As Integer = GetFieldIndex(DataSetFieldName, DataSourceType)
        If Not fIndex = -1 Then
            If Not Me.Item(fIndex).IsStandardField Then Me.Item(fIndex).IsVisible = NewStatus
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides every non-standard field in one pass; standard fields keep their current
    ''' state.
    ''' </summary>
    Public Sub SetAllOptionalFieldsVisible(ByVal NewStatus As Boolean)
        Dim i As Integer
        For i = 0 To Count - 1
            If Not Me.Item(i).IsStandardField Then Me.Item(i).IsVisible = NewStatus
        Next
    End Sub

    ''' <summary>
    ''' Recomputes ShapeFieldNameIndex, ExcelFieldNameIndex and DataColumnFieldNameIndex so that no
    ''' two fields share a trimmed, lowercased name of the same kind. Each kind runs four passes in
    ''' priority order: shown-or-standard fields with a user name, shown-or-standard fields without
    ''' one, hidden fields with a user name, and hidden fields without one. Fields handled earlier
    ''' keep index 1, and later collisions count upward.
    ''' </summary>
    Public Sub RefreshFieldNames()

        Dim i As Integer
        Dim Fields As New List(Of String)
        Dim Field As clsShapeField

        'Shapename
        For i = 0 To Count - 1
            ' Shown-or-standard means IsVisible or IsStandardField; the test below skips fields
            ' that are neither, leaving them to the third and fourth passes.
            Field = Me.Item(i)
            If Not Field.IsVisible And Not Field.IsStandardField Then Continue For
            ' In the first pass, only fields with a non-blank UserShapeFieldName take part, so
            ' names chosen by the user win over generated ones.
            If Field.UserShapeFieldName.Trim = "" Then Continue For

            ' Every field restarts at index 1, which discards earlier values, including those read
            ' by LoadProperties.
            Field.ShapeFieldNameIndex = 1
            ' The name is re-read after each increment, and the loop stops at the first index
            ' whose name is not yet taken. If two shown fields both yield "datum" at index 1, the
            ' first keeps 1 and the second moves on, provided its name changes with the index.
            While Fields.Contains(Me.Item(i).ShapeFieldName.ToLower.Trim)
                Field.ShapeFieldNameIndex += 1
            End While

            ' The accepted name is recorded so that later fields, in this pass and the following
            ' ones, avoid it.
            Fields.Add(Field.ShapeFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'Shapenamen, welche sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Not Field.IsVisible And Not Field.IsStandardField Then Continue For
            ' Second pass: shown-or-standard fields without a user name, which may only take names
            ' left free by the first pass.
            If Not Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.ShapeFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).ShapeFieldName.ToLower.Trim)
                Field.ShapeFieldNameIndex += 1
            End While

            Fields.Add(Field.ShapeFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'Shapenamen, welche nicht sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            ' Hidden non-standard fields are named last, so they yield to every shown field and
            ' only take names still left.
            If Field.IsVisible Or Field.IsStandardField Then Continue For
            If Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.ShapeFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).ShapeFieldName.ToLower.Trim)
                Field.ShapeFieldNameIndex += 1
            End While

            Fields.Add(Field.ShapeFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'Shapenamen, welche nicht sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Field.IsVisible Or Field.IsStandardField Then Continue For
            If Not Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.ShapeFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).ShapeFieldName.ToLower.Trim)
                Field.ShapeFieldNameIndex += 1
            End While

            Fields.Add(Field.ShapeFieldName.ToLower.Trim)
            Field = Nothing
        Next

        ' The taken set is reset before the Excel names, so a shape name never blocks the same
        ' Excel name.
        Fields.Clear()

        'Excelfeldname
        For i = 0 To Count - 1
            ' Excel names are prioritised by UserShapeFieldName as well, in the same four-pass
            ' order as the shape names.
            Field = Me.Item(i)
            If Not Field.IsVisible And Not Field.IsStandardField Then Continue For
            If Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.ExcelFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).ExcelFieldName.ToLower.Trim)
                Field.ExcelFieldNameIndex += 1
            End While

            Fields.Add(Field.ExcelFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'Excelfeldnamen, welche sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Not Field.IsVisible And Not Field.IsStandardField Then Continue For
            If Not Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.ExcelFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).ExcelFieldName.ToLower.Trim)
                Field.ExcelFieldNameIndex += 1
            End While

            Fields.Add(Field.ExcelFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'Excelfeldnamen, welche nicht sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Field.IsVisible Or Field.IsStandardField Then Continue For
            If Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.ExcelFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).ExcelFieldName.ToLower.Trim)
                Field.ExcelFieldNameIndex += 1
            End While

            Fields.Add(Field.ExcelFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'Excelfeldnamen, welche nicht sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Field.IsVisible Or Field.IsStandardField Then Continue For
            If Not Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.ExcelFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).ExcelFieldName.ToLower.Trim)
                Field.ExcelFieldNameIndex += 1
            End While

            Fields.Add(Field.ExcelFieldName.ToLower.Trim)
            Field = Nothing
        Next

        ' Reset again before the data-column names, which follow the same four-pass order.
        Fields.Clear()

        'DataColumnFieldNameIndex
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Not Field.IsVisible And Not Field.IsStandardField Then Continue For
            If Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.DataColumnFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).DataColumnFieldName.ToLower.Trim)
                Field.DataColumnFieldNameIndex += 1
            End While

            Fields.Add(Field.DataColumnFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'DataColumnFieldNamen, welche sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Not Field.IsVisible And Not Field.IsStandardField Then Continue For
            If Not Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.DataColumnFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).DataColumnFieldName.ToLower.Trim)
                Field.DataColumnFieldNameIndex += 1
            End While

            Fields.Add(Field.DataColumnFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'DataColumnFieldNamen, welche nicht sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Field.IsVisible Or Field.IsStandardField Then Continue For
            If Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.DataColumnFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).DataColumnFieldName.ToLower.Trim)
                Field.DataColumnFieldNameIndex += 1
            End While

            Fields.Add(Field.DataColumnFieldName.ToLower.Trim)
            Field = Nothing
        Next

        'DataColumnFieldNamen, welche nicht sichtbar sind
        For i = 0 To Count - 1
            Field = Me.Item(i)
            If Field.IsVisible Or Field.IsStandardField Then Continue For
            If Not Field.UserShapeFieldName.Trim = "" Then Continue For

            Field.DataColumnFieldNameIndex = 1
            While Fields.Contains(Me.Item(i).DataColumnFieldName.ToLower.Trim)
                Field.DataColumnFieldNameIndex += 1
            End While

            Fields.Add(Field.DataColumnFieldName.ToLower.Trim)
            Field = Nothing
        Next

    End Sub

#End Region

#Region "Properties speichern/laden"

    ''' <summary>
    ''' Writes each field's Key, UserShapeFieldName, the three name indexes and its visibility to an
    ''' indented ISO-8859-1 XML file, replacing any existing file. Returns False when the old file
    ''' cannot be removed; otherwise it returns whether the file exists after writing.
    ''' </summary>
    Public Function SaveProperties(ByVal FileName As String) As Boolean

        Dim pWriter As XmlTextWriter = Nothing

        If File.Exists(FileName) Then File.Delete(FileName)
        ' A file that is still present after deletion makes the method give up with False before
        ' anything is written.
        If File.Exists(FileName) Then Return False

        pWriter = New XmlTextWriter(FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        With pWriter
            .Formatting = System.Xml.Formatting.Indented
            .Indentation = 4
            .WriteStartDocument()
            ' LoadProperties accepts only this root element name, compared without regard to case.
            .WriteStartElement("MBCS_FieldList_Properties")
            .WriteAttributeString("xmlns:xsi", "https://www.w3.org/2001/XMLSchema-instance")
        End With

        ' Every field is written, hidden ones included, in list order. Loading matches by Key, so
        ' the order in the file does not matter.
        For Each oField As clsShapeField In _FieldList

            pWriter.WriteStartElement("Field")
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(pWriter, "Key", oField.Key, "")
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(pWriter, "UserFieldName", oField.UserShapeFieldName, "")
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(pWriter, "ExcelFieldNameIndex", oField.ExcelFieldNameIndex.ToString, "")
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(pWriter, "ShapeFieldNameIndex", oField.ShapeFieldNameIndex.ToString, "")
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(pWriter, "DataColumnFieldNameIndex", oField.DataColumnFieldNameIndex.ToString, "")
            ' Visibility is stored as 1 or 0, which LoadProperties accepts because it is numeric
            ' and converts with CBool.
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(pWriter, "IsVisible", CStr(IIf(oField.IsVisible, "1", "0")), "")
            pWriter.WriteEndElement()

        Next
        pWriter.WriteEndElement()

        ' Closing flushes and releases the file before the existence check below.
        pWriter.Close()

        If File.Exists(FileName) Then Return True Else Return False

    End Function

    ''' <summary>
    ''' Applies saved per-field settings to the fields already in the list, matched by Key without
    ''' regard to case or surrounding spaces, then recomputes the name indexes. Returns False for a
    ''' missing file or a different root element. Fields absent from the file keep their settings,
    ''' entries with no matching field are ignored, and malformed XML makes XmlDocument.Load throw.
    ''' </summary>
    Public Function LoadProperties(ByVal FileName As String) As Boolean

        Dim pDocument As XmlDocument
        Dim pNode As XmlNode
        Dim pChildNode As XmlNode
        Dim Key As String

        If Not File.Exists(FileName) Then Return False

        pDocument = New XmlDocument
        pDocument.Load(FileName)

        pNode = pDocument.DocumentElement

        If pNode.Name.Trim.ToLower <> "MBCS_FieldList_Properties".ToLower Then Return False

        ' Walks the root's direct children only; any child not named Field is passed over.
        pChildNode = pNode.FirstChild
        While Not pChildNode Is Nothing
            If pChildNode.Name.Trim.ToLower = "Field".ToLower Then
                ' A Field without a Key child yields an empty key, which matches only fields whose
                ' Key is blank after trimming.
                Key = GetChildValue(pChildNode, "Key")
                ' Every field sharing the key receives the settings, not just the first one found.
                For Each field In _FieldList
                    If field.Key.Trim.ToLower = Key.Trim.ToLower Then
                        With field
                            ' UserShapeFieldName is always overwritten, and becomes empty when the
                            ' element is missing, because GetChildValue then returns an empty
                            ' string.
                            .UserShapeFieldName = GetChildValue(pChildNode, "UserFieldName")
                            ' Numeric entries are applied only when they pass IsNumber, so a
                            ' missing or non-numeric index keeps the current value.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GetChildValue(pChildNode, "ShapeFieldNameIndex")) Then .ShapeFieldNameIndex = CInt(GetChildValue(pChildNode, "ShapeFieldNameIndex"))
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GetChildValue(pChildNode, "ExcelFieldNameIndex")) Then .ExcelFieldNameIndex = CInt(GetChildValue(pChildNode, "ExcelFieldNameIndex"))
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GetChildValue(pChildNode, "DataColumnFieldNameIndex")) Then .DataColumnFieldNameIndex = CInt(GetChildValue(pChildNode, "DataColumnFieldNameIndex"))
                            ' Saved as 1 or 0; any numeric text converts through CBool, zero to
                            ' False and other numbers to True.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GetChildValue(pChildNode, "IsVisible")) Then .IsVisible = CBool(GetChildValue(pChildNode, "IsVisible"))
                        End With
                    End If
                Next
            End If

            pChildNode = pChildNode.NextSibling
        End While

        ' RefreshFieldNames resets every index to 1 and recounts, so the indexes read above are
        ' replaced. What carries over is the user names and visibility that drive the recount.
        RefreshFieldNames()

        Return True

    End Function

    ''' <summary>
    ''' Serialises the fields as an indented JSON array of strings, one per field taken from
    ''' clsShapeField.ToText, in list order. With OnlyVisibleFields, hidden fields are left out,
    ''' whether standard or not.
    ''' </summary>
    Public Function ToText(ByVal OnlyVisibleFields As Boolean) As String

        Dim oList As New List(Of String)
        Dim sText As String = ""

        For Each field In _FieldList
            ' AndAlso skips the visibility test entirely when all fields are wanted.
            If OnlyVisibleFields AndAlso Not field.IsVisible Then Continue For
            oList.Add(field.ToText)
        Next

        sText = Newtonsoft.Json.JsonConvert.SerializeObject(oList, Newtonsoft.Json.Formatting.Indented)

        Return sText

    End Function

    ''' <summary>
    ''' Replaces the field list with fields rebuilt from a JSON array of strings as produced by
    ''' ToText. Returns False when the JSON deserialises to Nothing and leaves the list untouched in
    ''' that case. The GUID list and the switches are not changed.
    ''' </summary>
    Public Function FromText(ByVal Text As String) As Boolean

        Dim oField As clsShapeField
        Dim oList As New List(Of String)
        Dim sText As String = ""

        ' Text that is not a valid JSON array of strings makes JsonConvert throw before the list
        ' is touched.
        oList = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of String))(Text)
        If oList Is Nothing Then Return False

        ' The list is cleared only after deserialisation has produced a list, so a failed parse
        ' keeps the old fields.
        _FieldList.Clear()
        For Each field In oList
            ' Each string goes to the clsShapeField constructor that takes text; entries whose
            ' FieldName comes back blank are dropped.
            oField = New clsShapeField(field)
            If oField.FieldName.Trim = "" Then Continue For
            _FieldList.Add(oField)
        Next

        Return True

    End Function

    ''' <summary>
    ''' Returns the inner text of the first direct child whose name matches TagName without regard
    ''' to case or surrounding spaces, or an empty string when there is none; LoadProperties treats
    ''' that empty string as "no value".
    ''' </summary>
    Private Function GetChildValue(ByVal oNode As XmlNode, ByVal TagName As String) As String
        Dim i As Integer

        For i = 0 To oNode.ChildNodes.Count - 1
            If oNode.ChildNodes(i).Name.Trim.ToLower = TagName.Trim.ToLower Then
                Return oNode.ChildNodes(i).InnerText
            End If
        Next

        Return ""

    End Function

#End Region

End Class

#End Region
