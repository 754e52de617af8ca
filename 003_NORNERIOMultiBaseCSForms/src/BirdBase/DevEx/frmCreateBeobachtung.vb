' Collects a Zentrale, a Ringserie and a Ringnummer for a new Beringung or Wiederfund and hands
' them back through RingnummerData once the dialog closes with OK. On Shown it loads the Zentralen
' list and preselects the home Zentrale or Init_GUID_Zentrale, then fills the Ringserien list. For
' a Beringung at the home Zentrale with Hochzaehlen on, it proposes the next free number after the
' one saved on the previous OK. Picking a Zentrale refills the Ringserien, and picking a Ringserie
' unlocks the Ringnummer through RefreshButtons, while _IsLoading mutes both handlers during
' filling. OK or Enter runs CheckRingnummer, whose rules depend on the AllowEditBirdBaseOrte right
' and on IsBeringung, then stores the last series, number and Hochzaehlen choice as form settings.
Imports System.Text

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace BirdBase.DevEx
Public Class frmCreateBeobachtung
#Region "Konstanten"
    ''' <summary>
    ''' Module id passed to the Zentralen dataset and used as the ID_AddIn filter in every
    ''' Ringserien query.
    ''' </summary>
    Private Const cID_Modul As Integer = 14
    ''' <summary>
    ''' Key under which Get34uFormSetting and Save34uFormSetting keep LastRingserie_BH,
    ''' LastRingnummer_BH and UseHochzaehlen for this dialog.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmCreateBeobachtung"
#End Region

#Region "Variablen"
    Private _App As clsApplication = Nothing
    Private _Functions As clsBirdBaseFunctions = Nothing

    Private _IsHomeZentrale As Boolean = True
    Private _IsBeringung As Boolean = True

    Private _IsIncludeVerweisZentralen As Boolean = False
    ''' <summary>
    ''' Cache flag for FillZentralen, which skips all work while it is True; the Application,
    ''' IsHomeZentrale and IsIncludeVerweisZentralen setters reset it, and so does Shown when the
    ''' dataset has left the combo cache.
    ''' </summary>
    Private _IsZentralenFilled As Boolean = False
    ''' <summary>
    ''' While True, the ValueChanged handlers of txtZentrale and txtRingserie return at once, so
    ''' programmatic filling does not cascade into FillRingserien or RefreshButtons.
    ''' </summary>
    Private _IsLoading As Boolean = True

    Private _Titel As String = ""
    Private _Ueberschrift As String = ""

    ''' <summary>
    ''' Preset values read once in Shown and then cleared, so each showing of a reused instance
    ''' needs them set again.
    ''' </summary>
    Public Property Init_GUID_Zentrale As String = ""
    Public Property Init_GUID_Ringserie As String = ""
    Public Property Init_Ringnummer As String = ""
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Created lazily on first use because _App is only known after the constructor has assigned
    ''' Application.
    ''' </summary>
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)

            Return _Functions
        End Get
    End Property

    ''' <summary>
    ''' Builds a new object from the current field values on each read, so callers should read it
    ''' after the dialog returned OK and before the fields change.
    ''' </summary>
    Public ReadOnly Property RingnummerData As clsBirdBaseRingnummer
        Get
            RingnummerData = New clsBirdBaseRingnummer(_App)
            RingnummerData.SetData(GUID_Zentrale, Ringserie, Ringnummer)
        End Get
    End Property

    ''' <summary>
    ''' Normalises the typed number: trimmed and upper-cased, and for the home Zentrale stripped of
    ''' leading zeros, e.g. " 00123a" becomes "123A"; an input of only zeros becomes "", which
    ''' CheckRingnummer then rejects as missing.
    ''' </summary>
    Private ReadOnly Property Ringnummer As String
        Get
            Ringnummer = txtRingnummer.Value.Trim.ToUpper

            If IsHomeZentrale Then
                While Ringnummer.StartsWith("0")
                    Ringnummer = Ringnummer.Substring(1)
                End While
            End If
        End Get
    End Property

    Private ReadOnly Property GUID_Zentrale As String
        Get
            GUID_Zentrale = Wert(txtZentrale)
        End Get
    End Property

    ''' <summary>
    ''' Resolves the name of the selected Zentrale through its GUID.
    ''' </summary>
    Private ReadOnly Property Zentrale As String
        Get
            Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale
        End Get
    End Property

    Private ReadOnly Property Ringserie As String
        Get
            Ringserie = txtRingserie.Text.Trim.ToUpper
        End Get
    End Property

    Private ReadOnly Property GUID_Ringserie As String
        Get
            GUID_Ringserie = Wert(txtRingserie)
        End Get
    End Property

    ''' <summary>
    ''' Assigning a new application also invalidates the Zentralen list so the next FillZentralen
    ''' reloads it against that application.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            _IsZentralenFilled = False
        End Set
    End Property

    Public ReadOnly Property GUID_Beobachter As String
        Get
            GUID_Beobachter = _App.Optionen.BirdBaseSettings.GUID_Beobachter
        End Get
    End Property

    Public Property IsIncludeVerweisZentralen As Boolean
        Get
            IsIncludeVerweisZentralen = _IsIncludeVerweisZentralen
        End Get
        Set(ByVal Value As Boolean)
            ' Leaving early when nothing changes keeps the cached Zentralen list valid.
            If _IsIncludeVerweisZentralen = Value Then Exit Property

            _IsIncludeVerweisZentralen = Value
            _IsZentralenFilled = False
        End Set
    End Property

    Public Property IsHomeZentrale As Boolean
        Get
            IsHomeZentrale = _IsHomeZentrale
        End Get
        Set(ByVal Value As Boolean)
            ' A real change invalidates the Zentralen list, because FillZentralen filters on home
            ' versus other Zentralen, and redraws the layout and titles.
            If _IsHomeZentrale = Value Then Exit Property
            _IsHomeZentrale = Value
            _IsZentralenFilled = False

            RefreshDesign()
        End Set
    End Property

    Public Property IsBeringung As Boolean
        Get
            IsBeringung = _IsBeringung
        End Get
        Set(ByVal Value As Boolean)
            ' Only the Hochzaehlen row and titles depend on this flag, so the Zentralen list is
            ' kept.
            If _IsBeringung = Value Then Exit Property
            _IsBeringung = Value

            RefreshDesign()
        End Set
    End Property

    Public Property Titel() As String
        Get
            Return _Titel
        End Get
        Set(ByVal Value As String)
            _Titel = Value

            ' Nothing is turned into "" so RefreshTitel can compare with "" alone.
            If _Titel Is Nothing Then _Titel = ""

            RefreshTitel()
        End Set
    End Property

    Public Property Ueberschrift() As String
        Get
            Return _Ueberschrift
        End Get
        Set(ByVal Value As String)
            _Ueberschrift = Value

            If _Ueberschrift Is Nothing Then _Ueberschrift = ""

            RefreshTitel()
        End Set
    End Property

    ''' <summary>
    ''' Returns "" for a missing control or empty value, so GUID reads never hit Nothing.
    ''' </summary>
    Private Shared Function Wert(ByVal Feld As FilterTextBox) As String
        If Feld Is Nothing OrElse Feld.Value Is Nothing Then
            Wert = ""
        Else
            Wert = Feld.Value.ToString
        End If
    End Function
