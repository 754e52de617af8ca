' Holds the options for a MultiBaseCS import as settable properties with defaults. They cover the
' target dataset and database, the bulk and dataset modes, and the Changed, New, Delete and Used
' switches for each data area. They also hold FFH species and habitat lists with a period, and the
' storage ID, password, remark and filter strings. Nothing in the class acts on these values; it
' only carries them from whoever sets them to whoever reads them.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System

Public Class clsImport_MBCS_MultiBaseCS_Properties

  Sub New()

  End Sub

  ''' <summary>
  ''' Bulk import is off by default, while storage and MBCE data are imported as datasets unless
  ''' switched off.
  ''' </summary>
  Public Property ImportAsBulk As Boolean = False

  Public Property ImportStorageAsDataset As Boolean = True

  Public Property ImportMBCEAsDataset As Boolean = True

  Public Property Dataset As clsDataBaseDataset = Nothing

  Public Property DataBase As clsApplication_Database = Nothing

  Public Property CanEditLockStatus As Boolean = True

  ''' <summary>
  ''' Among the Changed flags only ChangedFFHBewertung defaults to True; all others start False.
  ''' </summary>
  Public Property ChangedFFHBewertung As Boolean = True

  Public Property ChangedMode_OnlyNewer As Boolean = False

  Public Property ImportDeleted As Boolean = False

  Public Property SetFlagSyncToTrue As Boolean = False

  Public Property CheckTargetDBEmpty As Boolean = False

  Public Property ChangedRegionen As Boolean = False

  Public Property ChangedAufnahmen As Boolean = False

  Public Property ChangedAtlas As Boolean = False

  Public Property ChangedBeobachter As Boolean = False

  Public Property ChangedBeobachtungen As Boolean = False

  Public Property ChangedDetails As Boolean = False

  Public Property ChangedKorrekturElemente As Boolean = False

  Public Property NewDetails As Boolean = False

  Public Property DeleteDetails As Boolean = False

  Public Property NoChangedGUIDHerkunft As Boolean = False

  Public Property ChangedHerkunft As Boolean = False

  Public Property ChangedLiteratur As Boolean = False

  Public Property ChangedOrte As Boolean = False

  Public Property ChangedKorrekturElementeOrte As Boolean = False

  Public Property ChangedOrtsdetails As Boolean = False
  Public Property DeleteOrtsdetails As Boolean = False
  Public Property NewOrtsdetails As Boolean = False

  Public Property ChangedSammlung As Boolean = False

  Public Property DisableNewOrte As Boolean = False

  ''' <summary>
  ''' Every Used flag defaults to True, the opposite of the Changed, New and Delete flags.
  ''' </summary>
  Public Property UsedRegionen As Boolean = True

  Public Property UsedSammlung As Boolean = True

  Public Property UsedLiteratur As Boolean = True

  Public Property UsedOrte As Boolean = True

  Public Property UsedHerkunft As Boolean = True

  Public Property UsedBeobachter As Boolean = True

  Public Property UsedAtlas As Boolean = True

  ''' <summary>
  ''' Both FFH lists start as empty lists rather than Nothing, so items can be added at once; the
  ''' period bounds default to 0.
  ''' </summary>
  Public Property FFH_Arten As New List(Of Integer)
  Public Property FFH_LRT As New List(Of Integer)
  Public Property FFH_Zeitraum_Ende As Integer = 0
  Public Property FFH_Zeitraum_Start As Integer = 0
  Public Property FFH_ImportData As Boolean = False


  ''' <summary>
  ''' The setter trims surrounding whitespace, so "  A1 " is stored as "A1"; the value must not be
  ''' Nothing, since Trim is called on it.
  ''' </summary>
  Public Property MBCSStorage_ID_Storage As String
    Set(value As String)
      _MBCSStorage_ID_Storage = value.Trim
    End Set
    Get
      Return _MBCSStorage_ID_Storage
    End Get
  End Property
  ''' <summary>
  ''' Starts empty, so the getter returns an empty string rather than Nothing before any assignment.
  ''' </summary>
  Private _MBCSStorage_ID_Storage As String = ""

  ''' <summary>
  ''' Trimmed like the storage ID, so leading or trailing spaces in the password are dropped.
  ''' </summary>
  Public Property MBCSStorage_StoragePassword As String
    Set(value As String)
      _MBCSStorage_StoragePassword = value.Trim
    End Set
    Get
      Return _MBCSStorage_StoragePassword
    End Get
  End Property
  Private _MBCSStorage_StoragePassword As String = ""

  Public Property MBCSStorage_Bemerkung As String
    Set(value As String)
      _MBCSStorage_Bemerkung = value.Trim
    End Set
    Get
      Return _MBCSStorage_Bemerkung
    End Get
  End Property
  Private _MBCSStorage_Bemerkung As String = ""

  ''' <summary>
  ''' Same trimming rule; the backing field starts empty.
  ''' </summary>
  Public Property FilterText As String
    Set(value As String)
      _FilterText = value.Trim
    End Set
    Get
      Return _FilterText
    End Get
  End Property
  Private _FilterText As String = ""

End Class
