' Queues files for a web service and brings back files the database lists but the local disk
' lacks, working in the background on a timer. Queuing writes a small marker file into the
' application's upload folder; it is named after the file's GUID and extension and holds the
' original file name, while the real bytes stay in the picture folder. A System.Timers.Timer tick
' checks busy state, Enabled, StopRequested, internet, the database connection and the
' SyncFilesInBackground parameter, then starts a BackgroundWorker that uploads the queued files
' before downloading the missing ones. The tick and the worker share the flags _IsWorking,
' _StopRequested and _RestartRequested, and a lazily built database connection is cached in _Cnn.
#Region "Imports"

Imports System.IO
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls

#End Region

Public Class clsFilesWeb

#Region "Constants"

	''' <summary>
	''' Die für die Multibase-Anwendung relevante GUID für den Zugriff auf 
	''' die Web-Dienste
	''' </summary>
	Const cGUID_Application As String = "{YOUR-APPLICATION-GUID}"

#End Region ' Constants

#Region "Fields"

	''' <summary>
	''' Created by each tick that starts a run; DoWork sets it back to Nothing when the run ends.
	''' </summary>
	Private WithEvents _Worker As System.ComponentModel.BackgroundWorker = Nothing
	''' <summary>
	''' Drives the scheduling: 2 minutes after construction or ResetConnection, 2 hours after a
	''' non-busy tick or a finished run, and 3600 ms while the application reports it is busy.
	''' </summary>
	Private WithEvents _Timer As System.Timers.Timer = Nothing

	''' <summary>
	''' Web service proxy, reached through the Web property, which creates it and sets its proxy and
	''' timeout.
	''' </summary>
	Private WithEvents _Web As MBCS_UploadFile.MBCS_UploadFile
	Private WithEvents _Client As New System.Net.WebClient

	Private _App As clsApplication
	''' <summary>
	''' Cached database connection built on demand by Connection_DataBase; cleared when Application
	''' is replaced, on ResetConnection and on Dispose.
	''' </summary>
	Private _Cnn As Object = Nothing
	Private _Func As NORNERIO.Standard.BaseClasses.clsFileFunctions = Nothing

	''' <summary>
	''' Checked by both transfer loops between files and by the timer tick; setting it makes a
	''' running transfer leave at its next check and stops new runs from starting.
	''' </summary>
	Private _StopRequested As Boolean = False
	Private _RestartRequested As Boolean = False
	Private _Enabled As Boolean = False
	''' <summary>
	''' Set by the tick just before the worker starts and cleared as DoWork's last step, so a tick
	''' that finds it True starts no second run.
	''' </summary>
	Private _IsWorking As Boolean = False

#End Region ' Fields

#Region "Events"

	''' <summary>
	''' Raised once per file that the upload loop finds already on the server or has sent
	''' successfully; it is raised on the worker's thread.
	''' </summary>
	Public Event UploadDone()
	''' <summary>
	''' Raised once per file that is already current locally or was downloaded and stored.
	''' </summary>
	Public Event DownloadDone()
	''' <summary>
	''' Raised after a queueing call; Upload_AddFiles raises it once for the whole batch, even when
	''' it wrote no marker.
	''' </summary>
	Public Event FileAdded()

#End Region ' Events

#Region "Properties (Private)"

	Private ReadOnly Property Func As clsFileFunctions
		Get
			' Created on first use and reused for the byte-array and file conversions of both
			' transfer loops.
			If _Func Is Nothing Then
				_Func = New clsFileFunctions
			End If
			Return _Func
		End Get
	End Property

	Private ReadOnly Property Client As Net.WebClient
		Get
			' The proxy is reassigned from the application on every access, so a changed proxy
			' setting applies to the next call.
			If _Client Is Nothing Then _Client = New Net.WebClient()
			With _Client
				.Proxy = Application.Proxy.Proxy.Proxy
			End With
			Return _Client
		End Get
	End Property

	Private ReadOnly Property Web As MBCS_UploadFile.MBCS_UploadFile
		Get
			' Created once; the proxy and a 600000 ms (10 minute) timeout are reapplied on every
			' access, so each web call below uses the current proxy.
			If _Web Is Nothing Then _Web = New MBCS_UploadFile.MBCS_UploadFile()
			With _Web
				.Proxy = Application.Proxy.Proxy.Proxy
				.Timeout = 600000
			End With
			Return _Web
		End Get
	End Property

	Public ReadOnly Property RestartRequested() As Boolean
		Get
			Return _RestartRequested
		End Get
	End Property

	Public Property StopRequested() As Boolean
		Get
			Return _StopRequested
		End Get
		Set(Value As Boolean)
			_StopRequested = Value
		End Set
	End Property

	''' <summary>
	''' True, wenn das Hochladen noch nicht angehalten wurde
	''' </summary>
	Public Property Enabled() As Boolean
		Get
			Return _Enabled
		End Get
		Set(Value As Boolean)
			_Enabled = Value
		End Set
	End Property

	''' <summary>
	''' Dient zur Selbstkontrolle, ob das Hochladen gerade ausgeführt wird.
	''' True, wenn das Hochladen gerade ausgeführt wird. 
	''' </summary>
	Public ReadOnly Property IsWorking() As Boolean
		Get
			Return _IsWorking
		End Get
	End Property

	''' <summary>
	''' Listet alle Dateien in Upload-Verzeichnis auf.
	''' </summary>
	Private ReadOnly Property Upload_Files() As List(Of String)
		Get

			Dim oUpload_Files As List(Of String)
			Dim oFiles() As String

			Dim Files As New List(Of String)

			Try
				' Returns full paths, not bare names; callers take the GUID and extension from the
				' file-name part.
				oFiles = IO.Directory.GetFiles(Me.Application.System.UploadBasisPath)
				For Each file In oFiles
					Files.Add(file)
				Next
				oUpload_Files = Files
			Catch ex As Exception
				' Any failure, such as a missing upload folder, yields an empty list, which the
				' upload loop treats as nothing to do.
				oUpload_Files = New List(Of String)
			End Try

			Return oUpload_Files

		End Get
	End Property

