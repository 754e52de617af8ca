' Fills a checked list box with places from tblGeometrie and reports the checked or all place
' GUIDs in standard form. ReloadData builds its filter from the properties, so they and
' Application must be set before calling it. If either FFH_IsShowUGs or FFH_IsShowTF is true, the
' filter uses species and place-type rules; otherwise it uses GUIDParent and SQLIN_IDOrtstyp.
' ReloadData reads Checked_Items before clearing the list, so checks on places that are still
' returned survive a reload.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace DevEx
Public Class FFH_List_Orte
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Constructors ..."

    ''' <summary>
    ''' Clearing after InitializeComponent leaves the list empty until ReloadData fills it.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        CheckedListBox.Items.Clear()

    End Sub

#End Region

#Region "Properties ..."

    ''' <summary>
    ''' Hidden from the designer; ReloadData needs it for the database and helper calls unless
    ''' FFH_IDArt is 0, because it exits before using it.
    ''' </summary>
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication

    Public Property Mode As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode = eFFHMode.FFHMonitoring

    ''' <summary>
    ''' ReloadData loads nothing when this is 0. A negative value still queries, but the species
    ''' condition is dropped from the UG and TF filters.
    ''' </summary>
    Public Property FFH_IDArt As Integer = 0

    Public Property FFH_IsShowUGs As Boolean = True

    Public Property FFH_IsShowTF As Boolean = False

    ''' <summary>
    ''' The period filter applies only when both StartJahr and EndJahr are above 0. Each value from
    ''' StartJahr to EndJahr is passed to GetFFHDataPeriodNumberFlagField. If StartJahr is greater
    ''' than EndJahr, the loop never runs and every row is dropped.
    ''' </summary>
    Public Property StartJahr As Integer = 0

    Public Property EndJahr As Integer = 0

#Region "GUIDParent"
    Private _GUIDParent As String = ""
    Public Property GUIDParent() As String
        Get
            Return _GUIDParent
        End Get
        Set(ByVal value As String)
            ' Trimming makes a whitespace-only value count as empty in ReloadData's parent check.
            _GUIDParent = value.Trim
        End Set
    End Property
#End Region

#Region "SQLIN_IDOrtstyp"
    ''' <summary>
    ''' Inserted verbatim inside "ID_Ortstyp IN (...)", so it must be a ready SQL list such as
    ''' "12,13". It is only used when both show flags are false.
    ''' </summary>
    Private _SQLIN_IDOrtstyp As String = ""
    Public Property SQLIN_IDOrtstyp() As String
        Get
            Return _SQLIN_IDOrtstyp
        End Get
        Set(ByVal value As String)
            _SQLIN_IDOrtstyp = value.Trim
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Only entries whose value is a ListItem count. Each Tag goes through FormatGUID_Std, so these
    ''' strings match the lookup ReloadData does after re-adding items.
    ''' </summary>
    Public ReadOnly Property Checked_Items() As List(Of String)
        Get
            Dim ListItems As New List(Of String)

            For i As Integer = 0 To CheckedListBox.ItemCount - 1
                If CheckedListBox.GetItemChecked(i) Then
                    Dim item As NORNERIO.Standard.Controls.DevEx.ListItem = TryCast(CheckedListBox.GetItemValue(i), NORNERIO.Standard.Controls.DevEx.ListItem)
                    If item IsNot Nothing Then ListItems.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(item.Tag)))
                End If
            Next

            Return ListItems
        End Get
    End Property

    ''' <summary>
    ''' Same walk as Checked_Items but ignores the check state.
    ''' </summary>
    Public ReadOnly Property Items() As List(Of String)
        Get
            Dim ListItems As New List(Of String)

            For i As Integer = 0 To CheckedListBox.ItemCount - 1
                Dim item As NORNERIO.Standard.Controls.DevEx.ListItem = TryCast(CheckedListBox.GetItemValue(i), NORNERIO.Standard.Controls.DevEx.ListItem)
                If item IsNot Nothing Then ListItems.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(item.Tag)))
            Next

            Return ListItems
        End Get
    End Property

#End Region

