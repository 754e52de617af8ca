' A user control that edits a bird observation's special marking: a free-text code, plus two
' lookup fields for its kind and its content. The host sets Application, Beobachtung, Beringung
' and CanEdit, then calls RefreshData to fill the fields and SaveData to write them back into the
' Beobachtung object. Setting Application creates a header button that copies the marking from the
' ringing record into the fields. That button is enabled only when both records are present,
' editing is allowed and the find type is not Beringung_Wlk_Melden. When a field gains focus, the
' FeldFokussiert event passes a help text with the ringing value for public finds and readings.
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Namespace BirdBase.DevEx
Public Class BirdBase_Sonderkennzeichen

    Public Sub New()
        Me.InitializeComponent()

        ' Characters typed into the code field are converted to upper case.
        Me.txtSonderkennzeichen.CharacterCasing = CharacterCasing.Upper
    End Sub

#Region " Eigenschaften. "
    '=========================================================================
    ' Eigenschaften.
    '=========================================================================

    Private Const cID_Modul As Integer = 14
    Private _App As clsApplication = Nothing
    Private _Beobachtung As clsBirdBaseBeobachtung = Nothing
    ''' <summary>
    ''' The ringing record is only read here, as the source for copying and as the reference value
    ''' for the help text.
    ''' </summary>
    Private _Beringung As clsBirdBaseBeobachtung = Nothing
    Private _CanEdit As Boolean = False
    ''' <summary>
    ''' Created once by CreateHeaderButtons; while it is Nothing, RefreshHeaderButtons does nothing.
    ''' </summary>
    Private _cmdKopieren As GroupBoxButton = Nothing

    <System.ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set
            _App = Value
            ' Repeated assignments add no second button, because CreateHeaderButtons exits once
            ' the button exists; assigning Nothing keeps an existing button.
            If _App IsNot Nothing Then CreateHeaderButtons()
        End Set
    End Property

    Public Property Beobachtung() As clsBirdBaseBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set
            ' Assigning a record neither refills the fields nor updates the button state; call
            ' RefreshData afterwards.
            _Beobachtung = Value
        End Set
    End Property

    Public Property Beringung() As clsBirdBaseBeobachtung
        Get
            Return _Beringung
        End Get
        Set
            _Beringung = Value
        End Set
    End Property

    Public Property CanEdit() As Boolean
        Get
            Return _CanEdit
        End Get
        Set
            _CanEdit = Value
            ' The read-only state changes at once, but whether the lookup fields hold IDs or
            ' display text changes only on the next RefreshData.
            RefreshEnabled()
        End Set
    End Property

#End Region

#Region " Methoden. "
    '=========================================================================
    ' Methoden.
    '=========================================================================

    Public Sub Clear()
        txtSonderkennzeichen.Value = ""
        txtSonderkennzeichenArt.Value = ""
        txtSonderkennzeichenInhalt.Value = ""
    End Sub

    ''' <summary>
    ''' Without tables, the next CheckCombo call rebuilds them from StdDataTable instead of clearing
    ''' and reusing the existing ones.
    ''' </summary>
    Public Sub ClearDataTables()
        txtSonderkennzeichenArt.DataTable = Nothing
        txtSonderkennzeichenInhalt.DataTable = Nothing
    End Sub

    Public Sub ClosePopups()
        txtSonderkennzeichenArt.ClosePopup(False)
        txtSonderkennzeichenInhalt.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' Clearing first means that with no observation all three fields stay empty. In edit mode the
    ''' lookup fields receive IDs through CheckCombo so the stored entry can be selected; in
    ''' read-only mode they show the German display text directly and no lookup table is loaded.
    ''' </summary>
    Public Sub RefreshData()
        Clear()

        If _Beobachtung Is Nothing Then Exit Sub

        txtSonderkennzeichen.Value = CStr(NZ(_Beobachtung.Sonderkennzeichen, ""))
        If _CanEdit Then
            CheckCombo(txtSonderkennzeichenArt, CStr(_Beobachtung.ID_ArtSonderkennzeichen))
            CheckCombo(txtSonderkennzeichenInhalt, CStr(_Beobachtung.ID_InhaltSonderkennzeichen))
        Else
            txtSonderkennzeichenArt.Value = CStr(NZ(_Beobachtung.SonderkennzeichenArt(eSprache.Deutsch), ""))
            txtSonderkennzeichenInhalt.Value = CStr(NZ(_Beobachtung.SonderkennzeichenInhalt(eSprache.Deutsch), ""))
        End If
        RefreshHeaderButtons()
    End Sub

    ''' <summary>
    ''' The code is trimmed before it is stored. An ID is written back only when its field holds a
    ''' number, so an empty field leaves the ID already on the object unchanged instead of clearing
    ''' it.
    ''' </summary>
    Public Sub SaveData()
        If _Beobachtung Is Nothing Then Exit Sub

        With _Beobachtung
            .Sonderkennzeichen = txtSonderkennzeichen.Value.Trim
            If IsNumber(txtSonderkennzeichenArt.Value) Then .ID_ArtSonderkennzeichen = CInt(txtSonderkennzeichenArt.Value)
            If IsNumber(txtSonderkennzeichenInhalt.Value) Then .ID_InhaltSonderkennzeichen = CInt(txtSonderkennzeichenInhalt.Value)
        End With
    End Sub

    ''' <summary>
    ''' The code field only becomes read-only; the two lookup fields also lose their button.
    ''' </summary>
    Public Sub RefreshEnabled()
        txtSonderkennzeichenArt.IsReadOnly = Not _CanEdit
        txtSonderkennzeichenArt.IsButtonEnabled = _CanEdit
        txtSonderkennzeichenInhalt.IsReadOnly = Not _CanEdit
        txtSonderkennzeichenInhalt.IsButtonEnabled = _CanEdit
        txtSonderkennzeichen.IsReadOnly = Not _CanEdit

        RefreshHeaderButtons()
    End Sub

    Private Sub CreateHeaderButtons()
        If _cmdKopieren IsNot Nothing Then Exit Sub

        _cmdKopieren = NeuerKopfknopf("Angaben aus der Beringung übernehmen", eIcons16.Kopieren)
        ' Any header buttons already on Root are removed, so the copy button is the only custom
        ' one, and the click handler is attached only once because of the guard above.
        Root.CustomHeaderButtons.Clear()
        Root.CustomHeaderButtons.Add(_cmdKopieren)
        AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

        RefreshHeaderButtons()
    End Sub

    Private Function NeuerKopfknopf(ByVal sToolTip As String, ByVal nIcon As eIcons16) As GroupBoxButton
        Dim c As New GroupBoxButton
        With c
            .Caption = sToolTip
            ' Depends on _App, which is set before CreateHeaderButtons runs.
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
            .ToolTip = sToolTip
            ' The caption equals the tooltip, but only the icon is shown.
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With
        Return c
    End Function

    Private Sub RefreshHeaderButtons()
        If _cmdKopieren Is Nothing Then Exit Sub

        ' For example, with both records present and CanEdit True, an observation of find type
        ' Beringung_Wlk_Melden still gets a disabled button.
        _cmdKopieren.Enabled = (_Beobachtung IsNot Nothing AndAlso _Beringung IsNot Nothing AndAlso _Beobachtung.ID_FundTyp <> clsEnums.eFundTyp.Beringung_Wlk_Melden AndAlso _CanEdit)
    End Sub

    Private Sub HeaderButton_Click(ByVal sender As Object, ByVal e As BaseButtonEventArgs)
        ' Events without a button and clicks on other buttons are ignored.
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

        If e.Button Is _cmdKopieren Then CopySonderkennzeichen()
    End Sub

    ''' <summary>
    ''' Repeats the button's enabling conditions, so a direct call obeys the same rules. Only the
    ''' fields change; SaveData must follow to write them into the observation.
    ''' </summary>
    Public Sub CopySonderkennzeichen()
        If Not _CanEdit Then Exit Sub
        If _Beobachtung Is Nothing OrElse _Beringung Is Nothing Then Exit Sub
        If _Beobachtung.ID_FundTyp = eFundTyp.Beringung_Wlk_Melden Then Exit Sub

        ' If the ringing ID converts to an empty string, CheckCombo falls back to the
        ' observation's own ID.
        CheckCombo(txtSonderkennzeichenArt, CStr(_Beringung.ID_ArtSonderkennzeichen))
        CheckCombo(txtSonderkennzeichenInhalt, CStr(_Beringung.ID_InhaltSonderkennzeichen))
        ' Assigned without the NZ fallback that RefreshData uses.
        txtSonderkennzeichen.Value = _Beringung.Sonderkennzeichen
    End Sub

    ''' <summary>
    ''' Loads a lookup table on first use, or clears the values of the existing one, then makes sure
    ''' the wanted value is in the table and selects it. An empty sValue defaults to the
    ''' observation's stored ID, and nothing happens without an application or an observation.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, Optional ByVal sValue As String = "")
        Dim Fields As New List(Of String)

        If _App Is Nothing OrElse _Beobachtung Is Nothing Then Exit Sub

        If Control Is txtSonderkennzeichenArt Then
            If sValue = "" Then sValue = CStr(_Beobachtung.ID_ArtSonderkennzeichen)
            If txtSonderkennzeichenArt.DataTable Is Nothing Then
                Fields.Clear()
                Fields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeArt))

                With txtSonderkennzeichenArt
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.KeineAuswahl
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeArt, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeArt), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeArt), Fields)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeArt)
            End If
            ' If ContainsValue reports the value missing, it is added before Value is set below.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeArt, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeArt, sValue)
            If txtSonderkennzeichenArt.MustRefresh Then txtSonderkennzeichenArt.Refresh()
            txtSonderkennzeichenArt.Value = sValue
            With txtSonderkennzeichenArt
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
                .ExcludeSearchColumns.Add("ID_URef")
            End With
        End If

        ' A separate If rather than ElseIf; since Control can match only one field, at most one
        ' block runs.
        If Control Is txtSonderkennzeichenInhalt Then
            If sValue = "" Then sValue = CStr(_Beobachtung.ID_InhaltSonderkennzeichen)
            If txtSonderkennzeichenInhalt.DataTable Is Nothing Then
                Fields.Clear()
                Fields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeInhalt))

                With txtSonderkennzeichenInhalt
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.KeineAuswahl
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeInhalt, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeInhalt), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeInhalt), Fields)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeInhalt)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeInhalt, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBaseSonderRingeInhalt, sValue)
            If txtSonderkennzeichenInhalt.MustRefresh Then txtSonderkennzeichenInhalt.Refresh()
            txtSonderkennzeichenInhalt.Value = sValue
            With txtSonderkennzeichenInhalt
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
                .ExcludeSearchColumns.Add("ID_URef")
            End With
        End If
    End Sub

    ''' <summary>
    ''' A help text is built only for public finds and public readings that have a ringing record;
    ''' in every other case an empty string is raised, which lets the listener clear earlier help.
    ''' </summary>
    Private Sub Eingabe_GotFocusEx(ByVal Sender As Object) Handles txtSonderkennzeichen.GotFocusEx, txtSonderkennzeichenArt.GotFocusEx, txtSonderkennzeichenInhalt.GotFocusEx
        Dim sbHilfe As New System.Text.StringBuilder
        Dim sValue As String = ""
        Dim bSuppressDefaultText As Boolean = True

        If _Beobachtung IsNot Nothing Then
            Select Case _Beobachtung.ID_FundTyp
                Case eFundTyp.Oeffentlicher_Fund, eFundTyp.Oeffentliche_Ablesung

                    If _Beringung IsNot Nothing Then
                        If Sender Is txtSonderkennzeichen Then
                            sValue = CStr(NZ(_Beringung.Sonderkennzeichen, ""))
                            bSuppressDefaultText = False
                        End If
                        If Sender Is txtSonderkennzeichenArt Then sValue = _Beringung.SonderkennzeichenArt(eSprache.Deutsch)
                        If Sender Is txtSonderkennzeichenInhalt Then sValue = _Beringung.SonderkennzeichenInhalt(eSprache.Deutsch)
                        ' For the kind and content fields an empty ringing value is shown as "-
                        ' keine Auswahl -". For the code field bSuppressDefaultText is False, so a
                        ' missing ringing code gives sValue "" and no help text.
                        If bSuppressDefaultText And sValue.Trim = "" Then sValue = "- keine Auswahl -"
                        If sValue.Trim <> "" Then
                            sbHilfe.Append("Wert bei Beringung: ")
                            sbHilfe.Append(sValue)
                        End If
                    End If

            End Select
        End If

        ' Raised on every focus change, even when the help text is empty.
        RaiseEvent FeldFokussiert(Sender, sbHilfe.ToString)
    End Sub

#End Region

#Region " Ereignisse. "
    '=========================================================================
    ' Ereignisse.
    '=========================================================================

    Public Event FeldFokussiert(ByVal Sender As Object, ByVal Hilfetext As String)

#End Region

End Class
End Namespace
