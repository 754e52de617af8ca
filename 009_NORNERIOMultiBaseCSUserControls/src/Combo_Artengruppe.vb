' A user control wraps a combo box that lists species groups, special groups or both from the
' application database, headed by a "- keine Auswahl -" row with ID 0. ReloadData builds and binds
' the list while _IsLoading suppresses GruppeChanged, so the event is raised only for selection
' changes made after loading. The two Selected_ID properties read the selected row's Type column
' to tell which kind of group is chosen.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses

Public Class Combo_Artengruppe
    ''' <summary>
    ''' Set True while ReloadData rebinds the combo, because clearing and rebinding fire
    ''' SelectedIndexChanged, which must not be passed on as GruppeChanged.
    ''' </summary>
    Dim _IsLoading As Boolean = False
    Public Event GruppeChanged()
    Private Sub cboArtengruppe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboArtengruppe.SelectedIndexChanged
        If _IsLoading = False Then
            RaiseEvent GruppeChanged()
        End If
    End Sub

#Region "Properties"
    <System.ComponentModel.Browsable(False)> _
<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    Overloads Property IsShowGruppen As Boolean = True
    Overloads Property IsShowGerman As Boolean = True
    Overloads Property IsShowSpezielleGruppen As Boolean = False
    ''' <summary>
    ''' Gives the ID only when the selected row is of type GRUPPE and its ValueMember value is
    ''' numeric; otherwise 0, which also matches the placeholder row's ID.
    ''' </summary>
    Overloads ReadOnly Property Selected_ID_Gruppe As Integer
        Get
            If TypeOf cboArtengruppe.SelectedItem Is DataRowView Then
                Dim row As DataRowView = CType(cboArtengruppe.SelectedItem, DataRowView)
                If row("Type") = "GRUPPE" Then
                    If clsGlobalFunctions.IsNumber(row(cboArtengruppe.ValueMember)) = True Then
                        Return row(cboArtengruppe.ValueMember)
                    End If
                End If
            End If
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Mirrors Selected_ID_Gruppe for rows of type SPEZIELLEGRUPPE, with 0 for any other row or no
    ''' selection.
    ''' </summary>
    Overloads ReadOnly Property Selected_ID_SpezielleGruppe As Integer
        Get
            If TypeOf cboArtengruppe.SelectedItem Is DataRowView Then
                Dim row As DataRowView = CType(cboArtengruppe.SelectedItem, DataRowView)
                If row("Type") = "SPEZIELLEGRUPPE" Then
                    If clsGlobalFunctions.IsNumber(row(cboArtengruppe.ValueMember)) = True Then
                        Return row(cboArtengruppe.ValueMember)
                    End If
                End If
            End If
            Return 0
        End Get
    End Property
#End Region
#Region "Public"
    Overloads Sub ReloadData()
        Dim strSQLUnion As New System.Text.StringBuilder
        'SETZEN DE VALUE
        _IsLoading = True
        Me.cboArtengruppe.DataSource = Nothing
        Me.cboArtengruppe.Items.Clear()
        ' Without a connection the combo stays empty, and the flag is reset before leaving so
        ' later selections still raise the event.
        If Application.Database.OLEDBConnection Is Nothing Then
            _IsLoading = False
            Exit Sub
        End If

        'Define the SQL Command String
        If Me.IsShowGruppen = True Then
            ' "UNION " is added only when a SELECT is already in the builder, so it can only sit
            ' between two selects.
            If strSQLUnion.ToString.Trim <> "" Then strSQLUnion.Append("UNION ")
            If Me.IsShowGerman = True Then
                strSQLUnion.Append("SELECT ID_Gruppe AS ID,Gruppe AS Bezeichnung,'GRUPPE' AS Type FROM tblArtengruppen ")
            Else
                strSQLUnion.Append("SELECT ID_Gruppe AS ID,Gruppe_wiss AS Bezeichnung,'GRUPPE' AS Type FROM tblArtengruppen ")
            End If
        End If
        If Me.IsShowSpezielleGruppen = True Then
            If strSQLUnion.ToString.Trim <> "" Then strSQLUnion.Append("UNION ")
            strSQLUnion.Append("SELECT ID_SpezielleGruppe AS ID,Artengruppe AS Bezeichnung,'SPEZIELLEGRUPPE' AS Type FROM tblSpezielleArtengruppen WHERE Flag_Visible=1 ")
        End If


        Dim Sql As String
        ' The union is wrapped in a derived table so ORDER BY sorts the combined rows by their
        ' display text.
        Sql = "SELECT * FROM (" & strSQLUnion.ToString() & ") A ORDER BY A.Bezeichnung"

        Dim res As DataTable

        'get list of data
        res = Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, Sql, Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0).Tables(0)
        Dim NewRow As DataRow = res.NewRow()
        With NewRow
            .Item("ID") = 0
            .Item("Bezeichnung") = "- keine Auswahl -"
            If Me.IsShowGruppen = True Then .Item("Type") = "GRUPPE"
            ' When both kinds are shown, this assignment runs last, so the placeholder row is
            ' typed SPEZIELLEGRUPPE.
            If Me.IsShowSpezielleGruppen = True Then .Item("Type") = "SPEZIELLEGRUPPE"
        End With
        ' Inserted after the query has sorted the rows, so the placeholder stays first in the
        ' list.
        res.Rows.InsertAt(NewRow, 0)

        'add to Combobox
        Me.cboArtengruppe.Sorted = False
        ' Sorting is switched off just before binding, undoing the constructor's setting, so the
        ' list keeps the query order with the placeholder on top.
        Me.cboArtengruppe.DataSource = res
        Me.cboArtengruppe.ValueMember = "ID"
        Me.cboArtengruppe.DisplayMember = "Bezeichnung"
        _IsLoading = False
    End Sub
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.cboArtengruppe.Items.Clear()
        Me.cboArtengruppe.Sorted = True
    End Sub

#End Region

    ''' <summary>
    ''' Whenever the control or the inner combo changes size or style, the control takes the combo's
    ''' size.
    ''' </summary>
    Private Sub cboArtengruppe_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged, cboArtengruppe.StyleChanged, cboArtengruppe.SizeChanged
        Me.Size = Me.cboArtengruppe.Size
    End Sub
End Class
