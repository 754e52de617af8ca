' Runs a database query for assessment criteria and writes the result to a CSV file, with
' IsExportArten choosing between the tblFFHKBS/tblArten query and the tblFFHKBSLRT/tblFFHLRT
' query. DoExport drives the whole run: it sets WorkState to InProgress, builds the SQL, fetches a
' dataset, writes its first table to FileName, then calls StopExport, returns WorkState to NoWork
' and raises WorkDone. On any exception it performs the same cleanup, shows the error and returns
' False. StopExport closes the progress form when one is set, and a cancel click on that form asks
' for confirmation before setting CancelQuestioned.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.Components.Forms
Imports System.IO

''' <summary>
''' Klasse für den Tabellen Export nach csv
''' </summary>
Public Class clsExport_CSV_KBS

#Region "Declarations"

  Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

  Private _App As BaseClasses.clsApplication = Nothing

  Private _FileName As String = ""
  ''' <summary>
  ''' True selects the tblFFHKBS/tblArten query in DoExport, and False selects the
  ''' tblFFHKBSLRT/tblFFHLRT query.
  ''' </summary>
  Private _IsExportArten As Boolean = True

  ''' <summary>
  ''' DoExport sets InProgress and resets this to NoWork on both success and failure, while the
  ''' cancel handler sets CancelQuestioned.
  ''' </summary>
  Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

  Private _NumToWork As Integer = 0
  Private _NumWorkDone As Integer = 0

  Public Event WorkDone()
  Public Event WorkCanceled()

  ''' <summary>
  ''' Declared WithEvents so that _Progress_CancelClicked is wired; setting it to Nothing in
  ''' StopExport also detaches that handler.
  ''' </summary>
  Private WithEvents _Progress As frmProgress

  Private _ShowProgress As Boolean = True

  ''' <summary>
  ''' ExportErrors returns this same list instance, so callers see and can change its contents.
  ''' </summary>
  Private _ExportErrors As New List(Of Standard.Components.clsLogItem)

#End Region

#Region "Properties"

  Public ReadOnly Property ExportErrors() As List(Of Standard.Components.clsLogItem)
    Get
      Return _ExportErrors
    End Get
  End Property

  Public Property FileName() As String
    Get
      Return _FileName
    End Get
    Set(ByVal value As String)
      _FileName = value
    End Set
  End Property

  Public Property IsExportArten() As Boolean
    Get
      Return _IsExportArten
    End Get
    Set(ByVal Value As Boolean)
      _IsExportArten = Value
    End Set
  End Property

  Public Property ShowProgress() As Boolean
    Get
      Return _ShowProgress
    End Get
    Set(value As Boolean)
      _ShowProgress = value
    End Set
  End Property


  Public ReadOnly Property Application() As BaseClasses.clsApplication
    Get
      Return _App
    End Get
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

#Region "Constructors / Destructor / Other-Sub-s"

  Public Sub New(ByVal Application As BaseClasses.clsApplication)
    _App = Application
  End Sub

