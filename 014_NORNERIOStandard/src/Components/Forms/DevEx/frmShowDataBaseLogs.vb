' Shows the newest entries of a database log table in a grid, filtered by the kind of event chosen
' in a side list, with the full text of the selected entry in a details box. The constructor
' stores the connection, table name and title, restores the window and splitter layout, and fills
' the list of event kinds. The Shown event then loads all kinds once, and each later list
' selection reloads the grid through FillDataGridLogs. That method queries the table, turns each
' type id into an image index and splits the timestamp into a date column and a time column.
' Closing or finishing a resize writes the layout back under the same registry keys that the
' constructor reads.
Imports Microsoft.Data.SqlClient
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls.DevEx

Namespace Components.Forms.DevEx
Public Class frmShowDataBaseLogs

    ' -------------------------------------------------------------------------
    ' Zeigt die Ereignisse in der Datenbank an.
    ' -------------------------------------------------------------------------

#Region "Declarations"

    ' --------------------------------------------------------------------------------
    ' Die Bilder neben den Protokolleinträgen
    ' --------------------------------------------------------------------------------
    Private Enum eLogBild As Integer
        ''' <summary>
        ''' The values serve as image indices in both the kind list and the grid's Img column, so
        ''' they must stay in the same order as the icons that LogBilder adds.
        ''' </summary>
        Warnung = 0
        Fehler = 1
        Anmeldung = 2
        Information = 3
        Sonstiges = 4
    End Enum

    ' --------------------------------------------------------------------------------
    ' Die Verbindung mit der Datenbank
    ' --------------------------------------------------------------------------------
    Private mConnection As SqlConnection

    ' --------------------------------------------------------------------------------
    ' Die angezeigte Protokolltabelle
    ' --------------------------------------------------------------------------------
    Private mLogTableName As String
    Private mAppTitle As String
    ''' <summary>
    ''' Holds the kind chosen in the list; -1 (set in Shown, or via the "Alle Ereignisse" entry)
    ''' matches no Case below and so selects every kind.
    ''' </summary>
    Private mShowLogType As eLogType

    ' --------------------------------------------------------------------------------
    ' Protokollarten
    ' --------------------------------------------------------------------------------
    Private _Arten As New List(Of Integer)
    ''' <summary>
    ''' Shared by every instance of the form and built only once, on the first call to LogBilder.
    ''' </summary>
    Private Shared _LogBilder As ImageList = Nothing

    ''' <summary>The images in the order of eLogBild.</summary>
    Private Shared Function LogBilder() As ImageList
        ' The first caller creates the list, and all later forms reuse the same ImageList object.
        If _LogBilder Is Nothing Then
            Dim res As New clsRessourcen
            _LogBilder = New ImageList With {.ColorDepth = ColorDepth.Depth32Bit}
            ' The icons are added in the order Warning, Fehler, User, Information, Info, which
            ' gives indices 0 to 4 matching eLogBild; reordering this array would show the wrong
            ' icon for each kind.
            For Each Bild In {eIcons16.Warning, eIcons16.Fehler, eIcons16.User, eIcons16.Information, eIcons16.Info}
                _LogBilder.Images.Add(res.GetImage(Bild))
            Next
        End If
        Return _LogBilder
    End Function

#End Region

#Region "Eigenschaftsprozeduren"

    Public Property AppTitle() As String
        Get
            Return mAppTitle
        End Get
        Set(ByVal value As String)
            ' The value is trimmed on assignment, so Nothing is not accepted here: calling Trim on
            ' it raises a NullReferenceException.
            mAppTitle = value.Trim
        End Set
    End Property

    Public Property LogTableName() As String
        Get
            Return mLogTableName
        End Get
        Set(ByVal value As String)
            mLogTableName = value.Trim
        End Set
    End Property

    Public Property Connection() As SqlConnection
        Get
            Return mConnection
        End Get
        Set(ByVal value As SqlConnection)
            mConnection = value
        End Set
    End Property

#End Region

