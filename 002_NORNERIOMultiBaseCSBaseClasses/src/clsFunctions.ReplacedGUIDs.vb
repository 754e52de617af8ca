' Maps GUIDs of deleted records to the GUIDs that replace them, across six tables: tblAtlas,
' tblBeobachter, tblHerkunft, tblSammlung, tblGeometrie and tblRegionen. GetGUIDsReplaced reads
' each table's deleted rows that have a replacement and collects them into one dictionary, keyed
' by the old GUID in standard form. GetValidGUID takes one GUID and one table and follows the
' replacement links step by step until no deleted row points further, then returns the last GUID
' in standard form. Both go through Application.Database and FormatGUID_Std, share no state and
' can be called in either order.
Imports System.Data.OleDb
Imports System.Windows.Forms

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Classes.clsStatic
Imports NORNERIO.Standard.Forms.Controls
Imports NORNERIO.Standard.PDF
Imports NORNERIO.MultiBaseCS.Access
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Web


Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.DXErrorProvider
Imports NORNERIO.MultiBaseCS.Calendar
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsFunctions

#Region "Partial: Functions_GUID"
#Region "Replaced GUIDs"
    ''' <summary>
    ''' Provides a dictionary of all deleted GUIDs (GUID of Atlas, Beobachter, Herkunft, Sammlung, Ort und Region)
    ''' with their GUID of replaced GUID (= matching GUID).
    ''' </summary>
    Public Function GetGUIDsReplaced(ByVal Application As clsApplication) As System.Collections.Generic.Dictionary(Of String, String)
        ' One dictionary serves all six tables, so keys from different tables share one key space;
        ' tables are read in the order Atlas, Beobachter, Herkunft, Sammlung, Ort, Region, and a
        ' GUID seen in an earlier table keeps that table's mapping.
        Dim oGUIDsReplaced As New System.Collections.Generic.Dictionary(Of String, String)
        Dim oData As DataSet
        Dim sGUID As String
        Dim sGUIDReplaced As String

        ' Only rows flagged as deleted and having a non-NULL GUID_Replace are read; the aliases
        ' keep the column names that the loop below reads by name.
        oData = Application.Database.GetDataset("SELECT GUID_Atlas AS GUID_Atlas, GUID_Replace AS GUID_Replace" _
                                                & " FROM tblAtlas" _
                                                & " WHERE Flag_Deleted=1 AND NOT GUID_Replace IS NULL")
        For Each oRow As DataRow In oData.Tables(0).Rows
            ' NZ turns a DBNull column into "" so ToString and Trim do not fail; a blank or
            ' whitespace-only GUID skips the row.
            sGUID = NZ(oRow.Item("GUID_Atlas"), "").ToString()
            If sGUID.Trim() = "" Then
                'Do nothing
            Else
                ' Both GUIDs are brought to FormatGUID_Std's form so keys and values compare as
                ' the same text whatever form the database returned them in.
                sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)
                sGUIDReplaced = NZ(oRow.Item("GUID_Replace"), "").ToString()
                ' The SQL filter excludes NULL only, so a replacement that is empty or only
                ' whitespace can still arrive here and is skipped without adding an entry.
                If sGUIDReplaced.Trim() = "" Then
                    Continue For
                End If
                sGUIDReplaced = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUIDReplaced)
                ' Dictionary.Add throws on a duplicate key, so a GUID that is already present
                ' keeps its first replacement and later rows for it are ignored.
                If oGUIDsReplaced.ContainsKey(sGUID) = False Then
                    oGUIDsReplaced.Add(sGUID, sGUIDReplaced)
                End If
            End If
        Next oRow
        ' Same collection step for tblBeobachter, keyed by GUID_Beobachter.
        oData = Application.Database.GetDataset("SELECT GUID_Beobachter AS GUID_Beobachter, GUID_Replace AS GUID_Replace" _
                                                & " FROM tblBeobachter" _
                                                & " WHERE Flag_Deleted=1 AND NOT GUID_Replace IS NULL")
        For Each oRow As DataRow In oData.Tables(0).Rows
            sGUID = NZ(oRow.Item("GUID_Beobachter"), "").ToString()
            If sGUID.Trim() = "" Then
                'Do nothing
            Else
                sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)
                sGUIDReplaced = NZ(oRow.Item("GUID_Replace"), "").ToString()
                If sGUIDReplaced.Trim() = "" Then
                    Continue For
                End If
                sGUIDReplaced = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUIDReplaced)
                If oGUIDsReplaced.ContainsKey(sGUID) = False Then
                    oGUIDsReplaced.Add(sGUID, sGUIDReplaced)
                End If
            End If
        Next oRow
        ' Same collection step for tblHerkunft, keyed by GUID_Herkunft.
        oData = Application.Database.GetDataset("SELECT GUID_Herkunft AS GUID_Herkunft, GUID_Replace AS GUID_Replace" _
                                                & " FROM tblHerkunft" _
                                                & " WHERE Flag_Deleted=1 AND NOT GUID_Replace IS NULL")
        For Each oRow As DataRow In oData.Tables(0).Rows
            sGUID = NZ(oRow.Item("GUID_Herkunft"), "").ToString()
            If sGUID.Trim() = "" Then
                'Do nothing
            Else
                sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)
                sGUIDReplaced = NZ(oRow.Item("GUID_Replace"), "").ToString()
                If sGUIDReplaced.Trim() = "" Then
                    Continue For
                End If
                sGUIDReplaced = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUIDReplaced)
                If oGUIDsReplaced.ContainsKey(sGUID) = False Then
                    oGUIDsReplaced.Add(sGUID, sGUIDReplaced)
                End If
            End If
        Next oRow
        ' Same collection step for tblSammlung, keyed by GUID_Sammlung.
        oData = Application.Database.GetDataset("SELECT GUID_Sammlung AS GUID_Sammlung, GUID_Replace AS GUID_Replace" _
                                                & " FROM tblSammlung" _
                                                & " WHERE Flag_Deleted=1 AND NOT GUID_Replace IS NULL")
        For Each oRow As DataRow In oData.Tables(0).Rows
            sGUID = NZ(oRow.Item("GUID_Sammlung"), "").ToString()
            If sGUID.Trim() = "" Then
                'Do nothing
            Else
                sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)
                sGUIDReplaced = NZ(oRow.Item("GUID_Replace"), "").ToString()
                If sGUIDReplaced.Trim() = "" Then
                    Continue For
                End If
                sGUIDReplaced = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUIDReplaced)
                If oGUIDsReplaced.ContainsKey(sGUID) = False Then
                    oGUIDsReplaced.Add(sGUID, sGUIDReplaced)
                End If
            End If
        Next
        ' Places are read from tblGeometrie, whose key column is GUID_Ort rather than a column
        ' named after the table.
        oData = Application.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, GUID_Replace AS GUID_Replace" _
                                                & " FROM tblGeometrie" _
                                                & " WHERE Flag_Deleted=1 AND NOT GUID_Replace IS NULL")
        For Each oRow As DataRow In oData.Tables(0).Rows
            sGUID = NZ(oRow.Item("GUID_Ort"), "").ToString()
            If sGUID.Trim() = "" Then
                'Do nothing
            Else
                sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)
                sGUIDReplaced = NZ(oRow.Item("GUID_Replace"), "").ToString()
                If sGUIDReplaced.Trim() = "" Then
                    Continue For
                End If
                sGUIDReplaced = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUIDReplaced)
                If oGUIDsReplaced.ContainsKey(sGUID) = False Then
                    oGUIDsReplaced.Add(sGUID, sGUIDReplaced)
                End If
            End If
        Next
        ' Regions come from tblRegionen, keyed by GUID_Region.
        oData = Application.Database.GetDataset("SELECT GUID_Region AS GUID_Region, GUID_Replace AS GUID_Replace" _
                                                & " FROM tblRegionen" _
                                                & " WHERE Flag_Deleted=1 AND NOT GUID_Replace IS NULL")
        For Each oRow As DataRow In oData.Tables(0).Rows
            sGUID = NZ(oRow.Item("GUID_Region"), "").ToString()
            If sGUID.Trim() = "" Then
                'Do nothing
            Else
                sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)
                sGUIDReplaced = NZ(oRow.Item("GUID_Replace"), "").ToString()
                If sGUIDReplaced.Trim() = "" Then
                    Continue For
                End If
                sGUIDReplaced = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUIDReplaced)
                If oGUIDsReplaced.ContainsKey(sGUID) = False Then
                    oGUIDsReplaced.Add(sGUID, sGUIDReplaced)
                End If
            End If
        Next
        ' Disposes the DataSet held from the last query, the tblRegionen one, before the result is
        ' returned.
        If Not oData Is Nothing Then oData.Dispose() : oData = Nothing

        ' Assigning to the function name sets the return value; the dictionary is empty when no
        ' table has a deleted row with a usable replacement.
        GetGUIDsReplaced = oGUIDsReplaced
    End Function

    ''' <summary>
    ''' Returns the valid, not replaced GUID of the passed GUID.
    ''' </summary>
    Public Function GetValidGUID(ByVal Application As clsApplication, ByVal oTable As clsTables.eTables, ByVal GUID As String) As String
        ' Holds the GUID_Replace read in each step of the chain walk; "" means no deleted row
        ' matched.
        Dim sGUID As String
        ' The table decides which table and key column are searched; an enum value not listed here
        ' falls through to the final Return without any lookup.
        Select Case oTable
            Case clsTables.eTables.tblGeometrie
                ' Walks a replacement chain, for example A deleted and replaced by B, B deleted
                ' and replaced by C, C not deleted: the first lookup yields B, the second yields
                ' C, the third finds no deleted row for C, so FormatGUID_Std(C) is returned.
                Do While True
                    ' Only rows with Flag_Deleted=1 are followed, so a row that is not deleted
                    ' ends the chain even if its GUID_Replace is set; NZ turns a missing row or
                    ' NULL into "".
                    sGUID = NZ(Application.Database.DLookup("GUID_Replace", "tblGeometrie" _
                                                        , "Flag_Deleted=1 AND GUID_Ort=" + FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True)), "").ToString
                    ' GUID_Empty decides that the chain has ended; the GUID returned is the
                    ' current one, which earlier steps may already have replaced.
                    If GUID_Empty(sGUID) Then
                        'No replaced GUID found
                        Return FormatGUID_Std(GUID)
                    Else
                        'Replaced GUID found: overwrite GUID and try again
                        GUID = sGUID
                    End If
                Loop
            ' Same chain walk for tblHerkunft, matching on GUID_Herkunft.
            Case clsTables.eTables.tblHerkunft
                Do While True
                    ' Each step builds a new criteria string from FormatGUID's output for the
                    ' current GUID and connection, so one database lookup runs per link.
                    sGUID = NZ(Application.Database.DLookup("GUID_Replace", "tblHerkunft" _
                                                        , "Flag_Deleted=1 AND GUID_Herkunft=" + FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True)), "").ToString
                    If GUID_Empty(sGUID) Then
                        'No replaced GUID found
                        Return FormatGUID_Std(GUID)
                    Else
                        'Replaced GUID found: overwrite GUID and try again
                        GUID = sGUID
                    End If
                Loop
            ' Same chain walk for tblBeobachter, matching on GUID_Beobachter.
            Case clsTables.eTables.tblBeobachter
                Do While True
                    sGUID = NZ(Application.Database.DLookup("GUID_Replace", "tblBeobachter" _
                                                        , "Flag_Deleted=1 AND GUID_Beobachter=" + FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True)), "").ToString
                    If GUID_Empty(sGUID) Then
                        'No replaced GUID found
                        Return FormatGUID_Std(GUID)
                    Else
                        'Replaced GUID found: overwrite GUID and try again
                        GUID = sGUID
                    End If
                Loop
            ' Same chain walk for tblSammlung, matching on GUID_Sammlung.
            Case clsTables.eTables.tblSammlung
                Do While True
                    sGUID = NZ(Application.Database.DLookup("GUID_Replace", "tblSammlung" _
                                                        , "Flag_Deleted=1 AND GUID_Sammlung=" + FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True)), "").ToString
                    If GUID_Empty(sGUID) Then
                        'No replaced GUID found
                        Return FormatGUID_Std(GUID)
                    Else
                        'Replaced GUID found: overwrite GUID and try again
                        GUID = sGUID
                    End If
                Loop
            ' Same chain walk for tblAtlas, matching on GUID_Atlas.
            Case clsTables.eTables.tblAtlas
                Do While True
                    sGUID = NZ(Application.Database.DLookup("GUID_Replace", "tblAtlas" _
                                                        , "Flag_Deleted=1 AND GUID_Atlas=" + FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True)), "").ToString
                    If GUID_Empty(sGUID) Then
                        'No replaced GUID found
                        Return FormatGUID_Std(GUID)
                    Else
                        'Replaced GUID found: overwrite GUID and try again
                        GUID = sGUID
                    End If
                Loop
            ' Same chain walk for tblRegionen, matching on GUID_Region.
            Case clsTables.eTables.tblRegionen
                Do While True
                    sGUID = NZ(Application.Database.DLookup("GUID_Replace", "tblRegionen" _
                                                        , "Flag_Deleted=1 AND GUID_Region=" + FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True)), "").ToString
                    If GUID_Empty(sGUID) Then
                        'No replaced GUID found
                        Return FormatGUID_Std(GUID)
                    Else
                        'Replaced GUID found: overwrite GUID and try again
                        GUID = sGUID
                    End If
                Loop
        End Select
        ' Reached only for tables without a case above; the passed GUID is returned in standard
        ' form without any lookup.
        Return FormatGUID_Std(GUID)
    End Function
#End Region
#End Region

End Class
