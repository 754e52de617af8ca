' Builds and wires the header buttons of three group boxes (ratings, overall rating, location
' info), sets their icons, and routes clicks on them to a matching cmd..._Click handler.
' CreateHeaderButtons has to run before SetzeKopfsymbole, which returns early while the buttons
' are still Nothing. The _SetztKnopfSelbst flag, set only by KnopfSetzen, lets code change a
' toggle's checked state without that change being handled as a user click. Also included are
' helpers that read and set which panel of a SplitContainerControl is visible, and the release of
' _FormInfo when the control is disposed.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors.ButtonPanel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Partial Public Class FFHLRT_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Ereignisse"

    ''' <summary>
    ''' Delegate signatures for the control's events; the two location-related ones pass the
    ''' affected clsOrt, and ShowGroupEventHandler passes a group GUID as a string.
    ''' </summary>
    Public Delegate Sub EditOrtEventHandler(Ort As clsOrt)
    Public Delegate Sub ShowInMapEventHandler(Ort As clsOrt)
    Public Delegate Sub BewertungenLoadedEventHandler()
    Public Delegate Sub ShowGroupEventHandler(GUID_Group As String)
    Public Delegate Sub OrtsdatenGeladenEventHandler()

#End Region

#Region "Variablen"

#End Region

