' Loads rows of tblBriefe joined with their type, user, data, observer and ring alias records,
' then fills in derived display values on each row. The Dataset property builds this on first read
' and caches it. Setting MaxItems, WhereClause or Application calls Reset, which disposes the
' cache so the next read runs the query again. FillDataset applies the row limit in a form that
' depends on the DBMS: TOP for SQL Server variants, ROWNUM in the WHERE for Oracle, and LIMIT for
' MySQL. After loading, each row may get a file path, alias text appended to its type, and an
' addressee built from the observer's name parts.
Option Strict Off
Option Explicit On 

Imports System.Data.Common
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsBriefeList
    Private _App As clsApplication
    Private _Functions As clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' Zero or negative means no row limit; only a positive value adds a DBMS-specific limit to the
    ''' query.
    ''' </summary>
    Private _MaxItems As Integer = 0
    ''' <summary>
    ''' Kept trimmed and inserted verbatim into the SQL, so it must be valid SQL for the connected
    ''' DBMS.
    ''' </summary>
    Private _WhereClause As String = ""
    Private _Dataset As DataSet = Nothing

    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            ' Created once from the _App current at first access; a later Application assignment
            ' does not replace it.
            If _Functions Is Nothing Then
                _Functions = New clsBirdBaseFunctions(_App)
            End If

            Return (_Functions)
        End Get
    End Property

    Public Property MaxItems As Integer
        Get
            Return (_MaxItems)
        End Get
        Set(value As Integer)
            ' Assigning the current value keeps the cached DataSet instead of forcing a reload.
            If value = _MaxItems Then Exit Property

            _MaxItems = value
            Reset()
        End Set
    End Property


    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            Reset()
        End Set
    End Property

    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' Whitespace around the value is ignored, so "  x " after "x" keeps the cache.
            If value.Trim = _WhereClause.Trim Then Exit Property

            _WhereClause = value.Trim
            Reset()
        End Set
    End Property

    Public ReadOnly Property Dataset As DataSet
        Get
            ' First read after construction or Reset runs the query; later reads return the same
            ' object.
            If _Dataset Is Nothing Then
                FillDataset()
            End If

            Return _Dataset
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        _App = Application
        Reset()
    End Sub

    ''' <summary>
    ''' Clears only the cached data; MaxItems, WhereClause and Application keep their values.
    ''' </summary>
    Public Sub Reset()
        If _Dataset IsNot Nothing Then
            _Dataset.Dispose()
        End If

        _Dataset = Nothing
    End Sub

    Private Sub FillDataset()
        Dim sSql As New Text.StringBuilder
        Dim sbWhere As New Text.StringBuilder
        Dim sFolder As String
        Dim sFile As String
        Dim rRow As DataRow

        sSql.Append("SELECT ")

        ' With MaxItems 50 on SQL Server this yields "SELECT TOP 50 ..."; Oracle and MySQL get
        ' their limit further down.
        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                    sSql.Append("TOP " & _MaxItems & " ")
            End Select
        End If

        sSql.Append("tblBriefe.Date_Druck AS Date_Druck, tblBriefe.Aktenzeichen AS Aktenzeichen, tblBriefe.FileName AS FileName, tblBriefe.FolderName AS FolderName, ")
        ' The empty Dateipfad column is a placeholder that the loop below fills for rows whose
        ' file exists on disk.
        sSql.Append("tblBriefe.Adressat AS Adressat, '' AS Dateipfad, tblBriefe.ID_Brieftyp AS ID_Brieftyp, tblBriefe.GUID_Beobachter AS GUID_Beobachter, tblBriefe.GUID_Daten AS GUID_Daten, ")
        sSql.Append("tblDaten.GUID_Beobachter AS GUID_Beobachter_Daten, tblBeobachter.ID_Adressierung AS ID_Adressierung, tblBeobachter.GUID_VerweisBeobachter AS GUID_VerweisBeobachter, ")
        sSql.Append("tblBeobachter.ID_Personentyp AS ID_Personentyp, tblBeobachter.Beobachter AS Adressat_Beobachter, tblBeobachter.Vorname AS Vorname, tblBeobachter.Nachname AS Nachname, tblBeobachter.ID_Anrede AS ID_Anrede, ")
        sSql.Append("tblUserRefList.ItemValue AS Brieftyp, tblUser.UserName AS UserName, tblRingnummerAlias.ARNText AS Alias_RingnummerText ")
        sSql.Append("FROM tblBriefe ")
        sSql.Append("INNER JOIN tblUserRefList ON tblBriefe.ID_Brieftyp = tblUserRefList.ID_URef ")
        sSql.Append("LEFT OUTER JOIN tblUser ON tblBriefe.GUID_User = tblUser.GUID_User ")
        sSql.Append("LEFT OUTER JOIN tblDaten ON tblBriefe.GUID_Daten = tblDaten.GUID_Daten ")
        sSql.Append("LEFT OUTER JOIN tblBeobachter ON tblBriefe.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
        sSql.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblBriefe.GUID_RingnummerAlias = tblRingnummerAlias.GUID_RingnummerAlias ")

        ' Parentheses keep an OR in the caller's clause from binding with the Oracle limit: "A OR
        ' B" becomes "(A OR B) AND ROWNUM <= 50".
        If _WhereClause.Trim <> "" Then
            sbWhere.Append("(" & _WhereClause & ")")
        End If

        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    If sbWhere.Length > 0 Then
                        sbWhere.Append(" AND ")
                    End If

                    sbWhere.Append("ROWNUM <= " & MaxItems)
            End Select
        End If

        If sbWhere.Length > 0 Then
            sSql.Append(" WHERE " & sbWhere.ToString)
        End If

        sSql.Append(" ORDER BY ID_Brieftyp, Date_Druck DESC")

        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eMySQL
                    sSql.Append(" LIMIT " & MaxItems)
            End Select
        End If

        _Dataset = _App.Database.GetDataset(sSql.ToString)
        ' A trailing backslash is ensured so appending FolderName forms a valid path.
        sFolder = _App.System.BirdBase_BasisFolder_Briefe

        If Not sFolder.EndsWith("\") Then
            sFolder &= "\"
        End If

        ' Rows are only edited, never removed, so iteration order does not affect the result.
        For i As Integer = _Dataset.Tables(0).Rows.Count - 1 To 0 Step -1
            rRow = _Dataset.Tables(0).Rows(i)

            ' Needs both FolderName and FileName non-blank; otherwise, or if the file is missing,
            ' Dateipfad stays empty. Example: base "C:\B", folder "2020", file "a.doc" gives
            ' "C:\B\2020\a.doc".
            If Standard.Components.clsGlobalFunctions.NZ(rRow.Item("FolderName"), "").ToString.Trim <> "" And Standard.Components.clsGlobalFunctions.NZ(rRow.Item("FileName"), "").ToString.Trim <> "" Then
                sFile = sFolder & Standard.Components.clsGlobalFunctions.NZ(rRow.Item("FolderName"), "")

                If Not sFile.EndsWith("\") Then
                    sFile &= "\"
                End If

                sFile &= Standard.Components.clsGlobalFunctions.NZ(rRow.Item("FileName"), "")

                If IO.File.Exists(sFile) Then
                    rRow.Item("Dateipfad") = sFile
                End If
            End If

            ' Brieftyp "X" with alias text "123" becomes "X (123)".
            If Standard.Components.clsGlobalFunctions.NZ(rRow.Item("Alias_RingnummerText"), "").ToString.Trim <> "" Then
                rRow.Item("Brieftyp") = Standard.Components.clsGlobalFunctions.NZ(rRow.Item("Brieftyp"), "") & " (" & Standard.Components.clsGlobalFunctions.NZ(rRow.Item("Alias_RingnummerText"), "").ToString.Trim & ")"
            End If

            ' Applies only when the row has no Adressat of its own but the observer has a
            ' Beobachter value; sFile is reused here as a buffer for the name.
            If Standard.Components.clsGlobalFunctions.NZ(rRow.Item("Adressat"), "").ToString.Trim = "" And Standard.Components.clsGlobalFunctions.NZ(rRow.Item("Adressat_Beobachter"), "").ToString.Trim <> "" Then
                sFile = Standard.Components.clsGlobalFunctions.NZ(rRow.Item("Nachname"), "").Trim

                If Standard.Components.clsGlobalFunctions.NZ(rRow.Item("Vorname"), "").Trim <> "" Then
                    sFile = Standard.Components.clsGlobalFunctions.NZ(rRow.Item("Vorname"), "").Trim & " " & sFile
                End If

                ' A NULL or zero ID_Anrede skips the salutation; otherwise its German text is
                ' looked up and prefixed, giving "Anrede Vorname Nachname".
                If Standard.Components.clsGlobalFunctions.NZ(rRow.Item("ID_Anrede"), 0).ToString <> "0" Then
                    sFile = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CInt(Standard.Components.clsGlobalFunctions.NZ(rRow.Item("ID_Anrede"), 0)), clsEnums.eSprache.German) & " " & sFile
                End If

                ' If every name part was blank, the observer's Beobachter text is used as the
                ' addressee instead.
                If sFile.Trim <> "" Then
                    rRow.Item("Adressat") = sFile.Trim
                Else
                    rRow.Item("Adressat") = rRow.Item("Adressat_Beobachter")
                End If
            End If
        Next i
    End Sub

End Class
