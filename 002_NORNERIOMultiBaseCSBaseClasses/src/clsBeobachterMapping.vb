' Represents one row of tblBeobachterMapping, which links an observer to a parent observer,
' together with both observers' display names. Once the mapping has a GUID it is fixed: the two
' observer setters ignore new values, and Store returns without writing, so changing a link means
' Delete and a new object. Assigning GUID_Mapping loads the row and both names through a double
' join on tblBeobachter. On a new object, assigning the observer GUIDs looks the names up in the
' in-memory data instead. Store reuses an existing mapping for the same pair rather than inserting
' a duplicate.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsBeobachterMapping

    Private _GUID_Mapping As String = ""
    Private _GUID_Beobachter As String = ""
    Private _GUID_ParentBeobachter As String = ""
    Private _Beobachter As String = ""
    Private _ParentBeobachter As String = ""

    Public Property Application As clsApplication

    Public Property GUID_Mapping As String
        Get
            Return FormatGUID_Std(_GUID_Mapping)
        End Get
        Set(value As String)
            If GUID_Equal(value, GUID_Mapping) Then Exit Property
            _GUID_Mapping = value
            ReadFromDatabase()
        End Set
    End Property

    Public Property GUID_Beobachter As String
        Get
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            If GUID_Equal(value, GUID_Beobachter) Then Exit Property
            If Not GUID_Empty(GUID_Mapping) Then Exit Property
            _GUID_Beobachter = value
            ' The display name comes from Application.NetObjects.MemoryData in German, so
            ' Application must be set before this setter is used.
            _Beobachter = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, _GUID_Beobachter, clsEnums.eSprache.German)
        End Set
    End Property

    Public Property GUID_ParentBeobachter As String
        Get
            Return FormatGUID_Std(_GUID_ParentBeobachter)
        End Get
        Set(value As String)
            If GUID_Equal(value, GUID_ParentBeobachter) Then Exit Property
            If Not GUID_Empty(GUID_Mapping) Then Exit Property
            _GUID_ParentBeobachter = value
            ' Same in-memory lookup as for the observer; the name is not read from the database
            ' here.
            _ParentBeobachter = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, _GUID_ParentBeobachter, clsEnums.eSprache.German)
        End Set
    End Property

    Public ReadOnly Property Beobachter As String
        Get
            Return _Beobachter
        End Get
    End Property

    Public ReadOnly Property ParentBeobachter As String
        Get
            Return _ParentBeobachter
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

    Public Sub New(Application As clsApplication, GUID_Mapping As String)
        Me.Application = Application
        Me.GUID_Mapping = GUID_Mapping
    End Sub

    ''' <summary>
    ''' Setting the key this way skips loading. It still locks the observer setters and makes Store
    ''' return True without writing.
    ''' </summary>
    Public Sub SetGUIDMapping(GUID_Mapping As String)
        _GUID_Mapping = GUID_Mapping
    End Sub

    ''' <summary>
    ''' Fills all five fields at once without a database read or name lookup, so the names are kept
    ''' exactly as passed.
    ''' </summary>
    Public Sub SetData(GUID_Mapping As String, GUID_Beobachter As String, GUID_ParentBeobachter As String, Beobachter As String, ParentBeobachter As String)
        _GUID_Mapping = GUID_Mapping
        _GUID_Beobachter = GUID_Beobachter
        _GUID_ParentBeobachter = GUID_ParentBeobachter
        _Beobachter = Beobachter
        _ParentBeobachter = ParentBeobachter

    End Sub

    ''' <summary>
    ''' Both joins are INNER JOINs on two aliases of tblBeobachter. A mapping whose observer or
    ''' parent observer row is missing therefore returns no row, and the object keeps the requested
    ''' key with empty fields.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim SQLCmd As New Text.StringBuilder

        ClearData()
        If GUID_Empty(GUID_Mapping) Then Exit Sub

        SQLCmd.Append("SELECT tblBeobachterMapping.GUID_Mapping AS GUID_Mapping, tblBeobachterMapping.GUID_Beobachter AS GUID_Beobachter, tblBeobachterMapping.GUID_ParentBeobachter AS GUID_ParentBeobachter, ")
        SQLCmd.Append("tblBeobachter.Beobachter AS Beobachter, tblParentBeobachter.Beobachter AS ParentBeobachter ")
        SQLCmd.Append("FROM tblBeobachterMapping ")
        SQLCmd.Append("INNER JOIN tblBeobachter tblBeobachter ON tblBeobachterMapping.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
        SQLCmd.Append("INNER JOIN tblBeobachter tblParentBeobachter ON tblBeobachterMapping.GUID_ParentBeobachter = tblParentBeobachter.GUID_Beobachter ")
        SQLCmd.Append("WHERE tblBeobachterMapping.GUID_Mapping=" & FormatGUID(GUID_Mapping, Application.Database.OLEDBConnection, ",", True))

        Dim ds As DataSet = Application.Database.GetDataset(SQLCmd.ToString)

        If ds Is Nothing Then Exit Sub
        If ds.Tables(0).Rows.Count = 0 Then Exit Sub

        Dim dr As DataRow = ds.Tables(0).Rows(0)

        _GUID_Mapping = NZ(dr("GUID_Mapping"), "")
        _GUID_Beobachter = NZ(dr("GUID_Beobachter"), "")
        _GUID_ParentBeobachter = NZ(dr("GUID_ParentBeobachter"), "")
        _Beobachter = NZ(dr("Beobachter"), "")
        _ParentBeobachter = NZ(dr("ParentBeobachter"), "")

        dr = Nothing

    End Sub

    ''' <summary>
    ''' Leaves _GUID_Mapping untouched; Delete blanks it separately after calling this.
    ''' </summary>
    Private Sub ClearData()
        _GUID_Beobachter = ""
        _GUID_ParentBeobachter = ""
        _Beobachter = ""
        _ParentBeobachter = ""
    End Sub

    ''' <summary>
    ''' Returns False only when either observer GUID is missing, and True on every other path. These
    ''' include an already-set key, where nothing is written, and an insert whose result is not
    ''' checked.
    ''' </summary>
    Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim SQLCmd As New Text.StringBuilder
        Dim strMapping As String

        If GUID_Empty(GUID_Beobachter) Then Return False
        If GUID_Empty(GUID_ParentBeobachter) Then Return False
        If Not GUID_Empty(GUID_Mapping) Then Return True

        SQLCmd.Clear()
        ' The lookup is directional: observer A with parent B does not match a row holding
        ' observer B with parent A.
        SQLCmd.Append("SELECT GUID_Mapping FROM tblBeobachterMapping WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND GUID_ParentBeobachter=" & FormatGUID(GUID_ParentBeobachter, Application.Database.OLEDBConnection, ",", True))
        strMapping = NZ(Application.Database.ExecuteScalar(SQLCmd.ToString), "").ToString
        ' An existing row for the same pair is adopted by taking over its GUID, so no duplicate is
        ' inserted and the change date is not touched.
        If Not strMapping.Trim = "" Then
            _GUID_Mapping = strMapping

            Return True

        Else

            ' The key was found empty above, so a new GUID is generated here.
            If GUID_Empty(_GUID_Mapping) Then _GUID_Mapping = Guid.NewGuid.ToString

            SQLCmd.Clear()
            SQLCmd.Append("INSERT INTO tblBeobachterMapping (GUID_Mapping,GUID_Beobachter,GUID_ParentBeobachter) VALUES (")
            SQLCmd.Append(FormatGUID(_GUID_Mapping, Application.Database.OLEDBConnection, ",", True) & "," & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & ",")
            SQLCmd.Append(FormatGUID(GUID_ParentBeobachter, Application.Database.OLEDBConnection, ",", True) & ")")
            Application.Database.Execute(SQLCmd.ToString)

            If UpdateChangeDate Then
                SQLCmd.Clear()
                ' Only the child observer's change date is stamped, and only when tblLockStatus
                ' has no entry for it with ID_Entity=3 and ID_Locktype>0.
                SQLCmd.Append("UPDATE tblBeobachter SET Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)")
                Application.Database.Execute(SQLCmd.ToString)
            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Always returns True. The change-date update runs before ClearData because it needs
    ''' GUID_Beobachter, and the key is blanked last so the observer setters accept values again.
    ''' </summary>
    Public Function Delete(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim SQLCmd As New Text.StringBuilder

        If GUID_Empty(GUID_Mapping) Then Return True

        SQLCmd.Clear()
        SQLCmd.Append("DELETE FROM tblBeobachterMapping WHERE GUID_Mapping=" & FormatGUID(GUID_Mapping, Application.Database.OLEDBConnection, ",", True))
        Application.Database.Execute(SQLCmd.ToString)

        If UpdateChangeDate Then
            SQLCmd.Clear()
            SQLCmd.Append("UPDATE tblBeobachter SET Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)")
            Application.Database.Execute(SQLCmd.ToString)
        End If

        ClearData()
        _GUID_Mapping = ""
        Return True

    End Function

End Class