#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Succeeds only while WorkState is NoWork, so a CancelQuestioned state blocks it until WorkState
  ''' is set again; it resets the done counter but does not change WorkState itself.
  ''' </summary>
  Public Function StartExport() As Boolean

    Try
      If _WorkState <> clsEnums.eExportState.NoWork Then Return False

      _NumWorkDone = 0

      Return True

    Catch Exception As System.Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' DoExport calls this without arguments, so the exported file is kept; with DeleteFile True, a
  ''' file still present after File.Delete gets a second delete attempt through the Visual Basic
  ''' FileSystem API.
  ''' </summary>
  Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

    Try

      If DeleteFile = True Then
        If File.Exists(_FileName) = True Then
          File.Delete(_FileName)
          If File.Exists(_FileName) = True Then Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(_FileName)
        End If
      End If

      If _Progress IsNot Nothing Then
        _Progress.CloseProgress()
        _Progress = Nothing
        ' Processes pending window messages so the closed form is gone before control returns to
        ' the caller.
        System.Windows.Forms.Application.DoEvents()
      End If

      Return True

    Catch exeption As Exception
      Return False

    End Try
  End Function

  Public Function DoExport() As Boolean

    Dim tblExport As DataTable = Nothing
    Dim dsExport As DataSet = Nothing
    Dim SQL As New Text.StringBuilder

    Dim returnValue As Boolean = True

    Try

      _WorkState = clsEnums.eExportState.InProgress

      If _IsExportArten = True Then

        SQL.Append("SELECT ")
        ' The group label here, and the code-splitting columns, are appended only for SQL Server.
        Select Case _App.Database.DBMS
          Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
            SQL.Append("SUBSTRING(tblArten.BfN_Code, 1, 4) AS RBPA_NR_REFTAXTYP, ")
            ' For a BfN_Code "1234-5678", the first part gives "1234" and this part starts at
            ' character 6 with length 9 - 5 = 4, giving "5678"; the fifth character is skipped.
            SQL.Append("SUBSTRING(tblArten.BfN_Code, 6, LEN(BfN_Code) - 5) AS RBPA_NR_REFART, ")
            ' Group IDs 1 to 3 map to fixed labels, and any other value yields NULL because the
            ' CASE has no ELSE.
            SQL.Append("CASE tblFFHKBS.ID_KBSGruppe WHEN 1 THEN 'Zustand der Population' WHEN 2 THEN 'Habitatqualität' WHEN 3 THEN 'Beeinträchtigungen' END AS RBPA_PARAM_TYP, ")
        End Select


        SQL.Append("tblFFHKBS.Kriterium AS RBPA_PARAM_NAME, ")
        SQL.Append("tblFFHKBS.Kriterium_Info AS RBPA_PARAM_MESSGROESSE, ")
        SQL.Append("tblFFHKBS.A AS RBPA_PARAM_A, ")
        SQL.Append("tblFFHKBS.B AS RBPA_PARAM_B, ")
        SQL.Append("tblFFHKBS.C AS RBPA_PARAM_C, ")
        ' The same constant year value appears in every exported row.
        SQL.Append("2016 AS RBPA_BWSJAHR, ")
        SQL.Append("tblFFHKBS.ID_Mapping AS RBPA_PARAMID, ")
        SQL.Append("tblFFHKBS.IDs_Required As RBPA_PARAM_PFLICHT,  ")
        SQL.Append("tblFFHKBS.ID_Sort AS RBPA_PARAM_SORT, ")
        SQL.Append("tblArten.BfN_Code AS RBPA_ARTID ")

        SQL.Append("FROM tblFFHKBS INNER JOIN tblArten ON tblFFHKBS.ID_Art = tblArten.ID_Art ")
        ' Keeps only project 1 rows that have no JahrBis value and an ID_Mapping above zero.
        SQL.Append("WHERE tblFFHKBS.ID_Projekt = 1 AND tblFFHKBS.JahrBis IS NULL AND tblFFHKBS.ID_Mapping > 0")


      Else
        SQL.Append("SELECT ")
        SQL.Append("tblFFHKBSLRT.ID_Mapping AS RBPA_PARAMID, ")
        SQL.Append("tblFFHLRT.CodeFFH AS RBPL_LRTID, ")
        SQL.Append("tblFFHKBSLRT.ID_Sort AS RBPA_PARAM_SORT, ")

        Select Case _App.Database.DBMS
          Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
            SQL.Append("CASE tblFFHKBSLRT.ID_KBSLRTGruppe WHEN 1 THEN 'Habitatstrukturen' WHEN 2 THEN 'Arteninventar' WHEN 3 THEN 'Beeinträchtigungen' END AS RBPA_PARAM_TYP, ")
        End Select

        SQL.Append("tblFFHKBSLRT.Kriterium AS RBPA_PARAM_NAME, ")
        SQL.Append("tblFFHKBSLRT.Kriterium_Info As RBPA_PARAM_MESSGROESSE, ")
        SQL.Append("tblFFHKBSLRT.A AS RBPA_PARAM_A, ")
        SQL.Append("tblFFHKBSLRT.B As RBPA_PARAM_B, ")
        SQL.Append("tblFFHKBSLRT.C AS RBPA_PARAM_C, ")
        SQL.Append("tblFFHKBSLRT.Flag_Begruendung As RBPA_BEGRUENDUNG, ")
        SQL.Append("2016 as RBPA_BWSJAHR, ")
        ' The last column has no trailing comma, so FROM follows directly.
        SQL.Append("tblFFHKBSLRT.IDs_Required AS RBPA_PARAM_PFLICHT ")
        SQL.Append("FROM tblFFHKBSLRT INNER JOIN tblFFHLRT ON tblFFHKBSLRT.ID_LRT = tblFFHLRT.ID_LRT ")
        SQL.Append("WHERE tblFFHKBSLRT.JahrBis IS NULL AND tblFFHKBSLRT.ID_Mapping > 0")
      End If

      dsExport = _App.Database.GetDataset(SQL.ToString)

      ' Only the first table is written, using a comma as separator and a double quote as the text
      ' qualifier.
      _App.NetObjects.Access.DataTableToCSVFile(dsExport.Tables(0), _FileName, ",", """")

      ' StopExport's result is ignored; cleanup runs before WorkState returns to NoWork.
      StopExport()

      _WorkState = clsEnums.eExportState.NoWork

      ' WorkDone is raised only on the success path.
      RaiseEvent WorkDone()
      Return returnValue

    Catch exeption As Exception
      StopExport()
      _WorkState = clsEnums.eExportState.NoWork
      _App.ShowErrorMessage(exeption, "", True)
      Return False
    End Try

  End Function

#End Region

#Region "Events"

  ''' <summary>
  ''' Asks for confirmation under the application title; only a Yes answer sets CancelQuestioned and
  ''' closes the progress form, and that state remains until WorkState is set again.
  ''' </summary>
  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

    Try
      If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        _WorkState = clsEnums.eExportState.CancelQuestioned
        _Progress.CloseProgress()
        System.Windows.Forms.Application.DoEvents()
      End If
    Catch Exeption As System.Exception

    End Try
  End Sub
#End Region

End Class
