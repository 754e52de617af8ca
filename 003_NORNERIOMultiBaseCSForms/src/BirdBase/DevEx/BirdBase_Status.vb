' A user control that shows and edits the status codes of one bird observation in two field
' groups, one for ringing (Beringung) and one for finds (Fund). Only the group that matches
' Fundtyp is visible. RefreshData fills the fields from the observation, and SaveData writes the
' numeric field values back into that same object's ID properties. In edit mode each field becomes
' a combo box whose list CheckCombo builds from the application's ComboBoxDatasets, so Application
' must be set before RefreshData. A short code typed into the find group can fill several find
' fields at once through lookups in tblUserRefList.
Imports System.Text

Imports NORNERIO.MultiBaseCS.BaseClasses

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Namespace BirdBase.DevEx
Public Class BirdBase_Status

    ''' <summary>
    ''' Module id that is passed to StdDataTable only when a field's lookup table is first built.
    ''' </summary>
    Private Const cID_Modul As Integer = 14




#Region " Deklarationen "

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' The record that RefreshData reads and SaveData updates.
    ''' </summary>
    Private _Beobachtung As clsBirdBaseBeobachtung = Nothing
    ''' <summary>
    ''' Read only by the focus handler, which uses it to show the ringing-time quality next to a
    ''' find record.
    ''' </summary>
    Private _Beringung As clsBirdBaseBeobachtung = Nothing
    ''' <summary>
    ''' Controls whether the fields are read-only and also how RefreshData fills them: combo lists
    ''' when editable, plain display texts when not.
    ''' </summary>
    Private _CanEdit As Boolean = False
    ''' <summary>
    ''' Because of this default, a new control starts with the ringing group visible, since the
    ''' constructor calls RefreshFeldsatz.
    ''' </summary>
    Private _Fundtyp As clsEnums.eFundTyp = clsEnums.eFundTyp.Beringung

#End Region



