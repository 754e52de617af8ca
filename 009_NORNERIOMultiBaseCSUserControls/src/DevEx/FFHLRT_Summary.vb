' Shows, in a DevExpress tree list, how many assessments each FFH habitat type has per survey site
' and reporting period, and reports a double-clicked site and period cell through the LoadFFHData
' event. DoSummary reads grouped counts in one query and gathers them into dictionaries keyed by
' habitat type, site and year. It then hands one DataSet per habitat type to AddDatasetToList,
' which appends a total row with one child per site. SpalteAnlegen builds the columns first; each
' year column's Tag holds its period end year, which the double-click handler reads together with
' the node Tags set while filling. Application must be set before DoSummary, since the query and
' the year helpers go through it; ID_LRT, Jahr and Mode narrow the result.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports NORNERIO.Standard.Components
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraTreeList.Nodes
Imports Enums = NORNERIO.Standard.BaseClasses.Enums

Namespace DevEx

Public Class FFHLRT_Summary
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Eigenschaften / Felder"

    ''' <summary>
    ''' Raised only for a site node under a year column; the arguments come from the parent node
    ''' Tag, the child node Tag and the column Tag.
    ''' </summary>
    Public Delegate Sub LoadFFHDataEventHandler(ID_LRT As Integer, GUID_Ort As String, Jahr As Integer)
    Public Event LoadFFHData As LoadFFHDataEventHandler

    Private Const cRegistryName As String = "UserControls.FFHLRT_Summary"

    Dim _App As clsApplication = Nothing
    Dim _ID_LRT As Integer = 0
    Dim _Jahr As Integer = 0
    Dim _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring
    ''' <summary>
    ''' True while DoSummary runs; a second call during that time returns at once, and the Finally
    ''' block resets it even when the query fails.
    ''' </summary>
    Dim _DoWork As Boolean = False

#End Region

#Region "Konstruktor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

#End Region

#Region "Eigenschaften"

    Public ReadOnly Property DoWork As Boolean
        Get
            Return _DoWork
        End Get
    End Property
    ''' <summary>
    ''' Assigning Nothing keeps the current application, so once set it cannot be cleared through
    ''' this property.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property
    ''' <summary>
    ''' Chooses which site type the query accepts: FFHMonitoring uses one Ortstyp ID, every other
    ''' mode a second one.
    ''' </summary>
    Public Property Mode As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As clsEnums.eFFHMode)
            _Mode = value
        End Set
    End Property
    ''' <summary>
    ''' Zero or less means all habitat types; a positive value keeps only that type.
    ''' </summary>
    Public Property ID_LRT As Integer
        Get
            Return _ID_LRT
        End Get
        Set(value As Integer)
            _ID_LRT = value
        End Set
    End Property
    ''' <summary>
    ''' Zero selects every reporting period from GetFFHDataPeriodEndJahrByPeriod(3) up to the one
    ''' containing the current year; any other value selects just the period containing that year.
    ''' </summary>
    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            _Jahr = value
        End Set
    End Property

#End Region

