' Dialog for choosing a ringing central, ring series and ring number before a new ringing or
' recovery record is captured, and for checking that choice. When the form is shown it fills the
' central list, selects the home central or a preset one, and loads that central's series. It may
' then prefill the next free ring number, counting up from the last number saved in the registry.
' Changing the central reloads the series, and changing the series re-locks the fields step by
' step. OK or Enter runs the checks, stores the last choice in the registry and closes with
' DialogResult.OK.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Namespace BirdBase
Public Class frmCreateBeobachtung

#Region "Modulvariablen"

    ''' <summary>
    ''' Module id passed to the combo dataset cache and used as the ID_AddIn filter on
    ''' tblRingserien.
    ''' </summary>
    Private Const cID_Modul As Integer = 14
    ''' <summary>
    ''' Registry section under which this form keeps UseHochzaehlen, LastRingserie_BH and
    ''' LastRingnummer_BH between calls.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmCreateBeobachtung"

    Private _App As clsApplication = Nothing
    Private _Functions As clsBirdBaseFunctions = Nothing
    Private _IsHomeZentrale As Boolean = True
    Private _IsBeringung As Boolean = True
    Private _IsIncludeVerweisZentralen As Boolean = False
    ''' <summary>
    ''' False means the central list must be rebuilt on the next FillZentralen call; setters that
    ''' change the filter reset it.
    ''' </summary>
    Private _IsZentralenFilled As Boolean = False

    ''' <summary>
    ''' Set while values are assigned in code, so the ValueChanged handlers do not reload series or
    ''' re-lock fields part way through.
    ''' </summary>
    Private _IsLoading As Boolean = True

#End Region

#Region "Properties"

    ''' <summary>
    ''' Presets read once in the Shown handler and then cleared, so a reused instance does not apply
    ''' them again.
    ''' </summary>
    Public Property Init_GUID_Zentrale As String = ""
    Public Property Init_GUID_Ringserie As String = ""
    Public Property Init_Ringnummer As String = ""

    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            ' Created on first use, because _App is only known after the constructor has set
            ' Application.
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
            Return _Functions
        End Get
    End Property

    ''' <summary>
    ''' Builds a new object from the current control values on every read, so read it after the
    ''' dialog closed with OK.
    ''' </summary>
    Public ReadOnly Property RingnummerData As clsBirdBaseRingnummer
        Get
            Dim objRC As New clsBirdBaseRingnummer(_App)

            objRC.SetData(GUID_Zentrale, Ringserie, Ringnummer)

            Return objRC
        End Get
    End Property

    ''' <summary>
    ''' For the home central, leading zeros are stripped after trimming and upper-casing, e.g. "
    ''' 00123 " gives "123", while "000" gives an empty string that CheckRingnummer then rejects.
    ''' Foreign numbers are kept with their zeros.
    ''' </summary>
    Private ReadOnly Property Ringnummer As String
        Get
            Dim strRingnummer As String = txtRingnummer.Value.Trim.ToUpper

            If Not IsHomeZentrale Then Return strRingnummer

            Do While strRingnummer.StartsWith("0")
                strRingnummer = strRingnummer.Substring(1)
            Loop

            Return strRingnummer
        End Get
    End Property

    Private ReadOnly Property GUID_Zentrale As String
        Get
            Return txtZentrale.Value
        End Get
    End Property

    Private ReadOnly Property Zentrale As String
        Get
            ' The central's name, looked up from the GUID selected in txtZentrale.
            Return _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale
        End Get
    End Property

    Private ReadOnly Property Ringserie As String
        Get
            ' Uses the displayed series text, not the GUID, because IsRingValid and
            ' IsRingUsedBeringung take the series by name.
            Return txtRingserie.Text.Trim.ToUpper
        End Get
    End Property


    Private ReadOnly Property GUID_Ringserie As String
        Get
            Return txtRingserie.Value
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' A new application object means the cached central list no longer matches and must be
            ' reloaded.
            _IsZentralenFilled = False
        End Set
    End Property

    Public ReadOnly Property GUID_Beobachter As String
        Get
            Return _App.Optionen.BirdBaseSettings.GUID_Beobachter
        End Get
    End Property

    Public Property IsIncludeVerweisZentralen As Boolean
        Get
            Return _IsIncludeVerweisZentralen
        End Get
        Set(value As Boolean)
            If _IsIncludeVerweisZentralen = value Then Exit Property
            _IsIncludeVerweisZentralen = value

            ' The flag changes the series query in FillRingserien; resetting the filled flag also
            ' forces the central list to be rebuilt on the next fill.
            _IsZentralenFilled = False
        End Set
    End Property

    Public Property IsHomeZentrale As Boolean
        Get
            Return _IsHomeZentrale
        End Get
        Set(value As Boolean)
            If _IsHomeZentrale = value Then Exit Property
            _IsHomeZentrale = value

            ' Home and foreign centrals use different filters in FillZentralen, so the list must
            ' be rebuilt; the form height also changes.
            _IsZentralenFilled = False

            RefreshDesign()
        End Set
    End Property

    Public Property IsBeringung As Boolean
        Get
            Return _IsBeringung
        End Get
        Set(value As Boolean)
            If _IsBeringung = value Then Exit Property
            _IsBeringung = value

            ' Only the layout depends on this flag here; the central filter stays the same.
            RefreshDesign()
        End Set
    End Property


