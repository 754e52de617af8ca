' Builds a grouped report of site observations, for Oracle and PostgreSQL only. Two queries
' aggregate tblDaten per site: one from the site's own records, one from the records of its child
' sites. The first loop merges both results into DV_Gesamt, gives each site a grouping name
' derived from its WGS84 coordinates, and adds the site to that group's counters in the keyed
' memory table mATT_BKrit. A second loop turns each group's counters into a summary row with
' percentages, ratios and a projection, optionally followed by one detail row per site, and the
' result is bound to the grouping grid. Each early exit calls
' Analysis_Biberbestandserfassung_Close, closes any progress window and sets _Progress to Nothing
' before returning False.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.Enums
Imports System.Text
Imports Syncfusion.Windows.Forms

Partial Public Class ctlAnalysis

    ''' <summary>
    ''' Returns True once the grid is filled. Returns False on an unsupported DBMS, a query
    ''' returning Nothing, no sites or a user cancel. Its output depends on Biber_ShapeField,
    ''' Biber_UsePreYears, Biber_ExtendedList and _Biber_Jahr.
    ''' </summary>
    Private Function Analysis_Biberbestandserfassung() As Boolean

        Dim DV_Gesamt As DataTable = Nothing
        Dim DV_Bez As DataTable = Nothing
        Dim DS_Neu As DataSet
        Dim DT_Neu As DataTable
        Dim NeueZeile As DataRow
        Dim sb As New StringBuilder
        Dim NeueZeileB As DataRow()
        Dim XWGS84 As Double
        Dim YWGS84 As Double
        Dim tempString As String
        Dim besatz As Integer
        Dim status As Integer
        Dim adult As Integer
        Dim juvenil As Integer
        Dim gjahr As Integer
        ' Keyed accumulator with one row per grouping name: SetValue overwrites a cell, while
        ' AddValue adds to it, so counters grow as more sites of the same group are seen.
        Dim mATT_BKrit As New clsAnalysisMemoryTable(_App)
        Dim key As String
        Dim reviere As Integer
        Dim besiedelteReviere As Integer
        Dim juvabs As Double
        Dim juvabsGes As Double
        Dim juvExtendedMax As Integer
        Dim juvExtendedMin As Integer
        Dim AdultCount As Integer
        Dim JuvenilCount As Integer
        Dim Hochrechnung As Double

        Dim COL_ORTSTEIL As String = ""
        Dim BiberShapeField As String = ""
        Dim whereAdd_Jahr As String = ""

        ' Caption prefix for grouped mode, with the first letter upper case and the rest lower
        ' case, so "ABC" becomes "Abc". Biber_ShapeField must not be empty, because Substring(0,
        ' 1) throws on an empty string.
        BiberShapeField = Biber_ShapeField.Substring(0, 1).ToUpper & Biber_ShapeField.Substring(1).ToLower

        COL_ORTSTEIL = "Gruppierung"

        ' The empty Case lets Oracle and PostgreSQL continue to the queries; every other DBMS
        ' stops here with an error message.
        Select Case _App.Database.DBMS
            Case eDBMS.eOracle, eDBMS.ePostGreSQL '---------------------------------------------------------------------------------------------
            Case Else
                SetError("Diese Auswertung kann mit dieser Datenbank nicht erstellt werden.")
                Return False
        End Select

        '  Orte ermitteln
        If _ShowProgress Then
            ' Created only when _ShowProgress is set, which is why later code reaches it through
            ' ?. or a null test.
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = 100
                .Value = 0
                .Increment = 1
                .InfoText = "Orte werden abgefragt... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
        End If

        ' With Biber_UsePreYears every subquery covers all years up to _Biber_Jahr, so MAX(Jahr)
        ' gives the latest observation year; otherwise only records of _Biber_Jahr itself count.
        If Biber_UsePreYears Then
            whereAdd_Jahr = "tblDaten.Jahr <= " & _Biber_Jahr
        Else
            whereAdd_Jahr = "tblDaten.Jahr = " & _Biber_Jahr
        End If

        ' First query: one row per non-deleted site of Ortstyp 3, aggregating that site's own
        ' records for ID_AddIn 1. MIN is used for ID_Revierstatus and MAX for the rest, so a site
        ' with records of status 1 and 2 reports 1. A site is left out only when xWGS84 is 0 and
        ' yWGS84 is not positive.
        sb.Append("SELECT A.GUID_Ort AS GUID_Ort, A.Ortsbezeichnung AS Ortsbezeichnung, ")
        sb.Append("A.xWGS84 AS xWGS84, A.yWGS84 AS yWGS84, ")
        sb.Append("(SELECT MIN(ID_Revierstatus) FROM tblDaten WHERE tblDaten.GUID_Ort = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS ID_Revierstatus, ")
        sb.Append("(SELECT MAX(ID_Besatz) FROM tblDaten WHERE tblDaten.GUID_Ort = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS ID_Besatz, ")
        sb.Append("(SELECT MAX(AnzahlAdult) FROM tblDaten WHERE tblDaten.GUID_Ort = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS AnzahlAdult, ")
        sb.Append("(SELECT MAX(AnzahlJuvenil) FROM tblDaten WHERE tblDaten.GUID_Ort = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS AnzahlJuvenil, ")
        sb.Append("(SELECT MAX(Jahr) FROM tblDaten WHERE tblDaten.GUID_Ort = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS Jahr ")
        sb.Append("FROM tblGeometrie A WHERE A.Flag_Deleted=0 AND A.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp = 3) AND (A.xWGS84 <> 0 OR A.yWGS84 > 0)")

        DS_Neu = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sb.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        If DS_Neu IsNot Nothing Then DV_Gesamt = DS_Neu.Tables(0)

        sb.Clear()
        ' Second query: same sites, columns and filters, but each aggregate runs over the records
        ' of the site's child sites (tblGeometrie rows whose GUID_Parent is this site).
        sb.Append("SELECT A.GUID_Ort AS GUID_Ort, A.Ortsbezeichnung AS Ortsbezeichnung, ")
        sb.Append("A.xWGS84 AS xWGS84, A.yWGS84 AS yWGS84, ")
        sb.Append("(SELECT MIN(ID_Revierstatus) FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort WHERE tblGeometrie.GUID_Parent = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS ID_Revierstatus, ")
        sb.Append("(SELECT MAX(ID_Besatz) FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort WHERE tblGeometrie.GUID_Parent = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS ID_Besatz, ")
        sb.Append("(SELECT MAX(AnzahlAdult) FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort WHERE tblGeometrie.GUID_Parent = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS AnzahlAdult, ")
        sb.Append("(SELECT MAX(AnzahlJuvenil) FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort WHERE tblGeometrie.GUID_Parent = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS AnzahlJuvenil, ")
        sb.Append("(SELECT MAX(Jahr) FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort WHERE tblGeometrie.GUID_Parent = A.GUID_Ort AND " & whereAdd_Jahr & " AND tblDaten.ID_AddIn=" & 1 & ") AS Jahr ")
        sb.Append("FROM tblGeometrie A WHERE A.Flag_Deleted=0 AND A.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp = 3) AND (A.xWGS84 <> 0 OR A.yWGS84 > 0)")

        DS_Neu = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sb.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        If DS_Neu IsNot Nothing Then DV_Bez = DS_Neu.Tables(0)

        ' Either query returning Nothing ends the run without calling SetError.
        If DV_Gesamt Is Nothing Or DV_Bez Is Nothing Then
            Analysis_Biberbestandserfassung_Close()
            Call _Progress?.CloseProgress()
            _Progress = Nothing

            Return False
        End If

        If DV_Gesamt.Rows.Count = 0 Then
            Analysis_Biberbestandserfassung_Close()
            Call _Progress?.CloseProgress()
            _Progress = Nothing
            Call SetError("Es sind keine Orte für diese Auswertung vorhanden.")
            Return False
        End If

        If _ShowProgress Then
            If _Progress IsNot Nothing Then
                With _Progress
                    ' DS_Neu now holds the second query's result; it shares FROM and WHERE with
                    ' the first, so its row count equals the number of sites stepped through
                    ' below.
                    .MaxValue = DS_Neu.Tables(0).Rows.Count
                    .Value = 0
                    .InfoText = "Orte werden verarbeitet... Bitte warten..."
                    .Refresh()
                End With
            End If
        End If

        ' Receives each site's grouping name; the Compute and Select calls further down filter
        ' DV_Gesamt on this column.
        DV_Gesamt.Columns.Add(COL_ORTSTEIL, Type.GetType("System.String"))


        '  Reviere zuordnen

        mATT_BKrit.AddColumn("Key", Type.GetType("System.String"))
        mATT_BKrit.AddColumn(COL_ORTSTEIL, Type.GetType("System.String"))
        ' Reviere counts sites per group. ReviereGeprueft, ReviereBesiedelt and ReviereUnBesiedelt
        ' follow animal counts and status. ReviereBesatz* count sites per ID_Besatz code and
        ' Tiere* sum those sites' adults, while TiereAdult and TiereJuvenil sum all adults and
        ' juveniles.
        mATT_BKrit.AddColumn("Reviere", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("ReviereGeprueft", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("ReviereBesiedelt", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("ReviereUnBesiedelt", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("ReviereBesatzUnbekannt", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("ReviereBesatzEinzeltier", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("ReviereBesatzOhneNachwuchs", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("ReviereBesatzMitNachwuchs", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("TiereUnbekannt", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("TiereEinzeltier", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("TiereOhneNachwuchs", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("TiereMitNachwuchs", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("TiereAdult", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("TiereJuvenil", Type.GetType("System.Int32"))
        mATT_BKrit.AddColumn("MaxJahr", Type.GetType("System.Int32"))

        ' Sites with a blank grouping name keep their merged values in DV_Gesamt but add nothing
        ' to any group counter.
        For Each DR_Gesamt As DataRow In DV_Gesamt.Rows
            ' Cancel is checked only between sites; _WorkState is set back to NoWork before
            ' returning False.
            If _WorkState = eWorkState.CancelQuestioned Then
                Analysis_Biberbestandserfassung_Close()
                Call _Progress?.CloseProgress()
                _Progress = Nothing

                _WorkState = eWorkState.NoWork

                Return False
            End If

            ' NZ turns database nulls into 0, so a site without records in the chosen years gets
            ' status 0, Besatz 0, no animals and year 0.
            XWGS84 = CDbl_DE(NZ(DR_Gesamt("xWGS84"), 0))
            YWGS84 = CDbl_DE(NZ(DR_Gesamt("yWGS84"), 0))
            besatz = NZ(DR_Gesamt("ID_Besatz"), 0)
            status = NZ(DR_Gesamt("ID_Revierstatus"), 0)
            adult = NZ(DR_Gesamt("AnzahlAdult"), 0)
            juvenil = NZ(DR_Gesamt("AnzahlJuvenil"), 0)
            gjahr = NZ(DR_Gesamt("Jahr"), 0)

            ' Because both queries select the same sites, the match is this site's own row in the
            ' child-aggregate table; only the first match is used.
            NeueZeileB = DV_Bez.Select("GUID_Ort='" & FormatGUID_DataTable(DR_Gesamt("GUID_Ort").ToString, Application.Database.DBMS) & "'")
            If NeueZeileB.Count > 0 Then
                ' Besatz, animal counts and year take the larger of the own and the child value,
                ' not the sum. For example, own AnzahlAdult 2 and child 3 gives 3.
                If NZ(NeueZeileB(0)("ID_Besatz"), 0) > besatz Then besatz = NZ(NeueZeileB(0)("ID_Besatz"), 0)
                If NZ(NeueZeileB(0)("AnzahlAdult"), 0) > adult Then adult = NZ(NeueZeileB(0)("AnzahlAdult"), 0)
                If NZ(NeueZeileB(0)("AnzahlJuvenil"), 0) > juvenil Then juvenil = NZ(NeueZeileB(0)("AnzahlJuvenil"), 0)
                ' A sub-site status replaces the own status only if it is positive and either
                ' lower or the own status is missing (0).
                ' A null sub-site status becomes 0 through NZ and must not win the lower-value
                ' rule.
                If NZ(NeueZeileB(0)("ID_Revierstatus"), 0) > 0 Then
                    If NZ(NeueZeileB(0)("ID_Revierstatus"), 0) < status Or status = 0 Then status = NZ(NeueZeileB(0)("ID_Revierstatus"), 0)
                End If
                If NZ(NeueZeileB(0)("Jahr"), 0) > gjahr Then gjahr = NZ(NeueZeileB(0)("Jahr"), 0)
            End If

            ' Written back so the MAX(Jahr) Compute and the detail rows below read merged values
            ' instead of the raw own-site ones.
            DR_Gesamt("ID_Besatz") = besatz
            DR_Gesamt("ID_Revierstatus") = status
            DR_Gesamt("AnzahlAdult") = adult
            DR_Gesamt("AnzahlJuvenil") = juvenil
            DR_Gesamt("Jahr") = gjahr

            ' An empty or whitespace name means the site belongs to no group.
            tempString = Analysis_Biberbestandserfassung_Bezeichnung(XWGS84, YWGS84)
            DR_Gesamt(COL_ORTSTEIL) = tempString

            If tempString.Trim = "" Then
                '   Nur Orte mit Gruppierung bearbeiten
                If _ShowProgress Then
                    ' Skipped sites still advance the bar, keeping its count in step with the row
                    ' count.
                    Call _Progress?.PerformStep()
                End If
                Continue For
            End If

            mATT_BKrit.SetValue(tempString, COL_ORTSTEIL, tempString)
            ' Recomputed each time a dated site of the group is handled, with single quotes
            ' doubled for the filter expression. Sites of the group that the loop has not yet
            ' reached still hold their own-site Jahr at that moment.
            If gjahr > 0 Then mATT_BKrit.SetValue(tempString, "MaxJahr", CInt(DV_Gesamt.Compute("MAX(Jahr)", COL_ORTSTEIL & " = '" & tempString.Replace("'", "''") & "'")))

            ' Every grouped site counts once in Reviere and adds its adult and juvenile maxima to
            ' the group totals.
            mATT_BKrit.AddValue(tempString, "Reviere", 1)
            mATT_BKrit.AddValue(tempString, "TiereAdult", adult)
            mATT_BKrit.AddValue(tempString, "TiereJuvenil", juvenil)

            ' Any counted animal makes the site checked and settled whatever its status. Without
            ' animals, only status 1 (checked, settled) and 2 (checked, not settled) count; every
            ' other status, including 0, adds to neither.
            If adult + juvenil > 0 Then
                mATT_BKrit.AddValue(tempString, "ReviereGeprueft", 1)
                mATT_BKrit.AddValue(tempString, "ReviereBesiedelt", 1)
            Else
                Select Case status  '  std.mdb::tblBDB_VermutungStatus
                    Case 1     ' überprüft, besetzt
                        mATT_BKrit.AddValue(tempString, "ReviereGeprueft", 1)
                        mATT_BKrit.AddValue(tempString, "ReviereBesiedelt", 1)
                    Case 2     ' Überprüft, nicht besetzt
                        mATT_BKrit.AddValue(tempString, "ReviereGeprueft", 1)
                        mATT_BKrit.AddValue(tempString, "ReviereUnBesiedelt", 1)
                End Select
            End If

            ' Each code counts the site once and adds its adults, not its juveniles, to the
            ' matching Tiere* column. Codes 4 and 5 share the MitNachwuchs columns, and any other
            ' code, including 0, is not counted.
            Select Case besatz '   std.mdb::tblSpinnweb_Besatz 
                Case 1 ' Besatz unbekannt (besiedelt)
                    mATT_BKrit.AddValue(tempString, "ReviereBesatzUnbekannt", 1)
                    mATT_BKrit.AddValue(tempString, "TiereUnbekannt", adult)
                Case 2 ' Einzeltier
                    mATT_BKrit.AddValue(tempString, "ReviereBesatzEinzeltier", 1)
                    mATT_BKrit.AddValue(tempString, "TiereEinzeltier", adult)
                Case 3 ' Family ohne Jungtiere
                    mATT_BKrit.AddValue(tempString, "ReviereBesatzOhneNachwuchs", 1)
                    mATT_BKrit.AddValue(tempString, "TiereOhneNachwuchs", adult)
                Case 4 ' Family mit Jungtiere
                    mATT_BKrit.AddValue(tempString, "ReviereBesatzMitNachwuchs", 1)
                    mATT_BKrit.AddValue(tempString, "TiereMitNachwuchs", adult)
                Case 5 ' Familiy mit Nur Jungtiere
                    mATT_BKrit.AddValue(tempString, "ReviereBesatzMitNachwuchs", 1)
                    mATT_BKrit.AddValue(tempString, "TiereMitNachwuchs", adult)
            End Select

            If _ShowProgress Then
                Call _Progress?.PerformStep()
            End If
        Next

        ' The second phase steps once per row of mATT_BKrit.
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = mATT_BKrit.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        ' Biberrevier, Adult and Juvenil exist only with Biber_ExtendedList, and MaxJahr only with
        ' Biber_UsePreYears, so every write to them below sits behind the same flag.
        DT_Neu = New DataTable
        DT_Neu.Columns.Add(New DataColumn(COL_ORTSTEIL, Type.GetType("System.String")))
        If Biber_ExtendedList Then DT_Neu.Columns.Add(New DataColumn("Biberrevier", Type.GetType("System.String")))
        If Biber_UsePreYears Then DT_Neu.Columns.Add(New DataColumn("MaxJahr", Type.GetType("System.Int32")))
        DT_Neu.Columns.Add(New DataColumn("Reviere", Type.GetType("System.Int32")))
        DT_Neu.Columns.Add(New DataColumn("kontrolliert", Type.GetType("System.String")))
        DT_Neu.Columns.Add(New DataColumn("besiedelte", Type.GetType("System.String")))
        If Biber_ExtendedList Then DT_Neu.Columns.Add(New DataColumn("Adult", Type.GetType("System.Int32")))
        If Biber_ExtendedList Then DT_Neu.Columns.Add(New DataColumn("Juvenil", Type.GetType("System.Int32")))
        DT_Neu.Columns.Add(New DataColumn("juv_abs", Type.GetType("System.String")))
        DT_Neu.Columns.Add(New DataColumn("Hochrechnung", Type.GetType("System.Int32")))

        ' Emits one summary row per group; with Biber_ExtendedList, one detail row per site of
        ' that group follows it.
        For Each DR_Row As DataRow In mATT_BKrit.Rows
            key = CStr(DR_Row(COL_ORTSTEIL))
            If key.Trim = "" Then Continue For

            NeueZeile = DT_Neu.NewRow
            NeueZeile(COL_ORTSTEIL) = key

            ' Reset for each group, because the ratios and the share are assigned only when their
            ' denominators are positive.
            besiedelteReviere = 0
            reviere = 0
            juvExtendedMax = 0
            juvabs = 0.0R
            juvabsGes = 0.0R
            AdultCount = 0
            JuvenilCount = 0
            Hochrechnung = 0.0R

            '  kontrolliert ??

            key = NZ(DR_Row("ReviereGeprueft"), "")
            If IsNumber(key) = False Then key = "0"
            AdultCount = CInt(key)

            key = NZ(DR_Row("ReviereUnBesiedelt"), "")
            If IsNumber(key) = False Then key = "0"
            AdultCount -= CInt(key)

            If AdultCount < 0 Then AdultCount = 0

            '  besiedelte ?

            key = NZ(DR_Row("TiereEinzeltier"), "")
            If IsNumber(key) = False Then key = "0"
            JuvenilCount = CInt(key)

            key = NZ(DR_Row("TiereJuvenil"), "")
            If IsNumber(key) = False Then key = "0"
            ' juvExtendedMax holds the group's juvenile total.
            juvExtendedMax = CInt(key)

            ' besiedelteReviere sums the four ReviereBesatz* counters, that is sites with Besatz
            ' code 1 to 5, independent of ReviereBesiedelt. As in every read here, a missing or
            ' non-numeric cell is taken as 0.
            key = NZ(DR_Row("ReviereBesatzMitNachwuchs"), "")
            If IsNumber(key) = False Then key = "0"
            besiedelteReviere = CInt(key)

            key = NZ(DR_Row("ReviereBesatzOhneNachwuchs"), "")
            If IsNumber(key) = False Then key = "0"
            besiedelteReviere += CInt(key)

            key = NZ(DR_Row("ReviereBesatzEinzeltier"), "")
            If IsNumber(key) = False Then key = "0"
            besiedelteReviere += CInt(key)

            key = NZ(DR_Row("ReviereBesatzUnbekannt"), "")
            If IsNumber(key) = False Then key = "0"
            besiedelteReviere += CInt(key)

            ' juvExtendedMin sums the adult totals of the four Besatz categories, so adults of
            ' sites without a Besatz code are left out.
            key = NZ(DR_Row("TiereMitNachwuchs"), "")
            If IsNumber(key) = False Then key = "0"
            juvExtendedMin = CInt(key)

            key = NZ(DR_Row("TiereOhneNachwuchs"), "")
            If IsNumber(key) = False Then key = "0"
            juvExtendedMin += CInt(key)

            key = NZ(DR_Row("TiereEinzeltier"), "")
            If IsNumber(key) = False Then key = "0"
            juvExtendedMin += CInt(key)

            key = NZ(DR_Row("TiereUnbekannt"), "")
            If IsNumber(key) = False Then key = "0"
            juvExtendedMin += CInt(key)

            ' Copied only when the group had a dated site; otherwise the cell stays null.
            If Biber_UsePreYears Then
                key = NZ(DR_Row("MaxJahr"), "")
                If IsNumber(key) Then
                    NeueZeile("MaxJahr") = CInt(key)
                End If
            End If

            key = NZ(DR_Row("Reviere"), "")
            If IsNumber(key) = False Then key = "0"
            reviere = CInt(key)
            NeueZeile("Reviere") = reviere

            key = NZ(DR_Row("ReviereGeprueft"), "")
            If IsNumber(key) = False Then key = "0"
            ' AddProzent fills each column from the checked or settled count against Reviere.
            AddProzent(NeueZeile, "kontrolliert", reviere, CInt(key), 0, True)

            key = NZ(DR_Row("ReviereBesiedelt"), "")
            If IsNumber(key) = False Then key = "0"
            AddProzent(NeueZeile, "besiedelte", reviere, CInt(key), 0, True)
            If Biber_ExtendedList Then NeueZeile("Adult") = NZ(DR_Row("TiereAdult"), 0)
            If Biber_ExtendedList Then NeueZeile("Juvenil") = juvExtendedMax
            ' juvabs is Besatz adults per settled site and juvabsGes is juveniles per settled
            ' site; with no settled site both stay 0 and no division happens. For example, 9
            ' adults, 5 juveniles and 4 settled sites give 2.25 and 1.25.
            If besiedelteReviere > 0 Then
                juvabs = CDbl(juvExtendedMin) / CDbl(besiedelteReviere)
                juvabsGes = CDbl(juvExtendedMax) / CDbl(besiedelteReviere)
            End If

            ' Only the juvenile ratio is shown, always with a dot as decimal separator, e.g. 1.25,
            ' or 0.00 when there are none.
            NeueZeile("juv_abs") = juvabsGes.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)

            '  Hochrechnung
            Dim Zaehler As Integer = 0
            Dim Nenner As Integer = 0
            ' Share of families with young among all families: MitNachwuchs / (MitNachwuchs +
            ' OhneNachwuchs), or 0 when both are 0.
            key = NZ(DR_Row("ReviereBesatzMitNachwuchs"), "")
            If IsNumber(key) = False Then key = "0"
            Zaehler = CInt(key)
            key = NZ(DR_Row("ReviereBesatzOhneNachwuchs"), "")
            If IsNumber(key) = False Then key = "0"
            Nenner = CInt(key)

            If Zaehler + Nenner > 0 Then
                Hochrechnung = CDbl(Zaehler) / CDbl(Zaehler + Nenner)
            End If

            ' Projection = settled sites × (adults per site + share × juveniles per site).
            ' Continuing the example with 2 families with young, 1 without and 1 single animal: 4
            ' × (2.25 + 2/3 × 1.25) ≈ 12.33, which CInt stores as 12; CInt rounds halves to the
            ' even integer.
            Hochrechnung = besiedelteReviere * (juvabs + (Hochrechnung * juvabsGes))

            NeueZeile("Hochrechnung") = CInt(Hochrechnung)

            DT_Neu.Rows.Add(NeueZeile)

            If Biber_ExtendedList Then
                ' details
                NeueZeileB = DV_Gesamt.Select(COL_ORTSTEIL & " LIKE '" & CStr(DR_Row(COL_ORTSTEIL)).Replace("'", "''") & "'")
                For Each DR_BEZ As DataRow In NeueZeileB
                    NeueZeile = DT_Neu.NewRow
                    NeueZeile(COL_ORTSTEIL) = NZ(DR_Row(COL_ORTSTEIL), "")
                    If Biber_UsePreYears Then
                        If NZ(DR_BEZ("Jahr"), 0) > 0 Then
                            NeueZeile("MaxJahr") = NZ(DR_BEZ("Jahr"), 0)
                        End If
                    End If
                    NeueZeile("Biberrevier") = NZ(DR_BEZ("Ortsbezeichnung"), "")

                    ' In a detail row, the site counts as checked when animals were counted or its
                    ' status is anything but 0 or 3. That is broader than the group counter, where
                    ' without animals only status 1 and 2 count as checked.
                    If NZ(DR_BEZ("AnzahlAdult"), 0) + NZ(DR_BEZ("AnzahlJuvenil"), 0) > 0 Then
                        NeueZeile("kontrolliert") = "ja"
                    Else
                        Select Case NZ(DR_BEZ("ID_Revierstatus"), 0)  '  std.mdb::tblBDB_VermutungStatus
                            Case 3, 0
                                NeueZeile("kontrolliert") = "nein"
                            Case Else
                                NeueZeile("kontrolliert") = "ja"
                        End Select
                    End If

                    ' In a detail row, the site counts as settled when animals were counted or its
                    ' status is 1, the same rule as ReviereBesiedelt.
                    If NZ(DR_BEZ("AnzahlAdult"), 0) + NZ(DR_BEZ("AnzahlJuvenil"), 0) > 0 Then
                        NeueZeile("besiedelte") = "ja"
                    Else
                        Select Case NZ(DR_BEZ("ID_Revierstatus"), 0)  '  std.mdb::tblBDB_VermutungStatus
                            Case 1
                                NeueZeile("besiedelte") = "ja"
                            Case Else
                                NeueZeile("besiedelte") = "nein"
                        End Select
                    End If

                    NeueZeile("Adult") = NZ(DR_BEZ("AnzahlAdult"), 0)
                    NeueZeile("Juvenil") = NZ(DR_BEZ("AnzahlJuvenil"), 0)

                    juvabs = 0.0R
                    juvabsGes = 0.0R

                    ' Per site, juvabsGes is the juvenile share of all counted animals, e.g. 2
                    ' adults and 2 juveniles give 0.50. Unlike the summary row, juv_abs stays
                    ' empty when there are no juveniles.
                    If NZ(DR_BEZ("AnzahlAdult"), 0) + NZ(DR_BEZ("AnzahlJuvenil"), 0) > 0 Then
                        If NZ(DR_BEZ("AnzahlAdult"), 0) > 0 Then
                            juvabs = NZ(DR_BEZ("AnzahlAdult"), 0) / (NZ(DR_BEZ("AnzahlAdult"), 0) + NZ(DR_BEZ("AnzahlJuvenil"), 0))
                        End If
                        If NZ(DR_BEZ("AnzahlJuvenil"), 0) > 0 Then
                            juvabsGes = NZ(DR_BEZ("AnzahlJuvenil"), 0) / (NZ(DR_BEZ("AnzahlAdult"), 0) + NZ(DR_BEZ("AnzahlJuvenil"), 0))
                        End If
                    End If
                    If juvabsGes > 0.0 Then
                        NeueZeile("juv_abs") = juvabsGes.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
                    End If
                    DT_Neu.Rows.Add(NeueZeile)
                Next
            End If

            ' One progress step per group, after its summary and detail rows.
            Call _Progress?.PerformStep()
        Next

        Call Analysis_Biberbestandserfassung_Close()

        Call _Progress?.CloseProgress()
        _Progress = Nothing

        ' The header, sort and grouping settings below are applied after DT_Neu has been bound.
        Call FillGrid(DT_Neu, False, False, Nothing)

        ' Only columns present for the chosen options are found and renamed.
        For Each col As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In GridGroupingControl.TableDescriptor.Columns
            Select Case col.Name
                Case "Reviere"
                    col.HeaderText = "Anzahl Reviere"
                Case "juv_abs"
                    col.HeaderText = "juv/abs"
                Case "Adult"
                    col.HeaderText = "Anzahl Adult"
                Case "Juvenil"
                    col.HeaderText = "Anzahl Juvenil"
                Case "MaxJahr"
                    col.HeaderText = "Letzte Beobachtungen"
            End Select
        Next
        GridGroupingControl.TableDescriptor.AllowNew = False

        ' Rows are ordered by grouping name.
        GridGroupingControl.TableDescriptor.SortedColumns.Add(COL_ORTSTEIL, System.ComponentModel.ListSortDirection.Ascending)
        ' In the extended list the grid groups by grouping name, with captions such as "Abc:
        ' <name>" built from BiberShapeField, and shows no add-new record; otherwise captions are
        ' switched off.
        If Biber_ExtendedList Then
            GridGroupingControl.TableDescriptor.ChildGroupOptions.ShowAddNewRecordAfterDetails = False
            GridGroupingControl.TableDescriptor.ChildGroupOptions.ShowAddNewRecordBeforeDetails = False
            GridGroupingControl.TableDescriptor.ChildGroupOptions.CaptionText = BiberShapeField & ": {Category}"
            GridGroupingControl.TableDescriptor.GroupedColumns.Add(COL_ORTSTEIL)
            GridGroupingControl.TableDescriptor.ChildGroupOptions.ShowCaption = True
        Else
            GridGroupingControl.TableDescriptor.ChildGroupOptions.CaptionText = ""
            GridGroupingControl.TableDescriptor.ChildGroupOptions.ShowCaption = False
        End If

        ' Finishes the grid update, repaints it and selects the first row when there is one.
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()
        If GridGroupingControl.TableModel.RowCount > 0 Then
            GridGroupingControl.SelectRow(0)
        End If

        GridGroupingControl.Refresh()

        Return True

    End Function

End Class
