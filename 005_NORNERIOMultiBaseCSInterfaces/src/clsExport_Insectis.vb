' Exports the observations whose GUIDs are held in Observations into a newly created Access
' database file with one flat table. StartExport must run first: it checks the state, builds the
' column mapping, creates the file and the table, and opens the progress form. DoExport then
' gathers GUIDs into IN lists and loads each batch through clsBeobachtungen. It passes each batch
' to DoWork_Datasets, which turns each row into an INSERT built from the same column mapping. The
' _WorkState field is shared with the progress form's cancel handler, and StopExport closes the
' connection, moves a temporary file into place and disposes the form.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports Microsoft.WindowsAPICodePack.Taskbar


Friend Class clsExport_Insectis
	
#Region "Declarations"
	
	''' <summary>
	''' Not read anywhere in the code shown here.
	''' </summary>
	Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
	''' <summary>
	''' Name of the single table that CreateDatabase creates and DoWork_Datasets fills.
	''' </summary>
	Private Const cExportTableName As String = "ExpImpInsectis"
	
	''' <summary>
	''' GUIDs of the observations to export; the constructor sets it to an empty collection, so it
	''' is never Nothing unless a caller assigns Nothing.
	''' </summary>
	Private _Observations As clsGUIDCollection = Nothing
	Private _App As clsApplication = Nothing
	Private _Properties As clsExport_Insectis_Properties = Nothing
	''' <summary>
	''' Connection to the export file (or to its temporary copy). It is opened in CreateDatabase,
	''' used for every INSERT and for date formatting, and closed and cleared in StopExport.
	''' </summary>
	Private _Cnn_MDB As System.Data.OleDb.OleDbConnection
	
	''' <summary>
	''' One column of the export table: the dataset column the value comes from (empty when the
	''' value is computed or left blank), the target column name, its Access type, a text length (0
	''' for none) and optional extra DDL such as a key clause.
	''' </summary>
	Public Structure ColumnMapping
		Dim Column_Source As String
		Dim Column_Target As String
		Dim Column_DataType As String
		Dim Column_Size As Integer
		Dim Column_Addional As String
	End Structure
	''' <summary>
	''' Ordered column list that is shared by the CREATE TABLE statement and every INSERT, so both
	''' always name the same columns in the same order.
	''' </summary>
	Private _Columns As New List(Of ColumnMapping)
	
	Private _FileName As String = ""
	''' <summary>
	''' Set only when the target lies on a network drive: the database is then built at this local
	''' temporary path and moved to FileName when StopExport runs.
	''' </summary>
	Private _TempFileName As String = ""
	
	''' <summary>
	''' Controls re-entry and cancellation. StartExport accepts only NoWork, DoExport sets
	''' InProgress, and the cancel handler sets CancelQuestioned, which the loops check on each
	''' pass.
	''' </summary>
	Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
	''' <summary>
	''' Both counters drive the progress bar, whose maximum is twice the observation count: one step
	''' for collecting a GUID and one for writing or accounting for its row.
	''' </summary>
	Private _NumToWork As Integer = 0
	Private _NumWorkDone As Integer = 0
	
	''' <summary>
	''' WorkDone fires after a complete export; WorkCanceled fires after a cancel has stopped the
	''' export and deleted the file.
	''' </summary>
	Public Event WorkDone()
	Public Event WorkCanceled()
	
	Private _Count As Integer = 0
	''' <summary>
	''' WithEvents is needed so that the Handles clauses below receive the form's cancel and
	''' progress events; the field stays Nothing when ShowProgress is False.
	''' </summary>
	Private WithEvents _Progress As frmProgress
	Private _ShowProgress As Boolean = True
	
#End Region
	
