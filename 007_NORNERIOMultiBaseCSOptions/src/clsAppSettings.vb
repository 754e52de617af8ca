' Holds the user's display, grid and SQL-font preferences, each with a default in its field
' initializer, and keeps them as strings under the "Settings" section for the application title
' through the registry helper of the host clsApplication. Setting the host, in the constructor or
' through the Application property, runs LoadData at once, which replaces each value with its
' stored string and passes the current value as the fallback. Store writes every value back under
' the same key names, so a setting only survives a restart if both methods use its key. The
' separate font fields can also be read and set together as one Font.
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' ComClassAttribute exposes the public members to COM under these fixed GUIDs, so changing any of
''' them gives COM clients a different class or interface identity.
''' </summary>
<ComClass(clsAppSettings.ClassId, clsAppSettings.InterfaceId, clsAppSettings.EventsId)> _
Public Class clsAppSettings

    '=========================================================
    'Anpassen für jede Klasse!!
    Public Const ClassId As String = "2AF432BE-0FEC-442D-83EF-CADCE91B52E0"
    Public Const InterfaceId As String = "EFFEF3E8-D0AA-4695-83F5-0F998B3BC0DB"
    Public Const EventsId As String = "3B832E3D-7F2D-4FE4-8F97-924757CAC845" 'hier nicht genutzt
    '=========================================================

    Private Const cSection As String = "Settings"

    ''' <summary>
    ''' Host object that supplies both the registry helper and the application title that prefixes
    ''' every key; LoadData and Store read it on each call, so it must be set before either runs.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' These initializers are what a value falls back to on first use, because field initializers
    ''' run before the constructor body calls LoadData, and LoadData passes each current value as
    ''' the fallback.
    ''' </summary>
    Private _IsShowFilterRow As Boolean = False
    Private _IsShowZusatzinfo As Boolean = False
    Private _IsShowZusatzfelder As Boolean = False
    Private _IsShowFilterSQL As Boolean = False
    Private _IsShowTK25Gitter As Boolean = True
    Private _IsShowGridLines As Boolean = True
    Private _IsShowGrid2Farbig As Boolean = True
    Private _IsShowBatBaseDetails As Boolean = True
    Private _IsShowOrteDetails As Boolean = True

    Private _IsToggleNachweistyp As Boolean = True
    Private _IsToggleArt As Boolean = True

    ''' <summary>
    ''' Read and written as plain text with no conversion, so any stored string is accepted
    ''' unchanged.
    ''' </summary>
    Private _LastLoadedUserMaps As String = ""
    ''' <summary>
    ''' Stored with CStr and read back with CDbl, which both use the current culture, so the value
    ''' round-trips as long as it is saved and loaded under the same culture.
    ''' </summary>
    Private _EingabeSplitterPos As Double = 0.5
    Private _GridRowHeight As Integer = 13

    ''' <summary>
    ''' The font is kept as separate name, style and size fields so each can be stored as its own
    ''' key. The colour lives only here, since a Font object carries no colour.
    ''' </summary>
    Private _SQLStatementFont_FontName As String = "Calibri"
    Private _SQLStatementFont_FontBold As Boolean = True
    Private _SQLStatementFont_FontItalic As Boolean = False
    Private _SQLStatementFont_FontSize As Integer = 16
    Private _SQLStatementFont_FontColor As Integer = 0
    Private _SQLStatement_Synatxkorrektur As Boolean = True

    ''' <summary>
    ''' Stored and loaded as a plain Integer; this class does no range check on it.
    ''' </summary>
    Private _OrteDisplayType As Integer = 1

#Region "Eigenschaften"
    ''' <summary>
    ''' Setting the host reloads every value at once, replacing unsaved changes. The values already
    ''' held are passed as fallbacks, so a key that yields no usable value keeps what was there
    ''' before, not the field default.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            LoadData()
        End Set
    End Property

    Public Property IsShowFilterRow() As Boolean
        Get
            Return _IsShowFilterRow
        End Get
        Set(ByVal value As Boolean)
            _IsShowFilterRow = value
        End Set
    End Property

    Public Property IsShowZusatzinfo() As Boolean
        Get
            Return _IsShowZusatzinfo
        End Get
        Set(ByVal value As Boolean)
            _IsShowZusatzinfo = value
        End Set
    End Property

    Public Property IsShowBatBaseDetails() As Boolean
        Get
            Return _IsShowBatBaseDetails
        End Get
        Set(ByVal value As Boolean)
            _IsShowBatBaseDetails = value
        End Set
    End Property

    Public Property IsShowZusatzfelder() As Boolean
        Get
            Return _IsShowZusatzfelder
        End Get
        Set(ByVal value As Boolean)
            _IsShowZusatzfelder = value
        End Set
    End Property

    Public Property IsShowOrteDetails() As Boolean
        Get
            Return _IsShowOrteDetails
        End Get
        Set(ByVal value As Boolean)
            _IsShowOrteDetails = value
        End Set
    End Property

    Public Property IsShowFilterSQL() As Boolean
        Get
            Return _IsShowFilterSQL
        End Get
        Set(ByVal value As Boolean)
            _IsShowFilterSQL = value
        End Set
    End Property

    Public Property IsShowTK25Gitter() As Boolean
        Get
            Return _IsShowTK25Gitter
        End Get
        Set(ByVal value As Boolean)
            _IsShowTK25Gitter = value
        End Set
    End Property

    Public Property IsShowGridLines() As Boolean
        Get
            Return _IsShowGridLines
        End Get
        Set(ByVal value As Boolean)
            _IsShowGridLines = value
        End Set
    End Property

    Public Property IsShowGrid2Farbig() As Boolean
        Get
            Return _IsShowGrid2Farbig
        End Get
        Set(ByVal value As Boolean)
            _IsShowGrid2Farbig = value
        End Set
    End Property

    Public Property IsToggleArt() As Boolean
        Get
            Return _IsToggleArt
        End Get
        Set(ByVal value As Boolean)
            _IsToggleArt = value
        End Set
    End Property

    Public Property IsToggleNachweistyp() As Boolean
        Get
            Return _IsToggleNachweistyp
        End Get
        Set(ByVal value As Boolean)
            _IsToggleNachweistyp = value
        End Set
    End Property

    Public Property LastLoadedUserMaps() As String
        Get
            Return _LastLoadedUserMaps
        End Get
        Set(ByVal value As String)
            _LastLoadedUserMaps = value
        End Set
    End Property

    Public Property EingabeSplitterPos() As Double
        Get
            Return _EingabeSplitterPos
        End Get
        Set(ByVal value As Double)
            _EingabeSplitterPos = value
        End Set
    End Property

    Public Property GridRowHeight() As Integer
        Get
            Return _GridRowHeight
        End Get
        Set(ByVal value As Integer)
            _GridRowHeight = value
        End Set
    End Property

    ''' <summary>
    ''' A name that is empty or only spaces reads as "Arial". Store and LoadData both go through
    ''' this getter, so a blank name is saved as "Arial", and "Arial" is the fallback when loading.
    ''' </summary>
    Public Property SQLStatementFont_FontName() As String
        Get
            If _SQLStatementFont_FontName.Trim = "" Then
                Return "Arial"
            Else
                Return _SQLStatementFont_FontName
            End If
        End Get
        Set(ByVal value As String)
            _SQLStatementFont_FontName = value
        End Set
    End Property

    Public Property SQLStatementFont_FontBold() As Boolean
        Get
            Return _SQLStatementFont_FontBold
        End Get
        Set(ByVal value As Boolean)
            _SQLStatementFont_FontBold = value
        End Set
    End Property

    Public Property SQLStatementFont_FontItalic() As Boolean
        Get
            Return _SQLStatementFont_FontItalic
        End Get
        Set(ByVal value As Boolean)
            _SQLStatementFont_FontItalic = value
        End Set
    End Property

    Public Property SQLStatementFont_FontSize() As Integer
        Get
            Return _SQLStatementFont_FontSize
        End Get
        Set(ByVal value As Integer)
            _SQLStatementFont_FontSize = value
        End Set
    End Property

    Public Property SQLStatementFont_FontColor() As Integer
        Get
            Return _SQLStatementFont_FontColor
        End Get
        Set(ByVal value As Integer)
            _SQLStatementFont_FontColor = value
        End Set
    End Property

    Public Property SQLStatement_Synatxkorrektur() As Boolean
        Get
            Return _SQLStatement_Synatxkorrektur
        End Get
        Set(ByVal value As Boolean)
            _SQLStatement_Synatxkorrektur = value
        End Set
    End Property

    Public Property OrteDisplayType() As Integer
        Get
            Return _OrteDisplayType
        End Get
        Set(ByVal value As Integer)
            _OrteDisplayType = value
        End Set
    End Property

    Public ReadOnly Property SQLStatementFont_String() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a new Font from the current fields, so two reads never return the same
    ''' instance. Bold and italic are combined with Or when both are set. The size is taken in
    ''' points, the Font constructor's default unit.
    ''' </summary>
    Public Property SQLStatementFont_Font() As Font
        Get
            If SQLStatementFont_FontBold And SQLStatementFont_FontItalic Then
                Return New Font(SQLStatementFont_FontName, SQLStatementFont_FontSize, FontStyle.Bold Or FontStyle.Italic)
            ElseIf SQLStatementFont_FontBold Then
                Return New Font(SQLStatementFont_FontName, SQLStatementFont_FontSize, FontStyle.Bold)
            ElseIf SQLStatementFont_FontItalic Then
                Return New Font(SQLStatementFont_FontName, SQLStatementFont_FontSize, FontStyle.Italic)
            Else
                Return New Font(SQLStatementFont_FontName, SQLStatementFont_FontSize)
            End If
        End Get
        Set(ByVal value As Font)
            ' Only name, size, bold and italic are copied, so underline, strikeout and the font's
            ' unit are dropped. The value must not be Nothing, because its members are read
            ' directly.
            With value
                _SQLStatementFont_FontBold = .Bold
                _SQLStatementFont_FontItalic = .Italic
                _SQLStatementFont_FontName = .Name
                ' CInt rounds the Single size to the nearest whole number with ties to even: 9.75
                ' becomes 10, 10.5 becomes 10 and 11.5 becomes 12.
                _SQLStatementFont_FontSize = CInt(.Size)
            End With
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Each value is read through its property, with the current value passed as the fallback. The
    ''' first read that fails ends the load. Keys read before it keep their new values and the rest
    ''' keep their old ones, and the result is False. A stored value that cannot be converted keeps
    ''' only its own key at the current value.
    ''' </summary>
    Private Function LoadData() As Boolean
        Try
            ' CStr of a Boolean gives "True" or "False", which CBool reads back. Any other text
            ' keeps the current value of that key.
            IsShowFilterRow = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowFilterRow", CStr(IsShowFilterRow)), IsShowFilterRow)
            IsShowZusatzinfo = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowZusatzinfo", CStr(IsShowZusatzinfo)), IsShowZusatzinfo)
            IsShowZusatzfelder = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowZusatzfelder", CStr(IsShowZusatzfelder)), IsShowZusatzfelder)
            IsShowFilterSQL = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowFilterSQL", CStr(IsShowFilterSQL)), IsShowFilterSQL)
            IsShowTK25Gitter = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowTK25Gitter", CStr(IsShowTK25Gitter)), IsShowTK25Gitter)
            IsShowGridLines = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowGridLines", CStr(IsShowGridLines)), IsShowGridLines)
            IsShowGrid2Farbig = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowGrid2Farbig", CStr(IsShowGrid2Farbig)), IsShowGrid2Farbig)
            IsShowBatBaseDetails = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowBatBaseDetails", CStr(IsShowBatBaseDetails)), IsShowBatBaseDetails)
            IsShowOrteDetails = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowOrteDetails", CStr(IsShowOrteDetails)), IsShowOrteDetails)

            IsToggleArt = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsToggleArt", CStr(IsToggleArt)), IsToggleArt)
            IsToggleNachweistyp = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsToggleNachweistyp", CStr(IsToggleNachweistyp)), IsToggleNachweistyp)

            ' String settings need no converter. The current text is both the fallback sent to the
            ' registry helper and the value kept if the call returns it unchanged.
            LastLoadedUserMaps = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "LastLoadedUserMaps", LastLoadedUserMaps)
            ' ToDbl, like ToInt and ToBool, turns a bad stored string into the current value, so
            ' one bad key does not end the load the way an exception from the registry call does.
            EingabeSplitterPos = ToDbl(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EingabeSplitterPos", CStr(EingabeSplitterPos)), EingabeSplitterPos)
            ' ToInt goes through CInt, which rounds numeric text: "13" gives 13 and "12.5" gives
            ' 12 (ties to even). "abc" or a number too large for Integer gives back the current
            ' value.
            GridRowHeight = ToInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "GridRowHeight", CStr(GridRowHeight)), GridRowHeight)

            SQLStatementFont_FontBold = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontBold", CStr(SQLStatementFont_FontBold)), SQLStatementFont_FontBold)
            SQLStatementFont_FontColor = ToInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontColor", CStr(SQLStatementFont_FontColor)), SQLStatementFont_FontColor)
            SQLStatementFont_FontItalic = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontItalic", CStr(SQLStatementFont_FontItalic)), SQLStatementFont_FontItalic)
            ' Read through the property, so a blank current name sends "Arial" as the fallback
            ' rather than an empty string.
            SQLStatementFont_FontName = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontName", SQLStatementFont_FontName)
            SQLStatementFont_FontSize = ToInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontSize", CStr(SQLStatementFont_FontSize)), SQLStatementFont_FontSize)
            SQLStatement_Synatxkorrektur = ToBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatement_Synatxkorrektur", CStr(SQLStatement_Synatxkorrektur)), SQLStatement_Synatxkorrektur)

            OrteDisplayType = ToInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "OrteDisplayType", CStr(OrteDisplayType)), OrteDisplayType)

            ' The constructor and the Application setter both ignore this result, so a failed load
            ' is only visible as values that stayed at their previous state.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only InvalidCastException is turned into the fallback. Any other exception from CBool
    ''' reaches LoadData's Catch and ends the whole load.
    ''' </summary>
    Private Function ToBool(ByVal value As String, ByVal current As Boolean) As Boolean
        Try
            Return CBool(value)
        Catch ex As InvalidCastException
            Return current
        End Try
    End Function

    ''' <summary>
    ''' Catches both a non-numeric string (InvalidCastException) and a number outside the Integer
    ''' range (OverflowException), returning the caller's current value in either case.
    ''' </summary>
    Private Function ToInt(ByVal value As String, ByVal current As Integer) As Integer
        Try
            Return CInt(value)
        Catch ex As InvalidCastException
            Return current
        Catch ex As OverflowException
            Return current
        End Try
    End Function

    ''' <summary>
    ''' Same fallback rule as ToInt, for Double. Parsing follows the current culture, the same one
    ''' CStr used when saving.
    ''' </summary>
    Private Function ToDbl(ByVal value As String, ByVal current As Double) As Double
        Try
            Return CDbl(value)
        Catch ex As InvalidCastException
            Return current
        Catch ex As OverflowException
            Return current
        End Try
    End Function

    ''' <summary>
    ''' Writes each value as a string, in the same order and under the same key names that LoadData
    ''' reads. The first write that throws stops the loop: the keys before it are already saved, the
    ''' ones after keep their old stored values, and the result is False.
    ''' </summary>
    Public Function Store() As Boolean
        Try

            ' CStr of a Boolean gives "True" or "False", the form ToBool reads back with CBool.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowFilterRow", CStr(IsShowFilterRow))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowZusatzinfo", CStr(IsShowZusatzinfo))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowZusatzfelder", CStr(IsShowZusatzfelder))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowFilterSQL", CStr(IsShowFilterSQL))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowTK25Gitter", CStr(IsShowTK25Gitter))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowGridLines", CStr(IsShowGridLines))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowGrid2Farbig", CStr(IsShowGrid2Farbig))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowBatBaseDetails", CStr(IsShowBatBaseDetails))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowOrteDetails", CStr(IsShowOrteDetails))

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsToggleArt", CStr(IsToggleArt))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsToggleNachweistyp", CStr(IsToggleNachweistyp))

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "LastLoadedUserMaps", LastLoadedUserMaps)
            ' CStr formats the Double in the current culture, which is the same culture CDbl in
            ' ToDbl uses to parse it on the next load.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EingabeSplitterPos", CStr(EingabeSplitterPos))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "GridRowHeight", CStr(GridRowHeight))

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontBold", CStr(SQLStatementFont_FontBold))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontColor", CStr(SQLStatementFont_FontColor))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontItalic", CStr(SQLStatementFont_FontItalic))
            ' Written through the property, so a blank font name is saved as "Arial" instead of as
            ' an empty string.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontName", SQLStatementFont_FontName)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatementFont_FontSize", CStr(SQLStatementFont_FontSize))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SQLStatement_Synatxkorrektur", CStr(SQLStatement_Synatxkorrektur))

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "OrteDisplayType", CStr(OrteDisplayType))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The field initializers have already run when LoadData is called here, so every key that
    ''' yields no usable value keeps its hard-coded default. LoadData's result is discarded.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        LoadData()
    End Sub
End Class
