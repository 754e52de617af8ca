' Imports documents and pictures from a zip archive into the configured document folder and
' records them as file records keyed by GUID. StartImport checks the archive and the folder and
' opens the archive. ReadFileData then reads the metadata entry mbfiles.dat into four GUID-keyed
' tables. ImportData walks every archive entry, applies the metadata to the matching clsFile,
' extracts the entry, hands it to SetNewFile and deletes the extracted copy. Cancelling goes
' through the shared WorkState: the progress window's cancel handler sets CancelQuestioned, and
' the loop checks it before each entry.
Option Explicit On

Imports System.Security
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite.Geometries

Imports System.IO

Partial Public Class clsImport_MBCS_MultiBaseCS

#Region " Events ... "

    ''' <summary>
    ''' Signatures for error and info message notifications and for the cancelled and done signals
    ''' of an import run.
    ''' </summary>
    Public Delegate Sub ShowMsgBox_ErrorEventHandler(ByVal ErrorText As String)
    Public Delegate Sub ShowMsgBox_InfoEventHandler(ByVal InfoText As String)
    Public Delegate Sub WorkCanceledEventHandler()
    Public Delegate Sub WorkDoneEventHandler()

#End Region

#Region " Members ... "

    Private _FileName As String = ""
    Private _Func As BaseClasses.clsFunctions = Nothing
    Private _Storage As clsStorage = Nothing
    Private _BatBaseFunctions As clsBatBaseFunctions = Nothing
    Private _BirdBaseFunctions As clsBirdBaseFunctions = Nothing

    Private _GUID_User As String = ""
    Private _GUID_Import As String = ""

    Private _CancelQuery As Boolean = False
    Private _MultiImportRows As Integer = 300
    Private _BulkImportRows As Integer = 5000

    ''' <summary>
    ''' Per-table GUID collections, keyed by the table enum, so each table keeps its own set of
    ''' GUIDs.
    ''' </summary>
    Private _GUIDs As New Generic.Dictionary(Of clsTables.eTables, clsGUIDCollection)
    Private _GUIDs_Update As New Generic.Dictionary(Of clsTables.eTables, clsGUIDCollection)
    Private _GUIDs_Insert As New Generic.Dictionary(Of clsTables.eTables, clsGUIDCollection)
    Private _GUIDs_Locked As New Generic.Dictionary(Of clsTables.eTables, clsGUIDCollection)
    Private _LocksTemporarilyDisabled As Boolean = False
    ''' <summary>
    ''' GUID strings collected in plain lists rather than per table; _GUIDs_Inserted is paired with
    ''' the single table held in _GUIDs_Inserted_Table.
    ''' </summary>
    Private _GUIDs_TempDisabled As List(Of String) = New List(Of String)
    Private _GUIDs_Inserted As List(Of String) = New List(Of String)
    Private _GUIDs_Inserted_Table As clsTables.eTables
    Private _Informations As New List(Of String)
    Private _GUIDs_Replace As New Generic.Dictionary(Of String, String)
    ''' <summary>
    ''' Per-table counters; a table has no entry until something adds one for it.
    ''' </summary>
    Private _Counter_Inserted As New Generic.Dictionary(Of clsTables.eTables, Integer)
    Private _Counter_Updated As New Generic.Dictionary(Of clsTables.eTables, Integer)
    Private _Counter_Skipped_Update As New Generic.Dictionary(Of clsTables.eTables, Integer)
    Private _Counter_Deleted As New Generic.Dictionary(Of clsTables.eTables, Integer)
    Private _Counter_AllreadyDeleted As New Generic.Dictionary(Of clsTables.eTables, Integer)
    Private _Counter_BatBase_Exists_Beringungen As Integer = 0
    Private _Counter_BatBase_Exists_Wiederfunde As Integer = 0
    Private _Counter_BirdBase_Exists_Beringungen As Integer = 0
    Private _Counter_BirdBase_Exists_Wiederfunde As Integer = 0
    Private _Counter_DoEvents As Integer = 0
    Private _ChangedItems As New Generic.Dictionary(Of clsTables.eTables, List(Of clsDataRowChangeItem))
    Private _InfoItems As New Generic.Dictionary(Of clsTables.eTables, List(Of clsDataRowInfoItem))
    Private _Orte_Update As New Generic.Dictionary(Of String, Geometry)

    Private _Work_Tables As List(Of clsTables.eTables) = New List(Of clsTables.eTables)
    Private _Work_Data As Dictionary(Of clsTables.eTables, DataTable) = New Dictionary(Of clsTables.eTables, DataTable)
    Private _MaxIDs As Dictionary(Of clsTables.eTables, Integer) = New Dictionary(Of clsTables.eTables, Integer)

#End Region

#Region " Enums ... "

    ''' <summary>
    ''' Explicit values starting at 0 for Unbekannt, so an uninitialised eImportType reads as
    ''' Unbekannt.
    ''' </summary>
    Private Enum eImportType
        Unbekannt = 0
        Dataset = 1
        DataBase = 2
        Online = 3
    End Enum

#End Region

    ''' <summary>
    ''' Keeps the three string parts Zentrale, Ringserie and Ringnummer together as one value.
    ''' </summary>
    Private Structure udtRingnummer
        Dim Zentrale As String
        Dim Ringserie As String
        Dim Ringnummer As String
    End Structure