#Region "Steuerelemente anlegen"

    ''' <summary>
    ''' Guarded by cmdReload, so repeated calls create no duplicate buttons and attach no handlers
    ''' twice. Each group box's list is cleared before adding, and the order of the Add calls sets
    ''' the order of the buttons in the header.
    ''' </summary>
    Private Sub CreateHeaderButtons()
        If cmdReload IsNot Nothing Then Return

        cmdHasErrorsBewertungen = NeuerKopfknopf("Auf Fehler in den Bewertungen hinweisen", False)
        cmdReload = NeuerKopfknopf("Alle Daten zurücksetzen", False)
        cmdSave = NeuerKopfknopf("Alle Daten speichern", False)
        cmdCopy = NeuerKopfknopf("Daten kopieren", False)
        cmdOtherData = NeuerKopfknopf("Weitere Daten anzeigen", False)
        cmdEmptyData = NeuerKopfknopf("Leere Merkmale anzeigen", True)
        cmdZusatzinfos = NeuerKopfknopf("Weitere Zusatzinformationen zum Untersuchungsgebiet anzeigen", True)
        cmdGesamtbewertungen = NeuerKopfknopf("Aggregierte Gesamtbewertungen anzeigen", True)
        cmdParameterInfos = NeuerKopfknopf("Merkmalsinformationen anzeigen", True)

        cmdAggregationBundesland = NeuerKopfknopf("Aggregierte Gesamtbewertungen für alle Merkmale anzeigen", False)

        cmdHasErrorsOrt = NeuerKopfknopf("Auf Fehler beim Ort hinweisen", False)
        cmdShowMap = NeuerKopfknopf("Ort in Karte anzeigen", False)
        cmdEdit = NeuerKopfknopf("Ort bearbeiten", False)
        cmdShowPDF = NeuerKopfknopf("Zusammenfassung öffnen", False)

        grpBewertungen.CustomHeaderButtons.Clear()
        grpBewertungen.CustomHeaderButtons.Add(cmdHasErrorsBewertungen)
        grpBewertungen.CustomHeaderButtons.Add(cmdReload)
        grpBewertungen.CustomHeaderButtons.Add(cmdSave)
        grpBewertungen.CustomHeaderButtons.Add(cmdCopy)
        grpBewertungen.CustomHeaderButtons.Add(cmdOtherData)
        grpBewertungen.CustomHeaderButtons.Add(cmdEmptyData)
        grpBewertungen.CustomHeaderButtons.Add(cmdZusatzinfos)
        grpBewertungen.CustomHeaderButtons.Add(cmdGesamtbewertungen)
        grpBewertungen.CustomHeaderButtons.Add(cmdParameterInfos)

        ' Click, Checked and Unchecked all go to the same dispatcher, so toggle buttons are
        ' handled there as well.
        AddHandler grpBewertungen.CustomButtonClick, AddressOf HeaderButton_Click
        AddHandler grpBewertungen.CustomButtonChecked, AddressOf HeaderButton_Click
        AddHandler grpBewertungen.CustomButtonUnchecked, AddressOf HeaderButton_Click

        grpGesamtbewertung.CustomHeaderButtons.Clear()
        grpGesamtbewertung.CustomHeaderButtons.Add(cmdAggregationBundesland)

        AddHandler grpGesamtbewertung.CustomButtonClick, AddressOf HeaderButton_Click
        AddHandler grpGesamtbewertung.CustomButtonChecked, AddressOf HeaderButton_Click
        AddHandler grpGesamtbewertung.CustomButtonUnchecked, AddressOf HeaderButton_Click

        grpOrtsInfos.CustomHeaderButtons.Clear()
        grpOrtsInfos.CustomHeaderButtons.Add(cmdHasErrorsOrt)
        grpOrtsInfos.CustomHeaderButtons.Add(cmdShowMap)
        grpOrtsInfos.CustomHeaderButtons.Add(cmdEdit)
        grpOrtsInfos.CustomHeaderButtons.Add(cmdShowPDF)

        AddHandler grpOrtsInfos.CustomButtonClick, AddressOf HeaderButton_Click
        AddHandler grpOrtsInfos.CustomButtonChecked, AddressOf HeaderButton_Click
        AddHandler grpOrtsInfos.CustomButtonUnchecked, AddressOf HeaderButton_Click

    End Sub

    ''' <summary>
    ''' The text serves as both caption and tooltip, but UseCaption is False, so only the image
    ''' shows; the image is assigned later in SetzeKopfsymbole. Passing True for bUmschalter makes
    ''' the button a toggle (CheckButton).
    ''' </summary>
    Private Function NeuerKopfknopf(sToolTip As String, bUmschalter As Boolean) As GroupBoxButton
        Dim neu As New GroupBoxButton

        With neu
            .Caption = sToolTip
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
            If bUmschalter = True Then .Style = ButtonStyle.CheckButton
        End With

        Return neu
    End Function

    ''' <summary>
    ''' Dispatches by reference identity against the button fields; a button matching none of them
    ''' is ignored.
    ''' </summary>
    Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)
        If e Is Nothing OrElse e.Button Is Nothing Then Return

        ' Skips changes made in code through KnopfSetzen, so setting a toggle programmatically
        ' does not re-run its handler.
        If _SetztKnopfSelbst = True Then Return

        If e.Button Is cmdHasErrorsBewertungen Then
            cmdHasErrorsBewertungen_Click()
        ElseIf e.Button Is cmdReload Then
            cmdReload_Click()
        ElseIf e.Button Is cmdSave Then
            cmdSave_Click()
        ElseIf e.Button Is cmdCopy Then
            cmdCopy_Click()
        ElseIf e.Button Is cmdOtherData Then
            cmdOtherData_Click()
        ElseIf e.Button Is cmdEmptyData Then
            cmdEmptyData_Click()
        ElseIf e.Button Is cmdZusatzinfos Then
            cmdZusatzinfos_Click()
        ElseIf e.Button Is cmdGesamtbewertungen Then
            cmdGesamtbewertungen_Click()
        ElseIf e.Button Is cmdParameterInfos Then
            cmdParameterInfos_Click()
        ElseIf e.Button Is cmdAggregationBundesland Then
            cmdAggregationBundesland_Click()
        ElseIf e.Button Is cmdHasErrorsOrt Then
            cmdHasErrors_Click()
        ElseIf e.Button Is cmdShowMap Then
            cmdShowMapUG_Click()
        ElseIf e.Button Is cmdEdit Then
            cmdEditUG_Click()
        ElseIf e.Button Is cmdShowPDF Then
            cmdShowPDF_Click()
        End If

    End Sub

