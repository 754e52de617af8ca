' Imports a FloraMV XML export of plant observations into the tables tblDaten, tblDatenZusatz,
' tblBeobachter and tblDetails. StartImport opens the file, lets the user choose a range of sample
' elements and shows a progress form. ImportData then loads lookup lists, maps XML person entries
' to observers (ImportBeobachter), and turns each sample's occurrences into rows
' (ImportBeobachtungen, which calls ImportBeobachtung per occurrence). The rows are gathered in
' in-memory DataTables and bulk-inserted in batches by StoreBulkTables. _WorkState is shared by
' all steps: the progress form's cancel button sets CancelQuestioned, and any step that stops sets
' NoImport, which makes ImportData skip the remaining steps. Outcomes are reported through
' ImportErrors, ImportStat and the WorkDone and WorkCanceled events.
Option Strict Off
Option Explicit On

Imports NORNERIO.MultiBaseCS.Import
Imports NORNERIO.Standard.GIS

''' <summary>
''' To use it, construct it with the application object, set FileName, GUID_Import and ShowProgress
''' as needed, then call StartImport. The same instance can start another import once WorkState is
''' back at NoImport.
''' </summary>
Public Class clsImport_FloraMV
    ''' <summary>
    ''' PROJ.4 definition of geographic WGS84, passed to the TK25 lookups in UpdateCoords, so the
    ''' coordinates sent and received there are longitude/latitude in degrees.
    ''' </summary>
    Private Const cPROJ4WGS84 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "

#Region "Locale Structures"
    ''' <summary>
    ''' One person entry from the XML. Key is the person id used in the file's recorders and
    ''' determiners lists, UserName is "Last, First", and GUID_Beobachter stays empty until a
    ''' database observer matches or GetGUID_Beobachter creates one.
    ''' </summary>
    Private Structure FloraMVBeobachter
        Dim Key As String
        Dim Name As String
        Dim Vorname As String
        Dim UserName As String
        Dim GUID_Beobachter As String
    End Structure


    ''' <summary>
    ''' Working record for one occurrence. A single instance is cleared per sample and its species
    ''' fields are reset per occurrence. X and Y hold WGS84 longitude and latitude, MTB and Raster
    ''' hold the TK25 sheet and raster, and Genauigkeit stays Nothing unless a numeric precision
    ''' came with coordinates.
    ''' </summary>
    Private Structure FloraMVItem
        Dim Datum As Date?
        Dim Monat As Integer
        Dim Jahr As Integer
        Dim ID_Art As Integer
        Dim ID_Kategorie As Integer
        Dim DummyArt As String
        Dim Erfassungsname As String
        Dim GUID_Daten As String
        Dim GUID_Beobachter As String
        Dim GUID_Bestimmer As String
        Dim GUID_Group As String
        Dim Ortsbezeichnung As String
        Dim WeitereBeobachter As String
        Dim MTB As Integer
        Dim Raster As Integer
        Dim X As Double
        Dim Y As Double
        Dim ID_Toleranz As Integer
        Dim Merkmal As String
        Dim Bemerkung As String
        Dim Quelle As String
        Dim Genauigkeit As Integer?
        Dim GISCode As String
    End Structure
#End Region

#Region "Locale Declarations"
    ''' <summary>
    ''' Declared WithEvents so the form's CancelClicked reaches _Progress_CancelClicked. It is
    ''' Nothing when ShowProgress is False or after the import has ended, which is why each use
    ''' checks it first.
    ''' </summary>
    Private WithEvents _Progress As Standard.Components.Forms.frmProgress

    ''' <summary>
    ''' XML person id mapped to observer data. ImportBeobachter fills it, GetBeobachter reads it and
    ''' GetGUID_Beobachter updates entries when it creates an observer row.
    ''' </summary>
    Private _Mapping_Beobachter As New Dictionary(Of String, FloraMVBeobachter)
    ''' <summary>
    ''' GermanSL taxon id mapped to the local ID_Art, loaded from tblArtenIDMapping by
    ''' FillMappingTables.
    ''' </summary>
    Private _Mapping_Arten As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Lookup cache keyed by the lowercased taxonRef text or the lowercased Erfassungsname. A value
    ''' is either a resolved ID_Art or -1 for a name that could not be resolved, so each name is
    ''' searched with ArtFromString at most once per import.
    ''' </summary>
    Private _Mapping_Arten_Founded As New Hashtable


    ''' <summary>
    ''' Pending rows for the four target tables. Each table gets its schema from a "SELECT * ...
    ''' WHERE 1=0" query and is written and replaced by StoreBulkTables.
    ''' </summary>
    Private _Bulk_tblDaten As DataTable = Nothing
    Private _Bulk_tblDatenZusatz As DataTable = Nothing
    Private _Bulk_tblBeobachter As DataTable = Nothing
    Private _Bulk_tblDetails As DataTable = Nothing

    ''' <summary>
    ''' GUIDs already in tblDaten, tblTrash and tblDeletedRecords. Occurrence uuids are compared
    ''' against them after FormatGUID_Std, so the stored values must be in that same format.
    ''' </summary>
    Private _List_GUID_Daten As List(Of String) = Nothing
    Private _List_GUID_Trash As List(Of String) = Nothing
    Private _List_GUID_Deleted As List(Of String) = Nothing

    ''' <summary>
    ''' Last ID handed out. Both start at the table's DMax, are incremented per new row, and are
    ''' reloaded from the database after their table has been flushed.
    ''' </summary>
    Private _ID_Daten As Integer = 0
    Private _ID_Beobachter As Integer = 0
    ''' <summary>
    ''' Counts observations since the last StoreBulkTables(False) call made by ImportBeobachtung.
    ''' </summary>
    Private _StoreCounter As Integer = 0

    ''' <summary>
    ''' Caches for UpdateCoords. MTB_Coords maps "MTB/Raster" to the raster's WGS84 center, and the
    ''' other two map a rounded "X-Y" key to the sheet and raster value. ImportData does not clear
    ''' them, so entries last for the life of the instance.
    ''' </summary>
    Private _MemoryTable_MTB_Coords As New Dictionary(Of String, NetTopologySuite.Geometries.Coordinate)
    Private _MemoryTable_Coords_Raster As New Dictionary(Of String, Integer)
    Private _MemoryTable_Coords_MTB As New Dictionary(Of String, Integer)

    Private _ShowProgress As Boolean = True

    ''' <summary>
    ''' Number of samples in the chosen range, set by StartImport. It is used as the maximum of the
    ''' progress bar.
    ''' </summary>
    Private _CountBeobachtungen As Integer
    Private _FileName As String
    Private _App As BaseClasses.clsApplication

    Private _GUID_User As String = ""
    Private _GUID_Import As String = ""

    ''' <summary>
    ''' XPath state shared by all steps. _XmlNI is reassigned by each step to its own node set, so
    ''' steps must not run interleaved.
    ''' </summary>
    Private _XmlPath As System.Xml.XPath.XPathDocument
    Private _XMLNavi As System.Xml.XPath.XPathNavigator
    Private _XmlNI As System.Xml.XPath.XPathNodeIterator
    Private _NameMrg As System.Xml.XmlNamespaceManager
    ''' <summary>
    ''' Either "" or "x:". StartImport chooses it, and every later XPath query puts it in front of
    ''' each element name.
    ''' </summary>
    Private _NameSpace As String = ""

    Private _ImportErrors As New List(Of Standard.Components.clsLogItem)
    Private _ImportState As New clsImportStat
    ''' <summary>
    ''' Moves from NoImport to InProgress in ImportData, may become CancelQuestioned through the
    ''' cancel button, and returns to NoImport when the import ends, fails or is cancelled.
    ''' </summary>
    Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport

    Private _CancelQuery As Boolean = False

#End Region

