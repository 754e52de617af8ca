' Exports selected BatBase observations from the application database into a new Access MDB file
' with two tables of the same layout: tblBeringungen for ringing records and tblWiederfunde for
' all other find types. The caller sets FileName, Properties and Observations, then calls
' StartExport, which builds the column list, creates the file and, if requested, collects the
' distinct ring numbers. After a True result the caller calls DoExport, which queries records in
' batches and inserts them row by row. WorkState is shared with the progress form's cancel button,
' and each loop checks it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Data.OleDb
Imports System.Text

''' <summary>
''' The fields below carry one export run from StartExport through DoExport to StopExport: the
''' column list, the open MDB connection, the collected ring numbers and the progress form.
''' </summary>
Friend Class clsExport_MDB_BatBase


#Region "Const"
 Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
 Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."
#End Region


#Region "Membervariablen"
 Private _FileName As String = ""
 ''' <summary>
 ''' Set only when the target is on a network drive. The MDB is then built at this temp path, and
 ''' StopExport moves it onto _FileName. Empty means the file is written in place.
 ''' </summary>
 Private _TempFileName As String = ""
 ''' <summary>
 ''' Opened in CreateDatabase, used for every CREATE, DELETE and INSERT, and closed in StopExport.
 ''' </summary>
 Private _Cnn_MDB As OleDbConnection
 ''' <summary>
 ''' Distinct, non-blank ring numbers. If this list is non-empty, DoExport switches from observation
 ''' batches to ring-number batches.
 ''' </summary>
 Private _Ringnummern As New List(Of String)
 ''' <summary>
 ''' Created on the first DoWork_Datasets call and reused for all later rows and batches.
 ''' </summary>
 Private _BatBaseArtenZeitraum As clsBatBaseArtenZeitraum = Nothing
 ''' <summary>
 ''' Cache of ID_Alter to Kuerzel, loaded in full on the first GetAlter call.
 ''' </summary>
 Private _Alter_Kuerzel As Hashtable = Nothing
 ''' <summary>
 ''' One list drives both the CREATE TABLE statements and the INSERT field order, so both tables
 ''' always share the same schema.
 ''' </summary>
 Private _Columns As New List(Of ColumnMapping)

 ''' <summary>
 ''' At first the number of selected observations; in ring mode StartExport replaces it with the
 ''' number of distinct ring numbers.
 ''' </summary>
 Private _NumToWork As Integer = 0
 ''' <summary>
 ''' Incremented once per work item in DoExport and once per inserted row in DoWork_Datasets, so it
 ''' can exceed _NumToWork.
 ''' </summary>
 Private _NumWorkDone As Integer = 0
#End Region


 ''' <summary>
 ''' Describes one export column. An empty Column_Source marks a value computed in DoWork_Datasets.
 ''' A Column_Size of 0 leaves out the length suffix, and Column_Addional is appended as written
 ''' after the type.
 ''' </summary>
 Public Structure ColumnMapping
   Public Column_Source As String
   Public Column_Target As String
   Public Column_DataType As String
   Public Column_Size As Integer
   Public Column_Addional As String
 End Structure


#Region "Events"
 ''' <summary>
 ''' WorkDone is raised only at the end of a completed DoExport. WorkCanceled is raised after a loop
 ''' has seen a confirmed cancel and deleted the file.
 ''' </summary>
 Public Event WorkDone()
 Public Event WorkCanceled()
#End Region


#Region "Membervariablen"
 Private Const cPROJ4WGS84 = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "
 ''' <summary>
 ''' Declared WithEvents so cancel clicks reach _Progress_CancelClicked. It stays Nothing when
 ''' ShowProgress is False, which is why each use checks it first.
 ''' </summary>
 Private WithEvents _Progress As Standard.Components.Forms.frmProgress

 Private _Properties As clsExport_MDB_BatBase_Properties = Nothing
 Private _ShowProgress As Boolean = True
 Private _EPSG As Integer = 4326
 Private _Application As clsApplication = Nothing
 Private _Observations As clsGUIDCollection = Nothing
 ''' <summary>
 ''' NoWork between runs, InProgress during DoExport, and CancelQuestioned once the user confirms a
 ''' cancel. StartExport refuses to start unless the state is NoWork.
 ''' </summary>
 Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
#End Region


