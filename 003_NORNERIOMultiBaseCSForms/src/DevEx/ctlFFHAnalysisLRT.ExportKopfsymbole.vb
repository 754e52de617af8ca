' Adds the analysis control's export features, its three header buttons and grid double-click
' handling. CreateHeaderButtons builds the buttons once and SetzeKopfsymbole gives them their
' icons. HeaderButton_Click then sends each click to the Excel, PDF or image export. The PDF and
' image exports share one flow: ask for a target with a SaveFileDialog that opens in the folder
' stored in the registry, delete any existing file, export, then report the result in a task
' dialog. A grid double-click raises LoadFFHData for the selected row, and the cancel button sets
' the CancelRequested flag after the user confirms.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports System.IO

Namespace DevEx
Partial Public Class ctlFFHAnalysisLRT
    Inherits ctlBase

    ''' <summary>
    ''' Handlers receive the LRT ID, the place GUID and the year in this order, the same order
    ''' GridControl_CellDoubleClick passes them in.
    ''' </summary>
    Public Delegate Sub LoadFFHDataEventHandler(ID_LRT As Integer, GUID_Ort As String, Jahr As Integer)

    Public Sub ExportToImage(Optional FileName As String = "")
        ' The export exits silently when neither the Sankey diagram nor the course chart is
        ' visible, so there is nothing to export.
        If SankeyDiagramControl.Visible = False AndAlso IsVerlaufSichtbar = False Then Exit Sub

        ' Only a blank FileName opens the dialog; a name passed by the caller skips the dialog and
        ' is not stored in the registry.
        If FileName.Trim = "" Then
            Dim Dial As New SaveFileDialog
            Dim Reg As New clsRegistry

            With Dial
                .Filter = "Portable Network Graphic-Dateien (*.png)|*.png"
                .FilterIndex = 1

                ' Zuerst suchen ob ein Export vorher stattgefunden hat
                FileName = Reg.Get34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportImageFile", "")
                ' The setting holds a full file path, which is cut down to its folder for the
                ' dialog, e.g. "C:\Exp\a.png" becomes "C:\Exp".
                If FileName <> "" Then
                    Dim Info As New IO.FileInfo(FileName)
                    FileName = Info.DirectoryName
                End If

                .InitialDirectory = FileName
                .FileName = "FFH-LRT-Monitoring Auswertung"
                .Title = "Daten speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.png"

                ' Cancel or any result other than OK aborts the export and leaves the stored path
                ' unchanged.
                Select Case .ShowDialog(Me)
                    Case DialogResult.OK
                        FileName = .FileName
                    Case Else
                        Exit Sub
                End Select
            End With
            If FileName = "" Then Exit Sub

            ' The path is saved only after the user has chosen a file, so the next export opens in
            ' the same folder.
            Reg.Save34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportImageFile", FileName)
        End If

        ' An existing file is deleted first so that the existence check after the export shows
        ' whether this export wrote it. If the delete throws an IOException or the file is still
        ' there, the export stops without a message.
        If IO.File.Exists(FileName) Then
            Try
                IO.File.Delete(FileName)
            Catch ex As IOException
                Exit Sub
            End Try
            If IO.File.Exists(FileName) Then Exit Sub
        End If

        ' The course chart takes precedence: when it is visible, the Sankey diagram is not
        ' exported even if it is also shown.
        If IsVerlaufSichtbar Then
            ' Nur Verlaufs-Diagramm exportieren
            _Verlauf.Diagramm.ExportToImage(FileName, DevExpress.Drawing.DXImageFormat.Png)
        Else
            SankeyDiagramControl.ExportToImage(FileName, DevExpress.Drawing.DXImageFormat.Png)
        End If

        ' Success is judged only by whether the file exists after the export call.
        If IO.File.Exists(FileName) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", "Die Auswertung konnte nicht exportiert werden.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung exportiert", "Die Auswertung wurde exportiert.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Exports the grid contents only, and needs a visible grid with a data source. The dialog flow
    ''' matches the image export but uses its own registry key, so the two formats remember separate
    ''' folders.
    ''' </summary>
    Public Sub ExportToPDF(Optional FileName As String = "")
        If GridControl.Visible = False Then Exit Sub
        If GridControl.DataSource Is Nothing Then Exit Sub

        If FileName.Trim = "" Then
            Dim Dial As New SaveFileDialog
            Dim Reg As New clsRegistry

            With Dial
                .Filter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
                .FilterIndex = 1

                ' Zuerst suchen ob ein Export vorher stattgefunden hat
                FileName = Reg.Get34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportPDFFile", "")
                If FileName <> "" Then
                    Dim Info As New IO.FileInfo(FileName)
                    FileName = Info.DirectoryName
                End If

                .InitialDirectory = FileName
                .FileName = "FFH-LRT-Monitoring Auswertung"
                .Title = "Daten speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.pdf"

                Select Case .ShowDialog(Me)
                    Case DialogResult.OK
                        FileName = .FileName
                    Case Else
                        Exit Sub
                End Select
            End With
            If FileName = "" Then Exit Sub

            Reg.Save34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportPDFFile", FileName)
        End If

        If IO.File.Exists(FileName) Then
            Try
                File.Delete(FileName)
            Catch ex As IOException
                Exit Sub
            End Try
            If IO.File.Exists(FileName) Then Exit Sub
        End If

        ' A failed export shows the grid's LastErrorMessage, or a generic text when that message
        ' is blank.
        If GridControl.ExportToPDF(FileName, "") = False Then
            Dim Msg As String = GridControl.LastErrorMessage
            If Msg.Trim = "" Then Msg = "Die Auswertung konnte nicht exportiert werden."
            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", Msg,
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung exportiert", "Die Auswertung wurde exportiert.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Maps a year to the first year of its six-year period counted from 2001. For 2012,
    ''' floor(11/6) = 1 gives 2007; for 2013, index 2 gives 2013. Years before 2001 give a negative
    ''' index and return 0; for 2000, floor(-1/6) = -1.
    ''' </summary>
    Private Function GetZeitraumJahrStart(Jahr As Integer) As Integer

        Dim Zeitraumindex As Integer = CInt(Math.Floor((Jahr - 2001) / 6))
        If Zeitraumindex > -1 Then
            Return 2001 + (Zeitraumindex * 6)
        Else
            Return 0
        End If

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        ' Once cancellation is requested, further clicks do not ask again; answering No leaves the
        ' flag unchanged.
        If CancelRequested = True Then Exit Sub

        Select Case clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung abbrechen?",
                                          "Möchten Sie die Bearbeitung wirklich abbrechen?",
                                          _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Case DialogResult.Yes
                CancelRequested = True
        End Select
    End Sub
