' Holds the state and navigation logic of a user control that shows one record of type 24 in
' tblAufnahme, tied to a location, with a map or a defaults panel beside it. The Application
' setter clears every cached object and hands the application to the map viewer and the defaults
' control. After that, the Ort, Aufnahme, Fundpunkt and AddInDataList getters build their objects
' on first use and re-point them when the stored GUID fields change. The GetGUID_Aufnahme
' functions move through records by ascending ID_Aufnahme and stop at the ends instead of
' wrapping. RefreshDesign and RefreshMap rebuild the detail pane from the registry-stored
' DetailModus and from the Ort and Fundpunkt coordinates.
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports NORNERIO.Standard.Components
Imports WinControls.Controls.ImageListView

Partial Public Class Fischkataster
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

#Region "Events"

#End Region

#Region "Icons"
    ''' <summary>
    ''' Built on first access and kept in the shared backing field, so every instance of the control
    ''' uses one painter. Icons are looked up under the "LockStatusProvider." prefix in the assembly
    ''' that contains Beobachtungen_List.
    ''' </summary>
    Private Shared ReadOnly Property IconPainter As Syncfusion.Drawing.IconPaint
        Get
            Dim IconNamespace As String = "LockStatusProvider"

            If _IconPainter Is Nothing Then
                _IconPainter = New Syncfusion.Drawing.IconPaint(IconNamespace & ".", GetType(Beobachtungen_List).Assembly)
            End If
            Return _IconPainter
        End Get
    End Property

#End Region

#Region "Properties"
    Public ReadOnly Property IsLocked() As Boolean
        Get
            Return _IsLocked
        End Get
    End Property

    ''' <summary>
    ''' The getter reads the registry on every call and never returns _DetailModus. It falls back to
    ''' 1 when no setting is stored, and to GMapViewer when no application is set. Without an
    ''' application the setter discards the value.
    ''' </summary>
    Public Property DetailModus As eDetailModus
        Get
            If _App Is Nothing Then
                Return eDetailModus.GMapViewer
            Else
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailModus", 1)
            End If
        End Get
        Set(value As eDetailModus)
            If _App Is Nothing Then
            Else
                _DetailModus = value
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailModus", CInt(_DetailModus))

                ' RefreshDesign must run first because it sets GMapViewer.Visible, and RefreshMap
                ' exits early while the viewer is hidden.
                RefreshDesign()
                RefreshMap()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Created on first use and dropped by the Application setter, so each application gets a fresh
    ''' Fundpunkt.
    ''' </summary>
    Public ReadOnly Property Fundpunkt As clsFundpunkt
        Get
            If _Fundpunkt Is Nothing Then
                _Fundpunkt = New clsFundpunkt
            End If
            Return _Fundpunkt
        End Get
    End Property

    Private ReadOnly Property HasGeometry As Boolean
        Get
            ' Ort returns Nothing for an empty GUID_Ort, so this check covers both "no location"
            ' and "location without geometry".
            If Ort Is Nothing Then Return False
            If Ort.Geometry Is Nothing Then Return False
            Return True
        End Get
    End Property

    Public ReadOnly Property GUID_Daten_Selected As String
        Get
            ' With nothing selected the result is an empty string. With several rows selected only
            ' the first selected record is used, and the GUID column is found by its database
            ' field name.
            If GridGroupingDaten.Table.SelectedRecords.Count = 0 Then
                Return ""
            Else
                Return FormatGUID_Std(GridGroupingDaten.Table.SelectedRecords(0).Record(GridGroupingDaten.Column_DataBaseFieldName("GUID_Daten")).ToString)
            End If
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Passing Nothing is ignored, so the previous application and its caches stay in
            ' place.
            If Value Is Nothing Then
            Else
                _App = Value

                ' Cached objects belong to the previous application, so they are cleared here; the
                ' lazy getters rebuild them against the new one.
                _Ort = Nothing
                _Aufnahme = Nothing

                _AddInDataList = Nothing
                _Fundpunkt = Nothing

                _DataTable?.Dispose()
                _DataTable = Nothing

                ' InitControl runs before the map viewer and the defaults control receive the
                ' application.
                InitControl()

                GMapViewer.SetApplication(_App, cRegistryName)

                Fischkataster_Standardwerte.Application = Application
            End If
        End Set
    End Property

    ''' <summary>
    ''' One search form is shared through Application.Objects under the SearchOrt key. It is created
    ''' only when it is not registered yet, then cached in _frmSearchOrte.
    ''' </summary>
    Private ReadOnly Property SearchOrte() As frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) = False Then
                    Dim x As New frmSearchOrte(Application, "", "")
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, x)
                End If

                _frmSearchOrte = Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt)
            End If

            ' The settings are reapplied on every access, not only when the form is created, so
            ' the shared instance is set up for this control even if it came from
            ' Application.Objects.
            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False

                .Include_Ortstypen = False
                .Include_ID_Ortstypen_Set(0)

                .Filter_ID_Ortstypen_Set(0)
                ' Restricts the search to location type 18 with single selection.
                .Filter_ID_Ortstyp = 18
                .Filter_Ortstyp_Enabled = True

                .MultiSelect = False
                .IsShowVerknuepfungsmodus = False

                .ParentRegistryName = cRegistryName
            End With
            Return _frmSearchOrte
        End Get
    End Property

    Public ReadOnly Property Aufnahme As clsAufnahme
        Get
            ' An empty GUID normally means there is no record. The exception is a record that is
            ' flagged as new and has no GUID yet, which still gets an object.
            If GUID_Empty(GUID_Aufnahme) = True AndAlso _Aufnahme_IsNew = False Then
                Return Nothing
            Else

                If _Aufnahme Is Nothing Then
                    _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
                Else
                    ' The cached object is re-pointed instead of rebuilt. _DataTable is set to
                    ' Nothing so the data is loaded again for the new record.
                    If GUID_Equal(_Aufnahme.GUID_Aufnahme, GUID_Aufnahme) = False Then
                        _Aufnahme.GUID_Aufnahme = GUID_Aufnahme
                        _DataTable = Nothing
                    End If
                End If
                Return _Aufnahme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Aufnahme: builds the object once, then re-points it when GUID_Ort changes. An empty
    ''' GUID returns Nothing but keeps the cached object.
    ''' </summary>
    Public ReadOnly Property Ort As clsOrt
        Get
            If GUID_Empty(GUID_Ort) = True Then
                Return Nothing
            Else
                If _Ort Is Nothing Then
                    _Ort = New clsOrt(_App, GUID_Ort, False)
                Else
                    If GUID_Equal(_Ort.GUID_Ort, GUID_Ort) = False Then
                        _Ort.GUID_Ort = GUID_Ort
                    End If
                End If
            End If
            Return _Ort
        End Get
    End Property

    ''' <summary>
    ''' Created once per application with AddInType Fischkataster.
    ''' </summary>
    Private ReadOnly Property AddInDataList() As clsAddInDataList
        Get
            If _AddInDataList Is Nothing Then
                _AddInDataList = New clsAddInDataList
                _AddInDataList.Application = _App
                _AddInDataList.AddInType = clsEnums.eAddInType.Fischkataster
            End If

            ' Synced with the cached _Aufnahme field rather than the Aufnahme property, so reading
            ' this never creates a record object. When _Aufnahme is Nothing, the list keeps its
            ' previous GUID.
            If _Aufnahme IsNot Nothing Then
                If GUID_Equal(_AddInDataList.GUID_Aufnahme, _Aufnahme.GUID_Aufnahme) = False Then _AddInDataList.GUID_Aufnahme = _Aufnahme.GUID_Aufnahme
            End If

            Return _AddInDataList
        End Get
    End Property

    ''' <summary>
    ''' True only while a record object exists, the new flag is set and the GUID is still empty.
    ''' Once the record has a GUID this returns False even if the flag stays set.
    ''' </summary>
    Public ReadOnly Property Aufnahme_IsNew() As Boolean
        Get
            If _Aufnahme Is Nothing Then
                Return False
            ElseIf _Aufnahme_IsNew = False Then
                Return False
            ElseIf GUID_Empty(GUID_Aufnahme) = True Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property Aufnahme_HasData() As Boolean
        Get
            Return _Aufnahme_HasData
        End Get
    End Property

    Private ReadOnly Property FirstVisibleField As String
        Get
            Return GridGroupingDaten.TableDescriptor.VisibleColumns(0).Name
        End Get
    End Property

    Public ReadOnly Property LoadInProgress As Boolean
        Get
            Return _LoadInProgress
        End Get
    End Property

    ''' <summary>
    ''' Each of these GUID getters returns the backing field normalised by FormatGUID_Std, so
    ''' callers compare GUIDs in a single format.
    ''' </summary>
    Public ReadOnly Property GUID_Aufnahme() As String
        Get
            Return FormatGUID_Std(_GUID_Aufnahme)
        End Get
    End Property

    Public ReadOnly Property GUID_Ort() As String
        Get
            Return FormatGUID_Std(_GUID_Ort)
        End Get
    End Property

    Public ReadOnly Property GUID_Aufnahme_Last() As String
        Get
            Return FormatGUID_Std(_GUID_Aufnahme_Last)
        End Get
    End Property

    Public Property IsWriteProtected() As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal Value As Boolean)
            _IsWriteProtected = Value
            RefreshEnabled()

            RaiseEvent IsWriteProtectedChanged()
        End Set
    End Property

    ''' <summary>
    ''' Stored as "1" or "0" with a default of "1", so it reads True until it is saved otherwise.
    ''' </summary>
    Public Property IsPreserveOrt() As Boolean
        Get
            If _App Is Nothing Then
                Return False
            Else
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsPreserveOrt", "1")
            End If
        End Get
        Set(ByVal Value As Boolean)
            If _App Is Nothing Then
            Else
                ' An unchanged value writes nothing and raises no event.
                If IsPreserveOrt = Value Then Exit Property

                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsPreserveOrt", IIf(Value = True, "1", "0"))
                RaiseEvent IsPreserveOrtChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The checks run in order, and the first failing one returns False. Reading AddInDataList here
    ''' may create the list.
    ''' </summary>
    Public ReadOnly Property CanEdit As Boolean
        Get
            If _App Is Nothing Then
                Return False
            ElseIf _Aufnahme Is Nothing Then
                Return False
            ElseIf AddInDataList.CanEditData = False Then
                Return False
            ElseIf _App.CanEditFileDataBase = False Then
                Return False
            ElseIf Aufnahme_IsNew = True Then
                Return _App.User.HasRights(clsEnums.eUserRights.eAddNew, "", "", "")
            Else
                If IsWriteProtected = True Then Return False
                If IsLocked = True Then Return False

                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property CanAddAufnahme() As Boolean
        Get
            If _App Is Nothing Then
                Return False
            ElseIf _App.CanEditFileDataBase = False Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property NavigationInProgress As Boolean
        Get
            Return _NavigationInProgress
        End Get
    End Property
