' Provides the analysis grid's export functions, its group box header buttons, cancel confirmation
' and the double-click that asks for data of one row to be loaded. CreateHeaderButtons builds
' three buttons once and sends their click, check and uncheck events through HeaderButton_Click to
' the click handlers. Those call ExportToXLSX, ExportToPDF or ExportToImage with an empty name,
' which makes them ask for the target with a save dialog. Both exports shown here read GridControl
' and _App and remember the last file per format in the registry. SetzeKopfsymbole sets the icons
' and does nothing until CreateHeaderButtons has run.
Imports System.Text
Imports System.Windows.Forms.Design

Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl

Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile

Namespace DevEx
Partial Public Class ctlFFHAnalysis
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Private Enums, Events and structures"

    ''' <summary>
    ''' Signature with the three values that GridControl_CellDoubleClick reads from the selected row
    ''' and passes on in the same order: ID_Art, GUID_Ort, Jahr.
    ''' </summary>
    Public Delegate Sub LoadFFHDataEventHandler(ID_Art As Integer, GUID_Ort As String, Jahr As Integer)

    ''' <summary>
    ''' GUIDs_Ort is a reference type, so copying this structure shares one list, and the list must
    ''' be created before items can be added.
    ''' </summary>
    Private Structure udtExportData

        Public Bundesland As Enums.eBundeslaender
        Public BioGeoReg As clsEnums.eBioGeogrRegion
        Public ID_Art As Integer
        Public Jahr As Integer
        Public GUIDs_Ort As List(Of String)
    End Structure
#End Region

#Region "Private functions"
    ''' <summary>
    ''' Returns the first year of the six-year period starting 2001 that contains Jahr, e.g. 2010
    ''' gives Floor(9 / 6) = 1 and so 2007, while 2001 to 2006 give 2001. Math.Floor is needed
    ''' because CInt would round 1.5 up to 2 and give 2013. Years before 2001 give a negative
    ''' quotient and return 0.
    ''' </summary>
    Private Function GetZeitraumJahrStart(Jahr As Integer) As Integer
        Dim iTMP As Integer

        iTMP = CInt(Math.Floor((Jahr - 2001) / 6))

        If iTMP > -1 Then
            Return 2001 + iTMP * 6
        Else
            Return 0
        End If
    End Function
#End Region

#Region "Event Handler for Controls"

#Region "Ausgabebereich"
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' A second click after cancelling was confirmed shows no further dialog.
        If CancelRequested Then Return
        If clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung abbrechen?", "Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return

        ' The flag is only set here and is not reset by this handler.
        CancelRequested = True
    End Sub

#End Region
#End Region

