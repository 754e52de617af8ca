' Manages the detail values stored in tblDetails for one tblDaten record, identified by
' _GUID_Daten. FillData loads the record's ID_Daten, ID_Art and ID_Kategorie on first use.
' FillDatasetDetails loads the detail rows into a cached DataSet, which Count, Item, HasItem and
' the GetDatasetWert functions read. Setting the application or GUID calls Reset, which clears
' both caches so the next read queries again. Add and SetValue write through clsDetail objects and
' then drop the cached DataSet so later reads see the new rows.
Option Strict Off
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class clsDetails
    ''' <summary>
    ''' Key under which the VisibleFields properties save their form settings, together with the
    ''' application title.
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses.clsDetails"

    Private _App As clsApplication

    Private _ID_Daten As Integer = 0
    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' Lazily filled cache of the detail rows; Nothing means "not loaded yet", and DatasetDetails
    ''' fills it on first access.
    ''' </summary>
    Private _DatasetDetails As DataSet = Nothing

    ''' <summary>
    ''' Single cached clsDetail handed out by Item(Index); it is reused only while it still matches
    ''' the requested row, category and database path.
    ''' </summary>
    Private _Detail As clsDetail = Nothing

    ''' <summary>
    ''' _ID_Kategorie, _ID_Art and _ID_Daten are filled together by FillData and cleared by Reset; 0
    ''' means not loaded or not found.
    ''' </summary>
    Private _ID_Kategorie As Integer = 0
    Private _ID_Art As Integer = 0

#Region "Public Properties"
    ReadOnly Property HasLockedChilds As Boolean
        Get
            ' Counts lock entries with ID_Locktype > 0 whose Flag_Deleted is 0 or NULL and whose
            ' GUID_Item is this record's GUID; Delete refuses to run while any such entry exists.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" &
                                             NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                HasLockedChilds = True
            Else
                HasLockedChilds = False
            End If
        End Get
    End Property



    Public Property Application As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            ' A different application may point at a different database, so the cached IDs and
            ' rows are discarded.
            Reset()
        End Set
    End Property


    Public ReadOnly Property ID_Kategorie As Integer
        Get
            ' Each of these ID getters triggers FillData, which queries only while _ID_Daten is
            ' still 0.
            FillData()

            ID_Kategorie = _ID_Kategorie
        End Get
    End Property


    Public ReadOnly Property ID_Art As Integer
        Get
            FillData()

            ID_Art = _ID_Art
        End Get
    End Property


    Public ReadOnly Property ID_Daten As Integer
        Get
            FillData()

            ID_Daten = _ID_Daten
        End Get
    End Property

    Public Property GUID_Daten As String
        Get
            GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(ByVal Value As String)
            ' Assigning an equal GUID returns early, so the caches survive and no requery happens.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Value, _GUID_Daten) Then Exit Property

            _GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value.Trim)

            ' The new GUID invalidates every cached ID and row.
            Reset()
        End Set
    End Property


    Public ReadOnly Property DatasetDetails As DataSet
        Get
            ' The first access runs the query; after a failed load the cache stays Nothing, so the
            ' next access tries again.
            If _DatasetDetails Is Nothing Then FillDatasetDetails()

            DatasetDetails = If(_DatasetDetails Is Nothing, Nothing, _DatasetDetails)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            ' Reading DatasetDetails here may run the query; a missing DataSet counts as 0 rows.
            Count = If(DatasetDetails Is Nothing, 0, DatasetDetails.Tables(0).Rows.Count)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As clsDetail
        Get
            ' Out-of-range indexes return Nothing instead of throwing; for example, with Count =
            ' 3, Index 3 or -1 gives Nothing.
            If Index < 0 Or Index >= Me.Count Then
                Return Nothing
            Else
                Dim lGUID_Details As String

                ' A NULL GUID_Details is read as an empty string before it is normalised with
                ' FormatGUID_Std.
                lGUID_Details = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DatasetDetails.Tables(0).Rows(Index).Item("GUID_Details"), "").ToString)
                If _Detail Is Nothing Then
                    _Detail = New clsDetail(_App, lGUID_Details, Me.ID_Kategorie)
                Else
                    ' The cached detail is rebuilt if the row's GUID, the category or the database
                    ' path differs, so it never serves a detail from another record or database.
                    If _Detail.GUID_Detail <> lGUID_Details Or _Detail.ID_Kategorie <> Me.ID_Kategorie Or _Detail.Application.Database.DataBasePath <> _App.Database.DataBasePath Then
                        _Detail = New clsDetail(_App, lGUID_Details, _ID_Kategorie)
                    End If
                End If

                Return _Detail
            End If
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal FieldName As String) As clsDetail
        Get
            ' A blank or whitespace name returns Nothing.
            If FieldName.Trim = "" Then
                Return Nothing
            Else
                ' Each row is checked twice, once against its own UserItem and once against its
                ' user field's UserField, both trimmed and case-insensitive. For example, " color
                ' " matches a UserItem of "Color", and the first matching row wins.
                For i As Integer = 0 To Count - 1
                    If Me.Item(i).UserItem.Trim.Equals(FieldName.Trim, StringComparison.OrdinalIgnoreCase) Then Return Me.Item(i)
                    ' Rows whose DetailField is Nothing can only match through their UserItem.
                    If Not Me.Item(i).DetailField Is Nothing Then
                        If Me.Item(i).DetailField.UserField.Trim.Equals(FieldName.Trim, StringComparison.OrdinalIgnoreCase) Then Return Me.Item(i)
                    End If
                Next i

                Return Nothing
            End If
        End Get
    End Property

    ReadOnly Property HasItem(ByVal UserItem As String) As Boolean
        Get
            If DatasetDetails Is Nothing Then
                Return False
            ElseIf DatasetDetails.Tables(0).Select("UserItem='" & If(UserItem, "").Replace("'", "''") & "'").Length = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ReadOnly Property HasItem(ByVal ID_UF As Integer) As Boolean
        Get
            If DatasetDetails Is Nothing Then
                Return False
            ElseIf DatasetDetails.Tables(0).Select("ID_UF=" & ID_UF).Length = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Welche User- / Dataset-Fields werden im Formular eingeblendet
    ''' </summary>
    Property VisibleFieldsUser As List(Of String)
        Get
            Dim lStr As String
            Dim lArr As String()
            Dim lRet As New List(Of String)

            ' The setting is a "|"-separated list; an empty or missing setting yields an empty
            ' list.
            lStr = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "VisibleFieldsUser", "")

            If lStr.Trim = "" Then Return lRet

            lArr = lStr.Split("|"c)

            For Each lS As String In lArr
                ' Empty pieces, such as the one between "||", are skipped.
                If lS.Trim = "" Then Continue For
                lRet.Add(lS)
            Next

            Return lRet
        End Get
        Set(value As List(Of String))
            ' Nothing leaves the stored setting unchanged, whereas an empty list saves "", which
            ' reads back as an empty list.
            If value Is Nothing Then Exit Property

            ' Joins the entries with "|", so {"A","B"} is saved as "A|B".
            Dim lStr = New Text.StringBuilder

            For Each lS In value
                If lStr.Length > 0 Then lStr.Append("|")
                lStr.Append(lS)
            Next

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "VisibleFieldsUser", lStr.ToString)
        End Set
    End Property

    Property VisibleFieldsGlobal As List(Of Integer)
        Get
            Dim lStr As String
            Dim lArr As String()
            Dim lRet As New List(Of Integer)

            lStr = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "VisibleFieldsGlobal", "")

            If lStr.Trim = "" Then Return lRet

            lArr = lStr.Split("|"c)

            For Each lS As String In lArr
                If lS.Trim = "" Then
                    Continue For
                ElseIf Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(lS) Then
                    Continue For
                End If

                lRet.Add(CInt(lS))
            Next

            Return lRet
        End Get
        Set(value As List(Of Integer))
            If value Is Nothing Then Exit Property

            Dim lStr = New Text.StringBuilder

            For Each lS In value
                If lStr.Length > 0 Then lStr.Append("|")
                ' Each integer is appended as text, so {3, 7} is saved as "3|7".
                lStr.Append(lS)
            Next

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "VisibleFieldsGlobal", lStr.ToString)
        End Set
    End Property

    Property VisibleFieldsAnzahl As List(Of String)
        Get
            Dim lStr As String
            Dim lArr As String()
            Dim lRet As New List(Of String)

            ' Same "|"-separated format as VisibleFieldsUser, under its own setting name.
            lStr = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "VisibleFieldsAnzahl", "")

            If lStr.Trim = "" Then Return lRet

            lArr = lStr.Split("|"c)

            For Each lS As String In lArr
                If lS.Trim = "" Then Continue For
                lRet.Add(lS)
            Next

            Return lRet
        End Get
        Set(value As List(Of String))
            If value Is Nothing Then Exit Property

            Dim lStr = New Text.StringBuilder

            For Each lS In value
                If lStr.Length > 0 Then lStr.Append("|")
                lStr.Append(lS)
            Next

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "VisibleFieldsAnzahl", lStr.ToString)
        End Set
    End Property

