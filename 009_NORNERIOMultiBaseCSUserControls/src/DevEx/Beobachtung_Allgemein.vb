' Shows the general details of a Beobachtung record (date, month/year, observers, source, origin
' and other lookup fields) in a DevExpress layout group with buttons in its header. A host sets
' Application, which creates the header buttons, then Beobachtung and the flags. It then calls
' RefreshDesign, RefreshData, RefreshEnabled and RefreshBackColors to lay out, fill and lock the
' editors. CheckCombo loads each dropdown's lookup table on demand from the application's combo
' dataset cache and makes sure the record's current value is listed. CanStore checks the editor
' contents against the required-field and date-precision rules, and WriteDataToBeobachtung copies
' them back into the record; header clicks and field changes reach the host as events.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Collections.Generic
Imports System.ComponentModel
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports System.Drawing
Imports System.Data
Imports System.Text
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
''' <summary>
''' State is held in private fields set through properties. The editors change only when the public
''' Refresh, Check and Clear methods run, so a host must call them after changing Beobachtung or the
''' flags.
''' </summary>
Public Class Beobachtung_Allgemein

  Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


  ''' <summary>
  ''' Caption shown when additional observers are entered. BeschriftungsbreiteFestlegen also uses it
  ''' as the text whose measured width becomes the shared label width.
  ''' </summary>
  Private Const cBeobachterMitWeiteren As String = "Beobachter (+)"

  ''' <summary>
  ''' Passes the sending editor and its value before the change: LastValue for the dropdown editors,
  ''' or the previous trimmed date text for txtDatum.
  ''' </summary>
  Public Event ValueChanged(ByVal Sender As Object, ByVal LastValue As String)
  ''' <summary>
  ''' These header events are raised from HeaderButton_Click; LiteraturClick is also raised by the
  ''' button inside the Literatur field.
  ''' </summary>
  Public Event LiteraturClick()
  Public Event LockClick()
  Public Event GotoGroupClick()
  Public Event GotoAddInClick()
  Public Event GotoOriginalClick()
  Public Event GotoCopyClick()
  ''' <summary>
  ''' Carries a screen position near the control's top-right corner so the host can open its menu
  ''' there.
  ''' </summary>
  Public Event MenuClick(ByVal ScreenPosition As Point)

  ''' <summary>
  ''' Nearly every method reads the application through this field. CheckCombo and RefreshData use
  ''' it without a null check, so Application must be set before they are called.
  ''' </summary>
  Private _App As clsApplication = Nothing

  ''' <summary>
  ''' The record being shown. Data methods return early when it is Nothing, and CanStore treats a
  ''' missing record as storable.
  ''' </summary>
  Private _Beobachtung As clsBeobachtung = Nothing

  ''' <summary>
  ''' A new record makes RefreshData fill every combo regardless of view settings, keeps the
  ''' Literatur button disabled and changes which records the ExpandRights Herkunft filter applies
  ''' to.
  ''' </summary>
  Private _IsNeueBeobachtung As Boolean = False
  ''' <summary>
  ''' RefreshEnabled turns this into the read-only state of every editor and the Literatur button;
  ''' setting it alone changes nothing on screen.
  ''' </summary>
  Private _CanEditBeobachtung As Boolean = False
  ''' <summary>
  ''' Read only by RefreshHeaderButtons to pick the lock icon and tooltip. Its setter does not
  ''' redraw, so RefreshEnabled must run after it changes.
  ''' </summary>
  Private _IstGesperrt As Boolean = False
  ''' <summary>
  ''' Unlike the other flags, its setter redraws the header at once, painting the group caption
  ''' gold.
  ''' </summary>
  Private _HatLesezeichen As Boolean = False

  ''' <summary>
  ''' Both strings are appended to the header caption by RefreshHeader; RefreshEnabled rebuilds the
  ''' description and ClearForm empties it.
  ''' </summary>
  Private _Beschreibung As String = ""
  Private _Ladezeit As String = ""

  Private _Zeilenlayout As clsZeilenlayout = Nothing

  ''' <summary>
  ''' Keys of the last layout build and the last label-width pass. A Refresh call whose key matches
  ''' skips the expensive work.
  ''' </summary>
  Private _LetzteAnordnung As String = ""
  Private _LetzteBeschriftung As String = ""
  ''' <summary>
  ''' Last date text seen, so ValueChanged fires only on a real text change and can report the old
  ''' text.
  ''' </summary>
  Private _DatumVorher As String = ""

  ''' <summary>
  ''' The header buttons are kept so clicks can be matched by reference and their visibility updated
  ''' later.
  ''' </summary>
  Private _cmdLiteratur As GroupBoxButton = Nothing
  Private _cmdLock As GroupBoxButton = Nothing
  Private _cmdGotoGroup As GroupBoxButton = Nothing
  Private _cmdGotoAddIn As GroupBoxButton = Nothing
  Private _cmdGotoOriginal As GroupBoxButton = Nothing
  Private _cmdGotoCopy As GroupBoxButton = Nothing
  Private _cmdMenu As GroupBoxButton = Nothing

#Region "Öffentliche Eigenschaften"

  <Browsable(False)>
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      _App = value
      ' Buttons are created only once an application exists, because NeuerKopfknopf loads icons
      ' from it. Setting Nothing later keeps the existing buttons.
      If _App Is Nothing = False Then
        CreateHeaderButtons()
      End If
    End Set
  End Property

  <Browsable(False)>
  Public Property Beobachtung() As clsBeobachtung
    Get
      Return _Beobachtung
    End Get
    Set(value As clsBeobachtung)
      _Beobachtung = value
    End Set
  End Property

  <Browsable(False)>
  Public Property IsNeueBeobachtung() As Boolean
    Get
      Return (_IsNeueBeobachtung)
    End Get
    Set(value As Boolean)
      _IsNeueBeobachtung = value
    End Set
  End Property

  <Browsable(False)>
  Public Property CanEditBeobachtung() As Boolean
    Get
      Return (_CanEditBeobachtung)
    End Get
    Set(value As Boolean)
      _CanEditBeobachtung = value
    End Set
  End Property

  <Browsable(False)>
  Public Property IstGesperrt() As Boolean
    Get
      Return (_IstGesperrt)
    End Get
    Set(value As Boolean)
      _IstGesperrt = value
    End Set
  End Property

  <Browsable(False)>
  Public Property HatLesezeichen() As Boolean
    Get
      Return (_HatLesezeichen)
    End Get
    Set(value As Boolean)
      _HatLesezeichen = value
      ' Redraws immediately so the gold bookmark colour follows the flag without a separate
      ' refresh call.
      RefreshHeader()
    End Set
  End Property

  Private ReadOnly Property Zeilenlayout() As clsZeilenlayout
    Get
      ' Built lazily around Root, so the row helper exists only once RefreshDesign first needs it.
      If _Zeilenlayout Is Nothing Then
        _Zeilenlayout = New clsZeilenlayout(Root)
      End If
      Return _Zeilenlayout
    End Get
  End Property

  Private ReadOnly Property HatDatum() As Boolean
    Get
      If txtDatum.EditValue Is Nothing Then Return (False)
      ' An edit value equal to the default DateTime also counts as no date. WriteDataToBeobachtung
      ' clears Datum in the same case.
      If txtDatum.DateTime = Nothing Then Return (False)
      Return (True)
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property FeldMonat() As Eingabe
    Get
      Return (txtMonat)
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property IsDatumsgenauigkeitSichtbar() As Boolean
    Get
      ' Reflects the visibility RefreshDesign last gave the item, not the option itself, so it is
      ' current only after RefreshDesign has run.
      Return (itemDatumsgenauigkeit.Visibility = LayoutVisibility.Always)
    End Get
  End Property

#End Region

