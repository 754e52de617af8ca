' Turns single import items into observations and stores them, and runs the file-check command of
' the ctlImportBirdBase control. Three readers (grid DataRow, XML node, text line) each convert
' their item through Converter and drop it when an Aktenzeichen is present and the find type
' doesn't fit. The row reader also drops items on CheckBeobachtung results. Items that pass raise
' _ImportCounter and go to DoImportBeobachtungToTables. CheckBeobachtung, Mapping, _ImportCounter
' and _RingeVerloren are shared across items. DoCheckFiles runs DoCheckFile on the selected
' unchecked files, moves each by its result and reports the counts, and DoOpenFolder shows the
' folder or the selected file in Explorer.
Imports System.Text
Imports System.Xml.XPath
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class ctlImportBirdBase
    Inherits UserControl

#Region "Eigenschaften"

#End Region

#Region "Import"

    ''' <summary>
    ''' Imports one grid row and returns True both when the row is stored and when it is skipped on
    ''' purpose. It returns False only when an exception is caught. A row whose conversion yields
    ''' Nothing also counts as True here, unlike the XML and line readers.
    ''' </summary>
    Private Function DoImportDataRowItem(
        ByVal LineNumber As Integer,
        ByVal oRow As DataRow,
        ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseSDF,
        ByVal GUID_Import As String,
        ByVal Force As Boolean) As Boolean

        Dim AktenZeichen = ""
        ' These flags decide whether a row with an Aktenzeichen is still imported. They start
        ' False, and the file-type Select below only assigns False.
        Dim ImportSamples As Boolean = False
        Dim ImportRefind As Boolean = False

        Try
            ' LineNumber goes to the converter together with the row, so messages can point at the
            ' source line.
            Dim o = Converter.DataRowItemToBeobachtung(oRow, ID_ImportFileType, Force, LineNumber)
            If o Is Nothing Then Return True

            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                    ImportSamples = False
                    ImportRefind = False
                Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                    ImportSamples = False
                    ImportRefind = False
                Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                    ImportSamples = False
                    ImportRefind = False
                Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX
                    ImportSamples = False
                Case clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                    ImportRefind = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX
                    ImportSamples = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                    ImportRefind = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX
                    ImportSamples = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                    ImportRefind = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV
                    ImportSamples = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                    ImportRefind = False
                Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                    ImportRefind = False
                Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                    ImportRefind = False
            End Select

            ' Re-finds in the two Larus ring-list formats are skipped when their Zentrale is the
            ' home Zentrale. ZentraleByCode is dereferenced directly, so an unknown code throws
            ' and the Catch returns False.
            Select Case o.ID_FundTyp
                Case BaseClasses.clsEnums.eFundTyp.Wiederfund
                    Select Case ID_ImportFileType
                        Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX
                            If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(o.Zentrale).IsHomeZentrale Then Return True
                        Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX
                            If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(o.Zentrale).IsHomeZentrale Then Return True
                    End Select
            End Select


            ' A value that is blank after Trim counts as no Aktenzeichen, so only a non-blank
            ' value triggers the skips and disables below.
            AktenZeichen = GetAktenzeichen(o, ID_ImportFileType)

            ' Disables from the previous row are cleared first, because CheckBeobachtung is shared
            ' across all rows of the import.
            CheckBeobachtung.ResetDisabledKorrekturTyp()
            Select Case o.ID_FundTyp
                Case BaseClasses.clsEnums.eFundTyp.Wiederfund
                    ' With an Aktenzeichen, a re-find is either skipped or checked with the
                    ' Refinde Akte, Erwartet and Region corrections disabled, so those rules
                    ' cannot block it.
                    If AktenZeichen.Trim <> "" Then
                        If ImportSamples = False Then
                            Return True
                        Else
                            CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_Refinde_Invalid_Akte, True)
                            CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_Refinde_Invalid_Erwartet, True)
                            CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_Refinde_Invalid_Region, True)
                        End If
                    End If
                Case Else
                    ' Every find type other than Wiederfund takes the same route, using the Muster
                    ' corrections and the ImportRefind flag.
                    If AktenZeichen.Trim <> "" Then
                        If ImportRefind = False Then
                            Return True
                        Else
                            CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_Muster_Invalid_Akte, True)
                            CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_Muster_Invalid_Erwartet, True)
                            CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_Muster_Invalid_Region, True)
                        End If
                    End If
            End Select

            ' Some formats have LRZS checks turned off, and some have Beringer-code checks turned
            ' off as well. The Seevoegel formats keep their Beringer-code checks.
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.Nachricht_LRZS, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Invalid, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Missing, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Without_Nummer, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.LRZS_Invalid, True)
                Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.Nachricht_LRZS, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Invalid, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Missing, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Without_Nummer, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.LRZS_Invalid, True)
                Case clsEnums.eTypeBirdBaseSDF.Seevoegel_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Seevoegel_Wiederfunde_XLSX
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.Nachricht_LRZS, True)
                    CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.LRZS_Invalid, True)
            End Select
            ' Reset runs after the disables are set and before the check, so KorrekturData holds
            ' only this row's corrections.
            CheckBeobachtung.Reset()

            ' The check fills KorrekturData, which both loops below read.
            CheckBeobachtung.CheckBirdBaseBeobachtung(o, False)

            ' Import nur, wenn keine Korrekturen vorgenommen wurden
            For Each k In CheckBeobachtung.KorrekturData
                ' Akte and Erwartet corrections stop the import of an item unless the matching
                ' flag allows it. VB Select has no fall-through, so each Case acts on its own.
                Select Case k.ID_KorrekturTyp
                    Case BaseClasses.clsEnums.eKorrekturTyp.SDF_Refinde_Invalid_Akte
                        If Not ImportSamples Then Return True
                    Case BaseClasses.clsEnums.eKorrekturTyp.SDF_Refinde_Invalid_Erwartet
                        If Not ImportSamples Then Return True
                    Case BaseClasses.clsEnums.eKorrekturTyp.SDF_Muster_Invalid_Akte
                        If Not ImportRefind Then Return True
                    Case BaseClasses.clsEnums.eKorrekturTyp.SDF_Muster_Invalid_Erwartet
                        If Not ImportRefind Then Return True
                    Case BaseClasses.clsEnums.eKorrekturTyp.SDF_Muster_Invalid_Region
                    Case BaseClasses.clsEnums.eKorrekturTyp.SDF_Refinde_Invalid_Region
                        If Not ImportSamples Then Return True
                End Select
            Next

            ' Import OK, wenn Korrekturen durchgeführt und akzeptabel
            For Each k In CheckBeobachtung.KorrekturData
                ' Any correction that reports CanImport False skips the row. The row still returns
                ' True, so one rejected row does not count as a failure.
                If k.CanImport = False Then Return True
            Next

            ' Only rows that passed every filter are counted.
            _ImportCounter += 1

            ' No raw line text exists for a grid row, so an empty string is passed in its place.
            Return DoImportBeobachtungToTables(o, GUID_Import, "", ID_ImportFileType)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Imports one XML item and uses the fixed type XML_Online for both the Aktenzeichen lookup and
    ''' the storing. A conversion that yields Nothing returns False.
    ''' </summary>
    Private Function DoImportXMLItem(ByVal oItem As XPathNodeIterator, ByVal GUID_Import As String, ByVal Force As Boolean) As Boolean

        Dim AktenZeichen = ""

        Try
            Dim o = Converter.XMLItemToBeobachtung(oItem, Force)
            If o Is Nothing Then Return False

            AktenZeichen = GetAktenzeichen(o, clsEnums.eTypeBirdBaseSDF.XML_Online)

            ' With a non-blank Aktenzeichen, only a Wiederfund goes on. Any other find type is
            ' skipped and returns True.
            If AktenZeichen.Trim <> "" Then
                Select Case o.ID_FundTyp
                    Case BaseClasses.clsEnums.eFundTyp.Wiederfund
                        ' OK
                    Case Else
                        Return True
                End Select
            End If

            ' Counted before storing, so the counter still rises when DoImportBeobachtungToTables
            ' returns False.
            _ImportCounter += 1

            Return DoImportBeobachtungToTables(o, GUID_Import, "", clsEnums.eTypeBirdBaseSDF.XML_Online)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Imports one text line. Code_Beringer is the caller's ringer code, which is compared with the
    ''' code the line carries.
    ''' </summary>
    Private Function DoImportLine(
        ByVal LineNumber As Integer,
        ByVal Line As String,
        ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseSDF,
        ByVal GUID_Import As String,
        ByVal Code_Beringer As String,
        ByVal Force As Boolean) As Boolean

        Dim AktenZeichen = ""

        Try

            ' Lost-ring lines are checked for first. They are collected in _RingeVerloren and
            ' return True without being converted, counted or stored.
            Dim oVerloren = Converter.ReadLine_Verloren(Line, ID_ImportFileType)
            If oVerloren IsNot Nothing Then
                _RingeVerloren.Add(oVerloren)
                Return True
            End If

            Dim o = Converter.LineToBeobachtung(Line, ID_ImportFileType, Force, LineNumber)
            ' Unlike the row reader, a line that cannot be converted returns False.
            If o Is Nothing Then Return False

            AktenZeichen = GetAktenzeichen(o, ID_ImportFileType)

            If AktenZeichen.Trim <> "" Then
                Select Case o.ID_FundTyp
                    Case BaseClasses.clsEnums.eFundTyp.Wiederfund
                        ' OK
                    Case Else
                        Return True
                End Select
            End If

            ' Counted before the ringer-code handling and storing, so every line that passes the
            ' Aktenzeichen filter counts.
            _ImportCounter += 1

            ' VB And does not short-circuit, and Trim is called on both codes, so a Nothing code
            ' throws and the Catch returns False. Example: caller "ABC" and line "XYZ" run the
            ' check, while a line with a blank code skips it.
            If Code_Beringer.Trim <> o.Code_Beringer_SDF.Trim And o.Code_Beringer_SDF.Trim <> "" Then
                CheckBeobachtung.Reset()
                CheckBeobachtung.CheckBirdBaseBeobachtung(o, False)
                For Each k In CheckBeobachtung.KorrekturData
                    Select Case k.ID_KorrekturTyp
                        Case BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Invalid,
                             BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Missing,
                             BaseClasses.clsEnums.eKorrekturTyp.SDF_BeringerCode_Without_Nummer
                            ' The first ringer-code correction found maps the line's own code to a
                            ' Beobachter GUID, and Exit For stops the search there.
                            o.GUID_Beobachter = Mapping.Get_GUID_Beobachter(o.Code_Beringer_SDF)
                            Exit For
                    End Select
                Next
            End If

            ' The raw line is passed on together with the observation.
            Return DoImportBeobachtungToTables(o, GUID_Import, Line, ID_ImportFileType)

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region "Controls"

    ''' <summary>
    ''' With nothing selected, Explorer opens the folder for _FolderMode. Otherwise it selects the
    ''' first selected record's file. A missing path just returns, and any exception is swallowed.
    ''' </summary>
    Public Sub DoOpenFolder()

        Dim Filename = ""

        Try
            If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                Filename = GetFolderPath(_FolderMode)
                ' The trailing backslash is added before the Directory.Exists check, and the same
                ' path is passed to Explorer.
                If Not Filename.EndsWith("\") Then Filename = Filename & "\"
                If Not System.IO.Directory.Exists(Filename) Then Exit Sub
                System.Diagnostics.Process.Start("explorer", Filename)
            Else
                Filename = GridGroupingControl.Table.SelectedRecords.Item(0).Record.GetData.Item("Dateipfad").ToString
                If Not System.IO.File.Exists(Filename) Then Exit Sub
                ' The "/e,/select," prefix makes Explorer open the file's folder with the file
                ' selected.
                System.Diagnostics.Process.Start("explorer", "/e,/select," & Filename)
            End If
        Catch ex As Exception
            ' do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Checks every selected unchecked file in turn, moves each to Geprueft_OK or
    ''' Geprueft_Fehlerhaft by the result of DoCheckFile, and then shows a count summary.
    ''' </summary>
    Public Sub DoCheckFiles()

        Dim Filename As String
        Dim Filename_Log As String
        Dim Filename_CHK As String

        Dim FilesCount = 0
        Dim FilesFound As Boolean = False

        Dim ItemStatus As Boolean

        Dim TextOk As New StringBuilder

        Dim Count_All = 0
        Dim Count_OK = 0
        Dim Count_Error = 0

        Try

            ' First pass sums AnzahlBeobachtungen of the unchecked rows to size ProgressMaster.
            ' Other selected rows are ignored, and with no unchecked row nothing starts.
            For Each oSelectedRecord As Syncfusion.Grouping.SelectedRecord In GridGroupingControl.Table.SelectedRecords
                Dim ID_ImportFileType As Object = NZ(oSelectedRecord.Record.GetData.Item("ID_ImportFileType"), 0)

                If ID_ImportFileType = clsEnums.eTypeBirdBaseStatus.Ungeprueft Then
                    FilesCount += NZ(oSelectedRecord.Record.GetData.Item("AnzahlBeobachtungen"), 0)
                    FilesFound = True
                End If

            Next

            If FilesFound = False Then Exit Sub

            ' _IsDoWork stays True for the whole run, and the Finally clears it on every exit.
            _IsDoWork = True
            _Ticks_Start = Now.Ticks

            With ProgressMaster
                .Style = ProgressBarStyle.Continuous
                .Minimum = 0
                ' ProgressMaster is scaled to the total of AnzahlBeobachtungen from the first
                ' pass. Progress always runs from 0 to 100.
                .Maximum = FilesCount
                .Step = 1
                .Value = 0
                .Refresh()
            End With

            With Progress
                .Style = ProgressBarStyle.Continuous
                .Minimum = 0
                .Maximum = 100
                .Step = 1
                .Value = 0
                .Refresh()
            End With

            cmdCancel.Enabled = True
            lblStatus.Text = ""
            PanelProgress.Visible = True
            ' DoEvents lets the progress panel paint before the long loop starts.
            System.Windows.Forms.Application.DoEvents()

            ' Mapping is cleared once per run, before the first file, and not again for each file.
            Mapping.ClearMapping()

            ' The cancel flag is reset before the loop. It is read before each file and again
            ' after DoCheckFile.
            _IsCanceled = False

            For Each oSelectedRecord As Syncfusion.Grouping.SelectedRecord In GridGroupingControl.Table.SelectedRecords

                If _IsCanceled Then Exit For

                Dim ID_ImportFileType As Object = NZ(oSelectedRecord.Record.GetData.Item("ID_ImportFileType"), 0)

                If ID_ImportFileType = clsEnums.eTypeBirdBaseStatus.Ungeprueft Then

                    Filename = CStr(NZ(oSelectedRecord.Record.GetData.Item("Dateipfad"), ""))
                    ' A record whose file no longer exists is skipped without being counted.
                    If Not System.IO.File.Exists(Filename) Then Continue For

                    ' Side files share the data file's folder and base name. For example,
                    ' C:\Imp\a.sdf gives C:\Imp\a.log and C:\Imp\a.checksum, and both are deleted
                    ' before the check.
                    Filename_Log = System.IO.Path.GetDirectoryName(Filename) & "\" & System.IO.Path.GetFileNameWithoutExtension(Filename) & ".log"
                    If System.IO.File.Exists(Filename_Log) Then System.IO.File.Delete(Filename_Log)

                    Filename_CHK = System.IO.Path.GetDirectoryName(Filename) & "\" & System.IO.Path.GetFileNameWithoutExtension(Filename) & ".checksum"
                    If System.IO.File.Exists(Filename_CHK) Then System.IO.File.Delete(Filename_CHK)

                    ' Count_All rises even when the run is cancelled during this file, but the
                    ' summary is only shown for runs that were not cancelled.
                    ItemStatus = DoCheckFile(Filename)
                    Count_All += 1

                    ' A file whose check ended in a cancel stays in the unchecked state and is not
                    ' moved.
                    If _IsCanceled = False Then
                        If ItemStatus Then ' fehlerfrei
                            ' MoveFiles takes the Dateiname column, not the full Dateipfad,
                            ' together with the source and target status.
                            MoveFiles(CStr(NZ(oSelectedRecord.Record.GetData.Item("Dateiname"), "")), clsEnums.eTypeBirdBaseStatus.Ungeprueft, clsEnums.eTypeBirdBaseStatus.Geprueft_OK)
                            Count_OK += 1
                        Else ' fehlerhaft
                            MoveFiles(CStr(NZ(oSelectedRecord.Record.GetData.Item("Dateiname"), "")), clsEnums.eTypeBirdBaseStatus.Ungeprueft, clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft)
                            Count_Error += 1
                        End If
                    End If

                End If

            Next

            PanelProgress.Visible = False
            System.Windows.Forms.Application.DoEvents()

            ' The list is refreshed after the panel is hidden, so the moved files show under their
            ' new status.
            RefreshFilesList()

            If Not _IsCanceled Then

                ' The summary drops zero counts. For example, 3 files with 2 OK and 1 error give
                ' "Es wurden 3 Dateien verarbeitet." followed by the fehlerfrei line with 2 and
                ' the fehlerhaft line with 1.
                Select Case Count_All
                    Case 0
                        TextOk.Append("Es konnte keine Datei verarbeitet werden.")
                    Case 1
                        TextOk.Append("Es wurde 1 Datei verarbeitet." & vbNewLine & vbNewLine)
                    Case Else
                        TextOk.Append("Es wurden " & Count_All & " Dateien verarbeitet." & vbNewLine & vbNewLine)
                End Select

                Select Case Count_OK
                    Case 0
                    Case 1
                        TextOk.Append("1 Datei wurde als fehlerfrei gekennzeichnet." & vbNewLine)
                    Case Else
                        TextOk.Append(Count_OK & " Dateien wurden als fehlerfrei gekennzeichnet." & vbNewLine)
                End Select

                Select Case Count_Error
                    Case 0
                    Case 1
                        TextOk.Append("1 Datei wurde als fehlerhaft gekennzeichnet." & vbNewLine)
                    Case Else
                        TextOk.Append(Count_Error & " Dateien wurden als fehlerhaft gekennzeichnet." & vbNewLine)
                End Select

                MessageBox.Show(TextOk.ToString(), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            ' An exception ends the whole run. Files already moved stay moved, and the list is
            ' refreshed to show them.
            MessageBox.Show("Fehler beim Prüfen der Dateien:" & vbNewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failing refresh is swallowed here, so the error message above is the only one
            ' shown.
            Try
                RefreshFilesList()
            Catch
            End Try
        Finally
            ' Runs on every exit, including caught exceptions, so the panel hides and
            ' _IsDoWork is cleared.
            PanelProgress.Visible = False
            _IsDoWork = False
        End Try

    End Sub

#End Region

End Class
