' Keeps a set of ring GUIDs and applies status changes to their tblRinge rows, such as issuing to
' an observer, returning, marking with usage value 521 or 0, and handing on, plus counting and
' lookup queries. Every database method walks the strings yielded by GUID_Ringe.Querys, puts each
' inside an SQL IN (...) list, and sums the affected or counted rows over all strings. Several
' methods act on GUID_Ringe_Not_Used, which drops the rings that GetUsedRinge finds referenced in
' tblDaten. The Application setter, which the constructor goes through, must run before any other
' member, because it creates the ring collection that all of them read.
Imports System.Text
Imports NORNERIO.Standard.Components

Public Class clsRingverwendung

    Private _App As clsApplication

    Private _GUID_Ringe As clsGUIDCollection


    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' The setter always replaces _GUID_Ringe with a new collection built on the new
            ' application, so rings added earlier are no longer held by this object after
            ' Application is assigned again.
            _App = value
            _GUID_Ringe = New clsGUIDCollection(_App)
        End Set
    End Property


    Public Property GUID_Ringe As clsGUIDCollection
        Get
            Return _GUID_Ringe
        End Get
        Set(value As clsGUIDCollection)
            _GUID_Ringe = value
        End Set
    End Property

    Public ReadOnly Property GUID_Ringe_Not_Used As clsGUIDCollection
        Get
            ' The rings that GetUsedRinge reports are removed from the result of Copy rather than
            ' from _GUID_Ringe, so the stored ring set is left as it was.
            Dim _GUIDs As clsGUIDCollection = _GUID_Ringe.Copy

            ' Ringverwendung 522 (verwendet) entfernen
            For Each _strGUID_Ring As String In GetUsedRinge()
                _GUIDs.Remove(_strGUID_Ring)
            Next

            Return _GUIDs
        End Get
    End Property


    Public Sub New(Application As clsApplication)

        ' Assigning through the property rather than the field makes sure _GUID_Ringe exists
        ' before any method uses it.
        Me.Application = Application


    End Sub


    Public Sub AddRing(GUID_Ring As String)
        GUID_Ringe.Add(GUID_Ring)
    End Sub

    Public Sub RemoveRing(GUID_Ring As String)
        GUID_Ringe.Remove(GUID_Ring)
    End Sub

    Public Sub Clear()
        GUID_Ringe.Clear()
    End Sub

    ' 1 Auschecken (GUID_Beobachter=Beobachter, Date_Ausgabe=Subform_Auschecken_Datum)