#Region "Subs und Funktionen"

    ''' <summary>
    ''' Rebuilds the whole tree by clearing nodes and columns, running one grouped count query and
    ''' appending one root per habitat type. The locals ID_LRT and Jahr shadow the properties of the
    ''' same name, so the filters read _ID_LRT and _Jahr directly.
    ''' </summary>
    Public Sub DoSummary()

        Dim Sql As New StringBuilder
        Dim oDataset As DataSet
        Dim oDataTable As DataTable = Nothing
        Dim GUID_Ort As String = ""
        Dim ID_LRT As Integer
        Dim Jahr As Integer
        Dim LRT As String = ""
        Dim ID_Ort_FFH_BfN As String = ""
        Dim Ortsbezeichnung As String = ""
        Dim Anzahl As Integer = 0
        Dim oDataset2 As DataSet = Nothing
        Dim oRow As DataRow = Nothing
        Dim Jahr_von As Integer = 0
        Dim Jahr_bis As Integer = 0
        Dim Jahr_FFH As Integer = 0

        ' Period end years shown as columns, in ascending order; query rows from other years are
        ' dropped against this set.
        Dim tmpJahre As New SortedSet(Of Integer)
        Dim tmpID_LRT As New SortedSet(Of Integer)
        ' Habitat type ID to its site GUIDs in first-seen order, which follows the query's sort by
        ' site name.
        Dim Jahre As New Dictionary(Of Integer, List(Of String))
        ' Display label to habitat type ID; as a SortedList it yields the roots sorted by label,
        ' not by ID.
        Dim FFHLRT As New SortedList(Of String, Integer)
        Dim tmpGUID_Orte As List(Of String)
        Dim tmpJahre2 As List(Of Integer)
        ' Keys like "7-<guid>" list the years found for that type and site; tmpWerte uses keys
        ' like "7-<guid>-2018" for the count of that year.
        Dim tmpOrte As New Dictionary(Of String, List(Of Integer))
        Dim tmpWerte As New Dictionary(Of String, Integer)
        ' Site GUID to its tree label, fixed by the first row seen for that site.
        Dim tmpBezeichnung As New Dictionary(Of String, String)
        ' Lets Finally call EndUpdate only if BeginUpdate was reached, keeping the two calls
        ' paired.
        Dim UpdateGestartet As Boolean = False

        If DoWork = True Then Exit Sub

        MyBase.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        grpInhalt.Text = "Zusammenfassung wird erstellt... Bitte warten..."
        grpInhalt.Refresh()
        _DoWork = True
        Try

        If _Jahr = 0 Then
            Jahr_von = Application.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(3)
            Jahr_bis = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)
        Else
            Jahr_von = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr)
            Jahr_bis = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr)
        End If

        If _ID_LRT > 0 Then tmpID_LRT.Add(_ID_LRT)

        ' Several years can map to the same period end, so duplicates are skipped; if 2013 to 2018
        ' all map to 2018, only one column results.
        For i = Jahr_von To Jahr_bis
            Jahr_FFH = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(i)
            If tmpJahre.Contains(Jahr_FFH) Then Continue For
            tmpJahre.Add(Jahr_FFH)
        Next

        ' Columns are rebuilt on every run because the set of periods depends on _Jahr.
        With TreeListView
            .BeginUpdate()
            UpdateGestartet = True
            .Nodes.Clear()
            .Columns.Clear()
            Call SpalteAnlegen("Ortsbezeichnung", 400, Nothing)
            For Each Jahr In tmpJahre
                ' The caption shows the start and end year each plus one, so helper results 2012
                ' and 2018 give "2013 - 2019"; the Tag keeps the unshifted end year, which the
                ' DataTable column names and the double-click handler use.
                Call SpalteAnlegen((Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1).ToString() & " - " & (Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1).ToString(), 75, Jahr)
            Next
        End With

        Sql.Clear()
        Sql.Append("SELECT A.*, tblGeometrie.Ortsbezeichnung, tblGeometrie.ID_Ort_FFH_BfN, ")
        Sql.Append("tblFFHLRT.Bezeichnung, tblFFHLRT.CodeFFH ")
        Sql.Append("FROM (")
        ' The inner query counts assessment rows per habitat type, site and year; MIN only returns
        ' the grouped value under a column name.
        Sql.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, ")
        Sql.Append("MIN(Jahr) AS Jahr, ")
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eSQLServer
                Sql.Append("MIN(GUID_Ort) AS GUID_Ort, ")
            Case Enums.eDBMS.eOracle
                Sql.Append("MIN(GUID_Ort) AS GUID_Ort, ")
            Case Enums.eDBMS.ePostGreSQL
                ' PostgreSQL has no MIN for uuid, so the value is routed through varchar and cast
                ' back.
                Sql.Append("CAST(MIN(CAST(GUID_Ort AS varchar)) AS uuid) AS GUID_Ort, ")
        End Select
        Sql.Append("COUNT(*) AS Anzahl ")
        Sql.Append("FROM tblFFHLRTBewertung ")
        Sql.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT=tblFFHKBSLRT.ID_KBSLRT ")
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eSQLServer
                Sql.Append("WHERE ISNULL(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
            Case Enums.eDBMS.eOracle
                Sql.Append("WHERE NVL(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
            Case Enums.eDBMS.ePostGreSQL
                Sql.Append("WHERE COALESCE(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
        End Select
        ' Rows whose ID_KBSLRT equals one of the IDs returned for these four groups are not
        ' counted.
        Sql.Append("NOT tblFFHLRTBewertung.ID_KBSLRT IN (" & _
                   _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.EU_Lebensraumtyp) & "," & _
                   _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.CustomLRT) & "," & _
                   _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.SonstigerBiotop) & "," & _
                   _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Fuehrungsliste) & ") ")
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eSQLServer
                ' An assessment counts only if it holds some value: a positive rating, non-empty
                ' text or long text, or a number other than -1, which the query treats as empty.
                Sql.Append("AND (ISNULL(Bewertung,0) > 0 OR ISNULL(Bewertung_Gutachterlich,0) > 0 OR ISNULL(Wert_String,'') <> '' OR ISNULL(CAST(Wert AS VARCHAR(MAX)),'') <> '' OR ISNULL(Wert_Long,-1) <> -1 OR ISNULL(Wert_Double,-1) <> -1) ")
            Case Enums.eDBMS.eOracle
                Sql.Append("AND (NVL(Bewertung,0) > 0 OR NVL(Bewertung_Gutachterlich,0) > 0 OR Wert_String IS NOT NULL OR DBMS_LOB.GETLENGTH(Wert) > 0 OR NVL(Wert_Long,-1) <> -1 OR NVL(Wert_Double,-1) <> -1) ")
            Case Enums.eDBMS.ePostGreSQL
                Sql.Append("AND (COALESCE(Bewertung,0) > 0 OR COALESCE(Bewertung_Gutachterlich,0) > 0 OR COALESCE(Wert_String,'') <> '' OR COALESCE(Wert,'') <> '' OR COALESCE(Wert_Long,-1) <> -1 OR COALESCE(Wert_Double,-1) <> -1) ")
        End Select

        ' The site must carry the Ortstyp ID chosen by Mode in tblGeometrieOrtstypen.
        Select Case Mode
            Case clsEnums.eFFHMode.FFHMonitoring
                Sql.Append("AND tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & 44 & "))")
            Case Else
                Sql.Append("AND tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & 12 & "))")
        End Select

        Sql.Append("GROUP BY tblFFHLRTBewertung.ID_LRT, GUID_Ort, Jahr) A ")
        Sql.Append("INNER JOIN tblGeometrie ON tblGeometrie.GUID_Ort=A.GUID_Ort ")
        Sql.Append("INNER JOIN tblFFHLRT ON A.ID_LRT=tblFFHLRT.ID_LRT ")
        ' Sorting by site name makes each habitat type's site list, and so its child nodes,
        ' alphabetical.
        Sql.Append("ORDER BY tblFFHLRT.CodeFFH, tblGeometrie.Ortsbezeichnung, Jahr")

        oDataset = _App.Database.GetDataset(Sql.ToString)

        For Each oDataRow As DataRow In oDataset.Tables(0).Rows

            Jahr = NZ(oDataRow("Jahr"), 0)
            ID_LRT = NZ(oDataRow("ID_LRT"), 0)
            Anzahl = NZ(oDataRow("Anzahl"), 0)
            GUID_Ort = FormatGUID_Std(NZ(oDataRow("GUID_Ort"), "").ToString)
            Ortsbezeichnung = NZ(oDataRow("Ortsbezeichnung"), "")
            ID_Ort_FFH_BfN = NZ(oDataRow("ID_Ort_FFH_BfN"), "").ToString.Trim.ToUpper

            Jahr_FFH = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)

            ' Only rows dated on a period end year are kept; a row whose Jahr maps to a different
            ' end year is skipped, not folded into its period.
            If Jahr <> Jahr_FFH Then Continue For

            If tmpID_LRT.Count > 0 Then
                If Not tmpID_LRT.Contains(ID_LRT) Then Continue For
            End If

            If tmpJahre.Count > 0 Then
                If Not tmpJahre.Contains(Jahr) Then Continue For
            End If

            If Jahr_von = 0 Or Jahr < Jahr_von Then Jahr_von = Jahr
            If Jahr_bis = 0 Or Jahr > Jahr_bis Then Jahr_bis = Jahr

            ' Checked by value, so each habitat type gets one label, taken from its first row.
            If Not FFHLRT.ContainsValue(NZ(oDataRow("ID_LRT"), 0)) Then
                LRT = "[" & NZ(oDataRow("CodeFFH"), "") & "] " & NZ(oDataRow("Bezeichnung"), "")
                FFHLRT.Add(LRT, NZ(oDataRow("ID_LRT"), 0))
            End If

            If Not Jahre.ContainsKey(ID_LRT) Then
                tmpGUID_Orte = New List(Of String)
                Jahre.Add(ID_LRT, tmpGUID_Orte)
            End If
            If Not Jahre(ID_LRT).Contains(GUID_Ort) Then Jahre(ID_LRT).Add(GUID_Ort)

            ' Years and counts are keyed by habitat type and site, so a site assessed for two types
            ' keeps each type's own values.
            If Not tmpOrte.ContainsKey(ID_LRT & "-" & GUID_Ort) Then
                tmpJahre2 = New List(Of Integer)
                tmpOrte.Add(ID_LRT & "-" & GUID_Ort, tmpJahre2)
            End If
            If Not tmpOrte(ID_LRT & "-" & GUID_Ort).Contains(Jahr) Then tmpOrte(ID_LRT & "-" & GUID_Ort).Add(Jahr)

            If Not tmpBezeichnung.ContainsKey(GUID_Ort) Then
                ' The BfN site ID is shown alone when it equals the name, otherwise as "ID
                ' (name)"; the comparison trims and ignores case.
                If Ortsbezeichnung.Trim.ToUpper <> ID_Ort_FFH_BfN.Trim.ToUpper Then
                    tmpBezeichnung.Add(GUID_Ort, ID_Ort_FFH_BfN.Trim.ToUpper & " (" & Ortsbezeichnung.Trim & ")")
                Else
                    tmpBezeichnung.Add(GUID_Ort, ID_Ort_FFH_BfN.Trim.ToUpper)
                End If
            End If

            ' The GROUP BY makes type, site and year unique per row, so each key is normally met
            ' once.
            If Not tmpWerte.ContainsKey(ID_LRT & "-" & GUID_Ort & "-" & Jahr) Then
                tmpWerte.Add(ID_LRT & "-" & GUID_Ort & "-" & Jahr, Anzahl)
            End If

        Next

        oDataset?.Dispose()
        oDataset = Nothing

        ' Each habitat type gets its own DataTable with one Int32 column per period, named after
        ' the end year, and one row per site.
        For Each strID_LRT In FFHLRT.Keys
            ID_LRT = FFHLRT(strID_LRT)
            ' The previous iteration's table and dataset are disposed before new ones are made.
            If Not oDataTable Is Nothing Then
                Call oDataTable.Dispose()
                oDataTable = Nothing
            End If
            If Not oDataset2 Is Nothing Then
                Call oDataset2.Dispose()
                oDataset2 = Nothing
            End If

            oDataTable = New DataTable
            Call oDataTable.Columns.Add("GUID_Ort", Type.GetType("System.String"))
            Call oDataTable.Columns.Add("Ortsbezeichnung", Type.GetType("System.String"))
            For Each Jahr In tmpJahre
                Call oDataTable.Columns.Add(Jahr.ToString, Type.GetType("System.Int32"))
            Next
            oDataset2 = New DataSet
            Call oDataset2.Tables.Add(oDataTable)

            For Each GUID_Ort In Jahre(ID_LRT)
                oRow = oDataTable.NewRow()
                oRow("GUID_Ort") = FormatGUID_Std(GUID_Ort)
                oRow("Ortsbezeichnung") = tmpBezeichnung(GUID_Ort)
                For Each Jahr In tmpJahre
                    ' Periods without assessments for this site are filled with 0, so every cell
                    ' holds a number.
                    If tmpOrte(ID_LRT & "-" & GUID_Ort).Contains(Jahr) Then
                        oRow(Jahr.ToString) = tmpWerte(ID_LRT & "-" & GUID_Ort & "-" & Jahr)
                    Else
                        oRow(Jahr.ToString) = 0
                    End If
                Next
                Call oDataTable.Rows.Add(oRow)
            Next

            Call Me.AddDatasetToList(oDataset2, ID_LRT, strID_LRT, tmpJahre)
        Next

        Finally
            ' Runs even if the query or a lookup throws, so the tree, cursor, caption and busy
            ' flag are restored in every case.
            If UpdateGestartet Then TreeListView.EndUpdate()

            MyBase.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            grpInhalt.Text = "Zusammenfassung (Anzahl der Bewertungen pro Untersuchungsgebiet und Berichtszeitraum)"
            grpInhalt.Refresh()
            _DoWork = False
        End Try

    End Sub
    ''' <summary>
    ''' Appends one root node per habitat type whose cells are per-period sums over its sites, then
    ''' one child per site with its own counts. The root Tag holds the ID_LRT and each child Tag the
    ''' site GUID string, which the double-click handler reads.
    ''' </summary>
    Private Sub AddDatasetToList(ByVal oDataset As Data.DataSet, ID_LRT As Integer, Bezeichnung As String, Jahre As SortedSet(Of Integer))

        Dim Ortsbezeichnung As String
        Dim LRT As TreeListNode
        Dim sub_node As TreeListNode
        Dim item_values As New List(Of Object)
        Dim tmpWerte As New Dictionary(Of String, Integer)
        Dim tmpWert As Integer
        Dim tmpValue As String

        If oDataset Is Nothing Then Exit Sub

        ' Every column except GUID_Ort and Ortsbezeichnung is a period; numeric values are summed
        ' per column name, so counts 3 and 2 in column "2018" give a root value of 5.
        For Each oRow As DataRow In oDataset.Tables(0).Rows
            For Each oColumn As DataColumn In oDataset.Tables(0).Columns
                Select Case oColumn.ColumnName.Trim.ToLower
                    Case "GUID_Ort".ToLower,
                         "Ortsbezeichnung".ToLower
                        ' Continue For here moves on to the next column, not the next row.
                        Continue For
                End Select
                tmpValue = NZ(oRow(oColumn.ColumnName), 0)
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmpValue) Then
                    If tmpWerte.ContainsKey(oColumn.ColumnName) Then
                        tmpWert = tmpWerte(oColumn.ColumnName)
                        tmpWerte.Remove(oColumn.ColumnName)
                    Else
                        tmpWert = 0
                    End If
                    tmpWert += CInt(tmpValue)
                    tmpWerte.Add(oColumn.ColumnName, tmpWert)
                End If
            Next
        Next

        With TreeListView
            ' item_values first holds the root row, then is cleared and reused for each child.
            item_values.Add(Bezeichnung)
            For Each Jahr As Integer In Jahre
                If tmpWerte.ContainsKey(Jahr.ToString) Then
                    tmpWert = tmpWerte(Jahr.ToString)
                Else
                    tmpWert = 0
                End If
                item_values.Add(tmpWert.ToString)
            Next
            LRT = .AppendNode(item_values.ToArray, Nothing)
            LRT.Tag = ID_LRT

            For Each oRow As DataRow In oDataset.Tables(0).Rows
                Ortsbezeichnung = NZ(oRow("Ortsbezeichnung"), "")
                ' Sites with a blank label get no child node, but their counts are still part of
                ' the root total.
                If Ortsbezeichnung.Trim = "" Then Continue For
                item_values.Clear()
                item_values.Add(Ortsbezeichnung)
                For Each Jahr As Integer In Jahre
                    item_values.Add(NZ(oRow(Jahr.ToString), "").ToString)
                Next
                sub_node = .AppendNode(item_values.ToArray, LRT)
                sub_node.Tag = CStr(NZ(oRow("GUID_Ort").ToString, ""))
            Next
        End With

    End Sub
    ''' <summary>
    ''' Adds a read-only column at the end that cannot be sorted or moved; Jahr becomes the Tag,
    ''' Nothing for the name column, and only year columns get a centered header.
    ''' </summary>
    Private Sub SpalteAnlegen(ByVal Beschriftung As String, ByVal Breite As Integer, ByVal Jahr As Object)
        Dim oColumn As TreeListColumn

        oColumn = TreeListView.Columns.Add
        With oColumn
            .Caption = Beschriftung
            .Width = Breite
            .VisibleIndex = TreeListView.Columns.Count - 1
            .Tag = Jahr
            With .OptionsColumn
                .AllowEdit = False ' Bearbeitung nicht erlaubt
                .AllowSort = False ' Sortieren nicht erlaubt
                .AllowMove = False ' Bewegen nicht erlaubt
            End With
            If Not Jahr Is Nothing Then
                .AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                .AppearanceHeader.Options.UseTextOptions = True
            End If
        End With

    End Sub

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' Raises LoadFFHData only for a site node under a year column: root nodes have no ParentNode
    ''' and the name column has no Tag, so clicks on either are ignored.
    ''' </summary>
    Private Sub TreeListView_DoubleClick(sender As Object, e As EventArgs) Handles TreeListView.DoubleClick

        Dim MouseEvent As MouseEventArgs = TryCast(e, MouseEventArgs)
        Dim Location As Point
        Dim hi As TreeListHitInfo
        If MouseEvent Is Nothing Then
            ' If the event carries no mouse data, the current cursor position converted to client
            ' coordinates is used instead.
            Location = TreeListView.PointToClient(System.Windows.Forms.Cursor.Position)
        Else
            Location = MouseEvent.Location
        End If

        hi = TreeListView.CalcHitInfo(Location)

        If hi.Node Is Nothing Then Exit Sub
        If hi.Node.ParentNode Is Nothing Then Exit Sub
        If hi.Column Is Nothing Then Exit Sub
        If hi.Column.Tag Is Nothing Then Exit Sub

        RaiseEvent LoadFFHData(CInt(hi.Node.ParentNode.Tag), CStr(hi.Node.Tag), CInt(hi.Column.Tag))

    End Sub

#End Region

End Class
End Namespace
