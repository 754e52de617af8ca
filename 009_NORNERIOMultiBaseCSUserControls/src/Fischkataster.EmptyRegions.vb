Imports System.Resources
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports DevExpress.XtraEditors
Imports Syncfusion.Windows.Forms
Imports NORNERIO.Standard.PropertyGrid
Partial Public Class Fischkataster
    Inherits System.Windows.Forms.UserControl

#Region "Designer Control"

#Region " cmdSaveData"
#End Region

#Region " GMapViewer "
#End Region

#Region " SplitterTop "
#End Region

#Region " HeaderDetails "
#End Region

#Region " cmdEmptyItem"
#End Region

#Region " cmdLock"
#End Region

#Region " txtObereFischereibehoerde"
#End Region

#Region " txtStreckenbreite "
#End Region

#Region " lblStreckenbreite "
#End Region

#Region " txtProbestellenID"
#End Region

#Region " lblProbestellenID"
#End Region

#Region " panDaten1 "
#End Region

#Region " panDaten2 "
#End Region

#Region " Fischkataster_Standardwerte "
#End Region

#Region " txtToleranz "
#End Region

#Region " lblToleranz "
#End Region

#Region " txtNachweistyp"
#End Region

#Region " txtHerkunft"
#End Region

#Region " lblNachweistyp"
#End Region

#Region " lblHerkunft"
#End Region

#Region " cmdBeobachtungAddBeifangFische"
#End Region

#Region " cmdBeobachtungAddBeifangWirbellose"
#End Region

#Region " KryptonLabel3"
#End Region

#Region " lblHerausgabe"
#End Region

#Region " txtVerwendung"
#End Region

#Region " txtHerausgabe"
#End Region

#End Region

#Region "Controlvariables"

#End Region

#Region "Events"

#End Region

End Class