#End Region


#Region "Public Sub-Functions"
    Sub New(ByVal Application As clsApplication)
        ' Any exception thrown while the object is set up is caught here and not rethrown.
        Try
            _App = Application
            ' An empty GUID makes FillData exit early, so the ID properties stay 0 until
            ' GUID_Daten is set.
            _GUID_Daten = ""
            Reset()
        Catch ex As Exception

        End Try
    End Sub

    Sub New(ByVal Application As clsApplication, ByVal GUID_Daten As String)
        Try
            _App = Application
            _GUID_Daten = GUID_Daten
            Reset()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when there is no connection or a lock entry exists. Otherwise it returns
    ''' True, even when the DELETE removed no rows.
    ''' </summary>
    Function Delete() As Boolean
        Dim lSQL As New Text.StringBuilder

        If _App.Database.OLEDBConnection Is Nothing Then Return False
        If Me.HasLockedChilds Then Return False

        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                ' Removes every tblDetails row of this record in one statement.
                If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection,
                                                  "DELETE FROM tblDetails WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True),
                                                  _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                    ' The change date of the parent tblDaten entry is updated only when at least
                    ' one row was deleted, followed by a full reset of the caches.
                    clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")

                    Me.Reset()
                End If
            Case Else
                If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection,
                                                  "DELETE FROM tblDetails WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True),
                                                  _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                    clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
                    Me.Reset()
                End If
        End Select

        Return True
    End Function

    Sub Reset()

        ' After Reset the next property access reloads the IDs and rows from the database.
        _ID_Daten = 0

        _ID_Art = 0
        _ID_Kategorie = 0

        _Detail = Nothing

        ResetDataset()
    End Sub

    Sub ResetDataset()
        ' The old DataSet is disposed before its reference is dropped.
        If _DatasetDetails Is Nothing = False Then
            _DatasetDetails.Dispose()
        End If

        _DatasetDetails = Nothing
    End Sub


    ''' <summary>
    ''' Sorts each loaded detail into one of the two caller-supplied lists. Rows with ID_UF &gt; 0
    ''' add that ID to oFieldsGlobal, and all other rows add their UserItem to oFields. Entries
    ''' already in a list are not added again, and the function returns True on every path,
    ''' including when nothing is loaded.
    ''' </summary>
    Function AddDatasetFieldsToLists(ByRef oFields As List(Of String), ByRef oFieldsGlobal As List(Of Integer)) As Boolean
        Dim lID_UF As Integer
        Dim lStr As String

        If DatasetDetails Is Nothing Then Return True
        If DatasetDetails.Tables.Count = 0 Then Return True
        If DatasetDetails.Tables(0).Rows.Count = 0 Then Return True

        For Each lRow As DataRow In DatasetDetails.Tables(0).Rows
            ' A NULL ID_UF counts as 0, so that row is treated as a user-defined field.
            lID_UF = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lRow("ID_UF"), 0))
            lStr = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lRow("UserItem"), ""))

            If lID_UF > 0 Then
                If Not oFieldsGlobal.Contains(lID_UF) Then oFieldsGlobal.Add(lID_UF)
            Else
                'nutzerdefiniertes Feld (User- / Dataset-Field) ist immer global eindeutig
                If Not oFields.Contains(lStr) Then oFields.Add(lStr)
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Loads the record's IDs only once; when _ID_Daten is already positive the queries are
    ''' skipped. If the GUID is in neither table, the IDs stay 0 and both queries run again on the
    ''' next access.
    ''' </summary>
    Private Sub FillData()
        Dim lDS As DataSet = Nothing

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' No GUID means there is nothing to look up, and all IDs stay 0.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_Daten) Then Exit Sub

        If _ID_Daten > 0 Then Exit Sub

        ' The LEFT OUTER JOIN still returns the record when its ID_Art has no match in tblArten;
        ' ID_Art and ID_Kategorie then come back NULL and are read as 0.
        lDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                "SELECT tblDaten.ID_Daten AS ID_Daten, tblArten.ID_Art As ID_Art, tblArten.ID_Kategorie AS ID_Kategorie FROM tblDaten LEFT OUTER JOIN tblArten " &
                                                "ON tblDaten.ID_Art = tblArten.ID_Art " &
                                                "WHERE tblDaten.GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True),
                                                _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        If Not lDS Is Nothing Then
            ' Only the first returned row is used.
            If lDS.Tables(0).Rows.Count > 0 Then
                _ID_Kategorie = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDS.Tables(0).Rows(0).Item("ID_Kategorie"), 0))
                _ID_Art = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDS.Tables(0).Rows(0).Item("ID_Art"), 0))
                _ID_Daten = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDS.Tables(0).Rows(0).Item("ID_Daten"), 0))
            End If
        End If

        ' A record found in tblDaten ends the lookup. Otherwise the same lookup is run against
        ' tblTrash, so deleted records still resolve their IDs.
        If _ID_Daten > 0 Then
            lDS?.Dispose()
            lDS = Nothing
        Else
            lDS?.Dispose()
            lDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                    "SELECT tblTrash.ID_Daten AS ID_Daten, tblArten.ID_Art As ID_Art, tblArten.ID_Kategorie AS ID_Kategorie FROM tblTrash LEFT OUTER JOIN tblArten " &
                                                    "ON tblTrash.ID_Art = tblArten.ID_Art " &
                                                    "WHERE tblTrash.GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True),
                                                    _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            If Not lDS Is Nothing Then
                If lDS.Tables(0).Rows.Count > 0 Then
                    _ID_Kategorie = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDS.Tables(0).Rows(0).Item("ID_Kategorie"), 0))
                    _ID_Art = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDS.Tables(0).Rows(0).Item("ID_Art"), 0))
                    _ID_Daten = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDS.Tables(0).Rows(0).Item("ID_Daten"), 0))
                End If
            End If

            lDS?.Dispose()
            lDS = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the row cache: it disposes the old DataSet, queries the detail rows joined to their
    ''' user fields, and then fills WertText with display text.
    ''' </summary>
    Private Sub FillDatasetDetails()
        Dim lSQL = New Text.StringBuilder

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ResetDataset()

        ' Wert is selected twice; WertText starts as a copy and is overwritten below for selection
        ' values.
        lSQL.Append("SELECT GUID_Details AS GUID_Details, tblDetails.ID_UF AS ID_UF, UserItem AS UserItem, Wert AS Wert, Wert AS WertText, tblUserFields.UserField, ")
        lSQL.Append("tblUserFields.ID_DT AS ID_DT ")
        lSQL.Append("FROM tblDetails ")
        lSQL.Append("LEFT OUTER JOIN tblUserFields ON tblDetails.ID_UF = tblUserFields.ID_UF ")
        lSQL.Append("WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " ")

        ' Rows whose user field is flagged as deleted are excluded. The NULL-safe function is
        ' chosen per DBMS, and NULL counts as not deleted.
        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                lSQL.Append("AND NOT NVL(tblUserFields.Flag_Deleted,0) = 1")
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                lSQL.Append("AND NOT COALESCE(tblUserFields.Flag_Deleted,0) = 1")
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                lSQL.Append("AND NOT ISNULL(Flag_Deleted,0) = 1")
            Case Else
                lSQL.Append("AND (tblUserFields.Flag_Deleted = 0 OR tblUserFields.Flag_Deleted IS NULL)")
        End Select

        ' For SQLite the join keyword is shortened to LEFT JOIN. This uses the DBMS reported by
        ' the connection rather than _App.Database.DBMS.
        Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite
                lSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            Case Else

        End Select

        _DatasetDetails = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            lSQL.ToString,
                                                            _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        ' When nothing is loaded, the cache stays Nothing or keeps the empty result.
        If _DatasetDetails Is Nothing Then Exit Sub
        If _DatasetDetails.Tables.Count = 0 Then Exit Sub
        If _DatasetDetails.Tables(0).Rows.Count = 0 Then Exit Sub

        For Each lR As DataRow In _DatasetDetails.Tables(0).Rows
            ' A numeric Wert of type eAuswahlID is replaced by its text from the in-memory
            ' UserRefList, in German. For example, Wert "12" becomes the list text stored under
            ' key "12".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lR.Item("Wert"), "")) And NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lR.Item("ID_DT"), 0) = eDataType.eAuswahlID Then
                lR.Item("WertText") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lR.Item("Wert"), 0))), eSprache.German)
            End If
        Next

    End Sub

    Function ItemByIDUF(ByVal ID_UF As Integer) As clsDetail
        ' 0 returns Nothing at once, since a user-field ID of 0 marks a user-defined field.
        If ID_UF = 0 Then Return Nothing

        For i As Integer = 0 To Count - 1
            ' Uses Item(i), so each step may build a new clsDetail.
            If Me.Item(i).ID_UF = ID_UF Then Return Me.Item(i)
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Creates, updates or deletes one detail. A positive ID_UF takes precedence and selects the
    ''' detail by user field; otherwise the detail is selected by UserItem. A non-blank Wert updates
    ''' or adds the detail, and a blank Wert deletes it. Returns False when both keys are empty or
    ''' the delete target does not exist.
    ''' </summary>
    Function SetValue(ByVal UserItem As String, ByVal ID_UF As Integer, ByVal Wert As String) As Boolean
        Dim lDetail As clsDetail
        SetValue = False

        If ID_UF > 0 Then

            If Wert.Trim <> "" Then
                lDetail = ItemByIDUF(ID_UF)

                If lDetail Is Nothing Then
                    ' Add already stores the new detail; the value is then set and stored again,
                    ' and the DataSet cache is dropped only when that store succeeds.
                    lDetail = Add(ID_UF, Wert)
                    If lDetail Is Nothing Then Exit Function
                    lDetail.Wert = Wert
                    SetValue = lDetail.Store(True)
                    If SetValue = True Then
                        _DatasetDetails?.Dispose()
                        _DatasetDetails = Nothing
                    End If
                Else
                    ' Updating an existing detail leaves the cached DataSet in place, so
                    ' GetDatasetWert keeps returning the loaded values until the cache is reset.
                    lDetail.Wert = Wert
                    SetValue = lDetail.Store(True)
                End If
            Else
                lDetail = ItemByIDUF(ID_UF)
                If Not lDetail Is Nothing Then
                    ' The cache is dropped only after a successful delete, so Count and Item then
                    ' reflect the removal.
                    SetValue = lDetail.Delete
                    If SetValue = True Then
                        _DatasetDetails?.Dispose()
                        _DatasetDetails = Nothing
                    End If
                End If
            End If
        ElseIf UserItem.Trim <> "" Then

            If Wert.Trim <> "" Then
                ' Looks the detail up by UserItem or UserField, matched case-insensitively,
                ' through Item(String).
                lDetail = Me.Item(UserItem)

                If lDetail Is Nothing Then
                    lDetail = Add(UserItem, Wert)
                    If lDetail Is Nothing Then Exit Function
                    lDetail.Wert = Wert
                    SetValue = lDetail.Store(True)
                    If SetValue = True Then
                        _DatasetDetails?.Dispose()
                        _DatasetDetails = Nothing
                    End If
                Else
                    lDetail.Wert = Wert
                    SetValue = lDetail.Store(True)
                End If
            Else
                lDetail = Me.Item(UserItem)
                If Not lDetail Is Nothing Then
                    SetValue = lDetail.Delete
                    If SetValue = True Then
                        _DatasetDetails?.Dispose()
                        _DatasetDetails = Nothing
                    End If
                End If
            End If
        End If
    End Function

    Function GetDatasetWert(ByVal ID_UF As Integer) As String
        Dim lDR() As DataRow

        If DatasetDetails Is Nothing Then Return ""

        ' Returns the raw Wert of the first matching row; no match or a NULL value gives "".
        lDR = DatasetDetails.Tables(0).Select("ID_UF=" & ID_UF)

        If lDR.Length = 0 Then
            GetDatasetWert = ""
        Else
            GetDatasetWert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDR(0).Item("Wert"), "").ToString
        End If
    End Function

    Function GetDatasetWertText(ByVal ID_UF As Integer) As String
        Dim lDR() As DataRow

        If DatasetDetails Is Nothing Then Return ""

        lDR = DatasetDetails.Tables(0).Select("ID_UF=" & ID_UF)

        If lDR.Length = 0 Then
            Return ""
        Else
            ' Boolean details are shown as "Ja" when the text is exactly "1" and as "Nein"
            ' otherwise, including when the value is empty.
            Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDR(0).Item("ID_DT"), 0)
                Case eDataType.eBoolean
                    If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDR(0).Item("WertText"), "").ToString = "1" Then
                        Return "Ja"
                    Else
                        Return "Nein"
                    End If
                Case Else
                    ' Other types return WertText, which for eAuswahlID rows already holds the
                    ' list text set in FillDatasetDetails.
                    Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDR(0).Item("WertText"), "").ToString
            End Select
        End If
    End Function

    Function GetDatasetWertText(ByVal UserItem As String) As String
        Dim lDR() As DataRow

        If DatasetDetails Is Nothing Then Return ""

        ' The same quote-doubling filter as HasItem; the first matching row is used.
        lDR = DatasetDetails.Tables(0).Select("UserItem='" & If(UserItem, "").Replace("'", "''") & "'")

        If lDR.Length = 0 Then
            Return ""
        Else
            Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(lDR(0).Item("WertText"), ""))
        End If
    End Function

    Function Add(ByVal ID_UF As Integer, ByVal Wert As String) As clsDetail
        Dim lDetail As clsDetail

        ' Reading ID_Kategorie here runs FillData. Without a resolved category no detail is
        ' created, and Nothing is returned.
        If Me.ID_Kategorie = 0 Then Return Nothing

        ' The new clsDetail gets the normalised record GUID, the ID_UF, an empty UserItem and the
        ' value.
        lDetail = New clsDetail(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten), ID_UF, "", Wert, Me.ID_Kategorie)
        ' When the detail reports CanStore = False, nothing is written and Nothing is returned.
        If lDetail.CanStore = False Then Return Nothing

        ' The result of Store is ignored; the DataSet cache is dropped either way so the next read
        ' requeries.
        lDetail.Store(True)
        _DatasetDetails?.Dispose()
        _DatasetDetails = Nothing

        Return lDetail
    End Function

    Function Add(ByVal UserItem As String, ByVal Wert As String) As clsDetail
        Dim lDetail As clsDetail

        If Me.ID_Kategorie = 0 Then Return Nothing

        ' A user-defined detail is created with ID_UF 0 and the given UserItem; the rest follows
        ' the ID_UF overload.
        lDetail = New clsDetail(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten), 0, UserItem, Wert, Me.ID_Kategorie)
        If lDetail.CanStore = False Then Return Nothing

        lDetail.Store(True)
        _DatasetDetails?.Dispose()
        _DatasetDetails = Nothing

        Return lDetail
    End Function


#End Region


End Class
