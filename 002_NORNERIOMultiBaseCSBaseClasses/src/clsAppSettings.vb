' Holds the application's display switches and SQL editor font settings, stored under one registry
' title and section through the registry helper of a clsApplication. The constructor first sets
' default values, then calls LoadData. LoadData passes each property's current value as the last
' argument of Get34uAppSetting, so stored entries override the defaults. Store writes everything
' back, with Booleans as "1" or "0". Assigning the Application property reloads every value from
' the new object, so unsaved changes are lost. The two Font properties build a System.Drawing.Font
' from the separate bold, italic, name and size values, and split a Font back into them.
Option Explicit On
Option Strict Off

Imports NORNERIO.Standard.BaseClasses

Public Class clsAppSettings

    ''' <summary>
    ''' These two constants together with each key name form the storage location, so LoadData and
    ''' Store must use the same values or saved settings would not be found again.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"
    Private Const cSection As String = "Settings"

    ''' <summary>
    ''' LoadData and Store both dereference _App.NetObjects.Registry, so this must be set before
    ''' either runs; the constructor and the Application setter both ensure that.
    ''' </summary>
    Private _App As clsApplication

    Public Property IsShowFilterRow As Boolean
    Public Property IsShowBatBaseDetails As Boolean
    Public Property IsShowFilterSQL As Boolean
    Public Property IsShowTK25Gitter As Boolean
    Public Property IsShowGridLines As Boolean
    Public Property IsShowGrid2Farbig As Boolean
    Public Property IsReducedControls As Boolean
    Public Property LastLoadedUserMaps As String
    Public Property EingabeSplitterPos As Double

    Public Property SQLStatementFont_FontBold As Boolean
    Public Property SQLStatementFont_FontItalic As Boolean
    ''' <summary>
    ''' Read only through SQLStatementFont_FontName, whose getter replaces a blank value with
    ''' "Arial"; the Font setter writes this field directly.
    ''' </summary>
    Private _SQLStatementFont_FontName As String = "Calibri"
    Public Property SQLStatementFont_FontSize As Integer
    Public Property SQLStatementFont_FontColor As Integer

    Public Property SQLStatementFontSyntaxHighlight_FontBold As Boolean
    Public Property SQLStatementFontSyntaxHighlight_FontItalic As Boolean
    ''' <summary>
    ''' Starting value for the syntax highlight font; like the other font name it falls back to
    ''' "Arial" when blank.
    ''' </summary>
    Private _SQLStatementFontSyntaxHighlight_FontName As String = "Consolas"
    Public Property SQLStatementFontSyntaxHighlight_FontSize As Integer
    Public Property SQLStatementFontSyntaxHighlight_FontColor As Integer

    Public Property SQLStatement_Synatxkorrektur As Boolean

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Reloads every setting from the new application's registry, overwriting any values
            ' changed since the last Store.
            LoadData()
        End Set
    End Property

    Public Property SQLStatementFont_FontName() As String
        Get
            ' A name that is empty or only whitespace, for example "   ", is reported as "Arial"
            ' while the stored field keeps the blank text.
            If _SQLStatementFont_FontName.Trim = "" Then Return "Arial" Else Return _SQLStatementFont_FontName
        End Get
        Set(value As String)
            _SQLStatementFont_FontName = value
        End Set
    End Property

    Public Property SQLStatementFontSyntaxHighlight_FontName() As String
        Get
            If _SQLStatementFontSyntaxHighlight_FontName.Trim = "" Then Return "Arial" Else Return _SQLStatementFontSyntaxHighlight_FontName
        End Get
        Set(value As String)
            _SQLStatementFontSyntaxHighlight_FontName = value
        End Set
    End Property


    Public ReadOnly Property SQLStatementFont_String() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Each get builds a new Font that the caller owns. The two flags map onto FontStyle: bold True
    ''' with italic True gives Bold Or Italic, bold only gives Bold, and neither gives the regular
    ''' style. FontColor is not part of the Font and stays separate.
    ''' </summary>
    Public Property SQLStatementFont_Font() As Drawing.Font
        Get
            Dim ret As Drawing.Font
            If SQLStatementFont_FontBold And SQLStatementFont_FontItalic Then
                ret = New Drawing.Font(SQLStatementFont_FontName, SQLStatementFont_FontSize, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
            ElseIf SQLStatementFont_FontBold Then
                ret = New Drawing.Font(SQLStatementFont_FontName, SQLStatementFont_FontSize, System.Drawing.FontStyle.Bold)
            ElseIf SQLStatementFont_FontItalic Then
                ret = New Drawing.Font(SQLStatementFont_FontName, SQLStatementFont_FontSize, System.Drawing.FontStyle.Italic)
            Else
                ret = New Drawing.Font(SQLStatementFont_FontName, SQLStatementFont_FontSize)
            End If
            Return ret
        End Get
        Set(value As Drawing.Font)
            ' Only bold, italic, name and size are taken from the Font, so underline and strikeout
            ' are dropped. Size goes through CInt, which rounds half to even: 10.5 becomes 10,
            ' 11.5 becomes 12 and 9.75 becomes 10.
            Dim ret As Drawing.Font = value
            SQLStatementFont_FontBold = ret.Bold
            SQLStatementFont_FontItalic = ret.Italic
            _SQLStatementFont_FontName = ret.Name
            SQLStatementFont_FontSize = CInt(ret.Size)
            ' Clears only the local reference; the caller's Font object is not disposed here.
            ret = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Same mapping as SQLStatementFont_Font, but using the syntax highlight fields (defaults are
    ''' Consolas, size 12, bold).
    ''' </summary>
    Public Property SQLStatementFontSyntaxHighlight_Font() As Drawing.Font
        Get
            Dim ret As Drawing.Font
            If SQLStatementFontSyntaxHighlight_FontBold And SQLStatementFontSyntaxHighlight_FontItalic Then
                ret = New Drawing.Font(SQLStatementFontSyntaxHighlight_FontName, SQLStatementFontSyntaxHighlight_FontSize, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
            ElseIf SQLStatementFontSyntaxHighlight_FontBold Then
                ret = New Drawing.Font(SQLStatementFontSyntaxHighlight_FontName, SQLStatementFontSyntaxHighlight_FontSize, System.Drawing.FontStyle.Bold)
            ElseIf SQLStatementFontSyntaxHighlight_FontItalic Then
                ret = New Drawing.Font(SQLStatementFontSyntaxHighlight_FontName, SQLStatementFontSyntaxHighlight_FontSize, System.Drawing.FontStyle.Italic)
            Else
                ret = New Drawing.Font(SQLStatementFontSyntaxHighlight_FontName, SQLStatementFontSyntaxHighlight_FontSize)
            End If
            Return ret
        End Get
        Set(value As Drawing.Font)
            Dim ret As Drawing.Font = value
            SQLStatementFontSyntaxHighlight_FontBold = ret.Bold
            SQLStatementFontSyntaxHighlight_FontItalic = ret.Italic
            _SQLStatementFontSyntaxHighlight_FontName = ret.Name
            SQLStatementFontSyntaxHighlight_FontSize = CInt(ret.Size)
            ret = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Each read supplies the property's present value as the last argument, so the values set in
    ''' the constructor are what this call falls back on.
    ''' </summary>
    Private Sub LoadData()
        With _App.NetObjects.Registry
            IsShowFilterRow = .Get34uAppSetting(cAppTitle, cSection, "IsShowFilterRow", IsShowFilterRow)
            IsShowFilterSQL = .Get34uAppSetting(cAppTitle, cSection, "IsShowFilterSQL", IsShowFilterSQL)
            IsShowTK25Gitter = .Get34uAppSetting(cAppTitle, cSection, "IsShowTK25Gitter", IsShowTK25Gitter)
            IsShowGridLines = .Get34uAppSetting(cAppTitle, cSection, "IsShowGridLines", IsShowGridLines)
            IsShowGrid2Farbig = .Get34uAppSetting(cAppTitle, cSection, "IsShowGrid2Farbig", IsShowGrid2Farbig)
            IsShowBatBaseDetails = .Get34uAppSetting(cAppTitle, cSection, "IsShowBatBaseDetails", IsShowBatBaseDetails)
            IsReducedControls = .Get34uAppSetting(cAppTitle, cSection, "IsReducedControls", IsReducedControls)
            LastLoadedUserMaps = .Get34uAppSetting(cAppTitle, cSection, "LastLoadedUserMaps", LastLoadedUserMaps)
            ' Unlike the other settings, the raw value is passed through
            ' clsGlobalFunctions.CDbl_DE before it is assigned to the Double.
            EingabeSplitterPos = clsGlobalFunctions.CDbl_DE(.Get34uAppSetting(cAppTitle, cSection, "EingabeSplitterPos", EingabeSplitterPos))
            SQLStatementFont_FontBold = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontBold", SQLStatementFont_FontBold)
            SQLStatementFont_FontColor = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontColor", SQLStatementFont_FontColor)
            SQLStatementFont_FontItalic = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontItalic", SQLStatementFont_FontItalic)
            ' Goes through the property setter, so a blank stored name is kept in the field and
            ' only replaced by "Arial" when it is read.
            SQLStatementFont_FontName = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontName", SQLStatementFont_FontName)
            SQLStatementFont_FontSize = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontSize", SQLStatementFont_FontSize)

            SQLStatementFontSyntaxHighlight_FontBold = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontBold", SQLStatementFontSyntaxHighlight_FontBold)
            SQLStatementFontSyntaxHighlight_FontColor = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontColor", SQLStatementFontSyntaxHighlight_FontColor)
            SQLStatementFontSyntaxHighlight_FontItalic = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontItalic", SQLStatementFontSyntaxHighlight_FontItalic)
            SQLStatementFontSyntaxHighlight_FontName = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontName", SQLStatementFontSyntaxHighlight_FontName)
            SQLStatementFontSyntaxHighlight_FontSize = .Get34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontSize", SQLStatementFontSyntaxHighlight_FontSize)

            SQLStatement_Synatxkorrektur = .Get34uAppSetting(cAppTitle, cSection, "SQLStatement_Synatxkorrektur", SQLStatement_Synatxkorrektur)
        End With
    End Sub

    ''' <summary>
    ''' Writes all settings that LoadData reads, under the same key names; a key renamed in only one
    ''' of the two methods would stop round-tripping.
    ''' </summary>
    Public Sub Store()
        With _App.NetObjects.Registry
            ' Booleans are written as the strings "1" and "0" instead of their default text form;
            ' IIf returns Object, which is accepted here because Strict is off.
            .Save34uAppSetting(cAppTitle, cSection, "IsShowFilterRow", IIf(IsShowFilterRow, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowFilterSQL", IIf(IsShowFilterSQL, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowTK25Gitter", IIf(IsShowTK25Gitter, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowGridLines", IIf(IsShowGridLines, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowGrid2Farbig", IIf(IsShowGrid2Farbig, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowBatBaseDetails", IIf(IsShowBatBaseDetails, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsReducedControls", IIf(IsReducedControls, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "LastLoadedUserMaps", LastLoadedUserMaps)
            ' Passed as a Double, not as text, so its stored form comes from the implicit
            ' conversion and is read back through CDbl_DE.
            .Save34uAppSetting(cAppTitle, cSection, "EingabeSplitterPos", EingabeSplitterPos)

            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontBold", IIf(SQLStatementFont_FontBold, "1", "0"))
            ' The color is stored as a plain Integer and is not used by the Font properties.
            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontColor", SQLStatementFont_FontColor)
            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontItalic", IIf(SQLStatementFont_FontItalic, "1", "0"))
            ' Saves the getter's result, so a blank name is written out as "Arial".
            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontName", SQLStatementFont_FontName)
            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFont_FontSize", SQLStatementFont_FontSize)

            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontBold", IIf(SQLStatementFontSyntaxHighlight_FontBold, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontColor", SQLStatementFontSyntaxHighlight_FontColor)
            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontItalic", IIf(SQLStatementFontSyntaxHighlight_FontItalic, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontName", SQLStatementFontSyntaxHighlight_FontName)
            .Save34uAppSetting(cAppTitle, cSection, "SQLStatementFontSyntaxHighlight_FontSize", SQLStatementFontSyntaxHighlight_FontSize)

            .Save34uAppSetting(cAppTitle, cSection, "SQLStatement_Synatxkorrektur", IIf(SQLStatement_Synatxkorrektur, "1", "0"))
        End With
    End Sub

    ''' <summary>
    ''' The order matters: defaults first, because LoadData falls back on them, then _App, which
    ''' LoadData needs. Assigning the field instead of the Application property makes LoadData run
    ''' only once.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        IsShowFilterRow = False
        IsShowBatBaseDetails = True
        IsShowFilterSQL = False
        IsShowTK25Gitter = True
        IsShowGridLines = True
        IsShowGrid2Farbig = True
        IsReducedControls = False
        LastLoadedUserMaps = ""
        ' The splitter position is a Double and starts at 0.5.
        EingabeSplitterPos = 0.5

        SQLStatementFont_FontBold = True
        SQLStatementFont_FontItalic = False
        SQLStatementFont_FontSize = 16
        SQLStatementFont_FontColor = 0

        SQLStatementFontSyntaxHighlight_FontBold = True
        SQLStatementFontSyntaxHighlight_FontItalic = False
        SQLStatementFontSyntaxHighlight_FontSize = 12
        SQLStatementFontSyntaxHighlight_FontColor = 0

        ' Default for the SQLStatement_Synatxkorrektur flag, which is saved as "1" or "0" like the
        ' other Boolean settings.
        SQLStatement_Synatxkorrektur = True

        _App = Application
        LoadData()
    End Sub

End Class
