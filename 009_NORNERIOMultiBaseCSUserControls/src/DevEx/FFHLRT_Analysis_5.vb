' A user control for choosing an LRT ID, a data-period year and a place (Ort) from the places
' stored for that LRT. Application must be set before LoadData. LoadData fills the LRT drop-down,
' lists the periods as years and restores the last saved year, while _IsLoading holds back the
' year handler. It then lists places once an LRT is set. Later changes to the LRT, the year or
' Mode each call ReloadOrte, which rebuilds the place list from one SQL query.
Namespace DevEx
Public Class FFHLRT_Analysis_5
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Dim _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    Dim _IsLoading As Boolean = False
    Dim _Mode As MultiBaseCS.BaseClasses.clsEnums.eFFHMode = MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring

    Public Property Application() As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As MultiBaseCS.BaseClasses.clsApplication)
            ' A Nothing value is ignored, so an application already set is kept.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    Public Property Mode() As MultiBaseCS.BaseClasses.clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As MultiBaseCS.BaseClasses.clsEnums.eFFHMode)
            _Mode = value
            ' Changing the mode changes the place-type filter in ReloadOrte, so the list is
            ' rebuilt at once.
            ReloadOrte()
        End Set
    End Property

    Public ReadOnly Property IsUsePartPlaces As Boolean
        Get
            Return chk_UsePartPlaces.Checked
        End Get
    End Property

    Public Property Jahr As Integer
        Get
            ' A blank or partly typed year reads as 0 instead of failing on CInt.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            End If
            Return 0
        End Get
        Set(ByVal value As Integer)
            ' Values of 1752 or less are ignored silently and leave the combo unchanged.
            If value > 1752 Then
                cboJahr.Value = CStr(value)
            End If
        End Set
    End Property

    Public ReadOnly Property ID_LRT() As Integer
        Get
            ' An empty or non-numeric drop-down value reads as 0, which ReloadOrte treats as no
            ' LRT chosen.
            If Not IsNumeric(txtLRT.Value) Then
                Return 0
            Else
                Return CInt(txtLRT.Value)
            End If
        End Get
    End Property

    Public ReadOnly Property GUID_Ort As String
        Get
            Return cboOrt.Value
        End Get
    End Property

    Public Sub LoadData()
        Dim iNew As Integer
        Dim sj As Integer
        Dim ej As Integer

        ' Suppresses the year handler while the combo is filled and set, so loading neither saves
        ' the year nor reloads places early.
        _IsLoading = True
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        ' The current ID_LRT goes in as a string, so a selection made before reloading is put
        ' back; 0 means none.
        CheckCombo(txtLRT, ID_LRT)

        Dim maxPeriod = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        For i = 3 To maxPeriod
            sj = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            ej = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            ' Each item's value is the period's end year, but its text is shifted by one: a period
            ' with sj 2012 and ej 2018 shows "2013 - 2019" with value 2018.
            cboJahr.AddItem(ej, (sj + 1) & " - " & (ej + 1), "", Nothing)
            ' iNew becomes the end year of the period holding the current year, and stays 0 if
            ' none does.
            If sj <= Year(Now) AndAlso ej >= Year(Now) Then iNew = ej
        Next i

        ' A saved year takes priority, and iNew is only the default when nothing is stored yet.
        ej = _App.NetObjects.Registry.Get34uAppSetting(Me._App.Version.AppTitle, "FFHLRT_Analysis_5_Jahr", CStr(iNew))
        cboJahr.Value = CStr(ej)

        _IsLoading = False

        ' The year was set while loading was suppressed, so the places are listed here once for
        ' any chosen LRT.
        If ID_LRT > 0 Then
            txtLRT_ValueChanged(txtLRT)
        End If
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim SpaltenAnzeigen As New List(Of String)
        Dim sDisplayMember = ""
        Dim sRootDisplayMember = ""
        Dim sEinschraenkung = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtLRT Then
            sDisplayMember = "Bezeichnung"
            ' A blank value becomes "0", meaning no selection.
            If sValue.Trim = "" Then sValue = "0"
            With txtLRT
                ' Enable filter if dataset is not supposed to be in cache!
                If (txtLRT.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)) Then
                    SpaltenAnzeigen.Clear()
                    SpaltenAnzeigen.Add(sDisplayMember)

                    ' An empty ID list leaves the drop-down table unrestricted.
                    sEinschraenkung = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Me.Application)
                    If sEinschraenkung.Trim() <> "" Then sEinschraenkung = "ID_LRT IN (" & sEinschraenkung & ")"


                    txtLRT.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    txtLRT.OwnerForm = Me.ParentForm
                    txtLRT.AddDataTable( _
                        _App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, Nothing, sEinschraenkung, ""), _
                        sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), SpaltenAnzeigen)
                Else
                    ' Filter für die Combobox wie gewünscht einstellen!
                    SpaltenAnzeigen.Clear()
                    SpaltenAnzeigen.Add(sDisplayMember)
                    txtLRT.VisibleColumns = SpaltenAnzeigen

                    ' A table is already bound and cached, so it is reused and only its values are
                    ' cleared instead of queried again.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                End If

                If txtLRT.DisplayMember <> sDisplayMember Then txtLRT.DisplayMember = sDisplayMember
                If .MustRefresh Then .Refresh()
                ' Puts back the value passed in after the table was bound or cleared.
                txtLRT.Value = sValue
            End With
        End If
    End Sub

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        If _IsLoading Then Exit Sub
        ' Only numeric years are stored, so a half-typed value never overwrites the saved setting.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(Me._App.Version.AppTitle, "FFHLRT_Analysis_5_Jahr", cboJahr.Value)
        End If
        ' The area list filters by the period flag of the year, so it is reloaded only for a year of
        ' a listed period; a partly typed year such as "20" names no flag column.
        Dim iPeriode As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
        If iPeriode >= 3 AndAlso iPeriode <= _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year) Then ReloadOrte()
    End Sub

    Private Sub cboLRT_LRTChanged()
        ReloadOrte()
    End Sub

    Public Function ReloadOrte() As Boolean
        Dim SQL As New System.Text.StringBuilder
        Dim DB As System.Data.DataSet

        ' The list is cleared first, so with no LRT the caller gets an empty list and False.
        cboOrt.Clear()
        If ID_LRT = 0 Then Return False

        SQL.Append("SELECT Ortsbezeichnung AS Ortsbezeichnung, GUID_Ort AS GUID_Ort FROM tblGeometrie ")
        SQL.Append("WHERE Flag_Deleted=0 AND ")
        ' Monitoring mode limits places to place type 44, and every other mode limits them to
        ' place type 12.
        Select Case Mode
            Case MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
                SQL.Append("ID_LRT_FFH_BfN=" & ID_LRT & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 44 & ")")
            Case Else
                SQL.Append("ID_LRT_FFH_BfN=" & ID_LRT & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 12 & ")")
        End Select
        ' The period flag column for the year is added only for a numeric year; otherwise places
        ' of every period are listed.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
            SQL.Append(" AND " & Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(CInt(cboJahr.Value)) & "=1")
        End If
        SQL.Append(" ORDER BY Ortsbezeichnung")

        DB = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        cboOrt.SetDataSource(DB.Tables(0), "GUID_Ort", "Ortsbezeichnung")
        If DB.Tables(0).Rows.Count > 0 Then
            ' The first place by name is preselected; an empty result leaves nothing selected, but
            ' the function still returns True.
            cboOrt.Value = DB.Tables(0).Rows(0).Item("GUID_Ort").ToString
        End If
        DB.Dispose()

        Return True
    End Function

    ''' <summary>
    ''' LoadData also calls this directly, passing txtLRT as the sender.
    ''' </summary>
    Friend Sub txtLRT_ValueChanged(ByVal Sender As Object) Handles txtLRT.ValueChanged
        ReloadOrte()
    End Sub

End Class
End Namespace
