' Fills a sorted checkbox list with sites read from tblGeometrie and hands back their GUIDs.
' ReloadData builds a WHERE clause from the public settings. The FFH flags, Mode and FFH_IDLRT
' pick study-area and sub-area site types. When both flags are off, the parent-site and site-type
' filters apply instead. Rows are then kept only if a period flag in StartJahr..EndJahr is set.
' Each item shows a name and/or BfN ID and stores the site GUID in Tag. Items and Checked_Items
' read those tags back through FormatGUID_Std. All settings must be set before ReloadData is
' called, because it only reads them then.
Option Explicit On
Option Strict On

Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class FFHLRT_List_Orte


    ''' <summary>
    ''' Trimmed on assignment; empty means no parent-site filter.
    ''' </summary>
    Private _GUIDParent As String = ""
    ''' <summary>
    ''' Comma-separated site-type IDs, trimmed on assignment; parts that are not integers are
    ''' dropped when the query is built.
    ''' </summary>
    Private _SQLIN_IDOrtstyp As String = ""


    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As clsApplication

    ''' <summary>
    ''' Man kann das Control für unterschiedliche Modi aufrufen. Hiermit kann der Modus festgelegt werden.
    ''' Je nach Modus wird ein unterschiedlicher Filter auf die Orte angewendet, je nach Modus können auch unterschiedliche Orte in der Liste angezeigt werden.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Mode As eFFHMode = eFFHMode.FFHMonitoring
    ''' <summary>
    ''' With 0, ReloadData leaves the list empty. A positive value also restricts the FFH site types
    ''' to that habitat type. A negative value passes the zero check but adds no habitat
    ''' restriction.
    ''' </summary>
    Public Property FFH_IDLRT As Integer = 0
    ''' <summary>
    ''' Flag, ob UG-Fichen angezeigt werden soll (Default ist true)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FFH_IsShowUGs As Boolean = True
    ''' <summary>
    ''' Flag, ob TF angezeigt werden sollen (Default ist false)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FFH_IsShowTF As Boolean = False

    ''' <summary>
    ''' Zeige Orte aus dem FFH-Berichtszeitraum von Jahr bis Jahr
    ''' </summary>
    ''' <remarks></remarks>
    Public Property StartJahr As Integer = 0
    ''' <summary>
    ''' Zeige Orte aus dem FFH-Berichtszeitraum von Jahr bis Jahr
    ''' </summary>
    ''' <remarks></remarks>
    Public Property EndJahr As Integer = 0

#Region "Properties"
	Public Property GUIDParent() As String
		Get
			Return _GUIDParent
		End Get
		Set(ByVal Value As String)
			_GUIDParent = Value.Trim
		End Set
	End Property

    Public Property SQLIN_IDOrtstyp() As String
        Get
            Return _SQLIN_IDOrtstyp
        End Get
        Set(ByVal Value As String)
			_SQLIN_IDOrtstyp = Value.Trim
		End Set
	End Property

	'''<summary>
	''' Liste der gewählten Orte (GUIDs)
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Checked_Items As List(Of String)
		Get
			Dim _List_GUIDs As New List(Of String)
			Dim _Item As ComponentFactory.Krypton.Toolkit.KryptonListItem
			Dim _enum As IEnumerator

			' Only KryptonListItem entries count, and the result follows the list's sorted display
			' order.
			_enum = CheckedListBox.CheckedItems.GetEnumerator

			While _enum.MoveNext = True
				If TypeOf _enum.Current Is ComponentFactory.Krypton.Toolkit.KryptonListItem Then
					_Item = CType(_enum.Current, ComponentFactory.Krypton.Toolkit.KryptonListItem)
					_List_GUIDs.Add(FormatGUID_Std(CStr(_Item.Tag)))
				End If
			End While
			Return _List_GUIDs
		End Get
	End Property

	Public ReadOnly Property Items As List(Of String)
		Get
			Dim _List_GUIDs As New List(Of String)
			Dim _Item As ComponentFactory.Krypton.Toolkit.KryptonListItem
			Dim _enum As IEnumerator

			' Same as Checked_Items, but over every item whether checked or not.
			_enum = CheckedListBox.Items.GetEnumerator

			While _enum.MoveNext = True
				If TypeOf _enum.Current Is ComponentFactory.Krypton.Toolkit.KryptonListItem Then
					_Item = CType(_enum.Current, ComponentFactory.Krypton.Toolkit.KryptonListItem)
					_List_GUIDs.Add(FormatGUID_Std(CStr(_Item.Tag)))
				End If
			End While
			Return _List_GUIDs
		End Get
	End Property
#End Region

	Public Sub ReloadData()
		Dim _DT As DataTable
		Dim _Row As DataRow
		Dim _Item As ComponentFactory.Krypton.Toolkit.KryptonListItem
		Dim _Text As String
		Dim _SQL As New System.Text.StringBuilder
		Dim _IsFirst As Boolean = True


		' Cleared before the zero check, so an early exit still leaves an empty list.
		Me.CheckedListBox.Items.Clear()
        If Me.FFH_IDLRT = 0 Then Exit Sub

        ' The five period flag columns are selected so the year filter below can test them, and
        ' Flag_Deleted=0 keeps every later clause behind an AND.
        _SQL.Append("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, GUID_Ort AS GUID_Ort, Flag_FFHZeitraum_3 AS Flag_FFHZeitraum_3, Flag_FFHZeitraum_4 AS Flag_FFHZeitraum_4, Flag_FFHZeitraum_5 AS Flag_FFHZeitraum_5, Flag_FFHZeitraum_6 AS Flag_FFHZeitraum_6, Flag_FFHZeitraum_7 AS Flag_FFHZeitraum_7 FROM tblGeometrie WHERE Flag_Deleted=0 ")

        If Me.FFH_IsShowUGs = True OrElse Me.FFH_IsShowTF = True Then
            ' The outer brackets keep an OR between both site groups from binding against
            ' Flag_Deleted=0.
            _SQL.Append("AND (")
            If Me.FFH_IsShowUGs = True Then

                ' With both flags set, the clause takes the form "AND ((UG) OR (TF))". With only
                ' UG set it takes the form "AND (UG)".
                If Me.FFH_IsShowTF = True Then
                    _SQL.Append("(")
                End If

                ' FFHManagement mode and every other mode select the FFH study areas
                ' sites. A positive FFH_IDLRT also restricts them to that habitat type.
                If Me.FFH_IDLRT > 0 Then
                    Select Case Me.Mode
                        Case eFFHMode.FFHManagement
                            _SQL.Append("(ID_LRT_FFH_BfN=" & Me.FFH_IDLRT & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CInt(eOrtstypen.FFH_Monitoring_Untersuchungsgebiet) & ")) ")
                        Case Else
                            _SQL.Append("(ID_LRT_FFH_BfN=" & Me.FFH_IDLRT & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CInt(eOrtstypen.FFH_Monitoring_Untersuchungsgebiet) & ")) ")
                    End Select
                Else
                    Select Case Me.Mode
                        Case eFFHMode.FFHManagement
                            _SQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CInt(eOrtstypen.FFH_Monitoring_Untersuchungsgebiet) & ")) ")
                        Case Else
                            _SQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CInt(eOrtstypen.FFH_Monitoring_Untersuchungsgebiet) & ")) ")
                    End Select
                End If

                If Me.FFH_IsShowTF = True Then
                    _SQL.Append(") OR (")
                End If
            End If

            ' TF sites are added only in FFHMonitoring mode.
            If Me.FFH_IsShowTF = True AndAlso Me.Mode = eFFHMode.FFHMonitoring Then

                If Me.FFH_IDLRT > 0 Then
                    _SQL.Append("(ID_LRT_FFH_BfN=" & Me.FFH_IDLRT & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CInt(eOrtstypen.FFH_Monitoring_Teilflaeche) & ")) ")
                Else
                    _SQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CInt(eOrtstypen.FFH_Monitoring_Teilflaeche) & ")) ")
                End If

                If Me.FFH_IsShowUGs = True Then
                    _SQL.Append(")")
                End If
            ElseIf Me.FFH_IsShowTF = True Then
                _SQL.Append("(1=0) ")
                If Me.FFH_IsShowUGs = True Then
                    _SQL.Append(")")
                End If
            End If
            _SQL.Append(") ")
        Else
            ' _IsFirst stays True, so each filter in this branch gets an "AND " prefix after
            ' Flag_Deleted=0. This branch is reached only with a non-zero FFH_IDLRT and both FFH
            ' flags off.
            If _GUIDParent <> "" Then
                If _IsFirst = False Then
                    _IsFirst = True
                Else
                    _SQL.Append("AND ")
                End If

                _Text = Application.NetObjects.Functions.GetAllChildOrte(_GUIDParent, Application, False, False).Trim

                ' An empty child list turns into (1=0), so a parent without children shows no
                ' sites instead of all sites.
                If _Text <> "" Then
                    _SQL.Append("(GUID_Ort IN (" & _Text & ")) ")
                Else
                    _SQL.Append("(1=0) ")

                End If
            End If

            If _SQLIN_IDOrtstyp <> "" Then
                If _IsFirst = False Then
                    _IsFirst = True
                Else
                    _SQL.Append("AND ")
                End If

                Dim _IDs As New List(Of String)
                ' For example "3, x,7" becomes the IN list "3,7".
                For Each _Part As String In _SQLIN_IDOrtstyp.Split(","c)
                    Dim _IDOrtstyp As Integer
                    If Integer.TryParse(_Part.Trim, _IDOrtstyp) Then _IDs.Add(_IDOrtstyp.ToString)
                Next

                _SQL.Append("(GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & String.Join(",", _IDs) & "))) ")
            End If
        End If

        ' Only the first table of the result set is read.
        _DT = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, _SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)

        For Each _Row In _DT.Rows
            ' A row with neither a name nor a BfN ID would give a blank entry, so it is skipped.
            If NZ(_Row("Ortsbezeichnung"), String.Empty).ToString.Trim = "" AndAlso NZ(_Row("ID_Ort_FFH_BfN"), String.Empty).ToString.Trim = "" Then
                'Ort ohne Namen und ID auslassen
            Else
                Dim flag As Boolean = True

                ' The year filter applies only when both years are positive. A row is kept at the
                ' first year whose flag column exists in the table and is true. Years whose column
                ' was not selected are ignored. If StartJahr is greater than EndJahr the loop
                ' never runs and no row is kept.
                If Me.StartJahr > 0 And Me.EndJahr > 0 Then
                    flag = False

                    For i = Me.StartJahr To Me.EndJahr
                        Dim fieldName As String = Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(i)

                        If _Row.Table.Columns.Contains(fieldName) Then
                            ' A null flag counts as 0, i.e. not set.
                            If CBool(NZ(_Row(fieldName), 0)) Then
                                flag = True
                            End If
                        End If

                        If flag Then Exit For
                    Next i
                End If

                If flag Then

                    ' Both values present and different, ignoring case: "Moor" and "DE123" give
                    ' "Moor (DE123)". A name equal to its ID, or a name alone, shows only the
                    ' name. Otherwise only the ID is shown.
                    If NZ(_Row("ID_Ort_FFH_BfN"), String.Empty).ToString.Trim <> "" AndAlso NZ(_Row("Ortsbezeichnung"), String.Empty).ToString.Trim <> "" AndAlso NZ(_Row("Ortsbezeichnung"), String.Empty).ToString.Trim.ToLower <> NZ(_Row("ID_Ort_FFH_BfN"), String.Empty).ToString.Trim.ToLower Then
                        _Text = NZ(_Row("Ortsbezeichnung"), String.Empty).ToString.Trim & " (" & NZ(_Row("ID_Ort_FFH_BfN"), String.Empty).ToString.Trim & ")"
                    ElseIf NZ(_Row("Ortsbezeichnung"), String.Empty).ToString.Trim <> "" Then
                        _Text = NZ(_Row("Ortsbezeichnung"), String.Empty).ToString.Trim
                    Else
                        _Text = NZ(_Row("ID_Ort_FFH_BfN"), String.Empty).ToString.Trim
                    End If

                    _Item = New ComponentFactory.Krypton.Toolkit.KryptonListItem(_Text)
                    ' The trimmed GUID in Tag is what Items and Checked_Items return.
                    _Item.Tag = NZ(_Row("GUID_Ort"), String.Empty).ToString.Trim

                    Me.CheckedListBox.Items.Add(_Item)
                End If

            End If
        Next
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        CheckedListBox.Items.Clear()
        ' Sorting is switched on here, so every item that ReloadData adds is placed alphabetically
        ' by its display text.
        CheckedListBox.Sorted = True


    End Sub

    Public Sub CheckAll()
        Dim _ID As Integer

        ' Works by index over all items; an empty list leaves the loop without a pass.
        For _ID = 0 To Me.CheckedListBox.Items.Count - 1
            Me.CheckedListBox.SetItemChecked(_ID, True)
        Next
    End Sub

    Public Sub CheckNone()
        Dim _ID As Integer

        For _ID = 0 To Me.CheckedListBox.Items.Count - 1
            Me.CheckedListBox.SetItemChecked(_ID, False)
        Next

    End Sub


End Class
