' A dialog for entering a ring-number range: the user picks a Zentrale, then a Ringserie of that
' Zentrale, then a first and an optional last ring number, and the caller reads the result from
' RingnummerData after the dialog closes with OK. On Shown, FillZentralen loads the centre list,
' filtered by IsHomeZentrale. A change of centre calls FillRingserien, which queries tblRingserien
' and adds fixed choice rows. RefreshButtons unlocks the ring-number fields only once both a
' centre and a series GUID are set. _IsFormInit keeps the lists from being rebuilt on every Shown
' until Application, IsHomeZentrale or IsIncludeVerweisZentralen changes.
Imports System.Linq
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx

Namespace BirdBase.DevEx
Public Class frmCreateNestverweise
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Module ID, passed to the combo dataset loader for centres and used as the ID_AddIn filter in
    ''' both ring-series queries.
    ''' </summary>
    Private Const cID_Modul As Integer = 14

    ''' <summary>
    ''' Application object; every database query and centre lookup in this form goes through it, so
    ''' it must be set before the form is shown.
    ''' </summary>
    Private _App As MultiBaseCS.BaseClasses.clsApplication
    Private _Functions As MultiBaseCS.BaseClasses.clsBirdBaseFunctions
    ''' <summary>
    ''' True once Shown has filled the centre list; cleared by the Application, IsHomeZentrale and
    ''' IsIncludeVerweisZentralen setters so the next Shown rebuilds the lists.
    ''' </summary>
    Private _IsFormInit As Boolean
    ''' <summary>
    ''' Chooses home centres (True, the constructor default) or all other current centres, and with
    ''' that the query and fixed rows used for ring series.
    ''' </summary>
    Private _IsHomeZentrale As Boolean
    Private _IsIncludeVerweisZentralen As Boolean


    ''' <summary>Funktionsklasse</summary>
    Private ReadOnly Property Functions As MultiBaseCS.BaseClasses.clsBirdBaseFunctions
        Get
            ' Created on first use from whatever _App holds at that moment.
            If _Functions Is Nothing Then
                _Functions = New MultiBaseCS.BaseClasses.clsBirdBaseFunctions(_App)
            End If

            Return _Functions
        End Get
    End Property

    ''' <summary>
    ''' Builds one ring-number object per entry, each with the centre GUID and the series display
    ''' text. Start "100" and end "103" give four entries (100 to 103 inclusive). Start "100" with a
    ''' blank end gives one entry, because RingnummerEnde falls back to the start. Start "20" and
    ''' end "10" give an empty list. A non-numeric start gives a single entry with the trimmed text,
    ''' and a blank start gives an empty list.
    ''' </summary>
    Public ReadOnly Property RingnummerData As List(Of MultiBaseCS.BaseClasses.clsBirdBaseRingnummer)
        Get
            Dim lList As List(Of MultiBaseCS.BaseClasses.clsBirdBaseRingnummer)
            Dim lRingnummer As MultiBaseCS.BaseClasses.clsBirdBaseRingnummer
            Dim i As Integer

            lList = New List(Of MultiBaseCS.BaseClasses.clsBirdBaseRingnummer)

            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(RingnummerStart) And Standard.BaseClasses.clsGlobalFunctions.IsNumber(RingnummerEnde) Then
                If CInt(RingnummerStart) > CInt(RingnummerEnde) Then
                    Return lList
                End If

                ' The string bounds are converted to Integer for the loop, and both ends are
                ' included.
                For i = RingnummerStart To RingnummerEnde
                    lRingnummer = New MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
                    lRingnummer.SetData(GUID_Zentrale, Ringserie, i)

                    lList.Add(lRingnummer)
                Next
            Else
                ' The non-numeric path keeps the ring number as text, so letters and mixed values
                ' survive as one entry.
                If RingnummerStart.Trim() <> "" Then
                    lRingnummer = New MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
                    lRingnummer.SetData(GUID_Zentrale, Ringserie, RingnummerStart.Trim)

                    lList.Add(lRingnummer)
                End If
            End If

            Return lList

        End Get
    End Property

    ''' <summary>Ringnummer Start</summary>
    Private ReadOnly Property RingnummerStart As String
        Get
            Return txtRingnummerStart.Value.Trim()
        End Get
    End Property

    ''' <summary>Ringnummer Ende</summary>
    Private ReadOnly Property RingnummerEnde As String
        Get
            ' A blank last number falls back to the first, so a single number is handled as a
            ' one-element range in RingnummerData and in the OK checks.
            If txtRingnummerEnde.Value.Trim() = "" Then
                Return txtRingnummerStart.Value.Trim()
            Else
                Return txtRingnummerEnde.Value
            End If
        End Get
    End Property

    Private ReadOnly Property GUID_Zentrale As String
        Get
            ' GUID of the selected centre as a string, or an empty string when the control has no
            ' value; FillRingserien and RefreshButtons test it with GUID_Empty.
            Return If(Me.txtZentrale.Value?.ToString(), "")
        End Get
    End Property

    ''' <summary>Zentrale</summary>
    Private ReadOnly Property Zentrale As String
        Get
            Return _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale
        End Get
    End Property

    ''' <summary>Ringserie</summary>
    Private ReadOnly Property Ringserie As String
        Get
            ' Display text of the series, not its GUID; this text is what RingnummerData passes to
            ' SetData.
            Return txtRingserie.Text
        End Get
    End Property

    ''' <summary>
    ''' Selected series GUID; RefreshButtons uses it only to decide whether the ring-number fields
    ''' are editable.
    ''' </summary>
    Private ReadOnly Property GUID_Ringserie As String
        Get
            Return If(Me.txtRingserie.Value?.ToString(), "")
        End Get
    End Property

    ''' <summary>Applikationsobjekt</summary>
    Public Property Application As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As MultiBaseCS.BaseClasses.clsApplication)
            _App = value
            ' A new application object can mean different cached data, so the lists are rebuilt on
            ' the next Shown.
            _IsFormInit = False
        End Set
    End Property

    ''' <summary>Alias-Zentralencode mit überprüfen</summary>
    Public Property IsIncludeVerweisZentralen As Boolean
        Get
            Return _IsIncludeVerweisZentralen
        End Get
        Set(ByVal value As Boolean)
            ' An unchanged value exits early, so setting the same flag again does not force the
            ' lists to be refilled.
            If _IsIncludeVerweisZentralen = value Then
                Exit Property
            End If

            _IsIncludeVerweisZentralen = value
            _IsFormInit = False
        End Set
    End Property

    Public Property IsHomeZentrale As Boolean
        Get
            Return _IsHomeZentrale
        End Get
        Set(ByVal value As Boolean)
            If _IsHomeZentrale = value Then
                Exit Property
            End If

            _IsHomeZentrale = value
            _IsFormInit = False
        End Set
    End Property

    ''' <summary>
    ''' Used only as the leading text of the dialog title set in Shown.
    ''' </summary>
    Property Verweisart As String = "Nestverweise"

    ''' <summary>
    ''' The fields are reset before InitializeComponent, and Application is assigned afterwards
    ''' through the property, which also clears _IsFormInit.
    ''' </summary>
    Public Sub New(ByVal Application As MultiBaseCS.BaseClasses.clsApplication)
        _App = Nothing
        _Functions = Nothing
        _IsFormInit = False
        _IsHomeZentrale = True
        _IsIncludeVerweisZentralen = False

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Programmcode nach InitializeComponent() hinzufügen.
        Me.Application = Application

    End Sub

    Private Sub frmCreateNestverweise_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Root.Text = Verweisart & " hinzufügen " & CStr(IIf(IsHomeZentrale, "(Heimatzentrale)", "(Ausland)"))

        ' If the cached centre dataset has been dropped, the form is rebuilt even though it was
        ' already initialised.
        If _App.NetObjects.ComboBoxDatasets.InCache(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zentrale) = False Then
            _IsFormInit = False
        End If

        If _IsFormInit = True Then
            Exit Sub
        End If

        Me.FillZentralen()
        Me.RefreshButtons()

        _IsFormInit = True

    End Sub

    ''' <summary>
    ''' Every change of centre reloads the series list, which also sets a default series and may
    ''' clear the ring numbers.
    ''' </summary>
    Private Sub txtZentrale_ValueChanged(ByVal Sender As Object) Handles txtZentrale.ValueChanged
        FillRingserien()
    End Sub

    ''' <summary>
    ''' Picking or clearing a series decides whether the ring-number fields are editable.
    ''' </summary>
    Private Sub txtRingserie_ValueChanged(ByVal Sender As Object) Handles txtRingserie.ValueChanged
        Me.RefreshButtons()
    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Validation order: a non-numeric first number is accepted only when it equals the last number
    ''' ("A12" with a blank end passes). A differing last number must be numeric and not below the
    ''' first. Start "20" with end "10" is rejected, and start "10" with end "10" skips the range
    ''' checks.
    ''' </summary>
    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(RingnummerStart) = False Then
            If RingnummerStart.Trim() <> RingnummerEnde.Trim() Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige erste Ringnummer", "Bitte geben Sie eine gültige (numerische) erste Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Me.txtRingnummerStart.Focus()
                Exit Sub
            End If
        End If

        ' Blank only when the first number is blank too, because of the fallback; the dialog then
        ' closes with OK and RingnummerData is empty.
        If RingnummerEnde.Trim() <> "" Then
            If RingnummerStart.Trim() <> RingnummerEnde.Trim() Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(RingnummerEnde) = False Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige letzte Ringnummer", "Bitte geben Sie eine gültige (numerische) letzte Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.txtRingnummerEnde.Focus()
                    Exit Sub
                End If

                ' The first number is numeric here, because a non-numeric one that differs from
                ' the end already exited above.
                If CInt(RingnummerStart) > CInt(RingnummerEnde) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Ringnummernbereich", "Bitte geben Sie einen gültigen Ringnummernbereich an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.txtRingnummerStart.Focus()
                    Exit Sub
                End If
            End If
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>Zentralen auffüllen</summary>
    Private Sub FillZentralen()

        Dim lKeys As List(Of String)
        Dim lFilter As String
        Dim lTable As DataTable
        Dim lCodeZentrale As String

        lKeys = New List(Of String)

        lFilter = ""
        ' Home mode lists only current home centres; the other mode lists current centres whose
        ' home flag is 0 or NULL.
        If IsHomeZentrale Then
            lFilter = "(Flag_HomeZentrale=1 AND Flag_Aktuell=1)"
        Else
            lFilter = "((Flag_HomeZentrale IS NULL OR Flag_HomeZentrale=0) AND Flag_Aktuell=1)"
        End If
        lTable = _App.NetObjects.ComboBoxDatasets.StdDataTable(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zentrale, True, 0, cID_Modul, lFilter, "")

        ' GUID of the home centre, looked up from its code, and preselected in home mode.
        lCodeZentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_App.NetObjects.BirdBaseZentralen.HomeZentrale).GUID_Zentrale

        lKeys.Clear()
        ' The centre display column is the only key the filter box searches on.
        lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zentrale))

        With txtZentrale
            .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Filter
            .OwnerForm = Me.ParentForm
            .AddDataTable(lTable, _App.NetObjects.ComboBoxDatasets.DisplayMember(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zentrale), _App.NetObjects.ComboBoxDatasets.ValueMember(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zentrale), lKeys)
            If .MustRefresh = True Then
                .Refresh()
            End If
        End With

        ' Home mode preselects the home centre and loads its series directly. Otherwise the value
        ' is the empty GUID, so RefreshButtons locks the series and ring-number fields until a
        ' centre is chosen.
        If IsHomeZentrale Then
            txtZentrale.Value = lCodeZentrale
            Me.FillRingserien()
        Else
            txtZentrale.Value = Guid.Empty.ToString
        End If

        Me.RefreshButtons()

    End Sub

    ''' <summary>Ringserie auffüllen</summary>
    Private Sub FillRingserien()

        Dim lSQL As New System.Text.StringBuilder
        Dim lKeys As New List(Of String)
        Dim lZentraleHominID As String
        Dim lTable As DataTable = Nothing

        Dim lRow, lRow_RU, lRow_KA As DataRow
        Dim lDefaultKey As String

        lDefaultKey = Guid.Empty.ToString

        ' The previous series table is disposed before a new one is built, so repeated centre
        ' changes do not keep old tables attached.
        If Me.txtRingserie.DataTable Is Nothing = False Then
            Me.txtRingserie.DataTable?.Dispose()
            Me.txtRingserie.DataTable = Nothing
        End If

        ' With no centre chosen there is nothing to query, so the fields are only locked and the
        ' method returns.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Zentrale) Then
            Me.RefreshButtons()
            Exit Sub
        End If

        ' The alias string, optionally widened by the Verweis centres, is inserted directly into
        ' the IN clause of the queries below.
        If IsIncludeVerweisZentralen = True Then
            lZentraleHominID = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(Me.GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
        Else
            lZentraleHominID = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(Me.GUID_Zentrale).Zentrale_Alias_InSQL(True)
        End If

        If IsHomeZentrale Then
            lSQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
            lSQL.Append("FROM tblRingserien ")
            lSQL.Append($"WHERE Flag_Deleted=0 AND Zentrale IN ({lZentraleHominID.Trim()}) AND ID_AddIn={cID_Modul}")
            lTable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, lSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            ' A placeholder row with the empty GUID sits at index 0 and is the default
            ' (lDefaultKey), so in home mode no series is selected at first.
            lRow = lTable.NewRow
            With lRow
                .Item("Ringserie") = "- keine Auswahl -"
                .Item("GUID_Ringserie") = Guid.Empty.ToString
            End With
            lTable.Rows.InsertAt(lRow, 0)
        Else

            '2023-03-27: In der K.A.-Heimatzentrale kann Verweisringserie K.A. haben
            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen = True Then
                lSQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                lSQL.Append("FROM tblRingserien ")
                ' The query returns no rows and serves only to get the column layout for the fixed
                ' rows added below.
                lSQL.Append("WHERE 1=0")
                lTable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, lSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            Else
                lSQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                lSQL.Append("FROM tblRingserien ")
                lSQL.Append($"WHERE Flag_Deleted=0 AND Zentrale IN ({lZentraleHominID.Trim()}) AND ID_AddIn={cID_Modul}")
                lTable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, lSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            End If

            ' Each row is inserted at index 0, so the final order is K.A. (if enabled), R.U., the
            ' placeholder, then any queried series.
            lRow = lTable.NewRow
            With lRow
                .Item("Ringserie") = "- keine Auswahl -"
                .Item("GUID_Ringserie") = Guid.Empty.ToString
            End With
            lTable.Rows.InsertAt(lRow, 0)

            lRow_RU = lTable.NewRow
            With lRow_RU
                .Item("Ringserie") = "R.U."
                .Item("GUID_Ringserie") = "{69F15680-980A-45A3-8EA3-497A49FF0F75}"
            End With
            lTable.Rows.InsertAt(lRow_RU, 0)

            '2023-03-27: In der K.A.-Heimatzentrale kann Verweisringserie K.A. haben
            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                lRow_KA = lTable.NewRow
                With lRow_KA
                    .Item("Ringserie") = "K.A."
                    .Item("GUID_Ringserie") = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
                End With
                lTable.Rows.InsertAt(lRow_KA, 0)
                ' With this option, K.A. is preselected, so the ring-number fields can be used
                ' right away.
                lDefaultKey = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
            Else
                ' Without the option, no series is preselected and the user must choose one.
                lDefaultKey = ""
            End If
        End If

        lKeys.Add("Ringserie")

        With Me.txtRingserie
            .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Filter
            .IsReadOnly = False
            .OwnerForm = Me.ParentForm
            .AddDataTable(lTable, "Ringserie", "GUID_Ringserie", lKeys)
            If .MustRefresh = True Then
                .Refresh()
            End If
            .Value = lDefaultKey

            ' Home mode clears both ring numbers and focuses the series. With the K.A. option the
            ' numbers are cleared and the first number is focused, since a series is already set;
            ' otherwise only the series gets focus.
            If IsHomeZentrale Then
                txtRingnummerStart.Value = ""
                txtRingnummerEnde.Value = ""
                txtRingserie.Focus()
            Else

                '2023-03-27: In der K.A.-Heimatzentrale kann Verweisringserie K.A. haben
                If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                    txtRingnummerStart.Value = ""
                    txtRingnummerEnde.Value = ""
                    txtRingnummerStart.Focus()
                Else
                    txtRingserie.Focus()
                End If
            End If

            Me.RefreshButtons()
        End With

    End Sub


    ''' <summary>
    ''' Two-level lock: with no centre, the series and both ring numbers are cleared and read-only.
    ''' With a centre but an empty series GUID, only the ring numbers are cleared and locked. Once
    ''' both are set, the ring numbers become editable, and the series stays in whatever state
    ''' FillRingserien left it.
    ''' </summary>
    Private Sub RefreshButtons()
        If Standard.Components.clsGlobalFunctions.GUID_Empty(Me.GUID_Zentrale) Then
            Me.txtRingserie.IsReadOnly = True
            Me.txtRingserie.Value = ""
            Me.txtRingnummerEnde.IsReadOnly = True
            Me.txtRingnummerEnde.Value = ""
            Me.txtRingnummerStart.IsReadOnly = True
            Me.txtRingnummerStart.Value = ""
        Else

            If Standard.Components.clsGlobalFunctions.GUID_Empty(Me.GUID_Ringserie) Then
                Me.txtRingnummerEnde.IsReadOnly = True
                Me.txtRingnummerEnde.Value = ""
                Me.txtRingnummerStart.IsReadOnly = True
                Me.txtRingnummerStart.Value = ""
            Else
                Me.txtRingnummerEnde.IsReadOnly = False
                Me.txtRingnummerStart.IsReadOnly = False
            End If

        End If
    End Sub


End Class


End Namespace
