' Extends clsApplication with application-wide helpers: cached lists of GUIDs kept as
' pipe-separated settings under cRegistryName, an internet-state check, a flag image per federal
' state, a set of pending refresh items, and a detailed error dialog. The GUID getters load a
' setting once into a private field and hand out copies, and the Set_/Add_/Remove_/Clear_ methods
' write the setting back and null that field so the next read reloads it. GetGeographicItems
' queries tblGeographicItems by bounding box and keeps only polygons that contain or touch the
' point. GetGeographicItem and GetGeographicItemsTable build on it, and the table is cached by
' coordinates plus group filter until the inputs change or Dispose releases it.
Imports System.Data
Imports NetTopologySuite.Geometries
Imports System.ComponentModel

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Web.UI
Imports System.Text
Imports System.Data.OleDb
Imports Microsoft.Samples


Partial Public Class clsApplication

#Region "Declarations"

    ''' <summary>
    ''' Section name passed with Version.AppTitle on every settings read and write in this file, so
    ''' all GUID lists of this class share one settings area.
    ''' </summary>
    Const cRegistryName As String = "BaseClasses.clsApplication"





#End Region 'Declarations

#Region "Properties"

    ''' <summary>
    ''' Reads the setting only while the cached field is Nothing, then serves from the field. A
    ''' blank or whitespace-only setting gives an empty list rather than a one-element list holding
    ''' "".
    ''' </summary>
    Public ReadOnly Property GUID_Beobachter_Etiketten As List(Of String)
        Get

            If _GUIDs_Beobachter_Etiketten Is Nothing Then
                Dim tmpString As String = _
                    NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Beobachter_Etiketten", "")
                If tmpString.Trim = "" Then
                    _GUIDs_Beobachter_Etiketten = New List(Of String)
                Else
                    ' Splitting on "|" mirrors the Set_ methods, which join with "|"; "a|b"
                    ' becomes two entries. The list is not trimmed or de-duplicated here.
                    Dim tmp() As String = tmpString.Split("|")
                    _GUIDs_Beobachter_Etiketten = tmp.ToList
                End If
            End If

            ' Returns a fresh copy each call, so callers may add or remove entries without
            ' touching the cached field; changes persist only through the Set_/Add_/Remove_
            ' methods.
            Dim tmpList As New List(Of String)
            tmpList.AddRange(_GUIDs_Beobachter_Etiketten)

            Return tmpList

        End Get

    End Property

    ''' <summary>
    ''' Same lazy load and copy-on-read pattern as GUID_Beobachter_Etiketten, for the setting
    ''' "GUID_Herkunft_Export".
    ''' </summary>
    Public ReadOnly Property GUID_Herkunft_Export As List(Of String)
        Get

            If _GUIDs_Herkunft_Export Is Nothing Then
                Dim tmpString As String = _
                    NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Herkunft_Export", "")
                If tmpString.Trim = "" Then
                    _GUIDs_Herkunft_Export = New List(Of String)
                Else
                    Dim tmp() As String = tmpString.Split("|")
                    _GUIDs_Herkunft_Export = tmp.ToList
                End If
            End If

            Dim tmpList As New List(Of String)
            tmpList.AddRange(_GUIDs_Herkunft_Export)

            Return tmpList
        End Get

    End Property


    ''' <summary>
    ''' Same lazy load and copy-on-read pattern, for the setting "GUID_Atlas_Export".
    ''' </summary>
    Public ReadOnly Property GUID_Atlas_Export As List(Of String)
        Get

            If _GUIDs_Atlas_Export Is Nothing Then
                Dim tmpString As String = _
                    NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Atlas_Export", "")
                If tmpString.Trim = "" Then
                    _GUIDs_Atlas_Export = New List(Of String)
                Else
                    Dim tmp() As String = tmpString.Split("|")
                    _GUIDs_Atlas_Export = tmp.ToList
                End If
            End If

            Dim tmpList As New List(Of String)
            tmpList.AddRange(_GUIDs_Atlas_Export)

            Return tmpList
        End Get

    End Property


    ''' <summary>
    ''' Same lazy load and copy-on-read pattern, for the setting "GUID_Sammlung_Export".
    ''' </summary>
    Public ReadOnly Property GUID_Sammlung_Export As List(Of String)
        Get

            If _GUIDs_Sammlung_Export Is Nothing Then
                Dim tmpString As String = _
                    NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Sammlung_Export", "")
                If tmpString.Trim = "" Then
                    _GUIDs_Sammlung_Export = New List(Of String)
                Else
                    Dim tmp() As String = tmpString.Split("|")
                    _GUIDs_Sammlung_Export = tmp.ToList
                End If
            End If

            Dim tmpList As New List(Of String)
            tmpList.AddRange(_GUIDs_Sammlung_Export)

            Return tmpList
        End Get

    End Property


    ''' <summary>
    ''' Same lazy load and copy-on-read pattern, for the setting "GUID_Literatur_Export".
    ''' </summary>
    Public ReadOnly Property GUID_Literatur_Export As List(Of String)
        Get

            If _GUIDs_Literatur_Export Is Nothing Then
                Dim tmpString As String = _
                    NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Literatur_Export", "")
                If tmpString.Trim = "" Then
                    _GUIDs_Literatur_Export = New List(Of String)
                Else
                    Dim tmp() As String = tmpString.Split("|")
                    _GUIDs_Literatur_Export = tmp.ToList
                End If
            End If

            Dim tmpList As New List(Of String)
            tmpList.AddRange(_GUIDs_Literatur_Export)

            Return tmpList
        End Get

    End Property

    ''' <summary>
    ''' The setter lets callers overwrite the cached result. Assigning Unchecked makes the next read
    ''' run the web check again.
    ''' </summary>
    Public Property IsConnectedToInternet As eInternetConnectState
        Get

            ' With the no-check option on, Connected is reported without probing and without
            ' writing the cached field, so turning the option off later still triggers a real
            ' check.
            If Optionen.LocalizationSettings.IsNoCheckWebConnection = True Then
                Return eInternetConnectState.Connected
            End If

            ' The probe runs at most once while the state stays cached; both outcomes are stored,
            ' so a failed check is not retried until the setter resets the state.
            If _IsConnectedToInternet = eInternetConnectState.Unchecked Then
                If clsGlobalFunctions.CheckWebConnection(Optionen.ProxySettings.Proxy, "https://www.google.de") Then
                    _IsConnectedToInternet = eInternetConnectState.Connected
                Else
                    _IsConnectedToInternet = eInternetConnectState.NotConnected
                End If
            End If

            Return _IsConnectedToInternet
        End Get
        Set(ByVal value As eInternetConnectState)
            _IsConnectedToInternet = value
        End Set
    End Property


