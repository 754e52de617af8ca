' Keeps a print queue of record GUIDs as one pipe-separated app setting under the key
' "BatBaseDruckStapel", and renders those records as cards into a landscape PDF, four cards to a
' page. CreatePDFFromStapel and CreatePDFFromBeringung both run the same sequence: StartPDF,
' AddPage, one AddBeringung per record, then StopPDF. AddBeringung draws the frame, the static
' labels and the data in the quadrant chosen by _PosNum, then advances that slot counter. The
' document, writer, stream and page-event fields hold values only between StartPDF and StopPDF.
' Each record that gets printed is flagged as notified, and in the queue case it is also removed
' from the stored list.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.IO
Imports System.Data.OleDb
Imports System.Text


Public Class clsBatBaseKarten

    '==========================================================================
    '= Class Local Variables
    '--------------------------------------------------------------------------
    Private _Func As New clsFunctions
    ''' <summary>
    ''' Supplies the AppTitle used as the settings scope for the queue, and the database connection
    ''' that StartPDF checks and opens.
    ''' </summary>
    Private _App As New clsApplication

    Private _FileName As String = "" ' Dateiname der PDF-Datei

    ''' <summary>
    ''' Page-event handler attached to the writer in StartPDF and cleared again in StopPDF.
    ''' </summary>
    Private _PDF As clsBatBasePDF = Nothing
    Private _Doc As Document = Nothing
    Private _Writer As PdfWriter = Nothing
    ''' <summary>
    ''' The file stream the writer writes to. StopPDF closes it in its Finally block even when
    ''' closing the document fails.
    ''' </summary>
    Private _Stream As IO.FileStream = Nothing

    ''' <summary>
    ''' Incremented by AddPage on every new page and reset nowhere in this class, so it keeps
    ''' counting across successive PDFs made by the same instance.
    ''' </summary>
    Private _PageNum As Integer = 0 'PageNummer
    ''' <summary>
    ''' Card slot on the current page. It is 0 until the first AddPage, 1 to 4 while drawing, and 5
    ''' after the fourth card, which makes AddBeringung start a new page.
    ''' </summary>
    Private _PosNum As Integer = 0 'Position auf der Seite (1-4)

    '==========================================================================
    '= Public Interfaces
    '--------------------------------------------------------------------------
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            ' Trimming here means StartPDF's empty check also rejects a name made only of spaces.
            _FileName = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Counts the pipe-separated queue entries, so "a|b|c" gives 3 and an empty or blank setting
    ''' gives 0.
    ''' </summary>
    Public ReadOnly Property CountStapel() As Integer
        Get
            Dim oReg As New clsRegistry
            Dim strTemp As String = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")

            If strTemp.Trim = "" Then Return 0

            Dim strArray() As String = strTemp.Split("|"c)
            Return strArray.Length

        End Get
    End Property

    ''' <summary>
    ''' Returns the single queued GUID, trimmed, when exactly one entry exists. It returns "0" when
    ''' the queue is empty and "" when it holds two or more entries.
    ''' </summary>
    Public ReadOnly Property GUID_Daten() As String
        Get
            Dim oReg As New clsRegistry
            Dim strTemp As String = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")

            If strTemp.Trim = "" Then Return CStr(0)

            Dim strArray() As String = strTemp.Split("|"c)
            If strArray.Length = 1 Then Return strArray(0).Trim

            Return ""

        End Get
    End Property

    '==========================================================================
    '= Class Functions
    '--------------------------------------------------------------------------
    Public Function AddToStapel(ByVal GUID_Daten As String) As Boolean

        Dim oReg As New clsRegistry

        Try

            ' A blank GUID is rejected before normalisation, so nothing is written to the queue.
            If GUID_Daten.Trim = "" Then Return False

            ' Normalising to the standard GUID format lets the Contains check find an entry even
            ' when callers pass it in a different notation.
            GUID_Daten = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

            Dim strTemp As String = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")
            Dim strArray() As String = strTemp.Split("|"c)
            ' A GUID that is already queued counts as success without rewriting the setting, so
            ' the queue never holds duplicates added here.
            If strArray.Contains(GUID_Daten) Then Return True

            ' Splitting an empty setting yields a single empty element, which is why the empty
            ' case is handled separately here to avoid a leading pipe.
            If strTemp = "" Then
                strTemp = GUID_Daten
            Else
                strTemp &= "|" & GUID_Daten
            End If

            oReg.Save34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", strTemp)

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function RemoveFromStapel(ByVal GUID_Daten As String) As Boolean

        Dim oReg As New clsRegistry
        Dim sb As New System.Text.StringBuilder

        Try

            If GUID_Daten.Trim = "" Then Return False

            GUID_Daten = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

            Dim strTemp As String = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")
            Dim strArray() As String = strTemp.Split("|"c)

            ' A GUID that is not queued counts as a successful removal, and nothing is saved.
            If Not strArray.Contains(GUID_Daten) Then Return True

            ' Rebuilds the list without the matching entries. For example, removing "b" from
            ' "a|b|c" stores "a|c".
            For Each strEntry As String In strArray
                If Not strEntry.Trim = GUID_Daten.Trim Then
                    If sb.ToString = "" Then
                        sb.Append(strEntry)
                    Else
                        sb.Append("|" & strEntry)
                    End If
                End If
            Next

            oReg.Save34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", sb.ToString)

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Overwrites the queue with an empty string. The result is True in every case, because no
    ''' error is caught or checked.
    ''' </summary>
    Public Function ClearStapel() As Boolean

        Dim oReg As New clsRegistry
        oReg.Save34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")

        Return True

    End Function

    Public Function CreatePDFFromStapel() As Boolean

        Dim oBeringungen As New clsBatBaseBeringungen(_App)
        Dim oReg As New clsRegistry

        Try

            ' The queue is read once, and the loop below walks this snapshot while
            ' RemoveFromStapel rewrites the stored setting after each printed card.
            Dim strTemp As String = oReg.Get34uAppSetting(_App.Version.AppTitle, "BatBaseDruckStapel", "")
            Dim strArray() As String = strTemp.Split("|"c)

            ' An empty queue produces no PDF and returns False before any file is touched.
            If strTemp.Trim = "" OrElse strArray.Length = 0 Then Return False

            ' Init PDF
            If Not StartPDF() Then Return False

            ' First Page
            AddPage()

            ' Write Beringungen
            For Each strGUID As String In strArray
                oBeringungen.Load_GUID_Daten(strGUID)
                ' Only cards that AddBeringung reports as drawn leave the queue, so records it
                ' fails on remain queued for the next run.
                If AddBeringung(oBeringungen, strGUID) Then RemoveFromStapel(strGUID)
            Next

            ' Stop PDF
            Return CBool(StopPDF())

        Catch ex As Exception
            ' Closes a half-written document so the stream is released and the fields are reset
            ' for the next call.
            If Not _Doc Is Nothing Then StopPDF()
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Prints one record without reading or changing the queue.
    ''' </summary>
    Public Function CreatePDFFromBeringung(ByVal GUID_Daten As String) As Boolean

        Dim oBeringungen As New clsBatBaseBeringungen(_App)

        Try

            ' Init PDF
            If Not StartPDF() Then Return False

            ' First Page
            AddPage()

            ' Write Beringung
            oBeringungen.Load_GUID_Daten(GUID_Daten)
            ' The result of AddBeringung is ignored here, so a record that cannot be drawn still
            ' yields True as long as the file is written.
            AddBeringung(oBeringungen, GUID_Daten)

            ' Stop PDF
            Return CBool(StopPDF())

        Catch ex As Exception
            If Not _Doc Is Nothing Then StopPDF()
            Return False
        End Try

    End Function

    '==========================================================================
    '= Common Functions
    '--------------------------------------------------------------------------
    Private Function AddPage() As Boolean

        Try

            ' Starts a new PDF page and resets the slot to the first quadrant.
            _Doc.NewPage()

            _PosNum = 1
            _PageNum += 1

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Horizontal offset of the current slot: slots 1 and 2 use 0, slots 3 and 4 use 148. Any other
    ''' slot falls back to 0.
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
    ''' Vertical offset of the current slot: slots 1 and 3 use 0, slots 2 and 4 use 105. Slots
    ''' therefore fill the first column before the second.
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

    ''' <summary>
    ''' Draws the card outline for the current slot. Drawing errors are swallowed, so a failure here
    ''' does not stop AddFields or AddData.
    ''' </summary>
    Private Sub AddLines()

        Dim intX As Integer = GetInitX()
        Dim intY As Integer = GetInitY()

        Try

            ' Trennlinien zwischen den Beringungen
            Select Case _PosNum
                ' Each slot gets short 10-unit separator marks along the shared edges at x 148 and
                ' y 105, two on the vertical edge and two on the horizontal edge. No marks are
                ' drawn for slot 0.
                Case 1 : DrawLine(_Writer, 148, 9, 148, 19, 0.5, 0) : DrawLine(_Writer, 148, 95, 148, 105, 0.5, 0) : DrawLine(_Writer, 9, 105, 19, 105, 0.5, 0) : DrawLine(_Writer, 138, 105, 148, 105, 0.5, 0)
                Case 2 : DrawLine(_Writer, 148, 105, 148, 115, 0.5, 0) : DrawLine(_Writer, 148, 191, 148, 201, 0.5, 0) : DrawLine(_Writer, 9, 105, 19, 105, 0.5, 0) : DrawLine(_Writer, 138, 105, 148, 105, 0.5, 0)
                Case 3 : DrawLine(_Writer, 148, 9, 148, 19, 0.5, 0) : DrawLine(_Writer, 148, 95, 148, 105, 0.5, 0) : DrawLine(_Writer, 148, 105, 158, 105, 0.5, 0) : DrawLine(_Writer, 278, 105, 288, 105, 0.5, 0)
                Case 4 : DrawLine(_Writer, 148, 105, 148, 115, 0.5, 0) : DrawLine(_Writer, 148, 191, 148, 201, 0.5, 0) : DrawLine(_Writer, 148, 105, 158, 105, 0.5, 0) : DrawLine(_Writer, 278, 105, 288, 105, 0.5, 0)
            End Select

            ' Hintergrund für Art
            DrawRect(_Writer, intX + 10, intY + 6, intX + 138, intY + 15, System.Drawing.Color.FromArgb(220, 220, 220).ToArgb, System.Drawing.Color.FromArgb(220, 220, 220).ToArgb)

            ' Frame für alle Beringungen
            DrawLine(_Writer, intX + 10, intY + 6, intX + 138, intY + 6, 1, 0)
            DrawLine(_Writer, intX + 10, intY + 99, intX + 138, intY + 99, 1, 0)
            DrawLine(_Writer, intX + 10, intY + 6, intX + 10, intY + 99, 1, 0)
            DrawLine(_Writer, intX + 138, intY + 6, intX + 138, intY + 99, 1, 0)

            ' Trennlinien für alle Beringungen
            DrawLine(_Writer, intX + 10, intY + 35, intX + 138, intY + 35, 1, 0)
            DrawLine(_Writer, intX + 10, intY + 79, intX + 138, intY + 79, 1, 0)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Draws the labels that every card shares. The offsets line up with the value boxes that
    ''' AddData draws to their right, and errors are swallowed as in AddLines.
    ''' </summary>
    Private Sub AddFields()

        Dim intX As Integer = GetInitX()
        Dim intY As Integer = GetInitY()

        Try

            ' Spaltenköpfe für alle Beringungen
            '----------------------------------
            DrawTextBox(_Writer, "Art:", intX + 11, intY + 6, intX + 30, intY + 15, "Helvetica-Bold", 0, 10, 0, 0)
            DrawTextBox(_Writer, "Sex/Alter:", intX + 69, intY + 6, intX + 90, intY + 15, "Helvetica-Bold", 0, 10, 0, 0)
            DrawTextBox(_Writer, "Ringnr.:", intX + 106, intY + 6, intX + 120, intY + 15, "Helvetica-Bold", 0, 10, 0, 0)

            ' Beringung
            '----------
            DrawTextBox(_Writer, "Beringt am: " & vbNewLine & "in:" & vbNewLine & "von:", intX + 19, intY + 16, intX + 36, intY + 30, "Helvetica-Bold", 2, 8, 0, 0)
            DrawTextBox(_Writer, "Funddaten:", intX + 11, intY + 35, intX + 90, intY + 43, "Helvetica-Bold", 0, 10, 0, 0)

            ' Funddaten
            '----------
            DrawTextBox(_Writer, "Gefunden am: " & vbNewLine & "in:" & vbNewLine & "von:", intX + 10, intY + 43, intX + 36, intY + 60, "Helvetica-Bold", 2, 8, 0, 0)
            DrawTextBox(_Writer, "Flugstrecke: " & vbNewLine & "Flugrichtung:" & vbNewLine & "Zeitdifferenz:", intX + 10, intY + 62, intX + 36, intY + 90, "Helvetica-Bold", 2, 8, 0, 0)
            DrawTextBox(_Writer, "Bemerkung: ", intX + 10, intY + 79, intX + 36, intY + 90, "Helvetica-Bold", 2, 8, 0, 0)
            DrawTextBox(_Writer, "UA-Länge: ", intX + 10, intY + 92, intX + 52, intY + 100, "Helvetica-Bold", 2, 8, 0, 0)
            DrawTextBox(_Writer, "Gewicht: ", intX + 10, intY + 92, intX + 97, intY + 100, "Helvetica-Bold", 2, 8, 0, 0)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills in the card for one record. oBeringungen holds the ringing record and its finds, and
    ''' GUID_Daten selects which of them this card is for.
    ''' </summary>
    Private Sub AddData(ByVal oBeringungen As clsBatBaseBeringungen, ByVal GUID_Daten As String)

        Dim intX As Integer = GetInitX()
        Dim intY As Integer = GetInitY()

        Dim strData As String = ""
        Dim strTemp As String = ""

        Dim oBeringung As clsBatBaseBeringung = Nothing

        ' Zero means the card is for the ringing record itself. A value n above zero means the nth
        ' find, counted from 1.
        Dim intWiedNum As Integer = 0 'Wiederfund-Nummer
        Dim intGrad As Integer = 0 'Koordinaten Grad
        Dim intMin As Integer = 0 'Koordinaten Minuten
        Dim intSek As Integer = 0 'Koordinaten Sekunden

        Dim strGemein As String = "" 'Beringergemeinschaft

        Try

            ' Get pointer to the right Beringung data
            If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.GUID_Equal(oBeringungen.Beringung_Data.GUID_Daten, GUID_Daten) Then

                oBeringung = oBeringungen.Beringung_Data

            Else

                ' If several finds match, the last one wins. A match at index 1 prints as "2.
                ' Wiederfund".
                For intWied As Integer = 0 To oBeringungen.Wiederfunde_Count - 1
                    If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.GUID_Equal(oBeringungen.Wiederfund_Data(intWied).GUID_Daten, GUID_Daten) Then
                        oBeringung = oBeringungen.Wiederfund_Data(intWied)
                        intWiedNum = intWied + 1
                    End If
                Next

            End If

            ' Beringung
            If oBeringungen.Beringung_Data.GUID_Daten.Trim <> "" Then
                DrawTextBox(_Writer, oBeringungen.Beringung_Data.Art.Art_Wissenschaftlich, intX + 19, intY + 6, intX + 67, intY + 12, "Helvetica-Bold", 0, 10, 0, 0)
                DrawTextBox(_Writer, oBeringungen.Beringung_Data.Art.Art_Deutsch, intX + 19, intY + 9, intX + 67, intY + 20, "Helvetica", 0, 6, 0, 0)
            ElseIf Not oBeringung Is Nothing Then
                DrawTextBox(_Writer, oBeringung.Art.Art_Wissenschaftlich, intX + 19, intY + 6, intX + 67, intY + 12, "Helvetica-Bold", 0, 10, 0, 0)
                DrawTextBox(_Writer, oBeringung.Art.Art_Deutsch, intX + 19, intY + 9, intX + 67, intY + 20, "Helvetica", 0, 6, 0, 0)
            End If

            If oBeringungen.Beringung_Data.GUID_Daten.Trim <> "" Then
                ' For the ringing record, any sex other than male, female or uncertain leaves the
                ' field empty. For a find, every value other than male or female prints "?".
                Select Case oBeringungen.Beringung_Data.Zusatz.Geschlecht
                    Case clsEnums.eGeschlecht.eMaennlich
                        strData = "M "
                    Case clsEnums.eGeschlecht.eWeiblich
                        strData = "F "
                    Case clsEnums.eGeschlecht.eUnsicher
                        strData = "? "
                    Case Else
                        strData = ""
                End Select

                strTemp = oBeringungen.Beringung_Data.Alter_Kuerzel
                ' Age is appended after a slash, so a male aged "ad" shows as "M / ad".
                If strTemp.Trim <> "" Then strData &= "/ " & strTemp
            ElseIf Not oBeringung Is Nothing Then
                Select Case oBeringung.Zusatz.Geschlecht
                    Case clsEnums.eGeschlecht.eMaennlich
                        strData = "M "
                    Case clsEnums.eGeschlecht.eWeiblich
                        strData = "F "
                    Case Else
                        strData = "? "
                End Select

                strTemp = oBeringung.Alter_Kuerzel
                If strTemp.Trim <> "" Then strData &= "/ " & strTemp
            End If
            ' An empty sex/age field prints as "k.A.".
            If strData.Trim = "" Then strData = "k.A."
            DrawTextBox(_Writer, strData, intX + 87, intY + 6, intX + 105, intY + 15, "Helvetica-Bold", 0, 10, 0, 0)

            DrawTextBox(_Writer, oBeringungen.Ringnummer, intX + 120, intY + 6, intX + 137, intY + 15, "Helvetica-Bold", 2, 10, 0, 0)

            strData = ""
            If oBeringungen.Beringung_Data.GUID_Daten.Trim <> "" Then
                If oBeringungen.Beringung_Data.Datum.HasValue Then strData &= oBeringungen.Beringung_Data.Datum.Value.ToShortDateString
                strData &= vbNewLine
                strData &= oBeringungen.Beringung_Data.Ortsbezeichnung & vbNewLine &
                           oBeringungen.Beringung_Data.Beobachter
            Else
                strData = "keine Beringung vorhanden"
            End If
            DrawTextBox(_Writer, strData, intX + 38, intY + 16, intX + 115, intY + 30, "Helvetica", 0, 8, 0, 0)

            strGemein = oBeringungen.Beringung_Data.Beringergemeinschaft.Replace(vbLf, "").Replace(vbCr, "")
            If strGemein.Trim <> "" Then
                DrawTextBox(_Writer, "Beringergem.: ", intX + 10, intY + 29, intX + 36, intY + 40, "Helvetica", 2, 6, 0, 0)
                DrawTextBox(_Writer, strGemein, intX + 38, intY + 29, intX + 135, intY + 40, "Helvetica", 0, 6, 0, 0)
            End If

            ' Coordinates are printed only when at least one of the two values is non-zero.
            If Not oBeringungen.Beringung_Data.xWGS84 = 0 Or Not oBeringungen.Beringung_Data.yWGS84 = 0 Then
                strData = ""
                ' A negative x gives the W suffix and a positive x gives E. In the same way y
                ' gives S or N. Each part is appended only when the conversion reports success.
                If _Func.Dezimalgrad2Grad_ex(oBeringungen.Beringung_Data.xWGS84, intGrad, intMin, intSek) Then
                    strData &= intGrad & "° " & intMin & "' " & intSek & "''"
                    If oBeringungen.Beringung_Data.xWGS84 < 0 Then
                        strData &= "W" & vbNewLine
                    Else
                        strData &= "E" & vbNewLine
                    End If
                End If
                If _Func.Dezimalgrad2Grad_ex(oBeringungen.Beringung_Data.yWGS84, intGrad, intMin, intSek) Then
                    strData &= intGrad & "° " & intMin & "' " & intSek & "''"
                    If oBeringungen.Beringung_Data.yWGS84 < 0 Then
                        strData &= "S" & vbNewLine
                    Else
                        strData &= "N" & vbNewLine
                    End If

                End If
                DrawTextBox(_Writer, strData, intX + 110, intY + 20, intX + 135, intY + 30, "Helvetica", 2, 8, 0, 0)
            End If


            ' Wiederfund
            If intWiedNum > 0 Then

                ' Wiederfund-Anzeige
                If oBeringungen.Beringung_Data.GUID_Daten.Trim <> "" Then
                    strData = intWiedNum & ". Wiederfund"
                Else
                    strData = "keine Beringung vorhanden"
                End If
                DrawTextBox(_Writer, strData, intX + 80, intY + 35, intX + 137, intY + 43, "Helvetica-Bold", 2, 6, 0, 0)

                ' Daten eintragen
                strData = ""
                If oBeringung.GUID_Daten.Trim <> "" Then
                    If oBeringung.Datum.HasValue Then strData &= oBeringung.Datum.Value.ToShortDateString
                    strData &= vbNewLine
                    strData &= oBeringung.Ortsbezeichnung & vbNewLine &
                               oBeringung.Beobachter
                End If
                DrawTextBox(_Writer, strData, intX + 38, intY + 43, intX + 115, intY + 65, "Helvetica", 0, 8, 0, 0)

                strGemein = oBeringung.Beringergemeinschaft.Replace(vbLf, "").Replace(vbCr, "")
                If strGemein.Trim <> "" Then
                    DrawTextBox(_Writer, "Beringergem.: ", intX + 10, intY + 56, intX + 36, intY + 65, "Helvetica", 2, 6, 0, 0)
                    DrawTextBox(_Writer, strGemein, intX + 38, intY + 56, intX + 135, intY + 65, "Helvetica", 0, 6, 0, 0)
                End If

                If Not oBeringung.xWGS84 = 0 Or Not oBeringung.yWGS84 = 0 Then
                    strData = ""
                    If _Func.Dezimalgrad2Grad_ex(oBeringung.xWGS84, intGrad, intMin, intSek) Then
                        strData &= intGrad & "° " & intMin & "' " & intSek & "''"
                        If oBeringung.xWGS84 < 0 Then
                            strData &= "W" & vbNewLine
                        Else
                            strData &= "E" & vbNewLine
                        End If
                    End If
                    If _Func.Dezimalgrad2Grad_ex(oBeringung.yWGS84, intGrad, intMin, intSek) Then
                        strData &= intGrad & "° " & intMin & "' " & intSek & "''"
                        If oBeringung.yWGS84 < 0 Then
                            strData &= "S" & vbNewLine
                        Else
                            strData &= "N" & vbNewLine
                        End If

                    End If
                    DrawTextBox(_Writer, strData, intX + 110, intY + 45, intX + 135, intY + 55, "Helvetica", 2, 8, 0, 0)
                End If

                ' Flugstrecke und Richtung
                If Not oBeringung.Zusatz.Zeitdifferenz.Trim = "000000" Then
                    ' The stored distance is divided by 1000 for display, so 12345 becomes "12.3
                    ' km", with the current culture's decimal separator.
                    strData = Format(oBeringung.Zusatz.Flugstrecke / 1000, "0.0 km") & vbNewLine
                    strData &= oBeringung.Zusatz.Flugrichtung & vbNewLine
                    strData &= oBeringung.Zusatz.Zeitdifferenz_Text
                    DrawTextBox(_Writer, strData, intX + 38, intY + 62, intX + 115, intY + 90, "Helvetica", 0, 8, 0, 0)
                End If

            End If ' if intwied > 0

            ' Bemerkung
            DrawTextBox(_Writer, oBeringung.Bemerkung, intX + 38, intY + 79, intX + 135, intY + 90, "Helvetica", 0, 8, 0, 0)

            ' Unterarmlänge und -gewicht
            DrawTextBox(_Writer, Format(oBeringung.LenUnterarm, "0.0 mm"), intX + 55, intY + 92, intX + 80, intY + 100, "Helvetica", 0, 8, 0, 0)
            DrawTextBox(_Writer, Format(oBeringung.Masse, "0.0 g"), intX + 100, intY + 92, intX + 135, intY + 100, "Helvetica", 0, 8, 0, 0)

            ' Alte Ringnummern an die Ringnummer hängen
            If oBeringungen.AlteRingnummern.Count > 0 Then

                Dim sb As New StringBuilder
                ' Old ring numbers are joined with commas, for example "A1, B2".
                For Each strRingNr As String In oBeringungen.AlteRingnummern
                    If sb.ToString.Trim = "" Then
                        sb.Append(strRingNr)
                    Else
                        sb.Append(", " & strRingNr)
                    End If
                Next

                If sb.ToString.Trim <> "" Then
                    DrawTextBox(_Writer, "Alte RingNr", intX + 110, intY + 79, intX + 127, intY + 90, "Helvetica-Bold", 0, 8, 0, 0)
                    DrawTextBox(_Writer, sb.ToString, intX + 110, intY + 84, intX + 127, intY + 100, "Helvetica", 0, 8, 0, 0)
                End If

            End If

            ' Daten als benachrichtigt markieren
            If Not oBeringung.GUID_Daten.Trim = "" Then
                oBeringung.Zusatz.Flag_Benachrichtigt = True
                oBeringung.Zusatz.Store(True)
            End If

        Catch ex As Exception
            ' Errors on a matched record are swallowed, leaving a partially filled card. Only a
            ' GUID that matched no record propagates to AddBeringung.
            If oBeringung Is Nothing Then Throw
        End Try

    End Sub

    ''' <summary>
    ''' Draws one card in the next slot and reports False only when AddData propagates an error,
    ''' which happens when the GUID matched no record.
    ''' </summary>
    Private Function AddBeringung(ByVal oBeringungen As clsBatBaseBeringungen, ByVal GUID_Daten As String) As Boolean

        Try

            ' Add page if necessary
            If _PosNum > 4 Then AddPage()

            ' Draw Lines
            AddLines()

            ' Draw static fields for every Beringung
            AddFields()

            ' Draw data for each Beringung
            AddData(oBeringungen, GUID_Daten)

            ' Inc PosNum to get next Beringung
            _PosNum += 1

            Return True

        Catch ex As Exception
            ' The slot advances even on failure, so the next card never draws over a partially
            ' drawn one.
            _PosNum += 1
            Return False
        End Try

    End Function

    '==========================================================================
    '= PDF
    '--------------------------------------------------------------------------
    Private Function StartPDF() As Boolean

        Try

            ' Connection available?
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            If _FileName = "" Then Return False

            ' Delete filename if exists or return false
            If File.Exists(_FileName) Then File.Delete(_FileName)
            If File.Exists(_FileName) Then Return False

            ' Open database and PDF
            If _App.Database.ConnState() = ConnectionState.Closed Then _App.Database.OpenConnection()

            ' 842 by 595 points is A4 in landscape orientation.
            _Doc = New Document(New iTextSharp.text.Rectangle(842, 595))
            _Stream = New IO.FileStream(_FileName, IO.FileMode.Create)
            _Writer = PdfWriter.GetInstance(_Doc, _Stream)
            _Writer.Open()
            _Doc.Open()

            ' Seitenereignisse
            _PDF = New clsBatBasePDF(_Doc)
            _Writer.PageEvent = _PDF

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns a Boolean wrapped in an Object. True means the output file exists after closing.
    ''' </summary>
    Private Function StopPDF() As Object

        Try
            ' The document is closed before the writer.
            _Doc.Close()
            _Writer.Close()
            If File.Exists(_FileName) Then Return True
            Return False
        Catch ex As Exception
            Return False
        Finally
            ' Always releases the stream and clears all PDF state so the next StartPDF begins
            ' fresh, even when closing threw.
            If Not _Stream Is Nothing Then _Stream.Close()
            _Stream = Nothing
            _PDF = Nothing
            _Doc = Nothing
            _Writer = Nothing
        End Try

    End Function

End Class