#Region "Öffentliche Funktionen"

  ''' <summary>
  ''' Fills one dropdown editor and selects sValue in it. Control is compared by reference with each
  ''' editor and only the matching block runs, so any other control is ignored. Each block reloads
  ''' the lookup table from the combo dataset cache only when the editor has none or the cache
  ''' reports a change; otherwise it calls ClearValues on the existing table. It then adds sValue
  ''' when the table lacks it, so the record's current value can always be shown.
  ''' </summary>
  Public Sub CheckCombo(Control As Object, sValue As String)

    Dim oSuchfelder As New List(Of String)
    Dim sFilterHerkunft As String = ""

    ' Without a record there is no ID_Kategorie to load lookup tables for, so nothing is filled.
    If _Beobachtung Is Nothing Then Return

    If Control Is txtBeobachter Then

      ' A blank value becomes the formatted empty GUID, so the editor selects that entry rather
      ' than holding an empty string. CanStore treats the empty GUID as no Beobachter.
      If sValue.Trim = "" Then
        sValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If

      ' IsUpdated compares the cache's counter with the Ticks stored on the editor at the last
      ' load, so the table is rebuilt only after the Beobachter dataset changed. The new Ticks are
      ' written back at the end of the block.
      If txtBeobachter.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtBeobachter.Ticks) = True Then

        ' The display member is the only search field given to the filter box.
        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

        With txtBeobachter
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), oSuchfelder)
        End With

      Else
        With txtBeobachter
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End With
      End If
      ' Adding a missing value keeps a record that points at an entry absent from the loaded table
      ' selectable, instead of leaving the editor empty.
      If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then
        With txtBeobachter
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
        End With
      End If
      ' Refresh runs only when the editor reports MustRefresh, and always before the value is
      ' assigned.
      If txtBeobachter.MustRefresh Then txtBeobachter.Refresh()
      txtBeobachter.Value = sValue
      txtBeobachter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

    End If

    ' Bestimmer uses the same Beobachter dataset type as txtBeobachter, so both editors follow one
    ' cache counter and RefreshCombo_Beobachter reloads them together.
    If Control Is txtBestimmer Then

      If sValue.Trim = "" Then
        sValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If

      If txtBestimmer.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtBestimmer.Ticks) = True Then

        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

        With txtBestimmer
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), oSuchfelder)
        End With

      Else
        With txtBestimmer
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End With
      End If
      If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then
        With txtBestimmer
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
        End With
      End If
      If txtBestimmer.MustRefresh Then txtBestimmer.Refresh()
      txtBestimmer.Value = sValue
      txtBestimmer.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

    End If

    If Control Is txtDatumsgenauigkeit Then

      ' A blank precision becomes "0" rather than a GUID, because CanStore and
      ' WriteDataToBeobachtung read this value as a number.
      If sValue.Trim = "" Then sValue = "0"

      ' The Datumsgenauigkeit, Herausgabe and Verwendung lists check InCache instead of IsUpdated
      ' and store no Ticks. Their tables are reloaded only when the editor has none or the dataset
      ' is no longer cached.
      If txtDatumsgenauigkeit.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum) = False Then

        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum))

        With txtDatumsgenauigkeit
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), oSuchfelder)
        End With

      Else
        With txtDatumsgenauigkeit
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum)
        End With
      End If
      If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtDatumsgenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue) = False Then
        With txtDatumsgenauigkeit
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue)
        End With
      End If
      If txtDatumsgenauigkeit.MustRefresh Then txtDatumsgenauigkeit.Refresh()
      txtDatumsgenauigkeit.Value = sValue

    End If

    If Control Is txtSammlung Then

      If sValue.Trim = "" Then
        sValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If

      If txtSammlung.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, txtSammlung.Ticks) = True Then

        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung))

        With txtSammlung
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), oSuchfelder)
        End With

      Else
        With txtSammlung
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
        End With
      End If
      If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue) = False Then
        With txtSammlung
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue)
        End With
      End If
      If txtSammlung.MustRefresh Then txtSammlung.Refresh()
      txtSammlung.Value = sValue
      txtSammlung.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)

    End If

    If Control Is txtHerkunft Then

      ' The Herkunft filter depends on the user's Herkunft mode. With ExpandRights it applies only
      ' to saved records created by another user; with ReduceRights it applies whenever the user
      ' has Herkunft items; in any other mode the list is unfiltered.
      sFilterHerkunft = ""
      Select Case _App.User.Herkunft_Mode
        Case clsEnums.eModeHerkunft.ExpandRights
          If _IsNeueBeobachtung = False Then
            If Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_User, _App.User.GUID_User) = False Then
              sFilterHerkunft = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
            End If
          End If
        Case clsEnums.eModeHerkunft.ReduceRights
          If _App.User.Herkunft_HasItems Then
            sFilterHerkunft = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
          End If
      End Select

      ' Tag holds the filter used for the loaded table. When the filter now differs, the table is
      ' dropped so the reload below uses the new filter instead of keeping entries chosen under
      ' the old one.
      If txtHerkunft.DataTable Is Nothing = False Then
        If txtHerkunft.Tag.ToString <> sFilterHerkunft Then
          txtHerkunft.ClearDataTable()
        End If
      End If

      If sValue.Trim = "" Then
        sValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If

      If txtHerkunft.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, txtHerkunft.Ticks) = True Then

        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
        With txtHerkunft
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          ' This is the only StdDataTable call in the method that passes a filter; every other
          ' list gets empty strings.
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, sFilterHerkunft, ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), oSuchfelder)
        End With

      Else
        With txtHerkunft
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        End With
      End If
      If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) = False Then
        With txtHerkunft
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
        End With
      End If
      If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()
      txtHerkunft.Value = sValue
      txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
      ' Stored after loading so the next call can detect a filter change.
      txtHerkunft.Tag = sFilterHerkunft

    End If

    ' Quelle gets no blank substitution, so an empty sValue is passed on unchanged.
    If Control Is txtQuelle Then

      If txtQuelle.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Quelle, txtQuelle.Ticks) = True Then

        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle))

        With txtQuelle
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quelle, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), oSuchfelder)
        End With

      Else
        With txtQuelle
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
        End With
      End If
      If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue) = False Then
        With txtQuelle
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue)
        End With
      End If
      If txtQuelle.MustRefresh Then txtQuelle.Refresh()
      txtQuelle.Value = sValue
      txtQuelle.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Quelle)

    End If

    ' The Synchronisation list is loaded only when the editor has no table. It has no cache check
    ' and no value insertion, and it is the only StdDataTable call here with False as the second
    ' argument.
    If Control Is txtSyncronisation Then

      If txtSyncronisation.DataTable Is Nothing Then

        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))

        With txtSyncronisation
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, False, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), oSuchfelder)
        End With
      End If
      If txtSyncronisation.MustRefresh Then txtSyncronisation.Refresh()
      ' The value is the "1" or "0" that RefreshData builds from Flag_Service.
      txtSyncronisation.Value = sValue

    End If

    If Control Is txtHerausgabe Then

      If txtHerausgabe.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe) = False Then

        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe))

        With txtHerausgabe
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), oSuchfelder)
        End With

      Else
        With txtHerausgabe
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
        End With
      End If
      If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue) = False Then
        With txtHerausgabe
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue)
        End With
      End If
      If txtHerausgabe.MustRefresh Then txtHerausgabe.Refresh()
      txtHerausgabe.Value = sValue

    End If

    If Control Is txtVerwendung Then

      If txtVerwendung.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verwendung) = False Then

        oSuchfelder.Clear()
        oSuchfelder.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung))

        With txtVerwendung
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verwendung, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), oSuchfelder)
        End With

      Else
        With txtVerwendung
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
        End With
      End If
      If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue) = False Then
        With txtVerwendung
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue)
        End With
      End If
      If txtVerwendung.MustRefresh Then txtVerwendung.Refresh()
      txtVerwendung.Value = sValue

    End If

  End Sub

  ''' <summary>
  ''' The RefreshCombo methods call this first, so popups are closed before CheckCombo replaces
  ''' their tables.
  ''' </summary>
  Public Sub CloseCombos()

    txtBeobachter.ClosePopup(False)
    txtBestimmer.ClosePopup(False)
    txtHerausgabe.ClosePopup(False)
    txtHerkunft.ClosePopup(False)
    txtQuelle.ClosePopup(False)
    txtSammlung.ClosePopup(False)
    txtSyncronisation.ClosePopup(False)
    txtVerwendung.ClosePopup(False)
    txtDatumsgenauigkeit.ClosePopup(False)

  End Sub

  ''' <summary>
  ''' Calls ClearDataTable on all nine dropdown editors. CheckCombo uses the same call to force a
  ''' Herkunft reload.
  ''' </summary>
  Public Sub ClearDataTables()

    txtBeobachter.ClearDataTable()
    txtBestimmer.ClearDataTable()
    txtSammlung.ClearDataTable()
    txtQuelle.ClearDataTable()
    txtHerkunft.ClearDataTable()
    txtSyncronisation.ClearDataTable()
    txtVerwendung.ClearDataTable()
    txtHerausgabe.ClearDataTable()
    txtDatumsgenauigkeit.ClearDataTable()

  End Sub

  ''' <summary>
  ''' Reloads both editors fed by the Beobachter dataset and keeps the values they show now.
  ''' </summary>
  Public Sub RefreshCombo_Beobachter()

    CloseCombos()
    CheckCombo(txtBeobachter, txtBeobachter.Value)
    CheckCombo(txtBestimmer, txtBestimmer.Value)

  End Sub

  ''' <summary>
  ''' Reloads the Sammlung list with its current value kept.
  ''' </summary>
  Public Sub RefreshCombo_Sammlung()

    CloseCombos()
    CheckCombo(txtSammlung, txtSammlung.Value)

  End Sub

  ''' <summary>
  ''' Reloads the Herkunft list with its current value kept; the user-dependent filter is also
  ''' recomputed.
  ''' </summary>
  Public Sub RefreshCombo_Herkunft()

    CloseCombos()
    CheckCombo(txtHerkunft, txtHerkunft.Value)

  End Sub

  ''' <summary>
  ''' Copies the record into the editors. The month field comes from the most precise date data
  ''' present: a full Datum gives month/year, e.g. month 3 of year 1998 shows "3/1998". Monat and
  ''' Jahr together give the same form, Jahr alone shows just the year, and otherwise both fields
  ''' are emptied.
  ''' </summary>
  Public Sub RefreshData()

    If _Beobachtung Is Nothing Then Return

    If _Beobachtung.Datum.HasValue Then
      txtDatum.EditValue = _Beobachtung.Datum.Value
      txtMonat.Value = _Beobachtung.Datum.Value.Month & "/" & _Beobachtung.Datum.Value.Year
    ElseIf _Beobachtung.Monat.HasValue AndAlso _Beobachtung.Jahr.HasValue Then
      txtDatum.EditValue = Nothing
      txtMonat.Value = _Beobachtung.Monat.Value & "/" & _Beobachtung.Jahr.Value
    ElseIf _Beobachtung.Jahr.HasValue Then
      txtDatum.EditValue = Nothing
      txtMonat.Value = _Beobachtung.Jahr.Value
    Else
      txtDatum.EditValue = Nothing
      txtMonat.Value = ""
    End If
    ' The additional-observers text also decides the Beobachter caption, so the caption is
    ' refreshed right after it.
    txtWeitereBeobachter.Value = _Beobachtung.Zusatz_WeitereBeobachter
    RefreshBeobachterBeschriftung()

    ' A combo is filled only when its field is shown or required, or the record is new; Beobachter
    ' is always filled. Hidden combos keep whatever table and value they had.
    If Optionen.ViewControlSettings.IsDatumsgenauigkeit = True Or _IsNeueBeobachtung = True Then CheckCombo(txtDatumsgenauigkeit, _Beobachtung.ID_GenauigkeitDatum)
    CheckCombo(txtBeobachter, _Beobachtung.GUID_Beobachter)
    If Optionen.ViewControlSettings.IsBestimmer = True Or Optionen.RequiredFields.Bestimmer = True Or _IsNeueBeobachtung = True Then CheckCombo(txtBestimmer, _Beobachtung.GUID_Bestimmer)
    If Optionen.ViewControlSettings.IsSammlung = True Or _IsNeueBeobachtung = True Then CheckCombo(txtSammlung, _Beobachtung.GUID_Sammlung)
    If Optionen.ViewControlSettings.IsQuelle = True Or Optionen.RequiredFields.Quelle = True Or _IsNeueBeobachtung = True Then CheckCombo(txtQuelle, _Beobachtung.Quelle)
    If Optionen.ViewControlSettings.IsHerkunft = True Or Optionen.RequiredFields.Herkunft = True Or _IsNeueBeobachtung = True Then CheckCombo(txtHerkunft, _Beobachtung.GUID_Herkunft)
    ' The Boolean Flag_Service becomes "1" or "0" to match the Synchronisation list.
    If Optionen.ViewControlSettings.IsSynchronisation = True Or _IsNeueBeobachtung = True Then CheckCombo(txtSyncronisation, IIf(_Beobachtung.Flag_Service, "1", "0"))
    If Optionen.ViewControlSettings.IsHerausgabe = True Or Optionen.RequiredFields.Herausgabe = True Or _IsNeueBeobachtung = True Then CheckCombo(txtHerausgabe, _Beobachtung.ID_Herausgabegenauigkeit)
    If Optionen.ViewControlSettings.IsVerwendung = True Or Optionen.RequiredFields.Verwendung = True Or _IsNeueBeobachtung = True Then CheckCombo(txtVerwendung, _Beobachtung.ID_Verwendung)

  End Sub

  ''' <summary>
  ''' With extra observers the caption gains the "(+)" marker and the tooltip shows their trimmed
  ''' text. With no record or blank text, the plain caption and no tooltip are used.
  ''' </summary>
  Public Sub RefreshBeobachterBeschriftung()

    If _Beobachtung Is Nothing OrElse _Beobachtung.Zusatz_WeitereBeobachter.Trim = "" Then
      itemBeobachter.Text = "Beobachter"
      itemBeobachter.OptionsToolTip.ToolTip = ""
    Else
      itemBeobachter.Text = cBeobachterMitWeiteren
      itemBeobachter.OptionsToolTip.ToolTip = _Beobachtung.Zusatz_WeitereBeobachter.Trim
    End If

  End Sub

  ''' <summary>
  ''' Joins the titles of all linked Literatur entries with ", ", so two titles A and B give "A, B".
  ''' It does nothing when the Literatur field is switched off in the view settings.
  ''' </summary>
  Public Sub RefreshDataLiteratur()

    If _Beobachtung Is Nothing Then Return
    If Optionen.ViewControlSettings.IsLiteratur = False Then Return

    If _Beobachtung.Mapping_Literatur_Count = 0 Then
      txtLiteratur.Value = ""
    Else
      With New StringBuilder
        For i As Integer = 0 To _Beobachtung.Mapping_Literatur_Count - 1
          If .Length > 0 Then .Append(", ")
          .Append(_Beobachtung.Mapping_Literatur_Item_Literatur(i).Titel)
        Next
        txtLiteratur.Value = .ToString
      End With
    End If

  End Sub

  ''' <summary>
  ''' Copies the editor contents back into the record and returns True, or False only when there is
  ''' no record. Lookup fields are written only while their editor is visible, so hidden fields keep
  ''' the record's values; Zusatz_WeitereBeobachter and Quelle are always written.
  ''' </summary>
  Public Function WriteDataToBeobachtung() As Boolean

    If _Beobachtung Is Nothing Then
      Return (False)
    End If

    With _Beobachtung

      ' An edit value equal to the default DateTime is treated as no date: Datum is cleared and a
      ' filled month field is parsed into Monat and Jahr. With no edit value and an empty month
      ' field, Monat and Jahr are cleared as well.
      If Not txtDatum.EditValue Is Nothing Then
        If txtDatum.DateTime = Nothing Then
          .Datum = Nothing
          If txtMonat.Value.Trim <> "" Then .SetMonatJahrFromText(txtMonat.Value)
        Else
          .Datum = txtDatum.DateTime
        End If
      Else
        .Datum = Nothing
        If txtMonat.Value.Trim <> "" Then
          .SetMonatJahrFromText(txtMonat.Value)
        Else
          .Monat = Nothing
          .Jahr = Nothing
        End If
      End If

      If txtDatumsgenauigkeit.Visible = True Then
        ' Numeric IDs are assigned only when the editor text is a number, so other text leaves the
        ' stored ID unchanged.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtDatumsgenauigkeit.Value) = True Then .ID_GenauigkeitDatum = txtDatumsgenauigkeit.Value
      End If
      If txtBeobachter.Visible = True Then .GUID_Beobachter = txtBeobachter.Value
      If txtBestimmer.Visible = True Then .GUID_Bestimmer = txtBestimmer.Value

      If txtSammlung.Visible = True Then .GUID_Sammlung = txtSammlung.Value
      .Zusatz_WeitereBeobachter = txtWeitereBeobachter.Value

      .Quelle = txtQuelle.Value
      If txtHerkunft.Visible = True Then .GUID_Herkunft = txtHerkunft.Value
      If txtSyncronisation.Visible = True Then
        ' The numeric text "1" or "0" converts implicitly to True or False for Flag_Service.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtSyncronisation.Value) = True Then .Flag_Service = txtSyncronisation.Value
      End If
      If txtHerausgabe.Visible = True Then
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHerausgabe.Value) = True Then .ID_Herausgabegenauigkeit = txtHerausgabe.Value
      End If
      If txtVerwendung.Visible = True Then
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtVerwendung.Value) = True Then .ID_Verwendung = txtVerwendung.Value
      End If

    End With

    Return (True)

  End Function

  ''' <summary>
  ''' Prepares the editors for another record. Every dropdown table is set to Nothing so the next
  ''' CheckCombo reloads it, the date, month and dropdown values are emptied, and the header
  ''' description is cleared.
  ''' </summary>
  Public Sub ClearForm()

    txtBeobachter.DataTable = Nothing
    txtBestimmer.DataTable = Nothing
    txtDatumsgenauigkeit.DataTable = Nothing
    txtQuelle.DataTable = Nothing
    txtSammlung.DataTable = Nothing
    txtHerkunft.DataTable = Nothing
    txtSyncronisation.DataTable = Nothing
    txtHerausgabe.DataTable = Nothing
    txtVerwendung.DataTable = Nothing

    txtDatum.EditValue = Nothing
    txtMonat.Value = ""
    txtBeobachter.Value = ""
    txtBestimmer.Value = ""
    txtDatumsgenauigkeit.Value = ""
    txtQuelle.Value = ""
    txtSammlung.Value = ""
    txtHerkunft.Value = ""
    txtSyncronisation.Value = ""
    txtHerausgabe.Value = ""
    txtVerwendung.Value = ""

    _Beschreibung = ""
    RefreshHeader()

  End Sub

  ''' <summary>
  ''' The text is shown in the header as seconds until it is set to blank again.
  ''' </summary>
  Public Sub SetLadezeit(sSekunden As String)

    _Ladezeit = sSekunden
    RefreshHeader()

  End Sub

  Public Sub SetFocusToDatum()

    txtDatum.Focus()

  End Sub

  ''' <summary>
  ''' Rebuilds the rows from the view and required-field options. When the key from
  ''' AnordnungsSchluessel matches the last build and the handle exists, only the required-field
  ''' marks and the reported height are refreshed. Before the handle exists, the layout is rebuilt
  ''' even with an unchanged key.
  ''' </summary>
  Public Sub RefreshDesign()

    If _App Is Nothing Then Return

    Dim sNeuerSchluessel As String
    Dim bSichtbar As Boolean
    Dim bVerwendung As Boolean

    sNeuerSchluessel = AnordnungsSchluessel()

    If IsHandleCreated AndAlso sNeuerSchluessel = _LetzteAnordnung Then

      RefreshPflichtfelder()
      MeldeInhaltshoehe()
      Return

    End If

    ' Stored before rebuilding so later calls with unchanged options take the short path.
    _LetzteAnordnung = sNeuerSchluessel

    ' Layout changes are batched between BeginUpdate and EndUpdate. Label widths are set only
    ' after EndUpdate, once the layout has been applied.
    LayoutMain.BeginUpdate()

    ApplyLayoutZeilen()
    Zeilenlayout.Beginne()

    ' Each Zeile call places a pair of items in one row, with Nothing as the second item for
    ' single-item rows. Datum and Monat are always shown.
    Zeilenlayout.Zeile(itemDatum, itemMonat)

    itemDatumsgenauigkeit.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsDatumsgenauigkeit)
    Zeilenlayout.Zeile(itemDatumsgenauigkeit, Nothing)

    ' A required field is always shown even when the view settings hide it, so it can be filled
    ' before CanStore checks it. The same rule is applied to Quelle, Herkunft, Herausgabe and
    ' Verwendung below.
    bSichtbar = Optionen.ViewControlSettings.IsBestimmer
    If Optionen.RequiredFields.Bestimmer = True Then bSichtbar = True
    itemBestimmer.Visibility = Sichtbarkeit(bSichtbar)
    Zeilenlayout.Zeile(itemBeobachter, itemBestimmer)

    itemWeitereBeobachter.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsWeitereBeobachter)
    Zeilenlayout.Zeile(itemWeitereBeobachter, Nothing)

    bSichtbar = Optionen.ViewControlSettings.IsQuelle
    If Optionen.RequiredFields.Quelle = True Then bSichtbar = True
    itemQuelle.Visibility = Sichtbarkeit(bSichtbar)
    itemSammlung.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsSammlung)
    Zeilenlayout.Zeile(itemQuelle, itemSammlung)

    bSichtbar = Optionen.ViewControlSettings.IsHerkunft
    If Optionen.RequiredFields.Herkunft = True Then bSichtbar = True
    itemHerkunft.Visibility = Sichtbarkeit(bSichtbar)
    itemSyncronisation.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsSynchronisation)
    Zeilenlayout.Zeile(itemHerkunft, itemSyncronisation)

    bSichtbar = Optionen.ViewControlSettings.IsHerausgabe
    If Optionen.RequiredFields.Herausgabe = True Then bSichtbar = True
    bVerwendung = Optionen.ViewControlSettings.IsVerwendung
    If Optionen.RequiredFields.Verwendung = True Then bVerwendung = True
    itemHerausgabe.Visibility = Sichtbarkeit(bSichtbar)
    itemVerwendung.Visibility = Sichtbarkeit(bVerwendung)
    Zeilenlayout.Zeile(itemHerausgabe, itemVerwendung)

    itemLiteratur.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsLiteratur)
    Zeilenlayout.Zeile(itemLiteratur, Nothing)

    Zeilenlayout.Abschluss()

    RefreshPflichtfelder()

    LayoutMain.EndUpdate()
    ' Runs after EndUpdate because it reads the measured caption sizes.
    BeschriftungsbreiteFestlegen()

    MeldeInhaltshoehe()

  End Sub

  ''' <summary>
  ''' Each editor is marked only when marking required controls is switched on and that field is
  ''' required; otherwise False is passed. txtMonat follows the Jahr requirement. Label widths are
  ''' recalculated here unless a layout update is in progress, in which case RefreshDesign
  ''' recalculates them after EndUpdate.
  ''' </summary>
  Public Sub RefreshPflichtfelder()

    If _App Is Nothing Then Return

    Dim bPruefe As Boolean
    Dim oPflichtfelder As clsRequiredFields

    bPruefe = Optionen.ViewSettings.IsMarkRequiredControls

    oPflichtfelder = Optionen.RequiredFields

    Pflichtfelder.Kennzeichnen(txtDatum, bPruefe AndAlso oPflichtfelder.Datum)
    Pflichtfelder.Kennzeichnen(txtMonat, bPruefe AndAlso oPflichtfelder.Jahr)
    Pflichtfelder.Kennzeichnen(txtBeobachter, bPruefe AndAlso oPflichtfelder.Beobachter)
    Pflichtfelder.Kennzeichnen(txtBestimmer, bPruefe AndAlso oPflichtfelder.Bestimmer)
    Pflichtfelder.Kennzeichnen(txtQuelle, bPruefe AndAlso oPflichtfelder.Quelle)
    Pflichtfelder.Kennzeichnen(txtHerkunft, bPruefe AndAlso oPflichtfelder.Herkunft)
    Pflichtfelder.Kennzeichnen(txtHerausgabe, bPruefe AndAlso oPflichtfelder.Herausgabe)
    Pflichtfelder.Kennzeichnen(txtVerwendung, bPruefe AndAlso oPflichtfelder.Verwendung)

    If LayoutMain.IsUpdateLocked = False Then BeschriftungsbreiteFestlegen()

  End Sub

  Public Sub RefreshEnabled()

    If _App Is Nothing Then Return

    ' Every editor becomes read-only when the record may not be edited.
    txtDatum.Properties.ReadOnly = Not _CanEditBeobachtung
    txtMonat.IsReadOnly = Not _CanEditBeobachtung
    txtBeobachter.IsReadOnly = Not _CanEditBeobachtung
    txtBestimmer.IsReadOnly = Not _CanEditBeobachtung
    txtDatumsgenauigkeit.IsReadOnly = Not _CanEditBeobachtung
    txtWeitereBeobachter.IsReadOnly = Not _CanEditBeobachtung
    txtSammlung.IsReadOnly = Not _CanEditBeobachtung
    txtQuelle.IsReadOnly = Not _CanEditBeobachtung
    txtHerkunft.IsReadOnly = Not _CanEditBeobachtung

    If _Beobachtung Is Nothing = False Then
      ' Synchronisation is also read-only when the record denies CanEditFlagService.
      txtSyncronisation.IsReadOnly = (Not _CanEditBeobachtung) Or Not _Beobachtung.CanEditFlagService
    Else
      txtSyncronisation.IsReadOnly = Not _CanEditBeobachtung
    End If

    txtVerwendung.IsReadOnly = Not _CanEditBeobachtung
    txtHerausgabe.IsReadOnly = Not _CanEditBeobachtung


    ' The Literatur button starts disabled and is enabled below only for a saved, editable record.
    txtLiteratur.IsButtonEnabled = False

    _Beschreibung = ""

    If _Beobachtung Is Nothing = False Then

      ' A record with an empty GUID_Daten is unsaved and is described as new only when it has a
      ' category. A saved record shows its ID_Daten, adding the Ringnummer for AddIn 13 and the
      ' RingnummerText for AddIn 14. An ID_Daten of 0 or less leaves the description empty.
      If Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Daten) = True Then

        If _Beobachtung.ID_Kategorie > 0 Then
          _Beschreibung = "Neue Beobachtung"
        End If

      Else

        If _Beobachtung.ID_Daten > 0 Then
          Select Case _Beobachtung.ID_AddIn
            Case 13
              _Beschreibung = "ID_Daten: " & _Beobachtung.ID_Daten & ", Ringnummer: " & _Beobachtung.Ringnummer
            Case 14
              _Beschreibung = "ID_Daten: " & _Beobachtung.ID_Daten & ", Ringnummer: " & _Beobachtung.RingnummerText
            Case Else
              _Beschreibung = "ID_Daten: " & _Beobachtung.ID_Daten
          End Select
        End If

      End If

      If _IsNeueBeobachtung = False Then
        If _CanEditBeobachtung = True Then
          txtLiteratur.IsButtonEnabled = True
        End If
      End If

    End If

    ' The header is redrawn last so it shows the description just built and the current lock and
    ' navigation state.
    RefreshHeader()
    RefreshHeaderButtons()

  End Sub

  ''' <summary>
  ''' Frames each editor whose NewDataPreserveFields option is on in the application's preserve
  ''' colour and clears the frame otherwise. Preserving Datum colours the date, month and precision
  ''' editors together.
  ''' </summary>
  Public Sub RefreshBackColors()

    If _App Is Nothing Then Return

    Dim nPreserveColor As Color

    nPreserveColor = _App.System.EingabePreserveFieldColor

    If Optionen.NewDataPreserveFields.IsPreserveDatum = True Then

      clsRahmenfarbe.Setzen(txtDatum, nPreserveColor)
      txtMonat.TextBorderColor = nPreserveColor
      txtDatumsgenauigkeit.TextBorderColor = nPreserveColor

    Else

      clsRahmenfarbe.Setzen(txtDatum, Nothing)
      txtMonat.TextBorderColor = Nothing
      txtDatumsgenauigkeit.TextBorderColor = Nothing

    End If

    If Optionen.NewDataPreserveFields.IsPreserveBeobachter = True Then
      txtBeobachter.TextBorderColor = nPreserveColor
    Else
      txtBeobachter.TextBorderColor = Nothing
    End If

    If Optionen.NewDataPreserveFields.IsPreserveBestimmer = True Then
      txtBestimmer.TextBorderColor = nPreserveColor
    Else
      txtBestimmer.TextBorderColor = Nothing
    End If

    If Optionen.NewDataPreserveFields.IsPreserveWeitereBeobachter = True Then
      txtWeitereBeobachter.TextBorderColor = nPreserveColor
    Else
      txtWeitereBeobachter.TextBorderColor = Nothing
    End If

    If Optionen.NewDataPreserveFields.IsPreserveSammlung = True Then
      txtSammlung.TextBorderColor = nPreserveColor
    Else
      txtSammlung.TextBorderColor = Nothing
    End If

    If Optionen.NewDataPreserveFields.IsPreserveQuelle = True Then
      txtQuelle.TextBorderColor = nPreserveColor
    Else
      txtQuelle.TextBorderColor = Nothing
    End If

    If Optionen.NewDataPreserveFields.IsPreserveHerkunft = True Then
      txtHerkunft.TextBorderColor = nPreserveColor
    Else
      txtHerkunft.TextBorderColor = Nothing
    End If

  End Sub

  ''' <summary>
  ''' Checks the editor contents without writing them and returns False when any check fails. All
  ''' messages are collected in Errors, which is created when Nothing was passed, so they can be
  ''' shown together. Without a record every input counts as valid.
  ''' </summary>
  Public Function CanStore(ByRef Errors As List(Of String)) As Boolean

    Dim bInputIsValid As Boolean = True
    Dim iMonatNew As Integer = 0
    Dim iJahrNew As Integer = 0
    Dim iHerausgabeNew As Integer = 0

    If Errors Is Nothing = True Then
      Errors = New List(Of String)
    End If

    If _Beobachtung Is Nothing Then Return (True)

    ' The month field is parsed once up front; iMonatNew and iJahrNew start at 0 and are read as
    ' missing when they stay 0.
    BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(txtMonat.Value.Trim, iMonatNew, iJahrNew)

    If HatDatum Then

      ' These are the same two limits txtDatum_Validating enforces, collected here as messages
      ' instead of dialogs.
      If txtDatum.DateTime > Now() Then
        Errors.Add("Das Beobachtungsdatum darf nicht in der Zukunft liegen.")
        bInputIsValid = False
      End If

      If txtDatum.DateTime.Year < 1753 Then
        Errors.Add("Bitte geben Sie ein gültiges Datum an." & ControlChars.NewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
        bInputIsValid = False
      End If

    End If

    If txtDatumsgenauigkeit.Visible = True Then
      ' The precision ID decides which date parts are allowed; an empty value counts as 0 and
      ' matches no case. 297 forbids a date and a month; 294 and 296 forbid both and require a
      ' year; 293 and 295 forbid a date and require month and year; 288 to 292 require a full
      ' date. Each case adds at most one message, the first failing condition.
      Select Case CInt(Standard.Components.clsGlobalFunctions.NZ(txtDatumsgenauigkeit.Value, 0))
        Case 297
          If HatDatum Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & ControlChars.NewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
            bInputIsValid = False
          ElseIf iMonatNew > 0 Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & ControlChars.NewLine & "Hinweis: Sie haben einen Monat angegeben. Die gewählte Genauigkeit des Datums lässt keine Monatsangaben zu.")
            bInputIsValid = False
          End If
        Case 294, 296
          If HatDatum Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & ControlChars.NewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
            bInputIsValid = False
          ElseIf iMonatNew > 0 Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & ControlChars.NewLine & "Hinweis: Sie haben einen Monat angegeben. Die gewählte Genauigkeit des Datums lässt keine Monatsangabe zu.")
            bInputIsValid = False
          ElseIf iJahrNew = 0 Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & ControlChars.NewLine & "Hinweis: Sie haben kein Jahr angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines Jahres.")
            bInputIsValid = False
          End If
        Case 293, 295
          If HatDatum Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & ControlChars.NewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
            bInputIsValid = False
          ElseIf iMonatNew = 0 Or iJahrNew = 0 Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & ControlChars.NewLine & "Hinweis: Sie haben keinen Monat oder kein Jahr angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines Monats und eines Jahres.")
            bInputIsValid = False
          End If
        Case 288, 289, 290, 291, 292
          If HatDatum = False Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & ControlChars.NewLine & "Hinweis: Sie haben kein Datum angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines konkreten Datums.")
            bInputIsValid = False
          End If
      End Select
    End If

    If Optionen.RequiredFields.Beobachter Then
      ' A required lookup fails only when the editor holds the empty GUID and the record is either
      ' new (blank GUID_Daten) or the value differs from the stored one. A saved record that
      ' already had no Beobachter and is left unchanged passes, while a new record with the empty
      ' GUID fails.
      If Standard.Components.clsGlobalFunctions.GUID_Equal(CStr(txtBeobachter.Value).Trim, Guid.Empty.ToString) And (_Beobachtung.GUID_Daten.Trim = "" Or Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Beobachter, txtBeobachter.Value) = False) Then
        Errors.Add("Bitte geben Sie einen Beobachter an.")
        bInputIsValid = False
      End If
    End If

    If Optionen.RequiredFields.Bestimmer Then
      If Standard.Components.clsGlobalFunctions.GUID_Equal(CStr(txtBestimmer.Value).Trim, Guid.Empty.ToString) And (_Beobachtung.GUID_Daten.Trim = "" Or Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Bestimmer, txtBestimmer.Value) = False) Then
        Errors.Add("Bitte geben Sie einen Bestimmer an.")
        bInputIsValid = False
      End If
    End If

    If Optionen.RequiredFields.Datum Then
      If HatDatum = False Then

        ' For a saved record, a missing date is reported only when the stored record had one, that
        ' is when the date was removed.
        If _Beobachtung.GUID_Daten.Trim = "" Then
          Errors.Add("Bitte geben Sie ein Datum an.")
          bInputIsValid = False
        Else
          If _Beobachtung.Datum.HasValue Then
            Errors.Add("Bitte geben Sie ein Datum an.")
            bInputIsValid = False
          End If
        End If

      End If
    End If

    If Optionen.RequiredFields.Herausgabe Then
      ' The error needs the editor text to be blank or "0"; any other text passes. A blank or "0"
      ' entry on a saved record passes only when its stored Herausgabegenauigkeit is also 0,
      ' because a non-numeric entry leaves iHerausgabeNew at 0.
      iHerausgabeNew = 0
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtHerausgabe.Value).Trim) = True Then iHerausgabeNew = CStr(txtHerausgabe.Value).Trim
      If (CStr(txtHerausgabe.Value).Trim = "" Or CStr(txtHerausgabe.Value).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Herausgabegenauigkeit <> iHerausgabeNew) Then
        Errors.Add("Bitte geben Sie eine Herausgabegenauigkeit an.")
        bInputIsValid = False
      End If
    End If

    If Optionen.RequiredFields.Herkunft Then
      If Standard.Components.clsGlobalFunctions.GUID_Equal(CStr(txtHerkunft.Value).Trim, Guid.Empty.ToString) And (_Beobachtung.GUID_Daten.Trim = "" Or Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Herkunft, txtHerkunft.Value) = False) Then
        Errors.Add("Bitte geben Sie eine Herkunft an.")
        bInputIsValid = False
      End If
    End If

    If Optionen.RequiredFields.Jahr Then
      ' Jahr is nullable, so when the stored year is empty the comparison yields no value and the
      ' condition counts as false. A saved record without a stored year is therefore not flagged,
      ' even when no year is entered.
      If (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Jahr <> iJahrNew) And iJahrNew = 0 Then
        Errors.Add("Bitte geben Sie ein Jahr an.")
        bInputIsValid = False
      End If
    End If

    If Optionen.RequiredFields.Quelle Then
      ' Quelle is plain text and is compared trimmed against the stored text.
      If CStr(txtQuelle.Value).Trim = "" And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Quelle <> CStr(txtQuelle.Value).Trim) Then
        Errors.Add("Bitte geben Sie eine Quelle an.")
        bInputIsValid = False
      End If
    End If

    If Optionen.RequiredFields.Verwendung Then
      ' iHerausgabeNew is reused here to hold the numeric Verwendung value; the rule matches the
      ' Herausgabe check above.
      iHerausgabeNew = 0
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtVerwendung.Value).Trim) = True Then iHerausgabeNew = CStr(txtVerwendung.Value).Trim
      If (CStr(txtVerwendung.Value).Trim = "" Or CStr(txtVerwendung.Value).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Verwendung <> iHerausgabeNew) Then
        Errors.Add("Bitte geben Sie eine Verwendung an.")
        bInputIsValid = False
      End If
    End If

    Return (bInputIsValid)

  End Function