#End Region

#Region "Functions"

    ''' <summary>
    ''' Filters to Aufnahmetyp 24, and also to the given location when its GUID is not empty, then
    ''' returns the GUID with the lowest ID. NZ turns an empty result into "". The SQL Server query
    ''' uses IN and the other engines use =; both match the single MIN row.
    ''' </summary>
    Public Function GetGUID_Aufnahme_First(ByVal GUID_Ort As String) As String
        Dim SQL_Filter As String

        If GUID_Empty(GUID_Ort) = True Then
            SQL_Filter = "ID_Aufnahmetyp=" & 24
        Else
            SQL_Filter = "ID_Aufnahmetyp=" & 24 & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN (SELECT MIN(ID_Aufnahme) FROM tblAufnahme WHERE " & SQL_Filter & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            Case Else
                Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme=(SELECT MIN(ID_Aufnahme) FROM tblAufnahme WHERE " & SQL_Filter & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End Select

    End Function

    ''' <summary>
    ''' Same filter as GetGUID_Aufnahme_First, but returns the highest ID. For IDs 5, 9 and 12 it
    ''' returns the GUID of ID 12.
    ''' </summary>
    Public Function GetGUID_Aufnahme_Last(ByVal GUID_Ort As String) As String
        Dim SQL_Filter As String

        If GUID_Empty(GUID_Ort) = True Then
            SQL_Filter = "ID_Aufnahmetyp=" & 24
        Else
            SQL_Filter = "ID_Aufnahmetyp=" & 24 & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN (SELECT MAX(ID_Aufnahme) FROM tblAufnahme WHERE " & SQL_Filter & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            Case Else
                Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme=(SELECT MAX(ID_Aufnahme) FROM tblAufnahme WHERE " & SQL_Filter & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End Select

    End Function

    ''' <summary>
    ''' Finds the smallest ID that is greater than the ID of the currently loaded record (the
    ''' GUID_Aufnahme property, not the parameter) within the filter.
    ''' </summary>
    Public Function GetGUID_Aufnahme_Next(ByVal GUID_Ort As String) As String
        Dim SQL_Filter As String

        If GUID_Empty(GUID_Ort) = True Then
            SQL_Filter = "ID_Aufnahmetyp=" & 24
        Else
            SQL_Filter = "ID_Aufnahmetyp=" & 24 & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        Dim Result As String

        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                Result = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN (SELECT MIN(ID_Aufnahme) FROM tblAufnahme WHERE ID_Aufnahme > (SELECT ID_Aufnahme FROM tblAufnahme WHERE GUID_Aufnahme=" & FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & ") AND " & SQL_Filter & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            Case Else
                Result = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme=(SELECT MIN(ID_Aufnahme) FROM tblAufnahme WHERE ID_Aufnahme > (SELECT ID_Aufnahme FROM tblAufnahme WHERE GUID_Aufnahme=" & FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & ") AND " & SQL_Filter & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End Select

        ' When no later record matches, navigation stays on the last record instead of wrapping.
        ' With IDs 5, 9 and 12, the current ID 5 gives 9, while the current ID 12 finds nothing
        ' and falls back to Last, which is 12 again.
        If Result.Trim = "" Then
            Result = GetGUID_Aufnahme_Last(GUID_Ort)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Mirror of GetGUID_Aufnahme_Next: it finds the largest ID below the current record's ID
    ''' within the same filter.
    ''' </summary>
    Public Function GetGUID_Aufnahme_Prev(ByVal GUID_Ort As String) As String
        Dim SQL_Filter As String

        If GUID_Empty(GUID_Ort) = True Then
            SQL_Filter = "ID_Aufnahmetyp=" & 24
        Else
            SQL_Filter = "ID_Aufnahmetyp=" & 24 & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        Dim Result As String

        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                Result = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN (SELECT MAX(ID_Aufnahme) FROM tblAufnahme WHERE ID_Aufnahme < (SELECT ID_Aufnahme FROM tblAufnahme WHERE GUID_Aufnahme=" & FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & ") AND " & SQL_Filter & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            Case Else
                Result = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme=(SELECT MAX(ID_Aufnahme) FROM tblAufnahme WHERE ID_Aufnahme < (SELECT ID_Aufnahme FROM tblAufnahme WHERE GUID_Aufnahme=" & FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & ") AND " & SQL_Filter & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End Select

        ' At the start of the list it falls back to First. With IDs 5, 9 and 12, the current ID 9
        ' gives 5, and the current ID 5 gives 5 again.
        If Result.Trim = "" Then
            Result = GetGUID_Aufnahme_First(GUID_Ort)
        End If
        Return Result
    End Function
#End Region

#Region "Methodes"
    ''' <summary>
    ''' Uses _App without a check, so it needs an application to be set. Both detail controls are
    ''' hidden first, so at most one is shown. A mode other than the two handled ones collapses the
    ''' detail panel.
    ''' </summary>
    Private Sub RefreshDesign()
        Dim val As String
        Dim intDefault_SplitterDistance_Main As Integer = 300
        Dim intDefault_SplitterDistance_Top As Integer = 300

        'Detailbereich
        GMapViewer.Visible = False
        Fischkataster_Standardwerte.Visible = False

        Select Case DetailModus
            Case eDetailModus.GMapViewer
                HeaderDetails.ValuesPrimary.Heading = "Übersichtskarte"
                SplitterTop.Panel2Collapsed = False
                GMapViewer.Visible = True
            Case eDetailModus.DefaultValues
                HeaderDetails.ValuesPrimary.Heading = "Standardwerte"
                SplitterTop.Panel2Collapsed = False
                Fischkataster_Standardwerte.Visible = True
            Case Else
                SplitterTop.Panel2Collapsed = True
        End Select

        val = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistanceMain", intDefault_SplitterDistance_Main)
        ' A missing or non-numeric registry value falls back to the default of 300.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(val) = True Then
            SplitterMain.SplitterDistance = val
        Else
            SplitterMain.SplitterDistance = intDefault_SplitterDistance_Main
        End If

        val = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistanceTop", intDefault_SplitterDistance_Top)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(val) = True Then
            ' The top value stores the width of the right panel, so the splitter distance is
            ' measured from the right edge. For a width of 1000 and a stored 300, the distance
            ' becomes 700, and the right panel keeps 300 pixels when the control is resized.
            SplitterTop.SplitterDistance = SplitterTop.Width - CInt(val)
        Else
            SplitterTop.SplitterDistance = SplitterTop.Width - intDefault_SplitterDistance_Top
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the map with one point each time it is called, and does nothing while the map is
    ''' hidden.
    ''' </summary>
    Public Sub RefreshMap()

        Dim Geometry As NetTopologySuite.Geometries.Geometry = Nothing
        Dim X, Y As Double

        If GMapViewer.Visible = False Then Exit Sub

        With GMapViewer
            ' Layout is suspended while overlays are cleared and rebuilt, and resumed at the end,
            ' so the viewer redraws once.
            .SuspendLayout()
            .ClearOverlays()
            .ClearFundpunkt()
        End With

        ' The location supplies both the geometry outline and its WGS84 coordinates.
        If HasGeometry = True Then
            X = 0
            Y = 0
            Geometry = Ort.Geometry
            X = Ort.xWGS84
            Y = Ort.yWGS84
        End If

        ' A find point counts as set when either coordinate is non-zero, and then it replaces the
        ' location coordinates but keeps the geometry. With a location at (10.5, 53.2): a
        ' Fundpunkt of (0, 0) keeps 10.5/53.2, and (10.6, 0) moves the point to 10.6/0.
        If Fundpunkt.X <> 0 Or Fundpunkt.Y <> 0 Then
            X = Fundpunkt.X
            Y = Fundpunkt.Y
        End If
        ' With neither a geometry nor a find point, the point is added at (0, 0) with no geometry.
        GMapViewer.AddBeobachtung(X, Y, "", Geometry)

        With GMapViewer
            ' Zooming to the added geometries comes before the map refresh, so the refresh draws
            ' the final view.
            .ZoomToGeometries()
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub
#End Region

End Class
