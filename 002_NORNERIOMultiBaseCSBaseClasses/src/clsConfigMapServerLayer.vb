' Holds the settings of one layer: a connection string and the connection built from it, a WGS84
' bounding box and filter text, exclusion flags, and icon, line, fill and caption styling. The
' Connection getter opens a connection only when ConnectionString has changed since the last
' attempt, and Dispose closes it; both go through the one _Acc instance. The two optional-field
' lists are kept as trimmed upper-case names by the Add, Remove and Contains methods and are read
' back as comma-separated text. The DefaultFields checks compare a name, ignoring case, against
' fixed name sets. Most setters only assign, and the text setters also trim.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Public Class clsConfigMapServerLayer

    ''' <summary>
    ''' The one access object used for this layer's connection; the Connection getter opens through
    ''' it and Dispose closes through it, so both must keep using this same instance.
    ''' </summary>
    Private _Acc As New NORNERIO.Standard.Components.clsAccess
    Private _ConnectionString As String = ""
    ''' <summary>
    ''' The connection string, trimmed, that the last connection attempt used. The Connection getter
    ''' compares it with _ConnectionString to decide whether to reconnect, and it is set even when
    ''' that attempt fails.
    ''' </summary>
    Private _ConnectionStringConnection As String = ""
    ''' <summary>
    ''' Late-bound connection object, Nothing until the Connection getter has succeeded, and set
    ''' back to Nothing by Dispose or by a failed attempt.
    ''' </summary>
    Private _Connection As Object = Nothing

    ''' <summary>
    ''' Raw GUID text as set or generated; only the GUID_Layer getter formats it.
    ''' </summary>
    Private _GUID_Layer As String = ""
    Private _xMinWGS84 As Double = 0.0
    Private _yMinWGS84 As Double = 0.0
    Private _xMaxWGS84 As Double = 0.0
    Private _yMaxWGS84 As Double = 0.0
    Private _WhereClause As String = ""


    Private _Title As String = ""
    Private _Name As String = ""
    Private _Abstract As String = ""
    Private _IconFile As String = ""

    ''' <summary>
    ''' The three enum fields default to Kreis, Beobachtungen and Punkt, so a new instance has a
    ''' layer type, geometry type and icon style without any setter being called.
    ''' </summary>
    Private _ID_IconStyle As clsEnums.eMapServiceIcon = clsEnums.eMapServiceIcon.Kreis
    Private _ID_LayerType As clsEnums.eMapServiceLayerType = clsEnums.eMapServiceLayerType.Beobachtungen
    Private _ID_GeometrieType As clsEnums.eMapServiceLayerGeometrieType = clsEnums.eMapServiceLayerGeometrieType.Punkt

    Private _ID_Ortstyp As Integer = 0
    Private _IconSize As Integer = 10
    Private _IconColor As String = ""
    Private _IconBorderWidth As Integer = 2
    Private _IconBorderColor As String = ""
    Private _KeyWords As String = ""
    Private _ValidIPs As String = ""

    Private _Flag_Visible As Boolean = True
    Private _Flag_WMS As Boolean = True
    Private _Flag_WFS As Boolean = True

    Private _MaxCount_WMS As Integer = 10000


    ''' <summary>
    ''' Both lists hold names in trimmed upper case when they are filled through the Add methods;
    ''' the Contains and Remove methods look names up in that form.
    ''' </summary>
    Private _OptionalFields As New List(Of String)
    Private _OptionalFieldsOrte As New List(Of String)
    Private _Flag_UseHideBeobachter As Boolean = True

    Private _LineColor As String = ""
    Private _FillColor As String = ""
    Private _LineWidth As Integer = 2
    Private _OutlineWidth As Integer = 2

    Private _Flag_Filled As Boolean = False
    Private _FillPercent As Integer = 100

    Private _OutlineColor As String = ""

    Private _Flag_Exclude_Quality_NoValue As Boolean = False
    Private _Flag_Exclude_Quality_False As Boolean = False
    Private _Flag_Exclude_SensitiveSpecies As Boolean = False
    Private _Flag_Exclude_Verwendung As Boolean = False

    Private _Flag_UseHerausgabe As Boolean = False
    Private _CaptionField As String = ""
    Private _CaptionFieldOrte As String = ""
    Private _CaptionSize As Integer = 10
    ''' <summary>
    ''' The only colour with a non-empty default; the caption colour is stored as given, without
    ''' trimming.
    ''' </summary>
    Private _CaptionColor As String = "#FF0000"
    Private _CaptionEnabled As Boolean = False
    Private _CaptionStyle As Integer = 0


    Public ReadOnly Property Connection As Object
        Get

            ' Compared after trimming, so a string that differs only by leading or trailing spaces
            ' does not cause a reconnect. Both fields start as "", so this returns Nothing until a
            ' non-blank string is set.
            If _ConnectionString.Trim <> _ConnectionStringConnection.Trim Then

                Try

                    Dim fMapServerFunctions As New clsMapServerFunctions
                    ' Recorded before the attempt, so if GetConnection or OpenConnection throws,
                    ' later reads find the strings equal and return Nothing without trying again
                    ' until ConnectionString is changed.
                    _ConnectionStringConnection = _ConnectionString.Trim

                    ' Closes and releases any connection built from the previous string before the
                    ' new one replaces it in _Connection.
                    Dispose()
                    _Connection = fMapServerFunctions.GetConnection(_ConnectionString.Trim)
                    _Acc.OpenConnection(_Connection)

                Catch ex As Exception
                    If _Connection IsNot Nothing Then
                        Try
                            _Connection.dispose()
                        Catch
                        End Try
                    End If
                    _Connection = Nothing
                End Try

            End If


            ' Because Dispose leaves _ConnectionStringConnection unchanged, after Dispose this
            ' returns Nothing until ConnectionString is set to a different value.
            Return _Connection
        End Get

    End Property
    Public Property ConnectionString As String
        Get
            Return _ConnectionString
        End Get
        Set(value As String)
            If _ConnectionString <> value Then
                _ConnectionString = value
            End If
        End Set
    End Property
    Public Property CaptionFieldOrte As String
        Get
            Return _CaptionFieldOrte
        End Get
        Set(value As String)
            If _CaptionFieldOrte <> value Then
                _CaptionFieldOrte = value
            End If
        End Set
    End Property
    Public Property CaptionField As String
        Get
            Return _CaptionField
        End Get
        Set(value As String)
            If _CaptionField <> value Then
                _CaptionField = value
            End If
        End Set
    End Property
    Public Property FillPercent As Integer
        Get
            Return _FillPercent
        End Get
        Set(value As Integer)
            ' Clamps to 0..100 before storing, e.g. 150 is stored as 100 and -5 as 0.
            If value < 0 Then value = 0
            If value > 100 Then value = 100
            If _FillPercent <> value Then
                _FillPercent = value
            End If
        End Set
    End Property
    Public Property CaptionSize As Integer
        Get
            Return _CaptionSize
        End Get
        Set(value As Integer)
            If _CaptionSize <> value Then
                _CaptionSize = value
            End If
        End Set
    End Property
    Public Property CaptionColor As String
        Get
            Return _CaptionColor
        End Get
        Set(value As String)
            If _CaptionColor <> value Then
                _CaptionColor = value
            End If
        End Set
    End Property
    Public Property CaptionEnabled As Boolean
        Get
            Return _CaptionEnabled
        End Get
        Set(value As Boolean)
            If _CaptionEnabled <> value Then
                _CaptionEnabled = value
            End If
        End Set
    End Property
    Public Property CaptionStyle As Integer
        Get
            Return _CaptionStyle
        End Get
        Set(value As Integer)
            If _CaptionStyle <> value Then
                _CaptionStyle = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the internal list itself, so changes made to it by the caller act on this layer
    ''' directly. The setter replaces the list with the caller's object as given, without
    ''' normalizing names, so entries in other case or with spaces will not match
    ''' OptionalFields_Contains.
    ''' </summary>
    Public Property OptionalFields_List As List(Of String)
        Get
            Return _OptionalFields
        End Get
        Set(value As List(Of String))
            _OptionalFields = value
        End Set
    End Property
    Public Property OptionalFieldsOrte_List As List(Of String)
        Get
            Return _OptionalFieldsOrte
        End Get
        Set(value As List(Of String))
            _OptionalFieldsOrte = value
        End Set
    End Property
    ''' <summary>
    ''' Joins the names with commas, each trimmed and upper-cased, e.g. {" id ", "Name"} gives
    ''' "ID,NAME"; an empty list gives "".
    ''' </summary>
    Public ReadOnly Property OptionalFields As String
        Get

            Dim sb As New System.Text.StringBuilder

            For Each sFeld In _OptionalFields

                If sb.Length > 0 Then
                    sb.Append(",")
                End If

                sb.Append(sFeld.Trim.ToUpper)
            Next

            Return sb.ToString
        End Get
    End Property
    ''' <summary>
    ''' Same joining as OptionalFields, over the Orte list.
    ''' </summary>
    Public ReadOnly Property OptionalFieldsOrte As String
        Get

            Dim sb As New System.Text.StringBuilder

            For Each sFeld In _OptionalFieldsOrte

                If sb.Length > 0 Then
                    sb.Append(",")
                End If

                sb.Append(sFeld.Trim.ToUpper)
            Next

            Return sb.ToString
        End Get
    End Property
    Public Property MaxCount_WMS As Integer
        Get
            Return _MaxCount_WMS
        End Get
        Set(value As Integer)
            If _MaxCount_WMS <> value Then
                _MaxCount_WMS = value
            End If
        End Set
    End Property
    Public Property LineWidth As Integer
        Get
            Return _LineWidth
        End Get
        Set(value As Integer)
            If _LineWidth <> value Then
                _LineWidth = value
            End If
        End Set
    End Property
    Public Property OutlineWidth As Integer
        Get
            Return _OutlineWidth
        End Get
        Set(value As Integer)
            If _OutlineWidth <> value Then
                _OutlineWidth = value
            End If
        End Set
    End Property
    Public Property IconSize As Integer
        Get
            Return _IconSize
        End Get
        Set(value As Integer)
            If _IconSize <> value Then
                _IconSize = value
            End If
        End Set
    End Property
    Public Property GUID_Layer As String
        Get
            ' A blank value, including one set through the setter, is replaced by a new GUID that
            ' is stored, so repeated reads return the same value.
            If _GUID_Layer.Trim = "" Then
                _GUID_Layer = System.Guid.NewGuid.ToString
            End If
            ' Only the returned copy is formatted; _GUID_Layer keeps the text as set or generated.
            Return FormatGUID_Std(_GUID_Layer)
        End Get
        Set(value As String)
            ' Stored as given, with no trimming or formatting; a blank or whitespace value makes
            ' the next read generate a new GUID.
            _GUID_Layer = value
        End Set
    End Property
    Public Property IconBorderWidth As Integer
        Get
            Return _IconBorderWidth
        End Get
        Set(value As Integer)
            If _IconBorderWidth <> value Then
                _IconBorderWidth = value
            End If
        End Set
    End Property
    Public Property ID_GeometrieType As clsEnums.eMapServiceLayerGeometrieType
        Get
            Return _ID_GeometrieType
        End Get
        Set(value As clsEnums.eMapServiceLayerGeometrieType)
            If _ID_GeometrieType <> value Then
                _ID_GeometrieType = value
            End If
        End Set
    End Property
    Public Property ID_LayerType As clsEnums.eMapServiceLayerType
        Get
            Return _ID_LayerType
        End Get
        Set(value As clsEnums.eMapServiceLayerType)
            If _ID_LayerType <> value Then
                _ID_LayerType = value
            End If
        End Set
    End Property
    Public Property ID_Ortstyp As Integer
        Get
            Return _ID_Ortstyp
        End Get
        Set(value As Integer)
            If _ID_Ortstyp <> value Then
                _ID_Ortstyp = value
            End If
        End Set
    End Property
    Public Property IconStyle As clsEnums.eMapServiceIcon
        Get
            Return _ID_IconStyle
        End Get
        Set(value As clsEnums.eMapServiceIcon)
            If _ID_IconStyle <> value Then
                _ID_IconStyle = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The four WGS84 bounds default to 0.0 and are stored without checking that a minimum is below
    ''' its maximum.
    ''' </summary>
    Public Property xMinWGS84 As Double
        Get
            Return _xMinWGS84
        End Get
        Set(value As Double)
            If _xMinWGS84 <> value Then
                _xMinWGS84 = value
            End If
        End Set
    End Property
    Public Property yMinWGS84 As Double
        Get
            Return _yMinWGS84
        End Get
        Set(value As Double)
            If _yMinWGS84 <> value Then
                _yMinWGS84 = value
            End If
        End Set
    End Property
    Public Property xMaxWGS84 As Double
        Get
            Return _xMaxWGS84
        End Get
        Set(value As Double)
            If _xMaxWGS84 <> value Then
                _xMaxWGS84 = value
            End If
        End Set
    End Property
    Public Property yMaxWGS84 As Double
        Get
            Return _yMaxWGS84
        End Get
        Set(value As Double)
            If _yMaxWGS84 <> value Then
                _yMaxWGS84 = value
            End If
        End Set
    End Property
    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' Value must not be Nothing, since Trim is called on it; the stored text is trimmed,
            ' and a value differing only in surrounding spaces leaves the field unchanged. The
            ' other trimming text setters below follow the same rule.
            If _WhereClause.Trim <> value.Trim Then
                _WhereClause = value.Trim
            End If
        End Set
    End Property
    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(value As String)
            If _Title.Trim <> value.Trim Then
                _Title = value.Trim
            End If
        End Set
    End Property
    Public Property KeyWords As String
        Get
            Return _KeyWords
        End Get
        Set(value As String)
            If _KeyWords.Trim <> value.Trim Then
                _KeyWords = value.Trim
            End If
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            If _Name.Trim <> value.Trim Then
                _Name = value.Trim
            End If
        End Set
    End Property
    Public Property [Abstract] As String
        Get
            Return _Abstract
        End Get
        Set(value As String)
            If _Abstract.Trim <> value.Trim Then
                _Abstract = value.Trim
            End If
        End Set
    End Property
    Public Property IconFile As String
        Get
            Return _IconFile
        End Get
        Set(value As String)
            If _IconFile.Trim <> value.Trim Then
                _IconFile = value.Trim
            End If
        End Set
    End Property
    Public Property FillColor As String
        Get
            Return _FillColor
        End Get
        Set(value As String)
            If _FillColor.Trim <> value.Trim Then
                _FillColor = value.Trim
            End If
        End Set
    End Property
    Public Property OutlineColor As String
        Get
            Return _OutlineColor
        End Get
        Set(value As String)
            If _OutlineColor.Trim <> value.Trim Then
                _OutlineColor = value.Trim
            End If
        End Set
    End Property


    Public Property LineColor As String
        Get
            Return _LineColor
        End Get
        Set(value As String)
            If _LineColor.Trim <> value.Trim Then
                _LineColor = value.Trim
            End If
        End Set
    End Property
    Public Property IconColor As String
        Get
            Return _IconColor
        End Get
        Set(value As String)
            If _IconColor.Trim <> value.Trim Then
                _IconColor = value.Trim
            End If
        End Set
    End Property
    Public Property IconBorderColor As String
        Get
            Return _IconBorderColor
        End Get
        Set(value As String)
            If _IconBorderColor.Trim <> value.Trim Then
                _IconBorderColor = value.Trim
            End If
        End Set
    End Property
    Public Property Flag_Filled As Boolean
        Get
            Return _Flag_Filled
        End Get
        Set(value As Boolean)
            If _Flag_Filled <> value Then
                _Flag_Filled = value
            End If
        End Set
    End Property

    Public Property Flag_UseHideBeobachter As Boolean
        Get
            Return _Flag_UseHideBeobachter
        End Get
        Set(value As Boolean)
            If _Flag_UseHideBeobachter <> value Then
                _Flag_UseHideBeobachter = value
            End If
        End Set
    End Property
    Public Property Flag_Exclude_Quality_False As Boolean
        Get
            Return _Flag_Exclude_Quality_False
        End Get
        Set(value As Boolean)
            If _Flag_Exclude_Quality_False <> value Then
                _Flag_Exclude_Quality_False = value
            End If
        End Set
    End Property
    Public Property Flag_Exclude_Quality_NoValue As Boolean
        Get
            Return _Flag_Exclude_Quality_NoValue
        End Get
        Set(value As Boolean)
            If _Flag_Exclude_Quality_NoValue <> value Then
                _Flag_Exclude_Quality_NoValue = value
            End If
        End Set
    End Property
    Public Property Flag_Exclude_SensitiveSpecies As Boolean
        Get
            Return _Flag_Exclude_SensitiveSpecies
        End Get
        Set(value As Boolean)
            If _Flag_Exclude_SensitiveSpecies <> value Then
                _Flag_Exclude_SensitiveSpecies = value
            End If
        End Set
    End Property
    Public Property Flag_Exclude_Verwendung As Boolean
        Get
            Return _Flag_Exclude_Verwendung
        End Get
        Set(value As Boolean)
            If _Flag_Exclude_Verwendung <> value Then
                _Flag_Exclude_Verwendung = value
            End If
        End Set
    End Property
    Public Property Flag_UseHerausgabe As Boolean
        Get
            Return _Flag_UseHerausgabe
        End Get
        Set(value As Boolean)
            If _Flag_UseHerausgabe <> value Then
                _Flag_UseHerausgabe = value
            End If
        End Set
    End Property
    Public Property Flag_Visible As Boolean
        Get
            Return _Flag_Visible
        End Get
        Set(value As Boolean)
            If _Flag_Visible <> value Then
                _Flag_Visible = value
            End If
        End Set
    End Property
    Public Property Flag_WMS As Boolean
        Get
            Return _Flag_WMS
        End Get
        Set(value As Boolean)
            If _Flag_WMS <> value Then
                _Flag_WMS = value
            End If
        End Set
    End Property
    Public Property Flag_WFS As Boolean
        Get
            Return _Flag_WFS
        End Get
        Set(value As Boolean)
            If _Flag_WFS <> value Then
                _Flag_WFS = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as one trimmed string; it is not split or checked here.
    ''' </summary>
    Public Property ValidIPs As String
        Get
            Return _ValidIPs
        End Get
        Set(value As String)
            If _ValidIPs.Trim <> value.Trim Then
                _ValidIPs = value.Trim
            End If
        End Set
    End Property

    ''' <summary>
    ''' A GUID is created at construction, so GUID_Layer has a value even before it is read or set.
    ''' </summary>
    Public Sub New()
        _GUID_Layer = System.Guid.NewGuid.ToString
    End Sub


    ''' <summary>
    ''' Trims and upper-cases the argument before the lookup, so " abc " finds an entry stored as
    ''' "ABC" by OptionalFields_Add.
    ''' </summary>
    Public Function OptionalFields_Contains(ByVal Fieldname As String) As Boolean
        Return _OptionalFields.Contains(Fieldname.Trim.ToUpper)
    End Function
    Public Function OptionalFields_Orte_Contains(ByVal Fieldname As String) As Boolean
        Return _OptionalFieldsOrte.Contains(Fieldname.Trim.ToUpper)
    End Function

    ''' <summary>
    ''' Normalizes to trimmed upper case and skips names already present, so adding "x" and then " X
    ''' " stores one entry, "X".
    ''' </summary>
    Public Sub OptionalFields_Add(ByVal Fieldname As String)

        If _OptionalFields.Contains(Fieldname.Trim.ToUpper) Then
            Exit Sub
        End If

        _OptionalFields.Add(Fieldname.Trim.ToUpper)

    End Sub
    Public Sub OptionalFields_Orte_Add(ByVal Fieldname As String)

        If _OptionalFieldsOrte.Contains(Fieldname.Trim.ToUpper) Then
            Exit Sub
        End If

        _OptionalFieldsOrte.Add(Fieldname.Trim.ToUpper)

    End Sub


    ''' <summary>
    ''' Looks the name up in its normalized form, so any case or surrounding spaces remove the
    ''' stored entry; a name that is not present is ignored. List.Remove drops only the first match,
    ''' which is the only one when entries come from the Add methods.
    ''' </summary>
    Public Sub OptionalFields_Remove(ByVal Fieldname As String)

        If Not _OptionalFields.Contains(Fieldname.Trim.ToUpper) Then
            Exit Sub
        End If

        _OptionalFields.Remove(Fieldname.Trim.ToUpper)

    End Sub
    Public Sub OptionalFields_Orte_Remove(ByVal Fieldname As String)

        If Not _OptionalFieldsOrte.Contains(Fieldname.Trim.ToUpper) Then
            Exit Sub
        End If

        _OptionalFieldsOrte.Remove(Fieldname.Trim.ToUpper)

    End Sub

    ''' <summary>
    ''' Empties the list that is in place, so a list passed in through OptionalFields_List is
    ''' emptied as well.
    ''' </summary>
    Public Sub OptionalFields_Clear()
        _OptionalFields.Clear()
    End Sub
    Public Sub OptionalFields_Orte_Clear()
        _OptionalFieldsOrte.Clear()
    End Sub

    ''' <summary>
    ''' Both sides are lower-cased and the argument is trimmed, so " DATUM " and "datum" both match;
    ''' ten fixed names return True and any other name returns False.
    ''' </summary>
    Public Function DefaultFields_Contains(ByVal FieldName As String) As Boolean
        Dim sTmp As String = FieldName.Trim.ToLower

        If sTmp = "ID_Daten".ToLower Then
            Return True
        ElseIf sTmp = "GUID_Daten".ToLower Then
            Return True
        ElseIf sTmp = "Datum".ToLower Then
            Return True
        ElseIf sTmp = "ID_Art".ToLower Then
            Return True
        ElseIf sTmp = "ID_Kategorie".ToLower Then
            Return True
        ElseIf sTmp = "Art_Deutsch".ToLower Then
            Return True
        ElseIf sTmp = "Art_Wissenschaftlich".ToLower Then
            Return True
        ElseIf sTmp = "Autor".ToLower Then
            Return True

        ElseIf sTmp = "xWGS84".ToLower Then
            Return True
        ElseIf sTmp = "yWGS84".ToLower Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same case-insensitive test against a fixed set of three place fields: ID_Ort, GUID_Ort and
    ''' Ortsbezeichnung.
    ''' </summary>
    Public Function DefaultFields_Orte_Contains(ByVal FieldName As String) As Boolean
        Dim sTmp As String = FieldName.Trim.ToLower

        If sTmp = "ID_Ort".ToLower Then
            Return True
        ElseIf sTmp = "GUID_Ort".ToLower Then
            Return True
        ElseIf sTmp = "Ortsbezeichnung".ToLower Then
            Return True

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Closes through _Acc before disposing the object, then clears the field, so calling this
    ''' again does nothing. It is also called by the Connection getter before each reconnect.
    ''' </summary>
    Public Sub Dispose()

        If _Connection IsNot Nothing Then
            _Acc.CloseConnection(_Connection, True)
            _Connection.dispose()
            _Connection = Nothing
        End If

    End Sub


End Class
