''' <summary>
''' Holds the add-in's module visibility flags and a few shared parameters, kept in the registry
''' under one application title and section. LoadData runs from the constructor and from the
''' Application setter, and each read falls back to the value already in memory. Each main module
''' has a pair of properties: a read-only one that returns False whenever the application edition is
''' BirdBase, and an _Opt one that reads and writes the raw flag. Store writes every value back,
''' refreshes two combo datasets and then sets the edition from the BirdBase flag, so a changed
''' BirdBase flag affects the edition only after Store.
''' </summary>
Public Class clsAddInSettings
#Region " Declarations "
  ''' <summary>
  ''' Together with cSection this forms the registry location shared by LoadData and Store; changing
  ''' either leaves previously stored values unread.
  ''' </summary>
  Private Const cAppTitle As String = "MultiBaseCS"
  Private Const cSection As String = "AddInSettings"

  ''' <summary>
  ''' Supplies the registry wrapper, the version and edition, and the combo datasets; while it is
  ''' Nothing, LoadData and Store do nothing.
  ''' </summary>
  Private _App As clsApplication

  ''' <summary>
  ''' These initializers are the defaults when no stored value exists, because LoadData passes the
  ''' current field value as the fallback; only Eingabe and Gruppenansicht start as shown.
  ''' </summary>
  Private _IsShowModul_BirdBase As Boolean = False
  Private _IsShowModul_Eingabe As Boolean = True
  Private _IsShowModul_Erweiterungen As Boolean = False
  Private _IsShowModul_BatBase As Boolean = False
  Private _IsShowModul_MonitoringWolf As Boolean = False
  Private _IsShowModul_Fischkataster As Boolean = False
  Private _IsShowModul_Monitoring As Boolean = False
  Private _IsShowModul_Gruppenansicht As Boolean = True

#End Region 'Declarations

#Region "Properties in Hauptmodulen"
  ''' <summary>
  ''' Unlike the other module getters this one ignores the edition, since it is the flag Store uses
  ''' to choose the edition.
  ''' </summary>
  Public ReadOnly Property IsShowModul_BirdBase() As Boolean
    Get
      Return _IsShowModul_BirdBase
    End Get
  End Property
  ''' <summary>
  ''' Raw flag for editing; setting it changes nothing visible until Store switches the edition.
  ''' </summary>
  Public Property IsShowModul_BirdBase_Opt() As Boolean
    Get
      Return _IsShowModul_BirdBase
    End Get
    Set(ByVal Value As Boolean)
      _IsShowModul_BirdBase = Value
    End Set
  End Property

  ''' <summary>
  ''' Example: with edition BirdBase and a stored True this returns False; with NoSpecificEdition it
  ''' returns True. Reading it needs _App to be set, because the edition comes from _App.Version.
  ''' </summary>
  Public ReadOnly Property IsShowModul_Gruppenansicht() As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return False
      Else
        Return (_IsShowModul_Gruppenansicht)
      End If
    End Get
  End Property
  ''' <summary>
  ''' Reads and writes the stored flag without the edition filter, so an options form can show the
  ''' saved choice even while BirdBase hides the module.
  ''' </summary>
  Public Property IsShowModul_Gruppenansicht_Opt() As Boolean
    Get
      Return _IsShowModul_Gruppenansicht
    End Get
    Set(ByVal Value As Boolean)
      _IsShowModul_Gruppenansicht = Value
    End Set
  End Property

  ''' <summary>
  ''' Same edition filter as Gruppenansicht; the stored default is False.
  ''' </summary>
  Public ReadOnly Property IsShowModul_Monitoring() As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return False
      Else
        Return (_IsShowModul_Monitoring)
      End If
    End Get
  End Property
  Public Property IsShowModul_Monitoring_Opt() As Boolean
    Get
      Return _IsShowModul_Monitoring
    End Get
    Set(ByVal Value As Boolean)
      _IsShowModul_Monitoring = Value
    End Set
  End Property

  ''' <summary>
  ''' Defaults to True, but still returns False under the BirdBase edition.
  ''' </summary>
  Public ReadOnly Property IsShowModul_Eingabe() As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return False
      Else
        Return (_IsShowModul_Eingabe)
      End If
    End Get
  End Property
  Public Property IsShowModul_Eingabe_Opt() As Boolean
    Get
      Return _IsShowModul_Eingabe
    End Get
    Set(ByVal Value As Boolean)
      _IsShowModul_Eingabe = Value
    End Set
  End Property

  ''' <summary>
  ''' Edition-filtered view of _IsShowModul_Erweiterungen.
  ''' </summary>
  Public ReadOnly Property IsShowModul_Erweiterungen() As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return False
      Else
        Return (_IsShowModul_Erweiterungen)
      End If
    End Get
  End Property
  Public Property IsShowModul_Erweiterungen_Opt() As Boolean
    Get
      Return _IsShowModul_Erweiterungen
    End Get
    Set(ByVal Value As Boolean)
      _IsShowModul_Erweiterungen = Value
    End Set
  End Property

  ''' <summary>
  ''' Edition-filtered view of _IsShowModul_BatBase.
  ''' </summary>
  Public ReadOnly Property IsShowModul_BatBase() As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return False
      Else
        Return (_IsShowModul_BatBase)
      End If
    End Get
  End Property
  Public Property IsShowModul_BatBase_Opt() As Boolean
    Get
      Return _IsShowModul_BatBase
    End Get
    Set(ByVal Value As Boolean)
      _IsShowModul_BatBase = Value
    End Set
  End Property

  ''' <summary>
  ''' Edition-filtered view of _IsShowModul_MonitoringWolf.
  ''' </summary>
  Public ReadOnly Property IsShowModul_MonitoringWolf() As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return False
      Else
        Return (_IsShowModul_MonitoringWolf)
      End If
    End Get
  End Property
  Public Property IsShowModul_MonitoringWolf_Opt() As Boolean
    Get
      Return _IsShowModul_MonitoringWolf
    End Get
    Set(ByVal Value As Boolean)
      _IsShowModul_MonitoringWolf = Value
    End Set
  End Property


  ''' <summary>
  ''' Edition-filtered view of _IsShowModul_Fischkataster.
  ''' </summary>
  Public ReadOnly Property IsShowModul_Fischkataster() As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return False
      Else
        Return (_IsShowModul_Fischkataster)
      End If
    End Get
  End Property
  Public Property IsShowModul_Fischkataster_Opt() As Boolean
    Get
      Return _IsShowModul_Fischkataster
    End Get
    Set(ByVal Value As Boolean)
      _IsShowModul_Fischkataster = Value
    End Set
  End Property
