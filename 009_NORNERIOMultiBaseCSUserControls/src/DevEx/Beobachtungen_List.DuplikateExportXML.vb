' Holds the observation list's actions on selected records: cleaning up duplicate groups,
' resetting cloud upload or download flags, linking literature, files and correction elements,
' toggling the filter bar and exporting the grid to XML. Most actions take a clsGUIDCollection and
' loop over its Querys, each a comma-separated GUID chunk placed into an SQL IN clause, so large
' selections run as several statements. Most write actions first call Application.User.HasRights
' and stop if it fails. Several actions finish with RefreshList, and the duplicate cleanup hands
' the chosen records to subscribers through the MoveItemsToBasket event.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraEditors
Imports System.Text

Namespace DevEx
Partial Public Class Beobachtungen_List
	Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Felder"

#End Region

#Region "Oeffentliche Methoden"

	''' <summary>
	''' Passes the width cap to the grid control's own fit routine, with True as the second
	''' argument.
	''' </summary>
	Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer)

		GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)

	End Sub

	''' <summary>
	''' Same as the single-argument overload, but the row range is handed to the grid unchanged to
	''' limit which rows are measured.
	''' </summary>
	Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, top_rowIndex As Integer, bottom_rowindex As Integer)

		GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, top_rowIndex, bottom_rowindex)

	End Sub

#End Region

