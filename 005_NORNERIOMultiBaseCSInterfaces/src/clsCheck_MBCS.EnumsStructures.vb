' Holds the nested types and helper members of the partial class clsCheck_MBCS. GetValidValues
' runs a query once per key and caches the distinct integer results in the shared _ValidValues
' dictionary. Dispose releases the dataset, GUID collection and error tables held by the class.
' The progress cancel handler only records a cancel request in _WorkState, and only after the user
' confirms it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsCheck_MBCS

#Region "Enums"

	''' <summary>
	''' Private, so only clsCheck_MBCS can use it; Unbekannt = 0 is the value an unassigned field of
	''' this type holds.
	''' </summary>
	Private Enum eCheckType

		Unbekannt = 0
		Dataset = 1 'DataSet-Instanz, z.B. nach Importvorgang
		DataBase = 2 'Datenbank kann verschiedene User-Rollen öffnen
		Online = 3 'Datenbank auf Online-Server verbinden mit Online-User-Rolle

	End Enum

#End Region

#Region "Events"

	Public Delegate Sub WorkCanceledEventHandler()
	Public Delegate Sub WorkDoneEventHandler()

#End Region

#Region "Strukturen"

	''' <summary>
	''' Fields declared with Dim in a Structure are Public, so code in the class reads and writes
	''' them directly.
	''' </summary>
	Private Structure udtCheckItemData

		Dim TableName As String
		Dim KeyFieldName As String
		Dim KeyValue As String

	End Structure

	''' <summary>
	''' Assigning this structure copies the value fields, but a copy shares the same dictionary
	''' objects, and a new value starts with every dictionary set to Nothing until it is assigned.
	''' </summary>
	Public Structure udtCheckData

		Dim DataBaseName As String
		Dim Datum As Date
		Dim Count_Beobachtungen As Integer
		Dim Count_Orte As Integer
		Dim Count_Files As Integer
		Dim Count_Files_Exists As Integer

		Dim QueryString As String

		Dim DataSourceMode As eDataSourceMode

		Dim IsCheckInternDataBase As Boolean

		Dim Beobachtungen_DataVerwendungHerausgabe As Dictionary(Of String, Integer)
		Dim Beobachtungen_DataQualitaet As Dictionary(Of Integer, Integer)
		Dim Beobachtungen_DataStoerungsempfindlicheArten As Dictionary(Of Integer, Integer)
		Dim Beobachtungen_DataNichtEingepflegteArten As Dictionary(Of String, Integer)
		Dim Beobachtungen_DataNichtKartierteArten As Dictionary(Of Integer, Integer)
		Dim Beobachtungen_DataNegativnachweisArten As Dictionary(Of Integer, Integer)

		Dim Beobachter_CountData As Dictionary(Of String, Integer)
		Dim Beobachter_Name As Dictionary(Of String, String)

		Dim Beobachter_GUID_Beobachter_CompareDB As Dictionary(Of String, String)

	End Structure

#End Region

#Region "Variablen"

#End Region

#Region "Methoden"

	''' <summary>
	''' The SQL runs only on the first call for a given key; later calls with that key return the
	''' cached list even if sSQL differs.
	''' </summary>
	Private Function GetValidValues(sKey As String, sSQL As String) As List(Of Integer)

		If Not _ValidValues.ContainsKey(sKey) Then

			Dim xCheckData As DataSet
			xCheckData = Application.Database.GetDataset(sSQL)

			Dim xValues As New List(Of Integer)

			For Each xRow As DataRow In xCheckData.Tables(0).Rows
				' A value already in the list is skipped, so the result holds each integer once,
				' in the order first read.
				If xValues.Contains(CInt(NZ(xRow("Wert"), 0))) Then Continue For
				xValues.Add(CInt(NZ(xRow("Wert"), 0)))
			Next

			_ValidValues.Add(sKey, xValues)

		End If

		Return _ValidValues(sKey)

	End Function

	''' <summary>
	''' Each field is set to Nothing after release, so calling Dispose again finds nothing to do.
	''' </summary>
	Public Sub Dispose()
		If Not _Dataset Is Nothing Then
			If Not _Dataset?.Tables Is Nothing Then
				_Dataset?.Tables?.Clear()
			End If
			_Dataset?.Clear()
			_Dataset.Dispose()
			_Dataset = Nothing
		End If

		If Not _GUIDs_Daten Is Nothing Then
			_GUIDs_Daten?.Clear()
			_GUIDs_Daten = Nothing
		End If

		If Not _ErrorsTable Is Nothing Then
			_ErrorsTable?.Dispose()
			_ErrorsTable = Nothing
		End If

		If Not _ErrorsTableJoined Is Nothing Then
			_ErrorsTableJoined?.Dispose()
			_ErrorsTableJoined = Nothing
		End If

	End Sub

	''' <summary>
	''' Choosing No leaves _WorkState unchanged, so processing goes on.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
			_WorkState = eExportState.CancelQuestioned
		End If
	End Sub


#End Region

End Class
