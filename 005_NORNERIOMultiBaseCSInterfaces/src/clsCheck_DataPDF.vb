' Builds a PDF report for one data check from two error tables and a check summary that the caller
' supplies. The caller sets ErrorsTable, ErrorsTableJoined, CheckData and the two flags, then
' calls GetPDFDocument. That method creates a new document and appends its sections in a fixed
' order: header info, error-type counts, species tallies, usage/release combinations, quality,
' files and comparison-database observers, then optionally one detail table on a fresh page. Most
' sections fill a small DataTable whose first row is a bold header and are drawn only if data rows
' follow it. The AddBasisContent handler stamps a title, rules and "Seite i von n" onto each page
' of the document it receives.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF.SyncfusionPDF
Imports Syncfusion.Pdf

Public Class clsCheck_DataPDF


  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Page-break threshold shared by the sections: each one compares _Doc.PosY with 600 before its
  ''' heading. For example, at PosY 650 a new page is started, so a heading is never left stranded
  ''' above a table that begins on the next page.
  ''' </summary>
  Private Const cYNewPage As Integer = 600
  ''' <summary>
  ''' Declared WithEvents so that _Doc_AddBasisContent receives its AddBasisContent event.
  ''' GetPDFDocument replaces this instance on every call, so each report gets its own document.
  ''' </summary>
  Private WithEvents _Doc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument = Nothing
  ''' <summary>
  ''' Rows are read by the columns TableName, KeyFieldName, KeyValue, ErrorMsg and ErrorType. Its
  ''' row count is printed as "Anzahl Fehler", and it feeds the error-type summary and the plain
  ''' detail table.
  ''' </summary>
  Private _ErrorsTable As DataTable
  ''' <summary>
  ''' Its row count is printed as "Anzahl fehlerhafte Elemente". Its ErrorMsg values may hold
  ''' several messages separated by ", ", which the joined detail view puts on separate lines.
  ''' </summary>
  Private _ErrorsTableJoined As DataTable
  Private _CheckData As clsCheck_MBCS.udtCheckData
  Private _IsShowJoinedData As Boolean
  Private _IsShowDetails As Boolean

  ''' <summary>
  ''' A single font helper is used for all text; GetFont is called with a size and a bold flag as
  ''' the second argument (10 bold for headings, 8 for tables, 7 for details, 9 bold for the page
  ''' title).
  ''' </summary>
  Private _Font As New PDFFont


  ''' <summary>
  ''' The application object supplies the database connection test, the user name and the lookups
  ''' for species, usage, release and quality texts.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    _App = Application
  End Sub

  ''' <summary>
  ''' Must be set before GetPDFDocument, because AddHeaderData and AddDataErrors read it without a
  ''' null check.
  ''' </summary>
  Public Property ErrorsTable As DataTable
    Get
      Return Me._ErrorsTable
    End Get
    Set(value As DataTable)
      Me._ErrorsTable = value
    End Set
  End Property

  ''' <summary>
  ''' Also required when IsShowJoinedData is False, because AddHeaderData always counts its rows.
  ''' </summary>
  Public Property ErrorsTableJoined As DataTable
    Get
      Return Me._ErrorsTableJoined
    End Get
    Set(value As DataTable)
      Me._ErrorsTableJoined = value
    End Set
  End Property

  Public Property CheckData As clsCheck_MBCS.udtCheckData
    Get
      Return _CheckData
    End Get
    Set(value As clsCheck_MBCS.udtCheckData)
      _CheckData = value
    End Set
  End Property
  ''' <summary>
  ''' Chooses between the joined and the plain detail table; it only matters when IsShowDetails is
  ''' True.
  ''' </summary>
  Public Property IsShowJoinedData As Boolean
    Get
      Return Me._IsShowJoinedData
    End Get
    Set(value As Boolean)
      Me._IsShowJoinedData = value
    End Set
  End Property
  Public Property IsShowDetails As Boolean
    Get
      Return Me._IsShowDetails
    End Get
    Set(value As Boolean)
      Me._IsShowDetails = value
    End Set
  End Property

  Private ReadOnly Property Font As PDFFont
    Get
      Return Me._Font
    End Get
  End Property

  Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Get
      Return Me._App
    End Get
    Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
      Me._App = value
    End Set
  End Property

  ''' <summary>
  ''' Returns Nothing when the application has no OLE DB connection. Otherwise it returns the
  ''' underlying Syncfusion document with every section added.
  ''' </summary>
  Public Function GetPDFDocument() As Syncfusion.Pdf.PdfDocument

    If _App.Database.OLEDBConnection Is Nothing Then
      Return Nothing
    End If

    ' A4 portrait with the strongest compression. The address box lines and the Pfalz markers are
    ' switched off, both on page one and on later pages.
    _Doc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(60, 70, 20, 42, PdfPageOrientation.Portrait, PdfCompressionLevel.Best, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.ePageSize.A4)
    _Doc.AddAdressBoxLines = False
    _Doc.AddPfalzMarkers = False
    _Doc.AddPfalzMarkersOnlyOnPageOne = False

    'Infos zum Check in DetailsTable einfügen
    AddHeaderData()
    'Fehler in DetailsTable einfügen
    AddDataErrors()
    'Arten in DetailsTable einfügen
    AddDataArten()
    'Verwendung/Herausgabe in DetailsTable einfügen
    AddDataVerwendungHerausgabe()
    'Qualität in DetailsTable einfügen
    AddDataQualitaet()
    'Dateien in DetailsTable einfügen
    AddDataFiles()
    'Bestehende Daten in DB (Vergleich) in DetailsTable einfügen
    AddDataCompareDB()

    ' At most one detail table is added, and it always begins on a new page.
    If IsShowDetails = True Then
      If Me.IsShowJoinedData = True Then
        'Joined Detail-Tabelle in Doc einfügen
        AddDataDetailsJoined()
      Else
        'Detail-Tabelle in Doc einfügen
        AddDataDetails()
      End If
    End If

    Return _Doc.PDFDocument

  End Function

  'AddDetailsTable
  Private Sub AddDataDetails()

    ' Lists each error as "Table.KeyField=KeyValue" with its message, sorted by table name and
    ' then by key value.
    Dim aList As New List(Of Integer)
    Dim DTDetails As DataTable
    Dim Drow As DataRow

    DTDetails = New DataTable
    DTDetails.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DTDetails.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    _Doc.NewPage()

    ' Setting the sort on DefaultView changes that view of the caller's table as well. ToTable
    ' then copies the rows in sorted order, so the loop sees them sorted.
    ErrorsTable.DefaultView.Sort = "TableName ASC, KeyValue ASC"
    Dim aTable As DataTable = ErrorsTable.DefaultView.ToTable
    For Each aRow As DataRow In aTable.Rows
      Drow = DTDetails.NewRow
      ' A GUID key is moved to its own line and shown in the standard GUID format, so the long
      ' value wraps cleanly inside the 160-wide first column.
      If IsGUID(NZ(aRow.Item("KeyValue"), "")) = True Then
        Drow.Item("Spalte1") = NZ(aRow.Item("TableName"), "") & "." & NZ(aRow.Item("KeyFieldName"), "") & "=" & vbNewLine & clsGlobalFunctions.FormatGUID_Std(NZ(aRow.Item("KeyValue"), ""))
      Else
        Drow.Item("Spalte1") = NZ(aRow.Item("TableName"), "") & "." & NZ(aRow.Item("KeyFieldName"), "") & "=" & NZ(aRow.Item("KeyValue"), "")
      End If
      Drow.Item("Spalte2") = NZ(aRow.Item("ErrorMsg"), "")
      DTDetails.Rows.Add(Drow)
    Next

    aList.Clear()
    ' Widths 160 + 305 add up to 465. That matches the bordered summary tables (365 + 100, 182 +
    ' 183 + 100) and the 70 to 535 span of the page rules.
    aList.Add(160)
    aList.Add(305)

    _Doc.AddDataTable(DTDetails, Font.GetFont(7, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)

    ' Only the sorted copy is disposed here; ErrorsTable itself stays with the caller.
    aTable.Dispose()
    aTable = Nothing

    DTDetails.Dispose()
    DTDetails = Nothing

  End Sub
  'AddDetailsTable
  Private Sub AddDataDetailsJoined()

    ' Same layout as AddDataDetails, but the rows are taken in the joined table's own order,
    ' without sorting.
    Dim aList As New List(Of Integer)
    Dim DTDetails As DataTable
    Dim Drow As DataRow
    Dim sText As String = ""

    DTDetails = New DataTable
    DTDetails.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DTDetails.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    _Doc.NewPage()

    For Each aRow As DataRow In ErrorsTableJoined.Rows
      Drow = DTDetails.NewRow

      If IsGUID(NZ(aRow.Item("KeyValue"), "")) = True Then
        Drow.Item("Spalte1") = NZ(aRow.Item("TableName"), "") & "." & NZ(aRow.Item("KeyFieldName"), "") & "=" & vbNewLine & clsGlobalFunctions.FormatGUID_Std(NZ(aRow.Item("KeyValue"), ""))
      Else
        Drow.Item("Spalte1") = NZ(aRow.Item("TableName"), "") & "." & NZ(aRow.Item("KeyFieldName"), "") & "=" & NZ(aRow.Item("KeyValue"), "")
      End If

      sText = NZ(aRow.Item("ErrorMsg"), "")
      ' Each message goes on its own line: "A, B" becomes two lines. Any ", " inside a single
      ' message is split in the same way.
      sText = sText.Replace(", ", vbNewLine)

      Drow.Item("Spalte2") = sText

      DTDetails.Rows.Add(Drow)
    Next


    aList.Clear()
    aList.Add(160)
    aList.Add(305)

    _Doc.AddDataTable(DTDetails, Font.GetFont(7, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)

    DTDetails.Dispose()
    DTDetails = Nothing

  End Sub

  'AddHeader
  Private Sub AddHeaderData()

    ' Label and value pairs for the check summary, drawn without borders in columns 150 and 400
    ' wide.
    Dim aList As New List(Of Integer)
    Dim DTHeader As DataTable
    Dim Drow As DataRow

    DTHeader = New DataTable
    DTHeader.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DTHeader.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    Drow = DTHeader.NewRow
    Drow.Item("Spalte1") = "Datum:"
    ' Day.month.year and 24-hour time. The page title in _Doc_AddBasisContent prints Datum with
    ' the default conversion instead.
    Drow.Item("Spalte2") = CheckData.Datum.ToString("dd.MM.yyyy HH:mm")
    DTHeader.Rows.Add(Drow)

    Drow = DTHeader.NewRow
    Drow.Item("Spalte1") = "Datenbank:"
    Drow.Item("Spalte2") = CheckData.DataBaseName
    DTHeader.Rows.Add(Drow)

    ' The query filter row appears only when an internal database was checked.
    If CheckData.IsCheckInternDataBase = True Then
      Drow = DTHeader.NewRow
      Drow.Item("Spalte1") = "Filter:"
      Drow.Item("Spalte2") = CheckData.QueryString
      DTHeader.Rows.Add(Drow)
    End If

    Drow = DTHeader.NewRow
    Drow.Item("Spalte1") = "Bearbeiter:"
    Drow.Item("Spalte2") = Application.User.UserName
    DTHeader.Rows.Add(Drow)

    Drow = DTHeader.NewRow
    Drow.Item("Spalte1") = "Geprüfte Beobachtungen:"
    ' Numeric counts are stored as text because both columns are String.
    Drow.Item("Spalte2") = CheckData.Count_Beobachtungen
    DTHeader.Rows.Add(Drow)

    Drow = DTHeader.NewRow
    Drow.Item("Spalte1") = "Geprüfte Orte:"
    Drow.Item("Spalte2") = CheckData.Count_Orte
    DTHeader.Rows.Add(Drow)

    Drow = DTHeader.NewRow
    Drow.Item("Spalte1") = "Anzahl Fehler:"
    Drow.Item("Spalte2") = ErrorsTable.Rows.Count
    DTHeader.Rows.Add(Drow)

    Drow = DTHeader.NewRow
    Drow.Item("Spalte1") = "Anzahl fehlerhafte Elemente:"
    Drow.Item("Spalte2") = ErrorsTableJoined.Rows.Count
    DTHeader.Rows.Add(Drow)

    aList.Clear()
    aList.Add(150)
    aList.Add(400)

    If DTHeader.Rows.Count > 0 Then
      _Doc.AddText("Informationen zur Datenprüfung", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DTHeader, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList)
    End If

  End Sub

  'AddErrors
  Private Sub AddDataErrors()

    ' Counts the error rows per ErrorType. The SortedList keeps the types in ordinal key order, so
    ' rows of types "X", "Y", "X" give X=2 and then Y=1.
    Dim aKeyValuePairs As New SortedList(Of String, Integer)
    Dim DTErrors As DataTable
    Dim Drow As DataRow
    Dim aList As New List(Of Integer)

    For Each Drow In ErrorsTable.Rows
      ' Rows with an empty or blank ErrorType are not counted, so these totals can add up to less
      ' than the header's "Anzahl Fehler".
      If NZ(Drow.Item("ErrorType"), "").ToString.Trim = "" Then Continue For

      If aKeyValuePairs.ContainsKey(NZ(Drow.Item("ErrorType"), "")) = False Then
        aKeyValuePairs.Add(NZ(Drow.Item("ErrorType"), ""), 0)
      End If
      aKeyValuePairs.Item(NZ(Drow.Item("ErrorType"), "")) = aKeyValuePairs.Item(NZ(Drow.Item("ErrorType"), "")) + 1
    Next

    DTErrors = New DataTable
    DTErrors.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DTErrors.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    Drow = DTErrors.NewRow
    ' Header row. Like the first row of every tally table in this class, its cells begin with
    ' "<b>".
    Drow.Item("Spalte1") = "<b>Fehlertyp"
    Drow.Item("Spalte2") = "<b>Beobachtungen"
    DTErrors.Rows.Add(Drow)

    For Each aKeyValuePair As KeyValuePair(Of String, Integer) In aKeyValuePairs
      Drow = DTErrors.NewRow
      Drow.Item("Spalte1") = aKeyValuePair.Key
      Drow.Item("Spalte2") = aKeyValuePair.Value
      DTErrors.Rows.Add(Drow)
    Next

    aList.Clear()
    aList.Add(365)
    aList.Add(100)

    ' The header row is always present, so more than one row means at least one real entry. A
    ' table with only its header is left out, together with its heading.
    If DTErrors.Rows.Count > 1 Then
      If _Doc.PosY > cYNewPage Then _Doc.NewPage()
      _Doc.AddText("Übersicht über vorhandene Fehler", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DTErrors, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
    End If

  End Sub
  'AddArten()
  Private Sub AddDataArten()

    ' Draws four tallies of observations. Three of them map integer species IDs to display texts;
    ' the other one uses free-text names. aKeyValuePairs and aList are reused, and each block
    ' clears them first.
    Dim DT As DataTable
    Dim Drow As DataRow
    Dim aList As New List(Of Integer)
    Dim aKeyValuePairs As New SortedList(Of String, Integer)

    Dim sText As String = ""

    'Negativnachweise
    DT = New DataTable
    DT.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DT.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    aKeyValuePairs.Clear()
    ' Key is a species ID and value is an observation count. ID 0 is skipped, and an empty display
    ' text falls back to "ID_Art_Negativnachweis: <id>".
    For Each aKeyValuePair As KeyValuePair(Of Integer, Integer) In CheckData.Beobachtungen_DataNegativnachweisArten
      If aKeyValuePair.Key = 0 Then Continue For

      sText = _App.NetObjects.ArtData.ArtData(aKeyValuePair.Key).DisplayText
      If sText.Trim = "" Then sText = "ID_Art_Negativnachweis: " & aKeyValuePair.Key

      ' Display texts become SortedList keys, so rows come out in text order. Two IDs with the
      ' same display text would make Add throw an ArgumentException.
      aKeyValuePairs.Add(sText, aKeyValuePair.Value)
    Next

    Drow = DT.NewRow
    Drow.Item("Spalte1") = "<b>Negativnachweis"
    Drow.Item("Spalte2") = "<b>Beobachtungen"
    DT.Rows.Add(Drow)

    For Each aKeyValuePair As KeyValuePair(Of String, Integer) In aKeyValuePairs
      Drow = DT.NewRow
      Drow.Item("Spalte1") = aKeyValuePair.Key
      Drow.Item("Spalte2") = aKeyValuePair.Value
      DT.Rows.Add(Drow)
    Next

    aList.Clear()
    aList.Add(365)
    aList.Add(100)


    If DT.Rows.Count > 1 Then
      If _Doc.PosY > cYNewPage Then _Doc.NewPage()
      _Doc.AddText("Übersicht über Werte im Feld [Negativnachweis] (Beobachtungen)", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DT, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
    End If

    'Nicht kartierte Arten
    DT = New DataTable
    DT.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DT.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))


    aKeyValuePairs.Clear()
    ' Same pattern for not-mapped species, with the fallback "ID_Art_NichtKartiert: <id>".
    For Each aKeyValuePair As KeyValuePair(Of Integer, Integer) In CheckData.Beobachtungen_DataNichtKartierteArten

      If aKeyValuePair.Key = 0 Then Continue For

      sText = _App.NetObjects.ArtData.ArtData(aKeyValuePair.Key).DisplayText
      If sText.Trim = "" Then sText = "ID_Art_NichtKartiert: " & aKeyValuePair.Key

      aKeyValuePairs.Add(sText, aKeyValuePair.Value)
    Next

    Drow = DT.NewRow
    Drow.Item("Spalte1") = "<b>Nicht kartierte Art"
    Drow.Item("Spalte2") = "<b>Beobachtungen"
    DT.Rows.Add(Drow)

    For Each aKeyValuePair As KeyValuePair(Of String, Integer) In aKeyValuePairs
      Drow = DT.NewRow
      Drow.Item("Spalte1") = aKeyValuePair.Key
      Drow.Item("Spalte2") = aKeyValuePair.Value
      DT.Rows.Add(Drow)
    Next


    If DT.Rows.Count > 1 Then
      If _Doc.PosY > cYNewPage Then _Doc.NewPage()
      _Doc.AddText("Übersicht über Werte im Feld [Nicht kartiert] (Beobachtungen)", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DT, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
    End If

    'Nicht eingepflegte Arten
    DT = New DataTable
    DT.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DT.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    aKeyValuePairs.Clear()
    ' The keys here are already names. They are trimmed and blank ones are skipped. Two keys that
    ' differ only in surrounding spaces would collide in Add.
    For Each aKeyValuePair As KeyValuePair(Of String, Integer) In CheckData.Beobachtungen_DataNichtEingepflegteArten
      If aKeyValuePair.Key.Trim = "" Then Continue For
      aKeyValuePairs.Add(aKeyValuePair.Key.Trim, aKeyValuePair.Value)
    Next

    Drow = DT.NewRow
    Drow.Item("Spalte1") = "<b>Nicht eingepflegte Art"
    Drow.Item("Spalte2") = "<b>Beobachtungen"
    DT.Rows.Add(Drow)

    For Each aKeyValuePair As KeyValuePair(Of String, Integer) In aKeyValuePairs
      Drow = DT.NewRow
      Drow.Item("Spalte1") = aKeyValuePair.Key
      Drow.Item("Spalte2") = aKeyValuePair.Value
      DT.Rows.Add(Drow)
    Next

    aList.Clear()
    aList.Add(365)
    aList.Add(100)


    If DT.Rows.Count > 1 Then
      If _Doc.PosY > cYNewPage Then _Doc.NewPage()
      _Doc.AddText("Übersicht über Werte im Feld [Nicht eingepflegte Art] (Beobachtungen)", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DT, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
    End If

    'störungsempfindliche Arten
    DT = New DataTable
    DT.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DT.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    aKeyValuePairs.Clear()
    ' Same pattern for disturbance-sensitive species, with the fallback "ID_Art: <id>".
    For Each aKeyValuePair As KeyValuePair(Of Integer, Integer) In CheckData.Beobachtungen_DataStoerungsempfindlicheArten
      If aKeyValuePair.Key = 0 Then Continue For

      sText = _App.NetObjects.ArtData.ArtData(aKeyValuePair.Key).DisplayText
      If sText.Trim = "" Then sText = "ID_Art: " & aKeyValuePair.Key

      aKeyValuePairs.Add(sText, aKeyValuePair.Value)
    Next

    Drow = DT.NewRow
    Drow.Item("Spalte1") = "<b>Art"
    Drow.Item("Spalte2") = "<b>Beobachtungen"
    DT.Rows.Add(Drow)

    For Each aKeyValuePair As KeyValuePair(Of String, Integer) In aKeyValuePairs
      Drow = DT.NewRow
      Drow.Item("Spalte1") = aKeyValuePair.Key
      Drow.Item("Spalte2") = aKeyValuePair.Value
      DT.Rows.Add(Drow)
    Next

    aList.Clear()
    aList.Add(365)
    aList.Add(100)


    ' Unlike the other sections, this heading is always printed. When the table is empty, a short
    ' "none present" line is written in its place.
    If DT.Rows.Count > 1 Then
      If _Doc.PosY > cYNewPage Then _Doc.NewPage()
      _Doc.AddText("Übersicht über störungsempfindliche Arten (Beobachtungen)", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DT, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
    Else
      _Doc.AddText("Übersicht über störungsempfindliche Arten (Beobachtungen)", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddText("Keine besonders störungsempfindlichen Arten vorhanden.", Font.GetFont(8, False, False, False), System.Drawing.Color.Black, , , 5)
    End If

  End Sub

  'AddVerwendungHerausgabe
  Private Sub AddDataVerwendungHerausgabe()

    ' Tallies observations per usage/release pair in a three-column table with widths 182, 183 and
    ' 100.
    Dim DT As DataTable
    Dim Drow As DataRow
    Dim aList As New List(Of Integer)
    Dim aKeyValuePairs As New SortedList(Of String, DataRow)

    Dim sText As String = ""
    Dim aArr() As String

    Dim lVerwend As Integer
    Dim lHerausgabe As Integer
    Dim sHerausgabe As String = ""
    Dim sVerwendung As String = ""


    DT = New DataTable
    DT.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DT.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))
    DT.Columns.Add(New DataColumn("Spalte3", Type.GetType("System.String")))

    Drow = DT.NewRow
    Drow.Item("Spalte1") = "<b>Verwendung"
    Drow.Item("Spalte2") = "<b>Herausgabe"
    Drow.Item("Spalte3") = "<b>Beobachtungen"
    DT.Rows.Add(Drow)

    For Each aKeyValuePair As KeyValuePair(Of String, Integer) In CheckData.Beobachtungen_DataVerwendungHerausgabe

      ' Each key must contain a "|": "3|7" gives usage 3 and release 7. A key without it would
      ' make aArr(1) go out of range.
      aArr = aKeyValuePair.Key.Split("|")

      ' Pairs whose parts are not numeric are skipped.
      If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(aArr(0)) = False Then Continue For
      If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(aArr(1)) = False Then Continue For

      lVerwend = aArr(0)
      lHerausgabe = aArr(1)

      ' ID 0 reads as "keine Angabe". Other IDs are looked up in German, and a blank result falls
      ' back to "ID_Verwendung: <id>" or "ID_Herausgabe: <id>".
      If lVerwend = 0 Then
        sVerwendung = "keine Angabe"
      Else
        sVerwendung = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verwendung, lVerwend, clsEnums.eSprache.German)
      End If
      If lHerausgabe = 0 Then
        sHerausgabe = "keine Angabe"
      Else
        sHerausgabe = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herausgabe, lHerausgabe, clsEnums.eSprache.German)
      End If

      If sVerwendung.Trim = "" Then sVerwendung = "ID_Verwendung: " & lVerwend
      If sHerausgabe.Trim = "" Then sHerausgabe = "ID_Herausgabe: " & lHerausgabe

      Drow = DT.NewRow
      Drow.Item("Spalte1") = sVerwendung
      Drow.Item("Spalte2") = sHerausgabe
      Drow.Item("Spalte3") = aKeyValuePair.Value

      ' Rows are held back and sorted by the text key "usage-release". This is string order, so
      ' "10-1" comes before "2-1".
      aKeyValuePairs.Add(lVerwend.ToString & "-" & lHerausgabe.ToString, Drow)
    Next

    ' Added after the header row, in sorted key order.
    For Each aKeyValuePair As KeyValuePair(Of String, DataRow) In aKeyValuePairs
      DT.Rows.Add(aKeyValuePair.Value)
    Next

    aList.Clear()
    aList.Add(182)
    aList.Add(183)
    aList.Add(100)


    If DT.Rows.Count > 1 Then
      If _Doc.PosY > cYNewPage Then _Doc.NewPage()
      _Doc.AddText("Übersicht über Kombination in den Feldern [Verwendung] und [Herausgabe] (Beobachtungen)", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DT, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
    End If

  End Sub

  ''' <summary>
  ''' Lists each observer that already exists in the comparison database, in the order of that
  ''' collection and without sorting. The section is skipped when the collection is empty.
  ''' </summary>
  Private Sub AddDataCompareDB()

    Dim DT As DataTable
    Dim Drow As DataRow
    Dim aList As New List(Of Integer)
    Dim aKeyValuePairs As New SortedList(Of String, Integer)

    Dim sText As String = ""

    'Beobachter in Vergleichsdatenbank
    If CheckData.Beobachter_GUID_Beobachter_CompareDB.Count > 0 Then
      DT = New DataTable
      DT.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
      DT.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))
      DT.Columns.Add(New DataColumn("Spalte3", Type.GetType("System.String")))

      Drow = DT.NewRow
      Drow.Item("Spalte1") = "<b>GUID_Beobachter"
      Drow.Item("Spalte2") = "<b>Beobachter"
      Drow.Item("Spalte3") = "<b>Beobachtungen"
      DT.Rows.Add(Drow)

      For Each aKeyValuePair As KeyValuePair(Of String, String) In CheckData.Beobachter_GUID_Beobachter_CompareDB
        Drow = DT.NewRow
        Drow.Item("Spalte1") = aKeyValuePair.Key
        ' The name and count lookups use the same GUID key, so Beobachter_Name and
        ' Beobachter_CountData must contain every key of Beobachter_GUID_Beobachter_CompareDB.
        Drow.Item("Spalte2") = CheckData.Beobachter_Name.Item(aKeyValuePair.Key)
        Drow.Item("Spalte3") = CheckData.Beobachter_CountData.Item(aKeyValuePair.Key)
        DT.Rows.Add(Drow)
      Next

      aList.Clear()
      aList.Add(180)
      aList.Add(185)
      aList.Add(100)


      If DT.Rows.Count > 1 Then
        If _Doc.PosY > cYNewPage Then _Doc.NewPage()
        _Doc.AddText("Übersicht über bereits vorhandene Beobachter in der Vergleichsdatenbank", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
        _Doc.AddDataTable(DT, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
      End If

    End If

  End Sub


  ''' <summary>
  ''' Shows the registered and the existing file counts. It returns early when no files are
  ''' registered.
  ''' </summary>
  Private Sub AddDataFiles()

    Dim DT As DataTable
    Dim Drow As DataRow
    Dim aList As New List(Of Integer)
    Dim aKeyValuePairs As New SortedList(Of String, Integer)

    Dim sText As String = ""

    If CheckData.Count_Files = 0 Then Exit Sub

    DT = New DataTable
    DT.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DT.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    ' Both rows are data rows with no "<b>" header, so the two counts are always printed together.
    Drow = DT.NewRow
    Drow.Item("Spalte1") = "Eingetragene Dateien"
    Drow.Item("Spalte2") = CheckData.Count_Files
    DT.Rows.Add(Drow)
    Drow = DT.NewRow
    Drow.Item("Spalte1") = "Vorhandene Dateien"
    Drow.Item("Spalte2") = CheckData.Count_Files_Exists
    DT.Rows.Add(Drow)

    aList.Clear()
    aList.Add(365)
    aList.Add(100)

    If DT.Rows.Count > 1 Then
      If _Doc.PosY > cYNewPage Then _Doc.NewPage()
      _Doc.AddText("Übersicht über Bilder und Dokumente", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DT, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
    End If

  End Sub

  ''' <summary>
  ''' Tallies observations per quality value. Unlike the species tallies, ID 0 is kept and shown as
  ''' "keine Angabe"; a blank lookup becomes "ID_Qualitaet: &lt;id&gt;".
  ''' </summary>
  Private Sub AddDataQualitaet()

    Dim DT As DataTable
    Dim Drow As DataRow
    Dim aList As New List(Of Integer)
    Dim aKeyValuePairs As New SortedList(Of String, Integer)

    Dim sText As String = ""


    DT = New DataTable
    DT.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    DT.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    For Each aKeyValuePair As KeyValuePair(Of Integer, Integer) In CheckData.Beobachtungen_DataQualitaet
      If aKeyValuePair.Key = 0 Then
        sText = "keine Angabe"
      Else
        sText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Qualitaet, aKeyValuePair.Key, clsEnums.eSprache.German)
      End If

      If sText.Trim = "" Then sText = "ID_Qualitaet: " & aKeyValuePair.Key

      ' Sorted by display text; two IDs that resolve to the same text would make Add throw.
      aKeyValuePairs.Add(sText, aKeyValuePair.Value)
    Next

    Drow = DT.NewRow
    Drow.Item("Spalte1") = "<b>Qualität"
    Drow.Item("Spalte2") = "<b>Beobachtungen"
    DT.Rows.Add(Drow)

    For Each aKeyValuePair As KeyValuePair(Of String, Integer) In aKeyValuePairs
      Drow = DT.NewRow
      Drow.Item("Spalte1") = aKeyValuePair.Key
      Drow.Item("Spalte2") = aKeyValuePair.Value
      DT.Rows.Add(Drow)
    Next

    aList.Clear()
    aList.Add(365)
    aList.Add(100)


    If DT.Rows.Count > 1 Then
      If _Doc.PosY > cYNewPage Then _Doc.NewPage()
      _Doc.AddText("Übersicht über Werte im Feld [Qualität] (Beobachtungen)", Font.GetFont(10, True, False, False), System.Drawing.Color.Black, , 10, 5)
      _Doc.AddDataTable(DT, Font.GetFont(8, False, False, False), System.Drawing.Color.Black, aList, , 0.1F, System.Drawing.Color.DarkGray)
    End If

  End Sub

  ''' <summary>
  ''' Loops over every page of the document it receives and draws the same frame on each. The title
  ''' shows the check date and the database name. Rules are drawn at y 50 and y 800, from x 70 to
  ''' 535. The footer shows the page number out of the total, so page 2 of 3 reads "Seite 2 von 3".
  ''' </summary>
  Private Sub _Doc_AddBasisContent(ByRef oDoc As Syncfusion.Pdf.PdfDocument) Handles _Doc.AddBasisContent

    Dim sText As New System.Text.StringBuilder()

    For i As Integer = 0 To oDoc.Pages.Count - 1
      sText.Clear()
      sText.Append("Prüfbericht vom " & CheckData.Datum & vbNewLine)
      sText.Append("Datenbank: " & CheckData.DataBaseName)
      ' The title position is computed by _Doc.GetPointX and GetPointY from 25 and 8. The rules
      ' and the footer use fixed coordinates.
      oDoc.Pages(i).Graphics.DrawString(sText.ToString, Font.GetFont(9, True, False, False), New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Black)), New System.Drawing.PointF(_Doc.GetPointX(oDoc, 25), _Doc.GetPointY(oDoc, 8)))

      oDoc.Pages(i).Graphics.DrawLine(New Syncfusion.Pdf.Graphics.PdfPen(System.Drawing.Color.Black, 0.1F), 70, 50, 535, 50)

      sText.Clear()
      sText.Append("Seite " & CStr(i + 1) & " von " & oDoc.Pages.Count)
      oDoc.Pages(i).Graphics.DrawLine(New Syncfusion.Pdf.Graphics.PdfPen(System.Drawing.Color.Black, 0.1F), 70, 800, 535, 800)  'unten
      ' The footer text is placed 5 units below the lower rule, at x 70 where the rules begin.
      oDoc.Pages(i).Graphics.DrawString(sText.ToString, Font.GetFont(8, False, False, False), New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(System.Drawing.Color.Black)), New System.Drawing.PointF(70, 805))
    Next

  End Sub

End Class
