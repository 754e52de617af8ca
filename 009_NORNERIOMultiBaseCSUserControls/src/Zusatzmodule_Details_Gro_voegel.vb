' Shows a fixed set of geometry extra-info criteria for one Ort, together with that Ort's values,
' in a property grid. Setting Application, Ort or a new GUID_Ort disposes the cached DataSet
' through ResetDataset. The private DataSet getter refills it with FillDataset on first use, and
' RefreshData turns each row into a grid item. FillDataset builds a single SQL string and adapts
' its join syntax when the database is Access. Application must be set before GUID_Ort or a
' refresh, since both depend on _App.
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.PropertyGridEx

Public Class Zusatzmodule_Details_Großvoegel
    Private Const cRegistryName As String = "UserControls.Zusatzmodule_Details_Großvoegel"

    Private _IsInit As Boolean = False

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    ''' <summary>
    ''' Holds the lazily filled query result, where Nothing means not loaded yet or reset after the
    ''' selection changed.
    ''' </summary>
    Private _DataSet As DataSet = Nothing

#Region " Eigenschaften Ort mit Datensatz "
    ''' <summary>
    ''' DataSet mit Informationen zu den Großvögeln ermitteln
    ''' </summary>
    ''' <returns>DataSet</returns>
    Private ReadOnly Property DataSet() As DataSet
        Get
            ' With no location selected there is nothing to filter the details by, so no query
            ' runs.
            If _Ort Is Nothing Then Return Nothing
            If _DataSet Is Nothing Then Call FillDataset()
            Return _DataSet
        End Get
    End Property
#End Region 'Eigenschaften Ort mit Datensatz

#Region " Eigenschaften Application "

    ''' <value>Parent application</value>
    ''' <returns>Parent application</returns>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing fails the TypeOf test, so assigning it leaves everything as it was.
            If TypeOf value Is clsApplication Then
            Else
                Exit Property
            End If
            _App = value
            _Ort = Nothing

            ' The cached rows came from the previous application's database, so they are
            ' discarded.
            Call ResetDataset()

            KryptonManager = _App.System.KryptonManager
        End Set
    End Property
#End Region 'Eigenschaften Application

#Region " Eigenschaften Ort "
    ''' <summary>
    ''' Ort
    ''' </summary>
    ''' <value>clsOrt-Instanz</value>
    ''' <returns>Ort</returns>
    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As clsOrt)
            _Ort = value
            Call ResetDataset()
        End Set
    End Property
#End Region 'Eigenschaften Ort

#Region " Public Eigenschaften "

    ''' <summary>
    ''' GUID des selektierten Ortes
    ''' </summary>
    ''' <value>GUID des selektierten Ortes</value>
    ''' <returns>GUID des selektierten Ortes</returns>
    Public Property GUID_Ort() As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(ByVal value As String)
            If _App Is Nothing Then Exit Property
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, value, False)
                Call ResetDataset()
            Else
                ' The same GUID keeps the cached rows. A new GUID changes the existing clsOrt,
                ' which may also be the object a caller passed to Ort.
                If Not GUID_Equal(_Ort.GUID_Ort, value) Then
                    _Ort.GUID_Ort = value
                    Call ResetDataset()
                End If
            End If
        End Set
    End Property
#End Region 'Public Eigenschaften


