' Holds the per-run system settings of the application: the session identity (user, computer,
' session id and mode), UI and PDF colours kept as separate R/G/B integers and combined into Color
' values on read, and a fixed folder tree under the parent of the common documents folder. Each
' folder getter rebuilds its path from CommonDocumentsFolder on every call and creates any missing
' level, so reading such a property can write to disk. Registry-backed settings and
' ApplicationDataFolder share one lazily created clsRegistry in _Reg. The clsApplication given to
' the constructor is read only by URLBrowserPage, and the Bundesland setter raises
' Bundesland_Changed when the stored value differs from the new one.
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Public Class clsApplication_System
#Region " Interne Variablen und Klassnnobjekte "
    ''' <summary>
    ''' Created on first use by whichever registry-backed member runs first; every later call reuses
    ''' the same instance.
    ''' </summary>
    Private _Reg As clsRegistry = Nothing
    ''' <summary>
    ''' Set once in the constructor and may be Nothing, in which case URLBrowserPage skips the
    ''' database lookup and returns the fallback constant.
    ''' </summary>
    Private ReadOnly _App As clsApplication = Nothing
    ''' <summary>Mono on Linux has no public documents folder; the user's profile stands in for it.</summary>
    Private Shared ReadOnly Property CommonDocumentsFolder As String
        Get
            ' GetFolderPath returns an empty string when the platform has no such folder, which is
            ' what the comparison below tests for.
            Dim Docs As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
            ' Callers take .Parent of this value, so the effective base is one level up:
            ' "C:\Users\Public\Documents" gives "C:\Users\Public", and the fallback
            ' "<profile>\Documents" gives the profile folder itself.
            Return If(Docs <> "", Docs, Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Documents"))
        End Get
    End Property
#End Region
#Region " Enums "
    ''' <summary>
    ''' Values start at 1; a new instance begins in DataBase mode through the initializer of
    ''' _SessionMode.
    ''' </summary>
    Public Enum eSessionMode
        DataBase = 1
        Account = 2
    End Enum
#End Region
#Region " Events "
    ''' <summary>
    ''' Raised only from the Bundesland setter, after the field has been updated, so handlers
    ''' already read the new value.
    ''' </summary>
    Public Event Bundesland_Changed()
#End Region
#Region " Properties und Funktionen "
    ''' <summary>
    ''' A stored 0 is never returned: the Bundesland getter maps it to Deutschland.
    ''' </summary>
    Private _Bundesland As eBundeslaender = eBundeslaender.Deutschland
    ' ############################################################################
    '      Schlüssel
    ' ############################################################################
    Private _ComputerName As String = ""
    ''' <summary>
    ''' An empty or blank value means "not resolved yet"; the OSUserName getter fills it on demand.
    ''' </summary>
    Private _OSUserName As String = ""
    ''' <summary>
    ''' Stays 0 until a caller assigns ID_Session; nothing in this class sets it.
    ''' </summary>
    Private _ID_Session As Integer = 0
    Private _SessionMode As eSessionMode = eSessionMode.DataBase
    ''' <summary>
    ''' Empty until GUID_User_Files is first read, which then generates and keeps a value.
    ''' </summary>
    Private _GUID_User_Files As String = ""
    ''' <summary>
    ''' Fallback result of URLBrowserPage whenever no database value can be obtained or the lookup
    ''' returns an empty string.
    ''' </summary>
    Private Const cBrowserURLMultiBaseCSBlog As String = "https://news.product.example/"
    ''' <summary>
    ''' Used by ShowHelp as the help base when HelpPathWeb is still empty; it must end with a slash
    ''' because page names are appended directly.
    ''' </summary>
    Private Const cHelpPathWebServer As String = "https://hilfe.product.example/server/"
#Region " ### Variablen zum speichern ### "
    ' ############################################################################
    '      Variablen zum speichern
    ' ############################################################################
#End Region
    Public Property UserName As String = ""
    Public Property IsEnableTraceLog As Boolean = False
    Public Property UseDoEvents As Boolean = True
    Public Property UseTimer As Boolean = True
    ''' <summary>
    ''' Each colour is kept as three separate integers so it can be stored component by component;
    ''' the matching read-only Color property combines them, and Color.FromArgb throws
    ''' ArgumentException if any component lies outside 0 to 255.
    ''' </summary>
    Public Property EingabePreserveFieldColor_R As Integer = 255
    Public Property EingabePreserveFieldColor_G As Integer = 166
    Public Property EingabePreserveFieldColor_B As Integer = 39
    Public Property EingabeActiveFieldColor_R As Integer = 255
    Public Property EingabeActiveFieldColor_G As Integer = 219
    Public Property EingabeActiveFieldColor_B As Integer = 0
    Public Property EingabeRequiredFieldColor_R As Integer = 224
    Public Property EingabeRequiredFieldColor_G As Integer = 237
    Public Property EingabeRequiredFieldColor_B As Integer = 255
    Public Property AlternatingRowColor_R As Integer = 255
    Public Property AlternatingRowColor_G As Integer = 255
    Public Property AlternatingRowColor_B As Integer = 225
    Public Property SelectionColor_R As Integer = 255
    Public Property SelectionColor_G As Integer = 231
    Public Property SelectionColor_B As Integer = 162
    ''' <summary>
    ''' Defaults 0/0/0 make BirdBase_PDF_TextColor black until changed.
    ''' </summary>
    Public Property BirdBase_PDF_TextColor_R As Integer = 0
    Public Property BirdBase_PDF_TextColor_G As Integer = 0
    Public Property BirdBase_PDF_TextColor_B As Integer = 0
    Public Property BirdBase_PDF_CaptionBackColor_R As Integer = 215
    Public Property BirdBase_PDF_CaptionBackColor_G As Integer = 207
    Public Property BirdBase_PDF_CaptionBackColor_B As Integer = 254
    Public Property NetLogFile As String = ""
    Public Property NoBrowserConnection As Boolean = False
    ''' <summary>
    ''' ShowHelp replaces an empty value with cHelpPathWebServer on its first call; the value is
    ''' lowercased and concatenated with page names, so it must end with a separator.
    ''' </summary>
    Public Property HelpPathWeb As String = ""
    Public Property MapMode As Integer = 0
    Public Property MenuColor As Integer = 0
    ''' <summary>
    ''' Besides supplying hwnd, this is passed to Help.ShowHelp through DirectCast to Control, so it
    ''' must be a Control or Nothing.
    ''' </summary>
    Public Property MainWindow As IWin32Window = Nothing
    ''' <summary>Window handle of MainWindow, the owner of progress windows (0 without a main window).</summary>
    Public ReadOnly Property hwnd As Integer
        Get
            Return If(MainWindow Is Nothing, 0, MainWindow.Handle.ToInt32)
        End Get
    End Property
    ''' <summary>The application-wide Krypton palette manager the forms take over.</summary>
    Public Property KryptonManager As New ComponentFactory.Krypton.Toolkit.KryptonManager
    Public Property SystemErrors As String = ""
    Public ReadOnly Property GUID_User_Files As String
        Get
            ' Generates a GUID only while the field holds no GUID value and formats it with
            ' FormatGUID_Std; later reads return that same value, but a new instance of this class
            ' starts empty and produces a different one.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_User_Files) Then _GUID_User_Files = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
            Return _GUID_User_Files
        End Get
    End Property
    ''' <summary>
    ''' Plain wrapper around _ID_Session with no validation; 0 is the initial value.
    ''' </summary>
    Public Property ID_Session As Integer
        Get
            Return _ID_Session
        End Get
        Set(value As Integer)
            _ID_Session = value
        End Set
    End Property
    ''' <summary>
    ''' Plain wrapper around _SessionMode; any eSessionMode value, including undefined integers, is
    ''' accepted.
    ''' </summary>
    Public Property SessionMode As eSessionMode
        Get
            Return _SessionMode
        End Get
        Set(value As eSessionMode)
            _SessionMode = value
        End Set
    End Property
    ''' <summary>
    ''' Built fresh on every read, so changing a component property takes effect at the next read;
    ''' with the defaults this is FromArgb(255, 255, 225), fully opaque.
    ''' </summary>
    Public ReadOnly Property AlternatingRowColor As Color
        Get
            Return Color.FromArgb(AlternatingRowColor_R, AlternatingRowColor_G, AlternatingRowColor_B)
        End Get
    End Property
    ''' <summary>
    ''' With the defaults this yields FromArgb(224, 237, 255).
    ''' </summary>
    Public ReadOnly Property EingabeRequiredFieldColor As Color
        Get
            Return Color.FromArgb(EingabeRequiredFieldColor_R, EingabeRequiredFieldColor_G, EingabeRequiredFieldColor_B)
        End Get
    End Property
    ''' <summary>
    ''' With the defaults this yields FromArgb(255, 166, 39).
    ''' </summary>
    Public ReadOnly Property EingabePreserveFieldColor As Color
        Get
            Return Color.FromArgb(EingabePreserveFieldColor_R, EingabePreserveFieldColor_G, EingabePreserveFieldColor_B)
        End Get
    End Property
    ''' <summary>
    ''' With the defaults this yields FromArgb(255, 219, 0).
    ''' </summary>
    Public ReadOnly Property EingabeActiveFieldColor As Color
        Get
            Return Color.FromArgb(EingabeActiveFieldColor_R, EingabeActiveFieldColor_G, EingabeActiveFieldColor_B)
        End Get
    End Property
    ''' <summary>
    ''' With the defaults this yields FromArgb(255, 231, 162).
    ''' </summary>
    Public ReadOnly Property SelectionColor As Color
        Get
            Return Color.FromArgb(SelectionColor_R, SelectionColor_G, SelectionColor_B)
        End Get
    End Property
    ''' <summary>
    ''' With the defaults this yields FromArgb(0, 0, 0).
    ''' </summary>
    Public ReadOnly Property BirdBase_PDF_TextColor As Color
        Get
            Return Color.FromArgb(BirdBase_PDF_TextColor_R, BirdBase_PDF_TextColor_G, BirdBase_PDF_TextColor_B)
        End Get
    End Property
    ''' <summary>
    ''' With the defaults this yields FromArgb(215, 207, 254).
    ''' </summary>
    Public ReadOnly Property BirdBase_PDF_CaptionBackColor As Color
        Get
            Return Color.FromArgb(BirdBase_PDF_CaptionBackColor_R, BirdBase_PDF_CaptionBackColor_G, BirdBase_PDF_CaptionBackColor_B)
        End Get
    End Property
    ''' <summary>
    ''' Builds &lt;base&gt;\&lt;company folder&gt;\&lt;application folder&gt;\UploadFiles, creating
    ''' each level that does not exist yet; for a base of "C:\Users\Public" the result is
    ''' "C:\Users\Public\&lt;company&gt;\&lt;app&gt;\UploadFiles", with no trailing separator.
    ''' </summary>
    Public ReadOnly Property UploadBasisPath As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            ' A separator is appended only when missing, so a root parent such as "C:\" does not
            ' end up with a doubled backslash.
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            ' Each level is created before the next segment is appended, so the returned folder
            ' always exists unless CreateDirectory throws (for example on missing rights).
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "UploadFiles"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            ' Returned without a trailing separator; callers have to add one before appending a
            ' file name.
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Same construction as UploadBasisPath with "Templates" as the last segment, and the same side
    ''' effect of creating missing folders.
    ''' </summary>
    Public ReadOnly Property TemplateDataFolder As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "Templates"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Same construction with "CheckTemplates" as the last segment.
    ''' </summary>
    Public ReadOnly Property CheckTemplateDataFolder As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "CheckTemplates"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Same construction with "WMS" as the last segment.
    ''' </summary>
    Public ReadOnly Property WMSDataFolder As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "WMS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Same construction with "WMTS" as the last segment.
    ''' </summary>
    Public ReadOnly Property WMTSDataFolder As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "WMTS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Same construction with "Updates" as the last segment.
    ''' </summary>
    Public ReadOnly Property UpdatesFolder As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "Updates"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Same construction with "WebView2" as the last segment.
    ''' </summary>
    Public ReadOnly Property WebView2Folder As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "WebView2"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Stops at the application folder, which is the common parent of all the other data folders
    ''' built in this class.
    ''' </summary>
    Public ReadOnly Property PublicUsersMBCSFolder As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Same construction with "MapTiles" as the last segment.
    ''' </summary>
    Public ReadOnly Property MapTilesDataFolder As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MapTiles"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            Return Folder
        End Get
    End Property
    ''' <summary>
    ''' Creates the two parent folders but never the file itself; unlike the folder getters, the
    ''' path here ends with a file name, so the separator is appended before it.
    ''' </summary>
    Public ReadOnly Property LocalRefXFileName As String
        Get
            Dim Folder As String = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "melrevik GmbH"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Folder = Folder & "MultiBaseCS"
            If Not (System.IO.Directory.Exists(Folder)) Then System.IO.Directory.CreateDirectory(Folder)
            If Not (Folder.EndsWith("\")) Then Folder = Folder & "\"
            Return Folder & "MultiBaseCS.mbrefx"
        End Get
    End Property
    ''' <summary>
    ''' Evaluates LocalRefXFileName on every call, so even a check for existence creates the parent
    ''' folders if they are missing.
    ''' </summary>
    Public ReadOnly Property LocalRefXFileExists As Boolean
        Get
            Return System.IO.File.Exists(LocalRefXFileName)
        End Get
    End Property
    Public ReadOnly Property LocalRefXFileValid As Boolean
        Get
            ' A missing file is reported as invalid, which also keeps FileInfo from being read for
            ' a nonexistent path.
            If LocalRefXFileExists = False Then
                Return False
            Else
                Dim fi As New IO.FileInfo(LocalRefXFileName)
                ' The file counts as valid while at most 14 days have passed since its last write:
                ' 14 days gives True, 15 days gives False; a last-write time in the future gives a
                ' negative difference and therefore True.
                If DateDiff(DateInterval.Day, fi.LastWriteTime, Now) > 14 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the registry value only when it names an existing directory; an empty, stale or
    ''' mistyped value falls back to &lt;base&gt;\&lt;company&gt;\&lt;app&gt;\BirdBase\Importe,
    ''' which is created, but the fallback is not written back to the registry.
    ''' </summary>
    Public Property BirdBase_BasisFolder_Importe As String
        Get
            If _Reg Is Nothing Then _Reg = New clsRegistry
            Dim value As String = _Reg.Get34uAppSetting("MultiBaseCS", "BirdBaseSettings", "BasisFolder_Importe", "").ToString
            ' Directory.Exists returns False for an empty string, so an unset registry value takes
            ' the fallback branch.
            If Not (Directory.Exists(value)) Then
                value = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
                If Not (value.EndsWith("\")) Then value = value & "\"
                value = value & "melrevik GmbH"
                If Not (Directory.Exists(value)) Then System.IO.Directory.CreateDirectory(value)
                If Not (value.EndsWith("\")) Then value = value & "\"
                value = value & "MultiBaseCS"
                If Not (Directory.Exists(value)) Then System.IO.Directory.CreateDirectory(value)
                If Not (value.EndsWith("\")) Then value = value & "\"
                value = value & "BirdBase"
                If Not (Directory.Exists(value)) Then System.IO.Directory.CreateDirectory(value)
                If Not (value.EndsWith("\")) Then value = value & "\"
                value = value & "Importe"
                If Not (Directory.Exists(value)) Then System.IO.Directory.CreateDirectory(value)
            End If
            Return value
        End Get
        Set(value As String)
            ' The setter stores any string without checking it; an invalid path is simply replaced
            ' by the fallback on the next read.
            If _Reg Is Nothing Then _Reg = New clsRegistry
            _Reg.Save34uAppSetting("MultiBaseCS", "BirdBaseSettings", "BasisFolder_Importe", value)
        End Set
    End Property
    ''' <summary>
    ''' Same rule as BirdBase_BasisFolder_Importe, with the key BasisFolder_Briefe and "Briefe" as
    ''' the final fallback folder.
    ''' </summary>
    Public Property BirdBase_BasisFolder_Briefe As String
        Get
            If _Reg Is Nothing Then _Reg = New clsRegistry
            Dim value As String = _Reg.Get34uAppSetting("MultiBaseCS", "BirdBaseSettings", "BasisFolder_Briefe", "").ToString
            If Not (Directory.Exists(value)) Then
                value = New DirectoryInfo(CommonDocumentsFolder).Parent.FullName
                If Not (value.EndsWith("\")) Then value = value & "\"
                value = value & "melrevik GmbH"
                If Not (Directory.Exists(value)) Then System.IO.Directory.CreateDirectory(value)
                If Not (value.EndsWith("\")) Then value = value & "\"
                value = value & "MultiBaseCS"
                If Not (Directory.Exists(value)) Then System.IO.Directory.CreateDirectory(value)
                If Not (value.EndsWith("\")) Then value = value & "\"
                value = value & "BirdBase"
                If Not (Directory.Exists(value)) Then System.IO.Directory.CreateDirectory(value)
                If Not (value.EndsWith("\")) Then value = value & "\"
                value = value & "Briefe"
                If Not (Directory.Exists(value)) Then System.IO.Directory.CreateDirectory(value)
            End If
            Return value
        End Get
        Set(value As String)
            If _Reg Is Nothing Then _Reg = New clsRegistry
            _Reg.Save34uAppSetting("MultiBaseCS", "BirdBaseSettings", "BasisFolder_Briefe", value)
        End Set
    End Property
    Public Property PictureExtension As String
        Get
            If _Reg Is Nothing Then _Reg = New clsRegistry
            ' Returns "auto" when the setting has never been saved.
            Return _Reg.Get34uAppSetting("MultiBaseCS", "Actions", "PictureExtension", "auto")
        End Get
        Set(value As String)
            If _Reg Is Nothing Then _Reg = New clsRegistry
            _Reg.Save34uAppSetting("MultiBaseCS", "Actions", "PictureExtension", value)
        End Set
    End Property
    Public Property MaxPictureHeight As Integer
        Get
            If _Reg Is Nothing Then _Reg = New clsRegistry
            ' The stored text is converted with CInt, so a missing setting yields 0 via the
            ' default "0", while a non-numeric stored value makes CInt throw InvalidCastException.
            Return CInt(_Reg.Get34uAppSetting("MultiBaseCS", "Actions", "MaxPictureHeight", "0"))
        End Get
        Set(value As Integer)
            If _Reg Is Nothing Then _Reg = New clsRegistry
            ' Saved as text, which is the form the getter converts back with CInt.
            _Reg.Save34uAppSetting("MultiBaseCS", "Actions", "MaxPictureHeight", CStr(value))
        End Set
    End Property
    Public Property MaxPictureWidth As Integer
        Get
            If _Reg Is Nothing Then _Reg = New clsRegistry
            ' Same storage rule as MaxPictureHeight: default "0", converted with CInt.
            Return CInt(_Reg.Get34uAppSetting("MultiBaseCS", "Actions", "MaxPictureWidth", "0"))
        End Get
        Set(value As Integer)
            If _Reg Is Nothing Then _Reg = New clsRegistry
            _Reg.Save34uAppSetting("MultiBaseCS", "Actions", "MaxPictureWidth", CStr(value))
        End Set
    End Property
    Public ReadOnly Property URLBrowserPage As String
        Get
            ' Starts with the fallback so every path that skips or fails the lookup still returns
            ' a usable value.
            Dim Result As String = cBrowserURLMultiBaseCSBlog
            ' Stays URL_Server_Edition when the application type matches none of the cases below.
            Dim URef As clsEnums.URLsBrowserPage = clsEnums.URLsBrowserPage.URL_Server_Edition
            If _App IsNot Nothing Then
                ' Without an OLE DB connection no lookup is attempted and the fallback is
                ' returned.
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    ' Chooses the key by edition: Home and Professional map directly, and Server
                    ' maps to the BirdBase entry only for the BirdBase edition, otherwise to the
                    ' server entry.
                    Select Case _App.Version.AppType
                        Case clsEnums.eAppType.Home
                            URef = clsEnums.URLsBrowserPage.URL_Home_Edition
                        Case clsEnums.eAppType.Professional
                            URef = clsEnums.URLsBrowserPage.URL_Professional_Edition
                        Case clsEnums.eAppType.Server
                            Select Case _App.Version.AppEdition
                                Case clsEnums.eAppEdition.BirdBase
                                    URef = clsEnums.URLsBrowserPage.URL_BirdBase_Edition
                                Case Else
                                    URef = clsEnums.URLsBrowserPage.URL_Server_Edition
                            End Select
                    End Select
                    ' Any exception from the lookup is caught and ignored, leaving Result at the
                    ' fallback constant.
                    Try
                        ' Reads ItemValue from tblUserRefList for the row whose ID_URef equals the
                        ' integer value of the chosen enum; for example an enum value of 3 builds
                        ' the criterion "ID_URef = 3".
                        Result = CStr(Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                   "ItemValue",
                                                                   "tblUserRefList",
                                                                   "ID_URef = " & CInt(URef).ToString(),
                                                                   0,
                                                                   Nothing,
                                                                   True), ""))
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' Also covers a lookup that succeeded but returned an empty string.
            If Result = "" Then Result = cBrowserURLMultiBaseCSBlog
            Return Result
        End Get
    End Property
    Public Property Bundesland As eBundeslaender
        Get
            ' A stored 0 is reported as Deutschland, so callers never see 0 even after assigning
            ' it.
            If _Bundesland = 0 Then Return eBundeslaender.Deutschland Else Return _Bundesland
        End Get
        Set(value As eBundeslaender)
            ' The event fires only on a real change of the field; assigning 0 still counts as a
            ' change if Deutschland is not 0, even though the getter keeps returning Deutschland.
            If _Bundesland <> value Then
                _Bundesland = value
                RaiseEvent Bundesland_Changed()
            End If
        End Set
    End Property
    Public Property OSUserName As String
        Get
            ' Blank or whitespace-only counts as unset; if clsUserManagement also returns a blank
            ' name, the lookup is repeated on the next read.
            If _OSUserName.Trim = "" Then
                Dim UM As New clsUserManagement
                _OSUserName = UM.GetCurrentUserName()
            End If
            Return _OSUserName
        End Get
        Set(value As String)
            _OSUserName = value
        End Set
    End Property
    Public Property ComputerName As String
        Get
            ' Falls back to Environment.MachineName when unset or blank; assigning an empty string
            ' makes the next read return the machine name again.
            If _ComputerName.Trim = "" Then _ComputerName = Environment.MachineName
            Return _ComputerName
        End Get
        Set(value As String)
            _ComputerName = value
        End Set
    End Property
#End Region
#Region " Sub New "
    ''' <summary>
    ''' Only stores the application reference; _Reg and the lazy fields are filled later by the
    ''' members that need them.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        '*** ########################################################################
        '      Erzeugt die Instanz der Klasse
        ' *** ########################################################################
        ' ***   Geerbte Instanzen erzeugen
        ' ***   - Direktverweise auf Klassen zu denen dieses Objekt Verweise hat
        ' *** ########################################################################
        Me._App = Application
    End Sub
#End Region
#Region " ### Helper Functions ### "
    ' ############################################################################################
    ' Helper Functions  
    ' ############################################################################################
    Public Function ApplicationDataFolder(ByVal FolderName As String) As String
        ' ############################################################################
        '   Ermittelt den Pfad zu einem definierten Ordner im Anwendungsordner
        '   von MultiBaseCS
        '   Parameter:
        '       FolderName: Name des Ordners, der gesucht wird
        '                       "Sounds" / "Sprachen"
        ' ############################################################################
        Dim Result As String = ""
        If _Reg Is Nothing Then _Reg = New clsRegistry
        ' Result is always empty at this point; each block below tries one source and only runs
        ' while nothing valid has been found, so the first existing directory wins.
        If Result = "" Then
            ' The installation paths recorded under HKEY_LOCAL_MACHINE are tried in the order
            ' Professional, Server, Home; a path that does not exist as a directory is discarded.
            Result = _Reg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "SOFTWARE\melrevik GmbH\UpdateManager\MultiBaseCS 4 Professional", "Path", "")
            If Not Directory.Exists(Result) Then Result = ""
        End If
        If Result = "" Then
            Result = _Reg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "SOFTWARE\melrevik GmbH\UpdateManager\MultiBaseCS 4 Server", "Path", "")
            If Not Directory.Exists(Result) Then Result = ""
        End If
        If Result = "" Then
            Result = _Reg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "SOFTWARE\melrevik GmbH\UpdateManager\MultiBaseCS 4 Home", "Path", "")
            If Not Directory.Exists(Result) Then Result = ""
        End If
        If Result = "" Then
            ' Last resort is the fixed default installation folder, which is also discarded if it
            ' does not exist.
            Result = "C:\Program Files (x86)\melrevik GmbH\MultiBaseCS"
            If Not Directory.Exists(Result) Then Result = ""
        End If
        ' Returns an empty string when no installation folder was found, rather than a bare
        ' FolderName.
        If Result.Trim = "" Then
            Return ""
        Else
            ' FolderName is appended without checking that it exists: an installation path
            ' "D:\Apps\X" with FolderName "Sounds" yields "D:\Apps\X\Sounds".
            If Not (Result.EndsWith("\")) Then Result = Result & "\"
            Return Result & FolderName
        End If
    End Function
    Public Sub ShowHelp(ByVal HelpContext As clsEnums.eHelpContext, Optional ByVal Anker As String = "")
        ' ############################################################################
        '   Zeigt die Hilfedatei zu MultiBaseCS auf
        ' ############################################################################
        If HelpPathWeb = "" Then HelpPathWeb = cHelpPathWebServer
        ' Three page forms are built from the lowercased base: without an anchor, Allgemeines
        ' opens "index.html" and any other context opens "<context>.html"; with an anchor the
        ' result is "index.html?<context>.html#<anchor>", all lowercased.
        If Anker.Trim = "" Then
            'Siehe auch: https://learn.microsoft.com/de-de/dotnet/desktop/winforms/controls/how-to-display-html-help-in-a-windows-forms-application?view=netframeworkdesktop-4.8
            If HelpContext = clsEnums.eHelpContext.Allgemeines Then
                ' HelpContext names come from ToString of the enum, so renaming an enum member
                ' also changes the page name that is requested.
                Help.ShowHelp(DirectCast(MainWindow, Control), HelpPathWeb.ToLower & "index.html")
            Else
                Help.ShowHelp(DirectCast(MainWindow, Control), HelpPathWeb.ToLower & HelpContext.ToString.ToLower & ".html")
            End If
        Else
            ' Allgemeines is not special-cased here, so with an anchor it requests
            ' "index.html?allgemeines.html#<anchor>".
            Help.ShowHelp(DirectCast(MainWindow, Control), HelpPathWeb.ToLower & "index.html?" & HelpContext.ToString.ToLower & ".html#" & Anker.ToLower)
        End If
    End Sub
#End Region
End Class