#Region "Properties"
	
	Public Property ShowProgress() As Boolean
		Get
			Return _ShowProgress
		End Get
		Set(ByVal value As Boolean)
			_ShowProgress = value
		End Set
	End Property
	
	Public Property Properties() As clsExport_Insectis_Properties
		Get
			Return _Properties
		End Get
		Set(ByVal value As clsExport_Insectis_Properties)
			_Properties = value
		End Set
	End Property
	
	''' <summary>
	''' StopExport reads this to decide whether a temporary database has to be moved to FileName; an
	''' empty value means the file was written in place.
	''' </summary>
	Private ReadOnly Property TempFileName() As String
		Get
			Return _TempFileName.Trim
		End Get
	End Property
	
	Public Property FileName() As String
		Get
			Return _FileName
		End Get
		Set(ByVal Value As String)
			' Trimmed on assignment, so the File.Exists, File.Delete and File.Move calls all see
			' the same path.
			_FileName = Value.Trim
		End Set
	End Property
	
	Public ReadOnly Property Application() As clsApplication
		Get
			Return _App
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
	
	''' <summary>
	''' The collection is created here so that callers can add GUIDs before any export starts.
	''' </summary>
	Public Sub New(ByVal Application As clsApplication)
		
		MyBase.New()
		
		_App = Application
		
		_Observations = New clsGUIDCollection(_App)
		
	End Sub
	
#Region "Fill Columns"
	
	''' <summary>
	''' Rebuilds the mapping from scratch on each StartExport, so repeated exports never duplicate
	''' columns. Only mappings with a Column_Source copy a dataset value directly. The others are
	''' either computed per target name in DoWork_Datasets or written as NULL or an empty string.
	''' </summary>
	Private Function FillColumns() As Boolean
		
		_Columns.Clear()
		' The only mapping with Column_Addional set, so this column is the table's primary key and
		' duplicate GUIDs within one export would make that INSERT fail.
		_Columns.Add(New ColumnMapping With {.Column_Source = "GUID_Daten", .Column_Target = "GUID_Daten", .Column_DataType = "GUID", .Column_Addional = "PRIMARY KEY"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "BASIS_artgruppe", .Column_DataType = "Text", .Column_Size = 255})
		_Columns.Add(New ColumnMapping With {.Column_Source = "Nachweistyp", .Column_Target = "BASIS_methode", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "BASIS_datum1", .Column_DataType = "Date"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "Beobachter", .Column_Target = "BASIS_beobachter", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "datum2", .Column_DataType = "Date"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "erfasser", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "Quelle", .Column_Target = "nachweisquelle", .Column_DataType = "Text", .Column_Size = 20})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "beobachtung_bemerkungen", .Column_DataType = "Memo"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "aufnahmedatum", .Column_DataType = "Date"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "bearbeitungsdatum", .Column_DataType = "Date"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "BASIS_ort", .Column_DataType = "Text", .Column_Size = 100})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "BASIS_ortslage", .Column_DataType = "Text", .Column_Size = 100})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "name_staat", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "name_provinz", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "name_kreis", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "plz", .Column_DataType = "Text", .Column_Size = 20})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "katasternr", .Column_DataType = "Text", .Column_Size = 255})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "hoehenstufe", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "ozeanitaet", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "zonalitaet", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "Hoehe", .Column_Target = "hoehe", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "MTB", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "rechtswert1", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "hochwert1", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "rechtswert2", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "hochwert2", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "bezug_gk", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "utm", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "ostwert1", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "nordwert1", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "ostwert2", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "nordwert2", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "welt_utm", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "bezug_utm", .Column_DataType = "Text", .Column_Size = 6})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geolgrad1", .Column_DataType = "Byte"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geolminute1", .Column_DataType = "Byte"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geolsekunde1", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geobgrad1", .Column_DataType = "Byte"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geobminute1", .Column_DataType = "Byte"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geobsekunde1", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geolgrad2", .Column_DataType = "Byte"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geolminute2", .Column_DataType = "Byte"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geolsekunde2", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geobgrad2", .Column_DataType = "Byte"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geobminute2", .Column_DataType = "Byte"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "geobsekunde2", .Column_DataType = "Double"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "bezug_geo", .Column_DataType = "Text", .Column_Size = 6})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "fo_bemerkung", .Column_DataType = "Memo"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "fo_aufnahmedatum", .Column_DataType = "Date"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "fo_bearbeitungsdatum", .Column_DataType = "Date"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "GATTUNG", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "ART", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "stadium", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "art_bemerkung", .Column_DataType = "Memo"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "bestimmer", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "sammler", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "rev", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "verbleib", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "organ_substrat", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "substrat_text", .Column_DataType = "Text", .Column_Size = 255})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "substratzustand", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "wirt", .Column_DataType = "Text", .Column_Size = 254})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "wuchsstelle", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "sonderstandort", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "beleg_nr", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_erfasser_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_nr_nachweisquelle", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_nr_ort", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_nr_ortslage", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_staat", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_provinz", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_kreis", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_nr_hoehenstufe", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_nr_ozeanitaet", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_nr_zonalitaet", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_stadium_id", .Column_DataType = "Text", .Column_Size = 5})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_sammler_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_bestimmer_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_rev_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_verbleib_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_organ_substrat_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_substratzustand_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_wirt_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_wuchsstelle_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_sonderstandort_id", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_art_nr", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_nr_fundort", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_nr_beob", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "SYS_resultat", .Column_DataType = "Text", .Column_Size = 255})
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "art_nr", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "Einheit", .Column_Target = "BASIS_stadium", .Column_DataType = "Text", .Column_Size = 50})
		' The space in the target name is why every column name is wrapped in square brackets in
		' both the CREATE TABLE and the INSERT statements.
		_Columns.Add(New ColumnMapping With {.Column_Source = "", .Column_Target = "Basis_anzahl gesamt", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "Verhalten", .Column_Target = "verhalten", .Column_DataType = "Text", .Column_Size = 50})
		_Columns.Add(New ColumnMapping With {.Column_Source = "AnzahlMaennl", .Column_Target = "anzahl_maennlich", .Column_DataType = "Int"})
		_Columns.Add(New ColumnMapping With {.Column_Source = "AnzahlWeibl", .Column_Target = "anzahl_weiblich", .Column_DataType = "Int"})
		
		Return True
		
	End Function
	