#Region "Methods ..."

    Public Sub ReloadData()

        'Bisher ausgefüllte Daten holen
        Dim strSQL As New StringBuilder
        Dim DT As DataTable
        Dim DS As DataSet
        Dim bolAppend As Boolean = True
        Dim strOrtBez As String
        Dim LI As NORNERIO.Standard.Controls.DevEx.ListItem
        Dim bolDataExists As Boolean

        'Liste leeren und die aktuellen Items zwischenspeichern
        Dim PreChecked As New HashSet(Of String)(Checked_Items)
        CheckedListBox.Items.Clear()

        ' Exits only after clearing, so setting FFH_IDArt to 0 and reloading empties the list.
        If FFH_IDArt = 0 Then Exit Sub

        strSQL.Append("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, GUID_Ort AS GUID_Ort, Flag_FFHZeitraum_3 AS Flag_FFHZeitraum_3, Flag_FFHZeitraum_4 AS Flag_FFHZeitraum_4, Flag_FFHZeitraum_5 AS Flag_FFHZeitraum_5, Flag_FFHZeitraum_6 AS Flag_FFHZeitraum_6, Flag_FFHZeitraum_7 AS Flag_FFHZeitraum_7 FROM tblGeometrie WHERE Flag_Deleted=0 ")
        ' With both flags true, the parentheses added here and below give "AND ((UG) OR (TF))".
        ' With one flag, only that group sits inside "AND (...)".
        If FFH_IsShowUGs OrElse FFH_IsShowTF Then
            strSQL.Append("AND (")
            If FFH_IsShowUGs Then
                If FFH_IsShowTF Then strSQL.Append("(")
                If FFH_IDArt > 0 Then
                    ' FFHMonitoring restricts to place type 44; any other mode uses type 12.
                    Select Case Mode
                        Case eFFHMode.FFHMonitoring
                            strSQL.Append("(ID_Art_FFH_BfN=" & CStr(FFH_IDArt) & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(44) & ")) ")
                        Case Else
                            strSQL.Append("(ID_Art_FFH_BfN=" & CStr(FFH_IDArt) & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(12) & ")) ")
                    End Select
                Else
                    Select Case Mode
                        Case eFFHMode.FFHMonitoring
                            strSQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(44) & ")) ")
                        Case Else
                            strSQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(12) & ")) ")
                    End Select
                End If
                If FFH_IsShowTF Then strSQL.Append(") OR (")
            End If
            If FFH_IsShowTF Then
                ' Type-13 places are only offered in FFHMonitoring. Other modes append (1=0), so
                ' only the UG group can match.
                If Mode = eFFHMode.FFHMonitoring Then
                    If FFH_IDArt > 0 Then
                        strSQL.Append("(ID_Art_FFH_BfN=" & CStr(FFH_IDArt) & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(13) & ")) ")
                    Else
                        strSQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CStr(13) & ")) ")
                    End If
                Else
                    strSQL.Append("(1=0) ")
                End If
                If FFH_IsShowUGs Then strSQL.Append(")")
            End If
            strSQL.Append(") ")
        Else
            ' The base query already ends in a WHERE clause, so each condition here is joined with
            ' AND.
            If _GUIDParent <> "" Then
                If Not bolAppend Then
                    bolAppend = True
                Else
                    strSQL.Append("AND ")
                End If
                Dim strChildGuid As String
                strChildGuid = Application.NetObjects.Functions.GetAllChildOrte(_GUIDParent, Application, False, False).Trim
                ' An empty child list becomes (1=0), giving no rows instead of an empty IN list.
                If strChildGuid <> "" Then
                    strSQL.Append("(GUID_Ort IN (" & strChildGuid & ")) ")
                Else
                    strSQL.Append("(1=0) ")
                End If
            End If
            If _SQLIN_IDOrtstyp <> "" Then
                If Not bolAppend Then
                    bolAppend = True
                Else
                    strSQL.Append("AND ")
                End If
                strSQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & _SQLIN_IDOrtstyp & "))) ")
            End If
        End If

        DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        DT = DS.Tables(0)

        DS.Dispose()

        For Each DR As DataRow In DT.Rows
            ' Rows with neither a name nor a BfN ID are skipped because they would produce a blank
            ' label.
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Ortsbezeichnung"), "").ToString.Trim = "" AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("ID_Ort_FFH_BfN"), "").ToString.Trim = "" Then Continue For
            bolDataExists = True
            ' A row is kept if any period number in the range has a true flag in a column the
            ' result contains. Flags for columns not selected are ignored. Example: StartJahr 3
            ' and EndJahr 5 check numbers 3, 4 and 5 and stop at the first true flag.
            If StartJahr > 0 And EndJahr > 0 Then
                bolDataExists = False
                For PN As Integer = StartJahr To EndJahr
                    If DR.Table.Columns.Contains(Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(PN)) Then
                        If CBool(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR(Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(PN)), 0)) Then
                            bolDataExists = True
                        End If
                    End If
                    If bolDataExists Then Exit For
                Next
            End If
            If Not bolDataExists Then Continue For
            ' The label is "Name (ID)" when both are set and differ ignoring case. For example,
            ' "Bach" with "DE123" gives "Bach (DE123)", while "DE123" with "de123" gives just
            ' "DE123". Otherwise the label is whichever value is non-empty.
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("ID_Ort_FFH_BfN"), "").ToString.Trim <> "" AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Ortsbezeichnung"), "").ToString.Trim <> "" AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Ortsbezeichnung"), "").ToString.Trim.ToLower <> NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("ID_Ort_FFH_BfN"), "").ToString.Trim.ToLower Then
                strOrtBez = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Ortsbezeichnung"), "").ToString.Trim & " (" & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("ID_Ort_FFH_BfN"), "").ToString.Trim & ")"
            ElseIf NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Ortsbezeichnung"), "").ToString.Trim <> "" Then
                strOrtBez = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Ortsbezeichnung"), "").ToString.Trim
            Else
                strOrtBez = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("ID_Ort_FFH_BfN"), "").ToString.Trim
            End If
            LI = New NORNERIO.Standard.Controls.DevEx.ListItem(strOrtBez)
            ' The raw trimmed GUID is stored and normalized only on comparison. Checked_Items and
            ' Items do the same when reading it.
            LI.Tag = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("GUID_Ort"), "").ToString.Trim

            ' Comparing the normalized GUID restores the check for any place that was checked
            ' before the reload.
            CheckedListBox.Items.Add(LI, PreChecked.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(LI.Tag))))
        Next

    End Sub

    ''' <summary>
    ''' Checks every entry, so afterwards Checked_Items matches Items.
    ''' </summary>
    Public Sub CheckAll()
        CheckedListBox.CheckAll()
    End Sub

    ''' <summary>
    ''' Clears every check, so afterwards Checked_Items is empty.
    ''' </summary>
    Public Sub CheckNone()
        CheckedListBox.UnCheckAll()
    End Sub

#End Region

End Class
End Namespace
