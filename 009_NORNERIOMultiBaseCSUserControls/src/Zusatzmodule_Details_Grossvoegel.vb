''' <summary>
''' Shows a fixed set of visible criteria from tblGeometrieZusatzinfo for one place in
''' PropertyGridEx, together with that place's stored values where they exist. The place is given
''' either as a clsOrt through Ort or by GUID through GUID_Ort, which needs Application first;
''' changing either drops the cached rows, which the DataSet property reloads on next use.
''' RefreshData fills the grid and stores each criterion's ID_Zusatzinfo in its item. A double click
''' hands the selected ID to frmEditOrtDetail and reloads the grid if the dialog returns OK.
''' </summary>
Public Class Zusatzmodule_Details_Grossvoegel
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    Private _Ort As NORNERIO.MultiBaseCS.BaseClasses.clsOrt = Nothing
    Private _DataSet As System.Data.DataSet = Nothing
    ''' <summary>
    ''' When True, double clicks do not open the edit dialog; the grid is still filled.
    ''' </summary>
    Public Property IsWriteProtected As Boolean

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private ReadOnly Property DataSet As System.Data.DataSet
        Get
            ' Without a place there is no query and the result is Nothing.
            If _Ort Is Nothing Then
                Return Nothing
            Else
                If _DataSet Is Nothing Then
                    FillDataset()
                End If
                Return _DataSet
            End If
        End Get
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            If value Is Nothing Then
                Exit Property
            End If
            _App = value
            ' The place belongs to the previous application, so it is dropped together with the
            ' cache.
            _Ort = Nothing
            ResetDataset()
        End Set
    End Property

    Public Property Ort As NORNERIO.MultiBaseCS.BaseClasses.clsOrt
        Get
            Return _Ort
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsOrt)
            ' Unlike GUID_Ort, this resets the cache on every assignment, including Nothing or the
            ' same object.
            _Ort = value
            ResetDataset()
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then
                Return ""
            Else
                Return _Ort.GUID_Ort
            End If
        End Get
        Set(value As String)
            ' Without an application no clsOrt can be built, so the value is ignored.
            If _App Is Nothing Then
                Exit Property
            End If
            If _Ort Is Nothing Then
                _Ort = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, value, False)
                ResetDataset()
            Else
                ' An existing clsOrt gets the new GUID in place rather than being replaced; an
                ' equal GUID keeps the cache.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) = False Then
                    _Ort.GUID_Ort = value
                    ResetDataset()
                End If
            End If
        End Set
    End Property

    Private Sub ResetDataset()
        If _DataSet Is Nothing = False Then
            _DataSet.Dispose()
        End If
        _DataSet = Nothing
    End Sub

    Private Sub FillDataset()
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Append("SELECT tblGeometrieZusatzinfo.Kriterium AS Kriterium, tblGeometrieZusatzinfo.ID_Datentyp AS ID_Datentyp, tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info, ")
        strSQL.Append("tblGeometrieZusatzinfo.Kategorie AS Kategorie, tblGeometrieReferenzen.Wert AS Wert_Referenz, tblGeometrieDetails.GUID_Detail AS GUID_Detail, tblGeometrieDetails.Wert AS Wert_Details, tblGeometrieZusatzinfo.ID_Zusatzinfo AS ID_Zusatzinfo ")
        strSQL.Append("FROM (tblGeometrieZusatzinfo ")
        ' Filtering details by place inside the subquery rather than in the outer WHERE keeps
        ' every listed criterion in the result even when this place has no value for it; its value
        ' columns are then Null.
        strSQL.Append("LEFT OUTER JOIN (SELECT * FROM tblGeometrieDetails WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ","c, True) & ") tblGeometrieDetails ON tblGeometrieZusatzinfo.ID_Zusatzinfo=tblGeometrieDetails.ID_Zusatzinfo) ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz ")
        strSQL.Append("WHERE tblGeometrieZusatzinfo.Flag_Visible<>0 AND ")
        ' Only visible criteria whose ID is in this list are shown.
        strSQL.Append("tblGeometrieZusatzinfo.ID_Zusatzinfo IN (30,31,32,33,34,35,36,37,38,39,53,54,55,56,57,58,59,60)")

        _DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End Sub

    Private Sub ClearForm()
        Me.PropertyGridEx.Items.Clear()
    End Sub

    Public Sub RefreshData()
        Dim strValue As String
        Dim l_index As Integer = 0

        ClearForm()
        If Me._Ort Is Nothing Then Exit Sub

        For Each l_DataRow As System.Data.DataRow In DataSet.Tables(0).Rows
            strValue = ""
            ' Type 2 maps a stored "1" to Ja and "2" to Nein and anything else to an empty string;
            ' other types prefer the referenced text and fall back to the raw detail value.
            Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("ID_Datentyp"), 0)
                Case 2  'Ja/Nein Enumeration (Binär)
                    Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("Wert_Details"), "")
                        Case "1"
                            strValue = "Ja"
                        Case "2"
                            strValue = "Nein"
                    End Select
                Case Else  'Enumeration
                    strValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("Wert_Referenz"), "")
                    If strValue.Trim = "" Then
                        strValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("Wert_Details"), "")
                    End If
            End Select
            l_index = Me.PropertyGridEx.Items.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("Kriterium"), "").ToString.Trim, strValue.Trim, True, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("Kategorie"), "").ToString.Trim, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("Kriterium_Info"), "").ToString.Trim, True)
            ' The item's Description carries ID_Zusatzinfo, e.g. 33, which EditDetails parses back
            ' to know which criterion was clicked.
            Me.PropertyGridEx.Items(l_index).Description = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("ID_Zusatzinfo"), 0)
        Next

        Me.PropertyGridEx.ShowCustomProperties = True
        Me.PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        Me.PropertyGridEx.Refresh()
    End Sub

    Private Sub PropertyGridEx_ControlDoubleClick(Sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PropertyGridEx.ControlDoubleClick
        EditDetails()
    End Sub

    Private Sub EditDetails()
        Dim strValue As String = ""
        Dim l_iID_Detail As Integer = 0
        Dim l_dlgEditDetail As New frmEditOrtDetail

        If Me.IsWriteProtected = True Then Exit Sub
        ' Editing stops when the control is write protected, no place is set or the place does not
        ' allow editing.
        If Me.Ort Is Nothing OrElse Me.Ort.CanEdit(True) = False Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the dialog is prepared.
        System.Windows.Forms.Application.DoEvents()

        ' Without a selected item or a numeric Description the dialog gets ID 0.
        If Me.PropertyGridEx.SelectedGridItem Is Nothing = False Then
            If Me.PropertyGridEx.SelectedGridItem.PropertyDescriptor Is Nothing = False Then
                strValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.PropertyGridEx.SelectedGridItem.PropertyDescriptor.Description, "")
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue) = True Then
                    l_iID_Detail = CInt(strValue)
                End If
            End If
        End If

        With l_dlgEditDetail
            .Application = Me._App
            .Add_GUID_Ort(Me.GUID_Ort)
            .EditFieldsLocked = False
            .ID_Zusatzinfo = l_iID_Detail
            .RefreshForm()
            ' The cursor is reset before the modal dialog opens so it does not show as busy over
            ' it.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' OK means values may have changed, so the cache is dropped and the grid is
                ' rebuilt from the database.
                ResetDataset()
                RefreshData()
            End If
        End With
        l_dlgEditDetail.Dispose()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