#End Region

#Region "Verborgene Funktionen"

  ''' <summary>
  ''' Reading this with no Application set dereferences Nothing and throws, which is why the public
  ''' refresh methods check _App first.
  ''' </summary>
  Private ReadOnly Property Optionen() As clsOptionen
    Get
      Return (_App.Optionen)
    End Get
  End Property

  ''' <summary>
  ''' Never is the state IsDatumsgenauigkeitSichtbar reports as hidden.
  ''' </summary>
  Private Function Sichtbarkeit(bSichtbar As Boolean) As LayoutVisibility

    If bSichtbar Then
      Return (LayoutVisibility.Always)
    Else
      Return (LayoutVisibility.Never)
    End If

  End Function

  ''' <summary>
  ''' Builds the group caption from the fixed title, the load time when set and the description
  ''' after a run of spaces; a load time of "1,2" gives "Allgemeine Angaben (Ladezeit: 1,2
  ''' Sekunden)". A bookmark paints the caption gold; otherwise the layout's own colour applies.
  ''' </summary>
  Private Sub RefreshHeader()

    Dim sText As String = "Allgemeine Angaben"

    If _Ladezeit.Trim <> "" Then sText = sText & " (Ladezeit: " & _Ladezeit & " Sekunden)"
    If _Beschreibung.Trim <> "" Then sText = sText & "          " & Beschriftung.Wortgetreu(_Beschreibung)

    Root.Text = sText

    If _HatLesezeichen Then
      Root.AppearanceGroup.BackColor = Color.Gold
      Root.AppearanceGroup.Options.UseBackColor = True
    Else
      Root.AppearanceGroup.Options.UseBackColor = False
    End If

  End Sub

  ''' <summary>
  ''' Creates the header buttons once. The check on _cmdLiteratur keeps a second Application
  ''' assignment from adding buttons and a second click handler. The order of the Add calls is the
  ''' order in the header, and only Literatur and the menu show until RefreshHeaderButtons runs.
  ''' </summary>
  Private Sub CreateHeaderButtons()
    If _cmdLiteratur Is Nothing = False Then Exit Sub

    _cmdLiteratur = NeuerKopfknopf("Zeigt die Literaturzitate zu dieser Beobachtung an.", Standard.RessourcenFiles.eIcons16.F2143chapters)
    _cmdLock = NeuerKopfknopf("Änderungsschutz", Standard.RessourcenFiles.eIcons16.lock)
    _cmdGotoGroup = NeuerKopfknopf("Zur Gruppenansicht für diesen Datensatz wechseln", Standard.RessourcenFiles.eIcons16.gotogroup)
    _cmdGotoAddIn = NeuerKopfknopf("Zur Erweiterung für diesen Datensatz wechseln", Standard.RessourcenFiles.eIcons16.addin)
    _cmdGotoOriginal = NeuerKopfknopf("Zum Original dieses Datensatzes wechseln", Standard.RessourcenFiles.eIcons16.original)
    _cmdGotoCopy = NeuerKopfknopf("Zur Kopie dieses Datensatzes wechseln", Standard.RessourcenFiles.eIcons16.copy)
    _cmdMenu = NeuerKopfknopf("Weitere Funktionen", Standard.RessourcenFiles.eIcons16.menu)

    _cmdLiteratur.Visible = True
    _cmdLock.Visible = False

    _cmdGotoGroup.Visible = False
    _cmdGotoAddIn.Visible = False
    _cmdGotoOriginal.Visible = False
    _cmdGotoCopy.Visible = False
    _cmdMenu.Visible = True

    Root.CustomHeaderButtons.Clear()
    Root.CustomHeaderButtons.Add(_cmdLiteratur)

    Root.CustomHeaderButtons.Add(_cmdLock)
    Root.CustomHeaderButtons.Add(_cmdGotoGroup)
    Root.CustomHeaderButtons.Add(_cmdGotoAddIn)
    Root.CustomHeaderButtons.Add(_cmdGotoOriginal)
    Root.CustomHeaderButtons.Add(_cmdGotoCopy)

    Root.CustomHeaderButtons.Add(_cmdMenu)

    AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

  End Sub

  ''' <summary>
  ''' Builds an image-only header button whose caption and tooltip both carry the text. The icon
  ''' comes from the application's resources, so _App must be set.
  ''' </summary>
  Private Function NeuerKopfknopf(sToolTip As String, nIcon As Standard.RessourcenFiles.eIcons16) As GroupBoxButton

    Dim oButton As GroupBoxButton

    oButton = New GroupBoxButton
    With oButton
      .Caption = sToolTip
      .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
      .ToolTip = sToolTip
      .UseCaption = False
      .UseImage = True
      .Visible = True
    End With

    Return (oButton)

  End Function

  ''' <summary>
  ''' Sets visibility, tooltips and icons of the header buttons from the record. It does nothing
  ''' before CreateHeaderButtons has run.
  ''' </summary>
  Private Sub RefreshHeaderButtons()

    If _cmdLiteratur Is Nothing Then Return

    _cmdLock.Visible = False
    ' The lock button appears only for saved records. While locked it is always shown, with a
    ' click hint only when the user may change the lock; while unlocked it is shown only to such
    ' users. The icon follows the lock state in both cases.
    If _Beobachtung Is Nothing = False Then
      If Not Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Daten) Then
        If _IstGesperrt = True Then
          _cmdLock.Visible = True

          If DarfSperreAendern() = True Then
            _cmdLock.ToolTip = "Änderungsschutz aktiv, hier klicken, um den Änderungsschutz auszuschalten"
          Else
            _cmdLock.ToolTip = "Änderungsschutz aktiv"
          End If
        Else
          If DarfSperreAendern() = True Then
            _cmdLock.Visible = True
            _cmdLock.ToolTip = "Änderungsschutz nicht aktiv, hier klicken, um den Änderungsschutz einzuschalten"
          End If
        End If
        _cmdLock.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(If(_IstGesperrt = True, Standard.RessourcenFiles.eIcons16.lock, Standard.RessourcenFiles.eIcons16.unlock))
      End If
    End If

    If _Beobachtung Is Nothing = False Then
      ' Navigation buttons appear when the record carries a non-blank target GUID. The AddIn
      ' button shows for any positive ID_AddIn, with that AddIn type's enum description in its
      ' tooltip.
      _cmdGotoOriginal.Visible = (_Beobachtung.GUID_Daten_Original.Trim <> "")
      _cmdGotoCopy.Visible = (_Beobachtung.GUID_Daten_Copy.Trim <> "")
      _cmdGotoGroup.Visible = (_Beobachtung.GUID_Group.Trim <> "")
      If _Beobachtung.ID_AddIn > 0 Then
        _cmdGotoAddIn.Visible = True
        _cmdGotoAddIn.ToolTip = "Zur Erweiterung " & clsEnums.GetEnumDescription(CType(_Beobachtung.ID_AddIn, clsEnums.eAddInType)) & " wechseln"
      Else
        _cmdGotoAddIn.Visible = False
      End If
    Else
      _cmdGotoOriginal.Visible = False
      _cmdGotoCopy.Visible = False
      _cmdGotoGroup.Visible = False
      _cmdGotoAddIn.Visible = False
    End If

    ' The book icon is the default. A saved record with no linked Literatur gets the chapters
    ' icon, while new or missing records keep the book.
    _cmdLiteratur.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.F2235book)
    If _Beobachtung Is Nothing = False Then
      If _IsNeueBeobachtung = False Then
        If _Beobachtung.Mapping_Literatur_Count = 0 Then
          _cmdLiteratur.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.F2143chapters)
        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' Both the application-wide AllowLockItems switch and the user's eEditLockStatus right must
  ''' hold. Without Application the lock can never be changed.
  ''' </summary>
  Private Function DarfSperreAendern() As Boolean

    If _App Is Nothing Then Return (False)

    Return (_App.UserRights.AllowLockItems And _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditLockStatus, "", "", ""))

  End Function

  Private Sub HeaderButton_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)

    ' Buttons are matched by reference against the stored fields. The menu position is 5 pixels
    ' left of the control's right edge and 24 below its top, converted with PointToScreen.
    If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

    If e.Button Is _cmdLiteratur Then RaiseEvent LiteraturClick()
    If e.Button Is _cmdLock Then RaiseEvent LockClick()
    If e.Button Is _cmdGotoGroup Then RaiseEvent GotoGroupClick()
    If e.Button Is _cmdGotoAddIn Then RaiseEvent GotoAddInClick()
    If e.Button Is _cmdGotoOriginal Then RaiseEvent GotoOriginalClick()
    If e.Button Is _cmdGotoCopy Then RaiseEvent GotoCopyClick()
    If e.Button Is _cmdMenu Then RaiseEvent MenuClick(Me.PointToScreen(New Point(Width - 5, 24)))

  End Sub

  ''' <summary>
  ''' One handler for all nine dropdowns passes the sender on with the LastValue it reports; senders
  ''' of other types are ignored.
  ''' </summary>
  Private Sub FilterTextBox_ValueChanged(Sender As Object) Handles txtBeobachter.ValueChanged, txtBestimmer.ValueChanged, txtQuelle.ValueChanged, txtSammlung.ValueChanged, txtHerkunft.ValueChanged, txtSyncronisation.ValueChanged, txtHerausgabe.ValueChanged, txtVerwendung.ValueChanged, txtDatumsgenauigkeit.ValueChanged

    Dim oControl As FilterTextBox

    If TypeOf (Sender) Is FilterTextBox Then
      oControl = DirectCast(Sender, FilterTextBox)
      RaiseEvent ValueChanged(Sender, oControl.LastValue)
    End If

  End Sub

  Private Sub txtDatum_EditValueChanged(sender As Object, e As EventArgs) Handles txtDatum.EditValueChanged

    ' ValueChanged is raised only when the trimmed date text differs from the last text seen, with
    ' the previous text as LastValue. The first change reports an empty previous value.
    Dim sDatumVorher As String

    sDatumVorher = _DatumVorher
    _DatumVorher = txtDatum.Text.Trim

    If sDatumVorher = _DatumVorher Then Exit Sub

    RaiseEvent ValueChanged(txtDatum, sDatumVorher)

  End Sub

  Private Sub txtDatum_Validating(sender As Object, e As CancelEventArgs) Handles txtDatum.Validating

    ' Dates before 1753 and dates later than the current time show a warning, and e.Cancel keeps
    ' the focus in the field. A valid date rewrites the month field as month/year, keeping the two
    ' fields in step.
    If HatDatum Then

      If txtDatum.DateTime.Year < 1753 Then
        clsTaskDialog.ZeigeMeldung(Nothing,
                  "Ungültiges Datum",
                  "Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.",
                  _App.Version.AppTitle,
                  MessageBoxButtons.OK,
                  MessageBoxIcon.Warning,
                  MessageBoxDefaultButton.Button1)
        e.Cancel = True
        Exit Sub
      End If

      If txtDatum.DateTime > Now() Then
        clsTaskDialog.ZeigeMeldung(Nothing,
                  "Ungültiges Datum",
                  "Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.",
                  _App.Version.AppTitle,
                  MessageBoxButtons.OK,
                  MessageBoxIcon.Warning,
                  MessageBoxDefaultButton.Button1)
        e.Cancel = True
        Exit Sub
      End If

      txtMonat.Value = txtDatum.DateTime.Month & "/" & txtDatum.DateTime.Year
    End If

  End Sub

  Private Sub txtMonat_Validating(sender As Object, e As CancelEventArgs) Handles txtMonat.Validating

    Dim sCheck As String
    Dim sAlt As String = ""
    Dim iMonat As Integer
    Dim iJahr As Integer

    ' When a date exists the month field is derived from it, so only the date check runs, which
    ' rewrites the month text. That check gets its own CancelEventArgs, so it never blocks leaving
    ' this field.
    If HatDatum Then
      txtDatum_Validating(Nothing, New CancelEventArgs)
      Exit Sub
    End If

    sCheck = txtMonat.Value.Trim

    ' sAlt rebuilds the stored month text the way RefreshData formats it, so an unchanged field is
    ' neither parsed nor rewritten.
    If _Beobachtung Is Nothing = False Then
      If _Beobachtung.Datum.HasValue Then
        sAlt = _Beobachtung.Datum.Value.Month & "/" & _Beobachtung.Datum.Value.Year
      ElseIf _Beobachtung.Monat.HasValue And _Beobachtung.Jahr.HasValue Then
        sAlt = _Beobachtung.Monat.Value & "/" & _Beobachtung.Jahr.Value
      ElseIf _Beobachtung.Jahr.HasValue Then
        sAlt = _Beobachtung.Jahr.Value
      Else
        sAlt = ""
      End If
    End If

    ' Blank text is accepted without parsing. Parsed input is normalised: with a month the field
    ' becomes month/year, e.g. month 3 and year 1998 give "3/1998", otherwise just the year. Text
    ' that cannot be parsed shows a warning and cancels validation.
    If sCheck.Trim <> "" And sCheck.Trim <> sAlt Then

      If BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(sCheck, iMonat, iJahr) Then
        If iMonat > 0 Then
          txtMonat.Value = iMonat & "/" & iJahr
        Else
          txtMonat.Value = iJahr
        End If
      Else
        clsTaskDialog.ZeigeMeldung(Nothing,
                "Ungültiges Jahr",
                "Bitte geben Sie ein gültiges Jahr an.",
                _App.Version.AppTitle,
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning,
                MessageBoxDefaultButton.Button1)
        e.Cancel = True
      End If

    End If

  End Sub

  ''' <summary>
  ''' The button inside the Literatur field raises the same event as the Literatur header button.
  ''' </summary>
  Private Sub txtLiteratur_ButtonClick(Sender As Object) Handles txtLiteratur.ButtonClick

    RaiseEvent LiteraturClick()

  End Sub


