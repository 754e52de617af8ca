' Imports the "MultiBaseCS-Fundorte" sheet of an Excel file as location records (clsOrt), each
' with its details and linked observers. StartImport checks the preconditions and loads the sheet
' into _Dataset. It can show a progress form, then calls ImportData, which wraps the row loop in
' ImportOrte. That loop builds the detail caches once with GetDetailFields, resolves person
' columns through GetGUIDBeobachter, and calls ImportDetails after each successful store. Problems
' are collected in ImportErrors and counts in ImportStat, and cancelling works through _WorkState,
' which the progress form's cancel handler sets and the loop polls before each row.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports System.Windows.Forms
Imports NetTopologySuite.Geometries

''' <summary>
''' One instance runs one import at a time. StartImport refuses to start unless WorkState is
''' NoImport, and every exit path of ImportData sets it back to NoImport, so the instance can be
''' used again.
''' </summary>
Public Class clsImport_Excel_Orte
	Private _App As clsApplication

#Region "Membervariablen"
	Private _FileName As String
	Private _OverwriteData As Boolean = True
	Private _GUID_User As String = ""
	Private _GUID_Import As String = ""
	Private _Dataset As DataSet = Nothing
	Private _Properties As clsImport_Excel_Orte_Properties = Nothing
	Private _ShowProgress As Boolean = True
	''' <summary>
	''' GetDetailFields fills these before the row loop. _DetailValues maps
	''' "ID_Zusatzinfo:lowercased Wert" to ID_Referenz, and _DetailKeys holds
	''' "ID_Zusatzinfo:ID_Referenz" strings. Both are filled only for selection-list fields; for
	''' example a field 7 with value "Wiese" and reference 15 gives "7:wiese" → 15 and "7:15".
	''' </summary>
	Private _DetailFields As New List(Of clsOrtsDetailField)
	Private _DetailValues As New Dictionary(Of String, Integer)
	Private _DetailKeys As New List(Of String)

	Public Event WorkDone()
	Public Event WorkCanceled()
	''' <summary>
	''' Declared WithEvents so that _Progress_CancelClicked runs when the user cancels. It stays
	''' Nothing when ShowProgress is False, which is why every progress update checks for Nothing
	''' first.
	''' </summary>
	Private WithEvents _Progress As frmProgress

	''' <summary>
	''' Holds one clsLogItem per rejected or uninterpretable cell. Nothing here is thrown, so
	''' callers read this list after the import to report problems.
	''' </summary>
	Private _ImportErrors As New List(Of clsLogItem)
	Private _ImportState As New clsImportStat
	''' <summary>
	''' Drives the cancel handshake. StartImport requires NoImport, ImportData sets InProgress, the
	''' cancel handler sets CancelQuestioned, and the row loop checks for it before each row.
	''' </summary>
	Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport

	Private _CancelQuery As Boolean = False

#End Region

