Partial Class Monitoring
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents tlpTop As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdGotoEinzeldatensatz As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdAllgemeinMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents panData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panDetails As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderGroupDaten As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents HeaderOrtsdetails As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdDetailModus As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdAddInType As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents cmdSaveData As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdSearchOrt As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents DataGridMonitoring As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents InfoLabelBar As NORNERIO.Standard.Controls.InfoLabelBar
    Friend WithEvents cmdReload As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdParameterInfos As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Monitoring_Wolf_Genetik As Monitoring_Wolf_Genetik
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents FileViewer As FileViewer
    Friend WithEvents cmdFiles_Add As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFiles_Select As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFiles_ZipFiles As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents panGeographicData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GridViewGeographicData As System.Windows.Forms.DataGridView
    Friend WithEvents cmdRasterAssi As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdShowInMap As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdEmpty As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Monitoring_Wolf_Anzahl As Monitoring_Wolf_Anzahl
    Friend WithEvents Monitoring_Wolf_Allgemein As Monitoring_Wolf_Allgemein
    Friend WithEvents Monitoring_Fischotter_Allgemein As Monitoring_Fischotter_Allgemein
    Friend WithEvents SplitterDataGrid As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents DataGridMonitoringExtended As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents HeaderExtended As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCoordsCode As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
End Class
