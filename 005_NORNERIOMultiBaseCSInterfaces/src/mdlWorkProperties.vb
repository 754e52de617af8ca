' Holds the option sets that import and export jobs read. Each nested class is a plain container:
' private fields carry the defaults, and public properties get and set them. The classes share no
' state and never call each other. Apart from UseHalbjahre, no property reads another, so any
' value a caller leaves unset keeps its field default. Many string setters call Trim, so stored
' text loses leading and trailing whitespace, while others store strings exactly as given. List
' properties hand out the live list rather than a copy.
Imports NORNERIO.MultiBaseCS.Assistents

''' <summary>
''' Because these classes are nested in a Module, VB promotes them, so code in the same namespace
''' can name them without the mdlWorkProperties prefix. The module declares nothing but these
''' classes.
''' </summary>
Public Module mdlWorkProperties

#Region "Import"

	''' <summary>
	''' Holds a single setting: a parent GUID kept as a string. It is never parsed, so any text,
	''' including an empty string, is accepted.
	''' </summary>
	Public Class clsImport_Excel_Orte_Properties

		Private _GUID_Parent As String = ""
		Public Property GUID_Parent() As String
			Get
				Return _GUID_Parent
			End Get
			Set(ByVal value As String)
				' Trim runs on every assignment, so " abc " is stored as "abc". Because Trim is
				' called on the value, assigning Nothing throws a NullReferenceException instead
				' of storing Nothing; the same holds for every trimming setter in this file.
				_GUID_Parent = value.Trim
			End Set
		End Property

	End Class

	''' <summary>
	''' Bundles three independent settings: a source kind from the class's own nested eImportMode, a
	''' CreateOrtszuordnung value and a DataTable name string.
	''' </summary>
	Public Class clsImport_Excel_Beobachtungen_Properties

		''' <summary>
		''' Defaults to Excel. Because the enum is nested in this class, outside code names it as
		''' clsImport_Excel_Beobachtungen_Properties.eImportMode.
		''' </summary>
		Private _ImportMode As eImportMode = eImportMode.Excel
		Public Property ImportMode() As eImportMode
			Get
				Return _ImportMode
			End Get
			Set(ByVal value As eImportMode)
				_ImportMode = value
			End Set
		End Property
		''' <summary>
		''' The explicit values start at 1, so a field of this type holding the CLR default 0 would
		''' match neither member. The initializer on _ImportMode keeps this class from starting that
		''' way.
		''' </summary>
		Public Enum eImportMode
			Excel = 1
			MDB = 2
		End Enum

		''' <summary>
		''' The default comes from the raw integer 1 converted to the enum rather than from a named
		''' member, so the starting value is whichever member of eCreateOrtszuordnung carries that
		''' number.
		''' </summary>
		Private _CreateOrtszuordnung As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCreateOrtszuordnung = 1
		Public Property CreateOrtszuordnung() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCreateOrtszuordnung
			Get
				Return _CreateOrtszuordnung
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCreateOrtszuordnung)
				_CreateOrtszuordnung = value
			End Set
		End Property

		Private _DataTable As String = ""
		Public Property DataTable() As String
			Get
				Return _DataTable
			End Get
			Set(ByVal value As String)
				' The name is stored trimmed, with an empty string as the default. Nothing here
				' checks that a table of that name exists anywhere.
				_DataTable = value.Trim
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds image import settings: a list of file path strings and a category value.
	''' </summary>
	Public Class clsImport_Images_Properties

		''' <summary>
		''' The field starts as a new, empty list for each instance. The getter returns that same
		''' list, so callers may add paths in place. The setter swaps in the given reference without
		''' copying it; Nothing is accepted and is then what the getter returns.
		''' </summary>
		Private _Files As New List(Of String)
		Public Property Files() As List(Of String)
			Get
				Return _Files
			End Get
			Set(ByVal value As List(Of String))
				_Files = value
			End Set
		End Property

		''' <summary>
		''' Initialised from the raw value 0, the enum's zero value, rather than from a named
		''' member.
		''' </summary>
		Private _ID_Kategorie As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie = 0
		Public Property ID_Kategorie() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie
			Get
				Return _ID_Kategorie
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie)
				_ID_Kategorie = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds WinArt import settings: the file objects, a category, a Herkunft name with its GUID,
	''' and an import mode.
	''' </summary>
	Public Class clsImport_WinArt_Properties

		''' <summary>
		''' Follows the same sharing rules as the image list: the live reference goes out, and a new
		''' reference replaces it on set, with no copy made.
		''' </summary>
		Private _Files As New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile)
		Public Property Files() As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile)
			Get
				Return _Files
			End Get
			Set(ByVal value As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile))
				_Files = value
			End Set
		End Property

		Private _ID_Kategorie As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie = 0
		''' <summary>
		''' Unlike the GUID fields of the other import classes, _GUID_Herkunft and _Herkunft are
		''' stored exactly as assigned, with no Trim, so whitespace survives and Nothing is
		''' accepted.
		''' </summary>
		Private _GUID_Herkunft As String = ""
		Private _Herkunft As String = ""

		''' <summary>
		''' The default is the raw value 1 converted to eImport_WinArt_Modus rather than a named
		''' member.
		''' </summary>
		Private _ImportMode As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImport_WinArt_Modus = 1
		Public Property ImportMode() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImport_WinArt_Modus
			Get
				Return _ImportMode
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImport_WinArt_Modus)
				_ImportMode = value
			End Set
		End Property

		Public Property Herkunft() As String
			Get
				Return _Herkunft
			End Get
			Set(ByVal value As String)
				_Herkunft = value
			End Set
		End Property

		Public Property GUID_Herkunft() As String
			Get
				Return _GUID_Herkunft
			End Get
			Set(ByVal value As String)
				_GUID_Herkunft = value
			End Set
		End Property

		Public Property ID_Kategorie() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie
			Get
				Return _ID_Kategorie
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie)
				_ID_Kategorie = value
			End Set
		End Property

	End Class

	Public Class clsImport_Insectis_Properties

		''' <summary>
		''' The auto-implemented property creates its own hidden backing field, initialised to
		''' Insectis from mdlEnums. The name is bracketed because Type is a VB keyword.
		''' </summary>
		Public Property [Type]() As mdlEnums.eTypeInsectis = mdlEnums.eTypeInsectis.Insectis

	End Class

	''' <summary>
	''' Has the same shape as clsImport_Excel_Orte_Properties: one trimmed parent GUID string and
	''' nothing else.
	''' </summary>
	Public Class clsImport_Excel_BatBase_Properties

		Private _GUID_Parent As String = ""
		Public Property GUID_Parent() As String
			Get
				Return _GUID_Parent
			End Get
			Set(ByVal value As String)
				_GUID_Parent = value.Trim
			End Set
		End Property

	End Class

	''' <summary>
	''' Every string property in this class trims on set, so a field name typed with stray spaces
	''' still holds the bare name. The integer and the flag are stored unchanged.
	''' </summary>
	Public Class clsImport_Shape_Orte_Properties
		'Objektname: clsImport_Shape_Orte_Properties
		'Funktion: Beinhaltet die Eigenschaften für den dem Import der shape Daten für Orte.
		'Letzte Änderung: 09.04.2013

		Private _GUID_Parent As String = ""
		Public Property GUID_Parent() As String
			Get
				Return _GUID_Parent
			End Get
			Set(ByVal value As String)

				_GUID_Parent = value.Trim

			End Set
		End Property

		' FieldName Synonyme
		Private _FieldName_Synonyme As String = ""
		''' <summary>
		''' Each of the four FieldName_ properties holds a column name as text, with an empty string
		''' as the default. Nothing here checks the names against a real shape file or against each
		''' other, so two properties may hold the same name.
		''' </summary>
		Public Property FieldName_Synonyme() As String
			Get
				Return _FieldName_Synonyme
			End Get
			Set(ByVal value As String)

				_FieldName_Synonyme = value.Trim

			End Set
		End Property

		' FieldName Nummer
		Private _FieldName_Nummer As String = ""
		Public Property FieldName_Nummer() As String
			Get
				Return _FieldName_Nummer
			End Get
			Set(ByVal value As String)

				_FieldName_Nummer = value.Trim

			End Set
		End Property

		' FieldName Bezeichnung
		Private _FieldName_Bezeichnung As String = ""
		Public Property FieldName_Bezeichnung() As String
			Get
				Return _FieldName_Bezeichnung
			End Get
			Set(ByVal value As String)

				_FieldName_Bezeichnung = value.Trim

			End Set
		End Property

		' FieldName Bemerkung
		Private _FieldName_Bemerkung As String = ""
		Public Property FieldName_Bemerkung() As String
			Get
				Return _FieldName_Bemerkung
			End Get
			Set(ByVal value As String)

				_FieldName_Bemerkung = value.Trim

			End Set
		End Property

		''' <summary>
		''' EPSG codes are integer identifiers of coordinate reference systems. The default is 0,
		''' and any integer, including a negative one, is stored unchecked.
		''' </summary>
		Private _Shape_EPSG As Integer = 0
		Public Property Shape_EPSG() As Integer
			Get
				Return _Shape_EPSG
			End Get
			Set(ByVal value As Integer)
				_Shape_EPSG = value
			End Set
		End Property

		''' <summary>
		''' Defaults to False and has no tie to the other properties.
		''' </summary>
		Private _IsImportShapeData As Boolean = False
		Public Property IsImportShapeData() As Boolean
			Get
				Return _IsImportShapeData
			End Get
			Set(ByVal value As Boolean)
				_IsImportShapeData = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds a JahrVon/JahrBis pair, an ID_Art, an ID_AddIn and a GUID_Beobachter, all set
	''' independently.
	''' </summary>
	Public Class clsImport_Shape_Orte_Transponiert_Properties

		Private _ID_Art As Integer = 0
		Private _ID_AddIn As Integer = 0
		Private _GUID_Beobachter As String = ""

		''' <summary>
		''' This property appears before its backing field _JahrBis. VB resolves class members
		''' regardless of declaration order, so this layout behaves the same as declaring the field
		''' first.
		''' </summary>
		Public Property JahrBis() As Integer
			Get
				Return _JahrBis
			End Get
			Set(ByVal value As Integer)
				_JahrBis = value
			End Set
		End Property
		Private _JahrBis As Integer = 0

		''' <summary>
		''' JahrVon and JahrBis both default to 0 and are stored independently. Nothing here keeps
		''' JahrVon at or below JahrBis, so, for example, Von 2020 with Bis 2010 is held as given.
		''' </summary>
		Public Property JahrVon() As Integer
			Get
				Return _JahrVon
			End Get
			Set(ByVal value As Integer)
				_JahrVon = value
			End Set
		End Property
		Private _JahrVon As Integer = 0

		Public Property ID_AddIn() As Integer
			Get
				Return _ID_AddIn
			End Get
			Set(ByVal value As Integer)
				_ID_AddIn = value
			End Set
		End Property

		Public Property ID_Art() As Integer
			Get
				Return _ID_Art
			End Get
			Set(ByVal value As Integer)
				_ID_Art = value
			End Set
		End Property

		Public Property GUID_Beobachter() As String
			Get
				Return _GUID_Beobachter
			End Get
			Set(ByVal value As String)
				' This is the only trimmed value in the class; the integer IDs need no
				' normalising.
				_GUID_Beobachter = value.Trim
			End Set
		End Property

	End Class

#End Region

#Region "Export"

	Public Class clsExport_Shape_Orte_Properties
		'Objektname: clsExport_Shape_Orte_Properties
		'Funktion: Beinhaltet die Eigenschaften für den dem Export der shape Daten für Orte.
		'Letzte Änderung: 06.05.2015

		'===================================================================================================================================
		Private _ShapeFieldList As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList = Nothing
		Public Property ShapeFieldList() As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList
			Get
				Return _ShapeFieldList
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList)
				_ShapeFieldList = value
			End Set
		End Property

		' bestimmt ob das Attribut "Verwendung" für den Export verwendet werden soll
		Private _IsUseVerwendung As Boolean = True
		''' <summary>
		''' Defaults to True, unlike the same-named flags in the Ornitho and MBCS classes, which
		''' default to False.
		''' </summary>
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Combines a central point, an export mode from frmAssiExportShape, two period settings, two
	''' flags and an optional winter date window into one settings object.
	''' </summary>
	Public Class clsExport_Shape_BatBase_Properties
		' Objektname: clsExport_Shape_BatBase_Properties 
		' Funktion: Exporteinstellungen für BatBase Export
		' Letzte Aktualisierung: 27.05.2013

		Public Property UseAllDataFromRingnummer() As Double
			Get
				Return _UseAllDataFromRingnummer
			End Get
			Set(ByVal value As Double)
				_UseAllDataFromRingnummer = value
			End Set
		End Property
		Private _UseAllDataFromRingnummer As Boolean = True

		''' <summary>
		''' Zentralpunkt_X and Zentralpunkt_Y both default to 0 and nothing marks them as unset, so
		''' a reader cannot tell a point at the origin from no point at all.
		''' </summary>
		Public Property Zentralpunkt_X() As Double
			Get
				Return _Zentralpunkt_X
			End Get
			Set(ByVal value As Double)
				_Zentralpunkt_X = value
			End Set
		End Property
		Private _Zentralpunkt_X As Double = 0

		Public Property Zentralpunkt_Y() As Double
			Get
				Return _Zentralpunkt_Y
			End Get
			Set(ByVal value As Double)
				_Zentralpunkt_Y = value
			End Set
		End Property
		Private _Zentralpunkt_Y As Double = 0

		Public Property ExportModus() As frmAssiExportShape.eExportModus_Shape_BatBase
			Get
				Return _ExportModus
			End Get
			Set(ByVal value As frmAssiExportShape.eExportModus_Shape_BatBase)
				_ExportModus = value
			End Set
		End Property
		''' <summary>
		''' Initialised from the raw value 0 converted to the form's eExportModus_Shape_BatBase
		''' enum, so the default is whichever member has the value 0.
		''' </summary>
		Private _ExportModus As frmAssiExportShape.eExportModus_Shape_BatBase = 0

		Public Property Zeitraum_Beringung() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum
			Get
				Return _Zeitraum_Beringung
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum)
				_Zeitraum_Beringung = value
			End Set
		End Property
		''' <summary>
		''' Both period fields start at the raw value 0 of eBatBaseZeitraum. They are set
		''' independently of each other.
		''' </summary>
		Private _Zeitraum_Beringung As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum = 0

		Public Property Zeitraum_Wiederfund() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum
			Get
				Return _Zeitraum_Wiederfund
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum)
				_Zeitraum_Wiederfund = value
			End Set
		End Property
		Private _Zeitraum_Wiederfund As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum = 0

		Public Property UseArtensteckbrief() As Boolean
			Get
				Return _UseArtensteckbrief
			End Get
			Set(ByVal value As Boolean)
				_UseArtensteckbrief = value
			End Set
		End Property
		Private _UseArtensteckbrief As Boolean = True

		''' <summary>
		''' WinterStart and WinterEnde are nullable. Nothing, the default, means no date has been
		''' set, and HasValue tells a reader whether one has. No check keeps the start before the
		''' end.
		''' </summary>
		Public Property WinterStart() As Date?
			Get
				Return _WinterStart
			End Get
			Set(ByVal value As Date?)
				_WinterStart = value
			End Set
		End Property
		Private _WinterStart As Date? = Nothing

		Public Property WinterEnde() As Date?
			Get
				Return _WinterEnde
			End Get
			Set(ByVal value As Date?)
				_WinterEnde = value
			End Set
		End Property
		Private _WinterEnde As Date? = Nothing

	End Class

	''' <summary>
	''' Holds the Merkblatt export settings: a text, a StartJahr/EndJahr pair, period settings for
	''' Beringung and Wiederfund and how they combine, flags, and a winter window. UseHalbjahre is
	''' the one property in the file whose getter derives its result from other properties.
	''' </summary>
	Public Class clsExport_Mark_BatBase_Properties
		' Objektname: clsExport_Mark_BatBase_Properties
		' Funktion: Einstellungen vom Merkblattexport
		' Erster Aufruf: 24.03.2021

		Public Property Beschreibungstext() As String
			Get
				Return _Beschreibungstext
			End Get
			Set(ByVal value As String)
				' The description text is stored trimmed, so an assigned string of only spaces
				' becomes empty.
				_Beschreibungstext = value.Trim
			End Set
		End Property
		Private _Beschreibungstext As String = ""

		Public Property EndJahr() As Integer
			Get
				Return _EndJahr
			End Get
			Set(ByVal value As Integer)
				_EndJahr = value
			End Set
		End Property
		''' <summary>
		''' StartJahr and EndJahr default to 0 and are stored independently, with no check on their
		''' order.
		''' </summary>
		Private _EndJahr As Integer = 0

		Public Property StartJahr() As Integer
			Get
				Return _StartJahr
			End Get
			Set(ByVal value As Integer)
				_StartJahr = value
			End Set
		End Property
		Private _StartJahr As Integer = 0

		Public Property Zeitraum_Beringung() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum
			Get
				Return _Zeitraum_Beringung
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum)
				_Zeitraum_Beringung = value
			End Set
		End Property
		Private _Zeitraum_Beringung As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum = 0

		Public Property Zeitraum_Wiederfund() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum
			Get
				Return _Zeitraum_Wiederfund
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum)
				_Zeitraum_Wiederfund = value
			End Set
		End Property
		Private _Zeitraum_Wiederfund As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum = 0

		''' <summary>
		''' A third period setting, of its own enum eBatBaseZeitraumModusBeriWF, also starting at
		''' the raw value 0.
		''' </summary>
		Public Property Zeitraum_ModusBeriWF() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF
			Get
				Return _Zeitraum_ModusBeriWF
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF)
				_Zeitraum_ModusBeriWF = value
			End Set
		End Property
		Private _Zeitraum_ModusBeriWF As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF = 0

		Public Property UseAllDataFromRingnummer() As Boolean
			Get
				Return _UseAllDataFromRingnummer
			End Get
			Set(ByVal value As Boolean)
				_UseAllDataFromRingnummer = value
			End Set
		End Property
		Private _UseAllDataFromRingnummer As Boolean = True

		Public Property UseArtensteckbrief() As Boolean
			Get
				Return _UseArtensteckbrief
			End Get
			Set(ByVal value As Boolean)
				_UseArtensteckbrief = value
			End Set
		End Property
		Private _UseArtensteckbrief As Boolean = True

		''' <summary>
		''' The getter returns False whenever both periods are Halbjahre or both are Jahr, and
		''' otherwise returns the stored _UseHalbjahre. For example, with Beringung set to
		''' Halbjahre, Wiederfund set to Jahr and the flag set to True, it returns True. Switching
		''' Wiederfund to Halbjahre makes it return False without the field changing, and switching
		''' back restores True.
		''' </summary>
		Public Property UseHalbjahre() As Boolean
			Get
				' And is the non-short-circuit operator, so both comparisons always run; with
				' Boolean operands the result equals AndAlso. The reads go through the public
				' getters rather than the fields.
				If Zeitraum_Beringung = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum.Halbjahre And Zeitraum_Wiederfund = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum.Halbjahre Then
					Return False
				ElseIf Zeitraum_Beringung = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum.Jahr And Zeitraum_Wiederfund = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum.Jahr Then
					Return False
				Else
					Return _UseHalbjahre
				End If
			End Get
			Set(ByVal value As Boolean)
				' The setter always stores the value, even while the getter would override it, so
				' the caller's choice survives changes to the periods.
				_UseHalbjahre = value
			End Set
		End Property
		Private _UseHalbjahre As Boolean = False

		Public Property WinterStart() As Date?
			Get
				Return _WinterStart
			End Get
			Set(ByVal value As Date?)
				_WinterStart = value
			End Set
		End Property
		Private _WinterStart As Date? = Nothing

		Public Property WinterEnde() As Date?
			Get
				Return _WinterEnde
			End Get
			Set(ByVal value As Date?)
				_WinterEnde = value
			End Set
		End Property
		Private _WinterEnde As Date? = Nothing

	End Class

	''' <summary>
	''' Holds an ExportType chosen from its own nested enum and a UseTimeLine flag.
	''' </summary>
	Public Class clsExport_MBFiles_Properties
		'Objektname: clsExport_MBFiles_Properties
		'Funktion: Beinhaltet die Eigenschaften für den dem Export von Daten in mbFiles Format.
		'Letzte Änderung: 13.03.2023

		'===================================================================================================================================
		Private _ExportType As eExportType = eExportType.Beobachtungen
		''' <summary>
		''' Defaults to Beobachtungen. eExportType is nested in this class and numbered from 1, so 0
		''' is not a member.
		''' </summary>
		Public Property ExportType() As eExportType
			Get
				Return _ExportType
			End Get
			Set(ByVal value As eExportType)
				_ExportType = value
			End Set
		End Property
		Public Enum eExportType
			Beobachtungen = 1
			OrteUndGebiete = 2
		End Enum

		Public Property UseTimeLine() As Boolean
			Get
				Return _UseTimeLine
			End Get
			Set(ByVal value As Boolean)
				_UseTimeLine = value
			End Set
		End Property
		''' <summary>
		''' UseTimeLine starts as True for every new instance.
		''' </summary>
		Private _UseTimeLine As Boolean = True

	End Class

	''' <summary>
	''' Holds raster export settings: three attribute flags, a raster type and file, a Genauigkeit,
	''' how to handle missing accuracy, and a raster mode. The last two use enums nested in
	''' frmAssiExportShape, so this class depends on that form type.
	''' </summary>
	Public Class clsExport_Shape_Raster_Properties
		'Objektname: clsExport_Shape_Raster_Properties
		'Funktion: Beinhaltet die Eigenschaften für den dem Export von Daten in einf ASC Datei.
		'Letzte Änderung: 22.01.2014

		' bestimmt ob das Attribut "Verwendung" für den Export verwendet werden soll
		Private _IsUseVerwendung As Boolean = True
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(ByVal value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

		' bestimmt ob das Attribut "Weitergabe" für den Export verwendet werden soll
		Private _IsExportBehoerdenintern As Boolean = False
		''' <summary>
		''' Defaults to False, while the Verwendung and Herausgabe flags beside it default to True.
		''' </summary>
		Public Property IsExportBehoerdenintern() As Boolean
			Get
				Return _IsExportBehoerdenintern
			End Get
			Set(ByVal value As Boolean)
				_IsExportBehoerdenintern = value
			End Set
		End Property

		' bestimmt ob das Attribut "Herausgabe geplant" für den Export verwendet werden soll
		Private _IsUseHerausgabe As Boolean = True
		Public Property IsUseHerausgabe() As Boolean
			Get
				Return _IsUseHerausgabe
			End Get
			Set(ByVal value As Boolean)
				_IsUseHerausgabe = value
			End Set
		End Property

		''' <summary>
		''' The default raster type is MTBQ, taken from the GIS library's clsRaster.eRasterType.
		''' </summary>
		Private _RasterType As NORNERIO.Standard.GIS.clsRaster.eRasterType = NORNERIO.Standard.GIS.clsRaster.eRasterType.MTBQ
		Public Property RasterType() As NORNERIO.Standard.GIS.clsRaster.eRasterType
			Get
				Return _RasterType
			End Get
			Set(ByVal value As NORNERIO.Standard.GIS.clsRaster.eRasterType)
				_RasterType = value
			End Set
		End Property

		Private _RasterFile As String = ""
		Public Property RasterFile() As String
			Get
				Return _RasterFile
			End Get
			Set(ByVal value As String)
				' The path is stored trimmed. An empty default means no file has been chosen, and
				' nothing here checks that the file exists.
				_RasterFile = value.Trim
			End Set
		End Property

		''' <summary>
		''' The short BaseClasses prefix resolves through the enclosing NORNERIO.MultiBaseCS
		''' namespace, so it names the same type as the full qualification on the property.
		''' </summary>
		Private _Genauigkeit As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz = BaseClasses.clsEnums.eToleranz.ohneUnterpunkte
		Public Property Genauigkeit() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz
			Get
				Return _Genauigkeit
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz)
				_Genauigkeit = value
			End Set
		End Property

		''' <summary>
		''' The default is Iterieren. The class stores the choice but does not act on it.
		''' </summary>
		Private _FehlendeGenauigkeit As frmAssiExportShape.eRasterFehlendeGenauigkeit = frmAssiExportShape.eRasterFehlendeGenauigkeit.Iterieren
		Public Property FehlendeGenauigkeit() As frmAssiExportShape.eRasterFehlendeGenauigkeit
			Get
				Return _FehlendeGenauigkeit
			End Get
			Set(ByVal value As frmAssiExportShape.eRasterFehlendeGenauigkeit)
				_FehlendeGenauigkeit = value
			End Set
		End Property

		''' <summary>
		''' The default is ArtenAnzahl, taken from the form's eRasterModus enum.
		''' </summary>
		Private _RasterModus As frmAssiExportShape.eRasterModus = frmAssiExportShape.eRasterModus.ArtenAnzahl
		Public Property RasterModus() As frmAssiExportShape.eRasterModus
			Get
				Return _RasterModus
			End Get
			Set(ByVal value As frmAssiExportShape.eRasterModus)
				_RasterModus = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds one integer, Puffer, defaulting to 100. No unit is stated in this code, and any value,
	''' including zero or a negative one, is stored.
	''' </summary>
	Public Class clsExport_Shape_Verbreitungsgebiet_Properties
		'Objektname: clsExport_Shape_Verbreitungsgebiet_Properties
		'Funktion: Beinhaltet die Eigenschaften für den dem Export von Punkt-Daten für Taxa um die Verbreitungskarte zu exportieren.
		'Letzte Änderung: 04.12.2007

		'===================================================================================================================================
		Private _Puffer As Integer = 100
		Public Property Puffer() As Integer
			Get
				Return _Puffer
			End Get
			Set(ByVal value As Integer)
				_Puffer = value
			End Set
		End Property

	End Class

#End Region

	''' <summary>
	''' Sits outside the Export region but holds the same kind of data: a ShapeFieldList plus the
	''' raster and attribute settings of clsExport_Shape_Raster_Properties. Their defaults match
	''' except for Genauigkeit, and there is no RasterModus.
	''' </summary>
	Public Class clsExport_Shape_Beobachtungen_Properties

		'===================================================================================================================================
		Private _ShapeFieldList As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList = Nothing
		Public Property ShapeFieldList() As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList
			Get
				Return _ShapeFieldList
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList)
				_ShapeFieldList = value
			End Set
		End Property

		''' <summary>
		''' Initialised from the raw value 1 converted to eToleranz, whereas the raster class uses
		''' the named member ohneUnterpunkte. Whether the two defaults agree depends on the enum's
		''' numbering.
		''' </summary>
		Private _Genauigkeit As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz = 1
		Public Property Genauigkeit() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz
			Get
				Return _Genauigkeit
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz)
				_Genauigkeit = value
			End Set
		End Property

		Private _RasterFile As String = ""
		Public Property RasterFile() As String
			Get
				Return _RasterFile
			End Get
			Set(ByVal value As String)
				_RasterFile = value.Trim
			End Set
		End Property

		Private _RasterType As NORNERIO.Standard.GIS.clsRaster.eRasterType = NORNERIO.Standard.GIS.clsRaster.eRasterType.MTBQ
		Public Property RasterType() As NORNERIO.Standard.GIS.clsRaster.eRasterType
			Get
				Return _RasterType
			End Get
			Set(ByVal value As NORNERIO.Standard.GIS.clsRaster.eRasterType)
				_RasterType = value
			End Set
		End Property

		' bestimmt ob das Attribut "Herausgabe geplant" für den Export verwendet werden soll
		Private _IsUseHerausgabe As Boolean = True
		Public Property IsUseHerausgabe() As Boolean
			Get
				Return _IsUseHerausgabe
			End Get
			Set(ByVal value As Boolean)
				_IsUseHerausgabe = value
			End Set
		End Property

		' bestimmt ob das Attribut "Verwendung" für den Export verwendet werden soll
		Private _IsUseVerwendung As Boolean = True
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(ByVal value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

		' bestimmt ob das Attribut "Weitergabe" für den Export verwendet werden soll
		Private _IsExportBehoerdenintern As Boolean = False
		Public Property IsExportBehoerdenintern() As Boolean
			Get
				Return _IsExportBehoerdenintern
			End Get
			Set(ByVal value As Boolean)
				_IsExportBehoerdenintern = value
			End Set
		End Property

		Private _FehlendeGenauigkeit As frmAssiExportShape.eRasterFehlendeGenauigkeit = frmAssiExportShape.eRasterFehlendeGenauigkeit.Iterieren
		Public Property FehlendeGenauigkeit() As frmAssiExportShape.eRasterFehlendeGenauigkeit
			Get
				Return _FehlendeGenauigkeit
			End Get
			Set(ByVal value As frmAssiExportShape.eRasterFehlendeGenauigkeit)
				_FehlendeGenauigkeit = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds a year pair and a ShapeFieldList. Both years default to 0, and the list starts as
	''' Nothing.
	''' </summary>
	Public Class clsExport_Shape_Orte_Transponiert_Properties
		'Objektname: clsExport_Shape_Orte_Transponiert_Properties
		'Funktion: Beinhaltet die Eigenschaften für den dem Export der shape Daten für Orte.
		'Letzte Änderung: 06.05.2015

		Public Property JahrVon() As Integer
			Get
				Return _JahrVon
			End Get
			Set(ByVal value As Integer)
				_JahrVon = value
			End Set
		End Property

		''' <summary>
		''' Here the backing fields follow their properties; declaration order does not matter to
		''' VB.
		''' </summary>
		Private _JahrVon As Integer = 0

		Public Property JahrBis() As Integer
			Get
				Return _JahrBis
			End Get
			Set(ByVal value As Integer)
				_JahrBis = value
			End Set
		End Property

		Private _JahrBis As Integer = 0

		Private _ShapeFieldList As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList = Nothing
		Public Property ShapeFieldList() As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList
			Get
				Return _ShapeFieldList
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList)
				_ShapeFieldList = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds an export type from mdlEnums.eTypeInsectis, defaulting to Insectis, and two attribute
	''' flags: Verwendung (True) and Behoerdenintern (False).
	''' </summary>
	Public Class clsExport_Insectis_Properties

		Private _ExportType As mdlEnums.eTypeInsectis = mdlEnums.eTypeInsectis.Insectis
		Public Property ExportType() As mdlEnums.eTypeInsectis
			Get
				Return _ExportType
			End Get
			Set(ByVal value As mdlEnums.eTypeInsectis)
				_ExportType = value
			End Set
		End Property

		' bestimmt ob das Attribut "Verwendung" für den Export verwendet werden soll
		Private _IsUseVerwendung As Boolean = True
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(ByVal value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

		' bestimmt ob das Attribut "Weitergabe" für den Export verwendet werden soll
		Private _IsExportBehoerdenintern As Boolean = False
		Public Property IsExportBehoerdenintern() As Boolean
			Get
				Return _IsExportBehoerdenintern
			End Get
			Set(ByVal value As Boolean)
				_IsExportBehoerdenintern = value
			End Set
		End Property

	End Class

#Region "Export BirdBase"

	''' <summary>
	''' Holds BirdBase export settings: which records to write via eExport_BirdBase_Type (default
	''' beides), separate file names for Beringungen and Wiederfunde, and a Stammdaten flag.
	''' </summary>
	Public Class clsExport_BirdBase_Properties
		'Objektname: clsExport_BirdBase_Properties 
		'Funktion: Exporteinstellungen für BirdBase Export
		'Letzte Aktualisierung: 05.04.2023

		Private _ExportType As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_BirdBase_Type = BaseClasses.clsEnums.eExport_BirdBase_Type.beides
		Public Property Export_Type() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_BirdBase_Type
			Get
				Return _ExportType
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_BirdBase_Type)
				_ExportType = value
			End Set
		End Property

		''' <summary>
		''' Both file names are stored as assigned, with no Trim, so whitespace and Nothing pass
		''' through unchanged.
		''' </summary>
		Public Property FileName_Beringungen() As String
			Get
				Return _FileName_Beringungen
			End Get
			Set(Value As String)
				_FileName_Beringungen = Value
			End Set
		End Property
		Private _FileName_Beringungen As String = ""

		Public Property FileName_Wiederfunde() As String
			Get
				Return _FileName_Wiederfunde
			End Get
			Set(Value As String)
				_FileName_Wiederfunde = Value
			End Set
		End Property
		Private _FileName_Wiederfunde As String = ""

		Public Property Export_Stammdaten() As Boolean
			Get
				Return _Export_Stammdaten
			End Get
			Set(value As Boolean)
				_Export_Stammdaten = value
			End Set
		End Property
		''' <summary>
		''' Defaults to False and does not depend on which Export_Type is chosen.
		''' </summary>
		Private _Export_Stammdaten As Boolean = False

	End Class