#Region "Auschecken"
    Public Function DoAusgabe(GUID_Beobachter As String, Datum As Date) As Integer
        Dim _SQL As New StringBuilder
        Dim intResult As Integer = 0

        ' A blank observer or an empty ring set makes no database call and returns 0.
        If GUID_Beobachter.Trim = "" Then Return 0
        If GUID_Ringe.Count = 0 Then Return 0

        For Each _strGUID_Ring As String In GUID_Ringe.Querys
            _SQL.Clear()
            _SQL.Append("UPDATE tblRinge SET GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ",")
            _SQL.Append("Date_Ausgabe=" & clsGlobalFunctions.FormatDate(Datum, _App.Database.OLEDBConnection, False) & ", Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " ")
            ' Only rings without an observer are issued, so a ring that already has one keeps it.
            ' The IS NULL branch is needed because a NULL usage value does not satisfy <> 521 in
            ' SQL.
            _SQL.Append("WHERE GUID_Beobachter IS NULL AND GUID_Ring IN (" & _strGUID_Ring & ") AND (ID_Ringverwendung <> " & 521 & " OR ID_Ringverwendung IS NULL)")
            intResult += _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _SQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Next

        Return intResult
    End Function
#End Region

    ' 2 Rückgabe (GUID_Beobachter=NULL, Date_Ausgabe=NULL)
#Region "Rückgabe"
    Public Function DoRueckgabe() As Integer
        Dim _SQL As New StringBuilder
        Dim intResult As Integer = 0

        ' The count check looks at the whole set, but the update covers only rings not referenced
        ' in tblDaten, so the result can be 0 even when rings are present.
        If GUID_Ringe.Count = 0 Then Return 0

        For Each _strGUID_Ring As String In GUID_Ringe_Not_Used.Querys
            _SQL.Clear()
            _SQL.Append("UPDATE tblRinge SET GUID_Beobachter=NULL,")
            _SQL.Append("Date_Ausgabe=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " ")
            ' Observer and issue date are both cleared, and rows whose usage value is 521 are left
            ' untouched.
            _SQL.Append("WHERE GUID_Ring IN (" & _strGUID_Ring & ") AND (ID_Ringverwendung <> " & 521 & " OR ID_Ringverwendung IS NULL)")
            intResult += _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _SQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Next

        Return intResult
    End Function
#End Region

    ' 3 Verloren Melden (tblRinge.ID_Ringverwendung=521)
#Region "Verloren-Melden"
    Public Function DoVerloren() As Integer
        Dim _SQL As New StringBuilder
        Dim intResult As Integer = 0

        If GUID_Ringe.Count = 0 Then Return 0

        For Each _strGUID_Ring As String In GUID_Ringe_Not_Used.Querys
            _SQL.Clear()
            _SQL.Append("UPDATE tblRinge SET ID_Ringverwendung=" & 521 & ", Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " ")
            ' Rows already at 521 are excluded, so the returned count includes only rows that this
            ' call actually changed.
            _SQL.Append("WHERE GUID_Ring IN (" & _strGUID_Ring & ") AND (ID_Ringverwendung <> " & 521 & " OR ID_Ringverwendung IS NULL)")
            intResult += _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _SQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Next

        Return intResult
    End Function
#End Region

    ' 4 Gefunden (tblRinge.ID_Ringverwendung=0)
#Region "Gefunden"
    Public Function DoGefunden() As Integer
        Dim _SQL As New StringBuilder
        Dim intResult As Integer = 0

        If GUID_Ringe.Count = 0 Then Return 0

        For Each _strGUID_Ring As String In GUID_Ringe_Not_Used.Querys
            _SQL.Clear()
            _SQL.Append("UPDATE tblRinge SET ID_Ringverwendung=0, Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " ")
            ' No filter on the usage value applies here, so any not-referenced ring in the set is
            ' reset to 0, including rows at 521 or 522.
            _SQL.Append("WHERE GUID_Ring IN (" & _strGUID_Ring & ")")
            intResult += _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _SQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Next

        Return intResult
    End Function
#End Region

    Public Function CountUsedRinge() As Integer
        Dim intResult As Integer = 0
        Dim _SQL As New StringBuilder

        If GUID_Ringe.Count = 0 Then Return 0

        For Each _strGUID_Ring As String In GUID_Ringe.Querys
            _SQL.Clear()
            ' This counts every ring in the set with usage value 522, including rings referenced
            ' in tblDaten, unlike the update methods that use GUID_Ringe_Not_Used.
            _SQL.Append("GUID_Ring IN (" & _strGUID_Ring & ") AND ID_Ringverwendung IN (522)")
            intResult += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRinge", _SQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Next

        Return intResult
    End Function

    ' 5 Ringserie für neuen Beobachter checken (tblRinge.GUID_Beobachter=Beobachter, tblRinge.Date_Ausgabe=Subform_Auschecken_Datum)
    ' ...und Funddaterentitäten anpassen
    '    - tblDaten.GUID_Beobachter=tblRinge.GUID_Beobachter_Neu 
    '    wenn: tblDaten.GUID_Beobachter_Alt IN (tblRinge.GUID_Beobachter_Alt)
    '    AND 
    '    WENN Ringserie in Unterformular  <- wird jetzt nicht mehr geprüft (ab V7664),
    '    weil auch Einzelringe weitergegeben werden müssen


#Region "Weitergabe"


    Public Function DoWeitergabe(GUID_Beobachter_New As String, Datum As Date, UpdateUsedRinge As Boolean) As Integer
        Dim _SQL As New StringBuilder
        Dim intResult As Integer = 0

        ' As in DoAusgabe, a blank new observer or an empty ring set returns 0 without touching
        ' the database.
        If GUID_Beobachter_New.Trim = "" Then Return 0
        If GUID_Ringe.Count = 0 Then Return 0

        ' Entferne alle Ringe aus der Liste, sodass hinzugefügte Ringe überstimmt werden

        If UpdateUsedRinge = False Then
            For Each GUID_Ring As String In GUID_Ringe_Not_Used.Querys

                _SQL.Clear()
                ' GUID_Beobachter_Alt is assigned before GUID_Beobachter, so it receives the
                ' previous observer whether the database evaluates the SET list from the old row
                ' values or from left to right.
                _SQL.Append("UPDATE tblRinge SET GUID_Beobachter_Alt=GUID_Beobachter, GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter_New, _App.Database.OLEDBConnection, ",", True) & ", ")
                _SQL.Append("Date_Ausgabe=" & clsGlobalFunctions.FormatDate(Datum, _App.Database.OLEDBConnection, False) & ", Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " ")
                ' IN (0) does not match a NULL usage value, so the IS NULL branch lets rings
                ' with no usage value be handed on as well.
                _SQL.Append("WHERE GUID_Ring IN (" & GUID_Ring & ") AND (ID_Ringverwendung IN (0) OR ID_Ringverwendung IS NULL)")
                intResult += _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _SQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Next

        Else

            ' With UpdateUsedRinge set, every ring in the set is handed on, including rings
            ' referenced in tblDaten and rings with usage value 522, and matching tblDaten rows
            ' are moved to the new observer as well.
            For Each GUID_Ring As String In GUID_Ringe.Querys

                _SQL.Clear()
                _SQL.Append("UPDATE tblRinge SET GUID_Beobachter_Alt=GUID_Beobachter, GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter_New, _App.Database.OLEDBConnection, ",", True) & ", ")
                _SQL.Append("Date_Ausgabe=" & clsGlobalFunctions.FormatDate(Datum, _App.Database.OLEDBConnection, False) & ", Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " ")
                ' Rings at 521 are excluded here, and this is the only place where 522 rows are
                ' handed on.
                _SQL.Append("WHERE GUID_Ring IN (" & GUID_Ring & ") AND (ID_Ringverwendung IN (0,522) OR ID_Ringverwendung IS NULL)")
                intResult += _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _SQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                _SQL.Clear()
                _SQL.Append("UPDATE tblDaten SET GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter_New, _App.Database.OLEDBConnection, ",", True) & ", ")
                _SQL.Append("Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " ")
                _SQL.Append("WHERE ")
                _SQL.Append("RingnummerText IN (")
                ' The subquery rebuilds the text of each ring number in the form Zentrale, space,
                ' Ringserie, space, Ringnummer. For example, values X, AB and 123 give "X AB 123",
                ' which must equal tblDaten.RingnummerText. The first update changes neither
                ' GUID_Ring nor ID_Ringverwendung, so this subquery selects the same rings.
                _SQL.Append("SELECT tblRingserien.Zentrale + ' ' + tblRingserien.Ringserie + ' ' + tblRinge.Ringnummer FROM tblRinge ")
                _SQL.Append("INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie ")
                _SQL.Append("WHERE GUID_Ring IN (" & GUID_Ring & ") AND (ID_Ringverwendung IN (0,522) OR ID_Ringverwendung IS NULL)")

                _SQL.Append(") AND ID_FundTyp=540")

                ' This statement runs through _App.Database.Execute, and its affected rows are not
                ' added to intResult, so the return value counts only tblRinge rows.
                _App.Database.Execute(_SQL.ToString)

            Next

        End If
        ' When UpdateUsedRinge is False, tblDaten is never changed.
        Return intResult
    End Function
#End Region


    Public Function GetUsedRinge() As List(Of String)
        Dim _usedRinge As New List(Of String)
        Dim _sqlDs As DataSet
        Dim _sql As New StringBuilder
        For Each _strGUID_Ring As String In GUID_Ringe.Querys
            _sql.Clear()

            _sql.Append("SELECT DISTINCT GUID_Ring AS GUID_Ring FROM tblDaten ")
            _sql.Append("INNER JOIN (")
            _sql.Append("SELECT tblRinge.GUID_Ring, tblRinge.Ringnummer, tblRingserien.Zentrale, tblRingserien.Ringserie FROM tblRinge ")
            _sql.Append("INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie) A ")
            ' A ring counts as used when some tblDaten row matches it on Zentrale, Ringserie and
            ' Ringnummer together. DISTINCT stops several matching rows from listing the same ring
            ' twice within one string from Querys.
            _sql.Append("ON tblDaten.Zentrale = A.Zentrale AND tblDaten.Ringserie = A.Ringserie and tblDaten.Ringnummer = A.Ringnummer ")
            _sql.Append("WHERE GUID_Ring IN (" & _strGUID_Ring & ")")


            _sqlDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _sql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            For Each _drUsedRinge As DataRow In _sqlDs.Tables(0).Rows
                ' NZ turns a NULL GUID into an empty string, so each row adds one string to the
                ' list.
                _usedRinge.Add(clsGlobalFunctions.NZ(_drUsedRinge.Item("GUID_Ring"), "").ToString)
            Next
        Next
        Return _usedRinge
    End Function

End Class
