' Exports one species table into a newly created Access database file, counting observations for
' the chosen Bundesland value in total and from a chosen year on. The caller sets FileName and
' Properties, then calls StartExport, which validates the input, may show a progress form and
' prepares the target table through CreateDatabase. If StartExport returns True, the caller then
' calls DoExport, which reads the counts from the application database and writes one row per
' species, raising WorkDone or WorkCanceled at the end. StartExport and DoExport share the open
' file connection and the progress form, and StopExport releases both.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data.OleDb
Imports System.Text

Public Class clsExport_MDB_Bundeslandvorkommen

#Region "Private Fielder"

    Private _App As clsApplication = Nothing
    Private _FileName As String = ""
    Private _Properties As clsExport_MDB_Bundeslandvorkommen_Properties = Nothing

    ''' <summary>
    ''' NoWork between runs and InProgress during DoExport. StartExport refuses to run unless it is
    ''' NoWork. DoExport checks it before each row, so setting it to CancelQuestioned through
    ''' WorkState stops the loop.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' Opened in CreateDatabase, written by DoExport, then closed and set to Nothing in StopExport.
    ''' </summary>
    Private _Cnn_MDB As OleDbConnection
    ''' <summary>
    ''' Set to the number of species rows found by DoExport. NumWorkDone counts the rows inserted so
    ''' far.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

#End Region

