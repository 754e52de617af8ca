' Properties for a grouped-observation user control that expose the state of the group's base
' observation (_BeobachtungGroupBasis) and of the grid selection, and lazily create shared
' helpers. Several properties build on one another: Group_IsNew and CanEditOrtData use GUID_Group
' and GUID_Daten_BeobachtungGroupBasis, which both return "" while no base observation is loaded.
' Setting GUID_Group calls LoadData and then focuses txtDatum, and setting IsWriteProtected calls
' RefreshEnabled.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsConst_GIS.enuAddInTypes
Imports NORNERIO.MultiBaseCS.BaNeIdent_Braunkehlchen_NeuenBrutnachweis
Imports System.Math
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions_AddIns
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions_PdfImport
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics
Imports _PdfImageBase = Syncfusion.Pdf.Graphics.PdfImageBase
Imports DotSpatial.Data
Imports Syncfusion.Pdf.Parsing

Partial Public Class Gruppenbeobachtung
  Inherits System.Windows.Forms.UserControl



#Region "Objektdefinitionen"

  ''' <summary>
  ''' Keeps a single frmSearchOrte in the application's object registry under eObjects.SearchOrt,
  ''' creating and registering it only when absent, then caches it in _frmSearchOrte.
  ''' </summary>
  Private ReadOnly Property SearchOrte() As frmSearchOrte
    Get
      If _frmSearchOrte Is Nothing Then
        If Not Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) Then
          Dim frm As frmSearchOrte = New frmSearchOrte(Application, "", "")
          Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, frm)
        End If
        _frmSearchOrte = Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt)
      End If
      ' The With block runs on every Get, so search options that other code changed on the shared
      ' form are reset to these values each time this control uses it.
      With _frmSearchOrte
        .Include_Gliederung = False
        .Include_Regionen = False
        .Include_ID_Ortstypen_Set(0)
        .Filter_ID_Ortstypen_Set(0)
        .Filter_Ortstyp_Enabled = True
        .MultiSelect = False
        .ParentRegistryName = cRegistryName
      End With
      Return _frmSearchOrte
    End Get
  End Property
#End Region

  Private ReadOnly Property FirstVisibleField As String
    Get
      ' Reads the column at index 0 of VisibleColumns, so at least one grid column must be visible
      ' when this is called.
      Return GridGroupingControl.TableDescriptor.VisibleColumns(0).Name
    End Get
  End Property

  Private Shared ReadOnly Property IconPainter() As Syncfusion.Drawing.IconPaint
    Get
      Dim pkg = "LockStatusProvider"
      ' Created once and shared by all instances; icon resources are looked up with the prefix
      ' "LockStatusProvider." in the assembly that contains Beobachtungen_List.
      If _IconPainter Is Nothing Then _IconPainter = New Syncfusion.Drawing.IconPaint(pkg & ".", GetType(Beobachtungen_List).Assembly)
      Return _IconPainter
    End Get
  End Property

#Region "Properties"
  Private ReadOnly Property Optionen() As clsOptionen
    Get
      Return _App.Optionen
    End Get
  End Property
  Public ReadOnly Property GUID_Daten_Selected As String
    Get
      If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
        Return ""
      Else
        ' Only the first selected record is read, even when several are selected, and the GUID is
        ' normalised through FormatGUID_Std.
        Return FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record(GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")).ToString)
      End If
    End Get
  End Property
  Private ReadOnly Property Functions() As clsFunctions
    Get
      If _Func Is Nothing Then _Func = New clsFunctions
      Return _Func
    End Get
  End Property
  ''' <summary>
  ''' True, wenn für einen neuen Datensatz die "Vorlagedaten" übernommen werden
  ''' </summary>
  Public ReadOnly Property Group_IsNew As Boolean
    Get
      If _BeobachtungGroupBasis Is Nothing Then
        Return False
      ElseIf GUID_Daten_BeobachtungGroupBasis.Trim = "" And GUID_Group.Trim <> "" Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property
  Public Property GUID_Group As String
    Get
      If _BeobachtungGroupBasis Is Nothing Then
        Return ""
      Else
        Return _BeobachtungGroupBasis.GUID_Group
      End If
    End Get
    Set(ByVal Value As String)
      ' Blank values and the group already loaded are ignored, so assigning the same group again
      ' does not reload the data.
      If Value.Trim = "" Then Exit Property
      If GUID_Equal(Value, GUID_Group) Then Exit Property
      LoadData(Value, False, False, False, False, False)
      txtDatum.Focus()
    End Set
  End Property


  Public ReadOnly Property GUID_Daten() As List(Of String)
    Get
      If GUID_Group.Trim = "" Then
        Return New List(Of String)
      Else
        ' The GUID list is queried again on every access and returned as a new list.
        Return Functions.GetGUID_Daten_From_GUID_Group(_App, GUID_Group)
      End If
    End Get
  End Property
  Public ReadOnly Property ExcludeAddIn As Boolean
    Get
      Return Optionen.ViewSettings.IsExcludeAddInData
    End Get
  End Property

  Public ReadOnly Property List_Items As Integer
    Get
      Return GridGroupingControl.Table.Records.Count
    End Get
  End Property
  Public ReadOnly Property List_Selected_Items As Integer
    Get
      Return GridGroupingControl.Table.SelectedRecords.Count
    End Get
  End Property
  Public ReadOnly Property List_GUID_Daten_Selected As String
    Get
      If List_Selected_Items = 0 Then
        Return ""
      Else
        Dim obj = GridGroupingControl.Table.SelectedRecords(0).Record.GetData
        ' Reads the value through _FieldName_GUID_Daten from the record data, whereas
        ' GUID_Daten_Selected looks the field up through Column_DataBaseFieldName. A blank value
        ' returns "" without formatting.
        Dim val = obj.Item(_FieldName_GUID_Daten).ToString
        If val.Trim = "" Then
          Return ""
        Else
          Return FormatGUID_Std(val)
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property BeobachtungGroupBasis() As clsBeobachtung
    Get
      Return _BeobachtungGroupBasis
    End Get
  End Property
  Public ReadOnly Property GUID_Daten_BeobachtungGroupBasis() As String
    Get
      If _BeobachtungGroupBasis Is Nothing Then
        Return ""
      Else
        Return _BeobachtungGroupBasis.GUID_Daten
      End If
    End Get
  End Property

  Public Property IsWriteProtected As Boolean
    Get
      Return _IsWriteProtected
    End Get
    Set(ByVal value As Boolean)
      _IsWriteProtected = value
      ' Enabled states are recalculated on every assignment, including when the value does not
      ' change.
      RefreshEnabled()
    End Set
  End Property

  Public ReadOnly Property IsLocked As Boolean
    Get
      Return _IsLocked
    End Get
  End Property

  ''' <summary>
  ''' True, wenn Eingabefelder für die Ortseingabe verfügbar sind
  ''' </summary>
  Public ReadOnly Property CanEditOrtData As Boolean
    Get
      If _BeobachtungGroupBasis Is Nothing Then
        Return False
      ElseIf Not _App.CanEditFileDataBase Then
        Return False
      ElseIf Not CanEditGroup Then
        Return False
      ElseIf Not GUID_Empty(GUID_Ort) Then
        Return Flag_Basisort
      Else
        Return True
      End If
    End Get
  End Property

#End Region

End Class