#Region "Properties"
	Public Property ShowProgress As Boolean
		Get
			Return Me._ShowProgress
		End Get
		Set(ByVal value As Boolean)
			Me._ShowProgress = value
		End Set
	End Property
	Public ReadOnly Property ImportErrors As List(Of clsLogItem)
		Get
			Return Me._ImportErrors
		End Get
	End Property
	Public ReadOnly Property ImportStat As clsImportStat
		Get
			Return Me._ImportState
		End Get
	End Property
	Public Property Properties() As clsImport_Excel_Orte_Properties
		Get
			Return _Properties
		End Get
		Set(ByVal Value As clsImport_Excel_Orte_Properties)
			_Properties = Value
		End Set
	End Property
	''' <summary>
	''' The trimmed value is copied into every new clsOrt and every clsBeobachter created during the
	''' import.
	''' </summary>
	Public Property GUID_Import As String
		Get
			Return _GUID_Import
		End Get
		Set(ByVal Value As String)
			_GUID_Import = Value.Trim
		End Set
	End Property
	Public Property GUID_User As String
		Get
			Return _GUID_User
		End Get
		Set(ByVal Value As String)
			_GUID_User = Value.Trim
		End Set
	End Property
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(ByVal Value As clsApplication)
			_App = Value
		End Set
	End Property
	Public Property FileName As String
		Get
			Return _FileName
		End Get
		Set(ByVal Value As String)
			_FileName = Value.Trim
		End Set
	End Property
	Public Property WorkState As clsEnums.eImportState
		Get
			Return _WorkState
		End Get
		Set(ByVal Value As clsEnums.eImportState)
			_WorkState = Value
		End Set
	End Property
	''' <summary>
	''' The row count of the first sheet table, set by StartImport before the loop starts.
	''' </summary>
	Public ReadOnly Property NumToWork As Integer
		Get
			Return _ImportState.NumToWork
		End Get
	End Property
	Public ReadOnly Property NumWorkDone As Integer
		Get
			Return _ImportState.NumDone
		End Get
	End Property
#End Region

	Public Sub New(ByVal Application As clsApplication)
		_App = Application
	End Sub

	''' <summary>
	''' Executes the import.
	''' </summary>
	Public Function StartImport() As clsEnums.eImportResult
		' These three guards return Cancel without showing a message: an import already running on
		' this instance, no open connection, or no transaction on the application database.
		' GetDetailFields queries through that connection and transaction.
		Try
			If _WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel
			If _App.Database.OLEDBConnection Is Nothing Then Return clsEnums.eImportResult.Cancel
			If _App.Database.OLEDBTransaction Is Nothing Then Return clsEnums.eImportResult.Cancel

			If Not IO.File.Exists(_FileName) Then
				MessageBox.Show("Die angegebene Microsoft Excel-Datei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Return clsEnums.eImportResult.Cancel
			End If

			' The log is cleared only after the guards pass, so a rejected call keeps the previous
			' run's entries. A Nothing result from ExcelFileToDataset is reported to the user as a
			' missing sheet of that name.
			Me._ImportErrors.Clear()
			_Dataset = _App.NetObjects.Access.ExcelFileToDataset(_FileName, "MultiBaseCS-Fundorte", False)

			If _Dataset Is Nothing Then
				MessageBox.Show("Der Import konnte nicht gestartet werden." & vbNewLine & vbNewLine & "Bitte prüfen Sie, ob die angegebene Excel-Datei ein Tabellenblatt mit dem Namen »MultiBaseCS-Fundorte« enthält.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Return clsEnums.eImportResult.Cancel
			End If

			' Only the first table of the dataset is used. An empty sheet ends the call here, so
			' ImportOrte never starts with no rows.
			_ImportState.NumToWork = _Dataset.Tables(0).Rows.Count
			_ImportState.NumDone = 0
			If _ImportState.NumToWork = 0 Then
				MessageBox.Show("Es sind keine Daten zum Importieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Return clsEnums.eImportResult.Cancel
			End If

			' The form is shown modeless over the main window. DoEvents lets it paint before the
			' loop, which runs on the UI thread and would otherwise block repainting.
			If _ShowProgress Then
				_Progress = New frmProgress(False)
				With _Progress
					.AllowCancel = True
					.Title = _App.Version.AppTitle
					.MinValue = 0
					.MaxValue = Me.NumToWork
					.Value = 0
					.Increment = 1
					.InfoText = "Orte werden importiert... Bitte warten..."
					.Show(_App.System.MainWindow)
					.Refresh()
				End With
				System.Windows.Forms.Application.DoEvents()
			End If

			' ImportData runs synchronously and raises WorkDone or WorkCanceled before it returns.
			' So Successful is returned after a cancel as well, and row-level failures show up
			' only in ImportErrors and ImportStat.
			Me.ImportData()

			Return clsEnums.eImportResult.Successful

		Catch ex As Exception
			' Exceptions from ImportData, which are already wrapped, are wrapped once more. The
			' caller gets a German message with the cause chain in InnerException.
			Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
		End Try
	End Function

	''' <summary>
	''' Turns each row into one clsOrt: reads and checks the position, sets descriptive fields and
	''' lookup ids, and stores the record only if HasError stayed False. ColumnContains is asked per
	''' column, so every column except Ortsbezeichnung is optional.
	''' </summary>
	Private Sub ImportOrte()
		Try
			Dim oOrt As clsOrt

			Dim oProjection As New clsProjection
			Dim oRow As DataRow

			Dim GUID_Ort As String
			Dim X As Double
			Dim Y As Double
			Dim WKT As String = ""
			Dim EPSG As Integer
			Dim HasError As Boolean

			Dim MTB As Integer = 0
			Dim Quadrant As Integer = 0
			Dim Raster As Integer = 0

			Dim tmpValue As String
			Dim ToleranzID As String
			Dim InputValue As String
			Dim geom As Geometry
			Dim OrtsTypsIDs As New List(Of Integer)

			If _Dataset.Tables(0).Rows.Count = 0 Then Exit Sub

			' The detail metadata is built once from the column headers. ImportDetails relies on
			' these caches for every stored row.
			Call Me.GetDetailFields(_Dataset.Tables(0))

			For i As Integer = 0 To _Dataset.Tables(0).Rows.Count - 1
				' _Progress_CancelClicked sets this flag, and it can only run during the DoEvents
				' calls further down. Cancelling therefore takes effect before the next row, and
				' rows already stored stay in the database.
				If _WorkState = clsEnums.eImportState.CancelQuestioned Then Exit For
				oRow = _Dataset.Tables(0).Rows(i)
				GUID_Ort = ""
				' If the row gives a GUID_Ort that already exists (ID_Ort > 0), the row is
				' rejected rather than updated. An empty GUID creates a new location. Log rows are
				' i + 2, so the first data row (i = 0) is reported as row 2.
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "GUID_Ort") Then GUID_Ort = CType(clsGlobalFunctions.NZ(oRow("GUID_Ort"), ""), String)
				If Not clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
					oOrt = New clsOrt(_App, GUID_Ort, False)
					If oOrt.ID_Ort > 0 Then
						_ImportErrors.Add(New clsLogItem(i + 2, "GUID_Ort", clsGlobalFunctions.NZ(oRow("GUID_Ort"), "").ToString.Trim, "Ort bereits vorhanden.", 0, True))
						_ImportState.WorkStep(False, False)
						If _Progress IsNot Nothing Then
							_Progress.Value = _ImportState.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
						Continue For
					End If
				Else
					oOrt = New clsOrt(_App, "", False)
				End If
				oOrt.GUID_Parent = Me._Properties.GUID_Parent
				oOrt.GUID_User = Me._GUID_User
				oOrt.GUID_Import = _GUID_Import

				' These variables are declared outside the loop. Without resetting them here, a
				' row with an empty X would inherit the previous row's value.
				X = 0
				Y = 0
				EPSG = 0
				WKT = ""
				HasError = False

				MTB = 0
				Quadrant = 0
				Raster = 0

				' Dots are replaced by commas before CDbl_DE, so both "7.25" and "7,25" yield
				' 7.25. A non-numeric value is logged but does not set HasError; X just stays 0.
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "X") Then
					If clsGlobalFunctions.NZ(oRow("X"), "").ToString.Trim <> "" Then
						If IsNumber(clsGlobalFunctions.NZ(oRow("X"), "")) Then
							X = CDbl_DE(clsGlobalFunctions.NZ(oRow("X").ToString.Replace(".", ","), 0))
						Else
							_ImportErrors.Add(New clsLogItem(i + 2, "X", clsGlobalFunctions.NZ(oRow("X"), "").ToString.Trim, "Kein nummerischer Wert vorhanden.", 0, True))
						End If
					End If
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Y") Then
					If clsGlobalFunctions.NZ(oRow("Y"), "").ToString.Trim <> "" Then
						If IsNumber(clsGlobalFunctions.NZ(oRow("Y"), "")) Then
							Y = CDbl_DE(clsGlobalFunctions.NZ(oRow("Y").ToString.Replace(".", ","), 0))
						Else
							_ImportErrors.Add(New clsLogItem(i + 2, "Y", clsGlobalFunctions.NZ(oRow("Y"), "").ToString.Trim, "Kein nummerischer Wert vorhanden.", 0, True))
						End If
					End If
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "EPSG") Then
					If clsGlobalFunctions.NZ(oRow("EPSG"), "").ToString.Trim <> "" Then
						If IsNumber(clsGlobalFunctions.NZ(oRow("EPSG"), "")) Then
							EPSG = CInt(clsGlobalFunctions.NZ(oRow("EPSG"), 0))
						Else
							_ImportErrors.Add(New clsLogItem(i + 2, "EPSG", clsGlobalFunctions.NZ(oRow("EPSG"), "").ToString.Trim, "Kein nummerischer Wert vorhanden.", 0, True))
						End If
					End If
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "MTB") Then
					If clsGlobalFunctions.NZ(oRow("MTB"), "").ToString.Trim <> "" Then
						If IsNumber(clsGlobalFunctions.NZ(oRow("MTB"), "")) Then
							MTB = CInt(clsGlobalFunctions.NZ(oRow("MTB"), 0))
						Else
							_ImportErrors.Add(New clsLogItem(i + 2, "MTB", clsGlobalFunctions.NZ(oRow("MTB"), "").ToString.Trim, "Kein nummerischer Wert vorhanden.", 0, True))
						End If
					End If
				End If
				' Quadrant takes either a number or a compass abbreviation in any case: nw=1,
				' no=2, sw=3, so=4. For example " SO " is trimmed and lowered to "so" and gives 4.
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Quadrant") Then
					If clsGlobalFunctions.NZ(oRow("Quadrant"), "").ToString.Trim <> "" Then
						If IsNumber(clsGlobalFunctions.NZ(oRow("Quadrant"), "")) Then
							Quadrant = CInt(clsGlobalFunctions.NZ(oRow("Quadrant"), 0))
						Else
							tmpValue = CType(clsGlobalFunctions.NZ(oRow("Quadrant"), ""), String)
							If tmpValue.Trim <> "" Then
								Select Case tmpValue.Trim.ToLower
									Case "nw"
										Quadrant = 1
									Case "no"
										Quadrant = 2
									Case "sw"
										Quadrant = 3
									Case "so"
										Quadrant = 4
									Case Else
										_ImportErrors.Add(New clsLogItem(i + 2, "Quadrant", clsGlobalFunctions.NZ(oRow("Quadrant"), "").ToString.Trim, "Kein interpretierbarer Wert vorhanden.", 0, True))
								End Select
							End If
						End If
					End If
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Raster") Then
					If clsGlobalFunctions.NZ(oRow("Raster"), "").ToString.Trim <> "" Then
						If IsNumber(clsGlobalFunctions.NZ(oRow("Raster"), "")) Then
							Raster = CInt(clsGlobalFunctions.NZ(oRow("Raster"), 0))
						Else
							_ImportErrors.Add(New clsLogItem(i + 2, "Raster", clsGlobalFunctions.NZ(oRow("Raster"), "").ToString.Trim, "Kein nummerischer Wert vorhanden.", 0, True))
						End If
					End If
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "WKT") Then
					If clsGlobalFunctions.NZ(oRow("WKT"), "").ToString.Trim <> "" Then WKT = CType(clsGlobalFunctions.NZ(oRow("WKT"), 0), String)
				End If

				' Position sources are tried in a fixed order, and only the first one present is
				' used. The order is WKT, then X/Y when either is non-zero, then MTB with Raster,
				' MTB with Quadrant, and MTB alone. A row with none of them is stored without a
				' position if nothing else failed.
				If WKT.Trim <> "" Then
					HasError = False
					geom = _App.NetObjects.GISFunctions.WKTToGeometry(WKT)
					If geom Is Nothing Then
						_ImportErrors.Add(New clsLogItem(i + 2, "WKT", WKT, "Keine gültige Angabe für den WellKnownText vorhanden.", 0, True))
						HasError = True
					End If
					' EPSG 0, meaning missing, is always an error, and 4326 is accepted without a
					' check. Any other code must be known to CoordSystems and pass ProjectPoint
					' from that code to 4326. After that, EPSG is set to 4326 for the later call.
					Select Case EPSG
						Case 0
							_ImportErrors.Add(New clsLogItem(i + 2, "EPSG", "0", "Kein gültiger EPSG-Code vorhanden.", 0, True))
							HasError = True
						Case 4326
							' Do nothing
						Case Else
							If Not _App.NetObjects.CoordSystems.IsKnownSystem(EPSG) Then
								_ImportErrors.Add(New clsLogItem(i + 2, "EPSG", EPSG.ToString, "Kein gültiger EPSG-Code vorhanden.", 0, True))
								HasError = True
							Else
								If Not oProjection.ProjectPoint(X, Y, EPSG, 4326) Then
									_ImportErrors.Add(New clsLogItem(i + 2, "Koordinate", "", "Die angegebene Koordinate kann nicht umgerechnet werden.", 0, True))
									HasError = True
								Else
									EPSG = 4326
								End If
							End If
					End Select
					' ID_Toleranz gives the start value, a numeric Toleranz cell overrides it, and
					' if both are empty the default 1 is used. Example: ID_Toleranz empty and
					' Toleranz "3" give 3, which is then checked against the Toleranz list. A text
					' Toleranz is looked up by name, and a result of 0 is logged as invalid.
					ToleranzID = CStr(0)
					InputValue = ""
					If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Toleranz") Then ToleranzID = CType(clsGlobalFunctions.NZ(oRow("ID_Toleranz"), 0), String)
					If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Toleranz") Then InputValue = clsGlobalFunctions.NZ(oRow("Toleranz"), "").ToString.Trim
					If IsNumber(InputValue) Then
						ToleranzID = CStr(CInt(InputValue))
					End If
					If ToleranzID = 0 And InputValue = "" Then ToleranzID = CStr(1)
					If ToleranzID = 0 Then
						If InputValue.Trim <> "" Then
							ToleranzID = CStr(_App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Toleranz, InputValue))
						End If
						If ToleranzID = 0 Then
							_ImportErrors.Add(New clsLogItem(i + 2, "Toleranz", InputValue, "Die angegebene Toleranz ist ungültig.", 0, True))
							HasError = True
						End If
					Else
						If _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, ToleranzID, BaseClasses.clsEnums.eSprache.German) = "" Then
							_ImportErrors.Add(New clsLogItem(i + 2, "ID_Toleranz", CType(clsGlobalFunctions.NZ(oRow("ID_Toleranz"), 0), String), "Die angegebene ID_Toleranz ist ungültig.", 0, True))
							HasError = True
						End If
					End If

					' Geometry and tolerance are applied only when all checks passed. Otherwise
					' the row falls through to the failed branch at the end and is not stored.
					If Not HasError Then
						Dim eToel As New Nullable(Of BaseClasses.clsEnums.eToleranz)(CType(CInt(ToleranzID), BaseClasses.clsEnums.eToleranz))
						oOrt.SetNewGeometry(geom, EPSG, True)
						oOrt.ID_Toleranz = eToel.Value
					End If
				ElseIf X <> 0 OrElse Y <> 0 Then
					HasError = False

					Select Case EPSG
						Case 0
							_ImportErrors.Add(New clsLogItem(i + 2, "EPSG", "0", "Kein gültiger EPSG-Code vorhanden.", 0, True))
							HasError = True
						Case 4326
							' Do nothing
						Case Else
							If Not _App.NetObjects.CoordSystems.IsKnownSystem(EPSG) Then
								_ImportErrors.Add(New clsLogItem(i + 2, "EPSG", EPSG.ToString, "Kein gültiger EPSG-Code vorhanden.", 0, True))
								HasError = True
							Else
								If Not oProjection.ProjectPoint(X, Y, EPSG, 4326) Then
									_ImportErrors.Add(New clsLogItem(i + 2, "Koordinate", "", "Die angegebene Koordinate kann nicht umgerechnet werden.", 0, True))
									HasError = True
								Else
									EPSG = 4326
								End If
							End If
					End Select

					ToleranzID = CStr(0)
					InputValue = ""
					If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Toleranz") Then ToleranzID = CType(clsGlobalFunctions.NZ(oRow("ID_Toleranz"), 0), String)
					If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Toleranz") Then InputValue = clsGlobalFunctions.NZ(oRow("Toleranz"), "").ToString.Trim
					If IsNumber(InputValue) Then
						ToleranzID = CStr(CInt(InputValue))
					End If
					If ToleranzID = 0 And InputValue = "" Then ToleranzID = CStr(1)
					If ToleranzID = 0 Then
						If InputValue.Trim <> "" Then
							ToleranzID = CStr(_App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Toleranz, InputValue))
						End If
						If ToleranzID = 0 Then
							_ImportErrors.Add(New clsLogItem(i + 2, "Toleranz", InputValue, "Die angegebene Toleranz ist ungültig.", 0, True))
							HasError = True
						End If
					Else
						If _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, ToleranzID, BaseClasses.clsEnums.eSprache.German) = "" Then
							_ImportErrors.Add(New clsLogItem(i + 2, "ID_Toleranz", CType(clsGlobalFunctions.NZ(oRow("ID_Toleranz"), 0), String), "Die angegebene ID_Toleranz ist ungültig.", 0, True))
							HasError = True
						End If
					End If

					If Not HasError Then
						Dim eToel As New Nullable(Of BaseClasses.clsEnums.eToleranz)(CType(CInt(ToleranzID), BaseClasses.clsEnums.eToleranz))
						If Not oOrt.SetNewOrt(X, Y, EPSG, eToel) Then
							_ImportErrors.Add(New clsLogItem(i + 2, "Koordinate", "", "Die angegebene Koordinate kann nicht verwendet werden.", 0, True))
							HasError = True
						End If
					End If
				ElseIf MTB > 0 AndAlso Raster > 0 Then
					If Not oOrt.SetNewOrtTK25(MTB, CStr(Raster)) Then
						_ImportErrors.Add(New clsLogItem(i + 2, "MTB/Raster", "", "Die angegebenen Werte können nicht verwendet werden.", 0, True))
						HasError = True
					End If
				ElseIf MTB > 0 AndAlso Quadrant > 0 Then
					If Not oOrt.SetNewOrtTK25(MTB, CStr(Quadrant)) Then
						_ImportErrors.Add(New clsLogItem(i + 2, "MTB/Quadrant", "", "Die angegebenen Werte können nicht verwendet werden.", 0, True))
						HasError = True
					End If
				ElseIf MTB > 0 Then
					If Not oOrt.SetNewOrtTK25(MTB, CStr(0)) Then
						_ImportErrors.Add(New clsLogItem(i + 2, "MTB", "", "Der angegebene Wert kann nicht verwendet werden.", 0, True))
						HasError = True
					End If
				End If

				' Ortsbezeichnung is the only required column. A missing column or an empty cell
				' sets HasError, so such rows are never stored.
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ortsbezeichnung") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Ortsbezeichnung"), ""), String)
					If tmpValue.Trim <> "" Then
						oOrt.Ortsbezeichnung = tmpValue.Trim
					Else
						_ImportErrors.Add(New clsLogItem(i + 2, "Ortsbezeichnung", "", "Keine Ortsbezeichnung vergeben.", 0, True))
						HasError = True
					End If
				Else
					_ImportErrors.Add(New clsLogItem(i + 2, "Ortsbezeichnung", "", "Die Spalte 'Ortsbezeichnung' ist nicht vorhanden.", 0, True))
					HasError = True
				End If

				' Optional text fields are set only when non-empty after trimming; otherwise the
				' clsOrt keeps its own value.
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Synonyme") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Synonyme"), ""), String)
					If tmpValue.Trim <> "" Then oOrt.Synonyme = tmpValue.Trim
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Nummer") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Nummer"), ""), String)
					If tmpValue.Trim <> "" Then oOrt.Nummer = tmpValue.Trim
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Biotop") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Biotop"), ""), String)
					If tmpValue.Trim <> "" Then oOrt.Biotop = tmpValue.Trim
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Region") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Region"), ""), String)
					If tmpValue.Trim <> "" Then oOrt.Region = tmpValue.Trim
				End If
				' Dot and comma are both accepted as decimal separators. CInt then rounds to the
				' nearest integer, with halves going to even, so "312.6" becomes 313.
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Hoehe") Then
					tmpValue = clsGlobalFunctions.NZ(oRow("Hoehe"), "").ToString.Trim.Replace(".", ",")
					If tmpValue.Trim <> "" Then
						If IsNumber(tmpValue) Then
							oOrt.Hoehe = CInt(CDbl_DE(tmpValue))
						Else
							_ImportErrors.Add(New clsLogItem(i + 2, "Hoehe", CType(clsGlobalFunctions.NZ(oRow("Hoehe"), ""), String), "Kein nummerischer Wert vorhanden.", 0, True))
						End If
					End If
				End If

				' Four header spellings are checked in order, and the last one present wins. Only
				' 1, -1, ja, wahr or true (in any case) set the flag. Anything else, including no
				' such column, sets False.
				tmpValue = ""
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Schutzwuerdigkeit") Then tmpValue = CType(clsGlobalFunctions.NZ(oRow("Schutzwuerdigkeit"), ""), String)
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Flag_Schutzwuerdigkeit") Then tmpValue = CType(clsGlobalFunctions.NZ(oRow("Flag_Schutzwuerdigkeit"), ""), String)
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Schutzwürdigkeit") Then tmpValue = CType(clsGlobalFunctions.NZ(oRow("Schutzwürdigkeit"), ""), String)
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Flag_Schutzwürdigkeit") Then tmpValue = CType(clsGlobalFunctions.NZ(oRow("Flag_Schutzwürdigkeit"), ""), String)
				Select Case tmpValue.Trim.ToLower
					Case "1", "ja", "wahr", "true", "-1"
						oOrt.Flag_Schutzwuerdigkeit = True
					Case Else
						oOrt.Flag_Schutzwuerdigkeit = False
				End Select

				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Bemerkung") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Bemerkung"), ""), String)
					' A '#' in the cell becomes a line break in the stored remark.
					tmpValue = tmpValue.Replace("#", vbNewLine)
					If tmpValue.Trim <> "" Then
						oOrt.Bemerkung = tmpValue.Trim
					End If
				End If

				' The list is declared outside the loop, so it must be emptied before each row's
				' types are collected.
				OrtsTypsIDs.Clear()

				' The first non-empty value among the four column variants is used.
				tmpValue = ""
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Ortstyp") Then tmpValue = clsGlobalFunctions.NZ(oRow("ID_Ortstyp"), "").ToString.Trim
				If tmpValue.Trim = "" AndAlso clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ortstyp") Then tmpValue = clsGlobalFunctions.NZ(oRow("Ortstyp"), "").ToString.Trim
				If tmpValue.Trim = "" AndAlso clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Ortstypen") Then tmpValue = clsGlobalFunctions.NZ(oRow("ID_Ortstypen"), "").ToString.Trim
				If tmpValue.Trim = "" AndAlso clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ortstypen") Then tmpValue = clsGlobalFunctions.NZ(oRow("Ortstypen"), "").ToString.Trim

				' Commas and semicolons are turned into '|', so "3;Wiese, 5" splits into "3",
				' "Wiese" and "5". Numeric entries must exist in the OrtsTyp list, and text
				' entries are looked up by name. Each id is added once, and invalid entries are
				' logged without setting HasError.
				tmpValue = tmpValue.Replace(",", "|")
				tmpValue = tmpValue.Replace(";", "|")
				If tmpValue.Trim <> "" Then
					Dim OrtsTyps() As String = tmpValue.Trim.Split("|"c)
					For Each OrtsTypID In OrtsTyps
						If OrtsTypID.Trim = "" Then
							' Leere Einträge werden übersprungen
						ElseIf IsNumber(OrtsTypID.Trim) Then
							If _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.OrtsTyp, CStr(CInt(OrtsTypID.Trim)), BaseClasses.clsEnums.eSprache.German) = "" Then
								_ImportErrors.Add(New clsLogItem(i + 2, "ID_Ortstyp", OrtsTypID.Trim, "Die angegebene ID_Ortstyp ist ungültig.", 0, True))
							Else
								If Not OrtsTypsIDs.Contains(CInt(OrtsTypID.Trim)) Then OrtsTypsIDs.Add(CInt(OrtsTypID.Trim))
							End If
						Else
							' ToleranzID is reused here only as a temporary holder for the OrtsTyp
							' id found by name.
							ToleranzID = CStr(_App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.OrtsTyp, OrtsTypID.Trim))
							If ToleranzID > 0 Then
								If Not OrtsTypsIDs.Contains(CInt(ToleranzID)) Then OrtsTypsIDs.Add(CInt(ToleranzID))
							Else
								_ImportErrors.Add(New clsLogItem(i + 2, "Ortstyp", OrtsTypID.Trim, "Der angegebene Ortstyp ist ungültig.", 0, True))
							End If
						End If
					Next
				End If
				For Each TypID In OrtsTypsIDs
					Call oOrt.Mapping_ID_Ortstyp_Add(TypID)
				Next

				' Each person column may hold a GUID or a name. GetGUIDBeobachter may store new
				' observer records here, before HasError is checked, so they remain even if this
				' row is later rejected.
				oOrt.GUID_Betreuer = GetGUIDBeobachter(oRow, "Betreuer")
				oOrt.GUID_Eigentuemer = GetGUIDBeobachter(oRow, "Eigentuemer")
				oOrt.GUID_Paechter = GetGUIDBeobachter(oRow, "Paechter")
				oOrt.GUID_Bearbeiter = GetGUIDBeobachter(oRow, "Bearbeiter")

				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Kastennummer") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Kastennummer"), ""), String)
					' A non-numeric box number is ignored without a log entry.
					If IsNumber(tmpValue.Trim) Then
						oOrt.KastenNummer = CInt(tmpValue.Trim)
					End If
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Gewaesser") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Gewaesser"), ""), String)
					If tmpValue.Trim <> "" Then oOrt.Gewaesser = tmpValue.Trim
				End If
				' Kastentyp, Landschaftstyp and Gewaessertyp follow one pattern. A numeric value
				' must have a non-empty entry in its lookup list, and a text value is resolved to
				' its id by name. Failures are logged but do not stop the row from being stored.
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Kastentyp") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Kastentyp"), ""), String)
					If tmpValue.Trim <> "" Then
						If IsNumber(tmpValue) Then
							If _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kastentyp, tmpValue, BaseClasses.clsEnums.eSprache.German).Trim <> "" Then
								oOrt.ID_Kastentyp = CInt(tmpValue)
							Else
								_ImportErrors.Add(New clsLogItem(i + 2, "Kastentyp", tmpValue, "Kein interpretierbarer Wert vorhanden.", 0, True))
							End If
						Else
							ToleranzID = CStr(_App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Kastentyp, tmpValue))
							If ToleranzID > 0 Then
								oOrt.ID_Kastentyp = CInt(ToleranzID)
							Else
								_ImportErrors.Add(New clsLogItem(i + 2, "Kastentyp", tmpValue, "Kein interpretierbarer Wert vorhanden.", 0, True))
							End If
						End If
					End If
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Landschaftstyp") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Landschaftstyp"), ""), String)
					If tmpValue.Trim <> "" Then
						If IsNumber(tmpValue) Then
							If _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Landschaftstyp, tmpValue, BaseClasses.clsEnums.eSprache.German).Trim <> "" Then
								oOrt.ID_Landschaftstyp = CInt(tmpValue)
							Else
								_ImportErrors.Add(New clsLogItem(i + 2, "Landschaftstyp", tmpValue, "Kein interpretierbarer Wert vorhanden.", 0, True))
							End If
						Else
							ToleranzID = CStr(_App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Landschaftstyp, tmpValue))
							If ToleranzID > 0 Then
								oOrt.ID_Landschaftstyp = CInt(ToleranzID)
							Else
								_ImportErrors.Add(New clsLogItem(i + 2, "Landschaftstyp", tmpValue, "Kein interpretierbarer Wert vorhanden.", 0, True))
							End If
						End If
					End If
				End If
				If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Gewaessertyp") Then
					tmpValue = CType(clsGlobalFunctions.NZ(oRow("Gewaessertyp"), ""), String)
					If tmpValue.Trim <> "" Then
						If IsNumber(tmpValue) Then
							If _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Gewaessertyp, tmpValue, BaseClasses.clsEnums.eSprache.German).Trim <> "" Then
								oOrt.ID_Gewaessertyp = CInt(tmpValue)
							Else
								_ImportErrors.Add(New clsLogItem(i + 2, "Gewaessertyp", tmpValue, "Kein interpretierbarer Wert vorhanden.", 0, True))
							End If
						Else
							ToleranzID = CStr(_App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Gewaessertyp, tmpValue))
							If ToleranzID > 0 Then
								oOrt.ID_Gewaessertyp = CInt(ToleranzID)
							Else
								_ImportErrors.Add(New clsLogItem(i + 2, "Gewaessertyp", tmpValue, "Kein interpretierbarer Wert vorhanden.", 0, True))
							End If
						End If
					End If
				End If

				' Details are written only after Store succeeds, because ImportDetails needs the
				' stored GUID_Ort. Every path advances ImportState once per row and updates the
				' progress bar. The DoEvents call also gives the cancel button its chance to fire.
				If Not HasError Then
					If oOrt.Store() Then
						Call ImportDetails(i + 2, oOrt, oRow)
						_ImportState.WorkStep(True, False)
						If _Progress IsNot Nothing Then
							_Progress.Value = _ImportState.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					Else
						_ImportState.WorkStep(False, False)
						If _Progress IsNot Nothing Then
							_Progress.Value = _ImportState.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					End If
				Else
					_ImportState.WorkStep(False, False)
					If _Progress IsNot Nothing Then
						_Progress.Value = _ImportState.NumDone
						System.Windows.Forms.Application.DoEvents()
					End If
				End If
			Next

		Catch ex As Exception
			' Resetting the state lets this instance start another import after the wrapped
			' exception has propagated.
			_WorkState = clsEnums.eImportState.NoImport
			Throw New Exception("Der Import von Orten in die Datenbank war nicht erfolgreich.", ex)
		End Try
	End Sub

	''' <summary>
	''' Returns a formatted observer GUID, or "" when the column is missing, the cell is empty, or
	''' the value cannot be resolved. A GUID counts only if the Beobachter list knows it. A name is
	''' looked up as given, then after OptimizeBeobachterName. If it is still unknown, a new
	''' clsBeobachter with the optimised name and this import's GUID is stored.
	''' </summary>
	Private Function GetGUIDBeobachter(ByVal oRow As DataRow, ByVal FieldName As String) As String
		If clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), FieldName) Then
			Dim Nick As String
			Dim GUID As String
			Dim oBeobachter As clsBeobachter

			Nick = clsGlobalFunctions.NZ(oRow(FieldName), "").ToString.Trim
			If Nick.Trim <> "" Then
				If clsGlobalFunctions.IsGUID(Nick) Then
					GUID = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Nick.Trim, BaseClasses.clsEnums.eSprache.German)
					If GUID.Trim <> "" Then
						Return clsGlobalFunctions.FormatGUID_Std(Nick.Trim)
					End If
				Else
					GUID = _App.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, Nick.Trim)
					If GUID.Trim <> "" Then
						Return clsGlobalFunctions.FormatGUID_Std(GUID)
					Else
						Nick = _App.NetObjects.Functions.OptimizeBeobachterName(Nick.Trim)
						GUID = _App.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, Nick.Trim)
						If GUID.Trim <> "" Then
							Return clsGlobalFunctions.FormatGUID_Std(GUID)
						Else
							oBeobachter = New clsBeobachter(_App, Nick.Trim, "", "")
							oBeobachter.GUID_Import = _GUID_Import
							If oBeobachter.Store(False, False) Then
								' The cached Beobachter list is cleared after the new record is
								' stored, so later lookups in this import do not run against a
								' list that lacks it.
								_App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
								Return oBeobachter.GUID_Beobachter
							End If
						End If
					End If
				End If
			End If
		End If
		Return ""
	End Function

	''' <summary>
	''' Scans the column headers once per import and fills _DetailFields, plus the selection-list
	''' caches used by ImportDetails.
	''' </summary>
	Private Sub GetDetailFields(ByVal oTable As DataTable)
		Dim oDetailField As clsOrtsDetailField
		Dim sDetail As String

		_DetailFields.Clear()
		_DetailValues.Clear()
		_DetailKeys.Clear()

		For Each oColumn As DataColumn In oTable.Columns
			sDetail = oColumn.ColumnName
			' Only headers starting with "benutzer_" or "detail_" (in any case) count. The prefix
			' is removed and the rest lowered, so "Detail_Bodenart" becomes "bodenart". Replace
			' removes that prefix text anywhere in the name.
			If Not sDetail.ToLower.Trim.StartsWith("benutzer_") And Not sDetail.ToLower.Trim.StartsWith("detail_") Then Continue For
			sDetail = sDetail.Trim.ToLower.Replace("benutzer_", "")
			sDetail = sDetail.Trim.ToLower.Replace("detail_", "")
			oDetailField = New clsOrtsDetailField(_App, sDetail)
			' A header that does not match a known field (ID_Zusatzinfo 0) is skipped without a
			' log entry.
			If oDetailField.ID_Zusatzinfo > 0 Then
				_DetailFields.Add(oDetailField)
				If oDetailField.ID_Datentyp = BaseClasses.clsEnums.eDataTypeGebieteDetails.eAuswahlliste Then
					' Every allowed value of a selection list is loaded once. Dictionary.Add
					' throws if two values of one field share the same lowercased Wert, and
					' ImportOrte's handler then aborts the whole import.
					Dim dsDropBox As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Referenz AS ID_Referenz,Wert AS Wert FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=" & CStr(oDetailField.ID_Zusatzinfo), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
					For Each oRowDropbox As DataRow In dsDropBox.Tables(0).Rows
						_DetailValues.Add(CType(oDetailField.ID_Zusatzinfo, String) & ":" & clsGlobalFunctions.NZ(oRowDropbox("Wert"), "").ToString.Trim.ToLower, CType(clsGlobalFunctions.NZ(oRowDropbox("ID_Referenz"), 0), Integer))
						_DetailKeys.Add(CType(oDetailField.ID_Zusatzinfo, String) & ":" & CType(clsGlobalFunctions.NZ(oRowDropbox("ID_Referenz"), 0), String))
					Next
					If dsDropBox IsNot Nothing Then dsDropBox.Dispose()
					dsDropBox = Nothing
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' Writes the extra attributes of a location that has just been stored; RowNum is the sheet row
	''' used in log entries. Values that fail their type check are logged, while unmatched
	''' selection-list values are skipped without a log entry.
	''' </summary>
	Private Sub ImportDetails(ByVal RowNum As Integer, ByVal oOrt As clsOrt, ByVal oRow As DataRow)
		Dim oOrtsDetail As clsOrtsDetail
		Dim sValue As String

		' Lagebeschreibung is always written under detail id 12, independent of the
		' Benutzer_/Detail_ columns.
		If oRow.Table.Columns.Contains("Lagebeschreibung") Then
			sValue = CType(clsGlobalFunctions.NZ(oRow("Lagebeschreibung"), ""), String)
			If sValue.Trim <> "" Then
				oOrtsDetail = New clsOrtsDetail(_App, oOrt.GUID_Ort, 12)
				oOrtsDetail.Wert = sValue
				oOrtsDetail.Store(True)
			End If
		End If

		For Each oDetailField As clsOrtsDetailField In _DetailFields
			sValue = ""
			' If both prefixed columns exist, the Detail_ value wins because it is read last.
			If oRow.Table.Columns.Contains("Benutzer_" & oDetailField.Kriterium) Then sValue = CType(clsGlobalFunctions.NZ(oRow("Benutzer_" & oDetailField.Kriterium), ""), String)
			If oRow.Table.Columns.Contains("Detail_" & oDetailField.Kriterium) Then sValue = CType(clsGlobalFunctions.NZ(oRow("Detail_" & oDetailField.Kriterium), ""), String)
			If sValue.Trim = "" Then Continue For
			Select Case oDetailField.ID_Datentyp
				Case BaseClasses.clsEnums.eDataTypeGebieteDetails.Text
					oOrtsDetail = New clsOrtsDetail(_App, oOrt.GUID_Ort, oDetailField.ID_Zusatzinfo)
					oOrtsDetail.Wert = sValue
					oOrtsDetail.Store(True)
				Case BaseClasses.clsEnums.eDataTypeGebieteDetails.eInteger
					If Not IsNumber(sValue.Trim) Then
						_ImportErrors.Add(New clsLogItem(RowNum, "Detail: " & CStr(oDetailField.Kriterium), CType(sValue.Trim, String), "Kein numerischer Wert vorhanden.", 0, True))
					Else
						oOrtsDetail = New clsOrtsDetail(_App, oOrt.GUID_Ort, oDetailField.ID_Zusatzinfo)
						oOrtsDetail.Wert = CStr(CInt(sValue.Trim))
						oOrtsDetail.Store(True)
					End If
				' Accepts ja/true/wahr and nein/false/falsch in any case, as well as 1 and 0.
				' Anything else is logged as not a yes/no value.
				Case BaseClasses.clsEnums.eDataTypeGebieteDetails.eBoolean

					If sValue.Trim.ToLower = "ja" Then sValue = "1"
					If sValue.Trim.ToLower = "true" Then sValue = "1"
					If sValue.Trim.ToLower = "wahr" Then sValue = "1"

					If sValue.Trim.ToLower = "nein" Then sValue = "0"
					If sValue.Trim.ToLower = "false" Then sValue = "0"
					If sValue.Trim.ToLower = "falsch" Then sValue = "0"

					Select Case sValue.Trim.ToLower
						Case "0"
							oOrtsDetail = New clsOrtsDetail(_App, oOrt.GUID_Ort, oDetailField.ID_Zusatzinfo)
							oOrtsDetail.Wert = CStr(0)
							oOrtsDetail.Store(True)
						Case "1"
							oOrtsDetail = New clsOrtsDetail(_App, oOrt.GUID_Ort, oDetailField.ID_Zusatzinfo)
							oOrtsDetail.Wert = CStr(1)
							oOrtsDetail.Store(True)
						Case Else
							_ImportErrors.Add(New clsLogItem(RowNum, "Detail: " & CStr(oDetailField.Kriterium), sValue, "Kein ja/nein Wert vorhanden.", 0, True))
					End Select
				' IsDate and CDate parse with the current culture, and the value is stored as text
				' in the form dd.MM.yyyy.
				Case BaseClasses.clsEnums.eDataTypeGebieteDetails.eDatum
					If IsDate(sValue.Trim) Then
						oOrtsDetail = New clsOrtsDetail(_App, oOrt.GUID_Ort, oDetailField.ID_Zusatzinfo)
						oOrtsDetail.Wert = CDate(sValue.Trim).ToString("dd.MM.yyyy")
						oOrtsDetail.Store(True)
					Else
						_ImportErrors.Add(New clsLogItem(RowNum, "Detail: " & CStr(oDetailField.Kriterium), sValue, "Keine Datumsangabe vorhanden.", 0, True))
					End If
				' A numeric value is taken as an ID_Referenz and must appear in _DetailKeys for
				' this field. Text is matched case-insensitively against Wert through
				' _DetailValues.
				Case BaseClasses.clsEnums.eDataTypeGebieteDetails.eAuswahlliste
					If IsNumber(sValue) Then
						If _DetailKeys.Contains(CType(oDetailField.ID_Zusatzinfo, String) & ":" & sValue) Then
							oOrtsDetail = New clsOrtsDetail(_App, oOrt.GUID_Ort, oDetailField.ID_Zusatzinfo)
							oOrtsDetail.ID_Referenz = CInt(sValue)
							oOrtsDetail.Store(True)
						End If
					Else
						If _DetailValues.ContainsKey(CType(oDetailField.ID_Zusatzinfo, String) & ":" & sValue.Trim.ToLower) Then
							oOrtsDetail = New clsOrtsDetail(_App, oOrt.GUID_Ort, oDetailField.ID_Zusatzinfo)
							oOrtsDetail.ID_Referenz = _DetailValues(CType(oDetailField.ID_Zusatzinfo, String) & ":" & sValue.Trim.ToLower)
							oOrtsDetail.Store(True)
						End If
					End If
			End Select
		Next
	End Sub

	''' <summary>
	''' Wraps ImportOrte in the state changes: InProgress during the loop, then NoImport on every
	''' exit. It also closes the progress form and raises WorkCanceled after a confirmed cancel, or
	''' WorkDone otherwise.
	''' </summary>
	Private Sub ImportData()
		Try
			_WorkState = clsEnums.eImportState.InProgress

			Me.ImportOrte()

			If _WorkState = clsEnums.eImportState.CancelQuestioned Then
				_WorkState = clsEnums.eImportState.NoImport
				If _Progress IsNot Nothing Then _Progress.CloseProgress()
				_Progress = Nothing
				RaiseEvent WorkCanceled()
			ElseIf _WorkState <> clsEnums.eImportState.NoImport Then
				_WorkState = clsEnums.eImportState.NoImport
				If _Progress IsNot Nothing Then _Progress.CloseProgress()
				_Progress = Nothing
				RaiseEvent WorkDone()
			End If

		Catch ex As Exception
			_WorkState = clsEnums.eImportState.NoImport
			If _Progress IsNot Nothing Then _Progress.CloseProgress()
			_Progress = Nothing
			Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
		End Try
	End Sub

	''' <summary>
	''' The flag is set only after the user confirms. The row loop sees it at its next iteration, so
	''' the row being processed is finished first.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
			_WorkState = clsEnums.eImportState.CancelQuestioned
		End If
	End Sub

End Class
