Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.Tables.DevEx
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList


Namespace DevEx
	Partial Class frmAssiExportShape
		Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Windows Form Designer generated code "
#End Region

	End Class
End Namespace
