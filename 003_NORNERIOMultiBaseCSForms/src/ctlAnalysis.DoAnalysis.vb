' Fills the shared analysis control with either a data-check error table or one of many chart or
' grid analyses, and handles its context-menu commands. DoShowTable and DoAnalysis both finish the
' same way on success. They set the title, the _ShowControl/_HasGrid/_HasChart flags,
' _AnalysisType and a zeroed _AnalysisTypeBatBase, then call RefreshStyle, so these fields always
' describe what is currently displayed. Each successful call makes one of GridGroupingControl and
' ChartControl visible and hides the other. Menu_Clicked maps numeric menu tags to a clipboard
' copy, search events, a correction dialog and filter marks. SetError records a failure, closes
' any open progress window and may show a message box.
Imports clsEnums = NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.UserControls
Imports Syncfusion.Windows.Forms.Chart

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shows the result of a database check in the grid and, for the non-joined view, builds the
    ''' error-type filter list from the rows actually present in _ErrorsTable. Any analysis type
    ''' other than the two CheckDatabase types leaves the method at once, before any visibility,
    ''' title or state field is touched.
    ''' </summary>
    Public Sub DoShowTable(ByVal oAnalysisType As clsEnums.eAnalysisType, Optional ByVal Title As String = "")
        ' Maps the source column name to its German grid header; FillGrid receives it to label the
        ' columns it shows.
        Dim FieldNames As Dictionary(Of String, String) = New Dictionary(Of String, String)
        ' Holds "type:group" keys already offered in the filter, so each user-check group appears
        ' once even when many error rows share it.
        Dim CheckGroups As List(Of String) = New List(Of String)

        Select Case oAnalysisType

            Case clsEnums.eAnalysisType.CheckDatabase_Extern, clsEnums.eAnalysisType.CheckDatabase_Intern

                ' The joined view shows one aggregated row per record, with a message and an error
                ' count, instead of one row per single error. It therefore gets no error-type
                ' filter list.
                If Me.IsShowJoinedData Then
                    FieldNames.Clear()

                    FieldNames.Add("TableName", "Tabellenname")
                    FieldNames.Add("KeyFieldName", "Schlüsselfeld")
                    FieldNames.Add("KeyValue", "Schlüsselwert")
                    FieldNames.Add("ErrorMsg", "Fehlermeldungen")
                    FieldNames.Add("Errors", "Fehleranzahl")

                    FillGrid(Me.ErrorsTableJoined, True, True, FieldNames)
                Else
                    FieldNames.Clear()

                    FieldNames.Add("ErrorType", "Fehlertyp")
                    FieldNames.Add("TableName", "Tabellenname")
                    FieldNames.Add("KeyFieldName", "Schlüsselfeld")
                    FieldNames.Add("KeyValue", "Schlüsselwert")
                    FieldNames.Add("ErrorMsg", "Fehlermeldung")
                    FieldNames.Add("ErrorFieldName", "Fehlerfeld")
                    FieldNames.Add("ErrorFieldValue", "Fehlerwert")

                    FillGrid(Me.ErrorsTable, True, True, FieldNames)
                    ' Rebuilds the filter box from scratch. Key "0" is the "no selection" entry
                    ' and is selected initially, so no filter applies until the user picks an
                    ' entry.
                    Dim c As Eingabe = Me.txtFilterHeader

                    c.Clear()
                    c.Label = "Fehlertyp filtern"
                    c.AddItem("0", "- keine Auswahl -")
                    c.IsSorted = True
                    c.Value = "0"
                    c = Nothing

                    ' Walks every value of the check-type enum. Only values that have a
                    ' description and at least one matching error row become filter entries.
                    Dim oStandardCheckTypes As Array = System.Enum.GetValues(GetType(clsEnums.eCheckMBCSItemType))

                    Dim oECT As clsEnums.eCheckMBCSItemType

                    For Each oECT In oStandardCheckTypes
                        ' Enum values without a description (NZ turns a missing one into "") are
                        ' not meant for display and are left out.
                        If NZ(clsEnums.GetEnumDescription(oECT), "").ToString.Trim = "" Then
                            Continue For
                        End If

                        ' All, UserChecksBeobachtungen and UserChecksOrte are skipped here. The
                        ' user check types are listed per group below, and All is not offered as a
                        ' type.
                        ' set aside: no eCheckMBCSItemType.All in this version
