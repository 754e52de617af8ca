''' <summary>
''' Option holder for a MultiBaseCS export, including upload to online storage. The setters store
''' values as given and do no validation or cross-checks.
''' </summary>
Public Class clsExport_MBCS_MultiBaseCS_Properties
    ''' <summary>
    ''' Every field starts from an explicit initializer, and the class declares no constructor, so a
    ''' new instance always carries exactly these defaults until a caller sets a property.
    ''' </summary>
    Private _AddWorkerItems As Boolean = False
    ''' <summary>
    ''' IsUseVerwendung and IsExportBehoerdenintern are independent flags: neither setter touches
    ''' the other, so all four True/False combinations can be stored.
    ''' </summary>
    Private _IsUseVerwendung As Boolean = False
    Private _IsExportBehoerdenintern As Boolean = False

    ''' <summary>
    ''' These three flags are each read back unchanged by their own property, so setting
    ''' ExportDeleted_Beobachtungen leaves ExportDeleted_Masterdata and ExportKorrekturElemente as
    ''' they were.
    ''' </summary>
    Private _ExportKorrekturElemente As Boolean = False
    Private _ExportDeleted_Beobachtungen As Boolean = False
    Private _ExportDeleted_Masterdata As Boolean = False

    ''' <summary>
    ''' Exposed as ExportDocuments_FileName; the field and property names differ.
    ''' </summary>
    Private _ExportDocuments_File As String = ""
    ''' <summary>
    ''' This flag is not tied to ExportDocuments_FileName: True with an empty name and False with a
    ''' filled name are both stored as given.
    ''' </summary>
    Private _ExportDocuments_ToFile As Boolean = False
    ''' <summary>
    ''' The two _Result flags are settable, so an export can write its outcome back into this same
    ''' object. They start as False.
    ''' </summary>
    Private _ExportDocuments_ToFile_Result As Boolean = False
    Private _ExportDocuments_ToServer_Result As Boolean = False

    ''' <summary>
    ''' The seven MasterData_OnlyUsed flags are separate fields with separate properties, so turning
    ''' one on leaves the other six at their current values, which are False on a new instance.
    ''' </summary>
    Private _MasterData_OnlyUsed_Beobachter As Boolean = False
    Private _MasterData_OnlyUsed_Herkunft As Boolean = False
    Private _MasterData_OnlyUsed_Sammlung As Boolean = False
    Private _MasterData_OnlyUsed_Atlas As Boolean = False
    Private _MasterData_OnlyUsed_OrteUndGebiete As Boolean = False
    Private _MasterData_OnlyUsed_Regionen As Boolean = False
    Private _MasterData_OnlyUsed_Literatur As Boolean = False

    ''' <summary>
    ''' FFH_ExportData, FFH_ExportBeobachtungen and FFH_ExportSelectedOrte are stored apart from the
    ''' FFH_Arten and FFH_LRT lists, so a True flag alongside two empty lists is accepted.
    ''' </summary>
    Private _FFH_ExportData As Boolean = False
    ''' <summary>
    ''' Both period bounds default to 0, and nothing checks that Start is at most Ende.
    ''' </summary>
    Private _FFH_Zeitraum_Start As Integer = 0
    ''' <summary>
    ''' With both bounds at 0 the stored period is 0 to 0, and a caller that sets only Start to 5
    ''' leaves Ende at 0; that pair of 5 and 0 is kept as is.
    ''' </summary>
    Private _FFH_Zeitraum_Ende As Integer = 0
    ''' <summary>
    ''' The lists are created up front so callers can Add without a null check. The getters hand out
    ''' the same instance, so changes made through them alter these settings directly.
    ''' </summary>
    Private _FFH_Arten As New List(Of Integer)
    Private _FFH_LRT As New List(Of Integer)
    Private _FFH_ExportBeobachtungen As Boolean = False
    Private _FFH_ExportSelectedOrte As Boolean = False
    ''' <summary>
    ''' Nothing on an enum field means the member with value 0.
    ''' </summary>
    Private _FFH_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Nothing

    ''' <summary>
    ''' The four LockStatus flags are plain stored values; this class applies nothing based on them
    ''' and only carries the choice to whatever reads it.
    ''' </summary>
    Private _LockStatus_Beobachtungen As Boolean = False
    Private _LockStatus_OrteUndGebiete As Boolean = False
    Private _LockStatus_Herkunft As Boolean = False
    Private _LockStatus_Beobachter As Boolean = False

    ''' <summary>
    ''' Defaults to True, unlike the other export flags in this class.
    ''' </summary>
    Private _ExportReferences As Boolean = True
    ''' <summary>
    ''' ExportZentralen keeps the usual False default, so of this pair only ExportReferences reads
    ''' True on a new instance.
    ''' </summary>
    Private _ExportZentralen As Boolean = False

    Private _CreateIndexes As Boolean = False
    ''' <summary>
    ''' The storage strings start as empty strings rather than Nothing, so string members can be
    ''' called on them until a setter stores Nothing, which is then kept and returned.
    ''' </summary>
    Private _MBCSStorage_ID_Storage As String = ""
    Private _MBCSStorage_OnlineDescription As String = ""
    Private _MBCSStorage_OnlineEMail As String = ""
    ''' <summary>
    ''' Defaults to True.
    ''' </summary>
    Private _MBCSStorage_SendDataAsync As Boolean = True
    ''' <summary>
    ''' Kept as a plain String and returned exactly as it was set.
    ''' </summary>
    Private _MBCSStorage_OnlinePassword As String = ""
    ''' <summary>
    ''' User name, e-mail and password are separate fields with no link between them, so any subset
    ''' may be filled while the rest stay empty.
    ''' </summary>
    Private _MBCSStorage_OnlineUserName As String = ""

    ''' <summary>
    ''' The four Remove flags each have their own property, and every one of them reads False on a
    ''' new instance until a caller sets it.
    ''' </summary>
    Private _Remove_Beobachter As Boolean = False
    Private _Remove_Bestimmer As Boolean = False
    Private _Remove_Bemerkung As Boolean = False
    Private _Remove_Ortsbezeichnung As Boolean = False
    ''' <summary>
    ''' Both Remove_Zusatzfelder lists start empty, not Nothing; one holds Integer keys and the
    ''' other String entries, and List.Add allows duplicates, so adding 7 twice leaves 7 in the list
    ''' two times.
    ''' </summary>
    Private _Remove_Zusatzfelder_IDUF As New List(Of Integer)
    Private _Remove_Zusatzfelder_UserItems As New List(Of String)


