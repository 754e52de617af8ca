' Exposes the state of a user control that lists add-in data records in a grid and hosts detail,
' documentation and journal sub-controls. The permission properties combine the application, the
' write-protection flag and a lazily built add-in data list into yes-or-no answers. The add-in
' data list getter copies the current add-in type, Aufnahme and Ort GUIDs into the list on each
' read before returning it. Setting Application clears that context and reinitialises the control.
' Setting AddInType reloads the detail mode, redraws, refreshes data once initialised, raises
' AddInTypeChanged and stores the choice.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class Zusatzmodule
    Inherits System.Windows.Forms.UserControl

#Region "Fields"

    Private WithEvents _ColSelection As frmColumnSelection

#End Region 'Fields

#Region "Events"


    '
    'Für das Mapping
    '



#End Region 'Events

#Region "Properties"

    Public ReadOnly Property GUID_Daten_Selected() As String
        Get
            ' With nothing selected this returns an empty string; otherwise only the first
            ' selected record is read, its GUID_Daten column found through
            ' Column_DataBaseFieldName and formatted.
            If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
                Return ""
            Else
                Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record(GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")).ToString())
            End If
        End Get
    End Property

    Private ReadOnly Property FirstVisibleField() As String
        Get
            ' Requires at least one visible column, since index 0 is read without a check.
            Return GridGroupingControl.TableDescriptor.VisibleColumns(0).Name
        End Get
    End Property

    Public ReadOnly Property IsUseAufnahme() As Boolean
        Get
            Return AddInDataList.IsUseAufnahme
        End Get
    End Property

    Default Public ReadOnly Property ID_Arten(ByVal AddInType As eAddInType) As List(Of Integer)
        Get
            Return AddInDataList.ID_Arten(AddInType)
        End Get
    End Property

    Public ReadOnly Property ID_Gruppe() As Integer
        Get
            Return AddInDataList.ID_Gruppe
        End Get
    End Property

    Public ReadOnly Property VisibleColumns() As List(Of String)
        Get
            Dim sbDefault As System.Text.StringBuilder
            Dim s As String
            Dim Columns(), Positions() As String
            Dim Result As New List(Of String)

            sbDefault = New System.Text.StringBuilder
            Dim Field As String
            ' Builds the default as trimmed, upper-cased standard field names joined by "|", so
            ' "Art" and " datum" give "ART|DATUM".
            For Each Field In AddInDataList.StdFields
                If sbDefault.ToString = "" Then
                    sbDefault.Append(Field.ToString.Trim.ToUpper)
                Else
                    sbDefault.Append("|" & Field.ToString.Trim.ToUpper)
                End If
            Next

            ' "Columns" holds which fields are shown and "ColumnsPosition" holds their order; both
            ' fall back to the standard list.
            s = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "Columns", sbDefault.ToString).ToUpper
            Columns = s.Split("|"c)
            s = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "ColumnsPosition", sbDefault.ToString).ToUpper
            Positions = s.Split("|"c)

            ' Order comes from Positions and only names also in Columns survive, so Columns "A|C"
            ' with Positions "C|B|A" gives C, A; a name repeated in Positions is added twice.
            For Each Column As String In Positions
                If Columns.Contains(Column) Then Result.Add(Column)
            Next

            Return Result
        End Get
    End Property

    Private Shared ReadOnly Property IconPainter() As Syncfusion.Drawing.IconPaint
        Get
            Dim ResourcePath As String = "LockStatusProvider"
            ' Built once on first access and shared by all instances; icons are looked up under
            ' the "LockStatusProvider." prefix in the assembly of Beobachtungen_List.
            If _IconPainter Is Nothing Then _IconPainter = New Syncfusion.Drawing.IconPaint(ResourcePath & ".", GetType(Beobachtungen_List).Assembly)
            Return _IconPainter
        End Get
    End Property

    Public Property IsWriteProtected() As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            _IsWriteProtected = value
            ' The flag is pushed to the five hosted sub-controls before the enabled state is
            ' recomputed.
            Me.Zusatzmodule_Details_Biber.IsWriteProtected = IsWriteProtected
            Me.Zusatzmodule_Details_Fledermaeuse.IsWriteProtected = IsWriteProtected
            Me.Zusatzmodule_Details_Grossvoegel.IsWriteProtected = IsWriteProtected
            Me.Zusatzmodule_Dokumentation.IsWriteProtected = IsWriteProtected
            Me.Zusatzmodule_Journal.IsWriteProtected = IsWriteProtected
            RefreshEnabled()
        End Set
    End Property

    Public ReadOnly Property CanEdit() As Boolean
        Get
            ' Conditions are checked in order, and the first one that fails returns False.
            If _App Is Nothing Then
                Return False
            ElseIf IsWriteProtected Then
                Return False
            ElseIf Not _App.CanEditFileDataBase Then
                Return False
            ElseIf Not AddInDataList.CanEditData Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property CanAddBeobachtung() As Boolean
        Get
            If _App Is Nothing Then
                Return False
            ElseIf _App.Version.IsLimitReached Then
                Return False
            ElseIf IsWriteProtected Then
                Return False
            ElseIf Not _App.CanEditFileDataBase Then
                Return False
            Else
                ' In Aufnahme mode an Aufnahme must be set, otherwise an Ort; a missing context
                ' blocks adding even when the data list would allow it.
                If AddInDataList.IsUseAufnahme Then
                    If _Aufnahme Is Nothing Then Return False
                Else
                    If _Ort Is Nothing Then Return False
                End If
                If Not AddInDataList.CanAddData Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property CanAddAufnahme() As Boolean
        Get
            If _App Is Nothing Then
                Return False
            ElseIf IsWriteProtected Then
                Return False
            ElseIf Not _App.CanEditFileDataBase Then
                Return False
            ElseIf Not AddInDataList.IsUseAufnahme Then
                Return False
            ElseIf Not AddInDataList.CanAddData Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property NavigationInProgress() As Boolean
        Get
            Return _NavigationInProgress
        End Get
    End Property

    Public ReadOnly Property LoadInProgress() As Boolean
        Get
            Return _LoadInProgress
        End Get
    End Property

    Private ReadOnly Property AddInDataList() As clsAddInDataList
        Get
            ' Created lazily with the current _App; the Application setter clears it, so the next
            ' read rebuilds it for the new application.
            If _AddInDataList Is Nothing Then
                _AddInDataList = New clsAddInDataList
                _AddInDataList.Application = _App
            End If
            If Not (_AddInDataList.AddInType = AddInType) Then _AddInDataList.AddInType = AddInType
            ' Only a non-null context overwrites a GUID; when _Aufnahme or _Ort is cleared, the
            ' list keeps the GUID it had.
            If _Aufnahme IsNot Nothing Then
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_AddInDataList.GUID_Aufnahme, _Aufnahme.GUID_Aufnahme) Then _AddInDataList.GUID_Aufnahme = _Aufnahme.GUID_Aufnahme
            End If
            If _Ort IsNot Nothing Then
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_AddInDataList.GUID_Ort, _Ort.GUID_Ort) Then _AddInDataList.GUID_Ort = _Ort.GUID_Ort
            End If
            Return _AddInDataList
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored and leaves the previous application and context in place.
            If value Is Nothing Then Exit Property
            _App = value
            _Ort = Nothing
            _Aufnahme = Nothing
            _AddInDataList = Nothing
            InitControl()
            SetApplication()
        End Set
    End Property

    Public Property AddInType() As eAddInType
        Get
            Return _AddInType
        End Get
        Set(ByVal value As eAddInType)
            ' A value with no description, or one that is not available, becomes Unbekannt before
            ' the comparison, so repeating such a value counts as no change.
            If clsEnums.GetEnumDescription(value).Trim = "" Then value = eAddInType.Unbekannt
            If Not AddInDataList.IsAddInAvailable(value) Then value = eAddInType.Unbekannt
            If _AddInType = value Then Exit Property
            _AddInType = value
            Me.Zusatzmodule_Daten.AddInType = AddInType
            ' Reads the detail mode for the new type from the registry, with 104 as the default
            ' when none is stored.
            DetailModus = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "DetailModus", CStr(104))), eDetailModus)
            RefreshDesign()
            ' Data is reloaded only after initialisation, but the event below is raised either
            ' way.
            If _IsInit Then RefreshData(True)
            RaiseEvent AddInTypeChanged()
            ' Saved under cRegistryName, not the RegistryName used for DetailModus above.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastAddInType", CStr(CInt(_AddInType)))
        End Set
    End Property

#End Region 'Properties

End Class