#End Region

#Region "Dialog"
    Public Sub New(Application As clsApplication)
        MyBase.New()
        InitializeComponent()

        ' Two-entry choice: value 1 is "Ja", value 2 is "Nein"; IsHochzaehlen maps True and False
        ' onto these values and "Nein" is the default.
        With txtHochzaehlen
            .Clear()
            .AddItem(1, "Ja", "", Nothing)
            .AddItem(2, "Nein", "", Nothing)
            .IsButtonVisible = False
            .Value = 2
        End With

        ' Goes through the property setter so the Zentralen cache flag is reset as well.
        Me.Application = Application

        Call RefreshDesign()
    End Sub

    Private Property IsHochzaehlen As Boolean
        Get
            ' True only while the selected value is 1, the "Ja" entry.
            IsHochzaehlen = (txtHochzaehlen.Value = CStr(1))
        End Get
        Set(ByVal Value As Boolean)
            txtHochzaehlen.Value = If(Value, 1, 2)
        End Set
    End Property

    Private Sub RefreshDesign()
        ' The Hochzaehlen row only matters for a Beringung at the home Zentrale, the one case in
        ' which Shown proposes a next number; the form is made taller while the row is shown.
        If IsBeringung And IsHomeZentrale Then
            itemHochzaehlen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

            Me.Height = 218
        Else
            itemHochzaehlen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

            Me.Height = 197
        End If

        Call RefreshTitel()
    End Sub

    ''' <summary>
    ''' Sets up the dialog each time it appears: checks the Beobachter option, loads Zentralen and
    ''' Ringserien, may propose the next Ringnummer, then applies and clears the Init_ presets.
    ''' </summary>
    Private Sub frmCreateBeobachtung_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim RingName As String
        Dim LastRingserie As String
        Dim LastRingnummer As Integer
        Dim i As Integer

        _IsLoading = True

        Call RefreshDesign()

        ' Users without AllowEditBirdBaseOrte need a Beobachter set in the options, since
        ' CheckRingnummer and the number search compare ring ownership against it.
        If Not _App.UserRights.AllowEditBirdBaseOrte Then
            If GUID_Empty(_App.Optionen.BirdBaseSettings.GUID_Beobachter) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Beringer ausgewählt",
                                           "Sie haben bisher keinen Beringer für BirdBase in den Optionen ausgewählt." & vbNewLine & vbNewLine &
                                           "Bitte wählen Sie zunächst in den Optionen einen Beringer für BirdBase-Daten aus.",
                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.DialogResult = DialogResult.Cancel

                Call Close()
            End If
        End If

        If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BIRD_Zentralen) Then _IsZentralenFilled = False

        ' The stored text "1" or "0" converts to True or False, so the last Hochzaehlen choice is
        ' restored.
        IsHochzaehlen = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseHochzaehlen", "0")

        Call FillZentralen()

        ' At the home Zentrale the home Zentrale is preselected; otherwise an empty preset leaves
        ' the empty GUID selected and no Ringserien are loaded until the user picks one.
        If IsHomeZentrale Then
            txtZentrale.Value = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_App.NetObjects.BirdBaseZentralen.HomeZentrale).GUID_Zentrale
            Call FillRingserien()
        Else
            If GUID_Empty(Init_GUID_Zentrale) Then
                txtZentrale.Value = Guid.Empty.ToString
            Else
                txtZentrale.Value = Init_GUID_Zentrale
                Call FillRingserien()
            End If
        End If

        ' Number proposal runs only for a home Beringung with Hochzaehlen on and no preset series
        ' or number, so presets from the caller are never overridden.
        If IsBeringung And IsHomeZentrale And IsHochzaehlen And (Init_GUID_Ringserie = "") And (Init_Ringnummer = "") Then
            LastRingserie = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingserie_BH", "")

            ' Looks up the name of the Ringserie saved on the last OK, restricted to the current
            ' Zentrale; quotes in the Zentrale name are doubled, and the SQL Server providers
            ' compare both sides upper-cased.
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.SQLOLEDB, NORNERIO.Standard.BaseClasses.Enums.eDBMS.SQLNCLI
                    RingName = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringserie", "tblRingserien", "UPPER(Zentrale) LIKE UPPER('" & Replace(_App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale, "'", "''") & "') AND GUID_Ringserie=" & FormatGUID(LastRingserie, _App.Database.OLEDBConnection, ",", True),
                                                               _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                Case Else
                    RingName = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringserie", "tblRingserien", "Zentrale LIKE '" & Replace(_App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale, "'", "''") & "' AND GUID_Ringserie=" & FormatGUID(LastRingserie, _App.Database.OLEDBConnection, ",", True),
                                                               _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End Select

            ' Proposal needs a numeric stored number; otherwise the fields start from the presets.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingnummer_BH", "")) Then
                LastRingnummer = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingnummer_BH", "")

                i = 0

                ' Tries up to 500 successors of the saved number: e.g. after 4711 it checks 4712,
                ' 4713 and so on, skipping numbers not in the stock of this Zentrale, numbers
                ' owned by another Beobachter (only for users without AllowEditBirdBaseOrte and
                ' with a Beobachter set) and numbers already used for a Beringung.
                Do
                    LastRingnummer = LastRingnummer + 1
                    i = i + 1

                    ' After 500 candidates without success the number is set to 0, which the check
                    ' below treats as nothing found.
                    If i > 500 Then
                        LastRingnummer = 0

                        Exit Do
                    End If

                    If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(RingName, LastRingnummer) Then
                        If Not _App.UserRights.AllowEditBirdBaseOrte AndAlso
                           Not GUID_Empty(_App.Optionen.BirdBaseSettings.GUID_Beobachter) AndAlso
                           Not GUID_Equal(_App.Optionen.BirdBaseSettings.GUID_Beobachter, Functions.GetGUID_BeobachterFromRing(_App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale, RingName, LastRingnummer)) Then
                            Continue Do
                        End If

                        If IsBeringung AndAlso
                           _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingUsedBeringung(RingName, LastRingnummer) Then
                            Continue Do
                        End If

                        Exit Do
                    End If
                Loop

                ' A hit becomes the preset, so it flows into the fields through the same lines as
                ' caller presets.
                If LastRingnummer > 0 Then
                    Init_Ringnummer = LastRingnummer
                    Init_GUID_Ringserie = LastRingserie
                End If
            End If
        End If

        txtRingserie.Value = Init_GUID_Ringserie
        txtRingnummer.Value = Init_Ringnummer
        ' Kept aside because the presets are cleared next and RefreshButtons may blank
        ' txtRingnummer.
        Dim InitRingnummer As String = Init_Ringnummer

        ' Clearing stops a reused instance from showing these presets again on its next Shown.
        Init_GUID_Zentrale = ""
        Init_GUID_Ringserie = ""
        Init_Ringnummer = ""

        Call RefreshButtons()
        ' The preset number is only written back when RefreshButtons left the field editable, i.e.
        ' a Zentrale and Ringserie are selected; for the R.U. series this replaces the number
        ' RefreshButtons proposed.
        If InitRingnummer <> "" AndAlso Not txtRingnummer.IsReadOnly Then txtRingnummer.Value = InitRingnummer

        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Loads the Zentralen combo from the shared combo dataset, filtered by home versus other
    ''' Zentralen; does nothing while _IsZentralenFilled is set.
    ''' </summary>
    Private Sub FillZentralen()
        Dim DisplayList As New List(Of String)
        Dim Filter As String = ""
        Dim Daten As DataTable
        Dim sOrder As String = ""

        If _IsZentralenFilled Then Exit Sub

        If IsHomeZentrale Then
            Filter = "(Flag_HomeZentrale=1 AND Flag_Aktuell=1)"
        Else
            ' Without AllowEditBirdBaseOrte this filter can match no row, so only users with that
            ' right get foreign Zentralen to choose from.
            If Not _App.UserRights.AllowEditBirdBaseOrte Then
                Filter = "Flag_HomeZentrale=1 AND Flag_HomeZentrale=0"
            Else
                Filter = "((Flag_HomeZentrale IS NULL OR Flag_HomeZentrale=0) AND Flag_Aktuell=1)"
            End If
        End If

        Daten = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BIRD_Zentralen,
                                                              True, 0, cID_Modul,
                                                              Filter, "")

        DisplayList.Clear()
        DisplayList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BIRD_Zentralen))


        With txtZentrale
            .Type = FilterTextBox.eType.Combobox
            .OwnerForm = Me.ParentForm

            .AddDataTable(Daten,
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BIRD_Zentralen),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BIRD_Zentralen),
                          DisplayList)

            If .MustRefresh Then .Refresh()
        End With

        _IsZentralenFilled = True
    End Sub

    Private Sub txtZentrale_ValueChanged(Sender As Object) Handles txtZentrale.ValueChanged
        If _IsLoading Then Exit Sub
        Call FillRingserien()
    End Sub

    Private Sub txtRingserie_ValueChanged(Sender As Object) Handles txtRingserie.ValueChanged
        If _IsLoading Then Exit Sub
        Call RefreshButtons()
    End Sub

    ''' <summary>
    ''' Rebuilds the Ringserien combo for the selected Zentrale, sets its default entry, clears the
    ''' Ringnummer and ends with RefreshButtons; _IsLoading is held True meanwhile so the value
    ''' changes made here do not re-enter the handlers.
    ''' </summary>
    Private Sub FillRingserien()
        Dim sbSQL As New Text.StringBuilder
        Dim Felder As List(Of String) = New List(Of String)
        Dim ZentraleSQL As String = ""
        Dim dtBirdBase As DataTable = Nothing
        Dim drBirdBase As DataRow
        Dim DefaultGUID_Ringserie As String = Guid.Empty.ToString

        _IsLoading = True

        ' The previous series table is disposed before the combo gets a new one.
        If Not txtRingserie.DataTable Is Nothing Then
            txtRingserie.DataTable?.Dispose()
            txtRingserie.DataTable = Nothing
        End If

        ' With no Zentrale there is nothing to list; RefreshButtons locks both dependent fields.
        If GUID_Empty(GUID_Zentrale) Then
            Call RefreshButtons()

            _IsLoading = False

            Exit Sub
        End If

        ' Chooses between the alias list alone and alias plus Verweis Zentralen as the IN list for
        ' the Zentrale column.
        If IsIncludeVerweisZentralen Then
            ZentraleSQL = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
        Else
            ZentraleSQL = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
        End If

        If IsHomeZentrale Then
            sbSQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
            sbSQL.Append("FROM tblRingserien ")
            sbSQL.Append("WHERE Flag_Deleted=0 AND Zentrale IN (" & ZentraleSQL.Trim & ") AND ID_AddIn=" & cID_Modul)
            dtBirdBase = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)

            drBirdBase = dtBirdBase.NewRow
            With drBirdBase
                .Item("Ringserie") = "- keine Auswahl -"
                .Item("GUID_Ringserie") = Guid.Empty.ToString
            End With
            ' Placeholder row carries the empty GUID, so selecting it counts as no Ringserie in
            ' RefreshButtons and CheckRingnummer.
            dtBirdBase.Rows.InsertAt(drBirdBase, 0)
        Else
            ' With the K.A. option on, the query returns no rows (WHERE 1=0) and only provides the
            ' column layout for the fixed rows added below.
            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                sbSQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                sbSQL.Append("FROM tblRingserien ")
                sbSQL.Append("WHERE 1=0")
                dtBirdBase = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            Else
                sbSQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                sbSQL.Append("FROM tblRingserien ")
                sbSQL.Append("WHERE Flag_Deleted=0 AND Zentrale IN (" & ZentraleSQL.Trim & ") AND ID_AddIn=" & cID_Modul)
                dtBirdBase = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            End If

            ' Each InsertAt(0) pushes earlier rows down, so the list reads K.A. (if enabled),
            ' R.U., "- keine Auswahl -", then the queried series.
            drBirdBase = dtBirdBase.NewRow
            With drBirdBase
                .Item("Ringserie") = "- keine Auswahl -"
                .Item("GUID_Ringserie") = Guid.Empty.ToString
            End With
            dtBirdBase.Rows.InsertAt(drBirdBase, 0)

            drBirdBase = dtBirdBase.NewRow
            With drBirdBase
                .Item("Ringserie") = "R.U."
                .Item("GUID_Ringserie") = "{69F15680-980A-45A3-8EA3-497A49FF0F75}"
            End With
            dtBirdBase.Rows.InsertAt(drBirdBase, 0)

            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                drBirdBase = dtBirdBase.NewRow
                With drBirdBase
                    .Item("Ringserie") = "K.A."
                    .Item("GUID_Ringserie") = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
                End With
                dtBirdBase.Rows.InsertAt(drBirdBase, 0)

                ' With the option on, K.A. is preselected so the user can type the number straight
                ' away; otherwise the placeholder is selected.
                DefaultGUID_Ringserie = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
            Else
                DefaultGUID_Ringserie = Guid.Empty.ToString
            End If
        End If

        Felder.Add("Ringserie")

        With txtRingserie
            .Type = Standard.Controls.DevEx.FilterTextBox.eType.Combobox
            .IsReadOnly = False
            .OwnerForm = Me.ParentForm
            .AddDataTable(dtBirdBase, "Ringserie", "GUID_Ringserie", Felder)

            If .MustRefresh Then .Refresh()
        End With
        txtRingserie.Value = DefaultGUID_Ringserie
        txtRingnummer.Value = ""

        ' Focus goes to the field the user must fill next: the Ringnummer when K.A. is
        ' preselected, otherwise the Ringserie.
        If IsHomeZentrale Then
            txtRingserie.Focus()
        Else
            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                txtRingnummer.Focus()
            Else
                txtRingserie.Focus()
            End If
        End If

        Call RefreshButtons()

        _IsLoading = False
    End Sub

    ''' <summary>
    ''' The heading uses Ueberschrift or a default by IsBeringung, plus the home or foreign suffix,
    ''' e.g. empty Ueberschrift, Beringung, home gives "Neue Beringung erfassen (Heimatzentrale)";
    ''' the window caption uses Titel or "Beringung"/"Wiederfund".
    ''' </summary>
    Private Sub RefreshTitel()
        Dim Titel As String

        Titel = _Ueberschrift

        If Titel = "" Then
            If IsBeringung Then
                Titel = "Neue Beringung erfassen"
            Else
                Titel = "Neuen Wiederfund erfassen"
            End If
        End If

        Me.Text = If(_Titel <> "", _Titel,
                                If(IsBeringung, "Beringung", "Wiederfund"))

        Root.Text = Titel & If(Me.IsHomeZentrale, " (Heimatzentrale)", " (Ausland)")
    End Sub

    ''' <summary>
    ''' Caller-set title and heading are dropped so a reused instance falls back to the default
    ''' texts.
    ''' </summary>
    Private Sub frmCreateBeobachtung_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        _Titel = ""
        _Ueberschrift = ""
    End Sub

    ''' <summary>
    ''' Enables fields step by step: no Zentrale locks and clears series and number, no Ringserie
    ''' locks and clears the number, and a selected Ringserie unlocks the number.
    ''' </summary>
    Private Sub RefreshButtons()
        Call RefreshTitel()

        If GUID_Empty(GUID_Zentrale) Then
            txtRingserie.IsReadOnly = True
            txtRingserie.Value = ""

            txtRingnummer.IsReadOnly = True
            txtRingnummer.Value = ""

            txtZentrale.Focus()
        ElseIf GUID_Empty(GUID_Ringserie) Then
            txtRingnummer.IsReadOnly = True
            txtRingnummer.Value = ""

            txtRingserie.Focus()
        Else
            ' For the series with the R.U. GUID only digits are allowed and the number is filled
            ' from GetNextRingnummerUnbekannt for the current Zentrale; other series accept any
            ' characters and get focus.
            If GUID_Equal(GUID_Ringserie, "{69F15680-980A-45A3-8EA3-497A49FF0F75}") Then
                txtRingnummer.IsReadOnly = False
                txtRingnummer.AllowedChars = "0123456789"
                txtRingnummer.Value = Functions.GetNextRingnummerUnbekannt(Zentrale)
            Else
                txtRingnummer.IsReadOnly = False
                txtRingnummer.AllowedChars = ""
                txtRingnummer.Focus()
            End If
        End If
    End Sub
