' Exposes the eTables enumeration as an indexable table catalog and filters that catalog into
' reference-table and delete-data lists. No clsTable is stored: every lookup builds a fresh one.
' Integer positions follow the order of Enum.GetValues, which sorts by underlying value, and every
' counting and list property walks that same range. Trigger and trigger-procedure records each
' carry their own table version. clsTriggerProcedures fills its list in the constructor with
' PostgreSQL trigger function bodies: two that clear derived geometry rows when coordinates
' change, and a pair per GUID column that reject changes to locked items.
Option Strict On
Option Explicit On

Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses

Namespace NORNERIO.MultiBaseCS.Tables
Partial Public Class clsTables

    ''' <summary>
    ''' TableVersion returns this value, while each procedure added below carries its own version,
    ''' 318.
    ''' </summary>
    Public Const cTableVersion As Integer = 430
    Public Const cIsCloudDB As Boolean = False


    Public ReadOnly Property TableVersion As Integer
        Get
            Return cTableVersion
        End Get
    End Property

    ''' <summary>
    ''' A position outside 0 to Count-1 returns Nothing instead of throwing. A position is not an
    ''' enum value: if the enum has values 0, 5 and 9, Table(1) builds the table for value 5.
    ''' </summary>
    Default Public ReadOnly Property Table(ByVal Index As Integer) As clsTable
        Get

            If Index > Me.Count - 1 Then Return Nothing
            If Index < 0 Then Return Nothing

            Dim arr() As eTables = CType([Enum].GetValues(GetType(eTables)), eTables())
            Dim tmpVal As Integer = CInt(arr.GetValue(Index))

            Return New clsTable(CType(tmpVal, eTables))
        End Get
    End Property

    ''' <summary>
    ''' Builds the table directly from the enum value with no range check, so an undefined value is
    ''' passed on to clsTable unchanged.
    ''' </summary>
    Default Public ReadOnly Property Table(ByVal Index As eTables) As clsTable
        Get

            Return New clsTable(Index)

        End Get
    End Property

    ''' <summary>
    ''' Both names are lowercased and trimmed, so " TBLDATEN " matches "tblDaten". The first match
    ''' in enum order wins, and Nothing is returned when none matches.
    ''' </summary>
    Public ReadOnly Property TableByName(ByVal TableName As String) As clsTable
        Get
            Dim Table As clsTable

            For Each eTable As eTables In CType([Enum].GetValues(GetType(eTables)), eTables())
                Table = New clsTable(eTable)
                If Table.TableName.ToLower.Trim = TableName.ToLower.Trim Then Return Table
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get

            Return [Enum].GetValues(GetType(eTables)).Length

        End Get
    End Property

    Public ReadOnly Property CountReferenceTables As Integer

        Get
            Dim i As Integer = 0

            For index As Integer = 0 To Me.Count - 1
                ' Each Table(index) call builds a new clsTable, so a full scan creates Count
                ' objects.
                If Me.Table(index).IsReferenzDBTable Then i += 1
            Next index

            Return i

        End Get
    End Property


    Public ReadOnly Property EditReferenceTables As List(Of String)
        Get
            Dim lstEditReferenceTables As New List(Of String)

            For index As Integer = 0 To Me.Count - 1
                ' A table is listed only when it is both a reference table and flagged as
                ' editable.
                If Not Me.Table(index).IsReferenzDBTable Then Continue For
                If Not Me.Table(index).CanEditReferenzData Then Continue For

                lstEditReferenceTables.Add(Me.Table(index).TableName)

            Next index

            Return lstEditReferenceTables


        End Get
    End Property
    ''' <summary>
    ''' Counts the non-reference tables not flagged EscapeDeleteData whose IsDeleteFirst equals the
    ''' argument. Calling it with True and then False splits those tables into two disjoint groups.
    ''' It applies the same three filters as DeleteDataTables, so it equals that list's Count.
    ''' </summary>
    Public ReadOnly Property CountDeleteDataTables(IsDeleteFirst As Boolean) As Integer

        Get
            Dim i As Integer = 0

            For index As Integer = 0 To Me.Count - 1
                If Me.Table(index).IsReferenzDBTable Then Continue For
                If Me.Table(index).EscapeDeleteData Then Continue For
                If IsDeleteFirst <> Me.Table(index).IsDeleteFirst Then Continue For

                i += 1
            Next index

            Return i

        End Get
    End Property


    Public ReadOnly Property DeleteDataTables(IsDeleteFirst As Boolean) As List(Of String)
        Get

            Dim lstDeleteDataTables As New List(Of String)

            For index As Integer = 0 To Me.Count - 1
                If Me.Table(index).IsReferenzDBTable Then Continue For
                If Me.Table(index).EscapeDeleteData Then Continue For
                If IsDeleteFirst <> Me.Table(index).IsDeleteFirst Then Continue For

                lstDeleteDataTables.Add(Me.Table(index).TableName)

            Next index

            Return lstDeleteDataTables

        End Get
    End Property

End Class


Public Class clsTrigger
    Public Property Name As String = ""
    Public Property TableName As String = ""
    Public Property SQLStatement As String = ""
    Public Property DBMS As eDBMS = eDBMS.eUnbekannt
    Public Property IsDeleteTriggerOnCheck As Boolean = False

    ''' <summary>
    ''' Read-only from outside, so the constructor assigns the backing field.
    ''' </summary>
    Public ReadOnly Property TableVersion As Integer = 0

    ''' <summary>
    ''' The read-only TableVersion is set through its backing field _TableVersion. An omitted DBMS
    ''' arrives as the enum's zero value and replaces the eDBMS.eUnbekannt initializer.
    ''' IsDeleteTriggerOnCheck is not set here and stays False.
    ''' </summary>
    Public Sub New(TableVersion As Integer, ByVal Name As String, ByVal TableName As String, ByVal SQLStatement As String, Optional DBMS As eDBMS = Nothing)
        Me._TableVersion = TableVersion
        Me.Name = Name
        Me.TableName = TableName
        Me.SQLStatement = SQLStatement
        Me.DBMS = DBMS

    End Sub

End Class


Public Class clsTriggerProcedure

    Public Property DBMS As eDBMS = eDBMS.eUnbekannt
    Public Property Name As String = ""
    Public Property TriggerProcedureSQL As String = ""
    Public Property DeclareSQL As String = ""
    Public ReadOnly Property TableVersion As Integer = 0

    ''' <summary>
    ''' DeclareSQL is not set here and stays an empty string.
    ''' </summary>
    Public Sub New(TableVersion As Integer, ByVal Name As String, ByVal TriggerProcedureSQL As String, Optional DBMS As eDBMS = Nothing)
        Me._TableVersion = TableVersion
        Me.Name = Name
        Me.TriggerProcedureSQL = TriggerProcedureSQL
        Me.DBMS = DBMS

    End Sub

