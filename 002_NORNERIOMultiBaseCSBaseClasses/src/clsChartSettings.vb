''' <summary>
''' Holds per-series and chart-wide display settings for a chart and persists them through the
''' registry helper reached via the application object. Per-series values (bar color, border color,
''' border width and legend text) live in four dictionaries keyed by an integer index. Each of these
''' is stored under its own subsection, named from cSection plus a suffix, while the chart-wide
''' values are plain properties stored under cSection itself. LoadData fills both from storage; it
''' runs from the constructor and whenever Application is assigned, and Store writes everything
''' back. Both do nothing while no application is set, so until then settings exist only in memory.
''' </summary>
Public Class clsChartSettings

#Region "  Deklarationen  "
    ''' <summary>
    ''' Together with cSection this forms the storage path; LoadData and Store must use the same
    ''' pair of values, or saved settings are not found again.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"
    Private Const cSection As String = "ChartSettings"
    ''' <summary>
    ''' Application context whose NetObjects.Registry supplies the store; while it is Nothing,
    ''' LoadData and Store both return at once.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Per-series dictionaries map a series index to its value; an index without an entry falls
    ''' back to the default in the matching property getter.
    ''' </summary>
    Private _BarColor As New Dictionary(Of Int32, System.Drawing.Color)
    Private _LegendenText As New Dictionary(Of Int32, String)
    Private _BorderColor As New Dictionary(Of Int32, Drawing.Color)
    Private _BorderWidth As New Dictionary(Of Int32, Integer)

#End Region
#Region "  Properties  "
    ''' <summary>
    ''' Assigning an application clears the four per-series dictionaries and refills them from
    ''' storage, dropping unsaved per-series changes; chart-wide properties keep their current value
    ''' only where nothing is stored.
    ''' </summary>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value
            LoadData()
        End Set
    End Property
    ''' <summary>
    ''' Default property, so an instance can be indexed directly, e.g. settings(2). An index without
    ''' a stored color yields a random pick from a fixed list of 13 colors, and that pick is not
    ''' cached, so two reads of the same unset index can return different colors until a value is
    ''' set.
    ''' </summary>
    Default Public Property BarColor(ByVal Index As Int32) As Drawing.Color
        Get
            If _BarColor.ContainsKey(Index) = True Then
                Return _BarColor(Index)
            Else
                Dim FarbenListe As New List(Of Drawing.Color) From {Drawing.Color.OrangeRed, Drawing.Color.SandyBrown, Drawing.Color.DarkSeaGreen, Drawing.Color.BlueViolet, Drawing.Color.YellowGreen, Drawing.Color.LightGoldenrodYellow, Drawing.Color.IndianRed, Drawing.Color.PaleVioletRed, Drawing.Color.AliceBlue, Drawing.Color.DarkSlateBlue, Drawing.Color.DarkOliveGreen, Drawing.Color.LawnGreen, Drawing.Color.RosyBrown}
                Dim i As New Random
                ' The upper bound of Next is exclusive, so RandomIndex stays within 0 to 12 for
                ' the 13 entries.
                Dim RandomIndex As Integer = i.Next(0, FarbenListe.Count)
                Return FarbenListe(RandomIndex)
            End If
        End Get
        Set(value As Drawing.Color)
            ' Remove followed by Add acts as an upsert; Add alone would throw ArgumentException
            ' for a key already present.
            If _BarColor.ContainsKey(Index) = True Then _BarColor.Remove(Index)
            _BarColor.Add(Index, value)
        End Set
    End Property
    ''' <summary>
    ''' Unset indexes read as black, the same default LoadData passes for this subsection.
    ''' </summary>
    Public Property BorderColor(ByVal Index As Int32) As Drawing.Color
        Get
            If _BorderColor.ContainsKey(Index) = False Then
                Return Drawing.Color.Black
            Else
                Return _BorderColor.Item(Index)
            End If
        End Get
        Set(value As Drawing.Color)
            If _BorderColor.ContainsKey(Index) = True Then _BorderColor.Remove(Index)
            _BorderColor.Add(Index, value)
        End Set
    End Property
    ''' <summary>
    ''' Unset indexes read as width 0.
    ''' </summary>
    Public Property BorderWidth(ByVal Index As Int32) As Int32
        Get
            If _BorderWidth.ContainsKey(Index) = False Then
                Return 0
            Else
                Return _BorderWidth.Item(Index)
            End If
        End Get
        Set(value As Int32)
            If _BorderWidth.ContainsKey(Index) = True Then _BorderWidth.Remove(Index)
            _BorderWidth.Add(Index, value)
        End Set
    End Property
    ''' <summary>
    ''' Unset indexes read as an empty string.
    ''' </summary>
    Public Property LegendenText(ByVal Index As Int32) As String
        Get
            If _LegendenText.ContainsKey(Index) = False Then
                Return ""
            Else
                Return _LegendenText(Index)
            End If
        End Get
        Set(value As String)
            If _LegendenText.ContainsKey(Index) = True Then _LegendenText.Remove(Index)
            _LegendenText.Add(Index, value)
        End Set
    End Property
    ''' <summary>
    ''' These initial values stay in effect until LoadData finds a stored value; each one is passed
    ''' to the store as the fallback when its key is missing.
    ''' </summary>
    Public Property ChartBackColor As System.Drawing.Color = System.Drawing.Color.FromArgb(&HD7, &HE4, &HBD)
    Public Property LegendenPosition As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eLegendenPosition = clsEnums.eLegendenPosition.Keine_Legende
    Public Property Diagrammtyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDiagrammTyp = clsEnums.eDiagrammTyp.DiagrammTyp_Saeulen
    Public Property IsGradientBackColor As Boolean = False
    Public Property IsVisibleToolBar As Boolean = False
    Public Property IsPrimaryGridLinesHorizontal As Boolean = True
    Public Property IsSecondaryGridLinesHorizontal As Boolean = False
    Public Property IsPrimaryGridLinesVertical As Boolean = False
    Public Property IsSecondaryGridLinesVertical As Boolean = False
    Public Property Diagrammtitel As String = ""
    Public Property Diagrammbeschriftung As String = ""

#End Region
#Region "  Methods  "

    ''' <summary>
    ''' Per-series subsections are read by first enumerating their keys, so every index saved
    ''' earlier comes back without the caller knowing the indexes.
    ''' </summary>
    Public Sub LoadData()
        If _App Is Nothing Then Exit Sub
        Dim Reg As NORNERIO.Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry
        Dim KeyListe As List(Of String)
        Dim Value As String
        ' Clearing first means Add below never meets a duplicate key, and in-memory entries not
        ' found in storage are dropped.
        _BarColor.Clear()
        KeyListe = Reg.Get34uAppSettingKeys(cAppTitle, cSection & "_BarColors")
        For Each Item In KeyListe
            Value = Reg.Get34uAppSetting(cAppTitle, cSection & "_BarColors", Item, Drawing.Color.Beige.ToArgb.ToString)
            ' Entries whose key or value is not numeric are skipped silently instead of failing in
            ' CInt. For example, key "3" with value "-16777216" becomes index 3 holding
            ' Color.FromArgb(-16777216).
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = True AndAlso Standard.BaseClasses.clsGlobalFunctions.IsNumber(Item) = True Then
                _BarColor.Add(CInt(Item), Drawing.Color.FromArgb(CInt(Value)))
            End If
        Next
        _BorderColor.Clear()
        KeyListe = Reg.Get34uAppSettingKeys(cAppTitle, cSection & "_BorderColor")
        For Each Item In KeyListe
            Value = Reg.Get34uAppSetting(cAppTitle, cSection & "_BorderColor", Item, Drawing.Color.Black.ToArgb.ToString)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = True AndAlso Standard.BaseClasses.clsGlobalFunctions.IsNumber(Item) = True Then
                _BorderColor.Add(CInt(Item), Drawing.Color.FromArgb(CInt(Value)))
            End If
        Next
        _BorderWidth.Clear()
        KeyListe = Reg.Get34uAppSettingKeys(cAppTitle, cSection & "_BorderWidth")
        For Each Item In KeyListe
            Value = Reg.Get34uAppSetting(cAppTitle, cSection & "_BorderWidth", Item, "0")
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = True AndAlso Standard.BaseClasses.clsGlobalFunctions.IsNumber(Item) = True Then
                _BorderWidth.Add(CInt(Item), CInt(Value))
            End If
        Next
        _LegendenText.Clear()
        KeyListe = Reg.Get34uAppSettingKeys(cAppTitle, cSection & "_LegendenText")
        For Each Item In KeyListe
            Value = Reg.Get34uAppSetting(cAppTitle, cSection & "_LegendenText", Item, "")
            ' Legend text needs only a numeric key; any string value is accepted, including an
            ' empty one.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Item) = True Then
                _LegendenText.Add(CInt(Item), Value)
            End If
        Next
        ' Each chart-wide value is read with its current value as the default, so a missing key
        ' leaves the property unchanged. The color is stored as the integer from ToArgb and
        ' rebuilt with FromArgb.
        ChartBackColor = Drawing.Color.FromArgb(CInt(Reg.Get34uAppSetting(cAppTitle, cSection, "ChartBackColor", ChartBackColor.ToArgb)))
        ' The enum values are stored as integers and converted back with CInt.
        LegendenPosition = CInt(Reg.Get34uAppSetting(cAppTitle, cSection, "LegendenPosition", LegendenPosition))
        ' CBool turns the "1" or "0" text that Store writes back into a Boolean.
        IsVisibleToolBar = CBool(Reg.Get34uAppSetting(cAppTitle, cSection, "IsVisibleToolBar", IsVisibleToolBar))
        IsGradientBackColor = CBool(Reg.Get34uAppSetting(cAppTitle, cSection, "IsGradientBackColor", IsGradientBackColor))
        Diagrammtitel = Reg.Get34uAppSetting(cAppTitle, cSection, "Diagrammtitel", Diagrammtitel)
        Diagrammbeschriftung = Reg.Get34uAppSetting(cAppTitle, cSection, "Diagrammbeschriftung", Diagrammbeschriftung)
        Diagrammtyp = CInt(Reg.Get34uAppSetting(cAppTitle, cSection, "Diagrammtyp", Diagrammtyp))
        IsPrimaryGridLinesHorizontal = CBool(Reg.Get34uAppSetting(cAppTitle, cSection, "IsPrimaryGridLinesHorizontal", IsPrimaryGridLinesHorizontal))
        IsSecondaryGridLinesHorizontal = CBool(Reg.Get34uAppSetting(cAppTitle, cSection, "IsSecondaryGridLinesHorizontal", IsSecondaryGridLinesHorizontal))
        IsPrimaryGridLinesVertical = CBool(Reg.Get34uAppSetting(cAppTitle, cSection, "IsPrimaryGridLinesVertical", IsPrimaryGridLinesVertical))
        IsSecondaryGridLinesVertical = CBool(Reg.Get34uAppSetting(cAppTitle, cSection, "IsSecondaryGridLinesVertical", IsSecondaryGridLinesVertical))
        Reg = Nothing
    End Sub

    ''' <summary>
    ''' Per-series entries are written only for indexes present in the dictionaries, so an index
    ''' never set is not saved and keeps falling back to its getter default on the next load.
    ''' </summary>
    Public Sub Store()
        If _App Is Nothing Then Exit Sub
        Dim Reg As NORNERIO.Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry
        For Each Item In _BarColor.Keys
            ' Colors are saved as their ARGB integer so that LoadData can rebuild them with
            ' FromArgb.
            Reg.Save34uAppSetting(cAppTitle, cSection & "_BarColors", Item, _BarColor(Item).ToArgb)
        Next
        For Each Item In _BorderColor.Keys
            Reg.Save34uAppSetting(cAppTitle, cSection & "_BorderColor", Item, _BorderColor(Item).ToArgb)
        Next
        For Each Item In _BorderWidth.Keys
            Reg.Save34uAppSetting(cAppTitle, cSection & "_BorderWidth", Item, _BorderWidth(Item).ToString)
        Next
        For Each Item In _LegendenText.Keys
            Reg.Save34uAppSetting(cAppTitle, cSection & "_LegendenText", Item, _LegendenText(Item).ToString)
        Next
        Reg.Save34uAppSetting(cAppTitle, cSection, "ChartBackColor", ChartBackColor.ToArgb)
        Reg.Save34uAppSetting(cAppTitle, cSection, "LegendenPosition", LegendenPosition)
        ' Booleans are written as "1" or "0", which the CBool calls in LoadData read back.
        Reg.Save34uAppSetting(cAppTitle, cSection, "IsVisibleToolBar", IIf(IsVisibleToolBar = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSection, "IsGradientBackColor", IIf(IsGradientBackColor = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSection, "Diagrammtitel", Diagrammtitel)
        Reg.Save34uAppSetting(cAppTitle, cSection, "Diagrammbeschriftung", Diagrammbeschriftung)
        Reg.Save34uAppSetting(cAppTitle, cSection, "Diagrammtyp", Diagrammtyp)
        Reg.Save34uAppSetting(cAppTitle, cSection, "IsPrimaryGridLinesHorizontal", IIf(IsPrimaryGridLinesHorizontal = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSection, "IsSecondaryGridLinesHorizontal", IIf(IsSecondaryGridLinesHorizontal = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSection, "IsPrimaryGridLinesVertical", IIf(IsPrimaryGridLinesVertical = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSection, "IsSecondaryGridLinesVertical", IIf(IsSecondaryGridLinesVertical = True, "1", "0"))
        Reg = Nothing
    End Sub

#End Region
    ''' <summary>
    ''' Stored settings are loaded immediately; when Application is Nothing, the defaults stay in
    ''' place until the Application property is set.
    ''' </summary>
    Public Sub New(Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        _App = Application
        LoadData()
    End Sub

End Class
