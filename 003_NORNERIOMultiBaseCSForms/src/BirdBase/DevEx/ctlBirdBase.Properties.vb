' Exposes the control's state flags and lazily creates the helper objects it works through. Each
' helper is built on first access from the shared application object `_App` and then cached in a
' private field, so later reads return the same instance. The map is kept in the application's
' object registry rather than in a field, so it is shared with other users of that registry. The
' error and status properties pass through to `Beobachtungen`, which reading them creates if
' needed.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.Interfaces
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors

Namespace BirdBase.DevEx
    Partial Public Class ctlBirdBase
        Inherits ctlBase

#Region "Eigenschaften"

        'Designer

        'Überwachung
        Private WithEvents _ContextMenu_Allgemein As DXPopupMenu
        Private WithEvents _ColSelection As NORNERIO.MultiBaseCS.UserControls.DevEx.frmColumnSelection

        'Ereignisse

        Public ReadOnly Property LoadInProgress As Boolean
            Get
                Return _LoadInProgress
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing while `_App` is unset and creates nothing in that case, so callers must
        ''' handle a missing result before use.
        ''' </summary>
        Private ReadOnly Property Functions As clsBirdBaseFunctions
            Get
                If _App Is Nothing Then Return Nothing
                If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
                Return _Functions
            End Get
        End Property

#End Region

        Public ReadOnly Property NavigationInProgress As Boolean
            Get
                Return _NavigationInProgress
            End Get
        End Property

        ''' <summary>
        ''' Unlike `Functions`, this does not check `_App`, so it is built with whatever `_App`
        ''' holds at first access; from then on the cached instance is returned.
        ''' </summary>
        Private ReadOnly Property Mapping As clsMapping_BirdBase
            Get
                If _Mapping Is Nothing Then _Mapping = New clsMapping_BirdBase(_App)
                Return _Mapping
            End Get
        End Property

        Private ReadOnly Property Converter As clsConverter_BirdBase
            Get
                ' Reading `Mapping` here means creating the converter also creates the mapping,
                ' and both share that one mapping instance.
                If _Converter Is Nothing Then _Converter = New clsConverter_BirdBase(_App, Mapping, Nothing, Nothing)
                Return _Converter
            End Get
        End Property

#Region "Überwachung"

        Public ReadOnly Property Flag_KorrekturDataValid As Boolean
            Get
                Return Beobachtungen.Flag_KorrekturDataValid
            End Get
        End Property

        Public ReadOnly Property CountErrors As Integer
            Get
                Return Beobachtungen.CountErrors
            End Get
        End Property

        Private ReadOnly Property FirstVisibleField As String
            Get
                ' Takes the name at index 0 of the `Wiederfunde` list's column names, so it needs
                ' at least one column to be present.
                Return Wiederfunde.Liste.SpaltenNamen(0)
            End Get
        End Property

        Public ReadOnly Property HasBeringung As Boolean
            Get
                Return Beobachtungen.HasBeringung
            End Get
        End Property

        Public ReadOnly Property HasWiederfunde As Boolean
            Get
                Return Beobachtungen.HasWiederfunde
            End Get
        End Property


#End Region

#Region "Eigenschaften"

        Private ReadOnly Property BriefEditor As clsBriefEditor
            Get
                If _App Is Nothing Then Return Nothing
                If _BriefEditor Is Nothing Then _BriefEditor = New clsBriefEditor(_App)
                Return _BriefEditor
            End Get
        End Property

        Private ReadOnly Property Map As clsMap
            Get
                ' The map is created once per application registry under `eMap`; if an entry
                ' already exists, that entry is reused and its settings are left unchanged.
                If Not _App.Objects.Exists(clsApplication_Objects.eObjects.eMap) Then
                    Dim l_Map As New clsMap
                    With l_Map
                        .Application = Application
                        .Result_RasterValueLength = 5
                    End With

                    _App.Objects.AddObject(clsApplication_Objects.eObjects.eMap, l_Map)
                End If

                ' The map is read back from the registry on every access instead of being cached
                ' here, so a map another component has replaced under `eMap` is picked up.
                Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.eMap), clsMap)
            End Get
        End Property

        Public ReadOnly Property Beobachtungen As clsBirdBaseBeobachtungen
            Get
                ' The `Überwachung` properties read through this getter, so checking any of them
                ' constructs the observations object as a side effect.
                If _Beobachtungen Is Nothing Then _Beobachtungen = New clsBirdBaseBeobachtungen(_App)
                Return _Beobachtungen
            End Get
        End Property

#End Region

    End Class
End Namespace