#End Region

#Region "Steuerelemente monitoren"

    ''' <summary>
    ''' Any iPanel other than 1 is treated as panel 2. A panel counts as visible unless the splitter
    ''' shows only the other one; with PanelVisibility = Panel1, panel 1 gives True and panel 2
    ''' gives False.
    ''' </summary>
    Private Function PanelSichtbar(oSplitter As SplitContainerControl, iPanel As Integer) As Boolean
        If oSplitter Is Nothing Then
            Return False
        ElseIf iPanel = 1 Then
            Return oSplitter.PanelVisibility <> DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            Return oSplitter.PanelVisibility <> DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        End If
    End Function

    ''' <summary>
    ''' Showing a panel always sets Both, which also brings back the other panel if it was hidden.
    ''' Hiding panel 1 sets Panel2, and hiding any other panel sets Panel1. Example: the state is
    ''' Panel1 and the call is (1, True), so the result is Both and panel 2 reappears.
    ''' </summary>
    Private Sub PanelSichtbarSetzen(oSplitter As SplitContainerControl, iPanel As Integer, bSichtbar As Boolean)
        If oSplitter Is Nothing Then Return

        Dim Sichtbarkeit = If(bSichtbar = True, DevExpress.XtraEditors.SplitPanelVisibility.Both,
                              If(iPanel = 1, DevExpress.XtraEditors.SplitPanelVisibility.Panel2, DevExpress.XtraEditors.SplitPanelVisibility.Panel1))

        ' The assignment is skipped when the value is already set, so the splitter is not given a
        ' redundant visibility change.
        If oSplitter.PanelVisibility = Sichtbarkeit Then Return
        oSplitter.PanelVisibility = Sichtbarkeit
    End Sub

    ''' <summary>
    ''' Both guards are needed: the icons come from _App's resource files, and the cmd buttons exist
    ''' only after CreateHeaderButtons. Checking cmdHasErrorsBewertungen stands for all the buttons,
    ''' since they are created together.
    ''' </summary>
    Private Sub SetzeKopfsymbole()
        If _App Is Nothing Then Return
        If cmdHasErrorsBewertungen Is Nothing Then Return

        cmdHasErrorsBewertungen.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Problem)
        cmdReload.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ZurücksetzenFormular)
        cmdSave.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SpeichernFormular)
        cmdCopy.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Kopieren)
        cmdOtherData.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Misc)
        cmdEmptyData.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EmptyCell)
        cmdZusatzinfos.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Infotext)
        cmdGesamtbewertungen.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Wertung)
        cmdParameterInfos.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Beschreibung)

        cmdAggregationBundesland.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Wertung)

        cmdHasErrorsOrt.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Problem)
        cmdShowMap.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Karte)
        cmdEdit.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Stift)
        cmdShowPDF.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PDF)

    End Sub

    ''' <summary>
    ''' Returns early when the state already matches, so no Checked or Unchecked event is raised.
    ''' Otherwise the flag is set around the assignment, and Finally clears it even if the
    ''' assignment throws, so later real clicks are not blocked.
    ''' </summary>
    Private Sub KnopfSetzen(oKnopf As GroupBoxButton, bChecked As Boolean)
        If oKnopf Is Nothing Then Return
        If oKnopf.Checked = bChecked Then Return

        Try
            _SetztKnopfSelbst = True
            oKnopf.Checked = bChecked
        Finally
            _SetztKnopfSelbst = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the control's own Disposed event; the null-conditional call tolerates a _FormInfo
    ''' that was never created.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As System.EventArgs) Handles Me.Disposed
        _FormInfo?.Dispose()
    End Sub

#End Region

End Class
End Namespace
