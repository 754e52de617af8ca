' Holds the actions of the ctlBirdBase control that create, edit, print, export and map the
' records loaded in the Beobachtungen collection for one ring number. The create and edit actions
' share one flow. A dialog collects input. The lazily created, reused _frmEditBeobachtung form is
' filled and shown modally. On OK, Beobachtungen is pointed at the right ring number, ReloadData
' refreshes the grid, and RingnummerChanged is raised. The Details pane is updated through
' _Timer_LoadDetails, whose Tag carries the selected GUID, while _LoadInProgress suppresses ticks
' during a load. Other methods build PDFs through BriefEditor, convert records with Converter,
' keep the grid's column choice in the registry and hand NetTopologySuite geometries to ShowInMap.
Imports System
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NetTopologySuite.Geometries

Namespace BirdBase.DevEx
Partial Public Class ctlBirdBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


#Region "Declarations"

#End Region 'Declarations

#Region "Events"
#End Region 'Define Events

#Region "Functions"

    ''' <summary>
    ''' Parses pasted text as EuringXML into a new record and opens it in the edit form. Cancel,
    ''' blank input or unparsable text end the method before anything is reloaded.
    ''' </summary>
    Public Sub Beringung_Create_From_Euring()
        Dim BS As clsBirdBaseBeobachtung
        Dim SDF As String

        ' The Using block disposes the input dialog as soon as the text is parsed, before the edit
        ' form is shown.
        Using SDFInput As New Standard.Components.Forms.DevEx.frmInputExt

            SDF = ""

            With SDFInput
                .Text = _App.Version.AppTitle
                .Caption = "Bitte fügen Sie hier den Euring 2000+ Code ein:"
                .HeaderText = "Beobachtung aus Euring 2000+ Code"
                .Height = 250
                .Width = 500
                .IsMultiLine = True
                .IsReadOnly = False
                .IsShowCaption = True
                .IsShowHeader = True

            End With

            ' Both Cancel and input that is only whitespace leave the control and its data
            ' untouched.
            If SDFInput.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            SDF = SDFInput.Value
            If SDF.Trim = "" Then
                Exit Sub
            End If
            BS = Converter.LineToBeobachtung(SDF, Interfaces.clsEnums.eTypeBirdBaseSDF.EuringXML, True, 0)
        End Using
        ' LineToBeobachtung returning Nothing is the only signal of a parse failure handled here,
        ' and the user sees a message box for it.
        If BS Is Nothing Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Euring-Code nicht lesbar", "Der angegebene Euring 2000+ Code konnte nicht interpretiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' The edit form is created once and reused across calls. Each use overwrites Beobachtung
        ' and IsWriteProtected and calls RefreshForm so that no state from the previous record
        ' remains.
        If _frmEditBeobachtung Is Nothing Then
            _frmEditBeobachtung = New frmEditBeobachtung(_App)
        End If

        With _frmEditBeobachtung
            .UseWaitCursor = True
            .Cursor = Cursors.WaitCursor
            .Beobachtung = BS
            .IsWriteProtected = False
            .RefreshForm(False)
        End With

        If _frmEditBeobachtung.ShowDialog(Me) <> DialogResult.OK Then
            Exit Sub
        End If
        ' The ring texts are compared after Trim and ToLower. Two texts that differ only in case
        ' or surrounding spaces count as the same ring, and no switch of ring number happens.
        If Beobachtungen.RingnummerText(True, False, "").Trim.ToLower <> BS.RingnummerText(True, False, "").Trim.ToLower Then
            Beobachtungen.SetNewRingnummer(BS.Zentrale, BS.Ringserie, BS.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
        End If

        ' ResetAll runs after every OK, whether or not the ring changed. The grid therefore shows
        ' the newly stored record either way.
        Beobachtungen.ResetAll(True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
        ReloadData(True, "")

        RaiseEvent RingnummerChanged()

    End Sub

    ''' <summary>
    ''' Returns False and leaves the grid alone when SetNewRingnummer fails. Otherwise it reloads,
    ''' notifies listeners, moves focus and queues a Details refresh.
    ''' </summary>
    Public Function LoadRingnummer(Zentrale As String, Ringserie As String, Ringnummer As String, Optional GUID_Daten_Selected As String = "") As Boolean
        If _Beobachtungen.SetNewRingnummer(Zentrale, Ringserie, Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad) = False Then
            Return (False)
        End If

        ReloadData(False, GUID_Daten_Selected)

        ' The flag is set only after ReloadData and cleared before returning. A timer tick that
        ' runs while handlers or focus changes execute is ignored, and the tick queued by
        ' RefreshDetails fires after the flag is cleared.
        _LoadInProgress = True

        RaiseEvent RingnummerChanged()
        Me.RefreshButtons()

        ' Focus goes to the Wiederfunde grid only when a Beringung exists and either no GUID was
        ' requested or the requested GUID is not among the Wiederfunde (index -1).
        If _Beobachtungen.HasBeringung Then
            If clsGlobalFunctions.GUID_Empty(GUID_Daten_Selected) = False Then
                If _Beobachtungen.Wiederfund_Get_Index(GUID_Daten_Selected) = -1 Then
                    Me.Wiederfunde.Focus()
                End If
            Else
                Me.Wiederfunde.Focus()
            End If
        End If
        Me.RefreshDetails()

        _LoadInProgress = False

        Return (True)

    End Function

    ''' <summary>
    ''' Acts as a one-shot debounce. It stops itself first, then bails out if the control or Details
    ''' is gone, details are hidden or a load is running.
    ''' </summary>
    Private Sub _Timer_LoadDetails_Tick(sender As Object, e As EventArgs) Handles _Timer_LoadDetails.Tick
        With _Timer_LoadDetails
            .Stop()
            .Enabled = False
        End With
        If Me.IsDisposed OrElse Me.Disposing Then
            Exit Sub
        End If
        If Details Is Nothing OrElse Details.IsDisposed Then
            Exit Sub
        End If
        If Me.IsShowDetails = False Then
            Exit Sub
        End If
        If _LoadInProgress Then
            Exit Sub
        End If

        With Details
            .Beobachtungen = Beobachtungen
            ' RefreshDetails stores either a valid GUID or "" in Tag. An empty Tag makes Details
            ' show the collection with no Wiederfund selected.
            If _Timer_LoadDetails.Tag.ToString.Trim <> "" Then
                .Wiederfund = .Beobachtungen.Wiederfund_Beobachtung(_Timer_LoadDetails.Tag.ToString.Trim)
            Else
                .Wiederfund = Nothing
            End If
            .RefreshData(True)
            .Refresh()

        End With
    End Sub

    ''' <summary>
    ''' Stops the timer so that no tick reaches a disposed control.
    ''' </summary>
    Private Sub ctlBirdBase_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _Timer_LoadDetails.Stop()
        _Timer_LoadDetails.Enabled = False
    End Sub

    ''' <summary>
    ''' Skips the work when the stored GUID is non-empty and equal to the grid's current selection.
    ''' Otherwise it stores the new selection and restarts the 100 ms timer.
    ''' </summary>
    Public Sub RefreshDetails()

        If clsGlobalFunctions.GUID_Empty(_GUID_Daten_Selected) = False Then
            If clsGlobalFunctions.GUID_Equal(_GUID_Daten_Selected, Me.Wiederfunde.Liste.SelectedValues("GUID_Daten", "|", False)) Then
                Exit Sub
            End If
        End If
        ' A value that IsGUID rejects is stored as "". The tick then clears the Wiederfund in
        ' Details instead of looking up an invalid key.
        _GUID_Daten_Selected = Me("GUID_Daten")
        If clsGlobalFunctions.IsGUID(_GUID_Daten_Selected) = False Then
            _GUID_Daten_Selected = ""
        End If
        ' Stop before Start restarts the countdown. Three selection changes 40 ms apart therefore
        ' cause one tick, 100 ms after the last change.
        With _Timer_LoadDetails
            .Stop()
            .Tag = _GUID_Daten_Selected
            .Interval = 100
            .Enabled = True
            .Start()
        End With
    End Sub
    ''' <summary>
    ''' Edits the existing Beringung, or starts a new one prefilled with the loaded ring's Zentrale,
    ''' Ringserie and Ringnummer. The wait cursor is reset on every exit path.
    ''' </summary>
    Public Sub Beringung_Edit()
        Dim BS As clsBirdBaseBeobachtung = Nothing

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If Beobachtungen.HasBeringung Then
            BS = Beobachtungen.Beringung
        Else
            BS = New clsBirdBaseBeobachtung(_App)
            With BS
                .ID_FundTyp = clsEnums.eFundTyp.Beringung
                .Zentrale = Beobachtungen.Ringnummer.Zentrale
                .Ringserie = Beobachtungen.Ringnummer.Ringserie
                .Ringnummer = Beobachtungen.Ringnummer.Ringnummer
            End With
        End If

        ' Reached only if Beringung returns Nothing although HasBeringung is True.
        If BS Is Nothing Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If _frmEditBeobachtung Is Nothing Then
            _frmEditBeobachtung = New frmEditBeobachtung(_App)
        End If
        With _frmEditBeobachtung
            .Beobachtung = BS
            .IsWriteProtected = False
            .RefreshForm(False)
        End With

        If _frmEditBeobachtung.ShowDialog(Me) <> DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The ring number is taken from the edited record because the user may have changed it in
        ' the form. ReloadData then selects that same record by its GUID_Daten.
        Beobachtungen.SetNewRingnummer(_frmEditBeobachtung.Beobachtung.Zentrale, _frmEditBeobachtung.Beobachtung.Ringserie, _frmEditBeobachtung.Beobachtung.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
        ReloadData(True, _frmEditBeobachtung.Beobachtung.GUID_Daten)

        RaiseEvent RingnummerChanged()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Two modal steps are used. frmCreateBeobachtung yields the ring number data, and the edit
    ''' form then fills in a new Beringung for it.
    ''' </summary>
    Public Sub Beringung_Create(IsHomeZentrale As Boolean)
        Dim BR As clsBirdBaseRingnummer
        Dim BS As clsBirdBaseBeobachtung

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        If _frmCreateBeobachtung Is Nothing Then
            _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
        End If

        With _frmCreateBeobachtung
            .IsHomeZentrale = IsHomeZentrale
            .IsBeringung = True
        End With

        If _frmCreateBeobachtung.ShowDialog(Me) <> DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        BR = _frmCreateBeobachtung.RingnummerData

        ' An OK from the create dialog with no RingnummerData ends the method like a cancel.
        If BR Is Nothing Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The wait cursor is applied again after the create dialog closes, before the edit form is
        ' prepared.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        BS = New clsBirdBaseBeobachtung(_App)
        With BS
            .ID_FundTyp = clsEnums.eFundTyp.Beringung
            .Zentrale = BR.Zentrale
            .Ringserie = BR.Ringserie
            .Ringnummer = BR.Ringnummer
        End With

        If _frmEditBeobachtung Is Nothing Then
            _frmEditBeobachtung = New frmEditBeobachtung(_App)
        End If

        With _frmEditBeobachtung
            .Beobachtung = BS
            .IsWriteProtected = False
            .RefreshForm(False)
        End With

        If _frmEditBeobachtung.ShowDialog(Me) <> DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Loads the ring number entered in the create dialog (BR), not the values read back from
        ' the edit form, and reloads with no preselected record.
        Beobachtungen.SetNewRingnummer(BR.Zentrale, BR.Ringserie, BR.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
        ReloadData(True, "")

        RaiseEvent RingnummerChanged()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Creates a Wiederfund for a ring number chosen in frmCreateBeobachtung. The ring's existing
    ''' records are loaded into a separate collection so that the control's own data changes only
    ''' after the user confirms.
    ''' </summary>
    Public Sub Wiederfund_Create(IsHomeZentrale As Boolean, Optional ID_Art As Integer = 0, Optional ID_Geschlecht As Integer = 0)
        Dim BR As clsBirdBaseRingnummer
        Dim BS As clsBirdBaseBeobachtung

        If _frmCreateBeobachtung Is Nothing Then
            _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
        End If

        With _frmCreateBeobachtung
            .IsHomeZentrale = IsHomeZentrale
            .IsBeringung = False
        End With

        If _frmCreateBeobachtung.ShowDialog(Me) <> DialogResult.OK Then

            Exit Sub
        End If

        BR = _frmCreateBeobachtung.RingnummerData
        If BR Is Nothing Then
            Exit Sub
        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Dim BSS As New clsBirdBaseBeobachtungen(_App)
        ' BSS is a temporary collection used only to supply the ring's Beringung and first
        ' species. Unlike the other loads in this file, it passes False as its last argument.
        BSS.SetNewRingnummer(BR, True, "", True, False)

        BS = New clsBirdBaseBeobachtung(_App)
        With BS
            .ID_FundTyp = clsEnums.eFundTyp.Wiederfund
            .Zentrale = BR.Zentrale
            .Ringserie = BR.Ringserie
            .Ringnummer = BR.Ringnummer

            ' The species defaults to the one already recorded for the ring. An ID_Art above 0
            ' overrides it. ID_Geschlecht is applied only when above 0, so 0 keeps the record's
            ' default.
            .ID_Art = BSS.First_ID_Art
            If ID_Art > 0 Then
                .ID_Art = ID_Art
            End If
            If ID_Geschlecht > 0 Then
                .ID_Geschlecht = CType(ID_Geschlecht, clsEnums.eGeschlecht)
            End If
        End With

        If _frmEditBeobachtung Is Nothing Then
            _frmEditBeobachtung = New frmEditBeobachtung(_App)
        End If

        With _frmEditBeobachtung
            ' The edit form receives the ring's Beringung alongside the new record. When the ring
            ' has none, it gets whatever BSS.Beringung returns.
            .Beringung = BSS.Beringung
            .Beobachtung = BS
            .IsWriteProtected = False
            .RefreshForm(False)
        End With

        If _frmEditBeobachtung.ShowDialog(Me) <> DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        ' After OK, the control switches to the ring stored in the edited record and selects that
        ' record by its GUID_Daten.
        Beobachtungen.SetNewRingnummer(_frmEditBeobachtung.Beobachtung.Zentrale, _frmEditBeobachtung.Beobachtung.Ringserie, _frmEditBeobachtung.Beobachtung.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)

        ReloadData(True, _frmEditBeobachtung.Beobachtung.GUID_Daten)

        RaiseEvent RingnummerChanged()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Renders the summary PDF for one record into a non-modal viewer. It exits when the GUID is
    ''' empty or the collection has neither a Beringung nor any Wiederfunde.
    ''' </summary>
    Public Sub ShowPDF_Zusammenfassung(GUID_Daten As String)
        Dim Doc As PDF.Engine.PdfLegacyDocument
        Dim RingnummerText As String = ""
        Dim PDFViewer As Standard.Components.Forms.DevEx.frmShowPDF = Nothing

        If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()


        If Beobachtungen.HasBeringung Then
            RingnummerText = Beobachtungen.Beringung.Aktenzeichen
        ElseIf Beobachtungen.Wiederfunde_Count > 0 And (clsGlobalFunctions.GUID_Empty(GUID_Daten) = False) Then
            RingnummerText = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten).Aktenzeichen
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' BriefEditor is set up for the summary only, with no life history and an empty
        ' GUID_Beobachter, before GetPDFDocument builds the document.
        BriefEditor.GUID_Daten = GUID_Daten
        BriefEditor.InsertLebensgeschichte = False
        BriefEditor.InsertZusammenfassung = True
        BriefEditor.Beobachtungen = Beobachtungen
        BriefEditor.GUID_Beobachter = ""
        Doc = BriefEditor.GetPDFDocument(0)

        PDFViewer = New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
        With PDFViewer
            .Text = "Zusammenfassung"
            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(RessourcenFiles.eIcons16.document_edit32)
            .ShowIcon = True
            ' The viewer is shown non-modally before the document stream is loaded, so the method
            ' returns while the viewer stays open.
            .Show()
            .LoadDocument(Doc.ToStreamWithBasisContent)
        End With


        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Opens the letter dialog for one record. It requires a loaded collection, a non-blank ring
    ''' text and a non-empty GUID, and it refuses the GUID of the Beringung itself.
    ''' </summary>
    Public Sub ShowPDF_Briefdruck(GUID_Daten As String)
        Dim Step_ As String = ""

        Step_ = "10"
        If Beobachtungen Is Nothing Then
            Exit Sub
        End If
        If Beobachtungen.RingnummerText(True, False, "").Trim = "" Then
            Exit Sub
        End If
        If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
            Exit Sub
        End If

        Step_ = "20"
        If Beobachtungen.HasBeringung Then
            If clsGlobalFunctions.GUID_Equal(Beobachtungen.Beringung_GUID_Daten, GUID_Daten) Then
                Exit Sub
            End If
        End If

        Step_ = "30"
        ' The letter dialog is modal and disposed by Using. The grid refresh below runs only after
        ' it closes.
        Using Brief As New frmCreateBrief(_App)
            With Brief
                .Beobachtungen = Beobachtungen
                .GUID_Daten = GUID_Daten
            End With

            Brief.ShowDialog(Me)

        End Using

#Disable Warning BC42016
        Step_ = "40"
        ' Refills the grid with the same GUID selected, then refreshes Details only when it
        ' currently shows letters.
        Me.FillDataGrid(True, GUID_Daten)

        Step_ = "50"
        If Me.Details.IsShowBriefe Then
            Me.Details.RefreshData(True)
        End If
#Enable Warning BC42016
    End Sub
    ''' <summary>
    ''' The life history is anchored on the Beringung when there is one, otherwise on the first
    ''' Wiederfund. With neither, the method ends without a PDF.
    ''' </summary>
    Public Sub ShowPDF_Lebensgeschichte()
        Dim Doc As PDF.Engine.PdfLegacyDocument
        Dim PDFViewer As Standard.Components.Forms.DevEx.frmShowPDF = Nothing

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If Beobachtungen.HasBeringung Then
            BriefEditor.GUID_Daten = Beobachtungen.Beringung_GUID_Daten
        ElseIf Beobachtungen.Wiederfunde_Count > 0 Then
            BriefEditor.GUID_Daten = Beobachtungen.Wiederfund_GUID_Daten(0)
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        BriefEditor.InsertLebensgeschichte = True
        BriefEditor.InsertZusammenfassung = False
        BriefEditor.Beobachtungen = Beobachtungen
        BriefEditor.GUID_Beobachter = ""
        Doc = BriefEditor.GetPDFDocument(0)

        PDFViewer = New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
        With PDFViewer
            .Text = "Lebensgeschichte"
            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(RessourcenFiles.eIcons16.document_edit32)
            .ShowIcon = True
            .Show()
            .LoadDocument(Doc.ToStreamWithBasisContent)
        End With


        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Builds the column chooser. The stored "|"-separated column list, or the StdFields defaults
    ''' when none is stored, decides which of AllFields start checked.
    ''' </summary>
    Public Sub ShowColumnSelector()
        Dim Columns As String
        Dim CS() As String


        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
        End If
        _ColSelection.Application = _App

        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ' ClearTypes empties the reused form, so repeated calls do not add the type and its
        ' columns twice.
        _ColSelection.ClearTypes()

        Dim VorgabeColumns As New System.Text.StringBuilder
        For Each cl As String In Beobachtungen.StdFields

            ' The separator is added only once the builder holds text, so StdFields of A and B
            ' give "A|B" with no leading "|".
            If VorgabeColumns.ToString = "" Then
                VorgabeColumns.Append(cl.ToString.Trim)
            Else
                VorgabeColumns.Append("|" & cl.ToString.Trim)
            End If
        Next
        Columns = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", VorgabeColumns.ToString)
        CS = Columns.Split("|"c)

        Dim IsColChecked As Boolean

        With _ColSelection
            .AddType("BirdBase", 1)
            For Each cl As String In Beobachtungen.AllFields
                If cl.Trim = "" Then
                    Continue For
                End If

                IsColChecked = False

                ' Matching ignores case and surrounding spaces. A stored "a" checks the field " A
                ' ", and a field not in the stored list is added unchecked.
                For Each c As String In CS
                    If c.ToLower.Trim = cl.ToLower.Trim Then
                        IsColChecked = True
                        Exit For
                    End If

                Next

                .AddTypeColumn("BirdBase", Beobachtungen.ColumnCaption(cl.ToString.Trim), cl.ToString.Trim, IsColChecked)
            Next
        End With


        With _ColSelection
            .FillTypes()
            .SelectedType = 1
        End With


        Me.Cursor = Cursors.Default

        ' Only the dialog is shown here. Saving the choice and refilling the grid happen in the
        ' ApplyButtonClick handler.
        _ColSelection.ShowDialog(Me)

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Saves the checked columns as one "|"-joined registry value under cRegistryName and
    ''' "Columns", then refills the grid with the current GUID_Daten selected.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        Dim Checked As List(Of String)

        Dim VorgabeColumns As New System.Text.StringBuilder
        Checked = _ColSelection.CheckedItems(False)
        For Each cl As String In Checked
            If VorgabeColumns.ToString = "" Then
                VorgabeColumns.Append(cl.ToString.Trim)
            Else
                VorgabeColumns.Append("|" & cl.ToString.Trim)
            End If
        Next
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", VorgabeColumns.ToString)

        Me.FillDataGrid(True, Me("GUID_Daten"))

    End Sub
    ''' <summary>
    ''' Maps the ringing site as a new point built from the first coordinate of Beringung_Point. It
    ''' does nothing without a Beringung or a point.
    ''' </summary>
    Public Sub ShowInMap_Beringung()
        Dim Geometrie As Geometry

        If Beobachtungen.HasBeringung = False Then
            Exit Sub
        End If

        If Beobachtungen.Beringung_Point Is Nothing Then
            Exit Sub
        End If

        Geometrie = _App.NetObjects.Factory.CreatePoint(Beobachtungen.Beringung_Point.Coordinates(0))

        Me.ShowInMap(Geometrie, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Needs at least one Wiederfund and a ringing point. It passes the ringing point as the first
    ''' geometry and Flugstrecke as the third.
    ''' </summary>
    Public Sub ShowInMap_Flugstrecke()
        Dim Geometrie As Geometry = Nothing

        If Beobachtungen.Wiederfunde_Count = 0 Then Exit Sub
        If Beobachtungen.Beringung_Point Is Nothing Then Exit Sub

        Geometrie = _App.NetObjects.Factory.CreatePoint(Beobachtungen.Beringung_Point.Coordinates(0))

        Me.ShowInMap(Geometrie, Nothing, Beobachtungen.Flugstrecke(Nothing, Nothing, False))

    End Sub

    ''' <summary>
    ''' Shows a record as read-only text. A Beringung uses eSDFV4 or BeriHidd, and any other record
    ''' type uses the _Single variant of the same format, chosen by UseVersion4.
    ''' </summary>
    Public Sub ShowCode_SDF(GUID_Daten As String, UseVersion4 As Boolean)
        Dim BS As clsBirdBaseBeobachtung
        Dim SDF As String

        ' The dialog is created before Try, so Finally disposes it on every path, including the
        ' early exit for an unknown GUID.
        Dim SDFInput As New Standard.Components.Forms.DevEx.frmInputExt
        Try
            Dim Title_HeaderText As String = ""


            BS = Beobachtungen.GetBeobachtung(GUID_Daten)
            If BS Is Nothing Then
                Exit Sub
            End If
            If BS.ID_FundTyp = clsEnums.eFundTyp.Beringung Then
                If UseVersion4 Then
                    Title_HeaderText = "BeriHidd-Code (Version 4)"
                    SDF = Converter.BeobachtungToLine(BS, Interfaces.clsEnums.eTypeBirdBaseSDF.eSDFV4, False)
                Else
                    Title_HeaderText = "BeriHidd-Code"
                    SDF = Converter.BeobachtungToLine(BS, Interfaces.clsEnums.eTypeBirdBaseSDF.BeriHidd, False)
                End If
            Else
                If UseVersion4 Then
                    Title_HeaderText = "BeriHidd-Code (Version 4)"
                    SDF = Converter.BeobachtungToLine(BS, Interfaces.clsEnums.eTypeBirdBaseSDF.eSDFV4_Single, False)
                Else
                    Title_HeaderText = "BeriHidd-Code"
                    SDF = Converter.BeobachtungToLine(BS, Interfaces.clsEnums.eTypeBirdBaseSDF.BeriHidd_Single, False)
                End If
            End If
            With SDFInput
                .Text = _App.Version.AppTitle
                .HeaderText = Title_HeaderText
                .Height = 250
                .Width = 500
                .IsMultiLine = True
                .IsReadOnly = True
                .IsShowCaption = False
                .IsShowHeader = True
                .IsSelectOnShow = False
                .Value = SDF
            End With
            SDFInput.ShowDialog(Me)

        Finally
            If SDFInput IsNot Nothing Then SDFInput.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Shows a record converted to EuringXML in a read-only dialog. The Finally block disposes the
    ''' dialog even when GetBeobachtung returns Nothing.
    ''' </summary>
    Public Sub ShowCode_Euring(GUID_Daten As String)

        Dim BS As clsBirdBaseBeobachtung
        Dim SDF As String

        Dim SDFInput As New Standard.Components.Forms.DevEx.frmInputExt
        Try
            BS = Beobachtungen.GetBeobachtung(GUID_Daten)
            If BS Is Nothing Then Exit Sub

            SDF = Converter.BeobachtungToLine(BS, Interfaces.clsEnums.eTypeBirdBaseSDF.EuringXML, True)

            With SDFInput
                .Text = _App.Version.AppTitle
                .HeaderText = "Euring 2000+-Code"
                .Height = 250
                .Width = 500
                .IsMultiLine = True
                .IsReadOnly = True
                .IsShowCaption = False
                .IsShowHeader = True
                .IsSelectOnShow = False
                .Value = SDF
            End With
            SDFInput.ShowDialog(Me)

        Finally
            If SDFInput IsNot Nothing Then SDFInput.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Scans all Wiederfunde by index and maps the point of each one whose GUID matches. The loop
    ''' does not stop at the first match, so each matching index calls ShowInMap once.
    ''' </summary>
    Public Sub ShowInMap_Wiederfund(GUID_Daten As String)
        If Beobachtungen.Wiederfunde_Count = 0 Then Exit Sub

        For TA As Integer = 0 To Beobachtungen.Wiederfunde_Count - 1
            If clsGlobalFunctions.GUID_Equal(GUID_Daten, Beobachtungen.Wiederfund_GUID_Daten(TA)) Then

                Dim Geometrie As Geometry = _App.NetObjects.Factory.CreatePoint(Beobachtungen.Wiederfund_Point(TA))
                Me.ShowInMap(Nothing, Geometrie, Nothing)
            End If
        Next

    End Sub


#End Region 'Functions

End Class

End Namespace
