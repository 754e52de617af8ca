' Finds the files linked to one or more parent GUIDs through tblFilesMapping and exports those
' files into zip archives. Parent GUIDs are stored in normalized form, and every change to them
' drops the cached file list. The GUIDs_File property then rebuilds that list from the database
' the next time it is read. Item wraps one file GUID in a cached clsFile, and both export
' functions walk indexes 0 to CountFiles-1 through Item, filter by image or document, and copy
' each file's internal path into a ZipOutputStream. The export functions catch exceptions and
' report them through ErrorMessages and LastErrorMessage, returning False instead of throwing.
Option Explicit On
Option Infer Off

Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Data.SqlServerCe
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses
Imports System.Text

Public Class clsFiles
	' C U S T O M   C L A S S   M O D U L E   D E C L A R A T I O N S 
	' ===============================================================
	Private Const cRegistryName As String = "BaseClasses.clsFiles"
	' ===============================================================

	'---------------------------------------------------------------------------------------------
	' Class variables
	'---------------------------------------------------------------------------------------------
	Private _App As clsApplication
	''' <summary>
	''' Nothing means stale: the GUIDs_File getter rebuilds it from the parents on next access.
	''' Entries are kept in FormatGUID_Std form without duplicates.
	''' </summary>
	Private _GUIDs_File As List(Of String) = Nothing
	''' <summary>
	''' Single clsFile returned by Item, reused while the same GUID and database path are requested;
	''' reset whenever the file list is rebuilt.
	''' </summary>
	Private _File As clsFile = Nothing
	''' <summary>
	''' Parent GUIDs in FormatGUID_Std form; Add_GUID_Parent skips duplicates and Set_GUID_Parent
	''' replaces the whole list.
	''' </summary>
	Private _GUIDs_Parent As List(Of String) = New List(Of String)
	Private _LastErrorMessage As String = ""

	''' <summary>
	''' Filter shared by both exports: Images keeps files whose IsImage is True, Documents keeps the
	''' others, All keeps every file.
	''' </summary>
	Public Enum eExportType
		Images = 1
		Documents = 2
		All = 3
	End Enum

	' L A S T   E R R O R   M E S S A G E
	' ===================================
	Public ReadOnly Property ErrorMessages As List(Of String) = New List(Of String)

	''' <summary>
	''' Holds only the latest message of the current export, while ErrorMessages collects every one;
	''' both are reset at the start of each export.
	''' </summary>
	Public ReadOnly Property LastErrorMessage As String
		Get
			Return _LastErrorMessage
		End Get
	End Property
	' ===================================

	' G U I D _ P A R E N T
	' =====================
	Public ReadOnly Property GUID_Parent As String
		Get
			' Returns an empty string for zero or several parents, so it only gives a GUID after
			' Set_GUID_Parent or a single Add_GUID_Parent.
			If _GUIDs_Parent.Count <> 1 Then Return ""
			Return _GUIDs_Parent(0)
		End Get
	End Property
	' =====================

	' P I C T U R E   P A T H
	' =========================
	Private Overloads ReadOnly Property PicturePath() As String
		Get
			Dim PicturePathRet As String

			PicturePathRet = _App.Parameter.PicturePath.Value

			' Guarantees a trailing backslash so a file name can be appended directly, e.g.
			' "D:\Pics" becomes "D:\Pics\".
			If PicturePathRet.EndsWith("\") = False Then PicturePathRet = PicturePathRet & "\"

			Return PicturePathRet
		End Get
	End Property
	' =========================

	' C L A S S   M E T H O D S
	' =========================
	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(ByVal Value As clsApplication)
			_App = Value
			' Clear drops parents and the file list so no GUIDs from the previous application's
			' database survive the switch.
			Clear()
		End Set
	End Property

	Private ReadOnly Property GUIDs_File() As List(Of String)
		Get
			' Lazy rebuild: reading this property after any invalidation runs the mapping query.
			If _GUIDs_File Is Nothing Then AddFilesFromParents()
			Return _GUIDs_File
		End Get
	End Property

	''' <summary>
	''' The Boolean result is converted to the declared String type, so callers receive "True" or
	''' "False"; the argument is normalized first so differently formatted GUIDs still match.
	''' </summary>
	Default Public ReadOnly Property ContainsParent(ByVal GUID_Parent As String) As String
		Get
			If _GUIDs_Parent.Count = 0 Then Return False
			Return _GUIDs_Parent.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent))
		End Get
	End Property

	Public ReadOnly Property ContainsFile(ByVal GUID_File As String) As String
		Get
			' Reading GUIDs_File here may trigger the database query if the list is stale.
			If GUIDs_File.Count = 0 Then Return False
			Return GUIDs_File.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_File))
		End Get
	End Property

	Public ReadOnly Property GUID_Parent(ByVal Index As Integer) As String
		Get
			' An index at or beyond the end yields an empty string instead of an exception.
			If _GUIDs_Parent.Count <= Index Then Return ""

			Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUIDs_Parent(Index))
		End Get
	End Property

	Public ReadOnly Property CountFiles() As Integer
		Get
			Return GUIDs_File.Count
		End Get
	End Property

	Public ReadOnly Property CountParents() As Integer
		Get
			Return _GUIDs_Parent.Count
		End Get
	End Property

	Public ReadOnly Property Item(ByVal Index As Integer) As clsFile
		Get
			Dim GUID_File As String

			' Check basic conditions
			' ======================
			If (_App.Database.OLEDBConnection Is Nothing) Then Return Nothing
			' Returns Nothing unless 0 <= Index < CountFiles, e.g. Index 3 with 3 files fails.
			If (Not Index >= 0 Or Not Index < CountFiles) Then Return Nothing
			' ======================

			' Check GUID & OLEDBConnection
			' ============================
			GUID_File = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUIDs_File(Index))

			' A new clsFile is built only when none is cached, the GUID differs, or the
			' application now points to another database path; asking again for the same index
			' reuses the object, while another index replaces it.
			If _File Is Nothing Then
				_File = New clsFile(_App, clsGlobalFunctions.FormatGUID_Std(GUID_File))
			Else
				If Standard.Components.clsGlobalFunctions.FormatGUID_Std(_File.GUID_File) <> Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_File) Or _App.Database.DataBasePath <> _File.Application.Database.DataBasePath Then
					_File = New clsFile(_App, clsGlobalFunctions.FormatGUID_Std(GUID_File))
				End If
			End If

			Return _File
			' ============================
		End Get
	End Property

	' I N I T I A L I Z E
	' ===================
	Public Sub New(ByVal Application As clsApplication)
		Try
			_App = Application
			_GUIDs_Parent.Clear()
			_GUIDs_File = Nothing
			_File = Nothing
		Catch ex As Exception
		End Try
	End Sub
	' ===================

	Public Sub Refresh()
		' Forces a new query even when the cache is valid, which also discards GUIDs added through
		' Add_GUID_File.
		AddFilesFromParents()
	End Sub


	' A D D   F I L E S   F R O M   P A R E N T S
	' ===========================================
	Private Sub AddFilesFromParents()
		Dim ds As DataSet
		Dim Filter As StringBuilder = New StringBuilder

		' The list is reset before the guard exits, so an early exit leaves an empty list, not
		' Nothing, and no query repeats until the next invalidation.
		_GUIDs_File = New List(Of String)
		_File = Nothing

		If _App Is Nothing Then Exit Sub
		If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
		If _GUIDs_Parent.Count = 0 Then Exit Sub

		Filter.Clear()
		Dim i As Integer = 0
		' i counts GUIDs in the current batch; a query is sent once i exceeds 100 (101 GUIDs) or
		' at the last parent. With 250 parents, batches are 101, 101 and 48.
		For n As Integer = 0 To _GUIDs_Parent.Count - 1
			If Filter.ToString = "" Then
				' Each GUID is formatted by FormatGUID for the open connection and joined with
				' commas into the IN list.
				Filter.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs_Parent(n), _App.Database.OLEDBConnection, ",", True))
			Else
				Filter.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs_Parent(n), _App.Database.OLEDBConnection, ",", True))
			End If

			i = i + 1
			If i > 100 Or n = _GUIDs_Parent.Count - 1 Then
				ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_File AS GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (" & Filter.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
				Filter.Clear()

				' A file mapped to several parents comes back once per mapping, and batches can
				' repeat it too, so normalized GUIDs are de-duplicated across all batches.
				For Each ZeilenID As DataRow In ds.Tables(0).Rows
					If _GUIDs_File.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(ZeilenID.Item("GUID_File"), "").ToString)) Then Continue For

					_GUIDs_File.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(ZeilenID.Item("GUID_File"), "").ToString))
				Next

				i = 0
			End If
		Next
	End Sub
	' ===========================================

	Public Function Set_GUID_Parent(ByVal GUID_Parent As String) As Boolean
		If GUID_Parent.Trim = "" Then Return False

		' Abbruch, wenn Element vorhanden
		' ===============================
		If _GUIDs_Parent.Count = 1 Then
			' Setting the same single parent again keeps the current file list; any other value
			' replaces all parents and invalidates the files.
			If _GUIDs_Parent.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent)) = True Then Return True
		End If
		' ===============================

		_GUIDs_Parent.Clear()
		_GUIDs_Parent.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent))

		_GUIDs_File = Nothing
		Return True
	End Function

	Public Function Add_GUID_File(ByVal GUID_File As String) As Boolean
		If GUID_File.Trim = "" Then Return False

		' Abbruch, wenn Element vorhanden
		' ===============================
		If GUIDs_File.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_File)) Then Return True	'Das gewünschte Dokument ist bereits vorhanden
		' ===============================

		GUIDs_File.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_File))
		Return True
	End Function

	Public Function Add_GUID_Parent(ByVal GUID_Parent As String) As Boolean
		If GUID_Parent.Trim = "" Then Return False

		' The file list is invalidated even when the parent was already present.
		If _GUIDs_Parent.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent)) = False Then _GUIDs_Parent.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent))

		_GUIDs_File = Nothing
		Return True
	End Function

	Public Sub Clear()
		' _File is not reset here, but Item compares its GUID and path before reusing it.
		_GUIDs_File = Nothing
		_GUIDs_Parent.Clear()
	End Sub


	' F I L E S   T O   M B F I L E S
	' ===============================
	Public Function FilesToMBFiles(Optional ByVal FileName As String = "", Optional ExportType As eExportType = eExportType.All, Optional ByVal Progress As frmProgress = Nothing) As Boolean
		Dim zipOutputStream As ZipOutputStream = Nothing
		Dim entry As ZipEntry
		Dim FileFunctions As clsFileFunctions
		Dim FileContent As List(Of String)
		Dim File_best As clsFile
		Dim ExportOK As Boolean
		Dim FileContentEntry As String
		Dim Quell As StreamWriter
		Dim DatenName As String
		Dim buffer(4095) As Byte

		Try
			_LastErrorMessage = ""
			ErrorMessages.Clear()

			' With no files this reports success without showing a dialog or creating an archive.
			If CountFiles = 0 Then Return True

			If FileName.Trim = "" Then
				FileName = _App.ShowSaveFileDialog("Dateien speichern unter", cRegistryName, "LastSaveMBFilesFile", "MBFiles-Dateien (*.mbfilesx)|*.mbfilesx", 1, ".mbfilesx", "MultiBaseCS_Dateien.mbfilesx")
			End If

			Try
				' A failed delete is swallowed here and caught by the existence check that
				' follows.
				If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
			Catch ex As Exception
			End Try

			If File.Exists(FileName) Then
				_LastErrorMessage = "Die Ausgabedatei ist bereits vorhanden und konnte nicht gelöscht werden. (Ausgabedatei: " & FileName & ")"
				ErrorMessages.Add("Die Ausgabedatei ist bereits vorhanden und konnte nicht gelöscht werden. (Ausgabedatei: " & FileName & ")")
				Return False
			End If

			zipOutputStream = New ZipOutputStream(System.IO.File.Create(FileName))

			If zipOutputStream Is Nothing Then
				_LastErrorMessage = "Die Ausgabedatei konnte nicht initialisiert werden. (Ausgabedatei: " & FileName & ")"
				ErrorMessages.Add("Die Ausgabedatei konnte nicht initialisiert werden. (Ausgabedatei: " & FileName & ")")
				Return False
			End If

			FileContent = New List(Of String)
			FileFunctions = New clsFileFunctions

			For n As Integer = 0 To CountFiles - 1
				' Progress advances once per listed file, including files later skipped by the
				' filter or missing on disk.
				If Progress IsNot Nothing Then
					Progress.Value = Progress.Value + 1
					System.Windows.Forms.Application.DoEvents()
				End If

				File_best = Item(n)

				ExportOK = False
				Select Case ExportType
					Case eExportType.All
						ExportOK = True
					Case eExportType.Images
						If File_best.IsImage = True Then ExportOK = True
					Case eExportType.Documents
						If File_best.IsImage = False Then ExportOK = True
				End Select
				If ExportOK = False Then Continue For

				' A missing file is recorded but does not stop the export, so the function can
				' return True with entries in ErrorMessages.
				If Not File.Exists(File_best.FilePathIntern) Then
					_LastErrorMessage = "Die Datei ist nicht vorhanden. (Dateiname: " & File_best.FilePathIntern & ")"
					ErrorMessages.Add("Die Datei ist nicht vorhanden. (Dateiname: " & File_best.FilePathIntern & ")")
					Continue For
				End If
				' ===========================================

				Dim Source As FileStream = New FileStream(File_best.FilePathIntern, FileMode.Open, FileAccess.Read, FileShare.Read)
				Using (Source)
					' Entry name is the GUID as stored on the clsFile plus its extension, without
					' FormatGUID_Std normalization as in FilesToZip.
					entry = New ZipEntry(File_best.GUID_File & File_best.FileExtension)
					zipOutputStream.PutNextEntry(entry)

					' Copies in 4096-byte chunks until Read returns 0, so large files are never
					' held fully in memory.
					Dim sizeRead As Integer = Source.Read(buffer, 0, buffer.Length)

					Do While (sizeRead > 0)
						zipOutputStream.Write(buffer, 0, sizeRead)
						sizeRead = Source.Read(buffer, 0, buffer.Length)
					Loop
				End Using

				FileContentEntry = File_best.GUID_File & "|" & File_best.FileName & "|" & File_best.Bemerkung & "|" & File_best.Copyright & "|" & File_best.Autor
				FileContent.Add(FileContentEntry)
			Next

			' GetTempFileName creates an empty file, so the existence check normally passes and
			' the writer appends to that empty file.
			DatenName = Path.GetTempFileName
			If File.Exists(DatenName) Then
				Quell = New StreamWriter(DatenName, True)
				For Each Element As String In FileContent
					Quell.WriteLine(Element)
				Next
				Quell.Close()

				Dim Source As FileStream = New FileStream(DatenName, FileMode.Open, FileAccess.Read, FileShare.Read)
				Using (Source)
					' mbfiles.dat is written after all file entries and lists their metadata.
					entry = New ZipEntry("mbfiles.dat")
					zipOutputStream.PutNextEntry(entry)

					Dim sizeRead As Integer = Source.Read(buffer, 0, buffer.Length)

					Do While (sizeRead > 0)
						zipOutputStream.Write(buffer, 0, sizeRead)
						sizeRead = Source.Read(buffer, 0, buffer.Length)
					Loop
				End Using
				File.Delete(DatenName)
			End If


			' Finish writes the zip central directory; Close then closes the underlying file
			' stream.
			zipOutputStream.Finish()
			zipOutputStream.Close()

			If File.Exists(FileName) = True Then
				Return True
			Else
				_LastErrorMessage = "Die Ausgabedatei konnte nicht gespeichert werden. (Ausgabedatei: " & FileName & ")"
				ErrorMessages.Add("Die Ausgabedatei konnte nicht gespeichert werden. (Ausgabedatei: " & FileName & ")")
				Return False
			End If

		Catch ex As Exception
			_LastErrorMessage = ex.Message
			ErrorMessages.Add(ex.Message)
			' On failure the stream is disposed and the partial output deleted so no broken
			' archive remains.
			Try
				If zipOutputStream IsNot Nothing Then zipOutputStream.Dispose()
			Catch
			End Try
			zipOutputStream = Nothing
			If File.Exists(FileName) Then System.IO.File.Delete(FileName)
			Return False
		Finally
			' After the success path the already closed stream is disposed again; the catch path
			' set it to Nothing, so nothing happens there.
			If zipOutputStream IsNot Nothing Then
				zipOutputStream.Dispose()
				zipOutputStream = Nothing
			End If
		End Try
	End Function
	' ===============================

	' F I L E S   T O   Z I P   F I L E
	' =================================
	''' <summary>
	''' Export in Zip-Datei
	''' </summary>
	Public Function FilesToZip(Optional ByVal FileName As String = "", Optional ExportType As eExportType = eExportType.All, Optional IsMBCSExport As Boolean = False) As Boolean
		Dim zipOutputStream As ZipOutputStream = Nothing
		Dim entry As ZipEntry
		Dim FileFunctions As clsFileFunctions
		Dim File_best As clsFile
		Dim ExportOK As Boolean
		Dim Daten As Byte() = Nothing

		Try
			_LastErrorMessage = ""
			ErrorMessages.Clear()

			' Same flow as FilesToMBFiles, but without progress reporting or a metadata entry, and
			' each file is read completely into memory.
			If CountFiles = 0 Then Return True

			If FileName.Trim = "" Then
				FileName = _App.ShowSaveFileDialog("Dateien speichern unter", cRegistryName, "LastSaveZipFile", "ZIP-Dateien (*.zip)|*.zip", 1, ".zip", "MultiBaseCS_Dateien.zip")
			End If

			Try
				If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
			Catch ex As Exception
			End Try

			If File.Exists(FileName) Then
				_LastErrorMessage = "Die Ausgabedatei ist bereits vorhanden und konnte nicht gelöscht werden. (Ausgabedatei: " & FileName & ")"
				ErrorMessages.Add("Die Ausgabedatei ist bereits vorhanden und konnte nicht gelöscht werden. (Ausgabedatei: " & FileName & ")")
				Return False
			End If

			zipOutputStream = New ZipOutputStream(System.IO.File.Create(FileName))

			If zipOutputStream Is Nothing Then
				_LastErrorMessage = "Die Ausgabedatei konnte nicht initialisiert werden. (Ausgabedatei: " & FileName & ")"
				ErrorMessages.Add("Die Ausgabedatei konnte nicht initialisiert werden. (Ausgabedatei: " & FileName & ")")
				Return False
			End If

			FileFunctions = New clsFileFunctions

			For n As Integer = 0 To CountFiles - 1

				File_best = Item(n)

				ExportOK = False
				Select Case ExportType
					Case eExportType.All
						ExportOK = True
					Case eExportType.Images
						If File_best.IsImage = True Then ExportOK = True
					Case eExportType.Documents
						If File_best.IsImage = False Then ExportOK = True
				End Select
				If ExportOK = False Then Continue For

				If Not File.Exists(File_best.FilePathIntern) Then
					_LastErrorMessage = "Die Datei ist nicht vorhanden. (Dateiname: " & File_best.FilePathIntern & ")"
					ErrorMessages.Add("Die Datei ist nicht vorhanden. (Dateiname: " & File_best.FilePathIntern & ")")
					Continue For
				End If
				' ===========================================

				If Not FileFunctions.FileToArray(File_best.FilePathIntern, Daten) Then
					_LastErrorMessage = "Die Datei konnte nicht verarbeitet werden. (Dateiname: " & File_best.FilePathIntern & ")"
					ErrorMessages.Add("Die Datei konnte nicht verarbeitet werden. (Dateiname: " & File_best.FilePathIntern & ")")
					Continue For
				End If

				' MBCS exports name entries by normalized GUID plus extension; otherwise the
				' stored original file name is used.
				If IsMBCSExport = True Then
					entry = New ZipEntry(Standard.Components.clsGlobalFunctions.FormatGUID_Std(File_best.GUID_File) & File_best.FileExtension)
				Else
					entry = New ZipEntry(File_best.FileName)
				End If
				zipOutputStream.PutNextEntry(entry)
				' Daten is reused across iterations; each call writes the array filled for the
				' current file.
				zipOutputStream.Write(Daten, 0, Daten.Length)

			Next

			zipOutputStream.Finish()
			zipOutputStream.Close()

			If File.Exists(FileName) = True Then
				Return True
			Else
				_LastErrorMessage = "Die Ausgabedatei konnte nicht gespeichert werden. (Ausgabedatei: " & FileName & ")"
				ErrorMessages.Add("Die Ausgabedatei konnte nicht gespeichert werden. (Ausgabedatei: " & FileName & ")")
				Return False
			End If

		Catch ex As Exception
			_LastErrorMessage = ex.Message
			ErrorMessages.Add(ex.Message)
			Try
				If zipOutputStream IsNot Nothing Then zipOutputStream.Dispose()
			Catch
			End Try
			zipOutputStream = Nothing
			If File.Exists(FileName) Then System.IO.File.Delete(FileName)
			Return False
		Finally
			If zipOutputStream IsNot Nothing Then
				zipOutputStream.Dispose()
				zipOutputStream = Nothing
			End If
		End Try
	End Function
	' =================================================
End Class
