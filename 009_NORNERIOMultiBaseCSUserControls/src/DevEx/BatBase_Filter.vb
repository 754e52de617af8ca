' A filter panel for observation lists: combo boxes for sort order, filter mode, observer,
' location and species, whose selections are read and written through the Filter_* and Sort_Modus
' properties. A caller first sets Application and then calls FillCombos, which loads the lists
' from the application's combo datasets and seeds them from the private fields. SetFilter passes
' the current selections to a clsBatBaseBeobachtungen. If that object reports a non-zero
' CountFilterProperies, SetFilter sets Filter_Enabled and raises SetNewFilter. ClearFilter and
' DisableFilter also reset Filter_Enabled and raise SetNewFilter, and sort changes raise
' SortModusChanged, except while FillCombos is running.
Namespace DevEx
Public Class BatBase_Filter
    Inherits Standard.Controls.DevEx.ctlBase

#Region "Konstanten"


    ''' <summary>
    ''' Enthält die Modulnummer dieses Moduls (Mus_cID_Modul).
    ''' </summary>
    Private Const cID_Modul As Integer = 13
#End Region

#Region "Globale Variablen"
    ''' <summary>
    ''' Enthält die Instanz der clsApp. Kann über die Eigenschaft clsApplication gesetzt werden.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Holds which species name is shown; the ArtDisplayModus setter turns it into the display
    ''' column of cboArt.
    ''' </summary>
    Private _ArtDisplayModus As BaseClasses.clsEnums.eArtDisplayModus = BaseClasses.clsEnums.eArtDisplayModus.ArtDeutsch

    ''' <summary>
    ''' True only while FillCombos fills the lists, so that values set in code there do not raise
    ''' SortModusChanged through cboSortModus_ValueChanged.
    ''' </summary>
    Private _IsLoadingInProgress As Boolean = False
    ''' <summary>
    ''' These fields only seed the combos in FillCombos; the public Filter_* properties read and
    ''' write the combos themselves, not these fields.
    ''' </summary>
    Private _Filter_Modus As BaseClasses.clsEnums.eBatBaseFilterModus = BaseClasses.clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
    Private _Filter_GUID_Beobachter As String = ""
    Private _Filter_GUID_Ort As String = ""
    Private _Filter_ID_Art As Integer = 0

#End Region

#Region "Events"
    ''' <summary>
    ''' Raised by SetFilter, ClearFilter and DisableFilter; Filter_Enabled at that moment tells the
    ''' receiver whether the filter is to be applied or dropped.
    ''' </summary>
    Public Event SetNewFilter()
    ''' <summary>
    ''' Raised by the Sort_Modus setter on a real change, and by user changes in cboSortModus
    ''' outside FillCombos.
    ''' </summary>
    Public Event SortModusChanged()
#End Region

#Region "Properties"

        ''' <summary>
        ''' Erlaubt das Setzen der AppClass.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
    Public Shadows Property Application() As [BaseClasses].clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As [BaseClasses].clsApplication)
            ' A Nothing assignment is ignored, so once an application is set it cannot be cleared
            ' through this property.
            If value Is Nothing Then Exit Property

            _App = value
        End Set
    End Property

    Public Property ArtDisplayModus As BaseClasses.clsEnums.eArtDisplayModus
        Get
            Return _ArtDisplayModus
        End Get
        Set(ByVal value As BaseClasses.clsEnums.eArtDisplayModus)
            If _ArtDisplayModus <> value Then
                _ArtDisplayModus = value

            End If

            ' The display column is reapplied even when the mode did not change, so assigning the
            ' current mode still refreshes cboArt; any unknown mode falls back to the German name
            ' column.
            Dim ArtDisplayMember As String

            Select Case _ArtDisplayModus
                Case BaseClasses.clsEnums.eArtDisplayModus.ArtDeutsch
                    ArtDisplayMember = "Art_Deutsch"
                Case BaseClasses.clsEnums.eArtDisplayModus.ArtWissenschaftlich
                    ArtDisplayMember = "Art_Wissenschaftlich"
                Case Else
                    ArtDisplayMember = "Art_Deutsch"
            End Select

            cboArt.DisplayMember = ArtDisplayMember
            cboArt.Refresh()
        End Set
    End Property

    Public Property Sort_Modus As BaseClasses.clsEnums.eBatBaseSortModus
        Get
            ' Before FillCombos, or with any non-numeric combo value, the getter falls back to
            ' Ringnummer.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboSortModus.Value) Then Return BaseClasses.clsEnums.eBatBaseSortModus.Ringnummer
            Return CType(CInt(cboSortModus.Value), BaseClasses.clsEnums.eBatBaseSortModus)
        End Get
        Set(value As BaseClasses.clsEnums.eBatBaseSortModus)
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(value) Then Exit Property
            ' An unchanged value returns without raising the event; otherwise the enum is stored
            ' as its numeric string, e.g. value 2 becomes "2", which the getter parses back.
            If value = Sort_Modus Then Exit Property

            cboSortModus.Value = CType(value, String)
            RaiseEvent SortModusChanged()
        End Set
    End Property

    Public Property Filter_Modus As BaseClasses.clsEnums.eBatBaseFilterModus
        Get
            ' Falls back to BeringungenUndWiederfunde when the combo holds no numeric value, the
            ' same default ClearFilter sets.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboFilterModus.Value) Then Return BaseClasses.clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
            Return CType(CInt(cboFilterModus.Value), BaseClasses.clsEnums.eBatBaseFilterModus)
        End Get
        Set(value As BaseClasses.clsEnums.eBatBaseFilterModus)
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(value) Then Exit Property

            ' Unlike Sort_Modus, this setter raises no event; the change only takes effect with
            ' the next SetFilter.
            cboFilterModus.Value = CType(value, String)
        End Set
    End Property

    ''' <summary>
    ''' Set to True only by a SetFilter call that finds filter criteria, and back to False by
    ''' DisableFilter and ClearFilter.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Filter_Enabled As Boolean = False

    Public Property Filter_ID_Art As Integer
        Get
            ' An empty or non-numeric combo value reads as 0. The setter stores the number as a
            ' string, so the 0 set by ClearFilter round-trips as "0" and reads back as 0.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboArt.Value) Then
                Return CInt(cboArt.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            cboArt.Value = CStr(value)
        End Set
    End Property

    Public Property Filter_GUID_Ort As String
        Get
            ' The combo keeps Guid.Empty as its "no location" value, and callers see that value as
            ' an empty string. In the setter, either Guid.Empty or a blank string is stored as
            ' Guid.Empty, and any other value is trimmed first.
            If Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, Wert(cboOrt)) Then
                Return ""
            Else
                Return Wert(cboOrt)
            End If
        End Get
        Set(value As String)
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, value) Or value.Trim = "" Then
                cboOrt.Value = System.Guid.Empty.ToString
            Else
                cboOrt.Value = value.Trim
            End If
        End Set
    End Property


    Public Property Filter_GUID_Beobachter As String
        Get
            ' Same mapping as Filter_GUID_Ort: Guid.Empty in the combo reads as "", and "" or
            ' Guid.Empty written back is stored as Guid.Empty.
            If Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, Wert(cboBeobachter)) Then
                Return ""
            Else
                Return Wert(cboBeobachter)
            End If
        End Get
        Set(value As String)
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, value) Or value.Trim = "" Then
                cboBeobachter.Value = System.Guid.Empty.ToString
            Else
                cboBeobachter.Value = value.Trim
            End If
        End Set
    End Property

