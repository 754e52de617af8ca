' Holds the bird-ringing module's preferences and record-code prefixes, filling them from two
' stores whenever an application object is attached and writing them back only when Store is
' called. Display and insert flags, the observer GUID and the text-editor path go through the
' application-settings store under a fixed title and section. The four prefixes and the KA flag go
' through the database parameter table. Attaching an application, by constructor or by the
' Application property, reloads everything and overwrites values set earlier. The two BasisFolder
' properties keep no state here and pass straight through to the system object.
Imports NORNERIO.Standard.BaseClasses

Public Class clsBirdBaseSettings
    Private Const cAppTitle As String = "MultiBaseCS"
    Private Const cSection As String = "BirdBaseSettings"

    ''' <summary>
    ''' LoadData and Store both return at once when this is Nothing, so such an instance keeps its
    ''' initializer values and persists nothing.
    ''' </summary>
    Private _App As clsApplication

#Region "Properties"

    ''' <summary>
    ''' Each flag's initializer matches the "1" or "0" default that LoadData passes for it, so a
    ''' missing setting leaves the flag as it starts out.
    ''' </summary>
    Public Property IsInsertAbgeschriebenOnBeobachter As Boolean = False
    Public Property IsInsertAbgeschriebenOnRingserie As Boolean = False
    Public Property IsUseBirdBaseMode_Beobachter As Boolean = True
    Public Property IsUseBirdBaseMode_BStatus_2 As Boolean = True
    Public Property IsShowVectorAsMeter As Boolean = False
    Public Property IsShowVectorAsGrad As Boolean = False
    Public Property IsShowKreisOnReferenzort As Boolean = True
    Public Property IsUpdateKorrekturdataOnLoad As Boolean = True
    ''' <summary>
    ''' LoadData sets this False unless the parameter is exactly "1", so the True initializer lasts
    ''' only until the first load.
    ''' </summary>
    Public Property IsUseKARingserieForNotHomeZentralen As Boolean = True

    ''' <summary>
    ''' GUID and path are read with their current values as defaults, so a missing key keeps the
    ''' empty string.
    ''' </summary>
    Public Property GUID_Beobachter As String = ""
    Public Property PathTextEditor As String = ""
    ''' <summary>
    ''' These defaults are also restored after loading whenever the stored parameter is blank.
    ''' </summary>
    Public Property PraefixBeringungHome As String = "BH"
    Public Property PraefixBeringungNotHome As String = "BA"
    Public Property PraefixWiederfundHome As String = "WH"
    Public Property PraefixWiederfundNotHome As String = "WA"

    Public Property Application As clsApplication
        Get
            Return _App
        End Get

        Set
            ' Reloads immediately, which discards unsaved edits; assigning Nothing makes LoadData
            ' return, so the current values stay.
            _App = Value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' The value lives on the system object, so neither LoadData nor Store touches it.
    ''' </summary>
    Public Property BasisFolder_Briefe As String
        Get
            Return _App.System.BirdBase_BasisFolder_Briefe
        End Get
        Set(value As String)
            _App.System.BirdBase_BasisFolder_Briefe = value
        End Set
    End Property

    Public Property BasisFolder_Importe As String
        Get
            Return _App.System.BirdBase_BasisFolder_Importe
        End Get
        Set(value As String)
            _App.System.BirdBase_BasisFolder_Importe = value
        End Set
    End Property

