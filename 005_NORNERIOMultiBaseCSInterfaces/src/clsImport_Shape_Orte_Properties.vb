''' <summary>
''' Settings for importing sites from a shapefile. All String backing fields start empty, and every
''' String setter trims its value. Stored GUIDs and field names therefore never carry leading or
''' trailing spaces.
''' </summary>
Public Class clsImport_Shape_Orte_Properties
    ''' <summary>
    ''' GUID_Parent is held as plain text, and its setter only trims it. A value such as " abc " is
    ''' stored as "abc", and nothing checks that it is a GUID.
    ''' </summary>
    Private _GUID_Parent As String = ""
    Private _FieldName_GUID_Ort As String = ""
    Private _FieldName_Bezeichnung As String = ""
    Private _FieldName_Bemerkung As String = ""
    Private _FieldName_Synonyme As String = ""
    Private _FieldName_Nummer As String = ""
    Private _FieldName_IDOrtFFHBFN As String = ""
    ''' <summary>
    ''' Starts at 0, and its setter stores any integer without a range check.
    ''' </summary>
    Private _Shape_EPSG As Integer = 0
    ''' <summary>
    ''' These three import flags are set independently. Nothing in this class stops more than one of
    ''' them being True.
    ''' </summary>
    Private _IsImportShapeData As Boolean = False
    Private _IsImportAsGroups As Boolean = False
    Private _IsImportAsBeobachtungsort As Boolean = False
    ''' <summary>
    ''' _ID_Ortstyp starts at 0, like _Shape_EPSG, and keeps that value until a caller assigns
    ''' another.
    ''' </summary>
    Private _ID_Ortstyp As Integer = 0
    ''' <summary>
    ''' _FeatureSetName is declared after the flags but behaves like the other String fields. A
    ''' value made only of spaces or tabs ends up as an empty string.
    ''' </summary>
    Private _FeatureSetName As String = ""

    Public Property FeatureSetName As String
        Get
            Return _FeatureSetName
        End Get
        Set(value As String)
            _FeatureSetName = value.Trim
        End Set
    End Property

    Public Property GUID_Parent As String
        Get
            Return _GUID_Parent
        End Get
        Set(value As String)
            ' Getters return the trimmed copy, so after assigning "  ID " a caller reads back "ID"
            ' rather than the exact text it assigned.
            _GUID_Parent = value.Trim
        End Set
    End Property

    Public Property FieldName_Synonyme As String
        Get
            Return _FieldName_Synonyme
        End Get
        Set(value As String)
            _FieldName_Synonyme = value.Trim
        End Set
    End Property

    Public Property FieldName_Nummer As String
        Get
            Return _FieldName_Nummer
        End Get
        Set(value As String)
            _FieldName_Nummer = value.Trim
        End Set
    End Property

    Public Property FieldName_Bezeichnung As String
        Get
            Return _FieldName_Bezeichnung
        End Get
        Set(value As String)
            _FieldName_Bezeichnung = value.Trim
        End Set
    End Property

    Public Property FieldName_IDOrtFFHBFN As String
        Get
            Return _FieldName_IDOrtFFHBFN
        End Get
        Set(value As String)
            _FieldName_IDOrtFFHBFN = value.Trim
        End Set
    End Property
    Public Property FieldName_GUID_Ort As String
        Get
            Return _FieldName_GUID_Ort
        End Get
        Set(value As String)
            _FieldName_GUID_Ort = value.Trim
        End Set
    End Property
    Public Property FieldName_Bemerkung As String
        Get
            Return _FieldName_Bemerkung
        End Get
        Set(value As String)
            _FieldName_Bemerkung = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Shape_EPSG reads and writes _Shape_EPSG directly, with no conversion in either direction, so
    ''' negative numbers are kept as given.
    ''' </summary>
    Public Property Shape_EPSG As Integer
        Get
            Return _Shape_EPSG
        End Get
        Set(value As Integer)
            _Shape_EPSG = value
        End Set
    End Property

    Public Property IsImportShapeData As Boolean
        Get
            Return _IsImportShapeData
        End Get
        Set(value As Boolean)
            _IsImportShapeData = value
        End Set
    End Property
    Public Property IsImportAsBeobachtungsort As Boolean
        Get
            Return _IsImportAsBeobachtungsort
        End Get
        Set(value As Boolean)
            _IsImportAsBeobachtungsort = value
        End Set
    End Property
    Public Property IsImportAsGroups As Boolean
        Get
            Return _IsImportAsGroups
        End Get
        Set(value As Boolean)
            _IsImportAsGroups = value
        End Set
    End Property
    ''' <summary>
    ''' ID_Ortstyp passes values through unchanged in both directions, exactly as Shape_EPSG does.
    ''' </summary>
    Public Property ID_Ortstyp As Integer
        Get
            Return _ID_Ortstyp
        End Get
        Set(value As Integer)
            _ID_Ortstyp = value
        End Set
    End Property
End Class