End Class

Public Class clsTriggerProcedures
    ''' <summary>
    ''' Public, so callers can change the list directly, bypassing the indexer's range check.
    ''' </summary>
    Public _TriggerProcedures As New List(Of clsTriggerProcedure)
    Public Sub New()
        Dim sb As New StringBuilder
        Dim ColumnNames As New List(Of String)

        _TriggerProcedures.Clear()
        sb.Clear()

        ' Only the PL/pgSQL body is stored, with no function header. It relies on the trigger
        ' variables TG_OP, OLD and NEW. When any of the four columns changes, the record's
        ' geometry and region rows are deleted. RETURN NEW lets the update go ahead.
        sb.Append("IF TG_OP = 'UPDATE' THEN ")
        sb.Append("IF OLD.xWGS84 != NEW.xWGS84 OR OLD.yWGS84 != NEW.yWGS84 OR OLD.ID_Herausgabegenauigkeit != NEW.ID_Herausgabegenauigkeit OR OLD.ID_Toleranz != NEW.ID_Toleranz THEN ")
        sb.Append("DELETE FROM tblDatenGeometrie WHERE tblDatenGeometrie.GUID_Daten=NEW.GUID_Daten; ")
        sb.Append("DELETE FROM tblDatenRegionen WHERE tblDatenRegionen.GUID_Daten=NEW.GUID_Daten; ")
        sb.Append("END IF; END IF; RETURN NEW;")
        _TriggerProcedures.Add(New clsTriggerProcedure(318, "MBCS_Update_Coords_Daten", sb.ToString, eDBMS.ePostGreSQL))

        sb.Clear()
        sb.Append("IF TG_OP = 'UPDATE' THEN ")
        ' Same pattern for a location: a changed WKB value removes that location's rows in
        ' tblGeometrieGeometrie.
        sb.Append("IF OLD.WKB != NEW.WKB THEN ")
        sb.Append("DELETE FROM tblGeometrieGeometrie WHERE tblGeometrieGeometrie.GUID_Ort=NEW.GUID_Ort; ")
        sb.Append("END IF; END IF; RETURN NEW;")
        _TriggerProcedures.Add(New clsTriggerProcedure(318, "MBCS_Update_Coords_Geometrie", sb.ToString, eDBMS.ePostGreSQL))


        ' Each of these four columns yields two procedures, for a total of 2 + 4 × 2 = 10 entries.
        ' For example, GUID_Ort gives MBCS_LockStatus_New_GUID_Ort and
        ' MBCS_LockStatus_Old_GUID_Ort.
        ColumnNames.Clear()
        ColumnNames.Add("GUID_Daten")
        ColumnNames.Add("GUID_Ort")
        ColumnNames.Add("GUID_Herkunft")
        ColumnNames.Add("GUID_Beobachter")

        For Each ColumnName In ColumnNames
            sb.Clear()
            ' The New variant checks the incoming row and returns NEW. If tblLockStatus has no row
            ' for the item, the subquery yields NULL, the test is not true, and the change passes.
            sb.Append("IF (SELECT ID_LockType FROM tblLockStatus WHERE tblLockStatus.GUID_Item = NEW." & ColumnName & ") > 0 THEN ")
            sb.Append("RAISE EXCEPTION 'Datensatz im Änderungsschutz';")
            sb.Append("END IF; RETURN NEW;")
            _TriggerProcedures.Add(New clsTriggerProcedure(318, "MBCS_LockStatus_New_" & ColumnName, sb.ToString, eDBMS.ePostGreSQL))

            sb.Clear()
            ' The Old variant checks the existing row and returns OLD, so it also suits operations
            ' where NEW does not exist.
            sb.Append("IF (SELECT ID_LockType FROM tblLockStatus WHERE tblLockStatus.GUID_Item = OLD." & ColumnName & ") > 0 THEN ")
            sb.Append("RAISE EXCEPTION 'Datensatz im Änderungsschutz';")
            sb.Append("END IF; RETURN OLD;")
            _TriggerProcedures.Add(New clsTriggerProcedure(318, "MBCS_LockStatus_Old_" & ColumnName, sb.ToString, eDBMS.ePostGreSQL))

        Next

    End Sub

    ''' <summary>
    ''' Applies the same range guard as clsTables, so valid positions are 0 to 9 after construction.
    ''' </summary>
    Default Public ReadOnly Property TriggerProcedure(Index As Integer) As clsTriggerProcedure
        Get

            If Index > Me.Count - 1 Then Return Nothing
            If Index < 0 Then Return Nothing

            Return _TriggerProcedures(Index)

        End Get
    End Property


    Public ReadOnly Property Count As Integer
        Get

            Return _TriggerProcedures.Count

        End Get
    End Property

End Class

End Namespace
