' A settings panel for an FFH LRT analysis: LoadData fills the selection controls and restores the
' last choices from the per-application registry settings. The change handlers write each new
' choice back under keys starting with "FFHLRT_Analysis_1_". Application must be set before
' LoadData, since LoadData uses _App without checking it. During loading, _IsLoading stays True so
' that the values LoadData sets are not saved back by the handlers.
Namespace DevEx
Public Class FFHLRT_Analysis_1
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Set only by LoadData; while True, every change handler returns at once.
    ''' </summary>
    Private _IsLoading As Boolean = False


    <System.ComponentModel.BrowsableAttribute(False)>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' A Nothing value is ignored, so once an application is set it can be replaced but
            ' never cleared.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Ermöglicht die Abfrage des gewählten Startjahres für die Berechnung.
    ''' </summary>
    Public Property StartJahr() As Integer
        Get
            ' The combo items are keyed by the period's end year, so this returns an end year, not
            ' the first year shown in the label. A non-numeric value gives Nothing, which is 0 for
            ' an Integer.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboStartJahr.Value) Then Return CInt(cboStartJahr.Value)
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            ' Years of 1752 or lower are silently ignored.
            If value > 1752 Then
                cboStartJahr.Value = CStr(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ermöglicht die Abfrage des gewählten Endjahres für die Berechnung.
    ''' </summary>
    Public Property EndJahr() As Integer
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboEndJahr.Value) Then Return CInt(cboEndJahr.Value)
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If value > 1752 Then
                cboEndJahr.Value = CStr(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ermöglicht die Abfrage des Koordinatensystems
    ''' </summary>
    Public Property EPSG() As Integer
        Get
            ' If the combo's EPSG is not a number, the result is Nothing, which is 0 as an
            ' Integer.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboEPSG.EPSG) Then Return CType(cboEPSG.EPSG, Integer)
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            cboEPSG.EPSG = value
        End Set
    End Property
    ''' <summary>
    ''' Wählt aus, ob die Teilgebiete ausgewertet werden
    ''' </summary>
    Public ReadOnly Property IsUsePartPlaces() As Boolean
        Get
            Return chk_UsePartPlaces.Checked
        End Get
    End Property

    ''' <summary>
    ''' Wählt aus, ob die Bewertung pro Jahr ausgewertet wird.
    ''' </summary>
    Public ReadOnly Property IsUseRatingYear() As Boolean
        Get
            Return chk_UseRatings_Year.Checked
        End Get
    End Property

    Public ReadOnly Property ID_LRT() As Integer
        Get
            ' No selection or a non-numeric value gives 0.
            If Not IsNumeric(txtLRT.Value) Then Return Nothing
            Return CInt(txtLRT.Value)
        End Get
    End Property

    ''' <summary>
    ''' Lädt die Auswahldaten
    ''' </summary>
    Public Sub LoadData()
        Dim iStart, iEnd As Integer
        Dim iMax As Integer = Nothing

        _IsLoading = True

        ' Refreshing the cached FFHLRT dataset first makes CheckCombo see the current data.
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)

        'LRT
        CheckCombo(txtLRT, "" & ID_LRT)

        ' Adds periods from number 3 up to the period of the current year. For example, start 2006
        ' and end 2012 give key 2012 with the label "2007 - 2013".
        For i As Integer = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            iStart = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            iEnd = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            Me.cboStartJahr.AddItem(iEnd, (iStart + 1) & " - " & (iEnd + 1), "", Nothing)
            Me.cboEndJahr.AddItem(iEnd, (iStart + 1) & " - " & (iEnd + 1), "", Nothing)
            ' Remembers the end year of the period that contains today, which becomes the default
            ' selection.
            If iStart <= Year(Now()) AndAlso iEnd >= Year(Now()) Then
                ' If no period contains the current year, iMax stays 0 and that is the registry
                ' default.
                iMax = iEnd
            End If
        Next
        ' Stored values take precedence over the iMax default and are converted with CInt.
        iStart = CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_Startjahr", CStr(iMax)))
        iEnd = CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_Endjahr", CStr(iMax)))

        cboStartJahr.Value = CStr(iStart)
        cboEndJahr.Value = CStr(iEnd)

        ' Without a stored value, the Gauß-Krüger Bessel 3-strip system is the default.
        Me.cboEPSG.EPSG = CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_EPSG", CStr(NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen)))
        ' Both check boxes default to True when nothing is stored.
        chk_UsePartPlaces.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_UsePartPlaces", CStr(True)))
        chk_UseRatings_Year.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_UseRatings_Year", CStr(True)))

        _IsLoading = False
    End Sub


#Region "Private methods"

#Region "Controls"

    ''' <summary>
    ''' Only txtLRT is handled; any other control passes through with no effect.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim Visible As New Generic.List(Of String)
        Dim sDisplayMember As String = ""
        Dim sCode As String = ""
        Dim sCodeList As String = ""
        If _App Is Nothing Then Exit Sub

        If Control Is txtLRT Then
            sDisplayMember = "Bezeichnung"
            ' An empty value is replaced by "0", so that Value always receives a numeric string.
            If sValue.Trim = "" Then sValue = "0"

            ' Rebuilds the data table when the box has none yet or the FFHLRT dataset is no longer
            ' cached; otherwise it reuses the existing table.
            If txtLRT.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) = False Then
                'Neuladen
                Visible.Clear()
                Visible.Add(sDisplayMember)

                sCodeList = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                ' An empty ID list adds no filter, so StdDataTable gets an empty filter string.
                If sCodeList.Trim <> "" Then
                    sCodeList = "ID_LRT IN (" & sCodeList & ")"
                End If
                With txtLRT
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, 0, sCodeList, ""), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), Visible)
                End With
            Else
                'Auswahlen verändern
                Visible.Clear()
                Visible.Add(sDisplayMember)
                txtLRT.VisibleColumns = Visible
                With txtLRT
                    ' Existing table path: ClearValues is called on the current table instead of
                    ' loading a new one.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                End With
            End If

            If txtLRT.DisplayMember <> sDisplayMember Then
                txtLRT.DisplayMember = sDisplayMember
            End If
            With txtLRT
                ' Refreshes only when the control reports this is needed, then selects sValue.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
#End Region


    Private Sub cboEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged
        If _IsLoading Then Return
        ' Saves the end year of the selected period, as returned by EndJahr.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.EndJahr) Then
            _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_Endjahr", CStr(Me.EndJahr))
        End If
    End Sub

    Private Sub cboStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged
        If _IsLoading Then Return
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.StartJahr) = True Then
            _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_Startjahr", CStr(Me.StartJahr))
        End If
    End Sub
    Private Sub cboEPSG_EPSGChanged(ByVal sender As Object, ByVal NewEPSG As Integer) Handles cboEPSG.EPSGChanged
        If _IsLoading Then Return
        ' Saves NewEPSG from the event, after checking that the combo's own EPSG is numeric.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.cboEPSG.EPSG) AndAlso Not Me.Application Is Nothing Then
            _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_EPSG", CStr(NewEPSG))
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both check boxes and always saves both values, whichever one changed.
    ''' </summary>
    Private Sub chk_UsePartPlaces_CheckedChanged(sender As Object, e As EventArgs) Handles chk_UsePartPlaces.CheckedChanged, chk_UseRatings_Year.CheckedChanged
        If _IsLoading Then Return
        _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_UsePartPlaces", CStr(chk_UsePartPlaces.Checked))
        _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_UseRatings_Year", CStr(chk_UseRatings_Year.Checked))
    End Sub

#End Region

End Class
End Namespace
