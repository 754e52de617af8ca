''' <summary>
''' Holds BatBase export options: StartJahr and EndJahr, Beschreibungstext, Zeitraum values for
''' Beringung and Wiederfund plus their mode, optional winter dates and several flags. Most
''' properties pass values straight through; the enum fields start at their zero value, the years at
''' 0, the winter dates at Nothing, and nothing checks that StartJahr is not after EndJahr.
''' Beschreibungstext trims on set, so it needs a non-Nothing value. UseHalbjahre is derived on
''' read: when both Zeitraum values are Jahr, or both are Winter, it reads False; a stored True
''' reads True with Jahr and Winter.
''' </summary>
Public Class clsExport_Mark_BatBase_Properties
    Private _StartJahr As Integer = 0
    Private _EndJahr As Integer = 0
    Private _Beschreibungstext As String = ""
    Private _Zeitraum_Beringung As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum = Nothing
    Private _Zeitraum_Wiederfund As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum = Nothing
    Private _Zeitraum_ModusBeriWF As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF = Nothing
    Private _UseAllDataFromRingnummer As Boolean = True
    Private _UseArtensteckbrief As Boolean = True
    Private _UseHalbjahre As Boolean = False


    Private _WinterStart As Date? = Nothing
    Private _WinterEnde As Date? = Nothing

#Region "Properties"
    Public Property WinterEnde As Date?
        Get
            Return _WinterEnde
        End Get
        Set(value As Date?)
            _WinterEnde = value
        End Set
    End Property
    Public Property WinterStart As Date?
        Get
            Return _WinterStart
        End Get
        Set(value As Date?)
            _WinterStart = value
        End Set
    End Property
    Public Property UseHalbjahre As Boolean
        Get
            If Zeitraum_Beringung = BaseClasses.clsEnums.eBatBaseZeitraum.Jahr And Zeitraum_Wiederfund = BaseClasses.clsEnums.eBatBaseZeitraum.Jahr Then
                Return False
            ElseIf Zeitraum_Beringung = BaseClasses.clsEnums.eBatBaseZeitraum.Winter And Zeitraum_Wiederfund = BaseClasses.clsEnums.eBatBaseZeitraum.Winter Then
                Return False
            Else
                Return _UseHalbjahre
            End If
        End Get
        Set(value As Boolean)
            _UseHalbjahre = value
        End Set
    End Property

    Public Property UseArtensteckbrief As Boolean
        Get
            Return _UseArtensteckbrief
        End Get
        Set(value As Boolean)
            _UseArtensteckbrief = value
        End Set
    End Property

    Public Property Zeitraum_ModusBeriWF As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF
        Get
            Return _Zeitraum_ModusBeriWF
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF)
            _Zeitraum_ModusBeriWF = value
        End Set
    End Property

    Public Property Zeitraum_Wiederfund As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum
        Get
            Return _Zeitraum_Wiederfund
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum)
            _Zeitraum_Wiederfund = value
        End Set
    End Property

    Public Property Zeitraum_Beringung As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum
        Get
            Return _Zeitraum_Beringung
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum)
            _Zeitraum_Beringung = value
        End Set
    End Property

    Public Property StartJahr As Integer
        Get
            Return _StartJahr
        End Get
        Set(value As Integer)
            _StartJahr = value
        End Set
    End Property

    Public Property EndJahr As Integer
        Get
            Return _EndJahr
        End Get
        Set(value As Integer)
            _EndJahr = value
        End Set
    End Property

    Public Property Beschreibungstext As String
        Get
            Return _Beschreibungstext
        End Get
        Set(value As String)
            _Beschreibungstext = value.Trim
        End Set
    End Property

    Public Property UseAllDataFromRingnummer As Boolean
        Get
            Return _UseAllDataFromRingnummer
        End Get
        Set(value As Boolean)
            _UseAllDataFromRingnummer = value
        End Set
    End Property
#End Region

End Class