#Region " Konstruktor "

    ''' <summary>
    ''' RefreshFeldsatz runs after InitializeComponent because it needs the designer's layout groups
    ''' to exist.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        RefreshFeldsatz()

    End Sub

#End Region



#Region " Properties "

    <CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    <ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

    <CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    Public Property Beobachtung As clsBirdBaseBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(ByVal Value As clsBirdBaseBeobachtung)
            _Beobachtung = Value
        End Set
    End Property

    <CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    Public Property Beringung As clsBirdBaseBeobachtung
        Get
            Return _Beringung
        End Get
        Set(ByVal Value As clsBirdBaseBeobachtung)
            _Beringung = Value
        End Set
    End Property

    Public Property Fundtyp As clsEnums.eFundTyp
        Get
            Return _Fundtyp
        End Get
        Set(ByVal Value As clsEnums.eFundTyp)
            _Fundtyp = Value
            ' Only swaps which group is visible; field values are not reloaded, so call
            ' RefreshData afterwards to fill the newly shown group.
            RefreshFeldsatz()
        End Set
    End Property

    <CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(ByVal Value As Boolean)
            _CanEdit = Value
            ' Only changes read-only and button state. Fields already filled with display texts
            ' become combo boxes only on the next RefreshData.
            RefreshEnabled()
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Empties the values of all ten fields in both groups but keeps their lookup tables attached,
    ''' so a later CheckCombo reuses each table and only clears the values added to it.
    ''' </summary>
    Public Sub Clear()

        Me.txtBStatus1.Value = ""
        Me.txtBrutstatus.Value = ""
        Me.txtBStatus3.Value = ""
        Me.txtBStatus4.Value = ""
        Me.txtQualitaetBeringung.Value = ""

        Me.txtBrutstatusFund.Value = ""
        Me.txtFundstatus.Value = ""
        Me.txtFundzustand.Value = ""
        Me.txtFundursache.Value = ""
        Me.txtQualitaetFund.Value = ""

    End Sub


    ''' <summary>
    ''' Detaches every lookup table, so the next CheckCombo call on each field builds its table
    ''' again from ComboBoxDatasets.
    ''' </summary>
    Public Sub ClearDataTables()

        Me.txtBStatus1.DataTable = Nothing
        Me.txtBrutstatus.DataTable = Nothing
        Me.txtBStatus3.DataTable = Nothing
        Me.txtBStatus4.DataTable = Nothing
        Me.txtQualitaetBeringung.DataTable = Nothing

        Me.txtBrutstatusFund.DataTable = Nothing
        Me.txtFundstatus.DataTable = Nothing
        Me.txtFundzustand.DataTable = Nothing
        Me.txtFundursache.DataTable = Nothing
        Me.txtQualitaetFund.DataTable = Nothing

    End Sub


    Public Sub ClosePopups()

        Me.txtBStatus1.ClosePopup()
        Me.txtBrutstatus.ClosePopup()
        Me.txtBStatus3.ClosePopup()
        Me.txtBStatus4.ClosePopup()
        Me.txtQualitaetBeringung.ClosePopup()

        Me.txtBrutstatusFund.ClosePopup()
        Me.txtFundstatus.ClosePopup()
        Me.txtFundzustand.ClosePopup()
        Me.txtFundursache.ClosePopup()
        Me.txtQualitaetFund.ClosePopup()

    End Sub

    ''' <summary>
    ''' Always clears first, so with no observation every field ends up empty. In edit mode only the
    ''' visible group is loaded, using the stored IDs. In read-only mode the display texts go into
    ''' the ringing group's fields.
    ''' </summary>
    Public Sub RefreshData()

        Me.Clear()
        If _Beobachtung Is Nothing Then Exit Sub

        If _CanEdit Then

            If IstBeringung() Then

                Me.CheckCombo(Me.txtBStatus1, clsComboBoxDatasets.eComboDatasetTyp.BeringungBStatus1, _Beobachtung.ID_BStatus_1)
                Me.CheckCombo(Me.txtBrutstatus, clsComboBoxDatasets.eComboDatasetTyp.BeringungBStatus2, _Beobachtung.ID_BStatus_2)
                Me.CheckCombo(Me.txtBStatus3, clsComboBoxDatasets.eComboDatasetTyp.BeringungBStatus3, _Beobachtung.ID_BStatus_3)
                Me.CheckCombo(Me.txtBStatus4, clsComboBoxDatasets.eComboDatasetTyp.BeringungBStatus4, _Beobachtung.ID_BStatus_4)
                Me.CheckCombo(Me.txtQualitaetBeringung, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, _Beobachtung.ID_Qualitaet)

            Else

                ' The find group's breeding status uses the same dataset and the same ID_BStatus_2
                ' property as txtBrutstatus, so both groups edit one value.
                Me.CheckCombo(Me.txtBrutstatusFund, clsComboBoxDatasets.eComboDatasetTyp.BeringungBStatus2, _Beobachtung.ID_BStatus_2)

                Me.CheckCombo(Me.txtFundstatus, clsComboBoxDatasets.eComboDatasetTyp.Fundstatus, _Beobachtung.ID_Fundstatus)
                Me.CheckCombo(Me.txtFundzustand, clsComboBoxDatasets.eComboDatasetTyp.Fundzustand, _Beobachtung.ID_Fundzustand)
                Me.CheckCombo(Me.txtFundursache, clsComboBoxDatasets.eComboDatasetTyp.Fundursache, _Beobachtung.ID_Fundursache)
                Me.CheckCombo(Me.txtQualitaetFund, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, _Beobachtung.ID_Qualitaet)

            End If

        Else

            ' NZ turns Nothing into "", so a missing text shows as an empty field.
            Me.txtBStatus1.Value = NZ(_Beobachtung.BStatus1, "")
            Me.txtBrutstatus.Value = NZ(_Beobachtung.Brutstatus, "")
            Me.txtBStatus3.Value = NZ(_Beobachtung.BStatus3, "")
            Me.txtBStatus4.Value = NZ(_Beobachtung.BStatus4, "")
            Me.txtQualitaetBeringung.Value = NZ(_Beobachtung.Qualitaet, "")

        End If

    End Sub


    ''' <summary>
    ''' Writes only the group that matches Fundtyp. A field is written only when its value is
    ''' numeric, so an empty or non-numeric field leaves the stored ID as it was rather than
    ''' resetting it.
    ''' </summary>
    Public Sub SaveData()

        If _Beobachtung Is Nothing Then Exit Sub

        With _Beobachtung

            If Me.IstBeringung() Then

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtBStatus1.Value) Then .ID_BStatus_1 = Me.txtBStatus1.Value
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtBrutstatus.Value) Then .ID_BStatus_2 = Me.txtBrutstatus.Value
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtBStatus3.Value) Then .ID_BStatus_3 = Me.txtBStatus3.Value
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtBStatus4.Value) Then .ID_BStatus_4 = Me.txtBStatus4.Value
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtQualitaetBeringung.Value) Then .ID_Qualitaet = Me.txtQualitaetBeringung.Value

            Else
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtFundstatus.Value) Then .ID_Fundstatus = Me.txtFundstatus.Value
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtBrutstatusFund.Value) Then .ID_BStatus_2 = Me.txtBrutstatusFund.Value
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtFundursache.Value) Then .ID_Fundursache = Me.txtFundursache.Value
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtFundzustand.Value) Then .ID_Fundzustand = Me.txtFundzustand.Value
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtQualitaetFund.Value) Then .ID_Qualitaet = Me.txtQualitaetFund.Value

            End If

        End With

    End Sub


    ''' <summary>
    ''' Applies the same edit state to all ten fields, including those in the hidden group, so
    ''' switching Fundtyp later needs no second call.
    ''' </summary>
    Public Sub RefreshEnabled()

        For Each oFeld As Standard.Controls.DevEx.FilterTextBox In Me.AlleFelder

            oFeld.IsReadOnly = Not _CanEdit
            oFeld.IsButtonEnabled = _CanEdit

        Next

    End Sub


    Private Function IstBeringung() As Boolean

        Return (_Fundtyp = clsEnums.eFundTyp.Beringung)

    End Function


    ''' <summary>
    ''' Builds a new list on every call. A field missing from this list would not follow CanEdit.
    ''' </summary>
    Private Function AlleFelder() As List(Of Standard.Controls.DevEx.FilterTextBox)

        Return New List(Of Standard.Controls.DevEx.FilterTextBox) From
               {
                  Me.txtBStatus1,
                  Me.txtBrutstatus,
                  Me.txtBStatus3,
                  Me.txtBStatus4,
                  Me.txtQualitaetBeringung,
                  Me.txtBrutstatusFund,
                  Me.txtFundstatus,
                  Me.txtFundzustand,
                  Me.txtFundursache,
                  Me.txtQualitaetFund
               }

    End Function


    ''' <summary>
    ''' Exactly one of the two groups is visible at any time. MeldeInhaltshoehe is called only after
    ''' both visibilities have been set.
    ''' </summary>
    Private Sub RefreshFeldsatz()

        Dim isBeringung As Boolean = Me.IstBeringung()

        Me.GruppeBeringung.Visibility = IIf(isBeringung, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)
        Me.GruppeFund.Visibility = IIf(isBeringung, DevExpress.XtraLayout.Utils.LayoutVisibility.Never, DevExpress.XtraLayout.Utils.LayoutVisibility.Always)

        Me.MeldeInhaltshoehe()

    End Sub


    ''' <summary>
    ''' The first call for a field turns it into a combo box and attaches a table from StdDataTable,
    ''' with the display member as its only display column. Later calls reuse that table and call
    ''' ClearValues on it. If sValue is not in the table it is added, so a stored ID still shows.
    ''' Integer arguments arrive converted to strings, so 0 becomes "0".
    ''' </summary>
    Private Sub CheckCombo(ByVal oFeld As Standard.Controls.DevEx.FilterTextBox, ByVal nTyp As clsComboBoxDatasets.eComboDatasetTyp, ByVal sValue As String)

        Dim lstDisplayMember As List(Of String) = New List(Of String)

        ' Without an application no table can be built, so the field keeps the empty value that
        ' Clear gave it.
        If _App Is Nothing Then Exit Sub

        If oFeld.DataTable Is Nothing Then

            lstDisplayMember.Clear()
            lstDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(nTyp))

            With oFeld
                .Type = Standard.Controls.DevEx.FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(nTyp, True, , cID_Modul),
                              _App.NetObjects.ComboBoxDatasets.DisplayMember(nTyp),
                              _App.NetObjects.ComboBoxDatasets.ValueMember(nTyp),
                              lstDisplayMember)
            End With

        Else

            With oFeld
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, nTyp)
            End With

        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(oFeld.DataTable, nTyp, sValue) Then
            With oFeld
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, nTyp, sValue)
            End With
        End If

        With oFeld
            ' The value is assigned only after any pending refresh, so the refresh runs on the
            ' completed table before the value is set.
            If .MustRefresh Then .Refresh()
            .Value = sValue
            .SearchInValueMember = False
            .SearchOnlyDisplayMember = False
            .ExcludeSearchColumns.Add("ID_URef")
        End With

    End Sub


