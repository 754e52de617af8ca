''' <summary>
''' Holds options for an Insectis-type export: an export type defaulting to eTypeInsectis.Insectis,
''' IsUseVerwendung defaulting to True and IsExportBehoerdenintern to False. The three properties
''' pass values straight through to their fields without checks, so a freshly created instance
''' already describes a complete default configuration.
''' </summary>
Public Class clsExport_Insectis_Properties
    Private _ExportType As clsEnums.eTypeInsectis = clsEnums.eTypeInsectis.Insectis
    Private _IsUseVerwendung As Boolean = True
    Private _IsExportBehoerdenintern As Boolean = False

#Region "Properties"

    Public Property ExportType As clsEnums.eTypeInsectis
        Get
            Return _ExportType
        End Get
        Set(value As clsEnums.eTypeInsectis)
            _ExportType = value
        End Set
    End Property

    Public Property IsUseVerwendung As Boolean
        Get
            Return _IsUseVerwendung
        End Get
        Set(value As Boolean)
            _IsUseVerwendung = value
        End Set
    End Property

    Public Property IsExportBehoerdenintern As Boolean
        Get
            Return _IsExportBehoerdenintern
        End Get
        Set(value As Boolean)
            _IsExportBehoerdenintern = value
        End Set
    End Property
#End Region

End Class
