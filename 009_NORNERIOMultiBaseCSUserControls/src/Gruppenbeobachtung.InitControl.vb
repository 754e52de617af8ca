' Sets up and exposes the state of a user control for an observation group that shows its records
' in a grouping grid. The Application setter stores the application object and runs InitControl,
' which reads _App throughout, so an application must be assigned before the control is used.
' InitControl runs once, guarded by _IsInit, and keeps _LoadInProgress true while it assigns
' icons, builds the category image list and configures the grid. CanEditGroup combines the loaded
' group, the application's database permission and the user's rights into one flag. The list
' helpers change the grid selection inside BeginUpdate/EndUpdate so the grid redraws once.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class Gruppenbeobachtung
  Inherits UserControl

#Region "Fields"

#End Region

#Region "Controls"
#End Region

#Region "Properties"

  ''' <summary>
  ''' The checks run in order and any failing one returns False. No group loaded, a positive
  ''' ID_AddIn or no file-database edit permission always blocks editing. A new group only needs the
  ''' add-new right, checked with an empty owner and origin. An existing group must also be neither
  ''' write-protected nor locked, and then needs the edit right checked against its own user and
  ''' origin GUIDs. The tmp string only fills the HasRights argument; its value is never read.
  ''' </summary>
  Public ReadOnly Property CanEditGroup As Boolean
    Get
      If _BeobachtungGroupBasis Is Nothing Then Return False
      If _BeobachtungGroupBasis.ID_AddIn > 0 Then Return False
      If Not _App.CanEditFileDataBase Then Return False

      Dim tmp As String = ""
      If Group_IsNew Then
        ' Neu
        Return _App.User.HasRights(clsEnums.eUserRights.eAddNew, "", tmp, "")
      Else
        If IsWriteProtected Then Return False
        If IsLocked Then Return False
        Return _App.User.HasRights(clsEnums.eUserRights.eEdit, _BeobachtungGroupBasis.GUID_User, tmp, _BeobachtungGroupBasis.GUID_Herkunft)
      End If
    End Get
  End Property

  Public ReadOnly Property NavigationInProgress As Boolean
    Get
      Return _NavigationInProgress
    End Get
  End Property

  Public ReadOnly Property LoadInProgress As Boolean
    Get
      Return _LoadInProgress
    End Get
  End Property

  ''' <summary>
  ''' Assigning Nothing is ignored and keeps the previous application. Because InitControl returns
  ''' early once _IsInit is set, only the first assignment configures icons and the grid. Every
  ''' non-null assignment still sets the group and the observation list to Nothing.
  ''' </summary>
  Public Property Application As clsApplication
    Set(value As clsApplication)
      If value Is Nothing Then Exit Property

      _App = value

      InitControl()

      _BeobachtungGroupBasis = Nothing
      _Beobachtungen = Nothing

    End Set
    Get
      Return _App
    End Get
  End Property

  Public ReadOnly Property GUID_Ort As String
    Get
      Return _GUID_Ort
    End Get
  End Property

  Public ReadOnly Property Flag_Basisort As Boolean
    Get
      Return _Flag_Basisort
    End Get
  End Property

#End Region

