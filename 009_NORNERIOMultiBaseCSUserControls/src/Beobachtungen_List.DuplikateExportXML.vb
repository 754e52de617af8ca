' These are the actions of the observation list control that work on marked records: moving
' duplicates to the bin, clearing duplicate marks, queuing the cloud upload or download again,
' attaching literature sources, correction elements and files, and exporting the grid's data as
' XML. The actions that take a clsGUIDCollection loop over its Querys, which yields
' comma-separated GUID lists, and run one SQL statement per list against the application's shared
' database through _App. Several actions first check the current user's rights and show a warning
' when they are missing. The two cloud actions finish with RefreshList. RefreshShowFilterBar
' decides whether the grid's filter row may be shown and sets the header notice to match.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

#Region "Private Declarations"

#End Region

#Region "Functions"

    ''' <summary>
    ''' Opens a modal prompt input dialog set up with the database's DBMS and three info lines.
    ''' These lines tell the user that the expected answer is a hint sentence plus an SQL clause,
    ''' and that the result is to be pasted into an AI chat service. Nothing is read back from the
    ''' dialog after it closes.
    ''' </summary>
    Private Sub CreateKIPrompt()
        Dim oFrm As New DevEx.frmPromptInput

        oFrm.DBMS = Me.Application.Database.DBMS
        oFrm.InfoLine1 = "Erwartete Antwort: Hinweissatz + SQL-Klausel im Codeblock."
        oFrm.InfoLine2 = "Ergebnis kopieren und in ChatGPT (oder eine andere KI) einfügen."
        oFrm.InfoLine3 = "chatgpt.com, claude.ai, copilot.microsoft.com, gemini.google.com (o. ä.)"
        oFrm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Löscht die Duplikate für die markierten Beobachtungen in MultiBaseCS_Transfer
    ''' </summary>
    Private Sub Duplikate_Delete(ByVal oGUIDs As clsGUIDCollection)
        ' For each GUID batch, finds the current user's duplicate groups and collects every group
        ' member except one. After a confirmation it raises MoveItemsToBasket with the collected
        ' GUIDs, then deletes the rows of the processed groups from tblDatenDuplikate.
        ' lID_Duplikate lives across all batches, so the final delete covers each group once.
        Dim sQuery As New Text.StringBuilder
        Dim sList_Duplikate As New List(Of String)
        Dim oDataset As DataSet
        Dim iID_Duplikat As Integer = 0
        Dim lID_Duplikate As New List(Of Integer)
        Dim bSkipGroup As Boolean = False
        Dim sMessage As String
        Dim oUser As clsUser
        Dim sList_Daten As String

        ' Userrechte prüfen
        oUser = Me.Application.User
        ' If edit rights are missing, the method ends silently. The rights message is passed as an
        ' empty string and never shown, unlike the other actions in this class.
        If Not oUser.HasRights(clsEnums.eUserRights.eEdit, "", "") Then
            Exit Sub
        End If

        ' Duplikate der markierten Beobachtungen ermitteln
        ' -------------------------------------------------------------------------
        For Each sList_Daten In oGUIDs.Querys

            ' The builder is reused for every batch, and iID_Duplikat is reset so that the first
            ' grouped row of each batch always opens a new group.
            sQuery.Clear()
            iID_Duplikat = 0
            ' The inner subquery finds the group IDs of the marked records. The outer query then
            ' returns every member of those groups, unmarked ones included. It sorts by
            ' ID_Duplikat so that the members of a group arrive together, which the row loop below
            ' relies on to tell groups apart.
            sQuery.Append("SELECT GUID_Daten AS GUID_Daten, ID_Duplikat AS ID_Duplikat FROM tblDatenDuplikate WHERE ID_User=" & Me.Application.User.ID_User & " AND ")
            sQuery.Append("ID_Duplikat IN (")
            sQuery.Append("SELECT DISTINCT ID_Duplikat FROM tblDatenDuplikate WHERE ID_User=" & Me.Application.User.ID_User & " AND ")
            sQuery.Append("GUID_Daten IN (" & sList_Daten & ")")
            sQuery.Append(") ORDER BY ID_Duplikat")
            oDataset = Me.Application.Database.GetDataset(sQuery.ToString)

            For Each CurRow As DataRow In oDataset.Tables(0).Rows
                ' NZ turns a null group ID into 0. Such rows neither open a group nor get
                ' collected.
                If (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CurRow("ID_Duplikat"), 0) = 0) Then
                    ' keine Duplikate
                ElseIf (iID_Duplikat <> NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CurRow("ID_Duplikat"), 0)) Then
                    ' neues Duplikat
                    iID_Duplikat = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CurRow("ID_Duplikat"), 0)
                    ' The first row of each duplicate group only records the group ID and is not
                    ' collected, so one member per group stays while the others go to the bin.
                    ' Example: rows (7,A),(7,B),(9,C),(9,D) collect B and D.
                    ' A group already met in an earlier batch is skipped as a whole, so its kept
                    ' row is not collected there.
                    bSkipGroup = lID_Duplikate.Contains(iID_Duplikat)
                    If Not bSkipGroup Then lID_Duplikate.Add(iID_Duplikat)
                ElseIf Not bSkipGroup Then
                    ' aktuelles Duplikat
                    sList_Duplikate.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CurRow("GUID_Daten"), "").ToString))
                End If
            Next

        Next

        ' Sicherheitsabfrage
        ' -------------------------------------------------------------------------
        If sList_Duplikate.Count = 1 Then
            ' single
            sMessage = "Sie beabsichtigen 1 Duplikat in den Papierkorb zu verschieben?"
            sMessage &= vbNewLine & vbNewLine
            sMessage &= "Möchten Sie den Vorgang fortsetzen?"
            ' Any answer other than Yes ends the method before the event is raised or any table is
            ' changed.
            If Windows.Forms.MessageBox.Show(sMessage, Me.Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        Else
            ' plural
            sMessage = "Sie beabsichtigen " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(sList_Duplikate.Count) & " Duplikate in den Papierkorb zu verschieben?"
            sMessage &= vbNewLine & vbNewLine
            sMessage &= "Möchten Sie den Vorgang fortsetzen?"
            ' A count of zero also lands in this branch, so the user is asked about moving 0
            ' Duplikate. Confirming then raises the event with an empty list.
            If Windows.Forms.MessageBox.Show(sMessage, Me.Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        ' Duplikate aus der Sammlung löschen
        ' -------------------------------------------------------------------------
        RaiseEvent MoveItemsToBasket(sList_Duplikate)

        ' Duplikate aus der Tabelle tblDatenDuplikate löschen
        ' -------------------------------------------------------------------------
        sQuery.Clear()
        ' Deletes group rows in chunks. IDs are appended comma-separated, and a DELETE runs once
        ' the text passes MaxQueryLength or the last ID is reached, after which the builder is
        ' cleared. Example: IDs 7 and 9 with a large limit give one statement with IN (7,9). An
        ' empty list skips the loop, so no DELETE runs.
        For iCount As Integer = 0 To lID_Duplikate.Count - 1

            If (sQuery.Length > 0) Then sQuery.Append(",")
            sQuery.Append(lID_Duplikate.Item(iCount))

            ' The length check runs after the append, so one chunk can end slightly longer than
            ' MaxQueryLength. Every delete is limited to the current user's rows.
            If (sQuery.Length > _App.Database.MaxQueryLength) Or (iCount = lID_Duplikate.Count - 1) Then
                _App.Database.Execute("DELETE FROM tblDatenDuplikate WHERE ID_Duplikat IN (" & sQuery.ToString() & ") AND ID_User=" & Me.Application.User.ID_User)
                sQuery.Clear()
            End If

        Next

    End Sub

    ''' <summary>
    ''' Löscht die Markierungen als Duplikate.
    ''' </summary>
    Private Sub Duplikate_Remove(ByVal oGUIDs As clsGUIDCollection, ByVal DeactivateForSearch As Boolean)
        ' Deletes the current user's duplicate-mark rows for the marked records. When
        ' DeactivateForSearch is True, it also makes sure each record has detail field 128 set to
        ' 1 and stamps the current date into Date_Changed. No rights check is made here.
        Dim sQuery As String
        Dim sList_Daten As String
        Dim sGUID_Details As String
        Dim sDate As String
        Dim oDataset As DataSet

        ' Markierung als Duplikate löschen
        ' -------------------------------------------------------------------------
        If (oGUIDs.Count = 0) Then Exit Sub
        ' Only rows whose GUID_Daten is marked are deleted. Other members of the same groups keep
        ' their rows.
        For Each sList_Daten In oGUIDs.Querys
            _App.Database.Execute("DELETE FROM tblDatenDuplikate WHERE GUID_Daten IN (" & sList_Daten & ") AND ID_User=" & _App.User.ID_User)
        Next

        ' für die Suche deaktivieren
        ' -------------------------------------------------------------------------
        If (DeactivateForSearch = True) Then

            ' The timestamp is formatted once for the connection's SQL syntax, so every batch gets
            ' the same value.
            sDate = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection)
            For Each sList_Daten In oGUIDs.Querys

                ' First, existing detail rows for field 128 are set to 1. The LEFT OUTER JOIN then
                ' shows which records still have no such row, because GUID_Daten_Details comes
                ' back null for them. Each of those gets a row inserted, so every marked record
                ' ends with Wert 1.
                _App.Database.Execute("UPDATE tblDetails SET Wert=1 WHERE ID_UF=128 AND GUID_Daten IN (" & sList_Daten & ")")
                oDataset = _App.Database.GetDataset("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDetails.GUID_Daten AS GUID_Daten_Details FROM tblDaten LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten=tblDetails.GUID_Daten AND tblDetails.ID_UF=128 WHERE tblDaten.GUID_Daten IN (" & sList_Daten & ")")

                For Each CurRow As DataRow In oDataset.Tables(0).Rows
                    If (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CurRow("GUID_Daten_Details"), "").ToString = "") Then
                        sGUID_Details = Guid.NewGuid.ToString
                        ' Each inserted detail row gets a freshly generated GUID, with UserItem
                        ' left NULL. Both GUIDs are formatted for the connection with a trailing
                        ' comma separator.
                        _App.Database.Execute("INSERT INTO tblDetails (GUID_Details,ID_UF,UserItem,Wert,GUID_Daten) VALUES (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Details, _App.Database.OLEDBConnection, ",") & ",128,NULL,1," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CurRow("GUID_Daten"), "").ToString, _App.Database.OLEDBConnection, ",") & ")")
                    Else
                        ' already defined
                    End If
                Next

                ' aktualisieren der Tabelle "Bearbeitungsdatum"
                ' -------------------------------------------------------------------------
                sQuery = "UPDATE #TABELLE# SET Date_Changed=" & sDate & " WHERE GUID_Daten IN (" & sList_Daten & ")"
                ' One statement template is run twice, once with #TABELLE# replaced by tblDaten
                ' and once by tblTrash, on the database's connection and transaction. Matching
                ' records in either table get the new date.
                Me.Application.NetObjects.Access.Execute(Me.Application.Database.OLEDBConnection, sQuery.Replace("#TABELLE#", "tblDaten"), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction)
                Me.Application.NetObjects.Access.Execute(Me.Application.Database.OLEDBConnection, sQuery.Replace("#TABELLE#", "tblTrash"), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction)

            Next

        End If

    End Sub

    ''' <summary>
    ''' Den Cloud-Upload je markierten Beobachtung wiederholen
    ''' </summary>
    Private Sub ResetCloudUpload(ByVal oGUIDs As clsGUIDCollection)
        ' Clears Date_Service_Upload for marked records that have Flag_Service=1 and no
        ' tblLockStatus entry for entity 1 with a lock type above 0. It then refreshes the list.
        Dim sMessage As String = ""
        Dim sList_Daten As String

        ' HasRights can fill sMessage with a reason. A default German text is used when it comes
        ' back blank.
        If Me.Application.User.HasRights(clsEnums.eUserRights.eEdit, "", sMessage) = False Then
            If sMessage.Trim = "" Then sMessage = "Sie besitzen keine Berechtigung für diese Aktion."
            Windows.Forms.MessageBox.Show(sMessage, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        For Each sList_Daten In oGUIDs.Querys
            _App.Database.Execute("UPDATE tblDaten SET Date_Service_Upload = NULL WHERE Flag_Service=1 AND GUID_Daten IN (" & sList_Daten & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
        Next

        RefreshList(False, , False)

    End Sub

    ''' <summary>
    ''' Fits all column widths to their content, capped at MaxColumnWidth, by handing the call on to
    ''' the grid.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer)
        Me.GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
    End Sub

    ''' <summary>
    ''' Same fitting, but only the rows between top_rowIndex and bottom_rowindex are measured.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, top_rowIndex As Integer, bottom_rowindex As Integer)

        Me.GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, top_rowIndex, bottom_rowindex)

    End Sub

    ''' <summary>
    ''' Den Cloud-Download je markierten Beobachtung auf JA setzen
    ''' </summary>
    Private Sub ResetCloudDownload(ByVal oGUIDs As clsGUIDCollection)
        ' Sets Flag_DownloadQuery to true under the same service and lock conditions as
        ' ResetCloudUpload, then refreshes the list. No rights check is made here. FormatBoolean
        ' writes True in the connection's SQL syntax.
        Dim sList_Daten As String

        For Each sList_Daten In oGUIDs.Querys
            _App.Database.Execute("UPDATE tblDaten SET Flag_DownloadQuery = " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " WHERE Flag_Service=1 AND GUID_Daten IN (" & sList_Daten & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
        Next

        RefreshList(False, , False)

    End Sub

    ''' <summary>
    ''' Literaturquellen einer Beobachtung hinzufügen
    ''' </summary>
    Private Sub AddLiteraturMapping(ByVal GUIDs_Daten As List(Of String))
        ' Loads every row of tblLiteratur and shows it in a multi-select pick list keyed by
        ' GUID_Literatur, with four visible columns. Each chosen source is then saved as a
        ' LiteraturMapping for all the given records through one clsBeobachtungenEdit.
        Dim sMessage As String = ""
        Dim oTmpDS As DataSet
        Dim oSelectValuesFrm As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")

        If Me.Application.User.HasRights(clsEnums.eUserRights.eEdit, "", sMessage) = False Then
            If sMessage.Trim = "" Then sMessage = "Sie besitzen keine Berechtigung für diese Aktion."
            Windows.Forms.MessageBox.Show(sMessage, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Literaturquellen selektieren
        oTmpDS = Me._App.NetObjects.Access.GetDataSet(Me._App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur, Titel AS Titel, Untertitel AS Untertitel, Autor AS Autor, Jahr AS Jahr, Zeitschrift AS Zeitschrift, Verlag AS Verlag, Schlagwort AS Schlagwort, Journal AS Journal, Vermerk AS Vermerk, BandNr AS BandNr, Jahrgang AS Jahrgang, Heft AS Heft, Seiten AS Seiten FROM tblLiteratur", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True)

        ' prepare DataGrid to show filter values
        Me.Application.NetObjects.Functions.SetStyle_ListSearch(oSelectValuesFrm, Me.Application)
        With oSelectValuesFrm
            .Text = "Literaturquelle hinzufügen"
            .HeaderTitle = "Literaturquelle hinzufügen"
            .Datatable = oTmpDS.Tables(0)
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Titel")
            .VisibleColumns.Add("Autor")
            .VisibleColumns.Add("Jahr")
            .VisibleColumns.Add("Zeitschrift")
            .MultiSelect = True
            .IndexColumn = "GUID_Literatur"
        End With

        ' Literaturquelle auswählen
        If oSelectValuesFrm.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            ' When the dialog is cancelled, the dataset and form are disposed and nothing is
            ' saved.
            oTmpDS?.Dispose()
            oTmpDS = Nothing
            oSelectValuesFrm.Dispose()
            oSelectValuesFrm = Nothing
            Exit Sub
        End If

        ' Confirming with no selection ends the same way as a cancel.
        If oSelectValuesFrm.SelectedValues.Count <= 0 Then
            oTmpDS?.Dispose()
            oTmpDS = Nothing
            oSelectValuesFrm.Dispose()
            oSelectValuesFrm = Nothing
            Exit Sub
        End If

        Dim oBeo As New clsBeobachtungenEdit(Me._App)
        With oBeo
            ' The whole record list is set once, so each SaveData call below applies one source to
            ' every given record.
            .GUID_Daten = GUIDs_Daten
        End With

        ' Literaturquellen hinzufügen
        For Each Element In oSelectValuesFrm.SelectedValues

            ' Blank selections are skipped. The others are normalised with FormatGUID_Std before
            ' saving.
            If Element.ToString.Trim = "" Then Continue For
            oBeo.SaveData(clsEnums.eEditDataField.LiteraturMapping, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Element.ToString()))

        Next

    End Sub

    ''' <summary>
    ''' Korrekturelemente einer Beobachtung hinzufügen
    ''' </summary>
    Private Sub SetKorrekturElemente(ByVal GUIDs_Daten As List(Of String))
        ' A null or empty record list ends the method silently, before any rights check. The right
        ' checked here is EditKorrekturItems instead of HasRights.
        Dim sMessage As String = ""
        Dim oFrm As frmEditKorrekturElement

        If GUIDs_Daten Is Nothing Then Exit Sub
        If GUIDs_Daten.Count = 0 Then Exit Sub

        If Me.Application.User.EditKorrekturItems = False Then
            sMessage = "Sie besitzen keine Berechtigung für diese Aktion."
            Windows.Forms.MessageBox.Show(sMessage, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' stellen Sie das EditControl dar
        oFrm = New frmEditKorrekturElement
        With oFrm
            .Application = Me._App
            ' The dialog gets an empty element GUID and the record list. All saving is left to the
            ' dialog.
            .GUID_KorrekturElement = ""
            .GUIDs_Daten = GUIDs_Daten
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' neuen Datei zuordnen (Mapping)
    ''' </summary>
    Private Sub FilesAdd(ByVal GUIDs_Daten As List(Of String))
        ' Each chosen file that exists and has a known MIME type is stored through
        ' clsFile.SetNewFile and linked to every given record. The number of successes decides the
        ' closing message.
        Dim sSelectedFiles As List(Of String)
        Dim oFile As clsFile
        Dim iAnzahl As Integer = 0
        Dim sMessage As String = ""

        If Me.Application.User.HasRights(clsEnums.eUserRights.eEdit, "", sMessage) = False Then
            If sMessage.Trim = "" Then sMessage = "Sie besitzen keine Berechtigung für diese Aktion."
            Windows.Forms.MessageBox.Show(sMessage, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        sSelectedFiles = _App.ShowOpenFileDialog("Dateien hinzufügen", cRegistryName, "LastOpenFile", "Alle Dateien|*.*;*.*", 1, True)
        ' An empty selection ends the method before the wait cursor is set.
        If sSelectedFiles.Count = 0 Then Exit Sub

        ' Dateien in der Datenbank speichern
        ' -------------------------------------------------------------------------
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        For Each sFile As String In sSelectedFiles

            ' prüfen, ob die Datei bereits oder noch vorhanden ist
            If sFile.Trim = "" Then Continue For
            If System.IO.File.Exists(sFile) = False Then Continue For
            ' Files for which GetMimeType returns blank are skipped silently and are not counted.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GetMimeType(sFile).Trim = "" Then Continue For

            ' jetzt kann die Datei übertragen werden
            oFile = New clsFile(_App)

            With oFile
                ' The count goes up, and mappings are added and stored, only when SetNewFile
                ' returns True. Example: with three files, one missing and one failing SetNewFile,
                ' iAnzahl ends at 1 and the "eine Datei" message appears.
                If .SetNewFile(sFile) = True Then

                    iAnzahl += 1

                    ' now the file mapping maintenance
                    For Each CurGUID_Daten As String In GUIDs_Daten
                        .FileMapping.ParentsAdd(CurGUID_Daten)
                    Next
                    ' Store runs once per file, after all parent records have been added.
                    .FileMapping.Store()

                End If
            End With

        Next

        ' Cursor and displaying the number of successfully imported images
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        ' A count of 0 shows a warning, 1 uses the singular text, and anything higher puts the
        ' number into the plural text.
        Select Case iAnzahl

            Case 0
                Windows.Forms.MessageBox.Show("Es konnte keine Datei importiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Case 1
                Windows.Forms.MessageBox.Show("Es wurde eine Datei importiert und zugewiesen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Case Else
                Windows.Forms.MessageBox.Show("Es wurden " & iAnzahl & " Dateien importiert und zugewiesen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Select

    End Sub

    Private Sub RefreshShowFilterBar()
        ' The filter row is shown only if CanShowFilterBar allows it and the grid does not hold
        ' exactly MaxListCount records. A full list is treated as possibly cut off.
        Dim bSoll As Boolean

        ' Prüfen ob Filterstring für alle Records zutrifft
        bSoll = CanShowFilterBar
        ' Example: with MaxListCount 1000, 1000 loaded records hide the filter row, while 999
        ' records keep it.
        If (bSoll = True) Then If (GridGroupingControl.Table.Records.Count = MaxListCount) Then bSoll = False

        ' Filterzeile ein- bzw. ausblenden
        If bSoll = True Then GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        ' The Simple mode is set only when the bar is about to be shown, and the visibility is set
        ' in either case.
        GridGroupingControl.IsShowFilterBar = bSoll
        ' Values left behind in a bar that is now hidden are cleared.
        If (GridGroupingControl.IsShowFilterBar = False) And (HasFilterBarValues = True) Then Me.ClearFilterBarFilters()

        ' Meldung falls FilterBar nicht gezeigt wird
        If (CanShowFilterBar = True) And (IsShowFilterBar = False) Then
            ' The notice wording depends on whether a list filter is active. Both branches set the
            ' same header height, colour and icon.
            If (FilterModus = clsBeobachtungenList.eFilterModus.KeinFilter) Then
                HeaderText = "Filterzeile nicht aktiv, da nicht alle Beobachtungen in der Liste angezeigt werden."
                Me.HeaderHeight = 26
                Me.HeaderBackColor = System.Drawing.Color.LightGoldenrodYellow
                Me.HeaderImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Information)
                Me.HeaderVisible = True
            Else
                HeaderText = "Filterzeile nicht aktiv, da nicht alle Beobachtungen des aktuellen Filters in der Liste angezeigt werden."
                Me.HeaderHeight = 26
                Me.HeaderBackColor = System.Drawing.Color.LightGoldenrodYellow
                Me.HeaderImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Information)
                Me.HeaderVisible = True
            End If
        Else
            ' The header is also hidden when CanShowFilterBar is False.
            Me.HeaderVisible = False

        End If

    End Sub

    ''' <summary>
    ''' Dateien (Mapping) auswählen
    ''' </summary>
    Private Sub FilesSelect(ByVal GUIDs_Daten As List(Of String))
        ' Lets the user pick one stored file in the SearchFile dialog and links it to every given
        ' record. Unlike FilesAdd, it shows no result message.
        Dim GUID_File As String = ""
        Dim oFile As clsFile
        Dim sMessage As String = ""

        If Me.Application.User.HasRights(clsEnums.eUserRights.eEdit, "", sMessage) = False Then
            If sMessage.Trim = "" Then sMessage = "Sie besitzen keine Berechtigung für diese Aktion."
            Windows.Forms.MessageBox.Show(sMessage, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If SearchFile.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' ermitteln die ausgewählte GUID_File
        GUID_File = SearchFile.GUID_File

        ' The file object is loaded by the chosen GUID, and all parents are added before one Store
        ' call.
        oFile = New clsFile(_App, GUID_File)
        With oFile

            ' now the file mapping maintenance
            For Each CurGUID_Daten As String In GUIDs_Daten
                .FileMapping.ParentsAdd(CurGUID_Daten)
            Next
            .FileMapping.Store()

        End With

    End Sub

    Public Sub ExportXML(Optional ByVal FileName As String = "")
        ' Without a file name, a save dialog opens in the folder of the last XML export read from
        ' the registry, and the chosen path is written back afterwards. A given name skips both
        ' the dialog and the registry. An existing file is deleted first, and if it is still there
        ' the export is reported as failed. Otherwise the grid's DataTable is written to XML.
        Dim dlgSave As SaveFileDialog
        Dim oXMLDataset As NORNERIO.Standard.BaseClasses.clsXMLDataset
        Dim sExportColumns As New List(Of String)
        Dim sMessage As String = ""
        Dim oFileInfo As System.IO.FileInfo

        ' Export needs the export-data right, not the edit right.
        If Me.Application.User.HasRights(clsEnums.eUserRights.eExportData, "", sMessage) = False Then
            If sMessage.Trim = "" Then sMessage = "Sie besitzen keine Berechtigung für diese Aktion."
            Windows.Forms.MessageBox.Show(sMessage, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' prepare parameters for Excel sheet
        ' ------------------------------
        If _ExportTabName.Trim = "" Then _ExportTabName = "Beobachtungen"

        If FileName.Trim = "" Then

            dlgSave = New SaveFileDialog
            With dlgSave

                .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                .FilterIndex = 1
                ' The registry holds a full file path, so only its folder is used as the starting
                ' directory. A blank value leaves InitialDirectory empty.
                FileName = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "LastExportXMLFile", "")

                If (FileName <> "") Then
                    oFileInfo = New System.IO.FileInfo(FileName)
                    FileName = oFileInfo.DirectoryName
                End If
                .InitialDirectory = FileName

                .FileName = _ExportFileName & ".xml"
                .Title = "Daten als XML-Datei speichern"

                .CheckPathExists = True
                .RestoreDirectory = True

                .DefaultExt = "*.xml"

                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                FileName = .FileName

                If FileName = "" Then Exit Sub

            End With

            ' remember path
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "LastExportXMLFile", FileName)

        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' delete file, if it exists
        Try
            ' Only IOException is caught here. Any other exception from Delete leaves the method.
            If System.IO.File.Exists(FileName) = True Then System.IO.File.Delete(FileName)
        Catch ex As System.IO.IOException
            ' The file is still in use; the check below reports it.
        End Try

        ' export data
        If System.IO.File.Exists(FileName) = True Then

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Windows.Forms.MessageBox.Show("Die Daten konnten nicht exportiert werden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Else

            ' These four coordinate column names are passed to AddDataTable together with the
            ' grid's table.
            sExportColumns.Add("X")
            sExportColumns.Add("Y")
            sExportColumns.Add("xWGS84")
            sExportColumns.Add("yWGS84")

            oXMLDataset = New Standard.BaseClasses.clsXMLDataset
            oXMLDataset.DatasetName = _ExportFileName
            ' The DataTable is written under _ExportTabName, and the dataset is named after
            ' _ExportFileName. The cast fails with an exception if the grid's DataSource is not a
            ' DataTable.
            oXMLDataset.AddDataTable(_ExportTabName, CType(Me.GridGroupingControl.DataSource, DataTable), sExportColumns, False, False)

            ' A False result from WriteXML restores the cursor, shows the failure warning and
            ' leaves the method before the success message.
            If oXMLDataset.WriteXML(FileName, True) = False Then
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                Windows.Forms.MessageBox.Show("Die Daten konnten nicht exportiert werden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Windows.Forms.MessageBox.Show("Die Daten wurden exportiert.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

#End Region

End Class
