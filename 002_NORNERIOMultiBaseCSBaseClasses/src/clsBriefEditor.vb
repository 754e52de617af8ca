' Turns a chosen addressee, the records of one bird ring and a set of caller-set flags into a
' finished PDF letter or list. GetPDFDocument picks margins by letter type and calls SetIniDaten
' to load fonts, logo, sender texts, greeting and the address block from the letter INI file. It
' then draws the body: visible text blocks whose "#Name#" placeholders UpdateContent fills from
' the addressee and the records, EURING codes, map links, the greeting, and optionally the life
' history and a summary. Stock lists and the import control list take their own branches, which
' build Syncfusion grids from DataTables. The fonts, greeting and note heading that SetIniDaten
' writes are read later in the same call, so every property must be set before GetPDFDocument
' runs.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Drawing
Imports System.Text
Imports System.IO

''' <summary>
''' Builds the letters and lists of the ringing office as PDF documents. Set the addressee through
''' GUID_Beobachter, the records, the GUIDs and the Insert flags, then call GetPDFDocument.
''' </summary>
Public Class clsBriefEditor

#Region "Private Fields"

    ''' <summary>
    ''' Application context passed to the constructor. Database lookups, INI reads, options, species
    ''' data and the GIS helper all go through it. The constructor reads _App.System at once, so a
    ''' Nothing application fails right there.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Backing field of the Functions property. It stays Nothing until that property is first read
    ''' and then holds the helper built with the application of that moment.
    ''' </summary>
    Private _Func As clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' Records of one ring, set by the caller. UpdateContent checks it for Nothing and empties its
    ''' tags in that case. The life history, legend and summary methods read it without a check, so
    ''' they require it to be set.
    ''' </summary>
    Private _Beobachtungen As clsBirdBaseBeobachtungen = Nothing
    ''' <summary>
    ''' Overwritten on every read of Adressat with a freshly loaded observer, so it holds the last
    ''' loaded addressee rather than a cache that later reads reuse.
    ''' </summary>
    Private _Adressat As clsBeobachter = Nothing

    ''' <summary>
    ''' Adds the life history after the greeting in letters, or as the whole body for KeinBrief. For
    ''' KeinBrief it also selects the 20-point margin set in GetPDFDocument.
    ''' </summary>
    Private _InsertLebensgeschichte As Boolean = False
    ''' <summary>
    ''' Adds the summary table of the record named by GUID_Daten. It is drawn after the greeting, or
    ''' after the life history when both are on.
    ''' </summary>
    Private _InsertZusammenfassung As Boolean = False
    ''' <summary>
    ''' Copied unchanged to the document's AddKorrektur marker at the end of GetPDFDocument. The
    ''' reminder, draft and deletion flags below work the same way, each feeding one document
    ''' marker.
    ''' </summary>
    Private _InsertKorrekur As Boolean = False
    Private _InsertErinnerung As Boolean = False
    Private _InsertEntwurf As Boolean = False
    Private _InsertLoeschung As Boolean = False
    ''' <summary>
    ''' Adds map links for the ringing and the Wiederfund record. Only three ringer letter types
    ''' print them; every other type ignores the flag.
    ''' </summary>
    Private _InsertPointLink As Boolean = False
    ''' <summary>
    ''' Lets the EURING code lines appear in a letter even when the addressee is not of the centre
    ''' person type. Only the listed centre letter types print them in either case.
    ''' </summary>
    Private _InsertEuringCode As Boolean = False

    ''' <summary>
    ''' When set and the addressee has a non-blank alternative address, SetIniDaten writes that text
    ''' into the salutation field instead of filling the structured address fields.
    ''' </summary>
    Private _UseAlternativAdress As Boolean = False

    ''' <summary>
    ''' Free-text note. Letters print it bold and red after the text blocks; lists print it regular
    ''' and black after their tables, in both cases under HinweisHeader.
    ''' </summary>
    Private _Hinweis As String = ""
    ''' <summary>
    ''' Heading for the note in the letter language, read from the INI file by SetIniDaten. It stays
    ''' empty until that method has run with an existing INI file.
    ''' </summary>
    Private _HinweisHeader As String = ""
    ''' <summary>
    ''' Greeting line in the letter language, loaded by SetIniDaten and drawn after the body of
    ''' every letter type.
    ''' </summary>
    Private _Grusszeile As String = ""

    ''' <summary>
    ''' GUID of the record the letter is about. UpdateContent, the map links and the summary use it
    ''' to pick either the ringing record or the matching Wiederfund record.
    ''' </summary>
    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' EURING record of the ringing as text, set by the caller. It is printed as the "Rec 0" line
    ''' and also fills both spellings of the EURING ringing tag.
    ''' </summary>
    Private _Euring_Beringung As String = ""
    ''' <summary>
    ''' EURING record of the Wiederfund as text. It is printed as the "Rec 1" line and fills both
    ''' spellings of the EURING Wiederfund tag.
    ''' </summary>
    Private _Euring_Wiederfund As String = ""
    ''' <summary>
    ''' Observer GUID. Through GetGUID_Beobachter_Adressat it decides who the addressee is; the
    ''' stock list and the control list also load the observer directly from it.
    ''' </summary>
    Private _GUID_Beobachter As String = ""
    ''' <summary>
    ''' Import whose file name appears in the control list's selection line and whose observer is
    ''' compared with each item's observer.
    ''' </summary>
    Private _GUID_Import As String = ""
    ''' <summary>
    ''' When not empty, the ring alias supplies the ring text and the centre for the Wiederfund ring
    ''' tags instead of the record itself.
    ''' </summary>
    Private _GUID_RingnummerAlias As String = ""

    ''' <summary>
    ''' Ring series for the stock list. They are used only when GUID_Beobachter is empty, because
    ''' the observer branch is tried first.
    ''' </summary>
    Private _Ringserien As New List(Of String)

    ''' <summary>
    ''' Control list entries. The keys serve only to read the entries in enumeration order, and each
    ''' entry becomes five rows of the control list table.
    ''' </summary>
    Private _Kontrollliste_Items As Dictionary(Of String, clsKontrolllisteItem)
    ''' <summary>
    ''' Chooses between the ringing and the Wiederfund form of the control list: the title, the
    ''' selection text, the last info row and the contents and header of column 10.
    ''' </summary>
    Private _Kontrollliste_Fundtyp As clsEnums.eFundTyp = clsEnums.eFundTyp.Beringung
    ''' <summary>
    ''' Printed unchanged as the value of the "Vorgangsnummern:" row in the control list's info
    ''' table.
    ''' </summary>
    Private _Kontrollliste_Aktenzeichen As String = ""


    ''' <summary>
    ''' DataTable behind the control list grid. It lives in a field so a later call can dispose it
    ''' before building a new one.
    ''' </summary>
    Private _DataTableKontrollliste As DataTable = Nothing

    ''' <summary>
    ''' Sender place that starts the place-and-date line. SetIniDaten overwrites it whenever the INI
    ''' file exists, even with an empty value.
    ''' </summary>
    Private _Ort_Absender As String = ""

    ''' <summary>
    ''' General font for body text, tables, legends and notes. Its colour also serves for every
    ''' table brush and rule drawn with Font.FontColor, and its size comes from the "Allgemein" INI
    ''' section.
    ''' </summary>
    Private _Font As New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
    ''' <summary>
    ''' Font of the sender line in the letterhead. It is handed to the letterhead only for letter
    ''' types with an address.
    ''' </summary>
    Private _Font_Absender As New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
    ''' <summary>
    ''' Font of the address block, sized from the "Anschrift" INI section.
    ''' </summary>
    Private _Font_Anschrift As New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
    ''' <summary>
    ''' Font of the place-and-date line. Unlike the first three fonts, it keeps the PDFFont default
    ''' colour, because the constructor leaves it alone.
    ''' </summary>
    Private _Font_OrtDatum As New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
    ''' <summary>
    ''' Font of the subject line. Like the place-and-date font it keeps the PDFFont default colour.
    ''' </summary>
    Private _Font_Betreff As New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont

#End Region  ' Private Fields

#Region "Construktor"

    ''' <summary>
    ''' Only the general, sender and address fonts take the configured text colour here; the subject
    ''' and place/date fonts keep the PDFFont default.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        _App = Application


        ' Colours are set only here. SetIniDaten later changes files and sizes but never colours,
        ' so a font assigned through a property keeps whatever colour it carries.
        _Font.FontColor = _App.System.BirdBase_PDF_TextColor

        _Font_Absender.FontColor = _App.System.BirdBase_PDF_TextColor
        _Font_Anschrift.FontColor = _App.System.BirdBase_PDF_TextColor

    End Sub

#End Region  ' Construktor

#Region "Public Properties"

    ''' <summary>
    ''' Read by SetIniDaten each time the address block is filled, so it must be set before
    ''' GetPDFDocument.
    ''' </summary>
    Public Property UseAlternativAdress As Boolean
        Get
            Return _UseAlternativAdress
        End Get
        Set(value As Boolean)
            _UseAlternativAdress = value
        End Set
    End Property
    ''' <summary>
    ''' Case number text shown in the control list header. It is not checked or formatted.
    ''' </summary>
    Public Property Kontrollliste_Aktenzeichen As String
        Get
            Return _Kontrollliste_Aktenzeichen
        End Get
        Set(value As String)
            _Kontrollliste_Aktenzeichen = value
        End Set
    End Property

    ''' <summary>
    ''' Decides the ringing or Wiederfund layout of the control list; the default is the ringing
    ''' form.
    ''' </summary>
    Public Property Kontrollliste_Fundtyp As clsEnums.eFundTyp
        Get
            Return _Kontrollliste_Fundtyp
        End Get
        Set(value As clsEnums.eFundTyp)
            _Kontrollliste_Fundtyp = value
        End Set
    End Property

    ''' <summary>
    ''' Swapping this font replaces both the text font and the colour used for all tables, rules and
    ''' legend lines, since those read Font.FontColor.
    ''' </summary>
    Public Property Font As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
        Get
            Return _Font
        End Get
        Set(value As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont)
            _Font = value
        End Set
    End Property

    ''' <summary>
    ''' Subject font handed to the letterhead in letter types; SetIniDaten sets its size from the
    ''' "Betreff" section.
    ''' </summary>
    Public Property Font_Betreff As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
        Get
            Return _Font_Betreff
        End Get
        Set(value As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont)
            _Font_Betreff = value
        End Set
    End Property

    ''' <summary>
    ''' Place-and-date font handed to the letterhead; its size comes from the "AbsenderOrt" section.
    ''' </summary>
    Public Property Font_OrtDatum As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
        Get
            Return _Font_OrtDatum
        End Get
        Set(value As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont)
            _Font_OrtDatum = value
        End Set
    End Property

    ''' <summary>
    ''' Sender font handed to the letterhead; its default INI size is 8 rather than 10.
    ''' </summary>
    Public Property Font_Absender As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
        Get
            Return _Font_Absender
        End Get
        Set(value As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont)
            _Font_Absender = value
        End Set
    End Property

    ''' <summary>
    ''' Address font handed to the letterhead together with the other three.
    ''' </summary>
    Public Property Font_Anschrift As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
        Get
            Return _Font_Anschrift
        End Get
        Set(value As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont)
            _Font_Anschrift = value
        End Set
    End Property

    ''' <summary>
    ''' Written by SetIniDaten from the INI file and read by GetPDFDocument to build the date line,
    ''' so a value set by the caller is replaced once the INI file exists.
    ''' </summary>
    Public Property Ort_Absender As String
        Get
            Return _Ort_Absender
        End Get
        Set(value As String)
            _Ort_Absender = value
        End Set
    End Property

    ''' <summary>
    ''' Read once in GetPDFDocument; it switches the code lines on for any addressee type.
    ''' </summary>
    Public Property InsertEuringCode As Boolean
        Get
            Return _InsertEuringCode
        End Get
        Set(value As Boolean)
            _InsertEuringCode = value
        End Set
    End Property

    ''' <summary>
    ''' Also read when choosing margins for KeinBrief, so it changes page layout as well as content.
    ''' </summary>
    Public Property InsertLebensgeschichte As Boolean
        Get
            Return _InsertLebensgeschichte
        End Get
        Set(value As Boolean)
            _InsertLebensgeschichte = value
        End Set
    End Property

    ''' <summary>
    ''' Read inside UpdateContent only when one of the Wiederfund ring tags is present.
    ''' </summary>
    Public Property GUID_RingnummerAlias As String
        Get
            Return _GUID_RingnummerAlias
        End Get
        Set(value As String)
            _GUID_RingnummerAlias = value
        End Set
    End Property

    ''' <summary>
    ''' Private: SetIniDaten writes it and the note printing in GetPDFDocument reads it.
    ''' </summary>
    Private Property HinweisHeader As String
        Get
            Return _HinweisHeader
        End Get
        Set(value As String)
            _HinweisHeader = value
        End Set
    End Property

    ''' <summary>
    ''' Private: SetIniDaten writes it in the letter language and GetPDFDocument draws it after the
    ''' letter body.
    ''' </summary>
    Private Property Grusszeile As String
        Get
            Return _Grusszeile
        End Get
        Set(value As String)
            _Grusszeile = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the caller before GetPDFDocument; an empty value suppresses the "Rec 0" line.
    ''' </summary>
    Public Property Euring_Beringung As String
        Get
            Return _Euring_Beringung
        End Get
        Set(value As String)
            _Euring_Beringung = value
        End Set
    End Property

    ''' <summary>
    ''' An empty value suppresses the "Rec 1" line, and when both codes are empty the code heading
    ''' is dropped too.
    ''' </summary>
    Public Property Euring_Wiederfund As String
        Get
            Return _Euring_Wiederfund
        End Get
        Set(value As String)
            _Euring_Wiederfund = value
        End Set
    End Property

    ''' <summary>
    ''' The getters return the GUID formatted by FormatGUID_Std; the setters store the text as
    ''' given.
    ''' </summary>
    Public Property GUID_Daten As String
        Get
            Return FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            _GUID_Daten = value
        End Set
    End Property

    Public Property GUID_Beobachter As String
        Get
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            _GUID_Beobachter = value
        End Set
    End Property

    Public Property GUID_Import As String
        Get
            Return FormatGUID_Std(_GUID_Import)
        End Get
        Set(value As String)
            _GUID_Import = value
        End Set
    End Property

    ''' <summary>
    ''' The caller's list object itself is kept, since List is a reference type, so later changes to
    ''' that list are seen by the next GetPDFDocument call.
    ''' </summary>
    Public Property Ringserien As List(Of String)
        Get
            Return _Ringserien
        End Get
        Set(value As List(Of String))
            _Ringserien = value
        End Set
    End Property

    ''' <summary>
    ''' The dictionary is kept by reference; Nothing or an empty dictionary makes the control list
    ''' print only the note.
    ''' </summary>
    Public Property Kontrollliste_Items As Dictionary(Of String, clsKontrolllisteItem)
        Get
            Return _Kontrollliste_Items
        End Get
        Set(value As Dictionary(Of String, clsKontrolllisteItem))
            _Kontrollliste_Items = value
        End Set
    End Property

    Public Property Hinweis As String
        Get
            Return _Hinweis
        End Get
        Set(value As String)
            ' The note is stored trimmed, so a blank note counts as none.
            _Hinweis = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Only ringer letters read it; in other letter types the flag has no effect.
    ''' </summary>
    Public Property InsertPointLink As Boolean
        Get
            Return _InsertPointLink
        End Get
        Set(value As Boolean)
            _InsertPointLink = value
        End Set
    End Property

    ''' <summary>
    ''' Copied to the document's deletion marker, whose label follows the letter language.
    ''' </summary>
    Public Property InsertLoeschung As Boolean
        Get
            Return _InsertLoeschung
        End Get
        Set(value As Boolean)
            _InsertLoeschung = value
        End Set
    End Property

    ''' <summary>
    ''' Copied to the document's draft marker. Unlike the other three markers, it gets no
    ''' language-dependent text here.
    ''' </summary>
    Public Property InsertEntwurf As Boolean
        Get
            Return _InsertEntwurf
        End Get
        Set(value As Boolean)
            _InsertEntwurf = value
        End Set
    End Property

    ''' <summary>
    ''' Copied to the correction marker, labelled in German or English by the language switch at the
    ''' end of GetPDFDocument.
    ''' </summary>
    Public Property InsertKorrekur As Boolean
        Get
            Return _InsertKorrekur
        End Get
        Set(value As Boolean)
            _InsertKorrekur = value
        End Set
    End Property

    ''' <summary>
    ''' Copied to the reminder marker, labelled the same way.
    ''' </summary>
    Public Property InsertErinnerung As Boolean
        Get
            Return _InsertErinnerung
        End Get
        Set(value As Boolean)
            _InsertErinnerung = value
        End Set
    End Property

    ''' <summary>
    ''' Needs GUID_Daten; with an empty GUID the summary returns without drawing.
    ''' </summary>
    Public Property InsertZusammenfassung As Boolean
        Get
            Return _InsertZusammenfassung
        End Get
        Set(value As Boolean)
            _InsertZusammenfassung = value
        End Set
    End Property

    ''' <summary>
    ''' Without records, UpdateContent empties the record-dependent tags, but the life history,
    ''' legend and summary need this set.
    ''' </summary>
    Public Property Beobachtungen As clsBirdBaseBeobachtungen
        Get
            Return _Beobachtungen
        End Get
        Set(value As clsBirdBaseBeobachtungen)
            _Beobachtungen = value
        End Set
    End Property

#End Region

#Region "read-only Properties"

    ''' <summary>
    ''' Created on first use and kept for later calls.
    ''' </summary>
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Func Is Nothing Then _Func = New clsBirdBaseFunctions(_App)
            Return _Func
        End Get
    End Property

    Private ReadOnly Property GUID_Beobachter_Adressat As String
        Get
            ' Reads GUID_Beobachter through its formatting getter, so a changed observer is picked
            ' up on the next read without any cache to clear.
            Return Functions.GetGUID_Beobachter_Adressat(GUID_Beobachter)
        End Get
    End Property

    ''' <summary>
    ''' Without an addressee, letters are in German.
    ''' </summary>
    Public ReadOnly Property ID_Sprache As clsEnums.eSprache
        Get
            If Adressat Is Nothing Then
                Return clsEnums.eSprache.German
            Else
                Return Adressat.ID_Sprache
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every read builds a new clsBeobachter from GUID_Beobachter_Adressat, so each access loads it
    ''' again. Returns Nothing when that GUID is empty.
    ''' </summary>
    Public ReadOnly Property Adressat As clsBeobachter
        Get
            Dim GUID_BeobachterAdressat As String

            ' Read once into a local so the addressee GUID is resolved only once per Adressat
            ' read.
            GUID_BeobachterAdressat = GUID_Beobachter_Adressat

            ' BeobachterAdressat setzen
            If GUID_Empty(GUID_BeobachterAdressat) Then
                Return Nothing
            Else
                ' A new observer object is built from the database on every read.
                _Adressat = New clsBeobachter(_App, GUID_BeobachterAdressat)
                Return _Adressat
            End If
        End Get
    End Property

    ''' <summary>
    ''' Application-Objekt
    ''' </summary>
    Public Property App() As clsApplication
        Get
            ' Changing the application here does not reset the helper in _Func, which keeps the
            ' application it was created with.
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

