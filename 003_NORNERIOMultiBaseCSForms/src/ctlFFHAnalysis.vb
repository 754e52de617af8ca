Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

Partial Public Class ctlFFHAnalysis

    Private _App As clsApplication


    ''' <summary>
    ''' Raised when the control needs data. The host's handler supplies it, so nothing is shown
    ''' until a handler is attached.
    ''' </summary>
    Public Event LoadFFHData As LoadFFHDataEventHandler

    ''' <summary>
    ''' Keep these two values distinct, since each identifies a single export entry.
    ''' </summary>
    Private Const cMenu_Export_XLS As Integer = 100001
    Private Const cMenu_Export_PDF As Integer = 100002


    ' set aside: repeat of the Mode property in ctlFFHAnalysis.PropertiesInit.vb
'    ''' <summary>
'    ''' Heißt Arten/Reproduktionsnachweise/Bewertungen oder Einzelne Funddaten
'    ''' </summary>
'    Private Property Mode As clsEnums.eFFHMode

    ''' <summary>
    ''' Read-only view of _DoWork. Host code can read it, but only this class can change it.
    ''' </summary>
    Public ReadOnly Property DoWork As Boolean
        Get
            Return _DoWork
        End Get
    End Property

    ' set aside: repeat of the public properties in ctlFFHAnalysis.PropertiesInit.vb
'    ''' <summary>
'    ''' Private, so only this control can set or clear a cancel request.
'    ''' </summary>
'    Private Property CancelRequested As Boolean
'
'
'
'
'    Private Property IsUseAnzahl As Boolean
'    Private Property IsUseTGInfos As Boolean
'    Private Property IsUseUGBewertungen As Boolean
'    Private Property IsUsePartPlaces As Boolean
'    Private Property IsUseRatings_Year As Boolean
'    Private Property IsUseCRatings As Boolean
'
'    Private Property TableModus As FFH_Analysis_5.eTableModus
'
'    Private Property EndJahr As Integer
'    Private Property StartJahr As Integer
'
'    Private Property EPSG As Integer
'    Private Property Jahr As Integer
'
'    Private Property ID_Art As Integer
'
'
'    Private Property ID_Artengruppe As Integer
'
'    Private Property ID_SpezielleGruppe As Integer
'
'    Private Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
'
'    ''' <summary>
'    ''' Gibt an, ob die SanKey-Daten Arten, Ratings oder Testgebiete/Orte enthalten
'    ''' </summary>
'    Private Property SanKeyMode As clsEnums.eFFHSanKeyMode
'
'    ''' <summary>
'    ''' Enthält die Gebietsbezeichnungen der Bioregionen (Bezeichnungen, nicht GUIDs)
'    ''' </summary>
'    Private Property BioGeoReg As List(Of String)
'    Private Property Ratings As List(Of String)
'
'
'    Private Property Orte As List(Of String)
'
End Class
