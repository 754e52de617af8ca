' Declares a form built on the Krypton toolkit's KryptonForm that holds two fixed string values
' and an empty declarations region.
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.Tables.Base
Imports Microsoft.SqlServer.Management.Smo
Imports NORNERIO.MultiBaseCS.Tables
Imports WinControls.ListView
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.RasterE
Imports NORNERIO.MultiBaseCS.Assistents.WizardBase
Imports NORNERIO.MultiBaseCS.UserControls

Partial Public Class frmAssiAnalysis
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' A Const with no access modifier is Private in a VB class, so this value can be read only
    ''' inside frmAssiAnalysis.
    ''' </summary>
    Const cRegistryName As String = "Assistents.frmAssiAnalysis"
    ''' <summary>
    ''' Like the constant above, this is fixed when the code is compiled and cannot be reassigned at
    ''' run time.
    ''' </summary>
    Const cApplicationName As String = "MultiBaseCS"


#Region "Declarations"

#End Region

End Class
