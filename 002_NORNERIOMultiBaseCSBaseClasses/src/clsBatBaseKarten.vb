' Keeps a print queue of observation GUIDs in a pipe-separated application setting and renders
' ringing cards for them into a landscape PDF, four cards per page. The queue methods each read,
' change and save the whole setting, so that stored string is the only state they share. Both
' public PDF methods run StartPDF, then AddPage, then AddBeringung once per card, then StopPDF.
' AddBeringung draws the frame, the labels and the data in that order, then advances the slot
' counter, and it starts a new page once all four slots are used. Drawing a card also marks the
' printed record as notified and stores that flag.
Imports System.IO
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS

''' <summary>
''' One instance holds at most one open PDF at a time, because the document, writer and slot state
''' live in fields.
''' </summary>
Public Class clsBatBaseKarten
#Region "Membervariablen"
  ''' <summary>
  ''' Used only to split decimal WGS84 coordinates into degrees, minutes and seconds for the card
  ''' text.
  ''' </summary>
  Private _Func As New NORNERIO.Standard.GIS.clsFunctions
  ''' <summary>
  ''' Supplies the application title under which the queue setting is stored, and the database
  ''' connection that StartPDF opens.
  ''' </summary>
  Private _App As New clsApplication
  Private _FileName As String = ""
  ''' <summary>
  ''' Page-event handler for the writer. Like _Doc and _Writer, it is set only between StartPDF and
  ''' StopPDF, which resets all three to Nothing.
  ''' </summary>
  Private _PDF As clsBatBasePDF = Nothing
  Private _Doc As iTextSharp.text.Document = Nothing
  Private _Writer As iTextSharp.text.pdf.PdfWriter = Nothing
  Private _PageNum As Integer = 0
  ''' <summary>
  ''' Slot from 1 to 4 for the next card on the current page. A value of 5 means the page is full,
  ''' and AddBeringung then starts a new page. It stays 0 until the first AddPage.
  ''' </summary>
  Private _PosNum As Integer = 0
#End Region
#Region "Properties"
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal Value As clsApplication)
      _App = Value
    End Set
  End Property
  Public Property FileName() As String
    Get
      Return _FileName
    End Get
    Set(ByVal Value As String)
      ' Trimmed on assignment, so StartPDF's empty-name check also rejects a name made only of
      ' spaces.
      _FileName = Value.Trim
    End Set
  End Property
  ''' <summary>
  ''' A blank setting counts as zero rather than one, because Split on an empty string yields a
  ''' single empty element. For example, "A|B" counts as 2.
  ''' </summary>
  Public ReadOnly Property CountStapel() As Integer
    Get
      Dim oReg As New clsRegistry
      Dim strStapel As String = ""
      Dim _arrStapel() As String = Nothing

      strStapel = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")
      If strStapel.Trim = "" Then
        CountStapel = 0
      Else
        _arrStapel = strStapel.Split("|")
        CountStapel = _arrStapel.Length
      End If
    End Get
  End Property
  ''' <summary>
  ''' Yields the trimmed entry only when exactly one GUID is queued. With two or more entries it
  ''' yields an empty string.
  ''' </summary>
  Public ReadOnly Property GUID_Daten() As String
    Get
      Dim oReg As New clsRegistry
      Dim strStapel As String = ""
      Dim _arrStapel() As String = Nothing

      strStapel = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")
      If strStapel.Trim = "" Then
        GUID_Daten = 0
        Exit Property
      Else
        _arrStapel = strStapel.Split("|")
        If _arrStapel.Length = 1 Then
          GUID_Daten = _arrStapel(0).Trim
        Else
          GUID_Daten = ""
        End If
      End If
    End Get
  End Property
