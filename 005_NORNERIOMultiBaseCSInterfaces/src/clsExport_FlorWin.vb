' Writes selected observation records into an XML file with a VFPData root and a Beobachtungen
' list, one Beobachtung element per record. The caller sets FileName, Observations, Properties,
' EPSG and GUID_Export, then calls StartExport, which opens the writer, writes the two outer
' elements and shows progress, and then DoExport, which loads the rows, filters each through
' CheckData, writes it through AddData and finishes through StopExport. _WorkState is shared
' between these steps and the cancel handler: StartExport only runs in NoWork, DoExport sets
' InProgress, and a confirmed cancel sets CancelQuestioned, which DoExport checks after each row.
' The outcome is reported by the WorkDone or WorkCanceled event.
Imports System.Xml
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.Assistents

Friend Class clsExport_FlorWin

	' für die Registry...
	Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

	''' <summary>
	''' Opened by StartExport and closed by StopExport; DoExport returns False at once while it is
	''' Nothing, so StartExport must succeed first.
	''' </summary>
	Private _XMLobj As XmlTextWriter = Nothing

	Private _FileName As String = ""

	Public Event WorkDone()
	Public Event WorkCanceled()

	Private _Observations As clsGUIDCollection = Nothing

	''' <summary>
	''' Target coordinate system for X/Y; coordinates are treated as EPSG 4326 and projected only
	''' when this differs.
	''' </summary>
	Private _EPSG As Integer = 4326

	Private _App As clsApplication = Nothing
	Private _Properties As clsExport_XML_FlorWin_Properties = Nothing
	Private _GUID_Export As String = ""

	Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
	''' <summary>
	''' Set to Observations.Count in StartExport and used as the progress maximum.
	''' </summary>
	Private _NumToWork As Integer = 0
	''' <summary>
	''' Counts every row read, including rows that CheckData rejects, so the progress bar can reach
	''' its maximum.
	''' </summary>
	Private _NumWorkDone As Integer = 0

	''' <summary>
	''' WithEvents so CancelClicked reaches the handler below; stays Nothing when ShowProgress is
	''' False, and DoExport then skips progress updates.
	''' </summary>
	Private WithEvents _Progress As frmProgress

	Private _ShowProgress As Boolean = True


	Public Property GUID_Export As String
		Get
			Return _GUID_Export
		End Get
		Set(value As String)
			_GUID_Export = value.Trim
		End Set
	End Property

	Public Property Properties As clsExport_XML_FlorWin_Properties
		Get
			Return _Properties
		End Get
		Set(value As clsExport_XML_FlorWin_Properties)
			_Properties = value
		End Set
	End Property

	Public Property ShowProgress As Boolean
		Get
			Return _ShowProgress
		End Get
		Set(value As Boolean)
			_ShowProgress = value
		End Set
	End Property

	Public ReadOnly Property Application As clsApplication
		Get
			Return _App
		End Get
	End Property

	Public Property EPSG As Integer
		Get
			Return _EPSG
		End Get
		Set(value As Integer)
			_EPSG = value
		End Set
	End Property

	Public Property FileName As String
		Get
			Return _FileName
		End Get
		Set(value As String)
			_FileName = value.Trim
		End Set
	End Property

	Public Property Observations As clsGUIDCollection
		Get
			Return _Observations
		End Get
		Set(value As clsGUIDCollection)
			_Observations = value
		End Set
	End Property

	Public Property WorkState As clsEnums.eExportState
		Get
			Return _WorkState
		End Get
		Set(value As clsEnums.eExportState)
			_WorkState = value
		End Set
	End Property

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


	''' <summary>
	''' The empty collection lets StartExport's Count check work even if the caller never assigns
	''' Observations.
	''' </summary>
	Public Sub New(Application As clsApplication)

		_App = Application

		_Observations = New clsGUIDCollection(_App)

	End Sub

	Public Function StartExport() As Boolean

		Try

			' Refuses to start while an export is running or a cancel is pending.
			If _WorkState <> clsEnums.eExportState.NoWork Then Return False

			If _Observations.Count = 0 Then
				MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Return False
			End If

			' The encoding is also written into the XML declaration by WriteStartDocument.
			_XMLobj = New XmlTextWriter(_FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))

			With _XMLobj

				.Formatting = Formatting.Indented
				.Indentation = 4

				.WriteStartDocument()

				.WriteStartElement("VFPData")
				.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
				.WriteAttributeString("xsi:schemaLocation", "https://static.schema-host.example/Florwin/XML/v1.2/schema.xsd")

				' Beobachtungen and VFPData are left open here; StopExport closes both.
				.WriteStartElement("Beobachtungen")


			End With

			_NumToWork = _Observations.Count
			_NumWorkDone = 0

			If _ShowProgress = True Then
				_Progress = New frmProgress(False)
				With _Progress
					.AllowCancel = True
					.Title = _App.Version.AppTitle
					.MinValue = 0
					.MaxValue = NumToWork
					.Value = 0
					.Increment = 1
					.InfoText = "FlorWin Daten werden exportiert... Bitte warten..."

					.Show(_App.System.MainWindow)
					.Refresh()
				End With
				' Lets the progress form paint before the export loop starts.
				System.Windows.Forms.Application.DoEvents()
			End If

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' Closes the two outer elements in reverse order of opening, closes the file, and deletes it
	''' when DeleteFile is True. Returns False without a writer or on any exception.
	''' </summary>
	Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

		Try

			If _XMLobj Is Nothing Then Return False

			_XMLobj.WriteEndElement()
			_XMLobj.WriteEndElement()

			_XMLobj.Close()

			If DeleteFile = True Then
				If IO.File.Exists(_FileName) = True Then
					IO.File.Delete(_FileName)
					' If the file still exists after the first delete, a second attempt is made
					' through FileIO.
					If IO.File.Exists(_FileName) = True Then
						FileIO.FileSystem.DeleteFile(_FileName)
					End If
				End If
			End If

			If _Progress IsNot Nothing Then
				_Progress.CloseProgress()
				_Progress = Nothing
			End If

			System.Windows.Forms.Application.DoEvents()

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

	Public Function DoExport() As Boolean

		Dim oDaten As DataSet = Nothing

		Dim bReady As Boolean = True

		Dim GUIDsDatenToExport As New List(Of String)

		Try

			If _XMLobj Is Nothing Then Return False

			_WorkState = clsEnums.eExportState.InProgress

			Dim oBeobachtungen As New clsBeobachtungen(_App)

			Dim xCount As Integer = 0

			' Each query is inserted into an IN clause, e.g. "SELECT GUID FROM x" gives
			' "tblDaten.GUID_Daten IN (SELECT GUID FROM x)".
			For Each sQuery As String In _Observations.Querys

				oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & sQuery & ")"
				oBeobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
				oDaten = oBeobachtungen.Dataset

				' Missing or empty result sets are skipped without touching the counters.
				If oDaten Is Nothing Then Continue For
				If oDaten.Tables(0).Rows.Count = 0 Then Continue For

				For Each oRow As DataRow In oDaten.Tables(0).Rows

					_NumWorkDone += 1

					If _Progress IsNot Nothing Then
						_Progress.Value = _NumWorkDone
						System.Windows.Forms.Application.DoEvents()
					End If

					If oRow Is Nothing Then Continue For

					If CheckData(oRow) = False Then Continue For

					' Once bReady is False it stays False; the first failed record deletes the
					' file, raises WorkCanceled and returns False.
					bReady = bReady And (AddData(oRow, oBeobachtungen.Details))

					If bReady = False Then

						StopExport(True)

						_WorkState = clsEnums.eExportState.NoWork
						RaiseEvent WorkCanceled()
						Return False

					End If

					' Only rows that passed CheckData and were written are remembered for
					' AddGUIDsDatenToExport.
					GUIDsDatenToExport.Add(clsGlobalFunctions.NZ(oRow("GUID_Daten"), "").ToString)

					' Cancel is honoured only after the current row is written; the partial file
					' is deleted and the method returns True.
					If _WorkState = clsEnums.eExportState.CancelQuestioned Then

						StopExport(True)

						_WorkState = clsEnums.eExportState.NoWork
						RaiseEvent WorkCanceled()
						Return True
					End If

					xCount += 1
					' xCount is compared after the increment, so the first flush comes after 501
					' written rows and then every 501 more.
					If xCount > 500 Then
						_XMLobj.Flush()
						xCount = 0
					End If

				Next
			Next

			clsGlobalFunctions.DisposeDataset(oDaten)

			' Runs before the file is closed and only when the loop finished without cancel or
			' failure.
			_App.NetObjects.Functions.AddGUIDsDatenToExport(_App, GUIDsDatenToExport, _GUID_Export)

			StopExport()
			_WorkState = clsEnums.eExportState.NoWork
			RaiseEvent WorkDone()
			Return bReady

		Catch ex As Exception
			' On an error the partial file is deleted and an error message is shown; no
			' WorkCanceled event is raised.
			StopExport(True)
			_WorkState = clsEnums.eExportState.NoWork
			Me._App.ShowErrorMessage(ex, "", True)
			Return False
		End Try

	End Function

	''' <summary>
	''' Decides whether a row is exported. The usage value falls back from the row to the species
	''' default for Other_Region and then to 1. Value 3 is always excluded and 4 only passes when
	''' IsExportBehoerdenintern is set. The row also needs a parsable Datum or a nonzero Jahr, and
	''' ID_Kategorie must be 6 or 7. Any exception excludes the row.
	''' </summary>
	Private Function CheckData(oRow As DataRow) As Boolean

		Try

			If Me.Properties.IsUseVerwendung = True Then
				Dim xID_Art As Integer = CInt(clsGlobalFunctions.NZ(oRow("ID_Art"), 0))
				Dim xID_Verwendung As Integer = CInt(clsGlobalFunctions.NZ(oRow("ID_Verwendung"), 0))
				If xID_Verwendung = 0 Then xID_Verwendung = Me.Application.NetObjects.ArtData.ArtDataVerwendung(xID_Art).Get_ID_Verwendung(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Other_Region)
				If xID_Verwendung = 0 Then xID_Verwendung = 1
				Select Case xID_Verwendung
					Case 3
						Return False
					Case 4
						If Me.Properties.IsExportBehoerdenintern = False Then Return False
				End Select
			End If

			If IsDate(clsGlobalFunctions.NZ(oRow("Datum"), "")) = False Then
				If CInt(clsGlobalFunctions.NZ(oRow("Jahr"), 0)) = 0 Then Return False
			End If

			If (CInt(clsGlobalFunctions.NZ(oRow("ID_Kategorie"), 0)) <> 6) And (CInt(clsGlobalFunctions.NZ(oRow("ID_Kategorie"), 0)) <> 7) Then Return False

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' Blank tag names or values write nothing, so empty fields produce no element. Numeric
	''' arguments such as ID_Art or _EPSG are converted to text at the call. Exceptions are caught
	''' and ignored, so AddData still returns True.
	''' </summary>
	Private Sub WriteElement(TagName As String, Value As String)

		Try

			If TagName.Trim = "" Then Return
			If Value.Trim = "" Then Return

			With _XMLobj
				.WriteStartElement(TagName)
				.WriteString(Value)
				.WriteEndElement()
			End With

		Catch ex As Exception

		End Try

	End Sub

	''' <summary>
	''' Writes one Beobachtung element from the row plus detail texts looked up by GUID_Daten.
	''' Returns False on any exception, which makes DoExport delete the file.
	''' </summary>
	Private Function AddData(oRow As DataRow, oDetails As clsBeobachtungenDetails) As Boolean

		Dim sValue As String = ""
		Dim cCoordinate As NetTopologySuite.Geometries.Coordinate

		Try

			' A coordinate of (0, 0) counts as none: it is not projected, and no X, Y or EPSG
			' elements are written.
			cCoordinate = _App.NetObjects.Functions.GetExportCoordinate(_App, oRow, Properties.IsUseHerausgabe)
			If cCoordinate.X <> 0.0 Or cCoordinate.Y <> 0.0 Then
				If _EPSG <> 4326 Then _App.NetObjects.Projection.ProjectPoint(cCoordinate, 4326, _EPSG)
			End If


			Dim xID_Art As Integer = CInt(clsGlobalFunctions.NZ(oRow("ID_Art"), 0))
			Dim xID_Verwendung As Integer = CInt(clsGlobalFunctions.NZ(oRow("ID_Verwendung"), 0))
			' Same fallback chain as in CheckData, recomputed here for the masking below.
			If xID_Verwendung = 0 Then xID_Verwendung = Me.Application.NetObjects.ArtData.ArtDataVerwendung(xID_Art).Get_ID_Verwendung(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Other_Region)
			If xID_Verwendung = 0 Then xID_Verwendung = 1

			With _XMLobj
				.WriteStartElement("Beobachtung")
				WriteElement("GUID_Daten", clsGlobalFunctions.NZ(oRow("GUID_Daten"), "").ToString)
				WriteElement("ID_Art", clsGlobalFunctions.NZ(oRow("ID_Art"), 0))
				WriteElement("Art_Deutsch", clsGlobalFunctions.NZ(oRow("Art_Deutsch"), ""))
				WriteElement("Art_Wissenschaftlich", clsGlobalFunctions.NZ(oRow("Art_Wissenschaftlich"), ""))
				WriteElement("Autor", clsGlobalFunctions.NZ(oRow("Autor"), ""))
				' Datum is written as dd.MM.yyyy, e.g. 2021-05-03 becomes "03.05.2021"; Monat and
				' Jahr only when numeric.
				If IsDate(clsGlobalFunctions.NZ(oRow("Datum"), "")) Then WriteElement("Datum", CDate(clsGlobalFunctions.NZ(oRow("Datum"), "")).ToString("dd.MM.yyyy"))
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow("Monat"), "")) Then WriteElement("Monat", clsGlobalFunctions.NZ(oRow("Monat"), ""))
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow("Jahr"), "")) Then WriteElement("Jahr", clsGlobalFunctions.NZ(oRow("Jahr"), ""))
				WriteElement("Beobachter", clsGlobalFunctions.NZ(oRow("Beobachter"), ""))
				WriteElement("Bestimmer", clsGlobalFunctions.NZ(oRow("Bestimmer"), ""))
				WriteElement("Herkunft", clsGlobalFunctions.NZ(oRow("Herkunft"), ""))
				WriteElement("Sammlung", clsGlobalFunctions.NZ(oRow("Sammlung"), ""))

				sValue = oDetails.Value_Detail_Text(clsGlobalFunctions.NZ(oRow("GUID_Daten"), "").ToString, "Revisor")
				If sValue.Trim <> "" Then WriteElement("Revisor", sValue.Trim)
				' With IsUseVerwendung and usage value 2, the place text and the remark are
				' replaced by fixed placeholder texts.
				If Me.Properties.IsUseVerwendung = True And xID_Verwendung = 2 Then
					WriteElement("Ortsbezeichnung", "Ortsbezeichnung entfernt")
				Else
					WriteElement("Ortsbezeichnung", clsGlobalFunctions.NZ(oRow("Ortsbezeichnung"), ""))
				End If
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow("MTB"), "")) Then WriteElement("MTB", clsGlobalFunctions.NZ(oRow("MTB"), ""))
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow("Raster"), "")) Then WriteElement("Raster", clsGlobalFunctions.NZ(oRow("Raster"), ""))
				If cCoordinate.X <> 0.0 Or cCoordinate.Y <> 0.0 Then
					' The comma replacement gives a point as decimal separator under cultures that
					' format with a comma, e.g. "8,4123" becomes "8.4123".
					WriteElement("X", cCoordinate.X.ToString.Replace(",", "."))
					WriteElement("Y", cCoordinate.Y.ToString.Replace(",", "."))
					WriteElement("EPSG", _EPSG)
				End If
				' These ID fields are written only when greater than zero.
				If CInt(clsGlobalFunctions.NZ(oRow("ID_Toleranz"), 0)) > 0 Then WriteElement("ID_Toleranz", clsGlobalFunctions.NZ(oRow("ID_Toleranz"), 0))
				If CInt(clsGlobalFunctions.NZ(oRow("ID_Nachweistyp"), 0)) > 0 Then WriteElement("ID_Nachweistyp", clsGlobalFunctions.NZ(oRow("ID_Nachweistyp"), 0))
				If CInt(clsGlobalFunctions.NZ(oRow("ID_Einheit"), 0)) > 0 Then WriteElement("ID_Einheit", clsGlobalFunctions.NZ(oRow("ID_Einheit"), 0))
				WriteElement("Biotop", clsGlobalFunctions.NZ(oRow("Biotop"), ""))
				' The Anzahl element takes its value from the Anzahl_Min column.
				WriteElement("Anzahl", clsGlobalFunctions.NZ(oRow("Anzahl_Min"), ""))
				sValue = oDetails.Value_Detail_Text(clsGlobalFunctions.NZ(oRow("GUID_Daten"), "").ToString, "Wirt")
				If sValue.Trim <> "" Then WriteElement("Wirt", sValue.Trim)
				If Me.Properties.IsUseVerwendung = True And xID_Verwendung = 2 Then
					WriteElement("Bemerkung", "Bemerkung entfernt")
				Else
					WriteElement("Bemerkung", clsGlobalFunctions.NZ(oRow("Bemerkung"), ""))
				End If
				sValue = oDetails.Value_Detail_Text(clsGlobalFunctions.NZ(oRow("GUID_Daten"), "").ToString, "Erfasser")
				If sValue.Trim <> "" Then WriteElement("Erfasser", sValue.Trim)

				.WriteEndElement()
			End With

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' Only a Yes answer sets CancelQuestioned; DoExport notices it after finishing the current
	''' row.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

		If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
			_WorkState = clsEnums.eExportState.CancelQuestioned
			_Progress.CloseProgress()
			System.Windows.Forms.Application.DoEvents()
		End If


	End Sub

End Class