#Region "Public Fielder"

    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Created in StartExport only when ShowProgress is True. Every later use checks for Nothing,
    ''' so the export also runs without a window.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    Private _ShowProgress As Boolean = True

#End Region

#Region "Properties"

    Public ReadOnly Property NumToWork As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As clsEnums.eExportState)
            _WorkState = value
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

    Public Property Properties() As clsExport_MDB_Bundeslandvorkommen_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal Value As clsExport_MDB_Bundeslandvorkommen_Properties)
            _Properties = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

#End Region

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

#Region "Functions: Export"

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message and returns False. The order is
    ''' output file, Bundesland, year range, and existing region data. True means the file exists
    ''' with an empty table, and DoExport may follow.
    ''' </summary>
    Public Function StartExport() As Boolean

        If _WorkState <> clsEnums.eExportState.NoWork Then Return False

        _NumToWork = 0
        _NumWorkDone = 0

        If _FileName.Trim = "" Then
            MessageBox.Show("Es ist keine Ausgabedatei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' A value of 0 means nothing is selected. The value is cast with CInt wherever it is built
        ' into SQL or column names.
        If _Properties.Bundesland = 0 Then
            MessageBox.Show("Es ist kein Bundesland für die Ausgabe festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If _Properties.Jahr = 0 Then
            MessageBox.Show("Es ist kein Jahr für die Ausgabe festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The accepted year runs from 1753 up to the current year. For example, 1752 fails the
        ' next check.
        If _Properties.Jahr > Now.Year Then
            MessageBox.Show("Es ist kein gültiges Jahr für die Ausgabe festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If _Properties.Jahr < 1753 Then
            MessageBox.Show("Es ist kein gültiges Jahr für die Ausgabe festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Stops before any file is touched when tblDatenRegionen has no row for this Bundesland,
        ' so no empty export is produced.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDatenRegionen", "Bundesland=" & CInt(_Properties.Bundesland), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False) = 0 Then
            MessageBox.Show("Es sind bisher keine Beobachtungen mit dem ausgewählten Bundesland in der Tabelle »tblDatenRegionen« vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The range 0 to 100 is provisional. DoExport later resets MaxValue to the number of
        ' species rows.
        If _ShowProgress Then
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = 100
                .Value = 0
                .Increment = 1
                .InfoText = "Vorkommensdaten werden zusammengestellt... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
        End If

        ' On failure, StopExport(False) closes the connection and the form but leaves any file
        ' already created on disk.
        If Not CreateDatabase() Then

            If _Progress IsNot Nothing Then
                _Progress?.PerformStep()
                System.Windows.Forms.Application.DoEvents()
            End If

            StopExport(False)
            MessageBox.Show("Die Exportdatei konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Replaces any existing file first. IO and access errors on delete are swallowed, so the
    ''' second existence check decides. If the file is still there, it could not be removed, and the
    ''' method returns False.
    ''' </summary>
    Private Function CreateDatabase() As Boolean

        Dim strSQL As New StringBuilder
        Dim blnDone As Boolean

        If System.IO.File.Exists(_FileName) Then
            Try
                System.IO.File.Delete(_FileName)
            Catch ex As System.IO.IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End If
        If System.IO.File.Exists(_FileName) Then
            Return False
        End If
        ' The result of the create call is not checked. A failed creation shows up as a Nothing
        ' connection below.
        _App.NetObjects.Access.CreateDatabase(_FileName, eDBMS.eAccess, "")

        _Cnn_MDB = _App.NetObjects.Access.ConnectDataBase_File(_FileName, "", False, False)
        If _Cnn_MDB Is Nothing Then
            Return False
        End If
        _App.NetObjects.Access.OpenConnection(_Cnn_MDB)

        strSQL.Append("CREATE TABLE Bundeslandvorkommen (")
        strSQL.Append("ID_Art INT, Art_Deutsch TEXT(255), Art_Wissenschaftlich TEXT(255), Autor TEXT(255), SystemCode TEXT(255), ")
        ' Column names depend on the settings. For example, Jahr 2000 and Bundesland 5 give the
        ' columns Anzahl_Ab_2000 INT and BL5 BIT, and DoExport must build exactly the same names.
        strSQL.Append("Anzahl_Gesamt INT, Anzahl_Ab_" & _Properties.Jahr & " INT, BL" & CInt(_Properties.Bundesland) & " BIT")
        strSQL.Append(")")

        blnDone = _App.NetObjects.Access.ExistTable(_Cnn_MDB, "Bundeslandvorkommen", Nothing, False)
        If Not blnDone Then
            blnDone = _App.NetObjects.Access.Execute(_Cnn_MDB, strSQL.ToString, 0, Nothing, True)
        End If
        ' Existence is checked again after CREATE TABLE, so success is judged by the table itself
        ' rather than by the Execute result.
        blnDone = _App.NetObjects.Access.ExistTable(_Cnn_MDB, "Bundeslandvorkommen", Nothing, False)
        If Not blnDone Then
            Return False
        End If

        ' Clears the table in case it already existed in the file, so a run never appends to old
        ' rows.
        _App.NetObjects.Access.ExecuteScalar(_Cnn_MDB, "DELETE FROM Bundeslandvorkommen", 0, Nothing, True)

        Return True

    End Function

    ''' <summary>
    ''' Assumes StartExport returned True, because it writes through the connection that
    ''' CreateDatabase opened.
    ''' </summary>
    Public Function DoExport() As Boolean

        Dim strSQL As New StringBuilder
        Dim blnDone As Boolean
        Dim dsData As DataSet
        Dim drData As DataRow

        _WorkState = clsEnums.eExportState.InProgress

        strSQL.Append("SELECT tblArten.ID_Art AS ID_Art, ")
        strSQL.Append("tblArten.Art_Deutsch AS Art_Deutsch, ")
        strSQL.Append("tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, ")
        strSQL.Append("tblArten.Autor AS Autor, ")
        strSQL.Append("tblArten.SystemCode AS SystemCode, ")
        ' Both counts join tblDaten to tblDatenRegionen for the species, this Bundesland and
        ' Entfernung = 0. The second count also requires tblDaten.Jahr >= Jahr. Its alias
        ' Anzahl_Ab_<Jahr> is read back by that name in the loop.
        strSQL.Append("(SELECT COUNT(*) FROM tblDaten INNER JOIN tblDatenRegionen ON tblDaten.GUID_Daten = tblDatenRegionen.GUID_Daten WHERE tblDaten.ID_Art=tblArten.ID_Art AND tblDatenRegionen.Bundesland = " & CInt(_Properties.Bundesland) & " AND tblDatenRegionen.Entfernung = 0) AS Anzahl_Gesamt, ")
        strSQL.Append("(SELECT COUNT(*) FROM tblDaten INNER JOIN tblDatenRegionen ON tblDaten.GUID_Daten = tblDatenRegionen.GUID_Daten WHERE tblDaten.ID_Art=tblArten.ID_Art AND tblDaten.Jahr >= " & _Properties.Jahr & " AND tblDatenRegionen.Bundesland = " & CInt(_Properties.Bundesland) & " AND tblDatenRegionen.Entfernung = 0) AS Anzahl_Ab_" & _Properties.Jahr & " ")
        ' Only species with at least one matching observation and an ID_Art below 9999990 are
        ' selected, in SystemCode order.
        strSQL.Append("FROM tblArten WHERE tblArten.ID_Art IN (SELECT DISTINCT ID_Art FROM tblDaten INNER JOIN tblDatenRegionen ON tblDaten.GUID_Daten = tblDatenRegionen.GUID_Daten WHERE tblDatenRegionen.Bundesland = " & CInt(_Properties.Bundesland) & " AND tblDatenRegionen.Entfernung = 0) AND ID_Art < 9999990 ORDER BY tblArten.SystemCode")

        dsData = _App.Database.GetDataset(strSQL.ToString)
        _NumToWork = dsData.Tables(0).Rows.Count
        _NumWorkDone = 0

        If _Progress IsNot Nothing Then
            With _Progress
                .MaxValue = dsData.Tables(0).Rows.Count
                .InfoText = "Vorkommensdaten werden exportiert... Bitte warten..."
                .Value = 0
                .Refresh()
            End With
        End If

        ' Rows are inserted one by one, and the progress value equals the number done.
        For Each drData In dsData.Tables(0).Rows

            ' Cancellation is checked before each insert. StopExport(True) deletes the partly
            ' filled file, and NoWork lets StartExport run again.
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            strSQL.Clear()
            ' This column list must match the table built in CreateDatabase, including the year-
            ' and Bundesland-dependent names.
            strSQL.Append("INSERT INTO Bundeslandvorkommen (ID_Art, Art_Deutsch, Art_Wissenschaftlich, Autor, SystemCode, Anzahl_Gesamt, Anzahl_Ab_" & _Properties.Jahr & ", BL" & CInt(_Properties.Bundesland) & ") VALUES (")
            ' NZ replaces null with 0 or an empty string. Text values pass through FormatValue
            ' before being concatenated into the statement.
            strSQL.Append(clsGlobalFunctions.NZ(drData("ID_Art"), 0) & ", " &
                          clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(drData("Art_Deutsch"), ""), True, True, "", eDBMS.eUnbekannt, False, False, False) & ", " &
                          clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(drData("Art_Wissenschaftlich"), ""), True, True, "", eDBMS.eUnbekannt, False, False, False) & ", ")
            strSQL.Append(clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(drData("Autor"), ""), True, True, "", eDBMS.eUnbekannt, False, False, False) & ", " &
                          clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(drData("SystemCode"), ""), True, True, "", eDBMS.eUnbekannt, False, False, False) & ", " &
                          clsGlobalFunctions.NZ(drData("Anzahl_Gesamt"), 0) & ", " &
                          clsGlobalFunctions.NZ(drData("Anzahl_Ab_" & _Properties.Jahr), 0) & ", ")
            ' The BL flag is 1 only when there are observations from Jahr on. For example,
            ' Anzahl_Gesamt 12 with Anzahl_Ab 0 gives 0.
            If clsGlobalFunctions.NZ(drData("Anzahl_Ab_" & _Properties.Jahr), 0) > 0 Then
                strSQL.Append("1")
            Else
                strSQL.Append("0")
            End If
            strSQL.Append(")")

            ' The loop continues and counts the row whatever Execute returns.
            blnDone = _App.NetObjects.Access.Execute(_Cnn_MDB, strSQL.ToString, 0, Nothing, True)

            _NumWorkDone += 1
            If _Progress IsNot Nothing Then
                _Progress.Value = _NumWorkDone
                ' DoEvents keeps the progress form responsive while the loop runs on the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
            End If

        Next

        ' A normal finish closes the connection and the form but keeps the file. It then resets
        ' the state and raises WorkDone.
        StopExport(False)
        _WorkState = clsEnums.eExportState.NoWork

        RaiseEvent WorkDone()

        Return True

    End Function

    ''' <summary>
    ''' Closes the connection before any delete, so the file is released. Any exception in the steps
    ''' makes the method return False.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

        Try

            If _Cnn_MDB IsNot Nothing Then
                If _Cnn_MDB.State <> ConnectionState.Closed Then
                    _Cnn_MDB.Close()
                End If
                _Cnn_MDB = Nothing
            End If

            If DeleteFile = True Then
                If System.IO.File.Exists(_FileName) Then
                    System.IO.File.Delete(_FileName)
                End If
            End If

            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                ' Cleared so the Nothing checks elsewhere skip the closed form, and a new run
                ' creates a fresh one.
                _Progress = Nothing
                System.Windows.Forms.Application.DoEvents()
            End If

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

#End Region

End Class
