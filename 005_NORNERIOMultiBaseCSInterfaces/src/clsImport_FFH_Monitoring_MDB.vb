' Imports FFH monitoring data from an Access database file into the application database.
' StartImport checks the target DBMS, the file and the source tables, and opens the OleDb source
' connection. It then counts the source rows, sets up the progress form and calls ImportData.
' ImportData marks the work as in progress and hands off to the species or the habitat-type (LRT)
' routine, depending on which table set the file holds. It then resets the state to idle and
' raises WorkDone. The shared _ImportState and _WorkState carry the counters and the busy flag
' between these steps.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Interfaces.clsEnums

Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class clsImport_FFH_Monitoring_MDB

#Region "Attribute..."

    ''' <summary>
    ''' Created only when ShowProgress is True, and set back to Nothing once closed, both after a
    ''' finished import and on an exception.
    ''' </summary>
    Private WithEvents _Progress As frmProgress

    Private _FileName As String              ' Name und Pfad der Importdatei
    Private _App As BaseClasses.clsApplication

    ''' <summary>
    ''' Opened in StartImport and used afterwards to detect which table set to import.
    ''' </summary>
    Private _Cnn_Source As OleDbConnection      ' Verbindung zur Quell-Tabelle (also zur Import Datenquelle)

    Private _DataTable_tblFFHBewertung As DataTable
    Private _DataTable_tblFFHLRTBewertung As DataTable
    Private _DataTable_tblFFHLRTBewertungArten As DataTable

    Private _GUIDs_Bewertung_Delete As List(Of String)

#End Region

#Region "Events..."

    ''' <summary>
    ''' Raised at the end of ImportData, but only while the state is still not NoImport at that
    ''' point.
    ''' </summary>
    Public Event WorkDone As WorkDoneEventHandler
    Public Event WorkCanceled As WorkCanceledEventHandler

#End Region

#Region "Eigenschaften..."

    Public Property ShowProgress() As Boolean
        Get
            ShowProgress = _ShowProgress
        End Get
        Set(ByVal Value As Boolean)
            Me._ShowProgress = Value
        End Set
    End Property

    Public ReadOnly Property ImportErrors() As List(Of clsLogItem)
        Get
            ImportErrors = _ImportErrors
        End Get
    End Property

    Public ReadOnly Property ImportStat() As clsImportStat
        Get
            ImportStat = Me._ImportState
        End Get
    End Property

    Public Property GUID_Import() As String
        Get
            GUID_Import = _GUID_Import
        End Get
        Set(ByVal Value As String)
            ' The value is trimmed, so assigning Nothing raises a NullReferenceException.
            _GUID_Import = Value.Trim
        End Set
    End Property

    Public Property GUID_User() As String
        Get
            GUID_User = _GUID_User
        End Get
        Set(ByVal Value As String)
            _GUID_User = Value.Trim
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            FileName = _FileName
        End Get
        Set(ByVal Value As String)
            ' Trimmed like the GUIDs; StartImport later checks this path with File.Exists.
            _FileName = Value.Trim
        End Set
    End Property

    Public Property WorkState() As eImportState
        Get
            WorkState = Me._WorkState
        End Get
        Set(ByVal Value As eImportState)
            Me._WorkState = Value
        End Set
    End Property

    ''' <summary>
    ''' Set in StartImport to the number of rows in the main source table and used as the progress
    ''' maximum.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            NumToWork = Me._ImportState.NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            NumWorkDone = Me._ImportState.NumDone
        End Get
    End Property

#End Region