#Region "Properties"
 Public Property Properties() As clsExport_MDB_BatBase_Properties
   Get
     Return _Properties
   End Get
   Set(ByVal Value As clsExport_MDB_BatBase_Properties)
     _Properties = Value
   End Set
 End Property

 Public Property ShowProgress() As Boolean
   Get
     Return _ShowProgress
   End Get
   Set(ByVal Value As Boolean)
     _ShowProgress = Value
   End Set
 End Property

 Public Property EPSG() As Integer
   Get
     Return _EPSG
   End Get
   Set(ByVal Value As Integer)
     _EPSG = Value
   End Set
 End Property

 ''' <summary>
 ''' Value.Trim throws on Nothing, so a real path must be assigned. The trimmed path is used for
 ''' deleting, creating and the final move.
 ''' </summary>
 Public Property FileName() As String
   Get
     Return _FileName
   End Get
   Set(ByVal Value As String)
     _FileName = Value.Trim
   End Set
 End Property

 ''' <summary>
 ''' Empty means no temp file is in use; StopExport relies on that test.
 ''' </summary>
 Private ReadOnly Property TempFileName() As String
   Get
     Return _TempFileName.Trim
   End Get
 End Property

 Public ReadOnly Property Application() As clsApplication
   Get
     Return _Application
   End Get
 End Property

 Public Property Observations() As clsGUIDCollection
   Get
     Return _Observations
   End Get
   Set(ByVal Value As clsGUIDCollection)
     _Observations = Value
   End Set
 End Property

 Public Property WorkState() As clsEnums.eExportState
   Get
     Return _WorkState
   End Get
   Set(ByVal Value As clsEnums.eExportState)
     _WorkState = Value
   End Set
 End Property

 Public ReadOnly Property NumToWork() As Integer
   Get
     Return _NumToWork
   End Get
 End Property

 Public ReadOnly Property NumWorkDone() As Integer
   Get
     Return _NumWorkDone
   End Get
 End Property
#End Region


#Region "Konstruktoren"
 ''' <summary>
 ''' Observations starts as an empty collection bound to the application; the caller fills it before
 ''' StartExport.
 ''' </summary>
 Public Sub New(ByVal Application As clsApplication)

   _Application = Application
   _Observations = New clsGUIDCollection(Application)
 End Sub
#End Region


 ''' <summary>
 ''' Returns True only when the file exists with empty tables and there is at least one item to
 ''' export. The caller must then call DoExport. Returns False if already running, if the selection
 ''' is empty, if file creation fails, if ring collection is cancelled, or if no ring number is
 ''' found.
 ''' </summary>
 Public Function StartExport() As Boolean

   If WorkState <> clsEnums.eExportState.NoWork Then Return False

   _NumToWork = Observations.Count
   _NumWorkDone = 0

   If _NumToWork = 0 Then

     ' A test run only suppresses this message; the file-creation failure message below is shown
     ' either way.
     If Not Application.TestLauf Then MessageBox.Show(cMsgNoDataForExport, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
     Return False
   End If

   ' Must run before CreateDatabase, because the table schema is read from _Columns.
   Call FillColumns()

   If Not CreateDatabase() Then
     MessageBox.Show("Die Exportdatei konnte nicht erstellt werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
     Return False
   End If

   ' Cleared so ring numbers left from an earlier run cannot switch DoExport into ring mode.
   _Ringnummern.Clear()

   ' Ring mode exports every BatBase record sharing a ring number with any selected observation,
   ' not just the selected records.
   If Properties.UseAllDataFromRingnummer Then


     If ShowProgress Then
       _Progress = New Standard.Components.Forms.frmProgress(False)
       With _Progress
         .AllowCancel = True
         .Title = Application.Version.AppTitle
         .MinValue = 0
         ' While ring numbers are being collected, the bar steps once per observation.
         .MaxValue = Observations.Count
         .Value = 0
         .Increment = 1
         .InfoText = "Ringnummern werden zusammengestellt... Bitte warten..."
         .Show(Application.System.MainWindow)
         .Refresh()
       End With
     End If


     ' False here only follows a cancel. By then StopExport has already closed and released the
     ' progress form and deleted the file.
     If Not Fill_Ringnummern() Then
       If _Progress IsNot Nothing Then
         _Progress?.PerformStep()
         System.Windows.Forms.Application.DoEvents()
       End If
       Return False
     End If

     ' From here on, work items are ring numbers; for example, 50 observations on 12 rings give
     ' 12.
     _NumToWork = _Ringnummern.Count
     _NumWorkDone = 0

     If _NumToWork = 0 Then
       If _Progress IsNot Nothing Then
         _Progress.CloseProgress()
         _Progress = Nothing
         System.Windows.Forms.Application.DoEvents()
       End If
       If Not Application.TestLauf Then MessageBox.Show(cMsgNoDataForExport, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
       Return False
     End If

     If _Progress IsNot Nothing Then
       With _Progress
         ' The maximum is doubled because DoExport counts one step per item and DoWork_Datasets
         ' one per row. DoWork_Datasets also raises the maximum by the rows beyond each batch's
         ' item count. Example: 10 items returning 14 rows give a maximum of 20 + 4 = 24, and the
         ' counter ends at 10 + 14 = 24.
         .MaxValue = NumToWork * 2
         .InfoText = "Daten werden exportiert... Bitte warten..."
         .Value = 0
         .Refresh()
       End With
     End If

   Else
     ' Observation mode: the selected GUIDs themselves are the work items, and the progress form
     ' is shown only now.
     If ShowProgress Then
       _Progress = New Standard.Components.Forms.frmProgress(False)
       With _Progress
         .AllowCancel = True
         .Title = Application.Version.AppTitle
         .MinValue = 0
         .MaxValue = NumToWork * 2
         .Value = 0
         .Increment = 1
         .InfoText = "Daten werden exportiert... Bitte warten..."
         .Show(Application.System.MainWindow)
         .Refresh()
       End With
     End If


   End If

   Return True
 End Function

 ''' <summary>
 ''' The order here is the column order of both tables and of every INSERT. Target names also act as
 ''' match keys for computed columns in DoWork_Datasets, and the data type strings serve both the
 ''' DDL and the choice of SQL literal format.
 ''' </summary>
 Private Sub FillColumns()

   _Columns.Clear()
   ' The only column with an addition, making GUID_Daten the primary key of each table.
   _Columns.Add(New ColumnMapping With {.Column_Source = "GUID_Daten", .Column_Target = "GUID_Daten", .Column_DataType = "GUID", .Column_Addional = "PRIMARY KEY"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Ringnummer", .Column_Target = "Ringnummer", .Column_DataType = "Text", .Column_Size = 255})
   ' Computed from ID_Fundtyp in DoWork_Datasets rather than copied from the source.
   _Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "Flag_Beringung", .Column_DataType = "Bit"})

   _Columns.Add(New ColumnMapping With {.Column_Source = "GUID_Ort", .Column_Target = "GUID_Ort", .Column_DataType = "GUID"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Ortsbezeichnung", .Column_Target = "Ortsbezeichnung", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "xWGS84", .Column_Target = "xWGS84", .Column_DataType = "Double"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "yWGS84", .Column_Target = "yWGS84", .Column_DataType = "Double"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "MTB", .Column_Target = "MTB", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "MTBQ", .Column_Target = "MTBQ", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Region", .Column_Target = "Region", .Column_DataType = "Text", .Column_Size = 255})

   ' The Date type falls into the text branch in DoWork_Datasets, so dates are written as quoted
   ' string literals.
   _Columns.Add(New ColumnMapping With {.Column_Source = "Datum", .Column_Target = "Datum", .Column_DataType = "Date"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Monat", .Column_Target = "Monat", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Jahr", .Column_Target = "Jahr", .Column_DataType = "Int"})
   ' These three BatBase columns are filled from the period that clsBatBaseArtenZeitraum computes
   ' for each row.
   _Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "BatBase_Zeitraum", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "BatBase_Monat", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "BatBase_Jahr", .Column_DataType = "Int"})

   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Art", .Column_Target = "ID_Art", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Art_Deutsch", .Column_Target = "Art_Deutsch", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Art_Wissenschaftlich", .Column_Target = "Art_Wissenschaftlich", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Autor", .Column_Target = "Autor", .Column_DataType = "Text", .Column_Size = 255})

   _Columns.Add(New ColumnMapping With {.Column_Source = "GUID_Beobachter", .Column_Target = "GUID_Beobachter", .Column_DataType = "GUID"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Beobachter", .Column_Target = "Beobachter", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "GUID_Ansprechberinger", .Column_Target = "GUID_Ansprechberinger", .Column_DataType = "GUID"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Ansprechberinger", .Column_Target = "Ansprechberinger", .Column_DataType = "Text", .Column_Size = 255})

   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Reproduktion", .Column_Target = "ID_Reproduktion", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Reproduktion", .Column_Target = "Reproduktion", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Habitat", .Column_Target = "ID_Habitat", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Habitat", .Column_Target = "Habitat", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Quartiertyp", .Column_Target = "ID_Quartiertyp", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Quartiertyp", .Column_Target = "Quartiertyp", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Verhalten", .Column_Target = "ID_Verhalten", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Verhalten", .Column_Target = "Verhalten", .Column_DataType = "Text", .Column_Size = 255})

   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Alter", .Column_Target = "ID_Alter", .Column_DataType = "Int"})

   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_UnklareMeldung", .Column_Target = "ID_UnklareMeldung", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "UnklareMeldung", .Column_Target = "UnklareMeldung", .Column_DataType = "Text", .Column_Size = 255})

   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Verletzung", .Column_Target = "ID_Verletzung", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Verletzung", .Column_Target = "Verletzung", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Koerperseite", .Column_Target = "ID_Koerperseite", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Koerperseite", .Column_Target = "Koerperseite", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_AktuellerZustand", .Column_Target = "ID_AktuellerZustand", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "AktuellerZustand", .Column_Target = "AktuellerZustand", .Column_DataType = "Text", .Column_Size = 255})

   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Geschlecht", .Column_Target = "ID_Geschlecht", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Geschlecht", .Column_Target = "Geschlecht", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "ID_Biotop", .Column_Target = "ID_Biotop", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Biotop", .Column_Target = "Biotop", .Column_DataType = "Text", .Column_Size = 255})

   _Columns.Add(New ColumnMapping With {.Column_Source = "Aktenzeichen", .Column_Target = "Aktenzeichen", .Column_DataType = "Text", .Column_Size = 255})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Flag_Publiziert", .Column_Target = "Flag_Publiziert", .Column_DataType = "Bit"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Flag_Benachrichtigt", .Column_Target = "Flag_Benachrichtigt", .Column_DataType = "Bit"})

   _Columns.Add(New ColumnMapping With {.Column_Source = "Lebensalter", .Column_Target = "Lebensalter", .Column_DataType = "Text", .Column_Size = 8})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Zeitdifferenz", .Column_Target = "Zeitdifferenz", .Column_DataType = "Text", .Column_Size = 8})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Tagesdifferenz", .Column_Target = "Tagesdifferenz", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Flugstrecke", .Column_Target = "Flugstrecke", .Column_DataType = "Double"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "Flugrichtung", .Column_Target = "Flugrichtung", .Column_DataType = "Text", .Column_Size = 4})

   _Columns.Add(New ColumnMapping With {.Column_Source = "wwZeitdifferenz", .Column_Target = "wwZeitdifferenz", .Column_DataType = "Text", .Column_Size = 8})
   _Columns.Add(New ColumnMapping With {.Column_Source = "wwTagesdifferenz", .Column_Target = "wwTagesdifferenz", .Column_DataType = "Int"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "wwFlugstrecke", .Column_Target = "wwFlugstrecke", .Column_DataType = "Double"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "wwFlugrichtung", .Column_Target = "wwFlugrichtung", .Column_DataType = "Text", .Column_Size = 4})

   _Columns.Add(New ColumnMapping With {.Column_Source = "Masse", .Column_Target = "Masse", .Column_DataType = "Double"})
   _Columns.Add(New ColumnMapping With {.Column_Source = "LenUnterarm", .Column_Target = "LenUnterarm", .Column_DataType = "Double"})
   ' Memo also takes the text branch and is written quoted, with embedded quotes doubled.
   _Columns.Add(New ColumnMapping With {.Column_Source = "Bemerkung", .Column_Target = "Bemerkung", .Column_DataType = "Memo"})

 End Sub


 ''' <summary>
 ''' Returns False when an old file cannot be removed or no connection is obtained. Each table is
 ''' created only if it is missing and is then emptied, so the export always starts with empty
 ''' tables.
 ''' </summary>
 Private Function CreateDatabase() As Boolean

   Dim DataFieldList As New System.Text.StringBuilder
   Dim CreateString As String


   _TempFileName = ""

   ' The old file is removed so a new database is created at the path; the second check stops the
   ' export if it is still there.
   If IO.File.Exists(FileName) Then IO.File.Delete(FileName)

   If IO.File.Exists(FileName) Then Return False

   ' For a network target, the file is built in the local temp folder, and StopExport moves it
   ' onto FileName at the end.
   If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(FileName) Then
     Dim File As New clsFileFunctions
     Dim strPath As String = ""

     _TempFileName = File.GetTempFileName(".mdb", strPath, False)
     ' Makes sure a separator sits between the folder and the generated file name.
     If Not strPath.EndsWith("\") Then strPath &= "\"
     _TempFileName = strPath & _TempFileName

     Application.NetObjects.Access.CreateDatabase(_TempFileName, Standard.BaseClasses.Enums.eDBMS.eAccess, "")
     _Cnn_MDB = Application.NetObjects.Access.ConnectDataBase_File(_TempFileName, "", False, False)

   Else
     Application.NetObjects.Access.CreateDatabase(FileName, Standard.BaseClasses.Enums.eDBMS.eAccess, "")
     _Cnn_MDB = Application.NetObjects.Access.ConnectDataBase_File(FileName, "", False, False)

   End If

   If _Cnn_MDB Is Nothing Then Return False

   Application.NetObjects.Access.OpenConnection(_Cnn_MDB)


   For Each Column As ColumnMapping In _Columns

     ' Puts a comma before every field definition except the first.
     If Not DataFieldList.ToString.Trim = "" Then DataFieldList.Append(",")

     DataFieldList.Append(Column.Column_Target & " " & Column.Column_DataType)

     ' Produces definitions such as "Ringnummer Text(255)", "Masse Double" and "GUID_Daten GUID
     ' PRIMARY KEY".
     If Column.Column_Size > 0 Then
       DataFieldList.Append("(" & Column.Column_Size & ")")
     End If

     If Not (Column.Column_Addional Is Nothing) Then
       DataFieldList.Append(" " & Column.Column_Addional)
     End If
   Next Column

   ' A placeholder is replaced per table so both tables get the same definition list.
   CreateString = "CREATE TABLE <TABLENAME> (" & DataFieldList.ToString & ")"


   CreateString = CreateString.Replace("<TABLENAME>", "tblBeringungen")
   If Not Application.NetObjects.Access.ExistTable(_Cnn_MDB, "tblBeringungen", Nothing, False) Then Application.NetObjects.Access.Execute(_Cnn_MDB, CreateString, 0, Nothing, True)
   ' The DELETE runs even on a freshly created table, so rows are cleared whether or not the table
   ' already existed.
   Application.NetObjects.Access.ExecuteScalar(_Cnn_MDB, "DELETE FROM tblBeringungen", 0, Nothing, True)

   CreateString = "CREATE TABLE <TABLENAME> (" & DataFieldList.ToString & ")"


   CreateString = CreateString.Replace("<TABLENAME>", "tblWiederfunde")
   If Not Application.NetObjects.Access.ExistTable(_Cnn_MDB, "tblWiederfunde", Nothing, False) Then Application.NetObjects.Access.Execute(_Cnn_MDB, CreateString, 0, Nothing, True)
   Application.NetObjects.Access.ExecuteScalar(_Cnn_MDB, "DELETE FROM tblWiederfunde", 0, Nothing, True)


   Return True
 End Function

 ''' <summary>
 ''' Sends selected observation GUIDs in batches and collects the ring numbers of the matching
 ''' BatBase records. Returns False only when cancelled.
 ''' </summary>
 Private Function Fill_Ringnummern() As Boolean
   Dim ObservationIDs As New System.Text.StringBuilder
   Dim oDataset As DataSet

   For i As Integer = 0 To Observations.Count - 1
     'Cancel prüfen
     If WorkState = clsEnums.eExportState.CancelQuestioned Then
       Call StopExport(True)
       WorkState = clsEnums.eExportState.NoWork
       RaiseEvent WorkCanceled()
       Return False
     End If

     If ObservationIDs.ToString.Trim = "" Then
       ObservationIDs.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(i), Application.Database.OLEDBConnection, ",", True))
     Else
       ObservationIDs.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(i), Application.Database.OLEDBConnection, ",", True))
     End If

     ' A batch is sent once its text is longer than MaxQueryLength or the last observation is
     ' reached, so a batch can exceed the limit by one GUID.
     If ObservationIDs.ToString.Length > Application.Database.MaxQueryLength Or i = Observations.Count - 1 Then

       oDataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT tblDaten.Ringnummer FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & ObservationIDs.ToString & ") AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.BatBase, 0, False, Nothing, True, 0)
       ObservationIDs.Clear()

       ' A missing or empty result also skips the progress step for that observation.
       If oDataset Is Nothing Then Continue For
       If oDataset.Tables(0).Rows.Count = 0 Then Continue For

       For Each DataRow As DataRow In oDataset.Tables(0).Rows

         ' Adds each ring number once and skips blank ones. The duplicate check compares the
         ' untrimmed value, while the blank check trims it.
         If Not _Ringnummern.Contains(NZ(DataRow("Ringnummer"), "")) Then _
           If NZ(DataRow("Ringnummer"), "").ToString.Trim <> "" Then _
             _Ringnummern.Add(NZ(DataRow("Ringnummer"), ""))
       Next DataRow
     End If

     If _Progress IsNot Nothing Then
       _Progress.PerformStep()
     End If

   Next i

   Return True
 End Function

 ''' <summary>
 ''' The order matters: the connection is closed before the file is moved, and the file is moved
 ''' before the optional delete, so a cancelled export removes the file at its final path.
 ''' </summary>
 Private Sub StopExport(Optional DeleteFile As Boolean = False)

   Application.NetObjects.Access.CloseConnection(_Cnn_MDB, True)

   If Not TempFileName.Trim = "" Then
     ' File.Move needs a free destination; CreateDatabase removed any file there at the start.
     IO.File.Move(TempFileName.Trim, FileName.Trim)
   End If

   If DeleteFile Then
     If System.IO.File.Exists(_FileName) Then System.IO.File.Delete(_FileName)
   End If

   ' The form is closed and disposed, then the field is cleared so later checks in the loops see
   ' no form.
   If _Progress IsNot Nothing Then _Progress.CloseProgress()
   _Progress?.Dispose()

   _Progress = Nothing
 End Sub

 ''' <summary>
 ''' On the first call, loads tblAlter into _Alter_Kuerzel. A null ID is stored under 0, and on
 ''' duplicate IDs the first row wins. An ID not in the table returns an empty string.
 ''' </summary>
 Private Function GetAlter(ID_Alter As Integer) As String
   Dim odataset As DataSet


   If _Alter_Kuerzel Is Nothing Then
     _Alter_Kuerzel = New Hashtable

     odataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Alter, Kuerzel FROM tblAlter", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

     For Each DataRow As DataRow In odataset.Tables(0).Rows

       If Not _Alter_Kuerzel.ContainsKey(NZ(DataRow("ID_Alter"), 0)) Then
         _Alter_Kuerzel.Add(NZ(DataRow("ID_Alter"), 0), NZ(DataRow("Kuerzel"), ""))
       End If
     Next DataRow
   End If

   If _Alter_Kuerzel.ContainsKey(ID_Alter) Then
     Return CStr(_Alter_Kuerzel.Item(ID_Alter))
   Else
     Return ""
   End If
 End Function

 ''' <summary>
 ''' Maps the two known sex values to "M" and "W"; every other ID, 0 included, gives "U".
 ''' </summary>
 Private Function GetGeschlecht(ID_Geschlecht As Integer) As String

   Select Case ID_Geschlecht
     Case clsEnums.eGeschlecht.Maennlich : Return "M"
     Case clsEnums.eGeschlecht.Weiblich : Return "W"
   End Select

   Return "U"
 End Function

 ''' <summary>
 ''' Inserts each row of one batch into tblBeringungen or tblWiederfunde, turning each value into an
 ''' SQL literal by its column's data type. lCountQueryItems is the number of items in the batch and
 ''' is used only to correct the progress maximum.
 ''' </summary>
 Private Sub DoWork_Datasets(ByRef oDataset As DataSet, lCountQueryItems As Integer)
   Dim DataFields As New StringBuilder, DataValues As New StringBuilder

   If oDataset Is Nothing Then Exit Sub
   If oDataset.Tables(0).Rows.Count = 0 Then Exit Sub

   ' Extra rows beyond the batch's items. Example: 5 ring numbers returning 18 records add 13 to
   ' the maximum.
   Dim lItemsToWork As Integer = oDataset.Tables(0).Rows.Count - lCountQueryItems

   If _Progress IsNot Nothing Then _Progress.MaxValue = _Progress.MaxValue + lItemsToWork

   If _BatBaseArtenZeitraum Is Nothing Then _BatBaseArtenZeitraum = New clsBatBaseArtenZeitraum(Application)

   For Each DataRow As DataRow In oDataset.Tables(0).Rows

     ' Checked per row. StopExport deletes the file, and the NoWork state tells DoExport to return
     ' False.
     If WorkState = clsEnums.eExportState.CancelQuestioned Then
       Call StopExport(True)
       WorkState = clsEnums.eExportState.NoWork
       RaiseEvent WorkCanceled()
       Exit Sub
     End If

     Dim Ringnummer As String = NZ(DataRow("Ringnummer"), "")
     ' May be Nothing; BatBase_Monat then stays "0".
     Dim RingDatum As Date? = Standard.Components.clsGlobalFunctions.DBValueToNullableDate(DataRow("Datum"), False)
     Dim Beringung As Boolean = (NZ(DataRow("ID_Fundtyp"), 0) = clsEnums.eFundtyp.Beringung)
     Dim ID_Alter As Integer = NZ(DataRow("ID_Alter"), 0)
     Dim ID_Geschlecht As Integer = NZ(DataRow("ID_Geschlecht"), 0)
     Dim ID_Art As Integer = NZ(DataRow("ID_Art"), 0)
     Dim Zeitraum As clsBatBaseArtenZeitraum.Zeitraum

     ' The period is worked out per row from its date and species, using the winter bounds and
     ' species-profile setting from Properties.
     Zeitraum = _BatBaseArtenZeitraum.GetZeitraum(RingDatum, ID_Art, Properties.UseArtensteckbrief, Properties.WinterStart, Properties.WinterEnde, True)


     DataFields.Clear()
     DataValues.Clear()

     For Each Column As ColumnMapping In _Columns

       If Not DataFields.ToString.Trim = "" Then DataFields.Append(",")
       If Not DataValues.ToString.Trim = "" Then DataValues.Append(",")

       Dim SourceValue As Object = Nothing
       Dim TargetValue As String = ""

       ' Computed columns have no source column in the dataset, so SourceValue stays Nothing for
       ' them.
       If oDataset.Tables(0).Columns.Contains(Column.Column_Source) Then SourceValue = DataRow(Column.Column_Source)


       ' Matched case-insensitively on trimmed target names; only the computed columns have their
       ' own case.
       Select Case Column.Column_Target.Trim.ToLower

         Case "BatBase_Zeitraum".Trim.ToLower
           ' Any other period leaves the value empty, which the text branch writes as ''.
           Select Case Zeitraum.BatBaseZeitraum
             Case BaseClasses.clsEnums.eBatBaseZeitraum.Sommer : TargetValue = "Sommer"
             Case BaseClasses.clsEnums.eBatBaseZeitraum.Winter : TargetValue = "Winter"
           End Select

         Case "BatBase_Jahr".Trim.ToLower
           TargetValue = Zeitraum.Jahr

         ' Winter months that fall in the year after the period's year continue the count past 12.
         ' Example: a winter with Jahr = Y and a February date in Y+1 gives 14, so a winter runs
         ' on as 11, 12, 13, 14.
         Case "BatBase_Monat".Trim.ToLower
           TargetValue = "0"
           If RingDatum.HasValue Then
             TargetValue = RingDatum.Value.Month

             If Zeitraum.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.Winter Then
               If RingDatum.Value.Year > Zeitraum.Jahr Then
                 TargetValue = (12 + RingDatum.Value.Month).ToString
               End If
             End If
           End If

         ' The 1 or 0 set here is turned into -1 or 0 by the bit branch below.
         Case "Flag_Beringung".Trim.ToLower
           Dim oValue As Object = NZ(DataRow("ID_Fundtyp"), 0)

           If oValue = clsEnums.eFundtyp.Beringung Then
             TargetValue = 1
           Else
             TargetValue = 0
           End If

         Case Else
           TargetValue = NZ(SourceValue, "").ToString

       End Select

       ' Second stage: the value is turned into an SQL literal according to the column's data
       ' type.
       Select Case Column.Column_DataType.Trim.ToLower
         Case "guid"
           If TargetValue.Trim = "" Then
             TargetValue = "NULL"
           Else
             ' A non-empty value is formatted as a GUID literal for Access; an empty value becomes
             ' NULL.
             TargetValue = Standard.Components.clsGlobalFunctions.FormatGUID(TargetValue, Standard.BaseClasses.Enums.eDBMS.eAccess, ",", True)
           End If

         ' The comma is swapped because values are rendered with a comma decimal separator, so
         ' "12,5" becomes the SQL literal 12.5.
         Case "long", "double", "int"
           If TargetValue.Trim = "" Then TargetValue = "NULL"
           If Not TargetValue.Trim = "" Then TargetValue = TargetValue.Replace(",", ".")

         ' Any value not in the true list, including an empty one that passed through "NULL", is
         ' written as 0. True values become -1.
         Case "bit"
           If TargetValue.Trim = "" Then TargetValue = "NULL"

           Select Case TargetValue.Trim.ToLower
             Case "1", "-1", "ja", "wahr", "true"
               TargetValue = -1
             Case Else
               TargetValue = 0
           End Select

         ' Text, Date and Memo values are quoted with embedded quotes doubled, so it's becomes
         ' 'it''s'.
         Case Else
           'Text behandeln
           TargetValue = "'" & TargetValue.Replace("'", "''") & "'"


       End Select

       DataFields.Append(Column.Column_Target)
       DataValues.Append(TargetValue)
     Next Column


     Dim InsertString As String = "INSERT INTO <TABLENAME> (" & DataFields.ToString & ") VALUES (" & DataValues.ToString & ")"

     ' The find type picks the table: ringing records go to tblBeringungen, everything else to
     ' tblWiederfunde.
     If Beringung Then
       InsertString = InsertString.Replace("<TABLENAME>", "tblBeringungen")
     Else
       InsertString = InsertString.Replace("<TABLENAME>", "tblWiederfunde")
     End If

     Application.NetObjects.Access.Execute(_Cnn_MDB, InsertString, 0, Nothing, True)

     'Anzahl verarbeiteter Daten erhöhen
     _NumWorkDone += 1

     ' DoEvents lets a cancel click be handled between rows, so the next row's check can see it.
     If _Progress IsNot Nothing Then
       _Progress.Value = _NumWorkDone
       System.Windows.Forms.Application.DoEvents()
     End If

   Next DataRow


 End Sub


 ''' <summary>
 ''' Must follow a StartExport that returned True. Returns False only when cancelled, in which case
 ''' the file has already been deleted.
 ''' </summary>
 Public Function DoExport() As Boolean
   Dim ObservationIDs As New System.Text.StringBuilder, oDataset As DataSet
   Dim lCountQueryItems As Integer = 0
   Dim oDatasets As clsBatBaseDataset


   WorkState = clsEnums.eExportState.InProgress

   ' One dataset object is reused; only its WhereClause changes per batch.
   oDatasets = New clsBatBaseDataset(Application, "")

   ' An empty ring list means observation mode; otherwise each collected ring number is a work
   ' item.
   If _Ringnummern.Count = 0 Then

     For i As Integer = 0 To Observations.Count - 1

       If WorkState = clsEnums.eExportState.CancelQuestioned Then
         Call StopExport(True)
         WorkState = clsEnums.eExportState.NoWork
         RaiseEvent WorkCanceled()
         Return False
       End If

       If ObservationIDs.ToString.Trim = "" Then
         ObservationIDs.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(i), Application.Database.OLEDBConnection, ",", True))
       Else
         ObservationIDs.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(i), Application.Database.OLEDBConnection, ",", True))
       End If

       ' Counts the items in the current batch so DoWork_Datasets can adjust the progress maximum.
       lCountQueryItems += 1

       If ObservationIDs.ToString.Length > Application.Database.MaxQueryLength OrElse i = Observations.Count - 1 Then
         ' Observation mode skips records that lack a ring number or a date.
         oDatasets.WhereClause = "tblDaten.GUID_Daten IN (" & ObservationIDs.ToString & ") AND NOT tblDaten.Ringnummer IS NULL AND NOT tblDaten.Datum IS NULL AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.BatBase
         oDataset = oDatasets.Dataset
         Call DoWork_Datasets(oDataset, lCountQueryItems)
         ' A cancel inside the batch has already stopped the export and set NoWork.
         If WorkState = clsEnums.eExportState.NoWork Then Return False
         ' Reset only after the batch has been processed, so the next batch starts empty.
         ObservationIDs.Clear()
         lCountQueryItems = 0
       End If

       'Anzahl verarbeiteter Daten erhöhen
       _NumWorkDone += 1

       If _Progress IsNot Nothing Then
         _Progress.Value = _NumWorkDone
         System.Windows.Forms.Application.DoEvents()
       End If

     Next i

   Else

     ' Ring mode: fetches every dated BatBase record for each ring number, whichever observations
     ' were selected.
     For i As Integer = 0 To _Ringnummern.Count - 1
       If WorkState = clsEnums.eExportState.CancelQuestioned Then
         Call StopExport(True)
         WorkState = clsEnums.eExportState.NoWork
         RaiseEvent WorkCanceled()
         Return False
       End If
       If ObservationIDs.ToString.Trim = "" Then
         ' Ring numbers go into the IN list as quoted text literals with embedded quotes doubled.
         ObservationIDs.Append("'" & _Ringnummern(i).Replace("'", "''") & "'")
       Else
         ObservationIDs.Append(",'" & _Ringnummern(i).Replace("'", "''") & "'")
       End If

       lCountQueryItems += 1

       If ObservationIDs.ToString.Length > Application.Database.MaxQueryLength Or i = _Ringnummern.Count - 1 Then
         ' No ring-number null filter is needed here, because records are matched by value.
         oDatasets.WhereClause = "tblDaten.Ringnummer IN (" & ObservationIDs.ToString & ") AND NOT tblDaten.Datum IS NULL AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.BatBase
         oDataset = oDatasets.Dataset
         Call DoWork_Datasets(oDataset, lCountQueryItems)
         If WorkState = clsEnums.eExportState.NoWork Then Return False
         ObservationIDs.Clear()
         lCountQueryItems = 0
       End If

       'Anzahl verarbeiteter Daten erhöhen
       _NumWorkDone += 1

       If _Progress IsNot Nothing Then
         _Progress.Value = _NumWorkDone
         System.Windows.Forms.Application.DoEvents()
       End If

     Next i
   End If


   ' StopExport runs first so the file is closed and in place before WorkDone reaches any handler;
   ' the state is set back to NoWork before the event is raised.
   StopExport(False)

   WorkState = clsEnums.eExportState.NoWork

   RaiseEvent WorkDone()

   Return True
 End Function


#Region "Privat"
#End Region


#Region "Events"
 ''' <summary>
 ''' Only sets the flag after confirmation. The export actually stops at the next check in a loop,
 ''' which is reached because the loops call DoEvents.
 ''' </summary>
 Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

   If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

     WorkState = clsEnums.eExportState.CancelQuestioned
     ' The form is closed at once; StopExport later closes it again and disposes it when the loop
     ' reacts.
     _Progress.CloseProgress()
     System.Windows.Forms.Application.DoEvents()
   End If
 End Sub
#End Region


End Class