#End Region ' Properties (Private)

#Region "Properties (Public)"

	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			_App = value
			' Drops the cached connection so the next access of Connection_DataBase builds one for
			' the new application.
			_Cnn = Nothing
		End Set
	End Property

	Private ReadOnly Property Connection_DataBase() As Object
		Get

			Dim oConnectProps As DataBaseConnectionProperties
			Dim oUdl As clsUDLData

			If _Cnn Is Nothing Then
				' A database file path takes precedence over a connection string; if both are
				' blank, _Cnn stays Nothing and the callers that check for Nothing abandon their
				' work.
				If _App.Database.DataBasePath.Trim() <> "" Then
					_Cnn = _App.NetObjects.Access.ConnectDataBase_File(_App.Database.DataBasePath)
				ElseIf _App.Database.ConnectionString.Trim() <> "" Then
					' The connection string is parsed into its parts, and the connection is built
					' from those properties rather than from the raw string.
					oUdl = New clsUDLData
					oUdl.FromConnectionString(_App.Database.ConnectionString)
					oConnectProps = New DataBaseConnectionProperties
					With oConnectProps
						.ServerName = oUdl.DataSource
						.IntegratedSecurity = oUdl.IntegratedSecurity
						.InitialCatalog = oUdl.InitialCatalog
						.Password = oUdl.Password
						.UserID = oUdl.UserID
						.DBMS = oUdl.DBMS
					End With
					_Cnn = _App.NetObjects.Access.ConnectDataBase_Properties(oConnectProps)
				End If
			End If
			Return _Cnn
		End Get
	End Property

#End Region ' Properties (Public)