#Region " Private Methoden "
    ''' <summary>
    ''' Zurücksetzen DataSet
    ''' </summary>
    Private Sub ResetDataset()
        ' Disposing before releasing the reference frees the old tables, and the next DataSet
        ' access then reloads.
        If _DataSet Is Nothing Then Exit Sub
        _DataSet.Dispose()
        _DataSet = Nothing
    End Sub

    Private Sub FillDataset()
        Dim strSQL_Base As String = ""
        Dim strSQl_End As String = ""
        Dim SBSQL As StringBuilder

        SBSQL = New StringBuilder
        Try
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                    ' On Access, the FROM table and the first join are wrapped in parentheses, as
                    ' Access requires when a query chains several joins.
                    strSQL_Base = "("
                    strSQl_End = ")"
            End Select
            SBSQL.Append("SELECT tblGeometrieZusatzinfo.Kriterium AS Kriterium, tblGeometrieZusatzinfo.ID_Datentyp AS ID_Datentyp, tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info, ")
            SBSQL.Append("tblGeometrieZusatzinfo.Kategorie AS Kategorie, tblGeometrieReferenzen.Wert AS Wert_Referenz, tblGeometrieDetails.GUID_Detail AS GUID_Detail, tblGeometrieDetails.Wert AS Wert_Details ")
            SBSQL.Append("FROM " & strSQL_Base & "tblGeometrieZusatzinfo ")
            ' Filtering tblGeometrieDetails in a subquery rather than in WHERE keeps every
            ' selected criterion, even one this Ort has no detail for. Such rows get Null in
            ' Wert_Details and Wert_Referenz.
            SBSQL.Append("LEFT OUTER JOIN (SELECT * FROM tblGeometrieDetails WHERE GUID_Ort=" & FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") tblGeometrieDetails ON tblGeometrieZusatzinfo.ID_Zusatzinfo=tblGeometrieDetails.ID_Zusatzinfo ")
            ' Reference values attach through the detail row's ID_Referenz, so a detail without a
            ' reference yields a Null Wert_Referenz.
            SBSQL.Append(strSQl_End & "LEFT OUTER JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz ")
            ' Both 1 and -1 count as visible, covering flags stored as 1 or as the Access true
            ' value -1.
            SBSQL.Append("WHERE tblGeometrieZusatzinfo.Flag_Visible IN (1,-1) AND ")
            ' Only these listed ID_Zusatzinfo rows are shown, whatever else the table holds.
            SBSQL.Append("tblGeometrieZusatzinfo.ID_Zusatzinfo IN (30,31,32,33,34,35,36,37,38,39,53,54,55,56,57,58,59,60)")

            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                    ' The rewrite runs on the finished string, so every join clause built above is
                    ' changed for Access.
                    SBSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")

            End Select

            _DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SBSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
        Catch ex As Exception
            ' A failed query leaves no DataSet, and the error is passed on to the caller.
            _DataSet = Nothing
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' PropertyGrid leeren
    ''' </summary>
    Private Sub ClearForm()
        Try
            PropertyGridEx.Items.Clear()
        Catch ex As Exception

        End Try
    End Sub
#End Region 'Private Methoden

#Region " Public Methoden "
    ''' <summary>
    ''' Aktualisieren
    ''' </summary>
    Public Sub RefreshData()
        Try
            Dim Wert As String

            Call ClearForm()

            If _Ort Is Nothing Then
                Exit Sub
            End If

            ' Reading DataSet here triggers FillDataset on the first refresh after a reset, and a
            ' query error lands in the Catch below.
            For Each DataRow As DataRow In DataSet.Tables(0).Rows
                ' The reference value wins, and the detail value is used only when it is blank.
                ' For example, Wert_Referenz Null and Wert_Details " 12 " give "", then " 12 ",
                ' and the grid shows "12".
                Wert = NZ(DataRow("Wert_Referenz"), "")
                If Wert.Trim = "" Then Wert = NZ(DataRow("Wert_Details"), "")

                ' Unlike the Fische control, no row is skipped, and Kriterium_Info fills the
                ' item's description.
                PropertyGridEx.Items.Add(NZ(DataRow("Kriterium"), "").ToString.Trim, Wert.Trim, True, NZ(DataRow("Kategorie"), "").ToString.Trim, NZ(DataRow("Kriterium_Info"), "").ToString.Trim, True)
            Next
            PropertyGridEx.ShowCustomProperties = True 'bleibt
            PropertyGridEx.Refresh()
        Catch ex As Exception
            ' Errors, including failed queries, are shown in a message box captioned with
            ' cRegistryName and are not passed on.
            MessageBox.Show(ex.Message, cRegistryName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
#End Region 'Public Methoden

End Class