'                        If oECT = clsEnums.eCheckMBCSItemType.All Then
'                            Continue For
'                        End If

                        If oECT = clsEnums.eCheckMBCSItemType.UserChecks_Beobachtungen Then
                            Continue For
                        End If

                        If oECT = clsEnums.eCheckMBCSItemType.UserChecks_Orte Then
                            Continue For
                        End If

                        ' Selects the error rows of this check type through a filter expression on
                        ' the ID_ErrorType column. If none exist, no entry is offered, so the list
                        ' never contains types that would filter to an empty grid.
                        Dim oRows As DataRow() = Me._ErrorsTable.Select("ID_ErrorType=" & oECT)
                        If oRows.Length = 0 Then
                            Continue For
                        End If

                        ' Standard check entries use the bare integer enum value as key, for
                        ' example "3". User-check entries below use "type|group" instead, which
                        ' lets a filter tell the two kinds apart.
                        Me.txtFilterHeader.AddItem(CInt(oECT).ToString, "Standardprüfung: " & clsEnums.GetEnumDescription(oECT))

                    Next

                    Dim dr As DataRow
                    Dim oRowsUser As DataRow()

                    ' User checks on observations are split by their CheckGroup column, giving one
                    ' filter entry per distinct group rather than one for the whole type.
                    oRowsUser = Me._ErrorsTable.Select("ID_ErrorType=" & clsEnums.eCheckMBCSItemType.UserChecks_Beobachtungen)

                    For Each dr In oRowsUser
                        ' The duplicate test uses "type:group", while the filter key uses
                        ' "type|group". Both carry the same parts, so one group yields exactly one
                        ' entry. A missing group becomes "", which still produces a single entry
                        ' keyed "type|".
                        If CheckGroups.Contains(CInt(clsEnums.eCheckMBCSItemType.UserChecks_Beobachtungen).ToString & ":" & NZ(dr("CheckGroup"), "")) Then
                            Continue For
                        End If

                        CheckGroups.Add(CInt(clsEnums.eCheckMBCSItemType.UserChecks_Beobachtungen).ToString & ":" & NZ(dr("CheckGroup"), ""))
                        Me.txtFilterHeader.AddItem(CInt(clsEnums.eCheckMBCSItemType.UserChecks_Beobachtungen).ToString & "|" & NZ(dr("CheckGroup"), ""), "Benutzerprüfung (Beobachtungen): " & NZ(dr("CheckGroup"), ""))
                    Next

                    ' Same per-group listing for user checks on locations. The type number is part
                    ' of the "type:group" key, so a group name used for both observations and
                    ' locations gives two separate entries.
                    oRowsUser = Me._ErrorsTable.Select("ID_ErrorType=" & clsEnums.eCheckMBCSItemType.UserChecks_Orte)

                    For Each dr In oRowsUser
                        If CheckGroups.Contains(CInt(clsEnums.eCheckMBCSItemType.UserChecks_Orte).ToString & ":" & NZ(dr("CheckGroup"), "")) Then
                            Continue For
                        End If

                        CheckGroups.Add(CInt(clsEnums.eCheckMBCSItemType.UserChecks_Orte).ToString & ":" & NZ(dr("CheckGroup"), ""))
                        Me.txtFilterHeader.AddItem(CInt(clsEnums.eCheckMBCSItemType.UserChecks_Orte).ToString & "|" & NZ(dr("CheckGroup"), ""), "Benutzerprüfung (Orte): " & NZ(dr("CheckGroup"), ""))
                    Next

                    ' CheckGroup is needed in the data to build the filter entries above, but is
                    ' hidden from the grid once the grid has been filled.
                    Me.GridGroupingControl.TableDescriptor.VisibleColumns.Remove("CheckGroup")
                End If

            Case Else
                Exit Sub

        End Select

        ' From here on the state is set only for the two CheckDatabase types; the Case Else exit
        ' guarantees this.
        Me.GridGroupingControl.Visible = True
        Me.ChartControl.Visible = False

        ' A blank title, including the default "", falls back to "Datenprüfung".
        If Title.Trim = "" Then Title = "Datenprüfung"

        Me._Title = Title

        Me._ShowControl = True
        Me._HasGrid = True
        Me._HasChart = False

        ' The analysis type and the zeroed _AnalysisTypeBatBase are stored before RefreshStyle is
        ' called, in the same order DoAnalysis uses on success.
        Me._AnalysisType = oAnalysisType
        Me._AnalysisTypeBatBase = 0
        RefreshStyle()

        ' These grid settings are applied after RefreshStyle: new rows are disallowed, and the
        ' caption of nested groups is blanked and hidden.
        Me.GridGroupingControl.TableDescriptor.AllowNew = False

        Me.GridGroupingControl.TableDescriptor.ChildGroupOptions.CaptionText = ""
        Me.GridGroupingControl.TableDescriptor.ChildGroupOptions.ShowCaption = False

    End Sub
    ''' <summary>
    ''' Shared click handler for the context-menu items. The item's Tag carries a numeric command
    ''' code. Clicks from anything other than a ToolStripMenuItem, or with a non-numeric tag, do
    ''' nothing.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oTag As Object = Nothing

        Dim oMenu As ToolStripItem

        If TypeOf sender Is ToolStripMenuItem Then
            oMenu = sender

            If Not oMenu Is Nothing Then
                oTag = oMenu.Tag

            End If

        End If

        ' oTag stays Nothing unless a menu item supplied it, so this check also covers the
        ' non-menu sender case.
        If Not IsNumber(oTag) Then Exit Sub

        Select Case CInt(oTag)

            ' Copies the value under the last context-menu click to the clipboard. An empty value
            ' is skipped, so the clipboard is left as it was.
            Case 10001

                If Me.GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(NZ(Me.GridGroupingControl.LastContextMenuValue, ""))

            Case 10002

                ' Passes GUIDs_Daten to listeners through SearchBeobachtungen. This control runs
                ' no search itself.
                RaiseEvent SearchBeobachtungen(GUIDs_Daten)

            Case 10003

                RaiseEvent SearchOrte(GUIDs_Ort)

            Case 10005

                ' Opens the correction-element dialog for the current data and location GUID
                ' lists. The method returns early if both lists are empty or missing.
                Call SetKorrekturElemente(GUIDs_Daten, GUIDs_Ort)

            Case 10008

                ' Code 10008 sets the filter flag for the data GUIDs, and 10009 resets it. Codes
                ' without a Case branch fall through and do nothing.
                FiltermarkierungSet(GUIDs_Daten)

            Case 10009

                FiltermarkierungClear()

        End Select
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub FiltermarkierungSet(ByVal GUIDs_Daten As List(Of String))
        ' Delegates to the application's NetObjects functions, passing the application object
        ' together with the GUID list to flag.
        Me.Application.NetObjects.Functions.Set_Flag_Filter(Me.Application, GUIDs_Daten)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub FiltermarkierungClear()
        ' Takes no GUID list, so it resets the filter flag for whatever the application has
        ' marked.
        Me.Application.NetObjects.Functions.Reset_Flag_Filter(Me.Application)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub SetKorrekturElemente(ByVal GUIDs_Daten As List(Of String), ByVal GUIDs_Ort As List(Of String))
        ' Sums the sizes of both lists, treating a missing list as 0. For example, 3 data GUIDs
        ' and no location list give Anz = 3, which opens the dialog, while two empty lists give 0
        ' and return.
        Dim Anz As Integer = 0
        If GUIDs_Daten Is Nothing And GUIDs_Ort Is Nothing Then Exit Sub

        If Not GUIDs_Daten Is Nothing Then Anz += GUIDs_Daten.Count
        If Not GUIDs_Ort Is Nothing Then Anz += GUIDs_Ort.Count
        If Anz = 0 Then Exit Sub

        ' The correction form gets an empty GUID_KorrekturElement. Each GUID list is assigned only
        ' when it exists, so a missing list leaves the form's own value in place.
        Dim f As New frmEditKorrekturElement

        With f
            .Application = _App

            .GUID_KorrekturElement = ""

            If Not GUIDs_Daten Is Nothing Then
                .GUIDs_Daten = GUIDs_Daten
            End If

            If Not GUIDs_Ort Is Nothing Then
                .GUIDs_Ort = GUIDs_Ort
            End If

            ' ShowDialog is modal, so the form is disposed only after the user has closed it.
            .ShowDialog()
        End With
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Runs the analysis selected by oAnalysisType and, on success, switches the display to a chart
    ''' or a grid and records the title and state. It returns False for a failed analysis and for
    ''' any type without a Case branch. nArt is passed only to the chart analyses: the Phaenogramm
    ''' variants, Orogramm and the Funde counts.
    ''' </summary>
    Public Function DoAnalysis(ByVal oAnalysisType As clsEnums.eAnalysisType, ByVal nArt As Integer) As Boolean
        Dim Ergebnis As Boolean = False

        ' Both the error message and the title are cleared first. After a failed call the title
        ' stays "", while grid and chart visibility are left as they were before.
        Me._LastErrorMsg = ""
        _Title = ""

        Select Case oAnalysisType
            Case clsEnums.eAnalysisType.Phaenogramm_Monat

                Ergebnis = Analysis_Phaenogramm_Monat(nArt)

                If Ergebnis = True Then
                    ' Every chart branch makes ChartControl visible, hides the grid and sets
                    ' _HasChart, so RefreshStyle below is called with the chart state.
                    Me.ChartControl.Visible = True
                    Me.GridGroupingControl.Visible = False

                    _Title = "Phänogramm (Monat)"
                    _ShowControl = True
                    _HasChart = True
                    _HasGrid = False

                End If

            Case clsEnums.eAnalysisType.Phaenogramm_Dekade

                Ergebnis = Analysis_Phaenogramm_Dekade(nArt)

                If Ergebnis = True Then
                    Me.ChartControl.Visible = True
                    Me.GridGroupingControl.Visible = False

                    _Title = "Phänogramm (Dekade)"
                    _ShowControl = True
                    _HasChart = True
                    _HasGrid = False

                End If


            Case clsEnums.eAnalysisType.Phaenogramm_Pentade

                Ergebnis = Analysis_Phaenogramm_Pentade(nArt)

                If Ergebnis = True Then
                    Me.ChartControl.Visible = True
                    Me.GridGroupingControl.Visible = False

                    _Title = "Phänogramm (Pentade)"
                    _ShowControl = True
                    _HasChart = True
                    _HasGrid = False

                End If

            Case clsEnums.eAnalysisType.Orogramm

                Ergebnis = Analysis_Orogramm(nArt)

                If Ergebnis = True Then
                    Me.ChartControl.Visible = True
                    Me.GridGroupingControl.Visible = False

                    _Title = "Orogramm"
                    _ShowControl = True
                    _HasChart = True
                    _HasGrid = False

                End If

            Case clsEnums.eAnalysisType.Funde_pro_Jahr

                Ergebnis = Analysis_Funde_pro_Jahr(nArt)

                If Ergebnis = True Then
                    Me.ChartControl.Visible = True
                    Me.GridGroupingControl.Visible = False

                    _Title = "Funde pro Jahr"
                    _ShowControl = True
                    _HasChart = True
                    _HasGrid = False

                End If

            Case clsEnums.eAnalysisType.Funde_pro_MTB

                Ergebnis = Analysis_Funde_pro_MTB(nArt)

                If Ergebnis = True Then
                    Me.ChartControl.Visible = True
                    Me.GridGroupingControl.Visible = False

                    _Title = "Funde pro Messtischblatt"
                    _ShowControl = True
                    _HasChart = True
                    _HasGrid = False

                End If

            Case clsEnums.eAnalysisType.Funde_pro_MTBQ

                Ergebnis = Analysis_Funde_pro_MTBQ(nArt)

                If Ergebnis = True Then
                    Me.ChartControl.Visible = True
                    Me.GridGroupingControl.Visible = False

                    _Title = "Funde pro Messtischblattquadrant"
                    _ShowControl = True
                    _HasChart = True
                    _HasGrid = False

                End If

            Case clsEnums.eAnalysisType.Biberbestandserfassung

                Ergebnis = Analysis_Biberbestandserfassung()

                If Ergebnis = True Then
                    ' Every grid branch from here on makes the grid visible, hides the chart and
                    ' sets _HasGrid.
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Biberbestandserfassung"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False

                End If

            Case clsEnums.eAnalysisType.Gebietsliste

                Ergebnis = Analysis_Gebietsliste()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Gebietsliste"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False

                End If

            Case clsEnums.eAnalysisType.Verwendete_Benutzer

                Ergebnis = Analysis_Benutzer()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Verwendete Benutzer"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False

                End If

            Case clsEnums.eAnalysisType.Biberrevierliste

                Ergebnis = Analysis_Biberrevierliste()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Biberrevierliste"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False
                End If

            Case clsEnums.eAnalysisType.Biotopfrequenz

                Ergebnis = Analysis_Biotopfrequenz()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Biotopfrequenz"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False
                End If

            Case clsEnums.eAnalysisType.Anzahlliste

                Ergebnis = Analysis_Anzahlliste()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Anzahlliste"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False
                End If

            Case clsEnums.eAnalysisType.Rasterfrequenz

                Ergebnis = Analysis_Rasterfrequenz()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Rasterfrequenz"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False

                End If

            Case clsEnums.eAnalysisType.GruppierteArtenliste

                Ergebnis = Analysis_GruppierteArtenliste()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Gruppierte Artenliste"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False

                End If

            Case clsEnums.eAnalysisType.RangeListe

                Ergebnis = Analysis_RangeList()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    ' The RangeListe analysis is shown with the title "Rasterliste".
                    _Title = "Rasterliste"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False

                End If

            Case clsEnums.eAnalysisType.RangeListeJahr

                Ergebnis = Analysis_RangeListJahr()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Rasterliste (pro Jahr)"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False

                End If

            Case clsEnums.eAnalysisType.WolfNachweisarten

                Ergebnis = Analysis_Wolf_Nachweisarten()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Wolf (Nachweisarten)"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False
                End If

            Case clsEnums.eAnalysisType.WolfNutztierrisse

                Ergebnis = Analysis_Wolf_Nutztierrisse()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Wolf (Nutztierrisse)"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False
                End If

            Case clsEnums.eAnalysisType.WolfRasterliste

                Ergebnis = Analysis_Wolf_Rasterliste()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "Wolf (Rasterliste)"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False
                End If

            Case clsEnums.eAnalysisType.BirdBaseBeringerStatistik

                Ergebnis = Analysis_BirdBase_BeringerStatistik()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    _Title = "BirdBase (Beringer-Statistik)"

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False
                End If

            Case clsEnums.eAnalysisType.SPABrutbestandszahlen

                Ergebnis = Analysis_SPABrutbestandszahlen()

                If Ergebnis = True Then
                    Me.GridGroupingControl.Visible = True
                    Me.ChartControl.Visible = False

                    ' The title depends on the current _SPAAuswertung_Modus. Any mode outside
                    ' these four cases leaves _Title at the "" set at the start.
                    Select Case _SPAAuswertung_Modus

                        Case clsEnums.eSPAAuswertungModus.DataFull
                            _Title = "Bestände in Orten nach Durchgängen"
                        Case clsEnums.eSPAAuswertungModus.DataShort
                            _Title = "Bestände in Orten, Gesamtentwicklung"
                        Case clsEnums.eSPAAuswertungModus.SummaryFull
                            _Title = "Gesamtentwicklung Bestände nach Durchgängen"
                        Case clsEnums.eSPAAuswertungModus.SummaryShort
                            _Title = "Gesamtentwicklung Bestände"
                    End Select

                    _ShowControl = True
                    _HasGrid = True
                    _HasChart = False
                End If
        End Select

        ' The type is stored, _AnalysisTypeBatBase is reset and the style is refreshed only on
        ' success, so a failed call keeps the previous analysis type.
        If Ergebnis = True Then

            Me._AnalysisType = oAnalysisType
            Me._AnalysisTypeBatBase = 0
            RefreshStyle()

        End If

        Return Ergebnis
    End Function
    ''' <summary>
    ''' Records an analysis failure in _LastErrorMsg, which DoAnalysis clears at its start.
    ''' </summary>
    Private Sub SetError(ByVal sErrorMsg As String)
        Me._LastErrorMsg = sErrorMsg

        ' Closes an open progress window and sets the reference to Nothing, so a second SetError
        ' call does not close it again.
        If Not Me._Progress Is Nothing Then
            Me._Progress.CloseProgress()
            Me._Progress = Nothing
        End If

        ' The message box appears only when _ShowErrors is set; otherwise callers must read the
        ' stored message.
        If Me._ShowErrors Then
            MessageBox.Show(sErrorMsg, Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

End Class
