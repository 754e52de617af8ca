' Menu_Clicked handles clicks on the master-data grid's menu items and on the filter bar's menu
' items. It reads the numeric Tag of the clicked ToolStripMenuItem and runs the one Case branch
' that matches it. Most branches first check edit rights, the application edition or the number of
' selected grid records, and then call a member of the control. Other branches copy values to the
' clipboard or to Application fields, or raise an event such as SearchBeobachtungen,
' ExecuteSQLStatement, ShowInArtenbaum or SearchFiles with a WHERE fragment or id. Selected rows
' always come from GridGroupingEx.Table.SelectedRecords, and column names are resolved through
' Column_DataBaseFieldName. The cursor is reset to the default at the end, but a branch that
' leaves with Exit Sub returns before that reset.
Imports System.Data.SqlClient
Imports System.Text
Imports NORNERIO.MultiBaseCS.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDBErrorLogEntry
Imports System.Windows.Forms
Imports System.Security.AccessControl
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Grouping
Imports Syncfusion.Drawing
Imports NORNERIO.MultiBaseCS.Assistents
Imports NetTopologySuite.Geometries

Partial Public Class ctlMasterData
    Inherits UserControl

    ''' <summary>
    ''' The signature matches EventHandler, so this handler can be attached to the Click event of
    ''' any item. The locals are shared by all branches, and sSQL holds more than SQL: depending on
    ''' the branch it carries a GUID string, WKT text, an id or a message.
    ''' </summary>
    Private Sub Menu_Clicked(sender As System.Object, e As System.EventArgs)
        Dim o As Object = Nothing
        Dim s As ToolStripMenuItem
        Dim i As Integer
        Dim UseCaseSql As New System.Text.StringBuilder
        Dim sSQL As String = ""

        Dim eCmdType As FilterBar.eCommandType = FilterBar.eCommandType.SQL_Select

        ' TryCast gives Nothing for a sender that is not a ToolStripMenuItem, which leaves o as
        ' Nothing so that the numeric check below returns.
        s = TryCast(sender, ToolStripMenuItem)

        If s IsNot Nothing Then o = s.Tag


        ' A missing or non-numeric Tag ends the handler before any state is touched.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(o) Then Return

        Dim ds As DataSet
        Dim oGruppe As clsSpezielleArtengruppe
        Dim ist As List(Of String)

        ' Each Case value is a command id taken from the Tag; ids that are not listed fall through
        ' to Case Else and do nothing.
        Select Case CInt(o)

            Case 10062
                ReloadData()

            Case 10072
                SetSelectedCredentials()

            Case 10079
                SetScaleHint(True)

            Case 10080
                SetScaleHint(False)

            Case 10073
                CheckWMSService()

            Case 10074
                GetWMSServiceCapabilities()

            ' Adding a user needs a UserGroup of at least 3, so a user in group 2 is turned away
            ' silently. Every other master-data type needs Data.CanEditData instead.
            Case 10009
                Select Case [Type]()
                    Case eMasterData.User
                        If Application.User.UserGroup < 3 Then Exit Sub
                        AddNewItem()
                    Case Else
                        If Not Data.CanEditData Then Exit Sub
                        AddNewItem()
                End Select


            Case 10007 'Lösche Stammdaten
                Select Case [Type]()
                    ' These four types are deleted without the CanEditData check; every other type
                    ' requires it.
                    Case eMasterData.Quelle, eMasterData.Region, eMasterData.HeaderSortNummer, eMasterData.Favoriten
                        DeleteSelectedItems()
                    Case Else
                        If Not Data.CanEditData Then Exit Sub
                        DeleteSelectedItems()
                End Select


            Case 10008
                If Not Data.CanEditData Then Exit Sub
                EditSelectedItem()

            Case 10067
                If Not Data.CanEditData Then Exit Sub
                EditSelectedItemsBulk()

            Case 10036
                EditArtUser()

            Case 10028
                ' This command checks only the BatBase Orte right, with no edition check, unlike
                ' the BirdBase commands that follow.
                If Not _App.UserRights.AllowEditBatBaseOrte Then Exit Sub
                EditRingausgabeBatBase()

            Case 10029
                If Not _App.Version.AppEdition = eAppEdition.BirdBase Then Exit Sub
                If Not _App.UserRights.AllowEditBirdBaseOrte Then Exit Sub
                EditRingausgabeBirdBase()

            Case 10030

                If Not _App.Version.AppEdition = eAppEdition.BirdBase Then Exit Sub
                ' The ring series is taken from exactly one selected record; with zero or several
                ' selected records the command does nothing.
                If Not GridGroupingEx.Table.SelectedRecords.Count = 1 Then Exit Sub

                sSQL = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Ringserie")).ToString
                ' GUID_Empty rejects an empty or blank key, so the editor is never opened without
                ' a ring series.
                If GUID_Empty(sSQL) Then Exit Sub

                EditRingbestandBirdBase(sSQL, True)

            Case 10055
                ' This command makes the same checks as 10030 but also needs
                ' AllowEditBirdBaseOrte, and it opens the add-rings variant of the editor.
                If Not _App.Version.AppEdition = eAppEdition.BirdBase Then Exit Sub
                If Not _App.UserRights.AllowEditBirdBaseOrte Then Exit Sub
                If Not GridGroupingEx.Table.SelectedRecords.Count = 1 Then Exit Sub

                sSQL = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Ringserie")).ToString
                If GUID_Empty(sSQL) Then Exit Sub

                EditRingbestandBirdBaseAddRinge(sSQL, True)

            Case 10031
                If Not _App.Version.AppEdition = eAppEdition.BirdBase Then Exit Sub
                ShowRinglisteBirdBase()

            Case 10075
                ShowSelectedItemsInMap()

            Case 10035
                If Not _App.Version.AppEdition = eAppEdition.BirdBase Then Exit Sub
                ShowRingbestandBirdBase()

            Case 10033
                ' This command calls the same editor as 10008, but it is gated by the BirdBase
                ' edition rather than by CanEditData.
                If Not _App.Version.AppEdition = eAppEdition.BirdBase Then Exit Sub
                EditSelectedItem()

            Case 10005
                ' The export calls get an empty string as their argument; ExportToXMLStammdaten
                ' also gets True.
                ExportToPDF("")

            Case 10004
                ExportToXLS()

            Case 10069
                ExportToSHP("")

            Case 10038

                ExportToXML("")

            Case 10076

                ExportToXMLStammdaten(True, "")

            Case 10003
                ' Tag 10003 passes False and tag 10002 passes True to the same method, which acts
                ' on the selected records.
                SetVisibleStatusSelected(False)

            Case 10002
                SetVisibleStatusSelected(True)

            Case 10043
                ' SelectedValuesKeyValueInSQL(True) is used here with the same argument as the
                ' GUID columns in the 10010 search. Tags 10043 and 10040 differ only in the flag
                ' passed to SetFlagSync.
                SetFlagSync(SelectedValuesKeyValueInSQL(True), False)
            Case 10040
                SetFlagSync(SelectedValuesKeyValueInSQL(True), True)
            Case 10041

                ResetCloudUpload(SelectedValuesKeyValueInSQL(True))
            Case 10042

                ResetCloudDownload(SelectedValuesKeyValueInSQL(True))
            Case 10045

                ' The lock, official-status, export-mark and worker commands work on the key
                ' values as a list, not as an SQL list string.
                SetLockStatus(SelectedValuesKeyValuesList, True)
            Case 10046

                SetLockStatus(SelectedValuesKeyValuesList, False)

            Case 10051


                SetOffiziellStatus(SelectedValuesKeyValuesList, True)

            Case 10052

                SetOffiziellStatus(SelectedValuesKeyValuesList, False)


            Case 10048

                AddExportmarkierung(SelectedValuesKeyValuesList)


            Case 10054
                RemoveExportmarkierung(SelectedValuesKeyValuesList)
            Case 10081


                ResetWorkerItems(SelectedValuesKeyValuesList)
            Case 10082

                WorkerItemShowUpdate(SelectedValuesKeyValuesList)
            Case 10083

                WorkerItemShowInsert(SelectedValuesKeyValuesList)

            Case 10049

                ' This clears the export marks without using the current selection.
                ClearExportmarkierung()

            Case 10001
                ' Clipboard.SetText throws on an empty string, so an empty context-menu value ends
                ' the command first.
                If Not GridGroupingEx.LastContextMenuValue.Length > 0 Then Exit Sub
                Clipboard.SetText(GridGroupingEx.LastContextMenuValue)

            Case 10025

                If Not GridGroupingEx.Table.SelectedRecords.Count > 0 Then Exit Sub
                ' NZ turns a Nothing result into an empty string before it is copied to the
                ' clipboard.
                Clipboard.SetText(NZ(GetSelectedKeyValues(), ""))

            Case 10064
                If Not GridGroupingEx.Table.SelectedRecords.Count = 1 Then Exit Sub
                ' The geometry is loaded only when exactly one record is selected and its
                ' ID_GeographicItem is numeric.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_GeographicItem"))) Then Exit Sub
                Dim g As New clsGeographicItem(Application, CInt(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_GeographicItem"))))
                ' NetTopologySuite's ToText writes the geometry as WKT, and that text is what goes
                ' to the clipboard.
                sSQL = g.Geometry.ToText
                Clipboard.SetText(NZ(sSQL, ""))


            Case 10065
                If Not GridGroupingEx.Table.SelectedRecords.Count = 1 Then Exit Sub
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_GeographicItem"))) Then Exit Sub
                ' The copy buffer is cleared first, so a failed load below leaves zeros and
                ' Nothing in it rather than a previously copied item.
                Application.Copy_yWGS84 = 0
                Application.Copy_xWGS84 = 0
                Application.Copy_Geometry = Nothing
                Application.Copy_ID_Toleranz = 0

                Dim g As New clsGeographicItem(Application, CInt(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_GeographicItem"))))
                If g Is Nothing Then Exit Sub
                ' An item id of 0 or a missing geometry counts as not loaded and keeps the cleared
                ' buffer.
                If g.ID_GeographicItem = 0 Then Exit Sub
                If g.Geometry Is Nothing Then Exit Sub
                Application.Copy_Geometry = g.Geometry

                ' The centre point of the geometry fills the x/y pair, and Copy_ID_Toleranz is set
                ' to 1 only when a geometry was actually copied.
                Dim z As Coordinate = _App.NetObjects.GISFunctions.GetCenterPoint(g.Geometry)
                Application.Copy_xWGS84 = z.X
                Application.Copy_yWGS84 = z.Y
                Application.Copy_ID_Toleranz = 1

            Case 10026
                ' A user-defined statement runs only from the list of that master-data type, never
                ' when AppType is 200, and only for a single selected record.
                If Not [Type]() = eMasterData.Benutzerdefiniertes_SQL_Statement Then Exit Sub
                If _App.Version.AppType = 200 Then Exit Sub
                If Not GridGroupingEx.Table.SelectedRecords.Count = 1 Then Exit Sub

                sSQL = SelectedValues("ID_TableType", "|", False)
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sSQL) Then Exit Sub
                i = CInt(sSQL)

                ' Case 1 has an empty body, so only an ID_TableType of 1 goes on; any other value
                ' leaves here.
                Select Case i
                    Case 1
                    Case Else
                        Exit Sub
                End Select

                ' The statement text is read from the selected record's SQL-Statement column.
                sSQL = SelectedValues("SQL-Statement", "|", False)

                ' The statement is classified only by its first keyword after trimming and
                ' lower-casing, and each check runs only while the type is still unset, so the
                ' first match wins. SELECT needs the SQLSelect right; INSERT, UPDATE,
                ' DELETE and any other statement need SQLUpdate.
                eCmdType = Nothing
                If eCmdType = Nothing Then
                    If sSQL.Trim.ToLower.StartsWith("insert") Then eCmdType = FilterBar.eCommandType.SQL_Insert
                End If
                If eCmdType = Nothing Then
                    If sSQL.Trim.ToLower.StartsWith("update") Then eCmdType = FilterBar.eCommandType.SQL_Update
                End If
                If eCmdType = Nothing Then
                    If sSQL.Trim.ToLower.StartsWith("delete") Then eCmdType = FilterBar.eCommandType.SQL_Delete
                End If
                If eCmdType = Nothing Then
                    If sSQL.Trim.ToLower.StartsWith("select") Then eCmdType = FilterBar.eCommandType.SQL_Select
                End If

                ' Each branch shows the same permission message and stops when the user lacks the
                ' right that its statement type needs.
                Select Case eCmdType
                    Case FilterBar.eCommandType.SQL_Select
                        If Not _App.User.SQLSelect Then
                            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Case FilterBar.eCommandType.SQL_Delete
                        If Not _App.User.SQLUpdate Then
                            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Case FilterBar.eCommandType.SQL_Insert
                        If Not _App.User.SQLUpdate Then
                            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Case FilterBar.eCommandType.SQL_Update
                        If Not _App.User.SQLUpdate Then
                            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Case Else
                        ' Any other statement changes data or structure, so it needs SQLUpdate too.
                        If sSQL.Trim <> "" AndAlso Not _App.User.SQLUpdate Then
                            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                End Select

                ' A blank statement is never raised; i is always 1 at this point and travels with
                ' the statement to the handler of ExecuteSQLStatement.
                If sSQL.Trim <> "" Then RaiseEvent ExecuteSQLStatement(sSQL, i)

            Case 10034
                Dim FrmRegionErg As Standard.Components.Forms.frmInput

                Select Case [Type]()
                    ' The range Fische To Pilze admits every enum value that lies numerically
                    ' between those two members, along with AlleArten and Amphibien_Reptilien.
                    Case eMasterData.AlleArten, eMasterData.Amphibien_Reptilien, eMasterData.Fische To eMasterData.Pilze
                    Case Else
                        Exit Sub
                End Select

                If _App.Version.AppType = 200 Then Exit Sub
                ' At least one species must be selected before the group dialog is shown.
                If Not GridGroupingEx.Table.SelectedRecords.Count > 0 Then Exit Sub

                FrmRegionErg = New Standard.Components.Forms.frmInput()
                With FrmRegionErg
                    .Type = Eingabe.eType.DropDown
                    .IsHeaderVisible = True
                    .HeaderText = "Zu spezielle Artengruppe hinzufügen"
                    .Title = _App.Version.AppTitle
                    .ClearItems()
                    ' The placeholder entry uses the same string as its value and its text, and it
                    ' is the value preselected below.
                    .AddItem("- keine Auswahl -", "- keine Auswahl -")
                End With

                ' Every existing special group is offered, with its ID as the value and its name
                ' as the display text.
                ds = _App.Database.GetDataset("SELECT ID_SpezielleGruppe AS ID_SpezielleGruppe,Artengruppe AS Artengruppe FROM tblSpezielleArtengruppen")
                For Each r As DataRow In ds.Tables(0).Rows
                    FrmRegionErg.AddItem(NZ(r.Item("ID_SpezielleGruppe"), 0), NZ(r.Item("Artengruppe"), ""))
                Next

                FrmRegionErg.Value = "- keine Auswahl -"

                If FrmRegionErg.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub
                ' The dialog ends the command when it is cancelled, or when the placeholder is
                ' still selected.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(FrmRegionErg.Value) And FrmRegionErg.DisplayText.Trim.ToLower = "- keine Auswahl -".ToLower Then Exit Sub

                ' A non-numeric value whose text is not the placeholder is treated as the name of
                ' a new group.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(FrmRegionErg.Value) Then

                    oGruppe = New clsSpezielleArtengruppe(_App)
                    oGruppe.Artengruppe = FrmRegionErg.DisplayText
                    ' A new group is validated and its first error is shown; when it is valid it
                    ' is stored right away, before any species are added.
                    If Not oGruppe.CanStore Then
                        MessageBox.Show("Die Artengruppe konnte nicht gespeichert werden:" & vbNewLine & vbNewLine & oGruppe.LastCanStoreErrors(0), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    oGruppe.Store()
                Else
                    ' A numeric value loads the existing group with that ID.
                    oGruppe = New clsSpezielleArtengruppe(_App, CInt(FrmRegionErg.Value))
                End If

                Cursor.Current = Cursors.WaitCursor
                ' Selected rows whose ID_Art is not numeric are skipped. The single Store call
                ' after the loop saves every species that was added.
                For n As Integer = 0 To GridGroupingEx.Table.SelectedRecords.Count - 1
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GridGroupingEx.Table.SelectedRecords(n).Record(GridGroupingEx.Column_DataBaseFieldName("ID_Art"))) Then
                        oGruppe.AddArt(CInt(GridGroupingEx.Table.SelectedRecords(n).Record(GridGroupingEx.Column_DataBaseFieldName("ID_Art"))))
                    End If
                Next
                oGruppe.Store()


            Case 10070

                ' With no selection the command does nothing; otherwise the selected keys are put
                ' in without quotes, so if they come back as 5,7 the fragment reads
                ' tblDaten.ID_Art IN (5,7).
                If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub

                UseCaseSql.Append("tblDaten.ID_Art IN (" & SelectedValuesKeyValueInSQL(False) & ")")

                RaiseEvent SearchBeobachtungen(UseCaseSql.ToString)

            Case 10084
                If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub

                ' Only the first selected record is used, even when several records are selected.
                sSQL = CStr(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_Art")))
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sSQL) Then Exit Sub

                RaiseEvent ShowInArtenbaum(CInt(sSQL))

            Case 10071

                If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub

                ' UseCaseSql is still empty here because no earlier branch has run in this call,
                ' so the OR chain below starts cleanly.
                ist = Application.NetObjects.Functions.GetSystemCodesRekursiv(Application, SelectedValuesKeyValueInSQL(False))

                ' More than 100 system codes are refused with a message and no search event is
                ' raised.
                If ist.Count > 100 Then
                    Application.ShowMsgBox_Error("Ihre Abfrage enthält mehr als 100 SystemCodes." & vbNewLine & "Sie können diese Abfrage nicht auf der Datenbank ausführen. Bitte reduzieren Sie die Anzahl der abzufragenden Arten.")
                Else

                    For Each v As String In ist
                        If UseCaseSql.Length > 0 Then UseCaseSql.Append(" OR ")
                        ' Each code is matched as a prefix, so the codes A1 and B2 become
                        ' SystemCode LIKE 'A1%' OR SystemCode LIKE 'B2%' inside a subselect on
                        ' tblArten.
                        UseCaseSql.Append("SystemCode LIKE '" & v & "%'")
                    Next

                    RaiseEvent SearchBeobachtungen("tblDaten.ID_Art IN (SELECT tblArten.ID_Art FROM tblArten WHERE " & UseCaseSql.ToString & ")")
                End If

            Case 10077
                If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub

                RaiseEvent SearchFiles(SelectedValuesKeyValuesList)

            Case 10010
                ' The command needs a selection; the fragment it builds depends on which
                ' master-data type is shown.
                If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub

                UseCaseSql.Clear()


                Select Case [Type]()

                    Case eMasterData.Beobachter, eMasterData.Beobachter
                        ' GUID key columns take the list from SelectedValuesKeyValueInSQL(True),
                        ' while the ID columns below use False.
                        UseCaseSql.Append("tblDaten.GUID_Beobachter IN (" & SelectedValuesKeyValueInSQL(True) & ")")

                    Case eMasterData.Herkunft
                        UseCaseSql.Append("tblDaten.GUID_Herkunft IN (" & SelectedValuesKeyValueInSQL(True) & ")")

                    Case eMasterData.Atlas
                        UseCaseSql.Append("tblDaten.GUID_Atlas IN (" & SelectedValuesKeyValueInSQL(True) & ")")

                    Case eMasterData.Sammlung
                        UseCaseSql.Append("tblDaten.GUID_Sammlung IN (" & SelectedValuesKeyValueInSQL(True) & ")")

                    Case eMasterData.Quelle
                        Select Case Application.Database.DBMS
                            ' On Oracle and PostgreSQL both the column and the value list are
                            ' upper-cased, so the match ignores case there; on other database
                            ' systems the values are compared as they are.
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                                UseCaseSql.Append("UPPER(tblDaten.Quelle) IN (" & SelectedValues("Quelle", ",", True).ToUpper & ")")
                            Case Else
                                UseCaseSql.Append("tblDaten.Quelle IN (" & SelectedValues("Quelle", ",", True) & ")")
                        End Select

                    Case eMasterData.Region
                        Select Case Application.Database.DBMS
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                                UseCaseSql.Append("UPPER(tblDaten.Region) IN (" & SelectedValues("Region", ",", True).ToUpper & ")")
                            Case Else
                                UseCaseSql.Append("tblDaten.Region IN (" & SelectedValues("Region", ",", True) & ")")
                        End Select


                    Case eMasterData.Verhalten
                        UseCaseSql.Append("tblDaten.ID_Verhalten IN (" & SelectedValuesKeyValueInSQL(False) & ")")

                    Case eMasterData.Toleranz
                        UseCaseSql.Append("tblDaten.ID_Toleranz IN (" & SelectedValuesKeyValueInSQL(False) & ")")

                    Case eMasterData.Nachweistyp
                        UseCaseSql.Append("tblDaten.ID_Nachweistyp IN (" & SelectedValuesKeyValueInSQL(False) & ")")

                    Case eMasterData.Reproduktionsstadium
                        UseCaseSql.Append("tblDaten.ID_Reproduktion IN (" & SelectedValuesKeyValueInSQL(False) & ")")

                    Case eMasterData.Einheit
                        UseCaseSql.Append("tblDaten.ID_Einheit IN (" & SelectedValuesKeyValueInSQL(False) & ")")

                    Case eMasterData.Qualitaet
                        UseCaseSql.Append("tblDaten.ID_Qualitaet IN (" & SelectedValuesKeyValueInSQL(False) & ")")
                    Case eMasterData.Quartiertyp
                        UseCaseSql.Append("tblDaten.ID_Quartiertyp IN (" & SelectedValuesKeyValueInSQL(False) & ")")
                    Case eMasterData.Stadium
                        UseCaseSql.Append("tblDaten.ID_Alter IN (" & SelectedValuesKeyValueInSQL(False) & ")")

                    Case eMasterData.Artengruppe

                        ' The Artengruppe and SpezielleArtengruppe fragments filter on tblArten
                        ' columns, not on tblDaten.
                        UseCaseSql.Append("tblArten.ID_Gruppe IN (" & SelectedValuesKeyValueInSQL(False) & ")")

                    Case eMasterData.SpezielleArtengruppe

                        UseCaseSql.Append("tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe IN (" & SelectedValuesKeyValueInSQL(False) & "))")

                End Select

                ' A master-data type with no Case above leaves UseCaseSql empty, and the event is
                ' still raised with an empty string.
                RaiseEvent SearchBeobachtungen(UseCaseSql.ToString)

            Case 10013
                ' The column is found by LastContextMenuColIndex among the visible columns only,
                ' and the value under the context menu becomes the Like pattern of a new record
                ' filter.
                sSQL = GridGroupingEx.TableDescriptor.VisibleColumns(GridGroupingEx.LastContextMenuColIndex).Name
                GridGroupingEx.TableDescriptor.RecordFilters.Add(sSQL, FilterCompareOperator.[Like], GridGroupingEx.LastContextMenuValue)

            Case 10006
                ShowArtensteckbrief_SelectedArt()

            Case 10024
                ShowLiteraturzitate_SelectedArt()

            Case 10019

                If Not [Type]() = eMasterData.SpezielleArtengruppe Then Exit Sub
                If Not GridGroupingEx.Table.SelectedRecords.Count = 1 Then Exit Sub
                ' The group list switches to the species of one group, which must be the single
                ' selected record and have a numeric ID_SpezielleGruppe.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SpezielleGruppe"))) Then Exit Sub

                i = CInt(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SpezielleGruppe")))

                ' SetType gets the group ID and the grid is then refreshed, so the rows shown
                ' belong to that group.
                SetType(eMasterData.SpezielleArtengruppe_Arten, i, "", True)
                RefreshGrid(True, False)

            Case 10021
                If Not [Type]() = eMasterData.SpezielleArtengruppe_Arten Then Exit Sub
                ArtenGruppeAddArten()

            Case 10022
                ' Species can be removed only in the species view of a group and only when at
                ' least one record is selected.
                If Not [Type]() = eMasterData.SpezielleArtengruppe_Arten Then Exit Sub
                If Not GridGroupingEx.Table.SelectedRecords.Count > 0 Then Exit Sub
                ArtenGruppeRemoveArten()

            Case 100003
                ' The 1000xx ids come from the filter bar's menu; this one resets the filter text
                ' to the bare keyword WHERE.
                FilterBar.FilterText = "WHERE"

            Case 100011
                FilterBar.FontSize = FilterBar.eFontSize.Small
            Case 100012
                FilterBar.FontSize = FilterBar.eFontSize.Medium
            Case 100013
                FilterBar.FontSize = FilterBar.eFontSize.Large

            Case 100001
                ' The row count is formatted with thousands separators inside a German message.
                sSQL = "Vom aktiven Filter sind" & vbNewLine & vbNewLine & FormatTausendertrennzeichen(NumRows) & vbNewLine & vbNewLine & "Arten betroffen."
                MessageBox.Show(sSQL, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Case 100009
                sSQL = _Data.LastQueryString
                ' A blank LastQueryString shows a notice; otherwise the query opens in a read-only
                ' 800 by 600 dialog whose text is not selected when shown.
                If sSQL.Trim = "" Then
                    MessageBox.Show("Es wurde bisher kein SQL-Statement ausgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    Dim frm As New Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "Zuletzt ausgeführtes SQL-Statement:", sSQL)
                    With frm
                        .Size = New Size(800, 600)
                        .IsReadOnly = True
                        .IsSelectOnShow = False
                        .ShowDialog()
                    End With
                End If

            Case 100006
                SQLStatement_Load()

            Case 100007
                SQLStatement_Save(FilterBar.FilterText)

            Case 100004
                SQLStatement_Show()

            Case 100002
                ' The syntax-correction setting is flipped and stored at once, and RefreshDesign
                ' then applies it to the control.
                _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur = Not _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur
                _App.Optionen.AppSettings.Store()
                RefreshDesign()

            Case 100008
                ResetFilter()

            Case 10012
                ShowColumnSelector()

            ' These ids have empty bodies, so they are matched but do nothing here, just like Case
            ' Else.
            Case 10011
            Case 10014
            Case 10015
            Case 10016
            Case 10017
            Case 10018
            Case 10020
            Case 10023
            Case 10027
            Case 10032
            Case 10037
            Case 10039
            Case 10044
            Case 10047
            Case 10050
            Case 10053
            Case 10056
            Case 10057
            Case 10058
            Case 10059
            Case 10060
            Case 10061
            Case 10063
            Case 10066
            Case 10068
            Case 10078
            Case 100005
            Case 100010

            Case Else

        End Select

        ' The wait cursor set in the 10034 branch is reset here; a branch that ends with Exit Sub
        ' returns before this line.
        Cursor.Current = Cursors.Default

    End Sub

End Class
