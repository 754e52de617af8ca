' Declares the private enumerations of the partial ctlBatBase control: one numbering its bars and
' one numbering check states, from unchecked through five present-field states.
Imports NORNERIO.MultiBaseCS.Forms.Gis
Imports NORNERIO.MultiBaseCS.Forms.BatBase
Imports NORNERIO.MultiBaseCS.Forms.BatBase.DevEx
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Index.Quadtree
Imports NetTopologySuite.Index.Strtree
Imports Npgsql.Internal.TypeHandlers
Imports System
Imports System.Data.Common


Namespace BatBase.DevEx

Partial Public Class ctlBatBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Events"

#End Region

#Region "Bars"


    Private Enum eBars

        ''' <summary>
        ''' Status starts at 1, so an unassigned eBars, which holds 0, matches no named member.
        ''' </summary>
        Status = 1

    End Enum

#End Region

#Region "Enumerationen"

    ''' <summary>
    ''' Ungeprueft is 0, so an unassigned eCheckStatus reads as unchecked. The others count 1 to 5
    ''' in field order.
    ''' </summary>
    Private Enum eCheckStatus
        Ungeprueft = 0
        Ringnummer_vorhanden = 1
        Beringer_vorhanden = 2
        Beringungsort_vorhanden = 3
        Beringungsdatum_vorhanden = 4
        ''' <summary>
        ''' Art_vorhanden holds the highest value, 5.
        ''' </summary>
        Art_vorhanden = 5
    End Enum

#End Region


End Class

End Namespace
