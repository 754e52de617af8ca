' Keeps a set of Boolean flags that choose which species fields a search uses, and persists them
' in the registry under the "MultiBaseCS" application title and the "SearchFieldsArten" section.
' The constructor and the Application setter both store the application object and then call
' LoadData, so the flags are refreshed whenever the application changes. Store writes every flag
' back. Three getters override their stored value depending on the app edition or an add-in
' option, so what is loaded, read and saved can differ from what was last assigned.
Option Explicit On

Imports System.Windows.Forms
Imports NORNERIO.Standard.Components.Forms

Public Class clsSearchFieldsArten

#Region "Declarations"
    ' Constants 
  Private Const cAppTitle As String = "MultiBaseCS"
  Private Const cSection As String = "SearchFieldsArten"

  ' Objects
  Private _App As clsApplication
#End Region 'Declarations 


#Region "Properities"
  ''' <summary>
  ''' Assigning a new application reloads all flags from the registry, replacing any values set
  ''' earlier in code.
  ''' </summary>
  Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      LoadData
    End Set
  End Property

  ''' <summary>
  ''' Plain flags keep their initializer values until LoadData assigns registry values; with no
  ''' application they stay at these defaults.
  ''' </summary>
  Property UseArtDeutsch As Boolean = True

  Private _UseArtBirdBase As Boolean = False
  ''' <summary>
  ''' In the BirdBase edition this reads True whatever was assigned, because the setter only changes
  ''' the backing field. The getter reads _App, so Application must be set before it is used.
  ''' </summary>
  Property UseArtBirdBase As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return True
      Else
        Return _UseArtBirdBase
      End If
    End Get
    Set(value As Boolean)
      _UseArtBirdBase = value
    End Set
  End Property


  Property UseArtWissenschaftlich As Boolean = True
  Property UseArtSubgenus As Boolean = False
  Property UseAutor As Boolean = False
  Property UseArtGerman As Boolean = False


  Private _UseArtKuerzelBatBase As Boolean = False
  ''' <summary>
  ''' Reads True whenever the BatBase module is shown in the add-in settings; otherwise it returns
  ''' the last assigned value. Like the other overridden getters, it needs _App to be set.
  ''' </summary>
  Property UseArtKuerzelBatBase() As Boolean
    Get
      If _App.Optionen.AddInSettings.IsShowModul_BatBase Then
        Return True
      Else
        Return _UseArtKuerzelBatBase
      End If
    End Get
    Set(value As Boolean)
      _UseArtKuerzelBatBase = value
    End Set
  End Property


  Property UseSynonyme As Boolean = True
  Property UseSystemCode As Boolean = False
  Property UseKuerzelGattungArt As Boolean = True
  Property UseWWSysCode As Boolean = False
  Property UseArtKuerzel() As Boolean = False
  Property UseSysCode As Boolean = False

  Property UseBfN_Code As Boolean = False
  Property UseCode_EU As Boolean = False
  Property UseEUNomen As Boolean = False
  Private _UseEuring As Boolean = False

  ''' <summary>
  ''' Forced to True in the BirdBase edition, in the same way as UseArtBirdBase.
  ''' </summary>
  Property UseEuring As Boolean
    Get
      If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Return True
      Else
        Return _UseEuring
      End If
    End Get
    Set(value As Boolean)
      _UseEuring = value
    End Set
  End Property

#End Region 'Properities 


#Region "Methods"
  'Load settings
  Private Sub LoadData()
    ' Without an application there is no registry object, so the flags keep their current values.
    If _App Is Nothing Then Return
    Dim REG As Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry

    ' Each key is read with the flag's current value converted to text ("True" or "False") as the
    ' last argument, and the result is assigned back to the property. For an overridden flag such
    ' as UseArtBirdBase in the BirdBase edition, that argument is "True" even when the backing
    ' field is False.
    UseArtBirdBase = REG.Get34uAppSetting(cAppTitle, cSection, "UseArtBirdBase", CStr(UseArtBirdBase))
    UseArtDeutsch = REG.Get34uAppSetting(cAppTitle, cSection, "UseArtDeutsch", CStr(UseArtDeutsch))
    UseArtWissenschaftlich = REG.Get34uAppSetting(cAppTitle, cSection, "UseArtWissenschaftlich", CStr(UseArtWissenschaftlich))
    UseArtSubgenus = REG.Get34uAppSetting(cAppTitle, cSection, "UseArtSubgenus", CStr(UseArtSubgenus))
    UseAutor = REG.Get34uAppSetting(cAppTitle, cSection, "UseAutor", CStr(UseAutor))
    UseArtGerman = REG.Get34uAppSetting(cAppTitle, cSection, "UseArtGerman", CStr(UseArtGerman))

    UseArtKuerzel = REG.Get34uAppSetting(cAppTitle, cSection, "UseArtKuerzel", CStr(UseArtKuerzel))

    UseArtKuerzelBatBase = REG.Get34uAppSetting(cAppTitle, cSection, "UseArtKuerzelBatBase", CStr(UseArtKuerzelBatBase))

    UseBfN_Code = REG.Get34uAppSetting(cAppTitle, cSection, "UseBfN_Code", CStr(UseBfN_Code))
    UseCode_EU = REG.Get34uAppSetting(cAppTitle, cSection, "UseCode_EU", CStr(UseCode_EU))
    UseEUNomen = REG.Get34uAppSetting(cAppTitle, cSection, "UseEUNomen", CStr(UseEUNomen))
    UseEuring = REG.Get34uAppSetting(cAppTitle, cSection, "UseEuring", CStr(UseEuring))

    UseKuerzelGattungArt = REG.Get34uAppSetting(cAppTitle, cSection, "UseKuerzelGattungArt", CStr(UseKuerzelGattungArt))
    UseSynonyme = REG.Get34uAppSetting(cAppTitle, cSection, "UseSynonyme", CStr(UseSynonyme))
    UseSysCode = REG.Get34uAppSetting(cAppTitle, cSection, "UseSysCode", CStr(UseSysCode))
    UseSystemCode = REG.Get34uAppSetting(cAppTitle, cSection, "UseSystemCode", CStr(UseSystemCode))
    UseWWSysCode = REG.Get34uAppSetting(cAppTitle, cSection, "UseWWSysCode", CStr(UseWWSysCode))

    REG = Nothing
  End Sub

  'Store settings
  Sub Store()
    If _App Is Nothing Then Return
    Dim REG As Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry

    ' Flags are written as "1" or "0" through the getters. For example, in the BirdBase edition
    ' UseArtBirdBase and UseEuring are always saved as "1", whatever was assigned to them.
    REG.Save34uAppSetting(cAppTitle, cSection, "UseArtBirdBase", CStr(IIf(UseArtBirdBase, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseArtDeutsch", CStr(IIf(UseArtDeutsch, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseArtWissenschaftlich", CStr(IIf(UseArtWissenschaftlich, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseArtSubgenus", CStr(IIf(UseArtSubgenus, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseAutor", CStr(IIf(UseAutor, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseArtGerman", CStr(IIf(UseArtGerman, "1", "0")))

    REG.Save34uAppSetting(cAppTitle, cSection, "UseArtKuerzel", CStr(IIf(UseArtKuerzel, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseArtKuerzelBatBase", CStr(IIf(UseArtKuerzelBatBase, "1", "0")))

    REG.Save34uAppSetting(cAppTitle, cSection, "UseBfN_Code", CStr(IIf(UseBfN_Code, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseCode_EU", CStr(IIf(UseCode_EU, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseEUNomen", CStr(IIf(UseEUNomen, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseEuring", CStr(IIf(UseEuring, "1", "0")))

    REG.Save34uAppSetting(cAppTitle, cSection, "UseKuerzelGattungArt", CStr(IIf(UseKuerzelGattungArt, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseSynonyme", CStr(IIf(UseSynonyme, "1", "0")))

    REG.Save34uAppSetting(cAppTitle, cSection, "UseSysCode", CStr(IIf(UseSysCode, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseSystemCode", CStr(IIf(UseSystemCode, "1", "0")))
    REG.Save34uAppSetting(cAppTitle, cSection, "UseWWSysCode", CStr(IIf(UseWWSysCode, "1", "0")))
    REG = Nothing
  End Sub
#End Region 'Methods 


  ''' <summary>
  ''' Passing Nothing is tolerated here: LoadData returns early and the flags keep their defaults.
  ''' </summary>
  Sub New(ByVal Application As clsApplication)
    _App = Application
    LoadData
  End Sub
End Class
