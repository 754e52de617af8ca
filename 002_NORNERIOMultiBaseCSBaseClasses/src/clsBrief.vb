' Represents one letter record of tblBriefe: it loads a row by its GUID, exposes the row's fields
' as properties, tracks edits in a dirty flag and writes them back with an INSERT or UPDATE,
' chosen by whether the row already exists. Setting GUID_Brief, or using the second constructor,
' calls ReadFromDatabase, which first clears every field except the GUID and then fills them from
' the matching row. The setters raise _HasChanges only when a value really differs, and Store
' skips all database work while that flag is False. The two SetPDFDocument methods store the
' record, write a PDF into a folder tree under the letters base folder with a name no existing
' file uses, record file, folder, print date and a one-line addressee, and then store again.
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components

Public Class clsBrief
#Region "Dimensions"
    ' ----------------------------------------------------
    ' Dimensions
    ' ----------------------------------------------------
    Private _App As clsApplication
    ''' <summary>
    ''' Created lazily by the Functions property on first use, from whatever _App holds at that
    ''' moment.
    ''' </summary>
    Private _Function As clsBirdBaseFunctions = Nothing

    Private _GUID_Brief As String = ""
    ''' <summary>
    ''' KeinBrief is the value ClearData restores, so a record without a loaded row reports this
    ''' type.
    ''' </summary>
    Private _ID_Brieftyp As clsEnums.eBrieftypen = clsEnums.eBrieftypen.KeinBrief
    Private _GUID_User As String = ""
    Private _GUID_Beobachter As String = ""
    Private _GUID_Daten As String = ""
    Private _GUID_Import As String = ""
    Private _FileName As String = ""
    Private _FolderName As String = ""
    Private _Adressat As String = ""
    Private _Aktenzeichen As String = ""
    Private _GUID_RingnummerAlias As String = ""

    ''' <summary>
    ''' Nullable: stays Nothing until a loaded row carries a print date or a PDF is written, and
    ''' Store passes it to FormatDate in both cases.
    ''' </summary>
    Private _Date_Druck As Date? = Nothing
    ''' <summary>
    ''' Dirty flag: raised by the setters, SetFileData and the PDF methods; cleared by ClearData,
    ''' SetData, a successful load and a Store that affected at least one row.
    ''' </summary>
    Private _HasChanges As Boolean = False
#End Region

