' Builds selection lists of GUIDs and IDs from the database for the partial clsFunctions class.
' The location and region methods walk parent/child links in tblGeometrie and tblRegionen one
' level at a time. Each level's parent GUIDs are batched into IN lists bounded by the database's
' MaxQueryLength. The string variants convert through StringToGUIDList and GUIDListToString around
' the list variants. Other methods load every ID_Daten or GUID_Daten from tblDaten with a per-DBMS
' column conversion, or turn observation lists into GUID or integer selections while reporting a
' shared ID_Art.
#Region "Imports"
Imports System.Data.OleDb
Imports Oracle.ManagedDataAccess.Client
Imports Oracle.ManagedDataAccess.Types
Imports System.Text
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports NORNERIO.MultiBaseCS.Tables.CStruct
Imports System.Net.Http
Imports Newtonsoft.Json
Imports NORNERIO.Standard.Components

#End Region


Partial Public Class clsFunctions

#Region "Function"

#Region "Functions for Selection-Lists"

    ''' <summary>
    ''' Returns, as a comma-separated string of standard-formatted GUIDs, those GUIDs gathered from
    ''' GetChildOrte whose non-deleted children in tblGeometrie have no children of their own.
    ''' </summary>
    Public Function GetLastChildParentsOrte(GUIDsParent As String, Application As clsApplication, Optional IncludeDisabled As Boolean = False) As String
        Dim oSB As New StringBuilder
        Dim oGUID() As String
        Dim oQuery As String
        Dim oCurrentGUID As String
        Dim oData As DataSet = Nothing
        Dim nChilds As Integer
        Dim oFilter As String = ""

        ' The clause starts with " AND (" because it is appended to the end of both the outer
        ' WHERE clause and the counting subquery. It drops rows whose ID_Verwendung is -2 or lower
        ' but keeps rows where it is NULL.
        If Not IncludeDisabled Then
            oFilter = " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)"
        End If

        oCurrentGUID = GUIDsParent

        ' Each result of GetChildOrte, trimmed, becomes the input of the next call, and every
        ' non-empty result is appended to the collection. The loop ends only when a call returns
        ' an empty string, so the collected text can span several levels.
        Do
            oCurrentGUID = GetChildOrte(oCurrentGUID, Application, "", IncludeDisabled).Trim

            If oCurrentGUID <> "" Then
                If oSB.ToString = "" Then
                    oSB.Append(oCurrentGUID)
                Else
                    oSB.Append("," & oCurrentGUID)
                End If
            End If
        Loop Until oCurrentGUID = ""

        ' The collected text is split on commas so each GUID can be tested separately. The builder
        ' is cleared so it can be reused for the result.
        oGUID = oSB.ToString.Split(",")

        oSB.Clear()

        For Each GUID As String In oGUID
            ' Selects the non-deleted children of this GUID, and for each child counts its own
            ' non-deleted children as Childs. The same ID_Verwendung filter is applied at both
            ' levels.
            oQuery = "SELECT GUID_Ort AS GUID_Ort, (SELECT COUNT(*) FROM tblGeometrie WHERE tblGeometrie.Flag_Deleted=0 AND GUID_Parent=A.GUID_Ort" & oFilter & ") AS Childs FROM tblGeometrie A WHERE Flag_Deleted=0 AND GUID_Parent=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True) & oFilter
            oData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, oQuery, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

            ' The counter is reset for every GUID, because it sums the Childs values over all
            ' returned child rows.
            nChilds = 0

            For Each oRow As DataRow In oData.Tables(0).Rows
                ' NZ turns a NULL count into 0, so a missing value cannot make a GUID look like it
                ' has grandchildren.
                nChilds += Standard.Components.clsGlobalFunctions.NZ(oRow("Childs"), 0)
            Next

            ' A GUID is kept when none of its children have children, and this includes a GUID
            ' with no children at all. For example, children with counts 3 and 0 give 3 and the
            ' GUID is dropped, while counts 0 and 0 give 0 and it is kept.
            If nChilds = 0 Then

                If oSB.ToString = "" Then
                    oSB.Append(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID))
                Else
                    oSB.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID))
                End If

            End If

        Next

        oData?.Dispose()
        oData = Nothing

        Return oSB.ToString
    End Function

    ''' <summary>
    ''' String wrapper around GetChildParentsRegionenList. It parses the comma-separated input into
    ''' a fresh list, which the list method then consumes, and joins the result again in standard
    ''' GUID format.
    ''' </summary>
    Public Function GetChildParentsRegionen(GUIDsParent As String, Application As clsApplication, Optional sFilter As String = "", Optional OnlyParentsWithChilds As Boolean = True, Optional SearchRecursiv As Boolean = False) As String
        Dim oGUIDList As List(Of String)

        oGUIDList = StringToGUIDList(GUIDsParent)
        oGUIDList = GetChildParentsRegionenList(oGUIDList, Application, sFilter, OnlyParentsWithChilds, SearchRecursiv)

        Return GUIDListToString(oGUIDList)
    End Function

    ''' <summary>
    ''' String wrapper around GetChildParentsOrteList. It works the same way as the region wrapper
    ''' and adds the IncludeDisabled switch.
    ''' </summary>
    Public Function GetChildParentsOrte(GUIDsParent As String, Application As clsApplication, Optional sFilter As String = "", Optional IncludeDisabled As Boolean = False, Optional OnlyParentsWithChilds As Boolean = True, Optional SearchRecursiv As Boolean = False) As String
        Dim oGUIDList As List(Of String)

        oGUIDList = StringToGUIDList(GUIDsParent)
        oGUIDList = GetChildParentsOrteList(oGUIDList, Application, sFilter, IncludeDisabled, OnlyParentsWithChilds, SearchRecursiv)

        Return GUIDListToString(oGUIDList)
    End Function

    ''' <summary>
    ''' Collects the GUIDs of visible, non-deleted group regions below the given parents. Without
    ''' SearchRecursiv it stops after one level; with it, each level's results become the next
    ''' level's parents. The input GUIDs themselves are not part of the result unless they turn up
    ''' as children.
    ''' </summary>
    Public Function GetChildParentsRegionenList(oGUIDsParent As List(Of String), Application As clsApplication, Optional sFilter As String = "", Optional OnlyParentsWithChilds As Boolean = True, Optional SearchRecursiv As Boolean = False) As List(Of String)
        Dim oSB2 As New StringBuilder
        Dim oSB As New StringBuilder
        Dim oData As DataSet = Nothing
        Dim oGUIDs As List(Of String)
        Dim oList As List(Of String) = New List(Of String)
        Dim oListParents As List(Of String) = New List(Of String)
        Dim sGUID As String

        ' The caller's list is used directly as the work queue and is emptied at the end of the
        ' first level, so callers that still need it must pass a copy.
        oGUIDs = oGUIDsParent

        ' Each pass of this loop handles one level of the hierarchy, and the loop ends once a
        ' level leaves no parents to search.
        Do Until oGUIDs.Count = 0

            oSB2.Clear()
            oSB.Clear()

            ' oList holds only the GUIDs found at the current level, while oListParents
            ' accumulates the result across all levels.
            oList.Clear()

            For n = 0 To oGUIDs.Count - 1

                If oSB2.Length > 0 Then
                    oSB2.Append(",")
                End If

                oSB2.Append(Standard.Components.clsGlobalFunctions.FormatGUID(oGUIDs(n), Application.Database.OLEDBConnection, ",", True))

                ' A query is flushed when the IN list reaches MaxQueryLength or the last parent
                ' has been added. For example, with a limit of 100 and formatted GUIDs of 38
                ' characters, the first flush comes after the third GUID, when the list holds
                ' 38+1+38+1+38 = 116 characters.
                If oSB2.Length >= Application.Database.MaxQueryLength Or (n = oGUIDs.Count - 1) Then

                    oSB.Append("SELECT GUID_Region AS GUID_Region FROM tblRegionen A WHERE GUID_Parent IN (" & oSB2.ToString & ") ")
                    oSB.Append("AND Flag_Deleted=0 AND Flag_Visible=1 AND Flag_Group=1 ")

                    ' sFilter is inserted into the SQL verbatim inside parentheses, so it must be
                    ' a valid condition on the tblRegionen columns of alias A.
                    If sFilter.Trim <> "" Then
                        oSB.Append("AND (" & sFilter & ")")
                    End If

                    ' The child-count subquery counts every row that has this parent, without the
                    ' deleted or visible flags. Deleted or hidden children therefore still qualify
                    ' a region as a parent.
                    If OnlyParentsWithChilds Then
                        oSB.Append("AND ((SELECT COUNT(*) FROM tblRegionen WHERE GUID_Parent=A.GUID_Region) > 0) ")
                    End If

                    oData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, oSB.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                    For Each oRow As DataRow In oData.Tables(0).Rows

                        ' Rows with a NULL or empty GUID are skipped before formatting, so they
                        ' never reach either list.
                        If Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Region"), "").ToString = "" Then
                            Continue For
                        End If

                        ' Normalising with FormatGUID_Std lets the Contains checks below treat
                        ' GUIDs written in different formats as duplicates.
                        sGUID = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Region"), "").ToString)

                        ' Duplicates are suppressed separately in each list, because the same
                        ' region can be reached from several parents in one level or across
                        ' levels.
                        If Not oList.Contains(sGUID) Then
                            oList.Add(sGUID)
                        End If

                        If Not oListParents.Contains(sGUID) Then
                            oListParents.Add(sGUID)
                        End If
                    Next

                    ' Both builders are cleared after each flush, so the next batch starts a new
                    ' IN list and a new statement.
                    oSB2.Clear()
                    oSB.Clear()

                End If

            Next

            ' Clearing the queue ends the search unless the recursive step refills it with this
            ' level's results.
            oGUIDs.Clear()

            ' Every GUID found at this level becomes a parent for the next level, including GUIDs
            ' already present in oListParents.
            If SearchRecursiv Then
                For Each sGUID In oList
                    oGUIDs.Add(sGUID)
                Next
            End If
        Loop

        oData?.Dispose()
        oData = Nothing

        Return oListParents
    End Function

    ''' <summary>
    ''' Works like GetChildParentsRegionenList but on tblGeometrie and GUID_Ort. Unless
    ''' IncludeDisabled is set, it also excludes locations whose ID_Verwendung is -2 or lower.
    ''' </summary>
    Public Function GetChildParentsOrteList(oGUIDsParent As List(Of String), Application As clsApplication, Optional sFilter As String = "", Optional IncludeDisabled As Boolean = False, Optional OnlyParentsWithChilds As Boolean = True, Optional SearchRecursiv As Boolean = False) As List(Of String)
        Dim oSB2 As New StringBuilder
        Dim oSB As New StringBuilder
        Dim oData As DataSet = Nothing
        Dim oGUIDs As List(Of String)
        Dim oList As List(Of String) = New List(Of String)
        Dim oListParents As List(Of String) = New List(Of String)
        Dim sGUID As String
        Dim oFilter As String = ""

        oGUIDs = oGUIDsParent

        ' Unlike GetLastChildParentsOrte, this filter has no leading AND, because the AND and the
        ' parentheses are added when the query is built.
        If Not IncludeDisabled Then
            oFilter = " ID_Verwendung > -2 OR ID_Verwendung IS NULL"
        End If

        Do Until oGUIDs.Count = 0

            oSB2.Clear()
            oSB.Clear()

            oList.Clear()

            For n = 0 To oGUIDs.Count - 1

                If oSB2.Length > 0 Then
                    oSB2.Append(",")
                End If

                oSB2.Append(Standard.Components.clsGlobalFunctions.FormatGUID(oGUIDs(n), Application.Database.OLEDBConnection, ",", True))

                If oSB2.Length >= Application.Database.MaxQueryLength Or (n = oGUIDs.Count - 1) Then

                    oSB.Append("SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie A WHERE GUID_Parent IN (" & oSB2.ToString & ") ")
                    oSB.Append("AND Flag_Visible=1 AND Flag_Group=1 AND Flag_Deleted=0 ")

                    If sFilter.Trim <> "" Then
                        oSB.Append("AND (" & sFilter & ")")
                    End If

                    If OnlyParentsWithChilds Then
                        ' The counting subquery here does not apply Flag_Deleted or the
                        ' ID_Verwendung filter to the children it counts.
                        oSB.Append("AND ((SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Parent=A.GUID_Ort) > 0) ")
                    End If

                    ' The parentheses keep the OR inside the filter. Without them, a NULL
                    ' ID_Verwendung row would satisfy the whole WHERE clause regardless of parent,
                    ' flags or sFilter.
                    If oFilter.Trim <> "" Then
                        oSB.Append("AND (" & oFilter & ")")
                    End If

                    oData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, oSB.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                    For Each oRow As DataRow In oData.Tables(0).Rows

                        If Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Ort"), "").ToString = "" Then
                            Continue For
                        End If

                        sGUID = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Ort"), "").ToString)

                        If Not oList.Contains(sGUID) Then
                            oList.Add(sGUID)
                        End If

                        If Not oListParents.Contains(sGUID) Then
                            oListParents.Add(sGUID)
                        End If
                    Next

                    oSB2.Clear()
                    oSB.Clear()

                End If

            Next

            oGUIDs.Clear()

            If SearchRecursiv Then
                For Each sGUID In oList
                    oGUIDs.Add(sGUID)
                Next
            End If
        Loop

        oData?.Dispose()
        oData = Nothing

        Return oListParents
    End Function

#End Region

    ''' <summary>
    ''' Funktion verarbeitet alle in der Database vorhandenen Daten und gibt deren IDs als Liste zurück.
    ''' </summary>
    Public Function AllIDsToListOfInteger(Application As clsApplication, Optional Progress As Standard.Components.Forms.frmProgress = Nothing) As List(Of Integer)
        ' The list is created before the DBMS switch, so the early returns for a missing DataSet
        ' or one without tables give an empty list and not Nothing.
        Dim oListOfIntegerToReturn As List(Of Integer) = Nothing
        Dim oListOfIntegerOriginal As List(Of Long) = Nothing
        Dim oAllData As DataSet = Nothing
        Dim n As Integer = 0

        oListOfIntegerToReturn = New List(Of Integer)

        ' Every branch runs the same query on the OLE DB connection. They differ only in how the
        ' ID column is read, and only the fallback branch reports progress or can be cancelled.
        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Daten AS ID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oListOfIntegerToReturn
                If oAllData.Tables.Count = 0 Then Return oListOfIntegerToReturn

                ' Field(Of Integer) reads the column as a non-nullable Integer, so it depends on
                ' every ID_Daten being a non-null value of that type.
                oListOfIntegerToReturn = (From r As DataRow In oAllData.Tables(0) Select r.Field(Of Integer)("ID_Daten")).ToList

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Daten AS ID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oListOfIntegerToReturn
                If oAllData.Tables.Count = 0 Then Return oListOfIntegerToReturn

                oListOfIntegerOriginal = New List(Of Long)
                ' On Oracle the column is read as Long and narrowed with Convert.ToInt32, which
                ' throws OverflowException for values outside the Integer range.
                oListOfIntegerOriginal = (From r As DataRow In oAllData.Tables(0) Select r.Field(Of Long)("ID_Daten")).ToList
                oListOfIntegerToReturn = oListOfIntegerOriginal.ConvertAll(Of Integer)(AddressOf Convert.ToInt32).ToList

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Daten AS ID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oListOfIntegerToReturn
                If oAllData.Tables.Count = 0 Then Return oListOfIntegerToReturn

                oListOfIntegerToReturn = (From r As DataRow In oAllData.Tables(0) Select r.Field(Of Integer)("ID_Daten")).ToList

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Daten AS ID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oListOfIntegerToReturn
                If oAllData.Tables.Count = 0 Then Return oListOfIntegerToReturn

                oListOfIntegerToReturn = (From r As DataRow In oAllData.Tables(0) Select r.Field(Of Integer)("ID_Daten")).ToList

            Case Else

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Daten AS ID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oListOfIntegerToReturn
                If oAllData.Tables.Count = 0 Then Return oListOfIntegerToReturn

                ' The fallback reads row by row, and NZ maps a NULL ID to 0.
                For Each oAllDataRow As DataRow In oAllData.Tables(0).Rows
                    oListOfIntegerToReturn.Add(Standard.Components.clsGlobalFunctions.NZ(oAllDataRow("ID_Daten"), 0))
                    If Progress IsNot Nothing Then
                        Progress.PerformStep()
                        n = n + 1
                        ' With n reset after passing 200, DoEvents runs once every 201 rows, which
                        ' keeps the progress form responsive without yielding on every row.
                        If n > 200 Then
                            System.Windows.Forms.Application.DoEvents()
                            n = 0
                        End If
                        ' A cancel click asks for confirmation. Answering No clears the flag so
                        ' the loop continues, and the same click is not reported again on the next
                        ' row.
                        If Progress.IsCancelClicked Then
                            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", "MultiBaseCS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' Returning Nothing rather than a partial list marks a cancelled
                                ' run, so callers must check for Nothing in addition to an empty
                                ' list.
                                Return Nothing
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                    End If
                Next

        End Select

        oAllData?.Dispose()
        oAllData = Nothing

        Return oListOfIntegerToReturn
    End Function

    ''' <summary>
    ''' Funktion verarbeitet alle in der Database vorhandenen Daten und gibt diese als clsGUIDCollection zurück
    ''' </summary>
    Public Function AllGUIDsToGUIDCollection(Application As clsApplication, Optional Progress As Standard.Components.Forms.frmProgress = Nothing) As clsGUIDCollection
        Dim oGUIDCollectionToReturn As clsGUIDCollection = Nothing
        Dim oAllData As DataSet = Nothing
        Dim n As Integer = 0

        ' The collection exists before any query, so a missing DataSet or one without tables
        ' yields an empty collection rather than Nothing.
        oGUIDCollectionToReturn = New clsGUIDCollection(Application)

        ' Each branch converts GUID_Daten to text in the SQL itself, because the rows are read
        ' back with Field(Of String). Access uses CStr and SQL Server and MySQL cast to
        ' varchar(36). Oracle and the fallback select the column unchanged.
        Select Case Application.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT CStr(GUID_Daten) AS GUID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oGUIDCollectionToReturn
                If oAllData.Tables.Count = 0 Then Return oGUIDCollectionToReturn

                ' The whole GUIDs list is replaced by the query result rather than added to entry
                ' by entry.
                oGUIDCollectionToReturn.GUIDs = (From r As DataRow In oAllData.Tables(0) Select r.Field(Of String)("GUID_Daten")).ToList

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oGUIDCollectionToReturn
                If oAllData.Tables.Count = 0 Then Return oGUIDCollectionToReturn

                oGUIDCollectionToReturn.GUIDs = (From r As DataRow In oAllData.Tables(0) Select r.Field(Of String)("GUID_Daten")).ToList()

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT CAST(GUID_Daten AS varchar(36)) AS GUID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oGUIDCollectionToReturn
                If oAllData.Tables.Count = 0 Then Return oGUIDCollectionToReturn

                oGUIDCollectionToReturn.GUIDs = (From r As DataRow In oAllData.Tables(0) Select r.Field(Of String)("GUID_Daten")).ToList

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT CAST(GUID_Daten AS varchar(36)) AS GUID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oGUIDCollectionToReturn
                If oAllData.Tables.Count = 0 Then Return oGUIDCollectionToReturn

                oGUIDCollectionToReturn.GUIDs = (From r As DataRow In oAllData.Tables(0) Select r.Field(Of String)("GUID_Daten")).ToList

            Case Else

                oAllData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                If oAllData Is Nothing Then Return oGUIDCollectionToReturn
                If oAllData.Tables.Count = 0 Then Return oGUIDCollectionToReturn

                For Each oAllDataRow As DataRow In oAllData.Tables(0).Rows
                    ' A NULL GUID_Daten is passed as an empty string. As in AllIDsToListOfInteger,
                    ' only this fallback branch reports progress and can be cancelled, and
                    ' cancelling returns Nothing.
                    oGUIDCollectionToReturn.AddWithoutCheck(Standard.Components.clsGlobalFunctions.NZ(oAllDataRow("GUID_Daten"), "").ToString)
                    If Progress IsNot Nothing Then
                        Progress.PerformStep()
                        n = n + 1
                        If n > 200 Then
                            System.Windows.Forms.Application.DoEvents()
                            n = 0
                        End If
                        If Progress.IsCancelClicked Then
                            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", "MultiBaseCS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Return Nothing
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                    End If
                Next
        End Select

        oAllData?.Dispose()
        oAllData = Nothing

        Return oGUIDCollectionToReturn
    End Function

    ''' <summary>
    ''' Funktion gibt eine GUIDCollection zu gefilterten Beobachtungen zurück.
    ''' </summary>
    Public Function BeobachtungDataToGUIDCollection(Application As clsApplication, oBeobachtungen As List(Of clsBeobachtungData), Optional ByRef nArt As Integer = 0) As clsGUIDCollection
        Dim oGUIDCollectionToReturn As clsGUIDCollection = Nothing
        Dim n_Art As Integer = -1

        oGUIDCollectionToReturn = New clsGUIDCollection(Application)

        ' The collection's GUIDs come from each observation's ToString, in the order of the input
        ' list.
        oGUIDCollectionToReturn.GUIDs = (From e In oBeobachtungen Select s = e.ToString).ToList

        ' nArt reports the ID_Art shared by all observations. The -1 start value marks that no
        ' entry has been seen yet, and the first differing value sets 0 and stops the scan. For
        ' example, types 5, 5, 7 give 0, types 5, 5 give 5, and an empty list gives -1.
        For Each oBeobachtung As clsBeobachtungData In oBeobachtungen
            If n_Art = -1 Then
                'erster Eintrag
                n_Art = oBeobachtung.ID_Art
            Else
                If n_Art <> oBeobachtung.ID_Art Then
                    n_Art = 0
                    Exit For
                End If
            End If
        Next

        ' nArt is ByRef, so the caller receives the shared type alongside the collection.
        nArt = n_Art

        Return oGUIDCollectionToReturn
    End Function

    ''' <summary>
    ''' Funktion gibt eine IDWliste zu gefilterten Beobachtungen zurück.
    ''' </summary>
    Public Function BeobachtungDataToIDList(Application As clsApplication, oBeobachtungen As List(Of clsBeobachtungData), Optional ByRef nArt As Integer = 0) As List(Of Integer)
        ' The list created here is replaced by the projection on the next statement.
        Dim oIDListToReturn As List(Of Integer) = New List(Of Integer)
        Dim n_Art As Integer = -1

        ' The IDs come from each observation's ToInteger, in input order. nArt is then worked out
        ' exactly as in BeobachtungDataToGUIDCollection.
        oIDListToReturn = (From e In oBeobachtungen Select e.ToInteger).ToList

        For Each oBeobachtung As clsBeobachtungData In oBeobachtungen
            If n_Art = -1 Then
                'erster Eintrag
                n_Art = oBeobachtung.ID_Art
            Else
                If n_Art <> oBeobachtung.ID_Art Then
                    n_Art = 0
                    Exit For
                End If
            End If
        Next

        nArt = n_Art

        Return oIDListToReturn
    End Function

    ''' <summary>
    ''' Joins the list into a comma-separated string, formatting each entry with FormatGUID_Std. An
    ''' empty list gives an empty string, and the string wrappers above use it to return their list
    ''' results.
    ''' </summary>
    Public Function GUIDListToString(oList As List(Of String)) As String
        Dim oSB As New StringBuilder

        For Each sGUID As String In oList
            ' A comma is added only once the builder already holds text, so the result has no
            ' leading or trailing separator.
            If oSB.Length > 0 Then
                oSB.Append(",")
            End If
            oSB.Append(Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID))
        Next

        Return oSB.ToString
    End Function

#End Region

End Class
