' Saves and validates one fish-survey record (Aufnahme) that is edited in this user control, and
' fills the control's list grid. Store drives the save path in order: WriteDataToAufnahme copies
' the form into Aufnahme, CanStore checks the form and the copied values, and the Aufnahme runs
' its own check and stores itself if it changed. StoreAufnahmeDetails then writes the keyed detail
' entries and StoreDataToBeobachtungen passes on the observation values, after which the grid and
' enabled state are refreshed and AufnahmeChanged is raised. SearchOrt and Set_GUID_Ort choose the
' water body and move the find point to its coordinates. Other members navigate between records,
' load the grid from AddInDataList, open a column chooser seeded from a stored setting, and colour
' the input fields according to the options.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.XtraEditors

Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Data.OleDb
Imports NORNERIO.Standard.Controls
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Collections.Generic
Imports GMap.NET
Imports GraphicsMapLayer = GMap.NET.WindowsForms.GMapOverlay
Imports GraphicsMarker = GMap.NET.WindowsForms.GMapMarker

Partial Public Class Fischkataster
    Inherits UserControl

    ''' <summary>
    ''' Writes the survey's detail entries to Aufnahme.Details under fixed numeric keys. Selection
    ''' fields (127, 121, 122, 120) store their code as an integer with empty text. Numeric text
    ''' fields (126, 130, 123) store the trimmed text unconverted. In both cases the key is deleted
    ''' when the input does not qualify, so a cleared field removes the entry instead of leaving an
    ''' old value. Free-text fields are always added. Every path returns True.
    ''' </summary>
    Private Function StoreAufnahmeDetails() As Boolean

        With Aufnahme

            ' Gewässer
            If IsNumber(txtObereFischereibehoerde.Value.Trim) AndAlso txtObereFischereibehoerde.Value.Trim <> "0" Then
                .Details.Add(127, "", CInt(txtObereFischereibehoerde.Value.Trim))
            Else
                .Details.Delete(127)
            End If

            ' Free text is added even when it is empty. There is no numeric check and no delete
            ' branch, so an empty field is stored as an empty entry.
            .Details.Add(125, txtAnlassSonstiges.Value.Trim, 0)
            .Details.Add(131, txtProbestellenID.Value.Trim, 0)

            ' Befischung
            .Details.Add(124, txtGeraet.Value.Trim, 0)

            ' The value is kept as text, not converted to a number. Input that IsNumber rejects
            ' removes key 126 instead of being saved.
            If IsNumber(txtStreckenlaenge.Value.Trim) Then
                .Details.Add(126, txtStreckenlaenge.Value.Trim, 0)
            Else
                .Details.Delete(126)
            End If

            If IsNumber(txtStreckenbreite.Value.Trim) Then
                .Details.Add(130, txtStreckenbreite.Value.Trim, 0)
            Else
                .Details.Delete(130)
            End If

            If IsNumber(txtAnlass.Value.Trim) AndAlso txtAnlass.Value.Trim <> "0" Then
                .Details.Add(121, "", CInt(txtAnlass.Value.Trim))
            Else
                .Details.Delete(121)
            End If

            If IsNumber(txtFangeffektivitaet.Value.Trim) Then
                .Details.Add(123, txtFangeffektivitaet.Value.Trim, 0)
            Else
                .Details.Delete(123)
            End If

            If IsNumber(txtStromart.Value.Trim) AndAlso txtStromart.Value.Trim <> "0" Then
                .Details.Add(122, "", CInt(txtStromart.Value.Trim))
            Else
                .Details.Delete(122)
            End If

            If IsNumber(txtErfassungstyp.Value.Trim) AndAlso txtErfassungstyp.Value.Trim <> "0" Then
                .Details.Add(120, "", CInt(txtErfassungstyp.Value.Trim))
            Else
                .Details.Delete(120)
            End If

        End With

        Return True

    End Function
    ''' <summary>
    ''' Passes tolerance, release, use and evidence-type codes as integers and the origin as text to
    ''' the Aufnahme. A field value that CInt cannot convert raises an exception, and that exception
    ''' ends up in Store's Catch.
    ''' </summary>
    Private Sub StoreDataToBeobachtungen()

        _Aufnahme.StoreDataToBeobachtungenFischkataster(CInt(txtToleranz.Value), CInt(txtHerausgabe.Value), CInt(txtVerwendung.Value), CInt(txtNachweistyp.Value), txtHerkunft.Value)

    End Sub
    ''' <summary>
    ''' Returns True without saving when no record is loaded and none is new, or when editing is not
    ''' allowed. Callers therefore get True both for "saved" and for "nothing to do". Input and
    ''' validation failures return False and put a message in ErrorMessage. Unexpected exceptions
    ''' are rethrown wrapped.
    ''' </summary>
    Public Function Store(Optional ReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean

        ' CanStore appends one message per failed rule. They are joined with line breaks into
        ' ErrorMessage.
        Dim CanStoreErrors As New List(Of String)

        Try

            ' Prüfen, ob Daten zu speichern sind
            If GUID_Empty(GUID_Aufnahme) AndAlso Not Aufnahme_IsNew Then Return True

            ' Prüfen, ob Änderungen gespeichert werden dürfen
            If Not CanEdit Then Return True

            SetWaitCursor(True)

            ' Copies the form into Aufnahme before validation. It fails only when no Aufnahme
            ' exists.
            If Not WriteDataToAufnahme() Then
                SetWaitCursor(False)
                ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden."
                Return False
            End If

            ' CanStore reads Aufnahme properties that were just written, such as GUID_Ort and the
            ' coordinates, so it must run after WriteDataToAufnahme.
            If Not CanStore(CanStoreErrors) Then
                SetWaitCursor(False)
                ErrorMessage = StringListToString(CanStoreErrors, "", "", True, "", vbNewLine)
                Return False
            End If

            ' Aufnahme speichern
            If _Aufnahme.HasChanges Then

                ' Only a changed record reaches the Aufnahme's own check and Store. Its
                ' LastCanStoreErrors also supply the message when Store itself fails.
                With _Aufnahme

                    ' Aufnahme auf  Plausibilität prüfen
                    If Not .CanStore Then
                        SetWaitCursor(False)
                        ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbNewLine)
                        Return False
                    End If

                    ' Aufnahme speichern
                    If .Store Then
                        ' Takes over the Aufnahme's GUID after storing. A new record is then
                        ' addressed by that key in later saves and navigation.
                        _GUID_Aufnahme = _Aufnahme.GUID_Aufnahme
                    Else
                        SetWaitCursor(False)
                        ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbNewLine)
                        Return False
                    End If

                End With

            End If

            ' AufnahmeDetails speichern
            If Not StoreAufnahmeDetails() Then

                ' Wenn die Details nicht gespeichert werden konnten,
                ' wird das unten als Fehler gewertet und mit False zurückgegeben
                ' Die Aufnahme aber ist gespeichert, so daß alle Daten übernommen werden.
                ' Die Details müssen dann einfach nur erneut eingegeben werden.

                SetWaitCursor(False)
                ' At this point the Aufnahme is already stored. Returning False here reports only
                ' the incomplete detail data.
                ErrorMessage = "Die eingegebenen Daten konnten nicht vollständig gespeichert werden."
                Return False
            End If

            ' Observation values are written only after the record and its details succeeded.
            ' CanStore read the previously stored values from the observations before this call.
            StoreDataToBeobachtungen()

            ' Without ReloadData the grid keeps its current rows, so a new or renamed record shows
            ' up only after a later refresh.
            If ReloadData Then
                RefreshList(True)
            End If

            RefreshEnabled()

            ' Raised only on the success path. Listeners are not notified of failed or skipped
            ' saves.
            RaiseEvent AufnahmeChanged()

            SetWaitCursor(False)

            Return True

        Catch ex As Exception
            ' The original exception is kept as the inner exception. The Finally block restores
            ' the cursor on every exit, including the early returns that already reset it.
            Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
        Finally
            SetWaitCursor(False)
        End Try

    End Function
    ''' <summary>
    ''' Copies all form values onto Aufnahme and always sets the record type to Fischkataster. It
    ''' returns False only when there is no Aufnahme and makes no checks of its own; CanStore does
    ''' those afterwards.
    ''' </summary>
    Private Function WriteDataToAufnahme() As Boolean
        If Aufnahme Is Nothing Then Return False
        With Aufnahme

            .ID_Aufnahmetyp = eAddInType.Fischkataster

            ' Both non-date input and the year-1 placeholder become Nothing, i.e. no date. The
            ' placeholder is detected by comparing the value's text with its dotted day.month.year
            ' rendering.
            If IsDate(txtDatumBefischung.Value) Then
                If txtDatumBefischung.Value.ToString = "01.01.0001 00:00:00" Then
                    .Datum = Nothing
                Else
                    .Datum = CDate(txtDatumBefischung.Value)
                End If
            Else
                .Datum = Nothing
            End If

            If IsDate(txtDatumGenehmigung.Value) Then
                If txtDatumGenehmigung.Value.ToString = "01.01.0001 00:00:00" Then
                    .DatumGenehmigung = Nothing
                Else
                    .DatumGenehmigung = CDate(txtDatumGenehmigung.Value)
                End If
            Else
                .DatumGenehmigung = Nothing
            End If

            ' The observer value is copied as given, without trimming or an empty check. The
            ' required-field rule for it lives in CanStore.
            .GUID_Beobachter = txtBefischer.Value

            .GUID_Ort = GUID_Ort

            ' weitere Daten zur Aufnahme
            .WeitereBeobachter = txtWeitereBefischer.Value.Trim
            .Aktenzeichen = txtAktenzeichen.Value.Trim
            .Lagebeschreibung = txtLagebeschreibung.Value.Trim
            .Abschnitt = txtAbschnitt.Value.Trim
            .Bemerkung = txtBemerkungen.Value.Trim

            ' Without a find point the coordinates become 0,0. CanStore reads 0,0 as "no
            ' coordinate".
            If (_Fundpunkt IsNot Nothing) Then
                .xWGS84 = _Fundpunkt.X
                .yWGS84 = _Fundpunkt.Y
            Else
                .xWGS84 = 0
                .yWGS84 = 0
            End If

        End With
        Return True
    End Function
    ''' <summary>
    ''' Public entry for refreshing the grid. Passing True discards the cached dataset so it is
    ''' loaded again.
    ''' </summary>
    Public Sub RefreshList(ReloadDataset As Boolean)
        FillGrid(ReloadDataset)
    End Sub
    ''' <summary>
    ''' Exits quietly when there is no application or database connection, or when AddInDataList
    ''' yields no dataset. In all three cases it leaves before BeginUpdate, so no update bracket is
    ''' left open.
    ''' </summary>
    Private Sub FillGrid(Optional ReloadDataset As Boolean = False)

        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return

        ' Sanduhr anzeigen    
        Dim Start As Date = Now
        SetWaitCursor(True)

        ' Reset makes the next Dataset access fetch fresh data. Without it the previously loaded
        ' dataset is shown again.
        If ReloadDataset Then
            AddInDataList.Reset()
        End If

        ' Datenbank abrufen
        Dim dstDaten As DataSet = AddInDataList.Dataset

        If dstDaten Is Nothing Then
            SetWaitCursor(False)
            Exit Sub
        End If

        ' Grid-Optionen setzen
        SetGridOptions()

        With GridGroupingDaten

            .BeginUpdate()

            ' Tabelle befüllen
            .SetDataSource(dstDaten.Tables(0), False, True)

        End With

        ' Records whether the first table has any rows. Zero rows leaves the flag False.
        If dstDaten.Tables(0).Rows.Count > 0 Then
            _Aufnahme_HasData = True
        Else
            _Aufnahme_HasData = False
        End If

        ' .. Spalte für Icons definieren
        _KategorieIconsField = FirstVisibleField
        If GridGroupingDaten.TableDescriptor.Columns.Contains(FirstVisibleField) Then
            GridGroupingDaten.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = _ImageList_KategorieIcons
        End If

        HeaderBeobachtungen.ValuesPrimary.Heading = "Fangprotokoll"

        Dim FormatTime As DateTime = Now

        ' Closes the BeginUpdate bracket, then refreshes so the new rows and icons are painted at
        ' once.
        GridGroupingDaten.EndUpdate(True)
        GridGroupingDaten.Refresh()
        SetWaitCursor(False)

    End Sub
    ''' <summary>
    ''' DoEvents lets the cursor change paint before the following work starts. It also runs any
    ''' other queued window messages at that point, such as clicks.
    ''' </summary>
    Public Sub SetWaitCursor(WaitCursorEnabled As Boolean)
        If WaitCursorEnabled Then
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
        Else
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Copies list display settings from the application options, and column captions, exclusions
    ''' and standard columns from AddInDataList, onto the grid. Both scrollbars appear only when
    ''' needed.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingDaten
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
            .ColumnCaptions = AddInDataList.ColumnCaptions
            .ExcludeColumns = AddInDataList.ExcludeColumns
            .StandardColumns = AddInDataList.StdFieldsList
        End With
    End Sub
    ''' <summary>
    ''' Collects every failing rule instead of stopping at the first; the result is set through the
    ''' function name. A caller passing no list gets a fresh one through the ByRef parameter.
    ''' Several rules apply fully only to new records. For an existing record, an empty form field
    ''' fails only if the stored value was set. For example, Herausgabe "0" in the form fails when
    ''' the observations hold a non-zero code and passes when they hold "0", so older incomplete
    ''' records can still be saved.
    ''' </summary>
    Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean
        CanStore = True
        If Errors Is Nothing Then Errors = New List(Of String)

        ' GUID_Ort
        If GUID_Empty(Aufnahme.GUID_Ort) Then
            Errors.Add("Bitte geben Sie ein Gewässer für die Befischung an.")
            CanStore = False
        End If

        ' A coordinate of exactly 0,0 is what WriteDataToAufnahme writes when there is no find
        ' point. For a new record it blocks saving.
        If Aufnahme.xWGS84 = 0 AndAlso Aufnahme.yWGS84 = 0 Then
            If Aufnahme_IsNew Then
                Errors.Add("Bitte geben Sie eine Koordinate für die Befischung an.")
                CanStore = False
            ElseIf Not Aufnahme.xWGS84 = 0 Or Not Aufnahme.yWGS84 = 0 Then
                Errors.Add("Bitte geben Sie eine Koordinate für die Befischung an.")
                CanStore = False
            End If
        End If

        ' Datum
        If IsDate(txtDatumBefischung.Value) Then
            If txtDatumBefischung.Value.ToString <> "01.01.0001 00:00:00" Then
                ' Compares against the current date and time. A date later today also counts as
                ' future.
                If CDate(txtDatumBefischung.Value) > Now Then
                    Errors.Add("Das Befischungsdatum darf nicht in der Zukunft liegen.")
                    CanStore = False
                End If
            End If

            ' The placeholder's year is 1, so it is rejected here only for a new record, which
            ' needs a date. An existing record keeps it as "no date".
            If CDate(txtDatumBefischung.Value).Year < 1753 AndAlso (Aufnahme_IsNew OrElse txtDatumBefischung.Value.ToString <> "01.01.0001 00:00:00") Then
                Errors.Add("Bitte geben Sie ein gültiges Datum für die Befischung an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
                CanStore = False
            End If
        End If

        ' A new record cannot be saved without a survey date.
        If Not IsDate(txtDatumBefischung.Value) Then
            If Aufnahme_IsNew Then
                Errors.Add("Bitte geben Sie ein Datum für die Befischung an.")
                CanStore = False
            ElseIf Aufnahme.Datum.HasValue Then
                Errors.Add("Bitte geben Sie ein Datum für die Befischung an.")
                CanStore = False
            End If
        End If

        ' The observer is checked only when the options make it a required field.
        If Application.Optionen.RequiredFields.Beobachter Then
            If GUID_Empty(Aufnahme.GUID_Beobachter) Then
                If Aufnahme_IsNew Then
                    Errors.Add("Bitte geben Sie einen Befischer an.")
                    CanStore = False
                ElseIf Not GUID_Empty(Aufnahme.GUID_Beobachter) Then
                    Errors.Add("Bitte geben Sie einen Befischer an.")
                    CanStore = False
                End If
            End If
        End If

        ' The comparison value comes from the observations as stored, because
        ' StoreDataToBeobachtungen runs only after a successful check.
        If Application.Optionen.RequiredFields.Herkunft Then
            If GUID_Empty(txtHerkunft.Value.Trim) Then
                If Aufnahme_IsNew Then
                    Errors.Add("Bitte geben Sie eine Herkunft an.")
                    CanStore = False
                ElseIf Not GUID_Empty(Aufnahme.GetDataFromBeobachtungen("GUID_Herkunft", "")) Then
                    Errors.Add("Bitte geben Sie eine Herkunft an.")
                    CanStore = False
                End If
            End If
        End If

        ' "0" in the selection field means no release accuracy was chosen. The existing record's
        ' stored code is read as text and compared with "0".
        If Application.Optionen.RequiredFields.Herausgabe Then
            If txtHerausgabe.Value.Trim = "0" Then
                If Aufnahme_IsNew Then
                    Errors.Add("Bitte geben Sie eine Herausgabegenauigkeit an.")
                    CanStore = False
                ElseIf Not Aufnahme.GetDataFromBeobachtungen("ID_Herausgabegenauigkeit", "") = "0" Then
                    Errors.Add("Bitte geben Sie einen Herausgabegenauigkeit an.")
                    CanStore = False
                End If
            End If
        End If

        If Application.Optionen.RequiredFields.Verwendung Then
            If txtVerwendung.Value.Trim = "0" Then
                If Aufnahme_IsNew Then
                    Errors.Add("Bitte geben Sie eine Verwendung an.")
                    CanStore = False
                ElseIf Not Aufnahme.GetDataFromBeobachtungen("ID_Verwendung", "") = "0" Then
                    Errors.Add("Bitte geben Sie eine Verwendung an.")
                    CanStore = False
                End If
            End If
        End If

        ' The stored evidence type is looked up with the filter text passed as it stands, then
        ' compared with "0" like the other codes.
        If Application.Optionen.RequiredFields.Nachweistyp Then
            If txtNachweistyp.Value.Trim = "0" Then
                If Aufnahme_IsNew Then
                    Errors.Add("Bitte geben Sie einen Nachweistyp an.")
                    CanStore = False
                ElseIf Not Aufnahme.GetDataFromBeobachtungen("ID_Nachweistyp", "ID_Kategorie=2") = "0" Then
                    Errors.Add("Bitte geben Sie einen Nachweistyp an.")
                    CanStore = False
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' An empty GUID clears the place and its displayed name but leaves the find point as it is.
    ''' Any other GUID is normalized, the find point is created if needed and moved to the place's
    ''' coordinates, overwriting a point set earlier. Ort is read only after _GUID_Ort has been
    ''' assigned. Display, enabled state and map are refreshed in either case.
    ''' </summary>
    Public Overloads Sub Set_GUID_Ort(New_GUID_Ort As String)

        If Aufnahme Is Nothing Then Exit Sub

        If Not CanEdit Then Exit Sub

        SetWaitCursor(True)

        If GUID_Empty(New_GUID_Ort) Then

            _GUID_Ort = ""
            _Ort = Nothing
            txtGewaesser.Value = ""

        Else
            _GUID_Ort = FormatGUID_Std(New_GUID_Ort)
            If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
            _Fundpunkt.SetNewFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)

            txtGewaesser.Value = Ort.Ortsbezeichnung

        End If

        RefreshDataFundpunkt()

        RefreshEnabled()

        RefreshMap()

        SetWaitCursor(False)

    End Sub
    ''' <summary>
    ''' Opens the place search and accepts the result only when exactly one place is selected. Zero
    ''' or several selections, or a cancelled dialog, change nothing.
    ''' </summary>
    Public Sub SearchOrt()

        Dim Selected_GUID_Ort As String = ""

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Aufnahme Is Nothing Then Exit Sub
        If Not CanEdit() Then Exit Sub

        SetWaitCursor(True)

        With SearchOrte
            .IsShowVerknuepfungsmodus = False
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                If .Selected_GUIDs_Ort.Count = 1 Then

                    Selected_GUID_Ort = .Selected_GUIDs_Ort(0).ToString

                    Set_GUID_Ort(Selected_GUID_Ort)

                End If

            End If
        End With

        SetWaitCursor(False)

    End Sub
    ''' <summary>
    ''' Returns False when a navigation is already running or a Navigating handler sets Cancel, for
    ''' example to keep unsaved changes. Otherwise it returns True, even when no target record was
    ''' found. With no record loaded, "previous" goes to the first record and "next" to the last.
    ''' The Finally block clears the busy flag even when LoadData throws.
    ''' </summary>
    Public Function Navigate(ByVal Direction As eNavigation, GUID_Ort As String) As Boolean
        Dim Cancel As Boolean = False
        Dim New_GUID_Aufnahme As String = ""

        If NavigationInProgress Then Return False

        RaiseEvent Navigating(Cancel)

        If Cancel Then Return False

        _NavigationInProgress = True

        Try
        Select Case Direction
            Case eNavigation.FirstItem
                New_GUID_Aufnahme = GetGUID_Aufnahme_First(GUID_Ort)
            Case eNavigation.PrevItem
                If Aufnahme Is Nothing Then
                    New_GUID_Aufnahme = GetGUID_Aufnahme_First(GUID_Ort)
                Else
                    New_GUID_Aufnahme = GetGUID_Aufnahme_Prev(GUID_Ort)
                End If
            Case eNavigation.NextItem
                If Aufnahme Is Nothing Then
                    New_GUID_Aufnahme = GetGUID_Aufnahme_Last(GUID_Ort)
                Else
                    New_GUID_Aufnahme = GetGUID_Aufnahme_Next(GUID_Ort)
                End If
            Case eNavigation.LastItem
                New_GUID_Aufnahme = GetGUID_Aufnahme_Last(GUID_Ort)
        End Select

        ' LoadData also runs with an empty GUID when no record was found in that direction.
        LoadData(New_GUID_Aufnahme, False)

        ' Focus moves to the first input only when a record is loaded or a new one is open.
        If Aufnahme_IsNew Or GUID_Aufnahme.Trim <> "" Then
            txtObereFischereibehoerde.Focus()
        End If

        Finally
            _NavigationInProgress = False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds the column chooser for the single type "Zusatzmodule". The dialog is created once and
    ''' reused, and ClearTypes drops entries from the previous opening. A field is marked as shown
    ''' when it appears in the stored pipe-separated list, compared case-insensitively after
    ''' trimming. The standard fields are used when no list is stored.
    ''' </summary>
    Public Sub ShowColumnSelector()

        Const Types As String = "Zusatzmodule"

        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = _App
        End If

        SetWaitCursor(True)

        ' Alte Einträge löschen und DataGrid leeren
        _ColSelection.ClearTypes()

        ' Standard-Spalten ermitteln
        Dim strStandardFields As String = ""
        Dim strStandardColumns As String

        ' Joins the standard fields with "|" as the default value. For example, fields "Datum" and
        ' "Ort" give "Datum|Ort".
        For Each Field As String In AddInDataList.StdFields
            If strStandardFields = "" Then
                strStandardFields = Field.ToString.Trim
            Else
                strStandardFields = strStandardFields & "|" & Field.ToString.Trim
            End If
        Next

        ' Registry durchsuchen, ob Spalten gespeichert sind, ansonsten die Standardspalten übernehmen
        strStandardColumns = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", strStandardFields)

        ' Einträge in Array speichern
        Dim OrtColumns() As String = strStandardColumns.Split("|".ToCharArray)

        ' ColSelection
        With _ColSelection
            .AddType(Types, Nothing)

            For Each Spalte As String In AddInDataList.AllFields

                ' Ignorieren, wenn nicht angegeben
                If Spalte.Trim = "" Then Continue For

                Dim bIsStandardField As Boolean = False
                For Each StdCol As String In OrtColumns
                    If StdCol.ToLower.Trim = Spalte.ToLower.Trim Then
                        bIsStandardField = True
                        Exit For
                    End If
                Next

                ' ColumnDescription laden
                .AddTypeColumn(Types, AddInDataList.GetFieldCaption(Spalte), Spalte, bIsStandardField)
            Next

        End With

        ' Einträge in die ColSelection übernehmen
        With _ColSelection
            .FillTypes()
            .SelectedType = Types
        End With

        ' The cursor is reset before the modal dialog opens, so the user does not see a wait
        ' cursor while choosing columns.
        SetWaitCursor(False)

        _ColSelection.ShowDialog()

    End Sub
    ''' <summary>
    ''' Date, water body and coordinate get the required colour whenever marking is enabled. The
    ''' other fields get it only when the options also make them required. The read-only background
    ''' is switched off for marked fields and on for unmarked ones. The active-field colour is
    ''' assigned to every input, but it is shown only when IsMarkActiveControl is set.
    ''' </summary>
    Private Sub RefreshBackColors()

        Dim IsMarkRequiredControls As Boolean = Application.Optionen.ViewSettings.IsMarkRequiredControls
        Dim IsMarkActiveControl As Boolean = Application.Optionen.ViewSettings.IsMarkActiveControl

        If IsMarkRequiredControls Then
            txtDatumBefischung.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtDatumBefischung.IsShowReadOnlyBackColor = False
        Else
            txtDatumBefischung.TextBackColor = Color.White
            txtDatumBefischung.IsShowReadOnlyBackColor = True
        End If
        If IsMarkRequiredControls Then
            txtGewaesser.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtGewaesser.IsShowReadOnlyBackColor = False
        Else
            txtGewaesser.TextBackColor = Color.White
            txtGewaesser.IsShowReadOnlyBackColor = True
        End If

        If IsMarkRequiredControls Then
            txtKoordinate.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtKoordinate.IsShowReadOnlyBackColor = False
        Else
            txtKoordinate.TextBackColor = Color.White
            txtKoordinate.IsShowReadOnlyBackColor = True
        End If


        ' Both operands are Booleans, so And yields the same result as AndAlso here.
        If IsMarkRequiredControls And Application.Optionen.RequiredFields.Beobachter Then
            txtBefischer.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtBefischer.IsShowReadOnlyBackColor = False
        Else
            txtBefischer.TextBackColor = Color.White
            txtBefischer.IsShowReadOnlyBackColor = True
        End If

        If IsMarkRequiredControls And Application.Optionen.RequiredFields.Toleranz Then
            txtToleranz.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtToleranz.IsShowReadOnlyBackColor = False
        Else
            txtToleranz.TextBackColor = Color.White
            txtToleranz.IsShowReadOnlyBackColor = True
        End If

        If IsMarkRequiredControls And Application.Optionen.RequiredFields.Nachweistyp Then
            txtNachweistyp.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtNachweistyp.IsShowReadOnlyBackColor = False
        Else
            txtNachweistyp.TextBackColor = Color.White
            txtNachweistyp.IsShowReadOnlyBackColor = True
        End If

        If IsMarkRequiredControls And Application.Optionen.RequiredFields.Herausgabe Then
            txtHerausgabe.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtHerausgabe.IsShowReadOnlyBackColor = False
        Else
            txtHerausgabe.TextBackColor = Color.White
            txtHerausgabe.IsShowReadOnlyBackColor = True
        End If

        If IsMarkRequiredControls And Application.Optionen.RequiredFields.Verwendung Then
            txtVerwendung.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtVerwendung.IsShowReadOnlyBackColor = False
        Else
            txtVerwendung.TextBackColor = Color.White
            txtVerwendung.IsShowReadOnlyBackColor = True
        End If

        If IsMarkRequiredControls And Application.Optionen.RequiredFields.Herkunft Then
            txtHerkunft.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtHerkunft.IsShowReadOnlyBackColor = False
        Else
            txtHerkunft.TextBackColor = Color.White
            txtHerkunft.IsShowReadOnlyBackColor = True
        End If

        ' The colour is always assigned. Only the IsShowActiveBackColor flag decides whether it is
        ' shown.
        txtObereFischereibehoerde.IsShowActiveBackColor = IsMarkActiveControl
        txtObereFischereibehoerde.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtDatumGenehmigung.IsShowActiveBackColor = IsMarkActiveControl
        txtDatumGenehmigung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAktenzeichen.IsShowActiveBackColor = IsMarkActiveControl
        txtAktenzeichen.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtGewaesser.IsShowActiveBackColor = IsMarkActiveControl
        txtGewaesser.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAbschnitt.IsShowActiveBackColor = IsMarkActiveControl
        txtAbschnitt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtStreckenlaenge.IsShowActiveBackColor = IsMarkActiveControl
        txtStreckenlaenge.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtStreckenbreite.IsShowActiveBackColor = IsMarkActiveControl
        txtStreckenbreite.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtKoordinate.IsShowActiveBackColor = IsMarkActiveControl
        txtKoordinate.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtToleranz.IsShowActiveBackColor = IsMarkActiveControl
        txtToleranz.TextActiveBackColor = _App.System.EingabeActiveFieldColor


        txtLagebeschreibung.IsShowActiveBackColor = IsMarkActiveControl
        txtLagebeschreibung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnlass.IsShowActiveBackColor = IsMarkActiveControl
        txtAnlass.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnlassSonstiges.IsShowActiveBackColor = IsMarkActiveControl
        txtAnlassSonstiges.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtProbestellenID.IsShowActiveBackColor = IsMarkActiveControl
        txtProbestellenID.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtDatumBefischung.IsShowActiveBackColor = IsMarkActiveControl
        txtDatumBefischung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBefischer.IsShowActiveBackColor = IsMarkActiveControl
        txtBefischer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtWeitereBefischer.IsShowActiveBackColor = IsMarkActiveControl
        txtWeitereBefischer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtGeraet.IsShowActiveBackColor = IsMarkActiveControl
        txtGeraet.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtStromart.IsShowActiveBackColor = IsMarkActiveControl
        txtStromart.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtFangeffektivitaet.IsShowActiveBackColor = IsMarkActiveControl
        txtFangeffektivitaet.TextActiveBackColor = _App.System.EingabeActiveFieldColor


        txtErfassungstyp.IsShowActiveBackColor = IsMarkActiveControl
        txtErfassungstyp.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtNachweistyp.IsShowActiveBackColor = IsMarkActiveControl
        txtNachweistyp.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtHerkunft.IsShowActiveBackColor = IsMarkActiveControl
        txtHerkunft.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtHerausgabe.IsShowActiveBackColor = IsMarkActiveControl
        txtHerausgabe.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtVerwendung.IsShowActiveBackColor = IsMarkActiveControl
        txtVerwendung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBemerkungen.IsShowActiveBackColor = IsMarkActiveControl
        txtBemerkungen.TextActiveBackColor = _App.System.EingabeActiveFieldColor

    End Sub
End Class