#Region "Private Methoden"

	''' <summary>
	''' Shows the prompt dialog modally for the current database system, and the Using block
	''' disposes the form once it closes.
	''' </summary>
	Private Sub CreateKIPrompt()

		Using frm As New frmPromptInput

			frm.DBMS = Application.Database.DBMS
			frm.ShowDialog(Me)

		End Using

	End Sub

	''' <summary>
	''' Keeps one record per duplicate group and sends the rest to the basket. It collects every
	''' group touched by the selected GUIDs, skips the first row of each group and gathers the
	''' others. After the user confirms, it raises MoveItemsToBasket and then deletes the affected
	''' groups from tblDatenDuplikate for the current user.
	''' </summary>
	Private Sub Duplikate_Delete(oGUIDs As clsGUIDCollection)

		Dim DuplikatenDaten As DataSet

		Dim qry As New StringBuilder
        Dim GUIDs_List As New List(Of String)
        Dim MyID_Duplikat As Integer = 0
        Dim DuplIDs As New List(Of Integer)
        ' SkipGroup and DuplIDs persist across chunks, so a group already seen in an earlier chunk
        ' is not collected a second time.
        Dim SkipGroup As Boolean = False

		'Validierung der Benutzerberechtigung ********************************

		With Application.User
			' Both rights are requested as one combined value. On failure the method returns
			' silently, without showing Message.
			Const Rights As clsEnums.eUserRights = clsEnums.eUserRights.AlterDaten + clsEnums.eUserRights.LoescheDaten
			Dim Message As String = ""
			Dim HelpID As String = ""
			If .HasRights(Rights, "", Message, "") = False Then Exit Sub
		End With

		'Daten in Arbeitsliste uebernehmen************************************

		For Each query In oGUIDs.Querys

			qry.Clear()
			MyID_Duplikat = 0

			' Returns all rows of every group that contains a GUID from this chunk. ORDER BY
			' ID_Duplikat keeps each group's rows together, which the change detection below
			' relies on. Which row counts as first within a group is whatever order the database
			' returns.
			qry.Append("SELECT GUID_Daten AS GUID_Daten, ID_Duplikat AS ID_Duplikat FROM tblDatenDuplikate WHERE ID_User=" & Application.User.ID_User & " AND ")
			qry.Append("ID_Duplikat IN (")
			qry.Append("SELECT DISTINCT ID_Duplikat FROM tblDatenDuplikate WHERE ID_User=" & Application.User.ID_User & " AND ")
			qry.Append("GUID_Daten IN (" & query & ")")
			qry.Append(") ORDER BY ID_Duplikat")

			DuplikatenDaten = Application.Database.GetDataset(qry.ToString)

			For Each row As DataRow In DuplikatenDaten.Tables(0).Rows

				' Rows with ID_Duplikat 0 or null are ignored. Example: rows
				' (5,A),(5,B),(5,C),(7,D),(7,E) make A and D the kept records, give GUIDs_List
				' [B,C,E] and give DuplIDs [5,7]. MyID_Duplikat is reset per chunk, so the first
				' row of each chunk always starts a group.
				If CInt(NZ(row("ID_Duplikat"), 0)) = 0 Then
				ElseIf MyID_Duplikat <> CInt(NZ(row("ID_Duplikat"), 0)) Then
					MyID_Duplikat = CInt(NZ(row("ID_Duplikat"), 0))
                    SkipGroup = DuplIDs.Contains(MyID_Duplikat)
                    If Not SkipGroup Then DuplIDs.Add(MyID_Duplikat)
                ElseIf Not SkipGroup Then
                    GUIDs_List.Add(FormatGUID_Std(NZ(row("GUID_Daten"), "").ToString))
                End If

            Next

			DuplikatenDaten.Dispose()

		Next

        If GUIDs_List.Count = 1 Then
            If clsTaskDialog.ZeigeMeldung(Nothing, "Duplikat in den Papierkorb verschieben?", "Sie beabsichtigen 1 Duplikat in den Papierkorb zu verschieben?" & vbNewLine & vbNewLine & "Möchten Sie den Vorgang fortsetzen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        Else
            If clsTaskDialog.ZeigeMeldung(Nothing, "Duplikate in den Papierkorb verschieben?", "Sie beabsichtigen " & FormatTausendertrennzeichen(GUIDs_List.Count) & " Duplikate in den Papierkorb zu verschieben?" & vbNewLine & vbNewLine & "Möchten Sie den Vorgang fortsetzen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        End If

		' Subscribers receive the collected GUIDs. The duplicate-group rows are deleted only after
		' the event handlers return.
		RaiseEvent MoveItemsToBasket(GUIDs_List)

        qry.Clear()

        ' IDs are appended comma by comma. A DELETE runs once the text exceeds MaxQueryLength or
        ' at the last ID, so a batch can overshoot the limit by one ID. Example: [5,7] under the
        ' limit gives one DELETE with IN (5,7). An empty DuplIDs runs no DELETE.
        For i As Integer = 0 To DuplIDs.Count - 1

            If qry.Length > 0 Then qry.Append(",")
            qry.Append(DuplIDs(i))

            If qry.Length > _App.Database.MaxQueryLength OrElse i = DuplIDs.Count - 1 Then
                _App.Database.Execute("DELETE FROM tblDatenDuplikate WHERE ID_Duplikat IN (" & qry.ToString & ") AND ID_User=" & Application.User.ID_User)
                qry.Clear()
            End If

        Next

	End Sub

	''' <summary>
	''' Removes the selected records from the current user's duplicate list. With
	''' DeactivateForSearch, it also sets detail field 128 to 1 for each record and stamps
	''' Date_Changed. An empty collection returns before any statement runs.
	''' </summary>
	Private Sub Duplikate_Remove(oGUIDs As clsGUIDCollection, DeactivateForSearch As Boolean)

		If oGUIDs.Count = 0 Then Exit Sub

		Dim NewGUID_Detail As String
		Dim sQuery As String
		Dim ModificationTime As String

		Dim CheckedDataset As DataSet

		For Each SingleQuery In oGUIDs.Querys

			_App.Database.Execute("DELETE FROM tblDatenDuplikate WHERE GUID_Daten IN (" & SingleQuery & ") AND ID_User=" & _App.User.ID_User)

		Next

		If DeactivateForSearch = True Then

			' The timestamp is formatted once for the OLEDB connection, so every chunk receives
			' the same Date_Changed value.
			ModificationTime = FormatDate(Now, _App.Database.OLEDBConnection, False)

			For Each SingleQuery In oGUIDs.Querys

				'Setzen von Def_DublicateFrom
				_App.Database.Execute("UPDATE tblDetails SET Wert=1 WHERE ID_UF=128 AND GUID_Daten IN (" & SingleQuery & ")")

				' The preceding UPDATE only changes detail rows that already exist. This LEFT
				' OUTER JOIN returns a null GUID_Daten_Details for records lacking field 128, and
				' those records get a new row with Wert 1. GUIDs absent from tblDaten produce no
				' join row and receive nothing.
				CheckedDataset = _App.Database.GetDataset("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDetails.GUID_Daten AS GUID_Daten_Details FROM tblDaten LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten=tblDetails.GUID_Daten AND tblDetails.ID_UF=128 WHERE tblDaten.GUID_Daten IN (" & SingleQuery & ")")

				For Each row As DataRow In CheckedDataset.Tables(0).Rows

					If NZ(row("GUID_Daten_Details"), "").ToString = "" Then

						NewGUID_Detail = Guid.NewGuid.ToString

						'Hinzufügen eines neuen Detaildatensatzes
						_App.Database.Execute("INSERT INTO tblDetails (GUID_Details,ID_UF,UserItem,Wert,GUID_Daten) VALUES (" & FormatGUID(NewGUID_Detail, _App.Database.OLEDBConnection, ",", True) & ",128,NULL,1," & FormatGUID(NZ(row("GUID_Daten"), "").ToString, _App.Database.OLEDBConnection, ",", True) & ")")

					End If

				Next

				' The #TABELLE# placeholder lets one statement text be run against both tblDaten
				' and tblTrash. A record is therefore stamped whichever table holds it, inside the
				' current OLEDB transaction.
				sQuery = "UPDATE #TABELLE# SET Date_Changed=" & ModificationTime & " WHERE GUID_Daten IN (" & SingleQuery & ")"

				Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sQuery.Replace("#TABELLE#", "tblDaten"), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
				Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sQuery.Replace("#TABELLE#", "tblTrash"), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

			Next

		End If

	End Sub

	''' <summary>
	''' A denied right shows the returned message, or a default text when that is blank. Otherwise
	''' Date_Service_Upload is cleared only for service-flagged records that have no tblLockStatus
	''' entry with entity 1 and a lock type above 0.
	''' </summary>
	Private Sub ResetCloudUpload(oGUIDs As clsGUIDCollection)

		'Prüfung, ob Berechtigung zum Ändern von Datensätzen vorhanden ist
		Dim Message As String = ""
		If Application.User.HasRights(clsEnums.eUserRights.AlterDaten, "", Message, "") = False Then
			If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
			clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If

		For Each GUIDDatenQuery In oGUIDs.Querys

			_App.Database.Execute("UPDATE tblDaten SET Date_Service_Upload = NULL WHERE Flag_Service=1 AND GUID_Daten IN (" & GUIDDatenQuery & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

		Next

		RefreshList(False, 5, False)

	End Sub

	''' <summary>
	''' Uses the same service-flag and lock filter as ResetCloudUpload, but sets Flag_DownloadQuery
	''' to true. This method performs no rights check before writing.
	''' </summary>
	Private Sub ResetCloudDownload(oGUIDs As clsGUIDCollection)

		For Each GUIDDatenQuery In oGUIDs.Querys

			_App.Database.Execute("UPDATE tblDaten SET Flag_DownloadQuery = " & FormatBoolean(True, _App.Database.OLEDBConnection) & " WHERE Flag_Service=1 AND GUID_Daten IN (" & GUIDDatenQuery & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

		Next

		RefreshList(False, 5, False)

	End Sub

	''' <summary>
	''' Lets the user pick literature entries and links each one to every given record. The rights
	''' check sits inside the Using block, so the dialog is disposed on every exit. All of
	''' tblLiteratur is loaded, four columns are shown, and selection is keyed by GUID_Literatur
	''' with multiple picks allowed.
	''' </summary>
	Private Sub AddLiteraturMapping(GUIDs_Daten As List(Of String))

		Dim Daten As DataSet
		Dim BeobachtungenEdit As clsBeobachtungenEdit

		Using DialogAuswahl As New frmListSearch("", "")

			Dim Message As String

			With Application.User
				Const Rights As clsEnums.eUserRights = clsEnums.eUserRights.AlterDaten
				Message = ""
				If .HasRights(Rights, "", Message, "") = False Then

					If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
					clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

					Exit Sub

				End If
			End With

			Daten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur, Titel AS Titel, Untertitel AS Untertitel, Autor AS Autor, Jahr AS Jahr, Zeitschrift AS Zeitschrift, Verlag AS Verlag, Schlagwort AS Schlagwort, Journal AS Journal, Vermerk AS Vermerk, BandNr AS BandNr, Jahrgang AS Jahrgang, Heft AS Heft, Seiten AS Seiten FROM tblLiteratur", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

			Application.NetObjects.Functions.SetStyle_ListSearch(DialogAuswahl, Application)

			With DialogAuswahl

				.Text = "Literaturquelle hinzufügen"

				.HeaderTitle = "Literaturquelle hinzufügen"
				.Datatable = Daten.Tables(0)

				.VisibleColumns.Clear()

				.VisibleColumns.Add("Titel")
				.VisibleColumns.Add("Autor")
				.VisibleColumns.Add("Jahr")
				.VisibleColumns.Add("Zeitschrift")

				.MultiSelect = True
				.IndexColumn = "GUID_Literatur"

			End With

			' Cancel and an empty selection both dispose the dataset before returning, and nothing
			' is saved.
			If DialogAuswahl.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
				If Not Daten Is Nothing Then Daten.Dispose()
				Daten = Nothing
				Exit Sub
			End If

			If DialogAuswahl.SelectedValues.Count = 0 Then
				If Not Daten Is Nothing Then Daten.Dispose()
				Daten = Nothing
				Exit Sub
			End If

			' A single edit object bound to all target GUIDs applies every chosen literature entry
			' to all of them at once.
			BeobachtungenEdit = New clsBeobachtungenEdit(_App)

			With BeobachtungenEdit
				.GUID_Daten = GUIDs_Daten
			End With

			For Each Value In DialogAuswahl.SelectedValues

				' Blank selected values are skipped. The others are normalised with FormatGUID_Std
				' before saving.
				If Value.ToString.Trim = "" Then Continue For

				BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Literatur, FormatGUID_Std(Value.ToString), clsBeobachtungenEdit.eSpecialFunctions.None, "", "")

			Next

			If Not Daten Is Nothing Then Daten.Dispose()

		End Using

	End Sub

	''' <summary>
	''' A null or empty list returns without opening the editor. The editor receives an empty
	''' GUID_KorrekturElement together with the record GUIDs.
	''' </summary>
	Private Sub SetKorrekturElemente(GUIDs_Daten As List(Of String))

		If GUIDs_Daten Is Nothing Then Exit Sub

		If GUIDs_Daten.Count = 0 Then Exit Sub

		Using frm As New frmEditKorrekturElement

			With frm

				.Application = _App
				.GUID_KorrekturElement = ""
				.GUIDs_Daten = GUIDs_Daten

				.ShowDialog(Me)

			End With

		End Using

	End Sub

	''' <summary>
	''' Lets the user pick files and attaches each imported file to every given record. A file is
	''' skipped if its name is blank, it no longer exists or GetMimeType returns blank. Only files
	''' for which SetNewFile succeeds are counted, mapped and stored.
	''' </summary>
	Private Sub FilesAdd(GUIDs_Daten As List(Of String))

		Dim NewFiles As List(Of String)
		Dim NewFile As clsFile

		Dim Imported As Integer = 0
		Dim Message As String = ""

		If Not Application.User.HasRights(clsEnums.eUserRights.AlterDaten, "", Message, "") Then
			If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
			clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If

		NewFiles = _App.ShowOpenFileDialog("Dateien hinzufügen", cRegistryName, "LastOpenFile", "Alle Dateien|*.*;*.*", 1, True)

		If NewFiles.Count = 0 Then Exit Sub

		Cursor.Current = Cursors.WaitCursor

		For Each Filename In NewFiles

			If Filename.Trim = "" Then Continue For

			If Not IO.File.Exists(Filename) Then
				Continue For
			End If

			If GetMimeType(Filename).Trim = "" Then
				Continue For
			End If

			NewFile = New clsFile(_App)

			With NewFile
				If .SetNewFile(Filename, True, False) Then

					Imported += 1

					For Each GUID_Daten In GUIDs_Daten
						.FileMapping.ParentsAdd(GUID_Daten)
					Next

					.FileMapping.Store()

				End If
			End With

		Next

		Cursor.Current = Cursors.Default

		' Example: three chosen files, one missing and one without a MIME type, leave Imported at
		' 1 and show the singular message. Zero shows a warning instead.
		Select Case Imported
			Case 0
				clsTaskDialog.ZeigeMeldung(Nothing, "Keine Datei importiert", "Es konnte keine Datei importiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Case 1
				clsTaskDialog.ZeigeMeldung(Nothing, "Datei importiert", "Es wurde eine Datei importiert und zugewiesen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			Case Else
				clsTaskDialog.ZeigeMeldung(Nothing, "Dateien importiert", "Es wurden " & Imported & " Dateien importiert und zugewiesen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
		End Select

	End Sub

	''' <summary>
	''' The bar is allowed only if CanShowFilterBar holds and the grid's row count has not reached
	''' MaxListCount. Reaching the cap means the list does not hold every observation, so a filter
	''' would cover only the loaded rows.
	''' </summary>
	Private Sub RefreshShowFilterBar()

        Dim NewvalueShowFilterBar As Boolean = CanShowFilterBar

		If NewvalueShowFilterBar = True Then

            If GridGroupingControl.AnzahlZeilen = MaxListCount Then

            NewvalueShowFilterBar = False

            End If

		End If

        If NewvalueShowFilterBar Then
            GridGroupingControl.FilterBarModus = GridEx.eFilterBarModus.Extended
        End If

        GridGroupingControl.IsShowFilterBar = NewvalueShowFilterBar

		' Clearing filters when the bar is hidden stops leftover filter values from restricting
		' rows the user can no longer see.
		If GridGroupingControl.IsShowFilterBar = False And HasFilterBarValues = True Then
			ClearFilterBarFilters()
		End If

        ' The hint is shown only when filtering is allowed in principle but the bar stayed hidden.
        ' Its wording depends on whether FilterModus is AllObservations, and in every other case
        ' the label is hidden.
        If CanShowFilterBar = True And Not IsShowFilterBar Then

            If FilterModus = clsBeobachtungenList.eFilterModus.AllObservations Then
                HinweisZeigen("Filterzeile nicht aktiv, da nicht alle Beobachtungen in der Liste angezeigt werden.")
            Else
                HinweisZeigen("Filterzeile nicht aktiv, da nicht alle Beobachtungen des aktuellen Filters in der Liste angezeigt werden.")
            End If

        Else
			lblHinweis.Visible = False
        End If

	End Sub

    ''' <summary>
    ''' Sets the hint text and info icon, then makes the label visible. RefreshShowFilterBar hides
    ''' the label again when no hint applies.
    ''' </summary>
    Private Sub HinweisZeigen(Text As String)

        lblHinweis.Text = Text
        lblHinweis.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.InfoSmall)
        lblHinweis.Visible = True

    End Sub

    ''' <summary>
    ''' After the rights check, SearchFile picks an already stored file. That file is loaded by its
    ''' GUID, mapped to every given record and persisted with Store. Cancelling changes nothing.
    ''' </summary>
    Private Sub FilesSelect(GUIDs_Daten As List(Of String))

        Dim Message As String = ""
        Dim mFile As clsFile
        Dim GUID_File As String = ""

        If Application.User.HasRights(clsEnums.eUserRights.AlterDaten, "", Message, "") = False Then
            If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If SearchFile.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        GUID_File = SearchFile.GUID_File

        mFile = New clsFile(_App, GUID_File)

        With mFile
            For Each GUID_Daten In GUIDs_Daten
                .FileMapping.ParentsAdd(GUID_Daten)
            Next
            .FileMapping.Store()
        End With

    End Sub

    ''' <summary>
    ''' Writes the grid's data source to an XML file after checking the export right, with a blank
    ''' tab name defaulting to "Beobachtungen". Without a FileName, a save dialog asks for the path
    ''' and the choice is remembered in the registry.
    ''' </summary>
    Public Sub ExportXML(Optional ByVal FileName As String = "")

        Dim mSaveFileDialog As SaveFileDialog
        Dim mXMLDataset As Standard.BaseClasses.clsXMLDataset

        Dim HideColumns As New List(Of String)


		Dim Message As String = ""
		If Application.User.HasRights(clsEnums.eUserRights.ExportiereDaten, "", Message, "") = False Then
			If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
			clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If

        If _ExportTabName.Trim = "" Then
            _ExportTabName = "Beobachtungen"
        End If


		If FileName.Trim = "" Then

			mSaveFileDialog = New SaveFileDialog

			With mSaveFileDialog
				.Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
				.FilterIndex = 1
				FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXMLFile", "")
				' The registry holds the last full path. Only its directory seeds the dialog,
				' while the suggested name comes from _ExportFileName.
				If Not FileName = "" Then Dim pFile As New IO.FileInfo(FileName) : FileName = pFile.DirectoryName
				.InitialDirectory = FileName
				.FileName = _ExportFileName & ".xml"
				.Title = "Daten als XML-Datei speichern"
				.CheckPathExists = True
				.RestoreDirectory = True
				.DefaultExt = "*.xml"
				If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
				FileName = .FileName
				If FileName = "" Then Exit Sub
			End With

			' The registry is updated only when the dialog was used, so callers passing FileName
			' leave the stored path unchanged.
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXMLFile", FileName)

		End If

		Cursor.Current = Cursors.WaitCursor

		Try
			If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
		Catch oEx As IO.IOException
			' The file is still in use; the check below reports it.
		End Try

		' A file that survives the delete attempt cannot be overwritten, so the user is warned and
		' nothing is written.
		If IO.File.Exists(FileName) Then
			Cursor.Current = Cursors.Default
			clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht exportiert", "Die Daten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If

		' These four coordinate columns are passed as hidden columns to AddDataTable, which keeps
		' them out of the exported table.
		HideColumns.Add("X")
		HideColumns.Add("Y")

		HideColumns.Add("xWGS84")
		HideColumns.Add("yWGS84")

		mXMLDataset = New Standard.BaseClasses.clsXMLDataset

		mXMLDataset.DatasetName = _ExportFileName

		' The grid's DataSource is added as one table named _ExportTabName inside a dataset named
		' _ExportFileName.
		mXMLDataset.AddDataTable(_ExportTabName, GridGroupingControl.DataSource, HideColumns, False, False)

        ' The cursor is reset before each message, so the wait cursor does not remain while a
        ' dialog is open.
        If mXMLDataset.WriteXML(FileName, True) = False Then
            Cursor.Current = Cursors.Default
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht exportiert", "Die Daten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
		End If

		Cursor.Current = Cursors.Default
		clsTaskDialog.ZeigeMeldung(Nothing, "Daten exportiert", "Die Daten wurden exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

	End Sub

#End Region

End Class
End Namespace
