' Lists the additional detail entries of one location in a property grid, and a double-click opens
' an editor for the selected entry. The host sets Application, then the location through Ort or
' GUID_Ort, and calls RefreshData, because the setters only invalidate data. The query result
' lives in _DataSet, which the DataSet property fills on demand and ResetDataset disposes whenever
' the application or location changes. A dialog closed with OK makes the control reload its own
' data.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Public Class Zusatzmodule_Details_Fledermaeuse


#Region "Private Variables"

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    ''' <summary>
    ''' Query result for the current location; Nothing means it must be loaded again.
    ''' </summary>
    Private _DataSet As DataSet = Nothing

#End Region

    ''' <summary>
    ''' When True, double-clicks are ignored.
    ''' </summary>
    Public Property IsWriteProtected As Boolean

#Region "Properties"

    ''' <summary>
    ''' Yields Nothing when no location is set, so callers must check _Ort first; otherwise the
    ''' query runs once and its result is reused until ResetDataset.
    ''' </summary>
    Private ReadOnly Property DataSet() As DataSet
        Get
            If _Ort Is Nothing Then Return Nothing
            If _DataSet Is Nothing Then
                FillDataset()
            End If
            Return _DataSet
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Assigning Nothing changes nothing.
            If value Is Nothing Then Exit Property

            _App = value
            _Ort = Nothing 'neue Application-> neuer Ort noetig
            ResetDataset()
        End Set
    End Property

    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As clsOrt)
            _Ort = value
            ResetDataset()
        End Set
    End Property

    Public Property GUID_Ort() As String
        Get
            ' Empty string when no location is set.
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(ByVal value As String)
            ' With no application there is nothing to build a clsOrt from, so the value is lost.
            If _App Is Nothing Then Exit Property

            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
                ResetDataset()
            Else
                ' The current clsOrt is modified in place, so an object passed in through Ort also
                ' gets the new GUID; an equal GUID keeps the cache.
                If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) Then
                    _Ort.GUID_Ort = value
                    ResetDataset()
                End If
            End If

        End Set
    End Property

