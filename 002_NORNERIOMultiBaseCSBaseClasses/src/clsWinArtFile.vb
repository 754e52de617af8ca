' Reads a WinArt data file into a DataTable once, during construction, and picks the reader from
' the file extension. It then guesses the kind of records from the column names. For observation
' data it also looks up species names to find a category. The properties only report the stored
' results (table, type, category, record count and a caption built from them), and nothing reloads
' the file later.
Imports System.Text
Imports System.IO
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components


''' <summary>
''' Vereinfacht das Handling vom WinART Daten außerhalb von MultiBaseCS
''' </summary>
''' <remarks></remarks>
Public Class clsWinArtFile


	''' <summary>
	''' Stays Nothing when the file is missing, or when loading ended early: a .db3/.db4 file, a
	''' corrupted file, or a dataset with no tables. RecordCount then reports 0.
	''' </summary>
	Private _DataTable As DataTable = Nothing
	Private _DataType As eDataType = eDataType.NoData
	''' <summary>
	''' Changes from Alle only when an observation file yields a recognised species in SetDataTable.
	''' </summary>
	Private _ID_Kategorie As clsEnums.eKategorie = clsEnums.eKategorie.Alle
	''' <summary>
	''' Gibt die Applikationsklasse zurück
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property Application As clsApplication

	''' <summary>
	''' Gibt den Titel zurück, wie er in verschiedenen Dialogen erwartet wird
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property Caption As String
		Get
			Dim sb As New StringBuilder
			sb.Append(Path.GetFileName(FileName))
			Select Case _DataType
				Case eDataType.Adressen : sb.Append(" (Adressdaten")
				Case eDataType.Beobachtungen : sb.Append(" (Beobachtungsdaten")
				Case eDataType.Literatur : sb.Append(" (Literaturdaten")
				Case eDataType.Orte : sb.Append(" (Ortsdaten")
				Case eDataType.NoData : sb.Append(" (unbekannter Inhalt")
			End Select
			' Picks the German singular or plural, for example 0 gives ", keine Einträge)", 1
			' gives ", 1 Eintrag)" and 2 or more insert the formatted count.
			Select Case RecordCount
				Case 0 : sb.Append(", keine Einträge)")
				Case 1 : sb.Append(", 1 Eintrag)")
				Case Else : sb.Append(", " & clsGlobalFunctions.FormatTausendertrennzeichen(RecordCount) & " Einträge)")
			End Select
			Return sb.ToString
		End Get
	End Property


	''' <summary>
	''' Gibt die Anzahl der zugeordneten Einträge zurück
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property RecordCount As Integer
		Get
			If _DataTable Is Nothing Then Return 0
			Return _DataTable.Rows.Count
		End Get
	End Property

	Public ReadOnly Property ID_Kategorie As clsEnums.eKategorie
		Get
			Return _ID_Kategorie
		End Get
	End Property

	''' <summary>
	''' Gibt den vollständigen Dateinamen zurück
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property FileName As String = ""

	''' <summary>
	''' Gibt den Datentyp zurück
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property DataType As eDataType
		Get
			Return _DataType
		End Get
	End Property

	''' <summary>
	''' Gibt die internen Daten als DataTable zurück
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property DataTable As DataTable
		Get
			Return _DataTable
		End Get
	End Property

	''' <summary>
	''' Erzeugt eine neue Instanz der Klasse
	''' </summary>
	''' <param name="Application"></param>
	''' <param name="Filename"></param>
	''' <remarks></remarks>
	Sub New(Application As clsApplication, Filename As String)
		' These fields must be set before SetDataTable, because it reads FileName and Application.
		_Application = Application
		_FileName = Filename
		_DataTable = Nothing
		_DataType = eDataType.NoData
		Call SetDataTable()
	End Sub

	Private Sub SetDataTable()
		' A missing file returns without an error, leaving the type NoData and the table Nothing.
		If Not System.IO.File.Exists(FileName) Then Return
		Try
			' Lower-casing the extension makes ".XLSX" match ".xlsx". An extension not listed
			' below reaches the Nothing check after the Select and is reported as an exception.
			Select Case Path.GetExtension(FileName).Trim.ToLower
				Case ".xlsx"
					Dim ds As DataSet = Application.NetObjects.Access.ExcelFileToDataset(FileName, "WinArt", False)
					If ds Is Nothing Then Return
					If ds.Tables.Count = 0 Then Return
					_DataTable = ds.Tables(0)
				Case ".ods"
					Dim ds As DataSet = Application.NetObjects.Access.ExcelFileToDataset(FileName, "WinArt", False)
					If ds Is Nothing Then Return
					If ds.Tables.Count = 0 Then Return
					_DataTable = ds.Tables(0)
				Case ".dbf"
					Dim Connect As Object = Application.NetObjects.Access.ConnectDataBase_File(FileName, "", False, False)
					If Connect Is Nothing Then Return
					' For .dbf the table name is the file name without its extension, while .db5
					' queries the full file name.
					Dim ds As DataSet = Application.NetObjects.Access.GetDataSet(Connect, "SELECT * FROM " & Path.GetFileNameWithoutExtension(FileName), 0, True, Nothing, True, 0)
					If ds Is Nothing Then Return
					If ds.Tables.Count = 0 Then Return
					_DataTable = ds.Tables(0)
					Connect = Nothing
				Case ".db5"
					Dim Connect As Object = Application.NetObjects.Access.ConnectDataBase_File(FileName, "", False, False)
					If Connect Is Nothing Then Return
					Dim ds As DataSet = Application.NetObjects.Access.GetDataSet(Connect, "SELECT * FROM " & Path.GetFileName(FileName), 0, True, Nothing, True, 0)
					If ds Is Nothing Then Return
					If ds.Tables.Count = 0 Then Return
					_DataTable = ds.Tables(0)
					Connect = Nothing
				' These formats are not loaded. The user is asked to rename the file, and the
				' object keeps no table.
				Case ".db3", ".db4"
					System.Windows.Forms.MessageBox.Show("Bitte ändern Sie die Dateiendung Ihrer WinArt-Datenbank zu *.dbf!", "MultiBaseCS", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
					Return
			End Select
			' This exception is raised inside the Try, so the general handler below catches it and
			' wraps it again.
			If _DataTable Is Nothing Then Throw New Exception("Ein Teil der Import-Quelle konnte nicht erfolgreich geprüft werden." & vbNewLine & "Datei: " & FileName)
		Catch oleex As OleDbException
			' OleDb errors whose message mentions corruption or repair only show a notice and
			' return with no table. All other OleDb errors are rethrown with the file name.
			If oleex.Message.Contains("corrupted") OrElse oleex.Message.Contains("repaired") Then
				System.Windows.Forms.MessageBox.Show("Die Datei " & vbNewLine & vbNewLine & "«" & FileName & "»" & vbNewLine & vbNewLine & "konnte nicht erfolgreich geprüft werden." & vbNewLine & vbNewLine & "Die Datei ist beschädigt geworden. Sie muss vor der erneuten Verwendung repariert werden.", "MultiBaseCS", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
				Return
			Else
				Throw New Exception("Ein Teil der Import-Quelle konnte nicht erfolgreich geprüft werden." & vbNewLine & "Datei: " & FileName, oleex)
			End If
		Catch ex As Exception
			Throw New Exception("Ein Teil der Import-Quelle konnte nicht erfolgreich geprüft werden.", ex)
		End Try
		' When execution gets here the table is never Nothing, because every path without a table
		' has returned or thrown. The checks run in order and the first match wins, so address
		' columns take priority. Orte and Beobachtungen both need GK_R and are told apart by
		' whether ANZAHL exists.
		If _DataType = eDataType.NoData Then
			If _DataTable.Columns.Contains("NAMECODE") AndAlso _DataTable.Columns.Contains("ANREDE") AndAlso _DataTable.Columns.Contains("NNAME") Then _DataType = eDataType.Adressen
		End If
		If _DataType = eDataType.NoData Then
			If _DataTable.Columns.Contains("GEBIET") AndAlso _DataTable.Columns.Contains("GK_R") AndAlso Not _DataTable.Columns.Contains("ANZAHL") Then _DataType = eDataType.Orte
		End If
		If _DataType = eDataType.NoData Then
			If _DataTable.Columns.Contains("ORTSNAME") AndAlso _DataTable.Columns.Contains("GK_R") AndAlso _DataTable.Columns.Contains("ANZAHL") Then _DataType = eDataType.Beobachtungen
		End If
		If _DataType = eDataType.NoData Then
			If _DataTable.Columns.Contains("LIT") AndAlso _DataTable.Columns.Contains("ZEITSCHR") AndAlso _DataTable.Columns.Contains("ERSCHORT") Then _DataType = eDataType.Literatur
		End If

		' Holds the distinct upper-cased species names already tried, so each name is looked up
		' once, whatever its case.
		Dim Zeilen As New List(Of String)
		Dim s As String
		Dim ar As clsArt

		Select Case _DataType
			Case eDataType.Beobachtungen
				If _DataTable.Columns.Contains("ART") Then
					For Each r As DataRow In _DataTable.Rows
						' Keeps the user interface responsive while the rows are scanned.
						System.Windows.Forms.Application.DoEvents()
						s = CStr(clsGlobalFunctions.NZ(r.Item("ART"), ""))
						' Text from the first bracket on is dropped, so "Parus major (L.)" becomes
						' "Parus major " with its trailing space kept.
						If s.Contains("(") Then s = s.Substring(0, s.IndexOf("("))
						If Zeilen.Contains(s.ToUpper) Then Continue For
						Zeilen.Add(s.ToUpper)
						' The 201st distinct name is added but not looked up, so at most 200
						' lookups run.
						If Zeilen.Count > 200 Then Exit For
						ar = New clsArt(Application)
						ar.ArtFromString(s, clsEnums.eKategorie.Alle, False)
						' Only a species found in the database (positive ID) sets the category.
						' The loop stops as soon as the category differs from Alle, so the first
						' such species decides it.
						If ar.ID_Art > 0 Then _ID_Kategorie = CType(ar.ID_Kategorie, clsEnums.eKategorie)
						If _ID_Kategorie <> clsEnums.eKategorie.Alle Then Exit For
						System.Windows.Forms.Application.DoEvents()
					Next
				End If
		End Select
	End Sub
	''' <summary>
	''' Der Dateiinhalt
	''' </summary>
	''' <remarks></remarks>
	Public Enum eDataType
		''' <summary>
		''' Keine Dateninhalte
		''' </summary>
		''' <remarks></remarks>
		NoData = 0
		''' <summary>
		''' Beobachtungsdaten
		''' </summary>
		''' <remarks></remarks>
		Beobachtungen = 1
		''' <summary>
		''' Ortsdaten
		''' </summary>
		''' <remarks></remarks>
		Orte = 2
		''' <summary>
		''' Adressdaten
		''' </summary>
		''' <remarks></remarks>
		Adressen = 3
		''' <summary>
		''' Literaturdaten
		''' </summary>
		''' <remarks></remarks>
		Literatur = 4
	End Enum
End Class
