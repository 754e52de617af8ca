' A user control for choosing an FFH species, a year, a table mode and a place, with the year and
' table mode kept in per-application registry settings. LoadData builds the species filter box
' through CheckCombo, restores the saved year and mode, and then builds the place list through
' ReloadOrte. Any later change of species, of a period year or of Mode rebuilds the place list
' from tblGeometrie. The _IsLoading flag stops the year handler from saving or reloading while
' LoadData writes the year. Application must be set before LoadData, which reads its settings
' through it.
Namespace DevEx
Public Class FFH_Analysis_5
    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsLoading As Boolean = False

    Private _Mode As BaseClasses.clsEnums.eFFHMode = BaseClasses.clsEnums.eFFHMode.FFHMonitoring


		<System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
		Public Property Application() As BaseClasses.clsApplication
			Get
				Return _App
			End Get
			Set(Value As BaseClasses.clsApplication)
				' Nothing is ignored, so once an application is assigned it cannot be cleared
				' through this property.
				If Value Is Nothing Then Exit Property
				_App = Value
			End Set
		End Property

    Public Property Mode() As BaseClasses.clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As BaseClasses.clsEnums.eFFHMode)
            _Mode = value
            ' The place query filters on a place type chosen by the mode, so the list is rebuilt
            ' at once; with no species chosen it is only cleared.
            ReloadOrte()
        End Set
    End Property

    Public ReadOnly Property IsUsePartPlaces() As Boolean
        Get
            Return chk_UsePartPlaces.Checked
        End Get
    End Property

    Public ReadOnly Property TableModus() As eTableModus
        Get
            ' A non-numeric value falls back to Beobachtungen; a numeric one is cast without a
            ' range check, so the "- keine Auswahl -" item comes back as 0.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboTableModus.Value) = False Then
                Return eTableModus.Beobachtungen
            Else
                Return CType(CInt(cboTableModus.Value), eTableModus)
            End If
        End Get
    End Property


    Public Enum eTableModus
        Beobachtungen = 1
        Bewertungen = 2
    End Enum

    Public Property Jahr() As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahr.Value) Then
                Return CInt(txtJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Years up to 1752 are ignored and leave the box unchanged: 1752 keeps the old value,
            ' while 1753 is written.
            If value > 1752 Then txtJahr.Value = CStr(value)
        End Set
    End Property

    Public ReadOnly Property ID_Art() As Integer
        Get
            ' An empty or non-numeric box gives 0, which the rest of the control treats as no
            ' species.
            If IsNumeric(txtArt.Value) Then
                Return CInt(txtArt.Value)
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property GUID_Ort() As String
        Get
            Return cboOrt.Value
        End Get
    End Property

    Public Sub LoadData()
        _IsLoading = True

        ' The current species ID is passed in so the box keeps its value while its table is built
        ' or reset.
        CheckCombo(txtArt, CStr(ID_Art))
        ' With no stored setting, the current year is used.
        Jahr = CInt(Application.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_5_Jahr", CStr(Now.Year)))

        With cboTableModus
            .Clear()
            .AddItem(0, "- keine Auswahl -", "", Nothing)
            .AddItem(CInt(eTableModus.Beobachtungen), "Beobachtungen", "", Nothing)
            .AddItem(CInt(eTableModus.Bewertungen), "Bewertungen (Jahre)", "", Nothing)

            ' With no stored setting, "0" selects the no-selection item.
            .Value = Application.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_5_Modus", CStr(0))
        End With


        _IsLoading = False
        ' Called directly so the place list is built for a species restored above.
        If ID_Art > 0 Then txtArt_ValueChanged(txtArt)
    End Sub

    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim arrList As New List(Of String)
        Dim sDisplay As String = ""
        Dim Sql As String = ""


        If _App Is Nothing Then Exit Sub

        If Control Is txtArt Then
            sDisplay = "Art_User_Display"
            If sValue.Trim = "" Then sValue = "0"


            ' The table is rebuilt when it is missing or the FFH species dataset is not cached;
            ' otherwise the existing table is reused and only its values are cleared.
            If txtArt.DataTable Is Nothing Or (_App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False) Then
                arrList.Clear()
                arrList.Add(sDisplay)

                Sql = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' An ID list such as "3,7" becomes "ID_Art IN (3,7)"; an empty list leaves the
                ' species table unfiltered.
                If Sql.Trim <> "" Then Sql = "ID_Art IN (" & Sql & ")"
                With txtArt
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, Sql, ""), sDisplay, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten), arrList)
                End With
            Else
                arrList.Clear()
                arrList.Add(sDisplay)
                txtArt.VisibleColumns = arrList
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End If

            If txtArt.DisplayMember <> sDisplay Then txtArt.DisplayMember = sDisplay

            With txtArt
                ' The refresh comes before the value is set, so the value is matched against the
                ' current rows.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    Private Sub txtStartJahr_ValueChanged() Handles txtJahr.ValueChanged
        If _IsLoading Then Exit Sub

        With txtJahr
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Value) Then
                Application.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_5_Jahr", .Value)
            End If
        End With
        ' The area list filters by the period flag of the year, so it is reloaded only for a year of
        ' a listed period; a partly typed year such as "20" names no flag column.
        Dim iPeriode As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
        If iPeriode >= 3 AndAlso iPeriode <= _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year) Then ReloadOrte()
    End Sub


    Friend Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        ReloadOrte()
    End Sub

    Public Function ReloadOrte() As Boolean
        Dim sSQL As New Text.StringBuilder
        Dim oDB As New BaseClasses.clsFunctions
        Dim oDS As DataSet

        ' The list is cleared first, so species 0 leaves it empty and returns False.
        cboOrt.Clear()
        If ID_Art = 0 Then Return False

        sSQL.Append("SELECT Ortsbezeichnung AS Ortsbezeichnung, GUID_Ort AS GUID_Ort FROM tblGeometrie ")
        sSQL.Append("WHERE Flag_Deleted=0 AND ")
        Select Case Mode
            Case BaseClasses.clsEnums.eFFHMode.FFHMonitoring
                ' The two branches differ only in place type: monitoring study areas here,
                ' management-planning places otherwise.
                sSQL.Append("ID_Art_FFH_BfN=" & ID_Art & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & BaseClasses.clsEnums.eOrtstypen.FFH_Monitoring_Untersuchungsgebiet & ")")
            Case Else
                sSQL.Append("ID_Art_FFH_BfN=" & ID_Art & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & BaseClasses.clsEnums.eOrtstypen.FFH_Managementplanung & ")")
        End Select

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahr.Value) = True Then
            ' A numeric year adds "<period flag field>=1"; a non-numeric year adds no period
            ' condition.
            sSQL.Append(" AND " & Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(CInt(txtJahr.Value)) & "=1")
        End If
        sSQL.Append(" ORDER BY Ortsbezeichnung")

        oDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        cboOrt.SetDataSource(oDS.Tables(0), "GUID_Ort", "Ortsbezeichnung")
        ' The first place by name is preselected; with no rows nothing is selected.
        If oDS.Tables(0).Rows.Count > 0 Then cboOrt.Value = oDS.Tables(0).Rows(0).Item("GUID_Ort").ToString

        ' The table stays bound to cboOrt after the dataset is disposed.
        oDS.Dispose()

        Return True
    End Function

    Private Sub cboTableModus_ValueChanged() Handles cboTableModus.ValueChanged
        ' Every change is saved, including the value set during LoadData.
        Application.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_5_Modus", cboTableModus.Value)
    End Sub
End Class
End Namespace
