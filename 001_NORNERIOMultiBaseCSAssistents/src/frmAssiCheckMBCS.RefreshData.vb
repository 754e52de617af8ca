' Decides which data checks the wizard runs, validates the external data source chosen on the
' wizard pages, and shows a summary of that source. Check settings come either from stored form
' settings plus user check XML files, or from the rows of a saved check group in tblCheckItems.
' When the wizard tries to advance, BeforeNext validates the file or online access code and
' password. It then calls RefreshImportDBData, which guards the source for the current
' DatasourceModus_Extern and opens a file database only while RefreshDataBaseProperties reads its
' table counts into GridGrouping. DataBase, Dataset, Storage and the MBCSStorage values are shared
' by these steps.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class frmAssiCheckMBCS
	Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Eigenschaften"


#End Region

#Region "Steuerelemente-Ereignisse"


#End Region

#Region "Private Methoden"

	''' <summary>
	''' Rebuilds _UserChecks and the check boxes from one of two exclusive sources, chosen by
	''' txtCheckGroup.Value. The list is cleared first, so calling this again replaces the earlier
	''' checks instead of adding to them.
	''' </summary>
	Private Sub RefreshFormData()
		Dim sTemp As String

		Dim sFiles() As String
		Dim sValues() As String
		Dim sFile As String

		Dim oUserCheck As clsUserCheck
		Dim oUserChecks As clsUserChecks

		Dim bCheckInList As Boolean

		_UserChecks.Clear()

		' Both flags are reset here and no branch below sets them again.
		_Check_OrtstypHabitat = False
		_Check_UGsWerkvertrag = False

		' With "0", every setting falls back to "1" when nothing is stored, so on a first run each
		' standard check starts enabled (CBool("1") is True).
		If txtCheckGroup.Value = "0" Then
			chkCheckUpdatedItems.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_UpdatedItems", "1"))
			chkCheckLocationInBundesland.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_LocationInBundesland", "1"))
			chkCheckInalidOrSynonymSpecies.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidOrSynonymSpecies", "1"))
			chkCheckRequiredFields.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_RequiredFields", "1"))
			chkCheckInvalidRefListValues.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidRefListValues", "1"))
			chkCheckInvalidBiometricData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidBiometricData", "1"))

			' The buffer defaults to "1000"; a stored value that isn't a number leaves txtPuffer
			' unchanged instead of failing in CInt.
			sTemp = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_LocationInBundesland_Puffer", "1000")
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTemp.Trim) Then
				txtPuffer.Value = CInt(sTemp.Trim)
			End If

			' The setting holds pipe-separated paths, e.g. "a.xml|b.xml" gives two entries;
			' missing files and files that fail to load are skipped.
			sTemp = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserCheck_Files", "")
			If Not sTemp.Trim = "" Then
				sFiles = sTemp.Split("|")

				For Each sFile In sFiles
					If File.Exists(sFile) = False Then
						Continue For
					End If

					oUserChecks = New clsUserChecks
					If oUserChecks.LoadFromXML(sFile.Trim) = False Then
						Continue For
					End If

					' A loaded file is taken whole or not at all: if any of its checks has the
					' same FileName as a listed check (trimmed, case-insensitive), none of its
					' checks are added. For example, a listed "X.xml" and a new " x.XML " count as
					' equal. Exit For leaves only the inner loop, but once the flag is True it
					' stays True.
					bCheckInList = False

					For Each oUserCheck In _UserChecks
						For Each oUserCheck2 As clsUserCheck In oUserChecks.UserChecks
							If oUserCheck.FileName.Trim.ToLower = oUserCheck2.FileName.Trim.ToLower Then
								bCheckInList = True
								Exit For
							End If
						Next oUserCheck2
					Next oUserCheck

					If bCheckInList = False Then
						For Each oUserCheck2 As clsUserCheck In oUserChecks.UserChecks
							_UserChecks.Add(oUserCheck2)
						Next oUserCheck2
					End If
				Next sFile
			End If
		Else
			' With a check group, every box starts unchecked and the buffer returns to 1000; only
			' the item types found in the group's rows switch boxes back on.
			chkCheckUpdatedItems.Checked = False
			chkCheckLocationInBundesland.Checked = False
			chkCheckInalidOrSynonymSpecies.Checked = False
			chkCheckRequiredFields.Checked = False
			chkCheckInvalidRefListValues.Checked = False
			chkCheckInvalidBiometricData.Checked = False

			txtPuffer.Value = "1000"

			' Val then CLng turns the group value into a whole number before it is put into the
			' SQL: Val("12abc") gives 12, and text with no number gives 0. Rows flagged as deleted
			' are left out.
			Dim oDataSet As DataSet = Application.Database.GetDataset("SELECT * FROM tblCheckItems WHERE ID_CheckGroup=" & CLng(Val(txtCheckGroup.Value)) & " AND Flag_Deleted=0")

			For Each oRow As DataRow In oDataSet.Tables(0).Rows
				' NZ turns a null type into 0, and 0 or any unlisted type matches no case; type 1
				' also changes nothing.
				Select Case NZ(oRow.Item("ID_CheckItemType"), 0)
					Case 1: 'Abgeschlossen
					Case 2: 'Pflichtfelder
						chkCheckRequiredFields.Checked = True
					Case 3: 'Aktualisierte Werte
						chkCheckUpdatedItems.Checked = True
					Case 5: 'Arten
						chkCheckInalidOrSynonymSpecies.Checked = True
					Case 6: 'Wertelisten
						chkCheckInvalidRefListValues.Checked = True
					Case 7: 'Biometrie-Daten
						chkCheckInvalidBiometricData.Checked = True
					' These rows carry check definitions as XML text. Continue For here moves on
					' to the next row, so empty or unreadable XML drops only that row. Unlike the
					' file branch, no FileName comparison is made, and each row's checks are
					' appended as they are.
					Case 8, 9: 'Benutzerdefinierte Prüfung
						sTemp = CStr(NZ(oRow.Item("XMLValue"), ""))
						If sTemp.Trim = "" Then
							Continue For
						End If

						oUserChecks = New clsUserChecks
						If oUserChecks.LoadFromXMLContent(sTemp, "") = False Then
							Continue For
						End If

						For Each oUserCheck In oUserChecks.UserChecks
							_UserChecks.Add(oUserCheck)
						Next oUserCheck
					' DataValue holds pipe-separated key:value pairs and only the key "puffer"
					' (any case) is read, e.g. "Puffer:500|x:1" sets the buffer to 500. Pairs
					' without a colon are ignored. The box is checked even when DataValue is
					' empty.
					Case 4: 'Ort in [Puffer] [m] um Bundesland [X]
						sTemp = CStr(NZ(oRow.Item("DataValue"), ""))
						If Not sTemp.Trim = "" Then
							sFiles = sTemp.Split("|")

							For Each sFile In sFiles
								If sFile.Trim = "" Then
									Continue For
								End If

								sValues = sFile.Split(":")
								If sValues.Length > 1 Then
									Select Case sValues(0).Trim.ToLower
										Case "Puffer".ToLower
											If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValues(1)) Then
												txtPuffer.Value = sValues(1)
											End If
									End Select
								End If
							Next sFile
						End If

						chkCheckLocationInBundesland.Checked = True
				End Select
			Next oRow

		End If
	End Sub

	''' <summary>
	''' Returns an empty string when the access code in txt_ID_Storage exists and, for a protected
	''' storage, the typed password matches. Otherwise it returns the German message for the first
	''' failed test. Both inputs are trimmed, and the password is checked only when HasPassword is
	''' True.
	''' </summary>
	Private Function CheckOnlineStorage() As String
		Dim sReturn As String = ""

		If Not Storage.ExistStorage(txt_ID_Storage.Text.Trim) Then
			Return "Der eingegebene Zugangscode ist nicht gültig."
		End If

		If Storage.HasPassword(txt_ID_Storage.Text.Trim) Then
			If Not Storage.CheckPassword(txt_ID_Storage.Text.Trim, txt_Storage_Password.Text.Trim) Then
				Return "Das eingegebene Kennwort ist ungültig."
			End If
		End If

		Return sReturn
	End Function

	''' <summary>
	''' Each mode has its own readiness guard before the preview is read. A file database needs a
	''' connection object, an export dataset must be named "MultiBaseCS_Datenbank" (any case), and
	''' online storage needs an access code. A mode value not listed passes with no guard.
	''' </summary>
	Private Sub RefreshImportDBData()
		' Datenvorschau laden
		Select Case DatasourceModus_Extern
			Case clsEnums.eMBCEDataSourceModus.DataBase
				If DataBase Is Nothing Then Exit Sub
				If DataBase.OLEDBConnection Is Nothing Then Exit Sub

				DataBase.OpenConnection()
			Case clsEnums.eMBCEDataSourceModus.Dataset
				If Not Dataset.DataSetName.Trim.ToLower = "MultiBaseCS_Datenbank".ToLower Then Exit Sub
			Case clsEnums.eMBCEDataSourceModus.Online
				If MBCSStorage_ID_Storage.Trim = "" Then Exit Sub
		End Select

		UseWaitCursor = True
		Cursor = Cursors.WaitCursor

		' In database mode the connection opened above stays open for the DCount calls and is
		' closed below.
		RefreshDataBaseProperties()

		UseWaitCursor = False
		Cursor = Cursors.Default

		Select Case DatasourceModus_Extern
			Case clsEnums.eMBCEDataSourceModus.DataBase
				DataBase.CloseConnection()
			Case clsEnums.eMBCEDataSourceModus.Dataset
			Case clsEnums.eMBCEDataSourceModus.Online
		End Select

	End Sub

	''' <summary>
	''' Builds a name/value table with file name or access code, creation date as dd.MM.yyyy and row
	''' counts of nine tables, then binds it to GridGrouping. Clearing the data source first leaves
	''' the grid empty if the method returns early because the connection is missing.
	''' </summary>
	Private Sub RefreshDataBaseProperties()
		Dim oPropertiesDataTable As New clsPropertiesDataTable
		Dim iCount As Integer = 0

		GridGrouping.DataSource = Nothing

		With oPropertiesDataTable
			Select Case DatasourceModus_Extern
				Case clsEnums.eMBCEDataSourceModus.DataBase
					' MultiBaseCS Datenbank
					If DataBase Is Nothing Then Exit Sub
					If DataBase.OLEDBConnection Is Nothing Then Exit Sub

					.AddItem("Dateiname", Path.GetFileName(DataBase.DataBasePath))
					.AddItem("Erstellungsdatum", File.GetCreationTime(DataBase.DataBasePath).ToString("dd.MM.yyyy"))

					.AddItem("Ursprung: Datenbank", DataBase.Parameter.DataBaseName)
					' DCount with "*" and empty criteria counts every row of the table. It uses
					' the connection opened by RefreshImportDBData and the database's current
					' transaction.
					.AddItem("Anzahl Beobachtungen", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
					.AddItem("Anzahl Zusatzfelder", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
					.AddItem("Anzahl Orte", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
					.AddItem("Anzahl Ortsdetails", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrieDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
					.AddItem("Anzahl Regionen", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblRegionen", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
					.AddItem("Anzahl Beobachter", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblBeobachter", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
					.AddItem("Anzahl Herkunfts-Einträge", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblHerkunft", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
					.AddItem("Anzahl FFH-Bewertungen (Arten)", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFFHBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
					.AddItem("Anzahl FFH-Bewertungen (LRT)", _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True))
				Case clsEnums.eMBCEDataSourceModus.Dataset
					' MultiBaseCS Exportdatei
					.AddItem("Dateiname", Path.GetFileName(Dataset.LoadedFileName))
					.AddItem("Erstellungsdatum", File.GetCreationTime(Dataset.LoadedFileName).ToString("dd.MM.yyyy"))

					' iCount is reset before each table, so a table missing from the export shows
					' 0 instead of the previous table's count.
					iCount = 0
					If Dataset.ContainsTable("tblDaten") Then iCount = Dataset.GetTable("tblDaten").Rows.Count
					.AddItem("Anzahl Beobachtungen", iCount)

					iCount = 0
					If Dataset.ContainsTable("tblDetails") Then iCount = Dataset.GetTable("tblDetails").Rows.Count
					.AddItem("Anzahl Zusatzfelder", iCount)

					iCount = 0
					If Dataset.ContainsTable("tblGeometrie") Then iCount = Dataset.GetTable("tblGeometrie").Rows.Count
					.AddItem("Anzahl Orte", iCount)

					iCount = 0
					If Dataset.ContainsTable("tblGeometrieDetails") Then iCount = Dataset.GetTable("tblGeometrieDetails").Rows.Count
					.AddItem("Anzahl Ortsdetails", iCount)

					iCount = 0
					If Dataset.ContainsTable("tblRegionen") Then iCount = Dataset.GetTable("tblRegionen").Rows.Count
					.AddItem("Anzahl Regionen", iCount)

					iCount = 0
					If Dataset.ContainsTable("tblBeobachter") Then iCount = Dataset.GetTable("tblBeobachter").Rows.Count
					.AddItem("Anzahl Beobachter", iCount)

					iCount = 0
					If Dataset.ContainsTable("tblHerkunft") Then iCount = Dataset.GetTable("tblHerkunft").Rows.Count
					.AddItem("Anzahl Herkunfts-Einträge", iCount)

					iCount = 0
					If Dataset.ContainsTable("tblFFHBewertung") Then iCount = Dataset.GetTable("tblFFHBewertung").Rows.Count
					.AddItem("Anzahl FFH-Bewertungen (Arten)", iCount)

					iCount = 0
					If Dataset.ContainsTable("tblFFHLRTBewertung") Then iCount = Dataset.GetTable("tblFFHLRTBewertung").Rows.Count
					.AddItem("Anzahl FFH-Bewertungen (LRT)", iCount)
				Case clsEnums.eMBCEDataSourceModus.Online
					' MultiBaseCS Online-Speicher

					.AddItem("Zugangscode", MBCSStorage_ID_Storage)
					' Each value here is a separate storage call with the same access code and
					' password, which BeforeNext has already validated.
					.AddItem("Erstellungsdatum", Storage.GetCreateDate(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword).ToString("dd.MM.yyyy"))

					.AddItem("Ursprung: Datenbank", Storage.GetDataBaseName(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))
					.AddItem("Beschreibung", Storage.GetDescription(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))
					.AddItem("Anzahl Beobachtungen", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDaten", ""))
					.AddItem("Anzahl Zusatzfelder", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDetails", ""))
					.AddItem("Anzahl Orte", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblGeometrie", ""))
					.AddItem("Anzahl Ortsdetails", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblGeometrieDetails", ""))
					.AddItem("Anzahl Regionen", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblRegionen", ""))
					.AddItem("Anzahl Beobachter", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblBeobachter", ""))
					.AddItem("Anzahl Herkunfts-Einträge", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblHerkunft", ""))
					.AddItem("Anzahl FFH-Bewertungen (Arten)", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblFFHBewertung", ""))
					.AddItem("Anzahl FFH-Bewertungen (LRT)", Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblFFHLRTBewertung", ""))
			End Select
		End With

		' The columns get fixed widths of 200 and 323. With both scroll bars disabled, rows beyond
		' the visible area can't be reached.
		GridGrouping.SetDataSource(oPropertiesDataTable.DataTable, True, True)

		GridGrouping.TableDescriptor.Columns(0).Width = 200
		GridGrouping.TableDescriptor.Columns(1).Width = 323

		GridGrouping.TableControl.HScrollBar.Enabled = False
		GridGrouping.TableControl.VScrollBar.Enabled = False
	End Sub

	''' <summary>
	''' Sets Cancel as the dialog result before closing, so the caller can tell an aborted wizard
	''' from a finished one.
	''' </summary>
	Private Sub WizardControl_CancelClick(sender As Object, e As EventArgs) Handles WizardControl.Cancel
		DialogResult = DialogResult.Cancel
		Close()
	End Sub

	''' <summary>
	''' Validates the current page before the wizard moves on; setting e.Cancel keeps the wizard on
	''' that page. Each failure restores the normal cursor before the message box, so the box
	''' doesn't appear under the wait cursor.
	''' </summary>
	Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
		Select Case WizardControl.SelectedPage.Name
			Case Page_Filename.Name
				UseWaitCursor = True
				Cursor = Cursors.WaitCursor

				' Überprüfen, ob die Datei existiert
				If File.Exists(txtFile.Value.Trim) = False Then
					UseWaitCursor = False
					Cursor = Cursors.Default
					MessageBox.Show("Bitte geben Sie eine MultiBaseCS-Datenbank an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					e.Cancel = True
					Exit Sub
				End If

				' The preview is refreshed only after the file exists and SetImportDataBase
				' reports that it opened. Otherwise the user stays on the file page.
				If _App.NetObjects.Functions.SetImportDataBase(_App, txtFile.Value.Trim, False, _DataBase, _Dataset, True, "") = False Then
					UseWaitCursor = False
					Cursor = Cursors.Default
					MessageBox.Show("Die angegebene MultiBaseCS-Datenbank konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					e.Cancel = True
					Exit Sub
				End If

				RefreshImportDBData()
			Case Page_MBCS_Storage.Name
				UseWaitCursor = True
				Cursor = Cursors.WaitCursor

				' Überprüfen, ob Zugangscode gültig ist
				If MBCSStorage_ID_Storage.Trim = "" Then
					UseWaitCursor = False
					Cursor = Cursors.Default
					MessageBox.Show("Bitte geben Sie einen Zugangscode für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					e.Cancel = True
					Exit Sub
				End If

				' The tests run in order: the code is present, the storage exists, then the
				' password is checked only for a protected storage. First it must be non-empty,
				' then valid.
				If Storage.ExistStorage(MBCSStorage_ID_Storage) = False Then
					UseWaitCursor = False
					Cursor = Cursors.Default
					MessageBox.Show("Der eingegebene Zugangscode ist ungültig." & vbNewLine & vbNewLine & "Bitte geben Sie einen gültigen Zugangscode für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					e.Cancel = True
					Exit Sub
				End If

				' Überprüfen, ob ein Kennwort existiert und gültig ist
				If Storage.HasPassword(MBCSStorage_ID_Storage) Then
					If MBCSStorage_StoragePassword.Trim = "" Then
						UseWaitCursor = False
						Cursor = Cursors.Default
						MessageBox.Show("Dieser MultiBaseCS Online-Speicher ist kennwortgeschützt." & vbNewLine & vbNewLine & "Bitte geben Sie das Kennwort für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						e.Cancel = True
						Exit Sub
					End If

					If Storage.CheckPassword(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword) = False Then
						UseWaitCursor = False
						Cursor = Cursors.Default
						MessageBox.Show("Das eingegebene Kennwort ist ungültig." & vbNewLine & vbNewLine & "Bitte geben Sie das gültige Kennwort für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						e.Cancel = True
						Exit Sub
					End If
				End If

				RefreshImportDBData()
			' The comparison checks for observations, observers and species can run against the
			' current database only when an external comparison database is enabled. Once external
			' comparison is enabled, a connection string is required, whichever boxes are checked.
			Case Page_Properties.Name
				If chkCheckCompareDBBeobachtungen.Checked = True OrElse chkCheckCompareDBBeobachter.Checked = True OrElse chkCheckCompareDBArten.Checked = True Then
					If IsCheckInternDataBase = True Then
						If Check_CompareDBExtern = False Then
							UseWaitCursor = False
							Cursor = Cursors.Default
							MessageBox.Show("Daten der aktuellen Datenbank können nur gegen eine externe Vergleichsdatenbank geprüft werden." & vbNewLine & vbNewLine & "Bitte geben Sie eine Datenbankverbindung für die externe Vergleichsdatenbank an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
							e.Cancel = True
							Exit Sub
						End If
					End If
				End If

				If Check_CompareDBExtern = True Then
					If Check_CompareDBExternConnectionString.Trim = "" Then
						UseWaitCursor = False
						Cursor = Cursors.Default
						MessageBox.Show("Es wurde keine Datenbankverbindung für die Vergleichsdatenbank angegeben." & vbNewLine & vbNewLine & "Bitte geben Sie eine Datenbankverbindung für die externe Vergleichsdatenbank an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						e.Cancel = True
						Exit Sub
					End If
				End If
		End Select

		' This is reached when the page passed validation or isn't one of the pages checked here,
		' and it restores the cursor in both cases.
		UseWaitCursor = False
		Cursor = Cursors.Default
	End Sub

#End Region

#Region "Ereignisse"

	''' <summary>
	''' Sizes the description label to the panel width minus 30 logical units and a height of 35.
	''' LogicalToDeviceUnits converts both to device pixels, so the layout holds at higher DPI
	''' settings.
	''' </summary>
	Private Sub frmAssiImportMBCS_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
	End Sub

#End Region

End Class