#End Region  ' read-only Properties

#Region "Private Methods"


    ''' <summary>
    ''' Reads the letter INI file: font files, logo and its position, sender place, sender text,
    ''' greeting and note heading in the letter language, plus font sizes. It then fills the address
    ''' block from the addressee. Without the INI file only the address part runs.
    ''' </summary>
    Private Sub SetIniDaten(ByRef oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument, ByVal ID_Sprache As clsEnums.eSprache)

        ' Path of the letter INI file, taken from the version settings.
        Dim INIFile As String
        Dim SC As NORNERIO.Standard.BaseClasses.clsINIFile
        Dim Path As String
        Dim Content As String
        Dim Img As Image = Nothing

        Content = ""
        ' When this file is missing, fonts, logo, sender place, greeting and note heading keep
        ' values from earlier calls or their defaults.
        INIFile = _App.Version.INIFile_BirdBase_Brief
        If System.IO.File.Exists(INIFile) Then
            ' One INI reader serves the font files, logo and sender place; sizes and language
            ' texts go through the version helpers further down.
            SC = New NORNERIO.Standard.BaseClasses.clsINIFile(INIFile)
            ' Each key is read with an empty default, so a missing key gives a path that the
            ' File.Exists check below rejects.
            Content = SC.GetSetting("Fonts", "FontFile_Regular", "", 4096)
            ' A font file is taken only when it exists; otherwise the fonts keep their earlier
            ' files. All five fonts share the same files.
            If System.IO.File.Exists(Content) Then
                _Font.FontFile_Regular = Content
                _Font_Absender.FontFile_Regular = Content
                _Font_Anschrift.FontFile_Regular = Content
                _Font_Betreff.FontFile_Regular = Content
                _Font_OrtDatum.FontFile_Regular = Content
            End If
            ' The bold, italic and bold-italic files follow the same rule as the regular file:
            ' each is taken only when the file exists.
            Content = SC.GetSetting("Fonts", "FontFile_Bold", "", 4096)
            If System.IO.File.Exists(Content) Then
                _Font.FontFile_Bold = Content
                _Font_Absender.FontFile_Bold = Content
                _Font_Anschrift.FontFile_Bold = Content
                _Font_Betreff.FontFile_Bold = Content
                _Font_OrtDatum.FontFile_Bold = Content
            End If
            Content = SC.GetSetting("Fonts", "FontFile_Italic", "", 4096)
            If System.IO.File.Exists(Content) Then
                _Font.FontFile_Italic = Content
                _Font_Absender.FontFile_Italic = Content
                _Font_Anschrift.FontFile_Italic = Content
                _Font_Betreff.FontFile_Italic = Content
                _Font_OrtDatum.FontFile_Italic = Content
            End If
            Content = SC.GetSetting("Fonts", "FontFile_ItalicBold", "", 4096)
            If System.IO.File.Exists(Content) Then
                _Font.FontFile_ItalicBold = Content
                _Font_Absender.FontFile_ItalicBold = Content
                _Font_Anschrift.FontFile_ItalicBold = Content
                _Font_Betreff.FontFile_ItalicBold = Content
                _Font_OrtDatum.FontFile_ItalicBold = Content
            End If

            ' Logo image path, tried first as given and then under the application folder.
            Content = SC.GetSetting("Logo", "Image", "", 4096)
            ' The logo path is used as given, or else relative to the application folder.
            If System.IO.File.Exists(Content) Then
                ' Image.FromFile keeps the file locked for as long as the image object lives, and
                ' the image stays attached to the letterhead.
                Img = Image.FromFile(Content)
            Else
                ' Example: an application folder "X" and a setting "logo.png" give "X\logo.png".
                ' An empty setting yields only the folder path, which File.Exists rejects, so no
                ' logo is set.
                Path = _App.Version.AppPath
                If Not Path.EndsWith("\") Then
                    Path &= "\"
                End If
                Content = Path & Content
                If System.IO.File.Exists(Content) Then
                    Img = Image.FromFile(Content)
                End If
            End If
            ' When no logo file is found, the letterhead keeps the logo it already had.
            If Img IsNot Nothing Then
                oDoc.Briefkopf.Logo = Img
            End If

            Content = SC.GetSetting("Logo", "PosX", "", 4096)
            ' Logo position and size are applied only when numeric; otherwise the document
            ' defaults stay.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                oDoc.Briefkopf.LogoPosX = Content
            End If

            Content = SC.GetSetting("Logo", "PosY", "", 4096)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                oDoc.Briefkopf.LogoPosY = Content
            End If

            Content = SC.GetSetting("Logo", "Width", "", 4096)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                oDoc.Briefkopf.LogoWidth = Content
            End If

            Content = SC.GetSetting("Logo", "Height", "", 4096)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                oDoc.Briefkopf.LogoHeight = Content
            End If

            ' Sender place text, written to the property even when empty.
            Content = SC.GetSetting("AbsenderOrt", "Text", "", 4096)
            ' An empty value here removes the place, and GetPDFDocument then leaves the date line
            ' empty for letters with an address.
            Ort_Absender = Content

            ' Font sizes are read through _App.Version.ReadINIValue with the defaults shown, and
            ' only numeric values are applied.
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting("AbsenderOrt", "FontSize", "10")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                Font_OrtDatum.FontSize = Content
            End If

            ' Sender text in the letter language, assigned as read, so an empty setting clears the
            ' sender line.
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting_Sprache("Absender", ID_Sprache, "")
            oDoc.Briefkopf.AbsenderText = Content
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting("Absender", "FontSize", "8")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                Font_Absender.FontSize = Content
            End If

            ' Greeting in the letter language, stored even when empty.
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting_Sprache("Grusszeile", ID_Sprache, "")
            Grusszeile = Content

            ' Address block font size, default 10.
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting("Anschrift", "FontSize", "10")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                Font_Anschrift.FontSize = Content
            End If

            ' General text size, default 10; it sizes the body text and the legend headings built
            ' from Font.
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting("Allgemein", "FontSize", "10")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                Font.FontSize = Content
            End If

            ' Only the value "1" switches HTML printing on; any other value switches it off.
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting("Allgemein", "UseAllwaysHTMLPrint", "0")
            oDoc.UseAllwaysHTMLPrint = False
            If Content.Trim = "1" Then
                oDoc.UseAllwaysHTMLPrint = True
            End If

            ' Subject size, default 10.
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting("Betreff", "FontSize", "10")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Content) Then
                Font_Betreff.FontSize = Content
            End If

            ' Note heading in the letter language, used above the note in letters and lists.
            Content = _App.Version.INIFile_BirdBase_Brief_GetSetting_Sprache("Hinweis", ID_Sprache, "")
            HinweisHeader = Content
        End If


        ' This part runs with or without the INI file. Without an addressee the address block
        ' stays as the document created it.
        If Adressat IsNot Nothing Then
            ' The person type decides between the institution form and the personal form of the
            ' address.
            Select Case Adressat.ID_Personentyp
                ' A centre or an authority is addressed by its name as institution, without
                ' salutation or personal name.
                Case clsEnums.ePersonentyp.BirdBase_Zentrale, clsEnums.ePersonentyp.Behoerde
                    ' The alternative address is used only when requested and not blank. It then
                    ' goes as a whole into the salutation field, and the other fields keep what
                    ' they had.
                    If Me.UseAlternativAdress = False Or Adressat.AdresseAlternativ.Trim = "" Then
                        ' Salutation and names are cleared so that only the institution lines
                        ' appear in the address window.
                        With oDoc
                            .Briefkopf.Anschrift.Anrede = ""
                            .Briefkopf.Anschrift.Vorname = ""
                            .Briefkopf.Anschrift.Nachname = ""
                            .Briefkopf.Anschrift.Institution = Adressat.Beobachter
                            ' The name addition goes into the second institution line; the
                            ' personal branch below does not set this field.
                            .Briefkopf.Anschrift.InstitutionZusatz = Adressat.Namenszusatz
                            .Briefkopf.Anschrift.Strasse = Adressat.Strasse
                            .Briefkopf.Anschrift.PLZ = Adressat.PLZ
                            .Briefkopf.Anschrift.Ort = Adressat.Ort
                            ' The format "dd.MM.yyyy" gives a two-digit day and month and a
                            ' four-digit year after the sender place and a comma.
                            .Briefkopf.OrtDatum = Ort_Absender & ", " & Now.ToString("dd.MM.yyyy")
                            If Not GUID_Empty(Adressat.GUID_Region) Then
                                Dim Region As New clsRegion(_App, Adressat.GUID_Region)
                                ' The country line uses the English region name, whatever the
                                ' letter language.
                                .Briefkopf.Anschrift.Land = Region.Region_English
                            End If
                        End With
                    Else
                        ' Only the salutation field is set here; the other address fields keep
                        ' what the document held.
                        oDoc.Briefkopf.Anschrift.Anrede = Adressat.AdresseAlternativ
                    End If
                Case Else
                    ' Persons get salutation, first name, last name and institution, with the same
                    ' alternative-address rule as above.
                    If Me.UseAlternativAdress = False Or Adressat.AdresseAlternativ.Trim = "" Then
                        With oDoc
                            ' The salutation text follows the language passed in, which
                            ' GetPDFDocument takes from the addressee.
                            .Briefkopf.Anschrift.Anrede = Adressat.AnredeText(ID_Sprache)
                            .Briefkopf.Anschrift.Vorname = Adressat.Vorname
                            .Briefkopf.Anschrift.Nachname = Adressat.Nachname
                            .Briefkopf.Anschrift.Institution = Adressat.Institution
                            .Briefkopf.Anschrift.Strasse = Adressat.Strasse
                            .Briefkopf.Anschrift.PLZ = Adressat.PLZ
                            .Briefkopf.Anschrift.Ort = Adressat.Ort
                            ' Same place-and-date text as in the institution branch.
                            .Briefkopf.OrtDatum = Ort_Absender & ", " & Now.ToString("dd.MM.yyyy")
                            If Not GUID_Empty(Adressat.GUID_Region) Then
                                Dim Region As New clsRegion(_App, Adressat.GUID_Region)
                                ' As in the institution branch, the country line is the English
                                ' region name.
                                .Briefkopf.Anschrift.Land = Region.Region_English
                            End If
                        End With
                    Else
                        ' The alternative address text lands in the salutation field and the
                        ' structured fields are left untouched.
                        oDoc.Briefkopf.Anschrift.Anrede = Adressat.AdresseAlternativ
                    End If
            End Select

        End If



    End Sub


    ''' <summary>
    ''' Cuts the next piece off Content and shortens Content by the same amount. A piece is either
    ''' plain text up to the next "&lt;table&gt;" or a whole "&lt;table&gt;...&lt;/table&gt;" block.
    ''' Content is ByRef and is empty once everything has been taken.
    ''' </summary>
    Private Function GetNextText(ByRef Content As String) As String

        Dim PosStart As Integer
        Dim PosEnd As Integer


        ' The search starts at index 0 and is case-sensitive, so "<TABLE>" in other letter case
        ' counts as plain text.
        PosStart = Content.IndexOf("<table>", 0)
        If PosStart = -1 Then
            ' No table is left: the whole rest is one text piece, and the empty Content ends the
            ' loop in DoInsertContent.
            GetNextText = Content
            Content = ""
        ElseIf PosStart > 0 Then
            ' Text before a table is returned alone. Content then starts with "<table>", so the
            ' next call takes the table branch. Example: "Hello<table>A|B</table>" returns
            ' "Hello".
            GetNextText = Content.Substring(0, PosStart)
            Content = Content.Substring(PosStart)
        Else
            ' Content starts with "<table>" here, and the first "</table>" found ends the block,
            ' so text between an inner opening tag and that closing tag belongs to this block.
            PosEnd = Content.IndexOf("</table>", 0)
            If PosEnd > 0 Then
                ' 8 is the length of "</table>", so the returned piece ends with the closing tag
                ' and the rest starts right after it. Example: "<table>A|B</table>Text" returns
                ' "<table>A|B</table>" and leaves "Text" in Content.
                GetNextText = Content.Substring(0, PosEnd + 8)
                Content = Content.Substring(PosEnd + 8)
            Else
                ' An opening tag without a closing tag turns all remaining text into one table
                ' piece.
                GetNextText = Content
                Content = ""
            End If
        End If

    End Function


    ''' <summary>
    ''' Draws one text block. GetNextText splits it into plain text and table pieces; tables become
    ''' label/value grids and text is drawn as a paragraph, each after UpdateContent fills its
    ''' placeholders. Content is ByVal, so the splitting leaves the caller's string alone.
    ''' </summary>
    Private Sub DoInsertContent(ByVal oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument,
                                ByVal Content As String,
                                ByVal ID_Sprache As clsEnums.eSprache,
                                ByVal Flag_Bold As Boolean,
                                ByVal Flag_Italic As Boolean,
                                ByVal Flag_Underline As Boolean)

        ' Pieces are collected first and drawn afterwards, so drawing never sees a half-split
        ' string.
        Dim Items As New List(Of String)
        Dim Item As String

        ' Splits the block into text and table pieces before anything is drawn. Whitespace-only
        ' pieces are dropped, and the loop ends once only whitespace is left, so trailing blanks
        ' after a table produce nothing.
        Do
            ' Content shrinks by the length of each piece, which guarantees the loop ends.
            Item = GetNextText(Content)
            If Item.Trim <> "" Then
                Items.Add(Item)
            End If
            If Content.Trim = "" Then
                Exit Do
            End If
        Loop


        For Each Item In Items
            ' Table pieces go to DoInsertTable, which strips both tags from every line itself and
            ' fills placeholders per value. Text pieces have their placeholders filled here.
            If Item.StartsWith("<table>") Then
                Item.Replace("<table>", "")
                DoInsertTable(oDoc, Item, ID_Sprache, 40)
            Else
                ' Placeholders are filled per piece, so a tag split across a table boundary is not
                ' recognised.
                Item = UpdateContent(Item, ID_Sprache)
                ' The size comes from Font.FontSize, and bold, italic and underline come from the
                ' text block flags. The x position of 40 is the same indent the tables use.
                oDoc.AddText(Item, Font.GetFont(Font.FontSize, Flag_Bold, Flag_Italic, Flag_Underline), Font.FontColor, 40, 0, 10)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Draws a borderless two-column label/value table with fixed widths of 100 and 400. The grid's
    ''' own header row is cleared, so the first data row gets the bold header style. oTable needs at
    ''' least two columns and one row.
    ''' </summary>
    Private Sub DoInsertTableInt(ByVal oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument,
                                 ByVal oTable As DataTable,
                                 Optional AddBeforePosX As Integer = 0)

        ' The regular face and the brush of the general font become the default for every cell.
        Dim TableStyle As New Syncfusion.Pdf.Grid.PdfGridStyle()
        Dim HeaderStyle As Syncfusion.Pdf.Grid.PdfGridCellStyle
        Dim CellStyle As Syncfusion.Pdf.Grid.PdfGridCellStyle
        Dim Table As Syncfusion.Pdf.Grid.PdfGrid

        With TableStyle
            .Font = Font.FontRegular
            .TextBrush = Font.Brush
            .CellSpacing = 0
        End With

        CellStyle = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With CellStyle
            ' A transparent zero-width pen hides all grid lines, giving a borderless layout.
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
        End With

        HeaderStyle = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With HeaderStyle
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
            ' The header style differs from the cell style only by the bold face.
            .Font = Font.FontBold
        End With

        Table = New Syncfusion.Pdf.Grid.PdfGrid()
        With Table
            ' Binding the DataTable creates one grid column per DataTable column and one grid row
            ' per data row.
            .DataSource = oTable
            .Style = TableStyle
            .AllowRowBreakAcrossPages = False
            .RepeatHeader = False
            .Headers.Clear()
        End With
        Table.Columns(0).Width = 100
        Table.Columns(1).Width = 400

        ' With the grid's own header gone, the first data row is styled explicitly in bold.
        Table.Rows(0).ApplyStyle(HeaderStyle)
        If Table.Rows.Count > 1 Then
            For i As Integer = 1 To Table.Rows.Count - 1
                Table.Rows(i).ApplyStyle(CellStyle)
                ' The label cell of every row takes the bold header style, overriding the row
                ' style just applied.
                Table.Rows(i).Cells(0).Style = HeaderStyle
                ' A value starting with "<b>" in any letter case is printed bold without those
                ' three characters; for example "<b>Ring" becomes "Ring" in bold. Labels in column
                ' 0 are always bold.
                If Table.Rows(i).Cells(1).Value.ToString.ToLower.StartsWith("<b>") Then
                    ' Substring(3) removes exactly the three marker characters, whatever their
                    ' letter case.
                    Table.Rows(i).Cells(1).Value = Table.Rows(i).Cells(1).Value.ToString.Substring(3)
                    Table.Rows(i).Cells(1).Style = HeaderStyle
                End If
            Next
        End If
        oDoc.AddPdfGrid(Table, AddBeforePosX, 0)

    End Sub


    ''' <summary>
    ''' Builds a two-column table from lines written as "label|value". Only the value gets its
    ''' placeholders filled. Lines without "|" are ignored, and so is any text after a second "|".
    ''' </summary>
    Private Sub DoInsertTable(ByVal oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument,
                              ByVal Content As String,
                              ByVal ID_Sprache As clsEnums.eSprache,
                              Optional ByVal AddBeforePosX As Integer = 0)

        Dim Zeilen As String()
        Dim Zeile As String
        Dim Elemente As String()
        Dim TableContent As New DataTable
        Dim Row As DataRow
        Dim Feld1 As String
        Dim Feld2 As String

        ' String.Split takes a single Char here, and Visual Basic converts vbCrLf to its first
        ' character. The lines are therefore split at the carriage return only, and the line feed
        ' left at the start of every following line is stripped in the loop below.
        Zeilen = Content.Split(vbCrLf)
        ' Two string columns; their names never print, since the grid header is cleared.
        TableContent.Columns.Add(New DataColumn("Spalte1", GetType(System.String)))
        TableContent.Columns.Add(New DataColumn("Spalte2", GetType(System.String)))


        ' Each line is cleaned of tags and line feeds before it is split, so the first and last
        ' lines of a block are handled like all others.
        For Each Zeile In Zeilen
            Zeile = Zeile.Replace("<table>", "")
            Zeile = Zeile.Replace("</table>", "")
            ' Removes the line feed left over from splitting at carriage returns only.
            Zeile = Zeile.Replace(Chr(10), "").Trim
            If Zeile = "" Then
                Continue For
            End If
            ' Example: "Ring|#Ringnummer#|x" gives the label "Ring" and the value from the ring
            ' tag, and "x" is dropped.
            Elemente = Zeile.Split("|")
            If Elemente.Length < 2 Then
                Continue For
            End If
            Feld1 = Elemente(0).Trim
            Feld2 = Elemente(1).Trim
            ' Only the value passes through UpdateContent, so placeholders in a label stay
            ' literal.
            Feld2 = UpdateContent(Feld2, ID_Sprache)
            If Feld1.Trim = "" And Feld2.Trim = "" Then
                Continue For
            End If
            ' The value decides whether a row appears: a label whose placeholder resolves to
            ' nothing disappears together with its row.
            If Feld2.Trim = "" Then
                Continue For
            End If
            Row = TableContent.NewRow
            Row.Item("Spalte1") = Feld1
            Row.Item("Spalte2") = Feld2
            TableContent.Rows.Add(Row)
        Next

        ' When every line resolves to an empty value, nothing is drawn, not even a gap.
        If TableContent.Rows.Count > 0 Then
            DoInsertTableInt(oDoc, TableContent, AddBeforePosX)
        End If

    End Sub


    ''' <summary>
    ''' Builds the complete document for one letter type: margins by type, INI settings and address,
    ''' letterhead for letter types, the body, then the marker flags. Addressee, records and the
    ''' Insert flags must be set before the call, and the INI settings are read again on every call.
    ''' </summary>
    Public Function GetPDFDocument(ByVal ID_Brieftyp As clsEnums.eBrieftypen) As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument

        Dim oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
        Dim Textbausteine As clsTextbausteine

        ' Holds the text of the current text block while the loop below picks its language.
        Dim Content As String = ""

        Dim oBeobachtung As clsBirdBaseBeobachtung
        Dim Link As String

        ' Decides whether the letterhead, the address box lines and the markers are drawn.
        Dim Flag_LetterTypeWithAdress As Boolean = False

        ' Letter types with an address window share one margin set. The control list, and a life
        ' history printed without a letter, use a margin of 20 on all sides.
        Select Case ID_Brieftyp
            ' All seven types with an address window share this branch and the body branch of the
            ' same list below.
            Case clsEnums.eBrieftypen.Beringerbrief, clsEnums.eBrieftypen.AnforderungBeringer, clsEnums.eBrieftypen.AnforderungZentrale, clsEnums.eBrieftypen.Fundbestaetigung,
                 clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByLocation, clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByRing, clsEnums.eBrieftypen.Entschuldigungsschreiben

                Flag_LetterTypeWithAdress = True
                oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(40, 20, 20, 40)

            Case clsEnums.eBrieftypen.Kontrollliste

                Flag_LetterTypeWithAdress = False
                oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(20, 20, 20, 20)


            ' A stock list gets letterhead and address only when it goes to an observer; a list by
            ' ring series has neither.
            Case clsEnums.eBrieftypen.Ringbestandsmeldung
                ' The formatted property is checked, so an empty observer leaves the stock list
                ' without letterhead.
                If Not GUID_Empty(GUID_Beobachter) Then
                    Flag_LetterTypeWithAdress = True
                End If
                oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(40, 20, 20, 40)

            Case clsEnums.eBrieftypen.KeinBrief

                If InsertLebensgeschichte Then
                    oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(20, 20, 20, 20)
                Else
                    ' KeinBrief without a life history uses the same margins as the default case
                    ' below.
                    oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(40, 70, 40, 40)
                End If

            Case Else

                ' Types that appear in neither list, here or in the body switch below, get only
                ' the markers and no content.
                oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(40, 70, 40, 40)

        End Select
        ' Must run before the letterhead and the body: it loads fonts, logo, sender place,
        ' greeting and note heading, which the rest of this method reads.
        SetIniDaten(oDoc, ID_Sprache)
        ' Both flags start off, so lists and plain documents get neither address box lines nor
        ' markers.
        oDoc.AddAdressBoxLines = False
        oDoc.AddPfalzMarkers = False
        If Flag_LetterTypeWithAdress Then
            oDoc.AddAdressBoxLines = True
            oDoc.AddPfalzMarkers = True
            ' The markers are limited to the first page, the page that carries the address.
            oDoc.AddPfalzMarkersOnlyOnPageOne = True
            ' The fonts configured by SetIniDaten are handed to the letterhead just before it is
            ' drawn.
            oDoc.Briefkopf.AbsenderFont = Font_Absender
            oDoc.Briefkopf.AnschriftFont = Font_Anschrift
            oDoc.Briefkopf.OrtDatumFont = Font_OrtDatum
            oDoc.Briefkopf.BetreffFont = Font_Betreff
            If Ort_Absender.Trim <> "" Then
                ' Replaces the place and date that SetIniDaten may have set. Every letter with an
                ' address therefore shows sender place and today's date, or nothing when no place
                ' is configured.
                oDoc.Briefkopf.OrtDatum = Ort_Absender & ", " & Now.ToString("dd.MM.yyyy")
            Else
                oDoc.Briefkopf.OrtDatum = ""
            End If
            ' Drawn only for types with an address, after the date line and all four fonts are
            ' set.
            oDoc.AddLetterhead()
        End If


        Select Case ID_Brieftyp
            Case clsEnums.eBrieftypen.Beringerbrief, clsEnums.eBrieftypen.AnforderungBeringer, clsEnums.eBrieftypen.AnforderungZentrale, clsEnums.eBrieftypen.Fundbestaetigung,
                 clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByLocation, clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByRing, clsEnums.eBrieftypen.Entschuldigungsschreiben

                ' Blocks are loaded for exactly this letter type, so each type has its own text
                ' set.
                Textbausteine = New clsTextbausteine(_App)
                Textbausteine.ID_Brieftyp = ID_Brieftyp
                ' Text blocks print in the order clsTextbausteine returns them, and hidden blocks
                ' are skipped.
                For Each Baustein As clsTextbaustein In Textbausteine.Textbausteine

                    ' Hidden blocks are skipped before their language is chosen, so they never
                    ' reach UpdateContent.
                    If Baustein.Flag_Visible = False Then Continue For

                    ' The block text is picked by the letter language, which comes from the
                    ' addressee or defaults to German.
                    Select Case ID_Sprache
                        Case clsEnums.eSprache.German
                            Content = Baustein.Content_German
                        Case clsEnums.eSprache.English
                            Content = Baustein.Content_English
                        Case clsEnums.eSprache.French
                            Content = Baustein.Content_French
                        Case clsEnums.eSprache.Spanish
                            Content = Baustein.Content_Spanish
                    End Select
                    ' An empty text falls back first to English, then to German.
                    If Content.Trim = "" Then
                        Content = Baustein.Content_English
                    End If
                    If Content.Trim = "" Then
                        Content = Baustein.Content_German
                    End If

                    ' The formatting flags apply to every text piece of the block; table pieces
                    ' keep their own styles.
                    DoInsertContent(oDoc, Content, ID_Sprache, Baustein.Flag_Bold, Baustein.Flag_Italic, Baustein.Flag_Underline)

                Next

                ' The note is printed in bold red under its configured heading, after the text
                ' blocks and before the EURING codes.
                If Hinweis.Trim <> "" Then
                    ' The heading line has no spacing after it and the note has 10, so heading and
                    ' note stay together and a gap follows.
                    oDoc.AddText(HinweisHeader, Font.FontBold, Color.Red, 40, 0, 0)
                    oDoc.AddText(Hinweis.Trim, Font.FontBold, Color.Red, 40, 0, 10)
                End If

                ' With no addressee the null-conditional yields Nothing, and Nothing Or False
                ' counts as False in the If. In that case only InsertEuringCode can switch the
                ' codes on.
                If Adressat?.ID_Personentyp = clsEnums.ePersonentyp.BirdBase_Zentrale Or InsertEuringCode = True Then
                    ' This inner switch narrows the output to the centre letter types, whatever
                    ' the condition above allowed.
                    Select Case ID_Brieftyp
                        Case clsEnums.eBrieftypen.AnforderungZentrale, clsEnums.eBrieftypen.Fundbestaetigung, clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByLocation, clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByRing,
                             clsEnums.eBrieftypen.NachtrageAnZentrale, clsEnums.eBrieftypen.Entschuldigungsschreiben

                            ' The heading is printed only when at least one code exists. The
                            ' spacing of 10 follows the Rec 1 line only.
                            If Euring_Beringung.Trim <> "" Or Euring_Wiederfund.Trim <> "" Then
                                ' The bold heading uses the general font at its configured size.
                                oDoc.AddText("Euring 2000+ Codes:", Font.FontBold, Font.FontColor, 40, 0, 0)
                            End If
                            If Euring_Beringung.Trim <> "" Then
                                ' Codes print in 8-point regular type so long records fit on one
                                ' line.
                                oDoc.AddText("Rec 0: " & Euring_Beringung, Font.GetFont(8, False, False, False), Font.FontColor, 40, 0, 0)
                            End If
                            If Euring_Wiederfund.Trim <> "" Then
                                oDoc.AddText("Rec 1: " & Euring_Wiederfund, Font.GetFont(8, False, False, False), Font.FontColor, 40, 0, 10)
                            End If

                    End Select
                End If

                If InsertPointLink Then
                    Select Case ID_Brieftyp
                        ' Links print only in these three ringer types, even when InsertPointLink
                        ' is set for others.
                        Case clsEnums.eBrieftypen.Beringerbrief, clsEnums.eBrieftypen.AnforderungBeringer, clsEnums.eBrieftypen.NachtrageAnBeringer

                            ' Without records no link and no heading are printed.
                            If Beobachtungen IsNot Nothing Then
                                Dim Flag As Boolean = False
                                ' The heading depends on HasBeringung or on a record index for
                                ' GUID_Daten, while the links below check the returned records
                                ' themselves.
                                If Beobachtungen.HasBeringung Or Beobachtungen.Wiederfund_Get_Index(GUID_Daten) > -1 Then
                                    oDoc.AddText("Google - Maps Links:", Font.FontBold, Font.FontColor, 40, 0, 0)
                                End If
                                ' The ringing link uses a zoom value of 15 and is printed at 8
                                ' points as a clickable link.
                                oBeobachtung = Beobachtungen.Beringung
                                If oBeobachtung IsNot Nothing Then
                                    ' The link is built from the record's WGS84 coordinates.
                                    Link = _App.NetObjects.GISFunctions.GetPointLink_GoogleMaps(oBeobachtung.xWGS84, oBeobachtung.yWGS84, 15, True)
                                    oDoc.AddTextLink("Beringung: " & Link, Link, Font.GetFont(8, False, False, False), 40, 0, 0)
                                    Flag = True
                                End If
                                ' The Wiederfund link comes from the record found for GUID_Daten;
                                ' when none is found it is left out.
                                oBeobachtung = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten)
                                If oBeobachtung IsNot Nothing Then
                                    Link = _App.NetObjects.GISFunctions.GetPointLink_GoogleMaps(oBeobachtung.xWGS84, oBeobachtung.yWGS84, 15, True)
                                    oDoc.AddTextLink("Wiederfund: " & Link, Link, Font.GetFont(8, False, False, False), 40, 0, 0)
                                    Flag = True
                                End If
                                ' A blank line is added only when at least one link was written.
                                If Flag Then
                                    oDoc.AddText(" ", Font.FontRegular, Font.FontColor, 40, 0, 0)
                                End If
                            End If
                    End Select
                End If
                ' When the text already reaches below 700, the greeting starts on a new page.
                If oDoc.PosY > 700 Then
                    oDoc.NewPage()
                End If

                Content = Grusszeile
                ' The greeting is indented by 40 like the text blocks.
                oDoc.AddText(Content, Font.FontRegular, Font.FontColor, 40, 10, 10)

                ' Life history and summary follow the greeting; in a letter the history starts on
                ' its own page.
                If InsertLebensgeschichte Then
                    ' True makes the history start on a new page after the greeting.
                    DoInsertLebensgeschichte(oDoc, ID_Sprache, True)
                End If

                If InsertZusammenfassung Then
                    ' GUID_Daten is passed through its formatting getter.
                    DoInsertZusammenfassung(oDoc, ID_Brieftyp, GUID_Daten)
                End If
            ' The stock list of one observer takes precedence over the list by ring series. With
            ' neither, only the note is printed.
            Case clsEnums.eBrieftypen.Ringbestandsmeldung

                If Not GUID_Empty(GUID_Beobachter) Then
                    ' The observer GUID is passed through its formatting getter, and the letter
                    ' type is handed on to find the text blocks.
                    DoInsertRingbestand_Beobachter(oDoc, ID_Brieftyp, GUID_Beobachter)
                ElseIf Ringserien.Count > 0 Then
                    ' The series list takes the property list itself.
                    DoInsertRingbestand_Ringserien(oDoc, Ringserien)
                End If
                If Hinweis.Trim <> "" Then
                    ' In lists the note is drawn at x 0 in regular black, unlike the bold red note
                    ' in letters.
                    oDoc.AddText(HinweisHeader, Font.FontRegular, Color.Black, 0, 0, 0)
                    oDoc.AddText(Hinweis.Trim, Font.FontRegular, Color.Black, 0, 0, 10)
                End If


            Case clsEnums.eBrieftypen.Kontrollliste
                ' A missing or empty item dictionary produces no list, only the note.
                If Kontrollliste_Items IsNot Nothing Then
                    If Kontrollliste_Items.Count > 0 Then
                        ' Reading Adressat here loads the addressee once more; the method receives
                        ' it as a parameter.
                        DoInsertKontrollliste(oDoc, Adressat, Kontrollliste_Items)
                    End If
                End If
                If Hinweis.Trim <> "" Then
                    oDoc.AddText(HinweisHeader, Font.FontRegular, Color.Black, 0, 0, 0)
                    oDoc.AddText(Hinweis.Trim, Font.FontRegular, Color.Black, 0, 0, 10)
                End If


            Case clsEnums.eBrieftypen.KeinBrief

                ' Without a letter the history is not forced onto a new page, since it opens the
                ' document.
                If InsertLebensgeschichte Then
                    ' False keeps the history on the first page, since nothing precedes it.
                    DoInsertLebensgeschichte(oDoc, ID_Sprache, False)
                End If

                If InsertZusammenfassung Then
                    ' In KeinBrief the summary is drawn after the optional history; its own page
                    ' logic applies because the type is not Beringerbrief.
                    DoInsertZusammenfassung(oDoc, ID_Brieftyp, GUID_Daten)
                End If

        End Select

        ' The flags are copied at this moment, so changing the Insert properties later does not
        ' change this document.
        oDoc.AddErinnerung = InsertErinnerung
        oDoc.AddKorrektur = InsertKorrekur
        oDoc.AddEntwurf = InsertEntwurf
        oDoc.AddLoeschung = InsertLoeschung

        Select Case ID_Sprache
            ' French and Spanish letters use the German marker words; English and any other
            ' language get the English ones.
            Case clsEnums.eSprache.German, clsEnums.eSprache.French, clsEnums.eSprache.Spanish
                oDoc.TextKorrektur = "Korrektur"
                oDoc.TextErinnerung = "Erinnerung"
                oDoc.TextLoeschung = "Löschung"
            Case Else
                oDoc.TextKorrektur = "correction"
                oDoc.TextErinnerung = "reminder"
                oDoc.TextLoeschung = "cancellation"
        End Select

        ' The document is returned unsaved; writing or showing it is left to the caller.
        GetPDFDocument = oDoc

    End Function


    ''' <summary>
    ''' Replaces every occurrence of "#TagName#"; text without that tag stays unchanged.
    ''' </summary>
    Private Sub UpdateText(ByRef Content As String, ByVal TagName As String, ByVal NewText As String)
        ' The match is exact and case-sensitive. A value inserted here is scanned again by later
        ' replacements, so if it contains a tag whose check comes later in UpdateContent, that tag
        ' is filled too.
        Content = Content.Replace("#" & TagName & "#", NewText)
    End Sub


    ''' <summary>
    ''' Replaces the "#Name#" placeholders in Content with data of the addressee, the ring, the
    ''' ringing record and the record for GUID_Daten. Each check uses the clsTextbaustein tag
    ''' constant, while the replacement builds "#Name#" from the name passed to UpdateText, so both
    ''' must stay in step or the tag remains in the text. Tags whose record is missing stay
    ''' unchanged. Without Beobachtungen, only the ring number, count and ring history tags are
    ''' emptied.
    ''' </summary>
    Public Function UpdateContent(ByVal Content As String, ByVal ID_Sprache As clsEnums.eSprache) As String

        ' One builder is reused for both age and breeding status joins and cleared before each
        ' use.
        Dim s As StringBuilder
        Dim Text As String
        Dim oBeobachtung As clsBirdBaseBeobachtung
        Dim BeringerAdressat As String

        s = New System.Text.StringBuilder

        'Brief-Basisdaten
        If Content.Contains(clsTextbaustein.TAG_Brief_AktDatum) Then
            ' Both date tags get today's date as day, month and four-digit year.
            UpdateText(Content, "AktDatum", Now.ToString("dd.MM.yyyy"))
        End If
        If Content.Contains(clsTextbaustein.TAG_Brief_Datum) Then
            UpdateText(Content, "Datum", Now.ToString("dd.MM.yyyy"))
        End If


        ' Filled only when the addressee is of type BirdBase_Zentrale. It is then passed to the
        ' ring texts and stands in for the record's own centre in the Zentrale tags.
        BeringerAdressat = ""
        ' Reading Adressat twice here loads the addressee twice.
        If Adressat IsNot Nothing Then
            If Adressat.ID_Personentyp = clsEnums.ePersonentyp.BirdBase_Zentrale Then
                BeringerAdressat = Adressat.Zentrale
            End If
        End If


        ' The ring tag depends only on the record set, not on the addressee or the ringing record.
        If Content.Contains(clsTextbaustein.TAG_Brief_Ringnummer) Then
            Text = ""
            If _Beobachtungen IsNot Nothing Then
                ' Without records the ring tag is emptied rather than left as a raw tag.
                Text = _Beobachtungen.RingnummerText(True, True, BeringerAdressat)
            End If
            UpdateText(Content, "Ringnummer", Text)
        End If


        ' Each addressee tag is filled from the addressee or emptied without one, so no raw
        ' addressee tag survives.
        If Adressat IsNot Nothing Then

            If Content.Contains(clsTextbaustein.TAG_Brief_AnredeImBrief) Then
                UpdateText(Content, "AnredeImBrief", Adressat(ID_Sprache))
            End If
            If Content.Contains(clsTextbaustein.TAG_Brief_BeringernummerAdressat) Then
                ' The ringer code is inserted as stored; empty gives empty text.
                UpdateText(Content, "BeringernummerAdressat", Adressat.Code_Beringer)
            End If
            If Content.Contains(clsTextbaustein.TAG_Brief_BeringernummerAdressatMitKlammern) Then
                ' An empty ringer code gives empty text rather than empty brackets.
                If Adressat.Code_Beringer.Trim <> "" Then
                    UpdateText(Content, "BeringernummerAdressatMitKlammern", "(Beringer-Nr.: " & Adressat.Code_Beringer & ")")
                Else
                    UpdateText(Content, "BeringernummerAdressatMitKlammern", "")
                End If
            End If

            If Content.Contains(clsTextbaustein.TAG_Brief_Vorname) Then
                ' First and last name come from the addressee as stored, without trimming.
                UpdateText(Content, "Vorname", Adressat.Vorname)
            End If
            If Content.Contains(clsTextbaustein.TAG_Brief_Nachname) Then
                UpdateText(Content, "Nachname", Adressat.Nachname)
            End If
        Else
            ' With no addressee, every addressee tag is emptied so no raw tag is printed.
            If Content.Contains(clsTextbaustein.TAG_Brief_AnredeImBrief) Then
                UpdateText(Content, "AnredeImBrief", "")
            End If
            If Content.Contains(clsTextbaustein.TAG_Brief_BeringernummerAdressat) Then
                UpdateText(Content, "BeringernummerAdressat", "")
            End If
            If Content.Contains(clsTextbaustein.TAG_Brief_BeringernummerAdressatMitKlammern) Then
                UpdateText(Content, "BeringernummerAdressatMitKlammern", "")
            End If

            If Content.Contains(clsTextbaustein.TAG_Brief_Vorname) Then
                UpdateText(Content, "Vorname", "")
            End If
            If Content.Contains(clsTextbaustein.TAG_Brief_Nachname) Then
                UpdateText(Content, "Nachname", "")
            End If
        End If


        ' Count and ring history are filled from the records or emptied without them.
        If Beobachtungen IsNot Nothing Then
            If Content.Contains(clsTextbaustein.TAG_Brief_AnzahlWiederfunde) Then
                ' The count is converted to text implicitly when it is passed as NewText.
                UpdateText(Content, "AnzahlWiederfunde", Beobachtungen.Wiederfunde_Count)
            End If
            If Content.Contains(clsTextbaustein.TAG_Brief_RingHistorie) Then
                ' The ring history text is built in the letter language.
                UpdateText(Content, "RingHistorie", Beobachtungen.RingAliasText(ID_Sprache))
            End If
        Else
            If Content.Contains(clsTextbaustein.TAG_Brief_AnzahlWiederfunde) Then
                UpdateText(Content, "AnzahlWiederfunde", "")
            End If
            If Content.Contains(clsTextbaustein.TAG_Brief_RingHistorie) Then
                UpdateText(Content, "RingHistorie", "")
            End If
        End If


        Dim Sonderkennzeichen As String

        ' Everything below, including the Wiederfund part, needs the records; without them those
        ' tags stay in the text.
        If Beobachtungen IsNot Nothing Then
            If Content.Contains(clsTextbaustein.TAG_Brief_SonderkennzeichenKomplett) Then
                UpdateText(Content, "SonderkennzeichenKomplett", Beobachtungen(ID_Sprache))
            End If

            ' All Beringung tags are replaced only when a ringing record exists.
            If Beobachtungen.HasBeringung Then
                ' HasBeringung alone is not trusted; the returned record is checked for Nothing as
                ' well.
                oBeobachtung = Beobachtungen.Beringung

                If oBeobachtung IsNot Nothing Then

                    ' Built once, and used only for the ringing ring tag.
                    Text = oBeobachtung.RingnummerText(True, True, BeringerAdressat)
                    If Content.Contains(clsTextbaustein.TAG_Brief_RingBeringung) Then
                        UpdateText(Content, "RingBeringung", Text)
                    End If
                    ' Without a Zentrale addressee the centre of the ringing record is used;
                    ' otherwise the addressee's own centre.
                    If BeringerAdressat.Trim = "" Then
                        If Content.Contains(clsTextbaustein.TAG_Brief_RingBeringungZentrale) Then
                            UpdateText(Content, "RingBeringungZentrale", oBeobachtung.Zentrale)
                        End If
                    Else
                        If Content.Contains(clsTextbaustein.TAG_Brief_RingBeringungZentrale) Then
                            UpdateText(Content, "RingBeringungZentrale", BeringerAdressat)
                        End If
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_SonderkennzeichenBeringung) Then
                        ' Special marks of the ringing record in the letter language.
                        UpdateText(Content, "SonderkennzeichenBeringung", oBeobachtung.SonderkennzeichenTextKomplett(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_VGBeringung) Then
                        ' The ringing record's case number is inserted as stored.
                        UpdateText(Content, "VGBeringung", oBeobachtung.Aktenzeichen)
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_VogelartBeringung) Then
                        ' Species names come from the shared species data: the display name
                        ' follows the letter language, the other form takes no language.
                        UpdateText(Content, "VogelartBeringung", _App.NetObjects.ArtData.ArtData(oBeobachtung.ID_Art).DisplayText_Brief(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_VogelartWissenschaftlichBeringung) Then
                        UpdateText(Content, "VogelartWissenschaftlichBeringung", _App.NetObjects.ArtData.ArtData(oBeobachtung.ID_Art).Art_BirdBase)
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_GeschlechtBeringung) Then
                        ' Sex, age and breeding status texts are localized by the record.
                        UpdateText(Content, "GeschlechtBeringung", oBeobachtung.GeschlechtText(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_AlterBeringung) Then
                        UpdateText(Content, "AlterBeringung", oBeobachtung.AlterText(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_BrutstatusBeringung) Then
                        UpdateText(Content, "BrutstatusBeringung", oBeobachtung.BrutstatusText(ID_Sprache))
                    End If
                    ' Joins age and breeding status with " / " and adds the separator only when
                    ' both exist. An age with an empty status gives the age alone.
                    If Content.Contains(clsTextbaustein.TAG_Brief_AlterMitBrutstatusBeringung) Then
                        ' Cleared so that text from an earlier join in this call does not carry
                        ' over.
                        s.Clear()
                        Text = oBeobachtung.AlterText(ID_Sprache)
                        If Text.Trim <> "" Then
                            s.Append(Text)
                        End If
                        Text = oBeobachtung.BrutstatusText(ID_Sprache)
                        If Text.Trim <> "" Then
                            If s.Length > 0 Then
                                s.Append(" / ")
                            End If
                            s.Append(Text)
                        End If
                        UpdateText(Content, "AlterMitBrutstatusBeringung", s.ToString)
                    End If
                    ' A ringing without a date empties the date tag instead of leaving it raw.
                    If oBeobachtung.Datum.HasValue Then
                        ' A time of exactly 00:00 counts as no time, so the date prints alone; any
                        ' other time is appended as HH:mm.
                        If oBeobachtung.Datum.Value.Hour > 0 Or oBeobachtung.Datum.Value.Minute > 0 Then
                            If Content.Contains(clsTextbaustein.TAG_Brief_DatumBeringung) Then
                                ' Example: a ringing at 14:30 prints its date followed by "
                                ' 14:30".
                                UpdateText(Content, "DatumBeringung", oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & " " & oBeobachtung.Datum.Value.ToString("HH:mm"))
                            End If
                        Else
                            If Content.Contains(clsTextbaustein.TAG_Brief_DatumBeringung) Then
                                UpdateText(Content, "DatumBeringung", oBeobachtung.Datum.Value.ToString("dd.MM.yyyy"))
                            End If
                        End If
                    Else
                        If Content.Contains(clsTextbaustein.TAG_Brief_DatumBeringung) Then
                            UpdateText(Content, "DatumBeringung", "")
                        End If
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_OrtsangabenBeringung) Then
                        ' The place text is built in the letter language; the meaning of its
                        ' second argument lies in the record class.
                        UpdateText(Content, "OrtsangabenBeringung", oBeobachtung.OrtsangabenText(ID_Sprache, True))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_FluegellaengeBeringung) Then
                        ' Wing length, feather length, fat, muscle and weight are each formatted
                        ' by the record in the letter language.
                        UpdateText(Content, "FluegellaengeBeringung", oBeobachtung.FluegellaengeText(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_TeilfederlaengeBeringung) Then
                        UpdateText(Content, "TeilfederlaengeBeringung", oBeobachtung.TeilfederlaengeText(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_FettBeringung) Then
                        UpdateText(Content, "FettBeringung", oBeobachtung.FettText(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_MuskelBeringung) Then
                        UpdateText(Content, "MuskelBeringung", oBeobachtung.MuskelText(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_GewichtBeringung) Then
                        UpdateText(Content, "GewichtBeringung", oBeobachtung.GewichtText(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_BemerkungenBeringung) Then
                        ' Remarks, place name and observer are inserted as stored, without
                        ' translation.
                        UpdateText(Content, "BemerkungenBeringung", oBeobachtung.Bemerkung)
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_OrtsbezeichnungBeringung) Then
                        UpdateText(Content, "OrtsbezeichnungBeringung", oBeobachtung.Ortsbezeichnung)
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_BeobachterBeringung) Then
                        UpdateText(Content, "BeobachterBeringung", oBeobachtung.Beobachter)
                    End If
                    ' The database lookups run only when one of the two tags is present. The
                    ' bracket form is emptied when no code is found.
                    If Content.Contains(clsTextbaustein.TAG_Brief_BeringernummerBeringung) Or Content.Contains(clsTextbaustein.TAG_Brief_BeringernummerBeringungMitKlammern) Then
                        ' The ringer code is read from the observer table for the ringing record's
                        ' observer and trimmed; one query serves both tag forms.
                        Text = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Code_Beringer", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(oBeobachtung.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString.Trim
                        If Content.Contains(clsTextbaustein.TAG_Brief_BeringernummerBeringung) Then
                            UpdateText(Content, "BeringernummerBeringung", Text)
                        End If
                        If Content.Contains(clsTextbaustein.TAG_Brief_BeringernummerBeringungMitKlammern) Then
                            If Text <> "" Then
                                UpdateText(Content, "BeringernummerBeringungMitKlammern", "(Beringer-Nr.: " & Text & ")")
                            Else
                                UpdateText(Content, "BeringernummerBeringungMitKlammern", "")
                            End If
                        End If
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_EMailAdresseBeringung) Then
                        ' The e-mail address is queried each time the tag appears, so every letter
                        ' with this tag makes one database call.
                        Text = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "eMail", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(oBeobachtung.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString.Trim
                        If Text.Trim <> "" Then
                            UpdateText(Content, "EMailAdresseBeringung", Text.Trim)
                        Else
                            UpdateText(Content, "EMailAdresseBeringung", "")
                        End If
                    End If
                    ' Both spellings of the EURING tag are accepted and filled from
                    ' Euring_Beringung as set by the caller.
                    If Content.Contains("#EURING-CodeBeringung#") Then
                        ' Both spellings get the same text, so either can be used in a text block.
                        UpdateText(Content, "EURING-CodeBeringung", Euring_Beringung)
                    End If
                    If Content.Contains("#EURINGCodeBeringung#") Then
                        UpdateText(Content, "EURINGCodeBeringung", Euring_Beringung)
                    End If
                End If
            End If
            ' The record is the one for GUID_Daten. Without a match, all Wiederfund tags stay in
            ' the text.
            oBeobachtung = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten)
            ' Every Wiederfund tag below is skipped when no record matches GUID_Daten.
            If oBeobachtung IsNot Nothing Then
                If Content.Contains(clsTextbaustein.TAG_Brief_VGWiederfund) Then
                    ' Case number of the Wiederfund record, inserted as stored.
                    UpdateText(Content, "VGWiederfund", oBeobachtung.Aktenzeichen)
                End If
                ' The special mark text is read once here because the combined ring tag below
                ' reuses it.
                If Content.Contains(clsTextbaustein.TAG_Brief_SonderkennzeichenWiederfund) Or
               Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfund) Or
               Content.Contains(clsTextbaustein.TAG_Brief_RingAndSonderkennzeichenWiederfund) Or
               Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfundZentrale) Then

                    ' Read once and shared by the plain mark tag and the combined ring tag.
                    Sonderkennzeichen = oBeobachtung.SonderkennzeichenTextKomplett(ID_Sprache)

                    If Content.Contains(clsTextbaustein.TAG_Brief_SonderkennzeichenWiederfund) Then
                        UpdateText(Content, "SonderkennzeichenWiederfund", Sonderkennzeichen)
                    End If
                    ' With a ring alias set, the alias ring number and the alias centre replace
                    ' the record's ring and centre in the text.
                    If GUID_Empty(GUID_RingnummerAlias) Then
                        ' The record ring text receives the centre addressee, just like the
                        ' ringing ring text.
                        Text = oBeobachtung.RingnummerText(True, True, BeringerAdressat)
                        If Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfund) Then
                            UpdateText(Content, "RingWiederfund", Text)
                        End If
                        If BeringerAdressat.Trim = "" Then
                            If Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfundZentrale) Then
                                UpdateText(Content, "RingWiederfundZentrale", oBeobachtung.Zentrale)
                            End If
                        Else
                            If Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfundZentrale) Then
                                UpdateText(Content, "RingWiederfundZentrale", BeringerAdressat)
                            End If
                        End If
                    Else
                        Dim Alias_Ringnumner As clsRingnummerAlias
                        ' The alias is loaded from the database by its GUID whenever this tag
                        ' group is filled.
                        Alias_Ringnumner = New clsRingnummerAlias(_App, GUID_RingnummerAlias)
                        Text = Alias_Ringnumner.AliasRingnummerText(True)
                        If Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfund) Then
                            UpdateText(Content, "RingWiederfund", Text)
                        End If
                        If Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfundZentrale) Then
                            UpdateText(Content, "RingWiederfundZentrale", Alias_Ringnumner.Alias_Zentrale)
                        End If
                    End If
                    ' Reuses Text from the ring branch just above, either the record ring or the
                    ' alias ring, so this must stay after that branch. Special marks are appended
                    ' after one space, and only when present.
                    If Content.Contains(clsTextbaustein.TAG_Brief_RingAndSonderkennzeichenWiederfund) Then
                        Dim RingUndSonderkennzeichen As String
                        RingUndSonderkennzeichen = Text
                        If Sonderkennzeichen.Trim <> "" Then
                            RingUndSonderkennzeichen &= " " & Sonderkennzeichen
                        End If
                        UpdateText(Content, "RingAndSonderkennzeichenWiederfund", RingUndSonderkennzeichen)
                    End If

                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfundZusaetzlich) Then
                    ' Extra ring and changed ring texts come from the record, whatever the alias
                    ' setting.
                    UpdateText(Content, "RingWiederfundZusaetzlich", oBeobachtung.RingZusaetzlichText(True))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_RingWiederfundGewechselt) Then
                    UpdateText(Content, "RingWiederfundGewechselt", oBeobachtung.RingGewechseltText(True))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_VeriRingWiederfund) Then
                    ' The ring verification is looked up in the in-memory reference list in the
                    ' letter language.
                    UpdateText(Content, "VeriRingWiederfund", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, oBeobachtung.ID_VerifikationRing, ID_Sprache))
                End If
                ' A record without a species (ID_Art of 0 or less) gets empty species tags instead
                ' of a lookup.
                If oBeobachtung.ID_Art > 0 Then
                    If Content.Contains(clsTextbaustein.TAG_Brief_VogelartWiederfund) Then
                        UpdateText(Content, "VogelartWiederfund", _App.NetObjects.ArtData.ArtData(oBeobachtung.ID_Art).DisplayText_Brief(ID_Sprache))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_VogelartWissenschaftlichWiederfund) Then
                        UpdateText(Content, "VogelartWissenschaftlichWiederfund", _App.NetObjects.ArtData.ArtData(oBeobachtung.ID_Art).Art_BirdBase)
                    End If
                Else
                    If Content.Contains(clsTextbaustein.TAG_Brief_VogelartWiederfund) Then
                        UpdateText(Content, "VogelartWiederfund", "")
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_VogelartWissenschaftlichWiederfund) Then
                        UpdateText(Content, "VogelartWissenschaftlichWiederfund", "")
                    End If
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_GeschlechtWiederfund) Then
                    ' Sex, age and breeding status of the Wiederfund are filled the same way as
                    ' for the ringing.
                    UpdateText(Content, "GeschlechtWiederfund", oBeobachtung.GeschlechtText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_AlterWiederfund) Then
                    UpdateText(Content, "AlterWiederfund", oBeobachtung.AlterText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_BrutstatusWiederfund) Then
                    UpdateText(Content, "BrutstatusWiederfund", oBeobachtung.BrutstatusText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_AlterMitBrutstatusWiederfund) Then
                    ' Cleared so the ringing join from above does not leak into this one.
                    s.Clear()
                    Text = oBeobachtung.AlterText(ID_Sprache)
                    If Text.Trim <> "" Then
                        s.Append(Text)
                    End If
                    Text = oBeobachtung.BrutstatusText(ID_Sprache)
                    If Text.Trim <> "" Then
                        If s.Length > 0 Then
                            s.Append(" / ")
                        End If
                        s.Append(Text)
                    End If
                    UpdateText(Content, "AlterMitBrutstatusWiederfund", s.ToString)
                End If
                If oBeobachtung.Datum.HasValue Then
                    ' The same 00:00 rule as for the ringing date applies here.
                    If oBeobachtung.Datum.Value.Hour > 0 Or oBeobachtung.Datum.Value.Minute > 0 Then
                        If Content.Contains(clsTextbaustein.TAG_Brief_DatumWiederfund) Then
                            UpdateText(Content, "DatumWiederfund", oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & " " & oBeobachtung.Datum.Value.ToString("HH:mm"))
                        End If
                    Else
                        If Content.Contains(clsTextbaustein.TAG_Brief_DatumWiederfund) Then
                            UpdateText(Content, "DatumWiederfund", oBeobachtung.Datum.Value.ToString("dd.MM.yyyy"))
                        End If
                    End If
                Else
                    If Content.Contains(clsTextbaustein.TAG_Brief_DatumWiederfund) Then
                        UpdateText(Content, "DatumWiederfund", "")
                    End If
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_DatumsgenauigkeitWiederfund) Then
                    ' Date accuracy text in the letter language.
                    UpdateText(Content, "DatumsgenauigkeitWiederfund", oBeobachtung.GenauigkeitDatumText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_OrtsangabenWiederfund) Then
                    UpdateText(Content, "OrtsangabenWiederfund", oBeobachtung.OrtsangabenText(ID_Sprache, True))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_StatusWiederfund) Then
                    ' Status text in the letter language.
                    UpdateText(Content, "StatusWiederfund", oBeobachtung.StatusText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_OrtsbezeichnungWiederfund) Then
                    UpdateText(Content, "OrtsbezeichnungWiederfund", oBeobachtung.Ortsbezeichnung)
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_FluegellaengeWiederfund) Then
                    UpdateText(Content, "FluegellaengeWiederfund", oBeobachtung.FluegellaengeText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_TeilfederlaengeWiederfund) Then
                    UpdateText(Content, "TeilfederlaengeWiederfund", oBeobachtung.TeilfederlaengeText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_FettWiederfund) Then
                    UpdateText(Content, "FettWiederfund", oBeobachtung.FettText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_MuskelWiederfund) Then
                    UpdateText(Content, "MuskelWiederfund", oBeobachtung.MuskelText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_GewichtWiederfund) Then
                    UpdateText(Content, "GewichtWiederfund", oBeobachtung.GewichtText(ID_Sprache))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_BemerkungenWiederfund) Then
                    UpdateText(Content, "BemerkungenWiederfund", oBeobachtung.Bemerkung)
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_RingnummerPartnerWiederfund) Then
                    ' The partner ring text is built with the two-argument form of RingnummerText.
                    UpdateText(Content, "RingnummerPartnerWiederfund", oBeobachtung.RingnummerText(True, False))
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_BeobachterWiederfund) Then
                    UpdateText(Content, "BeobachterWiederfund", oBeobachtung.Beobachter)
                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_Tagesdifferenz) Then
                    ' The day difference is converted to text implicitly.
                    UpdateText(Content, "Tagesdifferenz", oBeobachtung.Tagesdifferenz)
                End If


                ' Flugstrecke is in metres. Above 1000 the kilometre value is rounded with the
                ' default banker's rounding of Math.Round: 12345 gives "12", 2500 gives "2" and
                ' 3500 gives "4".
                If oBeobachtung.Flugstrecke > 1000 Then

                    If Content.Contains(clsTextbaustein.TAG_Brief_Flugstrecke) Then
                        UpdateText(Content, "Flugstrecke", Math.Round(oBeobachtung.Flugstrecke / 1000, 0))
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_FlugstreckeMitEinheit) Then
                        ' Example: 7800 metres give 7.8, which rounds to "8 km".
                        UpdateText(Content, "FlugstreckeMitEinheit", Math.Round(oBeobachtung.Flugstrecke / 1000, 0) & " km")
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_Flugrichtung) Then
                        ' The direction is inserted as stored in the record.
                        UpdateText(Content, "Flugrichtung", oBeobachtung.Flugrichtung)
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_FlugdatenVomBeringungsort) Then
                        ' The unit and place texts here are German, whatever ID_Sprache is.
                        Text = Math.Round(oBeobachtung.Flugstrecke / 1000, 0) & " km " & oBeobachtung.Flugrichtung & " vom Beringungsort"
                        UpdateText(Content, "FlugdatenVomBeringungsort", Text)
                    End If

                ElseIf oBeobachtung.Flugstrecke > 500 Then

                    ' Between 501 and 1000 metres the bare distance tag shows "1", while the tags
                    ' with a unit show metres; for example 750 gives "750 m".
                    If Content.Contains(clsTextbaustein.TAG_Brief_Flugstrecke) Then
                        ' The bare distance is in kilometres, so any distance from 501 to 1000
                        ' metres prints as "1".
                        UpdateText(Content, "Flugstrecke", "1")
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_FlugstreckeMitEinheit) Then
                        UpdateText(Content, "FlugstreckeMitEinheit", oBeobachtung.Flugstrecke & " m")
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_Flugrichtung) Then
                        UpdateText(Content, "Flugrichtung", oBeobachtung.Flugrichtung)
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_FlugdatenVomBeringungsort) Then
                        ' Example: 750 metres and direction "NE" give "750 m NE vom
                        ' Beringungsort".
                        Text = oBeobachtung.Flugstrecke & " m " & oBeobachtung.Flugrichtung & " vom Beringungsort"
                        UpdateText(Content, "FlugdatenVomBeringungsort", Text)
                    End If

                Else

                    ' 500 metres or less counts as the ringing site: the distance shows "-", the
                    ' direction is empty, and the combined text reads "am Beringungsort".
                    If Content.Contains(clsTextbaustein.TAG_Brief_Flugstrecke) Then
                        ' A dash instead of 0 marks a find at the ringing site.
                        UpdateText(Content, "Flugstrecke", "-")
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_Flugrichtung) Then
                        UpdateText(Content, "Flugrichtung", "")
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_FlugstreckeMitEinheit) Then
                        UpdateText(Content, "FlugstreckeMitEinheit", "-")
                    End If
                    If Content.Contains(clsTextbaustein.TAG_Brief_FlugdatenVomBeringungsort) Then
                        UpdateText(Content, "FlugdatenVomBeringungsort", "am Beringungsort")
                    End If

                End If
                If Content.Contains(clsTextbaustein.TAG_Brief_EMailAdresseWiederfund) Then
                    ' Same e-mail lookup as for the ringing, here for the Wiederfund record's
                    ' observer.
                    Text = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "eMail", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(oBeobachtung.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString.Trim
                    If Text.Trim <> "" Then
                        UpdateText(Content, "EMailAdresseWiederfund", Text.Trim)
                    Else
                        UpdateText(Content, "EMailAdresseWiederfund", "")
                    End If
                End If
                If Content.Contains("#EURING-CodeWiederfund#") Then
                    ' Both spellings are filled with the Wiederfund EURING text set by the caller.
                    UpdateText(Content, "EURING-CodeWiederfund", Euring_Wiederfund)
                End If
                If Content.Contains("#EURINGCodeWiederfund#") Then
                    UpdateText(Content, "EURINGCodeWiederfund", Euring_Wiederfund)
                End If
            End If
        End If

        ' Runs after all tags, so a "<tab>" that comes in with a placeholder value also becomes a
        ' tab.
        Content = Content.Replace("<tab>", vbTab)

        ' The filled text is returned; the caller's string is untouched because Content is ByVal.
        UpdateContent = Content
    End Function


#Region "Lebensgeschichte"

    ''' <summary>
    ''' Header texts of the control list. RowIndex 1 to 4 are the header rows and ColumnIndex 0 to
    ''' 16 the table columns. Cells covered by a span, and any unlisted cell, get "".
    ''' </summary>
    Private Function GetKontrolllisteHeaderText(ColumnIndex As Integer, RowIndex As Integer) As String

        ' Row 1 holds the main labels, row 2 the second line of each item, and rows 3 and 4 the
        ' remarks and notes.
        Select Case RowIndex
            Case 1
                ' Columns 3, 12 and 15 have no text in row 1 because the span on their left covers
                ' them.
                Select Case ColumnIndex
                    Case 0
                        Return "Nr."
                    Case 1
                        Return "Ring Nr."
                    Case 2
                        Return "Art"
                    Case 4
                        Return "G"
                    Case 5
                        Return "Alter"
                    Case 6
                        Return "Gew"
                    Case 7
                        Return "Flü"
                    Case 8
                        Return "Tfl"
                    Case 9
                        Return "Status"
                    Case 10
                        ' Column 10 holds find condition and find cause only for Wiederfund. For
                        ' Beringung the header stays empty, just as the data cells do.
                        Select Case Kontrollliste_Fundtyp
                            Case clsEnums.eFundTyp.Wiederfund
                                Return "FZ"
                            ' For Beringung this case is empty, so control leaves both Select
                            ' blocks and the function returns "" at its end.
                            Case clsEnums.eFundTyp.Beringung

                        End Select
                    Case 11
                        Return "Datum"
                    Case 13
                        Return "UH"
                    Case 14
                        Return "Deutscher Artname"
                    Case 16
                        Return "Vorgangsnr."
                    Case Else
                        Return ""
                End Select
            ' Row 2 sits under row 1: special mark under species, place under sex, distance under
            ' date and coordinates under the German species name.
            Case 2
                Select Case ColumnIndex
                    Case 2
                        Return "SK"
                    Case 3
                        Return "Kreis"
                    Case 4
                        Return "Bezugsort"
                    Case 10
                        Select Case Kontrollliste_Fundtyp
                            Case clsEnums.eFundTyp.Wiederfund
                                Return "FU"
                            Case clsEnums.eFundTyp.Beringung

                        End Select
                    Case 11
                        Return "Entf"
                    Case 12
                        Return "Richt"
                    Case 14
                        Return "Koordinaten"
                    Case Else
                        Return ""
                End Select
            ' Row 3 has the origin code under the special mark and the remarks starting at column
            ' 4.
            Case 3
                Select Case ColumnIndex
                    Case 2
                        Return "PRG"
                    Case 4
                        Return "Bemerkungen"
                    Case Else
                        Return ""
                End Select
            ' Row 4 only names the column for further notes and error messages.
            Case 4
                Select Case ColumnIndex
                    Case 4
                        Return "Weitere Hinweise / Fehlermeldungen"
                    Case Else
                        Return ""
                End Select
        End Select
        ' Reached for a RowIndex outside 1 to 4, or for column 10 in the Beringung list.
        Return ""

    End Function

    ''' <summary>
    ''' Column spans for the rows of one item. RowIndex 1 to 4 are also the four header rows, and 5
    ''' is the last data row. A span of 0 marks a cell covered by the span to its left, and that
    ''' cell is skipped when spans are set. Example: in row 1, "Art" at column 2 spans 2 and column
    ''' 3 returns 0.
    ''' </summary>
    Private Function GetKontrolllisteColumnSpan(ColumnIndex As Integer, RowIndex As Integer) As Integer

        ' Every span in a row plus the covered zeros must add up to 17 columns, or the grid
        ' misplaces cells.
        Select Case RowIndex
            Case 1
                Select Case ColumnIndex
                    Case 2
                        Return 2
                    Case 3
                        Return 0
                    ' Row 1: date spans columns 11 and 12, and the German species name spans 14
                    ' and 15.
                    Case 11
                        Return 2
                    Case 12
                        Return 0
                    Case 14
                        Return 2
                    Case 15
                        Return 0
                    Case Else
                        Return 1
                End Select
            Case 2
                Select Case ColumnIndex
                    Case 4
                        ' In row 2 the place spans columns 4 to 9, under the header cells from "G"
                        ' to "Status" of row 1.
                        Return 6
                    Case 5
                        Return 0
                    Case 6
                        Return 0
                    Case 7
                        Return 0
                    Case 8
                        Return 0
                    Case 9
                        Return 0
                    ' Row 2: direction spans 12 and 13, and coordinates span 14 to 16.
                    Case 12
                        Return 2
                    Case 13
                        Return 0
                    Case 14
                        Return 3
                    Case Else
                        Return 1
                End Select
            Case 3
                Select Case ColumnIndex
                    ' Row 3 joins columns 2 and 3, then column 4 spans up to column 15, leaving
                    ' column 16 single.
                    Case 2
                        Return 2
                    Case 3
                        Return 0
                    Case 4
                        ' From row 3 on, column 4 spans 12 columns so remarks and notes get the
                        ' width of most of the table.
                        Return 12
                    Case Else
                        Return 1
                End Select
            Case 4
                Select Case ColumnIndex
                    Case 4
                        ' Row 4 keeps columns 2 and 3 single, unlike row 3.
                        Return 12
                    Case Else
                        Return 1
                End Select
            ' Row 5 exists only for data, never as a header; its layout equals row 4.
            Case 5
                Select Case ColumnIndex
                    Case 4
                        Return 12
                    Case Else
                        Return 1
                End Select
        End Select
        ' Any other row index means no spans at all.
        Return 1

    End Function


    ''' <summary>
    ''' Widths in points for the 17 columns, 575 in total; any other index gets 0.
    ''' </summary>
    Private Function GetKontrolllisteColumnWidth(ColumnIndex As Integer) As Integer

        ' Check: 20+50+20+27+13+28+32+28+28+34+17+43+30+17+25+78+85 = 575. Example: the place cell
        ' of row 2 covers columns 4 to 9, that is 13+28+32+28+28+34 = 163 points.
        Select Case ColumnIndex
            Case 0
                Return 20
            Case 1
                Return 50
            Case 2
                Return 20
            Case 3
                Return 27
            Case 4
                Return 13
            Case 5
                Return 28
            Case 6
                Return 32
            Case 7
                Return 28
            Case 8
                Return 28
            Case 9
                Return 34
            Case 10
                Return 17
            Case 11
                Return 43
            Case 12
                Return 30
            Case 13
                Return 17
            Case 14
                Return 25
            Case 15
                ' With a span of 12 the remarks cell covers columns 4 to 15, that is 373 points.
                Return 78
            Case 16
                Return 85
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Picks the width by comparing the header text with the localized column names for ID_Sprache,
    ''' so it needs the same language the table was built with. An unknown column gets 20.
    ''' </summary>
    Private Function GetLebensgeschichteHeaderWidth(ColumnName As String, ID_Sprache As clsEnums.eSprache) As Integer

        Dim udtSprache As clsBirdBaseBeobachtungen.udtLegendSprache
        Dim s As String

        ' The legend texts are fetched on every call, so once per column.
        udtSprache = Beobachtungen.GetLegendSprache(ID_Sprache)
        ' Trim and lower-case on the column side and lower-case on the legend side make the match
        ' case-insensitive.
        s = ColumnName.Trim.ToLower

        If s = udtSprache.ColumnName_Datum.ToLower Then
            ' Example: a column titled like the legend's date name gets 50 points.
            Return 50
        ElseIf s = udtSprache.ColumnName_Land.ToLower Then
            Return 18
        ElseIf s = udtSprache.ColumnName_Ort.ToLower Then
            Return 140
        ElseIf s = udtSprache.ColumnName_Koordinaten.ToLower Then
            Return 50
        ElseIf s = udtSprache.ColumnName_Tagesdifferenz.ToLower Then
            Return 25
        ElseIf s = udtSprache.ColumnName_Entfernung.ToLower Then
            Return 25
        ElseIf s = udtSprache.ColumnName_Richtung.ToLower Then
            Return 25
        ElseIf s = udtSprache.ColumnName_Geschlecht.ToLower Then
            Return 12
        ElseIf s = udtSprache.ColumnName_Zusatzring.ToLower Then
            Return 12
        ElseIf s = udtSprache.ColumnName_Umberingung.ToLower Then
            Return 12
        ElseIf s = udtSprache.ColumnName_Fundzustand.ToLower Then
            Return 12
        ElseIf s = udtSprache.ColumnName_Ringnummer.ToLower Then
            Return 65
        ElseIf s = udtSprache.ColumnName_Vorgangsnummer.ToLower Then
            Return 70
        Else
            ' Columns without a matching legend name get a narrow default of 20 points.
            Return 20
        End If

    End Function


    ''' <summary>
    ''' Short code columns and numbers are centred; everything else, unknown names included, is
    ''' left-aligned.
    ''' </summary>
    Private Function GetLebensgeschichteStringFormat(ColumnName As String, ID_Sprache As clsEnums.eSprache) As Syncfusion.Pdf.Graphics.PdfStringFormat

        Dim udtSprache As clsBirdBaseBeobachtungen.udtLegendSprache
        Dim s As String

        ' The same comparison as for widths, so both must see the same language.
        udtSprache = Beobachtungen.GetLegendSprache(ID_Sprache)
        s = ColumnName.Trim.ToLower

        ' Single-letter code columns and the numeric day, distance and direction columns are
        ' centred.
        If s = udtSprache.ColumnName_Geschlecht.ToLower Then
            Return New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Center)
        ElseIf s = udtSprache.ColumnName_Zusatzring.ToLower Then
            Return New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Center)
        ElseIf s = udtSprache.ColumnName_Umberingung.ToLower Then
            Return New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Center)
        ElseIf s = udtSprache.ColumnName_Fundzustand.ToLower Then
            Return New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Center)
        ElseIf s = udtSprache.ColumnName_Tagesdifferenz.ToLower Then
            Return New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Center)
        ElseIf s = udtSprache.ColumnName_Entfernung.ToLower Then
            Return New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Center)
        ElseIf s = udtSprache.ColumnName_Richtung.ToLower Then
            Return New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Center)
        Else
            Return New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        End If

    End Function


    ''' <summary>
    ''' Draws the life history: a title with ring number, species and the first special mark, then
    ''' the table and the legend. Beobachtungen and its ringing record must exist. Always returns
    ''' True.
    ''' </summary>
    Private Function DoInsertLebensgeschichte(ByRef oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument,
                                      ByVal ID_Sprache As clsEnums.eSprache,
                                      ByVal AddNewPage As Boolean) As Boolean

        Dim DT As DataTable = Nothing
        Dim PDFTable As Syncfusion.Pdf.Grid.PdfGrid = Nothing
        Dim PDFTableStyle As Syncfusion.Pdf.Grid.PdfGridStyle = Nothing
        Dim PDFTableStyle_Cell As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Header As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim HeaderRow As Syncfusion.Pdf.Grid.PdfGridRow = Nothing

        Dim Content As String = ""
        Dim KopfText As String = ""
        Dim sbText As New StringBuilder
        Dim FontSize As Single = 8
        Dim PosXBoxBeginn As Single = 30

        ' Only German gets the German title; every other language uses the English one.
        Select Case ID_Sprache
            Case clsEnums.eSprache.German
                Content = "Lebensgeschichte"
            Case Else
                Content = "Biography"
        End Select


        ' Rows and column titles come already localized from the record set.
        DT = Beobachtungen.DataTableLebensgeschichte(ID_Sprache)

        PDFTableStyle = New Syncfusion.Pdf.Grid.PdfGridStyle()
        With PDFTableStyle
            ' Helvetica at 8 points is a built-in PDF font, independent of the configured font
            ' files.
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
            .CellSpacing = 0
        End With

        PDFTableStyle_Cell = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Cell
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.3)
            ' Only the bottom edge gets a visible 0.3-point rule, which draws one line under each
            ' row.
            .Borders.Bottom = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
        End With

        PDFTableStyle_Header = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Header
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.3)
            .Borders.Bottom = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
        End With

        PDFTable = New Syncfusion.Pdf.Grid.PdfGrid()
        With PDFTable
            .DataSource = DT
            .Style = PDFTableStyle
            .AllowRowBreakAcrossPages = False
            ' Column titles are repeated when the table runs over a page, and no row is split
            ' across pages.
            .RepeatHeader = True
        End With

        ' The header row carries the localized DataTable column names that the width and format
        ' helpers compare against.
        HeaderRow = PDFTable.Headers.Item(0)

        For i = 0 To HeaderRow.Cells.Count - 1
            HeaderRow.Cells.Item(i).StringFormat = GetLebensgeschichteStringFormat(CStr(HeaderRow.Cells.Item(i).Value), ID_Sprache)
            ' Widths are set per column from the header text; an unknown title falls back to 20.
            PDFTable.Columns.Item(i).Width = GetLebensgeschichteHeaderWidth(CStr(HeaderRow.Cells.Item(i).Value), ID_Sprache)
        Next
        ' Header cells get the bold style after their formats are set, so the explicit format of
        ' each cell stays.
        HeaderRow.ApplyStyle(PDFTableStyle_Header)

        For Each tblRow As Syncfusion.Pdf.Grid.PdfGridRow In PDFTable.Rows
            ' Every data row gets the bottom rule first, then its per-cell alignment.
            tblRow.ApplyStyle(PDFTableStyle_Cell)
            For i = 0 To tblRow.Cells.Count - 1
                ' Cell alignment follows the header text of the same column, so data and titles
                ' line up.
                tblRow.Cells(i).StringFormat = GetLebensgeschichteStringFormat(CStr(HeaderRow.Cells.Item(i).Value), ID_Sprache)
            Next
        Next

        If AddNewPage Then
            ' The page break comes before the title, so title and table stay together.
            oDoc.NewPage()
        End If

        ' The title comes first, followed by a carriage return and line feed, then the ring
        ' number.
        sbText.Append(Content & Chr(13) & Chr(10))
        sbText.Append(Beobachtungen.RingnummerText(True, False, ""))
        If Beobachtungen.First_ID_Art > 0 Then
            ' The species is appended only for a known species, that is for an ID above 0.
            sbText.Append(", " & _App.NetObjects.ArtData.ArtData(Beobachtungen.First_ID_Art).DisplayText_BirdBase)
        End If
        Dim SK As String

        ' The ringing record's special mark wins; otherwise the first non-empty mark of the later
        ' records is used, in index order.
        SK = Beobachtungen.Beringung.SonderkennzeichenTextKomplett(ID_Sprache)
        If SK.Trim = "" Then
            ' Here Wiederfund_Beobachtung receives an Integer index rather than a GUID.
            For i As Integer = 0 To Beobachtungen.Wiederfunde_Count - 1
                SK = Beobachtungen.Wiederfund_Beobachtung(i).SonderkennzeichenTextKomplett(ID_Sprache)
                If SK.Trim <> "" Then
                    Exit For
                End If
            Next
        End If
        If SK <> "" Then
            sbText.Append(Chr(13) & Chr(10) & Chr(13) & Chr(10) & SK)
        End If

        ' The title block is bold 10-point in the configured font, with spacing 10 after it.
        oDoc.AddText(sbText.ToString, Font.GetFont(10, True, False, False), Font.FontColor, PosXBoxBeginn, 0, 10)


        ' The table starts at the same x position as the title.
        oDoc.AddPdfGrid(PDFTable, PosXBoxBeginn, 0)
        ' The legend follows directly below the table at the same x position.
        AddLegende(oDoc, ID_Sprache, PosXBoxBeginn)

        Return True

    End Function


    ''' <summary>
    ''' Prints the legend below the history. The country, find condition and centre groups appear
    ''' only when the legend contains them, and entries with an empty value are skipped. The
    ''' explanations for days, distance, direction, sex, extra ring and re-ringing are always
    ''' printed. Always returns True.
    ''' </summary>
    Private Function AddLegende(ByRef oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument,
                                ByVal ID_Sprache As clsEnums.eSprache,
                                ByVal AddBeforePosX As Single) As Boolean

        Dim oLegende As clsLegende
        Dim LegendeGroup As clsLegendeGroup
        Dim LegendeFont As Syncfusion.Pdf.Graphics.PdfFont
        Dim LegendeHeaderFont As Syncfusion.Pdf.Graphics.PdfFont
        Dim udtSprache As clsBirdBaseBeobachtungen.udtLegendSprache
        Dim FontSize As Single = 8
        Dim PosXInhalt As Single

        udtSprache = Beobachtungen.GetLegendSprache(ID_Sprache)

        ' Entries use the regular face and headings the bold face of the general font, both at 8
        ' points.
        LegendeFont = Font.GetFont(FontSize, False, False, False)
        LegendeHeaderFont = Font.GetFont(FontSize, True, False, False)

        ' Group entries are indented by 6 beyond the headings.
        PosXInhalt = AddBeforePosX + 6

        ' Groups are looked up by their localized titles, so the same language must be used as for
        ' the table.
        oLegende = Beobachtungen.LegendeLebensgeschichte

        'Land / Landescode
        LegendeGroup = oLegende.Group(udtSprache.Legende_Landescode)
        If LegendeGroup IsNot Nothing Then
            ' The group heading reads "column name: legend title".
            oDoc.AddText(udtSprache.ColumnName_Land & ": " & udtSprache.Legende_Landescode, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)
            For Each LegendeItem As KeyValuePair(Of String, clsLegendeItem) In LegendeGroup.Items
                If LegendeItem.Value.Value.Trim = "" Then
                    Continue For
                End If
                ' Each entry is pushed further in by five leading spaces in the text, on top of
                ' the x offset.
                oDoc.AddText("     " & LegendeItem.Value.Value & ": " & LegendeItem.Value.Description, LegendeFont, Font.FontColor, PosXInhalt, 0, 0)
            Next
            ' A line with a single space ends each group and leaves room before the next.
            oDoc.AddText(" ", LegendeFont, Font.FontColor, AddBeforePosX, 0, 6)
        End If

        ' Day difference, distance and direction get one explanation line each, with no entries.
        oDoc.AddText(udtSprache.ColumnName_Tagesdifferenz & ": " & udtSprache.Legende_Tagesdifferenz, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)
        oDoc.AddText(udtSprache.ColumnName_Entfernung & ": " & udtSprache.Legende_Entfernung, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)
        oDoc.AddText(udtSprache.ColumnName_Richtung & ": " & udtSprache.Legende_Richtung, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)

        oDoc.AddText(udtSprache.ColumnName_Geschlecht & ": " & udtSprache.Legende_Geschlecht, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)
        ' These lines use AddBeforePosX + 6 directly, the same value as PosXInhalt.
        oDoc.AddText("     " & udtSprache.Legende_Geschlecht_Maennlich, LegendeFont, Font.FontColor, AddBeforePosX + 6, 0, 0)
        oDoc.AddText("     " & udtSprache.Legende_Geschlecht_Weiblich, LegendeFont, Font.FontColor, AddBeforePosX + 6, 0, 0)
        oDoc.AddText(" ", LegendeFont, Font.FontColor, AddBeforePosX, 0, 6)

        ' Extra ring and re-ringing are explained in one line each, without a closing gap.
        oDoc.AddText(udtSprache.ColumnName_Zusatzring & ": " & udtSprache.Legende_Zusatzring, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)
        oDoc.AddText(udtSprache.ColumnName_Umberingung & ": " & udtSprache.Legende_Umberingung, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)


        'Fundzustand
        LegendeGroup = oLegende.Group(udtSprache.Legende_Fundzustand)
        If LegendeGroup IsNot Nothing Then
            oDoc.AddText(udtSprache.ColumnName_Fundzustand & ": " & udtSprache.Legende_Fundzustand, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)
            For Each LegendeItem As KeyValuePair(Of String, clsLegendeItem) In LegendeGroup.Items
                If LegendeItem.Value.Value.Trim = "" Then
                    Continue For
                End If
                oDoc.AddText("     " & LegendeItem.Value.Value & ": " & LegendeItem.Value.Description, LegendeFont, Font.FontColor, PosXInhalt, 0, 0)
            Next
            oDoc.AddText(" ", LegendeFont, Font.FontColor, AddBeforePosX, 0, 6)
        End If


        'Zentrale
        LegendeGroup = oLegende.Group(udtSprache.Legende_Zentrale)
        If LegendeGroup IsNot Nothing Then
            ' The centre heading shows only the legend title, without a column name.
            oDoc.AddText(udtSprache.Legende_Zentrale, LegendeHeaderFont, Font.FontColor, AddBeforePosX, 0, 0)
            For Each LegendeItem As KeyValuePair(Of String, clsLegendeItem) In LegendeGroup.Items
                If LegendeItem.Value.Value.Trim = "" Then
                    Continue For
                End If
                ' Also AddBeforePosX + 6, the same indent as the other groups.
                oDoc.AddText("     " & LegendeItem.Value.Value & ": " & LegendeItem.Value.Description, LegendeFont, Font.FontColor, AddBeforePosX + 6, 0, 0)
            Next
            oDoc.AddText(" ", LegendeFont, Font.FontColor, AddBeforePosX, 0, 6)
        End If

        ' The return value is not read by DoInsertLebensgeschichte.
        Return True

    End Function

