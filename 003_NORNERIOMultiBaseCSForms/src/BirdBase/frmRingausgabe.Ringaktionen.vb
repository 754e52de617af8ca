' Runs the ring actions of the ring issue form on rings selected in one of two grids, the Zentrale
' grid or the Beringer grid. Each action clears the shared Ringverwendung object, fills it with
' the selected ring GUIDs, runs one Do method and compares the returned count with the number of
' rings passed in to build the result message. Changes on the Beringer side record the affected
' ringer GUIDs through Add_GUID_Beobachter_Ausgabe. While HasAusgabe is True, closing the form
' calls CreateRinglisten before the form state is saved. CreateAndInsertRingliste builds the ring
' list PDF and letter text for one ringer, then drops that ringer from _GUIDs_Beobachter_Ausgabe.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.PDF.SyncfusionPDF
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.IO

Namespace BirdBase
Partial Public Class frmRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "   Member Variables and Constants"

#End Region 'Member Variables and Constants

#Region "   Ringaktionen"

    ''' <summary>
    ''' Marks the selected rings as lost, on the ringer side when IsForBeringer is True and on the
    ''' central side otherwise. The number of rings passed in is compared with the number DoVerloren
    ''' reports, and the difference is shown as rings that could not be marked.
    ''' </summary>
    Private Sub SelectedRingeVerloren(ByVal IsForBeringer As Boolean)
        Dim SB As New System.Text.StringBuilder
        Dim cOldCount, cNewCount, Diff As Integer
        Dim MessageBoxIcon As MessageBoxIcon = MessageBoxIcon.Information

        ' The ringer side needs a selected ringer and ring series as well as a selection. The
        ' central side only needs selected records.
        If IsForBeringer Then
            If GridGroupingBeringer.Table.SelectedRecords.Count = 0 Then Exit Sub
            If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then
                MessageBox.Show("Bitte wählen Sie einen Beringer aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBeringer.Focus()
                Exit Sub
            End If
            If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
                MessageBox.Show("Bitte wählen Sie eine Ringserie aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtRingserie.Focus()
                Exit Sub
            End If
            ' Ringverwendung is shared by every action in this form, so it must be cleared first.
            ' Otherwise GUIDs from an earlier action would be processed again.
            Ringverwendung.Clear()
            For Each GUID_Ring As String In GUIDRingeSelectedBeringer
                Ringverwendung.AddRing(GUID_Ring)
            Next
        Else
            If GridGroupingZentrale.Table.SelectedRecords.Count = 0 Then Exit Sub
            Ringverwendung.Clear()
            For Each GUID_Ring As String In GUIDRingeSelectedZentrale
                Ringverwendung.AddRing(GUID_Ring)
            Next
        End If

        ' Taken before the action so the difference can be shown later. Example: 4 selected,
        ' DoVerloren returns 3, Diff is 1 and the one-ring warning text is added.
        cOldCount = Ringverwendung.GUID_Ringe.Count

        cNewCount = Ringverwendung.DoVerloren()
        If IsForBeringer Then
            ' The grid is refilled before the message, so the changed state is already visible
            ' when the box appears.
            FillGridBeringer(True)
            Select Case cNewCount
                Case 0
                    SB.Append("Es wurden keine Ringe als verloren markiert.")
                Case 1
                    SB.Append("Es wurde 1 Ring als verloren markiert.")
                    ' The ringer is recorded only when at least one ring changed. The central
                    ' branch below records no ringer.
                    Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)
                Case Else
                    SB.Append("Es wurden " & cNewCount & " Ringe als verloren markiert.")
                    Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)
            End Select

        Else
            FillGridZentrale(True)
            Select Case cNewCount
                Case 0
                    SB.Append("Es wurden keine Ringe als verloren markiert.")
                Case 1
                    SB.Append("Es wurde 1 Ring als verloren markiert.")
                Case Else
                    SB.Append("Es wurden " & cNewCount & " Ringe als verloren markiert.")
            End Select
        End If

        ' Runs only when some rings were rejected. The icon then changes from Information to
        ' Exclamation, so a partial result stands out.
        If cOldCount <> cNewCount Then
            Diff = cOldCount - cNewCount
            Select Case Diff
                Case 0
                Case 1
                    SB.Append(vbNewLine & vbNewLine & "Es konnte 1 Ring nicht als verloren markiert werden." & vbNewLine & vbNewLine & "Ringe, die bereits verwendet werden, können nicht als verloren markiert werden.")
                Case Else
                    SB.Append(vbNewLine & vbNewLine & "Es konnten " & Diff & " Ringe nicht als verloren markiert werden." & vbNewLine & vbNewLine & "Ringe, die bereits verwendet werden, können nicht als verloren markiert werden.")
            End Select
            MessageBoxIcon = MessageBoxIcon.Exclamation
        End If

        MessageBox.Show(SB.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon)

    End Sub

    ''' <summary>
    ''' Copies the ring number range of exactly one selected record to the clipboard as "start-end".
    ''' For example, start 101 and end 150 give "101-150".
    ''' </summary>
    Private Sub CopyRingBereich(ByVal IsForBeringer As Boolean)
        Dim StartNumber, EndNumber As Integer

        If IsForBeringer Then
            ' Does nothing when zero or several records are selected, or when the grid has no
            ' RingnummerStart or RingnummerEnde column.
            If GridGroupingBeringer.Table.SelectedRecords.Count <> 1 Then Exit Sub
            If GridGroupingBeringer.TableDescriptor.Columns.Contains("RingnummerStart") = False Then Exit Sub
            If GridGroupingBeringer.TableDescriptor.Columns.Contains("RingnummerEnde") = False Then Exit Sub
            StartNumber = clsGlobalFunctions.NZ(GridGroupingBeringer.Table.SelectedRecords(0).Record.GetData.Item("RingnummerStart"), 0)
            EndNumber = clsGlobalFunctions.NZ(GridGroupingBeringer.Table.SelectedRecords(0).Record.GetData.Item("RingnummerEnde"), 0)
            Clipboard.SetText(StartNumber.ToString & "-" & EndNumber.ToString)
        Else
            If GridGroupingZentrale.Table.SelectedRecords.Count <> 1 Then Exit Sub
            If GridGroupingZentrale.TableDescriptor.Columns.Contains("RingnummerStart") = False Then Exit Sub
            If GridGroupingZentrale.TableDescriptor.Columns.Contains("RingnummerEnde") = False Then Exit Sub
            StartNumber = clsGlobalFunctions.NZ(GridGroupingZentrale.Table.SelectedRecords(0).Record.GetData.Item("RingnummerStart"), 0)
            EndNumber = clsGlobalFunctions.NZ(GridGroupingZentrale.Table.SelectedRecords(0).Record.GetData.Item("RingnummerEnde"), 0)
            Clipboard.SetText(StartNumber.ToString & "-" & EndNumber.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Marks the selected rings as found and mirrors SelectedRingeVerloren step for step. The only
    ''' differences are that it calls DoGefunden and uses the "gefunden" texts.
    ''' </summary>
    Private Sub SelectedRingeGefunden(ByVal IsForBeringer As Boolean)
        Dim SB As New System.Text.StringBuilder
        Dim cOldCount, cNewCount, Diff As Integer
        Dim MessageBoxIcon As MessageBoxIcon = MessageBoxIcon.Information

        If IsForBeringer Then
            If GridGroupingBeringer.Table.SelectedRecords.Count = 0 Then Exit Sub
            If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then
                MessageBox.Show("Bitte wählen Sie einen Beringer aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBeringer.Focus()
                Exit Sub
            End If
            If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
                MessageBox.Show("Bitte wählen Sie eine Ringserie aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtRingserie.Focus()
                Exit Sub
            End If
            Ringverwendung.Clear()
            For Each GUID_Ring As String In GUIDRingeSelectedBeringer
                Ringverwendung.AddRing(GUID_Ring)
            Next
        Else
            If GridGroupingZentrale.Table.SelectedRecords.Count = 0 Then Exit Sub
            Ringverwendung.Clear()
            For Each GUID_Ring As String In GUIDRingeSelectedZentrale
                Ringverwendung.AddRing(GUID_Ring)
            Next
        End If

        ' The count passed in, compared after DoGefunden with the number actually marked.
        cOldCount = Ringverwendung.GUID_Ringe.Count

        cNewCount = Ringverwendung.DoGefunden()
        If IsForBeringer Then
            FillGridBeringer(True)
            Select Case cNewCount
                Case 0
                    SB.Append("Es wurden keine Ringe als gefunden markiert.")
                Case 1
                    SB.Append("Es wurde 1 Ring als gefunden markiert.")
                    ' The ringer is recorded only if at least one ring changed. The central branch
                    ' records nothing.
                    Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)
                Case Else
                    SB.Append("Es wurden " & cNewCount & " Ringe als gefunden markiert.")
                    Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)
            End Select

        Else
            FillGridZentrale(True)
            Select Case cNewCount
                Case 0
                    SB.Append("Es wurden keine Ringe als gefunden markiert.")
                Case 1
                    SB.Append("Es wurde 1 Ring als gefunden markiert.")
                Case Else
                    SB.Append("Es wurden " & cNewCount & " Ringe als gefunden markiert.")
            End Select
        End If

        ' A positive difference means rings were rejected, and the warning then explains that
        ' rings already in use cannot be marked.
        If cOldCount <> cNewCount Then
            Diff = cOldCount - cNewCount
            Select Case Diff
                Case 0
                Case 1
                    SB.Append(vbNewLine & vbNewLine & "Es konnte 1 Ring nicht als gefunden markiert werden." & vbNewLine & vbNewLine & "Ringe, die bereits verwendet werden, können nicht als gefunden markiert werden.")
                Case Else
                    SB.Append(vbNewLine & vbNewLine & "Es konnten " & Diff & " Ringe nicht als gefunden markiert werden." & vbNewLine & vbNewLine & "Ringe, die bereits verwendet werden, können nicht als gefunden markiert werden.")
            End Select
            MessageBoxIcon = MessageBoxIcon.Exclamation
        End If

        MessageBox.Show(SB.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon)

    End Sub

    ''' <summary>
    ''' Passes the rings selected in the ringer grid to another ringer chosen from a list, using the
    ''' date in txtDatum. Works on the ringer side only.
    ''' </summary>
    Private Sub SelectedRingeWeitergabe()
        Dim SB As New System.Text.StringBuilder
        Dim cOldCount, cNewCount, Diff As Integer
        Dim MessageBoxIcon As MessageBoxIcon = MessageBoxIcon.Information
        ' Set when the user agrees to pass on rings that are already used as well. It is handed to
        ' DoWeitergabe and also picks the wording of the failure message.
        Dim DoWeitergabeForLoosed As Boolean = False
        Dim GUID_Beobachter_Neu As String = ""
        Dim oFrmListSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim ID_Beobachter As Integer

        If GridGroupingBeringer.Table.SelectedRecords.Count = 0 Then Exit Sub
        If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then
            MessageBox.Show("Bitte wählen Sie einen Beringer aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtBeringer.Focus()
            Exit Sub
        End If
        If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
            MessageBox.Show("Bitte wählen Sie eine Ringserie aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtRingserie.Focus()
            Exit Sub
        End If
        ' The issue date must be a valid date and must not lie after the current time. This
        ' matches the MaxDate limit set in ShowDatePicker.
        If Not IsDate(txtDatum.Value) Then
            MessageBox.Show("Bitte geben Sie ein gültiges Ausgabedatum für die Ringausgabe an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDatum.Focus()
            Exit Sub
        ElseIf CDate(txtDatum.Value) > Now Then
            MessageBox.Show("Bitte geben Sie ein gültiges Ausgabedatum für die Ringausgabe an." & vbNewLine & vbNewLine &
                            "Hinweis: Das Ausgabedatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDatum.Focus()
            Exit Sub
        End If

        ' The ID of the ringer shown in txtBeringer is looked up so it can be excluded from the
        ' candidate list. That way rings cannot be passed to the same ringer.
        ID_Beobachter = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Beobachter", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(txtBeringer.Value, _App.Database.OLEDBConnection))

        oFrmListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        _App.NetObjects.Functions.SetStyle_ListSearch(oFrmListSearch, _App)
        With oFrmListSearch
            .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, False, , , "ID_Beobachter <> " & ID_Beobachter)
            .IndexColumn = "GUID_Beobachter"
            .HeaderTitle = "Ringe weitergeben"
            .Text = Application.Version.AppTitle
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("BeobachterBirdBase")
            .MultiSelect = False
            ' Only a confirmed dialog sets the new GUID. On cancel it stays empty and the method
            ' exits below without touching any ring.
            If .ShowDialog = DialogResult.OK Then
                GUID_Beobachter_Neu = .SelectedValue.ToString
            End If
        End With
        If GUID_Beobachter_Neu.Trim = "" Then Exit Sub

        Ringverwendung.Clear()
        For Each GUID_Ring As String In GUIDRingeSelectedBeringer
            Ringverwendung.AddRing(GUID_Ring)
        Next

        ' Counts the selected rings that are already in use, and asks only when there is at least
        ' one. Answering No leaves DoWeitergabeForLoosed False.
        cOldCount = Ringverwendung.CountUsedRinge()
        Select Case cOldCount
            Case 0
            Case 1
                If MessageBox.Show("Von den ausgewählten Ringen ist 1 Ring bereits verwendet." & vbNewLine & vbNewLine &
                                   "Möchten Sie diesen Ring ebenfalls weitergeben?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    DoWeitergabeForLoosed = True
                End If
            Case Else
                If MessageBox.Show("Von den ausgewählten Ringen sind " & cOldCount & " Ringe bereits verwendet." & vbNewLine & vbNewLine &
                                   "Möchten Sie diese Ringe ebenfalls weitergeben?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    DoWeitergabeForLoosed = True
                End If
        End Select

        ' cOldCount is overwritten here with the total number of selected rings. The used-ring
        ' count above only drives the question. Example: 5 selected, 2 used, answer No,
        ' DoWeitergabe returns 3, so Diff is 2.
        cOldCount = Ringverwendung.GUID_Ringe.Count
        cNewCount = Ringverwendung.DoWeitergabe(GUID_Beobachter_Neu, CDate(txtDatum.Value), DoWeitergabeForLoosed)

        FillGridBeringer(True)
        Select Case cNewCount
            Case 0
                SB.Append("Es wurden keine Ringe weitergegeben.")
            Case 1
                SB.Append("Es wurde 1 Ring weitergegeben.")
                ' Both the giving and the receiving ringer are recorded, because the ring stock of
                ' each one changed.
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter_Neu)
            Case Else
                SB.Append("Es wurden " & cNewCount & " Ringe weitergegeben.")
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter_Neu)
        End Select

        If cOldCount <> cNewCount Then
            Diff = cOldCount - cNewCount
            ' When used rings were allowed, the message names only lost rings as the reason for a
            ' rejection. Otherwise it names used or lost rings.
            If DoWeitergabeForLoosed Then
                Select Case Diff
                    Case 0
                    Case 1
                        SB.Append(vbNewLine & vbNewLine & "Es konnte 1 Ring nicht weitergegeben werden." & vbNewLine & vbNewLine & "Dieser Ring ist als verloren gemeldet.")
                    Case Else
                        SB.Append(vbNewLine & vbNewLine & "Es konnten " & Diff & " Ringe nicht weitergegeben werden." & vbNewLine & vbNewLine & "Diese Ringe wurden als verloren gemeldet.")
                End Select
            Else
                Select Case Diff
                    Case 0
                    Case 1
                        SB.Append(vbNewLine & vbNewLine & "Es konnte 1 Ring nicht weitergegeben werden." & vbNewLine & vbNewLine & "Dieser Ring wurde bereits verwendet oder ist als verloren gemeldet.")
                    Case Else
                        SB.Append(vbNewLine & vbNewLine & "Es konnten " & Diff & " Ringe nicht weitergegeben werden." & vbNewLine & vbNewLine & "Diese Ringe wurden bereits verwendet oder sind als verloren gemeldet.")
                End Select
            End If

            MessageBoxIcon = MessageBoxIcon.Exclamation
        End If

        MessageBox.Show(SB.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon)

    End Sub

    ''' <summary>
    ''' Adds a ring stock document for one ringer to the given oShowBrief form. It carries the PDF
    ''' ring list, a file name, the recipient's e-mail address and salutation, and a subject and
    ''' body in the recipient's language.
    ''' </summary>
    Private Sub CreateAndInsertRingliste(ByRef oShowBrief As frmShowBrief, ByVal GUID_Beobachter As String, ByVal ResetAusgabe As Boolean)
        Dim oBirdBaseFunctions As New clsBirdBaseFunctions(_App)
        Dim PDF As PDFDocument
        Dim oFileFunctions As New clsFileFunctions
        Dim oBeobachter As New clsBeobachter(_App, GUID_Beobachter)
        Dim oBriefEditor As New clsBriefEditor(_App)
        Dim oTextbaustein As clsTextbaustein
        Dim Betreff As String
        Dim Inhalt As String
        Dim TempPath, TempFile, Base64File, FileName As String
        Dim MemStream As MemoryStream

        ' An empty GUID produces no document. Its formatted form is only removed from the pending
        ' list and the method returns.
        If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then
            If _GUIDs_Beobachter_Ausgabe.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter)) Then
                _GUIDs_Beobachter_Ausgabe.Remove(clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter))
            End If
            Exit Sub
        End If

        oBriefEditor.GUID_Beobachter = GUID_Beobachter
        ' Subject and body come from the EMailRingbestand text blocks named "Betreff" and
        ' "Inhalt". Each is first read in the recipient's language and then passed through
        ' UpdateContent to fill its fields.
        oTextbaustein = New clsTextbaustein(_App, clsEnums.eBrieftypen.EMailRingbestand, "Betreff")
        Betreff = oTextbaustein.Content(oBriefEditor.Adressat.ID_Sprache)
        Betreff = oBriefEditor.UpdateContent(Betreff, oBriefEditor.Adressat.ID_Sprache)
        oTextbaustein = New clsTextbaustein(_App, clsEnums.eBrieftypen.EMailRingbestand, "Inhalt")
        Inhalt = oTextbaustein.Content(oBriefEditor.Adressat.ID_Sprache)
        Inhalt = oBriefEditor.UpdateContent(Inhalt, oBriefEditor.Adressat.ID_Sprache)

        PDF = oBirdBaseFunctions.GetRingliste(GUID_Beobachter)

        ' TempPath starts empty and is read after GetTempFileName as the folder of the returned
        ' name. The backslash check keeps the folder and file name joined correctly.
        TempPath = ""
        TempFile = oFileFunctions.GetTempFileName(".pdf", TempPath)
        If Not TempPath.EndsWith("\") Then
            TempPath &= "\"
        End If
        TempFile = TempPath & TempFile
        ' The PDF goes through a temporary file only to get its Base64 form, and the file is
        ' deleted right after. The document stream is passed to AddDocument separately.
        PDF.PDFDocument.Save(TempFile)
        Base64File = oFileFunctions.FileToBase64(TempFile)
        File.Delete(TempFile)

        ' The date part is the current date as dd.MM.yyyy with the dots removed, so it is eight
        ' digits for day, month and year. It follows the ringer code, for example
        ' "Ringbestand_<code>_<ddMMyyyy>.pdf".
        FileName = "Ringbestand_" & oBeobachter.Code_Beringer & "_" & Now.ToString("dd.MM.yyyy").Replace(".", "") & ".pdf"
        MemStream = PDF.PDFDocumentStream
        oShowBrief.AddDocument(Base64File, MemStream, FileName, Nothing, oBriefEditor.Adressat.eMail, Betreff, Inhalt, "", "", "", "", oBriefEditor.Adressat.AnredeText(oBriefEditor.Adressat.ID_Sprache), False)

        ' With ResetAusgabe the ringer leaves _GUIDs_Beobachter_Ausgabe once its document is
        ' added. The lookup uses FormatGUID_Std, so it only matches entries stored in that same
        ' format.
        If ResetAusgabe Then
            If _GUIDs_Beobachter_Ausgabe.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter)) Then
                _GUIDs_Beobachter_Ausgabe.Remove(clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter))
            End If
        End If
    End Sub

