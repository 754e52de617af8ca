' A Krypton checked list box control that lists sites from tblGeometrie, showing a display name
' and keeping each site's GUID as the item tag. Callers set the filter properties and Application,
' then call ReloadData, which clears the list, builds one SQL statement, runs it through
' Application and refills the list. Checked_Items and Items then read the tags back through
' FormatGUID_Std, and CheckAll and CheckNone tick or untick every entry. Application must be set
' before ReloadData whenever FFH_IDArt is nonzero, because both the query and the year-flag lookup
' go through it.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class FFH_List_Orte

#Region " Properties "

    Private _GUIDParent As String = ""
    ''' <summary>
    ''' Pasted verbatim inside "ID_Ortstyp IN (...)", so it must already be a comma-separated ID
    ''' list such as "12,13". Both setters trim, so assigning Nothing raises an exception.
    ''' </summary>
    Private _SQLIN_IDOrtstyp As String = ""

    ''' <summary>
    ''' Parent-Ort GUID
    ''' </summary>
    Public Property GUIDParent() As String
        Get
            Return _GUIDParent
        End Get
        Set(ByVal Value As String)
            _GUIDParent = Value.Trim
        End Set
    End Property
    ''' <summary>
    ''' SQL IN-Ausdruck mit ID-Ortstypen
    ''' </summary>
    Public Property SQLIN_IDOrtstyp() As String
        Get
            Return _SQLIN_IDOrtstyp
        End Get
        Set(ByVal Value As String)
            _SQLIN_IDOrtstyp = Value.Trim
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Application() As BaseClasses.clsApplication

    ''' <summary>
    ''' Picks the Ortstyp IDs used when either FFH flag is set: N2000_SPA uses 44 for the UGs and
    ''' other modes use 12, while TF sites (13) are returned only in FFHMonitoring.
    ''' </summary>
    Public Property Mode() As eFFHMode = eFFHMode.FFHMonitoring

    ''' <summary>
    ''' A value of 0 leaves the list empty after ReloadData. A negative value still runs the FFH
    ''' query, but without the species condition.
    ''' </summary>
    Public Property FFH_IDArt() As Integer = 0
    Public Property FFH_IsShowUGs() As Boolean = True
    Public Property FFH_IsShowTF() As Boolean = False

    ''' <summary>
    ''' The year filter applies only when both values are above 0. The loop is inclusive, so
    ''' StartJahr greater than EndJahr runs no years and drops every row.
    ''' </summary>
    Public Property StartJahr() As Integer = 0
    Public Property EndJahr() As Integer = 0



    ''' <summary>
    ''' Markierte Tags
    ''' </summary>
    Public ReadOnly Property Checked_Items() As List(Of String)
        Get
            Dim lresult As New List(Of String)

            ' Entries that are not KryptonListItem are skipped, so the count can be lower than
            ' CheckedItems.Count.
            For Each item As Object In Me.CheckedListBox.CheckedItems
                Dim lItem As KryptonListItem = TryCast(item, KryptonListItem)
                If lItem IsNot Nothing Then
                    lresult.Add(FormatGUID_Std(lItem.Tag))
                End If
            Next

            Return lresult
        End Get
    End Property
    ''' <summary>
    ''' Alle Tags
    ''' </summary>
    Public ReadOnly Property Items() As List(Of String)
        Get
            Dim lresult As New List(Of String)

            For Each item As Object In Me.CheckedListBox.Items
                Dim lItem As KryptonListItem = TryCast(item, KryptonListItem)
                If lItem IsNot Nothing Then
                    lresult.Add(FormatGUID_Std(lItem.Tag))
                End If
            Next

            Return lresult
        End Get
    End Property

#End Region