#Region "Methods"

    ' --------------------------------------------------------------------------------
    ' Konstruktor
    ' --------------------------------------------------------------------------------
    Public Sub New(ByVal Connection As SqlConnection, ByVal LogTableName As String, ByVal AppTitle As String,
                   Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Die Hilfe einrichten
        If System.IO.File.Exists(AppHelpPath) Then
            ' Help is wired up only when AppHelpPath names an existing file, so the default empty
            ' path leaves the help provider unconfigured.
            With HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        ' Die Parameter merken
        mConnection = Connection
        ' Both strings are trimmed here as in the property setters, so passing Nothing for either
        ' one fails in the constructor.
        mLogTableName = LogTableName.Trim
        mAppTitle = AppTitle.Trim

        Dim ctls = New clsControls
        ' The window status is keyed by the application title, so each application keeps its own
        ' layout for this form, and SaveFormData writes it back under the same title.
        ctls.RestoreFormStatus(Me, mAppTitle, 1000, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        ' Die letzte Splitterposition wiederherstellen
        Dim reg As New clsRegistry
        ' The stored splitter sizes come back as text, with "200" and "150" when nothing is
        ' stored; CInt raises an exception if a stored value is not numeric.
        GruppeArten.Width = CInt(reg.Get34uFormSetting(mAppTitle, Me.Name, "Splitter", "200"))
        GruppeDetails.Height = CInt(reg.Get34uFormSetting(mAppTitle, Me.Name, "Splitter2", "150"))

        ' Das Bild für die Titelleiste setzen
        Dim res = New clsRessourcen
        Me.Icon = res.GetIcon(eIcons16.ProtokollDatei)

        ' Bilder für die Liste der Ereignisarten zuweisen
        lst_LogTypes.ImageList = LogBilder()

        ' Die Fußleiste einrichten
        Fusszeile.Einrichten(lblAnzahl)

        ' Alle Protokollarten für den Listendialog vorhalten
        FillLogItems()

    End Sub

    ' --------------------------------------------------------------------------------
    ' Konstruktor für den Designer
    ' --------------------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()
    End Sub

    ' --------------------------------------------------------------------------------
    ' Die verfügbaren Protokollarten in der Liste eintragen
    ' --------------------------------------------------------------------------------
    Private Sub FillLogItems()

        ' Den Inhalt löschen
        lst_LogTypes.Items.Clear()
        ' _Arten runs parallel to the list items, so list index i stands for kind id _Arten(i);
        ' both are cleared together to keep them aligned.
        _Arten.Clear()

        ' Alle einfügen
        ArtHinzufuegen("Alle Ereignisse", -1, eLogBild.Sonstiges)
        ' The first entry uses -1 to mean all kinds; the others pass the eLogType value that
        ' FillDataGridLogs switches on.
        ArtHinzufuegen("Benutzeranmeldung", eLogType.LoginUser, eLogBild.Anmeldung)
        ArtHinzufuegen("Informationen", eLogType.Information, eLogBild.Information)
        ArtHinzufuegen("Warnmeldungen", eLogType.Alert, eLogBild.Warnung)
        ArtHinzufuegen("Fehlermeldungen", eLogType.ErrorMsg, eLogBild.Fehler)

    End Sub

    ' --------------------------------------------------------------------------------
    ' Eine Ereignisart der Liste hinzufügen
    ' --------------------------------------------------------------------------------
    Private Sub ArtHinzufuegen(ByVal Bezeichnung As String, ByVal Art As Integer, ByVal Bild As eLogBild)

        ' Die Bezeichung und das Bild in die Liste eintragen, die ID wird gemerkt
        lst_LogTypes.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(Bezeichnung, Bild))
        ' The label and the id are appended in the same call, which keeps the index correspondence
        ' that SelectedIndexChanged depends on.
        _Arten.Add(Art)

    End Sub

    ' --------------------------------------------------------------------------------
    ' Die angezeigte Ereignisart wurde geändert
    ' --------------------------------------------------------------------------------
    Private Sub lst_LogTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
      Handles lst_LogTypes.SelectedIndexChanged

        ' Die angeklickte Ereignisart ermitteln
        Dim index As Integer = lst_LogTypes.SelectedIndex
        ' SelectedIndex is -1 when nothing is selected, and the upper bound guards against a list
        ' and _Arten that differ in length.
        If index >= 0 AndAlso index < _Arten.Count Then

            ' Die gewählte Ereignisart merken
            Cursor = Cursors.WaitCursor
            ' Choosing "Alle Ereignisse" casts -1 to eLogType, which falls into Case Else in
            ' FillDataGridLogs.
            mShowLogType = CType(_Arten(index), eLogType)

            ' Die Daten laden
            FillDataGridLogs()

            ' Den Courser beim Beenden wieder zurücksetzen
            Cursor = Cursors.Default

        End If

    End Sub

    ' --------------------------------------------------------------------------------
    ' Gitter mit den Informationen füllen
    ' --------------------------------------------------------------------------------
    Private Sub FillDataGridLogs()

        ' Instanziierungen
        Dim da As New clsAccess
        Dim ds As DataSet
        Dim sql As String
        Dim dt As New DataTable
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim res As New clsRessourcen

        ' Das Gitter mit Einträgen füllen
        '--------------------------------
        Cursor = Cursors.WaitCursor

        ' Die Spaltenformate definieren
        '------------------------------
        dc = New DataColumn("Img")
        ' The grid table is built from scratch on each load: Img holds an eLogBild index, Datum
        ' only the date part, Uhrzeit the time as text, and IDLog, Obj and Func are kept for the
        ' details box.
        dc.DataType = System.Type.GetType("System.Int32")
        dt.Columns.Add(dc)
        dc = New DataColumn("Datum")
        dc.DataType = System.Type.GetType("System.DateTime")
        dt.Columns.Add(dc)
        dc = New DataColumn("Uhrzeit")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)
        dc = New DataColumn("User")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)
        dc = New DataColumn("LogText")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)
        dc = New DataColumn("IDLog")
        dc.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(dc)
        dc = New DataColumn("Obj")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)
        dc = New DataColumn("Func")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)

        ' Den Filter für die Selektion bestimmen
        '---------------------------------------
        Dim filter As String
        ' Some kinds bundle several type ids: "Benutzeranmeldung" also shows LoginError rows and
        ' "Informationen" also shows UpdateInfo rows, while the Else branch lists all six ids, so
        ' rows with any other ID_Type are never loaded.
        Select Case mShowLogType
            Case eLogType.LoginUser : filter = eLogType.LoginUser & "," & eLogType.LoginError
            Case eLogType.Information : filter = eLogType.Information & "," & eLogType.UpdateInfo
            Case eLogType.Alert : filter = CStr(eLogType.Alert)
            Case eLogType.ErrorMsg : filter = CStr(eLogType.ErrorMsg)
            Case Else : filter = eLogType.Information & "," & eLogType.UpdateInfo & "," & eLogType.LoginError & "," &
                               eLogType.LoginUser & "," & eLogType.Alert & "," & eLogType.ErrorMsg
        End Select

        ' Die Datenbestand eintragen
        '--------------------------
        sql = "SELECT TOP 10000 ID_Type,Date,LogText,Username,ID_Log,Obj,Func FROM " & mLogTableName & " " &
              "WHERE ID_Type IN (" & filter & ") " &
              "ORDER BY Date DESC"
        ' Only the first table of the returned DataSet is read below.
        ds = da.GetDataSet(mConnection, sql, 0, False, Nothing, True, 0)
        ' Because the query sorts by Date descending and takes TOP 10000, the grid holds at most
        ' the newest 10000 matching entries.
        For z = 0 To ds.Tables(0).Rows.Count - 1
            dr = dt.Rows.Add
            ' LoginError rows are listed under the login kind but get the Fehler icon, while
            ' UpdateInfo rows share the Information icon.
            Select Case CInt(ds.Tables(0).Rows(z)("ID_Type"))
                Case CInt(eLogType.Alert) : dr("Img") = eLogBild.Warnung
                Case CInt(eLogType.ErrorMsg) : dr("Img") = eLogBild.Fehler
                Case CInt(eLogType.LoginUser) : dr("Img") = eLogBild.Anmeldung
                Case CInt(eLogType.LoginError) : dr("Img") = eLogBild.Fehler
                Case CInt(eLogType.Information) : dr("Img") = eLogBild.Information
                Case CInt(eLogType.UpdateInfo) : dr("Img") = eLogBild.Information
                Case Else : dr("Img") = eLogBild.Sonstiges
            End Select
            ' A stored time of 14:05:09 gives Datum as that day at midnight and Uhrzeit as
            ' "14:05:09"; CDate raises an exception if Date is DBNull.
            dr("Datum") = CDate(ds.Tables(0).Rows(z)("Date")).Date
            dr("Uhrzeit") = CDate(ds.Tables(0).Rows(z)("Date")).ToString("HH:mm:ss")
            ' Calling ToString on a DBNull value gives an empty string, so missing text columns
            ' become "" rather than failing.
            dr("User") = ds.Tables(0).Rows(z)("Username").ToString.Trim
            dr("LogText") = ds.Tables(0).Rows(z)("LogText").ToString.Trim
            ' ID_Log is stored in the Double column as it is, with no trimming.
            dr("IDLog") = ds.Tables(0).Rows(z)("ID_Log")
            dr("Obj") = ds.Tables(0).Rows(z)("Obj").ToString.Trim()
            dr("Func") = ds.Tables(0).Rows(z)("Func").ToString.Trim()
        Next

        ' Das Gitter an die Datenbindung anpassen
        With DataGridViewLogs
            .AppTitle = mAppTitle
            .RegistryName = Me.Name
            .IsSetColumnsPosition = True
            .IsSetColumnsWidth = True
            .IsSetVisibleColumns = False
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.BeiEinerSpalte
            .BildlaufSenkrecht = GridEx.eBildlauf.Immer
            .BildlaufWaagerecht = GridEx.eBildlauf.Immer
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .AllowUserEditColumnPositions = True
            .ShowRowHeaders = False
            .MultiSelect = True
            .IsReadOnly = True
            .IsCanEditCell = False
            .IsShowFilterBar = True
            .SpalteBreiteFest("Img") = 40
            .SetDataSource(dt, False, True)
            ' The grid uses the same shared image list as the kind list, so an Img index shows the
            ' same icon in both controls.
            .SpalteBildliste("Img") = LogBilder()
            .SpalteUeberschrift("Img") = ""
            .SpalteUeberschrift("User") = "Benutzer"
            .SpalteUeberschrift("LogText") = "Ereignis"
            ' The hidden columns stay in the table, and SelectionChanged still reads Obj and Func
            ' from them.
            .SpalteSichtbar("IDLog") = False
            .SpalteSichtbar("Obj") = False
            .SpalteSichtbar("Func") = False
        End With

        ' Die Titelbezeichnung setzen
        Select Case mShowLogType
            ' The caption follows the same cases as the filter, so -1 shows "Alle Ereignisse".
            Case eLogType.LoginUser : GruppeEreignisse.Text = "Benutzeranmeldung"
            Case eLogType.Information : GruppeEreignisse.Text = "Informationen"
            Case eLogType.Alert : GruppeEreignisse.Text = "Warnmeldungen"
            Case eLogType.ErrorMsg : GruppeEreignisse.Text = "Fehlermeldungen"
            Case Else : GruppeEreignisse.Text = "Alle Ereignisse"
        End Select

        ' Die Fußzeile aktualisieren
        Select Case DataGridViewLogs.AnzahlZeilenGefiltert
            ' The footer counts the rows left after the grid's filter, with singular and plural
            ' wording; for example, 0 gives "keine Ereignisse vorhanden" and 25 gives "25
            ' Ereignisse vorhanden".
            Case 0 : lblAnzahl.Text = "keine Ereignisse vorhanden"
            Case 1 : lblAnzahl.Text = "1 Ereignis vorhanden"
            Case Else : lblAnzahl.Text = DataGridViewLogs.AnzahlZeilenGefiltert & " Ereignisse vorhanden"
        End Select

        ' Courser wieder zurücksetzen
        '----------------------------
        Cursor = Cursors.Default

    End Sub

    ' --------------------------------------------------------------------------------
    ' Fensterstatus und Splitterpositionen merken
    ' --------------------------------------------------------------------------------
    Private Sub SaveFormData(ByVal sender As Object, ByVal e As EventArgs) _
      Handles Me.FormClosing, Me.ResizeEnd

        ' Sichtbaren Bereich speichern
        Dim ctls = New clsControls
        ' This handler runs on FormClosing and on every ResizeEnd, so the layout is saved after
        ' each resize and not only when the form closes.
        ctls.SaveFormStatus(Me, mAppTitle)

        ' Die Splitterpositionen merken
        Dim reg As New clsRegistry
        ' The key names "Splitter" and "Splitter2" must match those the constructor reads, or the
        ' sizes are not restored.
        reg.Save34uFormSetting(mAppTitle, Me.Name, "Splitter", CStr(GruppeArten.Width))
        reg.Save34uFormSetting(mAppTitle, Me.Name, "Splitter2", CStr(GruppeDetails.Height))

    End Sub

    ' --------------------------------------------------------------------------------------
    ' Den Bildschirm einmalig aufbauen
    ' --------------------------------------------------------------------------------------
    Private Sub frmShowDataBaseLogs_Shown(ByVal sender As Object, ByVal e As EventArgs) _
      Handles Me.Shown

        ' Den Wert ungültig setzen und die Daten laden
        mShowLogType = CType(-1, eLogType)
        ' The first load happens when the form is shown, not in the constructor, and it always
        ' starts with all kinds whatever the list selection is.
        FillDataGridLogs()

    End Sub

    ' --------------------------------------------------------------------------------
    ' Das Gitter mit den Ereignissen formatieren
    ' --------------------------------------------------------------------------------
    Private Sub DataGridViewLogs_ZelleFormatieren(ByVal e As ZellFormatEventArgs) _
      Handles DataGridViewLogs.ZelleFormatieren

        ' Nur die Bildspalte wird formatiert
        If e.Spaltenname <> "Img" Then Return

        ' Statt des Wertes wird das Bild eingetragen
        e.Anzeigewert = ""
        ' The cell shows no text, and the Img value, passed through clsGlobalFunctions.NZ with 0,
        ' becomes the image index.
        e.Bildnummer = clsGlobalFunctions.NZ(e.Wert("Img"), 0)

    End Sub

    ' --------------------------------------------------------------------------------
    ' Die Einzelheiten zur ausgewählten Protokoll-Zeile anzeigen
    ' --------------------------------------------------------------------------------
    Private Sub DataGridViewLogs_SelectionChanged() Handles DataGridViewLogs.SelectionChanged

        ' Der Text für die Einzelheiten
        '------------------------------
        Dim txt As String = ""
        ' Although MultiSelect is on, only the first selected row (index 0) fills the details box,
        ' and with no selection the box is cleared.
        If DataGridViewLogs.AnzahlAusgewaehlt > 0 Then

            ' Ereignis
            txt = clsGlobalFunctions.NZ(DataGridViewLogs.AusgewaehlterWert(0, "LogText"), "").ToString.Trim

            ' Betroffene Funktion
            Dim obj As String = clsGlobalFunctions.NZ(DataGridViewLogs.AusgewaehlterWert(0, "Obj"), "").ToString.Trim
            ' Obj and Func are each appended on a line of their own, and only when they are not
            ' empty after trimming.
            If obj <> "" Then txt = txt & vbNewLine & obj

            ' Betroffene Pozedur
            Dim func As String = clsGlobalFunctions.NZ(DataGridViewLogs.AusgewaehlterWert(0, "Func"), "").ToString.Trim
            If func <> "" Then txt = txt & vbNewLine & func

        End If

        ' Den Text eintragen
        txtDetails.Text = txt

    End Sub
    ' --------------------------------------------------------------------------------
    ' Schließen des Formulars
    ' --------------------------------------------------------------------------------
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Closing raises FormClosing, so SaveFormData stores the layout before the form goes away.
        Me.Close()
    End Sub

#End Region

End Class
End Namespace