#End Region

#Region "Export Beobachtungen"

	''' <summary>
	''' Holds a ShapeFieldList plus the Verwendung and Behoerdenintern flags, with the usual
	''' defaults of True and False.
	''' </summary>
	Public Class clsExport_MDB_Beobachtungen_Properties

		'===================================================================================================================================
		Private _ShapeFieldList As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList = Nothing
		Public Property ShapeFieldList() As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList
			Get
				Return _ShapeFieldList
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList)
				_ShapeFieldList = value
			End Set
		End Property

		Private _IsUseVerwendung As Boolean = True
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(ByVal value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

		Private _IsExportBehoerdenintern As Boolean = False
		Public Property IsExportBehoerdenintern() As Boolean
			Get
				Return _IsExportBehoerdenintern
			End Get
			Set(ByVal value As Boolean)
				_IsExportBehoerdenintern = value
			End Set
		End Property

	End Class

#End Region

#Region "Export XML"

	''' <summary>
	''' Holds the creator's contact fields, an ID_Art_IN_SQL string and a Year. Every string setter
	''' trims, so surrounding whitespace never reaches the stored value.
	''' </summary>
	Public Class clsExport_XML_BFN_Monitoring_Properties
		'Objektname: clsExport_XML_BFN_Monitoring_Properties
		'Funktion: Beinhaltet die Eigenschaften für den dem Export von Daten in einf XML Datei.
		'Letzte Änderung: 20.03.2011

		'===================================================================================================================================
		Private _Ersteller_Organisation As String = ""
		Public Property Ersteller_Organisation() As String
			Get
				Return _Ersteller_Organisation
			End Get
			Set(ByVal value As String)
				_Ersteller_Organisation = value.Trim
			End Set
		End Property

		Private _Ersteller_Vorname As String = ""
		Public Property Ersteller_Vorname() As String
			Get
				Return _Ersteller_Vorname
			End Get
			Set(ByVal value As String)
				_Ersteller_Vorname = value.Trim
			End Set
		End Property

		Private _Ersteller_Nachname As String = ""
		Public Property Ersteller_Nachname() As String
			Get
				Return _Ersteller_Nachname
			End Get
			Set(ByVal value As String)
				_Ersteller_Nachname = value.Trim
			End Set
		End Property

		Private _Ersteller_eMail As String = ""
		Public Property Ersteller_eMail() As String
			Get
				Return _Ersteller_eMail
			End Get
			Set(ByVal value As String)
				' Like the other Ersteller_ fields, the address is only trimmed; nothing checks
				' its format, so any text is kept.
				_Ersteller_eMail = value.Trim
			End Set
		End Property

		Private _Ersteller_Telefon As String = ""
		Public Property Ersteller_Telefon() As String
			Get
				Return _Ersteller_Telefon
			End Get
			Set(ByVal value As String)
				_Ersteller_Telefon = value.Trim
			End Set
		End Property

		Private _Ersteller_Adresse As String = ""
		Public Property Ersteller_Adresse() As String
			Get
				Return _Ersteller_Adresse
			End Get
			Set(ByVal value As String)
				_Ersteller_Adresse = value.Trim
			End Set
		End Property

		Private _Ersteller_PLZ As String = ""
		Public Property Ersteller_PLZ() As String
			Get
				Return _Ersteller_PLZ
			End Get
			Set(ByVal value As String)
				_Ersteller_PLZ = value.Trim
			End Set
		End Property

		Private _Ersteller_Ort As String = ""
		Public Property Ersteller_Ort() As String
			Get
				Return _Ersteller_Ort
			End Get
			Set(ByVal value As String)
				_Ersteller_Ort = value.Trim
			End Set
		End Property

		''' <summary>
		''' A single trimmed string. Nothing here parses or validates it, so whatever text is
		''' assigned is kept as is.
		''' </summary>
		Private _ID_Art_IN_SQL As String = ""
		Public Property ID_Art_IN_SQL() As String
			Get
				Return _ID_Art_IN_SQL
			End Get
			Set(ByVal value As String)
				_ID_Art_IN_SQL = value.Trim
			End Set
		End Property

		Private _Year As Integer = 0
		''' <summary>
		''' Defaults to 0 with no range check.
		''' </summary>
		Public Property Year() As Integer
			Get
				Return _Year
			End Get
			Set(ByVal value As Integer)
				_Year = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds an ID_Art, a trimmed Grund_Abweichung text, a Year, an OnlyBundesmonitoring flag and a
	''' BioReg geometry choice, each set independently.
	''' </summary>
	Public Class clsExport_XML_BFN_Monitoring_2017_Properties

		Private _ID_Art As Integer = 0
		Public Property ID_Art() As Integer
			Get
				Return _ID_Art
			End Get
			Set(ByVal value As Integer)
				_ID_Art = value
			End Set
		End Property

		Private _Grund_Abweichung As String = ""
		Public Property Grund_Abweichung() As String
			Get
				Return _Grund_Abweichung
			End Get
			Set(ByVal value As String)
				_Grund_Abweichung = value.Trim
			End Set
		End Property

		Private _Year As Integer = 0
		Public Property Year() As Integer
			Get
				Return _Year
			End Get
			Set(ByVal value As Integer)
				_Year = value
			End Set
		End Property

		Private _OnlyBundesmonitoring As Boolean = False
		Public Property OnlyBundesmonitoring() As Boolean
			Get
				Return _OnlyBundesmonitoring
			End Get
			Set(ByVal value As Boolean)
				_OnlyBundesmonitoring = value
			End Set
		End Property

		''' <summary>
		''' Has no initializer, so _BioReg starts at the zero value of clsData.eGeometrys, whichever
		''' member that is, if any.
		''' </summary>
		Private _BioReg As NORNERIO.Standard.GIS.clsData.eGeometrys
		Public Property BioReg() As NORNERIO.Standard.GIS.clsData.eGeometrys
			Get
				Return _BioReg
			End Get
			Set(ByVal value As NORNERIO.Standard.GIS.clsData.eGeometrys)
				_BioReg = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds a single setting. It uses eExport_XML_Beobachtungen_Type, the same enum as the
	''' Beobachtungen XML class, defaulting to Wirbeltiere.
	''' </summary>
	Public Class clsExport_XML_Orte_Properties

		Private _Export_XML_Orte_Type As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type = BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type.Wirbeltiere
		Public Property Export_Type() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type
			Get
				Return _Export_XML_Orte_Type
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type)
				_Export_XML_Orte_Type = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds a ShapeFieldList, an export type defaulting to Wirbeltiere, and three attribute flags:
	''' Herausgabe and Verwendung start True, Behoerdenintern False.
	''' </summary>
	Public Class clsExport_XML_Beobachtungen_Properties

		Private _ShapeFieldList As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList = Nothing
		Public Property ShapeFieldList() As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList
			Get
				Return _ShapeFieldList
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList)
				_ShapeFieldList = value
			End Set
		End Property

		Private _Export_XML_Beobachtungen_Type As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type = BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type.Wirbeltiere
		Public Property Export_Type() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type
			Get
				Return _Export_XML_Beobachtungen_Type
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type)
				_Export_XML_Beobachtungen_Type = value
			End Set
		End Property

		Private _IsUseHerausgabe As Boolean = True
		Public Property IsUseHerausgabe() As Boolean
			Get
				Return _IsUseHerausgabe
			End Get
			Set(ByVal value As Boolean)
				_IsUseHerausgabe = value
			End Set
		End Property

		' bestimmt ob das Attribut "Verwendung" für den Export verwendet werden soll
		Private _IsUseVerwendung As Boolean = True
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(ByVal value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

		' bestimmt ob das Attribut "Weitergabe" für den Export verwendet werden soll
		Private _IsExportBehoerdenintern As Boolean = False
		Public Property IsExportBehoerdenintern() As Boolean
			Get
				Return _IsExportBehoerdenintern
			End Get
			Set(ByVal value As Boolean)
				_IsExportBehoerdenintern = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds two content flags and a year: ExportObservations starts True, ExportReviews False and
	''' ExportYear 0.
	''' </summary>
	Public Class clsExport_XML_Samson_Properties
		'Objektname: clsExport_XML_Samson_Properties
		'Funktion: Beinhaltet die Eigenschaften für den dem Export von Daten in einf XML Datei.

		'===================================================================================================================================
		Private _ExportObservations As Boolean = True
		Public Property ExportObservations() As Boolean
			Get
				Return _ExportObservations
			End Get
			Set(ByVal value As Boolean)
				_ExportObservations = value
			End Set
		End Property

		Private _ExportReviews As Boolean = False
		Public Property ExportReviews() As Boolean
			Get
				Return _ExportReviews
			End Get
			Set(ByVal value As Boolean)
				_ExportReviews = value
			End Set
		End Property

		Private _ExportYear As Integer = 0
		Public Property ExportYear() As Integer
			Get
				Return _ExportYear
			End Get
			Set(ByVal value As Integer)
				_ExportYear = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Holds the same three attribute flags found elsewhere, but here IsUseHerausgabe defaults to
	''' False.
	''' </summary>
	Public Class clsExport_XML_FlorWin_Properties

		' bestimmt ob das Attribut "Verwendung" für den Export verwendet werden soll
		Private _IsUseVerwendung As Boolean = True
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(ByVal value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

		' bestimmt ob das Attribut "Herausgabe" für den Export verwendet werden soll
		Private _IsUseHerausgabe As Boolean = False
		Public Property IsUseHerausgabe() As Boolean
			Get
				Return _IsUseHerausgabe
			End Get
			Set(ByVal value As Boolean)
				_IsUseHerausgabe = value
			End Set
		End Property

		' bestimmt ob das Attribut "Weitergabe" für den Export verwendet werden soll
		Private _IsExportBehoerdenintern As Boolean = False
		Public Property IsExportBehoerdenintern() As Boolean
			Get
				Return _IsExportBehoerdenintern
			End Get
			Set(ByVal value As Boolean)
				_IsExportBehoerdenintern = value
			End Set
		End Property

	End Class

	''' <summary>
	''' A large, flat set of Stammdaten, split by regions into Absicht and Genehmigung. It holds ID
	''' lists, reference and authority texts, a nullable validity window, Real and Max counts in
	''' parallel groups, and check flags and texts. Every string setter trims, every list starts
	''' empty per instance, and no property depends on another.
	''' </summary>
	Public Class clsExport_XML_Habides_Plus_Properties

#Region "XML Export Stammdaten"

#Region "Absicht"

		''' <summary>
		''' Each IDs_ list is created empty for each instance. The getter hands out that live list
		''' so callers can Add to it directly, and the setter replaces the reference.
		''' </summary>
		Private _IDs_Art As New List(Of Integer)
		Public Property IDs_Art() As List(Of Integer)
			Get
				Return _IDs_Art
			End Get
			Set(ByVal value As List(Of Integer))
				_IDs_Art = value
			End Set
		End Property

		Private _IDs_Regionen As New List(Of Integer)
		Public Property IDs_Regionen() As List(Of Integer)
			Get
				Return _IDs_Regionen
			End Get
			Set(ByVal value As List(Of Integer))
				_IDs_Regionen = value
			End Set
		End Property

		Private _IDs_Grund As New List(Of Integer)
		Public Property IDs_Grund() As List(Of Integer)
			Get
				Return _IDs_Grund
			End Get
			Set(ByVal value As List(Of Integer))
				_IDs_Grund = value
			End Set
		End Property

		Private _IDs_WeitereTaetigkeit As New List(Of Integer)
		Public Property IDs_WeitereTaetigkeit() As List(Of Integer)
			Get
				Return _IDs_WeitereTaetigkeit
			End Get
			Set(ByVal value As List(Of Integer))
				_IDs_WeitereTaetigkeit = value
			End Set
		End Property

		Private _IDs_Methoden As New List(Of Integer)
		Public Property IDs_Methoden() As List(Of Integer)
			Get
				Return _IDs_Methoden
			End Get
			Set(ByVal value As List(Of Integer))
				_IDs_Methoden = value
			End Set
		End Property

		Private _IDs_Befoerderungsmittel As New List(Of Integer)
		Public Property IDs_Befoerderungsmittel() As List(Of Integer)
			Get
				Return _IDs_Befoerderungsmittel
			End Get
			Set(ByVal value As List(Of Integer))
				_IDs_Befoerderungsmittel = value
			End Set
		End Property

#End Region

#Region "Genehmigung"

		Private _IDs_Begruendung As New List(Of Integer)
		Public Property IDs_Begruendung() As List(Of Integer)
			Get
				Return _IDs_Begruendung
			End Get
			Set(ByVal value As List(Of Integer))
				_IDs_Begruendung = value
			End Set
		End Property

		Private _IDs_Taetigkeit As New List(Of Integer)
		Public Property IDs_Taetigkeit() As List(Of Integer)
			Get
				Return _IDs_Taetigkeit
			End Get
			Set(ByVal value As List(Of Integer))
				_IDs_Taetigkeit = value
			End Set
		End Property

		''' <summary>
		''' Referenznummer and ReferenznummerUser are separate trimmed strings; nothing here derives
		''' one from the other.
		''' </summary>
		Private _Referenznummer As String = ""
		Public Property Referenznummer() As String
			Get
				Return _Referenznummer
			End Get
			Set(ByVal value As String)
				_Referenznummer = value.Trim()
			End Set
		End Property

		Private _ReferenznummerUser As String = ""
		Public Property ReferenznummerUser() As String
			Get
				Return _ReferenznummerUser
			End Get
			Set(ByVal value As String)
				_ReferenznummerUser = value.Trim()
			End Set
		End Property

		Private _Behoerde As String = ""
		Public Property Behoerde() As String
			Get
				Return _Behoerde
			End Get
			Set(ByVal value As String)
				_Behoerde = value.Trim()
			End Set
		End Property

		''' <summary>
		''' GueltigVon and GueltigBis are nullable dates that stay Nothing until set. No check keeps
		''' Von at or before Bis.
		''' </summary>
		Private _GueltigVon As Date? = Nothing
		Public Property GueltigVon() As Date?
			Get
				Return _GueltigVon
			End Get
			Set(ByVal value As Date?)
				_GueltigVon = value
			End Set
		End Property

		Private _GueltigBis As Date? = Nothing
		Public Property GueltigBis() As Date?
			Get
				Return _GueltigBis
			End Get
			Set(ByVal value As Date?)
				_GueltigBis = value
			End Set
		End Property

		Private _UserID As String = ""
		Public Property UserID() As String
			Get
				Return _UserID
			End Get
			Set(ByVal value As String)
				_UserID = value.Trim()
			End Set
		End Property

		''' <summary>
		''' Defaults to False. Setting it neither clears nor fills IDs_Art.
		''' </summary>
		Private _AllBirdSpecies As Boolean = False
		Public Property AllBirdSpecies() As Boolean
			Get
				Return _AllBirdSpecies
			End Get
			Set(ByVal value As Boolean)
				_AllBirdSpecies = value
			End Set
		End Property

		Private _IsSensible As Boolean = False
		Public Property IsSensible() As Boolean
			Get
				Return _IsSensible
			End Get
			Set(ByVal value As Boolean)
				_IsSensible = value
			End Set
		End Property

		Private _Lagebeschreibung As String = ""
		Public Property Lagebeschreibung() As String
			Get
				Return _Lagebeschreibung
			End Get
			Set(ByVal value As String)
				_Lagebeschreibung = value.Trim()
			End Set
		End Property

		Private _RechtlicheBegruendung As String = ""
		Public Property RechtlicheBegruendung() As String
			Get
				Return _RechtlicheBegruendung
			End Get
			Set(ByVal value As String)
				_RechtlicheBegruendung = value.Trim()
			End Set
		End Property

		Private _AnforderungGeringeBegrenzteAnzahl As String = ""
		Public Property AnforderungGeringeBegrenzteAnzahl() As String
			Get
				Return _AnforderungGeringeBegrenzteAnzahl
			End Get
			Set(ByVal value As String)
				_AnforderungGeringeBegrenzteAnzahl = value.Trim()
			End Set
		End Property

		Private _AnforderungAnwendungSelektiv As String = ""
		Public Property AnforderungAnwendungSelektiv() As String
			Get
				Return _AnforderungAnwendungSelektiv
			End Get
			Set(ByVal value As String)
				_AnforderungAnwendungSelektiv = value.Trim()
			End Set
		End Property

		Private _AnforderungUeberwachteBedingungen As String = ""
		Public Property AnforderungUeberwachteBedingungen() As String
			Get
				Return _AnforderungUeberwachteBedingungen
			End Get
			Set(ByVal value As String)
				_AnforderungUeberwachteBedingungen = value.Trim()
			End Set
		End Property

		Private _TaetigkeitWeitereAngaben As String = ""
		Public Property TaetigkeitWeitereAngaben() As String
			Get
				Return _TaetigkeitWeitereAngaben
			End Get
			Set(ByVal value As String)
				_TaetigkeitWeitereAngaben = value.Trim()
			End Set
		End Property

		Private _MethodeWeiteres As String = ""
		Public Property MethodeWeiteres() As String
			Get
				Return _MethodeWeiteres
			End Get
			Set(ByVal value As String)
				_MethodeWeiteres = value.Trim()
			End Set
		End Property

		''' <summary>
		''' In the Real group, AnzahlRealAndere and AnzahlRealBegruendung are trimmed text,
		''' AnzahlRealNoValues is a flag, and five integer counts default to 0. Nothing here zeroes
		''' the counts when the NoValues flag is set, so both can hold data at once.
		''' </summary>
		Private _AnzahlRealAndere As String = ""
		Public Property AnzahlRealAndere() As String
			Get
				Return _AnzahlRealAndere
			End Get
			Set(ByVal value As String)
				_AnzahlRealAndere = value.Trim()
			End Set
		End Property

		Private _AnzahlRealNoValues As Boolean = False
		Public Property AnzahlRealNoValues() As Boolean
			Get
				Return _AnzahlRealNoValues
			End Get
			Set(ByVal value As Boolean)
				_AnzahlRealNoValues = value
			End Set
		End Property

		Private _AnzahlRealBegruendung As String = ""
		Public Property AnzahlRealBegruendung() As String
			Get
				Return _AnzahlRealBegruendung
			End Get
			Set(ByVal value As String)
				_AnzahlRealBegruendung = value.Trim()
			End Set
		End Property

		Private _AnzahlRealBrutstaetten As Integer = 0
		Public Property AnzahlRealBrutstaetten() As Integer
			Get
				Return _AnzahlRealBrutstaetten
			End Get
			Set(ByVal value As Integer)
				_AnzahlRealBrutstaetten = value
			End Set
		End Property

		Private _AnzahlRealEier As Integer = 0
		Public Property AnzahlRealEier() As Integer
			Get
				Return _AnzahlRealEier
			End Get
			Set(ByVal value As Integer)
				_AnzahlRealEier = value
			End Set
		End Property

		Private _AnzahlRealIndividuen As Integer = 0
		Public Property AnzahlRealIndividuen() As Integer
			Get
				Return _AnzahlRealIndividuen
			End Get
			Set(ByVal value As Integer)
				_AnzahlRealIndividuen = value
			End Set
		End Property

		Private _AnzahlRealNester As Integer = 0
		Public Property AnzahlRealNester() As Integer
			Get
				Return _AnzahlRealNester
			End Get
			Set(ByVal value As Integer)
				_AnzahlRealNester = value
			End Set
		End Property

		Private _AnzahlRealRastplaetze As Integer = 0
		Public Property AnzahlRealRastplaetze() As Integer
			Get
				Return _AnzahlRealRastplaetze
			End Get
			Set(ByVal value As Integer)
				_AnzahlRealRastplaetze = value
			End Set
		End Property

		''' <summary>
		''' The Max group mirrors the Real group field for field, with the same defaults and the
		''' same independence from its NoValues flag.
		''' </summary>
		Private _AnzahlMaxAndere As String = ""
		Public Property AnzahlMaxAndere() As String
			Get
				Return _AnzahlMaxAndere
			End Get
			Set(ByVal value As String)
				_AnzahlMaxAndere = value.Trim()
			End Set
		End Property

		Private _AnzahlMaxNoValues As Boolean = False
		Public Property AnzahlMaxNoValues() As Boolean
			Get
				Return _AnzahlMaxNoValues
			End Get
			Set(ByVal value As Boolean)
				_AnzahlMaxNoValues = value
			End Set
		End Property

		Private _AnzahlMaxBegruendung As String = ""
		Public Property AnzahlMaxBegruendung() As String
			Get
				Return _AnzahlMaxBegruendung
			End Get
			Set(ByVal value As String)
				_AnzahlMaxBegruendung = value.Trim()
			End Set
		End Property

		Private _AnzahlMaxBrutstaetten As Integer = 0
		Public Property AnzahlMaxBrutstaetten() As Integer
			Get
				Return _AnzahlMaxBrutstaetten
			End Get
			Set(ByVal value As Integer)
				_AnzahlMaxBrutstaetten = value
			End Set
		End Property

		Private _AnzahlMaxEier As Integer = 0
		Public Property AnzahlMaxEier() As Integer
			Get
				Return _AnzahlMaxEier
			End Get
			Set(ByVal value As Integer)
				_AnzahlMaxEier = value
			End Set
		End Property

		Private _AnzahlMaxIndividuen As Integer = 0
		Public Property AnzahlMaxIndividuen() As Integer
			Get
				Return _AnzahlMaxIndividuen
			End Get
			Set(ByVal value As Integer)
				_AnzahlMaxIndividuen = value
			End Set
		End Property

		Private _AnzahlMaxNester As Integer = 0
		Public Property AnzahlMaxNester() As Integer
			Get
				Return _AnzahlMaxNester
			End Get
			Set(ByVal value As Integer)
				_AnzahlMaxNester = value
			End Set
		End Property

		Private _AnzahlMaxRastplaetze As Integer = 0
		Public Property AnzahlMaxRastplaetze() As Integer
			Get
				Return _AnzahlMaxRastplaetze
			End Get
			Set(ByVal value As Integer)
				_AnzahlMaxRastplaetze = value
			End Set
		End Property

		''' <summary>
		''' Three Boolean checks default to False and are followed by two trimmed text checks; none
		''' constrains another.
		''' </summary>
		Private _ChecksBernerAbkommen As Boolean = False
		Public Property ChecksBernerAbkommen() As Boolean
			Get
				Return _ChecksBernerAbkommen
			End Get
			Set(ByVal value As Boolean)
				_ChecksBernerAbkommen = value
			End Set
		End Property

		Private _ChecksVSRL As Boolean = False
		Public Property ChecksVSRL() As Boolean
			Get
				Return _ChecksVSRL
			End Get
			Set(ByVal value As Boolean)
				_ChecksVSRL = value
			End Set
		End Property

		Private _ChecksKeineAlternative As Boolean = False
		Public Property ChecksKeineAlternative() As Boolean
			Get
				Return _ChecksKeineAlternative
			End Get
			Set(ByVal value As Boolean)
				_ChecksKeineAlternative = value
			End Set
		End Property

		Private _ChecksNichtSchaedlich As String = ""
		Public Property ChecksNichtSchaedlich() As String
			Get
				Return _ChecksNichtSchaedlich
			End Get
			Set(ByVal value As String)
				_ChecksNichtSchaedlich = value.Trim()
			End Set
		End Property

		Private _ChecksAlternativen As String = ""
		Public Property ChecksAlternativen() As String
			Get
				Return _ChecksAlternativen
			End Get
			Set(ByVal value As String)
				_ChecksAlternativen = value.Trim()
			End Set
		End Property

		Private _Bemerkungen As String = ""
		Public Property Bemerkungen() As String
			Get
				Return _Bemerkungen
			End Get
			Set(ByVal value As String)
				' Bemerkungen and Kontrollen are free text, trimmed like every other string in
				' this class.
				_Bemerkungen = value.Trim()
			End Set
		End Property

		Private _Kontrollen As String = ""
		Public Property Kontrollen() As String
			Get
				Return _Kontrollen
			End Get
			Set(ByVal value As String)
				_Kontrollen = value.Trim()
			End Set
		End Property

#End Region

#End Region

	End Class

	Public Class clsExport_XML_Habides_Properties

		''' <summary>
		''' Created with New for each instance, so XMLData is not Nothing unless a caller assigns
		''' Nothing. The setter swaps in the given object.
		''' </summary>
		Private _XMLData As New BaseClasses.clsHabidesXML()
		Public Property XMLData() As BaseClasses.clsHabidesXML
			Get
				Return _XMLData
			End Get
			Set(ByVal value As BaseClasses.clsHabidesXML)
				_XMLData = value
			End Set
		End Property

	End Class

	''' <summary>
	''' All three attribute flags default to False here, unlike most other export classes, where
	''' Verwendung and Herausgabe start True.
	''' </summary>
	Public Class clsExport_XML_Ornitho_Properties

		' bestimmt ob das Attribut "Verwendung" für den Export verwendet werden soll
		Private _IsUseVerwendung As Boolean = False
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(ByVal value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

		' bestimmt ob das Attribut "Herausgabe" für den Export verwendet werden soll
		Private _IsUseHerausgabe As Boolean = False
		Public Property IsUseHerausgabe() As Boolean
			Get
				Return _IsUseHerausgabe
			End Get
			Set(ByVal value As Boolean)
				_IsUseHerausgabe = value
			End Set
		End Property

		' bestimmt ob das Attribut "Weitergabe" für den Export verwendet werden soll
		Private _IsExportBehoerdenintern As Boolean = False
		Public Property IsExportBehoerdenintern() As Boolean
			Get
				Return _IsExportBehoerdenintern
			End Get
			Set(ByVal value As Boolean)
				_IsExportBehoerdenintern = value
			End Set
		End Property

	End Class

#End Region

#Region "Export REST"

	''' <summary>
	''' Credentials stored as assigned, with no Trim. PasswordMD5 keeps whatever string it is given;
	''' this class computes no hash itself.
	''' </summary>
	Public Class clsExport_REST_Naturgucker_Properties

		Private _EMailAdresse As String = ""
		Public Property EMailAdresse As String
			Get
				Return _EMailAdresse
			End Get
			Set(value As String)
				_EMailAdresse = value
			End Set
		End Property

		Private _PasswordMD5 As String = ""
		Public Property PasswordMD5 As String
			Get
				Return _PasswordMD5
			End Get
			Set(value As String)
				_PasswordMD5 = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Follows the same pattern as the Naturgucker class, with Benutzername in place of the e-mail
	''' address.
	''' </summary>
	Public Class clsExport_REST_Coleoweb_Properties

		Private _Benutzername As String = ""
		Public Property Benutzername As String
			Get
				Return _Benutzername
			End Get
			Set(value As String)
				_Benutzername = value
			End Set
		End Property

		Private _PasswordMD5 As String = ""
		Public Property PasswordMD5 As String
			Get
				Return _PasswordMD5
			End Get
			Set(value As String)
				_PasswordMD5 = value
			End Set
		End Property

	End Class

#End Region

#Region "Export MDB"

	Public Class clsExport_MDB_Bundeslandvorkommen_Properties

		''' <summary>
		''' Two auto-implemented properties with initializers: Bundesland defaults to Sachsen and
		''' Jahr to 0.
		''' </summary>
		Public Property Bundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen
		Public Property Jahr() As Integer = 0

	End Class

	''' <summary>
	''' UseAllDataFromRingnummer and UseArtensteckbrief default to True, and the nullable winter
	''' window starts unset.
	''' </summary>
	Public Class clsExport_MDB_BatBase_Properties
		' Objektname: clsExport_MDB_BatBase_Properties
		' Funktion: Exporteinstellungen für BatBase Datenaustausch mit Access DB
		' Letzte Aktualisierung: 01.06.2011

		Public Property UseAllDataFromRingnummer() As Boolean
			Get
				Return _UseAllDataFromRingnummer
			End Get
			Set(ByVal value As Boolean)
				_UseAllDataFromRingnummer = value
			End Set
		End Property
		Private _UseAllDataFromRingnummer As Boolean = True

		Public Property UseArtensteckbrief() As Boolean
			Get
				Return _UseArtensteckbrief
			End Get
			Set(ByVal value As Boolean)
				_UseArtensteckbrief = value
			End Set
		End Property
		Private _UseArtensteckbrief As Boolean = True

		Public Property WinterStart() As Date?
			Get
				Return _WinterStart
			End Get
			Set(ByVal value As Date?)
				_WinterStart = value
			End Set
		End Property
		Private _WinterStart As Date? = Nothing

		Public Property WinterEnde() As Date?
			Get
				Return _WinterEnde
			End Get
			Set(ByVal value As Date?)
				_WinterEnde = value
			End Set
		End Property
		Private _WinterEnde As Date? = Nothing

	End Class

	''' <summary>
	''' The largest settings set in the file, grouped by regions. It holds general flags, document
	''' export targets, the MasterData_OnlyUsed_ flags, an FFH mode with a period, an ID list and a
	''' Bundesland, LockStatus flags, reference and index flags, and MBCSStorage details. No
	''' property reads another, so a combination such as ExportDocuments_ToFile with an empty file
	''' name is held without complaint.
	''' </summary>
	Public Class clsExport_MBCS_MultiBaseCS_Properties

		Private _IsUseVerwendung As Boolean = False
		Public Property IsUseVerwendung() As Boolean
			Get
				Return _IsUseVerwendung
			End Get
			Set(ByVal value As Boolean)
				_IsUseVerwendung = value
			End Set
		End Property

		Private _IsExportBehoerdenintern As Boolean = False
		Public Property IsExportBehoerdenintern() As Boolean
			Get
				Return _IsExportBehoerdenintern
			End Get
			Set(ByVal value As Boolean)
				_IsExportBehoerdenintern = value
			End Set
		End Property

		Private _ExportKorrekturElemente As Boolean = False
		Public Property ExportKorrekturElemente() As Boolean
			Get
				Return _ExportKorrekturElemente
			End Get
			Set(ByVal value As Boolean)
				_ExportKorrekturElemente = value
			End Set
		End Property

		Private _ExportDeleted As Boolean = False
		Public Property ExportDeleted() As Boolean
			Get
				Return _ExportDeleted
			End Get
			Set(ByVal value As Boolean)
				_ExportDeleted = value
			End Set
		End Property

		''' <summary>
		''' The field is named _ExportDocuments_File while the property is ExportDocuments_FileName.
		''' The value is stored without Trim.
		''' </summary>
		Private _ExportDocuments_File As String = ""
		Public Property ExportDocuments_FileName() As String
			Get
				Return _ExportDocuments_File
			End Get
			Set(ByVal value As String)
				_ExportDocuments_File = value
			End Set
		End Property

		Private _ExportDocuments_ToFile As Boolean = False
		Public Property ExportDocuments_ToFile() As Boolean
			Get
				Return _ExportDocuments_ToFile
			End Get
			Set(ByVal value As Boolean)
				_ExportDocuments_ToFile = value
			End Set
		End Property

		Private _ExportDocuments_ToServer As Boolean = False
		Public Property ExportDocuments_ToServer() As Boolean
			Get
				Return _ExportDocuments_ToServer
			End Get
			Set(ByVal value As Boolean)
				_ExportDocuments_ToServer = value
			End Set
		End Property

		''' <summary>
		''' The two _Result flags are plain stored Booleans defaulting to False; nothing in this
		''' class sets them except their setters.
		''' </summary>
		Private _ExportDocuments_ToFile_Result As Boolean = False
		Public Property ExportDocuments_ToFile_Result() As Boolean
			Get
				Return _ExportDocuments_ToFile_Result
			End Get
			Set(ByVal value As Boolean)
				_ExportDocuments_ToFile_Result = value
			End Set
		End Property

		Private _ExportDocuments_ToServer_Result As Boolean = False
		Public Property ExportDocuments_ToServer_Result() As Boolean
			Get
				Return _ExportDocuments_ToServer_Result
			End Get
			Set(ByVal value As Boolean)
				_ExportDocuments_ToServer_Result = value
			End Set
		End Property

#Region "Reduzierungsmodus MBCS"

		''' <summary>
		''' Each MasterData_OnlyUsed_ flag defaults to False and is independent of the others.
		''' </summary>
		Private _MasterData_OnlyUsed_Beobachter As Boolean = False
		Public Property MasterData_OnlyUsed_Beobachter() As Boolean
			Get
				Return _MasterData_OnlyUsed_Beobachter
			End Get
			Set(ByVal value As Boolean)
				_MasterData_OnlyUsed_Beobachter = value
			End Set
		End Property

		Private _MasterData_OnlyUsed_Herkunft As Boolean = False
		Public Property MasterData_OnlyUsed_Herkunft() As Boolean
			Get
				Return _MasterData_OnlyUsed_Herkunft
			End Get
			Set(ByVal value As Boolean)
				_MasterData_OnlyUsed_Herkunft = value
			End Set
		End Property

		Private _MasterData_OnlyUsed_Sammlung As Boolean = False
		Public Property MasterData_OnlyUsed_Sammlung() As Boolean
			Get
				Return _MasterData_OnlyUsed_Sammlung
			End Get
			Set(ByVal value As Boolean)
				_MasterData_OnlyUsed_Sammlung = value
			End Set
		End Property

		Private _MasterData_OnlyUsed_Atlas As Boolean = False
		Public Property MasterData_OnlyUsed_Atlas() As Boolean
			Get
				Return _MasterData_OnlyUsed_Atlas
			End Get
			Set(ByVal value As Boolean)
				_MasterData_OnlyUsed_Atlas = value
			End Set
		End Property

		Private _MasterData_OnlyUsed_OrteUndGebiete As Boolean = False
		Public Property MasterData_OnlyUsed_OrteUndGebiete() As Boolean
			Get
				Return _MasterData_OnlyUsed_OrteUndGebiete
			End Get
			Set(ByVal value As Boolean)
				_MasterData_OnlyUsed_OrteUndGebiete = value
			End Set
		End Property

		Private _MasterData_OnlyUsed_Regionen As Boolean = False
		Public Property MasterData_OnlyUsed_Regionen() As Boolean
			Get
				Return _MasterData_OnlyUsed_Regionen
			End Get
			Set(ByVal value As Boolean)
				_MasterData_OnlyUsed_Regionen = value
			End Set
		End Property

		Private _MasterData_OnlyUsed_Literatur As Boolean = False
		Public Property MasterData_OnlyUsed_Literatur() As Boolean
			Get
				Return _MasterData_OnlyUsed_Literatur
			End Get
			Set(ByVal value As Boolean)
				_MasterData_OnlyUsed_Literatur = value
			End Set
		End Property

#End Region

#Region "Exportmodus FFH"

		Private _FFH_ExportData As Boolean = False
		Public Property FFH_ExportData() As Boolean
			Get
				Return _FFH_ExportData
			End Get
			Set(ByVal value As Boolean)
				_FFH_ExportData = value
			End Set
		End Property

		''' <summary>
		''' FFH_Zeitraum_Start and FFH_Zeitraum_Ende are integers defaulting to 0, stored with no
		''' ordering check.
		''' </summary>
		Private _FFH_Zeitraum_Start As Integer = 0
		Public Property FFH_Zeitraum_Start() As Integer
			Get
				Return _FFH_Zeitraum_Start
			End Get
			Set(ByVal value As Integer)
				_FFH_Zeitraum_Start = value
			End Set
		End Property

		Private _FFH_Zeitraum_Ende As Integer = 0
		Public Property FFH_Zeitraum_Ende() As Integer
			Get
				Return _FFH_Zeitraum_Ende
			End Get
			Set(ByVal value As Integer)
				_FFH_Zeitraum_Ende = value
			End Set
		End Property

		''' <summary>
		''' Starts as an empty list for each instance. The getter returns the live reference, and
		''' the setter replaces it.
		''' </summary>
		Private _FFH_Arten As New List(Of Integer)
		Public Property FFH_Arten() As List(Of Integer)
			Get
				Return _FFH_Arten
			End Get
			Set(ByVal value As List(Of Integer))
				_FFH_Arten = value
			End Set
		End Property

		Private _FFH_ExportBeobachtungen As Boolean = False
		Public Property FFH_ExportBeobachtungen() As Boolean
			Get
				Return _FFH_ExportBeobachtungen
			End Get
			Set(ByVal value As Boolean)
				_FFH_ExportBeobachtungen = value
			End Set
		End Property

		''' <summary>
		''' Defaults to Sachsen, the same default as clsExport_MDB_Bundeslandvorkommen_Properties
		''' uses.
		''' </summary>
		Private _FFH_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen
		Public Property FFH_Bundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
			Get
				Return _FFH_Bundesland
			End Get
			Set(ByVal value As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
				_FFH_Bundesland = value
			End Set
		End Property

#End Region

#Region "Exportmodus LockStatus"

		''' <summary>
		''' The four LockStatus_ flags default to False and are independent of each other.
		''' </summary>
		Private _LockStatus_Beobachtungen As Boolean = False
		Public Property LockStatus_Beobachtungen() As Boolean
			Get
				Return _LockStatus_Beobachtungen
			End Get
			Set(ByVal value As Boolean)
				_LockStatus_Beobachtungen = value
			End Set
		End Property

		Private _LockStatus_OrteUndGebiete As Boolean = False
		Public Property LockStatus_OrteUndGebiete() As Boolean
			Get
				Return _LockStatus_OrteUndGebiete
			End Get
			Set(ByVal value As Boolean)
				_LockStatus_OrteUndGebiete = value
			End Set
		End Property

		Private _LockStatus_Beobachter As Boolean = False
		Public Property LockStatus_Beobachter() As Boolean
			Get
				Return _LockStatus_Beobachter
			End Get
			Set(ByVal value As Boolean)
				_LockStatus_Beobachter = value
			End Set
		End Property

		Private _LockStatus_Herkunft As Boolean = False
		Public Property LockStatus_Herkunft() As Boolean
			Get
				Return _LockStatus_Herkunft
			End Get
			Set(ByVal value As Boolean)
				_LockStatus_Herkunft = value
			End Set
		End Property

#End Region

		''' <summary>
		''' Apart from MBCSStorage_SendDataAsync, this is the only Boolean in the class that
		''' defaults to True.
		''' </summary>
		Private _ExportReferences As Boolean = True
		Public Property ExportReferences() As Boolean
			Get
				Return _ExportReferences
			End Get
			Set(ByVal value As Boolean)
				_ExportReferences = value
			End Set
		End Property

		Private _CreateIndexes As Boolean = False
		Public Property CreateIndexes() As Boolean
			Get
				Return _CreateIndexes
			End Get
			Set(ByVal value As Boolean)
				_CreateIndexes = value
			End Set
		End Property

#Region "MBCSStorage"

		''' <summary>
		''' The MBCSStorage strings are stored untrimmed. ID_Storage is text, while ID_ServerUser is
		''' an integer defaulting to 0.
		''' </summary>
		Private _MBCSStorage_ID_Storage As String = ""
		Public Property MBCSStorage_ID_Storage() As String
			Get
				Return _MBCSStorage_ID_Storage
			End Get
			Set(ByVal value As String)
				_MBCSStorage_ID_Storage = value
			End Set
		End Property

		Private _MBCSStorage_ID_ServerUser As Integer = 0
		Public Property MBCSStorage_ID_ServerUser() As Integer
			Get
				Return _MBCSStorage_ID_ServerUser
			End Get
			Set(ByVal value As Integer)
				_MBCSStorage_ID_ServerUser = value
			End Set
		End Property

		Private _MBCSStorage_OnlineUserName As String = ""
		Public Property MBCSStorage_OnlineUserName() As String
			Get
				Return _MBCSStorage_OnlineUserName
			End Get
			Set(ByVal value As String)
				_MBCSStorage_OnlineUserName = value
			End Set
		End Property

		Private _MBCSStorage_OnlineDescription As String = ""
		Public Property MBCSStorage_OnlineDescription() As String
			Get
				Return _MBCSStorage_OnlineDescription
			End Get
			Set(ByVal value As String)
				_MBCSStorage_OnlineDescription = value
			End Set
		End Property

		Private _MBCSStorage_OnlineEMail As String = ""
		Public Property MBCSStorage_OnlineEMail() As String
			Get
				Return _MBCSStorage_OnlineEMail
			End Get
			Set(ByVal value As String)
				_MBCSStorage_OnlineEMail = value
			End Set
		End Property

		''' <summary>
		''' Defaults to True, one of only two Booleans in this class to do so.
		''' </summary>
		Private _MBCSStorage_SendDataAsync As Boolean = True
		Public Property MBCSStorage_SendDataAsync() As Boolean
			Get
				Return _MBCSStorage_SendDataAsync
			End Get
			Set(ByVal value As Boolean)
				_MBCSStorage_SendDataAsync = value
			End Set
		End Property

#End Region

	End Class

#End Region

End Module