#Region "Event"

    <CodeAnalysis.SuppressMessage("Performance", "CA1811:AvoidUncalledPrivateCode")>
    Public Event FeldFokussiert(ByVal Sender As Object, ByVal Hilfetext As String)

    ''' <summary>
    ''' Builds the help text for the focused field and always raises FeldFokussiert, with an empty
    ''' string when there is nothing to say. Text is produced only when the observation's own
    ''' ID_FundTyp is Ablesung or Fremdkontrolle, a ringing record is set, and the sender is
    ''' txtQualitaetFund.
    ''' </summary>
    Private Sub Eingabe_GotFocusEx(ByVal Sender As Object) Handles txtBStatus1.GotFocusEx,
                                                                   txtBrutstatus.GotFocusEx,
                                                                   txtBStatus3.GotFocusEx,
                                                                   txtBStatus4.GotFocusEx,
                                                                   txtQualitaetBeringung.GotFocusEx,
                                                                   txtBrutstatusFund.GotFocusEx,
                                                                   txtFundstatus.GotFocusEx,
                                                                   txtFundzustand.GotFocusEx,
                                                                   txtFundursache.GotFocusEx,
                                                                   txtQualitaetFund.GotFocusEx

        Dim sbInhalt As StringBuilder = New StringBuilder
        Dim sWert As String = ""

        If _Beobachtung IsNot Nothing Then

            Select Case _Beobachtung.ID_FundTyp

                Case clsEnums.eFundTyp.Ablesung, clsEnums.eFundTyp.Fremdkontrolle

                    If _Beringung IsNot Nothing Then

                        If Sender Is txtQualitaetFund Then sWert = NZ(_Beringung.Qualitaet, "")

                        ' For other senders sWert is still "", so the placeholder is assigned here
                        ' as well, but it is appended only for txtQualitaetFund.
                        If sWert.Trim = "" Then sWert = "- keine Auswahl -"

                        If Sender Is txtQualitaetFund Then

                            sbInhalt.Append("Wert bei Beringung: ")
                            sbInhalt.Append(sWert)

                        End If

                    End If

                Case Else

            End Select

        End If

        RaiseEvent FeldFokussiert(Sender, sbInhalt.ToString)

    End Sub

