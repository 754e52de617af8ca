' Runs batch maintenance over FFH assessment records and place geometries through the
' application's OLE DB connection. Update_FFH_GesamtBewertungen reads assessment rows sorted by
' place, species, year and period flag. It feeds each group's mapped criterion ratings into a
' shared clsFFHAggregation, and when the group key changes it lets Update_FFH_GesamtBewertungen_Ex
' write the aggregated Population, Habitat, Beeintrachtigung and overall ratings.
' Update_FFH_Bewertungen recomputes single ratings from measured values and thresholds, and
' Update_Geometry_Orte stores a geometry with its centre and bounding box. The three public
' functions catch their exceptions, record them in LastExceptionMessage and return False.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS.clsGISEnumClass
Imports NORNERIO.Standard.GIS.clsGISEnumClass.eAggregationAttributeType

Public Class clsDataMaintenanceSpecial
    ''' <summary>
    ''' Supplies the connection, the transaction, the progress owner and the helper functions to
    ''' every method, and each method uses it without a Nothing check.
    ''' </summary>
    Private _App As clsApplication = Nothing
    Private _FFHAggregation As clsFFHAggregation = Nothing
    ''' <summary>
    ''' Created on first access and then reused. Update_FFH_GesamtBewertungen_Ex clears it after
    ''' each group, so between flushes it holds only the ratings of one place/species/year/period
    ''' group.
    ''' </summary>
    Private ReadOnly Property FFHAggregation() As clsFFHAggregation
        Get
            If _FFHAggregation Is Nothing Then _FFHAggregation = New clsFFHAggregation
            Return _FFHAggregation
        End Get
    End Property
    ''' <summary>
    ''' Set by the Catch blocks with a method-name prefix. The public methods never reset it, so an
    ''' earlier failure stays readable until ClearLastErrorMessage is called.
    ''' </summary>
    Private _LastExceptionMessage As String = ""
    Public ReadOnly Property LastExceptionMessage() As String
        Get
            Return _LastExceptionMessage
        End Get
    End Property
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            _App = Value
            ' Dropping the cached aggregation makes the next FFHAggregation access build a fresh
            ' one for the new application.
            _FFHAggregation = Nothing
        End Set
    End Property
    Public Sub ClearLastErrorMessage()
        _LastExceptionMessage = ""
    End Sub
    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
        ClearLastErrorMessage()
    End Sub

    Private _Progress As NORNERIO.Standard.frmProgressStyle = Nothing
    ''' <summary>
    ''' A zero or empty argument means no filter on that column. The four optional parameters are
    ''' reused as per-row variables inside the loop, so after the loop they hold the last row's
    ''' values.
    ''' </summary>
    Public Function Update_FFH_GesamtBewertungen(Optional ByVal Jahr As Integer = 0, Optional ByVal Flag_Zeitraum As Boolean = False, Optional ByVal ID_Art As Integer = 0, Optional ByVal GUID_Ort As String = "") As Boolean
        Dim SQL As String = ""
        Dim rsData As DataSet = Nothing
        Dim sb As New Text.StringBuilder
        Dim IntJahr As Integer = 0
        Dim LastUpdate As String = ""
        Dim Bewertung As Integer = 0
        Dim Bewertung_Gutachterlich As Integer = 0
        Dim ID_KBS As Integer = 0
        Dim ID_KBSGruppe As Integer = 0
        Dim ID_Mapping As Integer = 0
        Dim CurrentART As String = ""
        Dim LastART As String = ""
        Dim LastGUID_Ort As String = ""
        Dim LastID_Art As Integer = 0
        Dim LastJahr As Integer = 0
        Dim LastFlag_Zeitraum As Boolean = False
        Dim DataBaseValues As New Dictionary(Of Integer, Integer)
        Try
            ' Every exit from the Try, including these early returns, runs the Finally block, and
            ' that block calls CommitTransaction.
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then
                _App.Database.OLEDBConnection.Open()
            End If

            _Progress = New NORNERIO.Standard.frmProgressStyle(False)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Datenpflege für FFH-Gesamtbewertungen wird durchgeführt..."
                .hWndOwner = _App.System.hwnd
                .MaxValue = 100
                .Value = 0
                .Increment = 1
                .AllowCancel = True
                .Show()
            End With

            ' IntJahr stays 0 when Jahr is 0, and then neither the year nor the period flag is
            ' filtered. With Flag_Zeitraum set, the given year is turned into the end year of its
            ' FFH period, because period rows are stored under that year.
            If Jahr > 0 Then
                If Flag_Zeitraum = True Then
                    IntJahr = _App.NetObjects.Functions.GetFFHPeriodEndYear(Jahr)
                Else
                    IntJahr = Jahr
                End If
            End If

            sb.Append("SELECT tblFFHBewertung.GUID_Bewertung, tblFFHBewertung.Bewertung, tblFFHBewertung.Bewertung_Gutachterlich, tblFFHBewertung.GUID_Ort, ")
            sb.Append("tblFFHBewertung.ID_Art, tblFFHBewertung.Jahr, tblFFHBewertung.Flag_Zeitraum, tblFFHKBS.ID_KBSGruppe, tblFFHBewertung.ID_KBS, tblFFHKBS.ID_Mapping ")
            sb.Append("FROM tblFFHBewertung LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
            ' Keeps rows that have a computed or an expert rating and either a mapped criterion or
            ' one of the listed ID_KBS values. The listed values pass the filter even when they
            ' have no mapping.
            sb.Append("WHERE (NOT Bewertung IS NULL OR NOT Bewertung_Gutachterlich IS NULL) AND (tblFFHKBS.ID_Mapping > 0 OR tblFFHBewertung.ID_KBS IN (-3,-2,-1,1091,1092,1093)) ")
            If IntJahr > 0 Then
                sb.Append(" AND tblFFHBewertung.Jahr=" & CStr(IntJahr) & " AND tblFFHBewertung.Flag_Zeitraum=" & clsGlobalFunctions.FormatBoolean(Flag_Zeitraum, _App.Database.OLEDBConnection))
            End If
            If ID_Art > 0 Then
                sb.Append(" AND tblFFHBewertung.ID_Art=" & CStr(ID_Art))
            End If
            If GUID_Ort.Trim <> "" Then
                sb.Append(" AND tblFFHBewertung.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True))
            End If
            ' Grouping depends on this ordering. All rows of one place/species/year/period key
            ' must be adjacent, otherwise a key would be flushed more than once and each flush
            ' would see only part of its ratings.
            sb.Append(" ORDER BY tblFFHBewertung.GUID_Ort, tblFFHBewertung.ID_Art, tblFFHBewertung.Jahr, tblFFHBewertung.Flag_Zeitraum, tblFFHKBS.ID_KBSGruppe")
            rsData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sb.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            If rsData Is Nothing Then
                Return False
            ElseIf rsData.Tables(0).Rows.Count = 0 Then
                Return True
            End If

            ' The transaction is opened only after the read found rows. Writes come from
            ' clsFFHBewertung.Store inside Update_FFH_GesamtBewertungen_Ex.
            _App.Database.BeginTransaction()

            With _Progress
                .MaxValue = rsData.Tables(0).Rows.Count
                .Title = _App.Version.AppTitle
                .Value = 0
                .Refresh()
            End With

            FFHAggregation.Clear()
            DataBaseValues.Clear()

            For Each r In rsData.Tables(0).Rows
                ' Confirming the cancel returns at once, so the group being collected is never
                ' flushed. Finally still commits the groups already stored.
                If _Progress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Return False
                    Else
                        _Progress.IsCancelClicked = False
                    End If
                End If

                Bewertung = CInt(NZ(r.Item("Bewertung"), 0))
                Bewertung_Gutachterlich = CInt(NZ(r.Item("Bewertung_Gutachterlich"), 0))
                GUID_Ort = NZ(r.Item("GUID_Ort"), "").ToString
                ID_Art = CInt(NZ(r.Item("ID_Art"), 0))
                Jahr = CInt(NZ(r.Item("Jahr"), 0))
                ' A missing flag becomes 0 and therefore False.
                Flag_Zeitraum = CBool(NZ(r.Item("Flag_Zeitraum"), 0))
                ID_KBSGruppe = CInt(NZ(r.Item("ID_KBSGruppe"), 0))
                ID_KBS = CInt(NZ(r.Item("ID_KBS"), 0))
                ID_Mapping = CInt(NZ(r.Item("ID_Mapping"), 0))

                ' The group key joins place, species, year and flag. For example, place G, species
                ' 12, year 2019 and a period row give "G-12-2019-True".
                CurrentART = GUID_Ort & "-" & ID_Art & "-" & Jahr & "-" & Flag_Zeitraum.ToString

                ' The previous group is flushed before the current row is added, so its buffers
                ' never mix with the new key. The check on the empty LastART skips the flush for
                ' the first row.
                If CurrentART <> LastART And LastART <> "" Then
                    ' CInt of True gives -1 and CInt of False gives 0.
                    ' Update_FFH_GesamtBewertungen_Ex tests for nonzero and converts the value
                    ' back with CBool.
                    Update_FFH_GesamtBewertungen_Ex(DataBaseValues, LastID_Art, LastGUID_Ort, LastJahr, CInt(LastFlag_Zeitraum))
                End If
                LastART = CurrentART
                LastGUID_Ort = GUID_Ort
                LastID_Art = ID_Art
                LastJahr = Jahr
                LastFlag_Zeitraum = Flag_Zeitraum

                ' Rows carrying these IDs hold the totals already stored for the group and are
                ' only remembered for comparison. A second row with the same ID in one group makes
                ' Dictionary.Add throw, which lands in the Catch and rolls back.
                Select Case ID_KBS
                    Case -2, -1, -3, _
                         eAggregationAttributeType.Population, _
                         eAggregationAttributeType.Habitat, _
                         eAggregationAttributeType.Beeintrachtigung
                        DataBaseValues.Add(ID_KBS, Bewertung)
                    Case Else
                        ' Rows that are neither a listed total nor mapped contribute nothing to
                        ' the aggregation.
                        If ID_Mapping > 0 Then
                            FFHAggregation.AddBewertung(ID_KBSGruppe, Bewertung, Bewertung_Gutachterlich)
                        End If
                End Select

                _Progress.PerformStep()
            Next
            ' Flushes the last group with the values of the final row, held in the reused
            ' parameters. This call is needed because no key change follows the last row.
            Update_FFH_GesamtBewertungen_Ex(DataBaseValues, ID_Art, GUID_Ort, Jahr, CInt(Flag_Zeitraum))

            Return True
        Catch ex As Exception
            _LastExceptionMessage = "DataMaintenance_FFH_Bewertungen: " & ex.Message
            _App.Database.RollbackTransaction()
            Return False
        Finally
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress.Close()
                _Progress = Nothing
            End If

            ' Runs after both a normal return and the Catch block.
            _App.Database.CommitTransaction()
        End Try
    End Function
    ''' <summary>
    ''' Writes one group's aggregated ratings, comparing each one with the stored total found in
    ''' DataBaseValues. Exceptions are rethrown, so the caller's Catch records them and rolls back.
    ''' </summary>
    Private Sub Update_FFH_GesamtBewertungen_Ex(ByRef DataBaseValues As Dictionary(Of Integer, Integer), ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer, ByVal Flag_Zeitraum As Integer)
        Dim clsNewBew As clsFFHBewertung

        Try
            ' Without aggregated items nothing is written, but both buffers are still cleared.
            If FFHAggregation.Bewertung_Has_Items = True Then
                Dim Value As Integer = 0
                If DataBaseValues.ContainsKey(eAggregationAttributeType.Population) = True Then
                    Value = CInt(DataBaseValues.Item(eAggregationAttributeType.Population))
                End If
                ' A rating is written when no stored value exists (0), or when it differs from a
                ' positive aggregate. For example, stored 2 and aggregated 3 writes 3, stored 2
                ' and aggregated 0 writes nothing, and no stored value with aggregated 0 writes 0.
                ' The same rule repeats for Habitat, Beeintrachtigung and the overall rating.
                If Value = 0 Or ((Value <> FFHAggregation.Bewertung_Population) And FFHAggregation.Bewertung_Population > 0) Then
                    clsNewBew = New clsFFHBewertung(_App, eAggregationAttributeType.Population, ID_Art, GUID_Ort, Jahr, CBool(Flag_Zeitraum))
                    clsNewBew.Bewertung = FFHAggregation.Bewertung_Population
                    clsNewBew.Store()
                End If
                Value = 0
                If DataBaseValues.ContainsKey(eAggregationAttributeType.Habitat) = True Then
                    Value = CInt(DataBaseValues.Item(eAggregationAttributeType.Habitat))
                End If
                If Value = 0 Or ((Value <> FFHAggregation.Bewertung_Habitat) And FFHAggregation.Bewertung_Habitat > 0) Then
                    clsNewBew = New clsFFHBewertung(_App, eAggregationAttributeType.Habitat, ID_Art, GUID_Ort, Jahr, CBool(Flag_Zeitraum))
                    clsNewBew.Bewertung = FFHAggregation.Bewertung_Habitat
                    clsNewBew.Store()
                End If
                Value = 0
                If DataBaseValues.ContainsKey(eAggregationAttributeType.Beeintrachtigung) = True Then
                    Value = CInt(DataBaseValues.Item(eAggregationAttributeType.Beeintrachtigung))
                End If
                If Value = 0 Or ((Value <> FFHAggregation.Bewertung_Beeintraechtigung) And FFHAggregation.Bewertung_Beeintraechtigung > 0) Then
                    clsNewBew = New clsFFHBewertung(_App, eAggregationAttributeType.Beeintrachtigung, ID_Art, GUID_Ort, Jahr, CBool(Flag_Zeitraum))
                    clsNewBew.Bewertung = FFHAggregation.Bewertung_Beeintraechtigung
                    clsNewBew.Store()
                End If
                ' Period rows get their overall rating under Gesamt_C and single-year rows get it
                ' under Gesamt, both from the same aggregated value.
                If Flag_Zeitraum <> 0 Then
                    Value = 0
                    If DataBaseValues.ContainsKey(eAggregationAttributeType.Gesamt_C) = True Then
                        Value = CInt(DataBaseValues.Item(eAggregationAttributeType.Gesamt_C))
                    End If
                    If Value = 0 Or ((Value <> FFHAggregation.Bewertung_Gesamt) And FFHAggregation.Bewertung_Gesamt > 0) Then
                        clsNewBew = New clsFFHBewertung(_App, eAggregationAttributeType.Gesamt_C, ID_Art, GUID_Ort, Jahr, CBool(Flag_Zeitraum))
                        clsNewBew.Bewertung = FFHAggregation.Bewertung_Gesamt
                        clsNewBew.Store()
                    End If
                Else
                    Value = 0
                    If DataBaseValues.ContainsKey(eAggregationAttributeType.Gesamt) = True Then
                        Value = CInt(DataBaseValues.Item(eAggregationAttributeType.Gesamt))
                    End If
                    If Value = 0 Or ((Value <> FFHAggregation.Bewertung_Gesamt) And FFHAggregation.Bewertung_Gesamt > 0) Then
                        clsNewBew = New clsFFHBewertung(_App, eAggregationAttributeType.Gesamt, ID_Art, GUID_Ort, Jahr, CBool(Flag_Zeitraum))
                        clsNewBew.Bewertung = FFHAggregation.Bewertung_Gesamt
                        clsNewBew.Store()
                    End If
                End If
            End If
            ' Cleared after writing, so the next group starts with empty buffers.
            FFHAggregation.Clear()
            DataBaseValues.Clear()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes each rating from its measured value (Wert_Long or Wert_Double) and the
    ''' criterion's A and C thresholds through GetFFHBewertung. Only rows whose rating actually
    ''' changes are written back.
    ''' </summary>
    Public Function Update_FFH_Bewertungen(Optional ByVal Jahr As Integer = 0, Optional ByVal Flag_Zeitraum As Boolean = False, Optional ByVal Bundesland As eBundeslaender = eBundeslaender.Deutschland, Optional ByVal ID_Art As Integer = 0, Optional ByVal ID_KBS_IN_SQL As String = "") As Boolean
        Dim SQL As String = ""
        Dim rsData As DataSet = Nothing
        Dim sb As New Text.StringBuilder
        Dim IntJahr As Integer = 0
        Dim LastUpdate As String = ""
        Dim Bewertung As Integer = 0
        Dim Bewertung_Neu As Integer = 0
        Dim Grenze_A As Double = 0
        Dim Grenze_C As Double = 0
        Dim ID_DataType As clsEnums.eFFHDataType = 0
        Dim dblAWert As Double = 0
        Dim intAWert As Integer = 0
        Dim GUID_Bewertung As String = ""
        Try
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then
                _App.Database.OLEDBConnection.Open()
            End If

            _Progress = New NORNERIO.Standard.frmProgressStyle(False)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Datenpflege für FFH-Bewertungen wird durchgeführt..."
                .hWndOwner = _App.System.hwnd
                .MaxValue = 100
                .Value = 0
                .Increment = 1
                .AllowCancel = True
                .Show()
            End With

            If Jahr > 0 Then
                If Flag_Zeitraum = True Then
                    IntJahr = _App.NetObjects.Functions.GetFFHPeriodEndYear(Jahr)
                Else
                    IntJahr = Jahr
                End If
            End If

            sb.Append("SELECT tblFFHBewertung.GUID_Bewertung, tblFFHBewertung.Bewertung, tblFFHBewertung.Wert_Double, tblFFHBewertung.Wert_Long, ")
            sb.Append("tblFFHKBS.Grenze_A, tblFFHKBS.Grenze_C, tblFFHKBS.ID_DataType ")
            sb.Append("FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
            ' The parenthesis opened by this IN subquery is closed only by the later append that
            ' starts with ") AND (NOT". Every Bundesland, year, species and ID filter appended in
            ' between therefore restricts the criteria, not the assessment rows.
            sb.Append("WHERE tblFFHBewertung.ID_KBS IN (SELECT ID_KBS FROM tblFFHKBS WHERE ID_DataType IN (1,2,3) AND ((NOT Grenze_A IS NULL AND Grenze_A > 0) OR (NOT Grenze_C IS NULL AND Grenze_C > 0))")
            Select Case Bundesland
                Case eBundeslaender.Deutschland
                    sb.Append(" AND tblFFHKBS.Flag_20016 IN (1,-1)")
                Case Else
                    ' Outside Deutschland, a criterion also qualifies when the flag column named
                    ' after the numeric Bundesland value is set. For example, a Bundesland with
                    ' value 5 checks Flag_5.
                    sb.Append(" AND (tblFFHKBS.Flag_20016 IN (1,-1) OR tblFFHKBS.Flag_" & CStr(CInt(Bundesland)) & " IN (1,-1))")
            End Select
            If IntJahr > 0 Then
                ' Limits criteria to those valid in Jahr, with open bounds allowed. For Jahr 2019
                ' this tests JahrVon < 2020 and JahrBis > 2018, which for whole years means
                ' JahrVon <= 2019 <= JahrBis.
                sb.Append(" AND ((tblFFHKBS.JahrVon IS NULL AND tblFFHKBS.JahrBis IS NULL) OR (tblFFHKBS.JahrVon IS NULL AND tblFFHKBS.JahrBis > " & CStr(Jahr - 1) & ") OR (tblFFHKBS.JahrVon < " & CStr(Jahr + 1) & " AND tblFFHKBS.JahrBis IS NULL) OR (tblFFHKBS.JahrVon < " & CStr(Jahr + 1) & " AND tblFFHKBS.JahrBis > " & CStr(Jahr - 1) & "))")
            End If
            If ID_Art > 0 Then
                ' Criteria with ID_Art 0 apply to every species and are kept alongside the
                ' species-specific ones.
                sb.Append(" AND (tblFFHKBS.ID_Art=" & CStr(ID_Art) & " OR tblFFHKBS.ID_Art=0)")
            End If
            If ID_KBS_IN_SQL.Trim <> "" Then
                ' The text goes verbatim into IN (...), so it must be a comma-separated list of
                ' KBS numbers.
                sb.Append(" AND (tblFFHKBS.ID_KBS IN (" & ID_KBS_IN_SQL & "))")
            End If
            sb.Append(") AND (NOT tblFFHBewertung.Wert_Double IS NULL OR NOT tblFFHBewertung.Wert_Long IS NULL)")
            If IntJahr > 0 Then
                ' Unlike the criteria filter above, the assessment rows are matched on IntJahr,
                ' which is the period end year when Flag_Zeitraum is set.
                sb.Append(" AND Jahr=" & CStr(IntJahr) & " AND Flag_Zeitraum=" & clsGlobalFunctions.FormatBoolean(Flag_Zeitraum, _App.Database.OLEDBConnection))
            End If
            rsData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sb.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            If rsData Is Nothing Then
                Return False
            ElseIf rsData.Tables(0).Rows.Count = 0 Then
                Return True
            End If

            _App.Database.BeginTransaction()

            LastUpdate = FormatDate(Now, _App.Database.OLEDBConnection, False, False)
            ' Turns percentages stored as 1 to 100 into fractions for data type 3, so 45 becomes
            ' 0.45. The rows in rsData were read before this update, so they still hold the old
            ' values, and the loop divides them again for that reason.
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblFFHBewertung SET Wert_Double=Wert_Double/100,Date_Changed=" & LastUpdate & " WHERE ID_KBS IN (SELECT ID_KBS FROM tblFFHKBS WHERE ID_DataType=3) AND Wert_Double > 1 AND Wert_Double <= 100", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            With _Progress
                .MaxValue = rsData.Tables(0).Rows.Count
                .Title = _App.Version.AppTitle
                .Value = 0
                .Refresh()
            End With

            For Each r In rsData.Tables(0).Rows
                If _Progress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Return False
                    Else
                        _Progress.IsCancelClicked = False
                    End If
                End If

                GUID_Bewertung = NZ(r.Item("GUID_Bewertung"), "").ToString
                Bewertung = CInt(NZ(r.Item("Bewertung"), 0))
                ' -1 stands for a missing value, so a stored value of exactly -1 is also treated
                ' as missing.
                dblAWert = CDbl(NZ(r.Item("Wert_Double"), -1))
                intAWert = CInt(NZ(r.Item("Wert_Long"), -1))
                Grenze_A = CDbl(NZ(r.Item("Grenze_A"), 0))
                Grenze_C = CDbl(NZ(r.Item("Grenze_C"), 0))
                ID_DataType = CType(NZ(r.Item("ID_DataType"), 0), clsEnums.eFFHDataType)

                _Progress.PerformStep()

                Bewertung_Neu = Bewertung
                ' A data type matched by no Case falls through and is written back with its
                ' unchanged rating.
                Select Case ID_DataType
                    Case clsEnums.eFFHDataType.DT_Integer
                        If intAWert = -1 Then Continue For
                        Bewertung_Neu = _App.NetObjects.Functions.GetFFHBewertung(intAWert, Grenze_A, Grenze_C)
                        If Bewertung = Bewertung_Neu Then Continue For
                    Case clsEnums.eFFHDataType.DT_Double
                        If dblAWert = -1 Then Continue For
                        Bewertung_Neu = _App.NetObjects.Functions.GetFFHBewertung(dblAWert, Grenze_A, Grenze_C)
                        If Bewertung = Bewertung_Neu Then Continue For
                    Case clsEnums.eFFHDataType.DT_Prozent
                        If dblAWert = -1 Then Continue For
                        ' Clamps the percentage into 0 to 1. A value of 45 becomes 0.45, and 250
                        ' becomes 2.5 and then 1.
                        If dblAWert < 0 Then dblAWert = 0
                        If dblAWert > 1 Then dblAWert = dblAWert / 100
                        If dblAWert > 1 Then dblAWert = 1
                        Bewertung_Neu = _App.NetObjects.Functions.GetFFHBewertung(dblAWert, Grenze_A, Grenze_C)
                        If Bewertung = Bewertung_Neu Then Continue For
                End Select

                LastUpdate = FormatDate(Now, _App.Database.OLEDBConnection, False, False)
                ' Writes the clamped Wert_Double back, or NULL when it was missing, so percentage
                ' rows are stored as fractions from then on.
                SQL = "UPDATE tblFFHBEwertung SET Bewertung=" & CStr(Bewertung_Neu) & ", Wert_Double=" & IIf(dblAWert = -1, "NULL", FormatValue(dblAWert, False, False, "")) & ", Date_Changed=" & LastUpdate & " WHERE GUID_Bewertung=" & FormatGUID(GUID_Bewertung, _App.Database.OLEDBConnection, ",", True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Next

            Return True
        Catch ex As Exception
            _LastExceptionMessage = "DataMaintenance_FFH_Bewertungen: " & ex.Message
            _App.Database.RollbackTransaction()
            Return False
        Finally
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress.Close()
                _Progress = Nothing
            End If

            _App.Database.CommitTransaction()
        End Try
    End Function
    ''' <summary>
    ''' Writes the geometry as WKB into tblGeometrie for one place, together with its centre and
    ''' bounding box. An empty GUID returns False, and a Nothing geometry writes nothing but still
    ''' returns True. It neither begins nor ends a transaction and uses whatever OLEDBTransaction is
    ''' current.
    ''' </summary>
    Public Function Update_Geometry_Orte(ByVal GUID_Ort As String, ByVal oGeometry As DotSpatial.Topology.Geometry, Optional ByVal SQLZusatz As String = "", Optional ByVal SetDateChanged As Boolean = True) As Boolean
        Dim oCentro As DotSpatial.Topology.Coordinate
        Dim sb As New Text.StringBuilder
        Dim LastUpdate As String = ""
        Dim SQL As String = ""
        Try
            If GUID_Ort.Trim = "" Then
                Update_Geometry_Orte = False
                Exit Function
            End If

            If oGeometry IsNot Nothing Then
                ' Refreshes the envelope so that the bounding box read below matches the current
                ' coordinates.
                oGeometry.UpdateEnvelope()
                oCentro = _App.NetObjects.GISFunctions.GetCenterPoint(oGeometry)
                Dim fMin, fMax, fyMin, fyMax As Double
                ' A point's box collapses onto its centre, so its minimum and maximum are equal.
                If TypeOf oGeometry Is DotSpatial.Topology.Point Then
                    fMin = oCentro.X
                    fMax = oCentro.X
                    fyMin = oCentro.Y
                    fyMax = oCentro.Y
                Else
                    fMin = oGeometry.Envelope.Minimum.X
                    fMax = oGeometry.Envelope.Maximum.X
                    fyMin = oGeometry.Envelope.Minimum.Y
                    fyMax = oGeometry.Envelope.Maximum.Y
                End If
                If SetDateChanged = True Then
                    LastUpdate = FormatDate(Now, _App.Database.OLEDBConnection, False, False)
                    SQL = "Date_Changed=" & LastUpdate & ","
                End If
                ' ToString follows the current culture, which may use a decimal comma. Replacing
                ' it yields SQL decimals, so 7,25 becomes 7.25.
                SQL = SQL & "xWGS84=" & oCentro.X.ToString.Replace(",", ".")
                SQL = SQL & ",yWGS84=" & oCentro.Y.ToString.Replace(",", ".")
                SQL = SQL & ",xMinBBox=" & fMin.ToString.Replace(",", ".")
                SQL = SQL & ",xMaxBBox=" & fMax.ToString.Replace(",", ".")
                SQL = SQL & ",yMinBBox=" & fyMin.ToString.Replace(",", ".")
                SQL = SQL & ",yMaxBBox=" & fyMax.ToString.Replace(",", ".")
                ' The extra text follows the last value directly, so it must begin with its own
                ' comma, for example ",Name=Value".
                If SQLZusatz.Trim <> "" Then
                    SQL = SQL & SQLZusatz.Trim
                End If
                ' Passes the binary geometry, the place filter and the built SET fragment to
                ' UpdateTableBinaryItem, which writes them in one call.
                _App.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblGeometrie", "WKB", oGeometry.ToBinary, "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, SQL)
            End If

            Return True
        Catch ex As Exception
            _LastExceptionMessage = "Update_Geometry_Orte: " & ex.Message
            Return False
        End Try
    End Function
End Class
