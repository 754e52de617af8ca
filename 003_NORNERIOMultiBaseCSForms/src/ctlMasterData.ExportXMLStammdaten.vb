' Exports the master-data records shown in the control's grid to an XML file, taking either the
' selected rows or every row that passes the grid filter. ExportToXMLStammdaten hands WMS data to
' ExportToXMLStammdatenWMS. For other types it gets a target path from its argument or from a save
' dialog whose last path is kept in the registry, and reads the keys from the grid column that
' matches the control's Type. For Beobachter it adds, repeatedly, every entry in
' tblBeobachterMapping whose parent is already in the key list. Each key is loaded into one reused
' business object per type and written as a child of an MBCS_MasterData root, with a Hash over a
' pipe-joined field string for Atlas, Beobachter, Herkunft and Sammlung. The result is True only
' when the file exists after the writer has been closed.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms.ListViewItem
Imports System.Xml
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Filtering.Templates
Imports NORNERIO.Standard.Components

Partial Public Class ctlMasterData
    Inherits UserControl

#Region "General"

#Region "Extern -> Intern"

    ''' <summary>
    ''' Returns False without writing when CanExportXMLStammdaten is false, when the dialog is
    ''' cancelled, or when any step throws; otherwise the result depends only on whether the file
    ''' exists afterwards. OnlySelected chooses between the grid's selected rows and all rows that
    ''' pass its current filter, and a blank or whitespace FileName makes the method ask the user
    ''' for a path.
    ''' </summary>
    Public Function ExportToXMLStammdaten(OnlySelected As Boolean, Optional ByVal FileName As String = "") As Boolean
        If Not CanExportXMLStammdaten Then
            Return False
        Else
            ' WMS data is handed to ExportToXMLStammdatenWMS with only the OnlySelected flag, so a
            ' FileName passed in here is not forwarded, and none of the cursor, dialog or writer
            ' code below runs for that type.
            If [Type] = clsEnums.eMasterData.WMS Then
                Return ExportToXMLStammdatenWMS(OnlySelected)
            End If

            ' The wait cursor set here is put back to Default on every later return path,
            ' including cancel and the exception handler.
            Cursor.Current = Cursors.WaitCursor

            ' The save dialog appears only when the caller gave no usable file name.
            If FileName.Trim = "" Then
                Dim dlg_SaveFile As New SaveFileDialog
                With dlg_SaveFile
                    .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                    .FilterIndex = 1
                    ' The last export path is stored under a key that includes the grid's
                    ' RegistryType, so grids with different registry types each remember their own
                    ' file; an empty stored value leaves the dialog's directory and name at their
                    ' defaults.
                    FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXMLStammdaten_" & GridGroupingEx.RegistryType, "")
                    If FileName.Trim <> "" Then
                        .InitialDirectory = Path.GetDirectoryName(FileName)
                        .FileName = Path.GetFileName(FileName)
                    End If
                    ' A non-blank MasterDataFileName replaces only the proposed file name; the
                    ' initial directory taken from the registry stays in place.
                    If _Data.MasterDataFileName.Trim <> "" Then .FileName = _Data.MasterDataFileName
                    .Title = "Stammdaten exportieren"
                    .CheckPathExists = True
                    .RestoreDirectory = True
                    .DefaultExt = "*.xml"

                    ' The cursor is reset before the modal dialog so no wait cursor shows while
                    ' the user chooses; any result other than OK returns False at once.
                    Cursor.Current = Cursors.Default
                    If Not .ShowDialog(Me) = DialogResult.OK Then Return False
                    FileName = dlg_SaveFile.FileName
                    ' Guards against an OK result with no name; only a non-empty name is written
                    ' back to the registry for the next export.
                    If FileName = "" Then
                        Cursor.Current = Cursors.Default
                        Return False 'Cancel
                    Else
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXMLStammdaten_" & GridGroupingEx.RegistryType, FileName)
                    End If
                End With
            End If


            ' Declared outside the Try so the Catch block can still reach the writer and close it.
            ' The business objects start as Nothing, are created for the first key of their type
            ' and are then reused for every later key.
            Dim xmlDoc As XmlTextWriter = Nothing
            Dim SelectedKeys As List(Of String) = Nothing
            Dim Beobachter As clsBeobachter = Nothing
            Dim Sammlung As clsSammlung = Nothing
            Dim Herkunft As clsHerkunft = Nothing
            Dim Atlas As clsAtlas = Nothing
            Dim UserSQL As clsUserSQL = Nothing
            Dim speziellreArtengruppe As clsSpezielleArtengruppe = Nothing

            Try

                ' sbDBIDs builds the comma-separated IN list for the mapping lookup in batches;
                ' sbTemp holds the pipe-joined field string that is hashed for each record.
                Dim sbDBIDs As New Text.StringBuilder
                Dim sbTemp As New Text.StringBuilder
                Dim sHash As String
                Dim DSBeobMapping As DataSet
                Dim Skey As String
                Dim ix As Integer

                ' Opening the writer creates the target file, or overwrites an existing one,
                ' before any record has been read.
                xmlDoc = New XmlTextWriter(FileName, System.Text.Encoding.UTF8)

                With xmlDoc
                    .Formatting = Formatting.Indented
                    .Indentation = 4
                    .WriteStartDocument()
                    ' Every record becomes a child of this single root element, which stays open
                    ' until the loop over the keys has finished.
                    .WriteStartElement("MBCS_MasterData")
                    .WriteAttributeString("xmlns:xsi", "https://www.w3.org/2001/XMLSchema-instance")
                End With

                ' Keys come from the grid column that holds each type's identifier: GUID columns
                ' for Beobachter, Atlas, Sammlung and Herkunft, and numeric ID columns for user
                ' SQL statements and SpezielleArtengruppe. The order of this list is the order in
                ' which elements appear in the file.
                If OnlySelected Then
                    Select Case [Type]
                        Case clsEnums.eMasterData.Beobachter
                            SelectedKeys = GridGroupingEx.SelectedValuesList("GUID_Beobachter")
                        Case clsEnums.eMasterData.Atlas
                            SelectedKeys = GridGroupingEx.SelectedValuesList("GUID_Atlas")
                        Case clsEnums.eMasterData.Sammlung
                            SelectedKeys = GridGroupingEx.SelectedValuesList("GUID_Sammlung")
                        Case clsEnums.eMasterData.Herkunft
                            SelectedKeys = GridGroupingEx.SelectedValuesList("GUID_Herkunft")
                        Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement
                            SelectedKeys = GridGroupingEx.SelectedValuesList("ID_SQL")
                        Case clsEnums.eMasterData.SpezielleArtengruppe
                            SelectedKeys = GridGroupingEx.SelectedValuesList("ID_SpezielleGruppe")
                    End Select
                Else
                    ' Same columns as the selected case, but read from every row that passes the
                    ' grid's current filter.
                    Select Case [Type]
                        Case clsEnums.eMasterData.Beobachter
                            SelectedKeys = GridGroupingEx.FilteredValuesList("GUID_Beobachter")
                        Case clsEnums.eMasterData.Atlas
                            SelectedKeys = GridGroupingEx.FilteredValuesList("GUID_Atlas")
                        Case clsEnums.eMasterData.Sammlung
                            SelectedKeys = GridGroupingEx.FilteredValuesList("GUID_Sammlung")
                        Case clsEnums.eMasterData.Herkunft
                            SelectedKeys = GridGroupingEx.FilteredValuesList("GUID_Herkunft")
                        Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement
                            SelectedKeys = GridGroupingEx.FilteredValuesList("ID_SQL")
                        Case clsEnums.eMasterData.SpezielleArtengruppe
                            SelectedKeys = GridGroupingEx.FilteredValuesList("ID_SpezielleGruppe")
                    End Select
                End If

                '"Parents suchen"
                Select Case [Type]
                    ' Only Beobachter exports are widened. Each Beobachter whose
                    ' GUID_ParentBeobachter in tblBeobachterMapping matches a key already in the
                    ' list is appended, so the children of exported records are exported as well.
                    Case clsEnums.eMasterData.Beobachter

                        sbDBIDs.Clear()
                        ix = 0
                        ' After each key the loop compares ix with SelectedKeys.Count, and that
                        ' count grows as children are appended, so appended keys are looked up in
                        ' turn. Example: keys A and B with mappings A to C and C to D; the batch
                        ' A,B adds C, the batch C adds D, the batch D adds nothing, and the loop
                        ' ends at ix = 4.
                        If SelectedKeys.Count > 0 Then
                            Do
                                If sbDBIDs.Length > 0 Then sbDBIDs.Append(",")
                                ' FormatGUID formats each key for the current OLE DB connection so
                                ' it can be placed directly in the SQL text.
                                sbDBIDs.Append(clsGlobalFunctions.FormatGUID(SelectedKeys.Item(ix), _App.Database.OLEDBConnection, ",", True))
                                ix += 1
                                ' A batch is queried when the IN list is longer than
                                ' MaxQueryLength or when the last key known so far has been
                                ' appended. The length is tested after appending, so a batch can
                                ' exceed MaxQueryLength by one formatted key.
                                If sbDBIDs.Length > _App.Database.MaxQueryLength Or ix = SelectedKeys.Count Then
                                    DSBeobMapping = _App.Database.GetDataset("SELECT GUID_Beobachter AS GUID_Beobachter FROM tblBeobachterMapping WHERE GUID_ParentBeobachter IN (" & sbDBIDs.ToString & ")")
                                    For Each row As DataRow In DSBeobMapping.Tables(0).Rows
                                        ' The Contains check keeps each GUID in the list only
                                        ' once, which avoids duplicate elements and stops the list
                                        ' from growing without end when mappings form a cycle. NZ
                                        ' turns a database null into an empty string before
                                        ' formatting.
                                        If Not SelectedKeys.Contains(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(row.Item("GUID_Beobachter"), "").ToString())) Then SelectedKeys.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(row.Item("GUID_Beobachter"), "").ToString))
                                    Next
                                    ' Clearing starts a new batch; ix only moves forward, so no
                                    ' key is queried twice.
                                    sbDBIDs.Clear()
                                End If
                                If ix >= SelectedKeys.Count Then Exit Do
                            Loop
                        End If

                End Select

                ' Each key produces at most one element named after the master-data type; for a
                ' type not handled in the Select Case, nothing is written.
                For Each Skey In SelectedKeys
                    sbTemp.Clear()

                    Select Case [Type]

                        Case clsEnums.eMasterData.Atlas

                            ' The object is built with the first key, and after that only its key
                            ' property is assigned, so every property read below comes from this
                            ' one reused instance.
                            If Atlas Is Nothing Then
                                Atlas = New clsAtlas(_App, Skey)
                            Else
                                Atlas.GUID_Atlas = Skey
                            End If

                            ' The hash input is each trimmed value followed by a pipe, so GUID,
                            ' name and author values x, y and z begin the string as x|y|z|.
                            ' ExternalKey is written to the file but is not in this string, so it
                            ' has no effect on Hash.
                            sbTemp.Append(clsGlobalFunctions.FormatGUID_Std(Atlas.GUID_Atlas) & "|")
                            sbTemp.Append(Atlas.Atlas.Trim & "|")
                            sbTemp.Append(Atlas.Autor.Trim & "|")
                            sbTemp.Append(Atlas.Bemerkung.Trim & "|")
                            sbTemp.Append(Atlas.Erscheinungsjahr.Trim & "|")
                            sbTemp.Append(Atlas.Herausgeber.Trim & "|")
                            sbTemp.Append(Atlas.ID_Owner & "|")
                            sbTemp.Append(Atlas.ISBN.Trim & "|")
                            sbTemp.Append(Atlas.Methodik.Trim & "|")
                            sbTemp.Append(Atlas.Zeitraum.Trim & "|")
                            ' The hash is computed before the element is started, so it can be
                            ' written as the element's last child.
                            sHash = clsGlobalFunctions.MD5StringHash(sbTemp.ToString, False)

                            xmlDoc.WriteStartElement("Atlas")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Atlas", clsGlobalFunctions.FormatGUID_Std(Atlas.GUID_Atlas), "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Atlas", Atlas.Atlas, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Autor", Atlas.Autor, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Bemerkung", Atlas.Bemerkung, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Erscheinungsjahr", Atlas.Erscheinungsjahr, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Herausgeber", Atlas.Herausgeber, "")
                            ' ID_Owner appears in the file only when it is positive, while the
                            ' hash string always contains it; an owner of 0 puts 0| into the hash
                            ' but writes no ID_Owner element.
                            If Atlas.ID_Owner > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Owner", Atlas.ID_Owner.ToString, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "ISBN", Atlas.ISBN, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Methodik", Atlas.Methodik, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Zeitraum", Atlas.Zeitraum, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "ExternalKey", Atlas.ExternalKey, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Hash", sHash, "")
                            xmlDoc.WriteEndElement()

                        Case clsEnums.eMasterData.Beobachter

                            If Beobachter Is Nothing Then
                                Beobachter = New clsBeobachter(_App, Skey)
                            Else
                                Beobachter.GUID_Beobachter = Skey
                            End If
                            ' The Beobachter hash covers the text fields, the numeric IDs, the
                            ' three flags and the three referenced GUIDs. It does not cover
                            ' ExternalKey, eMail, Ort, Lizenzen or Mapping, so changes limited to
                            ' those leave Hash unchanged.
                            sbTemp.Append(clsGlobalFunctions.FormatGUID_Std(Beobachter.GUID_Beobachter) & "|")
                            sbTemp.Append(Beobachter.Beobachter.Trim & "|")
                            sbTemp.Append(Beobachter.Vorname.Trim & "|")
                            sbTemp.Append(Beobachter.Nachname.Trim & "|")
                            sbTemp.Append(Beobachter.Bemerkung.Trim & "|")
                            sbTemp.Append(Beobachter.Beringergemeinschaft.Trim & "|")
                            sbTemp.Append(Beobachter.Ansprechberinger.Trim & "|")
                            sbTemp.Append(Beobachter.Region.Trim & "|")
                            sbTemp.Append(Beobachter.Arten.Trim & "|")
                            sbTemp.Append(Beobachter.Software.Trim & "|")
                            sbTemp.Append(Beobachter.Code_Beringer.Trim & "|")
                            sbTemp.Append(Beobachter.Zentrale.Trim & "|")
                            sbTemp.Append(Beobachter.Alias_Zentrale.Trim & "|")
                            sbTemp.Append(Beobachter.Verweis_Zentrale.Trim & "|")
                            sbTemp.Append(Beobachter.Inschrift.Trim & "|")
                            sbTemp.Append(Beobachter.Euring.Trim & "|")
                            sbTemp.Append(Beobachter.Institution.Trim & "|")
                            sbTemp.Append(Beobachter.Inschrift.Trim & "|")
                            sbTemp.Append(Beobachter.ID_Anrede & "|")
                            sbTemp.Append(Beobachter.ID_Owner & "|")
                            ' Enum-typed IDs go through CInt, so their numeric value rather than
                            ' the member name is placed in both the hash string and the file.
                            sbTemp.Append(CInt(Beobachter.ID_Personentyp) & "|")
                            sbTemp.Append(CInt(Beobachter.ID_Sprache) & "|")
                            sbTemp.Append(Beobachter.ID_BeringerStatus & "|")
                            sbTemp.Append(Beobachter.ID_Aktivitaet & "|")
                            sbTemp.Append(Beobachter.ID_Mitteilung & "|")
                            sbTemp.Append(CInt(Beobachter.ID_Adressierung) & "|")
                            ' Flags enter the hash as 1 or 0, so a false flag still adds to the
                            ' string even though no element is written for it further on.
                            sbTemp.Append(IIf(Beobachter.Flag_Aktuell, "1", "0") & "|")
                            sbTemp.Append(IIf(Beobachter.Flag_Kontakt, "1", "0") & "|")
                            sbTemp.Append(IIf(Beobachter.Flag_HomeZentrale, "1", "0") & "|")
                            ' Referenced GUIDs are always formatted into the hash string; in the
                            ' file they are written only when GUID_Empty is false.
                            sbTemp.Append(clsGlobalFunctions.FormatGUID_Std(Beobachter.GUID_VerweisBeobachter) & "|")
                            sbTemp.Append(clsGlobalFunctions.FormatGUID_Std(Beobachter.GUID_Ansprechberinger) & "|")
                            sbTemp.Append(clsGlobalFunctions.FormatGUID_Std(Beobachter.GUID_Region) & "|")

                            sHash = clsGlobalFunctions.MD5StringHash(sbTemp.ToString, False)

                            xmlDoc.WriteStartElement("Beobachter")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Beobachter", clsGlobalFunctions.FormatGUID_Std(Beobachter.GUID_Beobachter), "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Beobachter", Beobachter.Beobachter, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Vorname", Beobachter.Vorname, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Nachname", Beobachter.Nachname, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Bemerkung", Beobachter.Bemerkung, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Beringergemeinschaft", Beobachter.Beringergemeinschaft, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Ansprechberinger", Beobachter.Ansprechberinger, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Region", Beobachter.Region, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Arten", Beobachter.Arten, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Software", Beobachter.Software, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Code_Beringer", Beobachter.Code_Beringer, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Zentrale", Beobachter.Zentrale, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Alias_Zentrale", Beobachter.Alias_Zentrale, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Verweis_Zentrale", Beobachter.Verweis_Zentrale, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Inschrift", Beobachter.Inschrift, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Euring", Beobachter.Euring, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Institution", Beobachter.Institution, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Inschrift", Beobachter.Inschrift, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "ExternalKey", Beobachter.ExternalKey, "")
                            ' eMail and Ort are exported only when the running edition is
                            ' NoSpecificEdition; every other edition leaves out both elements.
                            If Application.Version.AppEdition = clsEnums.eAppEdition.NoSpecificEdition Then
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "eMail", Beobachter.eMail, "")
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "Ort", Beobachter.Ort, "")
                            End If
                            ' Numeric IDs are written only when greater than zero, and flags only
                            ' when true, so a reader has to treat a missing element as 0 or false.
                            If Beobachter.ID_Anrede > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Anrede", Beobachter.ID_Anrede.ToString, "")
                            If Beobachter.ID_Owner > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Owner", Beobachter.ID_Owner.ToString, "")
                            If CInt(Beobachter.ID_Personentyp) > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Personentyp", CInt(Beobachter.ID_Personentyp).ToString, "")
                            If CInt(Beobachter.ID_Sprache) > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Sprache", CInt(Beobachter.ID_Sprache).ToString, "")
                            If Beobachter.ID_BeringerStatus > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Beringerstatus", Beobachter.ID_BeringerStatus.ToString, "")
                            If Beobachter.ID_Aktivitaet > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Aktivitaet", Beobachter.ID_Aktivitaet.ToString, "")
                            If Beobachter.ID_Mitteilung > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Mitteilung", Beobachter.ID_Mitteilung.ToString, "")
                            If CInt(Beobachter.ID_Adressierung) > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Adressierung", CInt(Beobachter.ID_Adressierung).ToString, "")
                            If Beobachter.Flag_Aktuell Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "Flag_Aktuell", "1", "")
                            If Beobachter.Flag_Kontakt Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "Flag_Kontakt", "1", "")
                            If Beobachter.Flag_HomeZentrale Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "Flag_HomeZentrale", "1", "")

                            If Not clsGlobalFunctions.GUID_Empty(Beobachter.GUID_VerweisBeobachter) Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_VerweisBeobachter", clsGlobalFunctions.FormatGUID_Std(Beobachter.GUID_VerweisBeobachter), "")
                            If Not clsGlobalFunctions.GUID_Empty(Beobachter.GUID_Ansprechberinger) Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Ansprechberinger", clsGlobalFunctions.FormatGUID_Std(Beobachter.GUID_Ansprechberinger), "")
                            If Not clsGlobalFunctions.GUID_Empty(Beobachter.GUID_Region) Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Region", clsGlobalFunctions.FormatGUID_Std(Beobachter.GUID_Region), "")

                            'Lizenzen
                            If Beobachter.Lizenzen.Count > 0 Then
                                ' The Lizenzen wrapper, like the Mapping wrapper below, is written
                                ' only when it has entries; each entry is read through the key
                                ' taken by position from Keys.
                                xmlDoc.WriteStartElement("Lizenzen")
                                Dim i As Integer
                                Dim ttKey As String
                                For i = 0 To Beobachter.Lizenzen.Count - 1
                                    xmlDoc.WriteStartElement("Lizenz")
                                    ttKey = Beobachter.Lizenzen.Keys(i)
                                    clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_BeobachterLizenz", clsGlobalFunctions.FormatGUID_Std(Beobachter.Lizenzen(ttKey).GUID_BeobachterLizenz), "")
                                    ' Start and end dates are written only when they have a value,
                                    ' in the fixed pattern dd.MM.yyyy.
                                    If Beobachter.Lizenzen(ttKey).DatumStart.HasValue Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "DatumStart", Beobachter.Lizenzen(ttKey).DatumStart.Value.ToString("dd.MM.yyyy"), "")
                                    If Beobachter.Lizenzen(ttKey).DatumEnde.HasValue Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "DatumEnde", Beobachter.Lizenzen(ttKey).DatumEnde.Value.ToString("dd.MM.yyyy"), "")
                                    ' ID_Bundesland is converted to its integer value and left out
                                    ' when it is not positive.
                                    If CInt(Beobachter.Lizenzen(ttKey).ID_Bundesland) > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Bundesland", CInt(Beobachter.Lizenzen(ttKey).ID_Bundesland).ToString, "")
                                    clsGlobalFunctions.WriteXMLElement(xmlDoc, "Bemerkung", Beobachter.Lizenzen(ttKey).Bemerkung, "")
                                    xmlDoc.WriteEndElement()
                                Next
                                xmlDoc.WriteEndElement()
                            End If

                            'Mapping
                            If Beobachter.Mapping.Count > 0 Then
                                ' Each MappingItem carries the mapping GUID and the mapped
                                ' Beobachter GUID, both in FormatGUID_Std form.
                                xmlDoc.WriteStartElement("Mapping")
                                Dim i As Integer
                                Dim ttKey As String
                                For i = 0 To Beobachter.Mapping.Count - 1
                                    xmlDoc.WriteStartElement("MappingItem")
                                    ttKey = Beobachter.Mapping.Keys(i)
                                    clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Mapping", clsGlobalFunctions.FormatGUID_Std(Beobachter.Mapping(ttKey).GUID_Mapping), "")
                                    clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Beobachter", clsGlobalFunctions.FormatGUID_Std(Beobachter.Mapping(ttKey).GUID_Beobachter), "")
                                    xmlDoc.WriteEndElement()
                                Next
                                xmlDoc.WriteEndElement()
                            End If

                            ' For Beobachter, Hash follows the Lizenzen and Mapping blocks and is
                            ' the last child of the element.
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Hash", sHash, "")
                            xmlDoc.WriteEndElement()

                        Case clsEnums.eMasterData.Herkunft

                            If Herkunft Is Nothing Then
                                Herkunft = New clsHerkunft(_App, Skey)
                            Else
                                Herkunft.GUID_Herkunft = Skey
                            End If
                            ' Herkunft puts GUID_Ort into the hash through FormatGUID_Std, while
                            ' the GUID_Ort element below receives the property value as it is;
                            ' ExternalKey is again outside the hash.
                            sbTemp.Append(clsGlobalFunctions.FormatGUID_Std(Herkunft.GUID_Herkunft) & "|")
                            sbTemp.Append(Herkunft.Herkunft.Trim & "|")
                            sbTemp.Append(Herkunft.Artengruppe.Trim & "|")
                            sbTemp.Append(Herkunft.Bemerkung.Trim & "|")
                            sbTemp.Append(Herkunft.Erfassungsmethodik.Trim & "|")
                            sbTemp.Append(Herkunft.Erfassungstyp.Trim & "|")
                            sbTemp.Append(Herkunft.Erfassungszeitraum.Trim & "|")
                            sbTemp.Append(clsGlobalFunctions.FormatGUID_Std(Herkunft.GUID_Ort) & "|")
                            sbTemp.Append(Herkunft.ID_Owner & "|")
                            sbTemp.Append(Herkunft.Kontakt.Trim & "|")
                            sbTemp.Append(Herkunft.Kuerzel.Trim & "|")
                            sbTemp.Append(Herkunft.Vollstaendigkeit.Trim & "|")

                            sHash = clsGlobalFunctions.MD5StringHash(sbTemp.ToString, False)

                            xmlDoc.WriteStartElement("Herkunft")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Herkunft", clsGlobalFunctions.FormatGUID_Std(Herkunft.GUID_Herkunft), "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Herkunft", Herkunft.Herkunft, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Artengruppe", Herkunft.Artengruppe, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Bemerkung", Herkunft.Bemerkung, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Erfassungsmethodik", Herkunft.Erfassungsmethodik, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Erfassungstyp", Herkunft.Erfassungstyp, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Erfassungszeitraum", Herkunft.Erfassungszeitraum, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Ort", Herkunft.GUID_Ort, "")
                            ' As for the other types, an ID_Owner of zero or less is left out of
                            ' the file but still counted in the hash.
                            If Herkunft.ID_Owner > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Owner", Herkunft.ID_Owner.ToString, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Kontakt", Herkunft.Kontakt, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Kuerzel", Herkunft.Kuerzel, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Vollstaendigkeit", Herkunft.Vollstaendigkeit, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "ExternalKey", Herkunft.ExternalKey, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Hash", sHash, "")
                            xmlDoc.WriteEndElement()

                        Case clsEnums.eMasterData.Sammlung
                            If Sammlung Is Nothing Then
                                Sammlung = New clsSammlung(_App, Skey)
                            Else
                                Sammlung.GUID_Sammlung = Skey
                            End If

                            sbTemp.Append(clsGlobalFunctions.FormatGUID_Std(Sammlung.GUID_Sammlung) & "|")
                            sbTemp.Append(Sammlung.Sammlung.Trim & "|")
                            sbTemp.Append(Sammlung.Bemerkung.Trim & "|")
                            sbTemp.Append(Sammlung.ID_Owner & "|")
                            ' The Sammlung hash uses only its GUID, name, Bemerkung and ID_Owner.
                            sHash = clsGlobalFunctions.MD5StringHash(sbTemp.ToString, False)

                            xmlDoc.WriteStartElement("Sammlung")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "GUID_Sammlung", clsGlobalFunctions.FormatGUID_Std(Sammlung.GUID_Sammlung), "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Sammlung", Sammlung.Sammlung, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Bemerkung", Sammlung.Bemerkung, "")
                            If Sammlung.ID_Owner > 0 Then clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Owner", Sammlung.ID_Owner.ToString, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "ExternalKey", Sammlung.ExternalKey, "")
                            clsGlobalFunctions.WriteXMLElement(xmlDoc, "Hash", sHash, "")
                            xmlDoc.WriteEndElement()

                        Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement
                            ' User SQL statements use numeric keys, and a key that is not a number
                            ' is skipped without writing an element. This type, like
                            ' SpezielleArtengruppe, has no Hash.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Skey.Trim) Then
                                If UserSQL Is Nothing Then
                                    UserSQL = New clsUserSQL(_App, CInt(Skey.Trim))
                                Else
                                    UserSQL.ID_SQL = CInt(Skey.Trim)
                                End If
                                xmlDoc.WriteStartElement("UserSQL")
                                ' ID_TableType is written as its integer value. The text fields
                                ' here are trimmed before writing, whereas the hashed types write
                                ' untrimmed values and trim only for the hash.
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_TableType", CInt(UserSQL.ID_TableType).ToString, "")
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "SQLStatement", UserSQL.SQLStatement.Trim, "")
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "SQLName", UserSQL.SQLName.Trim, "")
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "Description", UserSQL.Description.Trim, "")

                                xmlDoc.WriteEndElement()
                            End If

                        Case clsEnums.eMasterData.SpezielleArtengruppe
                            ' SpezielleArtengruppe follows the same pattern: a numeric key is
                            ' required, and the one instance is reused by assigning
                            ' ID_Artengruppe.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Skey.Trim) Then
                                If speziellreArtengruppe Is Nothing Then
                                    speziellreArtengruppe = New clsSpezielleArtengruppe(_App, CInt(Skey.Trim))
                                Else
                                    speziellreArtengruppe.ID_Artengruppe = CInt(Skey.Trim)
                                End If
                                xmlDoc.WriteStartElement("SpezielleArtengruppe")
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "ID_Kategorie", speziellreArtengruppe.ID_Kategorie.ToString, "")
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "Artengruppe", speziellreArtengruppe.Artengruppe.Trim, "")
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "Bemerkung", speziellreArtengruppe.Bemerkung.Trim, "")
                                clsGlobalFunctions.WriteXMLElement(xmlDoc, "Version", speziellreArtengruppe.Version.Trim, "")
                                ' Each species ID becomes an Art element with no content and an
                                ' ID_Art attribute, so ID 42 gives an Art element whose ID_Art is
                                ' 42; the Arten wrapper is left out when the list is empty.
                                If speziellreArtengruppe.ID_Arten.Count > 0 Then
                                    xmlDoc.WriteStartElement("Arten")
                                    For Each ttKey As Integer In speziellreArtengruppe.ID_Arten
                                        xmlDoc.WriteStartElement("Art")
                                        xmlDoc.WriteAttributeString("ID_Art", CStr(ttKey))
                                        xmlDoc.WriteEndElement()
                                    Next
                                    xmlDoc.WriteEndElement()
                                End If

                                xmlDoc.WriteEndElement()
                            End If
                    End Select
                Next

                ' Ends the root element. Close then flushes and releases the file, which must
                ' happen before File.Exists is checked.
                xmlDoc.WriteEndElement()
                xmlDoc.Close()

                ' Success is judged only by the file being present after the writer is closed.
                If File.Exists(FileName) Then
                    Cursor.Current = Cursors.Default
                    Return True
                Else
                    Cursor.Current = Cursors.Default
                    Return False
                End If
            Catch ex As Exception
                ' Any exception ends the export with False; the error is not rethrown or shown
                ' from here.
                Cursor.Current = Cursors.Default
                ' The writer is closed inside its own Try, so an error while closing a
                ' half-written document cannot escape the handler.
                If xmlDoc IsNot Nothing Then
                    Try
                        xmlDoc.Close()
                    Catch
                    End Try
                End If
                Return False
            End Try

        End If

    End Function

#End Region

#End Region

End Class