#End Region


#Region "Kontroll-FilterTextBox"

    ''' <summary>
    ''' The shortcut dialog opens only when plain Enter (without Ctrl) is pressed in edit mode, with
    ''' the popup closed and the field holding "0".
    ''' </summary>
    Private Sub txtBrutstatusFund_ControlKeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs) Handles txtBrutstatusFund.ControlKeyDown

        If Not e.KeyCode = Keys.Enter Then Exit Sub
        If e.Control Then Exit Sub
        If Not _CanEdit Then Exit Sub
        If Me.txtBrutstatusFund.IsPopupOpen Then Exit Sub

        If NZ(txtBrutstatusFund.Value, "") = "0" Then

            Me.StatusAusKuerzelUebernehmen()
            ' Marks the key as handled so the text box does not process this Enter itself.
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Each position of the entered code fills one find field. Character one goes to the breeding
    ''' status (list 80), character two to Fundstatus (85) and character three to Fundzustand (73).
    ''' Characters four and five go to Fundursache (72). For example, "ABCD" looks up "A", "B", "C"
    ''' and "0D". A character with no match yields ID 0, which CheckCombo then sets as "0".
    ''' </summary>
    Public Sub StatusAusKuerzelUebernehmen()

        Using frm As Standard.Components.Forms.DevEx.frmInputExt = New Standard.Components.Forms.DevEx.frmInputExt
            Dim strKuerzel As String = ""
            Dim strAdr3 As String = ""
            Dim nID_UF As Integer = 0

            If _App Is Nothing Then Exit Sub

            With frm
                .Width = 450
                .Height = 190
                .HeaderText = "Statusangaben aus Kürzel übernehmen"

                .Caption = "Bitte geben Sie hier den entsprechenden Kürzelwert ein."
                .Text = _App.Version.AppTitle

                .IsShowCaption = True
                .IsShowHeader = True
                .IsSelectOnShow = False

                .IsMultiLine = False
                .IsReadOnly = False

                ' If the dialog is cancelled, strKuerzel stays empty and the method exits below
                ' without changing anything.
                If (.ShowDialog(CType(Me.ParentForm, IWin32Window)) = DialogResult.OK) Then strKuerzel = .Value

            End With

            strKuerzel = strKuerzel.Trim
            If strKuerzel = "" Then Exit Sub

            If strKuerzel.Length > 0 Then

                nID_UF = SchluesselZuKuerzel(80, strKuerzel.Substring(0, 1))
                Me.CheckCombo(Me.txtBrutstatusFund, clsComboBoxDatasets.eComboDatasetTyp.BeringungBStatus2, nID_UF)

            End If

            If strKuerzel.Length > 1 Then

                nID_UF = SchluesselZuKuerzel(85, strKuerzel.Substring(1, 1))
                Me.CheckCombo(Me.txtFundstatus, clsComboBoxDatasets.eComboDatasetTyp.Fundstatus, nID_UF)

            End If

            If strKuerzel.Length > 2 Then

                nID_UF = SchluesselZuKuerzel(73, strKuerzel.Substring(2, 1))
                Me.CheckCombo(Me.txtFundzustand, clsComboBoxDatasets.eComboDatasetTyp.Fundzustand, nID_UF)

            End If

            ' A single fourth character gets a leading zero so it matches two-character codes.
            ' Codes longer than five characters leave strAdr3 empty and set no Fundursache.
            If strKuerzel.Length = 4 Then
                strAdr3 = "0" & strKuerzel.Substring(3, 1)
            ElseIf strKuerzel.Length = 5 Then
                strAdr3 = strKuerzel.Substring(3, 2)
            End If

            If strAdr3.Trim <> "" Then

                nID_UF = SchluesselZuKuerzel(72, strAdr3)
                Me.CheckCombo(Me.txtFundursache, clsComboBoxDatasets.eComboDatasetTyp.Fundursache, nID_UF)

            End If

        End Using

    End Sub


    ''' <summary>
    ''' Returns the ID_URef of the visible row in tblUserRefList whose ID_UF matches and whose
    ''' BirdBase column matches the code, or 0 if there is no such row. Single quotes are doubled so
    ''' the code fits inside the SQL string literal.
    ''' </summary>
    Private Function SchluesselZuKuerzel(ByVal ID_UF As Integer, ByVal Kuerzel As String) As Integer

        Dim sqlWhere As String
        Dim sKuerzel As String = Replace(Kuerzel, "'", "''")

        Select Case _App.Database.DBMS

            Case Enums.eDBMS.SQLServer, Enums.eDBMS.PostgreSQL
                ' On SQL Server and PostgreSQL both sides are uppercased, so the match ignores
                ' letter case.
                sqlWhere = "ID_UF=" & ID_UF & " AND Flag_Visible=1 AND UPPER(BirdBase) LIKE UPPER('" & sKuerzel & "')"

            Case Else
                sqlWhere = "ID_UF=" & ID_UF & " AND Flag_Visible=1 AND BirdBase LIKE '" & sKuerzel & "'"

        End Select

        Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", sqlWhere), 0)

    End Function

#End Region

#Region "Status setzen"

    ''' <summary>
    ''' Lets outside code set the find status. The lookup list is loaded first if the field has none
    ''' yet.
    ''' </summary>
    Public Sub SetzeFundstatus(ByVal ID_Fundstatus As Integer)

        If _App Is Nothing Then Exit Sub

        CheckCombo(Me.txtFundstatus, clsComboBoxDatasets.eComboDatasetTyp.Fundstatus, ID_Fundstatus)

    End Sub

#End Region


#Region "Aktion(en)"

    ''' <summary>
    ''' Used by PruefePflichtfelder to move focus to the first missing required field.
    ''' </summary>
    Public Sub FokusFundzustand()

        txtFundzustand.Focus()

    End Sub


    Public Sub FokusFundursache()

        txtFundursache.Focus()

    End Sub