#Region "Properties"
    ' ----------------------------------------------------
    ' Properties
    ' ----------------------------------------------------
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Function Is Nothing Then _Function = New clsBirdBaseFunctions(_App)
            Return _Function
        End Get
    End Property
    Public ReadOnly Property Brieftyp As String
        Get
            ' Looks up the display text of the letter type in the in-memory UserRefList data,
            ' keyed by the enum's integer value and always in German.
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CInt(ID_Brieftyp), clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property FilePath As String
        Get
            ' Joins base folder, FolderName and FileName, adding a backslash after each of the
            ' first two only when it is missing; e.g. base D:\Base, folder AZ\AB and file x.pdf
            ' give D:\Base\AZ\AB\x.pdf.
            Dim FullPath As New StringBuilder

            FullPath.Append(_App.System.BirdBase_BasisFolder_Briefe)
            If Not FullPath.ToString.EndsWith("\") Then
                FullPath.Append("\")
            End If
            FullPath.Append(FolderName)
            If Not FullPath.ToString.EndsWith("\") Then
                FullPath.Append("\")
            End If
            FullPath.Append(FileName)

            ' Returns an empty string instead of the path when the file is not on disk, so callers
            ' can test the result against "" before opening it.
            If System.IO.File.Exists(FullPath.ToString) Then Return FullPath.ToString Else Return ""

        End Get
    End Property

    Public Property ID_Brieftyp As clsEnums.eBrieftypen
        Get
            Return _ID_Brieftyp
        End Get
        Set(value As clsEnums.eBrieftypen)
            ' Assigning the current value again leaves the dirty flag untouched, so Store stays a
            ' no-op.
            If _ID_Brieftyp = value Then Exit Property
            _HasChanges = True
            _ID_Brieftyp = value
        End Set
    End Property

    Public ReadOnly Property AdressatText As String
        Get
            ' A stored addressee text wins; only when it is blank is the name looked up from the
            ' observer that GetGUIDBeobachterAdressat resolves.
            If Adressat.Trim <> "" Then
                Return Adressat.Trim
            Else
                If GUID_Empty(GUID_Beobachter) Then
                    Return ""
                Else
                    ' Each read builds a new observer object, so this property hits the database
                    ' every time the fallback is used.
                    Dim Beo As New clsBeobachter(_App, GUID_Beobachter_Adressat)
                    Return Beo.Beobachter_Name
                End If
            End If
        End Get
    End Property

    Public Property Adressat As String
        Get
            Return _Adressat
        End Get
        Set(value As String)
            ' Truncated to 255 characters before the comparison, so a longer value whose first 255
            ' characters equal the stored text counts as unchanged.
            If value.Length > 255 Then value = value.Substring(0, 255)

            If Is_Equal(value, _Adressat) Then Exit Property
            _HasChanges = True
            _Adressat = value
        End Set
    End Property

    Public Property Aktenzeichen As String
        Get
            Return _Aktenzeichen
        End Get
        Set(value As String)
            ' Same 255-character limit and truncate-then-compare order as Adressat.
            If value.Length > 255 Then value = value.Substring(0, 255)

            If Is_Equal(value, _Aktenzeichen) Then Exit Property
            _HasChanges = True
            _Aktenzeichen = value
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Replacing _App does not reset _Function, so a helper created earlier keeps working
            ' with the previous application object.
            _App = value
        End Set
    End Property
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property
    Public Property GUID_Beobachter As String
        Get
            ' The getter returns the standardized form, but the setter stores the value as given;
            ' GUID_Equal decides whether it counts as a change. The other GUID properties below
            ' follow the same pattern.
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            If GUID_Equal(value, _GUID_Beobachter) Then Exit Property
            _GUID_Beobachter = value
            _HasChanges = True
        End Set
    End Property
    Public Property GUID_RingnummerAlias As String
        Get
            Return FormatGUID_Std(_GUID_RingnummerAlias)
        End Get
        Set(value As String)
            If GUID_Equal(value, _GUID_RingnummerAlias) Then Exit Property
            _GUID_RingnummerAlias = value
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' These three computed properties query the database on every read; nothing is cached.
    ''' </summary>
    Public ReadOnly Property GUID_Beobachter_Adressat As String
        Get
            Return GetGUIDBeobachterAdressat()
        End Get
    End Property
    Public ReadOnly Property GUID_Beobachter_Daten As String
        Get
            Return GetGUIDBeobachterDaten()
        End Get
    End Property
    Public ReadOnly Property GUID_Beobachter_Beringung As String
        Get
            Return GetGUIDBeobachterBeringung()
        End Get
    End Property

    Public ReadOnly Property Alias_RingnummerText As String
        Get
            ' Reads ARNText from tblRingnummerAlias for the stored alias GUID, within the current
            ' transaction; an empty alias GUID returns "" without a query.
            If GUID_Empty(GUID_RingnummerAlias) Then Return "" Else Return _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ARNText", "tblRingnummerAlias", "GUID_RingnummerAlias=" & FormatGUID(_GUID_RingnummerAlias, _App.Database.OLEDBConnection, ","), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
        End Get
    End Property

    ''' <summary>
    ''' FileName and FolderName have no setters; they change only through SetFileData, SetData,
    ''' ReadFromDatabase and the two PDF methods.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            Return _FileName
        End Get
    End Property

    Public ReadOnly Property FolderName As String
        Get
            Return _FolderName
        End Get
    End Property


    Public Property GUID_Import As String
        Get
            Return FormatGUID_Std(_GUID_Import)
        End Get
        Set(value As String)
            If GUID_Equal(value, _GUID_Import) Then Exit Property
            _GUID_Import = value
            _HasChanges = True
        End Set
    End Property
    Public Property GUID_User As String
        Get
            Return FormatGUID_Std(_GUID_User)
        End Get
        Set(value As String)
            If GUID_Equal(value, _GUID_User) Then Exit Property
            _GUID_User = value
            _HasChanges = True
        End Set
    End Property
    Public Property GUID_Daten As String
        Get
            Return FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            If GUID_Equal(value, _GUID_Daten) Then Exit Property
            _GUID_Daten = value
            _HasChanges = True
        End Set
    End Property
    Public Property GUID_Brief As String
        Get
            Return FormatGUID_Std(_GUID_Brief)
        End Get
        Set(value As String)
            ' Assigning a GUID reloads the whole record at once and discards unsaved edits; an
            ' unknown GUID leaves the fields cleared but keeps the GUID, so a Store after later
            ' edits inserts a new row under it.
            _GUID_Brief = FormatGUID_Std(value)
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property Date_Druck As Date?
        Get
            Return _Date_Druck
        End Get
    End Property
#End Region

#Region "Constructor"
    ' ----------------------------------------------------
    ' Constructor
    ' ----------------------------------------------------
    Public Sub New(Application As clsApplication)
        ' Starts as a blank record with an empty _GUID_Brief; Store generates a GUID on the first
        ' save.
        _App = Application
        ClearData()
    End Sub
    Public Sub New(Application As clsApplication, GUID_Brief As String)
        _App = Application
        ' The GUID is standardized before the load, so the lookup and later Store calls use the
        ' same form.
        _GUID_Brief = FormatGUID_Std(GUID_Brief)
        ReadFromDatabase()
    End Sub
#End Region

#Region "Public members"
    ' ----------------------------------------------------
    ' Public members
    ' ----------------------------------------------------
    Public Sub SetFileData(FileName As String, FolderName As String, DateDruck As Date)
        ' Marks the record dirty unconditionally, even if the values are unchanged; nothing is
        ' written until Store is called.
        _FileName = FileName
        _FolderName = FolderName
        _Date_Druck = DateDruck
        _HasChanges = True
    End Sub
    Public Sub SetData(GUID_Brief As String, ID_Brieftyp As clsEnums.eBrieftypen, GUID_User As String, GUID_Beobachter As String, GUID_Daten As String, GUID_Import As String, Date_Druck As Date?, FileName As String, FolderName As String, Adressat As String, Aktenzeichen As String, GUID_RingnummerAlias As String)
        ' Copies the values exactly as passed, without standardizing GUIDs or truncating texts,
        ' and clears the dirty flag, so the object treats them as already persisted and a
        ' following Store does nothing until a property changes.
        _GUID_Brief = GUID_Brief
        _ID_Brieftyp = ID_Brieftyp
        _GUID_User = GUID_User
        _GUID_Import = GUID_Import
        _GUID_Daten = GUID_Daten
        _GUID_Beobachter = GUID_Beobachter
        _Date_Druck = Date_Druck
        _FileName = FileName
        _FolderName = FolderName
        _Aktenzeichen = Aktenzeichen
        _Adressat = Adressat
        _GUID_RingnummerAlias = GUID_RingnummerAlias

        _HasChanges = False
    End Sub
    Private Sub ReadFromDatabase()
        ' Clearing first means that every early exit below leaves a blank record that still
        ' carries the requested GUID.
        ClearData()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_Brief = "" Then Exit Sub
        Dim DS As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBriefe WHERE GUID_Brief=" & FormatGUID(_GUID_Brief, _App.Database.OLEDBConnection, ","), _App.Database.CommandTimeOut, , _App.Database.OLEDBTransaction)
        If DS Is Nothing Then
            ClearData()
        Else
            If DS.Tables(0).Rows.Count = 0 Then
                ClearData()
            Else
                ' Only the first row is read, and the stored GUID is replaced by the standardized
                ' value from the database.
                With DS.Tables(0).Rows(0)
                    _GUID_Brief = FormatGUID_Std(NZ(.Item("GUID_Brief"), "").ToString)
                    _ID_Brieftyp = NZ(.Item("ID_Brieftyp"), 0)
                    _FileName = NZ(.Item("FileName"), "")
                    _FolderName = NZ(.Item("FolderName"), "")
                    _Adressat = NZ(.Item("Adressat"), "")
                    _Aktenzeichen = NZ(.Item("Aktenzeichen"), "")
                    _GUID_RingnummerAlias = FormatGUID_Std(NZ(.Item("GUID_RingnummerAlias"), "").ToString)

                    _GUID_User = FormatGUID_Std(NZ(.Item("GUID_User"), "").ToString)
                    _GUID_Daten = FormatGUID_Std(NZ(.Item("GUID_Daten"), "").ToString)
                    _GUID_Import = FormatGUID_Std(NZ(.Item("GUID_Import"), "").ToString)
                    _GUID_Beobachter = FormatGUID_Std(NZ(.Item("GUID_Beobachter"), "").ToString)

                    _Date_Druck = DBValueToNullableDate(DS.Tables(0).Rows(0).Item("Date_Druck"))
                    ' Fresh data from the database is by definition not dirty.
                    _HasChanges = False
                End With
            End If
        End If
    End Sub

    Public Function Store() As Boolean
        Dim SQL As New StringBuilder

        ' Without a connection Store fails before anything else happens, including GUID
        ' generation.
        If _App.Database.OLEDBConnection Is Nothing Then Return False
        ' An unchanged record reports success without touching the database, so a freshly loaded
        ' or SetData-filled object always stores as True.
        If Not _HasChanges Then Return True

        ' A new record gets its GUID only here, so GUID_Brief reads empty until the first
        ' successful path through Store.
        If _GUID_Brief = "" Then _GUID_Brief = FormatGUID_Std(Guid.NewGuid.ToString)
        ' A missing user falls back to the currently logged-in application user.
        If _GUID_User = "" Then _GUID_User = _App.User.GUID_User

        Dim AktDate As String = FormatDate(Now, _App.Database.OLEDBConnection)

        ' Counts rows with this GUID to pick INSERT when none exist and UPDATE otherwise; the
        ' INSERT lists twelve columns and the UPDATE writes the eleven non-key ones.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBriefe", "GUID_Brief=" & FormatGUID(_GUID_Brief, _App.Database.OLEDBConnection, ","), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
            SQL.Append("INSERT INTO tblBriefe (")
            SQL.Append("GUID_Brief,ID_Brieftyp,")
            SQL.Append("GUID_User,GUID_Beobachter,GUID_Daten,GUID_Import,GUID_RingnummerAlias,")
            SQL.Append("Date_Druck,FileName,FolderName,Adressat,Aktenzeichen")
            SQL.Append(") VALUES (")
            ' Values must follow the column order above: GUID_Brief, type, user, observer, data,
            ' import, alias, print date, file, folder, Adressat, Aktenzeichen.
            SQL.Append(FormatGUID(_GUID_Brief, _App.Database.OLEDBConnection, ",") & "," & FormatValue(CInt(ID_Brieftyp)) & ",")
            SQL.Append(FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",") & "," & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",") & ",")
            SQL.Append(FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",") & "," & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",") & ",")
            SQL.Append(FormatGUID(_GUID_RingnummerAlias, _App.Database.OLEDBConnection, ",") & "," & FormatDate(_Date_Druck, _App.Database.OLEDBConnection) & ",")
            SQL.Append(FormatValue(_FileName) & "," & FormatValue(_FolderName) & ",")
            SQL.Append(FormatValue(_Adressat) & "," & FormatValue(_Aktenzeichen))
            SQL.Append(")")
            _App.NetObjects.Query.InitQuery(SQL.ToString)
        Else
            SQL.Append("UPDATE tblBriefe SET ")
            SQL.Append("ID_Brieftyp=" & FormatValue(CInt(ID_Brieftyp)) & ",GUID_User=" & FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",") & ",")
            SQL.Append("GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",") & ",GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",") & ",")
            SQL.Append("GUID_Import=" & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",") & ",GUID_RingnummerAlias=" & FormatGUID(_GUID_RingnummerAlias, _App.Database.OLEDBConnection, ",") & ",")
            SQL.Append("Date_Druck=" & FormatDate(_Date_Druck, _App.Database.OLEDBConnection) & ",FileName=" & FormatValue(_FileName) & ",FolderName=" & FormatValue(_FolderName) & ",")
            SQL.Append("Adressat=" & FormatValue(_Adressat) & ",Aktenzeichen=" & FormatValue(_Aktenzeichen))
            SQL.Append(" WHERE GUID_Brief=" & FormatGUID(_GUID_Brief, _App.Database.OLEDBConnection, ","))
            _App.NetObjects.Query.InitQuery(SQL.ToString)
        End If

        ' Success means at least one affected row; with zero rows the flag stays raised, so the
        ' next Store tries the same statement again.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            _HasChanges = False
            Return True
        Else
            Return False
        End If
    End Function
    Private Function GetGUIDBeobachterBeringung() As String
        ' Passes GUID_Daten to the helper as is; no empty check is made here, unlike the two
        ' sibling lookups.
        Return Functions.GetGUID_BeobachterFromRing(GUID_Daten)
    End Function
    Private Function GetGUIDBeobachterDaten() As String
        'wird derzeit nicht benötigt

        If GUID_Empty(GUID_Daten) Then Return ""

        ' Reads the observer GUID of the linked tblDaten row and returns it standardized.
        Dim GUID_Daten_Beobachter As String = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ","), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString
        Return FormatGUID_Std(GUID_Daten_Beobachter)
    End Function
    Private Function GetGUIDBeobachterAdressat() As String
        Dim SQL As New StringBuilder
        If GUID_Empty(GUID_Beobachter) Then Return ""
        ' Reads the observer's ID_Adressierung and ID_Personentyp; the helper then decides from
        ' those two IDs which observer GUID the letter is addressed to.
        SQL.Append("SELECT ID_Adressierung AS ID_Adressierung, ID_Personentyp AS ID_Personentyp FROM tblBeobachter ")
        SQL.Append("WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ","))

        Dim DS As DataSet = _App.Database.GetDataset(SQL.ToString)

        ' No dataset or no observer row both yield "", which AdressatText and other callers treat
        ' as "no addressee".
        If DS Is Nothing Then
            Return ""
        Else
            If DS.Tables(0).Rows.Count = 0 Then
                Return ""
            Else
                Return Functions.GetGUID_Beobachter_Adressat(GUID_Beobachter, NZ(DS.Tables(0).Rows(0).Item("ID_Personentyp"), 0), NZ(DS.Tables(0).Rows(0).Item("ID_Adressierung"), 0))
            End If
        End If

    End Function
    Private Sub ClearData()
        ' ------------------------------------------------------------------------------------------------------------------------
        ' Löschen aller Werte (nicht aber von GUID_Brief)
        ' ------------------------------------------------------------------------------------------------------------------------
        _ID_Brieftyp = clsEnums.eBrieftypen.KeinBrief
        _GUID_User = ""
        _GUID_Import = ""
        _GUID_Daten = ""
        _GUID_Beobachter = ""

        _Date_Druck = Nothing
        _FileName = ""
        _FolderName = ""
        _Adressat = ""
        _Aktenzeichen = ""
        _GUID_RingnummerAlias = ""

        ' A cleared record is not dirty, so Store will not write a blank row unless something is
        ' set afterwards.
        _HasChanges = False
    End Sub

    Public Function SetPDFDocument_Brief(PDF_Base64 As String, FolderPraefix As String, FolderJahr As String, Aktenzeichen As String, AnschriftText As String, Anrede As String, HasLebensgeschichte As Boolean) As Boolean
        Dim FileName As String = ""
        Dim StoragePath As String = ""
        Dim SubFolder As String = ""
        Dim FileNumber As Integer
        Dim PDFFileName As String
        Dim SQL As New StringBuilder
        Dim Beo As clsBeobachter
        Dim FBF As New NORNERIO.Standard.BaseClasses.clsFileFunctions


        ' Stores first so the record has a GUID and a row before any file is written; a failed
        ' store aborts without creating a file.
        If Not Store() Then Return False

        StoragePath = _App.System.BirdBase_BasisFolder_Briefe
        ' Creates the folder when missing and gives up if it still does not exist afterwards; each
        ' subfolder below is handled the same way.
        If Not System.IO.Directory.Exists(StoragePath) Then System.IO.Directory.CreateDirectory(StoragePath)
        If Not System.IO.Directory.Exists(StoragePath) Then Return False
        If Not StoragePath.EndsWith("\") Then StoragePath = StoragePath & "\"

        ' With no prefix and an Aktenzeichen of at least two characters, the prefix becomes AZ
        ' plus its first two characters; e.g. Aktenzeichen AB1234 gives AZ\AB.
        If (FolderPraefix.Trim = "" And Aktenzeichen.Length > 1) Then
            If Not System.IO.Directory.Exists(StoragePath & "AZ") Then System.IO.Directory.CreateDirectory(StoragePath & "AZ")
            If Not System.IO.Directory.Exists(StoragePath & "AZ") Then Return False
            FolderPraefix = "AZ\" & Aktenzeichen.Substring(0, 2)
        End If

        If FolderPraefix.Trim <> "" Then
            SubFolder = FolderPraefix
            If Not System.IO.Directory.Exists(StoragePath & SubFolder) Then System.IO.Directory.CreateDirectory(StoragePath & SubFolder)
            If Not System.IO.Directory.Exists(StoragePath & SubFolder) Then Return False
            If Not SubFolder.EndsWith("\") Then SubFolder = SubFolder & "\"
        End If

        If FolderJahr.Trim <> "" Then
            ' The year folder nests under the prefix folder; e.g. prefix AZ\AB and FolderJahr J
            ' give SubFolder AZ\AB\J\, and with no prefix just J\.
            SubFolder = SubFolder & FolderJahr
            If Not System.IO.Directory.Exists(StoragePath & SubFolder) Then System.IO.Directory.CreateDirectory(StoragePath & SubFolder)
            If Not System.IO.Directory.Exists(StoragePath & SubFolder) Then Return False
            If Not SubFolder.EndsWith("\") Then SubFolder = SubFolder & "\"
        End If

        Dim BeringerCode As String = ""
        'Falls Druck Ringbestandsmeldung, BeringerCode des Beobachters verwenden
        If _ID_Brieftyp = clsEnums.eBrieftypen.Ringbestandsmeldung Then
            Beo = New clsBeobachter(_App, GUID_Beobachter)
            BeringerCode = Beo.Code_Beringer
        End If
        ' The base name comes from the helper using the Aktenzeichen, the ring number text derived
        ' from it, the code and the letter type; the import file name argument is empty here.
        FileName = Functions.GetPDFFileName(Aktenzeichen, Functions.GetRingnummerTextFromAktenzeichen(Aktenzeichen), BeringerCode, "", _ID_Brieftyp)
        PDFFileName = FileName & ".pdf"

        'falls Datei schon vorhanden, laufende Nummer anhängen
        If System.IO.File.Exists(StoragePath & SubFolder & PDFFileName) Then
            ' Numbering starts at 2 and counts up until a free name is found; e.g. if X.pdf and
            ' X_2.pdf exist, the file becomes X_3.pdf.
            FileNumber = 2
            Do
                PDFFileName = FileName & "_" & FileNumber & ".pdf"
                If Not System.IO.File.Exists(StoragePath & SubFolder & PDFFileName) Then Exit Do
                FileNumber = FileNumber + 1
            Loop
        End If
        FileName = PDFFileName

        ' The Base64 text is decoded straight into the final path; the record is updated only
        ' after the write call.
        FBF.Base64ToFile(PDF_Base64, StoragePath & SubFolder & FileName)


        _FileName = FileName
        ' The folder is stored relative to the base folder and with a trailing backslash, which is
        ' how FilePath rebuilds the full path.
        _FolderName = SubFolder

        _Date_Druck = Now
        _Aktenzeichen = Aktenzeichen
        _Adressat = AnschriftText
        ' Flattens the address into one line: "\par " and CRLF become ", ", doubled separators
        ' collapse, stray CR and LF are dropped, and the salutation joins the next line; e.g.
        ' "Herrn\par A\par B" with Anrede "Herrn" becomes "Herrn A, B".
        _Adressat = _Adressat.Replace("\par ", ", ")
        _Adressat = _Adressat.Replace(", , ", ", ")
        _Adressat = _Adressat.Replace(vbCrLf, ", ")
        _Adressat = _Adressat.Replace(vbCr, "")
        _Adressat = _Adressat.Replace(vbLf, "")
        If Not String.IsNullOrEmpty(Anrede) Then _Adressat = _Adressat.Replace(Anrede & ", ", Anrede & " ")
        _Adressat = _Adressat.Trim
        _HasChanges = True
        ' The return value is fixed by this second Store; the follow-up dialog below cannot change
        ' it.
        SetPDFDocument_Brief = Store()

        'bei einer Fundbestäigung wird die Möglichkeit geboten zu prüfen, ob weitere Fundbestätigungen zum exakten gleichen Ring vorhanden sind 
        'und somit auch eine Fundbestätigung mit Lebensgeschichte aber ohne Druckdatum benötigen
        'in diesem Fall, wird dem Benutzer angeboten, die Lebensgeschichte als ebenfalls gedruckt zu behandeln
        Select Case _ID_Brieftyp
            Case clsEnums.eBrieftypen.Fundbestaetigung
                ' The search for other letters runs only for a Fundbestaetigung printed with a
                ' life history.
                If HasLebensgeschichte = False Then Exit Select
                SQL.Clear()
                SQL.Append("SELECT GUID_Brief AS GUID_Brief FROM tblBriefe ")
                SQL.Append("INNER JOIN tblDaten ON tblBriefe.GUID_Daten = tblDaten.GUID_Daten ")
                ' Finds unprinted letters of the same type whose data row has the same ring number
                ' text as this letter's data row and whose observer equals that data row's
                ' observer.
                SQL.Append("WHERE tblBriefe.Date_Druck IS NULL AND tblBriefe.ID_Brieftyp=" & CInt(_ID_Brieftyp) & " ")
                SQL.Append("AND tblDaten.RingnummerText IN (SELECT RingnummerText FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",") & ") ")
                SQL.Append("AND tblBriefe.GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",") & ") ")
                Dim DS As DataSet = _App.Database.GetDataset(SQL.ToString)
                If DS Is Nothing Then Exit Select
                If DS.Tables(0).Rows.Count = 0 Then Exit Select

                ' Both branches do the same work; they differ only in the singular or plural
                ' wording of the question.
                Select Case DS.Tables(0).Rows.Count
                    Case 1
                        If MessageBox.Show("Es ist noch 1 druckpflichtiges Dokument vorhanden, dessen Druckpflicht durch den Druck dieses Dokumentes ebenfalls erledigt werden kann." & vbNewLine & vbNewLine & "Möchten Sie die Druckpflicht für dieses Dokument ebenfalls auf erledigt setzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            For Each DR As DataRow In DS.Tables(0).Rows
                                ' Each confirmed letter is pointed at this same PDF file and
                                ' folder instead of getting its own copy.
                                StoreToOtherBrief(NZ(DR.Item("GUID_Brief"), "").ToString, FileName, SubFolder, Aktenzeichen, _Adressat)
                            Next
                        End If
                    Case Else
                        If MessageBox.Show("Es sind noch " & DS.Tables(0).Rows.Count & " druckpflichtige Dokumente vorhanden, deren Druckpflicht durch den Druck dieses Dokumentes ebenfalls erledigt werden kann." & vbNewLine & vbNewLine & "Möchten Sie die Druckpflicht für diese Dokumente ebenfalls auf erledigt setzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            For Each DR As DataRow In DS.Tables(0).Rows
                                StoreToOtherBrief(NZ(DR.Item("GUID_Brief"), "").ToString, FileName, SubFolder, Aktenzeichen, _Adressat)
                            Next
                        End If
                End Select
        End Select
    End Function


    ''' <summary>
    ''' Opens the other letter by its GUID, gives it this letter's file, folder, Aktenzeichen and
    ''' Adressat with the current time as print date, and stores it.
    ''' </summary>
    Private Function StoreToOtherBrief(GUID_Brief As String, FileName As String, FolderName As String, Aktenzeichen As String, Adressat As String) As Boolean
        ' ------------------------------------------------------------------------------------------------------------------------
        ' Speichern eines anderen Briefes, der entweder die Lebensgeschichte enthält
        ' ------------------------------------------------------------------------------------------------------------------------
        Dim Brief As New clsBrief(_App, GUID_Brief)

        Brief.SetFileData(FileName, FolderName, Now)
        Brief.Aktenzeichen = Aktenzeichen
        Brief.Adressat = Adressat
        ' The result of Store is not checked, so this method returns True even if the other letter
        ' could not be written.
        Brief.Store()
        Return True
    End Function

    ''' <summary>
    ''' Same folder, naming and addressee steps as SetPDFDocument_Brief, but the file comes from a
    ''' PDF document object and the name from the import file name.
    ''' </summary>
    Public Function SetPDFDocument_Import(PDFDocument As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument, FolderPraefix As String, FolderJahr As String, Aktenzeichen As String, ImportFileName As String) As Boolean
        Dim FileName As String = ""
        Dim StoragePath As String = ""
        Dim SubFolder As String = ""
        Dim FileNumber As Integer
        Dim PDFFileName As String
        Dim SQL As New StringBuilder
        Dim Beo As clsBeobachter
        Dim BeringerCode As String = ""
        If Not Store() Then Return False
        ' After storing, a letter that already has a file name is rejected with False, so an
        ' existing import file is never replaced.
        If Me.FileName.Trim <> "" Then Return False

        StoragePath = _App.System.BirdBase_BasisFolder_Briefe
        If Not System.IO.Directory.Exists(StoragePath) Then System.IO.Directory.CreateDirectory(StoragePath)
        If Not System.IO.Directory.Exists(StoragePath) Then Return False
        If Not StoragePath.EndsWith("\") Then StoragePath = StoragePath & "\"

        ' Same AZ prefix rule as in SetPDFDocument_Brief: at least two Aktenzeichen characters and
        ' an empty prefix are required.
        If (FolderPraefix.Trim = "" And Aktenzeichen.Length > 1) Then
            If Not System.IO.Directory.Exists(StoragePath & "AZ") Then System.IO.Directory.CreateDirectory(StoragePath & "AZ")
            If Not System.IO.Directory.Exists(StoragePath & "AZ") Then Return False
            FolderPraefix = "AZ\" & Aktenzeichen.Substring(0, 2)
        End If

        If FolderPraefix.Trim <> "" Then
            SubFolder = FolderPraefix
            If Not System.IO.Directory.Exists(StoragePath & SubFolder) Then System.IO.Directory.CreateDirectory(StoragePath & SubFolder)
            If Not System.IO.Directory.Exists(StoragePath & SubFolder) Then Return False
            If Not SubFolder.EndsWith("\") Then SubFolder = SubFolder & "\"
        End If

        If FolderJahr.Trim <> "" Then
            SubFolder = SubFolder & FolderJahr
            If Not System.IO.Directory.Exists(StoragePath & SubFolder) Then System.IO.Directory.CreateDirectory(StoragePath & SubFolder)
            If Not System.IO.Directory.Exists(StoragePath & SubFolder) Then Return False
            If Not SubFolder.EndsWith("\") Then SubFolder = SubFolder & "\"
        End If

        'Falls Druck Ringbestandsmeldung, BeringerCode des Beobachters verwenden
        Select Case _ID_Brieftyp
            Case clsEnums.eBrieftypen.Ringbestandsmeldung
                Beo = New clsBeobachter(_App, GUID_Beobachter)
                BeringerCode = Beo.Code_Beringer
        End Select

        ' Unlike the letter variant, no ring number text is derived; the import file name is
        ' passed to the helper instead.
        FileName = Functions.GetPDFFileName(Aktenzeichen, "", BeringerCode, ImportFileName, _ID_Brieftyp)
        PDFFileName = FileName & ".pdf"

        'falls Datei schon vorhanden, laufende Nummer anhängen
        If System.IO.File.Exists(StoragePath & SubFolder & PDFFileName) Then
            FileNumber = 2
            Do
                PDFFileName = FileName & "_" & FileNumber & ".pdf"
                If Not System.IO.File.Exists(StoragePath & SubFolder & PDFFileName) Then Exit Do
                FileNumber = FileNumber + 1
            Loop
        End If
        FileName = PDFFileName

        ' The document is saved through its own Save method rather than decoded from Base64.
        PDFDocument.PDFDocument.Save(StoragePath & SubFolder & FileName)


        _FileName = FileName
        _FolderName = SubFolder

        _Date_Druck = Now
        _Aktenzeichen = Aktenzeichen
        ' The addressee comes from the letterhead's address block and goes through the same
        ' one-line flattening as in SetPDFDocument_Brief.
        _Adressat = PDFDocument.Briefkopf.Anschrift.AnschriftText
        _Adressat = _Adressat.Replace("\par ", ", ")
        _Adressat = _Adressat.Replace(", , ", ", ")
        _Adressat = _Adressat.Replace(vbCrLf, ", ")
        _Adressat = _Adressat.Replace(vbCr, "")
        _Adressat = _Adressat.Replace(vbLf, "")
        If Not String.IsNullOrEmpty(PDFDocument.Briefkopf.Anschrift.Anrede) Then _Adressat = _Adressat.Replace(PDFDocument.Briefkopf.Anschrift.Anrede & ", ", PDFDocument.Briefkopf.Anschrift.Anrede & " ")
        _Adressat = _Adressat.Trim
        _HasChanges = True
        ' The result of this final Store is the method's result; no search for related letters
        ' follows here.
        SetPDFDocument_Import = Store()
    End Function
#End Region


End Class