#Region "Public functions"
    ''' <summary>
    ''' An empty or blank FileName opens a save dialog and the chosen path is stored in the
    ''' registry. A given FileName skips the dialog and the registry entry is not updated.
    ''' </summary>
    Public Sub ExportToXLSX(Optional FileName As String = "")
        Dim dtDaten As DataTable
        Dim lstSortColl As StringBuilder
        Dim cDataView As DataView
        Dim lstUsedHeader As List(Of String)
        Dim strTMP As String
        Dim iCount As Integer

        lstSortColl = New StringBuilder
        lstUsedHeader = New List(Of String)
        strTMP = ""
        iCount = 0

        ' Nothing is exported for a hidden grid or one without data, and no message is shown.
        If Not GridControl.Visible Then Return
        If GridControl.DataSource Is Nothing Then Return

        If FileName.Trim = "" Then
            Dim dlgSave As SaveFileDialog
            Dim regSettings As clsRegistry
            Dim finTMP As IO.FileInfo

            dlgSave = New SaveFileDialog
            regSettings = New clsRegistry

            With dlgSave
                .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                .FilterIndex = 1
                .DefaultExt = "*.xlsx"
                ' The registry keeps the full path of the last export, so it is reduced to its
                ' directory to serve as the dialog's start folder.
                FileName = regSettings.Get34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportXLSXFile", "")
                If FileName <> "" Then
                    finTMP = New IO.FileInfo(FileName)
                    FileName = finTMP.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Daten speichern"
                .FileName = "FFH-Monitoring Auswertung"
                .CheckPathExists = True
                .RestoreDirectory = True
                If .ShowDialog(Me) <> DialogResult.OK Then
                    Return
                Else
                    FileName = .FileName
                    If FileName = "" Then Return
                End If
            End With
            regSettings.Save34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportXLSXFile", FileName)
        End If
        ' An existing file is deleted first so that the existence check after the export shows
        ' whether this export wrote the file. If the delete fails with an IOException, a warning
        ' is shown. If the file still exists without an exception, the method returns without a
        ' message.
        If IO.File.Exists(FileName) Then
            Try
                IO.File.Delete(FileName)
            Catch ex As IO.IOException
                clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", "Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return
            End Try
            If IO.File.Exists(FileName) Then Return
        End If
        ' Only a DataTable source can be exported. The copy keeps the sorting and the column
        ' renaming below away from the table the grid shows.
        If TypeOf GridControl.DataSource Is DataTable Then
            dtDaten = CType(GridControl.DataSource, DataTable).Copy
        Else
            Call clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", "Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return
        End If

        ' Builds a DataView sort expression from the grid's sort order, e.g. "Jahr DESC, ID_Art
        ' ASC". Sorted grid columns that the table does not contain are skipped.
        For Each strColumn In GridControl.SortierteSpalten
            If Not dtDaten.Columns.Contains(strColumn) Then Continue For
            If lstSortColl.Length > 0 Then lstSortColl.Append(", ")
            If GridControl.SpalteSortiertAbsteigend(strColumn) Then
                lstSortColl.Append($"{strColumn} DESC")
            Else
                lstSortColl.Append($"{strColumn} ASC")
            End If
        Next
        ' ToTable writes the rows in the view's sort order into a new table. An empty sort
        ' expression keeps the original row order.
        cDataView = dtDaten.DefaultView
        cDataView.Sort = lstSortColl.ToString
        dtDaten = cDataView.ToTable

        ' Renames each column to its visible grid header so the sheet shows those captions.
        ' Columns with an empty header keep their internal name and are still exported.
        For Each cColumn As DataColumn In dtDaten.Columns
            strTMP = GridControl.SpalteUeberschrift(cColumn.ColumnName).Trim

            If strTMP = "" Then Continue For

            ' Makes repeated headers unique with a counter suffix: three headers "Wert" become
            ' "Wert", "Wert_2" and "Wert_3". For the third, "Wert" and "Wert_2" are found in use,
            ' so iCount reaches 3 before a free name is taken.
            iCount = 1
            Do
                If Not lstUsedHeader.Contains(strTMP) Then Exit Do
                iCount += 1
                If Not lstUsedHeader.Contains(strTMP & "_" & iCount) Then
                    strTMP = strTMP & "_" & iCount
                    Exit Do
                End If
            Loop

            lstUsedHeader.Add(strTMP)

            cColumn.ColumnName = strTMP
        Next

        ' The rows go to a worksheet named "FFH-Bewertungen". Success is judged only by whether
        ' the file exists afterwards.
        _App.NetObjects.Access.DataTableToExcelFile(dtDaten, FileName, "FFH-Bewertungen", Nothing)
        If Not IO.File.Exists(FileName) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", "Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            dtDaten?.Dispose()
            dtDaten = Nothing
            cDataView?.Dispose()
            cDataView = Nothing
            Call clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung exportiert", "Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        Return
    End Sub

    ''' <summary>
    ''' Follows the same dialog, registry and delete-first steps as ExportToXLSX, with its own
    ''' registry key for the last PDF file. The grid renders the PDF itself, so no table is copied
    ''' or sorted.
    ''' </summary>
    Public Sub ExportToPDF(Optional FileName As String = "")
        If Not GridControl.Visible Then Return
        If GridControl.DataSource Is Nothing Then Return

        If FileName.Trim = "" Then
            Dim dlgSave As SaveFileDialog
            Dim regSettings As clsRegistry
            Dim finTMP As IO.FileInfo

            dlgSave = New SaveFileDialog
            regSettings = New clsRegistry

            With dlgSave
                .Filter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
                .FilterIndex = 1
                FileName = regSettings.Get34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportPDFFile", "")
                If FileName <> "" Then
                    finTMP = New IO.FileInfo(FileName)
                    FileName = finTMP.DirectoryName
                End If
                .InitialDirectory = FileName
                .FileName = "FFH-Monitoring Auswertung"
                .Title = "Daten speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.pdf"
                If .ShowDialog(Me) <> DialogResult.OK Then
                    Return
                Else
                    FileName = .FileName
                    If FileName = "" Then Return
                End If
            End With
            regSettings.Save34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportPDFFile", FileName)
        End If
        If IO.File.Exists(FileName) Then
            Try
                IO.File.Delete(FileName)
            Catch ex As IO.IOException
                clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", "Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return
            End Try
            If IO.File.Exists(FileName) Then Return
        End If

        ' The grid reports failure through its return value. Its LastErrorMessage is shown, or a
        ' general text if that message is blank.
        If Not GridControl.ExportToPDF(FileName, "") Then
            Dim strTMP As String

            strTMP = GridControl.LastErrorMessage

            If strTMP.Trim = "" Then strTMP = "Die Auswertung konnte nicht exportiert werden."

            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", strTMP, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung exportiert", "Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

#End Region

#Region "Ereignissteuerung"
    Private Sub cmdExportPDF_Click()
        ExportToPDF()
    End Sub

    Private Sub cmdExportXLS_Click()
        ExportToXLSX()
    End Sub

    ''' <summary>
    ''' Requests loading of data for the selected row. Nothing happens unless the grid has the
    ''' columns GUID_Ort, Jahr and ID_Art.
    ''' </summary>
    Private Sub GridControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridControl.CellDoubleClick
        Dim strTMP As String
        Dim strGUID_Ort As String
        Dim iJahr As Integer
        Dim iID_Art As Integer

        strTMP = ""
        strGUID_Ort = ""
        iJahr = 0
        iID_Art = 0

        If Not (GridControl.Column_Contains("GUID_Ort") AndAlso GridControl.Column_Contains("Jahr") AndAlso GridControl.Column_Contains("ID_Art")) Then Return

        ' A value that fails the GUID or number test leaves its variable at the empty or zero
        ' default, and the check below then raises no event.
        strTMP = GridControl.SelectedValues("GUID_Ort", "|", False).Trim
        If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(strTMP) Then
            strGUID_Ort = strTMP
        End If

        strTMP = GridControl.SelectedValues("Jahr", "|", False).Trim
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strTMP) Then
            iJahr = CType(strTMP, Integer)
        End If

        strTMP = GridControl.SelectedValues("ID_Art", "|", False).Trim
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strTMP) Then
            iID_Art = CType(strTMP, Integer)
        End If

        ' The event is raised only with a GUID and with ID_Art and Jahr both greater than zero.
        If strGUID_Ort.Trim <> "" AndAlso iID_Art > 0 AndAlso iJahr > 0 Then
            RaiseEvent LoadFFHData(iID_Art, strGUID_Ort, iJahr)
        Else
            Return
        End If
    End Sub
#End Region

#Region "Bilderfunktionen"

    Private Sub cmdExportImage_Click()
        ExportToImage("")
    End Sub

#End Region

#Region "Initialization"
    ''' <summary>
    ''' The check on cmdExportXLS makes repeated calls do nothing, so the buttons are not added and
    ''' the handlers not attached a second time.
    ''' </summary>
    Private Sub CreateHeaderButtons()
#Region "Checks"
        If cmdExportXLS IsNot Nothing Then Return

#End Region

        cmdExportXLS = NeuerKopfknopf("Auswertung als Excel-Datei speichern", False)
        cmdExportPDF = NeuerKopfknopf("Auswertung als PDF-Datei speichern", False)

        cmdExportImage = NeuerKopfknopf("Auswertung als Bild-Datei speichern", False)

        ' Removes any header buttons already present, so the group box shows exactly these three.
        grpAuswertung.CustomHeaderButtons.Clear()
        grpAuswertung.CustomHeaderButtons.Add(cmdExportXLS)
        grpAuswertung.CustomHeaderButtons.Add(cmdExportPDF)
        grpAuswertung.CustomHeaderButtons.Add(cmdExportImage)

        ' Click, check and uncheck all lead to the same handler, which tells the buttons apart by
        ' reference.
        AddHandler grpAuswertung.CustomButtonClick, AddressOf HeaderButton_Click
        AddHandler grpAuswertung.CustomButtonChecked, AddressOf HeaderButton_Click
        AddHandler grpAuswertung.CustomButtonUnchecked, AddressOf HeaderButton_Click
    End Sub

    ''' <summary>
    ''' The caption is set but hidden by UseCaption = False, so the text is seen only as the
    ''' tooltip. bUmschalter True makes it a check button.
    ''' </summary>
    Private Function NeuerKopfknopf(sToolTip As String, bUmschalter As Boolean) As GroupBoxButton
        Dim cTMP As GroupBoxButton

        cTMP = New GroupBoxButton

        With cTMP
            .Caption = sToolTip
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
            If bUmschalter Then .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
        End With

        Return cTMP
    End Function

    Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)
        If e Is Nothing Then Return
        If e.Button Is Nothing Then Return

        ' Compares by reference with the fields filled in CreateHeaderButtons, so other buttons in
        ' the header are ignored.
        If e.Button Is cmdExportXLS Then
            cmdExportXLS_Click()
        ElseIf e.Button Is cmdExportPDF Then
            cmdExportPDF_Click()
        ElseIf e.Button Is cmdExportImage Then
            cmdExportImage_Click()
        End If
    End Sub

    Private Sub SetzeKopfsymbole()
        If _App Is Nothing Then Return
        ' Checking only cmdExportXLS is enough because CreateHeaderButtons creates all three
        ' buttons together.
        If cmdExportXLS Is Nothing Then Return

        cmdExportXLS.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Excel_xlsx)
        cmdExportPDF.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Export_PDF)
        cmdExportImage.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Photo_Landscape)
    End Sub
#End Region

End Class
End Namespace