#Region " Properties ... "

    Private _ImportErrors As New List(Of clsLogItem)
    Private _Application As clsApplication = Nothing

#End Region

    ''' <summary>
    ''' The application is stored first because the exclusion collection built next reads it through
    ''' Me.Application.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me._Application = Application

        Me._GUIDs_Temp_Exclude = New clsGUIDCollection(Me.Application)

    End Sub


#Region " Progress ... "

    ''' <summary>
    ''' Asks for confirmation, then closes the progress window itself before flagging
    ''' CancelQuestioned; answering No leaves the running import untouched.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        Dim ret As DialogResult = MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If ret = Windows.Forms.DialogResult.Yes Then

            CloseProgress()

            Me.WorkState = clsEnums.eImportState.CancelQuestioned

        End If

    End Sub

#End Region

End Class

''' <summary>
''' Runs one archive import at a time, sharing the open archive, the metadata tables, the progress
''' window and the state between StartImport, ReadFileData and ImportData.
''' </summary>
Public Class clsImport_MBFiles

    Private _FileName As String
    Private _App As New clsApplication
    ''' <summary>
    ''' Open only while an import runs; the Finally block in StartImport closes it and sets it back
    ''' to Nothing.
    ''' </summary>
    Private _ZipFile As ICSharpCode.SharpZipLib.Zip.ZipFile = Nothing
    ''' <summary>
    ''' When True, archive metadata replaces values already stored on a file record, and files
    ''' already held are written again.
    ''' </summary>
    Private _OverwriteData As Boolean = True
    ''' <summary>
    ''' Filled by ReadFileData and keyed by the normalised GUID; ImportData only looks values up
    ''' here.
    ''' </summary>
    Private _FileData_FileName As Hashtable
    Private _FileData_Bemerkung As Hashtable
    Private _FileData_Copyright As Hashtable
    Private _FileData_Autor As Hashtable

    Private _ShowProgress As Boolean = True
    ''' <summary>
    ''' WithEvents is what lets _Progress_CancelClicked receive CancelClicked; the field is Nothing
    ''' when ShowProgress is False.
    ''' </summary>
    Private WithEvents _Progress As Standard.Components.Forms.frmProgress

    ''' <summary>
    ''' Moves from NoImport to InProgress to NoImport, possibly through CancelQuestioned;
    ''' StartImport only works from NoImport.
    ''' </summary>
    Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport

    Private _ImportErrors As New List(Of clsLogItem)

    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal Value As Boolean)
            _ShowProgress = Value
        End Set
    End Property

    Public ReadOnly Property ImportErrors() As List(Of clsLogItem)
        Get
            Return _ImportErrors
        End Get
    End Property

    Private _ImportState As New clsImportStat
    Public ReadOnly Property ImportStat() As clsImportStat
        Get
            Return _ImportState
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

    Public Property OverwriteData() As Boolean
        Get
            Return _OverwriteData
        End Get
        Set(ByVal Value As Boolean)
            _OverwriteData = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            ' The value is trimmed, so assigning Nothing raises a NullReferenceException.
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
    ''' The archive entry count less one if mbfiles.dat is present; directory entries stay in the
    ''' count.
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

    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Shows a message and returns Cancel when a precondition fails, or when an import is already
    ''' running. Otherwise it returns Successful after ImportData finishes, including after a user
    ''' cancel, which is signalled only through WorkCanceled.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult

        Try

            Select Case Me._WorkState

                Case clsEnums.eImportState.NoImport

                    If Not File.Exists(FileName) Then

                        MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Die angegebene Importdatei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        Return clsEnums.eImportResult.Cancel

                    End If

                    ' Checked before the archive is opened, because ImportData writes every
                    ' extracted entry into this folder.
                    If Not Directory.Exists(Application.Parameter.PicturePath.Value) Then

                        MessageBox.Show("Das eingestellte Dokumentenverzeichnis ist nicht vorhanden." & vbCrLf & vbCrLf & "Bitte prüfen Sie diese Einstellung in den Optionen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        Return clsEnums.eImportResult.Cancel

                    End If

                    '.....Daten holen ...
                    _ZipFile = New ICSharpCode.SharpZipLib.Zip.ZipFile(FileName, Nothing)

                    If _ZipFile Is Nothing Then

                        MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Die Importdatei konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        Return clsEnums.eImportResult.Cancel

                    End If

                    ' Example: an archive with 12 entries, one being mbfiles.dat, sets 12 here;
                    ' ReadFileData lowers it to 11.
                    _ImportState.NumToWork = CInt(_ZipFile.Count)
                    _ImportState.NumDone = 0

                    ' This runs before ReadFileData's decrement, so an archive holding only
                    ' mbfiles.dat passes with a count of 0 after that decrement.
                    If _ImportState.NumToWork = 0 Then

                        MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Die Importdatei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        Return clsEnums.eImportResult.Cancel

                    End If

                    ' Must run before the progress window is set up, since it lowers NumToWork,
                    ' which becomes MaxValue.
                    ReadFileData()

                    If Me._ShowProgress Then

                        _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)

                        With _Progress

                            .AllowCancel = True
                            .Title = _App.Version.AppTitle
                            .MinValue = 0
                            .MaxValue = Me.NumToWork
                            .Value = 0
                            .Increment = 1

                            .InfoText = "MultiBaseCS-Dateien werden importiert... Bitte warten..."

                            .Show(_App.System.MainWindow)
                            .Refresh()

                        End With

                    End If

                    ' Runs synchronously on the calling thread; the method returns only once the
                    ' loop has ended or been cancelled.
                    ImportData()

                    Return clsEnums.eImportResult.Successful

                Case Else

                    Return clsEnums.eImportResult.Cancel

            End Select

        Catch ex As Exception

            ' Wraps anything thrown here or inside ReadFileData and ImportData, keeping the
            ' original as InnerException.
            Throw New Exception("Der Import der Dokumenten-Datei war nicht erfolgreich.", ex)

        Finally

            ' Releases the archive once no import is running any more.
            If Me._WorkState = clsEnums.eImportState.NoImport Then

                ' The null-conditional call also covers the early returns that happen before the
                ' archive was opened.
                _ZipFile?.Close()
                _ZipFile = Nothing

            End If

        End Try


    End Function

    Private Sub ReadFileData()

        Dim e As ICSharpCode.SharpZipLib.Zip.ZipEntry
        Dim s As IO.Stream
        Dim fn As String = ""
        Dim d As Byte() = New Byte(4095) {}
        Dim sr As IO.StreamReader
        Dim l As String
        Dim t() As String
        Dim sGUID As String = ""
        Dim Dateiname As String = ""
        Dim Bemerkung As String = ""
        Dim Copyright As String = ""
        Dim Autor As String = ""


        Try

            _FileData_Bemerkung = New Hashtable
            _FileData_Copyright = New Hashtable
            _FileData_Autor = New Hashtable
            _FileData_FileName = New Hashtable

            ' GetTempFileName creates an empty file; deleting it keeps only a unique name for
            ' File.Create to use below.
            fn = System.IO.Path.GetTempFileName()
            IO.File.Delete(fn)

            ' Walks the entries backwards and leaves at the first match, so if the archive holds
            ' mbfiles.dat twice, the later entry is the one read.
            For i As Integer = CInt(_ZipFile.Count - 1) To 0 Step -1

                e = _ZipFile.EntryByIndex(i)

                If e.IsFile Then

                    If e.Name.Trim.ToLower = "mbfiles.dat" Then

                        _ImportState.NumToWork -= 1

                        s = _ZipFile.GetInputStream(e)

                        ' If GetInputStream returns Nothing, the null-conditional yields Nothing,
                        ' which If treats as False, and the entry is skipped.
                        If s?.CanRead Then

                            Using fs As IO.FileStream = IO.File.Create(fn)

                                ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(s, fs, d)

                            End Using

                            If File.Exists(fn) Then

                                sr = New IO.StreamReader(fn)

                                While sr.Peek >= 0

                                    l = sr.ReadLine

                                    ' Split always returns at least one element, so t(0) exists;
                                    ' an empty line yields an empty GUID key.
                                    t = l.Split("|"c)

                                    Dateiname = ""
                                    Bemerkung = ""
                                    Copyright = ""
                                    Autor = ""
                                    sGUID = clsGlobalFunctions.FormatGUID_Std(t(0).Trim)
                                    If t.Length > 1 Then Dateiname = t(1).Trim
                                    If t.Length > 2 Then Bemerkung = t(2).Trim
                                    If t.Length > 3 Then If Not clsGlobalFunctions.IsGUID(t(3).Trim) Then Copyright = t(3).Trim
                                    If t.Length > 4 Then Autor = t(4).Trim

                                    ' Empty values are never stored, and the first non-empty value
                                    ' per GUID wins. A later line with the same GUID only fills
                                    ' the fields still missing.
                                    If Not _FileData_FileName.ContainsKey(sGUID) And Not Dateiname.Trim = "" Then _FileData_FileName.Add(sGUID, Dateiname)
                                    If Not _FileData_Bemerkung.ContainsKey(sGUID) And Not Bemerkung.Trim = "" Then _FileData_Bemerkung.Add(sGUID, Bemerkung)
                                    If Not _FileData_Copyright.ContainsKey(sGUID) And Not Copyright.Trim = "" Then _FileData_Copyright.Add(sGUID, Copyright)
                                    If Not _FileData_Autor.ContainsKey(sGUID) And Not Autor.Trim = "" Then _FileData_Autor.Add(sGUID, Autor)

                                End While

                                ' The reader must be closed before the temporary file is deleted
                                ' below, since Windows refuses to delete an open file.
                                sr.Close()

                            End If

                        End If

                        IO.File.Delete(fn)

                        Exit For

                    End If

                End If

            Next

        Catch ex As Exception

            Throw New Exception("Das Lesen der Datei-Daten war nicht erfolgreich.", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Extracts each archive entry named by a GUID and attaches it to the file record of that GUID.
    ''' Every entry advances the progress by one step, whether it was imported or skipped.
    ''' </summary>
    Private Sub ImportData()

        Dim e As ICSharpCode.SharpZipLib.Zip.ZipEntry
        Dim fn As String
        Dim d As Byte() = New Byte(4095) {}
        Dim s As IO.Stream
        Dim sGUID As String
        Dim File As clsFile
        Dim Pfad As String = ""
        Dim TempFileName As String = ""

        Try

            ' From here on, the cancel handler's CancelQuestioned is checked at the start of each
            ' entry.
            _WorkState = clsEnums.eImportState.InProgress

            Pfad = Application.Parameter.PicturePath.Value
            ' A trailing backslash is added so that Pfad & FileName forms a valid path.
            If Not Pfad.EndsWith("\") Then Pfad &= "\"

            For i As Integer = 0 To CInt(_ZipFile.Count - 1)

                ' A cancel takes effect only between entries; the entry being extracted is
                ' finished first.
                If _WorkState = clsEnums.eImportState.CancelQuestioned Then

                    _WorkState = clsEnums.eImportState.NoImport

                    _Progress?.CloseProgress()
                    _Progress = Nothing

                    RaiseEvent WorkCanceled()

                    Exit Sub

                End If

                e = _ZipFile.EntryByIndex(i)

                If e.IsFile Then

                    fn = e.Name
                    ' The stream is opened before the mbfiles.dat check, so that entry also gets a
                    ' stream, which is then left unused.
                    s = _ZipFile.GetInputStream(e)

                    If fn.Trim.ToLower = "mbfiles.dat" Then

                        Continue For

                    End If

                    ' The entry name without its extension is the GUID; for example, entry
                    ' <GUID>.pdf maps to the record with that GUID.
                    sGUID = clsGlobalFunctions.FormatGUID_Std(IO.Path.GetFileNameWithoutExtension(fn))

                    ' Entries whose names yield an empty GUID are counted as a step and skipped
                    ' without a message.
                    If clsGlobalFunctions.GUID_Empty(sGUID) Then

                        _ImportState.WorkStep(False, False)

                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone

                    Else

                        File = New clsFile(_App, sGUID)

                        With File

                            ' Metadata is applied only when the record has no file name yet or
                            ' overwriting is on; Or evaluates both sides, which is harmless here.
                            If .FileName = "" Or _OverwriteData Then

                                If _FileData_FileName.ContainsKey(sGUID) Then .FileName = _FileData_FileName.Item(sGUID)
                                If _FileData_Bemerkung.ContainsKey(sGUID) Then .Bemerkung = _FileData_Bemerkung.Item(sGUID)
                                If _FileData_Autor.ContainsKey(sGUID) Then .Autor = _FileData_Autor.Item(sGUID)
                                If _FileData_Copyright.ContainsKey(sGUID) Then .Copyright = _FileData_Copyright.Item(sGUID)

                                ' With no name from the record or from mbfiles.dat, there is
                                ' nothing to write to, so the entry is reported and skipped before
                                ' Store runs.
                                If .FileName = "" Then

                                    _ImportState.WorkStep(False, False)
                                    _ImportState.AddInformation("Die Datei " & clsGlobalFunctions.FormatGUID_Std(sGUID) & " konnte nicht importiert werden.")

                                    If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone

                                    Continue For

                                Else

                                    .Store()

                                End If

                            End If

                        End With

                        If File.FileName = "" Then

                            _ImportState.WorkStep(False, False)
                            _ImportState.AddInformation("Die Datei " & clsGlobalFunctions.FormatGUID_Std(sGUID) & " konnte nicht importiert werden.")

                            If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone

                        Else

                            ' An existing stored file is kept unless overwriting is on; that case
                            ' still counts as a successful step below.
                            If Not File.FileExistsIntern Or _OverwriteData Then

                                ' The file name comes from the archive metadata. A name such as
                                ' "..\x.jpg" or an absolute path resolves outside the document
                                ' folder and is reported and skipped.
                                If Not IsInsideFolder(Pfad, Pfad & File.FileName) Then

                                    _ImportState.WorkStep(False, False)
                                    _ImportState.AddInformation("Die Datei " & clsGlobalFunctions.FormatGUID_Std(sGUID) & " konnte nicht importiert werden.")

                                    If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone

                                    Continue For

                                End If

                                ' Extracted under the metadata file name, not the entry name;
                                ' File.Create replaces a file of the same name already in the
                                ' folder.
                                Using fs As IO.FileStream = IO.File.Create(Pfad & File.FileName)

                                    ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(s, fs, d)

                                End Using

                                ' Only files with a recognised MIME type go to SetNewFile and have
                                ' the extracted copy removed; otherwise the copy stays in the
                                ' folder and the record gets no file.
                                If clsGlobalFunctions.GetMimeType(Pfad & File.FileName).Trim <> "" Then

                                    File.SetNewFile(Pfad & File.FileName, True, False)

                                    If IO.File.Exists(Pfad & File.FileName) Then

                                        TempFileName = Pfad & File.FileName

                                        IO.File.Delete(TempFileName)

                                    End If

                                End If

                            End If

                            _ImportState.WorkStep(True, False)
                            If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone

                        End If

                    End If

                Else

                    ' Directory entries are part of NumToWork, so they also advance the step count
                    ' and progress.
                    _ImportState.WorkStep(False, False)
                    If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone

                End If

            Next

            ' The cancel path has already reset the state and left the method, so WorkDone is
            ' raised only after a full pass.
            If Not _WorkState = clsEnums.eImportState.NoImport Then

                _WorkState = clsEnums.eImportState.NoImport

                _Progress?.CloseProgress()
                _Progress = Nothing

                RaiseEvent WorkDone()

            End If

        Catch ex As Exception

            ' Resetting to NoImport lets StartImport's Finally close the archive and lets a later
            ' StartImport run.
            _WorkState = clsEnums.eImportState.NoImport

            _Progress?.CloseProgress()
            _Progress = Nothing

            Throw New Exception("Der Import von Bildern & Dokumenten war nicht erfolgreich.", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Both paths are made absolute before comparing, and the folder gets a trailing separator.
    ''' Example: root C:\Docs\ rejects C:\Docs2\a.jpg, which only shares the prefix C:\Docs. The
    ''' Length test rejects the folder itself, and the comparison ignores case.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal Folder As String, ByVal Target As String) As Boolean

        Dim root As String = IO.Path.GetFullPath(Folder)
        If Not root.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then root &= IO.Path.DirectorySeparatorChar
        Dim full As String = IO.Path.GetFullPath(Target)

        Return full.Length > root.Length AndAlso full.StartsWith(root, StringComparison.OrdinalIgnoreCase)

    End Function

    ''' <summary>
    ''' Replaces the clsApplication created by the field initialiser.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        _App = Application

    End Sub

#Region " Progress ... "

    ''' <summary>
    ''' Only flags the request; ImportData's loop closes the progress window and raises WorkCanceled
    ''' when it reaches the next entry.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        Dim ret As DialogResult = MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If ret = Windows.Forms.DialogResult.Yes Then

            Me._WorkState = clsEnums.eImportState.CancelQuestioned

        End If

    End Sub

#End Region

End Class
