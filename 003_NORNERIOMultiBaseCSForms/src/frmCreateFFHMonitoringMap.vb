' A dialog collects location GUIDs and, on OK, writes one monitoring map PDF per location into a
' chosen folder. Assigning Application loads the tile providers, fills the map mode combo and
' restores the saved settings from the registry. Changing the mode rebuilds the map type list
' through RefreshMapTypes. OK saves every setting and then runs CreateMaps, which goes through the
' GUID list behind a cancellable progress form and names each file after the location's name from
' tblGeometrie. Callers must add GUIDs through GUID_Ort_Add before OK is pressed.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PDF

Public Class frmCreateFFHMonitoringMap
#Region "Constants"
    ''' <summary>
    ''' Registry section that, together with the application title, holds every saved setting of
    ''' this form.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmCreateFFHMonitoringMap"
#End Region
#Region "Properties"
    ''' <summary>
    ''' Die <see cref="clsApplication"/>, die dieses Objekt verwendet
    ''' </summary>
    ''' <value>Das <see cref="clsApplication"/>, die dieses Objekt verwendet.</value>
    ''' <returns>Das <see cref="clsApplication"/>, die dieses Objekt verwendet.</returns>
    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored and the previous application stays in place. Any other value
            ' reloads all controls through InitData, so assigning it again discards unsaved edits.
            If value Is Nothing Then Exit Property

            _App = value

            InitData()
        End Set
    End Property
#End Region
#Region "Private variables"
    Private _App As clsApplication
    ''' <summary>
    ''' True while InitData fills the combos, so that cboMapMode_ValueChanged does not rebuild the
    ''' map types during loading. InitData calls RefreshMapTypes itself.
    ''' </summary>
    Private _IsLoading As Boolean = False

    ''' <summary>
    ''' Holds GUIDs in the form produced by FormatGUID_Std, with no duplicates. Its order is the
    ''' order in which maps are created.
    ''' </summary>
    Private _GUIDs_Ort As New List(Of String)

    ''' <summary>
    ''' Set in InitData. RefreshMapTypes dereferences it in tile mode, so InitData must run first.
    ''' </summary>
    Private _GMapMap As clsGMapMaps = Nothing
#End Region
#Region "Private properties"
    Private _WMSServices As clsWMSServices = Nothing
    Private ReadOnly Property WMSServices As clsWMSServices
        Get
            ' Fetched on first access once an application exists, then cached. A Nothing result is
            ' retried on the next access.
            If _WMSServices Is Nothing AndAlso _App IsNot Nothing Then
                _WMSServices = _App.NetObjects.GetWMSServices(clsWMSService.eLayerType.Background)
            End If
            Return _WMSServices
        End Get
    End Property
#End Region
#Region "Constructors"
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        ' Der Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

        ' InitData does not fill this list, so after construction it stays empty until
        ' GUID_Ort_Add is called.
        _GUIDs_Ort.Clear()
    End Sub
#End Region
#Region "Public methods"
    ''' <summary>
    ''' Fügt einen Ort hinzu, zu welcher eine Arbeitskarte erstellt werden soll.
    ''' </summary>
    ''' <param name="GUID_Ort">Die Ort-GUID, die hinzugefügt werden soll.</param>
    Public Sub GUID_Ort_Add(ByVal GUID_Ort As String)
        ' Add and remove both compare the GUID after FormatGUID_Std, so all list operations use
        ' one form. A GUID that is already present is ignored.
        GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
        If _GUIDs_Ort.Contains(GUID_Ort) = True Then Exit Sub

        _GUIDs_Ort.Add(GUID_Ort)
    End Sub
    ''' <summary>
    ''' Entfernt einen Ort, zu welcher eine Arbeitskarte erstellt werden soll.
    ''' </summary>
    ''' <param name="GUID_Ort">Die Ort-GUID, die entfernt werden soll.</param>
    Public Sub GUID_Ort_Remove(ByVal GUID_Ort As String)
        ' A GUID that is not in the list is ignored.
        GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
        If _GUIDs_Ort.Contains(GUID_Ort) = False Then Exit Sub

        _GUIDs_Ort.Remove(GUID_Ort)
    End Sub
    ''' <summary>
    ''' Leert die Liste mit den Orten, zu welcheen Arbeitskarten erstellt werden sollen.
    ''' </summary>
    Public Sub GUID_Ort_Clear()
        _GUIDs_Ort.Clear()
    End Sub
