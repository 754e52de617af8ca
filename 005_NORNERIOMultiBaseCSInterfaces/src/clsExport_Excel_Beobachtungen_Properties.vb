' Gathers options for an Excel Beobachtungen export: IsUseVerwendung defaults to True,
' IsExportBehoerdenintern, IsUseHerausgabe and AddWorkerItems to False, and ShapeFieldList stays
' Nothing until a caller assigns one.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsExport_Excel_Beobachtungen_Properties

    Private _AddWorkerItems As Boolean = False
    Public Property ShapeFieldList As BaseClasses.clsShapeFieldList = Nothing

    Public Property IsUseVerwendung As Boolean = True
    Public Property IsExportBehoerdenintern As Boolean = False

    Public Property IsUseHerausgabe As Boolean = False
#Region "Properties"
    Public Property AddWorkerItems As Boolean
        Get
            Return _AddWorkerItems
        End Get
        Set(value As Boolean)
            _AddWorkerItems = value
        End Set
    End Property

#End Region
End Class
