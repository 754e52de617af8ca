' Declares, for this ribbon form, a handler signature that receives a clsOrt, a private numbering
' of the form's pages and two menu entry codes.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm


#Region "Events"
    Delegate Sub Ort_EditEventHandler(ByVal Ort As clsOrt)
#End Region

#Region "Konstanten"
    ''' <summary>
    ''' Values start at 1 and run to 11 without gaps.
    ''' </summary>
    Private Enum ePages
        Grunddaten = 1
        WeitereDaten = 2
        Habitatdaten = 3
        TimeLine = 4
        Gefaehrdungen = 5
        Konflikte = 6
        Massnahmen = 7
        Ortstypen = 8
        Regionen = 9
        FFHMonitoring = 10
        ShapeData = 11
    End Enum

    Private Enum eMenuArt
        Auswaehlen = 3016
        Loeschen = 3017
    End Enum
#End Region

End Class
End Namespace