#End Region
#Region "Private methods"
    ''' <summary>
    ''' Tile mode gives one entry per provider, with the provider Id as value and its key as text,
    ''' grouped in the sorted group order. WMS mode gives one entry per service group, sorted by
    ''' name, with the name as both value and text.
    ''' </summary>
    Private Sub RefreshMapTypes()
        cboMapType.Clear()

        Select Case CInt(cboMapMode.Value)
            Case clsEnums.eMapImageModus.WebTileProvider
                For Each kvp_Gruppe As KeyValuePair(Of String, String) In _GMapMap.GetMapProviderGroupsSorted(Nothing)
                    For Each kvp_Type As KeyValuePair(Of String, GMap.NET.MapProviders.GMapProvider) In _GMapMap.GetMapProvidersSorted(kvp_Gruppe.Key, Nothing)
                        cboMapType.AddItem(kvp_Type.Value.Id.ToString, kvp_Type.Key, "", Nothing)
                    Next
                Next
            Case clsEnums.eMapImageModus.WMSService
                Dim sorted As New SortedList

                With WMSServices.Groups
                    ' Groups is read with indexes from 1 to Count. SortedList.Add throws an
                    ' ArgumentException if the same group name appears twice.
                    For i As Integer = 1 To .Count
                        sorted.Add(.Item(i), .Item(i))
                    Next
                End With

                For i As Integer = 0 To sorted.Count - 1
                    cboMapType.AddItem(sorted.Values(i).ToString, sorted.Values(i).ToString, "", Nothing)
                Next
        End Select

        ' Preselects the first entry of the rebuilt list.
        cboMapType.SetFirstValue()
    End Sub

    Private Sub InitData()
        If Application Is Nothing Then Exit Sub

        _GMapMap = _App.NetObjects.GetWMTSProvider()

        _IsLoading = True

        cboMapMode.Clear()
        cboMapMode.AddItem(CInt(clsEnums.eMapImageModus.WebTileProvider), "WebTile-Karten", "", Nothing)
        cboMapMode.AddItem(CInt(clsEnums.eMapImageModus.WMSService), "WMS-Dienste", "", Nothing)

        ' Tile mode is the default when nothing is stored, and an empty stored value falls back to
        ' it too.
        cboMapMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", CStr(clsEnums.eMapImageModus.WebTileProvider))
        If cboMapMode.Value = "" Then
            cboMapMode.Value = CStr(clsEnums.eMapImageModus.WebTileProvider)
        End If

        RefreshMapTypes()
        ' Restored after RefreshMapTypes so that the saved value can match an item in the rebuilt
        ' list. The default is a fixed provider ID for tile mode.
        cboMapType.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")

        ' Cleared here because only the cboMapMode change event checks the flag. The text fields
        ' do not depend on it.
        _IsLoading = False
        txtDestinationPath.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DestinationPath", "")

        txtMapFooter.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapFooter", "")
        txtMapHeader.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapHeader", "")
        txtPageFooter.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PageFooter", "")
    End Sub

    ''' <summary>
    ''' Settings are saved before the maps are created, so they persist even if creation fails or is
    ''' cancelled.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", cboMapMode.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", cboMapType.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DestinationPath", txtDestinationPath.Value)

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapFooter", txtMapFooter.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapHeader", txtMapHeader.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PageFooter", txtPageFooter.Value)

        CreateMaps()
    End Sub
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub CreateMaps()
        Dim Doc As SyncfusionPDF.PDFDocument
        Dim PDF As clsPDFMaps
        Dim sOrtsbezeichnung As String
        Dim sOrtsbezeichnungGek As String = ""
        Dim sDestinationPath As String = ""
        Dim progress As frmProgress
        Dim iCount As Integer = 0

        ' With no locations the method returns without any message.
        If _GUIDs_Ort.Count = 0 Then Exit Sub

        sDestinationPath = txtDestinationPath.Value
        sDestinationPath = sDestinationPath.Trim
        ' A trailing backslash lets the file name be appended directly. An empty path becomes "\",
        ' which Windows resolves to the root of the current drive.
        If sDestinationPath.EndsWith("\") = False Then sDestinationPath &= "\"

        progress = New frmProgress(False)

        With progress
            .MinValue = 0
            ' One step per location. PerformStep runs whether or not a PDF was produced.
            .MaxValue = _GUIDs_Ort.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Arbeitskarten werden erstellt... Bitte warten..."
            .AllowCancel = True
            .FooterText = ""
            .IsShowFooterText = True

            .Show(Me)
        End With

        PDF = New clsPDFMaps(Application)
        With PDF
            .MapModus = cboMapMode.Value
            ' Both provider fields are cleared, and only the one that matches the mode is filled
            ' below.
            .MapImageProviderGUID = ""
            .MapImageWMSServiceGroupUser = ""

            .Puffer = 0
            .UsePuffer = False
            .UseDruckbereich = False

            .Monitoring_UG_Text_Map_Header = txtMapHeader.Value
            .Monitoring_UG_Text_Map_Footer = txtMapFooter.Value
            .Monitoring_UG_Text_Page_Footer = txtPageFooter.Value
        End With

        Select Case PDF.MapModus
            Case clsEnums.eMapImageModus.WebTileProvider
                PDF.MapImageProviderGUID = cboMapType.Value.Trim
            Case clsEnums.eMapImageModus.WMSService
                ' "Luftbild" and "Topographische Karte" map to built-in groups, compared without
                ' regard to case. Any other group name is passed on as a user group.
                Select Case cboMapType.Value.Trim.ToLower
                    Case "Luftbild".ToLower
                        PDF.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbilder
                    Case "Topographische Karte".ToLower
                        PDF.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.TopographischeKarten
                    Case Else
                        PDF.MapImageWMSServiceGroupUser = cboMapType.Value.Trim
                End Select
        End Select

        For Each GUID_Ort As String In _GUIDs_Ort
            ' DoEvents lets the progress form handle clicks on its cancel button between
            ' locations.
            System.Windows.Forms.Application.DoEvents()

            ' Cancelling asks for confirmation. No resets the flag and carries on. Yes closes the
            ' progress form and returns without the summary, and PDFs already written stay on
            ' disk.
            If progress.IsCancelClicked = True Then
                If MessageBox.Show("Möchten Sie die Erstellung der Arbeitskarten wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    progress?.CloseProgress()
                    progress?.Dispose()
                    progress = Nothing

                    Exit Sub
                End If
                progress.IsCancelClicked = False
            End If

            ' The location name comes from tblGeometrie, with the GUID formatted for the current
            ' connection and transaction.
            sOrtsbezeichnung = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
            ' Slashes and every character that is invalid in a file name become hyphens, so the
            ' name can serve as a file name. Two locations with the same name produce the same
            ' file path.
            sOrtsbezeichnung = sOrtsbezeichnung.Replace("/", "-")
            For Each cInvalid As Char In System.IO.Path.GetInvalidFileNameChars()
                sOrtsbezeichnung = sOrtsbezeichnung.Replace(cInvalid, "-"c)
            Next

            sOrtsbezeichnungGek = sOrtsbezeichnung
            ' Only the progress text is shortened. For example, "Abcdefghijklmnopqrstuvwxyz1234"
            ' (30 characters) becomes "Abcdefghijkl...vwxyz1234": the first 12 characters, "...",
            ' and the last 9. Names of 24 characters or fewer are shown unchanged.
            If sOrtsbezeichnungGek.Length > 24 Then sOrtsbezeichnungGek = sOrtsbezeichnungGek.Substring(0, 12).Trim & "..." & sOrtsbezeichnungGek.Substring(sOrtsbezeichnungGek.Length - 9, 9).Trim
            progress.FooterText = sOrtsbezeichnungGek & ": Karte wird erstellt"
            progress.Refresh()

            Doc = PDF.GetDocument_Monitoring_UG(GUID_Ort)

            ' A location whose document comes back as Nothing is skipped without a message and is
            ' not counted.
            If Not Doc Is Nothing Then
                progress.FooterText = sOrtsbezeichnungGek & ": PDF-Datei wird erzeugt"
                progress.Refresh()

                ' If saving fails, the progress form is closed and the exception is rethrown,
                ' which stops the remaining locations. Finally disposes the document in both
                ' cases.
                Try
                    Doc.PDFDocumentIntern.Save(sDestinationPath & sOrtsbezeichnung.Trim & ".pdf")
                Catch
                    progress?.CloseProgress()
                    progress?.Dispose()
                    Throw
                Finally
                    Doc.PDFDocumentIntern.Dispose()
                End Try
                iCount += 1
            End If

            progress?.PerformStep()
            System.Windows.Forms.Application.DoEvents()
        Next

        progress?.CloseProgress()
        progress?.Dispose()
        progress = Nothing

        ' The summary counts only PDFs that were actually saved.
        Select Case iCount
            Case 0
                MessageBox.Show("Es wurden keine Arbeitskarten erstellt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 1
                MessageBox.Show("Es wurde 1 Arbeitskarte erstellt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                MessageBox.Show("Es wurden " & iCount & " Arbeitskarten erstellt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
    End Sub

    Private Sub cboMapMode_ValueChanged(Sender As Object) Handles cboMapMode.ValueChanged
        If _IsLoading = True Then Exit Sub

        RefreshMapTypes()
    End Sub

    ''' <summary>
    ''' Opens a folder browser preset with the current destination path instead of a file dialog.
    ''' </summary>
    Private Sub txtDestinationPath_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtDestinationPath.FileDialog
        Cancel = False

        sFileName = txtDestinationPath.Value
        DialogType = Eingabe.eDialogType.FolderBrowserDialog
        Title = "Ausgabeverzeichnis auswählen..."
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        ' Shows the help topic for this form.
        _App.System.ShowHelp(clsEnums.eHelpContext.CreateFFHMonitoringMap, "")
    End Sub
#End Region
End Class
