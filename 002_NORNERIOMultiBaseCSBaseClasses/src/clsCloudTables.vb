' Keeps per-table metadata for a set of database tables: table name, key field names, a numeric
' parameter, flags and dependent tables. It also keeps a queue of row keys waiting to be sent. The
' clsCloudTables constructor walks the eCloudTables values from START to NOTABLES, builds one
' clsCloudTable per value, and keeps only those that map to a table name. AddIDItems passes a
' dataset to the matching entry's AddIDItems_Work. That method formats each row key through the
' application's database connection and appends it to the entry's work list. GetAndRemoveIDItems
' then drains that list from the front in comma-joined batches, so keys must be added before they
' can be taken.
Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsCloudTable

    ''' <summary>
    ''' Replaced by the constructor argument, so the default instance only survives if the property
    ''' is never set another way.
    ''' </summary>
    Private _App As clsApplication = New clsApplication
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property


    Private _TableName As String = ""
    Private _GUID_FieldName As String = ""
    Private _ID_FieldName As String = ""
    ''' <summary>
    ''' Stays 0 only for the blank Case Else entry; tblDaten and tblTrash both use 105.
    ''' </summary>
    Private _ID_Parameter As Integer = 0
    ''' <summary>
    ''' START has no mapping in the constructor, so an instance built with it ends up with blank
    ''' names.
    ''' </summary>
    Private _CloudTable As clsCloudTables.eCloudTables = clsCloudTables.eCloudTables.START
    ''' <summary>
    ''' Ordered queue of formatted keys, appended by AddIDItems_Work and consumed from index 0 by
    ''' GetAndRemoveIDItems.
    ''' </summary>
    Private _WorkIDs As List(Of String) = New List(Of String)
    Private _NewIDs As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Defaults to True, and the constructor clears it only for the tables it lists, plus the blank
    ''' Case Else entry.
    ''' </summary>
    Private _HasFlagDeleted As Boolean = True
    Private _HasFlagDownloadQuery As Boolean = False

    ''' <summary>
    ''' Bounds-checked read of the work queue; any index below 0 or at or past the count yields an
    ''' empty string instead of an exception.
    ''' </summary>
    Default ReadOnly Property SendIDs_ID(ByVal Index As Integer) As String
        Get
            If Index < 0 Then Return ""
            If Not Index < SendIDs_Count Then Return ""
            Return _WorkIDs.Item(Index)
        End Get
    End Property

    ReadOnly Property ID_Parameter() As Integer
        Get
            Return _ID_Parameter
        End Get
    End Property

    ReadOnly Property SendIDs_Count() As Integer
        Get
            Return _WorkIDs.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the internal list object itself, so a caller that adds or removes items changes the
    ''' queue that GetAndRemoveIDItems drains.
    ''' </summary>
    ReadOnly Property SendIDs() As List(Of String)
        Get
            Return _WorkIDs
        End Get
    End Property

    ''' <summary>
    ''' Reads _NewIDs with the same out-of-range rule as SendIDs_ID, giving an empty string for a
    ''' bad index.
    ''' </summary>
    ReadOnly Property GetIDs_ID(ByVal Index As Integer) As String
        Get
            If Index < 0 Then Return ""
            If Not Index < GetIDs_Count Then Return ""
            Return _NewIDs.Item(Index)
        End Get
    End Property

    ReadOnly Property GetIDs_Count() As Integer
        Get
            Return _NewIDs.Count
        End Get
    End Property

    ReadOnly Property GetIDs() As List(Of String)
        Get
            Return _NewIDs
        End Get
    End Property


    ReadOnly Property HasFlagDeleted() As Boolean
        Get
            Return _HasFlagDeleted
        End Get
    End Property

    ReadOnly Property HasFlagDownloadQuery() As Boolean
        Get
            Return _HasFlagDownloadQuery
        End Get
    End Property

    ReadOnly Property TableName() As String
        Get
            Return _TableName
        End Get
    End Property

    ReadOnly Property GUID_FieldName() As String
        Get
            Return _GUID_FieldName
        End Get
    End Property

    ReadOnly Property ID_FieldName() As String
        Get
            Return _ID_FieldName
        End Get
    End Property

    ReadOnly Property CloudTable() As clsCloudTables.eCloudTables
        Get
            Return _CloudTable
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on every read, with fresh clsCloudDependentTable objects that share this
    ''' entry's application. Any table not named in the Select, for example tblAtlas, gets an empty
    ''' list.
    ''' </summary>
    ReadOnly Property CloudDependentTables() As List(Of BaseClasses.clsCloudDependentTable)
        Get
            Dim oList As List(Of BaseClasses.clsCloudDependentTable)

            oList = New List(Of BaseClasses.clsCloudDependentTable)

            Select Case CloudTable
                Case clsCloudTables.eCloudTables.tblAufnahme
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblAufnahmeDetails))
                Case clsCloudTables.eCloudTables.tblDaten
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblDetails))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblDatenZusatz))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblDatenAnzahl))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblRingnummerHistory))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblNestVerweise))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblRingnummerAlias))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblKorrekturElementeDaten))
                ' tblTrash gets the same seven dependent tables as tblDaten.
                Case clsCloudTables.eCloudTables.tblTrash
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblDetails))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblDatenZusatz))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblDatenAnzahl))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblRingnummerHistory))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblNestVerweise))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblRingnummerAlias))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblKorrekturElementeDaten))
                Case clsCloudTables.eCloudTables.tblGeometrie
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblGeometrieDetails))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblGeometrieOrtstypen))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblGeometrieTimeLine))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblGeometrieJournal))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblGeometrieShapeData))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblGeometrieRegionMapping))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblKorrekturElementeOrte))
                Case clsCloudTables.eCloudTables.tblBeobachter
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblRingausgabe))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblBeobachterMapping))
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblBeobachterLizenzen))
                Case clsCloudTables.eCloudTables.tblLiteratur
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblLiteraturMapping))
                Case clsCloudTables.eCloudTables.tblFiles
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblFilesMapping))
                Case clsCloudTables.eCloudTables.tblFFHLRTBewertung
                    oList.Add(New clsCloudDependentTable(_App, clsCloudTables.eCloudDependentTables.tblFFHLRTBewertungArten))
            End Select

            Return oList

        End Get
    End Property


    ''' <summary>
    ''' Maps the enum value to its table and field names. Every mapped table receives a non-blank
    ''' GUID field name, and clsCloudTables uses a blank TableName to drop values that have no
    ''' mapping.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal CloudTable As clsCloudTables.eCloudTables)

        _CloudTable = CloudTable

        _App = Application

        _WorkIDs = New List(Of String)
        _NewIDs = New List(Of String)

        Select Case CloudTable
            Case clsCloudTables.eCloudTables.tblBeobachter
                _TableName = "tblBeobachter"
                _GUID_FieldName = "GUID_Beobachter"
                _ID_FieldName = "ID_Beobachter"
                _ID_Parameter = 100
                _HasFlagDownloadQuery = True
            Case clsCloudTables.eCloudTables.tblAtlas
                _TableName = "tblAtlas"
                _GUID_FieldName = "GUID_Atlas"
                _ID_FieldName = "ID_Atlas"
                _ID_Parameter = 101
                _HasFlagDownloadQuery = True
            Case clsCloudTables.eCloudTables.tblSammlung
                _TableName = "tblSammlung"
                _GUID_FieldName = "GUID_Sammlung"
                _ID_FieldName = "ID_Sammlung"
                _ID_Parameter = 102
                _HasFlagDownloadQuery = True
            Case clsCloudTables.eCloudTables.tblDatenbankherkunft
                _TableName = "tblDatenbankherkunft"
                _GUID_FieldName = "GUID_Datenbankherkunft"
                _ID_FieldName = "ID_Datenbankherkunft"
                _HasFlagDeleted = False
                _ID_Parameter = 103
            Case clsCloudTables.eCloudTables.tblHerkunft
                _TableName = "tblHerkunft"
                _GUID_FieldName = "GUID_Herkunft"
                _ID_FieldName = "ID_Herkunft"
                _ID_Parameter = 104
                _HasFlagDownloadQuery = True
            Case clsCloudTables.eCloudTables.tblDaten
                _TableName = "tblDaten"
                _GUID_FieldName = "GUID_Daten"
                _ID_FieldName = "ID_Daten"
                _ID_Parameter = 105
                _HasFlagDownloadQuery = True
            ' Shares the GUID and ID field names and the parameter 105 with tblDaten; only the
            ' table name differs.
            Case clsCloudTables.eCloudTables.tblTrash
                _TableName = "tblTrash"
                _GUID_FieldName = "GUID_Daten"
                _ID_FieldName = "ID_Daten"
                _ID_Parameter = 105
                _HasFlagDownloadQuery = True
            Case clsCloudTables.eCloudTables.tblAufnahme
                _TableName = "tblAufnahme"
                _GUID_FieldName = "GUID_Aufnahme"
                _ID_FieldName = "ID_Aufnahme"
                _HasFlagDeleted = False
                _ID_Parameter = 106
            Case clsCloudTables.eCloudTables.tblGeometrie
                _TableName = "tblGeometrie"
                _GUID_FieldName = "GUID_Ort"
                _ID_FieldName = "ID_Ort"
                _HasFlagDeleted = False
                _ID_Parameter = 107
                _HasFlagDownloadQuery = True
            Case clsCloudTables.eCloudTables.tblFFHBewertung
                _TableName = "tblFFHBewertung"
                _GUID_FieldName = "GUID_Bewertung"
                _ID_FieldName = "ID_Bewertung"
                _HasFlagDeleted = False
                _ID_Parameter = 108
            ' Uses the same field names as tblFFHBewertung but a different parameter, 119 instead
            ' of 108.
            Case clsCloudTables.eCloudTables.tblFFHLRTBewertung
                _TableName = "tblFFHLRTBewertung"
                _GUID_FieldName = "GUID_Bewertung"
                _ID_FieldName = "ID_Bewertung"
                _HasFlagDeleted = False
                _ID_Parameter = 119
            Case clsCloudTables.eCloudTables.tblMonitoringDaten
                _TableName = "tblMonitoringDaten"
                _GUID_FieldName = "GUID_MonitoringDaten"
                _ID_FieldName = "ID_MonitoringDaten"
                _HasFlagDeleted = False
                _ID_Parameter = 110
            Case clsCloudTables.eCloudTables.tblLiteratur
                _TableName = "tblLiteratur"
                _GUID_FieldName = "GUID_Literatur"
                _ID_FieldName = "ID_Literatur"
                _ID_Parameter = 111
            Case clsCloudTables.eCloudTables.tblLockStatus
                _TableName = "tblLockStatus"
                _GUID_FieldName = "GUID_Item"
                _ID_FieldName = "ID_Item"
                _ID_Parameter = 112
            Case clsCloudTables.eCloudTables.tblFiles
                _TableName = "tblFiles"
                _GUID_FieldName = "GUID_File"
                _ID_FieldName = "ID_File"
                _HasFlagDeleted = False
                _ID_Parameter = 113
            Case clsCloudTables.eCloudTables.tblRegionen
                _TableName = "tblRegionen"
                _GUID_FieldName = "GUID_Region"
                _ID_FieldName = "ID_Region"
                _ID_Parameter = 114
                _HasFlagDownloadQuery = True
            Case clsCloudTables.eCloudTables.tblImporte
                _TableName = "tblImporte"
                _GUID_FieldName = "GUID_Import"
                _ID_FieldName = "ID_Import"
                _ID_Parameter = 115
            Case clsCloudTables.eCloudTables.tblRingserien
                _TableName = "tblRingserien"
                _GUID_FieldName = "GUID_Ringserie"
                _ID_FieldName = "ID_Ringserie"
                _ID_Parameter = 116
            Case clsCloudTables.eCloudTables.tblRinge
                _TableName = "tblRinge"
                _GUID_FieldName = "GUID_Ring"
                _ID_FieldName = "ID_Ring"
                _ID_Parameter = 117
            Case clsCloudTables.eCloudTables.tblUser
                _TableName = "tblUser"
                _GUID_FieldName = "GUID_User"
                _ID_FieldName = "ID_User"
                _ID_Parameter = 118
                _HasFlagDownloadQuery = True
            ' Reached for START, NOTABLES, the unused slot 8 and every value above NOTABLES.
            ' Blanking every field here is what makes the collection leave those values out.
            Case Else
                _TableName = ""
                _GUID_FieldName = ""
                _ID_FieldName = ""
                _HasFlagDeleted = False
                _HasFlagDownloadQuery = False
                _ID_Parameter = 0
        End Select
    End Sub


    ''' <summary>
    ''' Joins up to Count keys from the front of the work queue with commas and removes them. For
    ''' example, a queue A,B,C with Count 2 returns "A,B" and leaves C; with Count 5 it returns
    ''' "A,B,C" and leaves the queue empty.
    ''' </summary>
    Public Function GetAndRemoveIDItems(ByVal Count As Integer) As String

        Dim sStr As New StringBuilder
        Dim oCount As Integer

        ' A non-zero Count needs at least one queued key, because the first pass reads item 0
        ' before any count check.
        If Count = 0 Then Return ""

        ' The Do...Loop While body runs at least once, so a negative Count still takes one key.
        Do
            If sStr.ToString = "" Then
                sStr.Append(_WorkIDs.Item(0))
            Else
                sStr.Append("," & _WorkIDs.Item(0))
            End If
            _WorkIDs.Remove(_WorkIDs.Item(0))

            oCount += 1
            ' Stops as soon as the queue is empty, even if fewer than Count keys were taken.
            If SendIDs_Count = 0 Then Exit Do

        Loop While oCount < Count

        Return sStr.ToString

    End Function

    Private Function GuidToString(ByVal oGUID As Guid) As String

        ' Formatiere in Abhängigkeit der Datenbank 
        Return FormatGUID(oGUID.ToString, _App.Database.OLEDBConnection, ",", True)

    End Function

    Private Function IntegerToString(ByVal lInteger As Integer) As String

        Return lInteger.ToString

    End Function

    ''' <summary>
    ''' Returns the keys that this call actually queued, row keys and parent keys together, in the
    ''' order they were added. The returned list is empty when the dataset is Nothing or its first
    ''' table has no rows.
    ''' </summary>
    Public Function AddIDItems_Work(ByVal oDataset As DataSet) As List(Of String)
        Dim sGUID_Format As String = ""
        Dim sGUID As String = ""
        Dim bGUID_Converting As Boolean = False
        Dim oRES As New List(Of String)
        Dim oParents As List(Of String)
        Dim bCloseConnectionAtEnd As Boolean = False
        Dim bFirstLoad As Boolean = False
        Dim bAdd_ObjectSearch As Boolean = False

        ' Assigning the result list up front lets each early Exit Function return it empty.
        AddIDItems_Work = oRES

        If oDataset Is Nothing Then Exit Function
        ' Only the dataset's first table is read, so the dataset must contain at least one table.
        If Not (oDataset.Tables(0).Rows.Count > 0) Then Exit Function

        ' For every mapped table the GUID field name is non-blank, so the ID field path is taken
        ' only by a blank entry.
        If Not GUID_FieldName.Trim = "" Then bGUID_Converting = True

        ' Opens the shared connection only when it is closed and remembers that it did, so the
        ' close at the end does not shut a connection that a caller opened.
        If Not _App.Database.IsConnectionOpen Then
            _App.Database.OLEDBConnection.Open()
            bCloseConnectionAtEnd = True
        End If

        ' When the list starts empty, row keys are added without the Contains lookup until a
        ' parent key has been queued. This relies on the dataset holding each key only once. Once
        ' the list had entries before the call, or a parent key was queued, every row key is
        ' checked against all keys collected so far, including those added earlier in this call.
        If _WorkIDs.Count = 0 Then
            bFirstLoad = True
            bAdd_ObjectSearch = True
        End If

        For Each oRow As DataRow In oDataset.Tables(0).Rows
            If bGUID_Converting Then
                ' The key is trimmed and upper-cased before formatting. The parent lookups below
                ' receive this unformatted value, while the queue stores the formatted one.
                sGUID = NZ(oRow.Item(GUID_FieldName), "").ToString.Trim.ToUpper
                sGUID_Format = FormatGUID(sGUID, _App.Database.OLEDBConnection, ",", True)
            Else
                sGUID = NZ(oRow.Item(ID_FieldName), "").ToString.Trim.ToUpper
                sGUID_Format = sGUID
            End If

            If Not bFirstLoad Then
                bAdd_ObjectSearch = Not _WorkIDs.Contains(sGUID_Format)
            End If

            If bAdd_ObjectSearch Then

                ' Add object
                _WorkIDs.Add(sGUID_Format)
                oRES.Add(sGUID_Format)

                ' Hier nun je nach Tabelle die abhängigen Objekte auflisten und überprüfen ob sie schon in der Liste sind
                Select Case CloudTable

                    ' Only tblGeometrie and tblRegionen expand their parents. Parents are looked
                    ' up only when the row key itself was newly queued, so a row whose key was
                    ' already present does not bring its parents in again.
                    Case clsCloudTables.eCloudTables.tblGeometrie

                        ' Each parent is formatted the same way as row keys before the Contains
                        ' check, so parent and row keys compare in one format. For example, with
                        ' an empty queue and rows X then Y, where X has parent P, the queue
                        ' becomes X,P and Y is then checked against both.
                        oParents = _App.NetObjects.Functions.GetAllParentsOrteList(sGUID, _App)
                        For Each sParentGUID As String In oParents
                            If Not _WorkIDs.Contains(FormatGUID(sParentGUID, _App.Database.OLEDBConnection, ",", True)) Then
                                _WorkIDs.Add(FormatGUID(sParentGUID, _App.Database.OLEDBConnection, ",", True))
                                oRES.Add(FormatGUID(sParentGUID, _App.Database.OLEDBConnection, ",", True))
                                ' Once a parent is queued, later rows can no longer rely on the
                                ' dataset holding unique keys, so duplicate checking is switched
                                ' on for the rest of the call.
                                bFirstLoad = False
                            End If
                        Next

                    Case clsCloudTables.eCloudTables.tblRegionen

                        oParents = _App.NetObjects.Functions.GetAllParentsRegionenList(sGUID, _App)
                        For Each sParentGUID As String In oParents
                            If Not _WorkIDs.Contains(FormatGUID(sParentGUID, _App.Database.OLEDBConnection, ",", True)) Then
                                _WorkIDs.Add(FormatGUID(sParentGUID, _App.Database.OLEDBConnection, ",", True))
                                oRES.Add(FormatGUID(sParentGUID, _App.Database.OLEDBConnection, ",", True))
                                bFirstLoad = False
                            End If
                        Next

                End Select
            End If
        Next

        ' Runs only after the loop completes normally.
        If bCloseConnectionAtEnd Then _App.Database.OLEDBConnection.Close()

    End Function