#End Region
#Region "Public functions"
  ''' <summary>
  ''' The GUID is normalized with FormatGUID_Std before comparing and storing, so every entry saved
  ''' here has the same text form, which RemoveFromStapel relies on. It returns True also when the
  ''' GUID is already queued, in which case nothing is written. It returns False only for a blank
  ''' argument.
  ''' </summary>
  Public Function AddToStapel(ByVal GUID_Daten As String) As Boolean
    Dim oReg As New clsRegistry
    Dim strStapel As String = ""
    Dim _arrStapel() As String = Nothing

    If GUID_Daten.Trim = "" Then Return False
    GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

    strStapel = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")

    _arrStapel = strStapel.Split("|")
    ' The duplicate check uses GUID_Equal, not a plain text comparison.
    For Each _Eintrag In _arrStapel
      If Standard.Components.clsGlobalFunctions.GUID_Equal(_Eintrag, GUID_Daten) Then
        Return True
      End If
    Next
    ' The first entry is stored without a separator. For example, an empty setting plus A gives
    ' "A", and then adding B gives "A|B".
    If strStapel = "" Then
      strStapel = GUID_Daten
    Else
      strStapel &= "|" & GUID_Daten
    End If
    oReg.Save34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", strStapel)

    Return True
  End Function
  ''' <summary>
  ''' Rebuilds the setting from every entry whose trimmed text differs from the normalized GUID.
  ''' This needs an exact text match, which holds for entries added through AddToStapel. It returns
  ''' True whether or not anything was removed.
  ''' </summary>
  Public Function RemoveFromStapel(ByVal GUID_Daten As String) As Boolean
    Dim oReg As New clsRegistry
    Dim strStapel As String = ""
    Dim strStapelNew As New Text.StringBuilder
    Dim _arrStapel() As String = Nothing

    If GUID_Daten.Trim = "" Then Return False
    GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

    strStapel = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")
    _arrStapel = strStapel.Split("|")
    For Each _Eintrag In _arrStapel
      If _Eintrag.Trim <> GUID_Daten.Trim Then
        ' The separator goes only before the second and later kept entries. For example, removing
        ' B from "A|B|C" gives "A|C".
        If strStapelNew.ToString = "" Then
          strStapelNew.Append(_Eintrag)
        Else
          strStapelNew.Append("|" & _Eintrag)
        End If
      End If
    Next

    ' The setting is written back even when no entry matched.
    oReg.Save34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", strStapelNew.ToString)

    Return True
  End Function
  Public Sub ClearStapel()
    ' Writes the same setting key through the application's registry object instead of a new
    ' clsRegistry.
    _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")
  End Sub
  ''' <summary>
  ''' Opens the PDF before the queue is read, prints each queued entry in stored order, and dequeues
  ''' an entry after its card is drawn. The result is StopPDF's, or False when StartPDF cannot
  ''' prepare the file.
  ''' </summary>
  Public Function CreatePDFFromStapel() As Boolean
    Dim oBeringungen As New clsBatBaseBeobachtungen(_App)
    Dim oReg As New clsRegistry
    Dim strStapel As String = ""
    Dim _arrStapel As String() = Nothing

    If StartPDF() = False Then Return False

    strStapel = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")
    _arrStapel = strStapel.Split("|")
    If _arrStapel.Length = 0 Then Return False

    Try
      ' This sets slot 1 before the first card. Without it _PosNum would be 0, which GetInitX and
      ' GetInitY treat like slot 1 but AddLines draws no marks for, and the next card would then
      ' be drawn at slot 1 on top of it.
      AddPage()
      ' The loop walks the array read above, while RemoveFromStapel rereads and rewrites the
      ' stored setting on each call, so removals do not disturb the loop. If a card throws,
      ' entries already printed are gone from the queue and the failing and later ones remain, so
      ' a later run continues with them.
      For Each _Eintrag In _arrStapel
        oBeringungen.Load_GUID_Daten(_Eintrag)
        If AddBeringung(oBeringungen, _Eintrag) Then RemoveFromStapel(_Eintrag)
      Next
    Catch ex As Exception
      ' A card that fails still closes the document, so the file is not left open and locked.
      StopPDF()
      Throw
    End Try

    Return StopPDF()
  End Function
  ''' <summary>
  ''' Prints one record into a fresh PDF without reading or changing the queue. The GUID may name
  ''' the ringing record or a re-find in the loaded set, and AddData decides which sections it
  ''' fills.
  ''' </summary>
  Public Function CreatePDFFromBeringung(ByVal GUID_Daten As String) As Boolean
    Dim oBeringungen As New clsBatBaseBeobachtungen(_App)

    If StartPDF() = False Then Return False

    Try
      AddPage()
      oBeringungen.Load_GUID_Daten(GUID_Daten)
      AddBeringung(oBeringungen, GUID_Daten)
    Catch ex As Exception
      StopPDF()
      Throw
    End Try

    Return StopPDF()
  End Function
#End Region
#Region "Private functions"
  ''' <summary>
  ''' Starts a page, resets the card slot to 1 and counts the page in _PageNum.
  ''' </summary>
  Private Sub AddPage()
    _Doc.NewPage()
    _PosNum = 1
    _PageNum += 1
  End Sub
  ''' <summary>
  ''' The slots form a 2x2 grid: slots 1 and 2 sit at x offset 0, slots 3 and 4 at 148, and any
  ''' other value falls back to 0.
  ''' </summary>
  Private Function GetInitX() As Integer
    Select Case _PosNum
      Case 1
        Return 0
      Case 2
        Return 0
      Case 3
        Return 148
      Case 4
        Return 148
      Case Else
        Return 0
    End Select
  End Function
  ''' <summary>
  ''' Slots 2 and 4 are offset by 105 in y. For example, slot 4 gets (148, 105), so its frame spans
  ''' x 158 to 286 and y 111 to 204.
  ''' </summary>
  Private Function GetInitY() As Integer
    Select Case _PosNum
      Case 1
        Return 0
      Case 2
        Return 105
      Case 3
        Return 0
      Case 4
        Return 105
      Case Else
        Return 0
    End Select
  End Function
  Private Sub AddLines()
    Dim initX As Integer = GetInitX()
    Dim initY As Integer = GetInitY()
    ' Draws thin marks of length 10 at absolute coordinates, not offset by the slot, along x = 148
    ' and y = 105 where the cards meet. Each slot draws the four marks on its own inner edges. For
    ' slot 1 these are vertical marks at y 9 to 19 and 95 to 105 on x = 148, and horizontal marks
    ' at x 9 to 19 and 138 to 148 on y = 105.
    Select Case _PosNum
      Case 1
        PDF.Functions.DrawLine(_Writer, 148, 9, 148, 19, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 148, 95, 148, 105, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 9, 105, 19, 105, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 138, 105, 148, 105, 0.5, 0)
      Case 2
        PDF.Functions.DrawLine(_Writer, 148, 105, 148, 115, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 148, 191, 148, 201, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 9, 105, 19, 105, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 138, 105, 148, 105, 0.5, 0)
      Case 3
        PDF.Functions.DrawLine(_Writer, 148, 9, 148, 19, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 148, 95, 148, 105, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 148, 105, 158, 105, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 278, 105, 288, 105, 0.5, 0)
      Case 4
        PDF.Functions.DrawLine(_Writer, 148, 105, 148, 115, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 148, 191, 148, 201, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 148, 105, 158, 105, 0.5, 0)
        PDF.Functions.DrawLine(_Writer, 278, 105, 288, 105, 0.5, 0)
    End Select
    ' The grey header band, y 6 to 15 inside the card, is drawn first so that the frame lines and
    ' the labels from AddFields sit on top of it.
    PDF.Functions.DrawRect(_Writer, initX + 10, initY + 6, initX + 138, initY + 15, System.Drawing.Color.FromArgb(220, 220, 220).ToArgb, System.Drawing.Color.FromArgb(220, 220, 220).ToArgb)
    PDF.Functions.DrawLine(_Writer, initX + 10, initY + 6, initX + 138, initY + 6, 1, 0)
    PDF.Functions.DrawLine(_Writer, initX + 10, initY + 99, initX + 138, initY + 99, 1, 0)
    PDF.Functions.DrawLine(_Writer, initX + 10, initY + 6, initX + 10, initY + 99, 1, 0)
    PDF.Functions.DrawLine(_Writer, initX + 138, initY + 6, initX + 138, initY + 99, 1, 0)
    ' The dividers at 35 and 79 separate the ringing area, the find area (its label "Funddaten"
    ' sits at 35) and the remarks and measurements area (its label "Bemerkung" sits at 79).
    PDF.Functions.DrawLine(_Writer, initX + 10, initY + 35, initX + 138, initY + 35, 1, 0)
    PDF.Functions.DrawLine(_Writer, initX + 10, initY + 79, initX + 138, initY + 79, 1, 0)
  End Sub
  ''' <summary>
  ''' Places fixed labels at card-relative positions. AddData writes each value beside its label
  ''' using matching offsets, so moving a label means moving its value in AddData as well.
  ''' </summary>
  Private Sub AddFields()
    Dim initX As Integer = GetInitX()
    Dim initY As Integer = GetInitY()
    PDF.Functions.DrawTextBox(_Writer, "Art:", initX + 11, initY + 6, initX + 30, initY + 15, "Helvetica-Bold", 0, 10, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "Sex/Alter:", initX + 69, initY + 6, initX + 90, initY + 15, "Helvetica-Bold", 0, 10, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "Ringnr.:", initX + 106, initY + 6, initX + 120, initY + 15, "Helvetica-Bold", 0, 10, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "Beringt am: " & vbCrLf & "in:" & vbCrLf & "von:", initX + 19, initY + 16, initX + 36, initY + 30, "Helvetica-Bold", 2, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "Funddaten:", initX + 11, initY + 35, initX + 90, initY + 43, "Helvetica-Bold", 0, 10, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "Gefunden am: " & vbCrLf & "in:" & vbCrLf & "von:", initX + 10, initY + 43, initX + 36, initY + 60, "Helvetica-Bold", 2, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "Flugstrecke: " & vbCrLf & "Flugrichtung:" & vbCrLf & "Zeitdifferenz:", initX + 10, initY + 62, initX + 36, initY + 90, "Helvetica-Bold", 2, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "Bemerkung: ", initX + 10, initY + 79, initX + 36, initY + 90, "Helvetica-Bold", 2, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "UA-Länge: ", initX + 10, initY + 92, initX + 52, initY + 100, "Helvetica-Bold", 2, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, "Gewicht: ", initX + 10, initY + 92, initX + 97, initY + 100, "Helvetica-Bold", 2, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
  End Sub
  ''' <summary>
  ''' Fills one card from the loaded set: a ringing section from the ringing record, and a find
  ''' section when GUID_Daten names a re-find. The matched record supplies the remark and
  ''' measurements and gets its notified flag stored.
  ''' </summary>
  Private Sub AddData(ByVal oBeringungen As clsBatBaseBeobachtungen, ByVal GUID_Daten As String)
    Dim initX As Integer = GetInitX()
    Dim initY As Integer = GetInitY()
    Dim strValue As String = ""
    Dim strValue2 As String = ""
    Dim oBeringung As clsBatBaseBeobachtung = Nothing
    Dim intWFNum As Integer = 0
    Dim _Grad As Integer = 0
    Dim _Min As Integer = 0
    Dim _Sec As Integer = 0

    ' The ringing record is checked first, then the re-finds are scanned. intWFNum becomes the
    ' 1-based index of the matching re-find, or stays 0 when the ringing record matched or nothing
    ' did. The scan does not stop at the first match, so with duplicate GUIDs the last one wins.
    If Standard.Components.clsGlobalFunctions.GUID_Equal(oBeringungen.Beringung_Data.GUID_Daten, GUID_Daten) Then
      oBeringung = oBeringungen.Beringung_Data
    Else
      For i = 0 To oBeringungen.Wiederfunde_Count - 1
        If Standard.Components.clsGlobalFunctions.GUID_Equal(oBeringungen.Wiederfund_Data(i).GUID_Daten, GUID_Daten) Then
          oBeringung = oBeringungen.Wiederfund_Data(i)
          intWFNum = i + 1
        End If
      Next
    End If

    ' The species comes from the ringing record whenever one exists, even on a re-find card. The
    ' matched record is used only when there is no ringing record.
    If oBeringungen.Beringung_Data.GUID_Daten.Trim <> "" Then
      PDF.Functions.DrawTextBox(_Writer, oBeringungen.Beringung_Data.Art.Art_Wissenschaftlich, initX + 19, initY + 6, initX + 67, initY + 12, "Helvetica-Bold", 0, 10, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
      PDF.Functions.DrawTextBox(_Writer, oBeringungen.Beringung_Data.Art.Art_Deutsch, initX + 19, initY + 9, initX + 67, initY + 20, "Helvetica", 0, 6, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    Else
      If Not oBeringung Is Nothing Then
        PDF.Functions.DrawTextBox(_Writer, oBeringung.Art.Art_Wissenschaftlich, initX + 19, initY + 6, initX + 67, initY + 12, "Helvetica-Bold", 0, 10, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
        PDF.Functions.DrawTextBox(_Writer, oBeringung.Art.Art_Deutsch, initX + 19, initY + 9, initX + 67, initY + 20, "Helvetica", 0, 6, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
      End If
    End If

    If oBeringungen.Beringung_Data.GUID_Daten.Trim <> "" Then
      ' For the ringing record, an unlisted sex value gives empty text, while the re-find branch
      ' maps any unlisted value to "?". The age code follows "/ ". For example, Weiblich with age
      ' "juv" gives "F / juv".
      Select Case oBeringungen.Beringung_Data.Zusatz.Geschlecht
        Case clsEnums.eGeschlecht.Maennlich
          strValue = "M "
        Case clsEnums.eGeschlecht.Weiblich
          strValue = "F "
        Case clsEnums.eGeschlecht.Unbekannt
          strValue = "? "
        Case Else
          strValue = ""
      End Select
      strValue2 = oBeringungen.Beringung_Data.Alter_Kuerzel
      If strValue2.Trim <> "" Then strValue &= "/ " & strValue2
    Else
      If Not oBeringung Is Nothing Then
        Select Case oBeringung.Zusatz.Geschlecht
          Case clsEnums.eGeschlecht.Maennlich
            strValue = "M "
          Case clsEnums.eGeschlecht.Weiblich
            strValue = "F "
          Case Else
            strValue = "? "
        End Select
        strValue2 = oBeringung.Alter_Kuerzel
        If strValue2.Trim <> "" Then strValue &= "/ " & strValue2
      End If
    End If
    ' The text is blank only when the ringing record has an unlisted sex value and no age, or when
    ' nothing matched; both print "k.A.".
    If strValue.Trim = "" Then strValue = "k.A."
    PDF.Functions.DrawTextBox(_Writer, strValue, initX + 87, initY + 6, initX + 105, initY + 15, "Helvetica-Bold", 0, 10, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, oBeringungen.Ringnummer, initX + 120, initY + 6, initX + 137, initY + 15, "Helvetica-Bold", 2, 10, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)

    ' The ringing lines are the date as dd.MM.yyyy (left blank when missing), the place and the
    ' observer, separated by line breaks.
    strValue = ""
    If oBeringungen.Beringung_Data.GUID_Daten.Trim <> "" Then
      If oBeringungen.Beringung_Data.Datum.HasValue Then
        strValue &= oBeringungen.Beringung_Data.Datum.Value.ToString("dd.MM.yyyy")
      End If
      strValue &= vbCrLf
      strValue &= oBeringungen.Beringung_Data.Ortsbezeichnung & vbCrLf & oBeringungen.Beringung_Data.Beobachter
    Else
      strValue = "keine Beringung vorhanden"
    End If
    PDF.Functions.DrawTextBox(_Writer, strValue, initX + 38, initY + 16, initX + 115, initY + 30, "Helvetica", 0, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    strValue2 = oBeringungen.Beringung_Data.Beringergemeinschaft
    If strValue2.Trim <> "" Then
      PDF.Functions.DrawTextBox(_Writer, "Beringergem.: ", initX + 10, initY + 29, initX + 36, initY + 40, "Helvetica", 2, 6, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
      PDF.Functions.DrawTextBox(_Writer, strValue2, initX + 38, initY + 29, initX + 135, initY + 40, "Helvetica", 0, 6, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    End If
    ' Coordinates are printed when either one is non-zero. x is shown with E or W and y with N or
    ' S, chosen by sign; for example, x = -3.5 gets "W". Each line is added only when
    ' Dezimalgrad2Grad_ex reports success, so a failed conversion drops that line.
    If oBeringungen.Beringung_Data.xWGS84 <> 0 Or oBeringungen.Beringung_Data.yWGS84 <> 0 Then
      strValue = ""
      If _Func.Dezimalgrad2Grad_ex(oBeringungen.Beringung_Data.xWGS84, _Grad, _Min, _Sec, 0) Then
        strValue &= _Grad & "° " & _Min & "' " & _Sec & "''"
        If oBeringungen.Beringung_Data.xWGS84 < 0 Then
          strValue &= "W" & vbCrLf
        Else
          strValue &= "E" & vbCrLf
        End If
      End If

      If _Func.Dezimalgrad2Grad_ex(oBeringungen.Beringung_Data.yWGS84, _Grad, _Min, _Sec, 0) Then
        strValue &= _Grad & "° " & _Min & "' " & _Sec & "''"
        If oBeringungen.Beringung_Data.yWGS84 < 0 Then
          strValue &= "S" & vbCrLf
        Else
          strValue &= "N" & vbCrLf
        End If
      End If
      PDF.Functions.DrawTextBox(_Writer, strValue, initX + 110, initY + 20, initX + 135, initY + 30, "Helvetica", 2, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    End If

    ' The find section is filled only when the GUID matched a re-find. A card for the ringing
    ' record keeps the find area empty apart from its labels.
    If intWFNum > 0 Then
      If oBeringungen.Beringung_Data.GUID_Daten.Trim <> "" Then
        strValue = intWFNum & ". Wiederfund"
      Else
        strValue = "keine Beringung vorhanden"
      End If
      PDF.Functions.DrawTextBox(_Writer, strValue, initX + 80, initY + 35, initX + 137, initY + 43, "Helvetica-Bold", 2, 6, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)

      strValue = ""
      If oBeringung.GUID_Daten.Trim <> "" Then
        If oBeringung.Datum.HasValue Then
          strValue &= oBeringung.Datum.Value.ToString("dd.MM.yyyy")
        End If
        strValue &= vbCrLf
        strValue &= oBeringung.Ortsbezeichnung & vbCrLf & oBeringung.Beobachter
      End If
      PDF.Functions.DrawTextBox(_Writer, strValue, initX + 38, initY + 43, initX + 115, initY + 65, "Helvetica", 0, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
      strValue2 = oBeringung.Beringergemeinschaft
      If strValue2.Trim <> "" Then
        PDF.Functions.DrawTextBox(_Writer, "Beringergem.: ", initX + 10, initY + 56, initX + 36, initY + 65, "Helvetica", 2, 6, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
        PDF.Functions.DrawTextBox(_Writer, strValue2, initX + 38, initY + 56, initX + 135, initY + 65, "Helvetica", 0, 6, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
      End If
      If oBeringung.xWGS84 <> 0 Or oBeringung.yWGS84 <> 0 Then
        strValue = ""
        If _Func.Dezimalgrad2Grad_ex(oBeringung.xWGS84, _Grad, _Min, _Sec, 0) Then
          strValue &= _Grad & "° " & _Min & "' " & _Sec & "''"
          If oBeringung.xWGS84 < 0 Then
            strValue &= "W" & vbCrLf
          Else
            strValue &= "E" & vbCrLf
          End If
        End If

        If _Func.Dezimalgrad2Grad_ex(oBeringung.yWGS84, _Grad, _Min, _Sec, 0) Then
          strValue &= _Grad & "° " & _Min & "' " & _Sec & "''"
          If oBeringung.yWGS84 < 0 Then
            strValue &= "S" & vbCrLf
          Else
            strValue &= "N" & vbCrLf
          End If
        End If
        PDF.Functions.DrawTextBox(_Writer, strValue, initX + 110, initY + 45, initX + 135, initY + 55, "Helvetica", 2, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
      End If

      ' Flight data is shown unless Zeitdifferenz is "000000". Flugstrecke is divided by 1000 and
      ' shown with one decimal, so 12345 prints as "12.3 km" with the current culture's decimal
      ' separator.
      If oBeringung.Zusatz.Zeitdifferenz.Trim <> "000000" Then
        strValue = Format((oBeringung.Zusatz.Flugstrecke / 1000), "0.0 km") & vbCrLf
        strValue &= oBeringung.Zusatz.Flugrichtung & vbCrLf
        strValue &= oBeringung.Zusatz.Zeitdifferenz_Text
        PDF.Functions.DrawTextBox(_Writer, strValue, initX + 38, initY + 62, initX + 115, initY + 90, "Helvetica", 0, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
      End If
    End If

    ' The remark, forearm length and mass come from the matched record, whether it is the ringing
    ' record or a re-find. For example, a length of 41 prints as "41.0 mm".
    PDF.Functions.DrawTextBox(_Writer, oBeringung.Bemerkung, initX + 38, initY + 80.5, initX + 135, initY + 94, "Helvetica", 0, 6, 0, PDF.Enums.FontStyle.NORMAL, 8, 0)

    PDF.Functions.DrawTextBox(_Writer, Format(oBeringung.LenUnterarm, "0.0 mm"), initX + 55, initY + 92, initX + 80, initY + 100, "Helvetica", 0, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
    PDF.Functions.DrawTextBox(_Writer, Format(oBeringung.Masse, "0.0 g"), initX + 100, initY + 92, initX + 135, initY + 100, "Helvetica", 0, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)

    ' Old ring numbers are joined with ", ", for example "X1, X2". The heading is drawn only when
    ' the joined text is not blank.
    If oBeringungen.AlteRingnummern.Count > 0 Then
      Dim strAlteRingnummern As New Text.StringBuilder
      For Each _Ringnummer In oBeringungen.AlteRingnummern
        If strAlteRingnummern.ToString.Trim = "" Then
          strAlteRingnummern.Append(_Ringnummer)
        Else
          strAlteRingnummern.Append(", " & _Ringnummer)
        End If
      Next
      If strAlteRingnummern.ToString.Trim <> "" Then
        PDF.Functions.DrawTextBox(_Writer, "Alte RingNr", initX + 110, initY + 79, initX + 127, initY + 90, "Helvetica-Bold", 0, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
        PDF.Functions.DrawTextBox(_Writer, strAlteRingnummern.ToString, initX + 110, initY + 84, initX + 127, initY + 100, "Helvetica", 0, 8, 0, PDF.Enums.FontStyle.NORMAL, 13, 0)
      End If
    End If

    ' Printing has a side effect: the matched record's Flag_Benachrichtigt is set and stored, on
    ' every print and also through CreatePDFFromBeringung.
    If oBeringung.GUID_Daten.Trim <> "" Then
      oBeringung.Zusatz.Flag_Benachrichtigt = True
      oBeringung.Zusatz.Store(True)
    End If
  End Sub
  ''' <summary>
  ''' Draws one card in the current slot. With five cards, slots 1 to 4 fill page one, and the fifth
  ''' sees _PosNum = 5, calls AddPage and goes to slot 1 of page two. It returns True in every case
  ''' that does not throw.
  ''' </summary>
  Private Function AddBeringung(ByVal oBeringungen As clsBatBaseBeobachtungen, ByVal GUID_Daten As String) As Boolean
    If _PosNum > 4 Then AddPage()
    ' The order matters: AddLines draws the grey band, which the labels and then the data must be
    ' drawn over.
    AddLines()
    AddFields()
    AddData(oBeringungen, GUID_Daten)
    _PosNum += 1
    Return True
  End Function
  ''' <summary>
  ''' Returns False when there is no connection object, the file name is blank, or an old file still
  ''' exists after the delete. A closed database connection is opened here, before any card is
  ''' loaded or stored.
  ''' </summary>
  Private Function StartPDF() As Boolean
    If _App.Database.OLEDBConnection Is Nothing Then Return False
    If _FileName = "" Then Return False
    If System.IO.File.Exists(_FileName) = True Then
      System.IO.File.Delete(_FileName)
    End If
    If System.IO.File.Exists(_FileName) = True Then Return False

    If _App.Database.ConnState = ConnectionState.Closed Then
      _App.Database.OpenConnection()
    End If

    ' A page of 842 by 595 is wider than it is tall, giving the landscape layout that the 2x2 card
    ' grid assumes.
    _Doc = New iTextSharp.text.Document(New iTextSharp.text.Rectangle(842, 595))
    _Writer = iTextSharp.text.pdf.PdfWriter.GetInstance(_Doc, New System.IO.FileStream(_FileName, IO.FileMode.Create))

    _Writer.Open()
    _Doc.Open()
    _PDF = New clsBatBasePDF
    _Writer.PageEvent = _PDF

    Return True
  End Function
  ''' <summary>
  ''' Closes the document, then the writer. It returns True only if the file exists afterwards, and
  ''' any exception while closing yields False instead of propagating. The Finally block clears all
  ''' three references so that the next StartPDF starts from fresh objects.
  ''' </summary>
  Private Function StopPDF() As Boolean
    Try
      _Doc.Close()
      _Writer.Close()

      If System.IO.File.Exists(_FileName) Then
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    Finally
      _PDF = Nothing
      _Doc = Nothing
      _Writer = Nothing
    End Try
  End Function
#End Region
End Class