#Region "Aufaddierung minimaler Höhen"

  ''' <summary>
  ''' Joins every option that affects the row arrangement with the font height and DPI into a key
  ''' such as "True|False|...|13|96"; RefreshDesign rebuilds only when this key changes. An option
  ''' read by RefreshDesign but missing here would not trigger a new layout when changed.
  ''' </summary>
  Private Function AnordnungsSchluessel() As String

    With Optionen

      Return (String.Join("|",
                          .ViewControlSettings.IsDatumsgenauigkeit,
                          .ViewControlSettings.IsBestimmer, .RequiredFields.Bestimmer,
                          .ViewControlSettings.IsWeitereBeobachter,
                          .ViewControlSettings.IsQuelle, .RequiredFields.Quelle,
                          .ViewControlSettings.IsSammlung,
                          .ViewControlSettings.IsHerkunft, .RequiredFields.Herkunft,
                          .ViewControlSettings.IsSynchronisation,
                          .ViewControlSettings.IsHerausgabe, .RequiredFields.Herausgabe,
                          .ViewControlSettings.IsVerwendung, .RequiredFields.Verwendung,
                          .ViewControlSettings.IsLiteratur,
                          Font.Height, DeviceDpi))

    End With

  End Function

#Region "Minimale Beschriftungsbreite"

  ''' <summary>
  ''' Gives all captioned layout items one shared label width: the width measured for the Beobachter
  ''' caption with the "(+)" suffix. The Beobachter label therefore keeps its width whether or not
  ''' extra observers are entered. The pass is skipped when the key of item names, visibilities,
  ''' font and DPI is unchanged.
  ''' </summary>
  Private Sub BeschriftungsbreiteFestlegen()

    Dim oElemente As New List(Of LayoutControlItem)
    Dim sSchluessel As String
    Dim iBreite As Integer

    For Each oItem As BaseLayoutItem In Root.Items
      Dim oLayoutItem = TryCast(oItem, LayoutControlItem)
      If oLayoutItem IsNot Nothing AndAlso oLayoutItem.TextVisible Then
        oElemente.Add(oLayoutItem)
      End If
    Next

    sSchluessel = BeschriftungsSchluessel(oElemente)
    If sSchluessel = _LetzteBeschriftung Then
      RefreshBeobachterBeschriftung()
      Return
    End If

    ' Items first return to the parent's alignment and the suffixed caption is set. EndUpdate then
    ' lets the layout measure that caption before TextSize is read.
    LayoutMain.BeginUpdate()

    For Each oItem In oElemente
      oItem.TextAlignMode = TextAlignModeItem.UseParentOptions
    Next

    itemBeobachter.Text = cBeobachterMitWeiteren
    LayoutMain.EndUpdate()

    iBreite = itemBeobachter.TextSize.Width
    LayoutMain.BeginUpdate()

    ' A width of 0 means nothing was measured. The key is then not stored, so the next call tries
    ' again.
    If iBreite > 0 Then
      For Each oItem In oElemente
        oItem.TextAlignMode = TextAlignModeItem.CustomSize
        oItem.TextSize = New Size(iBreite, oItem.TextSize.Height)
      Next
      _LetzteBeschriftung = sSchluessel
    End If

    ' The caption was overwritten for measuring, so the right one for the current record is
    ' restored.
    RefreshBeobachterBeschriftung()
    LayoutMain.EndUpdate()

  End Sub

  ''' <summary>
  ''' The key starts with font height and DPI, then adds one name:visibility:font-style entry per
  ''' item, for example "13|96|itemDatum:Always:Regular".
  ''' </summary>
  Private Function BeschriftungsSchluessel(oElemente As List(Of LayoutControlItem)) As String

    With New System.Text.StringBuilder()

      .Append(Font.Height).Append("|").Append(DeviceDpi)

      For Each oItem As LayoutControlItem In oElemente
        .Append("|").Append(oItem.Name).Append(":")
        .Append(oItem.Visibility).Append(":")
        .Append(oItem.AppearanceItemCaption.FontStyleDelta)
      Next

      Return .ToString

    End With

  End Function

#End Region

#End Region

#End Region

End Class
End Namespace