End Class

Public Class clsCloudTables

    Private _App As clsApplication = New clsApplication
    ''' <summary>
    ''' Holds a timeout value that defaults to 300 and can be changed through the property below.
    ''' </summary>
    Private _CommandTimeOut As Integer = 300
    Public Property CommandTimeOut() As Integer
        Get
            Return _CommandTimeOut
        End Get
        Set(ByVal value As Integer)
            _CommandTimeOut = value
        End Set
    End Property

    ''' <summary>
    ''' The constructor does not assign this; it passes its argument only to the tables it builds.
    ''' The fallback entries returned by Item are created with whatever value this property holds.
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
    ''' Holds only entries with a non-blank TableName, in ascending enum order.
    ''' </summary>
    Private oTables As List(Of clsCloudTable)

    ''' <summary>
    ''' The constructor builds entries only for values from START to NOTABLES; value 8 has no member
    ''' and gets no entry. Values above NOTABLES are never reached by that loop, so looking them up
    ''' returns a blank fallback entry.
    ''' </summary>
    Enum eCloudTables
        START = -1
        tblAtlas = 0
        tblHerkunft = 1
        tblSammlung = 2
        tblLiteratur = 3
        tblDatenbankherkunft = 4
        tblFFHBewertung = 5
        tblFFHLRTBewertung = 6
        tblMonitoringDaten = 7
        ' Platz 8 für eine Reserve
        tblGeometrie = 9
        tblRegionen = 10
        tblBeobachter = 11
        tblFiles = 12
        tblAufnahme = 13
        tblRingserien = 14
        tblRinge = 15
        tblTrash = 16
        tblDaten = 17
        tblLockStatus = 18
        tblUser = 19
        tblImporte = 20
        ''' <summary>
        ''' Upper bound of the constructor loop and the value used to build blank fallback entries.
        ''' </summary>
        NOTABLES = 21
        tblMonitoringGebietsgruppenFlaechen = 101
        DbInfo = 102
        tblMasterText = 103
        tblParameter = 104
        tblOrte = 105
        ORTE_GEMARKUNG = 106
        tblAnspr = 107
        tblSchaeden10_V1 = 108
        tblVorhaben = 109
        Projekt_Dokument = 110
        Projekt_Plan = 111
        Projekt_TR = 112
        Projekt_Vermessung = 113
        tblPruefungTrinkW = 114
        tblAdressen = 115
        tblMasterCheckListItem = 116
    End Enum

    ''' <summary>
    ''' These values select the dependent tables listed by clsCloudTable.CloudDependentTables.
    ''' </summary>
    Enum eCloudDependentTables
        START = 0
        tblAufnahmeDetails = 1
        tblDatenZusatz = 2
        tblDetails = 3
        tblGeometrieDetails = 4
        tblGeometrieOrtstypen = 5
        tblGeometrieTimeLine = 6
        tblRingnummerHistory = 7
        tblRingausgabe = 8
        tblLiteraturMapping = 9
        tblBeobachterMapping = 10
        tblBeobachterLizenzen = 11
        tblGeometrieRegionMapping = 12
        tblGeometrieShapeData = 13
        tblNestVerweise = 14
        tblRingnummerAlias = 15
        tblFilesMapping = 16
        tblKorrekturElementeDaten = 17
        tblKorrekturElementeOrte = 18
        tblDatenAnzahl = 19
        tblGeometrieJournal = 20
        tblFFHLRTBewertungArten = 21
        NOTABLES = 22
        tblDatenBeobachter = 101
        tblDatenFiles = 102
    End Enum

    ''' <summary>
    ''' Counts entries with a non-blank name. The constructor stores only such entries, so with the
    ''' shown mappings this gives 20: values 0 to 7 and 9 to 20.
    ''' </summary>
    ReadOnly Property Count() As Integer
        Get
            Dim oValue As Integer = 0

            For Each oTable As clsCloudTable In oTables
                If Not oTable.TableName.Trim = "" Then
                    oValue += 1
                End If
            Next

            Return oValue
        End Get
    End Property


    ''' <summary>
    ''' Positional access by enum order among the named entries. Because slot 8 is missing, index 7
    ''' is tblMonitoringDaten and index 8 is tblGeometrie.
    ''' </summary>
    Default ReadOnly Property Item(ByVal Index As Integer) As clsCloudTable
        Get
            Dim lCount As Integer = -1

            ' Out-of-range indexes return a new blank entry instead of throwing. That entry is not
            ' stored, so keys added to it are not kept in the collection.
            If Index < 0 Then Return New clsCloudTable(Application, eCloudTables.NOTABLES)
            If Not Index < Count Then Return New clsCloudTable(Application, eCloudTables.NOTABLES)

            For Each oTable As clsCloudTable In oTables
                If Not oTable.TableName.Trim = "" Then
                    lCount += 1
                    If lCount = Index Then Return oTable
                End If
            Next

            Return New clsCloudTable(Application, eCloudTables.NOTABLES)

        End Get
    End Property


    ''' <summary>
    ''' Returns the first entry whose CloudTable matches. Unmapped values such as START, NOTABLES or
    ''' tblOrte get a new blank entry that is not kept.
    ''' </summary>
    Default ReadOnly Property Item(ByVal Table As eCloudTables) As clsCloudTable
        Get
            For Each oTable As clsCloudTable In oTables
                If oTable.CloudTable = Table Then Return oTable
            Next
            Return New clsCloudTable(Application, eCloudTables.NOTABLES)
        End Get
    End Property

    ''' <summary>
    ''' Sums the queued keys over all tables, for example to see whether anything is still waiting
    ''' to be sent.
    ''' </summary>
    ReadOnly Property CountWorkIDs() As Integer
        Get

            Dim oRes As Integer = 0

            For Each oTable As clsCloudTable In oTables
                If oTable IsNot Nothing Then
                    oRes += oTable.SendIDs_Count
                End If
            Next

            Return oRes

        End Get
    End Property


    ''' <summary>
    ''' Tries every value from START (-1) through NOTABLES (21): 23 constructions, of which the
    ''' blank ones are dropped.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        Dim oTable As clsCloudTable
        Dim eTableEnum As eCloudTables

        oTables = New List(Of clsCloudTable)
        oTables.Clear()

        eTableEnum = eCloudTables.START
        ' Because the loop steps by 1 through the numeric range, it also builds an entry for the
        ' unnamed value 8, which is then dropped for its blank name.
        Do

            oTable = New clsCloudTable(Application, eTableEnum)
            If Not oTable.TableName.Trim = "" Then
                oTables.Add(oTable)
            End If

            ' Incrementing the enum variable steps through raw integers, not only through the
            ' declared members.
            eTableEnum += 1
        Loop While eTableEnum <= eCloudTables.NOTABLES


    End Sub

    ''' <summary>
    ''' Routes the dataset to the entry for Table. For a value without a stored entry, Item returns
    ''' a new blank instance, so the keys go into a work list that no other part of the collection
    ''' can reach.
    ''' </summary>
    Public Sub AddIDItems(ByVal Table As eCloudTables, ByVal oDataset As DataSet)

        Dim oDuplicated As List(Of String)

        oDuplicated = Item(Table).AddIDItems_Work(oDataset)

    End Sub
End Class
