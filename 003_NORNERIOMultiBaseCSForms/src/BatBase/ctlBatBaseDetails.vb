' A user control that pairs a filter bar (sort order, record-type mode, observer, location and
' species drop-downs) with an embedded BatBase_Details panel in the second pane of a split
' container. Setting Application stores the application object and calls Init, which hands it to
' the details panel, loads the button icons and fills the drop-downs through FillCombos while
' _IsLoadingInProgress holds back sort-change events. The filter values live in the drop-downs;
' the Filter_* properties convert between their string values and integers or GUID strings, and
' the empty GUID is read back as "". The apply and clear buttons set Filter_Enabled and raise
' SetNewFilter, leaving any querying to the handlers of that event, while LoadData and Clear reach
' the details panel only while details are shown.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls

Namespace BatBase
Public Class ctlBatBaseDetails

#Region "Constants"

    ''' <summary>
    ''' Passed as the fourth argument of every StdDataTable call in FillCombos.
    ''' </summary>
    Const cID_Modul As Integer = 13

#End Region

#Region "Variablen"

    Private _App As clsApplication = Nothing
    Private _ArtDisplayModus As clsEnums.eArtDisplayModus = clsEnums.eArtDisplayModus.Art_Deutsch
    ''' <summary>
    ''' True only while Init runs, so that cboSortModus_ValueChanged does not raise SortModusChanged
    ''' while the combos are being filled.
    ''' </summary>
    Private _IsLoadingInProgress As Boolean = False
    Private _IsShowDetails As Boolean = True
    ''' <summary>
    ''' These filter fields are only read by FillCombos as starting values; no member of this class
    ''' assigns them, and the Filter_* properties read and write the combos instead.
    ''' </summary>
    Private _Filter_Modus As clsEnums.eBatBaseFilterModus = clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
    Private _Filter_GUID_Beobachter As String = ""
    Private _Filter_GUID_Ort As String = ""
    Private _Filter_ID_Art As Integer = 0

    Event SetNewFilter()
    Event SortModusChanged()

    ''' <summary>
    ''' Set to True by the apply button only when the filter has at least one criterion, and to
    ''' False by DisableFilter and ClearFilter.
    ''' </summary>
    Public Property Filter_Enabled As Boolean

#End Region

    Public ReadOnly Property Ringnummer As String
        Get
            Return BatBase_Details.Ringnummer
        End Get
    End Property

    Public ReadOnly Property GUID_Daten As String
        Get
            Return BatBase_Details.GUID_Daten
        End Get
    End Property

    Public Property IsShowDetails As Boolean
        Get
            Return _IsShowDetails
        End Get
        Set(value As Boolean)

            _IsShowDetails = value
            ' With Panel2 collapsed the details pane is hidden, and LoadData and Clear then return
            ' without touching it.
            SplitContainer.Panel2Collapsed = Not _IsShowDetails

        End Set
    End Property

    Public ReadOnly Property LoadingInProgress As Boolean
        Get
            Return BatBase_Details.LoadingInProgress
        End Get
    End Property

    Public Property ArtDisplayModus As clsEnums.eArtDisplayModus
        Get
            Return _ArtDisplayModus
        End Get
        Set(value As clsEnums.eArtDisplayModus)
            If Not _ArtDisplayModus = value Then _ArtDisplayModus = value

            ' Maps the mode to the species column shown in cboArt; any value other than the two
            ' named modes falls back to the German name.
            Dim DisplayMember As String
            Select Case _ArtDisplayModus
                Case clsEnums.eArtDisplayModus.Art_Deutsch
                    DisplayMember = "Art_Deutsch"
                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                    DisplayMember = "Art_Wissenschaftlich"
                Case Else
                    DisplayMember = "Art_Deutsch"
            End Select

            With cboArt
                .DisplayMember = DisplayMember
                .Refresh()
            End With

        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)

            ' Nothing is ignored, so Init, which dereferences _App at once, only runs with an
            ' application object.
            If value Is Nothing Then Exit Property

            _App = value
            Init()

        End Set
    End Property

    ''' <summary>
    ''' erforderliche Eigenschaft für GMapLib
    ''' </summary>
    Public ReadOnly Property hWnd As Integer
        Get
            Return Handle
        End Get
    End Property

    Public Property GMap_ToolBarVisible As Boolean
        Get
            Return BatBase_Details.GMap_ToolBarVisible
        End Get
        Set(value As Boolean)
            BatBase_Details.GMap_ToolBarVisible = value
        End Set
    End Property
    Public Property GMap_StatusBarVisible As Boolean
        Get
            Return BatBase_Details.GMap_StatusBarVisible
        End Get
        Set(value As Boolean)
            BatBase_Details.GMap_StatusBarVisible = value
        End Set
    End Property

    Public Property Sort_Modus As clsEnums.eBatBaseSortModus
        Get

            ' A combo value that is not numeric, such as no selection, is reported as sorting by
            ' Ringnummer.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboSortModus.Value) = False Then
                Return clsEnums.eBatBaseSortModus.Ringnummer
            Else
                Return CInt(cboSortModus.Value)
            End If

        End Get
        Set(value As clsEnums.eBatBaseSortModus)

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value) = False Then Exit Property

            If Not value = Sort_Modus Then
                ' The enum is stored as the text of its integer, matching the item keys that
                ' FillCombos adds with CInt.
                cboSortModus.Value = CStr(CInt(value))
                RaiseEvent SortModusChanged()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Filter Ergebnisse - Auswahlmodus
    ''' </summary>
    Public Property Filter_Modus As clsEnums.eBatBaseFilterModus
        Get

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboFilterModus.Value) = False Then
                Return clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
            Else
                Return CInt(cboFilterModus.Value)
            End If

        End Get
        Set(value As clsEnums.eBatBaseFilterModus)

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value) = False Then Exit Property

            ' Unlike Sort_Modus, this setter writes the value without comparing it and raises no
            ' event.
            cboFilterModus.Value = CStr(CInt(value))

        End Set
    End Property

    ''' <summary>
    ''' FilterID - Art
    ''' </summary>
    Public Property Filter_ID_Art As Integer
        Get

            ' Returns 0 whenever the species combo holds no numeric value; 0 is also what
            ' ClearFilter writes to mean no species.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboArt.Value) Then
                Return cboArt.Value
            Else
                Return 0
            End If

        End Get
        Set(value As Integer)
            cboArt.Value = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' FilterGUID - Ort
    ''' </summary>
    Public Property Filter_GUID_Ort As String
        Get

            ' New Guid is Guid.Empty, the value FillCombos and the setter store in place of a
            ' blank selection.
            Dim Empty_GUID As New Guid
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Empty_GUID.ToString, cboOrt.Value) Then Return ""

            Return cboOrt.Value

        End Get
        Set(value As String)

            Dim Empty_GUID As New Guid

            ' Blank input and the empty GUID both store the empty GUID text, which the getter
            ' turns back into ""; anything else is trimmed, so "  abc " is stored as "abc".
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Empty_GUID.ToString, value) Or value.Trim = "" Then
                cboOrt.Value = Empty_GUID.ToString
            Else
                cboOrt.Value = value.Trim
            End If

        End Set
    End Property

    ''' <summary>
    ''' FilterGUID - Beobachter
    ''' </summary>
    Public Property Filter_GUID_Beobachter As String
        Get

            Dim Empty_GUID As New Guid
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Empty_GUID.ToString, cboBeobachter.Value) Then Return ""

            Return cboBeobachter.Value

        End Get
        Set(value As String)

            Dim Empty_GUID As New Guid

            ' Same normalisation as Filter_GUID_Ort: blank or empty GUID becomes the empty GUID
            ' text, other values are trimmed.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Empty_GUID.ToString, value) Or value.Trim = "" Then
                cboBeobachter.Value = Empty_GUID.ToString
            Else
                cboBeobachter.Value = value.Trim
            End If

        End Set
    End Property


    Public Sub Init()

        ' Without a database connection Init stops here, leaving the details panel without an
        ' Application and the combos unfilled.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        _IsLoadingInProgress = True

        BatBase_Details.Application = _App

        cmdSetFilter2.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.AddStar)
        cmdClearFilter2.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.RemoveStar)

        FillCombos()

        _IsLoadingInProgress = False

    End Sub

    ''' <summary>
    ''' Daten einlesen
    ''' </summary>
    Public Sub LoadData(Beobachtungen As clsBatBaseBeobachtungen, GUID_Daten As String)

        ' Ignored while details are hidden; showing them again does not reload the last record.
        If _IsShowDetails = False Then Exit Sub

        BatBase_Details.LoadData(Beobachtungen, GUID_Daten)

    End Sub

    Public Sub Clear()

        If _IsShowDetails = False Then Exit Sub

        BatBase_Details.Clear(True)

    End Sub

    ''' <summary>
    ''' Handles Add_Detail from the details panel by opening the location-detail editor for that
    ''' location as a modal dialog, so this handler waits until it is closed.
    ''' </summary>
    Private Sub Gebiete_Details_Add_Detail(GUID_Ort As String) Handles BatBase_Details.Add_Detail

        Dim f As New frmEditOrtDetail

        With f
            .Application = _App
            .Add_GUID_Ort(GUID_Ort)
            .RefreshForm()
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Called when the control loses focus so that no drop-down list stays open.
    ''' </summary>
    Public Sub ClosePopups()

        cboArt.ClosePopup(False)
        cboBeobachter.ClosePopup(False)
        cboOrt.ClosePopup(False)

    End Sub

    Public Sub FillCombos()

        ' The same list is cleared and refilled before each AddDataTable call and passed as its
        ' fourth argument.
        Dim colTemp As New List(Of String)

        With cboSortModus
            .Clear()
            ' Item keys are the enum integers, which is why the Sort_Modus and Filter_Modus
            ' getters can convert Value with CInt.
            .AddItem(CInt(clsEnums.eBatBaseSortModus.Ringnummer), "Ringnummer", "", Nothing)
            .AddItem(CInt(clsEnums.eBatBaseSortModus.Beringungsdatum), "Beringungsdatum", "", Nothing)
            .AddItem(CInt(clsEnums.eBatBaseSortModus.Erfassungsdatum), "Erfassungsdatum", "", Nothing)
            .Value = CStr(_Filter_Modus)
        End With

        With cboFilterModus
            .Clear()
            .AddItem(CInt(clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde), "Beringungen und Wiederfunde", "", Nothing)
            .AddItem(CInt(clsEnums.eBatBaseFilterModus.Beringungen), "Nur Beringungen", "", Nothing)
            .AddItem(CInt(clsEnums.eBatBaseFilterModus.Wiederfunde), "Nur Wiederfunde", "", Nothing)
            .Value = CStr(_Filter_Modus)
        End With

        Dim GUID_Value As String

        'Beobachter
        With cboBeobachter
            colTemp.Clear()
            colTemp.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_BeringerUndFinder))
            ' A blank stored observer is turned into the empty GUID text, which the
            ' Filter_GUID_Beobachter getter reports as "".
            If _Filter_GUID_Beobachter.Trim = "" Then
                GUID_Value = Guid.Empty.ToString
            Else
                GUID_Value = CStr(_Filter_GUID_Beobachter)
            End If

            .Type = FilterTextBox.eType.DropDownList
            ' Uses whichever form hosts the control at the moment FillCombos runs.
            .OwnerForm = ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BatBase_BeringerUndFinder, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_BeringerUndFinder), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_BeringerUndFinder), colTemp)
            .IsShowAllIfOnlyOneLeft = True
            .Value = GUID_Value
            .Refresh()
        End With

        'Orte
        With cboOrt
            colTemp.Clear()
            colTemp.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte))
            If _Filter_GUID_Beobachter.Trim = "" Then
                GUID_Value = Guid.Empty.ToString
            Else
                GUID_Value = CStr(_Filter_GUID_Ort)
            End If

            .Type = FilterTextBox.eType.DropDownList
            .OwnerForm = ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte), colTemp)
            .IsShowAllIfOnlyOneLeft = True
            .Value = GUID_Value
            .Refresh()
        End With

        With cboArt
            colTemp.Clear()
            ' The species combo gets these two columns in colTemp rather than the dataset's
            ' display member used for the other combos.
            colTemp.Add("Art_User_Display")
            colTemp.Add("Art_Kuerzel_BatBase")

            .Type = FilterTextBox.eType.DropDownList
            .OwnerForm = ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse), colTemp)
            .IsShowAllIfOnlyOneLeft = True
            ' Starts at 0, which the Filter_ID_Art getter treats as no species.
            .Value = CStr(_Filter_ID_Art)
            .Refresh()
        End With

    End Sub

    Private Sub cboSortModus_ValueChanged() Handles cboSortModus.ValueChanged

        ' Changes made while Init fills the combos are not passed on; only later changes raise
        ' SortModusChanged.
        If _IsLoadingInProgress = True Then Exit Sub

        RaiseEvent SortModusChanged()

    End Sub

    Private Sub ctlBatBaseDetails_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

        ClosePopups()

    End Sub

    Private Sub cmdSetFilter2_Click(sender As Object, e As EventArgs) Handles cmdSetFilter2.Click

        ' Built only to count the active criteria; the object is discarded afterwards, and
        ' SetNewFilter handlers have to read the filter through this control's properties.
        Dim Beobachtungen As New clsBatBaseBeobachtungen(_App)

        With Beobachtungen
            .Filter_GUID_Beobachter = Filter_GUID_Beobachter
            .Filter_GUID_Ort = Filter_GUID_Ort
            .Filter_ID_Art = Filter_ID_Art
            .Filter_Modus = Filter_Modus()
            ' Ring number criteria are not part of this filter bar, so they are always left blank
            ' here.
            .Filter_Ringnummer = ""
            .Filter_Ringnummer_Wildcards = False
        End With

        ' A count of zero means no criterion is set; Filter_Enabled is left unchanged and no event
        ' is raised.
        If Beobachtungen.CountFilterProperies = 0 Then
            Windows.Forms.MessageBox.Show("Dieser Filter liefert keine Treffer.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Filter_Enabled = True
            RaiseEvent SetNewFilter()
        End If

    End Sub

    Private Sub cmdClearFilter2_Click(sender As Object, e As EventArgs) Handles cmdClearFilter2.Click

        ClearFilter()

    End Sub

    ''' <summary>
    ''' Keeps the combo selections, so a later apply brings back the same filter.
    ''' </summary>
    Public Sub DisableFilter()

        Filter_Enabled = False
        RaiseEvent SetNewFilter()

    End Sub

    Public Sub ClearFilter()

        ' Each combo is reset to its neutral value and SetNewFilter is raised once at the end,
        ' since none of these setters raise events of their own.
        Filter_Enabled = False

        Filter_ID_Art = 0
        Filter_GUID_Ort = ""
        Filter_GUID_Beobachter = ""
        Filter_Modus = clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
        RaiseEvent SetNewFilter()

    End Sub
End Class
End Namespace
