' A user control for choosing an LRT, an FFH reporting period and a place, where the place list is
' rebuilt from tblGeometrie whenever the mode, the LRT or the period changes. LoadData fills the
' LRT dropdown and the period combo, restores the last saved period from the registry, then loads
' the places. Application must be set before LoadData, since every step reaches the database and
' the helper functions through it. The shared _IsLoading flag keeps the period handler from saving
' or reloading while LoadData fills the combo.
Option Strict On
Option Explicit On
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Public Class FFHLRT_Analysis_5

    Private _App As clsApplication = Nothing
#Region "Properties"
    Private _IsLoading As Boolean = False
    Public Property Application As clsApplication
        Get
            Return Me._App
        End Get
        Set(App As clsApplication)
            ' Assigning Nothing is ignored, so once an application is set it cannot be cleared
            ' through this property.
            If App Is Nothing Then Exit Property
            Me._App = App
        End Set
    End Property
    Private _Mode As eFFHMode = eFFHMode.FFHMonitoring

    Public Property Mode As eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As eFFHMode)
            _Mode = value
            ' The place query filters by a place type that depends on the mode, so the list is
            ' rebuilt on every mode change.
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
            ' An empty or non-numeric period selection reads as 0.
            If IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Years of 1752 or below are ignored and leave the combo unchanged.
            If value > 1752 Then cboJahr.Value = CStr(value)
        End Set
    End Property
    Public ReadOnly Property ID_LRT As Integer
        Get
            ' 0 stands for no LRT selected, and ReloadOrte then only clears the place list.
            If Not IsNumeric(txtLRT.Value) Then Return 0
            Return CInt(txtLRT.Value)
        End Get
    End Property

    Public ReadOnly Property GUID_Ort As String
        Get
            Return cboOrt.Value
        End Get
    End Property