#End Region

#Region "Event-Handler"
    ''' <summary>
    ''' Validates the selection, showing a message and returning False at the first failure, and for
    ''' users with AllowEditBirdBaseOrte may create the ring or accept a reused one after a Yes.
    ''' </summary>
    Private Function CheckRingnummer() As Boolean
        Dim isOK As Boolean = False

        If GUID_Empty(GUID_Zentrale) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Zentrale ausgewählt",
                                       "Es wurde keine Zentrale ausgewählt." & vbNewLine & vbNewLine &
                                       "Bitte wählen Sie eine Zentrale aus.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Return False
        End If

        If GUID_Empty(GUID_Ringserie) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ringserie ausgewählt",
                                       "Es wurde keine Ringserie ausgewählt." & vbNewLine & vbNewLine &
                                       "Bitte wählen Sie eine Ringserie aus.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Return False
        End If

        If Ringnummer.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ringnummer angegeben",
                                       "Es wurde keine Ringnummer angegeben." & vbNewLine & vbNewLine &
                                       "Bitte geben Sie eine Ringnummer an.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Return False
        End If

        ' Without the edit right a Beringung needs a ring from the home Zentrale stock that is not
        ' yet used and, when a Beobachter is set, belongs to that Beobachter; a Wiederfund needs
        ' the ring in the home stock or already used for a Beringung.
        If Not _App.UserRights.AllowEditBirdBaseOrte Then
            If IsBeringung Then
                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
                    If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(Ringserie, Ringnummer) Then
                        isOK = True
                    End If
                End If

                If Not isOK Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer nicht im Ringbestand",
                                               "Die angegebene Ringnummer ist nicht im Ringbestand vorhanden." & vbNewLine & vbNewLine &
                                               "Bitte geben Sie eine andere Ringnummer an.",
                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    Return False
                End If

                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingUsedBeringung(Ringserie, Ringnummer) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Beringung bereits vorhanden",
                                               "Für diesen Ring ist bereits eine Beringung in der Datenbank vorhanden." & vbNewLine & vbNewLine &
                                               "Hinweis: Die Beringung kann sich auch im Papierkorb befinden.",
                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    Return False
                End If

                If Not GUID_Empty(_App.Optionen.BirdBaseSettings.GUID_Beobachter) Then
                    If Not GUID_Equal(_App.Optionen.BirdBaseSettings.GUID_Beobachter, Functions.GetGUID_BeobachterFromRing(Zentrale, Ringserie, Ringnummer)) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ring nicht in Ihrem Ringbestand",
                                                   "Der angegebene Ring befindet sich nicht in Ihrem Ringbestand." & vbNewLine & vbNewLine &
                                                   "Bitte geben Sie eine andere Ringnummer an.",
                                                   _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        Return False
                    End If
                End If
            Else
                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
                    If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(Ringserie, Ringnummer) Then
                        isOK = True
                    End If
                End If

                If Not isOK Then
                    If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingUsedBeringung(Ringserie, Ringnummer) Then
                        isOK = True
                    End If
                End If

                If Not isOK Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer nicht vorhanden",
                                               "Die angegebene Ringnummer ist nicht im Ringbestand oder als Beringungsdatensatz vorhanden." & vbNewLine & vbNewLine &
                                               "Bitte geben Sie eine andere Ringnummer an.",
                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    Return False
                End If
            End If
        Else
            ' With the edit right a number missing from the home stock can be created on the spot:
            ' frmCreateRinge gets a range whose start and end are this number, and the stock is
            ' checked again once it returns OK.
            If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
                If Not _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(Ringserie, Ringnummer) Then
                    If clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer neu anlegen?",
                                                  "Die angegebene Ringnummer ist nicht im Ringbestand vorhanden." & vbNewLine & vbNewLine &
                                                  "Möchten Sie diese Ringnummer neu anlegen und verwenden?",
                                                  _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return False

                    Using frmRinge As New frmCreateRinge
                        With frmRinge
                            .Application = _App
                            .GUID_Ringserie = GUID_Ringserie
                            .Init_RingnummerStart = Ringnummer
                            .Init_RingnummerEnde = Ringnummer

                            If .ShowDialog(Me) <> DialogResult.OK Then Return False
                        End With
                    End Using

                    If Not _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingValid(Ringserie, Ringnummer) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer nicht im Ringbestand",
                                               "Die angegebene Ringnummer ist nicht im Ringbestand vorhanden." & vbNewLine & vbNewLine &
                                               "Bitte geben Sie eine andere Ringnummer an.",
                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        Return False
                    End If
                End If
            End If

            ' An already used ring only asks for confirmation here, while users without the right
            ' are refused.
            If IsBeringung Then
                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsRingUsedBeringung(Ringserie, Ringnummer) Then
                    If clsTaskDialog.ZeigeMeldung(Nothing, "Beringung bereits vorhanden",
                                                  "Für diesen Ring ist bereits eine Beringung in der Datenbank vorhanden." & vbNewLine & vbNewLine &
                                                  "Hinweis: Die Beringung kann sich auch im Papierkorb befinden." & vbNewLine & vbNewLine &
                                                  "Möchten Sie diese Ringnummer dennoch verwenden?",
                                                  _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return False
                End If
            End If
        End If

        Return True
    End Function

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        DialogResult = DialogResult.Cancel

        Call Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        DoSetRingnummer()
    End Sub

    ''' <summary>
    ''' Enter in the Ringnummer field, the footer or the form itself confirms like the OK button;
    ''' e.Handled stops further processing of the key.
    ''' </summary>
    Private Sub txtRingnummer_ControlKeyDown(Sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtRingnummer.ControlKeyDown,
                                                                                                               FormFooterStyle.KeyDown,
                                                                                                               Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                DoSetRingnummer()

                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Closes with OK only after CheckRingnummer passes; the home Beringung series and number saved
    ''' here are the starting point for the next proposal in Shown.
    ''' </summary>
    Private Sub DoSetRingnummer()
        If Not CheckRingnummer() Then Exit Sub

        If IsBeringung And IsHomeZentrale Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingserie_BH",
                                                        FormatGUID_Std(GUID_Ringserie))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastRingnummer_BH",
                                                        Ringnummer)
        End If

        ' The Hochzaehlen choice is stored as "1" or "0" on every OK, not only for a home
        ' Beringung.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseHochzaehlen",
                                                    IIf(IsHochzaehlen, "1", "0"))

        DialogResult = DialogResult.OK

        Call Close()
    End Sub
#End Region

End Class
End Namespace