#End Region
	
	''' <summary>
	''' Creates a fresh export database and its table from _Columns, so FillColumns must run before
	''' it. It returns False if the old file cannot be removed, no connection is obtained, or the
	''' table does not exist after CREATE TABLE. On False the caller must close _Cnn_MDB itself.
	''' </summary>
	Private Function CreateDatabase() As Boolean
		
		Dim StrSQL As String
		Dim StrEinfuegen As New StringBuilder
		
		_TempFileName = ""
		
		' Any earlier export at the same path is removed first. The check after it stops the
		' export if the file is still there, and it also lets File.Move in StopExport succeed
		' later.
		If File.Exists(FileName) = True Then File.Delete(FileName)
		
		If File.Exists(FileName) = True Then Return False
		
		' For a network target the database is built under a local temporary name and only moved
		' to FileName in StopExport. _TempFileName records which of the two paths was taken.
		If clsGlobalFunctions.IsOnNetworkDrive(FileName) = True Then
			Dim FileFunctions As New clsFileFunctions
			Dim TempPath As String = ""
			_TempFileName = FileFunctions.GetTempFileName(".mdb", TempPath, False)
			If TempPath.EndsWith("\") = False Then TempPath &= "\"
			_TempFileName = TempPath & _TempFileName
			_App.NetObjects.Access.CreateDatabase(_TempFileName, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, "")
			_Cnn_MDB = _App.NetObjects.Access.ConnectDataBase_File(_TempFileName, "", False, False)
		Else
			_App.NetObjects.Access.CreateDatabase(FileName, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, "")
			_Cnn_MDB = _App.NetObjects.Access.ConnectDataBase_File(FileName, "", False, False)
		End If
		
		If _Cnn_MDB Is Nothing = True Then Return False
		_App.NetObjects.Access.OpenConnection(_Cnn_MDB)
		
		' Builds the column list for CREATE TABLE. For example, the nachweisquelle mapping becomes
		' "[nachweisquelle] Text(20)" and the first one becomes "[GUID_Daten] GUID PRIMARY KEY".
		' Memo, Date and numeric columns get no size because their Column_Size is 0.
		For Each ColumnMap As ColumnMapping In _Columns
			
			If StrEinfuegen.ToString.Trim <> "" Then StrEinfuegen.Append(",")
			StrEinfuegen.Append("[" & ColumnMap.Column_Target & "]" & " " & ColumnMap.Column_DataType)
			If ColumnMap.Column_Size > 0 Then StrEinfuegen.Append("(" & ColumnMap.Column_Size & ")")
			' An unset String field in the structure is Nothing, so only mappings that explicitly
			' set Column_Addional add a clause here.
			If ColumnMap.Column_Addional Is Nothing = False Then StrEinfuegen.Append(" " & ColumnMap.Column_Addional)
			
		Next
		
		StrSQL = "CREATE TABLE " & cExportTableName & " (" & StrEinfuegen.ToString & ")"
		
		' The table is created only when missing and then checked again; a failed CREATE therefore
		' surfaces as a False result rather than as later INSERT errors.
		If _App.NetObjects.Access.ExistTable(_Cnn_MDB, cExportTableName, Nothing, False) = False Then _App.NetObjects.Access.Execute(_Cnn_MDB, StrSQL, 0, Nothing, True)
		If _App.NetObjects.Access.ExistTable(_Cnn_MDB, cExportTableName, Nothing, False) = False Then Return False
		
		' Empties the table so that it holds only the rows of this run.
		_App.NetObjects.Access.ExecuteScalar(_Cnn_MDB, "DELETE FROM " & cExportTableName, 0, Nothing, True)
		
		Return True
		
	End Function
	
#Region "Start/Stop"
	
	''' <summary>
	''' First of the two calls a caller makes; DoExport does not check whether this succeeded, so
	''' the caller must call DoExport only after a True result. Observations and FileName must be
	''' set beforehand.
	''' </summary>
	Public Function StartExport() As Boolean
		
		' Refuses to start while an export is running or a cancel is still pending.
		If _WorkState <> clsEnums.eExportState.NoWork Then Return False
		
		_NumToWork = _Observations.Count
		_NumWorkDone = 0
		
		If _NumToWork = 0 Then
			
			MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
			
		End If
		
		' The taskbar shows an indeterminate state while the database is created, then switches to
		' Normal once the progress form is up.
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Indeterminate, _App.System.MainWindow.Handle)
		
		FillColumns()
		
		' On failure the half-opened connection is closed here, because CreateDatabase leaves it
		' open. No file cleanup is done.
		If CreateDatabase() = False Then
			
			If _Cnn_MDB Is Nothing = False Then _Cnn_MDB.Close()
			_Cnn_MDB = Nothing
			MessageBox.Show("Die Exportdatei konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
			
		End If
		
		If _ShowProgress = True Then
			
			_Progress = New frmProgress(False)
			With _Progress
				
				.AllowCancel = True
				.Title = _App.Version.AppTitle
				.MinValue = 0
				' Twice the count because each observation advances the bar once when its GUID is
				' collected in DoExport and once when its row is written or accounted for.
				.MaxValue = NumToWork * 2
				.Value = 0
				.Increment = 1
				.InfoText = "Beobachtungen werden exportiert... Bitte warten..."
				.Show(_App.System.MainWindow)
				.Refresh()
				
			End With
			
			System.Windows.Forms.Application.DoEvents()
			
		End If
		
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
		
		Return True
		
	End Function
	
	''' <summary>
	''' Shared by the success path and both cancel paths. It closes the connection before moving the
	''' file, because the database file cannot be moved while the connection still has it open. With
	''' DeleteFile True it removes the result, and in every case it closes and disposes the progress
	''' form.
	''' </summary>
	Private Sub StopExport(Optional ByVal DeleteFile As Boolean = False)
		
		If _Cnn_MDB Is Nothing = False Then
			If _Cnn_MDB.State <> ConnectionState.Closed Then _Cnn_MDB.Close()
			_Cnn_MDB = Nothing
		End If
		
		' The move happens before the optional delete, so a cancelled export deletes the file at
		' FileName whether it was built in place or in a temporary location.
		If TempFileName.Trim <> "" Then File.Move(TempFileName.Trim, FileName.Trim)
		If DeleteFile = True Then If File.Exists(FileName) = True Then File.Delete(FileName)
		
		If _Progress Is Nothing = False Then _Progress.CloseProgress()
		If _Progress Is Nothing = False Then _Progress.Dispose()
		_Progress = Nothing
		
	End Sub
	
#End Region
	
#Region "DoExport"
	
	''' <summary>
	''' Second call after a successful StartExport, and Properties must be set because every batch
	''' reads it. It collects GUIDs into a comma-separated IN list and queries one batch whenever
	''' the list grows past MaxQueryLength or the last GUID is reached. Each batch is written by
	''' DoWork_Datasets. Returns False on cancel, True after a completed export.
	''' </summary>
	Public Function DoExport() As Boolean
		
		Dim Fields As String
		Dim iBeobachtung As Integer = 0
		Dim oBeobachtungen As clsBeobachtungen
		Dim RowCount As Integer = 0
		
		' From here until the end of the export, a cancel click switches this to CancelQuestioned,
		' which the loop below and DoWork_Datasets both check.
		_WorkState = clsEnums.eExportState.InProgress
		
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
		
		oBeobachtungen = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungen(_App)
		
		For iRow As Integer = 0 To _Observations.Count - 1
			
			' Checked before each GUID; the DoEvents calls made during the loop let the cancel
			' click be processed between iterations.
			If _WorkState = clsEnums.eExportState.CancelQuestioned Then
				
				StopExport(True)
				_WorkState = clsEnums.eExportState.NoWork
				RaiseEvent WorkCanceled()
				Return False
				
			End If
			
			iBeobachtung += 1
			RowCount += 1
			
			' Fields starts as Nothing, and in VB Nothing = "" is True, so the first GUID begins
			' the list without a leading comma.
			If Fields = "" Then
				Fields = clsGlobalFunctions.FormatGUID(_Observations(iRow), _App.Database.OLEDBConnection, ",", True)
			Else
				Fields &= "," & clsGlobalFunctions.FormatGUID(_Observations(iRow), _App.Database.OLEDBConnection, ",", True)
			End If
			
			' First of the two progress steps for this observation: it counts the GUID as
			' collected.
			_NumWorkDone += 1
			If Not _Progress Is Nothing Then _Progress.PerformStep()
			
			' The length check runs after the GUID has been appended, so a batch can exceed
			' MaxQueryLength by one formatted GUID. The second condition flushes the remainder at
			' the end of the collection.
			If Fields.ToString.Length > _App.Database.MaxQueryLength Or iRow = _Observations.Count - 1 Then
				
				' The WHERE clause always restricts to the batch's GUIDs and to one ID_Kategorie
				' value chosen by ExportType. With IsUseVerwendung it also filters ID_Verwendung,
				' allowing value 4 only for an internal export. DoWork_Datasets repeats this
				' filter per row after resolving a value of 0.
				If Properties.IsUseVerwendung = True Then
					
					If Properties.IsExportBehoerdenintern = True Then
						
						Select Case Properties.ExportType
							Case clsEnums.eTypeInsectis.Insectis
								oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & Fields & ") AND tblArten.ID_Kategorie=5 AND tblDaten.ID_Verwendung IN (0,1,2,4)"
							Case clsEnums.eTypeInsectis.Mykis
								oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & Fields & ") AND tblArten.ID_Kategorie=7 AND tblDaten.ID_Verwendung IN (0,1,2,4)"
						End Select
						
					Else
						
						Select Case Properties.ExportType
							Case clsEnums.eTypeInsectis.Insectis
								oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & Fields & ") AND tblArten.ID_Kategorie=5 AND tblDaten.ID_Verwendung IN (0,1,2)"
							Case clsEnums.eTypeInsectis.Mykis
								oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & Fields & ") AND tblArten.ID_Kategorie=7 AND tblDaten.ID_Verwendung IN (0,1,2)"
						End Select
						
					End If
					
				Else
					
					Select Case Properties.ExportType
						Case clsEnums.eTypeInsectis.Insectis
							oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & Fields & ") AND tblArten.ID_Kategorie=5"
						Case clsEnums.eTypeInsectis.Mykis
							oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & Fields & ") AND tblArten.ID_Kategorie=7"
					End Select
					
				End If
				
				' Selects the dataset shape that includes the joined location columns
				' (Ortsbezeichnung, MTB, xWGS84 and others) that DoWork_Datasets reads.
				oBeobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
				
				' Only a False result together with NoWork ends the export, meaning a cancel
				' inside DoWork_Datasets that has already called StopExport. A Nothing dataset
				' returns False with the state still InProgress, so the loop moves on to the next
				' batch.
				If DoWork_Datasets(oBeobachtungen.Dataset) = False AndAlso _WorkState = clsEnums.eExportState.NoWork Then Return False
				Fields = ""
				' Observations in the batch that the query did not return never get their second
				' progress step, so it is added here. Example: 10 GUIDs collected and 7 rows
				' returned give iDiff 3. DoWork_Datasets counts only the rows it writes, so rows
				' it skips for their Verwendung value are still missing and are covered by the
				' final assignment below.
				Dim iDiff As Integer = iBeobachtung - oBeobachtungen.Dataset.Tables(0).Rows.Count
				_NumWorkDone += iDiff
				If Not _Progress Is Nothing Then _Progress.Value = _NumWorkDone
				iBeobachtung = 0
				
			End If
			
		Next
		
		' Forces the bar to its maximum, which covers any rows that were skipped and never
		' counted.
		_NumWorkDone = _NumToWork * 2
		If Not _Progress Is Nothing Then
			_Progress.Value = _NumWorkDone
			System.Windows.Forms.Application.DoEvents()
		End If
		
		' Called without DeleteFile, so the connection is closed, a temporary file is moved to
		' FileName, and the progress form is released before WorkDone is raised.
		StopExport()
		
		_WorkState = clsEnums.eExportState.NoWork
		RaiseEvent WorkDone()
		
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
		
		Return True
		
	End Function
	
#End Region
	
	
	''' <summary>
	''' Writes one INSERT per row of the batch's first table, with columns and values in _Columns
	''' order. It returns False if the dataset is Nothing or a cancel was handled (after
	''' StopExport(True) and WorkCanceled). It returns True for an empty table or a finished batch.
	''' Rows whose Verwendung value is excluded are skipped without any progress step.
	''' </summary>
	Private Function DoWork_Datasets(ByRef oDataset As DataSet) As Boolean
		
