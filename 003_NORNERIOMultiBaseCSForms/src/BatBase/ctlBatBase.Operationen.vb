' Holds the user actions of the ctlBatBase control that work on the record set held in
' _Beringungen: changing the Ringnummer, adding, duplicating and editing Wiederfunde, adding a new
' Beringung with remembered defaults, showing points and lines on the map, grid selection,
' literature citations, and storing. Each editing action first checks a user right and shows a
' fallback message when none is given back. Add and Duplicate call Beringung_Store before opening
' the edit dialog, so pending edits on the current Beringung are saved or the action is cancelled.
' All three Wiederfund actions share one cached frmEditWiederfund in _frmEditBatBaseWiederfund.
' After the dialog returns OK, each runs the same follow-up: ResetData, UpdateZusatzData,
' FillDataGrid, then the RingnummerChanged event. _HasChanged and _IsNewBeringung decide in
' Beringung_Store whether anything is written.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace BatBase
Partial Public Class ctlBatBase
    Inherits System.Windows.Forms.UserControl

#Region "Operationen"

    ''' <summary>
    ''' Needs the eEdit right. Asks for the new number in a single-line frmInputExt dialog and
    ''' rejects a number that BatBaseFunctions.ExistRingnummer already reports. It then hands the
    ''' change to _Beringungen.ChangeRingnummer, passing InsertToRingnummerHistory through
    ''' unchanged. Every failure shows a message and returns before any refresh.
    ''' </summary>
    Public Sub ChangeRingnummer(InsertToRingnummerHistory As Boolean)
        Dim myInput As New NORNERIO.Standard.Components.Forms.frmInputExt
        Dim myNewRingnummer As String
        Dim myRights As String = ""

        ' myRights starts blank, and if it is still blank after HasRights, the fixed German text
        ' is shown instead. The same pattern guards every action in this file.
        If Not Application.User.HasRights(clsEnums.eUserRights.eEdit, "", myRights, "") Then
            If myRights.Trim = "" Then
                myRights = "Sie besitzen keine Berechtigung für diese Aktion."
            End If
            MessageBox.Show(myRights, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        With myInput
            .Text = _App.Version.AppTitle
            .HeaderText = "Umberinung erfassen"
            .Caption = "Bitte geben Sie die neue Ringnummer ein."
            .IsShowCaption = True
            .IsShowHeader = True
            .IsMultiLine = False
            .Height = 175
            .Width = 400
            .Value = ""
            ' Cancelling the dialog leaves all data untouched. The entered value is used as typed,
            ' without trimming, both for the existence check and for the change.
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                myNewRingnummer = .Value
                If BatBaseFunctions.ExistRingnummer(myNewRingnummer) Then
                    MessageBox.Show("Die eingegebene Ringnummer ist bereits vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' A False result from ChangeRingnummer stops here, so the dataset is not reset and
                ' the form still shows the old number.
                If Not _Beringungen.ChangeRingnummer(myNewRingnummer, InsertToRingnummerHistory) Then
                    MessageBox.Show("Die Umberingung konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                MessageBox.Show("Umberingung erfolgreich gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The dataset is reset before RefreshForm and RefreshDetails so that both redraw
                ' from the state after the change.
                _Beringungen.Dataset.ResetDataset()

                RefreshForm(False)
                RefreshDetails(False)
            End If
        End With
    End Sub

    ''' <summary>
    ''' ShowInMap takes the Beringung point in its first slot, a Wiederfund point in its second, and
    ''' a line in its third. Here the first and third slots are filled, with the line taken from
    ''' Flugstrecke(Nothing, Nothing, False).
    ''' </summary>
    Public Sub ShowInMap_Flugstrecke()
        Dim myBeobachtungGeometry As NetTopologySuite.Geometries.Geometry
        Dim myLine As NetTopologySuite.Geometries.Geometry

        If _Beringungen Is Nothing Then Exit Sub

        ' Only the first coordinate of Beringung_Point is used. Indexing Coordinates(0) throws if
        ' the point holds no coordinate.
        myBeobachtungGeometry = _App.NetObjects.Factory.CreatePoint(_Beringungen.Beringung_Point.Coordinates(0))
        myLine = _Beringungen.Flugstrecke(Nothing, Nothing, False)

        ShowInMap(myBeobachtungGeometry, Nothing, myLine)
    End Sub

    Public Sub ShowInMap_Beringung()
        Dim myBeobachtungGeometry As NetTopologySuite.Geometries.Geometry

        If _Beringungen Is Nothing Then Exit Sub

        myBeobachtungGeometry = _App.NetObjects.Factory.CreatePoint(_Beringungen.Beringung_Point.Coordinates(0))

        ShowInMap(myBeobachtungGeometry, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Scans every Wiederfund index and compares GUIDs with GUID_Equal rather than plain string
    ''' equality. Each matching index calls ShowInMap with the point in the second slot, and no
    ''' match shows nothing.
    ''' </summary>
    Public Sub ShowInMap_Wiederfund(GUID_Daten As String)
        Dim myBeobachtungGeometry As NetTopologySuite.Geometries.Geometry

        If _Beringungen Is Nothing Then Exit Sub

        For i As Integer = 0 To _Beringungen.Wiederfunde_Count - 1
            If clsGlobalFunctions.GUID_Equal(GUID_Daten, _Beringungen.Wiederfund_GUID_Daten(i)) Then
                myBeobachtungGeometry = _App.NetObjects.Factory.CreatePoint(_Beringungen.Wiederfund_Point(i))

                ShowInMap(Nothing, myBeobachtungGeometry, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Needs the eAddNew right. The current Beringung is stored first, and a failed store cancels
    ''' the action. The dialog gets the source GUID through GUID_Daten_Duplicate and loads its data
    ''' before being shown.
    ''' </summary>
    Public Sub Wiederfund_Duplicate(GUID_Daten As String)
        Dim myRights As String = ""

        If Not Application.User.HasRights(clsEnums.eUserRights.eAddNew, "", myRights, "") Then
            If myRights.Trim = "" Then
                myRights = "Sie besitzen keine Berechtigung für diese Aktion."
            End If
            MessageBox.Show(myRights, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If Not Beringung_Store(False) Then
            Exit Sub
        End If

        ' DoEvents lets the wait cursor appear before the dialog loads its data. Every exit path
        ' after this point restores the default cursor.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' The dialog instance is created once and reused by Duplicate, Add and Edit. Properties
        ' set by an earlier call stay on it unless the current call sets them again.
        If _frmEditBatBaseWiederfund Is Nothing Then
            _frmEditBatBaseWiederfund = New frmEditWiederfund
            _frmEditBatBaseWiederfund.Application = _App
        End If
        With _frmEditBatBaseWiederfund
            .GUID_Daten_Duplicate = GUID_Daten
            .ArtDisplayModus = _ArtDisplayModus
            .LoadData()
        End With

        ' Any result other than OK only restores the cursor. The reset, grid refresh and event
        ' below run only after OK.
        If _frmEditBatBaseWiederfund.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        _Beringungen.ResetData()

        UpdateZusatzData()
        FillDataGrid(False)

        ' RingnummerChanged is raised after the grid has been refilled, so handlers see the
        ' updated rows.
        RaiseEvent RingnummerChanged()

        UseWaitCursor = False
        Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Needs the eAddNew right. The optional arguments preset the new Wiederfund in the dialog. A
    ''' value of 0 for ID_Art or ID_Geschlecht means not given.
    ''' </summary>
    Public Sub Wiederfund_Add(Optional Ringnummer As String = "", Optional ID_Art As Integer = 0, Optional ID_Geschlecht As Integer = 0)
        Dim myIsNewBeringung As Boolean = False
        Dim myRights As String = ""

        If Not Application.User.HasRights(clsEnums.eUserRights.eAddNew, "", myRights, "") Then
            If myRights.Trim = "" Then
                myRights = "Sie besitzen keine Berechtigung für diese Aktion."
            End If
            MessageBox.Show(myRights, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' myIsNewBeringung becomes the ReloadData argument of Beringung_Store. It is True only
        ' when the requested Ringnummer equals this control's Ringnummer and there are unsaved
        ' changes. With the default "" this also matches a control whose Ringnummer is blank.
        If Ringnummer = Me.Ringnummer And _HasChanged Then
            myIsNewBeringung = True
        End If

        ' The form values fill in only when a Ringnummer was passed and the argument is still 0.
        ' For example, Ringnummer "A12", ID_Art 0 and txtArt.Value "17" give ID_Art 17, while a
        ' non-numeric txtArt keeps 0.
        If Ringnummer.Trim <> "" Then
            If ID_Art = 0 And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then
                ID_Art = CInt(txtArt.Value)
            End If

            If ID_Geschlecht = 0 And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboGeschlecht.Value) Then
                ID_Geschlecht = CInt(cboGeschlecht.Value)
            End If
        End If

        If Not Beringung_Store(myIsNewBeringung) Then
            Exit Sub
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If _frmEditBatBaseWiederfund Is Nothing Then
            _frmEditBatBaseWiederfund = New frmEditWiederfund
            _frmEditBatBaseWiederfund.Application = _App
        End If
        With _frmEditBatBaseWiederfund
            ' GUID_Daten is cleared so that a GUID left on the reused dialog by an earlier Edit
            ' call does not carry over into this new entry.
            .GUID_Daten = ""
            .ArtDisplayModus = _ArtDisplayModus
            .Init_Ringnummer = Ringnummer
            .Init_ID_Art = ID_Art
            .Init_ID_Geschlecht = ID_Geschlecht
            .LoadData()
        End With

        If _frmEditBatBaseWiederfund.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        _Beringungen.ResetData()

        UpdateZusatzData()
        FillDataGrid(False)

        RaiseEvent RingnummerChanged()

        UseWaitCursor = False
        Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Needs the eEdit right. Unlike Add and Duplicate, it opens the dialog for the given GUID
    ''' without first storing the current Beringung.
    ''' </summary>
    Public Sub Wiederfund_Edit(GUID_Daten As String)
        Dim myRights As String = ""

        If Not Application.User.HasRights(clsEnums.eUserRights.eEdit, "", myRights, "") Then
            If myRights.Trim = "" Then
                myRights = "Sie besitzen keine Berechtigung für diese Aktion."
            End If
            MessageBox.Show(myRights, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If _frmEditBatBaseWiederfund Is Nothing Then
            _frmEditBatBaseWiederfund = New frmEditWiederfund
            _frmEditBatBaseWiederfund.Application = _App
        End If
        With _frmEditBatBaseWiederfund
            .GUID_Daten = GUID_Daten
            .ArtDisplayModus = _ArtDisplayModus
            .LoadData()
        End With

        If _frmEditBatBaseWiederfund.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        _Beringungen.ResetData()

        UpdateZusatzData()
        FillDataGrid(False)

        RaiseEvent RingnummerChanged()

        UseWaitCursor = False
        Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Places the picker below PanelDatum. PanelDatum's location is converted to screen
    ''' coordinates, then shifted 14 to the right and panel height + 30 down. For example, a screen
    ''' point of (100, 50) with a panel height of 20 gives (114, 100).
    ''' </summary>
    Private Sub ShowDatePicker()
        Dim myDatePicker As New NORNERIO.Standard.Components.Forms.frmDatePicker
        Dim myPoint As Point

        myPoint = Me.PointToScreen(PanelDatum.Location)
        myPoint.Offset(14, PanelDatum.Height + 30)

        With myDatePicker
            .Location = myPoint
            ' The picker is preset only when the text parses as a date, and a confirmed date is
            ' written back as dd.MM.yyyy.
            If IsDate(txtBeringungsdatum.Text) Then
                .Datum = CDate(txtBeringungsdatum.Text)
            End If
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtBeringungsdatum.Text = .Datum.ToString("dd.MM.yyyy")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds every record of the grid table to the selection inside BeginUpdate/EndUpdate.
    ''' _SelectionInProgress stays True for the whole run. RefreshDetails runs once, after all
    ''' records are selected and before painting resumes.
    ''' </summary>
    Public Sub SelectAll()
        Dim c As Syncfusion.Grouping.RecordsInTableCollectionEnumerator
        Dim rec As Syncfusion.Grouping.Record

        _SelectionInProgress = True
        Me.Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        GridGroupingControl.BeginUpdate()

        c = GridGroupingControl.Table.Records.GetEnumerator()

        While c.MoveNext()
            rec = c.Current()
            GridGroupingControl.Table.SelectedRecords.Add(rec)
        End While

        RefreshDetails(False)

        GridGroupingControl.EndUpdate(True)

        Me.Cursor = Cursors.Default
        UseWaitCursor = False
        _SelectionInProgress = False
    End Sub

    ''' <summary>
    ''' Replaces the selection with the single record at RowIndex in Table.Records. An index outside
    ''' that collection throws.
    ''' </summary>
    Public Sub SelectRow(RowIndex As Integer)
        GridGroupingControl.Table.SelectedRecords.Clear()
        GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(RowIndex))
    End Sub

    Public Sub ShowContextMenu_Wiederfunde(X As Integer, Y As Integer)
        _ContextMenu_DataGridView.Show(New Point(X, Y))
    End Sub

    Public Sub ShowContextMenu_Beringung(X As Integer, Y As Integer)
        _ContextMenu_Beringung.Show(New Point(X, Y))
    End Sub

    ''' <summary>
    ''' Needs the eAddNew right. Pending edits are stored first, then the control is switched into
    ''' new-Beringung mode. When the IsRingnummerHochzaehlen option is on, a next Ringnummer is
    ''' proposed from clsBatBaseDataNotice. Fields are then preset from the notice according to the
    ''' Remem options.
    ''' </summary>
    Public Sub Beringung_Add()
        Dim myNotice As New clsBatBaseDataNotice(_App)
        Dim myRingnummer As String = ""
        Dim myRights As String = ""

        If Not Application.User.HasRights(clsEnums.eUserRights.eAddNew, "", myRights, "") Then
            If myRights.Trim = "" Then
                myRights = "Sie besitzen keine Berechtigung für diese Aktion."
            End If
            MessageBox.Show(myRights, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If Not Beringung_Store(False) Then
            Exit Sub
        End If

        _IsNewBeringung = True

        If _App.Optionen.BatBaseSettings.IsRingnummerHochzaehlen Then
            myRingnummer = myNotice.Beringung_Ringnummer
            If myRingnummer.Trim <> "" Then
                ' The last number is reduced with NumberFromString, and a result of -1 is treated
                ' as no number, so no proposal is made.
                myRingnummer = CStr(clsGlobalFunctions.NumberFromString(myRingnummer))
            End If
            If myRingnummer.Trim = "-1" Then
                myRingnummer = ""
            End If
            If myRingnummer.Trim <> "" Then
                ' The last two digits pick the case. If the reduced number is 1250, "50" matches
                ' Case 50 and the user must confirm the next number; if it is 1249, "49" takes the
                ' next number directly. A one-digit value always takes the next number.
                If myRingnummer.Length > 1 Then
                    myRingnummer = myRingnummer.Substring(myRingnummer.Length - 2, 2)
                    Select Case CInt(myRingnummer)
                        Case 0, 50
                            If MessageBox.Show("Sind Sie sicher, dass die Ringnummer >" & myNotice.Beringung_Ringnummer_Next & "< noch zu der Ihnen ausgegebenen Ringserie gehört?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                myRingnummer = myNotice.Beringung_Ringnummer_Next
                            Else
                                myRingnummer = ""
                            End If
                        Case Else
                            myRingnummer = myNotice.Beringung_Ringnummer_Next
                    End Select
                Else
                    myRingnummer = myNotice.Beringung_Ringnummer_Next
                End If
            End If

            If myRingnummer.Trim <> "" Then
                ' A proposal that already exists, and is not the number currently loaded, offers a
                ' switch. Yes loads that existing Ringnummer and leaves new-Beringung mode. No
                ' keeps the new record but starts it with a blank number. Both branches write the
                ' proposal back into myNotice.
                If BatBaseFunctions.ExistRingnummer(myRingnummer) And _Beringungen.Ringnummer.Trim <> myRingnummer Then
                    If MessageBox.Show("Die Ringnummer >" & myRingnummer & "< ist bereits in der Datenbank vorhanden. Möchten Sie zu dieser Ringnummer wechseln?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        myNotice.Beringung_Ringnummer = myRingnummer
                        _Beringungen.Load_Ringnummer(myRingnummer)
                        ReloadData(False)
                        RefreshDetails(False)
                        RefreshButtons()

                        txtRingnummer.Focus()
                        _IsNewBeringung = False
                        Exit Sub
                    Else
                        myNotice.Beringung_Ringnummer = myRingnummer
                        myRingnummer = ""
                    End If
                End If
            End If
        End If

        ' myRingnummer may be blank here, when there is no counting, the number was declined, or
        ' the number already exists.
        _Beringungen.Load_Ringnummer(myRingnummer)
        txtRingnummer.Value = myRingnummer

        '------------------------------------------------------------------------
        'Prüfen, ob Daten vorbelegt werden sollen
        If _App.Optionen.BatBaseSettings.IsBeringungRememAlter Then
            ' Each remembered value is copied from myNotice only when its own option is on. Fields
            ' with the option off keep what Load_Ringnummer gave them.
            _Beringungen.Beringung_Data.ID_Alter = myNotice.Beringung_ID_Alter
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememArt Then
            _Beringungen.Beringung_Data.ID_Art = myNotice.Beringung_ID_Art
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememBeringer Then
            _Beringungen.Beringung_Data.GUID_Beobachter = myNotice.Beringung_GUID_Beobachter
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememDatum Then
            ' A Beringung_Datum without a value sets Datum to Nothing instead of reading .Value.
            If Not myNotice.Beringung_Datum.HasValue Then
                _Beringungen.Beringung_Data.Datum = Nothing
            Else
                _Beringungen.Beringung_Data.Datum = myNotice.Beringung_Datum.Value
            End If
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememOrt Then
            _Beringungen.Beringung_Data.GUID_Ort = myNotice.Beringung_GUID_Ort
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememGeschlecht Then
            ' The stored ID is cast directly to eGeschlecht, so the ID must match a member value
            ' of that enum.
            _Beringungen.Beringung_Data.Zusatz.Geschlecht = CType(myNotice.Beringung_ID_Geschlecht, clsEnums.eGeschlecht)
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememZustand Then
            _Beringungen.Beringung_Data.ID_Verhalten = myNotice.Beringung_ID_AktuellerZustand
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememBiotop Then
            _Beringungen.Beringung_Data.Zusatz.ID_Biotop = myNotice.Beringung_ID_Biotop
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememHabitat Then
            _Beringungen.Beringung_Data.ID_Habitat = myNotice.Beringung_ID_Habitat
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememQuartiertyp Then
            _Beringungen.Beringung_Data.ID_Quartiertyp = myNotice.Beringung_ID_Quartiertyp
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememReproduktion Then
            _Beringungen.Beringung_Data.ID_Reproduktion = myNotice.Beringung_ID_Reproduktion
        End If

        '------------------------------------------------------------------------
        If txtBeringer.Text.Trim = "" Then
            ' Blank Beringer and Ort fields get the formatted empty GUID. Beringung_Store counts
            ' the empty GUID as not filled, so these defaults alone do not make the new record
            ' storable.
            txtBeringer.Value = clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)
        End If
        If txtOrt.Text.Trim = "" Then
            txtOrt.Value = clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)
        End If

        ' The form is refreshed before RingnummerChanged and MustRefreshButtons are raised, and
        ' the focus then goes to the Ringnummer field.
        ReloadData(False)
        RefreshDetails(False)
        RefreshButtons()

        RaiseEvent RingnummerChanged()
        RaiseEvent MustRefreshButtons()

        txtRingnummer.Focus()

    End Sub

    ''' <summary>
    ''' With IsShowForRingnummer, the dialog gets the whole _Beringungen collection. Otherwise it
    ''' gets one clsBeobachtung built from GUID_Daten, which falls back to the Beringung's own GUID;
    ''' if both are blank, nothing is shown.
    ''' </summary>
    Public Sub ShowLiteraturzitate(Optional GUID_Daten As String = "", Optional IsShowForRingnummer As Boolean = False)
        Dim myForm As New frmEditLiteraturMapping
        Dim myBeobachtung As clsBeobachtung

        If IsShowForRingnummer Then
            With myForm
                .Application = _App
                .BatBaseBeringungen = _Beringungen
                .ShowDialog(Me)
            End With
        Else
            If GUID_Daten.Trim = "" Then
                GUID_Daten = _Beringungen.Beringung_GUID_Daten
            End If
            If GUID_Daten.Trim = "" Then
                Exit Sub
            End If
            myBeobachtung = New clsBeobachtung(_App, GUID_Daten)
            With myForm
                .Application = _App
                .Beobachtung = myBeobachtung
                .ShowDialog(Me)
            End With

        End If

    End Sub

    ''' <summary>
    ''' Leaves new-Beringung mode and shows the first loaded record. If Load_First fails,
    ''' _Beringungen is replaced by an empty collection and only the form is refreshed.
    ''' </summary>
    Public Sub Beringung_CancelEdit()

        _IsNewBeringung = False

        If _Beringungen.Load_First() Then
            RefreshForm(False)
            RefreshDetails(False)
        Else
            _Beringungen = New NORNERIO.MultiBaseCS.BaseClasses.clsBatBaseBeobachtungen(_App)
            RefreshForm(False)
        End If
    End Sub

    ''' <summary>
    ''' True means the caller may go on, even when nothing was written: no edit rights, no changes,
    ''' or a new record with nothing filled in. False comes only from a failed CheckStoreData or
    ''' StoreData, and every caller in this file cancels on False.
    ''' </summary>
    Public Function Beringung_Store(Optional ReloadData As Boolean = False) As Boolean
        Dim myCanSaveData As Boolean = False
        Dim myGUID As System.Guid

        If Not CanEditBeringung Then
            Return True
        End If

        If Not _HasChanged And Not _IsNewBeringung Then
            'Daten müssen nicht gespeichert werden,
            'da keine Änderungen vorliegen und
            'auch keine Neuen Daten neu aufgenommen wurden.
            Return True
        End If

        ' A collection without a Beringung is stored only if at least one field is filled: a
        ' Beringer or Ort other than the empty GUID, a date text that is not blank once its dots
        ' are removed, or an Art other than "" and "0". For example, Art "0" with both GUIDs empty
        ' returns True without storing anything.
        If Not _Beringungen.HasBeringung Then
            myGUID = System.Guid.Empty
            If Me.txtBeringer.Value.Trim <> "" And Not clsGlobalFunctions.GUID_Equal(myGUID.ToString, Me.txtBeringer.Value.Trim) Then
                myCanSaveData = True
            End If
            myGUID = System.Guid.Empty
            If Me.txtOrt.Value.Trim <> "" And Not clsGlobalFunctions.GUID_Equal(myGUID.ToString, Me.txtOrt.Value.Trim) Then
                myCanSaveData = True
            End If
            If Me.txtBeringungsdatum.Text.Replace(".", "").Trim <> "" Then
                myCanSaveData = True
            End If
            If Me.txtArt.Value.Trim <> "0" And Me.txtArt.Value.Trim <> "" Then
                myCanSaveData = True
            End If
        Else
            myCanSaveData = True
        End If

        If Not myCanSaveData Then
            Return True
        End If

        ' Validation runs before the wait cursor is set. On failure, the cursor is reset and False
        ' is returned with nothing written.
        If Not CheckStoreData(True) Then
            Me.Cursor = Cursors.Default
            Return False
        End If

        Me.Cursor = Cursors.WaitCursor

        If Not StoreData() Then
            Me.Cursor = Cursors.Default
            Return False
        End If

        If ReloadData Then
            ' A new ringing was entered while the collection held no ring number yet; it is loaded for the ring just stored,
            ' or the reload would bring back an empty ringing and a later store would add the ringing a second time.
            If _Beringungen.Ringnummer.Trim = "" Then _Beringungen.Load_Ringnummer(txtRingnummer.Value)
            _Beringungen.ResetData()

            ' The Zusatz data and the grid are reloaded only on the ReloadData path. Without it,
            ' the grid keeps the rows it showed before the store.
            ReloadData_Zusatz()
            FillDataGrid(False)
        End If

        Me.Cursor = Cursors.Default
        Return True
    End Function
#End Region

End Class
End Namespace