#Region " Methods "

    Public Sub ReloadData()
        Dim lSQL As New Text.StringBuilder
        ' Starts True because the base statement already ends in "WHERE Flag_Deleted=0", so each
        ' later clause is prefixed with AND.
        Dim lHasWhereToken As Boolean = True
        Dim loList As KryptonListItem
        Dim lText As String
        Dim lHasFFHData As Boolean

        ' Cleared before the early exit, so FFH_IDArt = 0 leaves an empty list rather than stale
        ' entries.
        Me.CheckedListBox.Items.Clear()

        If Me.FFH_IDArt = 0 Then Exit Sub

        lSQL.Append("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, GUID_Ort AS GUID_Ort, Flag_FFHZeitraum_3 AS Flag_FFHZeitraum_3, Flag_FFHZeitraum_4 AS Flag_FFHZeitraum_4, Flag_FFHZeitraum_5 AS Flag_FFHZeitraum_5, Flag_FFHZeitraum_6 AS Flag_FFHZeitraum_6, Flag_FFHZeitraum_7 AS Flag_FFHZeitraum_7 FROM tblGeometrie WHERE Flag_Deleted=0 ")

        ' When either flag is set, GUIDParent and SQLIN_IDOrtstyp are ignored. With both flags, ID
        ' 5 and FFHMonitoring, the result is "AND (((ID_Art_FFH_BfN=5 AND ...=12)) ) OR
        ' ((ID_Art_FFH_BfN=5 AND ...=13)) )) ".
        If Me.FFH_IsShowUGs Or Me.FFH_IsShowTF Then
            lSQL.Append("AND (")
            'FFH-Packages und Plangebiete
            'FFH-Packages
            If Me.FFH_IsShowUGs Then
                ' With both flags set the two site groups are joined as "((UG clause) OR (TF
                ' clause))" after a single AND, so the OR stays inside the base WHERE.
                If Me.FFH_IsShowTF = True Then lSQL.Append("(")

                If Me.FFH_IDArt > 0 Then
                    Select Case Mode
                        Case eFFHMode.N2000_SPA
                            lSQL.Append("(ID_Art_FFH_BfN=" & Me.FFH_IDArt & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 44 & ")) ")
                        Case Else
                            lSQL.Append("(ID_Art_FFH_BfN=" & Me.FFH_IDArt & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 12 & ")) ")
                    End Select
                Else
                    Select Case Mode
                        Case eFFHMode.N2000_SPA
                            lSQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 44 & ")) ")
                        Case Else
                            lSQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 12 & ")) ")
                    End Select
                End If

                If Me.FFH_IsShowTF = True Then lSQL.Append(") OR (")
            End If
            'Plangebiete
            If Me.FFH_IsShowTF = True Then
                Select Case Mode
                    Case eFFHMode.FFHMonitoring
                        If Me.FFH_IDArt > 0 Then
                            lSQL.Append("(ID_Art_FFH_BfN=" & Me.FFH_IDArt & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 13 & ")) ")
                        Else
                            lSQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & 13 & ")) ")
                        End If
                    Case Else
                        ' Outside FFHMonitoring the TF part matches nothing, so with UGs also
                        ' shown only UG rows remain.
                        lSQL.Append("(1=0) ")
                End Select
                If Me.FFH_IsShowUGs Then lSQL.Append(")")
            End If
            lSQL.Append(") ")
        Else
            'Normale Geometrieabfrage
            If Me._GUIDParent <> "" Then
                If lHasWhereToken = False Then
                    lHasWhereToken = True
                Else
                    lSQL.Append("AND ")
                End If
                Dim lSQLExtract As String
                ' The returned text goes inside "IN (...)". An empty result becomes (1=0) so the
                ' statement stays valid and returns no rows.
                lSQLExtract = Me.Application.NetObjects.Functions.GetAllChildOrte(Me._GUIDParent, Application, False, False).Trim

                If lSQLExtract <> "" Then
                    lSQL.Append("(GUID_Ort IN (" & lSQLExtract & ")) ")
                Else
                    lSQL.Append("(1=0) ")
                End If
            End If
            'GebietsTyp
            If Me._SQLIN_IDOrtstyp <> "" Then
                If lHasWhereToken = False Then
                    lHasWhereToken = True
                Else
                    lSQL.Append("AND ")
                End If
                lSQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & Me._SQLIN_IDOrtstyp & "))) ")
            End If
        End If



        ' Only the first table of the returned data set is read.
        Dim lDt As DataTable = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, lSQL.ToString, Me.Application.Database.CommandTimeOut,
                                                           False, Me.Application.Database.OLEDBTransaction, True, 0).Tables(0)

        For Each row As DataRow In lDt.Rows
            ' Rows with neither a name nor a code are never listed.
            If NZ(row("Ortsbezeichnung"), "").ToString.Trim = "" AndAlso NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim = "" Then Continue For

            lHasFFHData = True
            ' Each year is mapped to a flag column name. Columns missing from the result are
            ' ignored, and the scan stops at the first set flag. Only Flag_FFHZeitraum_3 to _7 are
            ' selected, so a year that maps to any other column never passes.
            If Me.StartJahr > 0 And Me.EndJahr > 0 Then
                lHasFFHData = False
                For i As Integer = Me.StartJahr To Me.EndJahr
                    If row.Table.Columns.Contains(Me.Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(i)) Then
                        If CBool(NZ(row(Me.Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(i)), 0)) = True Then
                            lHasFFHData = True
                        End If
                    End If

                    If lHasFFHData = True Then Exit For
                Next
            End If

            If lHasFFHData = False Then Continue For


            ' When both values are present and differ case-insensitively, the text is "Name
            ' (Code)", for example "Elbtal (DE1234)". When they are equal, only the name is shown.
            ' Otherwise the one non-empty value is used.
            If NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim <> "" AndAlso NZ(row("Ortsbezeichnung"), "").ToString.Trim <> "" Then
                If NZ(row("Ortsbezeichnung"), "").ToString.Trim.ToLower = NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim.ToLower Then
                    lText = NZ(row("Ortsbezeichnung"), "").ToString.Trim
                Else
                    lText = NZ(row("Ortsbezeichnung"), "").ToString.Trim & " (" & NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim & ")"
                End If
            ElseIf NZ(row("Ortsbezeichnung"), "").ToString.Trim <> "" Then
                lText = NZ(row("Ortsbezeichnung"), "").ToString.Trim
            Else
                lText = NZ(row("ID_Ort_FFH_BfN"), "").ToString.Trim
            End If
            loList = New KryptonListItem(lText)
            ' The trimmed GUID is kept as the tag, which Items and Checked_Items later normalise
            ' with FormatGUID_Std.
            loList.Tag = NZ(row("GUID_Ort"), "").ToString.Trim
            Me.CheckedListBox.Items.Add(loList)
        Next
    End Sub

#End Region

#Region "New"

    Public Sub New()
        InitializeComponent()
        Me.CheckedListBox.Items.Clear()
        ' Sorting orders entries by display text rather than query order, so the indices used by
        ' CheckAll and CheckNone follow that sorted order.
        Me.CheckedListBox.Sorted = True
    End Sub

#End Region

    ''' <summary>
    ''' Ticks every entry by index, and CheckNone below unticks them the same way. On an empty list
    ''' neither loop runs.
    ''' </summary>
    Public Sub CheckAll()
        For i As Integer = 0 To Me.CheckedListBox.Items.Count - 1
            Me.CheckedListBox.SetItemChecked(i, True)
        Next
    End Sub

    Public Sub CheckNone()
        For i As Integer = 0 To Me.CheckedListBox.Items.Count - 1
            Me.CheckedListBox.SetItemChecked(i, False)
        Next
    End Sub

End Class
