' Holds one application setting (where it sits in the registry, its caption, panel and group) and
' keeps its value in a normalised form chosen by ID_DataType. Both ConfigValue accessors read
' ID_DataType, so the data type should be set before the value is assigned. Description falls back
' to a German label for the data type when no text is set.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Public Class clsApplicationConfigItem
    Public Property ID_ConfigType As clsEnums.eApplicationConfigType = 0
    Public Property RegistrySection As String = ""
    Public Property RegistryFormName As String = ""
    Public Property RegistryKey As String = ""
    Public Property ID_Parameter As Integer = 0
    Public Property IsUseItem As Boolean = False
    Public Property Caption As String = ""
    Public Property PanelName As String = ""
    Public Property ID_ConfigGroup As clsEnums.eApplicationConfigGroup = 0
    Public Property ID_ConfigValue As Integer = 0
    Public Property IsDeprecated As Boolean = False
    Public Property ID_DataType As eDataType = eDataType.eText
    Private _ConfigValue As String = ""
    Private _Description As String = ""
    Public Property Description As String
        Get
            ' The fallback label applies only to text, boolean and integer settings. Any other
            ' data type with an empty description returns the stored empty string.
            If _Description.Trim = "" Then
                Select Case ID_DataType
                    Case eDataType.eText
                        Return "Text"
                    Case eDataType.eBoolean
                        Return "Ja/Nein (0 oder 1)"
                    Case eDataType.eInteger
                        Return "Zahl (Integer)"
                End Select
            End If
            Return _Description
        End Get
        Set(value As String)
            ' Any description that is stored has already been trimmed, so whitespace alone counts
            ' as empty in the getter above.
            _Description = value.Trim
        End Set
    End Property
    Public Property ConfigValue As String
        Get
            ' The getter normalises again because the data type may change after the value was
            ' stored. For example, "wahr" saved while the type was text reads back as "1" once the
            ' type becomes boolean.
            Select Case ID_DataType
                Case eDataType.eBoolean
                    Select Case _ConfigValue.Trim.ToLower
                        Case "1", "true", "ja", "wahr"
                            Return "1"
                        Case Else
                            Return "0"
                    End Select
                Case eDataType.eInteger
                    If IsNumber(_ConfigValue.Trim) Then Return CInt(_ConfigValue.Trim).ToString
                    Return ""
                Case Else
                    Return _ConfigValue.Trim
            End Select
        End Get
        Set(value As String)
            Select Case ID_DataType
                Case eDataType.eBoolean
                    ' Any text outside the four accepted true spellings becomes "0", including an
                    ' empty string.
                    Select Case value.Trim.ToLower
                        Case "1", "true", "ja", "wahr"
                            _ConfigValue = "1"
                        Case Else
                            _ConfigValue = "0"
                    End Select
                Case eDataType.eInteger
                    ' Text that IsNumber rejects leaves the previous value in place. Accepted text
                    ' is passed through CInt, so " 042 " is stored as "42".
                    If IsNumber(value.Trim) Then
                        _ConfigValue = CInt(value.Trim).ToString
                    End If
                Case Else
                    _ConfigValue = value.Trim
            End Select
        End Set
    End Property
End Class
