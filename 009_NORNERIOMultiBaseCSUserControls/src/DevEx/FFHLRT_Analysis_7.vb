' A user control that gathers the parameters for an FFH habitat-type analysis: a from/to period, a
' coordinate system, a habitat-type ID and two option checkboxes. Set Application before calling
' LoadData. LoadData fills the period combos, builds the habitat-type drop-down and restores
' earlier choices from the registry under keys prefixed "FFHLRT_Analysis_7_". While _IsLoading is
' set, the change handlers do nothing, so the restored values are not written straight back. After
' loading, each handler saves the user's change and keeps the from-year no later than the to-year.
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Public Class FFHLRT_Analysis_7
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Set only while LoadData runs. Every change handler returns early while it is True.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Public Property Application As BaseClasses.clsApplication
        Set(value As BaseClasses.clsApplication)
            ' A Nothing value is ignored, so the previously assigned application is kept.
            If value Is Nothing Then Return

            _App = value
        End Set
        Get
            Return (_App)
        End Get
    End Property
    Public Property Jahr As Integer
        Get
            ' Combo values are period end years added by LoadData. Returns 0 when nothing numeric
            ' is selected.
            If clsGlobalFunctions.IsNumber(cboJahr.Value) Then
                Return (CInt(cboJahr.Value))
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Values of 1752 or less are silently ignored.
            If value > 1752 Then
                cboJahr.Value = value.ToString
            End If
        End Set
    End Property
    Public ReadOnly Property JahrBis As Integer
        Get
            Dim iJahr As Integer = 0

            If clsGlobalFunctions.IsNumber(cboJahrBis.Value) Then
                iJahr = CInt(cboJahrBis.Value)
            End If

            ' Never below Jahr. An empty to-combo gives 0, so Max(0, Jahr) returns Jahr.
            Return Math.Max(iJahr, Jahr)
        End Get
    End Property
    Public Property EPSG As Integer
        Get
            If clsGlobalFunctions.IsNumber(cboEPSG.EPSG) Then
                Return CInt(cboEPSG.EPSG)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            cboEPSG.EPSG = CType(value, NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
        End Set
    End Property
    Public ReadOnly Property ID_LRT As Integer
        Get
            ' Returns 0 when no numeric habitat-type ID is selected.
            If Not IsNumeric(txtLRT.Value) Then
                Return 0
            Else
                Return CInt(txtLRT.Value)
            End If
        End Get
    End Property
    Public ReadOnly Property IsUseTGInfos As Boolean
        Get
            Return (chk_UseTGInfos.Checked)
        End Get
    End Property
    Public ReadOnly Property IsUseUGBewertungen As Boolean
        Get
            Return (chk_UseUGBewertungen.Checked)
        End Get
    End Property

    ''' <summary>
    ''' Laden der Daten
    ''' </summary>
    Public Sub LoadData()
        Dim iLastContained As Integer
        Dim iLast As Integer
        Dim iFirst As Integer
        Dim iPeriodCount As Integer


        _IsLoading = True

        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)

        ' Rebuilds the habitat-type list and reselects the current ID, passed as a string.
        CheckCombo(txtLRT, ID_LRT)

        iPeriodCount = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

        ' Listing starts at period 3. Each item's value is the period end year, and its caption
        ' adds one to both bounds. For example, start 2012 and end 2017 give value 2017 with
        ' caption "2013 - 2018".
        For iIndex As Integer = 3 To iPeriodCount
            iFirst = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iIndex)
            iLast = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(iIndex)

            cboJahr.AddItem(iLast, (iFirst + 1).ToString & " - " & (iLast + 1).ToString, "", Nothing)
            cboJahrBis.AddItem(iLast, (iFirst + 1).ToString & " - " & (iLast + 1).ToString, "", Nothing)

            ' Remembers the end year of the period that contains the current year. It stays 0 if
            ' no listed period does.
            If iFirst <= Year(Now) And iLast >= Year(Now) Then
                iLastContained = iLast
            End If
        Next

        ' The stored from-year defaults to that period end. The to-year then defaults to the
        ' from-year.
        iLast = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_7_Jahr", iLastContained.ToString))
        cboJahr.Value = iLast.ToString
        cboJahrBis.Value = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_7_JahrBis", iLast.ToString)

        ' Falls back to EPSG 31467 when no setting is stored.
        cboEPSG.EPSG = CInt(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_7_EPSG", CStr(31467)))

        ' The stored text is either the handler's "1"/"0" or the default "True". CBool reads both
        ' forms.
        chk_UseTGInfos.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_7_UseTGInfos", True.ToString))
        chk_UseUGBewertungen.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_7_UseUGBewertungen", True.ToString))

        ' From here on, user changes are saved by the handlers.
        _IsLoading = False
    End Sub
    ''' <summary>
    ''' Acts only when Control is txtLRT. Any other control, or a missing application, leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim lCols As New List(Of String)
        Dim sCol As String = ""
        Dim sTable As String = ""
        Dim sWhere As String = ""

        If _App Is Nothing Then Return

        If Control Is txtLRT Then
            sCol = "Bezeichnung"

            ' A blank ID becomes "0" before it is assigned.
            If sValue.Trim = "" Then sValue = "0"

            ' Builds a fresh data table when the control has none or the FFH dataset is no longer
            ' cached. The rows are limited to the IDs returned by GetFFHIDsLRTInSQL. An empty ID
            ' list adds no filter.
            If txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                With txtLRT
                    lCols.Clear()
                    lCols.Add(sCol)

                    sWhere = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)

                    If sWhere.Trim <> "" Then sWhere = "ID_LRT IN (" & sWhere & ")"

                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, AddEmptyText:=True, ID_AddIn:=BaseClasses.clsEnums.eAddInType.Unbekannt, RowFilterExtended:=sWhere), sCol, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), lCols)
                End With
            Else
                ' Otherwise the existing table is reused, with the visible columns reset and
                ' earlier values cleared.
                lCols.Clear()
                lCols.Add(sCol)

                txtLRT.VisibleColumns = lCols
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If

            If txtLRT.DisplayMember <> sCol Then txtLRT.DisplayMember = sCol
            With txtLRT
                ' The refresh must happen before the value is set, so the value is matched against
                ' current rows.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
    Private Sub txtStartJahr_ValueChanged() Handles cboJahr.ValueChanged
        If _IsLoading Then Return

        If clsGlobalFunctions.IsNumber(cboJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_7_Jahr", cboJahr.Value)

            ' Pushes the to-year up when it is missing or earlier. For example, from 2017 with to
            ' 2011 sets to 2017. That assignment fires cboJahrBis_ValueChanged, which saves the
            ' new value.
            If Not clsGlobalFunctions.IsNumber(cboJahrBis.Value) OrElse CInt(cboJahrBis.Value) < CInt(cboJahr.Value) Then
                cboJahrBis.Value = cboJahr.Value
            End If
        End If
    End Sub
    Private Sub cboJahrBis_ValueChanged() Handles cboJahrBis.ValueChanged
        If _IsLoading Then Return

        If clsGlobalFunctions.IsNumber(cboJahrBis.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_7_JahrBis", cboJahrBis.Value)

            ' Mirror rule: an earlier to-year pulls the from-year down to match.
            If clsGlobalFunctions.IsNumber(cboJahr.Value) AndAlso CInt(cboJahr.Value) > CInt(cboJahrBis.Value) Then
                cboJahr.Value = cboJahrBis.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' A change to either checkbox saves both settings as "1" or "0".
    ''' </summary>
    Private Sub chk_UsePartPlaces_CheckedChanged(sender As Object, e As EventArgs) Handles chk_UseTGInfos.CheckedChanged, chk_UseUGBewertungen.CheckedChanged
        If _IsLoading Then Return

        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_7_UseTGInfos", CStr(IIf(chk_UseTGInfos.Checked, "1", "0")))
        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_7_UseUGBewertungen", CStr(IIf(chk_UseUGBewertungen.Checked, "1", "0")))
    End Sub
    Private Sub cboEPSG_EPSGChanged(sender As Object, NewEPSG As Integer) Handles cboEPSG.EPSGChanged
        If _IsLoading Then Return

        ' Saves only while the combo holds a numeric EPSG and an application is assigned.
        If clsGlobalFunctions.IsNumber(cboEPSG.EPSG) And Application IsNot Nothing Then
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_7_EPSG", NewEPSG.ToString())
        End If
    End Sub
End Class
End Namespace