#Region "Events and Event Handling"
    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' The flag is set only after the user confirms. The import loops check it once per person or
    ''' sample, so a cancel takes effect at the next element. Exceptions from the dialog are
    ''' ignored.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Try
            If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                _WorkState = clsEnums.eImportState.CancelQuestioned
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Properties"
    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property

    Public ReadOnly Property ImportErrors() As List(Of Standard.Components.clsLogItem)
        Get
            Return _ImportErrors
        End Get
    End Property
    Public ReadOnly Property ImportStat() As clsImportStat
        Get
            Return _ImportState
        End Get
    End Property

    ''' <summary>
    ''' The value is trimmed when set, so the setter needs a non-null string. When it is non-empty
    ''' it is written to every tblDaten row as GUID_Import.
    ''' </summary>
    Public Property GUID_Import() As String
        Get
            Return _GUID_Import
        End Get
        Set(ByVal Value As String)
            _GUID_Import = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Trimmed like the other string properties. The rows written by ImportBeobachtung take
    ''' GUID_User from the application's current user instead.
    ''' </summary>
    Public Property GUID_User() As String
        Get
            Return _GUID_User
        End Get
        Set(ByVal Value As String)
            _GUID_User = Value.Trim
        End Set
    End Property

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' Path of the XML file that StartImport loads. Trimmed when set.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value.Trim
        End Set
    End Property


    Public Property WorkState() As clsEnums.eImportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eImportState)
            _WorkState = Value
        End Set
    End Property

    ''' <summary>
    ''' Both values are read from the shared clsImportStat. NumToWork is the size of the selected
    ''' range of samples.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _ImportState.NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _ImportState.NumDone
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Runs the whole import synchronously. It returns Cancel if an import is already active, the
    ''' file is missing or has no samples, the user closes the range dialog, or an exception occurs.
    ''' Otherwise it returns Successful after ImportData.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        Try
            ' Refuses to start while this instance is importing or still handling a cancel.
            If _WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel

            _XmlPath = Nothing

            If System.IO.File.Exists(_FileName) = False Then
                System.Windows.Forms.MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Importdatei ist nicht vorhanden.",
                                                    _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                Return clsEnums.eImportResult.Cancel
            End If

            ' The whole file is loaded into an XPathDocument. Every later Select runs on this
            ' navigator and namespace manager.
            _XmlPath = New System.Xml.XPath.XPathDocument(_FileName)
            _XMLNavi = _XmlPath.CreateNavigator()
            _NameMrg = New System.Xml.XmlNamespaceManager(_XMLNavi.NameTable)
            ' Registers the prefix "x" for the FloraMV schema namespace so that "x:"-prefixed
            ' queries can match namespaced elements.
            _NameMrg.AddNamespace("x", "https://static.multibasecs.de/FloraMV/XML/v1.1/schema.xsd")

            'Save Beobachtungen
            _XMLNavi.MoveToRoot()
            _ImportState.NumToWork = 0
            _NameSpace = ""
            ' The first query uses no prefix, which matches only if the file's elements are in no
            ' namespace. If it finds nothing, the query is repeated with "x:" and that prefix is
            ' kept for all later queries.
            _XmlNI = _XMLNavi.Select("//sample", _NameMrg)
            _CountBeobachtungen = _XmlNI.Count
            If _CountBeobachtungen = 0 Then
                _NameSpace = "x:"
                _XmlNI = _XMLNavi.Select("//" & _NameSpace & "sample", _NameMrg)
                _CountBeobachtungen = _XmlNI.Count
            End If

            ' Indexes are zero-based. For example, 50 samples give Max 49 and a default range of 0
            ' to 49.
            _ImportState.IndexDaten_Max = _XmlNI.Count - 1
            _ImportState.IndexDaten_Current = 0
            _ImportState.IndexDaten_Start = 0
            _ImportState.IndexDaten_End = _ImportState.IndexDaten_Max
            _ImportState.UseTransaction = True

            If _CountBeobachtungen = 0 Then
                System.Windows.Forms.MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es sind keine Daten zum Importieren vorhanden.",
                        _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                Return clsEnums.eImportResult.Cancel
            End If


            ' The dialog lets the user pick the first and last sample index and whether to use a
            ' transaction. OnlyNew is forced on and cannot be changed.
            Dim fpc As New frmXMLSplitter
            With fpc
                .MaxIndex = _ImportState.IndexDaten_Max
                .OnlyNewEnabled = False
                .OnlyNew = True
                If .ShowDialog() = DialogResult.OK Then
                    _ImportState.IndexDaten_Start = .Index_Start
                    _ImportState.IndexDaten_End = .Index_Ende
                    ' An end index past the last sample is clamped. A start index is taken as
                    ' given.
                    If _ImportState.IndexDaten_End > _ImportState.IndexDaten_Max Then _ImportState.IndexDaten_End = _ImportState.IndexDaten_Max
                    _ImportState.UseTransaction = .UseTransaktion

                    ' The range is inclusive. For example, Start 10 and End 19 give 10 samples.
                    _CountBeobachtungen = (_ImportState.IndexDaten_End - _ImportState.IndexDaten_Start) + 1
                Else
                    Return clsEnums.eImportResult.Cancel
                End If
            End With

            _ImportState.NumToWork = _CountBeobachtungen

            ' The progress form is created only when ShowProgress is True. Otherwise _Progress
            ' stays Nothing and every progress update is skipped.
            If _ShowProgress = True Then
                _Progress = New Standard.Components.Forms.frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = Me.NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "FloraMV-Import wird vorbereitet... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
            End If

            ' ImportData catches its own errors and reports them by message box. Cancellation is
            ' reported through the events. Successful here therefore only means that ImportData
            ' returned.
            ImportData()

            Return clsEnums.eImportResult.Successful
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message,
                                                _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Return clsEnums.eImportResult.Cancel
        End Try

    End Function
#End Region

#Region "Locale Methods"
    ''' <summary>
    ''' Loads the GermanSL-to-ID_Art mapping, registers those species with ArtData, and loads the
    ''' three GUID lists used for duplicate checks. Any exception is ignored.
    ''' </summary>
    Private Sub FillMappingTables()
        Try
            _Mapping_Arten.Clear()

            Dim ds As DataSet
            Dim ID_Art As Integer

            ' On the SQL Server variants the SubSystem column is compared through UPPER on both
            ' sides. Other database systems use a plain equality test.
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                          "SELECT ID_Art AS ID_Art, ID_Art_SubSystem AS ID_Art_SubSystem FROM tblArtenIDMapping WHERE UPPER(SubSystem)=UPPER('GermanSL')", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                Case Else
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                      "SELECT ID_Art AS ID_Art, ID_Art_SubSystem AS ID_Art_SubSystem FROM tblArtenIDMapping WHERE SubSystem='GermanSL'", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            End Select

            For Each dr As DataRow In ds.Tables(0).Rows
                ID_Art = Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art"), 0)
                ID_Art = _App.NetObjects.Functions.GetValidID_Art(_App, ID_Art)

                ' When several mapping rows share a GermanSL id, the first row read is kept and
                ' the later ones are ignored.
                If _Mapping_Arten.ContainsKey(Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art_SubSystem"), 0)) = False Then
                    _Mapping_Arten.Add(Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art_SubSystem"), 0), Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art"), 0))
                End If
            Next

            ' Passes the same GermanSL subquery as a filter to ArtData.AddArtData, so that call
            ' covers exactly the species in the mapping.
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                    _App.NetObjects.ArtData.AddArtData("ID_Art IN (SELECT ID_Art FROM tblArtenIDMapping WHERE UPPER(SubSystem)=UPPER('GermanSL'))", _App.Database.OLEDBConnection, _App.Database.OLEDBTransaction)
                Case Else
                    _App.NetObjects.ArtData.AddArtData("ID_Art IN (SELECT ID_Art FROM tblArtenIDMapping WHERE SubSystem='GermanSL')", _App.Database.OLEDBConnection, _App.Database.OLEDBTransaction)
            End Select

            ' Existing GUIDs are read once here. Observations added during this import are not
            ' added to the lists.
            _List_GUID_Daten = _App.NetObjects.Functions.GetAllGUIDValues(_App, "tblDaten", "GUID_Daten")
            _List_GUID_Trash = _App.NetObjects.Functions.GetAllGUIDValues(_App, "tblTrash", "GUID_Daten")
            _List_GUID_Deleted = _App.NetObjects.Functions.GetAllGUIDValues(_App, "tblDeletedRecords", "GUID_DR")

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Reads every person element and records, for each person id, either the matching existing
    ''' observer or the name data for a new one. New observers are created later, only when an
    ''' observation refers to them.
    ''' </summary>
    Private Sub ImportBeobachter()
        Dim ds As DataSet = Nothing
        Dim drs() As DataRow
        Dim mBeoObs As FloraMVBeobachter
        Dim LastName As String = ""
        Dim FirstName As String = ""
        Dim UserName As String = ""
        Dim KeyValue As String = ""

        Try
            ' All observers are read in one query. Matching is then done in memory with
            ' DataTable.Select.
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                              "SELECT GUID_Beobachter, Beobachter, Vorname, Nachname FROM tblBeobachter", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            If ds Is Nothing Then Exit Sub

            ' Selects person elements anywhere in the document, not only under a particular
            ' parent.
            _XmlNI = _XMLNavi.Select("//" & _NameSpace & "person", _NameMrg)

            If _Progress IsNot Nothing Then
                With _Progress
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = _XmlNI.Count
                    .InfoText = "Flora-MV Daten (Beobachter) werden importiert... Bitte warten..."
                End With
            End If

            ' Cancellation is checked before each person. On cancel the progress form is closed
            ' and WorkCanceled is raised. No rows have been written at that point.
            Do While _XmlNI.MoveNext()
                If _WorkState = clsEnums.eImportState.CancelQuestioned Then
                    _WorkState = clsEnums.eImportState.NoImport
                    If _Progress IsNot Nothing Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                    End If
                    RaiseEvent WorkCanceled()
                    Exit Sub
                End If

                LastName = ""
                FirstName = ""
                KeyValue = ""

                ' The id is taken from InnerXml, which returns the markup text. The names are
                ' taken from Value, which returns the text with entities decoded.
                If _XmlNI.Current.SelectSingleNode(_NameSpace & "id", _NameMrg) IsNot Nothing Then
                    KeyValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "id", _NameMrg).InnerXml.Trim
                End If

                If _XmlNI.Current.SelectSingleNode(_NameSpace & "lastName", _NameMrg) IsNot Nothing Then
                    LastName = _XmlNI.Current.SelectSingleNode(_NameSpace & "lastName", _NameMrg).Value.Trim
                End If

                If _XmlNI.Current.SelectSingleNode(_NameSpace & "firstName", _NameMrg) IsNot Nothing Then
                    FirstName = _XmlNI.Current.SelectSingleNode(_NameSpace & "firstName", _NameMrg).Value.Trim
                End If

                ' Any literal "&amp;" text is removed here. The other replacements turn UTF-8 byte
                ' pairs read as single-byte characters back into ü and ö. No other characters are
                ' repaired.
                LastName = LastName.Replace("Ã¼", "ü")
                FirstName = FirstName.Replace("Ã¼", "ü")
                LastName = LastName.Replace("Ã¶", "ö")
                FirstName = FirstName.Replace("Ã¶", "ö")
                LastName = LastName.Replace("&amp;", "")
                FirstName = FirstName.Replace("&amp;", "")

                ' For example, lastName "Meier" and firstName "Anna" give "Meier, Anna". With no
                ' first name the result is just "Meier".
                UserName = LastName
                If FirstName.Trim <> "" Then
                    UserName = UserName & ", " & FirstName
                End If

                ' Persons without an id or without any name get no mapping entry, so recorder ids
                ' that point to them later yield no observer.
                If KeyValue.Trim = "" Or UserName.Trim = "" Then
                    If _Progress IsNot Nothing Then
                        _Progress?.PerformStep()
                    End If
                    Continue Do
                End If

                ' A person matches an observer whose Beobachter equals the combined name, or whose
                ' Vorname and Nachname both equal the parts. Single quotes are doubled to keep the
                ' filter string valid. The first matching row is used.
                drs = ds.Tables(0).Select("Beobachter LIKE '" & UserName.Replace("'", "''") & "' OR (Vorname LIKE '" & FirstName.Replace("'", "''") & "' AND Nachname LIKE '" & LastName.Replace("'", "''") & "')")
                ' With no match the GUID stays empty, so GetGUID_Beobachter creates the observer
                ' row on first use. A person that is never referenced produces no row.
                If drs.Length = 0 Then
                    mBeoObs.Name = LastName
                    mBeoObs.Vorname = FirstName
                    mBeoObs.Key = KeyValue
                    mBeoObs.UserName = UserName
                    mBeoObs.GUID_Beobachter = ""
                    ' Dictionary.Add throws on a person id that appears twice. The exception
                    ' reaches the Catch below and ends the import.
                    _Mapping_Beobachter.Add(KeyValue, mBeoObs)
                Else
                    ' For a matched person the names stored in the database replace the names from
                    ' the file.
                    mBeoObs.Name = Standard.Components.clsGlobalFunctions.NZ(drs(0).Item("Nachname").ToString, "")
                    mBeoObs.Vorname = Standard.Components.clsGlobalFunctions.NZ(drs(0).Item("Vorname").ToString, "")
                    mBeoObs.Key = KeyValue
                    mBeoObs.UserName = Standard.Components.clsGlobalFunctions.NZ(drs(0).Item("Beobachter").ToString, "")
                    mBeoObs.GUID_Beobachter = Standard.Components.clsGlobalFunctions.NZ(drs(0).Item("GUID_Beobachter").ToString, "")
                    _Mapping_Beobachter.Add(KeyValue, mBeoObs)
                End If

                If _Progress IsNot Nothing Then
                    _Progress?.PerformStep()
                End If
            Loop

        Catch ex As Exception
            ' Setting NoImport here makes ImportData skip the observation step and the final
            ' flush.
            _WorkState = clsEnums.eImportState.NoImport
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message,
                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If ds IsNot Nothing Then
                ds?.Dispose()
                ds = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the display name for a person id, used for the additional recorders. Unknown ids and
    ''' entries without a name give "".
    ''' </summary>
    Private Function GetBeobachter(ByVal sKey As String) As String
        Try
            If _Mapping_Beobachter.ContainsKey(sKey.Trim) = False Then Return ""

            Dim mItem As FloraMVBeobachter = _Mapping_Beobachter.Item(sKey)

            If mItem.UserName.Trim <> "" Then
                'Gefunden
                Return mItem.UserName
            End If

            Return ""
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Returns the observer GUID for a person id and creates a tblBeobachter row the first time an
    ''' unmatched person is needed. Unknown ids give "", which leaves the observer column unset.
    ''' </summary>
    Private Function GetGUID_Beobachter(sKey As String) As String
        Dim mItem As FloraMVBeobachter
        Dim dr As DataRow
        Dim sGUID As String = ""

        Try
            If _Mapping_Beobachter.ContainsKey(sKey.Trim) = False Then Return ""

            mItem = _Mapping_Beobachter.Item(sKey)

            If mItem.GUID_Beobachter.Trim <> "" Then
                'Gefunden
                Return mItem.GUID_Beobachter
            End If

            'Neuen Beobachter anlegen
            _Mapping_Beobachter.Remove(sKey)

            sGUID = Guid.NewGuid.ToString
            ' IDs continue from the DMax loaded in ImportData or after the last observer flush.
            _ID_Beobachter += 1

            dr = _Bulk_tblBeobachter.NewRow
            With dr
                .Item("ID_Beobachter") = _ID_Beobachter
                .Item("GUID_Beobachter") = sGUID
                .Item("Beobachter") = mItem.UserName
                .Item("Vorname") = mItem.Vorname
                .Item("Nachname") = mItem.Name
                .Item("Date_Create") = Now
                .Item("Date_Changed") = Now
                .Item("Date_Insert") = Now
                .Item("Flag") = False
                .Item("Flag_Deleted") = False
                .Item("Flag_Visible") = True
                .Item("Flag_Service") = False
                .Item("Flag_OnlineAuskunft") = False
                .Item("Flag_eMail_OnlineAuskunft") = False
            End With
            _Bulk_tblBeobachter.Rows.Add(dr)

            ' FloraMVBeobachter is a structure, so mItem is a copy. The entry was removed above
            ' and is stored again here with the new GUID, so the next call for this key returns
            ' the GUID instead of creating another row.
            mItem.GUID_Beobachter = sGUID
            _Mapping_Beobachter.Add(sKey, mItem)

            Return mItem.GUID_Beobachter

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Walks all samples, skips those outside the chosen index range, and builds one FloraMVItem
    ''' per occurrence from the sample's date, position, observers and the occurrence's species. It
    ''' returns False on cancel or error and True otherwise.
    ''' </summary>
    Private Function ImportBeobachtungen() As Boolean
        Dim tItem As FloraMVItem = New FloraMVItem
        Dim clsArt As BaseClasses.clsArt = New BaseClasses.clsArt(_App)
        Dim xPNI As System.Xml.XPath.XPathNodeIterator

        Dim AttValue As String = ""
        Dim sKey() As String
        Dim StringValue1 As Double
        Dim StringValue2 As Double

        Dim IntValue As Integer

        Dim BeoCounter As Integer = 0
        Dim StoreWorkStep As Double = 0
        Dim BeoName As String = ""
        Dim ThreadTicker As Long = 0
        Dim ThreadWorker As Integer = 0
        Dim bFirstBeo As Boolean = False
        Dim MTBString As String = ""
        Dim SampleIndex As Integer = 0

        Try
            _StoreCounter = 0

            ' The query runs over all samples again. The range is applied by counting in the loop
            ' below.
            _XmlNI = _XMLNavi.Select("//" & _NameSpace & "sample", _NameMrg)

            If _Progress IsNot Nothing Then
                With _Progress
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = _CountBeobachtungen
                    .Increment = 1
                    .InfoText = "Flora-MV Daten (Beobachtungen) werden importiert... Bitte warten..."
                End With
            End If

            Do While _XmlNI.MoveNext()
                ' IndexDaten_Current counts samples from 0. For example, with Start 2, samples 0
                ' and 1 only advance the counter, and the loop returns as soon as the counter
                ' passes End.
                If _ImportState.IndexDaten_Current < _ImportState.IndexDaten_Start Then
                    _ImportState.IndexDaten_Current += 1
                    Continue Do
                End If
                If _ImportState.IndexDaten_Current > _ImportState.IndexDaten_End Then
                    Return True
                End If
                SampleIndex = _ImportState.IndexDaten_Current

                If ThreadTicker = 0 Then
                    ThreadTicker = Now.Ticks
                    ThreadWorker = 0
                End If

                ' Cancel is checked once per sample. The rows gathered so far are sent here, and
                ' returning with NoImport makes ImportData skip its final flush.
                If _WorkState = clsEnums.eImportState.CancelQuestioned Then
                    StoreBulkTables(True)
                    _WorkState = clsEnums.eImportState.NoImport
                    If _Progress IsNot Nothing Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                    End If
                    RaiseEvent WorkCanceled()
                    Return False
                End If

                ' Clears every field, so no value from the previous sample carries over.
                ClearFloraMVItem(tItem)

                ' The sample uuid becomes GUID_Group for all occurrences of the sample, which
                ' links them.
                If _XmlNI.Current.SelectSingleNode(_NameSpace & "uuid", _NameMrg) IsNot Nothing Then
                    tItem.GUID_Group = _XmlNI.Current.SelectSingleNode(_NameSpace & "uuid", _NameMrg).InnerXml.Trim
                End If

                If _XmlNI.Current.SelectSingleNode(_NameSpace & "comment", _NameMrg) IsNot Nothing Then
                    tItem.Bemerkung = _XmlNI.Current.SelectSingleNode(_NameSpace & "comment", _NameMrg).Value.Trim
                End If

                ' One-letter or full project codes become normalized source names, compared
                ' without regard to case. Any other value is stored as written.
                If _XmlNI.Current.SelectSingleNode(_NameSpace & "project", _NameMrg) IsNot Nothing Then
                    'Kategorie
                    Select Case _XmlNI.Current.SelectSingleNode(_NameSpace & "project", _NameMrg).InnerXml.Trim.ToLower
                        Case "o", "online"
                            tItem.Quelle = "Online"
                        Case "r", "raster"
                            tItem.Quelle = "Raster"
                        Case "l", "literatur"
                            tItem.Quelle = "Literatur"
                        Case "h", "herbar"
                            tItem.Quelle = "Herbar"
                        Case "k", "kartei"
                            tItem.Quelle = "Kartei"
                        Case Else
                            tItem.Quelle = _XmlNI.Current.SelectSingleNode(_NameSpace & "project", _NameMrg).InnerXml.Trim
                    End Select
                End If

                ' The type attribute decides how the date text is read. A missing date element
                ' leaves Datum Nothing and Monat and Jahr at 0.
                If _XmlNI.Current.SelectSingleNode(_NameSpace & "date", _NameMrg) IsNot Nothing Then
                    AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "date", _NameMrg).GetAttribute("type", "").Trim

                    Select Case AttValue.Trim.ToLower
                        Case "D".Trim.ToLower   '== Y-M-D : wird später berechnet
                            AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "date", _NameMrg).InnerXml.Trim
                            ' IsDate and the implicit conversion follow the current culture. Text
                            ' that IsDate rejects leaves Datum Nothing.
                            If IsDate(AttValue) Then
                                tItem.Datum = AttValue
                            End If

                        Case "-Y".Trim.ToLower   '== Y - Jahr mit Sternchen
                            AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "date", _NameMrg).InnerXml.Trim
                            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(AttValue) Then
                                ' Both year types store only Jahr. Monat stays 0 and Datum stays
                                ' Nothing.
                                tItem.Jahr = AttValue
                            End If

                        Case "Y".Trim.ToLower   '== Y - Jahr ohne Sternchen
                            AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "date", _NameMrg).InnerXml.Trim
                            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(AttValue) Then
                                tItem.Jahr = AttValue
                            End If

                        ' The first part is taken as the month unless it exceeds 12: "05-1998"
                        ' gives Monat 5 and Jahr 1998.
                        Case "O".Trim.ToLower   '== Y-M - Formate: Monat-Jahr, Jahr-Monat!
                            AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "date", _NameMrg).InnerXml.Trim
                            sKey = AttValue.Split("-")
                            If sKey.Length > 1 Then
                                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey(0)) And Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey(1)) Then
                                    'Wenn 4 >12 dann sKey(0) = Jahr sonst sKey(1) = Jahr, wir nehmen an das alle unter 12 Monate sind
                                    If CInt(sKey(0)) > 12 Then
                                        ' For example, "1998-05" has a first part greater than 12,
                                        ' so Jahr is 1998 and Monat is 5.
                                        tItem.Jahr = sKey(0)
                                        tItem.Monat = sKey(1)
                                    Else
                                        tItem.Monat = sKey(0)
                                        tItem.Jahr = sKey(1)
                                    End If
                                End If
                            End If

                        ' For example, "1998-05-01 to 1998-05-31" becomes "1998-05-01 #
                        ' 1998-05-31", and the end date "1998-05-31" is used. Every "to" in the
                        ' text is replaced, not only the separator.
                        Case "DD".Trim.ToLower   '== fromYMD to YMD (IGNF)
                            AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "date", _NameMrg).InnerXml.Trim
                            AttValue = AttValue.Replace("to", "#")
                            sKey = AttValue.Split("#")
                            If sKey.Length > 1 Then
                                If IsDate(sKey(1).Trim) Then
                                    tItem.Datum = sKey(1).Trim
                                End If
                            End If
                        ' Other types and an empty type import no date.
                        Case Else
                            'Nordhessen/A&E/ohne Datum

                    End Select
                End If

                AttValue = ""
                ' The reference system decides whether a TK25 sheet or a point geometry is read.
                ' Without it the item has neither, and UpdateCoords clears the location.
                If _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "srefSystem", _NameMrg) IsNot Nothing Then
                    'Wir verwenden immer deutsche MTB + Quadrant, wenn nicht vorhanden und es Koordinaten in ETRS89 "EPSG-4258" gibt, dann in TK10 Koordinaten umrechnen und direkt ermitteln
                    AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "srefSystem", _NameMrg).InnerXml.Trim
                    Select Case AttValue.Trim.ToLower
                        Case "DE-mtb".Trim.ToLower   '== TK25 - Die TK25 Daten sind immer mit vorhanden
                            If _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "mtb", _NameMrg) IsNot Nothing Then
                                MTBString = _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "mtb", _NameMrg).InnerXml.Trim
                            End If
                            If MTBString.Trim <> "" Then
                                ' For example, "1943/24" gives MTB 1943 and Raster 24, while
                                ' "1943" gives MTB 1943 and Raster 0. Parts that are not numeric
                                ' leave both at 0.
                                If MTBString.Contains("/") Then
                                    'Objekt ist Raster
                                    sKey = MTBString.Split("/")
                                    If sKey.Length = 2 Then
                                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey(0)) And Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey(1)) Then
                                            tItem.MTB = sKey(0)
                                            tItem.Raster = sKey(1)
                                        End If
                                    End If
                                Else
                                    'Objekt ist MTB
                                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(MTBString) Then
                                        tItem.MTB = MTBString
                                    End If
                                End If
                            End If

                        Case Else
                            ' For example, "EPSG-25833" gives code 25833. The point is read from
                            ' the wkt element and converted to WGS84.
                            If AttValue.Contains("EPSG-") Then
                                AttValue = AttValue.Replace("EPSG-", "")
                                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(AttValue) Then
                                    IntValue = AttValue
                                    'Verwenden wir nur wenn EPSG-4258 nicht da ist, aber Koordinaten vorhanden sind
                                    If _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "wkt", _NameMrg) IsNot Nothing Then
                                        MTBString = _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "wkt", _NameMrg).InnerXml.Trim
                                    End If

                                    If MTBString.Trim <> "" Then
                                        If MTBString.Contains("POINT(") Then
                                            ' For example, "POINT(12.1 54.08)" becomes "12,1
                                            ' 54,08". The comma decimals suit CDbl_DE, and
                                            ' splitting on the space yields the two values.
                                            MTBString = MTBString.Replace("POINT(", "").Replace(")", "").Replace(".", ",").Trim
                                            sKey = MTBString.Split(" ")
                                            If sKey.Length > 1 Then
                                                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey(0)) And Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey(1)) Then
                                                    StringValue1 = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sKey(0))
                                                    StringValue2 = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sKey(1))

                                                    'Residenz1968
                                                    If IntValue = 31468 And StringValue1 > StringValue2 Then
                                                        ' For code 31468 the values are swapped when the
                                                        ' first is larger, so the smaller one is always
                                                        ' passed first. For example, 5990000 and 4500000
                                                        ' become 4500000 and 5990000.
                                                        StoreWorkStep = StringValue1
                                                        StringValue1 = StringValue2
                                                        StringValue2 = StoreWorkStep
                                                    End If

                                                    ' Points already in EPSG 4326 are used directly. For
                                                    ' other codes, X and Y are set only when
                                                    ' ProjectPoint reports success; on failure they stay
                                                    ' 0.
                                                    If IntValue <> 4326 Then
                                                        If _App.NetObjects.Projection.ProjectPoint(StringValue1, StringValue2, IntValue, 4326) = True Then
                                                            tItem.X = StringValue1
                                                            tItem.Y = StringValue2
                                                        End If
                                                    Else
                                                        tItem.X = StringValue1
                                                        tItem.Y = StringValue2
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                                ' Precision is read only when a coordinate was set, so TK25-only
                                ' samples never get a tolerance or a Genauigkeit detail.
                                If tItem.X <> 0 Or tItem.Y <> 0 Then
                                    If _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "precision", _NameMrg) IsNot Nothing Then
                                        AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "precision", _NameMrg).InnerXml.Trim
                                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(AttValue) Then
                                            tItem.Genauigkeit = AttValue
                                            IntValue = AttValue
                                            ' 0, 99, 999 and negative values give tolerance 0.
                                            ' Otherwise up to 100 gives 1, up to 500 gives 2, up
                                            ' to 1000 gives 3, and anything larger gives 9. For
                                            ' example, 250 gives 2 and 1500 gives 9.
                                            Select Case IntValue
                                                Case 99, 999
                                                    tItem.ID_Toleranz = 0
                                                Case 0
                                                    tItem.ID_Toleranz = 0
                                                Case Else
                                                    If IntValue < 0 Then
                                                        tItem.ID_Toleranz = 0
                                                    ElseIf IntValue < 101 Then
                                                        tItem.ID_Toleranz = 1
                                                    ElseIf IntValue < 501 Then
                                                        tItem.ID_Toleranz = 2
                                                    ElseIf IntValue < 1001 Then
                                                        tItem.ID_Toleranz = 3
                                                    Else
                                                        tItem.ID_Toleranz = 9
                                                    End If
                                            End Select
                                        End If
                                    End If
                                End If
                            End If

                    End Select
                End If


                ' Completes the location before the observers are read. A sheet-only sample gets
                ' center coordinates, and a coordinate sample gets its sheet.
                UpdateCoords(tItem)

                'Beobachter und Co
                AttValue = ""
                ' Recorders are person ids separated by spaces. For example, "p1 p2 p3" sets the
                ' observer GUID from p1 and WeitereBeobachter to "Name of p2; Name of p3". Ids
                ' without a usable name are dropped.
                If _XmlNI.Current.SelectSingleNode(_NameSpace & "recorders", _NameMrg) IsNot Nothing Then
                    AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "recorders", _NameMrg).InnerXml.Trim
                    If AttValue.Trim <> "" Then
                        sKey = AttValue.Split(" ")
                        BeoCounter = 0
                        For Each sT As String In sKey
                            BeoCounter += 1
                            If BeoCounter = 1 Then
                                ' GetGUID_Beobachter may add a new tblBeobachter row here the
                                ' first time this person is used.
                                tItem.GUID_Beobachter = GetGUID_Beobachter(sT)
                            Else
                                BeoName = GetBeobachter(sT)
                                If BeoName.Trim <> "" Then
                                    If tItem.WeitereBeobachter.Trim = "" Then
                                        tItem.WeitereBeobachter = BeoName
                                    Else
                                        tItem.WeitereBeobachter = tItem.WeitereBeobachter & "; " & BeoName
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

                ' Place descriptions use Value, so entities in the text are decoded.
                If _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "description", _NameMrg) IsNot Nothing Then
                    tItem.Ortsbezeichnung = _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "description", _NameMrg).Value.Trim
                End If

                ' A code is kept only when its system attribute is MVBIO-GISCODE, compared without
                ' regard to case. It is stored later as a GIS-Code detail row.
                If _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "code", _NameMrg) IsNot Nothing Then
                    AttValue = _XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "code", _NameMrg).GetAttribute("system", "")

                    Select Case AttValue.Trim.ToUpper
                        Case "MVBIO-GISCODE"
                            tItem.GISCode = Standard.Components.clsGlobalFunctions.NZ(_XmlNI.Current.SelectSingleNode(_NameSpace & "position/" & _NameSpace & "code", _NameMrg).InnerXml.Trim, "")
                    End Select

                End If
                ' Only the first occurrence that reaches ImportBeobachtung gets True, so
                ' WorkStep(True, True) runs once per sample. Skipped occurrences before it leave
                ' the flag set.
                bFirstBeo = True
                ' The occurrences are selected relative to the current sample, so each sample
                ' yields only its own occurrences.
                xPNI = _XmlNI.Current.Select(_NameSpace & "occurrences/" & _NameSpace & "occurrence", _NameMrg)
                ' One sample can hold several occurrences, and each becomes its own observation.
                ' All of them share the sample's date, place, observers and uuid (as GUID_Group).
                ' Erfassungsname, ID_Art, GUID_Daten, DummyArt, Merkmal, ID_Kategorie and
                ' GUID_Bestimmer are reset per occurrence.
                Do While xPNI.MoveNext()
                    tItem.Erfassungsname = ""
                    tItem.ID_Art = 0
                    tItem.GUID_Daten = ""
                    tItem.DummyArt = ""
                    tItem.Merkmal = ""
                    tItem.ID_Kategorie = BaseClasses.clsEnums.eKategorie.NotKartiert
                    tItem.GUID_Bestimmer = ""

                    If xPNI.Current.SelectSingleNode(_NameSpace & "uuid", _NameMrg) IsNot Nothing Then
                        tItem.GUID_Daten = xPNI.Current.SelectSingleNode(_NameSpace & "uuid", _NameMrg).InnerXml.Trim
                    End If

                    ' Only uuids that pass IsGUID are checked for duplicates. A match in any of
                    ' the three lists skips the occurrence and logs the 1-based sample number, for
                    ' example sample index 0 is logged as 1.
                    If Standard.Components.clsGlobalFunctions.IsGUID(tItem.GUID_Daten) Then
                        If _List_GUID_Daten.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(tItem.GUID_Daten)) Then
                            If _Progress IsNot Nothing Then
                                _Progress?.PerformStep()
                            End If

                            _ImportErrors.Add(New Standard.Components.clsLogItem(_ImportState.IndexDaten_Current + 1, "GUID_Daten", Standard.Components.clsGlobalFunctions.FormatGUID_Std(tItem.GUID_Daten),
                                                                   "Beobachtung bereits vorhanden, Beobachtung nicht übernommen"))
                            _ImportState.WorkStep(False, True)
                            Continue Do
                        End If
                        If _List_GUID_Trash.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(tItem.GUID_Daten)) Then
                            If _Progress IsNot Nothing Then
                                _Progress?.PerformStep()
                            End If

                            _ImportErrors.Add(New Standard.Components.clsLogItem(_ImportState.IndexDaten_Current + 1, "GUID_Daten", Standard.Components.clsGlobalFunctions.FormatGUID_Std(tItem.GUID_Daten),
                                                                   "Beobachtung bereits vorhanden (Papierkorb), Beobachtung nicht übernommen"))
                            _ImportState.WorkStep(False, True)
                            Continue Do
                        End If
                        If _List_GUID_Deleted.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(tItem.GUID_Daten)) Then
                            If _Progress IsNot Nothing Then
                                _Progress?.PerformStep()
                            End If

                            _ImportErrors.Add(New Standard.Components.clsLogItem(_ImportState.IndexDaten_Current + 1, "GUID_Daten", Standard.Components.clsGlobalFunctions.FormatGUID_Std(tItem.GUID_Daten),
                                                                   "Beobachtung wurde bereits gelöscht, Beobachtung nicht übernommen"))
                            _ImportState.WorkStep(False, True)
                            Continue Do
                        End If
                    End If

                    AttValue = ""
                    ' The name element is preferred. taxonName is used only when a taxonRef exists
                    ' and the name is still empty.
                    If xPNI.Current.SelectSingleNode(_NameSpace & "name", _NameMrg) IsNot Nothing Then
                        tItem.Erfassungsname = xPNI.Current.SelectSingleNode(_NameSpace & "name", _NameMrg).InnerXml.Trim
                    End If


                    If xPNI.Current.SelectSingleNode(_NameSpace & "taxonRef", _NameMrg) IsNot Nothing Then
                        AttValue = xPNI.Current.SelectSingleNode(_NameSpace & "taxonRef", _NameMrg).InnerXml.Trim

                        If xPNI.Current.SelectSingleNode(_NameSpace & "taxonName", _NameMrg) IsNot Nothing And tItem.Erfassungsname.Trim = "" Then
                            tItem.Erfassungsname = xPNI.Current.SelectSingleNode(_NameSpace & "taxonName", _NameMrg).InnerXml.Trim
                        End If

                    End If

                    'Mapping der Arten
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(AttValue) Then
                        ' Merkmal records the GermanSL id even when it cannot be mapped. The
                        ' numeric text is converted implicitly to the Integer key.
                        tItem.Merkmal = "GermanSL-ID: " & AttValue
                        If _Mapping_Arten.ContainsKey(AttValue) Then
                            tItem.ID_Art = _Mapping_Arten.Item(AttValue)
                        End If
                    End If

                    ' When the GermanSL mapping fails, the cache is checked by reference and then
                    ' by name. A cached name overrides a cached reference.
                    If tItem.ID_Art = 0 Then
                        If AttValue <> "" Then
                            'Already founded Arten
                            If _Mapping_Arten_Founded.ContainsKey(AttValue.Trim.ToLower) Then tItem.ID_Art = _Mapping_Arten_Founded.Item(AttValue.Trim.ToLower)
                        End If
                        If tItem.Erfassungsname.Trim <> "" AndAlso _Mapping_Arten_Founded.ContainsKey(tItem.Erfassungsname.Trim.ToLower) Then tItem.ID_Art = _Mapping_Arten_Founded.Item(tItem.Erfassungsname.Trim.ToLower)
                    End If

                    ' Species lookup by name is tried first without a category and then as a
                    ' Planzensoziologie entry. Success caches the ID under both the reference and
                    ' the name.
                    If tItem.ID_Art = 0 And tItem.Erfassungsname.Trim <> "" Then
                        If clsArt.ArtFromString(tItem.Erfassungsname, BaseClasses.clsEnums.eKategorie.NotKartiert, False) = True Then
                            If Not _Mapping_Arten_Founded.ContainsKey(AttValue.Trim.ToLower) Then _Mapping_Arten_Founded.Add(AttValue.Trim.ToLower, clsArt.ID_Art)
                            If Not _Mapping_Arten_Founded.ContainsKey(tItem.Erfassungsname.Trim.ToLower) Then _Mapping_Arten_Founded.Add(tItem.Erfassungsname.Trim.ToLower, clsArt.ID_Art)

                            tItem.ID_Art = clsArt.ID_Art
                            tItem.DummyArt = ""
                        End If
                    End If

                    If tItem.ID_Art = 0 And tItem.Erfassungsname.Trim <> "" Then
                        If clsArt.ArtFromString(tItem.Erfassungsname, BaseClasses.clsEnums.eKategorie.Planzensoziologie, False) = True Then
                            If Not _Mapping_Arten_Founded.ContainsKey(AttValue.Trim.ToLower) Then _Mapping_Arten_Founded.Add(AttValue.Trim.ToLower, clsArt.ID_Art)
                            If Not _Mapping_Arten_Founded.ContainsKey(tItem.Erfassungsname.Trim.ToLower) Then _Mapping_Arten_Founded.Add(tItem.Erfassungsname.Trim.ToLower, clsArt.ID_Art)

                            tItem.ID_Art = clsArt.ID_Art
                            tItem.ID_Kategorie = BaseClasses.clsEnums.eKategorie.Planzensoziologie
                            tItem.DummyArt = ""
                        End If
                    End If

                    ' When nothing resolved, the reference and the name are cached as -1 and the
                    ' placeholder ID 9999996 is used. DummyArt keeps the name or, without a name,
                    ' the GermanSL reference.
                    If tItem.ID_Art = 0 Then
                        If AttValue <> "" Then
                            If Not _Mapping_Arten_Founded.ContainsKey(AttValue.Trim.ToLower) Then _Mapping_Arten_Founded.Add(AttValue.Trim.ToLower, -1)
                        End If
                        If Not _Mapping_Arten_Founded.ContainsKey(tItem.Erfassungsname.Trim.ToLower) Then _Mapping_Arten_Founded.Add(tItem.Erfassungsname.Trim.ToLower, -1)

                        tItem.ID_Art = 9999996
                        If AttValue <> "" Then tItem.DummyArt = "GermanSL-ID: " & AttValue
                        If tItem.Erfassungsname.Trim <> "" Then tItem.DummyArt = tItem.Erfassungsname
                    End If

                    ' This handles cache hits on -1. For example, a second occurrence named like
                    ' an earlier unresolved one gets -1 from the cache, skips ArtFromString and is
                    ' set to 9999996 here.
                    If tItem.ID_Art < 1 Then
                        tItem.ID_Art = 9999996
                        If AttValue <> "" Then tItem.DummyArt = "GermanSL-ID: " & AttValue
                        If tItem.Erfassungsname.Trim <> "" Then tItem.DummyArt = tItem.Erfassungsname
                    End If

                    ' Only the first determiner id is used, and like recorders it may create an
                    ' observer row.
                    If xPNI.Current.SelectSingleNode(_NameSpace & "determiners", _NameMrg) IsNot Nothing Then
                        AttValue = xPNI.Current.SelectSingleNode(_NameSpace & "determiners", _NameMrg).InnerXml.Trim
                        If AttValue.Trim <> "" Then
                            sKey = AttValue.Split(" ")
                            BeoCounter = 0
                            For Each sT As String In sKey
                                If BeoCounter = 0 Then
                                    tItem.GUID_Bestimmer = GetGUID_Beobachter(sT.Trim)
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    If _Progress IsNot Nothing Then
                        _Progress?.PerformStep()
                    End If

                    ThreadWorker += 1
                    If ThreadWorker > 100 Then
                        ThreadWorker = 0
                    End If

                    ' Occurrences with NaN or infinite coordinates are logged with the position
                    ' text and skipped.
                    If Double.IsNaN(tItem.X) Or Double.IsNaN(tItem.Y) Or Double.IsInfinity(tItem.X) Or Double.IsInfinity(tItem.Y) Then
                        _ImportErrors.Add(New Standard.Components.clsLogItem(_ImportState.IndexDaten_Current + 1, "Koordinate", MTBString,
                                                               "Koordinate fehlerhaft, Beobachtung nicht übernommen"))
                        _ImportState.WorkStep(False, True)
                        Continue Do
                    End If


                    If tItem.ID_Art = 0 And tItem.DummyArt.Trim = "" Then
                        _ImportErrors.Add(New Standard.Components.clsLogItem(_ImportState.IndexDaten_Current + 1, "Art", tItem.Erfassungsname,
                                                               "Artangabe fehlerhaft, Beobachtung nicht übernommen"))
                        _ImportState.WorkStep(False, True)
                        Continue Do
                    End If

                    ' ImportBeobachtung gets a copy of the structure, so the species fields reset
                    ' for the next occurrence do not affect the rows already built.
                    ImportBeobachtung(tItem, bFirstBeo)
                    bFirstBeo = False
                Loop
                ' The sample counter advances only after all of the sample's occurrences are
                ' handled.
                _ImportState.IndexDaten_Current = SampleIndex + 1

            Loop

            Return True

        Catch ex As Exception
            ' Setting NoImport makes ImportData skip the final flush and the WorkDone event.
            _WorkState = clsEnums.eImportState.NoImport
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message,
                                              _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Completes a record from one of two sources. With coordinates but no sheet, the TK25 sheet
    ''' and raster value are looked up and cached per coordinate rounded to six decimals, and a
    ''' point outside any sheet caches 0 for both. With a sheet but no coordinates, the WGS84 center
    ''' from GetRasterCenter is cached under the MTB number and raster value. Any other
    ''' combination, including both set or neither, clears all four values. Errors are swallowed
    ''' and leave the values as they were.
    ''' </summary>
    Private Sub UpdateCoords(ByRef Data As FloraMVItem)
        Dim sKey As String = ""
        Dim rItem As Standard.GIS.clsRasterItem
        Dim IntValue As Integer = 0

        Try
            If Data.MTB = 0 And (Data.X <> 0 Or Data.Y <> 0) Then

                ' The key uses coordinates rounded to six decimals. For example, 12.1234567 and
                ' 54.0 give "12.123457-54", although the exact text depends on the current
                ' culture's number format.
                sKey = Math.Round(Data.X, 6) & "-" & Math.Round(Data.Y, 6)
                If _MemoryTable_Coords_MTB.ContainsKey(sKey) = False Then
                    rItem = _App.NetObjects.GISFunctions.GetTK25Item(Data.X, Data.Y, cPROJ4WGS84)
                    If rItem IsNot Nothing Then
                        _MemoryTable_Coords_MTB.Add(sKey, rItem.Value)
                        ' The raster value is computed from the unrounded coordinates, but it is
                        ' cached under the rounded key.
                        IntValue = rItem.GetRasterValue(Data.X, Data.Y, cPROJ4WGS84, 5)
                        _MemoryTable_Coords_Raster.Add(sKey, IntValue)
                    Else
                        _MemoryTable_Coords_MTB.Add(sKey, 0)
                        _MemoryTable_Coords_Raster.Add(sKey, 0)
                    End If
                End If
                Data.MTB = _MemoryTable_Coords_MTB.Item(sKey)
                Data.Raster = _MemoryTable_Coords_Raster.Item(sKey)

            ElseIf Data.X = 0 And Data.Y = 0 And Data.MTB > 0 Then
                ' Sheet-only items are keyed by sheet and raster. For example, MTB 1943 with
                ' Raster 24 gives "1943/24", and Raster 0 gives "1943/0".
                sKey = Data.MTB & "/" & Data.Raster
                If _MemoryTable_MTB_Coords.ContainsKey(sKey) = False Then
                    rItem = _App.NetObjects.GISFunctions.GetTK25Item(Data.MTB)
                    If rItem IsNot Nothing Then
                        Dim D As NetTopologySuite.Geometries.Coordinate = rItem.GetRasterCenter(Data.Raster, cPROJ4WGS84)
                        _MemoryTable_MTB_Coords.Add(sKey, D)
                    Else
                        _MemoryTable_MTB_Coords.Add(sKey, New NetTopologySuite.Geometries.Coordinate(0, 0))
                    End If
                End If
                Data.X = _MemoryTable_MTB_Coords.Item(sKey).X
                Data.Y = _MemoryTable_MTB_Coords.Item(sKey).Y
            Else
                Data.X = 0
                Data.Y = 0
                Data.MTB = 0
                Data.Raster = 0
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets every field to its empty value, including the nullable Datum and Genauigkeit.
    ''' </summary>
    Private Sub ClearFloraMVItem(ByRef Data As FloraMVItem)
        Data.Datum = Nothing
        Data.GUID_Beobachter = ""
        Data.GUID_Bestimmer = ""
        Data.GUID_Daten = ""
        Data.GUID_Group = ""
        Data.ID_Art = 0
        Data.ID_Kategorie = BaseClasses.clsEnums.eKategorie.NotKartiert
        Data.Jahr = 0
        Data.Monat = 0
        Data.MTB = 0
        Data.Raster = 0
        Data.WeitereBeobachter = ""
        Data.X = 0
        Data.Y = 0

        Data.DummyArt = ""
        Data.ID_Toleranz = 0
        Data.Ortsbezeichnung = ""
        Data.Merkmal = ""
        Data.Erfassungsname = ""
        Data.Bemerkung = ""
        Data.Quelle = ""
        Data.Genauigkeit = Nothing
        Data.GISCode = ""
    End Sub

    ''' <summary>
    ''' Adds one tblDaten row and one tblDatenZusatz row for the observation, plus up to three
    ''' tblDetails rows, all linked by GUID_Daten. It triggers a batch flush every 1001
    ''' observations.
    ''' </summary>
    Private Sub ImportBeobachtung(ByVal Data As FloraMVItem, DoWorkStep As Boolean)
        Dim sSQLDetails As New System.Text.StringBuilder
        Dim dr As DataRow

        Try
            ' A missing uuid gets a new GUID here, so every row has a GUID_Daten for the Zusatz
            ' and Details rows to refer to.
            If (Standard.Components.clsGlobalFunctions.GUID_Empty(Data.GUID_Daten)) Then
                Data.GUID_Daten = Guid.NewGuid.ToString
            End If

            _ID_Daten += 1

            dr = _Bulk_tblDaten.NewRow
            With dr
                ' Every imported row is marked with this fixed origin GUID.
                .Item("GUID_Datenbankherkunft") = "{5285B98D-8142-4F39-B91D-45B8A78920E5}"
                If Data.GUID_Daten.Trim <> "" Then .Item("GUID_Daten") = Data.GUID_Daten
                If _App.User.GUID_User.Trim <> "" Then .Item("GUID_User") = _App.User.GUID_User
                If Data.GUID_Group.Trim <> "" Then .Item("GUID_Group") = Data.GUID_Group
                If Data.GUID_Beobachter.Trim <> "" Then .Item("GUID_Beobachter") = Data.GUID_Beobachter
                If Data.GUID_Bestimmer.Trim <> "" Then .Item("GUID_Bestimmer") = Data.GUID_Bestimmer
                If GUID_Import.Trim <> "" Then .Item("GUID_Import") = GUID_Import

                ' Month and year from the date type "o" or the year-only types are stored. A full
                ' date replaces both with its own month and year.
                .Item("Monat") = Data.Monat
                .Item("Jahr") = Data.Jahr
                If Data.Datum.HasValue Then
                    .Item("Datum") = Data.Datum.Value
                    .Item("Monat") = Data.Datum.Value.Month
                    .Item("Jahr") = Data.Datum.Value.Year
                End If

                .Item("ID_Daten") = _ID_Daten
                .Item("ID_Kategorie") = Data.ID_Kategorie
                .Item("ID_Art") = Data.ID_Art
                .Item("ID_Toleranz") = Data.ID_Toleranz
                .Item("ID_Verhalten") = 0
                .Item("ID_Reproduktion") = 0
                .Item("ID_Nachweistyp") = 0
                .Item("ID_Qualitaet") = 0
                .Item("ID_Besatz") = 0
                .Item("ID_Revierstatus") = 0
                .Item("ID_Quartiertyp") = 0
                .Item("ID_Einheit") = 0
                .Item("ID_AddIn") = 0
                .Item("ID_Habitat") = 0
                .Item("ID_Material") = 0
                .Item("ID_Herausgabegenauigkeit") = 0
                .Item("ID_Verwendung") = 0
                .Item("ID_Schicht") = 0
                .Item("ID_Deckungsgrad") = 0
                .Item("ID_Stadium") = 0
                .Item("ID_Substrat") = 0
                .Item("ID_Wuchsstelle") = 0
                .Item("ID_Substratzustand") = 0
                .Item("ID_Traegerbaum") = 0
                .Item("ID_Alter") = 0
                .Item("ID_GenauigkeitDatum") = 288  '=> 999-001
                .Item("ID_GenauigkeitAnzahl") = 256  '=> 999,999
                .Item("ID_FundTyp") = 0
                .Item("ID_Nachweissicherheit") = 0
                .Item("ID_Art_Negativnachweis") = 0

                .Item("ID_Art_NichtKartiert") = 0

                .Item("Ortsbezeichnung") = Data.Ortsbezeichnung.Trim
                .Item("Bemerkung") = Data.Bemerkung.Trim
                .Item("Quelle") = Data.Quelle.Trim
                .Item("Merkmal") = Data.Merkmal.Trim

                .Item("xWGS84") = Data.X
                .Item("yWGS84") = Data.Y
                .Item("MTB") = Data.MTB
                ' MTBQ is the first character of the raster's decimal text. For example, Raster 24
                ' gives "2", and Raster 0 gives "0".
                .Item("MTBQ") = Data.Raster.ToString.Substring(0, 1)
                .Item("Raster") = Data.Raster

                .Item("Date_Create") = Now
                .Item("Date_Changed") = Now
                .Item("Date_Insert") = Now

                .Item("Flag_Export") = False
                .Item("Flag_Filter") = False
                .Item("Flag_LastImport") = True
                .Item("Flag_Service") = False
                .Item("Flag_Beringung") = False
                .Item("Flag_Aggregiert") = False
                .Item("Allochthonie") = False
                .Item("Flag") = False
                .Item("Flag_DownloadQuery") = False
            End With

            _Bulk_tblDaten.Rows.Add(dr)

            ' The extension row is keyed by the same GUID_Daten. Apart from the names, it contains
            ' only zero IDs and False flags.
            dr = _Bulk_tblDatenZusatz.NewRow
            With dr
                If Data.GUID_Daten.Trim <> "" Then .Item("GUID_Daten") = Data.GUID_Daten
                .Item("ID_Geschlecht") = 0
                .Item("ID_UnklareMeldung") = 0
                .Item("ID_Verletzung") = 0
                .Item("ID_Koerperseite") = 0
                .Item("ID_AktuellerZustand") = 0
                .Item("ID_Biotop") = 0
                .Item("ID_Bearbeitungsstatus") = 0
                .Item("ID_Art_Wirtsvogel") = 0
                .Item("ID_Fundzustand") = 0
                .Item("ID_Fundursache") = 0
                .Item("ID_Fundstatus") = 0
                .Item("ID_BStatus_1") = 0
                .Item("ID_BStatus_2") = 0
                .Item("ID_BStatus_3") = 0
                .Item("ID_BStatus_4") = 0
                .Item("ID_VerifikationRing") = 0
                .Item("ID_Vorgang") = 0

                .Item("Flag_Publiziert") = False
                .Item("Flag_Benachrichtigt") = False
                .Item("Flag_DataValid") = False
                .Item("Flag_KorrekturDataValid") = False
                .Item("Flag_DruckstatusValid") = False
                .Item("Flag_CoordsLocked") = False

                .Item("Erfassungsname") = Data.Erfassungsname.Trim
                .Item("WeitereBeobachter") = Data.WeitereBeobachter.Trim

            End With
            _Bulk_tblDatenZusatz.Rows.Add(dr)

            ' A positive precision is kept as a "Genauigkeit" detail. Precision 0 or a missing
            ' precision adds no row.
            If Data.Genauigkeit IsNot Nothing AndAlso Data.Genauigkeit > 0 Then
                dr = _Bulk_tblDetails.NewRow
                With dr
                    .Item("GUID_Details") = Guid.NewGuid.ToString
                    If Data.GUID_Daten.Trim <> "" Then .Item("GUID_Daten") = Data.GUID_Daten
                    .Item("ID_UF") = 0
                    .Item("UserItem") = "Genauigkeit"
                    .Item("Wert") = Data.Genauigkeit.Value.ToString
                End With
                _Bulk_tblDetails.Rows.Add(dr)
            End If

            ' For placeholder species, the recorded name is kept as a detail row with ID_UF 3, so
            ' the original name is not lost.
            If Data.GUID_Daten.Trim <> "" AndAlso _App.NetObjects.Functions.IsDummyArt(Data.ID_Art) = True AndAlso Data.Erfassungsname.Trim <> "" Then
                dr = _Bulk_tblDetails.NewRow
                With dr
                    .Item("GUID_Details") = Guid.NewGuid.ToString
                    .Item("GUID_Daten") = Data.GUID_Daten
                    .Item("ID_UF") = 3
                    .Item("UserItem") = ""
                    .Item("Wert") = Data.Erfassungsname
                End With
                _Bulk_tblDetails.Rows.Add(dr)
            End If

            If Data.GUID_Daten.Trim <> "" AndAlso Data.GISCode.Trim <> "" Then
                dr = _Bulk_tblDetails.NewRow
                With dr
                    .Item("GUID_Details") = Guid.NewGuid.ToString
                    .Item("GUID_Daten") = Data.GUID_Daten
                    .Item("ID_UF") = 0
                    .Item("UserItem") = "GIS-Code"
                    .Item("Wert") = Data.GISCode
                End With
                _Bulk_tblDetails.Rows.Add(dr)
            End If

            ' For example, the 1001st observation since the last call triggers
            ' StoreBulkTables(False). That call writes only the tables holding more than 30000
            ' rows.
            _StoreCounter += 1
            If _StoreCounter > 1000 Then
                StoreBulkTables(False)
                _StoreCounter = 0
            End If

            If DoWorkStep Then
                _ImportState.WorkStep(True, True)
            End If

        Catch ex As Exception
            ' Errors are reported per observation and the loop carries on with the next one. A
            ' partly filled row may or may not have been added by then.
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message,
                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            sSQLDetails = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Bulk-inserts each pending table inside the application's transaction. With StopImport True
    ''' it writes all four tables and leaves them Nothing. Otherwise it writes only tables over
    ''' 30000 rows and replaces them with empty ones. It returns False if any insert failed.
    ''' </summary>
    Private Function StoreBulkTables(StopImport As Boolean) As Boolean
        Dim bOK As Boolean = True

        ' Observers are written before observations, so in each flush the tblBeobachter rows go in
        ' first.
        If StopImport Or _Bulk_tblBeobachter.Rows.Count > 30000 Then
            'Store Beobachter
            bOK = bOK And _App.NetObjects.Access.SQLBulkInsert(_App.Database.OLEDBConnection, "tblBeobachter", _Bulk_tblBeobachter, , _App.Database.OLEDBTransaction)

            If _Bulk_tblBeobachter IsNot Nothing Then
                _Bulk_tblBeobachter?.Dispose()
                _Bulk_tblBeobachter = Nothing
            End If

            ' After a mid-import flush, an empty table is reloaded and the ID is read again from
            ' the database, so numbering continues after the rows just inserted.
            If StopImport = False Then
                _Bulk_tblBeobachter = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                          "SELECT * FROM tblBeobachter WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)
                _ID_Beobachter = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Beobachter", "tblBeobachter", , , _App.Database.OLEDBTransaction)
            End If
        End If

        If StopImport Or _Bulk_tblDaten.Rows.Count > 30000 Then
            bOK = bOK And _App.NetObjects.Access.SQLBulkInsert(_App.Database.OLEDBConnection, "tblDaten", _Bulk_tblDaten, , _App.Database.OLEDBTransaction)

            If _Bulk_tblDaten IsNot Nothing Then
                _Bulk_tblDaten?.Dispose()
                _Bulk_tblDaten = Nothing
            End If

            If StopImport = False Then
                _Bulk_tblDaten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                          "SELECT * FROM tblDaten WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)
                _ID_Daten = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Daten", "tblDaten", , , _App.Database.OLEDBTransaction)
            End If
        End If

        If StopImport Or _Bulk_tblDatenZusatz.Rows.Count > 30000 Then
            bOK = bOK And _App.NetObjects.Access.SQLBulkInsert(_App.Database.OLEDBConnection, "tblDatenZusatz", _Bulk_tblDatenZusatz, , _App.Database.OLEDBTransaction)

            If _Bulk_tblDatenZusatz IsNot Nothing Then
                _Bulk_tblDatenZusatz?.Dispose()
                _Bulk_tblDatenZusatz = Nothing
            End If
            If StopImport = False Then _Bulk_tblDatenZusatz = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                      "SELECT * FROM tblDatenZusatz WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)
        End If

        If StopImport Or _Bulk_tblDetails.Rows.Count > 30000 Then
            bOK = bOK And _App.NetObjects.Access.SQLBulkInsert(_App.Database.OLEDBConnection, "tblDetails", _Bulk_tblDetails, , _App.Database.OLEDBTransaction)

            If _Bulk_tblDetails IsNot Nothing Then
                _Bulk_tblDetails?.Dispose()
                _Bulk_tblDetails = Nothing
            End If
            If StopImport = False Then _Bulk_tblDetails = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                          "SELECT * FROM tblDetails WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)
        End If

        Return bOK

    End Function
    ''' <summary>
    ''' Prepares the empty batch tables and starting IDs, loads the mappings, then runs the observer
    ''' and observation steps and the final flush. Each step runs only while WorkState is still
    ''' InProgress.
    ''' </summary>
    Private Sub ImportData()
        Try
            ' Without an open connection nothing happens, and WorkState stays as it was.
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            _ImportState.NumDone = 0
            _WorkState = clsEnums.eImportState.InProgress

            'Vorbereiten Speichertabellen
            _Mapping_Beobachter.Clear()
            _Mapping_Arten.Clear()
            _Mapping_Arten_Founded.Clear()

            ' "WHERE 1=0" returns no rows but gives each DataTable the target table's columns, so
            ' the batch rows match the table schema.
            _Bulk_tblDaten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                      "SELECT * FROM tblDaten WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)
            _Bulk_tblDatenZusatz = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                      "SELECT * FROM tblDatenZusatz WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)

            'Start Beobachter
            _Bulk_tblBeobachter = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                     "SELECT * FROM tblBeobachter WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)

            'Start Details
            _Bulk_tblDetails = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                     "SELECT * FROM tblDetails WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)

            'IDs
            _ID_Daten = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Daten", "tblDaten", , , _App.Database.OLEDBTransaction)
            ' New IDs continue from the current maximum in each table.
            _ID_Beobachter = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Beobachter", "tblBeobachter", , , _App.Database.OLEDBTransaction)

            ' Must run before the import steps, because the GUID lists and the species mapping it
            ' loads are used by ImportBeobachtungen.
            FillMappingTables()

            'Beobachter importieren
            If WorkState = clsEnums.eImportState.InProgress Then ImportBeobachter()

            'Beobachtungen importieren
            If WorkState = clsEnums.eImportState.InProgress Then ImportBeobachtungen()

            'Flushing restliche Daten
            If WorkState = clsEnums.eImportState.InProgress AndAlso StoreBulkTables(True) = False Then Throw New Exception("Die Daten konnten nicht vollständig gespeichert werden.")

            ' This is reached only when no step set NoImport, so WorkDone is raised after a
            ' complete import and never after a cancel or a caught error.
            If _WorkState <> clsEnums.eImportState.NoImport Then
                _WorkState = clsEnums.eImportState.NoImport
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                RaiseEvent WorkDone()
            End If
        Catch ex As Exception
            _WorkState = clsEnums.eImportState.NoImport
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message,
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The mappings and GUID lists are released whatever the outcome, so the next run
            ' reloads them from the database.
            _Mapping_Beobachter.Clear()
            _Mapping_Arten.Clear()
            _Mapping_Arten_Founded.Clear()

            _List_GUID_Daten = Nothing
            _List_GUID_Trash = Nothing
            _List_GUID_Deleted = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' 0 and the range 9999991 to 9999998 count as invalid. That range includes the placeholder
    ''' 9999996 used for unresolved species.
    ''' </summary>
    Private Function IsValid_IDArt(ID_Art As Integer) As Boolean
        If ID_Art = 0 Then Return False
        If ID_Art > 9999990 And ID_Art < 9999999 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Appends text with "; " as separator. For example, "a" followed by "b" gives "a; b", and an
    ''' empty start gives just the added text.
    ''' </summary>
    Private Sub AddAnzahlDetails(ByRef AnzahlDetails As String, AddText As String)
        If AnzahlDetails = "" Then
            AnzahlDetails = AddText
        Else
            AnzahlDetails = AnzahlDetails & "; " & AddText
        End If
    End Sub
#End Region


#Region "Init and Dispose"
    ''' <summary>
    ''' Stores the application object. Its database, user and NetObjects are used by every step.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        _App = Application
    End Sub
#End Region

End Class