#Region "Methoden..."

    Public Function StartImport() As eImportResult

        Dim numRecords_Source As Integer

        Try
            ' Guards against a second start while an import runs, since ImportData sets InProgress
            ' and only resets to NoImport at its end or in the Catch block.
            If Me._WorkState <> eImportState.NoImport Then Return eImportResult.Cancel

            ' Only eAccess and eOracle fall through the empty first Case; any other DBMS shows a
            ' message and cancels.
            Select Case Application.Database.DBMS
                Case eDBMS.eAccess, eDBMS.eAccess, eDBMS.eOracle
                Case Else
                    ' Fehler
                    MessageBox.Show("Es ist ein Fehler aufgetreten:" + vbNewLine + vbNewLine + "Der Import in dieses DBMS wird nicht unterstützt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return eImportResult.Cancel
            End Select

            If Not File.Exists(_FileName) Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" + vbNewLine + vbNewLine + "Die angegebene Importdatei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return eImportResult.Cancel
            End If

            ' A Nothing result means the file could not be opened as an Access database.
            _Cnn_Source = _App.NetObjects.Access.ConnectDataBase_File(FileName, "", False, False)
            If _Cnn_Source Is Nothing Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" + vbNewLine + vbNewLine + "Es wurde keine gültige Import-Datei angegeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return eImportResult.Cancel
            End If

            _App.NetObjects.Access.OpenConnection(_Cnn_Source)

            ' The three species tables are checked first, so a file that also contains the LRT
            ' tables is treated as a species import. The row count of Daten_Arten (or Daten_LRT)
            ' becomes the work total; for example, 250 rows give a progress range of 0 to 250 in
            ' steps of 1.
            If _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_Arten", Nothing, False) AndAlso _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_Arten_Param_Jahr", Nothing, False) AndAlso _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_Arten_Kartierdatum", Nothing, False) Then
                numRecords_Source = _App.NetObjects.Access.DCount(_Cnn_Source, "*", "Daten_Arten", "", 0, Nothing, True)
            ElseIf _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_LRT", Nothing, False) AndAlso _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_LRT_Param_Berichtszeitraum", Nothing, False) Then
                numRecords_Source = _App.NetObjects.Access.DCount(_Cnn_Source, "*", "Daten_LRT", "", 0, Nothing, True)
            Else
                MessageBox.Show("Es ist ein Fehler aufgetreten:" + vbNewLine + vbNewLine + "In der Import-Datenbank sind nicht alle notwendigen Import-Tabellen vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return eImportResult.Cancel
            End If

            ' A recognised table set with zero rows is still cancelled, before any transaction or
            ' progress form is touched.
            If numRecords_Source = 0 Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" + vbNewLine + vbNewLine + "Es sind keine Daten zum Importieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return eImportResult.Cancel
            End If

            ' UseTransaction mirrors whether the target database reports an open transaction at
            ' this moment; ImportData reads it again.
            Me._ImportState.UseTransaction = _App.Database.HasTransaction
            If Not _App.Database.HasTransaction AndAlso Me._ImportState.UseTransaction Then
                _App.Database.BeginTransaction()
            End If

            ' ImportStat returns the same _ImportState object, so this sets the value that
            ' NumToWork and MaxValue read.
            Me.ImportStat.NumToWork = numRecords_Source

            If _ShowProgress Then
                Me._Progress = New frmProgress(False)
                With Me._Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = Me.NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "FFH-Monitoring-Import wird vorbereitet... Bitte warten..."
                    ' The form is shown modeless over the main window and refreshed at once so the
                    ' text appears before the import blocks the thread.
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
            End If

            ' Import
            ImportData()

            ' ImportData runs synchronously, so this is reached only after it returns without
            ' throwing, including when it exits early.
            Return eImportResult.Successful

        Catch ex As Exception
            ' Resetting to NoImport keeps the guard at the start from rejecting later calls after
            ' a failure.
            Me._WorkState = eImportState.NoImport

            If Me._Progress Is Nothing = False Then
                Me._Progress.CloseProgress()
                Me._Progress = Nothing
            End If

            ' The original exception is kept as the inner exception for the caller.
            Throw New Exception("Der Import der FFH-Monitoring-Daten war nicht erfolgreich.", ex)

        End Try
    End Function

    Private Sub ImportData()
        ' Without a target OleDb connection, this returns without changing the state, closing the
        ' progress form or raising WorkDone.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        If Not Me._ImportState.UseTransaction Then
            _App.Database.CommitTransaction()
        End If

        ' Daten lesen
        Me._ImportState.NumDone = 0
        ' From here on StartImport refuses new calls until the state returns to NoImport.
        Me._WorkState = eImportState.InProgress

        ' Uses the same table tests in the same order as StartImport, so the routine called
        ' matches the table whose rows were counted.
        If _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_Arten", Nothing, False) AndAlso _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_Arten_Param_Jahr", Nothing, False) AndAlso _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_Arten_Kartierdatum", Nothing, False) Then
            ImportData_Arten()
        ElseIf _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_LRT", Nothing, False) AndAlso _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_LRT_Param_Berichtszeitraum", Nothing, False) Then
            ImportData_LRT()
        End If

        ' If the state was already reset to NoImport during the sub-import, closing the form and
        ' raising WorkDone are both skipped.
        If Me._WorkState <> eImportState.NoImport Then
            Me._WorkState = eImportState.NoImport
            If Me._Progress Is Nothing = False Then
                Me._Progress.CloseProgress()
                Me._Progress = Nothing
            End If

            RaiseEvent WorkDone()
        End If
    End Sub

#End Region

End Class
