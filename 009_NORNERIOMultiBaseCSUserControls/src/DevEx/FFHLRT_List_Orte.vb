' Lists rows from tblGeometrie as checkable entries and returns the GUIDs of the checked entries
' or of all entries. Callers set the filter properties first and then call ReloadData. ReloadData
' builds one SQL query from those properties, runs it through Application, filters the rows by a
' year range and refills the list. Checks survive a reload because ReloadData snapshots
' Checked_Items before clearing the list and re-checks entries whose normalized GUID matches.
' Items and Checked_Items read the GUIDs back from each entry's Tag.
Imports System.Collections.Generic
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports System.ComponentModel

Namespace DevEx
Public Class FFHLRT_List_Orte
    Inherits ctlBase

    ''' <summary>
    ''' Hidden from the designer and property grid. It must be set before ReloadData runs a query,
    ''' because the database access and helper functions are reached through it.
    ''' </summary>
    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Application As BaseClasses.clsApplication

    Public Property Mode As BaseClasses.clsEnums.eFFHMode = BaseClasses.clsEnums.eFFHMode.FFHMonitoring
    ''' <summary>
    ''' While this is 0, ReloadData leaves the list empty. A positive value also limits the UG and
    ''' TF groups to rows with that ID_LRT_FFH_BfN.
    ''' </summary>
    Public Property FFH_IDLRT As Integer = 0
    Public Property FFH_IsShowUGs As Boolean = True
    Public Property FFH_IsShowTF As Boolean = False
    ''' <summary>
    ''' The year filter in ReloadData is active only when both StartJahr and EndJahr are positive.
    ''' </summary>
    Public Property StartJahr As Integer = 0
    Public Property EndJahr As Integer = 0

    Private _GUIDParent As String = ""
    Public Property GUIDParent As String
        Set(value As String)
            ' Trimmed so that ReloadData's empty-string checks treat a whitespace-only value as
            ' unset.
            _GUIDParent = value.Trim()
        End Set
        Get
            Return _GUIDParent
        End Get
    End Property

    Private _SQLIN_IDOrtstyp As String = ""
    Public Property SQLIN_IDOrtstyp As String
        Set(value As String)
            ' Inserted verbatim into an SQL IN (...) list, so it must hold comma-separated
            ' ID_Ortstyp values. It is used only when neither UGs nor TF are shown.
            _SQLIN_IDOrtstyp = value.Trim()
        End Set
        Get
            Return _SQLIN_IDOrtstyp
        End Get
    End Property

    ''' <summary>
    ''' Walks every entry and collects the Tag GUID of each checked ListItem, normalized with
    ''' FormatGUID_Std so it compares equal to Tags normalized the same way in ReloadData.
    ''' </summary>
    Public ReadOnly Property Checked_Items As List(Of String)
        Get
            Dim _GUIDs As New List(Of String)
            Dim myLC As ListItem
            For c As Integer = 0 To CheckedListBox.ItemCount - 1
                If CheckedListBox.GetItemChecked(c) Then
                    myLC = TryCast(CheckedListBox.GetItemValue(c), ListItem)
                    If Not myLC Is Nothing Then
                        _GUIDs.Add(clsGlobalFunctions.FormatGUID_Std(CType(myLC.Tag, String)))
                    End If
                End If
            Next c
            Return _GUIDs
        End Get
    End Property

    ''' <summary>
    ''' Works like Checked_Items but ignores check state. Entries whose value is not a ListItem are
    ''' skipped.
    ''' </summary>
    Public ReadOnly Property Items As List(Of String)
        Get
            Dim _GUIDs As New List(Of String)
            Dim myLC As ListItem
            For c As Integer = 0 To CheckedListBox.ItemCount - 1
                myLC = TryCast(CheckedListBox.GetItemValue(c), ListItem)
                If Not myLC Is Nothing Then
                    _GUIDs.Add(clsGlobalFunctions.FormatGUID_Std(CType(myLC.Tag, String)))
                End If
            Next c
            Return _GUIDs
        End Get
    End Property


    Public Sub ReloadData()
        Dim dt As DataTable
        Dim da As DataSet
        Dim myLC As ListItem
        Dim sb As New System.Text.StringBuilder
        Dim _WhereGiven As Boolean = True
        Dim _whereI As String
        Dim sText As String
        Dim ShowItem As Boolean
        ' Snapshot of the checked GUIDs, taken before the list is cleared, so their checks can be
        ' restored on the reloaded entries.
        Dim _CheckedItemsList As New HashSet(Of String)(Checked_Items)

        CheckedListBox.Items.Clear()
        ' With FFH_IDLRT at 0 no query runs and the list stays empty.
        If FFH_IDLRT = 0 Then Exit Sub

        sb.Append("SELECT ")
        sb.Append("Ortsbezeichnung AS Ortsbezeichnung, ")
        sb.Append("ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, ")
        sb.Append("GUID_Ort AS GUID_Ort, ")
        sb.Append("Flag_FFHZeitraum_3 AS Flag_FFHZeitraum_3, ")
        sb.Append("Flag_FFHZeitraum_4 AS Flag_FFHZeitraum_4, ")
        sb.Append("Flag_FFHZeitraum_5 AS Flag_FFHZeitraum_5, ")
        sb.Append("Flag_FFHZeitraum_6 AS Flag_FFHZeitraum_6, ")
        sb.Append("Flag_FFHZeitraum_7 AS Flag_FFHZeitraum_7 ")
        sb.Append("FROM tblGeometrie WHERE ")
        sb.Append("Flag_Deleted=0 ")
        ' With both groups shown, the clause becomes Flag_Deleted=0 AND ((UG clause) OR (TF
        ' clause)). The extra brackets keep the OR under the single AND, and with only one group
        ' they are left out.
        If FFH_IsShowUGs OrElse FFH_IsShowTF Then
            sb.Append("AND (")
            If FFH_IsShowUGs Then
                If FFH_IsShowTF Then sb.Append("(")

                ' Since 0 exits early, the else branches are reached only for a negative
                ' FFH_IDLRT, and they drop the ID_LRT condition. Mode selects which ID_Ortstyp the
                ' UG subquery uses.
                If FFH_IDLRT > 0 Then
                    Select Case Mode
                        Case BaseClasses.clsEnums.eFFHMode.FFHMonitoring
                            sb.Append("(ID_LRT_FFH_BfN=" & FFH_IDLRT & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(44) & ")) ")
                        Case Else
                            sb.Append("(ID_LRT_FFH_BfN=" & FFH_IDLRT & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(12) & ")) ")
                    End Select
                Else
                    Select Case Mode
                        Case BaseClasses.clsEnums.eFFHMode.FFHMonitoring
                            sb.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(44) & ")) ")
                        Case Else
                            sb.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(12) & ")) ")
                    End Select
                End If

                If FFH_IsShowTF Then sb.Append(") OR (")
            End If

            If FFH_IsShowTF Then
                ' TF sites exist only in FFHMonitoring mode; in any other mode the TF group is empty.
                If Mode <> BaseClasses.clsEnums.eFFHMode.FFHMonitoring Then
                    ' (1=0) keeps the OR clause valid while matching nothing.
                    sb.Append("(1=0) ")
                ElseIf FFH_IDLRT > 0 Then
                    sb.Append("(ID_LRT_FFH_BfN=" & FFH_IDLRT & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(13) & ")) ")
                Else
                    sb.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(13) & ")) ")
                End If
                If FFH_IsShowUGs Then sb.Append(")")
            End If
            sb.Append(") ")

        Else
            ' Reached only when both groups are off, so the GUIDParent and SQLIN_IDOrtstyp filters
            ' apply instead. _WhereGiven starts True because Flag_Deleted=0 already opened the
            ' WHERE clause, so each condition is prefixed with AND.
            If _GUIDParent <> "" Then
                If Not _WhereGiven Then _WhereGiven = True Else sb.Append("AND ")
                _whereI = Application.NetObjects.Functions.GetAllChildOrte(_GUIDParent, Application, False, False).Trim
                If _whereI <> "" Then
                    sb.Append("(GUID_Ort IN (" & _whereI & ")) ")
                Else
                    ' If the parent has no child sites, an always-false condition keeps the list
                    ' empty rather than dropping the parent filter.
                    sb.Append("(1=0) ")
                End If
            End If
            If _SQLIN_IDOrtstyp <> "" Then
                If Not _WhereGiven Then _WhereGiven = True Else sb.Append("AND ")
                sb.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & _SQLIN_IDOrtstyp & "))) ")
            End If
        End If
        ' Runs the assembled query on the application's OLE DB connection inside its current
        ' transaction.
        da = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sb.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        dt = da.Tables(0)
        da.Dispose()

        For Each row As DataRow In dt.Rows
            ' Rows with neither a name nor an ID have nothing to display and are skipped.
            If NZ(row("Ortsbezeichnung"), "").ToString.Trim = "" AndAlso NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim = "" Then Continue For
            ShowItem = True
            ' A row is kept if any year from StartJahr to EndJahr maps to a flag column that
            ' exists in the result and is non-zero. For example, 2013 to 2015 tests up to three
            ' flag fields and stops at the first hit. If StartJahr exceeds EndJahr the loop never
            ' runs and every row is hidden.
            If StartJahr > 0 And EndJahr > 0 Then
                ShowItem = False
                For i As Integer = StartJahr To EndJahr
                    If row.Table.Columns.Contains(Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(i)) Then
                        If NZ(row(Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(i)), 0) Then ShowItem = True
                    End If
                    If ShowItem Then Exit For
                Next
            End If
            If Not ShowItem Then Continue For

            ' Name "Wald" with ID "DE123" gives "Wald (DE123)". If the two are equal ignoring
            ' case, or one is blank, only the non-blank value is shown.
            If NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim <> "" AndAlso NZ(row("Ortsbezeichnung"), "").ToString.Trim <> "" AndAlso NZ(row("Ortsbezeichnung"), "").ToString.Trim.ToLower <> NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim.ToLower Then
                sText = NZ(row("Ortsbezeichnung"), "").ToString.Trim & " (" & NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim & ")"
            ElseIf NZ(row("Ortsbezeichnung"), "").ToString.Trim <> "" Then
                sText = NZ(row("Ortsbezeichnung"), "").ToString.Trim
            Else
                sText = NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim
            End If
            myLC = New ListItem(sText)
            myLC.Tag = NZ(row("GUID_Ort"), "").ToString.Trim
            ' The entry is checked again if its normalized GUID was checked before the reload.
            CheckedListBox.Items.Add(myLC, _CheckedItemsList.Contains(clsGlobalFunctions.FormatGUID_Std(CType(myLC.Tag, String))))

        Next row
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Clears any entries left by InitializeComponent, so the control starts empty until
        ' ReloadData runs.
        CheckedListBox.Items.Clear()
    End Sub

    ''' <summary>
    ''' The check state set here is what Checked_Items reports and what the next ReloadData keeps.
    ''' </summary>
    Public Sub CheckAll()
        CheckedListBox.CheckAll()
    End Sub
    Public Sub CheckNone()
        CheckedListBox.UnCheckAll()
    End Sub

End Class
End Namespace