#End Region

    Public Sub LoadData()
        ' Set while the period combo is filled, so its ValueChanged handler neither writes the
        ' registry nor reloads places.
        _IsLoading = True
        Me._App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        ' Rebuilds the LRT dropdown and reselects the LRT that was selected before.
        CheckCombo(Me.txtLRT, CStr(ID_LRT))

        ' Perioden laden
        Dim defYear As Integer
        Dim maxjahr As Integer = Me._App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        Dim period As Integer
        Dim iyear_start As Integer
        Dim iyear_ende As Integer
        ' Periods start at number 3. Each item stores the end year as its value but shows both
        ' years plus one, e.g. start 2012 and end 2017 show "2013 - 2018" with value 2017. defYear
        ' stays 0 if no period contains the current year.
        For period = 3 To maxjahr
            iyear_start = Me._App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(period)
            iyear_ende = Me._App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(period)
            Me.cboJahr.AddItem(iyear_ende, CStr(iyear_start + 1) & " - " & CStr(iyear_ende + 1), "", Nothing)
            If iyear_start <= Year(Now) AndAlso iyear_ende >= Year(Now) Then defYear = iyear_ende

        Next period

        ' aktuellstes Jahr als Vorbelegung
        iyear_ende = CInt(Me._App.NetObjects.Registry.Get34uAppSetting(Me._App.Version.AppTitle, "FFHLRT_Analysis_5_Jahr", CStr(defYear)))
        ' The saved setting, or defYear when nothing is saved, becomes the selection; CInt above
        ' fails on a saved value that is not numeric.
        cboJahr.Value = CStr(iyear_ende)
        _IsLoading = False
        ' Places are loaded once after the flag is cleared, so they use the restored period.
        If Me.ID_LRT > 0 Then txtLRT_ValueChanged(txtLRT)

    End Sub
    ''' <summary>
    ''' Only txtLRT is handled; any other control passes through without effect.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, sValue As String)
        ' InCache abfragen und verbessern
        Dim columns As New Generic.List(Of String)
        Dim sDisplay As String = ""
        Dim sValue_Combo As String = ""
        Dim sWhere As String = ""
        If Me._App Is Nothing Then Exit Sub

        If Control Is Me.txtLRT Then
            sDisplay = "Bezeichnung"
            If sValue.Trim = "" Then sValue = "0"

            ' Or evaluates both sides. Without a table, or when the cache is not current, a new
            ' table is built; otherwise the existing one is reused and only its values are
            ' cleared.
            If Me.txtLRT.DataTable Is Nothing Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                columns.Clear()
                columns.Add(sDisplay)
                sWhere = Me._App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                ' An empty ID list leaves sWhere empty, so the dropdown is not restricted.
                If sWhere.Trim <> "" Then sWhere = "ID_LRT IN (" & sWhere & ")"
                With Me.txtLRT
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Unbekannt, sWhere, ""), sDisplay, CStr(Me._App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)), columns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                columns.Clear()
                columns.Add(sDisplay)
                txtLRT.VisibleColumns = columns
                With Me.txtLRT
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                End With
            End If
            If Me.txtLRT.DisplayMember <> sDisplay Then
                Me.txtLRT.DisplayMember = sDisplay
            End If
            With Me.txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

    End Sub


    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' Skipped during LoadData.
        If _IsLoading Then Exit Sub
        If IsNumber(cboJahr.Value) Then
            ' Only numeric periods are saved, under the key LoadData reads back.
            Me._App.NetObjects.Registry.Save34uAppSetting(Me._App.Version.AppTitle, "FFHLRT_Analysis_5_Jahr", cboJahr.Value)

        End If
        ' The area list filters by the period flag of the year, so it is reloaded only for a year of
        ' a listed period; a partly typed year such as "20" names no flag column.
        Dim iPeriode As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
        If iPeriode >= 3 AndAlso iPeriode <= _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year) Then ReloadOrte()
    End Sub
    Private Sub cboLRT_LRTChanged()
        ReloadOrte()
    End Sub
    Public Function ReloadOrte() As Object
        Dim sSQL As New System.Text.StringBuilder
        ' Cleared first, so with no LRT the list stays empty; the result is a Boolean returned as
        ' Object.
        cboOrt.Clear()
        If ID_LRT = 0 Then Return False
        sSQL.Append("SELECT Ortsbezeichnung AS Ortsbezeichnung, GUID_Ort AS GUID_Ort FROM tblGeometrie ")
        sSQL.Append("WHERE Flag_Deleted=0 AND ")
        ' FFHManagement selects places of type 44, every other mode places of type 12.
        Select Case Me.Mode
            Case eFFHMode.FFHManagement
                sSQL.Append("ID_LRT_FFH_BfN=" & CInt(ID_LRT) & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 44 & ")")
            Case Else
                sSQL.Append("ID_LRT_FFH_BfN=" & CInt(ID_LRT) & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 12 & ")")
        End Select
        ' The period filter is added only for a numeric selection, using the flag column returned
        ' for that year.
        If IsNumber(Me.cboJahr.Value) Then sSQL.Append(" AND " & Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(CInt(Me.cboJahr.Value)) & "=1")
        sSQL.Append(" ORDER BY Ortsbezeichnung")

        Dim ds As DataSet = Me._App.NetObjects.Access.GetDataSet(Me._App.Database.OLEDBConnection, sSQL.ToString, Me._App.Database.CommandTimeOut, False, Me._App.Database.OLEDBTransaction, True, 0)
        Me.cboOrt.SetDataSource(ds.Tables(0), "GUID_Ort", "Ortsbezeichnung")
        ' The first place by name is preselected; an empty result leaves no selection.
        If ds.Tables(0).Rows.Count > 0 Then
            Me.cboOrt.Value = ds.Tables(0).Rows(0).Item("GUID_Ort").ToString
        End If
        Return True
    End Function

    ''' <summary>
    ''' Every LRT change rebuilds the place list for the new LRT.
    ''' </summary>
    Private Sub txtLRT_ValueChanged(Sender As Object) Handles txtLRT.ValueChanged
        ReloadOrte()

    End Sub

End Class