#Region "Properties"
    ''' <summary>
    ''' Any eBundeslaender value is accepted, including an integer cast to the enum that matches no
    ''' named member, because the setter stores the value without checking it against the enum's
    ''' members.
    ''' </summary>
    Public Property FFH_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            Return _FFH_Bundesland
        End Get
        Set(value As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
            _FFH_Bundesland = value
        End Set
    End Property
    Public Property ExportZentralen As Boolean
        Get
            Return _ExportZentralen
        End Get
        Set(value As Boolean)
            _ExportZentralen = value
        End Set
    End Property
    ''' <summary>
    ''' AddWorkerItems, like each Boolean property here, is a direct pass-through: Get returns the
    ''' field and Set overwrites it, with no event raised and no other field touched.
    ''' </summary>
    Public Property AddWorkerItems As Boolean
        Get
            Return _AddWorkerItems
        End Get
        Set(value As Boolean)
            _AddWorkerItems = value
        End Set
    End Property
    ''' <summary>
    ''' The Remove properties map one to one onto their fields; setting Remove_Beobachter does not
    ''' change Remove_Bestimmer, Remove_Bemerkung or Remove_Ortsbezeichnung.
    ''' </summary>
    Public Property Remove_Beobachter As Boolean
        Get
            Return _Remove_Beobachter
        End Get
        Set(value As Boolean)
            _Remove_Beobachter = value
        End Set
    End Property
    Public Property Remove_Bestimmer As Boolean
        Get
            Return _Remove_Bestimmer
        End Get
        Set(value As Boolean)
            _Remove_Bestimmer = value
        End Set
    End Property
    Public Property Remove_Bemerkung As Boolean
        Get
            Return _Remove_Bemerkung
        End Get
        Set(value As Boolean)
            _Remove_Bemerkung = value
        End Set
    End Property
    Public Property Remove_Ortsbezeichnung As Boolean
        Get
            Return _Remove_Ortsbezeichnung
        End Get
        Set(value As Boolean)
            _Remove_Ortsbezeichnung = value
        End Set
    End Property
    ''' <summary>
    ''' The setter replaces the whole list reference. Assigning Nothing is stored and later returned
    ''' as Nothing.
    ''' </summary>
    Public Property Remove_Zusatzfelder_UserItems As List(Of String)
        Get
            ' Returns the live list, so a call such as Remove_Zusatzfelder_UserItems.Add("x")
            ' changes this object's setting without going through the setter.
            Return _Remove_Zusatzfelder_UserItems
        End Get
        Set(value As List(Of String))
            _Remove_Zusatzfelder_UserItems = value
        End Set
    End Property
    ''' <summary>
    ''' Same reference semantics as Remove_Zusatzfelder_UserItems.
    ''' </summary>
    Public Property Remove_Zusatzfelder_IDUF As List(Of Integer)
        Get
            ' A caller that reads this list and then calls Clear on it empties the setting for
            ' every holder of that same reference.
            Return _Remove_Zusatzfelder_IDUF
        End Get
        Set(value As List(Of Integer))
            _Remove_Zusatzfelder_IDUF = value
        End Set
    End Property

    ''' <summary>
    ''' Reads True on a new instance, so a caller that wants False here must set it explicitly.
    ''' </summary>
    Public Property MBCSStorage_SendDataAsync As Boolean
        Get
            Return _MBCSStorage_SendDataAsync
        End Get
        Set(value As Boolean)
            _MBCSStorage_SendDataAsync = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by _ExportDocuments_File.
    ''' </summary>
    Public Property ExportDocuments_FileName As String
        Get
            ' An empty string is also the initial value, so a name that was never set cannot be
            ' told apart from one set to "".
            Return _ExportDocuments_File
        End Get
        Set(value As String)
            _ExportDocuments_File = value
        End Set
    End Property

    Public Property MBCSStorage_OnlineDescription As String
        Get
            Return _MBCSStorage_OnlineDescription
        End Get
        Set(value As String)
            _MBCSStorage_OnlineDescription = value
        End Set
    End Property
    Public Property MBCSStorage_OnlinePassword As String
        Get
            Return _MBCSStorage_OnlinePassword
        End Get
        Set(value As String)
            _MBCSStorage_OnlinePassword = value
        End Set
    End Property
    ''' <summary>
    ''' The e-mail, like the other storage strings, is kept exactly as assigned, with no trimming
    ''' and no format check.
    ''' </summary>
    Public Property MBCSStorage_OnlineEMail As String
        Get
            Return _MBCSStorage_OnlineEMail
        End Get
        Set(value As String)
            _MBCSStorage_OnlineEMail = value
        End Set
    End Property
    Public Property MBCSStorage_OnlineUserName As String
        Get
            Return _MBCSStorage_OnlineUserName
        End Get
        Set(value As String)
            _MBCSStorage_OnlineUserName = value
        End Set
    End Property
    Public Property MBCSStorage_ID_Storage As String
        Get
            Return _MBCSStorage_ID_Storage
        End Get
        Set(value As String)
            _MBCSStorage_ID_Storage = value
        End Set
    End Property

    ''' <summary>
    ''' The field starts True, so assigning False here is the only way this property ever reads
    ''' False.
    ''' </summary>
    Public Property ExportReferences As Boolean
        Get
            Return _ExportReferences
        End Get
        Set(value As Boolean)
            _ExportReferences = value
        End Set
    End Property

    Public Property CreateIndexes As Boolean
        Get
            Return _CreateIndexes
        End Get
        Set(value As Boolean)
            _CreateIndexes = value
        End Set
    End Property

    Public Property LockStatus_Beobachtungen As Boolean
        Get
            Return _LockStatus_Beobachtungen
        End Get
        Set(value As Boolean)
            _LockStatus_Beobachtungen = value
        End Set
    End Property
    Public Property LockStatus_OrteUndGebiete As Boolean
        Get
            Return _LockStatus_OrteUndGebiete
        End Get
        Set(value As Boolean)
            _LockStatus_OrteUndGebiete = value
        End Set
    End Property
    Public Property LockStatus_Beobachter As Boolean
        Get
            Return _LockStatus_Beobachter
        End Get
        Set(value As Boolean)
            _LockStatus_Beobachter = value
        End Set
    End Property
    Public Property LockStatus_Herkunft As Boolean
        Get
            Return _LockStatus_Herkunft
        End Get
        Set(value As Boolean)
            _LockStatus_Herkunft = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a list makes this object share it with the caller: later Add calls on the caller's
    ''' list show up in FFH_LRT, and the list held before is no longer referenced here.
    ''' </summary>
    Public Property FFH_LRT As List(Of Integer)
        Get
            Return _FFH_LRT
        End Get
        Set(value As List(Of Integer))
            _FFH_LRT = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning Nothing stores Nothing, so after FFH_Arten = Nothing a later FFH_Arten.Add throws
    ''' a NullReferenceException instead of adding.
    ''' </summary>
    Public Property FFH_Arten As List(Of Integer)
        Get
            Return _FFH_Arten
        End Get
        Set(value As List(Of Integer))
            _FFH_Arten = value
        End Set
    End Property
    Public Property FFH_ExportSelectedOrte As Boolean
        Get
            Return _FFH_ExportSelectedOrte
        End Get
        Set(value As Boolean)
            _FFH_ExportSelectedOrte = value
        End Set
    End Property
    ''' <summary>
    ''' Ende is stored independently of Start: setting Ende to 3 while Start is 8 keeps both values
    ''' exactly as given.
    ''' </summary>
    Public Property FFH_Zeitraum_Ende As Integer
        Get
            Return _FFH_Zeitraum_Ende
        End Get
        Set(value As Integer)
            _FFH_Zeitraum_Ende = value
        End Set
    End Property
    Public Property FFH_Zeitraum_Start As Integer
        Get
            Return _FFH_Zeitraum_Start
        End Get
        Set(value As Integer)
            _FFH_Zeitraum_Start = value
        End Set
    End Property
    Public Property FFH_ExportData As Boolean
        Get
            Return _FFH_ExportData
        End Get
        Set(value As Boolean)
            _FFH_ExportData = value
        End Set
    End Property
    Public Property FFH_ExportBeobachtungen As Boolean
        Get
            Return _FFH_ExportBeobachtungen
        End Get
        Set(value As Boolean)
            _FFH_ExportBeobachtungen = value
        End Set
    End Property

    ''' <summary>
    ''' Each MasterData_OnlyUsed property reads and writes only its own field, so the seven can be
    ''' combined freely.
    ''' </summary>
    Public Property MasterData_OnlyUsed_Literatur As Boolean
        Get
            Return _MasterData_OnlyUsed_Literatur
        End Get
        Set(value As Boolean)
            _MasterData_OnlyUsed_Literatur = value
        End Set
    End Property
    Public Property MasterData_OnlyUsed_OrteUndGebiete As Boolean
        Get
            Return _MasterData_OnlyUsed_OrteUndGebiete
        End Get
        Set(value As Boolean)
            _MasterData_OnlyUsed_OrteUndGebiete = value
        End Set
    End Property
    Public Property MasterData_OnlyUsed_Atlas As Boolean
        Get
            Return _MasterData_OnlyUsed_Atlas
        End Get
        Set(value As Boolean)
            _MasterData_OnlyUsed_Atlas = value
        End Set
    End Property
    Public Property MasterData_OnlyUsed_Sammlung As Boolean
        Get
            Return _MasterData_OnlyUsed_Sammlung
        End Get
        Set(value As Boolean)
            _MasterData_OnlyUsed_Sammlung = value
        End Set
    End Property
    Public Property MasterData_OnlyUsed_Regionen As Boolean
        Get
            Return _MasterData_OnlyUsed_Regionen
        End Get
        Set(value As Boolean)
            _MasterData_OnlyUsed_Regionen = value
        End Set
    End Property

    Public Property MasterData_OnlyUsed_Herkunft As Boolean
        Get
            Return _MasterData_OnlyUsed_Herkunft
        End Get
        Set(value As Boolean)
            _MasterData_OnlyUsed_Herkunft = value
        End Set
    End Property
    Public Property MasterData_OnlyUsed_Beobachter As Boolean
        Get
            Return _MasterData_OnlyUsed_Beobachter
        End Get
        Set(value As Boolean)
            _MasterData_OnlyUsed_Beobachter = value
        End Set
    End Property

    ''' <summary>
    ''' ExportDocuments_ToFile is the request flag and ExportDocuments_ToFile_Result the outcome
    ''' flag; setting the request does not reset a Result left from an earlier run on the same
    ''' instance.
    ''' </summary>
    Public Property ExportDocuments_ToFile As Boolean
        Get
            Return _ExportDocuments_ToFile
        End Get
        Set(value As Boolean)
            _ExportDocuments_ToFile = value
        End Set
    End Property
    ''' <summary>
    ''' Written after the document export, not chosen by the user, as with
    ''' ExportDocuments_ToServer_Result.
    ''' </summary>
    Public Property ExportDocuments_ToFile_Result As Boolean
        Get
            Return _ExportDocuments_ToFile_Result
        End Get
        Set(value As Boolean)
            _ExportDocuments_ToFile_Result = value
        End Set
    End Property
    ''' <summary>
    ''' This flag keeps its last value, so if one instance is reused for a second export it shows
    ''' the first run's outcome until something writes it again.
    ''' </summary>
    Public Property ExportDocuments_ToServer_Result As Boolean
        Get
            Return _ExportDocuments_ToServer_Result
        End Get
        Set(value As Boolean)
            _ExportDocuments_ToServer_Result = value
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

    ''' <summary>
    ''' Like the other flags, it starts False and stays independent of ExportDeleted_Masterdata.
    ''' </summary>
    Public Property ExportDeleted_Beobachtungen As Boolean
        Get
            Return _ExportDeleted_Beobachtungen
        End Get
        Set(value As Boolean)
            _ExportDeleted_Beobachtungen = value
        End Set
    End Property
    Public Property ExportDeleted_Masterdata As Boolean
        Get
            Return _ExportDeleted_Masterdata
        End Get
        Set(value As Boolean)
            _ExportDeleted_Masterdata = value
        End Set
    End Property
    ''' <summary>
    ''' ExportKorrekturElemente follows the same Get and Set pattern as every property above: it
    ''' returns its field directly and stores any assigned value unchanged.
    ''' </summary>
    Public Property ExportKorrekturElemente As Boolean
        Get
            Return _ExportKorrekturElemente
        End Get
        Set(value As Boolean)
            _ExportKorrekturElemente = value
        End Set
    End Property
#End Region

End Class
