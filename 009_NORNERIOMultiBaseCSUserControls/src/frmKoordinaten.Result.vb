' Members of frmKoordinaten its callers use and no file declares; written from the callers.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmKoordinaten

    ''' <summary>What the dialog was closed with; Cancel until a choice is made.</summary>
    Public Enum Result_frmAssiKoordinaten
        ''' <summary>
        ''' Cancel is 0, the enum default, so a result never assigned reads as Cancel. The other
        ''' members count up from 1 in declaration order, for example Beide = 1 and Center = 2.
        ''' </summary>
        Cancel = 0
        Beide
        Center
        DeleteKoordinates
        Druch_Button_Karte
        Druch_Button_LeerFeld
        Druch_Button_OK
        Fundpunkt
        Fundpunkt_oder_Biotop
        GPS
        GeoGrKoordinaten
        Karten_Auswahl
        Koord_Raster
        Koordinate
        Koordinaten
        Koordinaten_Eingabe
        Nachtr
        Neu
        NewPoint
        NewPointGroup
        PointDeleted
        Position_App
        Position_Commufy
        Raster
        Rasterteilfl
        SetGauss_Krueger
        SetMTB
        SetRaster
        SetUTM
        TakeGPS
        TakeGauss
        TakeLiteratur
        TolNext
        TolSetCenter
        TolSquar
        Unbestimmte_Koordinate_oder_gesch
        Verschieben
        abbrechen
        gauss
        geodaetisch
    End Enum

    ''' <summary>
    ''' Reads and writes the same _App field the form uses internally.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Callers can only read this. It reports whatever _Result holds at the time of the call.
    ''' </summary>
    Public ReadOnly Property Result As Result_frmAssiKoordinaten
        Get
            Return _Result
        End Get
    End Property

End Class