#End Region

    ''' <summary>
    ''' Disposes and forgets the cache; repeated calls do nothing.
    ''' </summary>
    Private Sub ResetDataset()
        If _DataSet IsNot Nothing Then
            _DataSet.Dispose()
            _DataSet = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Requires _Ort and _App. Because the location filter is applied inside the joined subquery
    ''' instead of in WHERE, each visible entry of the listed IDs appears once even without a detail
    ''' for this location, with Wert_Details and Wert_Referenz then null.
    ''' </summary>
    Private Sub FillDataset()
        Dim sbSql As New System.Text.StringBuilder
        'alle Zusatzinfos holen
        sbSql.Append("SELECT tblGeometrieZusatzinfo.Kriterium AS Kriterium, tblGeometrieZusatzinfo.ID_Datentyp AS ID_Datentyp, tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info, ")
        sbSql.Append("tblGeometrieZusatzinfo.Kategorie AS Kategorie, tblGeometrieReferenzen.Wert AS Wert_Referenz, tblGeometrieDetails.GUID_Detail AS GUID_Detail, tblGeometrieDetails.Wert AS Wert_Details, tblGeometrieZusatzinfo.ID_Zusatzinfo AS ID_Zusatzinfo ")
        sbSql.Append("FROM tblGeometrieZusatzinfo ")
        sbSql.Append("LEFT OUTER JOIN (SELECT * FROM tblGeometrieDetails WHERE GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") tblGeometrieDetails ON tblGeometrieZusatzinfo.ID_Zusatzinfo=tblGeometrieDetails.ID_Zusatzinfo ")
        sbSql.Append("LEFT OUTER JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz ")
        sbSql.Append("WHERE tblGeometrieZusatzinfo.Flag_Visible=1 AND ")
        sbSql.Append("tblGeometrieZusatzinfo.ID_Zusatzinfo IN (20,21,22,23,131,132,133,134,135)")

        _DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSql.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

    End Sub

    Private Sub ClearForm()
        PropertyGridEx.Items.Clear()
    End Sub

    Sub RefreshData()
        Dim strWert As String
        Dim intID As Integer = 0

        ClearForm()
        ' Keep this check before the loop: without a location DataSet is Nothing and Tables(0)
        ' would throw.
        If _Ort Is Nothing Then Exit Sub

        For Each row As DataRow In DataSet.Tables(0).Rows
            strWert = ""
            'Booleans erhalten Text "JA" und "NEIN"
            Select Case BaseClasses.clsGlobalFunctions.NZ(row("ID_Datentyp"), 0)
                ' Type 2 turns "1" into Ja and "2" into Nein; any other stored value, or null,
                ' shows an empty cell.
                Case 2
                    Select Case BaseClasses.clsGlobalFunctions.NZ(row("Wert_Details"), "")
                        Case "1"
                            strWert = "Ja"
                        Case "2"
                            strWert = "Nein"
                    End Select

                Case Else 'Werte, welche in tblView.Dropdown selektiert werden sollen
                    ' Reference text is preferred, and the raw detail value is used only when it
                    ' is blank; for example, Wert_Referenz null and Wert_Details "3" displays "3".
                    strWert = CStr(BaseClasses.clsGlobalFunctions.NZ(row("Wert_Referenz"), ""))
                    If strWert.Trim = "" Then strWert = CStr(BaseClasses.clsGlobalFunctions.NZ(row("Wert_Details"), ""))
            End Select

            ' Add returns the new item's index, used right below.
            intID = PropertyGridEx.Items.Add(BaseClasses.clsGlobalFunctions.NZ(row("Kriterium"), "").ToString.Trim, strWert.Trim(), True,
                                            BaseClasses.clsGlobalFunctions.NZ(row("Kategorie"), "").ToString.Trim,
                                            BaseClasses.clsGlobalFunctions.NZ(row("Kriterium_Info"), "").ToString.Trim,
                                            True)

            ' The entry ID goes into Description as text so EditDetails can recover which row was
            ' double-clicked.
            PropertyGridEx.Items(intID).Description = CStr(BaseClasses.clsGlobalFunctions.NZ(row("ID_Zusatzinfo"), 0))

        Next
        PropertyGridEx.ShowCustomProperties = True
        ' Reads _App, so an application must be set in addition to the location.
        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        PropertyGridEx.Refresh()

    End Sub

    Private Sub PropertyGridEx_ControlDoubleClick(Sender As Object, e As MouseEventArgs) Handles PropertyGridEx.ControlDoubleClick
        EditDetails()
    End Sub

    Private Sub EditDetails()
        Dim strWert As String = ""
        Dim intZusatzinfo As Integer = 0
        Dim oEditDetail As frmEditOrtDetail = Nothing

        If IsWriteProtected Then Exit Sub

        ' Stops when there is no location or the location does not allow editing.
        If Ort Is Nothing OrElse Not Ort.CanEdit(True) Then Exit Sub

        ' DoEvents lets the wait cursor appear before the dialog is prepared.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If PropertyGridEx.SelectedGridItem IsNot Nothing AndAlso PropertyGridEx.SelectedGridItem.PropertyDescriptor IsNot Nothing Then

            strWert = CStr(BaseClasses.clsGlobalFunctions.NZ(PropertyGridEx.SelectedGridItem.PropertyDescriptor.Description, ""))

            ' If Description is empty or not numeric, the ID stays 0 and the dialog opens with it
            ' anyway.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strWert) Then
                intZusatzinfo = CInt(strWert)
            End If

        End If

        oEditDetail = New frmEditOrtDetail
        ' Using disposes the dialog when the block ends, whichever way ShowDialog returns.
        Using oEditDetail
        With oEditDetail
            .Application = _App
            .Add_GUID_Ort(GUID_Ort)
            .EditFieldsLocked = False
            .ID_Zusatzinfo = intZusatzinfo
            .RefreshForm()
            ' Restores the cursor before the modal dialog so it does not appear busy.
            Cursor.Current = Cursors.Default
            ' Only OK invalidates the cache and reloads the grid; cancel leaves the rows as they
            ' were.
            If .ShowDialog(Me) = DialogResult.OK Then
                ResetDataset()
                RefreshData()
            End If
        End With
        End Using

        ' Undoes the wait cursor set before the dialog.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
