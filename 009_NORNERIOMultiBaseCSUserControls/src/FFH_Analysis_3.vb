' A Windows Forms user control that collects the filter choices for an FFH analysis: a reporting
' period, a species, a state scope, and selections of conservation states and biogeographic
' regions. Application has to be assigned before LoadData, because it supplies the button icons,
' the period and species lookups, registry access and the options. LoadData fills the controls and
' restores the last saved period, with _IsLoading set so that the period's change handler does not
' write back while loading. Callers then read the selections through the read-only properties,
' while the handlers save period changes and check or uncheck whole lists.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel

Public Class FFH_Analysis_3
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' True only while LoadData runs, so that setting cboJahr.Value there is not saved to the
    ''' registry as if the user had chosen it.
    ''' </summary>
    Private _IsLoading As Boolean = False


#Region "Constructor"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub
#End Region

#Region "Properties"
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Assigning Nothing is ignored, so an application set earlier stays in place along
            ' with its button images.
            If value Is Nothing Then Exit Property
            _App = value

            Me.cmdCheckAll_Zustand.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Haken22)
            Me.cmdCheckNone_Zustand.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Haken23)
            Me.cmdCheckAll_BioGeoReg.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Haken22)
            Me.cmdCheckNone_BioGeoReg.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Haken23)
        End Set
    End Property
    ''' <summary>
    ''' The combo's value is the end year of a period, because LoadData stores lEndjahr as each
    ''' item's value. A non-numeric value reads as 0, and the setter ignores years of 1752 or less,
    ''' leaving the current selection unchanged.
    ''' </summary>
    Public Property Jahr() As Integer
        Get
            If BaseClasses.clsGlobalFunctions.IsNumber(Me.cboJahr.Value) Then
                Return CInt(Me.cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            If value > 1752 Then
                Me.cboJahr.Value = CStr(value)
            End If
        End Set
    End Property
    Public ReadOnly Property Bundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            ' Value 0 is the "alle Bundesländer" entry and yields Uninitialized. Any other value,
            ' such as the default 1, yields the state held in the application options.
            If CDbl(Me.cboBundesland.Value) = 0 Then
                Return NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Uninitialized
            Else
                Return Application.Optionen.Options.Bundesland
            End If
        End Get
    End Property

    Public ReadOnly Property ID_Art() As Integer
        Get
            ' Returns 0 when the species box holds no numeric ID.
            If IsNumeric(Me.txtArt.Value) Then
                Return CInt(Me.txtArt.Value)
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property Erhaltungszustand() As List(Of String)
        Get
            Dim oList As New List(Of String)
            For Each item As String In List_Erhaltungszustand.CheckedItems
                ' The prefix is removed, so a checked item "Erhaltungszustand: A" is returned as
                ' "A".
                oList.Add(item.Replace("Erhaltungszustand: ", "").Trim)
            Next

            Return oList
        End Get
    End Property
    Public ReadOnly Property BioGeoReg() As List(Of String)
        Get
            Dim oList As New List(Of String)
            For Each item As String In List_BioGeoReg.CheckedItems
                ' Region names are returned trimmed and in lower case, so callers compare them
                ' without regard to case.
                oList.Add(item.Trim.ToLower)
            Next

            Return oList
        End Get
    End Property
#End Region

#Region "Methode"
    Public Sub LoadData()
        Dim lCurrent As Integer
        Dim lJahr As Integer
        Dim lStartJahr As Integer
        Dim lEndjahr As Integer
        Dim lMaxPeriod As Integer


        _IsLoading = True

        ' Passes the current species ID, which is 0 when nothing is selected, so the dropdown is
        ' built and keeps its selection.
        CheckCombo(Me.txtArt, CStr(ID_Art))

        lMaxPeriod = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

        ' Periods start at number 3. If GetFFHDataPeriodNumber returns less than 3, no items are
        ' added.
        For lJahr = 3 To lMaxPeriod         'Jahreszahlen auffüllen
            lStartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(lJahr)
            lEndjahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(lJahr)

            ' The item value is the end year, but the display shifts both years by one. For
            ' example, a start of 2012 and an end of 2018 show as "2013 - 2019" with the value
            ' 2018.
            cboJahr.AddItem(lEndjahr, (lStartJahr + 1) & " - " & (lEndjahr + 1), "", Nothing)

            ' lCurrent becomes the end year of the period that contains today's year. If no period
            ' does, it stays 0.
            If lStartJahr <= Year(Now) And lEndjahr >= Year(Now) Then
                lCurrent = lEndjahr
            End If
        Next

        ' The saved period wins, and lCurrent is only the registry default. The stored text must
        ' convert with CInt.
        lEndjahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_3_Jahr", CStr(lCurrent)))
        cboJahr.Value = CStr(lEndjahr)

        ' Checks the first four conservation states by index, so the list needs at least four
        ' items.
        List_Erhaltungszustand.SetItemChecked(0, True)
        List_Erhaltungszustand.SetItemChecked(1, True)
        List_Erhaltungszustand.SetItemChecked(2, True)
        List_Erhaltungszustand.SetItemChecked(3, True)

        List_BioGeoReg.SetItemChecked(0, True)
        List_BioGeoReg.SetItemChecked(1, True)
        List_BioGeoReg.SetItemChecked(2, True)

        ' Clearing first keeps repeated LoadData calls from adding the two scope entries twice.
        cboBundesland.Clear()

        cboBundesland.AddItem(0, "alle Bundesländer", "", Nothing)
        cboBundesland.AddItem(1, "ausgewähltes Bundesland", "", Nothing)

        cboBundesland.Value = CStr(1)

        _IsLoading = False
    End Sub
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim oList As New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sValueMember As String = ""
        Dim sFilter As String = ""

        ' Without an application there is no data source, so the species dropdown is left
        ' untouched.
        If _App Is Nothing Then Exit Sub


        If Control Is Me.txtArt Then
            sDisplayMember = "Art_User_Display"

            If sValue.Trim = "" Then sValue = "0"
            ' The table is rebuilt when the box has none or the FFH species dataset is not cached.
            ' Otherwise the existing table is reused and only its values are cleared.
            If Me.txtArt.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then
                oList.Clear()
                oList.Add(sDisplayMember)

                sFilter = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' An empty ID list means no filter, so every FFH species is offered.
                If sFilter.Trim <> "" Then
                    sFilter = "ID_Art IN (" & sFilter & ")"
                End If

                With Me.txtArt
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, clsEnums.eAddInType.Unbekannt, sFilter, ""), _
                                                                               sDisplayMember, _
                                                                                CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten)), _
                                                                                oList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                oList.Clear()
                oList.Add(sDisplayMember)

                Me.txtArt.VisibleColumns = oList
                With Me.txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
                End With
            End If

            If Me.txtArt.DisplayMember <> sDisplayMember Then Me.txtArt.DisplayMember = sDisplayMember

            With Me.txtArt
                ' The box is refreshed before the value is set, so that the value can match a row
                ' of the current table.
                If .MustRefresh = True Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
#End Region

#Region "Event"
    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' Changes made by LoadData itself are not saved.
        If _IsLoading Then Exit Sub

        ' Only numeric values are saved, which keeps the CInt in LoadData from failing on the next
        ' load.
        If BaseClasses.clsGlobalFunctions.IsNumber(Me.cboJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_3_Jahr", Me.cboJahr.Value)
        End If
    End Sub
    ''' <summary>
    ''' Loops over the list's actual item count rather than fixed indexes, unlike the defaults set
    ''' in LoadData.
    ''' </summary>
    Private Sub cmdCheckAll_Zustand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAll_Zustand.Click
        Dim lIndex As Integer

        For lIndex = 0 To List_Erhaltungszustand.Items.Count - 1
            List_Erhaltungszustand.SetItemChecked(lIndex, True)
        Next
    End Sub
    Private Sub cmdCheckNone_Zustand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckNone_Zustand.Click
        Dim lIndex As Integer

        For lIndex = 0 To List_Erhaltungszustand.Items.Count - 1
            List_Erhaltungszustand.SetItemChecked(lIndex, False)
        Next
    End Sub
    Private Sub cmdCheckAll_BioGeoReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAll_BioGeoReg.Click
        Dim lIndex As Integer

        For lIndex = 0 To List_BioGeoReg.Items.Count - 1
            List_BioGeoReg.SetItemChecked(lIndex, True)
        Next
    End Sub
    Private Sub cmdCheckNone_BioGeoReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckNone_BioGeoReg.Click
        Dim lIndex As Integer

        For lIndex = 0 To List_BioGeoReg.Items.Count - 1
            List_BioGeoReg.SetItemChecked(lIndex, False)
        Next
    End Sub
#End Region

End Class