#End Region 'Properties in Hauptmodulen

#Region "Properties Übergreifende PArameter"

  ''' <summary>
  ''' The auto-properties below are not filtered by edition; their initial values are the fallbacks
  ''' LoadData uses.
  ''' </summary>
  Public Property IsSortAlphabetic As Boolean = False
  Public Property IsJahrAutomatisch As Boolean = True
  ''' <summary>
  ''' Used only when no stored year exists; LoadData runs the stored value through Val.
  ''' </summary>
  Public Property Jahr As Integer = 2012
  '========================================================
  'FFHLRT
  '========================================================
  Public Property FFHLRTMaxArtenForCheckboxes As Integer = 20
  Public Property FFHUseBewertungTGs As Boolean = False
  '========================================================
  'Ort und Gebiete
  '========================================================
  Public Property IsShowModul_OrteUndGebiete As Boolean = False
  Public Property IsShowModul_Karte As Boolean = True
  Public Property IsShowModul_WebTileKarte As Boolean = True
  Public Property IsShowModul_TaxaPflege As Boolean = False
#End Region 'Properties Übergreifende PArameter

#Region "Zugriff auf die Parameter"
  ''' <summary>
  ''' Assigning a new application reloads every setting from the registry, which discards unsaved
  ''' changes made through the properties; assigning Nothing keeps the current values.
  ''' </summary>
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal Value As clsApplication)
      _App = Value
      Call LoadData()
    End Set
  End Property

  ''' <summary>
  ''' Each read passes the current value as the default, so a missing key keeps the initializer or
  ''' the value from an earlier load. The edition is not touched here.
  ''' </summary>
  Private Sub LoadData()
    If _App Is Nothing Then Exit Sub
    With _App.NetObjects.Registry
      IsSortAlphabetic = .Get34uAppSetting(cAppTitle, cSection, "IsSortAlphabetic", IsSortAlphabetic)

      IsJahrAutomatisch = .Get34uAppSetting(cAppTitle, cSection, "IsJahrAutomatisch", IsJahrAutomatisch)
      ' Val parses only leading digits, so a stored "2015" gives 2015 and a value with no leading
      ' digits gives 0.
      Jahr = Val(.Get34uAppSetting(cAppTitle, cSection, "Jahr", Jahr))

      '================================================================ 
      'Module eingebettet
      _IsShowModul_Eingabe = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_Eingabe", _IsShowModul_Eingabe)
      ' Assigns the backing fields rather than the filtered getters, so the stored flags load
      ' unchanged whatever the current edition.
      _IsShowModul_Erweiterungen = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_Erweiterungen", _IsShowModul_Erweiterungen)

      '================================================================ 
      'Module extern
      _IsShowModul_BatBase = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_BatBase", _IsShowModul_BatBase)
      _IsShowModul_MonitoringWolf = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_MonitoringWolf", _IsShowModul_MonitoringWolf)
      _IsShowModul_Fischkataster = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_Fischkataster", _IsShowModul_Fischkataster)

      _IsShowModul_Monitoring = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_Monitoring", _IsShowModul_Monitoring)
      _IsShowModul_Gruppenansicht = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_Gruppenansicht", _IsShowModul_Gruppenansicht)
      ' Only the raw flag is loaded; the edition keeps its current value until Store runs.
      _IsShowModul_BirdBase = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_BirdBase", _IsShowModul_BirdBase)

      '==============================================================================
      ' Ort und Gebiet
      '==============================================================================
      IsShowModul_Karte = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_Karte", IsShowModul_Karte)
      ' Karte and WebTileKarte default to shown; OrteUndGebiete and TaxaPflege default to hidden.
      IsShowModul_WebTileKarte = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_WebTileKarte", IsShowModul_WebTileKarte)
      IsShowModul_OrteUndGebiete = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_OrteUndGebiete", IsShowModul_OrteUndGebiete)
      '==============================================================================
      'Experimentell - Taxa-Pflege
      IsShowModul_TaxaPflege = .Get34uAppSetting(cAppTitle, cSection, "IsShowModul_TaxaPflege", IsShowModul_TaxaPflege)
      '==============================================================================
      'FFHLRT
      FFHLRTMaxArtenForCheckboxes = Val(.Get34uAppSetting(cAppTitle, cSection, "FFHLRTMaxArtenForCheckboxes", FFHLRTMaxArtenForCheckboxes))
      ' FFHLRTMaxArtenForCheckboxes above uses Val like Jahr, so a stored value with no leading
      ' digits gives 0.
      FFHUseBewertungTGs = .Get34uAppSetting(cAppTitle, cSection, "FFHUseBewertungTGs", FFHUseBewertungTGs)
    End With
  End Sub

  ''' <summary>
  ''' Writes Booleans as "1" or "0" and the two numeric values as they are, under the same keys that
  ''' LoadData reads.
  ''' </summary>
  Public Sub Store()
    If _App Is Nothing Then Exit Sub
    With _App.NetObjects.Registry
      .Save34uAppSetting(cAppTitle, cSection, "IsSortAlphabetic", IIf(IsSortAlphabetic, "1", "0"))
      .Save34uAppSetting(cAppTitle, cSection, "IsJahrAutomatisch", IIf(IsJahrAutomatisch, "1", "0"))
      ' Written as a number and read back through Val.
      .Save34uAppSetting(cAppTitle, cSection, "Jahr", Jahr)

      '================================================================ 
      'Module eingebettet
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_Eingabe", IIf(_IsShowModul_Eingabe, "1", "0"))
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_Erweiterungen", IIf(_IsShowModul_Erweiterungen, "1", "0"))
      '================================================================ 
      'Module extern
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_BatBase", IIf(_IsShowModul_BatBase, "1", "0"))
      ' Saved from the raw field, so the BirdBase choice persists independently of the edition
      ' currently in effect.
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_BirdBase", IIf(_IsShowModul_BirdBase, "1", "0"))

      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_MonitoringWolf", IIf(_IsShowModul_MonitoringWolf, "1", "0"))
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_Fischkataster", IIf(_IsShowModul_Fischkataster, "1", "0"))

      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_Monitoring", IIf(_IsShowModul_Monitoring, "1", "0"))
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_Gruppenansicht", IIf(_IsShowModul_Gruppenansicht, "1", "0"))

      '==============================================================================
      'Ort und Gebiet
      '==============================================================================
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_WebTileKarte", IIf(IsShowModul_WebTileKarte, "1", "0"))
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_Karte", IIf(IsShowModul_Karte, "1", "0"))
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_OrteUndGebiete", IIf(IsShowModul_OrteUndGebiete, "1", "0"))
      '==============================================================================
      'Experimentell - Taxa-Pflege
      '==============================================================================
      .Save34uAppSetting(cAppTitle, cSection, "IsShowModul_TaxaPflege", IIf(IsShowModul_TaxaPflege, "1", "0"))
      '==============================================================================
      'FFHLRT
      '==============================================================================
      .Save34uAppSetting(cAppTitle, cSection, "FFHLRTMaxArtenForCheckboxes", FFHLRTMaxArtenForCheckboxes)
      ' Like every Boolean here, written as "1" or "0".
      .Save34uAppSetting(cAppTitle, cSection, "FFHUseBewertungTGs", IIf(FFHUseBewertungTGs, "1", "0"))
    End With
    ' These refreshes run only after all values have been written, and only when _App is set.
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Personentyp)
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

    ' Example: with the BirdBase flag True the edition becomes BirdBase, and all seven filtered
    ' getters then return False even if their own flags are True; with the flag False the edition
    ' becomes NoSpecificEdition and the stored flags apply again.
    If IsShowModul_BirdBase Then
      _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
    Else
      _App.Version.AppEdition = clsEnums.eAppEdition.NoSpecificEdition
    End If
  End Sub
#End Region 'Zugriff auf die Parameter

#Region "Constructor"
  ''' <summary>
  ''' Loads at once; if Application is Nothing, the initializer defaults stay until the Application
  ''' property is set.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    MyBase.New()
    _App = Application
    Call LoadData()
  End Sub
#End Region 'Constructor
End Class
