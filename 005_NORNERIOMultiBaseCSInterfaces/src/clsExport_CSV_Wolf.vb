' Exports a set of observation records through a two-step call order: StartExport must return True
' first, then DoExport does the work. StartExport checks that nothing is running and that there
' are observations, and opens a progress window when ShowProgress is set. DoExport can first
' narrow the observations by usage and quality. It then loads each batch's main, monitoring and
' detail rows and passes every record with its matching rows to AddToResultFiles. At the end it
' registers the exported GUIDs and raises WorkDone. _WorkState is shared between the caller and
' the export loop: it blocks a second start, lets a cancel request stop the loop between batches,
' and is always reset to NoWork at the end.
Option Explicit On
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents

Partial Public Class clsExport_CSV_Wolf

	Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

	''' <summary>
	''' Each entry of its Querys is pasted verbatim into a SQL "IN (...)" clause, so each entry must
	''' be a ready-made value list.
	''' </summary>
	Private _Observations As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Set by DoExport: either a new collection filled from the filtered rows, or the very same
    ''' object as _Observations when no filter applies.
    ''' </summary>
    Private _GUIDs_Daten As clsGUIDCollection = Nothing
    Private _App As clsApplication = Nothing
	Private _Properties As clsExport_CSV_Wolf_Properties = Nothing
	Private _GUID_Export As String = ""
	''' <summary>
	''' StopExport(True) deletes every path held here when an export is cancelled.
	''' </summary>
	Private _FileNames As New Dictionary(Of clsEnums.eAddInType, String)

	''' <summary>
	''' NoWork means idle. DoExport sets InProgress, a caller may set CancelQuestioned, and every
	''' exit path of DoExport puts it back to NoWork.
	''' </summary>
	Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
	Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

    ''' <summary>
    ''' Stays Nothing when ShowProgress is False or before StartExport, which is why DoExport checks
    ''' it before each use.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
	Private _ShowProgress As Boolean = True

	Public Event WorkDone As WorkDoneEventHandler
	Public Event WorkCanceled As WorkCanceledEventHandler

    Public ReadOnly Property ExportErrors As List(Of clsLogItem) = New List(Of clsLogItem)
    
    Public Property GUID_Export() As String
		Get
			Return _GUID_Export
		End Get
		Set(ByVal value As String)
			' Assigning Nothing throws a NullReferenceException from Trim.
			_GUID_Export = value.Trim
		End Set
	End Property

	Public Property Properties() As clsExport_CSV_Wolf_Properties
		Get
			Return _Properties
		End Get
		Set(ByVal value As clsExport_CSV_Wolf_Properties)
			_Properties = value
		End Set
	End Property

	Public Property ShowProgress() As Boolean
		Get
			Return _ShowProgress
		End Get
		Set(ByVal value As Boolean)
			_ShowProgress = value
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
		Set(ByVal value As clsGUIDCollection)
			_Observations = value
		End Set
	End Property

    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As clsEnums.eExportState)
            ' The setter is public so a caller can request CancelQuestioned; DoExport reads it
            ' only at the start of each batch, so a cancel takes effect at the next batch
            ' boundary.
            _WorkState = value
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

    ''' <summary>
    ''' Observations starts as an empty collection bound to the application, so StartExport's Count
    ''' check works even if the caller never assigns one.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

      _App = Application
      _Observations = New clsGUIDCollection(_App)

   End Sub

	''' <summary>
	''' Returns False when an export is already active, when there is nothing to export (after a
	''' warning box), or on any exception. It does not change _WorkState; DoExport does that.
	''' </summary>
	Public Function StartExport() As Boolean

		Try

			If Not _WorkState = clsEnums.eExportState.NoWork Then
				Return False
			End If

			If _Observations.Count = 0 Then
				MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Return False
			End If

			' For example, 250 selected observations give NumToWork = 250 and a progress bar that
			' runs from 0 to 250 in steps of 1.
			_NumToWork = _Observations.Count
			_NumWorkDone = 0

			If _ShowProgress Then
				_Progress = New frmProgress(False)
				With _Progress
					.AllowCancel = True
					.Title = _App.Version.AppTitle
					.MinValue = 0
					.MaxValue = NumToWork
					.Value = 0
					.Increment = 1
					.InfoText = "Wolfs-Daten werden exportiert... Bitte warten..."
					.Show(_App.System.MainWindow)
					.Refresh()
				End With
				' Lets the new window paint before the long export blocks the UI thread.
				Windows.Forms.Application.DoEvents()
			End If

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

   ''' <summary>
   ''' Returns False if anything throws, including when no progress window exists.
   ''' </summary>
   Private Function StopExport(Optional DeleteFiles As Boolean = False) As Boolean

      Try

         If DeleteFiles Then
            For Each File As KeyValuePair(Of clsEnums.eAddInType, String) In _FileNames
               If System.IO.File.Exists(File.Value) Then
                  System.IO.File.Delete(File.Value)
                  ' If the file is still present after File.Delete, a second attempt is made
                  ' through the VB FileSystem helper.
                  If System.IO.File.Exists(File.Value) Then
                     Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(File.Value)
                  End If
               End If
            Next
         End If

         _Progress.CloseProgress()
         _Progress = Nothing
         Windows.Forms.Application.DoEvents()

         Return True

      Catch ex As Exception
         Return False
      End Try

   End Function


	''' <summary>
	''' Runs in two phases: an optional filtering pass over _Observations, then the export pass over
	''' _GUIDs_Daten. Returns False after a cancel (raising WorkCanceled) or an error, and True
	''' after a full run (raising WorkDone).
	''' </summary>
	Public Function DoExport() As Boolean
        Dim dtGUIDsDaten As DataTable = Nothing
        Dim dsDaten_1 As DataSet = Nothing
        Dim dsDaten_2 As DataSet = Nothing
        Dim dsDaten_3 As DataSet = Nothing
        Dim strSQL As New System.Text.StringBuilder
        Dim drMonitoring As DataRow()
        Dim drVernetzung As DataRow()
        Dim colGUIDsDaten As New List(Of String)
        Dim sGUID As String
        Dim bIsOK As Boolean = True
        Dim iVerwendung As Integer

        Try

            _WorkState = clsEnums.eExportState.InProgress
            _GUIDs_Daten = New clsGUIDCollection(Application)

            ' Filtering is only needed when usage or quality limits are set; otherwise the second
            ' branch reuses _Observations unchanged.
            If Properties.IsUseVerwendung OrElse Properties.OnlyQualityChecked Then

                If _Progress IsNot Nothing Then
                    _Progress.MinValue = 0
                    ' In this phase the bar counts batches. In the export phase it is reset to
                    ' count single records.
                    _Progress.MaxValue = _Observations.Querys.Count
                    _Progress.Value = 0
                    _Progress.Increment = 1
                    _Progress.InfoText = "Beobachtungen werden zusammengestellt... Bitte warten..."
                    Windows.Forms.Application.DoEvents()
                End If

                For Each tmpQuery As String In _Observations.Querys

                    If Me.WorkState = clsEnums.eExportState.CancelQuestioned Then

                        ' Abbruch, Abbruchcode ausführen
                        StopExport(True)
                        Me.WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()
                        Return False

                    End If

                    If dsDaten_1 IsNot Nothing Then
                        dsDaten_1.Dispose()
                        dsDaten_1 = Nothing
                    End If

                    strSQL.Clear()
                    strSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Art AS ID_Art, ID_Verwendung AS ID_Verwendung ")
                    strSQL.Append("FROM tblDaten ")
                    strSQL.Append($"WHERE GUID_Daten IN ({tmpQuery}) ")

                    ' Usage 3 is always excluded here, and usage 4 is excluded too unless the
                    ' export is for internal authority use. Quality 2 and 4 are dropped when only
                    ' checked data is wanted.
                    If Properties.IsUseVerwendung Then
                        If Properties.IsExportBehoerdenintern Then
                            strSQL.Append("AND NOT ID_Verwendung = 3 ")
                        Else
                            strSQL.Append("AND NOT ID_Verwendung IN (3,4) ")
                        End If
                    End If
                    If Properties.OnlyQualityChecked Then
                        strSQL.Append("AND NOT ID_Qualitaet IN (2,4)")
                    End If

                    dsDaten_1 = _App.Database.GetDataset(strSQL.ToString)
                    If dsDaten_1 Is Nothing Then
                        Continue For
                    ElseIf dsDaten_1.Tables(0).Rows.Count = 0 Then
                        Continue For
                    End If

                    If Properties.IsUseVerwendung Then
                        ' Walks backwards so that RemoveAt(K) never shifts a row that has not been
                        ' visited yet.
                        For K As Integer = dsDaten_1.Tables(0).Rows.Count - 1 To 0 Step -1
                            iVerwendung = CInt(NZ(dsDaten_1.Tables(0).Rows(K).Item("ID_Verwendung"), 0))
                            If iVerwendung = 0 Then
                                ' A stored usage of 0 (or null, via NZ) falls back to the species
                                ' default for _App.System.Bundesland.
                                iVerwendung = _App.NetObjects.ArtData.ArtDataVerwendung(CInt(NZ(dsDaten_1.Tables(0).Rows(K).Item("ID_Art"), 0))).Get_ID_Verwendung(_App.System.Bundesland)
                            End If
                            ' Example: stored 0 with a species default of 0 becomes 1 and is kept.
                            ' Stored 0 with a species default of 4 is removed unless
                            ' IsExportBehoerdenintern is set.
                            If iVerwendung = 0 Then iVerwendung = 1
                            If Properties.IsExportBehoerdenintern Then
                                If Not iVerwendung = 3 Then
                                    'nichts
                                Else
                                    dsDaten_1.Tables(0).Rows.RemoveAt(K)
                                End If
                            Else
                                If Not iVerwendung = 3 AndAlso Not iVerwendung = 4 Then
                                    'nichts
                                Else
                                    dsDaten_1.Tables(0).Rows.RemoveAt(K)
                                End If
                            End If
                        Next
                    End If

                    ' Only rows that passed both the SQL filter and the loop above are added,
                    ' keyed by their GUID_Daten column.
                    _GUIDs_Daten.AddDataTable(dsDaten_1.Tables(0), "GUID_Daten")

                    If Not _Progress Is Nothing Then
                        _Progress.PerformStep()
                    End If

                Next

            Else
                _GUIDs_Daten = _Observations
            End If

            If Not _Progress Is Nothing Then
                _Progress.MinValue = 0
                _Progress.MaxValue = _GUIDs_Daten.Count
                _Progress.Value = 0
                _Progress.Increment = 1
                _Progress.InfoText = "Beobachtungen werden exportiert... Bitte warten..."
                Windows.Forms.Application.DoEvents()
            End If

            ' Batches come from the filtered collection, so filtered-out observations are never
            ' loaded here.
            For Each strQuery As String In _GUIDs_Daten.Querys

                If Me.WorkState = clsEnums.eExportState.CancelQuestioned Then
                    ' Abbruch, Abbruchcode ausführen
                    StopExport(True)
                    Me.WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return False
                End If

                ' The previous batch's datasets are disposed before new ones are loaded, so only
                ' one batch is held in memory at a time.
                If dsDaten_1 IsNot Nothing Then
                    dsDaten_1.Dispose()
                    dsDaten_1 = Nothing
                End If

                If dsDaten_2 IsNot Nothing Then
                    dsDaten_2.Dispose()
                    dsDaten_2 = Nothing
                End If

                If dsDaten_3 IsNot Nothing Then
                    dsDaten_3.Dispose()
                    dsDaten_3 = Nothing
                End If

                strSQL.Clear()
                strSQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten, Ortsbezeichnung AS Ortsbezeichnung, xWGS84 AS xWGS84, yWGS84 AS yWGS84, Datum AS Datum, ")
                strSQL.Append("Monat AS Monat, Jahr AS Jahr, ID_AddIn AS ID_AddIn, Anzahl_Min AS Anzahl_Min, ID_GenauigkeitDatum AS ID_GenauigkeitDatum, ID_Toleranz AS ID_Toleranz, ")
                strSQL.Append("ID_Nachweissicherheit AS ID_Nachweissicherheit, ID_Nachweissicherheit_Erst AS ID_Nachweissicherheit_Erst ")
                strSQL.Append("FROM tblDaten ")
                ' The LEFT OUTER JOIN keeps observations that have no tblDatenZusatz row; their
                ' extra columns come back as null.
                strSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                strSQL.Append($"WHERE tblDaten.GUID_Daten IN ({strQuery}) ")

                dsDaten_1 = _App.Database.GetDataset(strSQL.ToString)
                ' A failed or empty main query skips the batch, before the monitoring and detail
                ' queries are run.
                If dsDaten_1 Is Nothing Then
                    Continue For
                ElseIf dsDaten_1.Tables(0).Rows.Count = 0 Then
                    Continue For
                End If

                strSQL.Clear()
                strSQL.Append("SELECT * FROM tblMonitoringDaten ")
                strSQL.Append("INNER JOIN tblMonitoringParameter ON tblMonitoringDaten.ID_Parameter = tblMonitoringParameter.ID_Parameter ")
                strSQL.Append("LEFT OUTER JOIN tblMonitoringReferenz ON tblMonitoringDaten.ID_Referenz = tblMonitoringReferenz.ID_Referenz ")
                strSQL.Append($"WHERE tblMonitoringDaten.GUID_Daten IN ({strQuery}) ")
                dsDaten_2 = _App.Database.GetDataset(strSQL.ToString)

                strSQL.Clear()
                strSQL.Append("SELECT * FROM tblDetails ")
                strSQL.Append("LEFT OUTER JOIN tblUserRefList ON tblDetails.Wert = tblUserRefList.ID_URef ")
                ' Only detail field 111 is loaded; these rows are what is later passed as
                ' drVernetzung.
                strSQL.Append($"WHERE tblDetails.GUID_Daten IN ({strQuery}) AND tblDetails.ID_UF IN (111)")
                dsDaten_3 = _App.Database.GetDataset(strSQL.ToString)

                For Each rowDaten As DataRow In dsDaten_1.Tables(0).Rows

                    sGUID = clsGlobalFunctions.FormatGUID_Std((NZ(rowDaten.Item("GUID_Daten"), "")).ToString)

                    ' Rows whose GUID normalizes to empty are neither exported nor registered.
                    If GUID_Empty(sGUID) Then Continue For

                    colGUIDsDaten.Add(sGUID)

                    ' The GUID is formatted for the current DBMS so that the string matches how
                    ' the GUID_Daten column appears in the in-memory table. A record with no
                    ' matches gets an empty array.
                    drMonitoring = dsDaten_2.Tables(0).Select($"GUID_Daten='{clsGlobalFunctions.FormatGUID_DataTable(sGUID, Application.Database.DBMS)}'")
                    drVernetzung = dsDaten_3.Tables(0).Select($"GUID_Daten='{clsGlobalFunctions.FormatGUID_DataTable(sGUID, Application.Database.DBMS)}'")

                    AddToResultFiles(rowDaten, drMonitoring, drVernetzung)

                    If Not _Progress Is Nothing Then
                        _Progress.PerformStep()
                    End If

                Next

            Next

            If dsDaten_1 IsNot Nothing Then
                dsDaten_1.Dispose()
                dsDaten_1 = Nothing
            End If

            If dsDaten_2 IsNot Nothing Then
                dsDaten_2.Dispose()
                dsDaten_2 = Nothing
            End If

            If dsDaten_3 IsNot Nothing Then
                dsDaten_3.Dispose()
                dsDaten_3 = Nothing
            End If


                ' Only GUIDs that actually reached AddToResultFiles are registered under
                ' _GUID_Export.
                _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, colGUIDsDaten, _GUID_Export)

                ' Called without DeleteFiles, so the written files are kept on a normal finish.
                StopExport()

                _WorkState = clsEnums.eExportState.NoWork

                RaiseEvent WorkDone()

            Return bIsOK

        Catch ex As Exception
            ' The files are kept, the progress window is closed and the state is reset, so
            ' StartExport can be called again after the error is shown.
            StopExport()
            _WorkState = clsEnums.eExportState.NoWork
            _App.ShowErrorMessage(ex, "", True)
            Return False
        End Try
    End Function

End Class