#Region "MessageCenter"
    ''' <summary>
    ''' In an Account session messages are always reported as available; every other session mode
    ''' defers to the database licence.
    ''' </summary>
    Public ReadOnly Property Messages_IsAvailable As Boolean
        Get
            Select Case System.SessionMode
                Case Is = clsApplication_System.eSessionMode.Account
                    Return True
                Case Else
                    Return License_DataBase.Messages_IsAvailable
            End Select
        End Get
    End Property

#End Region 'MessageCenter
    Public ReadOnly Property Bundesland_Image32 As Drawing.Image
        Get

            ' Maps the configured federal state to its 32-pixel flag icon.
            Select Case System.Bundesland
                Case Is = eBundeslaender.Baden_Wuerttemberg
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Baden_Württemberg_32)
                Case Is = eBundeslaender.Bayern
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Baden_Bayern_32)
                Case Is = eBundeslaender.Berlin
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Baden_Berlin_32)
                Case Is = eBundeslaender.Brandenburg
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Baden_Brandenburg_32)
                Case Is = eBundeslaender.Bremen
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Baden_Bremen_32)
                Case Is = eBundeslaender.Hamburg
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Hamburg_32)
                Case Is = eBundeslaender.Hessen
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Hessen_32)
                Case Is = eBundeslaender.Mecklenburg_Vorpommern
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Mecklenburg_Vorpommern_32)
                Case Is = eBundeslaender.Niedersachsen
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Niedersachsen_32)
                Case Is = eBundeslaender.Nordrhein_Westfalen
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Nordrhein_Westfalen_32)
                Case Is = eBundeslaender.Rheinland_Pfalz
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Rheinland_Pfalz_32)
                Case Is = eBundeslaender.Saarland
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Saarland_32)
                Case Is = eBundeslaender.Sachsen
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Sachsen_32)
                Case Is = eBundeslaender.Sachsen_Anhalt
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Sachsen_Anhalt_32)
                Case Is = eBundeslaender.Schleswig_Holstein
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Schleswig_Holstein_32)
                Case Is = eBundeslaender.Thüringen
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Thüringen_32)
                ' Any value not matched above, including values added to the enum later, shows the
                ' national flag.
                Case Else
                    Return NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Flagge_Bundesland_Deutschland)
            End Select
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Sets the stored value to -1; nothing else is changed here.
    ''' </summary>
    Public Sub ResetSumIDVersion()
        _SumIDVersion = -1
    End Sub

    ''' <summary>
    ''' Drops the held options object; only the field is cleared.
    ''' </summary>
    Public Sub ResetOptionen()
        _Application_Optionen = Nothing
    End Sub

    ''' <summary>
    ''' Keeps _RefreshItems free of duplicates, so adding the same item twice leaves a single entry.
    ''' </summary>
    Public Sub AddRefreshItem(Item As eRefreshItems)

        If _RefreshItems.Contains(Item) Then Return
        _RefreshItems.Add(Item)

    End Sub

    ''' <summary>
    ''' Removing an item that is not present is a no-op.
    ''' </summary>
    Public Sub RemoveRefreshItem(Item As eRefreshItems)

        If Not _RefreshItems.Contains(Item) Then Return
        _RefreshItems.Remove(Item)

    End Sub

    Public Function ContainsRefreshItem(Item As eRefreshItems) As Boolean


        Return _RefreshItems.Contains(Item)

    End Function

    Public Sub ClearRefreshItem()


        _RefreshItems.Clear()
    End Sub


    ''' <summary>
    ''' Each held object is disposed and then set to Nothing, so a second call finds nothing to
    ''' dispose.
    ''' </summary>
    Public Overloads Sub Dispose()

        If _Application_ShapeInfo IsNot Nothing Then
            _Application_ShapeInfo.Dispose()
        End If
        _Application_ShapeInfo = Nothing


        ' Releases the cached geographic items table, which is the same instance
        ' GetGeographicItemsTable hands to callers.
        If _DataTable_GeographicItems IsNot Nothing Then _DataTable_GeographicItems.Dispose()
        _DataTable_GeographicItems = Nothing

    End Sub

    ''' <summary>
    ''' Despite the name, the box shows a warning icon with only an OK button.
    ''' </summary>
    Public Sub ShowMsgBox_Error(ByVal ErrorMsg As String)

        MessageBox.Show(ErrorMsg, Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    Public Sub ShowMsgBox_Info(ByVal ErrorMsg As String)

        MessageBox.Show(ErrorMsg, Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Builds one dialog from the exception chain: distinct inner messages form the cause text, the
    ''' stack traces of all nested exceptions are merged and condensed to one line per function, and
    ''' any SQL found on the exception is appended and copied to the clipboard. The entry is then
    ''' logged unless LogError is False.
    ''' </summary>
    Public Sub ShowErrorMessage(ByRef exc As Exception, Optional sDebugInfo As String = "", Optional ByVal LogError As Boolean = True)

        Dim st As StackTrace

        st = New StackTrace()

        Dim Message As String = ""

        Dim Description As String = ""
        Dim SQL As String = ""

        Dim MethodName As String
        Dim ClassName As String

        Dim sRaised As StringBuilder = New StringBuilder
        Dim sTrace As StringBuilder = New StringBuilder
        Dim Finish As Boolean = False

        Dim CurrentException As Exception = exc

        Dim LetzteFunktion As String = ""

        ' Any exception raised while building or showing the dialog is caught and discarded, so
        ' error reporting does not raise a new error itself.
        Try

            ' Frame 0 is this method, so frame 1 is the method that called ShowErrorMessage; its
            ' name and class go into the error log.
            MethodName = st.GetFrame(1).GetMethod.Name
            ClassName = st.GetFrame(1).GetMethod.ReflectedType.FullName

            ' Starts with the outer trace. Inner traces are inserted in front of it below, so the
            ' innermost trace ends up first in the buffer.
            sTrace.Append(exc.StackTrace.ToString)

            SQL = clsGlobalFunctions.GetExceptionSQL(exc)

            ' Walks down the InnerException chain until an exception has no inner one; the outer
            ' exception's own message is not added to the cause text because it becomes the dialog
            ' heading instead.
            While Not Finish

                If CurrentException Is Nothing = False Then

                    If CurrentException.InnerException Is Nothing = False Then

                        ' Skips an inner message whose text already appears in the collected cause
                        ' text, so the same cause repeated through wrapper exceptions is listed
                        ' only once.
                        If sRaised.ToString.Contains(CurrentException.InnerException.Message) = False Then

                            If sRaised.Length > 0 Then sRaised.Append(vbCrLf)

                            sRaised.Append(NetObjects.Access.TranslateOracleError(CurrentException.InnerException.Message))

                        End If

                        ' Each deeper trace is placed before what was collected so far, separated
                        ' by a line break when the buffer is not empty.
                        If sTrace.Length > 0 Then sTrace.Insert(0, vbCrLf)
                        sTrace.Insert(0, CurrentException.InnerException.StackTrace)
                        CurrentException = CurrentException.InnerException

                    Else

                        Exit While

                    End If

                Else

                    Exit While

                End If

            End While

            ' The "Ursache:" block appears only if at least one inner exception message was
            ' collected.
            If sRaised.Length > 0 Then Message = "Ursache:" & vbCrLf & sRaised.ToString

            If sDebugInfo.Trim <> "" Then
                If Message.Trim = "" Then
                    Message = "Debug-Info:" & vbCrLf & sDebugInfo.Trim
                Else
                    Message &= vbCrLf & vbCrLf & "Debug-Info:" & vbCrLf & sDebugInfo.Trim
                End If
            End If

            If sTrace.Length > 0 Then

                ' Rebuilds sTrace from its own lines, so after this block it holds the condensed
                ' call list that is also passed to AddErrorLog.
                Dim sSplit() As String = Split(sTrace.ToString, vbCrLf)
                sTrace.Clear()

                Dim lb As Integer = sSplit.GetLowerBound(0)
                Dim ub As Integer = sSplit.GetUpperBound(0)

                ' Walks the merged lines from last to first, so the condensed list reads in the
                ' reverse order of the raw traces.
                For intCounter As Integer = ub To lb Step -1

                    ' Lines without "(" are not frame lines and are skipped.
                    If sSplit(intCounter).IndexOf("(") = -1 Then Continue For

                    ' Takes the frame text up to the first "(" and drops a leading "bei " prefix.
                    ' For example "bei Ns.Cls.Run(String s) in f.vb:Zeile 42." yields
                    ' "Ns.Cls.Run".
                    Dim FunctionName As String = NORNERIO.Standard.Components.clsGlobalFunctions.Substring(sSplit(intCounter).ToString, sSplit(intCounter).IndexOf("(")).Trim
                    If FunctionName.StartsWith("bei ") Then FunctionName = FunctionName.Substring(4).Trim

                    Dim Line As String = ""
                    ' For the same example the text after "Zeile " is "42.", and removing the dot
                    ' gives "42", shown as "Ns.Cls.Run (Zeile: 42)". Frames without line
                    ' information keep only the name.
                    If sSplit(intCounter).IndexOf("Zeile ") > 0 Then
                        Line = sSplit(intCounter).ToString.Substring(sSplit(intCounter).IndexOf("Zeile ") + 6).Trim
                        Line = Line.Replace(".", "")
                    End If

                    ' Consecutive lines with the same function name are collapsed into one entry;
                    ' the same name can still reappear later if another function came between.
                    If LetzteFunktion <> FunctionName Then

                        If sTrace.Length > 0 Then sTrace.Append(vbCrLf)
                        If Line <> "" Then
                            sTrace.Append(FunctionName & " (Zeile: " & Line & ")")
                        Else
                            sTrace.Append(FunctionName)
                        End If

                    End If

                    LetzteFunktion = FunctionName

                Next

            End If

            If sTrace.Length > 0 Then Description = "Aufrufliste: " & vbCrLf & sTrace.ToString

            If SQL.Trim <> "" Then

                If Description.Trim = "" Then
                    Description = "Datenbank-Abfrage: " & vbCrLf & SQL.Trim
                Else
                    Description &= vbCrLf & vbCrLf & "Datenbank-Abfrage: " & vbCrLf & SQL.Trim
                End If
                ' The clipboard receives the trimmed SQL so it can be pasted directly, in addition
                ' to appearing in the expanded details of the dialog.
                Clipboard.SetText(SQL.Trim)

            End If

            ShowTaskDialog(System.MainWindow, Version.AppTypeTextWithVersion, exc.Message, TaskDialogIcon.Warning,
                                        Message, TaskDialogCommonButtons.Ok, Description, 270,
                                        "Falls Sie den Fehler nicht selber eingrenzen können, geben Sie bitte diese Informationen an den Anwender-Support weiter.",
                                        TaskDialogIcon.Information)

            If LogError = True Then
                ' Logs the cause text, the condensed call list and the debug info, not the raw
                ' traces.
                AddErrorLog(exc.Message, ClassName, MethodName, sRaised.ToString, sTrace.ToString, sDebugInfo, 0, False)
            End If

        Catch ex As Exception

        End Try

    End Sub

#Region "GeographicItems"

    ''' <summary>
    ''' Returns every polygon or multipolygon item whose bounding box contains the point and whose
    ''' geometry has zero distance to it. GeographicItemGroupsInSQL is a comma-separated ID list
    ''' placed inside IN (...), and an empty list means no group filter.
    ''' </summary>
    Private Function GetGeographicItems(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal GeographicItemGroupsInSQL As String) As List(Of clsGeographicItem)

        Dim sSQL As New StringBuilder
        Dim ds As DataSet
        Dim GeographicItems As New List(Of clsGeographicItem)

        sSQL.Append("SELECT ID_GeographicItem As ID_GeographicItem, ID_GeographicItemGroup AS ID_GeographicItemGroup, WKT AS WKT, GeographicItem AS GeographicItem ")
        sSQL.Append("FROM tblGeographicItems ")
        sSQL.Append("WHERE ")
        ' Replacing "," with "." keeps the SQL numeric literal valid under cultures that format
        ' decimals with a comma, so 8.5 formatted as "8,5" is sent as 8.5.
        sSQL.Append("xMinBBox <= " & xWGS84.ToString.Replace(",", ".") & " AND xMaxBBox >= " & xWGS84.ToString.Replace(",", ".") & " AND ")
        sSQL.Append("yMinBBox <= " & yWGS84.ToString.Replace(",", ".") & " AND yMaxBBox >= " & yWGS84.ToString.Replace(",", ".") & " AND ")
        ' The trailing " AND " of every clause is always followed by the deleted-flag condition
        ' below, so the WHERE clause never ends with a dangling AND.
        If GeographicItemGroupsInSQL.Trim <> "" Then sSQL.Append("ID_GeographicItemGroup IN (" & GeographicItemGroupsInSQL & ") AND ")
        ' A NULL Flag_Deleted counts as not deleted; each branch writes that rule in the dialect
        ' of the connected database.
        Select Case Database.DBMS
            Case Is = eDBMS.eOracle
                sSQL.Append("NVL(Flag_Deleted,0) = 0")
            Case Is = eDBMS.ePostGreSQL
                sSQL.Append("COALESCE(Flag_Deleted,0) = 0")
            Case Is = eDBMS.eSQLServer
                sSQL.Append("ISNULL(Flag_Deleted,0) = 0")
            Case Is = eDBMS.eAccess
                sSQL.Append("IIF(Flag_Deleted IS NULL,0,Flag_Deleted) = 0")
            Case Else
                sSQL.Append("Flag_Deleted=0")
        End Select

        ds = Database.GetDataset(sSQL.ToString)

        If ds Is Nothing Then
            Return GeographicItems
        Else

            Dim WKT As String
            Dim GeographicItemGeometry As Geometry
            Dim Distance As Double

            For Each row As DataRow In ds.Tables(0).Rows

                WKT = clsGlobalFunctions.NZ(row.Item("WKT"), "").ToString.Trim
                If WKT = "" Then Continue For

                ' The bounding-box test in SQL is only a coarse pre-filter; the exact containment
                ' test follows on the parsed geometry.
                GeographicItemGeometry = NetObjects.GISFunctions.WKTToGeometry(WKT)

                ' 9999 serves as a non-zero marker, so geometries that are neither Polygon nor
                ' MultiPolygon are never added to the result.
                Distance = 9999

                If TypeOf GeographicItemGeometry Is Polygon Then
                    Distance = GeographicItemGeometry.Distance(NetObjects.Factory.CreatePoint(New Coordinate(xWGS84, yWGS84)))
                End If

                If TypeOf GeographicItemGeometry Is MultiPolygon Then
                    Distance = GeographicItemGeometry.Distance(NetObjects.Factory.CreatePoint(New Coordinate(xWGS84, yWGS84)))
                End If

                ' A distance of 0 means the point lies inside or on the boundary of the shape, so
                ' items whose box contains the point but whose shape does not are dropped here.
                If Distance = 0 Then

                    Dim GeographicItem As New clsGeographicItem(Me)

                    GeographicItem.SetData(NZ(row.Item("ID_GeographicItem"), 0),
                                           NZ(row.Item("ID_GeographicItemGroup"), 0),
                                           GeographicItemGeometry,
                                           NZ(row.Item("GeographicItem"), ""),
                                           False)

                    GeographicItems.Add(GeographicItem)
                End If


            Next


            ' The DataSet is released only after all rows have been read and turned into items.
            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If

            Return GeographicItems

        End If

    End Function


    ''' <summary>
    ''' Looks up an item by caption with LIKE within one group and returns the geometry of the first
    ''' returned row. It returns Nothing when the query gives no DataSet, no rows, or an empty WKT.
    ''' </summary>
    Public Function GetGetGeographicItemGeometry(ByVal Caption As String, ByVal ID_GeographicItemGroup As eGeographicItemGroup) As Geometry

        Dim sSQL As New StringBuilder
        Dim ds As DataSet

        sSQL.Append("SELECT WKT AS WKT ")
        sSQL.Append("FROM tblGeographicItems ")
        sSQL.Append("WHERE ")

        ' The caption is formatted by FormatValue before being placed after LIKE.
        sSQL.Append("GeographicItem LIKE " & FormatValue(Caption, True, True, "", Nothing, False, False, False) & " AND ")
        sSQL.Append("ID_GeographicItemGroup IN (" & ID_GeographicItemGroup & ") AND ")
        Select Case Database.DBMS
            Case Is = eDBMS.eOracle
                sSQL.Append("NVL(Flag_Deleted,0) = 0")
            Case Is = eDBMS.ePostGreSQL
                sSQL.Append("COALESCE(Flag_Deleted,0) = 0")
            Case Is = eDBMS.eSQLServer
                sSQL.Append("ISNULL(Flag_Deleted,0) = 0")
            Case Is = eDBMS.eAccess
                sSQL.Append("IIF(Flag_Deleted IS NULL,0,Flag_Deleted) = 0")
            Case Else
                sSQL.Append("Flag_Deleted=0")
        End Select

        ds = Database.GetDataset(sSQL.ToString)

        If ds Is Nothing Then
            Return Nothing
        Else

            ' Each early return disposes the DataSet first; the successful path disposes it after
            ' parsing the WKT.
            If ds.Tables(0).Rows.Count = 0 Then
                ds.Dispose()
                Return Nothing
            End If

            Dim WKT As String = clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0)("WKT"), "").ToString.Trim
            If WKT = "" Then
                ds.Dispose()
                Return Nothing
            End If

            Dim GeographicItemGeometry As Geometry = NetObjects.GISFunctions.WKTToGeometry(WKT)

            ds.Dispose()

            Return GeographicItemGeometry

        End If

    End Function

    ''' <summary>
    ''' Returns the caption of the first item of the requested group found at the point, or "" if
    ''' the point lies in none.
    ''' </summary>
    Public Function GetGeographicItem(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_GeographicItemGroup As eGeographicItemGroup) As String

        Dim GeographicItems As List(Of clsGeographicItem) = GetGeographicItems(xWGS84, yWGS84, CInt(ID_GeographicItemGroup).ToString)
        For Each GeographicItem As clsGeographicItem In GeographicItems
            ' The query is already filtered to this single group, so the group check here only
            ' guards against an item from another group.
            If GeographicItem.ID_GeographicItemGroup = ID_GeographicItemGroup Then Return GeographicItem.GeographicItem
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Returns one row per geographic item at the point with columns Typ, Wert, ID_Sort and
    ''' ID_Group. The groups are limited to the categories enabled in the view settings, and the
    ''' table is cached for repeated calls with the same point and group filter.
    ''' </summary>
    Public Function GetGeographicItemsTable(ByVal xWGS84 As Double, ByVal yWGS84 As Double) As DataTable

        Dim sSQL As New StringBuilder
        Dim NewRow As DataRow
        Dim GeographicItems As List(Of clsGeographicItem)
        Dim ID_Sort As Integer
        Dim ItemGroupsFilter As String = ""

        Dim sLocalitieIDsAdmin As String = ""
        Dim sLocalitieIDsNaturraume As String = ""
        Dim sLocalitieIDsSonstige As String = ""

        ' Each enabled category adds its ID list from MemoryData. If all three options are off,
        ' the filter stays empty, so GetGeographicItems applies no group condition and returns
        ' items of every group.
        If Optionen.ViewSettings.IsShowGeographicItemsAdministrativ = True Then
            sLocalitieIDsAdmin = NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, eGeographicItemGroupInSQL.Administrativ, eSprache.German)
            If sLocalitieIDsAdmin.Trim <> "" Then
                If sSQL.Length > 0 Then sSQL.Append(",")
                sSQL.Append(sLocalitieIDsAdmin.Trim)
            End If
        End If
        If Optionen.ViewSettings.IsShowGeographicItemsNaturraum = True Then
            sLocalitieIDsNaturraume = NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, eGeographicItemGroupInSQL.Naturraum, eSprache.German)
            If sLocalitieIDsNaturraume.Trim <> "" Then
                If sSQL.Length > 0 Then sSQL.Append(",")
                sSQL.Append(sLocalitieIDsNaturraume.Trim)
            End If
        End If
        If Optionen.ViewSettings.IsShowGeographicItemsOther = True Then
            sLocalitieIDsSonstige = NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, eGeographicItemGroupInSQL.Andere, eSprache.German)
            If sLocalitieIDsSonstige.Trim <> "" Then
                If sSQL.Length > 0 Then sSQL.Append(",")
                sSQL.Append(sLocalitieIDsSonstige.Trim)
            End If
        End If

        ' The key combines both coordinates, as formatted by the current culture, with the group
        ' filter; for x 8.5, y 48.7 and filter "3,4" it reads like "8.5-48.7-3,4".
        Dim Key As String = xWGS84 & "-" & yWGS84 & "-" & sSQL.ToString

        ' On a hit the same DataTable instance is returned again, so callers share it and should
        ' not dispose or alter it.
        If _Key_GeographicItems = Key Then
            Return _DataTable_GeographicItems
        End If

        ' The previous table is disposed before a new one is built, which invalidates any
        ' reference callers still hold to it.
        If _DataTable_GeographicItems IsNot Nothing Then _DataTable_GeographicItems.Dispose()
        _DataTable_GeographicItems = Nothing
        _DataTable_GeographicItems = New DataTable

        _DataTable_GeographicItems.Columns.Add("Typ", Type.GetType("System.String"))
        _DataTable_GeographicItems.Columns.Add("Wert", Type.GetType("System.String"))
        _DataTable_GeographicItems.Columns.Add("ID_Sort", Type.GetType("System.Int32"))
        _DataTable_GeographicItems.Columns.Add("ID_Group", Type.GetType("System.Int32"))

        ' The key is stored before the query runs, so a later call with the same inputs reuses
        ' this table even if the query found nothing.
        _Key_GeographicItems = Key

        GeographicItems = GetGeographicItems(xWGS84, yWGS84, sSQL.ToString)

        If GeographicItems Is Nothing Then
            Return _DataTable_GeographicItems
        End If

        For Each GeographicItem As clsGeographicItem In GeographicItems

            ID_Sort = 0

            ' Gives each known group a fixed rank from 1 to 8 for ordering; every other group gets
            ' 100 and sorts after them.
            Select Case GeographicItem.ID_GeographicItemGroup
                Case Is = CInt(eGeographicItemGroup.GeographicItemGroup_Verwaltung)
                    ID_Sort = 1
                Case Is = CInt(eGeographicItemGroup.GeographicItemGroup_Politisch)
                    ID_Sort = 2
                Case Is = CInt(eGeographicItemGroup.GeographicItemGroup_Verbandsorgane)
                    ID_Sort = 3
                Case Is = CInt(eGeographicItemGroup.GeographicItemGroup_Culture)
                    ID_Sort = 4
                Case Is = CInt(eGeographicItemGroup.GeographicItemGroup_Physical)
                    ID_Sort = 5
                Case Is = CInt(eGeographicItemGroup.GeographicItemGroup_Weg)
                    ID_Sort = 6
                Case Is = CInt(eGeographicItemGroup.Naturraumeinheiten)
                    ID_Sort = 7
                Case Is = CInt(eGeographicItemGroup.GeographicItemGroup_Schutzgebiete)
                    ID_Sort = 8
                Case Else
                    ID_Sort = 100
            End Select

            NewRow = _DataTable_GeographicItems.NewRow
            NewRow.Item("Typ") = NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, GeographicItem.ID_GeographicItemGroup, eSprache.German)
            NewRow.Item("Wert") = GeographicItem.GeographicItem
            NewRow.Item("ID_Sort") = ID_Sort

            ' Wrapping both the ID and the list in commas makes the test match whole IDs only;
            ' with group 5 and admin list "15,25", ",15,25," does not contain ",5,".
            Dim tmp As String = "," & GeographicItem.ID_GeographicItemGroup.ToString & ","

            ' Admin membership is tested first, then Naturraum; a group in neither list, or any
            ' group when the lists are empty, is tagged as Andere.
            If ("," & sLocalitieIDsAdmin & ",").Contains(tmp) = True Then
                NewRow.Item("ID_Group") = CInt(eGeographicItemGroupInSQL.Administrativ)
            ElseIf ("," & sLocalitieIDsNaturraume & ",").Contains(tmp) = True Then
                NewRow.Item("ID_Group") = CInt(eGeographicItemGroupInSQL.Naturraum)
            Else
                NewRow.Item("ID_Group") = CInt(eGeographicItemGroupInSQL.Andere)
            End If

            _DataTable_GeographicItems.Rows.Add(NewRow)

        Next

        GeographicItems.Clear()
        GeographicItems = Nothing

        Return _DataTable_GeographicItems

    End Function

#End Region 'GeographicItems

#End Region 'Methods

    ''' <summary>
    ''' Replaces the whole stored list: blank entries are skipped, the others are normalised with
    ''' FormatGUID_Std and joined with "|". Nulling the cached field makes the next read pick up the
    ''' saved value.
    ''' </summary>
    Public Sub Set_GUID_Orte_Export(ByVal value As List(Of String))

        Dim tmp As New StringBuilder

        For Each GUID_Ort As String In value
            ' Dropping blanks keeps the saved string free of empty segments such as "a||b".
            If GUID_Ort.Trim = "" Then Continue For
            GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            If tmp.Length > 0 Then tmp.Append("|")
            tmp.Append(GUID_Ort)
        Next

        NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Orte_Export", tmp.ToString)
        _GUIDs_Orte_Export = Nothing

    End Sub

    ''' <summary>
    ''' Normalises the GUID before the duplicate check, so the comparison matches the form the
    ''' setter stores. The method returns True both when the GUID is added and when it was already
    ''' present.
    ''' </summary>
    Public Function Add_GUID_Orte_Export(ByVal GUID_Ort As String) As Boolean

        Dim ListGUIDs As List(Of String) = GUID_Orte_Export
        GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)

        ' When the GUID is already present nothing is written back.
        If ListGUIDs.Contains(GUID_Ort) Then Return True
        ListGUIDs.Add(GUID_Ort)

        Set_GUID_Orte_Export(ListGUIDs)

        Return True

    End Function

    ''' <summary>
    ''' Adds several GUIDs with one write; duplicates, both against the stored list and within the
    ''' input, are skipped after normalisation. The list is saved even when nothing new was added.
    ''' </summary>
    Public Function Add_GUID_Orte_Export(ByVal GUID_Orte As List(Of String)) As Boolean

        Dim ListGUIDs As List(Of String) = GUID_Orte_Export

        For Each GUID_Ort As String In GUID_Orte
            GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            If ListGUIDs.Contains(GUID_Ort) Then Continue For
            ListGUIDs.Add(GUID_Ort)
        Next

        Set_GUID_Orte_Export(ListGUIDs)

        Return True

    End Function

    ''' <summary>
    ''' Removes each normalised GUID that is present, then saves the remaining list; GUIDs that are
    ''' absent are ignored.
    ''' </summary>
    Public Function Remove_GUID_Orte_Export(ByVal GUID_Orte As List(Of String)) As Boolean

        Dim ListGUIDs As List(Of String) = GUID_Orte_Export

        For Each GUID_Ort As String In GUID_Orte
            GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            If ListGUIDs.Contains(GUID_Ort) = False Then Continue For
            ListGUIDs.Remove(GUID_Ort)
        Next

        Set_GUID_Orte_Export(ListGUIDs)

        Return True

    End Function


    ''' <summary>
    ''' Writes an empty string, which the matching getter reads back as an empty list, and nulls the
    ''' cached field.
    ''' </summary>
    Public Function Clear_GUID_Orte_Export() As Boolean

        NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Orte_Export", "")
        _GUIDs_Orte_Export = Nothing

        Return True
    End Function


    ''' <summary>
    ''' Same save logic as Set_GUID_Orte_Export, for the setting "GUID_Regionen_Export".
    ''' </summary>
    Public Sub Set_GUID_Regionen_Export(ByVal value As List(Of String))

        Dim tmp As New StringBuilder

        For Each GUID_Region As String In value
            If GUID_Region.Trim = "" Then Continue For
            GUID_Region = clsGlobalFunctions.FormatGUID_Std(GUID_Region)
            If tmp.Length > 0 Then tmp.Append("|")
            tmp.Append(GUID_Region)
        Next

        NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Regionen_Export", tmp.ToString)
        _GUIDs_Regionen_Export = Nothing

    End Sub

    ''' <summary>
    ''' Same add logic as the single-GUID Add_GUID_Orte_Export, working on the regions list and
    ''' saving through Set_GUID_Regionen_Export.
    ''' </summary>
    Public Function Add_GUID_Regionen_Export(ByVal GUID_Region As String) As Boolean

        Dim ListGUIDs As List(Of String) = GUID_Regionen_Export
        GUID_Region = clsGlobalFunctions.FormatGUID_Std(GUID_Region)

        If ListGUIDs.Contains(GUID_Region) Then Return True
        ListGUIDs.Add(GUID_Region)

        Set_GUID_Regionen_Export(ListGUIDs)

        Return True

    End Function

End Class
