' Packs the files linked to a set of parent GUIDs into one target file, in two calls made in
' order. StartExport resets the counters, builds a clsFiles from GUID_Parents, and, for places and
' areas, can add timeline and journal geometry GUIDs. It then counts the files, warns and returns
' False when there are none, and can open a cancellable progress window. DoExport must follow a
' StartExport that returned True, because it uses the _Files built there. _WorkState is shared
' with the progress window's cancel handler, so a cancel confirmed between the two calls makes
' DoExport stop at once.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components

Friend Class clsExport_MBFiles

#Region "Declarations"

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    ''' <summary>
    ''' Target path; DoExport writes to it, and StopExport(True) deletes it when writing fails.
    ''' </summary>
    Private _FileName As String = ""
    ''' <summary>
    ''' Created empty in the constructor, so it is never Nothing unless a caller assigns Nothing.
    ''' Callers fill it before StartExport.
    ''' </summary>
    Private _GUID_Parents As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Replaced on every StartExport; still Nothing if DoExport is called before any StartExport.
    ''' </summary>
    Private _Files As clsFiles = Nothing
    Private _App As clsApplication = Nothing
    Private _Properties As clsExport_MBFiles_Properties = Nothing
    ''' <summary>
    ''' Moves NoWork to CancelQuestioned (cancel confirmed) and back to NoWork in DoExport. During
    ''' writing it is InProgress, then NoWork again.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Declared WithEvents so _Progress_CancelClicked receives the window's cancel. It stays
    ''' Nothing when ShowProgress is False, and StopExport resets it to Nothing.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    Private _ShowProgress As Boolean = True

    ''' <summary>
    ''' Gibt die allgemein Optionen zurück
    ''' </summary>
    Public Property Properties() As clsExport_MBFiles_Properties
        Get
            Properties = _Properties
        End Get
        Set(ByVal Value As clsExport_MBFiles_Properties)
            _Properties = Value
        End Set
    End Property

    Public Property ShowProgress() As Boolean
        Get
            ShowProgress = _ShowProgress
        End Get
        Set(ByVal Value As Boolean)
            _ShowProgress = Value
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Application = _App
        End Get
    End Property

    Public Property FileName() As String
        Get
            FileName = _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value.Trim
        End Set
    End Property

    Public Property GUID_Parents() As clsGUIDCollection
        Get
            GUID_Parents = _GUID_Parents
        End Get
        Set(ByVal Value As clsGUIDCollection)
            _GUID_Parents = Value
        End Set
    End Property

    Public Property WorkState() As clsEnums.eExportState
        Get
            WorkState = _WorkState
        End Get
        Set(ByVal Value As clsEnums.eExportState)
            _WorkState = Value
        End Set
    End Property

    Public ReadOnly Property NumToWork() As Integer
        Get
            NumToWork = _NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            NumWorkDone = _NumWorkDone
        End Get
    End Property

#End Region

#Region "Initializing"

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        _App = Application

        _GUID_Parents = New clsGUIDCollection(_App)

    End Sub

#End Region

#Region "Start / Stop"

    ''' <summary>
    ''' Returns True only when there is at least one file to export. Any exception also yields
    ''' False, with no message.
    ''' </summary>
    Public Function StartExport() As Boolean
        Try

            Dim i As Integer
            Dim GUIDsZeit As clsGUIDCollection
            Dim GUIDsJournal As clsGUIDCollection

            ' A running export makes this return False; a pending cancel from an earlier start
            ' is dropped.
            If _WorkState = clsEnums.eExportState.InProgress Then Return False

            _WorkState = clsEnums.eExportState.NoWork

            _NumToWork = 0
            _NumWorkDone = 0

            ' A fresh collection on each call, so GUIDs from an earlier run are not carried over.
            _Files = New clsFiles(_App)

            For i = 0 To _GUID_Parents.Count - 1

                _Files.Add_GUID_Parent(_GUID_Parents.Item(i))

            Next

            ' Beobachtungen has an empty case, so only the parent GUIDs are used. For
            ' OrteUndGebiete, with 3 place GUIDs and UseTimeLine set, the file set also gets every
            ' timeline geometry GUID the lookup returns for those 3.
            Select Case Properties.ExportType

                Case clsExport_MBFiles_Properties.eExportType.Beobachtungen
                Case clsExport_MBFiles_Properties.eExportType.OrteUndGebiete

                    If Properties.UseTimeLine Then

                        GUIDsZeit = _App.NetObjects.Functions.GetGUIDGeometrieTimeLineFromGUIDOrt(_App, _GUID_Parents)

                        For i = 0 To GUIDsZeit.Count - 1

                            _Files.Add_GUID_Parent(GUIDsZeit.Item(i))

                        Next

                        ' The temporary lookup collection is only needed for copying, so it is
                        ' emptied afterwards.
                        GUIDsZeit.Clear()
                        GUIDsZeit = Nothing

                    End If

                    If Properties.UseJournal Then

                        GUIDsJournal = _App.NetObjects.Functions.GetGUIDGeometrieJournalFromGUIDOrt(_App, _GUID_Parents)

                        For i = 0 To GUIDsJournal.Count - 1

                            _Files.Add_GUID_Parent(GUIDsJournal.Item(i))

                        Next

                        GUIDsJournal.Clear()
                        GUIDsJournal = Nothing

                    End If

                ' set aside: eExportType declares no StandardText, Vorlagen, locDaten (another version): Case clsExport_MBFiles_Properties.eExportType.StandardText
                ' Case clsExport_MBFiles_Properties.eExportType.Vorlagen
                ' Case clsExport_MBFiles_Properties.eExportType.locDaten

            End Select

            ' Refresh must run before CountFiles, so that the count covers every GUID added above.
            _Files.Refresh()

            _NumToWork = _Files.CountFiles

            If _NumToWork = 0 Then

                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return False

            End If

            ' The bar runs from 0 to NumToWork in steps of 1. For example, 40 files give 40 steps.
            If _ShowProgress = True Then

                _Progress = New frmProgress(False)

                With _Progress

                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "MultiBaseCS Files Daten werden exportiert... Bitte warten..."

                    .Show(_App.System.MainWindow)
                    .Refresh()

                End With

                ' Lets the new window paint before control returns to the caller.
                System.Windows.Forms.Application.DoEvents()

            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the target file when asked. If the file still exists after File.Delete, a second
    ''' attempt is made through FileSystem.DeleteFile. The progress window is then closed.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        Try

            If DeleteFile = True Then

                If System.IO.File.Exists(_FileName) = True Then

                    System.IO.File.Delete(_FileName)

                    If System.IO.File.Exists(_FileName) = True Then

                        FileIO.FileSystem.DeleteFile(_FileName)

                    End If

                End If

            End If

            _Progress.CloseProgress()
            _Progress = Nothing

            System.Windows.Forms.Application.DoEvents()

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only after FilesToMBFiles succeeds and WorkDone is raised. Each failure or
    ''' cancel raises WorkCanceled and sets _WorkState back to NoWork.
    ''' </summary>
    Public Function DoExport() As Boolean

        Try

            ' Set by the cancel handler when the user confirmed between StartExport and this call;
            ' nothing is written.
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then

                ' The progress window was already closed by the cancel.
                _Progress = Nothing
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            End If

            _WorkState = clsEnums.eExportState.InProgress

            ' Once writing starts, cancel is switched off, so CancelQuestioned can no longer be
            ' set during FilesToMBFiles.
            If _Progress Is Nothing = False Then

                _Progress.AllowCancel = False

            End If

            ' All files (images and documents) are always packed, whatever Properties.ExportType says; False
            ' leads to deleting the partial file.
            If _Files.FilesToMBFiles(_FileName, clsFiles.eExportType.All, _Progress) = False Then

                StopExport(True)

                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            Else

                StopExport()

                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkDone()

            End If

            Return True

        Catch ex As Exception
            ' Cleanup happens only if the exception came after writing began. An earlier failure
            ' returns False with _WorkState unchanged.
            If _WorkState = clsEnums.eExportState.InProgress Then
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs only while AllowCancel is True, that is, between StartExport and DoExport. A "Yes"
    ''' marks the cancel and closes the window, and DoExport acts on it. A "No" leaves everything as
    ''' it was.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Try

            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                _WorkState = clsEnums.eExportState.CancelQuestioned

                _Progress.CloseProgress()

                System.Windows.Forms.Application.DoEvents()

            End If


        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