#End Region


    ''' <summary>
    ''' Ringing records have no required fields here. For find records, Fundzustand and Fundursache
    ''' count as missing when they are empty or "0". HatFokus is passed ByRef so several checks can
    ''' share it and only the first missing field gets focus. For example, with both fields empty
    ''' and HatFokus False, the result is two messages, focus moves to Fundzustand, and HatFokus
    ''' becomes True.
    ''' </summary>
    Public Function PruefePflichtfelder(ByRef HatFokus As Boolean) As List(Of String)

        Dim lstMeldungen As List(Of String) = New List(Of String)

        If IstBeringung() Then Return lstMeldungen

        If Feldwert(Me.txtFundzustand) = "" OrElse
           Feldwert(Me.txtFundzustand) = "0" Then

            lstMeldungen.Add("Bitte geben Sie einen Fundzustand an.")
            If Not HatFokus Then
                FokusFundzustand()
                HatFokus = True
            End If

        End If

        If Feldwert(Me.txtFundursache) = "" OrElse
           Feldwert(Me.txtFundursache) = "0" Then

            lstMeldungen.Add("Bitte geben Sie eine Fundursache an.")
            If Not HatFokus Then
                FokusFundursache()
                HatFokus = True
            End If

        End If

        Return lstMeldungen

    End Function

    ''' <summary>
    ''' Maps Nothing and whitespace-only values to "", so both count as empty in the required-field
    ''' checks.
    ''' </summary>
    Private Function Feldwert(ByVal oFeld As Standard.Controls.DevEx.FilterTextBox) As String

        Return NZ(oFeld.Value, "").Trim

    End Function

End Class
End Namespace