#End Region  ' Lebensgeschichte

#Region "Ringbestandsliste"


    ''' <summary>
    ''' Stock list for a set of ring series: the stock table and, when the option is on and rows
    ''' exist, the table of written-off rings. Returns False only when no stock table comes back.
    ''' </summary>
    Private Function DoInsertRingbestand_Ringserien(ByRef oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument,
                                                    ByVal Ringserien As List(Of String)) As Boolean


        Dim Functions As clsBirdBaseFunctions
        Dim TableDataRingbestand As DataTable = Nothing
        Dim TableDataRingbestandAbgeschrieben As DataTable = Nothing
        Dim Table_Ringbestand As Syncfusion.Pdf.Grid.PdfGrid = Nothing
        Dim Table_RingbestandAbgeschrieben As Syncfusion.Pdf.Grid.PdfGrid = Nothing
        Dim PDFTableStyle As Syncfusion.Pdf.Grid.PdfGridStyle = Nothing
        Dim PDFTableStyle_IgnoreBorder As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_IgnoreBorderDivider As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_IgnoreBorderCellDivider As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Header As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim HeaderRow As Syncfusion.Pdf.Grid.PdfGridRow = Nothing
        Dim HeaderFont As Syncfusion.Pdf.Graphics.PdfFont = Nothing
        Dim CountEntries As Integer
        Dim FontSize As Integer

        CountEntries = 0
        FontSize = 10

        ' A fresh helper is built here instead of using the Functions property; this local shadows
        ' that property.
        Functions = New clsBirdBaseFunctions(_App)

        ' Stock rows for the given series; the table layout below expects six columns.
        TableDataRingbestand = Functions.GetDataTableRingbestand(Ringserien)

        ' The written-off table is fetched only when the option is on; otherwise it stays Nothing
        ' and is skipped below.
        If _App.Optionen.BirdBaseSettings.IsInsertAbgeschriebenOnRingserie Then
            TableDataRingbestandAbgeschrieben = Functions.GetDataTableRingbestand_Abgeschrieben(Ringserien)
        End If

        ' Checked after the optional fetch, so the written-off query may already have run.
        If TableDataRingbestand Is Nothing Then
            Return False
        End If

        PDFTableStyle = New Syncfusion.Pdf.Grid.PdfGridStyle()
        With PDFTableStyle
            ' Courier, a fixed-width standard font, keeps series and counts in even columns.
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Courier, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(_App.System.BirdBase_PDF_TextColor))
            .CellSpacing = 0
            ' A padding of 1 on every side keeps the rows compact.
            .CellPadding.All = 1
        End With

        PDFTableStyle_IgnoreBorder = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_IgnoreBorder
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
        End With

        PDFTableStyle_IgnoreBorderDivider = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_IgnoreBorderDivider
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
            .Borders.Left = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
        End With

        PDFTableStyle_IgnoreBorderCellDivider = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_IgnoreBorderCellDivider
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
            ' Right-hand rule of 0.3 in the general font colour; this style draws the column
            ' dividers.
            .Borders.Right = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
        End With

        PDFTableStyle_Header = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Header
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
            ' Header rule and text use the system PDF colour, while the dividers use the general
            ' font's colour.
            .Borders.Bottom = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(_App.System.BirdBase_PDF_TextColor), 0.3)
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Courier, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(_App.System.BirdBase_PDF_TextColor))
        End With

        Table_Ringbestand = New Syncfusion.Pdf.Grid.PdfGrid()
        With Table_Ringbestand
            .DataSource = TableDataRingbestand
            .Style = PDFTableStyle
            .AllowRowBreakAcrossPages = False
            ' The header row repeats on each page and no row is split.
            .RepeatHeader = True
        End With

        ' Spaltentitel einrichten und formatieren
        HeaderRow = Table_Ringbestand.Headers.Item(0)
        ' The DataTable must have six columns: two pairs of series and count side by side, with
        ' two spacer columns of width 5. The header texts here replace its own column names.
        HeaderRow.Cells(0).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        HeaderRow.Cells(1).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
        HeaderRow.Cells(2).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        HeaderRow.Cells(3).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        HeaderRow.Cells(4).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        HeaderRow.Cells(5).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
        ' Header texts are fixed German labels, whatever the letter language.
        HeaderRow.Cells(0).Value = "Serie, Bereich"
        HeaderRow.Cells(1).Value = "Anzahl"
        HeaderRow.Cells(2).Value = " "
        HeaderRow.Cells(3).Value = " "
        HeaderRow.Cells(4).Value = "Serie, Bereich"
        HeaderRow.Cells(5).Value = "Anzahl"

        ' Total width: 180+42+5+5+180+42 = 454 points.
        Table_Ringbestand.Columns(0).Width = 180
        Table_Ringbestand.Columns(1).Width = 42
        Table_Ringbestand.Columns(2).Width = 5
        Table_Ringbestand.Columns(3).Width = 5
        Table_Ringbestand.Columns(4).Width = 180
        Table_Ringbestand.Columns(5).Width = 42

        ' The header style is applied after the formats and values are set.
        HeaderRow.ApplyStyle(PDFTableStyle_Header)

        For Each tblRow As Syncfusion.Pdf.Grid.PdfGridRow In Table_Ringbestand.Rows
            ' Each row first gets invisible borders; the divider cells below then replace the
            ' style of three cells.
            tblRow.ApplyStyle(PDFTableStyle_IgnoreBorder)
            tblRow.Cells(0).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
            tblRow.Cells(1).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
            tblRow.Cells(2).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
            tblRow.Cells(3).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
            tblRow.Cells(4).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
            tblRow.Cells(5).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
            ' Counted before the test, so the first row is number 1.
            CountEntries += 1
            ' CountEntries starts at 1 for the first row. Rows up to Rows.Count - 4 get the
            ' right-hand rule on columns 0, 2 and 4, and the last four rows get none. Example:
            ' with 10 rows, rows 1 to 6 get the rule.
            If CountEntries < Table_Ringbestand.Rows.Count - 3 Then
                tblRow.Cells(0).Style = PDFTableStyle_IgnoreBorderCellDivider
                tblRow.Cells(2).Style = PDFTableStyle_IgnoreBorderCellDivider
                tblRow.Cells(4).Style = PDFTableStyle_IgnoreBorderCellDivider
            End If
        Next

        If TableDataRingbestandAbgeschrieben IsNot Nothing Then
            If TableDataRingbestandAbgeschrieben.Rows.Count > 0 Then
                ' The counter restarts so the written-off table counts only its own rows.
                CountEntries = 0
                Table_RingbestandAbgeschrieben = New Syncfusion.Pdf.Grid.PdfGrid()
                With Table_RingbestandAbgeschrieben
                    ' It reuses the grid style and header, widths and alignments of the stock
                    ' table.
                    .DataSource = TableDataRingbestandAbgeschrieben
                    .Style = PDFTableStyle
                    .AllowRowBreakAcrossPages = False
                    .RepeatHeader = True
                End With

                ' Spaltentitel einrichten und formatieren
                HeaderRow = Table_RingbestandAbgeschrieben.Headers.Item(0)
                HeaderRow.Cells(0).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(1).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                HeaderRow.Cells(2).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(3).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(4).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(5).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                HeaderRow.Cells(0).Value = "Serie, Bereich"
                HeaderRow.Cells(1).Value = "Anzahl"
                HeaderRow.Cells(2).Value = " "
                HeaderRow.Cells(3).Value = " "
                HeaderRow.Cells(4).Value = "Serie, Bereich"
                HeaderRow.Cells(5).Value = "Anzahl"

                Table_RingbestandAbgeschrieben.Columns(0).Width = 180
                Table_RingbestandAbgeschrieben.Columns(1).Width = 42
                Table_RingbestandAbgeschrieben.Columns(2).Width = 5
                Table_RingbestandAbgeschrieben.Columns(3).Width = 5
                Table_RingbestandAbgeschrieben.Columns(4).Width = 180
                Table_RingbestandAbgeschrieben.Columns(5).Width = 42

                HeaderRow.ApplyStyle(PDFTableStyle_Header)

                For Each tblRow As Syncfusion.Pdf.Grid.PdfGridRow In Table_RingbestandAbgeschrieben.Rows
                    tblRow.ApplyStyle(PDFTableStyle_IgnoreBorder)
                    tblRow.Cells(0).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(1).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                    tblRow.Cells(2).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(3).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(4).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(5).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                    CountEntries += 1
                    ' For the written-off table only the last two rows stay without a rule.
                    ' Example: with 10 rows, rows 1 to 8 get it.
                    If CountEntries < Table_RingbestandAbgeschrieben.Rows.Count - 1 Then
                        tblRow.Cells(0).Style = PDFTableStyle_IgnoreBorderCellDivider
                        tblRow.Cells(2).Style = PDFTableStyle_IgnoreBorderCellDivider
                        tblRow.Cells(4).Style = PDFTableStyle_IgnoreBorderCellDivider
                    End If
                Next
            End If
        End If

        ' The headings use bold Helvetica at 10 points, not the configured fonts.
        HeaderFont = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, 10, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)

        ' Heading and tables are indented to x 50, with today's date in the heading.
        oDoc.AddText("Ringbestand am " & Now.ToString("dd.MM.yyyy"), HeaderFont, _App.System.BirdBase_PDF_TextColor, 50, 0, 5)
        oDoc.AddPdfGrid(Table_Ringbestand, 50, 0)

        If Table_RingbestandAbgeschrieben IsNot Nothing Then
            ' Below 650 the written-off table starts on a new page together with its heading.
            If oDoc.PosY > 650 Then
                oDoc.NewPage()
            End If
            oDoc.AddText("Abgeschriebene Ringe am " & Now.ToString("dd.MM.yyyy"), HeaderFont, _App.System.BirdBase_PDF_TextColor, 50, 0, 5)
            ' Drawn below its own heading at the same indent as the stock table.
            oDoc.AddPdfGrid(Table_RingbestandAbgeschrieben, 50, 0)
        End If

        ' Reached whether or not the written-off table was drawn.
        Return True

    End Function


    ''' <summary>
    ''' Stock list for one observer, laid out like the series list but with eight columns (series,
    ''' count and Ausgabe twice). The text blocks "Vor Ringliste", "Vor Ringliste (Abgeschrieben)"
    ''' and "Nach Ringliste" of the letter type frame the tables and are filled in the observer's
    ''' language. Returns False only when no stock table exists.
    ''' </summary>
    Private Function DoInsertRingbestand_Beobachter(ByRef oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument,
                                                    ByVal ID_Brieftyp As clsEnums.eBrieftypen,
                                                    ByVal GUID_Beobachter As String) As Boolean


        Dim Beobachter As clsBeobachter
        Dim TableText As clsTextbaustein
        Dim TableDataRingbestand As DataTable = Nothing
        Dim TableDataRingbestandAbgeschrieben As DataTable = Nothing
        Dim Table_Ringbestand As Syncfusion.Pdf.Grid.PdfGrid = Nothing
        Dim Table_RingbestandAbgeschrieben As Syncfusion.Pdf.Grid.PdfGrid = Nothing
        Dim PDFTableStyle As Syncfusion.Pdf.Grid.PdfGridStyle = Nothing
        Dim PDFTableStyle_IgnoreBorder As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_IgnoreBorderDivider As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_IgnoreBorderCellDivider As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Header As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim HeaderRow As Syncfusion.Pdf.Grid.PdfGridRow = Nothing
        Dim HeaderFont As Syncfusion.Pdf.Graphics.PdfFont = Nothing
        Dim CountEntries As Integer
        Dim FontSize As Integer
        Dim Text As String

        CountEntries = 0
        Text = ""
        FontSize = 10

        ' The observer is loaded once and serves the tables, the heading and the language of the
        ' text blocks.
        Beobachter = New clsBeobachter(_App, GUID_Beobachter)

        ' Stock rows of this observer; the layout below expects eight columns.
        TableDataRingbestand = Beobachter.DataTable_Ringbestand

        ' A separate option from the one for the series list controls the written-off table here.
        If _App.Optionen.BirdBaseSettings.IsInsertAbgeschriebenOnBeobachter Then
            TableDataRingbestandAbgeschrieben = Beobachter.DataTable_RingbestandAbgeschrieben
        End If

        If TableDataRingbestand Is Nothing Then
            Return False
        End If

        PDFTableStyle = New Syncfusion.Pdf.Grid.PdfGridStyle()
        With PDFTableStyle
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Courier, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
            ' The text colour comes from the general font, unlike the series list, which uses the
            ' system colour.
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
            .CellSpacing = 0
            .CellPadding.All = 1
        End With

        PDFTableStyle_IgnoreBorder = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_IgnoreBorder
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
        End With

        PDFTableStyle_IgnoreBorderDivider = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_IgnoreBorderDivider
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
            .Borders.Left = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
        End With

        PDFTableStyle_IgnoreBorderCellDivider = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_IgnoreBorderCellDivider
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
            .Borders.Right = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
        End With

        PDFTableStyle_Header = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Header
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0)
            .Borders.Bottom = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
            ' Bold Courier header with a rule below in the general font colour.
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Courier, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)
        End With

        Table_Ringbestand = New Syncfusion.Pdf.Grid.PdfGrid()
        With Table_Ringbestand
            .DataSource = TableDataRingbestand
            .Style = PDFTableStyle
            .AllowRowBreakAcrossPages = False
            .RepeatHeader = True
        End With

        ' Spaltentitel einrichten und formatieren
        HeaderRow = Table_Ringbestand.Headers.Item(0)
        HeaderRow.Cells(0).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        HeaderRow.Cells(1).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
        HeaderRow.Cells(2).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
        HeaderRow.Cells(3).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        HeaderRow.Cells(4).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        HeaderRow.Cells(5).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
        HeaderRow.Cells(6).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
        HeaderRow.Cells(7).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
        ' Headers differ from the series list: a short "Anz." column and a right-aligned "Ausgabe"
        ' column.
        HeaderRow.Cells(0).Value = "Serie, Bereich"
        HeaderRow.Cells(1).Value = "Anz."
        HeaderRow.Cells(2).Value = "Ausgabe"
        HeaderRow.Cells(3).Value = " "
        HeaderRow.Cells(4).Value = " "
        HeaderRow.Cells(5).Value = "Serie, Bereich"
        HeaderRow.Cells(6).Value = "Anz."
        HeaderRow.Cells(7).Value = "Ausgabe"

        ' Total width: 130+35+70+5+5+130+35+70 = 480 points.
        Table_Ringbestand.Columns(0).Width = 130
        Table_Ringbestand.Columns(1).Width = 35
        Table_Ringbestand.Columns(2).Width = 70
        Table_Ringbestand.Columns(3).Width = 5
        Table_Ringbestand.Columns(4).Width = 5
        Table_Ringbestand.Columns(5).Width = 130
        Table_Ringbestand.Columns(6).Width = 35
        Table_Ringbestand.Columns(7).Width = 70

        HeaderRow.ApplyStyle(PDFTableStyle_Header)

        For Each tblRow As Syncfusion.Pdf.Grid.PdfGridRow In Table_Ringbestand.Rows
            ' Invisible borders first; the dividers below then override five of the eight cells.
            tblRow.ApplyStyle(PDFTableStyle_IgnoreBorder)
            tblRow.Cells(0).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
            tblRow.Cells(1).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
            tblRow.Cells(2).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
            tblRow.Cells(3).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
            tblRow.Cells(4).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
            tblRow.Cells(5).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
            tblRow.Cells(6).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
            tblRow.Cells(7).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
            CountEntries += 1
            ' Same counting as the series list: the last four rows get no right-hand rule. Here
            ' the rule is drawn on columns 0, 1, 3, 5 and 6.
            If CountEntries < Table_Ringbestand.Rows.Count - 3 Then
                tblRow.Cells(0).Style = PDFTableStyle_IgnoreBorderCellDivider
                tblRow.Cells(1).Style = PDFTableStyle_IgnoreBorderCellDivider
                tblRow.Cells(3).Style = PDFTableStyle_IgnoreBorderCellDivider
                tblRow.Cells(5).Style = PDFTableStyle_IgnoreBorderCellDivider
                tblRow.Cells(6).Style = PDFTableStyle_IgnoreBorderCellDivider
            End If
        Next

        If TableDataRingbestandAbgeschrieben IsNot Nothing Then
            If TableDataRingbestandAbgeschrieben.Rows.Count > 0 Then
                ' The counter restarts for the written-off table.
                CountEntries = 0
                Table_RingbestandAbgeschrieben = New Syncfusion.Pdf.Grid.PdfGrid()
                With Table_RingbestandAbgeschrieben
                    .DataSource = TableDataRingbestandAbgeschrieben
                    .Style = PDFTableStyle
                    .AllowRowBreakAcrossPages = False
                    .RepeatHeader = True
                End With

                ' Spaltentitel einrichten und formatieren
                HeaderRow = Table_RingbestandAbgeschrieben.Headers.Item(0)
                HeaderRow.Cells(0).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(1).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                HeaderRow.Cells(2).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                HeaderRow.Cells(3).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(4).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(5).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(6).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                HeaderRow.Cells(7).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                HeaderRow.Cells(0).Value = "Serie, Bereich"
                HeaderRow.Cells(1).Value = "Anz."
                HeaderRow.Cells(2).Value = "Ausgabe"
                HeaderRow.Cells(3).Value = " "
                HeaderRow.Cells(4).Value = " "
                HeaderRow.Cells(5).Value = "Serie, Bereich"
                HeaderRow.Cells(6).Value = "Anz."
                HeaderRow.Cells(7).Value = "Ausgabe"

                Table_RingbestandAbgeschrieben.Columns(0).Width = 130
                Table_RingbestandAbgeschrieben.Columns(1).Width = 35
                Table_RingbestandAbgeschrieben.Columns(2).Width = 70
                Table_RingbestandAbgeschrieben.Columns(3).Width = 5
                Table_RingbestandAbgeschrieben.Columns(4).Width = 5
                Table_RingbestandAbgeschrieben.Columns(5).Width = 130
                Table_RingbestandAbgeschrieben.Columns(6).Width = 35
                Table_RingbestandAbgeschrieben.Columns(7).Width = 70

                HeaderRow.ApplyStyle(PDFTableStyle_Header)

                For Each tblRow As Syncfusion.Pdf.Grid.PdfGridRow In Table_RingbestandAbgeschrieben.Rows
                    tblRow.ApplyStyle(PDFTableStyle_IgnoreBorder)
                    tblRow.Cells(0).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(1).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                    tblRow.Cells(2).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                    tblRow.Cells(3).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(4).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(5).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(6).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                    tblRow.Cells(7).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Right)
                    CountEntries += 1
                    ' The last two rows of the written-off table stay without a rule, as in the
                    ' series list.
                    If CountEntries < Table_RingbestandAbgeschrieben.Rows.Count - 1 Then
                        tblRow.Cells(0).Style = PDFTableStyle_IgnoreBorderCellDivider
                        tblRow.Cells(1).Style = PDFTableStyle_IgnoreBorderCellDivider
                        tblRow.Cells(3).Style = PDFTableStyle_IgnoreBorderCellDivider
                        tblRow.Cells(5).Style = PDFTableStyle_IgnoreBorderCellDivider
                        tblRow.Cells(6).Style = PDFTableStyle_IgnoreBorderCellDivider
                    End If
                Next
            End If
        End If

        ' The heading uses the configured font in bold at 12 points.
        HeaderFont = Font.GetFont(12, True, False, False)

        ' Example: name N and code C give "Ringbestand N (Beringer-Nr.: C)"; an empty code still
        ' leaves the brackets.
        oDoc.AddText("Ringbestand " & Beobachter.Beobachter_Name & " (Beringer-Nr.: " & Beobachter.Code_Beringer & ")", HeaderFont, Font.FontColor, 50, 0, 5)

        ' Text blocks are looked up by letter type and a fixed name; UpdateContent fills their
        ' placeholders from the addressee and records this instance holds.
        TableText = New clsTextbaustein(_App, ID_Brieftyp, "Vor Ringliste")
        Text = UpdateContent(TableText.Content(Beobachter.ID_Sprache), Beobachter.ID_Sprache)
        ' An empty text block prints nothing, so no gap is left.
        If Text.Trim <> "" Then
            ' Drawn at the table indent of 50, with spacing 10 before and after.
            oDoc.AddText(Text, Font.FontRegular, Font.FontColor, 50, 10, 10)
        End If

        oDoc.AddPdfGrid(Table_Ringbestand, 50, 0)

        If Table_RingbestandAbgeschrieben IsNot Nothing Then
            ' Below 650 the written-off part starts on a new page together with its text block.
            If oDoc.PosY > 650 Then
                oDoc.NewPage()
            End If

            TableText = New clsTextbaustein(_App, ID_Brieftyp, "Vor Ringliste (Abgeschrieben)")
            Text = UpdateContent(TableText.Content(Beobachter.ID_Sprache), Beobachter.ID_Sprache)
            If Text.Trim <> "" Then
                oDoc.AddText(Text, Font.FontRegular, Font.FontColor, 50, 10, 10)
            End If

            oDoc.AddPdfGrid(Table_RingbestandAbgeschrieben, 50, 0)
        End If

        ' The closing block follows the last table drawn.
        TableText = New clsTextbaustein(_App, ID_Brieftyp, "Nach Ringliste")
        Text = UpdateContent(TableText.Content(Beobachter.ID_Sprache), Beobachter.ID_Sprache)
        If Text.Trim <> "" Then
            oDoc.AddText(Text, Font.FontRegular, Font.FontColor, 50, 0, 10)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Control list for imported records. Each entry of oKontrolllisteItems becomes five table
    ''' rows, numbered from 1 in the dictionary's enumeration order. Observer data comes from
    ''' GUID_Beobachter and the file name from GUID_Import. Always returns True.
    ''' </summary>
    Private Function DoInsertKontrollliste(ByRef oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument, ByVal Adressat As clsBeobachter, ByVal oKontrolllisteItems As Dictionary(Of String, clsKontrolllisteItem)) As Boolean

        Dim Legende As clsLegendeGroup = Nothing
        Dim DR As DataRow = Nothing
        Dim Table As Syncfusion.Pdf.Grid.PdfGrid = Nothing
        Dim Table_AdressatenDaten As Syncfusion.Pdf.Grid.PdfGrid = Nothing
        Dim Table_StyleGeneral As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim TableDataKontrollliste_AdressatenDaten As DataTable = Nothing
        Dim DR_AdressatenDaten As DataRow = Nothing
        Dim PDFTableStyle As Syncfusion.Pdf.Grid.PdfGridStyle = Nothing
        Dim PDFTableStyle_AdressatenDaten As Syncfusion.Pdf.Grid.PdfGridStyle = Nothing
        Dim HeaderRow As Syncfusion.Pdf.Grid.PdfGridRow = Nothing
        Dim PDFTableStyle_Cell_Grau As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Cell_SchwarzOben As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Cell_SchwarzUnten As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Cell_Groesser As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Cell_Nachhinten_Schwarz As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Cell_AbweichenderBeobachter As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Cell_Bemerkungen As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim HeaderFont As Syncfusion.Pdf.Graphics.PdfFont = Nothing
        Dim KopfFont As Syncfusion.Pdf.Graphics.PdfFont = Nothing
        Dim sl As New SortedList(Of Integer, Integer)
        Dim tbKontrollListeAdressatenDaten As clsTextbaustein = Nothing
        Dim Beobachter As clsBeobachter = Nothing
        Dim CurCell As Integer = 1
        Dim Menge As Integer = 0
        Dim FontSize As Integer
        Dim Import As clsImport = Nothing
        Dim KontrolllisteItem As clsKontrolllisteItem
        Dim Ringnummer As String
        Dim sb As New StringBuilder
        Dim AbweichenderBeobachter As String = ""

        ' Control list cells use 9 points; the info table above uses 10.
        FontSize = 9
        ' Observer and import are loaded from the property GUIDs, not from the Adressat parameter.
        Beobachter = New clsBeobachter(_App, GUID_Beobachter)
        Import = New clsImport(_App, GUID_Import)
        ' The table of an earlier call is disposed and built again from scratch.
        _DataTableKontrollliste?.Dispose()
        _DataTableKontrollliste = Nothing

        _DataTableKontrollliste = New DataTable
        ' Seventeen string columns, SP_0 to SP_16, match the widths, spans and header texts above.
        For i As Integer = 0 To 16
            ' Column names SP_0 to SP_16 are used below to address the cells.
            _DataTableKontrollliste.Columns.Add("SP_" & i, GetType(System.String))
        Next

        ' Row numbers in SP_0 follow the dictionary's enumeration order.
        For Each Ringnummer In oKontrolllisteItems.Keys
            KontrolllisteItem = oKontrolllisteItems.Item(Ringnummer)
            Menge += 1
            DR = _DataTableKontrollliste.NewRow
            With DR
                ' Menge is an Integer stored in a string column, so it is kept as text.
                .Item("SP_0") = Menge
                ' The first row puts the centre in column 1 under "Ring Nr."; series and number
                ' follow in the same column of the second row.
                .Item("SP_1") = KontrolllisteItem.Zentrale
                .Item("SP_2") = KontrolllisteItem.Art_Kuerzel
                .Item("SP_4") = KontrolllisteItem.Geschlecht
                .Item("SP_5") = KontrolllisteItem.Alter
                .Item("SP_6") = KontrolllisteItem.Gewicht
                .Item("SP_7") = KontrolllisteItem.Fluegellaenge
                .Item("SP_8") = KontrolllisteItem.Teilfederlaenge
                ' The four breeding status parts are joined without a separator.
                .Item("SP_9") = KontrolllisteItem.BStatus_1 & KontrolllisteItem.BStatus_2 & KontrolllisteItem.BStatus_3 & KontrolllisteItem.BStatus_4
                Select Case Kontrollliste_Fundtyp
                    Case clsEnums.eFundTyp.Wiederfund
                        ' Find condition in column 10 only for Wiederfund lists; ringing lists
                        ' leave it empty.
                        .Item("SP_10") = KontrolllisteItem.Fundzustand
                    Case Else
                        .Item("SP_10") = ""
                End Select
                .Item("SP_11") = KontrolllisteItem.Datum
                .Item("SP_13") = KontrolllisteItem.UH
                .Item("SP_14") = KontrolllisteItem.Art_Deutsch
                .Item("SP_16") = KontrolllisteItem.Aktenzeichen
            End With
            _DataTableKontrollliste.Rows.Add(DR)

            DR = _DataTableKontrollliste.NewRow
            With DR
                ' Series and number are joined directly. Example: series "X" and number "123" give
                ' "X123".
                .Item("SP_1") = (KontrolllisteItem.Ringserie & KontrolllisteItem.Ringnummer)
                .Item("SP_2") = KontrolllisteItem.Sonderkennzeichen
                .Item("SP_3") = KontrolllisteItem.Kreisschluessel
                .Item("SP_4") = KontrolllisteItem.Ort
                Select Case Kontrollliste_Fundtyp
                    Case clsEnums.eFundTyp.Wiederfund
                        .Item("SP_10") = KontrolllisteItem.Fundursache
                    Case Else
                        .Item("SP_10") = ""
                End Select
                .Item("SP_11") = KontrolllisteItem.Entfernung
                .Item("SP_12") = KontrolllisteItem.Richtung
                .Item("SP_14") = KontrolllisteItem.Koordinaten
            End With
            _DataTableKontrollliste.Rows.Add(DR)

            DR = _DataTableKontrollliste.NewRow
            With DR
                ' Origin goes under the special mark, and remarks start at column 4.
                .Item("SP_2") = KontrolllisteItem.Herkunft
                .Item("SP_4") = KontrolllisteItem.Bemerkungen
            End With
            _DataTableKontrollliste.Rows.Add(DR)

            ' Cleared for each item so the previous item's note never carries over.
            AbweichenderBeobachter = ""
            ' A deviating observer is noted only when both the import and the item name an
            ' observer and the two differ. The name is looked up in German.
            If Not GUID_Empty(Import.GUID_Beobachter) And Not GUID_Empty(KontrolllisteItem.GUID_Beobachter) Then
                If Not GUID_Equal(Import.GUID_Beobachter, KontrolllisteItem.GUID_Beobachter) Then
                    ' The observer name is read from the in-memory data.
                    AbweichenderBeobachter = "Abweichender Beobachter: " & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, KontrolllisteItem.GUID_Beobachter, clsEnums.eSprache.German)
                End If
            End If
            DR = _DataTableKontrollliste.NewRow
            With DR
                .Item("SP_4") = AbweichenderBeobachter
            End With
            _DataTableKontrollliste.Rows.Add(DR)

            DR = _DataTableKontrollliste.NewRow
            With DR
                ' Correction information is trimmed before it is stored.
                .Item("SP_4") = KontrolllisteItem.KorrekturInformationen.Trim
            End With
            _DataTableKontrollliste.Rows.Add(DR)


        Next

        PDFTableStyle = New Syncfusion.Pdf.Grid.PdfGridStyle()
        With PDFTableStyle
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
            .CellSpacing = 0
        End With

        PDFTableStyle_AdressatenDaten = New Syncfusion.Pdf.Grid.PdfGridStyle()
        With PDFTableStyle_AdressatenDaten
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, 10, Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
            .CellSpacing = 0
        End With

        Table_StyleGeneral = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With Table_StyleGeneral
            ' Cells of the info table get 0.1-point transparent borders.
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.1)
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
        End With

        ' First header row: bold with a 0.3-point rule above it.
        PDFTableStyle_Cell_Grau = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Cell_Grau
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.1)
            .Borders.Top = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
        End With

        ' Middle header rows: bold without a visible rule.
        PDFTableStyle_Cell_SchwarzOben = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Cell_SchwarzOben
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.1)
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
        End With

        ' Last header row: bold with a rule below, closing the header block.
        PDFTableStyle_Cell_SchwarzUnten = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Cell_SchwarzUnten
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.1)
            .Borders.Bottom = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
            .Font = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
        End With

        ' First row of each item: a rule above it and extra padding.
        PDFTableStyle_Cell_Groesser = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Cell_Groesser
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.1)
            .Borders.Top = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
            .CellPadding = New Syncfusion.Pdf.PdfPaddings(0, 0, 3, 0)
        End With

        PDFTableStyle_Cell_Nachhinten_Schwarz = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Cell_Nachhinten_Schwarz
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.1)
        End With

        PDFTableStyle_Cell_AbweichenderBeobachter = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Cell_AbweichenderBeobachter
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.1)
            .Borders.Bottom = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor), 0.3)
            .CellPadding = New Syncfusion.Pdf.PdfPaddings(0, 0, 0, 3)
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Drawing.Color.Red))
        End With

        PDFTableStyle_Cell_Bemerkungen = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Cell_Bemerkungen
            .Borders.All = New Syncfusion.Pdf.Graphics.PdfPen(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Transparent), 0.1)
            ' Orange text, no visible rule.
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Drawing.Color.Orange))
        End With

        Table = New Syncfusion.Pdf.Grid.PdfGrid()
        With Table
            .DataSource = _DataTableKontrollliste
            .Style = PDFTableStyle
            .AllowRowBreakAcrossPages = False
            ' Header rows repeat on each page and no row is split, so a page break can still fall
            ' between the rows of one item.
            .RepeatHeader = True
        End With

        ' The 17 grid columns take their widths from GetKontrolllisteColumnWidth.
        For i = 0 To Table.Columns.Count - 1
            Table.Columns.Item(i).Width = GetKontrolllisteColumnWidth(i)
        Next

        Table.Headers.Clear()
        ' Four hand-built header rows replace the one derived from the column names. Each one uses
        ' RowIndex 1 to 4 of the text and span helpers.
        Table.Headers.Add(4)

        HeaderRow = Table.Headers.Item(0)
        For i = 0 To HeaderRow.Cells.Count - 1
            ' Cells with a span of 0 are skipped and stay empty under the span on their left.
            If GetKontrolllisteColumnSpan(i, 1) > 0 Then
                HeaderRow.Cells(i).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(i).Value = GetKontrolllisteHeaderText(i, 1)
                HeaderRow.Cells(i).ColumnSpan = GetKontrolllisteColumnSpan(i, 1)
            Else
                Continue For
            End If
        Next
        ' The style is applied to the whole row after its cells are set.
        HeaderRow.ApplyStyle(PDFTableStyle_Cell_Grau)

        HeaderRow = Table.Headers.Item(1)
        For i = 0 To HeaderRow.Cells.Count - 1
            If GetKontrolllisteColumnSpan(i, 2) > 0 Then
                HeaderRow.Cells(i).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(i).Value = GetKontrolllisteHeaderText(i, 2)
                HeaderRow.Cells(i).ColumnSpan = GetKontrolllisteColumnSpan(i, 2)
            Else
                Continue For
            End If
        Next
        HeaderRow.ApplyStyle(PDFTableStyle_Cell_SchwarzOben)

        HeaderRow = Table.Headers.Item(2)
        For i = 0 To HeaderRow.Cells.Count - 1
            If GetKontrolllisteColumnSpan(i, 3) > 0 Then
                HeaderRow.Cells(i).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(i).Value = GetKontrolllisteHeaderText(i, 3)
                HeaderRow.Cells(i).ColumnSpan = GetKontrolllisteColumnSpan(i, 3)
            Else
                Continue For
            End If
        Next
        HeaderRow.ApplyStyle(PDFTableStyle_Cell_SchwarzOben)

        HeaderRow = Table.Headers.Item(3)
        For i = 0 To HeaderRow.Cells.Count - 1
            If GetKontrolllisteColumnSpan(i, 4) > 0 Then
                HeaderRow.Cells(i).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                HeaderRow.Cells(i).Value = GetKontrolllisteHeaderText(i, 4)
                HeaderRow.Cells(i).ColumnSpan = GetKontrolllisteColumnSpan(i, 4)
            Else
                Continue For
            End If
        Next
        HeaderRow.ApplyStyle(PDFTableStyle_Cell_SchwarzUnten)

        ' CurCell walks from 1 to 5 for each item and restarts at 1. This relies on every item
        ' adding exactly five rows in the loop above; a change in that count shifts every style
        ' and span that follows.
        For Each tblRow As Syncfusion.Pdf.Grid.PdfGridRow In Table.Rows
            For i = 0 To tblRow.Cells.Count - 1
                ' Data rows use the same span table with CurCell as row index, so the data lines
                ' up under the header texts.
                If GetKontrolllisteColumnSpan(i, CurCell) > 0 Then
                    tblRow.Cells(i).StringFormat = New Syncfusion.Pdf.Graphics.PdfStringFormat(Syncfusion.Pdf.Graphics.PdfTextAlignment.Left)
                    tblRow.Cells(i).ColumnSpan = GetKontrolllisteColumnSpan(i, CurCell)
                Else
                    Continue For
                End If
            Next
            Select Case CurCell
                Case 1
                    ' The first row of an item gets a rule above it and a top padding of 3, which
                    ' separates one ring from the next.
                    tblRow.ApplyStyle(PDFTableStyle_Cell_Groesser)
                    CurCell = 2
                Case 2
                    tblRow.ApplyStyle(PDFTableStyle_Cell_Nachhinten_Schwarz)
                    CurCell = 3
                Case 3
                    tblRow.ApplyStyle(PDFTableStyle_Cell_Nachhinten_Schwarz)
                    CurCell = 4
                Case 4
                    ' The fourth row of an item holds the deviating observer and is drawn in
                    ' orange.
                    tblRow.ApplyStyle(PDFTableStyle_Cell_Bemerkungen)
                    CurCell = 5
                Case 5
                    ' The fifth row holds the correction information, drawn in red, and its rule
                    ' below closes the item.
                    tblRow.ApplyStyle(PDFTableStyle_Cell_AbweichenderBeobachter)
                    CurCell = 1
            End Select
        Next

        TableDataKontrollliste_AdressatenDaten = New DataTable
        ' Columns.Add with only a name creates string columns.
        TableDataKontrollliste_AdressatenDaten.Columns.Add("Feld")
        TableDataKontrollliste_AdressatenDaten.Columns.Add("Wert")

        ' Beringung gets the ringer block; any other find type gets the Wiederfund texts.
        Select Case Kontrollliste_Fundtyp
            Case clsEnums.eFundTyp.Beringung
                HeaderFont = Font.GetFont(12, True, False, False)
                ' The title is drawn at x 0 with spacing 5 after it.
                oDoc.AddText("Kontrollliste Beringungen", HeaderFont, Font.FontColor, 0, 0, 5)
                DR_AdressatenDaten = TableDataKontrollliste_AdressatenDaten.NewRow
                With DR_AdressatenDaten
                    .Item("Feld") = "Auswahl:"
                    .Item("Wert") = "alle Beringungen des Imports " & Import.FileName & " unabhängig vom Druckkennzeichen"
                End With
                TableDataKontrollliste_AdressatenDaten.Rows.Add(DR_AdressatenDaten)
                DR_AdressatenDaten = TableDataKontrollliste_AdressatenDaten.NewRow
                With DR_AdressatenDaten
                    .Item("Feld") = "Vorgangsnummern:"
                    .Item("Wert") = Kontrollliste_Aktenzeichen
                End With
                TableDataKontrollliste_AdressatenDaten.Rows.Add(DR_AdressatenDaten)
                DR_AdressatenDaten = TableDataKontrollliste_AdressatenDaten.NewRow
                With DR_AdressatenDaten
                    .Item("Feld") = "Druck:"
                    ' The print stamp shows today's date and the time as HH:mm.
                    .Item("Wert") = Now.ToString("dd.MM.yyyy") & " " & Now.ToString("HH:mm")
                End With
                TableDataKontrollliste_AdressatenDaten.Rows.Add(DR_AdressatenDaten)
                sb.Clear()
                ' Ringer block: the code on its own line when present, then salutation and name,
                ' then postcode, place and street.
                If Beobachter.Code_Beringer.Trim <> "" Then
                    sb.Append(Beobachter.Code_Beringer.Trim & vbCrLf)
                End If
                If Beobachter.Anrede.Trim <> "" Then
                    sb.Append(Beobachter.Anrede.Trim & " ")
                End If
                ' The name is appended without checks, followed by a line break.
                sb.Append(Beobachter.Beobachter_Name & vbCrLf)
                sb.Append(Beobachter.PLZ & " " & Beobachter.Ort & " / " & Beobachter.Strasse)
                DR_AdressatenDaten = TableDataKontrollliste_AdressatenDaten.NewRow
                With DR_AdressatenDaten
                    .Item("Feld") = "Beringer:"
                    .Item("Wert") = sb.ToString
                End With
                TableDataKontrollliste_AdressatenDaten.Rows.Add(DR_AdressatenDaten)
            Case Else
                HeaderFont = Font.GetFont(12, True, False, False)
                oDoc.AddText("Kontrollliste Wiederfunde", HeaderFont, Font.FontColor, 0, 0, 5)
                DR_AdressatenDaten = TableDataKontrollliste_AdressatenDaten.NewRow
                With DR_AdressatenDaten
                    .Item("Feld") = "Auswahl:"
                    .Item("Wert") = "alle Wiederfunde des Imports " & Import.FileName & " unabhängig vom Druckkennzeichen"
                End With
                TableDataKontrollliste_AdressatenDaten.Rows.Add(DR_AdressatenDaten)
                DR_AdressatenDaten = TableDataKontrollliste_AdressatenDaten.NewRow
                With DR_AdressatenDaten
                    .Item("Feld") = "Vorgangsnummern:"
                    .Item("Wert") = Kontrollliste_Aktenzeichen
                End With
                TableDataKontrollliste_AdressatenDaten.Rows.Add(DR_AdressatenDaten)
                DR_AdressatenDaten = TableDataKontrollliste_AdressatenDaten.NewRow
                With DR_AdressatenDaten
                    .Item("Feld") = "Druck:"
                    .Item("Wert") = Now.ToString("dd.MM.yyyy") & " " & Now.ToString("HH:mm")
                End With
                TableDataKontrollliste_AdressatenDaten.Rows.Add(DR_AdressatenDaten)
                ' The finder row appears only when there is an addressee, but it shows the data of
                ' GUID_Beobachter.
                If Adressat IsNot Nothing Then
                    sb.Clear()
                    If Beobachter.Anrede.Trim <> "" Then
                        sb.Append(Beobachter.Anrede.Trim & " ")
                    End If
                    sb.Append(Beobachter.Beobachter_Name & vbCrLf)
                    sb.Append(Beobachter.PLZ & " " & Beobachter.Ort & " / " & Beobachter.Strasse)
                    DR_AdressatenDaten = TableDataKontrollliste_AdressatenDaten.NewRow
                    With DR_AdressatenDaten
                        .Item("Feld") = "Finder:"
                        .Item("Wert") = sb.ToString
                    End With
                    TableDataKontrollliste_AdressatenDaten.Rows.Add(DR_AdressatenDaten)
                End If
        End Select

        Table_AdressatenDaten = New Syncfusion.Pdf.Grid.PdfGrid
        With Table_AdressatenDaten
            ' Label and value columns come from the "Feld" and "Wert" fields.
            .DataSource = TableDataKontrollliste_AdressatenDaten
            .Style = PDFTableStyle_AdressatenDaten
            ' Row breaks are allowed here because the ringer and finder values contain line
            ' breaks.
            .AllowRowBreakAcrossPages = True
            .RepeatHeader = False
        End With
        With Table_AdressatenDaten
            .Headers.Clear()
            ' The widths 100 and 650 add up to 750 points, wider than the 575 of the control list.
            .Columns(0).Width = 100
            .Columns(1).Width = 650
        End With

        For Each tblRow As Syncfusion.Pdf.Grid.PdfGridRow In Table_AdressatenDaten.Rows
            ' Every row gets the same regular style with faint transparent borders.
            tblRow.ApplyStyle(Table_StyleGeneral)
        Next

        ' The info table comes first, then the control list, both at x 0.
        oDoc.AddPdfGrid(Table_AdressatenDaten, 0, 0)
        oDoc.AddPdfGrid(Table, 0, 0)

        ' The closing text block is taken from the Ringbestandsmeldung letter type.
        tbKontrollListeAdressatenDaten = New clsTextbaustein(_App, clsEnums.eBrieftypen.Ringbestandsmeldung, "Nach Kontrollliste")
        ' Text block of the Ringbestandsmeldung type, printed in German as stored; its
        ' placeholders are not filled.
        oDoc.AddText(tbKontrollListeAdressatenDaten.Content(clsEnums.eSprache.German), Font.FontRegular, Font.FontColor, 0, 0, 10)

        Return True


    End Function

#End Region  ' Ringbestandsliste

#Region "Zusammenfassung"


    ''' <summary>
    ''' Summary table of one record: the ringing when GUID_Daten matches it, otherwise the
    ''' Wiederfund for GUID_Daten. Returns False for an empty GUID_Daten. The parameter hides the
    ''' property of the same name.
    ''' </summary>
    Private Function DoInsertZusammenfassung(ByRef oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument,
                                             ByVal ID_Brieftyp As clsEnums.eBrieftypen,
                                             ByVal GUID_Daten As String) As Boolean

        Dim DT_Zusammenfassung As DataTable = Nothing
        Dim PDFTable_Zusammenfassung As Syncfusion.Pdf.Grid.PdfGrid = Nothing
        Dim PDFTableStyle As Syncfusion.Pdf.Grid.PdfGridStyle = Nothing
        Dim PDFTableStyle_General As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim PDFTableStyle_Header As Syncfusion.Pdf.Grid.PdfGridCellStyle = Nothing
        Dim Font_Header As Syncfusion.Pdf.Graphics.PdfFont = Nothing

        ' Trim removes blanks only; the check runs on the value passed in.
        If GUID_Daten.Trim = "" Then Return False

        ' A comparison with the ringing record's GUID decides which record's table is used.
        If GUID_Equal(GUID_Daten, Beobachtungen.Beringung_GUID_Daten) Then
            ' The summary table of the ringing record is built with the argument True.
            DT_Zusammenfassung = Beobachtungen.Beringung.DataTableZusammenfassung(True)
        Else
            DT_Zusammenfassung = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten).DataTableZusammenfassung(True)
        End If

        PDFTableStyle = New Syncfusion.Pdf.Grid.PdfGridStyle()
        With PDFTableStyle
            .TextBrush = New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Font.FontColor))
            .CellSpacing = 0
        End With

        PDFTableStyle_Header = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_Header
            ' White pens draw every border in white.
            .Borders.All = Syncfusion.Pdf.Graphics.PdfPens.White
            .Font = Font.GetFont(10, False, False, False)
        End With

        PDFTableStyle_General = New Syncfusion.Pdf.Grid.PdfGridCellStyle()
        With PDFTableStyle_General
            .Borders.All = Syncfusion.Pdf.Graphics.PdfPens.White
            .Font = Font.GetFont(10, True, False, False)
        End With

        PDFTable_Zusammenfassung = New Syncfusion.Pdf.Grid.PdfGrid()
        With PDFTable_Zusammenfassung
            .DataSource = DT_Zusammenfassung
            .Style = PDFTableStyle
            .AllowRowBreakAcrossPages = False
            .RepeatHeader = False
            .Headers.Clear()
        End With

        ' The widths 100 and 350 give a 450-point table.
        PDFTable_Zusammenfassung.Columns(0).Width = 100
        PDFTable_Zusammenfassung.Columns(1).Width = 350

        For Each tblRow As Syncfusion.Pdf.Grid.PdfGridRow In PDFTable_Zusammenfassung.Rows
            tblRow.ApplyStyle(PDFTableStyle_Header)
            ' Labels in column 0 are bold and values in column 1 regular; all borders use white
            ' pens.
            tblRow.Cells(0).Style = PDFTableStyle_General
            tblRow.Cells(1).Style = PDFTableStyle_Header
        Next
        ' Only in a ringer letter does the summary stay on the current page.
        If ID_Brieftyp <> clsEnums.eBrieftypen.Beringerbrief Then
            'Neue Seite
            oDoc.NewPage()
        End If

        ' The title uses the bold face of the general font.
        Font_Header = Font.FontBold

        If GUID_Equal(GUID_Daten, Beobachtungen.Beringung_GUID_Daten) Then
            ' Example: case number A and ring text R give "Beringung (A) der Ringnummer R".
            oDoc.AddText("Beringung (" & Beobachtungen.Beringung.Aktenzeichen & ") der Ringnummer " & Beobachtungen.RingnummerText(True, False, ""), Font_Header, Font.FontColor, 0, 0, 10)
        Else
            oDoc.AddText("Wiederfund (" & Beobachtungen.Wiederfund_Beobachtung(GUID_Daten).Aktenzeichen & ") der Ringnummer " & Beobachtungen.RingnummerText(True, False, ""), Font_Header, Font.FontColor, 0, 0, 10)
        End If
        ' The table follows the title at x 0.
        oDoc.AddPdfGrid(PDFTable_Zusammenfassung, 0, 0)



        Return True

    End Function

#End Region  ' Zusammenfassung

#End Region  ' Private Methods

End Class