#Region "Definitionen"
		
		Dim StrErfassung As New StringBuilder
		Dim StrWerte As New StringBuilder
		Dim StrBemerkung As New StringBuilder
		Dim Value As Object
		Dim ValueS As String
		Dim StrSQL As String
		Dim iPos As Integer
		Dim ID_Art, ID_Gruppe, ID_Verwendung As Integer
		Dim Monat As Integer
		Dim Jahr As Integer
		Dim Ort, Ortslage As String
		Dim Bemerkung As String
		Dim Wissenschaftlich As String
		Dim Gattung As String
		Dim Beobachtungsdatum As String
		Dim MTB As String
		Dim xWGS84 As Double = 0
		Dim yWGS84 As Double = 0
		Dim BasisAnzahl As String
		
#End Region
		
		If oDataset Is Nothing = True Then Return False
		' An empty batch is a success; DoExport then adds the whole batch to the progress through
		' iDiff.
		If oDataset.Tables(0).Rows.Count = 0 Then Return True
		
		For Each row As DataRow In oDataset.Tables(0).Rows
			
			' Checked per row, so a cancel takes effect within a batch instead of only between
			' batches.
			If _WorkState = clsEnums.eExportState.CancelQuestioned Then
				
				StopExport(True)
				
				_WorkState = clsEnums.eExportState.NoWork
				RaiseEvent WorkCanceled()
				
				Return False
				
			End If
			
			' Cleared per row because the remark is built up from the row's Bemerkung plus notes
			' about an imprecise date.
			StrBemerkung.Clear()
			
			ID_Art = clsGlobalFunctions.NZ(row("ID_Art"), 0)
			ID_Gruppe = clsGlobalFunctions.NZ(row("ID_Gruppe"), 0)
			ID_Verwendung = clsGlobalFunctions.NZ(row("ID_Verwendung"), 0)
			Monat = clsGlobalFunctions.NZ(row("Monat"), 0)
			Jahr = clsGlobalFunctions.NZ(row("Jahr"), 0)
			Ort = clsGlobalFunctions.NZ(row("Ortsbezeichnung"), "")
			Wissenschaftlich = clsGlobalFunctions.NZ(row("Art_wissenschaftlich"), "")
			Ortslage = ""
			Gattung = ""
			Beobachtungsdatum = ""
			BasisAnzahl = ""
			MTB = 0
			xWGS84 = 0
			yWGS84 = 0
			
			' Resolves an unset ID_Verwendung from the species data for the application's
			' Bundesland, falling back to 1. It then drops rows whose value is 3, or 3 and 4 for a
			' non-internal export. This matches the SQL filter, which lets 0 through unresolved.
			If Properties.IsUseVerwendung = True Then
				
				If ID_Verwendung = 0 Then ID_Verwendung = Application.NetObjects.ArtData.ArtDataVerwendung(ID_Art).Get_ID_Verwendung(Application.System.Bundesland)
				If ID_Verwendung = 0 Then ID_Verwendung = 1
				
				If Properties.IsExportBehoerdenintern = True Then
					If ID_Verwendung = 3 Then Continue For
				Else
					Select Case ID_Verwendung
						Case 3, 4
							Continue For
					End Select
				End If
				
			End If
			
			Bemerkung = clsGlobalFunctions.NZ(row("Bemerkung"), "")
			If Bemerkung.Trim <> "" Then StrBemerkung.Append(Bemerkung)
			
			' A usable Datum is written as is. Otherwise the remark notes the imprecise date, and
			' a known year gives the first of the month. Example: Jahr > 0 and Monat 0 gives the
			' first of January of that year with the remark "Datum ungenau, Jahr korrekt". With
			' Jahr 0 the date stays empty and becomes NULL.
			If IsDate(clsGlobalFunctions.NZ(row("Datum"), "")) = True Then
				
				Beobachtungsdatum = clsGlobalFunctions.FormatDate(clsGlobalFunctions.NZ(row("Datum"), ""), _Cnn_MDB)
				
			Else
				
				If StrBemerkung.Length > 0 Then StrBemerkung.Append(vbNewLine)
				StrBemerkung.Append("Datum ungenau")
				If Jahr > 0 Then
					
					StrBemerkung.Append(", Jahr korrekt")
					If Monat > 0 Then StrBemerkung.Append(", Monat korrekt")
					If Monat = 0 Then Monat = 1
					Beobachtungsdatum = clsGlobalFunctions.FormatDate(New Date(Jahr, Monat, 1), _Cnn_MDB, False)
					
				End If
				
			End If
			
			' Splits the location at its first comma. For example "A, B c" gives Ort "A" and
			' Ortslage "B c"; without a comma Ortslage stays empty.
			If Ort.Contains(",") = True Then
				iPos = Ort.IndexOf(",")
				Ortslage = Ort.Substring(iPos + 1).Trim
				Ort = Ort.Substring(0, iPos).Trim
			End If
			
			' Splits the scientific name at its first space into genus and the rest. For example
			' "Aa bb cc" gives Gattung "Aa" and Art "bb cc"; a single word stays in Art with an
			' empty Gattung.
			If Wissenschaftlich.Contains(" ") = True Then
				iPos = Wissenschaftlich.IndexOf(" ")
				Gattung = Wissenschaftlich.Substring(0, iPos).Trim
				Wissenschaftlich = Wissenschaftlich.Substring(iPos + 1).Trim
			End If
			
			' MTB is a String, so a positive MTBQ is appended after a comma. For example MTB 4711
			' with MTBQ 3 gives "4711,3", which the numeric branch below turns into 4711.3 for the
			' Double column.
			MTB = clsGlobalFunctions.NZ(row("MTB"), 0)
			If clsGlobalFunctions.NZ(row("MTBQ"), 0) > 0 Then MTB = MTB & "," & clsGlobalFunctions.NZ(row("MTBQ"), 0)
			xWGS84 = clsGlobalFunctions.NZ(row("xWGS84"), 0)
			yWGS84 = clsGlobalFunctions.NZ(row("yWGS84"), 0)
			
			' Coordinates are projected only when at least one is set; if the projection reports
			' failure, both are reset to 0.
			If xWGS84 <> 0 Or yWGS84 <> 0 Then
				If _App.NetObjects.Projection.ProjectPointWGS84ToGK(xWGS84, yWGS84) = False Then
					xWGS84 = 0
					yWGS84 = 0
				End If
			End If
			
			' Builds a count or a range. Min 3 with Max 5 gives "3-5", Min 3 with Max 0 gives "3",
			' and Min 0 with Max 0 gives "0", which becomes "NULL".
			BasisAnzahl = clsGlobalFunctions.NZ(row("Anzahl_Min"), 0).ToString
			If clsGlobalFunctions.NZ(row("Anzahl_Max"), 0).ToString <> "0" Then BasisAnzahl &= "-" & clsGlobalFunctions.NZ(row("Anzahl_Max"), 0).ToString
			' The literal "NULL" is a sentinel: the text branch below leaves any value equal to
			' NULL unquoted, so it is inserted as a database NULL rather than as the word.
			If BasisAnzahl.Trim = "" Then BasisAnzahl = "NULL"
			If BasisAnzahl.Trim = "0" Then BasisAnzahl = "NULL"
			
			StrErfassung.Clear()
			StrWerte.Clear()
			
			' Builds the column list and the value list in step, so the Nth value always belongs
			' to the Nth bracketed column name.
			For Each ColumnMap As ColumnMapping In _Columns
				
				If StrErfassung.ToString.Trim <> "" Then StrErfassung.Append(",")
				If StrWerte.ToString.Trim <> "" Then StrWerte.Append(",")
				
				Value = Nothing
				ValueS = ""
				
				' When the dataset has no column named by Column_Source, Value stays Nothing and
				' the target is filled only by a case below or left empty.
				If oDataset.Tables(0).Columns.Contains(ColumnMap.Column_Source) = True Then Value = row(ColumnMap.Column_Source)
				
				' The target name is lower-cased before matching, so each case label must be lower
				' case; the .Trim.ToLower on some literals leaves them unchanged.
				Select Case ColumnMap.Column_Target.Trim.ToLower
						
					Case "beobachtung_bemerkungen".Trim.ToLower : ValueS = StrBemerkung.ToString
						
					Case "basis_artgruppe".Trim.ToLower : ValueS = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, ID_Gruppe, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Original)
						
					Case "basis_datum1".Trim.ToLower : ValueS = Beobachtungsdatum
						
					Case "aufnahmedatum".Trim.ToLower : ValueS = clsGlobalFunctions.FormatDate(clsGlobalFunctions.NZ(row("Date_Create"), ""), _Cnn_MDB)
						
					Case "basis_ort" : ValueS = Ort
						
					Case "basis_ortslage" : ValueS = Ortslage
						
					Case "name_staat" : ValueS = "Bundesrepublik Deutschland"
						
					Case "mtb" : ValueS = MTB
						
					' The Double result is turned into text in the current culture; a comma
					' decimal separator is then replaced with a dot by the numeric branch below.
					Case "rechtswert1" : ValueS = xWGS84 / 1000
						
					Case "hochwert1" : ValueS = yWGS84 / 1000
						
					Case "gattung" : ValueS = Gattung
						
					Case "art" : ValueS = Wissenschaftlich
						
					Case "basis_anzahl gesamt" : ValueS = BasisAnzahl
						
					Case Else : ValueS = clsGlobalFunctions.NZ(Value, "").ToString
						
				End Select
				
				' Converts the text value into an SQL literal according to the column's Access
				' type from _Columns.
				Select Case ColumnMap.Column_DataType.Trim.ToLower
						
					' Empty GUIDs become NULL; any other value is formatted for Access by
					' FormatGUID.
					Case "guid"
						If ValueS.Trim = "" Then
							ValueS = "NULL"
						Else
							ValueS = clsGlobalFunctions.FormatGUID(ValueS, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, ",", True)
						End If
						
					' Numeric values are inserted unquoted: empty becomes NULL, and commas become
					' dots. For example "12,5" becomes 12.5.
					Case "long", "double", "int", "byte"
						If ValueS.Trim = "" Then ValueS = "NULL"
						If ValueS.Trim <> "" Then ValueS = ValueS.Replace(",", ".")
						
					' Date values are inserted unquoted as FormatDate produced them; an empty date
					' becomes NULL.
					Case "date"
						If ValueS.Trim = "" Then ValueS = "NULL"
						
					' Values 1, -1, ja, wahr and true become -1, and any other value becomes 0.
					Case "bit"
						If ValueS.Trim = "" Then ValueS = "NULL"
						
						Select Case ValueS.Trim.ToLower
							Case "1", "-1", "ja", "wahr", "true"
								ValueS = -1
							Case Else
								ValueS = 0
						End Select
						
					' Text and Memo values are cut to Column_Size, which Memo does not have, then
					' single quotes are doubled and the value is quoted. For example a'b becomes
					' 'a''b'. The "NULL" sentinel passes through unquoted.
					Case Else
						If ValueS.Trim.ToUpper <> "NULL" Then
							
							If ColumnMap.Column_Size > 0 And ValueS.Length > ColumnMap.Column_Size Then ValueS = ValueS.Substring(0, ColumnMap.Column_Size)
							ValueS = ValueS.Replace("'", "''")
							
							ValueS = "'" & ValueS & "'"
							
						End If
						
				End Select
				
				StrErfassung.Append("[" & ColumnMap.Column_Target & "]")
				StrWerte.Append(ValueS)
				
			Next
			
			' Column names are bracketed to match the names used in CREATE TABLE, including the
			' one containing a space.
			StrSQL = "INSERT INTO " & cExportTableName & " (" & StrErfassung.ToString & ") VALUES (" & StrWerte.ToString & ")"
			
			_App.NetObjects.Access.Execute(_Cnn_MDB, StrSQL, 0, Nothing, True)
			' Second progress step for a written row; DoEvents lets the progress form repaint and
			' process a cancel click between rows.
			_NumWorkDone += 1
			
			If Not _Progress Is Nothing Then
				_Progress.Value = _NumWorkDone
				System.Windows.Forms.Application.DoEvents()
			End If
			
		Next
		
		Return True
		
	End Function
	
	
	''' <summary>
	''' Asks for confirmation and, on Yes, only sets CancelQuestioned and closes the form. The
	''' running loop in DoExport or DoWork_Datasets sees the flag on its next pass and performs the
	''' actual stop and file deletion. On No the taskbar returns to Normal.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, _App.System.MainWindow.Handle)
		
		If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
			
			_WorkState = clsEnums.eExportState.CancelQuestioned
			_Progress.CloseProgress()
			
			TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
			
			System.Windows.Forms.Application.DoEvents()
			
		Else
			
			TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
			
		End If
		
	End Sub
	
	''' <summary>
	''' Mirrors the form's progress on the taskbar, treating the value as out of 100; DoEvents keeps
	''' the UI responsive during the export loop.
	''' </summary>
	Private Sub _Progress_Progress(ByVal value As Single) Handles _Progress.Progress
		
		TaskbarManager.Instance.SetProgressValue(CInt(value), 100)
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
End Class