#Region "Kopfsymbole"
    ''' <summary>
    ''' These click helpers take no parameters because HeaderButton_Click calls them directly rather
    ''' than through Handles clauses.
    ''' </summary>
    Private Sub cmdExportPDF_Click()
        ExportToPDF("")
    End Sub

    Private Sub cmdExportXLS_Click()
        ExportToXLSX("")
    End Sub

    Private Sub GridControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridControl.CellDoubleClick
        Dim Wert As String = ""
        Dim strGUID_Ort As String = ""
        Dim lngJahr As Integer = 0
        Dim lngID_LRT As Integer = 0

        ' The event is only considered when the grid has all three key columns; otherwise the
        ' double-click does nothing.
        If GridControl.Column_Contains("GUID_Ort") = True AndAlso GridControl.Column_Contains("Jahr") = True _
            AndAlso GridControl.Column_Contains("ID_LRT") = True Then
            Wert = GridControl.SelectedValues("GUID_Ort", "|", False).Trim
            ' A value that is not a valid GUID leaves strGUID_Ort empty, which blocks the event
            ' below.
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Wert) = True Then
                strGUID_Ort = Wert
            End If

            Wert = GridControl.SelectedValues("Jahr", "|", False).Trim
            ' The value is checked with IsNumber before CInt; a non-numeric value leaves 0, which
            ' also blocks the event.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) = True Then lngJahr = CInt(Wert)

            Wert = GridControl.SelectedValues("ID_LRT", "|", False).Trim
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) = True Then lngID_LRT = CInt(Wert)

            If strGUID_Ort.Trim <> "" AndAlso lngID_LRT > 0 AndAlso lngJahr > 0 Then RaiseEvent LoadFFHData(lngID_LRT, strGUID_Ort, lngJahr)
        End If
    End Sub

    Private Sub cmdExportImage_Click()
        ExportToImage("")
    End Sub

    Private Sub CreateHeaderButtons()
        ' The guard keeps buttons and handlers from being added twice; a second run would attach
        ' HeaderButton_Click again and fire each export twice per click.
        If cmdExportXLS IsNot Nothing Then Exit Sub

        cmdExportXLS = NeuerKopfknopf("Auswertung als Excel-Datei speichern", False)
        cmdExportPDF = NeuerKopfknopf("Auswertung als PDF-Datei speichern", False)
        cmdExportImage = NeuerKopfknopf("Auswertung als Bild-Datei speichern", False)

        ' Existing custom buttons are cleared so the group shows exactly these three buttons in
        ' this order.
        grpAuswertung.CustomHeaderButtons.Clear()

        grpAuswertung.CustomHeaderButtons.Add(cmdExportXLS)
        grpAuswertung.CustomHeaderButtons.Add(cmdExportPDF)
        grpAuswertung.CustomHeaderButtons.Add(cmdExportImage)
        ' One dispatcher handles click, checked and unchecked events, and it tells buttons apart
        ' by reference only.
        AddHandler grpAuswertung.CustomButtonClick, AddressOf HeaderButton_Click
        AddHandler grpAuswertung.CustomButtonChecked, AddressOf HeaderButton_Click
        AddHandler grpAuswertung.CustomButtonUnchecked, AddressOf HeaderButton_Click
    End Sub

    ''' <summary>
    ''' The caption repeats the tooltip but is hidden (UseCaption False), so the button shows only
    ''' the image that SetzeKopfsymbole assigns later. Passing True for bUmschalter makes it a check
    ''' button.
    ''' </summary>
    Private Function NeuerKopfknopf(sToolTip As String, bUmschalter As Boolean) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        Dim Btn As New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton()

        With Btn
            .Caption = sToolTip
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
            If bUmschalter = True Then
                .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
            End If
        End With

        Return Btn
    End Function

    Private Sub HeaderButton_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        ' A missing event argument or button is ignored instead of throwing.
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

        If e.Button Is cmdExportXLS Then cmdExportXLS_Click()
        If e.Button Is cmdExportPDF Then cmdExportPDF_Click()
        If e.Button Is cmdExportImage Then cmdExportImage_Click()
    End Sub

    Private Sub SetzeKopfsymbole()
        ' Does nothing before _App is set or before CreateHeaderButtons has run. Checking
        ' cmdExportXLS covers all three buttons because they are created together.
        If _App Is Nothing Then Exit Sub
        If cmdExportXLS Is Nothing Then Exit Sub

        cmdExportXLS.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FA_file_excel_o)
        cmdExportPDF.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FA_file_pdf_o)
        cmdExportImage.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FA_file_image_o)
    End Sub
#End Region
    ''' <summary>
    ''' Because this is a structure, copies are made by value, but GUIDs_Ort is a list reference:
    ''' copies share one list, and it stays Nothing until assigned.
    ''' </summary>
    Private Structure udtExportData
        Public Bundesland As Enums.eBundeslaender
        Public BioGeoReg As clsEnums.eBioGeogrRegion
        Public ID_LRT As Integer
        Public Jahr As Integer
        Public GUIDs_Ort As List(Of String)
    End Structure
End Class
End Namespace
