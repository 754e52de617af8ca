''' <summary>
''' Lets the user choose a map mode (web tile maps or WMS services) and a map type within that mode,
''' and saves both as form settings in the application registry when OK is clicked. Setting
''' Application fills the mode list, restores the saved mode, rebuilds the type list for that mode,
''' and then restores the saved type. The _IsLoading flag keeps the mode-change handler from
''' rebuilding the list while this runs. The provider and WMS collections are fetched from the
''' application's net objects on first use and then cached.
''' </summary>
Public Class frmFFHEditMapType
    ' -- Konstanten
    Private Const cRegistryName As String = "BaseClasses.frmFFHEditMapType"

    ' -- Eigenschaften
    Private _App As clsApplication

    ' -- Variablen
    Private _IsLoading As Boolean = False
    Private _GMapMap As NORNERIO.Standard.GIS.clsGMapMaps = Nothing
    Private _WMSServices As NORNERIO.Standard.GIS.clsWMSServices = Nothing

    <System.ComponentModel.Browsable(False)> _
    Public Property Application As clsApplication
        Set(value As clsApplication)
            ' A Nothing value leaves the current application in place and skips reloading.
            If value Is Nothing Then Return

            _App = value

            InitData()
        End Set
        Get
            Return _App
        End Get
    End Property
    Private ReadOnly Property GMapMaps As NORNERIO.Standard.GIS.clsGMapMaps
        Get
            If _GMapMap Is Nothing Then _GMapMap = _App.NetObjects.GetWMTSProvider()
            Return _GMapMap
        End Get
    End Property
    Private ReadOnly Property WMSServices As NORNERIO.Standard.GIS.clsWMSServices
        Get
            If _WMSServices Is Nothing Then
                If _App IsNot Nothing Then
                    _WMSServices = _App.NetObjects.GetWMSServices(1)
                End If
            End If
            Return _WMSServices
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        ' Assigning through the property runs InitData, so the lists are filled as soon as the
        ' form is built.
        Me.Application = Application
    End Sub

    Private Sub RefreshMapTypes()
        cboMapType.Clear()

        ' Mode 2 lists providers group by group, mode 3 lists WMS group names, and any other value
        ' leaves the list empty.
        Select Case CInt(cboMapMode.Value)
            Case 2
                For Each RegGroup In GMapMaps.GetMapProviderGroupsSorted(Nothing)
                    For Each RegServer In GMapMaps.GetMapProvidersSorted(RegGroup.Key, Nothing)
                        cboMapType.AddItem(RegServer.Value.Id.ToString, RegServer.Key, "", Nothing)
                    Next
                Next

            Case 3
                ' The SortedList puts the group names in alphabetical order, and a repeated name
                ' makes Add throw.
                Dim Groups As New SortedList
                With WMSServices.Groups
                    ' The Groups collection is read from index 1 to Count.
                    For i = 1 To .Count
                        Groups.Add(.Item(i), .Item(i))
                    Next
                End With

                For i = 0 To Groups.Count - 1
                    cboMapType.AddItem(Groups.GetByIndex(i).ToString, Groups.GetByIndex(i).ToString, "", Nothing)
                Next
        End Select

        cboMapType.SetFirstValue()
    End Sub

    Private Sub InitData()
        If Application Is Nothing Then Return

        _IsLoading = True

        cboMapMode.Clear()
        cboMapMode.AddItem(2, "WebTile-Karten", "", Nothing)
        cboMapMode.AddItem(3, "WMS-Dienste", "", Nothing)

        cboMapMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", CStr(2))

        RefreshMapTypes()

        ' The saved type is applied only after the list for the restored mode has been built.
        cboMapType.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")

        _IsLoading = False
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Both values are saved on every OK, even if unchanged, while Cancel closes without
        ' saving.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", cboMapMode.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", cboMapType.Value)

        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub cboMapMode_ValueChanged(ByVal Sender As Object) Handles cboMapMode.ValueChanged
        If _IsLoading Then Return
        RefreshMapTypes()
    End Sub
End Class