#End Region

#Region "Methoden und Funktionen (public)"

    ''' <summary>
    ''' Füllt alle Combos in den Suchfenstern mit Daten.
    ''' </summary>
    Public Sub FillCombos()
        Dim SearchColumns As New List(Of String)()
        Dim Value As String

        ' Without an application no datasets are reachable, so the combos keep whatever they held
        ' before.
        If _App Is Nothing Then Exit Sub

        ' The flag is reset in Finally, so an exception while loading cannot leave
        ' SortModusChanged suppressed.
        _IsLoadingInProgress = True
        Try
            With cboSortModus
                .Clear()
                .AddItem(CInt(BaseClasses.clsEnums.eBatBaseSortModus.Ringnummer), "Ringnummer")
                .AddItem(CInt(BaseClasses.clsEnums.eBatBaseSortModus.Beringungsdatum), "Beringungsdatum")
                .AddItem(CInt(BaseClasses.clsEnums.eBatBaseSortModus.Erfassungsdatum), "Erfassungsdatum")
                ' The sort order always restarts at Ringnummer on each fill; any earlier selection
                ' is lost.
                .Value = CStr(CType(BaseClasses.clsEnums.eBatBaseSortModus.Ringnummer, Integer))
            End With

            With cboFilterModus
                .Clear()
                .AddItem(CInt(BaseClasses.clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde), "Beringungen und Wiederfunde")
                .AddItem(CInt(BaseClasses.clsEnums.eBatBaseFilterModus.NurBeringungen), "Nur Beringungen")
                .AddItem(CInt(BaseClasses.clsEnums.eBatBaseFilterModus.NurWiederfunde), "Nur Wiederfunde")
                .Value = CStr(CType(_Filter_Modus, Integer))
            End With

            SearchColumns.Clear()
            ' SearchColumns is reused for each combo, so it is cleared before each list; observers
            ' are searchable by their display column only.
            SearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

            ' A blank stored GUID becomes Guid.Empty, so the combo starts at the same "no
            ' selection" value the Filter_GUID_Beobachter property uses.
            If _Filter_GUID_Beobachter.Trim = "" Then
                Value = Guid.Empty.ToString
            Else
                Value = _Filter_GUID_Beobachter
            End If

            With cboBeobachter
                .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
                .OwnerForm = Me.ParentForm
                ' The module number cID_Modul (13) is passed to StdDataTable after a cast to
                ' eAddInType.
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, CType(cID_Modul, BaseClasses.clsEnums.eAddInType), "", ""),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter), SearchColumns)
                .Value = Value
                .Refresh()
            End With

            SearchColumns.Clear()
            SearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Orte))

            ' Same blank-to-Guid.Empty rule as for observers, matching Filter_GUID_Ort.
            If _Filter_GUID_Ort.Trim = "" Then
                Value = Guid.Empty.ToString
            Else
                Value = _Filter_GUID_Ort
            End If
            With cboOrt
                .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Orte, True, 0, CType(cID_Modul, BaseClasses.clsEnums.eAddInType), "", ""),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Orte),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Orte), SearchColumns)
                .Value = Value
                .Refresh()
            End With

            SearchColumns.Clear()
            ' Species are searched by these two columns rather than by the display column, which
            ' ArtDisplayModus can switch between the German and scientific names.
            SearchColumns.Add("Art_User_Display")
            SearchColumns.Add("Art_Kuerzel_BatBase")


            With cboArt
                .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Art, True, 0, CType(cID_Modul, BaseClasses.clsEnums.eAddInType), "", ""),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Art),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Art), SearchColumns)
                ' A field value of 0 is written as "0", the same form the Filter_ID_Art setter
                ' uses.
                .Value = CStr(_Filter_ID_Art)
                .Refresh()
            End With
        Finally
            _IsLoadingInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Called when the control loses focus, so open dropdowns do not stay on screen; the sort and
    ''' filter-mode combos are not included.
    ''' </summary>
    Public Sub ClosePopups()
        cboArt.ClosePopup(False)
        cboBeobachter.ClosePopup(False)
        cboOrt.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' The selections stay in place, so a later SetFilter applies the same criteria again.
    ''' </summary>
    Public Sub DisableFilter()
        Filter_Enabled = False

        RaiseEvent SetNewFilter()

    End Sub

    Public Sub ClearFilter()
        Filter_Enabled = False
        ' The reset goes through the properties, so the combos show the cleared state at once; the
        ' sort order is left unchanged.
        Filter_ID_Art = 0
        Filter_GUID_Ort = ""
        Filter_GUID_Beobachter = ""
        Filter_Modus = BaseClasses.clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde

        RaiseEvent SetNewFilter()
        Return
    End Sub

    Public Sub SetFilter()
        If _App Is Nothing Then Exit Sub

        ' The object is used only to count the criteria; the ring number filter is set empty and
        ' without wildcards because this panel offers no input for it.
        Dim Beobachtungen As New BaseClasses.clsBatBaseBeobachtungen(_App)

        With Beobachtungen
            .Filter_GUID_Beobachter = Filter_GUID_Beobachter
            .Filter_GUID_Ort = Filter_GUID_Ort
            .Filter_ID_Art = Filter_ID_Art
            .Filter_Modus = Filter_Modus
            .Filter_Ringnummer = ""
            .Filter_Ringnummer_Wildcards = False
        End With

        ' With no criteria, a message is shown and the method returns without changing
        ' Filter_Enabled or raising SetNewFilter.
        If Beobachtungen.CountFilterProperies = 0 Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Treffer",
                                    "Dieser Filter liefert keine Treffer.", _App.Version.AppTitle, MessageBoxButtons.OK,
                                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Filter_Enabled = True
        RaiseEvent SetNewFilter()
    End Sub

#End Region

#Region "Methoden und Funktionen (private)"

    ''' <summary>
    ''' Changes made in code by FillCombos are ignored; only later changes notify listeners.
    ''' </summary>
    Private Sub cboSortModus_ValueChanged(Sender As Object) Handles cboSortModus.ValueChanged
        If _IsLoadingInProgress Then Exit Sub
        RaiseEvent SortModusChanged()
    End Sub

    Private Sub BatBase_Filter_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ClosePopups()
    End Sub

    ''' <summary>
    ''' A missing box or a Nothing value both give "", so the GUID comparisons in the properties
    ''' never get Nothing from here.
    ''' </summary>
    Private Shared Function Wert(ByVal Feld As Standard.Controls.DevEx.FilterTextBox) As String

        If Feld Is Nothing Then Return ""
        Return If(Feld.Value?.ToString(), "")

    End Function

#End Region
End Class
End Namespace
