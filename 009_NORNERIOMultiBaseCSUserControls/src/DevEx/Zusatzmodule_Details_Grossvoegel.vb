' Shows a fixed set of extra-detail criteria for one location (clsOrt) in a property grid, and
' opens an edit dialog when a row is double-clicked. Setting Application, Ort or GUID_Ort throws
' away the cached DataSet. The private DataSet property reloads it from the database on its next
' read, and RefreshData rebuilds the grid rows from it. Application has to be set first, because
' it clears Ort and because GUID_Ort ignores values while no application is present. After the
' edit dialog closes with OK, the cache is reset and the grid is rebuilt.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class Zusatzmodule_Details_Grossvoegel
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    Private _DataSet As DataSet = Nothing

    Public Property IsWriteProtected As Boolean

    ''' <summary>
    ''' Returns Nothing while no Ort is set. Otherwise it runs FillDataset on the first read after
    ''' each ResetDataset, so the query only runs when the data is actually needed.
    ''' </summary>
    Private ReadOnly Property DataSet As DataSet
        Get
            If _Ort Is Nothing Then Return Nothing
            If _DataSet Is Nothing Then FillDataset()
            Return _DataSet
        End Get
    End Property

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored and the previous application stays. A real value also
            ' clears Ort, so any Ort or GUID_Ort must be assigned again afterwards.
            If value Is Nothing Then Exit Property
            _App = value
            _Ort = Nothing
            ResetDataset()
        End Set
    End Property

    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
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
            ' Without an application no clsOrt can be built, so the GUID is silently dropped.
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
                ResetDataset()
            Else
                ' An existing Ort is retargeted in place rather than replaced. The cache is reset
                ' only when GUID_Equal reports a different GUID.
                If Not GUID_Equal(_Ort.GUID_Ort, value) Then
                    _Ort.GUID_Ort = value
                    ResetDataset()
                End If
            End If
        End Set
    End Property

    Private Sub ResetDataset()

        ' Disposing and clearing the set makes the next DataSet read query the database again.
        _DataSet?.Dispose()
        _DataSet = Nothing

    End Sub

    Private Sub FillDataset()

        Dim mySQL As New Text.StringBuilder

        mySQL.Append("SELECT tblGeometrieZusatzinfo.Kriterium AS Kriterium, tblGeometrieZusatzinfo.ID_Datentyp AS ID_Datentyp, tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info, ")
        mySQL.Append("tblGeometrieZusatzinfo.Kategorie AS Kategorie, tblGeometrieReferenzen.Wert AS Wert_Referenz, tblGeometrieDetails.GUID_Detail AS GUID_Detail, tblGeometrieDetails.Wert AS Wert_Details, tblGeometrieZusatzinfo.ID_Zusatzinfo AS ID_Zusatzinfo ")
        mySQL.Append("FROM tblGeometrieZusatzinfo ")
        ' The location filter sits inside the derived table, so the LEFT JOIN still returns every
        ' matching criterion even when it has no stored detail. Such rows carry null GUID_Detail,
        ' Wert_Details and Wert_Referenz.
        mySQL.Append("LEFT OUTER JOIN (SELECT * FROM tblGeometrieDetails WHERE GUID_Ort=" & FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") tblGeometrieDetails ON tblGeometrieZusatzinfo.ID_Zusatzinfo=tblGeometrieDetails.ID_Zusatzinfo ")
        mySQL.Append("LEFT OUTER JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz ")
        mySQL.Append("WHERE tblGeometrieZusatzinfo.Flag_Visible=1 AND ")
        ' Only visible criteria whose ID appears in this fixed list are returned.
        mySQL.Append("tblGeometrieZusatzinfo.ID_Zusatzinfo IN (30,31,32,33,34,35,36,37,38,39,53,54,55,56,57,58,59,60)")

        ' The query runs on the application's current connection, inside its current transaction.
        _DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, mySQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

    End Sub

    Private Sub ClearForm()

        PropertyGridEx.ClearRows()

    End Sub

    Public Sub RefreshData()

        ClearForm()

        If _Ort Is Nothing Then Exit Sub

        For Each dr As DataRow In DataSet.Tables(0).Rows

            Dim stWert As String = ""
            Dim row As DevExpress.XtraVerticalGrid.Rows.EditorRow

            Dim ID_Datentyp As Integer = CInt(NZ(dr.Item("ID_Datentyp"), 0))

            ' For Datentyp 2, "1" shows Ja, "0" and "2" show Nein, and any other value shows an
            ' empty cell. Other types prefer the reference text and fall back to the raw detail
            ' value. For example, a null Wert_Referenz with Wert_Details "12" shows "12".
            Select Case ID_Datentyp
                Case 2
                    Select Case CStr(NZ(dr.Item("Wert_Details"), ""))
                        Case "0"
                            stWert = "Nein"
                        Case "1"
                            stWert = "Ja"
                        Case "2"
                            stWert = "Nein"
                        Case Else
                    End Select
                Case Else
                    stWert = CStr(NZ(dr.Item("Wert_Referenz"), ""))
                    If stWert.Trim = "" Then stWert = CStr(NZ(dr.Item("Wert_Details"), ""))
            End Select


            row = PropertyGridEx.AddRow(NZ(dr.Item("Kriterium"), "").ToString.Trim(), stWert.Trim, True, NZ(dr.Item("Kategorie"), "").ToString.Trim, NZ(dr.Item("Kriterium_Info"), "").ToString.Trim, True)

            ' The criterion ID is kept as a string in Tag so that EditDetails can tell which
            ' criterion the focused row belongs to.
            row.Tag = CStr(NZ(dr.Item("ID_Zusatzinfo"), 0))

        Next dr

        ' The list font is applied after the rows are added, then the grid is repainted.
        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        PropertyGridEx.Refresh()

    End Sub

    Private Sub PropertyGridEx_ControlDoubleClick(Sender As Object, e As MouseEventArgs) Handles PropertyGridEx.ControlDoubleClick
        EditDetails()
    End Sub

    Private Sub EditDetails()

        Dim stID_Zusatzinfo As String = ""
        Dim ID_Zusatzinfo As Integer = 0
        Dim hint As String = ""

        ' Editing is refused silently when the control is write protected. When CanEdit fails, a
        ' message appears only if it returned a non-blank hint.
        If IsWriteProtected Then Exit Sub

        If Ort Is Nothing Then Exit Sub
        If Not Ort.CanEdit(hint) Then
            If hint.Trim <> "" Then
                ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", hint, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If

        ' DoEvents lets the wait cursor paint before the dialog is built. The Finally block
        ' restores the cursor even if the dialog throws.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Try
            ' With no focused row, no Tag, or a non-numeric Tag, ID_Zusatzinfo stays 0 and is
            ' passed to the dialog that way.
            If PropertyGridEx.FocusedRow IsNot Nothing Then
                If PropertyGridEx.FocusedRow.Tag IsNot Nothing Then
                    stID_Zusatzinfo = CStr(NZ(CStr(PropertyGridEx.FocusedRow.Tag), ""))
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(stID_Zusatzinfo) Then
                        ID_Zusatzinfo = CInt(stID_Zusatzinfo)
                    End If
                End If
            End If

            Using f As New NORNERIO.MultiBaseCS.UserControls.frmEditOrtDetail

                f.Application = _App
                f.Add_GUID_Ort(GUID_Ort)

                f.EditFieldsLocked = False
                f.ID_Zusatzinfo = ID_Zusatzinfo

                f.RefreshForm()

                ' The normal cursor is shown while the modal dialog is open.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                If f.ShowDialog(Me) = DialogResult.OK Then

                    ' Only an OK result drops the cache and reloads, so the grid shows the saved
                    ' values.
                    ResetDataset()
                    RefreshData()

                End If

            End Using
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

End Class
End Namespace
