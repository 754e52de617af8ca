''' <summary>
''' Holds one setting's candidate values from several sources and picks the effective one each time
''' it is read. SourceType ranks the sources in a fixed order: database parameter, admin ini entry,
''' user registry entry, default ini entry, then the built-in default. A Text setting takes the
''' first candidate that is non-blank after trimming. A Folder setting takes the first trimmed path
''' that names an existing directory. Value and SourceTypeText both call SourceType, so every read
''' checks the candidates again, and for folders that means asking the file system again.
''' </summary>
Public Class clsApplication_Parameter


    Public Enum eApplicationParameterType
        DefaultValue = 1
        IniFileDefaultValue = 2
        UserRegistryValue = 3
        IniFileAdminValue = 4
        ParameterValue = 5
        RegistryAdminValue = 6
    End Enum
    ''' <summary>
    ''' Selects the test SourceType applies: Text needs a non-blank value, Folder needs an existing
    ''' directory.
    ''' </summary>
    Public Enum eApplicationParameterValueType
        Text = 1
        Folder = 2
    End Enum

    Public Property ValueType As eApplicationParameterValueType = eApplicationParameterValueType.Text
    ''' <summary>
    ''' The candidates start as empty strings so the Trim calls in SourceType work; assigning
    ''' Nothing to one can make SourceType throw a NullReferenceException once its checks reach that
    ''' candidate.
    ''' </summary>
    Public Property UserRegistryValue As String = ""
    Public Property IniFileDefaultValue As String = ""
    Public Property IniFileAdminValue As String = ""
    Public Property ParameterValue As String = ""
    Public Property DefaultValue As String = ""

    Public ReadOnly Property Value As String
        Get
            ' Returns the winning candidate untrimmed even though SourceType tested the trimmed
            ' form; e.g. a Text setting with ParameterValue "" and IniFileAdminValue " C:\Data "
            ' returns " C:\Data " with its spaces.
            Select Case SourceType
                Case clsApplication_Parameter.eApplicationParameterType.ParameterValue
                    Return ParameterValue
                Case clsApplication_Parameter.eApplicationParameterType.IniFileDefaultValue
                    Return IniFileDefaultValue
                Case clsApplication_Parameter.eApplicationParameterType.IniFileAdminValue
                    Return IniFileAdminValue
                Case clsApplication_Parameter.eApplicationParameterType.UserRegistryValue
                    Return UserRegistryValue
                ' DefaultValue is the fallback when nothing else qualifies, even for a Folder
                ' whose default directory does not exist.
                Case Else
                    Return DefaultValue
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceTypeText As String
        Get
            ' Turns the same source decision into a German display label.
            Select Case SourceType
                Case clsApplication_Parameter.eApplicationParameterType.ParameterValue
                    Return "Parameterwert"
                Case clsApplication_Parameter.eApplicationParameterType.IniFileAdminValue
                    Return "Ini-Datei (Admin)"
                Case clsApplication_Parameter.eApplicationParameterType.UserRegistryValue
                    Return "Benutzereinstellung"
                Case clsApplication_Parameter.eApplicationParameterType.IniFileDefaultValue
                    Return "Ini-Datei (Standard)"
                Case Else
                    Return "Standardwert"
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType As eApplicationParameterType
        Get
            Select Case ValueType
                Case eApplicationParameterValueType.Folder
                    ' Directory.Exists returns False for blank, malformed or inaccessible paths,
                    ' so such a candidate simply passes control to the next source.
                    If System.IO.Directory.Exists(ParameterValue.Trim) Then
                        Return eApplicationParameterType.ParameterValue
                    ElseIf System.IO.Directory.Exists(IniFileAdminValue.Trim) Then
                        Return eApplicationParameterType.IniFileAdminValue
                    ElseIf System.IO.Directory.Exists(UserRegistryValue.Trim) Then
                        Return eApplicationParameterType.UserRegistryValue
                    ElseIf System.IO.Directory.Exists(IniFileDefaultValue.Trim) Then
                        Return eApplicationParameterType.IniFileDefaultValue
                    Else
                        Return eApplicationParameterType.DefaultValue
                    End If
                Case Else
                    If ParameterValue.Trim <> "" Then
                        Return eApplicationParameterType.ParameterValue
                    ElseIf IniFileAdminValue.Trim <> "" Then
                        Return eApplicationParameterType.IniFileAdminValue
                    ElseIf UserRegistryValue.Trim <> "" Then
                        Return eApplicationParameterType.UserRegistryValue
                    ElseIf IniFileDefaultValue.Trim <> "" Then
                        Return eApplicationParameterType.IniFileDefaultValue
                    Else
                        Return eApplicationParameterType.DefaultValue
                    End If
            End Select
        End Get
    End Property

End Class