#End Region

    Private Sub LoadData()
        If _App Is Nothing Then Return

        With _App.NetObjects.Registry
            GUID_Beobachter = .Get34uAppSetting(cAppTitle, cSection, "GUID_Beobachter", GUID_Beobachter).ToString()
            ' Each stored or default text is converted implicitly by VB when assigned to the
            ' Boolean, so "1" gives True and "0" gives False.
            IsInsertAbgeschriebenOnBeobachter = .Get34uAppSetting(cAppTitle, cSection, "IsInsertAbgeschriebenOnBeobachter", "0")
            IsInsertAbgeschriebenOnRingserie = .Get34uAppSetting(cAppTitle, cSection, "IsInsertAbgeschriebenOnRingserie", "0")
            ' A missing key yields True here, matching the value the property starts out with.
            IsUpdateKorrekturdataOnLoad = .Get34uAppSetting(cAppTitle, cSection, "IsUpdateKorrekturdataOnLoad", "1")
            PathTextEditor = .Get34uAppSetting(cAppTitle, cSection, "PathTextEditor", PathTextEditor).ToString()
            IsShowKreisOnReferenzort = .Get34uAppSetting(cAppTitle, cSection, "IsShowKreisOnReferenzort", "1")
            IsShowVectorAsMeter = .Get34uAppSetting(cAppTitle, cSection, "IsShowVectorAsMeter", "0")
            IsShowVectorAsGrad = .Get34uAppSetting(cAppTitle, cSection, "IsShowVectorAsGrad", "0")
            IsUseBirdBaseMode_Beobachter = .Get34uAppSetting(cAppTitle, cSection, "IsUseBirdBaseMode_Beobachter", "1")
            IsUseBirdBaseMode_BStatus_2 = .Get34uAppSetting(cAppTitle, cSection, "IsUseBirdBaseMode_BStatus_2", "1")
        End With

        ' Prefixes come from the database parameters rather than the settings store; blank results
        ' are replaced further down.
        PraefixBeringungHome = _App.Database.Parameter.GetParameter(clsEnums.eParameter.BirdBasePraefixBeringungHome)
        PraefixBeringungNotHome = _App.Database.Parameter.GetParameter(clsEnums.eParameter.BirdBasePraefixBeringungNotHome)
        PraefixWiederfundHome = _App.Database.Parameter.GetParameter(clsEnums.eParameter.BirdBasePraefixWiederfundHome)
        PraefixWiederfundNotHome = _App.Database.Parameter.GetParameter(clsEnums.eParameter.BirdBasePraefixWiederfundNotHome)

        Dim s As String = _App.Database.Parameter.GetParameter(clsEnums.eParameter.BirdBaseUseKAForNotHomeZentrale)
        ' Only the exact text "1" enables this. Any other value, such as "0", "" or "True", leaves
        ' it False.
        IsUseKARingserieForNotHomeZentralen = False
        If s = "1" Then
            IsUseKARingserieForNotHomeZentralen = True
        End If

        ' Example: a parameter of "  " trims to "", so the prefix reverts to "BH". A value of " BX
        ' " is kept with its spaces.
        If PraefixBeringungHome.Trim = "" Then PraefixBeringungHome = "BH"
        If PraefixBeringungNotHome.Trim = "" Then PraefixBeringungNotHome = "BA"
        If PraefixWiederfundHome.Trim = "" Then PraefixWiederfundHome = "WH"
        If PraefixWiederfundNotHome.Trim = "" Then PraefixWiederfundNotHome = "WA"
    End Sub

    Public Sub Store()
        If _App Is Nothing Then Return

        With _App.NetObjects.Registry
            .Save34uAppSetting(cAppTitle, cSection, "GUID_Beobachter", GUID_Beobachter)
            .Save34uAppSetting(cAppTitle, cSection, "PathTextEditor", PathTextEditor)
            ' Flags are written as "1" or "0", the same text LoadData uses as defaults, so a store
            ' followed by a load keeps each flag unchanged.
            .Save34uAppSetting(cAppTitle, cSection, "IsUpdateKorrekturdataOnLoad", IIf(IsUpdateKorrekturdataOnLoad, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowKreisOnReferenzort", IIf(IsShowKreisOnReferenzort, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowVectorAsMeter", IIf(IsShowVectorAsMeter, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowVectorAsGrad", IIf(IsShowVectorAsGrad, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsUseBirdBaseMode_Beobachter", IIf(IsUseBirdBaseMode_Beobachter, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsUseBirdBaseMode_BStatus_2", IIf(IsUseBirdBaseMode_BStatus_2, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsInsertAbgeschriebenOnRingserie", IIf(IsInsertAbgeschriebenOnRingserie, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsInsertAbgeschriebenOnBeobachter", IIf(IsInsertAbgeschriebenOnBeobachter, "1", "0"))
        End With

        ' Prefixes are saved as they stand, even when blank; the next LoadData maps a blank prefix
        ' back to its default.
        _App.Database.Parameter.SetParameter(clsEnums.eParameter.BirdBasePraefixBeringungHome, PraefixBeringungHome)
        _App.Database.Parameter.SetParameter(clsEnums.eParameter.BirdBasePraefixBeringungNotHome, PraefixBeringungNotHome)
        _App.Database.Parameter.SetParameter(clsEnums.eParameter.BirdBasePraefixWiederfundHome, PraefixWiederfundHome)
        _App.Database.Parameter.SetParameter(clsEnums.eParameter.BirdBasePraefixWiederfundNotHome, PraefixWiederfundNotHome)

        ' Writing "1" or "0" matches the exact "1" comparison in LoadData.
        If IsUseKARingserieForNotHomeZentralen Then
            _App.Database.Parameter.SetParameter(clsEnums.eParameter.BirdBaseUseKAForNotHomeZentrale, "1")
        Else
            _App.Database.Parameter.SetParameter(clsEnums.eParameter.BirdBaseUseKAForNotHomeZentrale, "0")
        End If

    End Sub

    Public Sub New(Application As clsApplication)
        ' Loads at once; passing Nothing leaves every property at its initializer value.
        _App = Application
        LoadData()
    End Sub

End Class
