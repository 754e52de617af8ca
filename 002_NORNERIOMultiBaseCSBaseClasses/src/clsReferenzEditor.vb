' This partial class is the editing backend for a reference database. It lazily builds a
' clsReferenzDataBase wrapper and a clsReferenz service object tied to that wrapper's connection,
' and the Server_ methods pass their calls straight to that service. It caches the field lists and
' captions of the selected table and loads the user permission flags on first read through
' SetUserData. Switching databases through DataBase_SetDataBasePath or
' DataBase_SetDataBaseStandard runs ClearData first, so user data, the service object, the dataset
' and the selected IDs are rebuilt against the new connection. The Arten helpers return fixed code
' lists keyed by protection-status field name.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsReferenzEditor

    Private Const cRegistryName As String = "BaseClasses.clsReferenzEditor"


    ''' <summary>
    ''' Created on first read of Referenz and set back to Nothing by ClearData, so the next read
    ''' builds a new object for the current connection; WithEvents lets handlers in the class attach
    ''' with Handles clauses.
    ''' </summary>
    Private WithEvents _Referenz As clsReferenz

    ''' <summary>
    ''' Built lazily by DataBase once Application is set; ClearData drops it so the next connect
    ''' works on a fresh instance.
    ''' </summary>
    Private _Database As clsReferenzDataBase

    ''' <summary>
    ''' Filled on demand by Do_FillDataSet the first time List_DataTable is read; ClearData resets
    ''' it so the list reloads after a database switch.
    ''' </summary>
    Private _DataSet As DataSet
    Private _DataSetTemp As DataSet
    Private _ArtData As clsArtNodeData
    Private _Table As clsTable
    ''' <summary>
    ''' Caches for List_AllFields, List_StdFields and List_ColumnCaptions; each is built on the
    ''' first read from List_Table and reused after that.
    ''' </summary>
    Private _AllFields As clsCollection
    Private _StdFields As clsCollection
    Private _ColumnCaption As Dictionary(Of String, String)
    Private _Progress As Components.Forms.frmProgress


    ''' <summary>
    ''' Reset to Nothing together with the table and IDs in ClearData.
    ''' </summary>
    Private _DataRow As DataRow

    Private _DataTable_Artensuche As DataTable

    ' Arten-Nodes:
    Private _DataTable_Arten As DataTable


    Public Property Application As clsApplication

    ''' <summary>
    ''' Each User_ property follows the same pattern: the first read calls SetUserData, which fills
    ''' every permission field at once, and ClearData clears _IsSetUserData so the flags are read
    ''' again for a new database.
    ''' </summary>
    Public ReadOnly Property User_IsUser As Boolean
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _IsUser
        End Get
    End Property

    Public ReadOnly Property User_IsAdmin As Boolean
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _IsAdmin
        End Get
    End Property

    Public ReadOnly Property User_AllowEditArten As Boolean
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _AllowEditArten
        End Get
    End Property

    Public ReadOnly Property User_AllowEditArtenExtended As Boolean
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _AllowEditArtenExtened
        End Get
    End Property

    ''' <summary>
    ''' Queries the database on every read, with no caching, and returns only the groups referenced
    ''' by at least one tblArtenDetailTyp row; NZ turns null IDs into 0 and null names into an empty
    ''' string, and an ID appearing twice would make Dictionary.Add throw.
    ''' </summary>
    Public ReadOnly Property DataBase_ArtenDetailGruppen As Dictionary(Of Integer, String)
        Get
            Dim dsGruppen As DataSet
            Dim dicGruppen As New Dictionary(Of Integer, String)
            dsGruppen = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT ID_ArtenDetailGruppe AS ID_ArtenDetailGruppe,ArtenDetailGruppe AS ArtenDetailGruppe FROM tblArtenDetailGruppen WHERE ID_ArtenDetailGruppe IN (SELECT DISTINCT ID_ArtenDetailGruppe FROM tblArtenDetailTyp)", 0, False, Nothing, True, 0)
            For Each row As DataRow In dsGruppen.Tables(0).Rows
                dicGruppen.Add(CInt(Standard.Components.clsGlobalFunctions.NZ(row("ID_ArtenDetailGruppe"), 0)), CStr(Standard.Components.clsGlobalFunctions.NZ(row("ArtenDetailGruppe"), "")))
            Next
            Return dicGruppen
        End Get
    End Property

    ''' <summary>
    ''' Auto-implemented with an initializer, so each editor owns one clsTables instance for its
    ''' whole lifetime, and ClearData does not replace it.
    ''' </summary>
    Public ReadOnly Property DataBase_Tables As New clsTables

    Public ReadOnly Property IsVersionValid As Boolean
        Get
            Return Referenz.IsVersionValid
        End Get
    End Property

    ''' <summary>
    ''' Recomputed by DataBase_GetChangedData on each read, so callers that need the list more than
    ''' once should keep the result.
    ''' </summary>
    Public ReadOnly Property DataBase_ChangedData As List(Of clsReferenzTableData)
        Get
            Dim lstChanged As List(Of clsReferenzTableData) = DataBase_GetChangedData("")
            Return lstChanged
        End Get
    End Property

    ''' <summary>
    ''' Passes Referenz.UpdateData back into Referenz.HasUpdates and returns the resulting integer
    ''' rather than a Boolean.
    ''' </summary>
    Public ReadOnly Property DataBase_HasUpdates As Integer
        Get
            Return Referenz.HasUpdates(Referenz.UpdateData)
        End Get
    End Property

    ''' <summary>
    ''' Returns True as soon as one changed table reports new items; an empty list or tables with no
    ''' new items give False.
    ''' </summary>
    Public ReadOnly Property DataBase_HasChanges As Boolean
        Get
            Dim lstChanged As List(Of clsReferenzTableData) = DataBase_ChangedData
            If lstChanged.Count = 0 Then
                Return False
            Else
                For Each tableData As clsReferenzTableData In lstChanged
                    ' Pumps the message loop on each table so the UI stays responsive, which also
                    ' means other event handlers can run in the middle of this check.
                    System.Windows.Forms.Application.DoEvents()
                    If tableData.CountNewItems > 0 Then Return True
                Next
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property List_ID_UF As Integer
        Get
            Return _ID_UF
        End Get
    End Property

    Public ReadOnly Property List_ID_Biotop As Integer
        Get
            Return _ID_Biotop
        End Get
    End Property

    Public ReadOnly Property List_Table As clsTable
        Get
            Return _Table
        End Get
    End Property

    ''' <summary>
    ''' Tries to fill the dataset only when none is cached; if the fill still leaves it Nothing,
    ''' callers get Nothing instead of an exception, otherwise the first table of the dataset.
    ''' </summary>
    Public ReadOnly Property List_DataTable As DataTable
        Get
            If _DataSet Is Nothing Then Do_FillDataSet()
            If _DataSet Is Nothing Then
                Return Nothing
            Else
                Return _DataSet.Tables(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Copies the sorted collection into a new List on every read, so changing the returned list
    ''' does not touch the cache.
    ''' </summary>
    Public ReadOnly Property List_AllFieldsList As List(Of String)
        Get
            Dim lstFields As New List(Of String)
            For Each fieldName As String In List_AllFields
                lstFields.Add(fieldName)
            Next
            Return lstFields
        End Get
    End Property

    Public ReadOnly Property List_StdFieldsList As List(Of String)
        Get
            Dim lstFields As New List(Of String)
            For Each fieldName As String In List_StdFields
                lstFields.Add(fieldName)
            Next
            Return lstFields
        End Get
    End Property

    ''' <summary>
    ''' Uses the same filter as List_AllFields but keeps captions keyed by field name: Flag_Visible
    ''' stays only for tblArten, Geometry, WKT and GEOM are dropped case-insensitively after
    ''' trimming, and Flag_Deleted is dropped unless the table is a reference DB table. For example,
    ''' a field named " wkt " trims and lowercases to "wkt" and is skipped.
    ''' </summary>
    Public ReadOnly Property List_ColumnCaptions As Dictionary(Of String, String)
        Get
            If _ColumnCaption Is Nothing Then
                _ColumnCaption = New Dictionary(Of String, String)
                For i As Integer = 0 To List_Table.Fields.Count - 1
                    ' This comparison is exact-case, unlike the trimmed, lowercase checks below
                    ' it.
                    If List_Table.Fields.Field(i).FieldName = "Flag_Visible" Then
                        Select Case List_Table.Table
                            ' The empty Case lets tblArten fall through to the remaining checks;
                            ' every other table skips Flag_Visible.
                            Case clsTables.eTables.tblArten
                            Case Else
                                Continue For
                        End Select
                    End If
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "Geometry".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "WKT".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "GEOM".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "Flag_Deleted".ToLower And Not List_Table.IsReferenzDBTable Then Continue For
                    ' Dictionary.Add throws if two table fields share a name.
                    _ColumnCaption.Add(List_Table.Fields.Field(i).FieldName, List_Table.Fields.Field(i).FieldCaption)
                Next
            End If
            Return _ColumnCaption
        End Get
    End Property

    ''' <summary>
    ''' Builds the same filtered field set as the captions, then appends the joined species name
    ''' columns and the LRT columns when the helper checks call for them; the result is re-sorted
    ''' through SortedCollection on each read.
    ''' </summary>
    Public ReadOnly Property List_AllFields As Collection
        Get
            If _AllFields Is Nothing Then
                _AllFields = New clsCollection
                For i As Integer = 0 To List_Table.Fields.Count - 1
                    If List_Table.Fields.Field(i).FieldName = "Flag_Visible" Then
                        Select Case List_Table.Table
                            Case clsTables.eTables.tblArten
                            Case Else
                                Continue For
                        End Select
                    End If
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "Geometry".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "WKT".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "GEOM".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "Flag_Deleted".ToLower And Not List_Table.IsReferenzDBTable Then Continue For
                    _AllFields.AddItemToCollection(List_Table.Fields.Field(i).FieldName)
                Next
                If List_AddJoinFieldArtenNamen(List_Table) Then
                    _AllFields.AddItemToCollection("Art_Deutsch")
                    _AllFields.AddItemToCollection("Art_Wissenschaftlich")
                    _AllFields.AddItemToCollection("Autor")
                End If
                If List_AddJoinFieldLRTNamen(List_Table) Then
                    _AllFields.AddItemToCollection("LRT_Bezeichnung")
                    _AllFields.AddItemToCollection("LRT_CodeFFH")
                End If
            End If
            ' Returns the sorted view instead of the cache, so the insertion order above does not
            ' reach callers.
            Return _AllFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Only fields marked DefaultVisible are taken, and only the species name join fields are
    ''' appended; unlike List_AllFields, the LRT columns never appear in the standard set.
    ''' </summary>
    Public ReadOnly Property List_StdFields As Collection
        Get
            If _StdFields Is Nothing Then
                _StdFields = New clsCollection
                For i As Integer = 0 To List_Table.Fields.Count - 1
                    If Not List_Table.Fields.Field(i).DefaultVisible Then Continue For
                    If List_Table.Fields.Field(i).FieldName = "Flag_Visible" Then
                        Select Case List_Table.Table
                            Case clsTables.eTables.tblArten
                            Case Else
                                Continue For
                        End Select
                    End If
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "Geometry".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "WKT".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "GEOM".ToLower Then Continue For
                    If List_Table.Fields.Field(i).FieldName.Trim.ToLower = "Flag_Deleted".ToLower And Not List_Table.IsReferenzDBTable Then Continue For
                    _StdFields.AddItemToCollection(List_Table.Fields.Field(i).FieldName)
                Next
                If List_AddJoinFieldArtenNamen(List_Table) Then
                    _StdFields.AddItemToCollection("Art_Deutsch")
                    _StdFields.AddItemToCollection("Art_Wissenschaftlich")
                    _StdFields.AddItemToCollection("Autor")
                End If
            End If
            Return _StdFields.SortedCollection
        End Get
    End Property

    Public ReadOnly Property User_EditReferenceTables As List(Of clsTables.eTables)
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _EditReferenzTables
        End Get
    End Property

    Public ReadOnly Property User_EditUserRefLists As List(Of Integer)
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _EditUserRefLists
        End Get
    End Property

    Public ReadOnly Property User_EditIDKategorie As List(Of Integer)
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _EditIDKategorie
        End Get
    End Property

    Public ReadOnly Property User_EditIDGruppe As List(Of Integer)
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _EditIDGruppe
        End Get
    End Property

    Public ReadOnly Property User_EditIDBundesland As List(Of Integer)
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _EditIDBundesland
        End Get
    End Property

    Public ReadOnly Property User_EditBiotopLists As List(Of Integer)
        Get
            If Not _IsSetUserData Then SetUserData()
            Return _EditBiotopLists
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing while Application is unset, so any member that goes through DataBase or
    ''' Referenz needs Application assigned first.
    ''' </summary>
    Public ReadOnly Property DataBase As clsReferenzDataBase
        Get
            If Application Is Nothing Then
                Return Nothing
            Else
                If _Database Is Nothing Then _Database = New clsReferenzDataBase(Application)
                Return _Database
            End If
        End Get
    End Property

    ''' <summary>
    ''' The object is configured once with the main window, progress display and command timeout,
    ''' but its Connection is reassigned on every read so it always follows DataBase.Connection.
    ''' </summary>
    Private ReadOnly Property Referenz As clsReferenz
        Get
            If _Referenz Is Nothing Then
                _Referenz = New clsReferenz(Application)
                With _Referenz
                    .MainWindow = Application.System.MainWindow
                    .ShowProgress = True
                    .Connection = DataBase.Connection
                    .CommandTimeOut = Application.Database.CommandTimeOut
                End With
            End If
            _Referenz.Connection = DataBase.Connection
            Return _Referenz
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt by Get_EditFields on each read and not cached.
    ''' </summary>
    Public ReadOnly Property List_EditFields As List(Of udtEditField)
        Get
            Return Get_EditFields()
        End Get
    End Property

    Public Function Server_GetLogDataArtenRegionen(ID_Art As Integer, ID_Bundesland As Integer, ID_ImageType As Integer) As DataTable
        Return Referenz.GetLogDataArtenRegionen(ID_Art, ID_Bundesland, ID_ImageType)
    End Function

    Public Function Server_GetLogDataArtenDetails(ID_Art As Integer, ID_Bundesland As Integer, ID_Referenz As Integer, ID_ArtenDetailGruppe As Integer) As DataTable
        Return Referenz.GetLogDataArtenDetails(ID_Art, ID_Bundesland, ID_Referenz, ID_ArtenDetailGruppe)
    End Function

    Public Function Server_GetLogData(TableName As String, ID_FieldName As String, ID_UF As Integer, ID_Biotop As Integer, ID_Value As Integer, ID_Art As Integer) As DataTable
        Return Referenz.GetLogData(TableName, ID_FieldName, ID_UF, ID_Biotop, ID_Value, ID_Art)
    End Function

    Public Function Server_CloseMissingSpecies(ID_MissingSpecies As Integer, ID_Art As Integer, Bemerkung As String) As Boolean
        Return Referenz.CloseMissingSpecies(ID_MissingSpecies, ID_Art, Bemerkung)
    End Function

    Public Function Server_AddSystemLogArt(ID_Art As Integer, LogItem As String) As Boolean
        Return Referenz.AddSystemLogArt(ID_Art, LogItem)
    End Function

    Public Function Server_GetMissingSpeciesData() As DataTable
        Return Referenz.GetMissingSpeciesData()
    End Function

    ''' <summary>
    ''' ClearData runs before connecting, so even a failed connect leaves the cached user, table and
    ''' selection state empty.
    ''' </summary>
    Public Function DataBase_SetDataBasePath(NewDataBasePath As String) As Boolean
        ClearData()
        Dim bResult As Boolean = DataBase.ConnectDataBase(NewDataBasePath)
        Return bResult
    End Function

    ''' <summary>
    ''' Same reset-then-connect order as DataBase_SetDataBasePath, using the standard database
    ''' instead.
    ''' </summary>
    Public Function DataBase_SetDataBaseStandard() As Boolean
        ClearData()
        Dim bResult As Boolean = DataBase.ConnectDataBaseStandard()
        Return bResult
    End Function

    ''' <summary>
    ''' Resets permissions, service objects, dataset, selected IDs and change flags; _HasChanges_Art
    ''' is cleared in place, so it has to exist before this runs.
    ''' </summary>
    Private Sub ClearData()
        _IsSetUserData = False
        _IsUser = False
        _IsAdmin = False
        _Database = Nothing
        _Referenz = Nothing
        _DataSet = Nothing
        _ID_UF = 0
        _ID_Biotop = 0
        _ID_Value = 0
        _ID_Art = 0
        _ArtData = Nothing
        _Table = Nothing
        _DataRow = Nothing
        _HasChanges = False
        _HasChanges_Art.Clear()
    End Sub

    ''' <summary>
    ''' Field names are trimmed and lowercased before matching, so "BNatschG" and "bnatschg" both
    ''' match. FFH gives 0, BNatschG gives 1, and any name starting with RL gives 1, so "RL_Land"
    ''' gives 1 and any other name gives 0.
    ''' </summary>
    Public Function Arten_GetValidValuesSchutzStatusCount(FieldName As String) As Integer
        Select Case FieldName.Trim.ToLower
            Case "FFH".ToLower
                Return 0
            Case "BNatschG".ToLower
                Return 1
            Case Else
                If FieldName.Trim.ToLower.StartsWith("RL".ToLower) Then
                    Return 1
                Else
                    Return 0
                End If
        End Select
    End Function

    ''' <summary>
    ''' Turns the code list for the field into a two-column table, code in Kuerzel and description
    ''' in Wert, with one row per dictionary entry; an unknown field gives a table with columns and
    ''' no rows.
    ''' </summary>
    Public Function Arten_GetValidValuesSchutzStatusDataTable(FieldName As String) As DataTable
        Dim dicValues As Dictionary(Of String, String)
        Dim dtValues As New DataTable
        dtValues.Columns.Add("Kuerzel", System.Type.GetType("System.String"))
        dtValues.Columns.Add("Wert", System.Type.GetType("System.String"))
        dicValues = Arten_GetValidValuesSchutzStatusList(FieldName)
        Dim row As DataRow
        ' Indexing the dictionary with its own key cannot fail, so each row gets the matching
        ' description.
        For Each key As String In dicValues.Keys
            row = dtValues.NewRow
            With row
                .Item("Kuerzel") = key
                .Item("Wert") = dicValues(key)
            End With
            dtValues.Rows.Add(row)
        Next
        Return dtValues
    End Function

    ''' <summary>
    ''' Matching uses the trimmed, lowercase field name: "FFH" gives the annex codes, "BNatSchG"
    ''' gives the protection codes, and any name beginning with RL gives the threat-category codes.
    ''' Every other name gives an empty dictionary.
    ''' </summary>
    Public Function Arten_GetValidValuesSchutzStatusList(FieldName As String) As Dictionary(Of String, String)
        Dim dicValues As New Dictionary(Of String, String)
        Select Case FieldName.Trim.ToLower
            Case "FFH".ToLower
                dicValues.Add("FFH-V", "Anhang V - Art der FFH-Richtlinie (1992)")
                dicValues.Add("FFH-II *", "Anhang II* - Art der FFH-Richtlinie (1992) - prioritäre Art")
                dicValues.Add("FFH-II", "Anhang II - Art der FFH-Richtlinie (1992)")
                dicValues.Add("FFH-IV", "Anhang IV - Art der FFH-Richtlinie (1992)")
                dicValues.Add("VRL-Anh.I", "Art des Anhang I der Vogelschutzrichtlinie")
            Case "BNatSchG".ToLower
                dicValues.Add("BG", "besonders geschützt")
                dicValues.Add("SG", "streng geschützt")
                dicValues.Add("SG (IV)", "streng geschützt nach Anhang IV der FFH-Richtlinie")
                dicValues.Add("SG (EG-VO)", "streng geschützt nach EG-Verordnung 338/97")
            Case Else
                ' The prefix test lets any number of RL-prefixed fields share one code list.
                If FieldName.Trim.ToLower.StartsWith("RL".ToLower) Then
                    dicValues.Add("2", "stark gefährdet")
                    dicValues.Add("3", "gefährdet")
                    dicValues.Add("4", "potentiell gefährdet")
                    dicValues.Add("D", "Daten mangelhaft (keine Gefährdungskategorie!)")
                    dicValues.Add("G", "Gefährdung anzunehmen")
                    dicValues.Add("p", "potentiell gefährdet")
                    dicValues.Add("R", "extrem selten")
                    dicValues.Add("V", "zurückgehende Art laut Vorwarnliste, zurückgehende Pflanzengesellschaften (keine Gefährdungskategorie!)")
                    dicValues.Add("VG", "Vermehrungsgast")
                    dicValues.Add("*", "derzeit keine Gefährdung")
                    dicValues.Add("!", "gefährdet")
                    dicValues.Add("!!", "stark gefährdet")
                    dicValues.Add("!!!", "(akut) vom Aussterben bedroht")
                    dicValues.Add("!!!+", "akut vom Aussterben bedroht")
                    dicValues.Add("(!!!)", "potentiell wegen Seltenheit gefährdet")
                    dicValues.Add("?", "Vorkommen bzw. Gefährdungseinschätzung fraglich, verschollen")
                    dicValues.Add("2/3", "gefährdet, stark gefährdet")
                    dicValues.Add("0.1", "ausgestorben/ausgerottet")
                    dicValues.Add("1.1", "akut vom Aussterben bedroht")
                    dicValues.Add("(!)", "potentiell gefährdet")
                    dicValues.Add("(+)", "ausgestorben oder ausgerottet in den ursprünglichen Gesellschaften")
                    dicValues.Add("+", "erloschen bzw. verschollen, ausgestorben oder ausgerottet")
                    dicValues.Add("0", "ausgestorben/ausgerottet bzw. verschollen, vernichtet")
                    dicValues.Add("0.2", "verschollen")
                    dicValues.Add("1", "(akut) vom Aussterben bedroht")
                    dicValues.Add("1.2", "akut vom Aussterben bedroht")
                    dicValues.Add("0a", "verschollen")
                    dicValues.Add("%", "????")
                    dicValues.Add("u", "ungefährdet")
                    dicValues.Add("nb", "nicht bewertet")
                End If
        End Select
        Return dicValues
    End Function

    ''' <summary>
    ''' Zero is refused and leaves the current selection and its cached data untouched; any other ID
    ''' becomes the selection, and the previous item's data and change flags are dropped.
    ''' </summary>
    Public Function Arten_SetItem(ID_Art As Integer) As Boolean
        If ID_Art = 0 Then
            Return False
        Else
            _ID_Art = ID_Art
            ' Runs after the ID is stored so the next read loads data for the new item instead of
            ' returning cached data for the old one.
            Arten_ClearData()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Clears only the per-item caches and change flags; the table, dataset and user data stay as
    ''' they are.
    ''' </summary>
    Private Sub Arten_ClearData()
        _ArtData = Nothing
        _DataSets_Art.Clear()
        _HasChanges_Art.Clear()
    End Sub

End Class
