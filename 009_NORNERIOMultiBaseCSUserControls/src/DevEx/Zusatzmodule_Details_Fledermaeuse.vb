' Shows the additional-info criteria stored for one Ort as read-only rows of a property grid, and
' opens an edit dialog on double-click. Setting Application, Ort or GUID_Ort discards the cached
' DataSet. The DataSet property then refills it lazily through FillDataset on the next read, which
' happens when RefreshData rebuilds the grid. Each grid row carries its ID_Zusatzinfo in Tag,
' which EditDetails reads back to preselect the criterion in frmEditOrtDetail; a confirmed dialog
' resets the cache and rebuilds the grid. Application must be set before GUID_Ort or any data
' access, since the query and the creation of a clsOrt both use it.
Imports NORNERIO.MultiBaseCS.BaseClasses

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class Zusatzmodule_Details_Fledermaeuse
    Inherits Standard.Controls.DevEx.ctlBase


    ''' <summary>
    ''' When True, EditDetails returns at once, so a double-click opens no dialog; RefreshData still
    ''' fills the grid.
    ''' </summary>
    Public Property IsWriteProtected As Boolean


    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing


    Private _DataSet As DataSet = Nothing

    ''' <summary>
    ''' Lazy cache: returns Nothing while no Ort is set, otherwise queries once and reuses the
    ''' result until ResetDataset clears it.
    ''' </summary>
    Private ReadOnly Property DataSet As DataSet
        Get
            If _Ort Is Nothing Then Return Nothing
            If _DataSet Is Nothing Then FillDataset()
            Return _DataSet
        End Get
    End Property


    Public Overloads Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            ' A Nothing value is ignored and keeps the current application and data. A new
            ' application drops the Ort and the cached rows, because they were read through the
            ' previous application's database.
            If Value Is Nothing Then Exit Property
            _App = Value
            _Ort = Nothing
            ResetDataset()

        End Set
    End Property


    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            ' Assigning any Ort, even the same one or Nothing, drops the cache so the next read
            ' queries afresh.
            _Ort = value
            ResetDataset()
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(value As String)
            ' Ignored until Application is set, because a new clsOrt needs it. Without an Ort, one
            ' is created for the GUID. Otherwise the GUID is written into the existing Ort object,
            ' and the cache is dropped only when GUID_Equal finds the value changed.
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
                ResetDataset()
            Else
                If GUID_Equal(_Ort.GUID_Ort, value) = False Then
                    _Ort.GUID_Ort = value
                    ResetDataset()
                End If
            End If
        End Set
    End Property




    ''' <summary>
    ''' Setzt den alten Dataset zurück; um bei Datenänderung einen aktuellen
    ''' Dataset abzufragen. Beim darauf folgenden Datenzugriff über Me.DataSet
    ''' wird der Dataset neu gefüllt.
    ''' </summary>
    Private Sub ResetDataset()

        If _DataSet IsNot Nothing Then _DataSet.Dispose()
        _DataSet = Nothing
    End Sub


    ''' <summary>
    ''' Reads every visible criterion whose ID is in the fixed list, joined with this Ort's detail
    ''' value and that detail's reference value. Details are filtered to the Ort inside the subquery
    ''' before the LEFT JOIN, so criteria with no stored detail still appear with null values
    ''' instead of being dropped. Needs _App and _Ort to be set.
    ''' </summary>
    Private Sub FillDataset()
        Dim aStrSQL As New Text.StringBuilder

        aStrSQL.Append("SELECT " & _
                       "tblGeometrieZusatzinfo.Kriterium AS Kriterium, " & _
                       "tblGeometrieZusatzinfo.ID_Datentyp AS ID_Datentyp, " & _
                       "tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info, ")
        aStrSQL.Append("tblGeometrieZusatzinfo.Kategorie AS Kategorie, " & _
                       "tblGeometrieReferenzen.Wert AS Wert_Referenz, " & _
                       "tblGeometrieDetails.GUID_Detail AS GUID_Detail, " & _
                       "tblGeometrieDetails.Wert AS Wert_Details, " & _
                       "tblGeometrieZusatzinfo.ID_Zusatzinfo AS ID_Zusatzinfo ")
        aStrSQL.Append("FROM tblGeometrieZusatzinfo ")
        aStrSQL.Append("LEFT OUTER JOIN " & _
                       "(SELECT * FROM tblGeometrieDetails " & _
                       "WHERE GUID_Ort=" & _
                       FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & _
                       ") tblGeometrieDetails ON tblGeometrieZusatzinfo.ID_Zusatzinfo=tblGeometrieDetails.ID_Zusatzinfo ")
        aStrSQL.Append("LEFT OUTER JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz ")
        aStrSQL.Append("WHERE " & _
                       "tblGeometrieZusatzinfo.Flag_Visible=1 AND ")
        aStrSQL.Append("tblGeometrieZusatzinfo.ID_Zusatzinfo IN (20,21,22,23,131,132,133,134,135)")

        _DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, aStrSQL.ToString, _
                                                     _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

    End Sub



    Private Sub ClearForm()
        PropertyGridEx.ClearRows()
    End Sub

    ''' <summary>
    ''' Always clears the grid first, so with no Ort the grid is left empty.
    ''' </summary>
    Public Sub RefreshData()
        ClearForm()

        If _Ort Is Nothing Then Exit Sub


        Dim aValue As String
        For Each aRow As DataRow In Me.DataSet.Tables(0).Rows
            aValue = ""
            Dim aDatenTyp As Integer = NZ(aRow.Item("ID_Datentyp"), 0)
            ' Type 2 rows map the stored code to text: "1" shows Ja, "0" or "2" shows Nein, and
            ' anything else shows an empty value. Other types show the reference text and fall
            ' back to the raw detail value when that is blank; for example, Wert_Referenz null and
            ' Wert_Details "12" shows 12.
            If aDatenTyp = 2 Then ' Kategorie
                Dim aWert As String = NZ(aRow.Item("Wert_Details"), "")
                Select Case aWert
                    Case "1" : aValue = "Ja"
                    Case "0", "2" : aValue = "Nein"
                End Select
            Else
                aValue = NZ(aRow.Item("Wert_Referenz"), "")
                If aValue.Trim = "" Then aValue = NZ(aRow.Item("Wert_Details"), "")
            End If


            Dim aRowDV As DevExpress.XtraVerticalGrid.Rows.EditorRow

            aRowDV = PropertyGridEx.AddRow(NZ(aRow.Item("Kriterium"), "").ToString.Trim, aValue.Trim, True, NZ(aRow.Item("Kategorie"), "").ToString.Trim, NZ(aRow.Item("Kriterium_Info"), "").ToString.Trim, True)
            ' The criterion ID is stored as text so that EditDetails can tell which criterion was
            ' double-clicked.
            aRowDV.Tag = CStr(NZ(aRow.Item("ID_Zusatzinfo"), 0))
        Next

        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        PropertyGridEx.Refresh()


    End Sub

    Private Sub PropertyGridEx_ControlDoubleClick(Sender As Object, e As MouseEventArgs) Handles PropertyGridEx.ControlDoubleClick
        EditDetails()
    End Sub

    Private Sub EditDetails()
        Dim aValue As String = ""
        Dim selZusatzinfo As Integer = 0


        Dim aError As String = ""
        ' Guards run in order: write protection, missing Ort, then the Ort's own edit check, whose
        ' message is shown only when it is not blank.
        If IsWriteProtected Then Exit Sub
        If Me.Ort Is Nothing Then Exit Sub
        If Ort.CanEdit(aError) = False Then
            If aError.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", aError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor paint before the dialog is built.
        System.Windows.Forms.Application.DoEvents()
        Try


            If PropertyGridEx.FocusedRow Is Nothing = False Then
                If PropertyGridEx.FocusedRow.Tag Is Nothing = False Then
                    aValue = NZ(CStr(PropertyGridEx.FocusedRow.Tag), "")
                    ' A missing or non-numeric Tag leaves the ID at 0.
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(aValue) Then selZusatzinfo = aValue
                End If
            End If


            Using aForm As New frmEditOrtDetail

                aForm.Application = Me._App
                aForm.Add_GUID_Ort(Me.GUID_Ort)
                aForm.EditFieldsLocked = False
                aForm.ID_Zusatzinfo = selZusatzinfo

                aForm.RefreshForm()
                ' Resets the cursor so the modal dialog is not shown under the wait cursor.
                System.Windows.Forms.Cursor.Current = Cursors.Default

                If aForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    ' Only on OK is the cache dropped and the grid rebuilt, so the new values are
                    ' read from the database.
                    Me.ResetDataset()
                    Me.RefreshData()
                End If
            End Using
        Finally
            ' Runs even if the dialog throws, so the control is never left showing the wait
            ' cursor.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub


End Class
End Namespace
