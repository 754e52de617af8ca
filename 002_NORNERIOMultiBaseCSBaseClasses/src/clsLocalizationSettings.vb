Option Strict On
Option Explicit On
Imports NORNERIO.Standard.BaseClasses
''' <summary>
''' Klasse zum Speichern von Einstellungen in der Registry
''' </summary>
Public Class clsLocalizationSettings
  ''' <summary>
  ''' Reading and storing share this application title and section. Changing either leaves
  ''' previously saved values unread.
  ''' </summary>
  Const cAppTitle = "MultiBaseCS"
  Const cSection = "LocalizationSettings"

  Private _App As clsApplication 'Globale Applikationsobjekte

  ''' <summary>
  ''' Eigenschaft: Globales Applikationsobjekt
  ''' </summary>
  Public Property Application() As clsApplication
    Get
      Return Me._App
    End Get
    Set(ByVal value As clsApplication)
      Me._App = value
      ' Assigning the object reloads every value from the database and registry, so edits not
      ' yet passed to Store are lost.
      Me.LoadData()
    End Set
  End Property

  ''' <summary>
  ''' Die Art der Karte
  ''' </summary>
  Public Property MapType As clsEnums.eMapTypes = clsEnums.eMapTypes.WebTileServer
  ''' <summary>
  ''' Pfad zu den Kartenbildern (wenn die Rasterdaten nicht in Layern bzw. SubLayern zusammengefasst sind
  ''' </summary>
  Public Property Images_MapDir As String = ""
  Public Property Images_MapParamFile As String = ""
  ''' <summary>
  ''' Die maximal geladhene Kartenanzahl
  ''' </summary>
  Public Property Images_MaxLoadedImages As Integer = 4
  ''' <summary>
  ''' Ort wo die Images-Karten-Metadaten gespeichert werden: Registry, INI, Datenbank
  ''' </summary>
  Public Property Images_SaveOptionMapParams As clsEnums.eSaveOptionMapParams = clsEnums.eSaveOptionMapParams.DataBase
  ''' <summary>
  ''' Mit einem Verzeichnis auch die Unterverzeichnisse einlesen
  ''' </summary>
  Public Property Images_IsReadMapSubDir As Boolean = False
  ''' <summary>
  ''' Muss für übernommene GPS-Daten das Koordinatensystem und die Zone (bei UTM) bestätigt werden
  ''' </summary>
  Public Property IsConfirmCoordinate As Boolean = True
  ''' <summary>
  ''' Soll die Prüfung der Webverbindung unterbleiben
  ''' </summary>
  Public Property IsNoCheckWebConnection As Boolean = True
  ''' <summary>
  ''' Soll der Höhenwert für anzupassenden Punkt automatisch aus der DGM-Darstellung ermittelt werden
  ''' </summary>
  Public Property AutoHoehe As Boolean = True
  ''' <summary>
  ''' Soll der Ortsbezeichner automatisch aus einem aktiven Online-Kartendienst ermittelt werden
  ''' </summary>
  Public Property AutoOrtsbezeichnung As Boolean = True
  ''' <summary>
  ''' Soll nach dem Ermitteln des Ortes der Ortsbrowser geöffnet werden. 
  ''' </summary>
  Public Property IsOpenMapAfterSetBasisOrt As Boolean = False
  ''' <summary>
  ''' Maximales Alter von Cache-Kacheln in Sekunden. 0 = unbegrenzt. 1 bzw. 2 = sehr kurz. 86400 (24 * 3600) = 1 Tag. 604800 (7 * 24 * 3600) = 7 Tage. 2592000 (30 * 24 * 3600) = einen Monat.
  ''' </summary>
  Public Property GMap_MaxKachelAge As Integer = 0
  ''' <summary>
  ''' Maximlae Anzahl Kacheln im Cache! 0 = default. -1 = unbegrenzt.
  ''' </summary>
  Public Property GMap_MaxKachelCount As Integer = 0
  ''' <summary>
  ''' Liest die Parameter ein
  ''' </summary>
  Private Sub LoadData()
    ' The database and the registry fill separate properties, so a missing connection leaves
    ' only the database values at their defaults.
    Me.ReadFromDataBase()
    Me.ReadFromRegistry()
  End Sub

  ''' <summary>
  ''' Lesen aus der Datenbank
  ''' </summary>
  Private Sub ReadFromDataBase()
    ' Without an application object every property keeps its initial value.
    If Me._App Is Nothing Then Exit Sub
    If Me._App.Database.OLEDBConnection Is Nothing Then Exit Sub
    'Voreinstellung
    Me.IsNoCheckWebConnection = False
    ' Only the text "1" (ignoring case and surrounding spaces) turns the check off. Any other
    ' text turns it on, because the default above is False. Without a database connection this
    ' step is skipped and the property keeps its initial True.
    If Me._App.Database.Parameter.GetParameter(clsEnums.eParameter.NoCheckWebConnection).Trim.ToLower = "1" Then
      Me.IsNoCheckWebConnection = True
    End If

    ' Reset first, so a missing or non-numeric parameter gives 0, which means tiles never
    ' expire.
    Me.GMap_MaxKachelAge = 0
    If clsGlobalFunctions.IsNumber(Me._App.Database.Parameter.GetParameter(clsEnums.eParameter.MaxKachelAge).Trim) Then
      ' Val reads the leading numeric part. A value outside the Integer range makes CInt throw.
      Me.GMap_MaxKachelAge = CInt(Val(Me._App.Database.Parameter.GetParameter(clsEnums.eParameter.MaxKachelAge).Trim))
    End If
    ' A missing or non-numeric parameter gives 0, the default count. -1 would mean unlimited.
    Me.GMap_MaxKachelCount = 0
    If clsGlobalFunctions.IsNumber(Me._App.Database.Parameter.GetParameter(clsEnums.eParameter.MaxKachelCount).Trim) Then
      Me.GMap_MaxKachelCount = CInt(Val(Me._App.Database.Parameter.GetParameter(clsEnums.eParameter.MaxKachelCount).Trim))
    End If
  End Sub

  ''' <summary>
  ''' Lesen aus der Regitry
  ''' </summary>
  Private Sub ReadFromRegistry()
    If Me._App Is Nothing Then Exit Sub
    Dim objReg As clsRegistry = Me._App.NetObjects.Registry

    'Kartenparameter
    Me._MapType = CType(CInt(objReg.Get34uAppSetting(cAppTitle, cSection, "MapType", CStr(CInt(Me._MapType)))), clsEnums.eMapTypes)

    Me.Images_MapDir = objReg.Get34uAppSetting(cAppTitle, cSection, "MapDir", Me.Images_MapDir)
    Me.Images_SaveOptionMapParams = CType(CInt(objReg.Get34uAppSetting(cAppTitle, cSection, "SaveOptionMapParams", CStr(CInt(Me.Images_SaveOptionMapParams)))), clsEnums.eSaveOptionMapParams)
    Me.Images_MaxLoadedImages = CInt(objReg.Get34uAppSetting(cAppTitle, cSection, "MaxLoadedMapImages", CStr(Me.Images_MaxLoadedImages)))
    Me.Images_MapParamFile = objReg.Get34uAppSetting(cAppTitle, cSection, "MapParamFile", Me.Images_MapParamFile)
    ' Store writes "1"/"0" and the defaults are passed as "True"/"False". CBool accepts both
    ' forms, but any other text throws.
    Me.Images_IsReadMapSubDir = CBool(objReg.Get34uAppSetting(cAppTitle, cSection, "IsReadMapSubDir", CStr(Me.Images_IsReadMapSubDir)))

    Me.IsConfirmCoordinate = CBool(objReg.Get34uAppSetting(cAppTitle, cSection, "IsConfirmCoordinate", CStr(Me.IsConfirmCoordinate)))
    Me.AutoHoehe = CBool(objReg.Get34uAppSetting(cAppTitle, cSection, "AutoHoehe", CStr(Me.AutoHoehe)))
    Me.AutoOrtsbezeichnung = CBool(objReg.Get34uAppSetting(cAppTitle, cSection, "AutoOrtsbezeichnung", CStr(Me.AutoOrtsbezeichnung)))
    Me.IsOpenMapAfterSetBasisOrt = CBool(objReg.Get34uAppSetting(cAppTitle, cSection, "IsOpenMapAfterSetBasisOrt", CStr(Me.IsOpenMapAfterSetBasisOrt)))

    objReg = Nothing

    'Wir habe bis zur Version 5 auch noch die Kartentypen SingleMap und MultiMap
    '......................................................................
    Select Case Me._MapType
      ' Any stored number other than these four map types, such as the older SingleMap and
      ' MultiMap, falls back to WebTileServer.
      Case clsEnums.eMapTypes.Images, clsEnums.eMapTypes.GrObMap, clsEnums.eMapTypes.WebTileServer, clsEnums.eMapTypes.WMS
        '-- nix
      Case Else
        Me._MapType = clsEnums.eMapTypes.WebTileServer
    End Select
  End Sub

  ''' <summary>
  ''' Speichert die Settings wieder...
  ''' </summary>
  Public Sub Store()
    If Me._App Is Nothing Then Exit Sub
    Dim objReg As clsRegistry = Me._App.NetObjects.Registry
    objReg.Save34uAppSetting(cAppTitle, cSection, "MapType", CStr(CInt(Me._MapType)))
    objReg.Save34uAppSetting(cAppTitle, cSection, "MapDir", Me.Images_MapDir)
    objReg.Save34uAppSetting(cAppTitle, cSection, "SaveOptionMapParams", CStr(CInt(Me.Images_SaveOptionMapParams)))
    objReg.Save34uAppSetting(cAppTitle, cSection, "MapParamFile", Me.Images_MapParamFile)
    objReg.Save34uAppSetting(cAppTitle, cSection, "IsReadMapSubDir", CStr(IIf(Me.Images_IsReadMapSubDir, "1", "0")))

    objReg.Save34uAppSetting(cAppTitle, cSection, "IsConfirmCoordinate", CStr(IIf(Me.IsConfirmCoordinate, "1", "0")))
    objReg.Save34uAppSetting(cAppTitle, cSection, "MaxLoadedMapImages", CStr(Me.Images_MaxLoadedImages))
    objReg.Save34uAppSetting(cAppTitle, cSection, "AutoOrtsbezeichnung", CStr(IIf(Me.AutoOrtsbezeichnung, "1", "0")))
    objReg.Save34uAppSetting(cAppTitle, cSection, "AutoHoehe", CStr(IIf(Me.AutoHoehe, "1", "0")))
    objReg.Save34uAppSetting(cAppTitle, cSection, "IsOpenMapAfterSetBasisOrt", CStr(IIf(Me.IsOpenMapAfterSetBasisOrt, "1", "0")))
    objReg = Nothing

    ' The registry values above are written even without a database. Only the database
    ' parameters are skipped then.
    If Me._App.Database.OLEDBConnection Is Nothing Then Exit Sub
    If Me.IsNoCheckWebConnection Then
      Me._App.Database.Parameter.SetParameter(clsEnums.eParameter.NoCheckWebConnection, "1")
    Else
      Me._App.Database.Parameter.SetParameter(clsEnums.eParameter.NoCheckWebConnection, "0")
    End If

    Me._App.Database.Parameter.SetParameter(clsEnums.eParameter.MaxKachelAge, CStr(Me.GMap_MaxKachelAge))
    Me._App.Database.Parameter.SetParameter(clsEnums.eParameter.MaxKachelCount, CStr(Me.GMap_MaxKachelCount))

  End Sub

  ''' <summary>
  ''' Konstruktor mit Übergabe des globalen Applikationsobjektes
  ''' </summary>
  ''' <param name="Application">Globales Applikationsobjekt</param>
  Sub New(ByVal Application As clsApplication)
    ' Nothing is accepted here. The settings then keep their defaults until Application is
    ' assigned.
    Me._App = Application
    Me.LoadData()
  End Sub

End Class