#End Region

#Region "Form_Events"

    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

        ' Runs before the form is shown, so the height is already right for the flags that were
        ' set at construction.
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' The count-up checkbox is offered only for ringing at the home central; the form grows by 21
    ''' pixels (197 to 218) to make room for it.
    ''' </summary>
    Private Sub RefreshDesign()
        If IsBeringung And IsHomeZentrale Then
            chkHochzaehlen.Visible = True
            Me.Height = 218
        Else
            chkHochzaehlen.Visible = False
            Me.Height = 197
        End If
    End Sub

    Private Sub frmCreateBeobachtung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim strRingserieL As String
        Dim strLastRingserie As String
        Dim intLastRingnummer As Integer
        Dim intCounter As Integer
        Dim strInitRingnummer As String

        ' Suppresses the ValueChanged handlers while the central and series are set in code below.
        _IsLoading = True

        RefreshDesign()

        ' Users without edit rights must have a ringer chosen in the options, because later checks
        ' compare ring ownership against it.
        If Not _App.UserRights.AllowEditBirdBaseOrte Then
            If clsGlobalFunctions.GUID_Empty(_App.Optionen.BirdBaseSettings.GUID_Beobachter) Then
                Call MessageBox.Show("Sie haben bisher keinen Beringer für BirdBase in den Optionen ausgewählt." & vbNewLine & vbNewLine & "Bitte wählen Sie zunächst in den Optionen einen Beringer für BirdBase-Daten aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        End If

        ' If the shared combo cache no longer holds the central list, the list here is reloaded as
        ' well.
        If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen) Then _IsZentralenFilled = False

        ' Restores the last state of the count-up checkbox, which defaults to "0" (off).
        chkHochzaehlen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseHochzaehlen", "0"))

        FillZentralen()

        If IsHomeZentrale Then
            ' The home central is always preselected, and any Init_GUID_Zentrale preset is
            ' ignored.
            txtZentrale.Value = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_App.NetObjects.BirdBaseZentralen.HomeZentrale).GUID_Zentrale
            FillRingserien()
        Else
            If clsGlobalFunctions.GUID_Empty(Init_GUID_Zentrale) Then
                ' With no preset central the empty GUID is selected, and FillRingserien is
                ' skipped, so series and number stay locked until the user picks a central.
                txtZentrale.Value = Guid.Empty.ToString
            Else
                txtZentrale.Value = Init_GUID_Zentrale
                FillRingserien()
            End If
        End If

        ' Count-up only applies when no series or number was preset by the caller.
        If IsBeringung And IsHomeZentrale And chkHochzaehlen.Checked And Init_GUID_Ringserie = "" And Init_Ringnummer = "" Then
            strLastRingserie = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingserie_BH", "")

            ' Looks up the name of the last used series, but only if it belongs to the current
            ' central. Access and SQL Server compare the central name through UPPER; other
            ' databases use a plain LIKE. Apostrophes in the name are doubled for the SQL literal.
            If (_App.Database.DBMS = eDBMS.eAccess) OrElse (_App.Database.DBMS = eDBMS.eSQLServer) Then
                strRingserieL = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringserie", "tblRingserien",
                    "UPPER(Zentrale) LIKE UPPER('" & Replace(_App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale, "'", "''") & "') AND GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(strLastRingserie, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            Else
                strRingserieL = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringserie", "tblRingserien",
                    "Zentrale LIKE '" & Replace(_App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale, "'", "''") & "' AND GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(strLastRingserie, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End If

            ' A missing or non-numeric saved number skips the count-up entirely.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingnummer_BH", "")) Then
                intLastRingnummer = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingnummer_BH", ""))

                ' Tries at most 500 candidates after the last saved number. With a last number of
                ' 1200 it tests 1201 up to 1700; if all of them fail, the number becomes 0 and
                ' nothing is prefilled.
                intCounter = 0

                Do
                    intLastRingnummer += 1
                    intCounter += 1

                    If intCounter > 500 Then
                        intLastRingnummer = 0
                        Exit Do
                    End If

                    ' A candidate must lie in the series stock of the current central.
                    If Not _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(strRingserieL, CStr(intLastRingnummer)) Then Continue Do

                    If Not _App.UserRights.AllowEditBirdBaseOrte Then
                        ' Users without edit rights skip numbers that are assigned to another
                        ' ringer than the one set in the options.
                        If Not clsGlobalFunctions.GUID_Empty(_App.Optionen.BirdBaseSettings.GUID_Beobachter) AndAlso Not clsGlobalFunctions.GUID_Equal(_App.Optionen.BirdBaseSettings.GUID_Beobachter, Functions.GetGUID_BeobachterFromRing(_App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale, strRingserieL, CStr(intLastRingnummer))) Then Continue Do
                    End If
                    ' For ringing, numbers that already have a ringing record are skipped.
                    If IsBeringung Then If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingUsedBeringung(strRingserieL, CStr(intLastRingnummer)) Then Continue Do

                    Exit Do
                Loop

                ' Zero marks an exhausted search; otherwise the found number and the saved series
                ' become the presets applied just below.
                If intLastRingnummer > 0 Then
                    Init_Ringnummer = CStr(intLastRingnummer)
                    Init_GUID_Ringserie = strLastRingserie
                End If
            End If
        End If

        txtRingserie.Value = Init_GUID_Ringserie
        txtRingnummer.Value = Init_Ringnummer
        strInitRingnummer = Init_Ringnummer

        ' The presets are consumed here, so a second Shown on the same instance starts clean.
        Init_GUID_Zentrale = ""
        Init_GUID_Ringserie = ""
        Init_Ringnummer = ""

        ' RefreshButtons may clear or replace the number, for example when no series is selected
        ' or when the "R.U." series fills in its own number. The preset is written back
        ' afterwards, but only if the field ended up editable.
        RefreshButtons()
        If strInitRingnummer <> "" AndAlso Not txtRingnummer.IsReadOnly Then txtRingnummer.Value = strInitRingnummer

        ' FillRingserien already cleared this flag when it ran above, so the assignments after it
        ' run with the handlers active.
        _IsLoading = False
    End Sub

    Private Sub FillZentralen()
        Dim lngDisplayColumns As New List(Of String)
        Dim strWhere As String = ""
        Dim dt As DataTable
        Dim strGUID_BeobachterL As String = ""

        ' Skips the database call when the list is still valid for the current flags.
        If _IsZentralenFilled Then Exit Sub

        If IsHomeZentrale Then
            strWhere = "(Flag_HomeZentrale=1 AND Flag_Aktuell=1)"
        Else
            If Not _App.UserRights.AllowEditBirdBaseOrte Then
                ' This condition can never be true, so users without edit rights get an empty list
                ' of foreign centrals.
                strWhere = "Flag_HomeZentrale=1 AND Flag_HomeZentrale=0"
            Else
                ' Für Zentralen Flag_Aktuell als Bedingung mit einfügen. Nicht aber bei den Zentralen für die Bewegungen!
                strWhere = "((Flag_HomeZentrale IS NULL OR Flag_HomeZentrale=0) AND Flag_Aktuell=1)"
            End If
        End If

        ' The list is taken through the shared combo dataset cache for the BirdBase central type,
        ' filtered by the condition above.
        dt = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen, True, 0, cID_Modul, strWhere, "")

        For Each drT As DataRow In dt.Rows
            strGUID_BeobachterL = clsGlobalFunctions.NZ(drT("GUID_Beobachter"), "").ToString
        Next drT

        lngDisplayColumns.Clear()

        lngDisplayColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen))

        With txtZentrale
            .Type = FilterTextBox.eType.DropDownList
            ' The drop-down is attached to the parent form when there is one.
            .OwnerForm = Me.ParentForm
            .AddDataTable(dt, _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), lngDisplayColumns)
            .IsShowAllIfOnlyOneLeft = True

            If .MustRefresh Then .Refresh()
        End With

        ' Stays true until a setter or the cache check in the Shown handler clears it.
        _IsZentralenFilled = True
    End Sub

    Private Sub txtZentrale_ValueChanged(Sender As Object) Handles txtZentrale.ValueChanged
        ' Reloads series only for user changes; changes made in code during loading are ignored.
        If _IsLoading Then Exit Sub

        ' Reloading the series also empties the ring number, so a change of central always starts
        ' a fresh series and number choice.
        FillRingserien()
    End Sub

    Private Sub txtRingserie_ValueChanged(Sender As Object) Handles txtRingserie.ValueChanged
        If _IsLoading Then Exit Sub

        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Rebuilds the series drop-down for the selected central, picks a default series, empties the
    ''' number and sets focus. It is called from the Shown handler and on each user change of
    ''' central.
    ''' </summary>
    Private Sub FillRingserien()
        Dim strSql As New Text.StringBuilder
        Dim lngVisibleColumns As New List(Of String)
        Dim strGUID_Zentrale As String = ""
        Dim dt As DataTable = Nothing
        Dim dr As DataRow
        Dim strGUID_Ringserie As String = Guid.Empty.ToString

        ' Clears _IsLoading again at every exit, whatever state the caller had set.
        _IsLoading = True

        If Not txtRingserie.DataTable Is Nothing Then
            ' The previous series table is released before a new one is built, and left unset if
            ' no central is selected.
            txtRingserie.DataTable?.Dispose()
            txtRingserie.DataTable = Nothing
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Zentrale) Then
            RefreshButtons()
            _IsLoading = False
            Exit Sub
        End If

        If IsIncludeVerweisZentralen Then
            ' The result is placed inside IN (...), so it must be a ready-made SQL list. This call
            ' also brings in the referenced centrals' series.
            strGUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
        Else
            strGUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
        End If

        If IsHomeZentrale Then
            strSql.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
            strSql.Append("FROM tblRingserien ")
            strSql.Append("WHERE Zentrale IN (" & strGUID_Zentrale.Trim & ") AND ID_AddIn=" & cID_Modul)

            dt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True).Tables(0)

            ' Row 0 of the home list is the empty GUID, which RefreshButtons treats as no series
            ' chosen.
            dr = dt.NewRow
            dr("Ringserie") = "- keine Auswahl -"
            dr("GUID_Ringserie") = Guid.Empty.ToString
            dt.Rows.InsertAt(dr, 0)
        Else
            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                strSql.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                strSql.Append("FROM tblRingserien ")
                ' With the option on, the query returns only the column layout and no rows, so the
                ' list holds just the fixed entries added below.
                strSql.Append("WHERE 1=0")

                dt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True).Tables(0)
            Else
                strSql.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                strSql.Append("FROM tblRingserien ")
                strSql.Append("WHERE Zentrale IN (" & strGUID_Zentrale.Trim & ") AND ID_AddIn=" & cID_Modul)

                dt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True).Tables(0)
            End If

            ' Each insert goes to index 0, so the final order is "K.A." (if the option is on),
            ' "R.U.", "- keine Auswahl -", and then any series from the database.
            dr = dt.NewRow
            dr("Ringserie") = "- keine Auswahl -"
            dr("GUID_Ringserie") = Guid.Empty.ToString
            dt.Rows.InsertAt(dr, 0)

            dr = dt.NewRow
            dr("Ringserie") = "R.U."
            dr("GUID_Ringserie") = "{69F15680-980A-45A3-8EA3-497A49FF0F75}"
            dt.Rows.InsertAt(dr, 0)

            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                dr = dt.NewRow
                dr("Ringserie") = "K.A."
                dr("GUID_Ringserie") = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
                dt.Rows.InsertAt(dr, 0)

                ' With the option on, "K.A." is preselected and focus moves straight to the
                ' number; otherwise nothing is preselected.
                strGUID_Ringserie = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
            Else
                strGUID_Ringserie = Guid.Empty.ToString
            End If
        End If

        lngVisibleColumns.Add("Ringserie")

        With txtRingserie
            .Type = FilterTextBox.eType.DropDownList
            .IsReadOnly = False
            .OwnerForm = Me.ParentForm
            .AddDataTable(dt, "Ringserie", "GUID_Ringserie", lngVisibleColumns)
            .IsShowAllIfOnlyOneLeft = True

            If .MustRefresh Then .Refresh()
        End With
        ' Setting the series value here, while _IsLoading is still true, leaves locking to the
        ' RefreshButtons call at the end.
        txtRingserie.Value = strGUID_Ringserie
        txtRingnummer.Value = ""

        If IsHomeZentrale Then
            txtRingserie.Focus()
        Else
            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                txtRingnummer.Focus()
            Else
                txtRingserie.Focus()
            End If
        End If

        RefreshButtons()

        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Sets the heading from the two mode flags, then unlocks the fields in order: no central locks
    ''' series and number; a central without a series locks only the number; a chosen series unlocks
    ''' the number.
    ''' </summary>
    Private Sub RefreshButtons()

        If IsHomeZentrale Then
            If IsBeringung Then
                Header.Values.Heading = "Neue Beringung erfassen (Heimatzentrale)"
            Else
                Header.Values.Heading = "Neuen Wiederfund erfassen (Heimatzentrale)"
            End If
        Else
            If IsBeringung Then
                Header.Values.Heading = "Neue Beringung erfassen (Ausland)"
            Else
                Header.Values.Heading = "Neuen Wiederfund erfassen (Ausland)"
            End If
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Zentrale) Then
            txtRingserie.IsReadOnly = True
            ' Clearing the values keeps a number from surviving a central that has been
            ' deselected.
            txtRingserie.Value = ""

            txtRingnummer.IsReadOnly = True
            txtRingnummer.Value = ""

            txtZentrale.Focus()
        Else
            If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
                txtRingnummer.IsReadOnly = True
                txtRingnummer.Value = ""

                txtRingserie.Focus()
            Else
                ' The "R.U." series takes digits only and is prefilled with the next free number
                ' for the current central's name.
                If clsGlobalFunctions.GUID_Equal(GUID_Ringserie, "{69F15680-980A-45A3-8EA3-497A49FF0F75}") Then
                    txtRingnummer.IsReadOnly = False
                    txtRingnummer.AllowedChars = "0123456789"
                    txtRingnummer.Value = CStr(Functions.GetNextRingnummerUnbekannt(Zentrale))
                Else
                    txtRingnummer.IsReadOnly = False
                    txtRingnummer.AllowedChars = ""
                    txtRingnummer.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns true when the chosen central, series and number may be used. The checks depend on
    ''' the user's edit rights and on the mode, and users with rights may instead confirm or create
    ''' the ring.
    ''' </summary>
    Private Function CheckRingnummer() As Boolean
        Dim objfrmCreateRinge As frmCreateRinge = Nothing
        Dim blnIsValid As Boolean = False

        If clsGlobalFunctions.GUID_Empty(GUID_Zentrale) Then
            Call MessageBox.Show("Es wurde keine Zentrale ausgewählt." & vbNewLine & vbNewLine & "Bitte wählen Sie eine Zentrale aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
            Call MessageBox.Show("Es wurde keine Ringserie ausgewählt." & vbNewLine & vbNewLine & "Bitte wählen Sie eine Ringserie aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Uses the normalised number, so a home number made only of zeros counts as empty.
        If Ringnummer.Trim = "" Then
            Call MessageBox.Show("Es wurde keine Ringnummer angegeben." & vbNewLine & vbNewLine & "Bitte geben Sie eine Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If Not _App.UserRights.AllowEditBirdBaseOrte Then
            ' Without edit rights, ringing needs a home central, a ring in its stock, no existing
            ' ringing record and, if a ringer is set, a ring assigned to that ringer. A foreign
            ' central always fails here, because blnIsValid stays false.
            If IsBeringung Then
                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
                    If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(Ringserie, Ringnummer) Then blnIsValid = True
                End If

                If Not blnIsValid Then
                    Call MessageBox.Show("Die angegebene Ringnummer ist nicht im Ringbestand vorhanden." & vbNewLine & vbNewLine & "Bitte geben Sie eine andere Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingUsedBeringung(Ringserie, Ringnummer) Then
                    Call MessageBox.Show("Für diesen Ring ist bereits eine Beringung in der Datenbank vorhanden." & vbNewLine & vbNewLine & "Hinweis: Die Beringung kann sich auch im Papierkorb befinden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

                If Not clsGlobalFunctions.GUID_Empty(_App.Optionen.BirdBaseSettings.GUID_Beobachter) Then
                    If Not clsGlobalFunctions.GUID_Equal(_App.Optionen.BirdBaseSettings.GUID_Beobachter, Functions.GetGUID_BeobachterFromRing(Zentrale, Ringserie, Ringnummer)) Then
                        Call MessageBox.Show("Der angegebene Ring befindet sich nicht in Ihrem Ringbestand." & vbNewLine & vbNewLine & "Bitte geben Sie eine andere Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            Else
                ' A recovery without edit rights is accepted if the ring is in the home stock or
                ' already has a ringing record.
                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
                    If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(Ringserie, Ringnummer) Then blnIsValid = True
                End If

                If Not blnIsValid Then
                    If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingUsedBeringung(Ringserie, Ringnummer) Then blnIsValid = True
                End If

                If Not blnIsValid Then
                    Call MessageBox.Show("Die angegebene Ringnummer ist nicht im Ringbestand oder als Beringungsdatensatz vorhanden." & vbNewLine & vbNewLine & "Bitte geben Sie eine andere Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        Else
            ' With edit rights, a home ring missing from stock can be created on the spot; the
            ' stock is checked again afterwards, because the dialog may create a different range.
            If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
                If Not _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(Ringserie, Ringnummer) Then
                    If MessageBox.Show("Die angegebene Ringnummer ist nicht im Ringbestand vorhanden." & vbNewLine & vbNewLine & "Möchten Sie diese Ringnummer neu anlegen und verwenden?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return False

                    objfrmCreateRinge = New frmCreateRinge()
                    With objfrmCreateRinge
                        .Application = _App
                        .GUID_Ringserie = GUID_Ringserie
                        .Init_RingnummerStart = Ringnummer
                        .Init_RingnummerEnde = Ringnummer

                        ' Cancelling the ring creation dialog aborts the whole check.
                        If .ShowDialog <> DialogResult.OK Then Return False
                    End With

                    If Not _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(Ringserie, Ringnummer) Then
                        Call MessageBox.Show("Die angegebene Ringnummer ist nicht im Ringbestand vorhanden." & vbNewLine & vbNewLine & "Bitte geben Sie eine andere Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If

            ' An existing ringing record only triggers a confirmation for users with rights,
            ' whereas users without rights are refused above.
            If IsBeringung Then
                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingUsedBeringung(Ringserie, Ringnummer) Then
                    If MessageBox.Show("Für diesen Ring ist bereits eine Beringung in der Datenbank vorhanden." & vbNewLine & vbNewLine & "Hinweis: Die Beringung kann sich auch im Papierkorb befinden." & vbNewLine & vbNewLine & "Möchten Sie diese Ringnummer dennoch verwenden?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        Return False
                    End If
                End If
            End If
        End If

        Return True
    End Function

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        DoSetRingnummer()
    End Sub

    ''' <summary>
    ''' Enter in the number box, on the form or in the footer has the same effect as OK, and Handled
    ''' stops further processing of the key.
    ''' </summary>
    Private Sub txtRingnummer_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtRingnummer.ControlKeyDown, Me.KeyDown, FormFooterStyle.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                DoSetRingnummer()

                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Nothing is stored and the form stays open unless every check passes.
    ''' </summary>
    Private Sub DoSetRingnummer()
        If Not CheckRingnummer() Then Exit Sub

        If IsBeringung And IsHomeZentrale Then
            ' Only home ringing saves the series and number that the next count-up in the Shown
            ' handler starts from.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingserie_BH", clsGlobalFunctions.FormatGUID_Std(GUID_Ringserie))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingnummer_BH", Ringnummer)
        End If
        ' The checkbox state is saved in every mode, even when the box is hidden.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseHochzaehlen", CStr(IIf(chkHochzaehlen.Checked, "1", "0")))

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
End Namespace