#Region "Methods (Public)"

	''' <remarks>Works in background (timer)</remarks>
	Public Sub New(Application As clsApplication)
		_App = Application
		_Cnn = Nothing
		_Timer = New System.Timers.Timer
		' The first tick comes 2 minutes after construction, but _Enabled starts False, so no
		' transfer runs until a caller sets Enabled.
		_Enabled = False

		With _Timer
			.Interval = 120000 '2 min
			.Enabled = True
			.Start()
		End With

	End Sub

	Public Sub ResetConnection()
		' Forces a rebuilt connection on the next access and restarts the countdown, so the next
		' tick comes 2 minutes from now instead of on the old schedule.
		_Cnn = Nothing
		With _Timer
			.Stop()
			.Enabled = False
			.Interval = 500
			.Interval = 120000 '2 min
			.Enabled = True
			.Start()
		End With
	End Sub

	Public Sub Dispose()
		If _Worker IsNot Nothing Then _Worker.Dispose() : _Worker = Nothing
		If _Timer IsNot Nothing Then _Timer.Dispose() : _Timer = Nothing
		' Passes the cached connection, which is still Nothing if it was never built.
		_App.NetObjects.Access.CloseConnection(_Cnn, True)
		_Cnn = Nothing
	End Sub

	''' <remarks>Wird bei EINER Datei angewendet, die in einem Schlag auf den Webserver gesendet wird.</remarks>
	Public Function Upload_AddFile(GUID_File As String) As Boolean

		Dim oFileToUpload As clsFile
		Dim oStream As StreamWriter

		' Loads the file's record by GUID; its size, internal name, extension and original name
		' drive the checks below.
		oFileToUpload = New clsFile(_App, GUID_File)

		'Größer als 10 MB nicht senden!
		If oFileToUpload.FileSize > 10485760 Then
			' Files over 10485760 bytes (10 × 1024 × 1024) are rejected, and this is the only path
			' that returns False.
			Return False
		End If

		' Each queued entry is a full path, trimmed and compared case-insensitively with the
		' record's internal name; a match counts as already queued and returns True without
		' writing.
		For Each File As String In Me.Upload_Files
			If File.Trim.ToLower = oFileToUpload.FileNameIntern.Trim.ToLower Then
				Return True
			End If
		Next

		' The marker is named GUID plus extension, the same name the upload loop later looks for
		' in the picture folder; its content is the original file name sent to the server.
		oStream = New StreamWriter(Me.Application.System.UploadBasisPath & "\" & oFileToUpload.GUID_File & oFileToUpload.FileExtension)
		oStream.Write(oFileToUpload.FileName)
		oStream.Close()

		RaiseEvent FileAdded()
		Return True

	End Function

	''' <remarks>
	''' Wird bei MEHREREN Dateien angewendet, die in einem Schlag gehandelt werden.
	''' </remarks>
	Public Function Upload_AddFiles(GUIDs_File As List(Of String)) As Boolean

		' The folder is listed once for the whole batch, so markers written during this call are
		' not in this list.
		Dim oFiles = Upload_Files
		Dim oStream As StreamWriter
		Dim oFileToUpload As clsFile

		For Each GUID_File As String In GUIDs_File
			oFileToUpload = New clsFile(_App, GUID_File)

			'Größer als 10 MB nicht senden!
			If oFileToUpload.FileSize > 10485760 Then
				' Oversized files are skipped silently, and the batch still returns True.
				Continue For
			End If

			For Each File As String In oFiles
				If File.Trim.ToLower = oFileToUpload.FileNameIntern.Trim.ToLower Then
					Continue For
				End If
			Next

			' Writes a marker only where none exists yet, so a GUID repeated in the list is
			' written once.
			If Not IO.File.Exists(Me.Application.System.UploadBasisPath & "\" & oFileToUpload.GUID_File & oFileToUpload.FileExtension) Then
				oStream = New StreamWriter(Me.Application.System.UploadBasisPath & "\" & oFileToUpload.GUID_File & oFileToUpload.FileExtension)
				oStream.Write(oFileToUpload.FileName)
				oStream.Close()
				' Lets the Windows Forms message loop run between writes, keeping a UI caller
				' responsive during large batches.
				System.Windows.Forms.Application.DoEvents()
			End If

		Next

		RaiseEvent FileAdded()

		' Returns True whenever the loop completes, whatever was skipped.
		Return True

	End Function

#End Region ' Methods (Public)

#Region "Methods (Private)"

	Private Sub _Worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _Worker.DoWork

		' Runs on a worker thread and uploads first, so queued local files reach the server before
		' the server is asked about files missing here.
		_App.AddTextLog("FilesWeb", "Verarbeitung gestartet")

		Do_Upload_Files(Me.Upload_Files)
		Do_Download_Files()

		_App.AddTextLog("FilesWeb", "Verarbeitung beendet")

		' Both transfer methods catch their own exceptions, so this rescheduling normally runs;
		' the next tick is 2 hours away.
		With _Timer
			.Stop()
			.Enabled = False
			.Interval = 500
			.Interval = 7200000 '2 Stunden
			.Enabled = True
			.Start()
		End With

		_App.AddTextLog("FilesWeb", "Timer neu gestartet")

		_Worker = Nothing
		' Cleared only after the timer has been rescheduled; until then, any tick that fires skips
		' because of it.
		_IsWorking = False

	End Sub

	Private Sub Do_Download_Files()

		Dim oVergleichFiles As New Dictionary(Of String, Integer)
		Dim oDownload_Files As New Dictionary(Of String, String)
		Dim sFileName As String = ""
		Dim sFileExtension As String = ""
		Dim sPicturePath As String = ""
		Dim sFilePath As String = ""
		Dim oActualFile As FileInfo
		Dim iSize As Integer = 0
		Dim oSql As New System.Text.StringBuilder
		Dim oFiles As Byte() = Nothing
		Dim sTempPath As String = ""
		Dim sGUID_File_Formatted As String = ""

		Try

			' Exit Try leaves through the end of the Try block, while the Exit Sub checks leave
			' without the closing log entry.
			If _App Is Nothing Then Exit Try
			If StopRequested Then Exit Sub
			If RestartRequested Then Exit Sub

			' Without a connection (no file path and no connection string) there is nothing to
			' compare against.
			If Me.Connection_DataBase Is Nothing Then Exit Try

			_App.NetObjects.Access.OpenConnection(Me.Connection_DataBase)

			sPicturePath = _App.Parameter.PicturePath.Value

			' Ensures paths can be built by plain concatenation; for example, C:\Pics becomes
			' C:\Pics\, and a file becomes C:\Pics\ plus GUID plus .jpg.
			If Not sPicturePath.EndsWith("\") Then
				sPicturePath += "\"
			End If


			'alle Dateien in der Datenbank durchlaufen und dann sehen, welche Dateien nicht auf der Festplatte vorhanden sind => Liste für Download angelegt
			Dim oFilesDataset = _App.NetObjects.Access.GetDataSet(Me.Connection_DataBase, "SELECT GUID_File AS GUID_File, FileExtension AS FileExtension, FileName AS FileName FROM tblFiles")

			For Each drFile As DataRow In oFilesDataset.Tables(0).Rows
				' Local files are named by the standard formatted GUID plus the stored extension;
				' null columns fall back to empty strings through NZ.
				sGUID_File_Formatted = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(drFile("GUID_File"), "").ToString())
				sFileName = CType(Standard.Components.clsGlobalFunctions.NZ(drFile("FileName"), ""), String)
				sFileExtension = CType(Standard.Components.clsGlobalFunctions.NZ(drFile("FileExtension"), ""), String)
				sFilePath = sPicturePath & sGUID_File_Formatted & sFileExtension

				'Datei ist nicht auf Festplatte vorhanden, also den Speicher in der Liste zum bulk-download vormerken
				If Not IO.File.Exists(sFilePath) Then
					' The key is the local file name (GUID plus extension) and the value is the
					' original file name; a second row producing the same key makes Add throw,
					' which ends the run through the outer Catch.
					oDownload_Files.Add(sGUID_File_Formatted & sFileExtension, sFileName)
				End If

				If _RestartRequested Then Exit For
				If _StopRequested Then Exit For

			Next

			' When nothing is missing locally, the run ends here.
			If oDownload_Files.Count = 0 Then
				_App.AddTextLog("FilesWeb", "Do_Download_Files: Keine Dateien zum Download vorhanden")
				Exit Try
			End If

			_App.AddTextLog("FilesWeb", "Do_Download_Files: Starte Download")
			_App.AddTextLog("FilesWeb", "Do_Download_Files: Download-Files: " & CStr(oDownload_Files.Count))


			If StopRequested Then Exit Sub
			If RestartRequested Then Exit Sub


			Dim oSizeTable As DataTable
			Dim oSizeDataSet As DataSet
			Dim oSizeFilesDataset As DataSet
			Dim oSizeRow As DataRow

			' Request table for Download_Get_FilesSize, with one row per missing file holding its
			' GUID and name and FileSize left empty; the answer is read from the returned data
			' set's FileSize column.
			oSizeTable = New DataTable
			oSizeTable.Columns.Add("GUID_File", Type.GetType("System.Guid"))
			oSizeTable.Columns.Add("FileName", Type.GetType("System.String"))
			oSizeTable.Columns.Add("FileSize", Type.GetType("System.Int32"))
			oSizeDataSet = New DataSet
			oSizeDataSet.Tables.Add(oSizeTable)

			For i = 0 To oDownload_Files.Count - 1

				' The GUID is recovered from the dictionary key by dropping the extension and
				' reformatting it.
				sFilePath = sPicturePath & oDownload_Files.Keys(i)
				sGUID_File_Formatted = Path.GetFileNameWithoutExtension(sFilePath)
				sGUID_File_Formatted = Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_File_Formatted)
				sFileName = oDownload_Files(oDownload_Files.Keys(i))

				oSizeRow = oSizeTable.NewRow
				With oSizeRow
					.Item("GUID_File") = sGUID_File_Formatted
					.Item("FileName") = sFileName
				End With
				oSizeTable.Rows.Add(oSizeRow)

				' A batch is sent once the table holds 251 rows or the last file has been added;
				' for example, 600 missing files go out as 251, 251 and 98 rows, after i = 250, i
				' = 501 and i = 599.
				If oSizeTable.Rows.Count > 250 OrElse i = oDownload_Files.Count - 1 Then

					'Schon 250 Datensätze auf einem Schub, also Daten abrufen und abarbeiten
					oSizeFilesDataset = Web.Download_Get_FilesSize(cGUID_Application, oSizeDataSet)

					If oSizeFilesDataset IsNot Nothing Then

						For Each dr As DataRow In oSizeFilesDataset.Tables(0).Rows
							' Sizes below 1, null included, mean no usable server copy; such files
							' never enter oVergleichFiles and are not downloaded.
							If Standard.Components.clsGlobalFunctions.NZ(dr("FileSize"), 0) < 1 Then
								Continue For
							Else
								oVergleichFiles.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(dr("GUID_File"), "").ToString()), CInt(Standard.Components.clsGlobalFunctions.NZ(dr("FileSize"), 0)))
							End If
						Next
					End If

					' The table is emptied rather than recreated because oSizeDataSet keeps a
					' reference to this same table for the next batch.
					oSizeTable.Rows.Clear() 'oSizeTable.AcceptChanges() funktioniert nicht

				End If

				'Nach oder in diesem Durchlauf abbrechen
				If _RestartRequested Then Exit For
				If _StopRequested Then Exit For

			Next

			'Ermittelt, welche Dateien geladen werden sollen
			'1. vorhandene Dateien anhand der GUID abklopfen und ersetzen
			'2. fehlende Dateien herunterladen
			'3. Dateigröße vergleichen

			_App.AddTextLog("FilesWeb", "Do_Download_Files: Download-Files (auf Webserver vorhanden): " & CStr(oVergleichFiles.Count))

			'1ter Test
			If Not Me._RestartRequested And Not Me._StopRequested Then

				' Only files the server reported with a size are fetched, and each is compared
				' with that size both before and after the transfer.
				For Each Download_File As String In oDownload_Files.Keys

					sGUID_File_Formatted = Path.GetFileNameWithoutExtension(Download_File)
					sGUID_File_Formatted = Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_File_Formatted)

					If Not oVergleichFiles.ContainsKey(sGUID_File_Formatted) Then
						'2ter Test
						If _RestartRequested Then
							Exit For
						End If
						If _StopRequested Then
							Exit For
						End If

						Continue For

					End If

					sFileName = oDownload_Files(Download_File)
					sFileExtension = Path.GetExtension(Download_File)
					' The local path is rebuilt from the GUID and the extension taken from the
					' key, matching the name tested when the list was built.
					sFilePath = sPicturePath & Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_File_Formatted) & sFileExtension

					'Download_Get_FileSize liefert eine Null zurück, wenn die Datei nicht vorhanden ist
					iSize = oVergleichFiles(sGUID_File_Formatted)

					' A local file of exactly the server's size counts as current and is not
					' fetched again; for example, 48213 bytes on both sides.
					If File.Exists(sFilePath) Then

						'anhand der Größe vergleichen, ob die Datei gleich ist
						oActualFile = New FileInfo(sFilePath)

						If oActualFile.Length = iSize Then 'ist gleich am Server vorhandenen Datei also als neueste aktuell
							_App.AddTextLog("FilesWeb", "Do_Download_Files: Datei bereits vorhanden: " & sFilePath)
							RaiseEvent DownloadDone()
							If _RestartRequested Then Exit For
							If _StopRequested Then Exit For
							Continue For
						End If

					End If

					oFiles = Nothing
					' A failing web call skips only this file, and the loop continues with the
					' next one.
					Try

						_App.AddTextLog("FilesWeb", "Do_Download_Files: Datei wird heruntergeladen: " & sFilePath)

						'Nach Realisierung von Lese/Schreibschutz auf Dateiebene sollen Dateien NUR noch von hier
						'bei aktivierung von Internet und übergeordnetem Parameter tatsächlich runtergezogen werden.
						oFiles = Web.Download_Get_File(cGUID_Application, sGUID_File_Formatted)
					Catch ex As Exception
						Continue For
					End Try

					' The bytes are written with the temp folder, the original name and that
					' name's extension; the code then expects the written file at the temp folder
					' plus the original name.
					sTempPath = Path.GetTempPath()
					'20150811 erg
					Func.ArrayToFile(oFiles, sTempPath, sFileName, Path.GetExtension(sFileName))
					If Not sTempPath.EndsWith("\") Then
						sTempPath += "\"
					End If
					sTempPath += sFileName

					If File.Exists(sTempPath) Then
						oActualFile = New FileInfo(sTempPath)
						' A size mismatch with the server leaves the local state unchanged, so the
						' file is still missing and is tried again on a later run.
						If oActualFile.Length = iSize Then 'Dateigröße ist gleich mit am Server vorhandenen Datei
							'Lokal abspeichern

							_App.AddTextLog("FilesWeb", "Do_Download_Files: Datei erfolgreich heruntergeladen: " & sFilePath)

							' SetNewFile copies the temp file into the picture folder under GUID
							' plus normalized extension and updates tblFiles; the temp file is
							' deleted only when that succeeded.
							If SetNewFile(sGUID_File_Formatted, sTempPath, sPicturePath, sGUID_File_Formatted & sFileExtension) Then
								File.Delete(sTempPath)
								If File.Exists(sFilePath) Then
									RaiseEvent DownloadDone()
								End If
							End If

						End If
					End If

					' A full collection after each file lets the downloaded byte array be
					' reclaimed before the next transfer.
					GC.Collect()

					If _RestartRequested Then Exit For
					If _StopRequested Then Exit For

				Next

			End If

			' Reached only when no exception occurred and no Exit Sub was taken.
			_App.NetObjects.Access.CloseConnection(Me.Connection_DataBase, True)

			_App.AddTextLog("FilesWeb", "Do_Download_Files: Download fertiggestellt")

		Catch ex As Exception

			' Messages mentioning Timeout, Remoteserver or Remotename are not logged; every other
			' error goes to the error log with the connection.
			If Not (ex.Message.Trim.ToLower.Contains("Timeout".ToLower) Or
								ex.Message.Trim.ToLower.Contains("Remoteserver".ToLower) Or
								ex.Message.Trim.ToLower.Contains("Remotename".ToLower)) Then

				_App.AddErrorLogWithConnection(Me.Connection_DataBase, Nothing, ex.Message, "MultiBaseCS.BaseClasses.clsFilesWeb", "Do_Download_Files", "", ex.StackTrace)

			End If


		End Try

	End Sub

	''' <summary>
	''' Stores a file in the picture folder and writes its metadata, thumbnail included, into
	''' tblFiles; the download loop calls it, and it is public for other callers. It returns True
	''' only when the final UPDATE changed at least one row.
	''' </summary>
	Public Function SetNewFile(GUID_File As String, NewFilePath As String, PicturePath As String, FileNameIntern As String) As Boolean

		Dim sSQL As New System.Text.StringBuilder
		Dim oActualFile As FileInfo
		Dim oImg As Image = Nothing
		Dim oImgFunc As New clsImage
		Dim oFunc As New clsFunctions
		Dim oThumb As Byte() = Nothing

		Dim sFileName As String = ""
		Dim sFileExtension As String = ""
		Dim lFileSize As Long
		Dim dChangeDate As DateTime
		Dim dInsertDate As DateTime
		Dim sThumbnail As String = ""
		Dim sYourNewFilePath As String = ""

		Try

			If Not File.Exists(NewFilePath) Then
				Return False
			End If

			' An empty GUID is rejected before anything is deleted or copied.
			If GUID_Empty(GUID_File) Then
				Return False
			End If

			' The old file under the given internal name is removed first; if it still exists
			' afterwards, the method gives up before copying.
			If File.Exists(PicturePath & FileNameIntern) Then File.Delete(PicturePath & FileNameIntern)

			If File.Exists(PicturePath & FileNameIntern) Then
				Return False
			End If

			'generiert aus Neuem Bild ein Thumbnail, legt DateiPfad und Name sicher

			oActualFile = New FileInfo(NewFilePath)


			'Thumbstring anlegen
			Select Case oActualFile.Extension.ToLower.Trim
				' Extensions are lowercased and long forms mapped to short ones; for example,
				' Plan.JPEG is stored as .jpg and Scan.tiff as .tif.
				Case ".jpeg" : sFileExtension = ".jpg"
				Case ".tiff" : sFileExtension = ".tif"
				Case Else : sFileExtension = oActualFile.Extension.ToLower.Trim
			End Select

			dChangeDate = oActualFile.LastWriteTime
			dInsertDate = Now()
			sThumbnail = ""
			' Thumbnails are made only for jpg, png, bmp, gif and tif; other types keep an empty
			' Thumb.
			If sFileExtension <> ".jpg" AndAlso
				sFileExtension <> ".png" AndAlso
				sFileExtension <> ".bmp" AndAlso
				sFileExtension <> ".gif" AndAlso
				sFileExtension <> ".tif" Then
			Else
				Try
					oImg = Image.FromFile(NewFilePath)
					' The image is reduced in place, encoded as JPEG and turned into a string for
					' the Thumb column; any failure leaves the thumbnail empty without failing the
					' store.
					oImgFunc.ThumbImage(oImg, 0, 100)
					oThumb = oImgFunc.Image2ByteArray(oImg, Imaging.ImageFormat.Jpeg)
					If oThumb IsNot Nothing Then sThumbnail = ByteArrayToString(oThumb)
					If oImg IsNot Nothing Then oImg.Dispose()
					oImg = Nothing
				Catch ex As Exception
					sThumbnail = ""
				End Try
			End If

			'LÖSCHEN, wenn bereits vorhanden
			sYourNewFilePath = PicturePath & FormatGUID_Std(GUID_File) & sFileExtension

			' Overwrites any existing file at PicturePath plus the formatted GUID plus the
			' normalized extension.
			File.Copy(NewFilePath, sYourNewFilePath, True)

			With Me._App
				Select Case .Database.DBMS

					Case eDBMS.eAccess

					Case eDBMS.ePostGreSQL

					Case eDBMS.eOracle

						' On Oracle only, a thumbnail over 4000 characters is registered with
						' OracleUpdateCLOB_Add for a separate CLOB write, and only its first 4000
						' characters go into the UPDATE below.
						If sThumbnail.Length > 4000 Then
							.NetObjects.Functions.OracleUpdateCLOB_Add("tblFiles", "Thumb", sThumbnail, "GUID_File=" & FormatGUID(GUID_File, Me.Connection_DataBase))
							sThumbnail = sThumbnail.Substring(0, 4000)
						End If

					Case eDBMS.eSQLServer

					Case eDBMS.eMySQL
					Case eDBMS.eMySQL

				End Select
			End With

			' The stored name is the new file's base name plus the normalized extension; when
			' called from the download loop, that base name is the original file's name.
			sFileName = System.IO.Path.GetFileNameWithoutExtension(NewFilePath) & sFileExtension
			lFileSize = oActualFile.Length

			'Aktuelles Bild speichern 
			If _App.NetObjects.Access.DCount(Me.Connection_DataBase, "*", "tblFiles", "GUID_File=" & FormatGUID(GUID_File, Me.Connection_DataBase)) = 0 Then
				'bei sicherer Existent des Picture-Records und vorhandener Datei

				sSQL.Append("INSERT INTO tblFiles (")

				' A row is inserted only when none exists for this GUID, with a fixed parent GUID,
				' empty Bemerkung and FileURL, and the current time in all three dates. The UPDATE
				' then fills the file fields for both new and existing rows.
				sSQL.Append("GUID_File,GUID_Parent,Bemerkung,Date_Create,Date_Insert,Date_Changed,FileName,FileURL")

				sSQL.Append(") VALUES (")

				sSQL.Append(
							FormatGUID(GUID_File, Me.Connection_DataBase) & "," &
							FormatGUID("{8CC817F8-04CA-43E7-8D85-66A4ECD041FE}", Me.Connection_DataBase) & "," &
							"''," &
							FormatDate(Now, Me.Connection_DataBase) & "," &
							FormatDate(Now, Me.Connection_DataBase) & "," &
							FormatDate(Now, Me.Connection_DataBase) & "," &
							FormatValue(sFileName) & "," &
							"''"
							)

				sSQL.Append(")")

				_App.NetObjects.Access.Execute(Me.Connection_DataBase, sSQL.ToString)

			End If

			sSQL.Clear()
			sSQL.Append("UPDATE tblFiles SET ")
			sSQL.Append("FileName=" & FormatValue(sFileName) & ",")
			sSQL.Append("FileExtension=" & FormatValue(sFileExtension) & ",")
			sSQL.Append("FileSize=" & lFileSize & ",")
			sSQL.Append("Thumb=" & FormatValue(sThumbnail) & ",")
			sSQL.Append("Date_FileChanged=" & FormatDate(dChangeDate, Me.Connection_DataBase) & ",")
			sSQL.Append("Date_FileInserted=" & FormatDate(dInsertDate, Me.Connection_DataBase))

			sSQL.Append(" WHERE GUID_File=" & FormatGUID(GUID_File, Me.Connection_DataBase))

			' Only an UPDATE that touched a row counts as success, and Oracle then runs the
			' pending CLOB writes.
			If _App.NetObjects.Access.Execute(Me.Connection_DataBase, sSQL.ToString) > 0 Then

				'Oracle Besonderheit für Thumb > 4000 Zeichen...(Clob-Datei)
				With Me._App
					Select Case .Database.DBMS

						Case eDBMS.eAccess

						Case eDBMS.ePostGreSQL

						Case eDBMS.eOracle

							oFunc.OracleUpdateCLOB_DoWork(Me.Connection_DataBase)

						Case eDBMS.eSQLServer

						Case eDBMS.eMySQL
						Case eDBMS.eMySQL

					End Select
				End With

				Return True

			Else

				Return False

			End If

		Catch ex As Exception

			' Errors are logged and reported as False, and the Finally block still disposes the
			' source image.
			_App.AddErrorLogWithConnection(Me.Connection_DataBase, Nothing, ex.Message, "MultiBaseCS.BaseClasses.clsFilesWeb", "SetNewFile", "", ex.StackTrace)

			Return False

		Finally

			If oImg IsNot Nothing Then oImg.Dispose()
			oImg = Nothing
			oImgFunc = Nothing
			oActualFile = Nothing
			oThumb = Nothing

		End Try

	End Function

	Private Sub Do_Upload_Files(oFiles As List(Of String))

		Dim oFileContent As Byte() = Nothing
		Dim oContent As List(Of Byte())
		Dim sGUID_File_Formatted As String
		Dim sFilePath As String
		Dim iSiz As Integer
		Dim iResult As Integer
		Dim oAllFileNames As String
		Dim oReader As StreamReader

		Try

			If _App Is Nothing Then Exit Try
			If StopRequested Then Exit Try
			If RestartRequested Then Exit Try

			' An empty queue only logs and returns.
			If oFiles.Count = 0 Then
				_App.AddTextLog("FilesWeb", "Do_Upload_Files: Keine Dateien zum Upload vorhanden")
				Exit Try
			End If

			_App.AddTextLog("FilesWeb", "Do_Upload_Files: Starte Upload")
			_App.AddTextLog("FilesWeb", "Do_Upload_Files: Upload-Files: " & CStr(oFiles.Count))


			For Each oFile As String In oFiles

				' Skips markers that no longer exist.
				If Not File.Exists(oFile) Then Continue For

				oReader = New StreamReader(oFile)
				' The marker's content is the original file name, and only its file-name part is
				' sent to the server.
				oAllFileNames = oReader.ReadToEnd
				oReader.Close()

				sFilePath = Application.Parameter.PicturePath.Value
				If Not sFilePath.EndsWith("\") Then sFilePath += "\"
				' The data file lives in the picture folder under the marker's own name, so that
				' name links the two; a missing data file is logged and its marker kept.
				sFilePath += IO.Path.GetFileName(oFile)

				If Not File.Exists(sFilePath) Then
					_App.AddTextLog("FilesWeb", "Do_Upload_Files: Datei nicht vorhanden: " & sFilePath)
					If _RestartRequested Then Exit For
					If _StopRequested Then Exit For
					Continue For
				End If

				'20150811 erg
				If Not Func.FileToArray(sFilePath, oFileContent) Then
					' A file that cannot be read into bytes is logged, and its marker is left for
					' the next run.
					_App.AddTextLog("FilesWeb", "Do_Upload_Files: Datei kann nicht gesplittet werden: " & sFilePath)
					If _RestartRequested Then Exit For
					If _StopRequested Then Exit For
					Continue For
				Else
					sGUID_File_Formatted = Path.GetFileNameWithoutExtension(sFilePath)
					sGUID_File_Formatted = Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_File_Formatted)
					' iSiz is the full file length and accompanies both the existence check and
					' every part.
					iSiz = oFileContent.Length

					'Datei schon vorhanden?
					Try

						' A file the server already has (by GUID, name and size) is not sent, and
						' its marker is deleted; any exception here ends the whole upload loop,
						' not just this file.
						If Web.Upload_Exists_File(cGUID_Application, sGUID_File_Formatted, oAllFileNames, iSiz) Then

							If File.Exists(oFile) Then File.Delete(oFile)
							RaiseEvent UploadDone()
							_App.AddTextLog("FilesWeb", "Do_Upload_Files: Datei bereits auf Webserver vorhanden: " & sFilePath)

							If _RestartRequested Then Exit For
							If _StopRequested Then Exit For
							Continue For

						End If

					Catch ex As Exception

						'Website wahrscheinlich nicht erreichbar
						Exit For

					End Try

					' The content is split with a part size of 262144, and a single resulting part
					' goes through the simple upload.
					oContent = Standard.Components.clsGlobalFunctions.SplitByteArray(oFileContent, 262144)

					If oContent.Count = 1 Then

						'einfacher upload
						iResult = Web.Upload_File(cGUID_Application, sGUID_File_Formatted, System.IO.Path.GetFileName(oAllFileNames), oContent(0))

						' Only a result of 1 counts as uploaded; the marker is then deleted, and
						' otherwise it stays queued for the next run.
						If iResult = 1 Then
							If File.Exists(oFile) Then File.Delete(oFile)
							RaiseEvent UploadDone()
							_App.AddTextLog("FilesWeb", "Do_Upload_Files: Datei hochgeladen: " & sFilePath)
						End If

						If _RestartRequested Then Exit For
						If _StopRequested Then Exit For

					Else

						'kam vor, dass hier von einem Thread ein ungültiger Cast festegestellt wird(dabei funktioniert das sonst sehr gut!!??!)
						Try

							Dim blRetry As Boolean = False
							Dim iRet As Integer
							Dim iMaxTrys As Integer = 0
							iResult = 0

							' Each pass sends all parts in order, the first flagged as start and
							' the last as end; any part returning below 1 aborts the pass, and a
							' new pass restarts from the first part unless the limit is reached.
							Do

								iMaxTrys += 1

								For i = 0 To oContent.Count - 1

									If i = 0 Then
										'teilweiser upload (erster Part)
										iRet = Web.Upload_File_Parts_CheckSize_Isolated(cGUID_Application, sGUID_File_Formatted, System.IO.Path.GetFileName(oAllFileNames), True, False, oContent(i), iSiz, _App.System.GUID_User_Files)

										If iRet < 1 Then
											blRetry = True
											Exit For
										End If

									ElseIf i = oContent.Count - 1 Then
										'teilweiser upload (letzter Part)
										iResult = Web.Upload_File_Parts_CheckSize_Isolated(cGUID_Application, sGUID_File_Formatted, System.IO.Path.GetFileName(oAllFileNames), False, True, oContent(i), iSiz, _App.System.GUID_User_Files)

										If iResult < 1 Then
											blRetry = True
											Exit For
										End If

									Else
										'teilweiser upload (Mitte)
										iRet = Web.Upload_File_Parts_CheckSize_Isolated(cGUID_Application, sGUID_File_Formatted, System.IO.Path.GetFileName(oAllFileNames), False, False, oContent(i), iSiz, _App.System.GUID_User_Files)

										If iRet < 1 Then
											blRetry = True
											Exit For
										End If

									End If
								Next

								If iResult = 1 Then
									'Upload erfolgreich
									Exit Do
								End If

								' iMaxTrys reaches 6 on the sixth pass, so a file gets at most six
								' passes.
								If iMaxTrys > 5 Then
									Exit Do
								End If

								' A pass in which no part failed but the last part's result was
								' not 1 stops retrying.
								If Not blRetry Then
									Exit Do
								Else
									blRetry = False
								End If
							Loop

							' iResult comes only from the last part, so success depends on the
							' server's answer to that part.
							If iResult = 1 Then
								RaiseEvent UploadDone()
								_App.AddTextLog("FilesWeb", "Do_Upload_Files: Datei hochgeladen: " & sFilePath)
							End If

						Catch ex As Exception

						End Try

						' Exceptions inside the multi-part upload are swallowed by the empty Catch
						' above, so the loop moves on to the next file.
						If _RestartRequested Then Exit For
						If _StopRequested Then Exit For

					End If
				End If
			Next

			_App.AddTextLog("FilesWeb", "Do_Upload_Files: Upload fertiggestellt")

		Catch ex As Exception

			' Uses the same message filter as the download, so timeout-like and remote-name
			' messages are not logged.
			If Not (ex.Message.Trim.ToLower.Contains("Timeout".ToLower) Or
				ex.Message.Trim.ToLower.Contains("Remoteserver".ToLower) Or
				ex.Message.Trim.ToLower.Contains("Remotename".ToLower)) Then
				_App.AddErrorLogWithConnection(Me.Connection_DataBase, Nothing, ex.Message, "MultiBaseCS.BaseClasses.clsFilesWeb", "Do_Upload_Files", "", ex.StackTrace)
			End If

		End Try

	End Sub

#End Region  ' Methods (Private)

#Region "EventHandler"

	''' <summary>
	''' Runs on a thread-pool thread each time the timer fires, and reschedules the timer before
	''' deciding whether to start a run.
	''' </summary>
	Private Sub _Timer_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles _Timer.Elapsed

		' While the application is busy, the tick retries after 3600 ms without further checks.
		If _App.IsBusy Then

			With _Timer
				.Stop()
				.Enabled = False
				.Interval = 500
				.Interval = 3600
				.Enabled = True
				.Start()
			End With

			Exit Sub

		Else

			' Rescheduled to 2 hours before the checks, so a tick that fails any check tries again
			' in 2 hours unless ResetConnection shortens the wait.
			With _Timer
				.Stop()
				.Enabled = False
				.Interval = 500
				.Interval = 7200000 '2 Stunden
				.Enabled = True
				.Start()
			End With

			If Not _Enabled Then Exit Sub
			If _IsWorking Then Exit Sub
			If _StopRequested Then Exit Sub
			' A run needs an internet connection, a database connection and the
			' SyncFilesInBackground parameter set to exactly 1.
			If Me.Application.IsConnectedToInternet = clsEnums.eInternetConnectState.Connected Then
				If Me.Connection_DataBase Is Nothing Then Exit Sub

				If _App.Parameter.SyncFilesInBackground.Value.Trim() = "1" Then
					' Set before the worker starts so an overlapping tick skips; DoWork clears it
					' when finished.
					_IsWorking = True
					_Worker = New System.ComponentModel.BackgroundWorker
					_Worker.WorkerSupportsCancellation = True
					_Worker.RunWorkerAsync()
				End If
			End If

		End If

	End Sub

#End Region ' EventHandler

End Class