#End Region 'Ringaktionen

#Region "   Events / Handles"

    ''' <summary>
    ''' Rebinds the central grid whenever its filter bar produces a new BindingSource, and sets the
    ''' header caption to the number of available rings. Counts above one are passed through
    ''' FormatTausendertrennzeichen.
    ''' </summary>
    Private Sub SimpleFilterBarLeft_BindingSourceChanged(ByVal BindingSource As System.Windows.Forms.BindingSource) Handles SimpleFilterBarZentrale.BindingSourceChanged
        With GridGroupingZentrale
            ' BeginUpdate and EndUpdate enclose the data source change and the caption update, so
            ' the grid repaints once at the end.
            .BeginUpdate()
            .SetDataSource(BindingSource, False, True)
        End With

        Select Case BindingSource.Count
            Case 0
                KryptonHeaderGroupZentrale.ValuesSecondary.Description = "Keine Ringe verfügbar"
            Case 1
                KryptonHeaderGroupZentrale.ValuesSecondary.Description = "1 Ring verfügbar"
            Case Else
                KryptonHeaderGroupZentrale.ValuesSecondary.Description = clsGlobalFunctions.FormatTausendertrennzeichen(BindingSource.Count) & " Ringe verfügbar"
        End Select

        GridGroupingZentrale.EndUpdate(True)
        GridGroupingZentrale.Refresh()
    End Sub

    ''' <summary>
    ''' Same as the central handler, but for the ringer grid and its "zugeordnet" caption.
    ''' </summary>
    Private Sub SimpleFilterBarRight_BindingSourceChanged(ByVal BindingSource As System.Windows.Forms.BindingSource) Handles SimpleFilterBarBeringer.BindingSourceChanged
        With GridGroupingBeringer
            .BeginUpdate()
            .SetDataSource(BindingSource, False, True)
        End With

        Select Case BindingSource.Count
            Case 0
                KryptonHeaderGroupBeringer.ValuesSecondary.Description = "Keine Ringe zugeordnet"
            Case 1
                KryptonHeaderGroupBeringer.ValuesSecondary.Description = "1 Ring zugeordnet"
            Case Else
                KryptonHeaderGroupBeringer.ValuesSecondary.Description = clsGlobalFunctions.FormatTausendertrennzeichen(BindingSource.Count) & " Ringe zugeordnet"
        End Select

        GridGroupingBeringer.EndUpdate(True)
        GridGroupingBeringer.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the date picker below the date field. The position is the field's location mapped to
    ''' screen coordinates, moved right by the label width and down by the field height plus 30
    ''' pixels.
    ''' </summary>
    Private Sub ShowDatePicker()
        Dim oFrmDatePicker As New frmDatePicker
        Dim Position As Point = Header.PointToScreen(txtDatum.Location)
        Position.Offset(txtDatum.LabelWidth, txtDatum.Height + 30)

        With oFrmDatePicker
            .Location = Position
            ' Dates after today cannot be picked, in line with the check in
            ' SelectedRingeWeitergabe. An existing valid date in the field is preselected.
            .MaxDate = Now.Date
            If IsDate(txtDatum.Text) Then
                .Datum = CDate(txtDatum.Text)
            End If

            If .ShowDialog(Me) = DialogResult.OK Then
                txtDatum.Value = oFrmDatePicker.Datum.ToString("dd.MM.yyyy")
            End If
        End With

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub frmRingbestandBirdBase_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Pending issues are turned into ring lists before the form's state is saved.
        If HasAusgabe = True Then
            CreateRinglisten()
        End If

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Shows the Ausgabedatum column and every column whose field type is Date as dd/MM/yyyy. This
    ''' applies to record cells of the central grid only.
    ''' </summary>
    Private Sub GridGroupingLeft_QueryCellStyleInfo(ByVal sender As Object, ByVal e As GridTableCellStyleInfoEventArgs) Handles GridGroupingZentrale.QueryCellStyleInfo
        If e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell Then
            Select Case e.TableCellIdentity.Column.Name
                Case "Ausgabedatum"
                    e.Style.Format = "dd/MM/yyyy"
                Case Else
                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = GetType(Date) Then
                        e.Style.Format = "dd/MM/yyyy"
                    End If
            End Select
            ' Handled is set for every record and alternate record cell, including those whose
            ' format was not changed.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same formatting rule as the central grid handler, applied to the ringer grid.
    ''' </summary>
    Private Sub GridGroupingRight_QueryCellStyleInfo(ByVal sender As Object, ByVal e As GridTableCellStyleInfoEventArgs) Handles GridGroupingBeringer.QueryCellStyleInfo
        If e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell Then
            Select Case e.TableCellIdentity.Column.Name
                Case "Ausgabedatum"
                    e.Style.Format = "dd/MM/yyyy"
                Case Else
                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = GetType(Date) Then
                        e.Style.Format = "dd/MM/yyyy"
                    End If
            End Select
            e.Handled = True
        End If
    End Sub

#End Region 'Events / Handles

End Class
End Namespace