#Region "Capabilities"

  ''' <summary>
  ''' Walks the selection from the last index down, so entries leaving SelectedRecords as they are
  ''' deselected do not shift the ones still to visit.
  ''' </summary>
  Public Sub List_Clear_Selection()
    If List_Items = 0 Then Exit Sub

    GridGroupingControl.BeginUpdate()

    For x As Integer = GridGroupingControl.Table.SelectedRecords.Count - 1 To 0 Step -1
      GridGroupingControl.Table.SelectedRecords(x).Record.SetSelected(False)
    Next

    GridGroupingControl.EndUpdate(True)
  End Sub

  ''' <summary>
  ''' Every record whose GUID field matches, as judged by GUID_Equal, is selected and made current,
  ''' and all others are deselected. If several match, the last one visited stays current. With no
  ''' match the first record becomes the only selected and current one. For example, an unknown GUID
  ''' in a three-row list leaves row 0 selected.
  ''' </summary>
  Public Sub List_Select_Item(ByVal GUID_Daten As String)
    Dim tmpRecord As Syncfusion.Grouping.Record
    Dim blnFound As Boolean = False

    ' The fallback to Records.Item(0) below is only reached when List_Items is not zero.
    If List_Items = 0 Then Exit Sub

    GridGroupingControl.BeginUpdate()

    For Each tmpRecord In GridGroupingControl.Table.Records
      ' The value is compared as text via ToString, so the field must be filled for every record.
      Dim tmp = tmpRecord.GetData().Item(_FieldName_GUID_Daten)

      If BaseClasses.clsGlobalFunctions.GUID_Equal(tmp.ToString, GUID_Daten) Then
        tmpRecord.SetSelected(True)
        tmpRecord.SetCurrent()
        blnFound = True
      Else
        tmpRecord.SetSelected(False)
      End If
    Next

    If Not blnFound Then
      tmpRecord = GridGroupingControl.Table.Records.Item(0)
      tmpRecord.SetSelected(True)
      tmpRecord.SetCurrent()
    End If

    GridGroupingControl.EndUpdate(True)
  End Sub

  ''' <summary>
  ''' _App must already be set, since nearly every step reads it. LoadInProgress reports True for
  ''' the whole setup.
  ''' </summary>
  Public Sub InitControl()
    If _IsInit Then Exit Sub

    _LoadInProgress = True

    cmdAllgemeinMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Optionen)
    cmdOrtMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Optionen)
    cmdOrtRasterAssistent.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.RasterAssistent_24)
    cmdOrtCoordsCode.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DarstellungskodierungOrdnen_24)
    cmdOrtSearch.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.MediaSuchen_24)
    cmdOrtShowMap.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Datenansicht_Karte_24)

    cmdGotoEinzeldatensatz.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ZeigeListe_24)
    cmdGotoAddIn.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.TreeView_24)
    cmdRefreshList.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Aktualisieren_24)
    cmdColumnSelector.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Einstellungen_24)
    cmdLock.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Sperren_24)

    cmdBeobachtungAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DatenNeu_24)
    cmdBeobachtungAddNegativ.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Informationen_24)
    cmdBeobachtungAddNichtKartiert.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Hilfe_24)

    ' Read-only text boxes keep the normal control text colour.
    txtOrtsbezeichnung.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
    txtMTB.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
    txtLAEA.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
    txtX.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
    txtY.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
    txtHoehe.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)

    ' _ContextMenu_Datum is attached to the date box only after CreateContextMenu has run.
    CreateContextMenu()
    txtDatum.ContextMenuStrip = _ContextMenu_Datum

    ' The images are added in a fixed order, so their positions are fixed too: the eight colour
    ' categories at indexes 0 to 7 and the 24 numbered icons at 8 to 31. Inserting an image shifts
    ' every index after it.
    _ImageList_KategorieIcons = New ImageList
    With _ImageList_KategorieIcons
      .ImageSize = New Size(19, 16)
      .ColorDepth = ColorDepth.Depth32Bit

      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.KategorieGold_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.KategorieLila_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.KategorieBlau_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.KategorieGruen_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.KategorieGelb_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.KategorieOrange_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.KategorieRot_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.KategorieWeiss_19))

      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGold1_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGold2_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGold3_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGold4_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGold5_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGold6_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungLila1_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungBlau1_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungBlau2_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungBlau3_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungBlau4_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungBlau5_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungBlau6_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungBlau7_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGruen1_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGruen2_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGruen3_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGruen4_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGruen5_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGruen6_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGruen7_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungGelb1_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungRot1_19))
      .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NummerierungRot2_19))

    End With

    ' The grid is read-only. Datum, Jahr and MTB get fixed widths of 100, 70 and 50, and the other
    ' columns size themselves. Colours, row size and font come from the application's settings.
    With GridGroupingControl
      .AppTitle = _App.Version.AppTitle
      .RegistryName = cRegistryName
      .IsReadOnly = True

      .FixedColumnWidths_Set("Datum", 100)
      .FixedColumnWidths_Set("Jahr", 70)
      .FixedColumnWidths_Set("MTB", 50)

      .IsUseAutoColumnWidths = True
      .InternContextmenuOnHeaders_Enabled = True
      .InternContextmenuOnHeaders_ShowColumnSelector = True
      .InternContextmenuOnHeaders_ShowRemoveColumn = True

      .SelectionBackColor = _App.System.SelectionColor
      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

    End With

    ' The combos and the design are refreshed while _LoadInProgress is still True.
    ReLoadCombos()
    RefreshDesign()

    _LoadInProgress = False

    ' _IsInit is set last, so any later call returns at once.
    _IsInit = True

  End Sub

  ''' <summary>
  ''' Closes the popups of all six lookup fields, passing False to each.
  ''' </summary>
  Public Sub CloseCombos()
    txtBeobachter.ClosePopup(False)
    txtBiotop.ClosePopup(False)
    txtHerkunft.ClosePopup(False)
    txtQuelle.ClosePopup(False)
    txtRegion.ClosePopup(False)
    txtToleranz.ClosePopup(False)
  End Sub

#End Region

End Class
