' Shows the extra geometry details of one location in a DevExpress property grid and opens an edit
' dialog on double-click. Setting Application, Ort or GUID_Ort drops the cached DataSet, and the
' private DataSet property queries the database again on its next read. RefreshData turns each
' result row into a grid row and stores the row's ID_Zusatzinfo in its Tag. EditDetails passes
' that ID to frmEditOrtDetail and, when the dialog returns OK, drops the cache and rebuilds the
' grid. Application must be set before GUID_Ort has any effect.
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx
Public Class Zusatzmodule_Details_Biber

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    ''' <summary>
    ''' Cached query result for the current Ort. ResetDataset disposes it whenever the Application
    ''' or the Ort changes.
    ''' </summary>
    Private _DataSet As DataSet = Nothing
    ''' <summary>
    ''' Only EditDetails reads this flag. When it is True, double-clicks do nothing, but the grid
    ''' still shows every value.
    ''' </summary>
    Public Property IsWriteProtected As Boolean

    Private ReadOnly Property DataSet As DataSet
        Get
            ' Without an Ort there is nothing to query. RefreshData checks _Ort first, so it never
            ' reads Tables(0) from Nothing.
            If _Ort Is Nothing Then Return Nothing
            If _DataSet Is Nothing Then Call FillDataset()
            Return _DataSet
        End Get
    End Property


    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set
            ' A Nothing value is ignored. A new application clears the Ort and the cached rows, so
            ' no data from the previous one stays.
            If Value Is Nothing Then Exit Property
            _App = Value
            _Ort = Nothing
            Call ResetDataset()
        End Set
    End Property


    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set
            _Ort = Value
            Call ResetDataset()
        End Set
    End Property


    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set
            ' No clsOrt can be built without an application, so the GUID is dropped. An existing
            ' clsOrt gets the new GUID in place. The cache is reset only when the GUID really
            ' differs, so setting the same GUID again costs no query.
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, Value, False)
                Call ResetDataset()
            Else
                If Not clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, Value) Then
                    _Ort.GUID_Ort = Value
                    Call ResetDataset()
                End If
            End If
        End Set
    End Property


    Private Sub ResetDataset()
        ' The next DataSet read refills the cache.
        _DataSet?.Dispose
        _DataSet = Nothing
    End Sub


    Private Sub FillDataset()
        Dim ssql As New System.Text.StringBuilder

        ssql.Append("SELECT tblGeometrieZusatzinfo.Kriterium AS Kriterium, tblGeometrieZusatzinfo.ID_Datentyp AS ID_Datentyp, tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info, ")
        ssql.Append("tblGeometrieZusatzinfo.Kategorie AS Kategorie, tblGeometrieReferenzen.Wert AS Wert_Referenz, tblGeometrieDetails.GUID_Detail AS GUID_Detail, tblGeometrieDetails.Wert AS Wert_Details, tblGeometrieZusatzinfo.ID_Zusatzinfo AS ID_Zusatzinfo ")
        ssql.Append("FROM tblGeometrieZusatzinfo ")
        ' The details are filtered to this Ort inside the subquery, not in WHERE, so the LEFT JOIN
        ' still returns every visible criterion. A criterion with no stored detail comes back with
        ' null Wert_Details and Wert_Referenz, which RefreshData shows as empty.
        ssql.Append("LEFT OUTER JOIN (SELECT * FROM tblGeometrieDetails WHERE GUID_Ort=" & FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") tblGeometrieDetails ON tblGeometrieZusatzinfo.ID_Zusatzinfo=tblGeometrieDetails.ID_Zusatzinfo ")
        ssql.Append("LEFT OUTER JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz ")
        ssql.Append("WHERE tblGeometrieZusatzinfo.Flag_Visible=1 AND ")
        ssql.Append("tblGeometrieZusatzinfo.ID_Zusatzinfo IN (20,21,22,23,45,46,47,48,49,50,62)")

        ' Needs _App and _Ort. It is reached only through the DataSet getter, which has already
        ' checked _Ort.
        _DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, ssql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End Sub


    Private Sub ClearForm()
        PropertyGridEx.ClearRows
    End Sub


    Public Sub RefreshData()
        Call ClearForm()

        If _Ort Is Nothing Then Exit Sub

        For Each dr As DataRow In Me.DataSet.Tables(0).Rows
            Dim wert As String = ""

            ' A stored "1" shows Ja and "0" or "2" shows Nein. Any other value, including a
            ' missing detail, leaves the cell empty.
            Select Case CInt(NZ(dr.Item("ID_Datentyp"), 0))
                Case 2 'Ja/Nein

                    Dim wert_details As String = CStr(NZ(dr.Item("Wert_Details"), ""))
                    Select Case wert_details
                        Case "0", "2"
                            wert = "Nein"

                        Case "1"
                            wert = "Ja"
                        Case Else
                    End Select
                Case Else
                    wert = CStr(NZ(dr.Item("Wert_Referenz"), ""))

                    ' The referenced value wins. With no ID_Referenz the join gives a null
                    ' Wert_Referenz, so the raw Wert_Details text is shown instead.
                    If wert.Trim() = "" Then wert = CStr(NZ(dr.Item("Wert_Details"), ""))
            End Select

            ' Add the new row entry with the appropriate label, data, and display settings.
            Dim row As DevExpress.XtraVerticalGrid.Rows.EditorRow = PropertyGridEx.AddRow(
                NZ(dr.Item("Kriterium"), "").ToString().Trim(),
                wert.Trim(),
                True,
                NZ(dr.Item("Kategorie"), "").ToString().Trim(),
                NZ(dr.Item("Kriterium_Info"), "").ToString().Trim(),
                True
            )

            ' The ID is kept as text; EditDetails parses it back with IsNumber and CInt.
            row.Tag = CStr(NZ(dr.Item("ID_Zusatzinfo"), 0))
        Next

        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        Call PropertyGridEx.Refresh
    End Sub


    Private Sub PropertyGridEx_ControlDoubleClick(Sender As Object, e As MouseEventArgs) Handles PropertyGridEx.ControlDoubleClick
        Call EditDetails()
    End Sub


    Private Sub EditDetails()
        Dim stemp As String = ""
        Dim ID_Zusatzinfo As Integer = 0

        Dim errMsg As String = ""

        ' Write protection and a missing Ort cancel silently. A refused CanEdit shows its message
        ' only if it returned one.
        If IsWriteProtected Then Exit Sub
        If Ort Is Nothing Then Exit Sub
        If Not Ort.CanEdit(errMsg) Then
            If errMsg.Trim() <> "" Then
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", errMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the dialog is built.
        System.Windows.Forms.Application.DoEvents()

        Try
            If Me.PropertyGridEx.FocusedRow IsNot Nothing Then
                If Me.PropertyGridEx.FocusedRow.Tag IsNot Nothing Then
                    ' With no focused row or a non-numeric Tag, the dialog receives ID_Zusatzinfo
                    ' 0.
                    stemp = NZ(CStr(Me.PropertyGridEx.FocusedRow.Tag), "")

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(stemp) Then
                        ID_Zusatzinfo = CInt(stemp)
                    End If
                End If
            End If


            Using frm As New frmEditOrtDetail
                frm.Application = _App
                frm.Add_GUID_Ort(Me.GUID_Ort)
                frm.EditFieldsLocked = False
                frm.ID_Zusatzinfo = ID_Zusatzinfo
                frm.RefreshForm()

                Cursor.Current = Cursors.Default
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    ' The cache is dropped first so RefreshData reads the saved values from the
                    ' database instead of the old DataSet.
                    Call ResetDataset
                    Call Me.RefreshData()
                End If
            End Using
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

End Class
End Namespace
