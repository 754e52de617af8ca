' Builds one XML file for the LRT chosen in Properties, with an element for each place in Places.
' Callers set Properties, Places and FileName, then call StartExport, which opens the shared
' writer and writes the root element, and then DoExport. DoExport can run CheckExportData first,
' then writes the basic data and one Untersuchungsflaeche per place, and closes the file through
' StopExport. Each place nests its years, and each year nests its mapping dates, LRT area, ABC
' ratings and single values, all written in call order. Errors gathered in FFHExportErrors can be
' shown to the user, who decides whether to go on.
Imports System.Text
Imports System.Xml
Imports System.Text.Encoding

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Linq


''' <summary>
''' Keeps the export state between StartExport and DoExport: the open writer, the target file, the
''' place list, the progress counters and the error lists that CheckExportData fills. Every Add_
''' method writes through the one writer held here, so the nesting of the output follows the order
''' of the calls.
''' </summary>
Public Class clsExport_BFN_Monitoring_LRT

    '   --------------------------------------------------------------------------
#Region "Declarations"

#End Region '   Declarations

    '   --------------------------------------------------------------------------
#Region "Class Variables and Properties"
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    ''' <summary>
    ''' Shown by StartExport when there is no place to export, unless the application runs as a test
    ''' run.
    ''' </summary>
    Private Const cMsgNoDataForExport = "Es sind keine Daten für den Export vorhanden."

    '   --------------------------------------------------------------------------
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set only by the constructor; it gives access to the database, the helper functions and the
    ''' main window used by every step.
    ''' </summary>
    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property


#Region "Container Properties"
    ''' <summary>
    ''' Supplies the settings read throughout the export: ID_LRT, Jahr, Bundesland, BioReg,
    ''' GUID_Ort, Personenkennzeichen and IsTestExport. It must be set before StartExport, because
    ''' StartExport reads GUID_Ort from it straight away.
    ''' </summary>
    Private _Properties As clsExport_XML_BFN_Monitoring_LRT_Properties = Nothing
    Public Property Properties As clsExport_XML_BFN_Monitoring_LRT_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal Value As clsExport_XML_BFN_Monitoring_LRT_Properties)
            _Properties = Value
        End Set
    End Property
#End Region 'Container Properties

    Private _Places As clsGUIDCollection
    ''' <summary>
    ''' Created on first read when an application is present, so callers can add GUIDs without
    ''' building the collection themselves. Without an application it stays Nothing. StartExport
    ''' replaces its content when Properties.GUID_Ort is set.
    ''' </summary>
    Public Property Places As clsGUIDCollection
        Get
            If _Places Is Nothing AndAlso _App IsNot Nothing Then _Places = New clsGUIDCollection(_App)
            Return _Places
        End Get
        Set(ByVal Value As clsGUIDCollection)
            _Places = Value
        End Set
    End Property

    ''' <summary>
    ''' Writer opened by StartExport and ended by StopExport. The Add_ methods write into it at
    ''' whatever element is currently open, so they only produce valid nesting when called in the
    ''' order DoExport uses.
    ''' </summary>
    Private _XMLobj As XmlTextWriter = Nothing
    Private _FileName As String = ""
    ''' <summary>
    ''' Stored trimmed, so spaces around a path typed by the user do not reach the writer or the
    ''' delete calls in StopExport.
    ''' </summary>
    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value.Trim
        End Set
    End Property

    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' StartExport refuses to begin unless this is NoWork. DoExport sets it back to NoWork when it
    ''' finishes or when the user declines.
    ''' </summary>
    Public Property WorkState As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eExportState)
            _WorkState = Value
        End Set
    End Property

    ''' <summary>
    ''' _NumToWork is fixed to the place count by StartExport. _NumWorkDone counts the places
    ''' DoExport has written, so a caller can show progress as NumWorkDone out of NumToWork.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

    Public ReadOnly Property NumToWork As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

    ''' <summary>
    ''' Raised by DoExport after the file has been closed, whether the file was kept or deleted. It
    ''' is not raised when the user declines in the error form.
    ''' </summary>
    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Holds the GUIDs, in FormatGUID_Std form, of places that failed a place-level check in
    ''' CheckExportData. Add_Untersuchungsflaeche skips any place listed here. Year-level errors
    ''' never add a GUID to this list.
    ''' </summary>
    Public Property GUIDs_Ort_Errors As New List(Of String)
    ''' <summary>
    ''' Holds the error rows shown in the error form. Each one carries the LRT code, the
    ''' standardized place GUID and the ID_LRT of this export.
    ''' </summary>
    Public Property FFHExportErrors As New List(Of clsFunctions.udtCheckFFHItems)

    ''' <summary>
    ''' Only FFHExportErrors decides the result. Every GUID added to GUIDs_Ort_Errors comes with at
    ''' least one entry here, so a place flagged there always makes this True.
    ''' </summary>
    Public ReadOnly Property HasErrors As Boolean
        Get
            If FFHExportErrors.Count > 0 Then Return True
            Return False
        End Get
    End Property
#End Region 'Class Variables and Properties


    '   --------------------------------------------------------------------------
#Region "Constructor and Co"

    ''' <summary>
    ''' Keeps the application; the writer, the places and the properties are all supplied later.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        MyBase.New()
        _App = Application
    End Sub

    ''' <summary>
    ''' Returns False unless the state is NoWork. It opens the file and writes the root element,
    ''' which StopExport closes. It returns False when there is nothing to export; the writer is
    ''' closed and the file deleted in that case.
    ''' </summary>
    Public Function StartExport() As Boolean
        If _WorkState <> clsEnums.eExportState.NoWork Then Return False

        ' UTF8Encoding(False) leaves out the byte order mark at the start of the file.
        Dim Encoding As New System.Text.UTF8Encoding(False)

        '   Öffnet die Collection um die Orte einzutragen,
        '   die exportiert werden müssen. Sie werden oft erst kurz vor
        '   dem Export ermittelt und prüfen.
        'Die Groß- und Kleinschreibung von Element und Attributen ist wichtig
        'und darf nicht verändert werden.
        _XMLobj = New XmlTextWriter(_FileName, Encoding)
        ' Indented with four spaces. The root element opened here stays open through DoExport
        ' until StopExport writes its end tag.
        With _XMLobj
            .Formatting = Formatting.Indented
            .Indentation = 4
            .WriteStartDocument()
            .WriteStartElement("FFH_Monitoring_LRT")
            ' The xsi prefix is declared by hand as a plain attribute, so the schema location
            ' attribute on the next line can use that prefix.
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            .WriteAttributeString("xsi:noNamespaceSchemaLocation", "https://ffhbericht.bfn.de/FFH_Monitoring/LRT.xsd")
        End With

        ' A single place set in Properties overrides whatever Places held before, so the export
        ' then covers exactly that place.
        If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Properties.GUID_Ort) Then
            Places.Clear()
            Places.Add(Properties.GUID_Ort)
        End If

        ' The counters are reset here, so each run starts from zero even when the instance is
        ' reused.
        _NumToWork = Places.Count
        _NumWorkDone = 0
        If _NumToWork = 0 Then
            If Not _App.TestLauf Then System.Windows.Forms.MessageBox.Show(cMsgNoDataForExport, _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            ' StopExport(True) closes the root that was just opened and deletes the file, so no
            ' file without any place is left behind.
            StopExport(True)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns False when no writer was ever opened. WriteEndElement closes the root only when the
    ''' root is the innermost open element, which is the case when every nested element has already
    ''' been ended. With DeleteFile set, the file is removed after closing, and a second delete
    ''' through the VisualBasic FileSystem runs if the file still exists.
    ''' </summary>
    Private Function StopExport(Optional DeleteFile As Boolean = False) As Boolean
        If _XMLobj Is Nothing Then Return False

        _XMLobj.WriteEndElement() '   </FFH_Monitoring_LRT>
        _XMLobj.Close()
        If DeleteFile Then
            If IO.File.Exists(_FileName) Then
                IO.File.Delete(_FileName)
                If IO.File.Exists(_FileName) Then Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(_FileName)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shows FFHExportErrors in a modal form and asks whether to go on. The Art code column is
    ''' always hidden, because the LRT export has no species codes. Returns True only when the user
    ''' confirms.
    ''' </summary>
    Public Function ShowFFHExportErrorsForm(IsShowLRTCode As Boolean) As Boolean
        Dim NewForm As New frmShowFFHExportErrors
        Dim FormAnswer As System.Windows.Forms.DialogResult

        With NewForm
            .AppTitle = _App.Version.AppTitle
            .ErrorItems = FFHExportErrors
            .IsShowArtCode = False
            .IsShowLRTCode = IsShowLRTCode
            ' The OK button is labelled Ja and Cancel is labelled Nein, so OK means "continue the
            ' export despite the errors".
            .FormFooterStyle.OKButtonText = "Ja"
            .FormFooterStyle.OKButtonVisible = True
            .FormFooterStyle.CancelButtonText = "Nein"
            .FormFooterStyle.CancelButtonVisible = True
            .FormFooterStyle.Refresh()
        End With
        NewForm.Heading = "Es wurden Fehler festgestellt. Möchten Sie den Export trotzdem fortsetzen?"
        ' The answer is saved before the form is disposed, so disposing it does not lose the
        ' choice.
        FormAnswer = NewForm.ShowDialog(_App.System.MainWindow)
        NewForm.Dispose()
        ' Only OK leads to True. Cancel, or closing the form in any other way, counts as No.
        If FormAnswer <> System.Windows.Forms.DialogResult.OK Then
        Else
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Needs a successful StartExport, because it writes into the open writer and finally closes
    ''' the root. With IsCheckExportData the data is checked first and the user decides on any
    ''' errors. Returns True only when the file was completed and kept.
    ''' </summary>
    Public Function DoExport(IsCheckExportData As Boolean) As Boolean
        Dim IsExportOK As Boolean
        ' Both lists are cleared first, so a run without checking starts with HasErrors False and
        ' no place is skipped.
        FFHExportErrors.Clear()
        GUIDs_Ort_Errors.Clear()

        If IsCheckExportData Then
            CheckExportData()
            If HasErrors Then
                ' When the user accepts, both lists are emptied. This clears HasErrors and also
                ' stops Add_Untersuchungsflaeche from skipping any flagged place.
                If ShowFFHExportErrorsForm(True) Then
                    FFHExportErrors.Clear()
                    GUIDs_Ort_Errors.Clear()
                Else
                    ' Declining deletes the file begun by StartExport and frees WorkState, and the
                    ' method returns without raising WorkDone.
                    StopExport(True)
                    _WorkState = clsEnums.eExportState.NoWork
                    Return False
                End If
            End If
        End If

        ' The basic data has to come before ListeUntersuchungsflaeche, because the writer puts
        ' elements in the order they are written.
        If Not HasErrors Then Add_BasisDaten()

        If Not HasErrors Then
            _XMLobj.WriteStartElement("ListeUntersuchungsflaeche")

            ' Places are written in collection order. A False from one place makes the method
            ' return at once, and NumWorkDone then counts only the places written before it.
            For i As Integer = 0 To Places.Count - 1
                IsExportOK = Add_Untersuchungsflaeche(Places.Item(i))
                If Not IsExportOK Then Return False
                _NumWorkDone += 1
            Next

            _XMLobj.WriteEndElement() '   </ListeUntersuchungsflaeche>
        End If

        ' Both branches reset WorkState and raise WorkDone; they differ only in whether StopExport
        ' keeps the file or deletes it.
        If Not HasErrors Then
            StopExport()
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
        Else
            StopExport(True)
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
        End If

        Return Not HasErrors
    End Function

    ''' <summary>
    ''' Returns the distinct years that have at least one single rating for the place, either for
    ''' the selected LRT or with ID_LRT 0, within the reporting period of Properties.Jahr and not
    ''' flagged deleted. Both CheckExportData and Add_Untersuchungsflaeche use it to decide which
    ''' years exist.
    ''' </summary>
    Private Function GetJahre(GUID_Ort As String) As List(Of Integer)
        Dim FFHDataSet As DataSet
        Dim sql As New StringBuilder

        Dim Jahre As New List(Of Integer)

        sql.Clear()
        sql.Append("SELECT DISTINCT(Jahr) AS Jahr FROM tblFFHLRTBewertung ")
        sql.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
        ' ID_LRT 0 is accepted next to the selected LRT. The seven excluded ID_KBSLRT groups are
        ' the supplementary-info and overall-rating rows, so a year that holds only those rows,
        ' for example only Gesamtbewertung_Jahr, is not returned.
        sql.Append("WHERE GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND tblFFHLRTBewertung.ID_LRT IN (0," & Properties.ID_LRT & ") AND NOT tblFFHLRTBewertung.ID_KBSLRT IN (")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Zusatzinfo_Begang) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Zusatzinfo_Bemerkungen) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr) & ") AND ")
        ' GetFFHDataPeriodJahrInSQL supplies the comma-separated year list of the reporting period
        ' that contains Properties.Jahr.
        sql.Append("Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Properties.Jahr) & ") AND Flag_Deleted=0")
        FFHDataSet = _App.Database.GetDataset(sql.ToString)

        Jahre.Clear()
        If FFHDataSet.Tables(0).Rows.Count > 0 Then
            For Each FFHDataRow As DataRow In FFHDataSet.Tables(0).Rows
                ' A null year becomes 0 instead of raising an error in the conversion.
                Jahre.Add(CInt(NZ(FFHDataRow.Item("Jahr"), 0)))
            Next
        End If

        Return Jahre
    End Function

    ''' <summary>
    ''' Fills FFHExportErrors and GUIDs_Ort_Errors for every place in Places, in two stages.
    ''' Place-level checks (place type and CheckFFHOrt) always report. Places marked as erloschen,
    ''' or places without years, skip the year checks. Year errors are reported only when no year of
    ''' the place is free of errors.
    ''' </summary>
    Public Sub CheckExportData()
        Dim ErrorItems As List(Of clsFunctions.udtCheckFFHItems)
        Dim ErrorLRTItems As New List(Of clsFunctions.udtCheckFFHItems)
        Dim LRTYears As New List(Of Integer)
        Dim sql As New System.Text.StringBuilder
        Dim RecordSet As DataSet
        Dim IsSuccession As Boolean = False
        Dim Ortsbezeichnung As String = ""
        Dim LRT_Code As String = ""
        Dim LRTYears_Ok As New List(Of Integer)

        FFHExportErrors.Clear()
        GUIDs_Ort_Errors.Clear()
        ' The LRT code is looked up once and then stamped on every error item, including those
        ' that come back from the shared check functions.
        LRT_Code = _App.NetObjects.Functions.GetFFHBFNLRTCode(_App, Properties.ID_LRT)

        '   Alle zu exportierenden Orte analysieren
        For i = 0 To Places.Count - 1
            '   Nur Orte, die auch zulässige Ortstypen sind -> Landesweite Erfassungen (12)
            If Not _App.NetObjects.Functions.Ortstyp_Contains(Places.Item(i), _App, CInt(BaseClasses.clsEnums.eOrtstypen.FFH_Monitoring_Untersuchungsgebiet).ToString) Then
                ' The name only feeds the error text, and an unknown place gives an empty name.
                ' The place is flagged but checked further, so its other errors are listed too.
                Ortsbezeichnung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(Places.Item(i), _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "")

                FFHExportErrors.Add(New clsFunctions.udtCheckFFHItems() With {.Ortsbezeichnung = Ortsbezeichnung, .ErrorMessage = "Der Ort ist kein FFH-Monitoring Untersuchungsgebiet.", .Jahr = 0, .Kriterium = "", .Art_Code = "", .LRT_Code = LRT_Code})
                GUIDs_Ort_Errors.Add(FormatGUID_Std(Places.Item(i)))
            End If

            ' Errors from the general place check are taken over for this LRT export and also flag
            ' the place.
            ErrorItems = _App.NetObjects.Functions.CheckFFHOrt(_App, Places.Item(i))

            If ErrorItems.Count > 0 Then
                ' The Art code is blanked, and the LRT code, place GUID and ID_LRT are set, so the
                ' error form shows LRT data only and every row names its place.
                For Each ItemLRTError As clsFunctions.udtCheckFFHItems In ErrorItems
                    ItemLRTError.Art_Code = ""            '   Im XML LRT gibt es keine Art!
                    ItemLRTError.LRT_Code = LRT_Code
                    ItemLRTError.GUID_Ort = FormatGUID_Std(Places.Item(i))
                    ItemLRTError.ID_LRT = Properties.ID_LRT
                    FFHExportErrors.Add(ItemLRTError)
                Next
                ' A place can be added twice when both place checks fail. Contains in
                ' Add_Untersuchungsflaeche works the same either way.
                GUIDs_Ort_Errors.Add(FormatGUID_Std(Places.Item(i)))
            End If

            '   Nur wenn Erlöschen, dann nichts weiter bearbeiten
            sql.Clear()
            ' Reads only the erloschen reference, using the same join that
            ' Add_Untersuchungsflaeche uses for its full row.
            sql.Append("SELECT ")
            sql.Append("tblDetails_Erloschen.ID_Referenz AS Erloschen ")
            sql.Append("FROM tblGeometrie ")
            sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Erloschen ON tblGeometrie.GUID_Ort = tblDetails_Erloschen.GUID_Ort AND tblDetails_Erloschen.ID_Zusatzinfo=87 ")
            sql.Append("WHERE tblGeometrie.GUID_Ort=" & FormatGUID(Places.Item(i), _App.Database.OLEDBConnection, ",", True))
            RecordSet = _App.Database.GetDataset(sql.ToString)
            If RecordSet.Tables(0).Rows.Count = 0 Then
                'Kann nie passieren, da Untersuchungsgebiet->sondern nur bei Teilflächen...
                Continue For
            End If

            IsSuccession = False
            ' A null reference reads as "0", so only a stored value of 1 marks the place as
            ' erloschen.
            If CInt(NZ(RecordSet.Tables(0).Rows(0).Item("Erloschen"), "0").ToString.Trim) = 1 Then IsSuccession = True

            If IsSuccession Then
                '   Erloschene Untersuchungsgebiete nicht weiter untersuchen, da mögliche Fehlermeldungen
                '   keine Relevanz mehr haben. z.B. fehlende Kartierung, etc.
                Continue For
            End If

            '   Alle Jahre eines Ortes ermitteln
            LRTYears = GetJahre(Places.Item(i))

            ' A place without years is left without further errors; Add_Untersuchungsflaeche then
            ' writes no ListeJahresdaten for it.
            If LRTYears.Count = 0 Then
                '   Nichts zu exportieren -> weg mit Ort.
                Continue For
            End If

            '   Jahre check und nur Warnungen holen...
            For Each LRTYear In LRTYears
                ' The return value is not used; this pass only calls CheckFFHLRTBewertungen for
                ' each year before the error pass.
                _App.NetObjects.Functions.CheckFFHLRTBewertungen(_App, Properties.ID_LRT, Places.Item(i), LRTYear, Properties.Bundesland, False)
            Next

            '   Fehlerprüfung starten...
            '   -> Anzahl LRTYears ist sicher größer 0 - siehe oben
            LRTYears = GetJahre(Places.Item(i))
            ' The years are read again after the CheckFFHLRTBewertungen calls instead of reusing
            ' the first list, and the place is skipped if none remain.
            If LRTYears.Count = 0 Then
                '   Nichts zu exportieren -> weg mit Ort.
                Continue For
            End If

            ' Both lists are per place, so they are reset here; otherwise results from one place
            ' would carry over to the next.
            LRTYears_Ok.Clear()

            ErrorLRTItems.Clear()
            For Each LRTYear In LRTYears
                ' Each year's items get the place GUID and ID_LRT now. The LRT code and the blank
                ' Art code are set only if the items are reported.
                ErrorItems = _App.NetObjects.Functions.CheckFFHLRTMerkmale(_App, Properties.ID_LRT, Places.Item(i), LRTYear, Properties.Bundesland)

                If ErrorItems.Count > 0 Then
                    For Each ItemLRTError As clsFunctions.udtCheckFFHItems In ErrorItems
                        ItemLRTError.GUID_Ort = FormatGUID_Std(Places.Item(i))
                        ItemLRTError.ID_LRT = Properties.ID_LRT
                        ErrorLRTItems.Add(ItemLRTError)
                    Next
                Else
                    '   Jahre, die keinen Fehler haben...
                    LRTYears_Ok.Add(LRTYear)
                End If
            Next

            ' Example: for years 2019 and 2021, where 2019 has two errors and 2021 has none,
            ' nothing is added. If 2021 also had one error, all three items would be added. These
            ' errors never put the place into GUIDs_Ort_Errors.
            If LRTYears_Ok.Count > 0 Then
                '   Zumindest ein LRT Jahr ist Fehlerfrei... Ort kann exportiert werden...
            Else
                For Each ItemLRTError As clsFunctions.udtCheckFFHItems In ErrorLRTItems
                    ItemLRTError.Art_Code = ""            '   Im XML LRT gibt es keine Art!
                    ItemLRTError.LRT_Code = LRT_Code
                    ItemLRTError.GUID_Ort = FormatGUID_Std(Places.Item(i))
                    ItemLRTError.ID_LRT = Properties.ID_LRT
                    FFHExportErrors.Add(ItemLRTError)
                Next
            End If
        Next 'Place
    End Sub
#End Region 'Constructor and Co

    ''' <summary>
    ''' Writes BiogeografischeRegion, LRTTyp and the contact person below the root. The region comes
    ''' from Properties.BioReg, but a few states force it. Always returns True.
    ''' </summary>
    Private Function Add_BasisDaten() As Boolean
        Dim Bundesland As String = ""
        Dim BioReg As String = ""

        _XMLobj.WriteStartElement("BiogeografischeRegion")

        '   Biogeografische Region
        Select Case Properties.BioReg
            ' A BioReg value not listed here leaves the text empty unless the state below sets it.
            Case BaseClasses.clsEnums.eBioGeogrRegion.Alpin
                BioReg = "ALP"
            Case BaseClasses.clsEnums.eBioGeogrRegion.Atlantisch
                BioReg = "ATL"
            Case BaseClasses.clsEnums.eBioGeogrRegion.Kontinental
                BioReg = "KON"
        End Select

        ' Bremen and Hamburg force ATL; Hessen, Sachsen and Thüringen force KON. Example: BioReg
        ' Alpin with Bundesland Sachsen writes "KON" with the attribute Bundesland="SN".
        Select Case Properties.Bundesland
            'HB -> ATL, HH -> ATL
            Case eBundeslaender.Baden_Wuerttemberg
                Bundesland = "BW"
            Case eBundeslaender.Bayern
                Bundesland = "BY"
            Case eBundeslaender.Berlin
                Bundesland = "BE"
            Case eBundeslaender.Brandenburg
                Bundesland = "BB"
            Case eBundeslaender.Bremen
                Bundesland = "HB" : BioReg = "ATL"
            Case eBundeslaender.Hessen
                Bundesland = "HE" : BioReg = "KON"
            Case eBundeslaender.Hamburg
                Bundesland = "HH" : BioReg = "ATL"
            Case eBundeslaender.Mecklenburg_Vorpommern
                Bundesland = "MV"
            Case eBundeslaender.Niedersachsen
                Bundesland = "NI"
            Case eBundeslaender.Nordrhein_Westfalen
                Bundesland = "NW"
            Case eBundeslaender.Rheinland_Pfalz
                Bundesland = "RP"
            Case eBundeslaender.Schleswig_Holstein
                Bundesland = "SH"
            Case eBundeslaender.Saarland
                Bundesland = "SL"
            Case eBundeslaender.Sachsen
                Bundesland = "SN" : BioReg = "KON"
            Case eBundeslaender.Sachsen_Anhalt
                Bundesland = "ST"
            Case eBundeslaender.Thüringen
                Bundesland = "TH" : BioReg = "KON"
            Case eBundeslaender.AWZone
                Bundesland = "AW"
        End Select
        ' A state value not matched above writes an empty Bundesland attribute.
        _XMLobj.WriteAttributeString("Bundesland", Bundesland)
        _XMLobj.WriteString(BioReg)
        _XMLobj.WriteEndElement() '   </BiogeografischeRegion>

        '   LRT Typ
        Bundesland = _App.NetObjects.Functions.GetFFHBFNLRTCode(_App, Properties.ID_LRT).Trim.ToUpper
        ' The Bundesland variable is reused to hold the upper-cased BfN LRT code.
        WriteXMLElement(_XMLobj, "LRTTyp", Bundesland.Trim, "")

        ' The fourth argument of WriteXMLElement carries a filler text only in a test export and
        ' is empty otherwise; the same pattern appears throughout.
        WriteXMLElement(_XMLobj, "Ansprechpartner_Personenkennzeichen", Properties.Personenkennzeichen.Trim, CStr(IIf(Properties.IsTestExport, "...Anspechpartner: Personenkennzeichen...", "")))
        Return True
    End Function

    ''' <summary>
    ''' Writes one Untersuchungsflaeche element for a place: the IDs, the map sheet, coordinates,
    ''' location, areas and remarks; the loss block when the place is erloschen or the export is a
    ''' test; and the yearly data only when it is not erloschen. Returns False only when a year
    ''' fails, and returns True without writing anything for flagged or unknown places.
    ''' </summary>
    Private Function Add_Untersuchungsflaeche(GUID_Ort As String) As Boolean
        Dim IsExportOK As Boolean = True
        Dim Datensatz As DataSet
        Dim ErsatzDatensatz As DataSet
        Dim sql As New StringBuilder

        Dim FFH_Ort As String = ""
        Dim BfN_Ort As String = ""
        Dim Xkoord As Double = 0
        Dim Ykoord As Double = 0
        Dim Bemerkung As String = ""
        Dim LageBeschreibung As String = ""
        Dim ErloschenGrund As String = ""
        Dim ErloschenGrund_Num As Integer = 0
        Dim ListeJahresdaten As New List(Of Integer)
        Dim MTB As Integer = 0
        Dim Erloschen_import As Boolean = False
        Dim Listeersatzflaechen As List(Of String)
        Dim Erloschenzeitpunkt As DateTime? = Nothing
        Dim ErsatzDateTimePlaceholder As DateTime? = Nothing
        Dim ErloschenZusatz As String = ""
        Dim Flaeche_UG As Long = 0
        Dim Flaeche_UF As Long = 0
        Dim GrundOrtskennung As String = ""
        Dim TempValue As String = ""

        ' The GUID is compared in FormatGUID_Std form, which is the same form CheckExportData
        ' stores.
        If GUIDs_Ort_Errors.Contains(FormatGUID_Std(GUID_Ort)) Then
            Return True
        End If

        sql.Clear()
        ' Each detail kind of tblGeometrieDetails is joined under its own alias and ID_Zusatzinfo.
        ' The joins are LEFT OUTER, so a missing detail gives a null column instead of dropping
        ' the row.
        sql.Append("SELECT MTB AS MTB, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, xWGS84 AS xWGS84, yWGS84 AS yWGS84, Ortsbezeichnung AS Ortsbezeichnung, ")
        sql.Append("tblDetails_Erloschen.ID_Referenz AS Erloschen, tblDetails_Lage.Wert AS Lagebeschreibung, Bemerkung AS Bemerkung, ID_LageFFHGebiet AS ID_LageFFHGebiet, ID_Ort_FFH_Land AS ID_Ort_FFH_Land, ")
        sql.Append("tblDetails_Verlustgruende.ID_Referenz AS Verlustgrund, tblDetails_VerlustZusatz.Wert AS VerlustZusatz, tblDetails_Ersatzflaeche.Wert AS Ersatzflaeche, tblDetails_Verlustzeitpunkt.Wert AS Verlustzeitpunkt, tblDetails_Ersatzzeitpunkt.Wert AS Ersatzzeitpunkt, ")
        sql.Append("tblDetails_Grund_Ortskennung.Wert AS Grund_Ortskennung, tblDetails_Groesse_UG.Wert AS Groesse_UG, tblDetails_Groesse_UF.Wert AS Groesse_UF ")
        sql.Append("FROM tblGeometrie ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Erloschen ON tblGeometrie.GUID_Ort = tblDetails_Erloschen.GUID_Ort AND tblDetails_Erloschen.ID_Zusatzinfo=87 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Verlustgruende ON tblGeometrie.GUID_Ort = tblDetails_Verlustgruende.GUID_Ort AND tblDetails_Verlustgruende.ID_Zusatzinfo=123 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_VerlustZusatz ON tblGeometrie.GUID_Ort = tblDetails_VerlustZusatz.GUID_Ort AND tblDetails_VerlustZusatz.ID_Zusatzinfo=84 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Ersatzflaeche ON tblGeometrie.GUID_Ort = tblDetails_Ersatzflaeche.GUID_Ort AND tblDetails_Ersatzflaeche.ID_Zusatzinfo=85 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Verlustzeitpunkt ON tblGeometrie.GUID_Ort = tblDetails_Verlustzeitpunkt.GUID_Ort AND tblDetails_Verlustzeitpunkt.ID_Zusatzinfo=86 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Ersatzzeitpunkt ON tblGeometrie.GUID_Ort = tblDetails_Ersatzzeitpunkt.GUID_Ort AND tblDetails_Ersatzzeitpunkt.ID_Zusatzinfo=88 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Grund_Ortskennung ON tblGeometrie.GUID_Ort = tblDetails_Grund_Ortskennung.GUID_Ort AND tblDetails_Grund_Ortskennung.ID_Zusatzinfo=125 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Groesse_UG ON tblGeometrie.GUID_Ort = tblDetails_Groesse_UG.GUID_Ort AND tblDetails_Groesse_UG.ID_Zusatzinfo=126 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Groesse_UF ON tblGeometrie.GUID_Ort = tblDetails_Groesse_UF.GUID_Ort AND tblDetails_Groesse_UF.ID_Zusatzinfo=127 ")
        sql.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Lage ON tblGeometrie.GUID_Ort = tblDetails_Lage.GUID_Ort AND tblDetails_Lage.ID_Zusatzinfo=128 ")
        sql.Append("WHERE tblGeometrie.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True))
        Datensatz = _App.Database.GetDataset(sql.ToString)

        ' Nothing is written for an unknown place, but DoExport still counts it as done.
        If Datensatz.Tables(0).Rows.Count = 0 Then
            'Kann nie passieren, da Untersuchungsgebiet->sondern nur bei Teilflächen...
            Return True
        End If

        ' A null erloschen reference reads as 0, so only a stored value of 1 sets
        ' Erloschen_import.
        Dim Erloschen As Integer = CInt(NZ(Datensatz.Tables(0).Rows(0).Item("Erloschen"), "0"))
        If Erloschen = 1 Then
            '-> Setzt sich bei nichtrepräsentativen besonderen Verlustgründen, 
            'Verlustgrund Entwicklung zu lebensraumtypischer Vegetation und  
            'Flächen, die nicht im Ortskennungsschlüssel zugeordnet sind 
            'fort
            Erloschen_import = True
        Else
            Erloschen_import = False
        End If

        ' The loss-reason reference ID, which is 0 when it is missing, both selects the
        ' replacement-area branch below and is turned into German text through MemoryData.
        ErloschenGrund_Num = CInt(NZ(Datensatz.Tables(0).Rows(0).Item("Verlustgrund"), "0").ToString.Trim)

        ErloschenGrund = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieReferenzen, CStr(ErloschenGrund_Num), BaseClasses.clsEnums.eSprache.German)

        ErloschenZusatz = NZ(Datensatz.Tables(0).Rows(0).Item("VerlustZusatz"), "").ToString.Trim
        GrundOrtskennung = NZ(Datensatz.Tables(0).Rows(0).Item("Grund_Ortskennung"), "").ToString.Trim

        LageBeschreibung = NZ(Datensatz.Tables(0).Rows(0).Item("Lagebeschreibung"), "").ToString.Trim

        TempValue = NZ(Datensatz.Tables(0).Rows(0).Item("Verlustzeitpunkt"), "").ToString.Trim
        ' IsDate and CDate parse with the current culture. Only the date part is exported later,
        ' in yyyy-MM-dd form.
        If IsDate(TempValue) Then
            Erloschenzeitpunkt = CDate(TempValue)
        End If

        TempValue = NZ(Datensatz.Tables(0).Rows(0).Item("Ersatzzeitpunkt"), "").ToString.Trim
        If IsDate(TempValue) Then
            ErsatzDateTimePlaceholder = CDate(TempValue)
        End If

        '   In Km/qm ausgegeben -> Wert in Qm 
        TempValue = NZ(Datensatz.Tables(0).Rows(0).Item("Groesse_UG"), "").ToString.Trim
        ' Areas are stored as whole numbers through CLng; values that fail IsNumber leave the area
        ' at 0, and an area of 0 is only written in a test export.
        If IsNumber(TempValue) Then Flaeche_UG = CLng(TempValue)
        TempValue = NZ(Datensatz.Tables(0).Rows(0).Item("Groesse_UF"), "").ToString.Trim
        If IsNumber(TempValue) Then Flaeche_UF = CLng(TempValue)

        TempValue = NZ(Datensatz.Tables(0).Rows(0).Item("MTB"), "").ToString.Trim
        ' A non-numeric or missing MTB leaves 0, which suppresses TK-25-Blattnummer.
        If IsNumber(TempValue) Then MTB = CInt(TempValue)

        BfN_Ort = NZ(Datensatz.Tables(0).Rows(0).Item("ID_Ort_FFH_BFN"), "").ToString.Trim
        ' The stored BfN ID is passed through GetFFHIDOrtBfN. Replacement IDs found in the 2249
        ' branch go through the same conversion.
        BfN_Ort = _App.NetObjects.Functions.GetFFHIDOrtBfN(BfN_Ort)

        FFH_Ort = NZ(Datensatz.Tables(0).Rows(0).Item("ID_Ort_FFH_Land"), "").ToString.Trim

        ' Missing coordinates become 0, which later leaves out the Koordinaten element.
        Xkoord = CDbl(NZ(Datensatz.Tables(0).Rows(0).Item("xWGS84"), 0))
        Ykoord = CDbl(NZ(Datensatz.Tables(0).Rows(0).Item("yWGS84"), 0))

        Bemerkung = NZ(Datensatz.Tables(0).Rows(0).Item("Bemerkung"), "").ToString.Trim

        '-------------------------------------------------------------------------
        'Wenn es eine Teilfläche ist, dass werden die Ersatzflächen gleich unter der Lage im UF ausgegeben
        Listeersatzflaechen = New List(Of String)
        ' For loss reason 2249, replacement areas are the places whose detail 124 equals this
        ' place's BfN ID. For any other reason, the place's own Ersatzflaeche detail is used.
        Select Case ErloschenGrund_Num
            Case 2249
                'hole Ersatzfläche
                If _App.Database.DBMS = eDBMS.eSQLServer Then
                    ' On SQL Server the text column is cast and upper-cased for a case-insensitive
                    ' match; other database systems compare exactly. Single quotes in the ID are
                    ' doubled so they stay inside the SQL literal.
                    ErsatzDatensatz = _App.Database.GetDataset("SELECT ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Zusatzinfo=124 AND UPPER(CAST(Wert AS VARCHAR(MAX)))='" & BfN_Ort.Trim.ToUpper.Replace("'", "''") & "')")
                Else
                    ErsatzDatensatz = _App.Database.GetDataset("SELECT ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Zusatzinfo=124 AND Wert='" & BfN_Ort.Trim.Replace("'", "''") & "')")
                End If
                ' Places without a BfN ID are skipped, so they never appear as an empty
                ' Ersatzflaeche.
                For Each Datensatzrow As DataRow In ErsatzDatensatz.Tables(0).Rows
                    If CStr(NZ(Datensatzrow.Item("ID_Ort_FFH_BFN"), "")).ToString.Trim = "" Then
                        '-> nichts export!!
                    Else
                        Listeersatzflaechen.Add(_App.NetObjects.Functions.GetFFHIDOrtBfN(CStr(NZ(Datensatzrow.Item("ID_Ort_FFH_BFN"), "")).ToString.Trim))
                    End If
                Next

                '   Löschen pro UG/UF - achtung bei der Attributierung!
                If Listeersatzflaechen.Count = 0 AndAlso Properties.IsTestExport Then
                    ' In a test export, two filler IDs show the list structure when no real
                    ' replacement exists.
                    Listeersatzflaechen.Add("...ID der Ersatzfläche 1...")
                    Listeersatzflaechen.Add("...ID der Ersatzfläche 2...")
                End If

            Case Else
                ' The own detail yields at most one replacement area.
                If CStr(NZ(Datensatz.Tables(0).Rows(0).Item("Ersatzflaeche"), "")).ToString.Trim <> "" Then
                    Listeersatzflaechen.Add(CStr(NZ(Datensatz.Tables(0).Rows(0).Item("Ersatzflaeche"), "")).ToString.Trim)
                End If

                If Listeersatzflaechen.Count = 0 AndAlso Properties.IsTestExport Then
                    Listeersatzflaechen.Add("...ID der Ersatzfläche...")
                End If
        End Select

        _XMLobj.WriteStartElement("Untersuchungsflaeche")
        ' Erloschen is always written, as "true" or "false", and it decides which of the blocks
        ' below follow.
        If Erloschen_import Then
            '   Verlust
            _XMLobj.WriteAttributeString("Erloschen", "true")
        Else
            '   Untersuchungsgebietsort
            _XMLobj.WriteAttributeString("Erloschen", "false")
        End If

        '   FFH Erfassungsorte haben eine Laufnummer oder falls in der ID eine ID zugewiesen wurde
        WriteXMLElement(_XMLobj, "BfN-ID", BfN_Ort, CStr(IIf(Properties.IsTestExport, "...ID-Nummer des BfN...", "")))
        ' In a test export, an empty ID gets a filler text; in a normal export it gets an empty
        ' filler.
        WriteXMLElement(_XMLobj, "Land-ID", FFH_Ort, CStr(IIf(Properties.IsTestExport, "...ID-Nummer des Landes...", "")))

        ' The sheet number gets one leading zero when it is below 1000. Example: 512 becomes
        ' "0512", while 4821 stays "4821".
        If MTB > 0 Then
            If MTB > 999 Then
                WriteXMLElement(_XMLobj, "TK-25-Blattnummer", MTB.ToString, "")
            Else
                WriteXMLElement(_XMLobj, "TK-25-Blattnummer", "0" & MTB.ToString, "")
            End If
        End If

        'Koordinaten EPSG=4326
        If Xkoord <> 0 AndAlso Ykoord <> 0 Then
            ' Projection runs only when both values are non-zero, from EPSG 4326 to EPSG 25832. On
            ' failure both values are zeroed, so no half-valid point is written.
            If Not _App.NetObjects.Projection.ProjectPoint(Xkoord, Ykoord, 4326, 25832) Then
                Xkoord = 0
                Ykoord = 0
            End If
        End If

        If Xkoord <> 0 AndAlso Ykoord <> 0 Then
            _XMLobj.WriteStartElement("Koordinaten")
            ' ToString follows the current culture, so a decimal comma is swapped for a point.
            ' Example: "512345,67" becomes "512345.67".
            WriteXMLElement(_XMLobj, "X-Koordinate", Xkoord.ToString.Replace(",", "."), "")
            WriteXMLElement(_XMLobj, "Y-Koordinate", Ykoord.ToString.Replace(",", "."), "")
            _XMLobj.WriteEndElement() '   </Koordinaten>
        End If

        ' Only the codes 1, 2 and 3 write a Lage element. A null becomes "0" and writes nothing,
        ' and so does any other value.
        Select Case NZ(Datensatz.Tables(0).Rows(0).Item("ID_LageFFHGebiet"), "0")
            Case 1.ToString
                WriteXMLElement(_XMLobj, "Lage", "1", "")
            Case 2.ToString
                WriteXMLElement(_XMLobj, "Lage", "2", "")
            Case 3.ToString
                WriteXMLElement(_XMLobj, "Lage", "3", "")
        End Select

        WriteXMLElement(_XMLobj, "Lagebeschreibung", LageBeschreibung, CStr(IIf(Properties.IsTestExport, "...Lagebeschreibung...", "")))
        WriteXMLElement(_XMLobj, "AenderungOrtskennungGrund", GrundOrtskennung, CStr(IIf(Properties.IsTestExport, "...Grund für die Änderung der Ortskennung...", "")))

        ' A positive area is written as stored. In a test export, a missing area is written as "0"
        ' so the element still shows.
        If Flaeche_UG > 0 Then
            WriteXMLElement(_XMLobj, "GroesseFlaecheUG", Flaeche_UG.ToString, "")
        ElseIf Properties.IsTestExport Then
            WriteXMLElement(_XMLobj, "GroesseFlaecheUG", "0", "")
        End If

        If Flaeche_UF > 0 Then
            WriteXMLElement(_XMLobj, "GroesseFlaecheUF", Flaeche_UF.ToString, "")
        ElseIf Properties.IsTestExport Then
            WriteXMLElement(_XMLobj, "GroesseFlaecheUF", "0", "")
        End If

        WriteXMLElement(_XMLobj, "Bemerkungen", Bemerkung, CStr(IIf(Properties.IsTestExport, "...Bemerkungen zum Ort...", "")))

        ' The loss block is written once per place, either because it is erloschen or to show the
        ' fields in a test export.
        If Erloschen_import OrElse Properties.IsTestExport Then
            ' Ersatzzeitpunkt, verlustgrund, -grundzusatz 1x je UG oder UF
            If Erloschenzeitpunkt.HasValue Then
                '   Immer mit Date and Time geliefert, also auch export...
                WriteXMLElement(_XMLobj, "Verlustzeitpunkt", Erloschenzeitpunkt.Value.ToString("yyyy-MM-dd"), "")
            ElseIf Properties.IsTestExport Then
                ' 1900-01-01 is a fixed filler for test exports that have no stored date; the same
                ' holds for Ersatzzeitpunkt.
                WriteXMLElement(_XMLobj, "Verlustzeitpunkt", "1900-01-01", "")
            End If

            If ErsatzDateTimePlaceholder.HasValue Then
                '   Immer mit Date and Time geliefert, also auch export...
                WriteXMLElement(_XMLobj, "Ersatzzeitpunkt", ErsatzDateTimePlaceholder.Value.ToString("yyyy-MM-dd"), "")
            ElseIf Properties.IsTestExport Then
                WriteXMLElement(_XMLobj, "Ersatzzeitpunkt", "1900-01-01", "")
            End If

            '-------------------------------------------------------------------------
            'Wenn es eine Teilfläche ist, dann werden die Ersatzflächen gleich unter der Lage im UF ausgegeben
            If Listeersatzflaechen.Count > 0 Then
                ' The list is left out entirely when it is empty, rather than written as an empty
                ' element.
                _XMLobj.WriteStartElement("ListeErsatzflaechen")
                For Each tstr In Listeersatzflaechen
                    WriteXMLElement(_XMLobj, "Ersatzflaeche", tstr, "")
                Next
                _XMLobj.WriteEndElement() '   </ListeErsatzflaechen>
            End If

            ' ErloschenGrund holds the German text from MemoryData, not the reference number.
            WriteXMLElement(_XMLobj, "ErloschenGrund", ErloschenGrund, CStr(IIf(Properties.IsTestExport, "...Verlustgrund...", "")))
            WriteXMLElement(_XMLobj, "ErloschenGrundZusatz", ErloschenZusatz, CStr(IIf(Properties.IsTestExport, "...Zusätzliche Infos zum Verlust...", "")))
        End If

        ' The years come from GetJahre, so they match the ones CheckExportData examined.
        If Erloschen_import = False Then
            'Nur LRT Fälle betrachten
            ListeJahresdaten = GetJahre(GUID_Ort)
            If ListeJahresdaten.Count > 0 Then
                '-------------------------------------------------------------------------
                _XMLobj.WriteStartElement("ListeJahresdaten")
                For Each JahresDatum In ListeJahresdaten
                    ' AndAlso stops at the first failed year, and the method returns False right
                    ' away without ending the open elements.
                    IsExportOK = IsExportOK AndAlso Add_Jahresdaten(GUID_Ort, JahresDatum)

                    If Not IsExportOK Then Return False
                Next
                _XMLobj.WriteEndElement() '   </ListeJahresdaten>
            End If
        End If

        '-------------------------------------------------------------------------
        _XMLobj.WriteEndElement() '   </Untersuchungsflaeche>
        ' Always True when it gets here, because a failed year has already returned.
        Return IsExportOK
    End Function

    ''' <summary>
    ''' Writes one Jahresdaten element in this fixed order: Kartierungsjahr, the mapping dates, the
    ''' LRT area, ABC_Bewertungen, then the single values. It returns the combined result of the
    ''' three helper calls.
    ''' </summary>
    Private Function Add_Jahresdaten(GUID_Ort As String, Jahr As Integer) As Boolean
        Dim IsExportOK As Boolean = True
        Dim sql As New System.Text.StringBuilder
        Dim FFHDataSet As DataSet
        Dim AutoBewertung_Gutachterlich As Integer = 0
        Dim AutoBewertung As Integer = 0
        Dim GutachterlicheBewertung_Begruendung As String = ""

        Dim Habitat_AutoBewertung_Gutachterlich As Integer = 0
        Dim Habitat_AutoBewertung As Integer = 0
        Dim Habitat_GutachterlicheBewertung_Begruendung As String = ""

        Dim Beeintraechtigung_AutoBewertung_Gutachterlich As Integer = 0
        Dim Beeintraechtigung_AutoBewertung As Integer = 0
        Dim Beeintraechtigung_GutachterlicheBewertung_Begruendung As String = ""

        Dim GesamtBewertung_AutoBewertung_Gutachterlich As Integer = 0
        Dim GesamtBewertung_AutoBewertung As Integer = 0
        Dim GesamtBewertung_GutachterlicheBewertung_Begruendung As String = ""

        '   Die Jahresdaten
        _XMLobj.WriteStartElement("Jahresdaten")

        '   Das Kartierungsjahr
        _XMLobj.WriteStartElement("Kartierungsjahr")
        WriteXMLElement(_XMLobj, "Jahr", Jahr.ToString, "")
        ' The reporting-period number is derived from the year through GetFFHDataPeriodNumber;
        ' Add_Kartierdaten uses the same number.
        WriteXMLElement(_XMLobj, "Berichtszeitraum", _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr).ToString, "")
        _XMLobj.WriteEndElement() '   </Kartierungsjahr>

        '   Die ABCs unter dem Berichtsjahr...
        sql.Clear()
        ' Loads only the four overall-rating rows of this place, LRT and year, whose ID_KBSLRT
        ' values are matched one by one below.
        sql.Append("SELECT * FROM tblFFHLRTBewertung ")
        sql.Append("WHERE tblFFHLRTBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
        sql.Append("ID_LRT=" & Properties.ID_LRT & " AND Jahr=" & Jahr & " AND ")
        sql.Append("ID_KBSLRT IN (")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr))
        sql.Append(")")
        FFHDataSet = _App.Database.GetDataset(sql.ToString)

        If FFHDataSet.Tables(0).Rows.Count > 0 Then
            For Each RecordSet As DataRow In FFHDataSet.Tables(0).Rows
                ' Each row fills the variables of its group. A group without a row keeps 0 and an
                ' empty reason. If a group has several rows, the last one read wins.
                If NZ(RecordSet.Item("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) Then
                    AutoBewertung = CInt(NZ(RecordSet.Item("Bewertung"), 0))
                    AutoBewertung_Gutachterlich = CInt(NZ(RecordSet.Item("Bewertung_Gutachterlich"), 0))
                    GutachterlicheBewertung_Begruendung = CStr(NZ(RecordSet.Item("Gutachterlich_Begruendung"), ""))
                End If
                If NZ(RecordSet.Item("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) Then
                    Habitat_AutoBewertung = CInt(NZ(RecordSet.Item("Bewertung"), 0))
                    Habitat_AutoBewertung_Gutachterlich = CInt(NZ(RecordSet.Item("Bewertung_Gutachterlich"), 0))
                    Habitat_GutachterlicheBewertung_Begruendung = CStr(NZ(RecordSet.Item("Gutachterlich_Begruendung"), ""))
                End If
                If NZ(RecordSet.Item("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) Then
                    Beeintraechtigung_AutoBewertung = CInt(NZ(RecordSet.Item("Bewertung"), 0))
                    Beeintraechtigung_AutoBewertung_Gutachterlich = CInt(NZ(RecordSet.Item("Bewertung_Gutachterlich"), 0))
                    Beeintraechtigung_GutachterlicheBewertung_Begruendung = CStr(NZ(RecordSet.Item("Gutachterlich_Begruendung"), ""))
                End If
                If NZ(RecordSet.Item("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr) Then
                    GesamtBewertung_AutoBewertung = CInt(NZ(RecordSet.Item("Bewertung"), 0))
                    GesamtBewertung_AutoBewertung_Gutachterlich = CInt(NZ(RecordSet.Item("Bewertung_Gutachterlich"), 0))
                    GesamtBewertung_GutachterlicheBewertung_Begruendung = CStr(NZ(RecordSet.Item("Gutachterlich_Begruendung"), ""))
                End If
            Next
        End If

        '   Kartierjahre 
        If IsExportOK Then IsExportOK = IsExportOK AndAlso Add_Kartierdaten(GUID_Ort, Jahr)

        '   LRT-Fläche
        If IsExportOK Then IsExportOK = IsExportOK AndAlso Add_LRTGroesse(GUID_Ort, Jahr)

        '   ABC Bewertungen eines Jahres
        _XMLobj.WriteStartElement("ABC_Bewertungen")
        ' The automatic rating is always written, and the expert rating follows only when it is
        ' set.
        WriteXMLElement(_XMLobj, "Arteninventar_ABC_Auto", _App.NetObjects.Functions.GetFFHBewertungText(AutoBewertung), "")
        ' Example: auto 2 and expert 1 writes Arteninventar_ABC and its reason. Expert 0, or
        ' expert equal to auto, writes only the auto element. The same rule applies to the three
        ' groups below.
        If AutoBewertung <> AutoBewertung_Gutachterlich AndAlso AutoBewertung_Gutachterlich > 0 Then
            WriteXMLElement(_XMLobj, "Arteninventar_ABC", _App.NetObjects.Functions.GetFFHBewertungText(AutoBewertung_Gutachterlich), "")
            WriteXMLElement(_XMLobj, "Arteninventar_ABC_Grund", GutachterlicheBewertung_Begruendung, "")
        End If
        WriteXMLElement(_XMLobj, "Habitat_ABC_Auto", _App.NetObjects.Functions.GetFFHBewertungText(Habitat_AutoBewertung), "")
        If Habitat_AutoBewertung <> Habitat_AutoBewertung_Gutachterlich AndAlso Habitat_AutoBewertung_Gutachterlich > 0 Then
            WriteXMLElement(_XMLobj, "Habitat_ABC", _App.NetObjects.Functions.GetFFHBewertungText(Habitat_AutoBewertung_Gutachterlich), "")
            WriteXMLElement(_XMLobj, "Habitat_ABC_Grund", Habitat_GutachterlicheBewertung_Begruendung, "")
        End If
        WriteXMLElement(_XMLobj, "Beeintraechtigungen_ABC_Auto", _App.NetObjects.Functions.GetFFHBewertungText(Beeintraechtigung_AutoBewertung), "")
        If Beeintraechtigung_AutoBewertung <> Beeintraechtigung_AutoBewertung_Gutachterlich AndAlso Beeintraechtigung_AutoBewertung_Gutachterlich > 0 Then
            WriteXMLElement(_XMLobj, "Beeintraechtigungen_ABC", _App.NetObjects.Functions.GetFFHBewertungText(Beeintraechtigung_AutoBewertung_Gutachterlich), "")
            WriteXMLElement(_XMLobj, "Beeintraechtigungen_ABC_Grund", Beeintraechtigung_GutachterlicheBewertung_Begruendung, "")
        End If
        WriteXMLElement(_XMLobj, "Gesamt_ABC_Auto", _App.NetObjects.Functions.GetFFHBewertungText(GesamtBewertung_AutoBewertung), "")
        If GesamtBewertung_AutoBewertung <> GesamtBewertung_AutoBewertung_Gutachterlich AndAlso GesamtBewertung_AutoBewertung_Gutachterlich > 0 Then
            WriteXMLElement(_XMLobj, "Gesamt_ABC", _App.NetObjects.Functions.GetFFHBewertungText(GesamtBewertung_AutoBewertung_Gutachterlich), "")
            WriteXMLElement(_XMLobj, "Gesamt_ABC_Grund", GesamtBewertung_GutachterlicheBewertung_Begruendung, "")
        End If
        _XMLobj.WriteEndElement() '   </ABC_Bewertungen>

        '   Einzelbewertungen
        If IsExportOK Then IsExportOK = IsExportOK AndAlso Add_Einzelbewertungen(GUID_Ort, Jahr)

        ' Closes Jahresdaten even when a helper returned False, so the caller receives the failure
        ' with this element already ended.
        _XMLobj.WriteEndElement() '   </Jahresdaten>
        Return IsExportOK
    End Function

    ''' <summary>
    ''' Writes LRT-Groesse from the LRT-area row of the place, LRT and year. Wert_Double is
    ''' preferred when positive; otherwise a positive Wert_Long is used. Always returns True.
    ''' </summary>
    Private Function Add_LRTGroesse(GUID_Ort As String, Jahr As Integer) As Boolean
        Dim sql As New System.Text.StringBuilder
        Dim FFHDataSet As DataSet
        Dim Groesse As Double = 0

        '   LRTGroesse
        sql.Clear()
        sql.Append("SELECT Wert_Long AS Groesse_Long, Wert_Double AS Groesse_Double FROM tblFFHLRTBewertung ")
        sql.Append("WHERE GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
        sql.Append("ID_KBSLRT=" & _App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche) & " AND ")
        sql.Append("ID_LRT=" & Properties.ID_LRT & " AND Jahr=" & Jahr)
        FFHDataSet = _App.Database.GetDataset(sql.ToString)

        If FFHDataSet.Tables(0).Rows.Count > 0 Then
            ' Only the first row is read. Example: Wert_Double null and Wert_Long 1500 gives 1500,
            ' while Wert_Double 12,5 gives "12.5" after the comma swap.
            If Groesse = 0 Then If DBValueToDouble(FFHDataSet.Tables(0).Rows(0).Item("Groesse_Double")) > 0 Then Groesse = DBValueToDouble(FFHDataSet.Tables(0).Rows(0).Item("Groesse_Double"))
            If Groesse = 0 Then If DBValueToInteger(FFHDataSet.Tables(0).Rows(0).Item("Groesse_Long")) > 0 Then Groesse = DBValueToInteger(FFHDataSet.Tables(0).Rows(0).Item("Groesse_Long"))
        End If

        If Groesse > 0 Then
            ' The decimal comma of a German culture is turned into a point, as with the
            ' coordinates.
            WriteXMLElement(_XMLobj, "LRT-Groesse", Groesse.ToString.Replace(",", "."), "")
        ElseIf Properties.IsTestExport Then
            WriteXMLElement(_XMLobj, "LRT-Groesse", "0", "")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Collects the mapping dates for one year from two sources, the Begang rating value and the
    ''' place's timeline. They are written as a ListeKartierdatum sorted by date and without
    ''' duplicates. Always returns True.
    ''' </summary>
    Private Function Add_Kartierdaten(GUID_Ort As String, Jahr As Integer) As Boolean
        Dim sql As New System.Text.StringBuilder
        Dim FFHDataSet As DataSet
        Dim Begaenge As SortedList(Of String, String) = New SortedList(Of String, String)

        Dim Begang As String

        sql.Clear()
        ' Only the first distinct Begang value is read, even when the query returns more than one
        ' row.
        sql.Append("SELECT DISTINCT(Wert_String) AS Begang FROM tblFFHLRTBewertung ")
        sql.Append("WHERE GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
        sql.Append("ID_KBSLRT=" & _App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Zusatzinfo_Begang) & " AND ")
        sql.Append("ID_LRT=" & Properties.ID_LRT & " AND Jahr=" & Jahr)
        FFHDataSet = _App.Database.GetDataset(sql.ToString)

        If FFHDataSet.Tables(0).Rows.Count > 0 Then
            ' A single date counts when its year falls in the same reporting period as Jahr, not
            ' only when it falls in the same year. The list is still empty at this point, so no
            ' duplicate check is needed.
            Begang = CStr(NZ(FFHDataSet.Tables(0).Rows(0).Item("Begang"), "")).ToString.Trim
            If IsDate(Begang) Then
                If (_App.NetObjects.Functions.GetFFHDataPeriodNumber(CDate(Begang).Year) = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)) Then
                    '   Nur das Berichtsjahr hinzufügen...
                    Begaenge.Add(CDate(Begang).ToString("yyyy-MM-dd"), CDate(Begang).ToString("yyyy-MM-dd"))
                End If
            Else
                '   Maximal Bereich ermitteln
                Begang = Begang.Replace(",", "|")
                ' Commas and semicolons both become separators. Example: "03.05.2020; 10.06.2020"
                ' gives two candidate dates; empty or unparsable parts are skipped.
                Begang = Begang.Replace(";", "|")
                If Begang.Contains("|") Then
                    Dim Dates As String() = Begang.Split("|"c)
                    For Each dtstring As String In Dates
                        If dtstring.Trim = "" Then Continue For
                        If Not IsDate(dtstring.Trim) Then Continue For

                        ' SortedList.Add throws on a duplicate key, so repeated dates are skipped
                        ' beforehand.
                        If Begaenge.ContainsKey(CDate(dtstring.Trim).ToString("yyyy-MM-dd")) Then Continue For

                        If (_App.NetObjects.Functions.GetFFHDataPeriodNumber(CDate(dtstring.Trim).Year) = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)) Then
                            '   Nur das Berichtsjahr hinzufügen...
                            Begaenge.Add(CDate(dtstring.Trim).ToString("yyyy-MM-dd"), CDate(dtstring.Trim).ToString("yyyy-MM-dd"))
                        End If
                    Next
                End If
            End If
        End If

        '   Alle weiteren Kartierungsdaten ermitteln
        '   -> EHZ Felder -> aber nur des Berichtsjahres...
        sql.Clear()
        ' Takes timeline dates of type 860 for the place and for places whose GUID_Parent is this
        ' place.
        sql.Append("SELECT DISTINCT(tblGeometrieTimeLine.Datum) AS Datum FROM tblGeometrieTimeLine ")
        sql.Append("INNER JOIN tblGeometrie ON tblGeometrieTimeLine.GUID_Ort=tblGeometrie.GUID_Ort ")
        sql.Append("WHERE (tblGeometrie.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR tblGeometrie.GUID_Parent=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") AND ")
        sql.Append("ID_TimeLineTyp=860 ")
        sql.Append("ORDER BY Datum")
        FFHDataSet = _App.Database.GetDataset(sql.ToString)
        If FFHDataSet.Tables(0).Rows.Count > 0 Then
            For Each RecordSet As DataRow In FFHDataSet.Tables(0).Rows
                '   Nur das Berichtsjahr
                If Not IsDate(NZ(RecordSet.Item("Datum"), "")) Then Continue For
                If Begaenge.ContainsKey(CDate(NZ(RecordSet.Item("Datum"), "")).ToString("yyyy-MM-dd")) Then Continue For
                ' Timeline dates must match Jahr exactly. This is stricter than the period match
                ' applied to the Begang dates.
                If CDate(NZ(RecordSet.Item("Datum"), "")).Year <> Jahr Then Continue For

                Begaenge.Add(CDate(NZ(RecordSet.Item("Datum"), "")).ToString("yyyy-MM-dd"), CDate(NZ(RecordSet.Item("Datum"), "")).ToString("yyyy-MM-dd"))
            Next
        End If

        ' ListeKartierdatum is always written, even when it is empty.
        _XMLobj.WriteStartElement("ListeKartierdatum")
        ' The keys are yyyy-MM-dd strings, so their string order is also their date order.
        For Each Begang In Begaenge.Keys
            _XMLobj.WriteStartElement("Kartierdatum")

            WriteXMLElement(_XMLobj, "Datum", Begang, "")
            WriteXMLElement(_XMLobj, "Berichtszeitraum", _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr).ToString, "")

            _XMLobj.WriteEndElement() '   </Kartierdatum>
        Next
        _XMLobj.WriteEndElement() '   </ListeKartierdatum>

        Return True
    End Function

    ''' <summary>
    ''' Writes ListeWerte with one Werte element per mapped single rating of the place, LRT and
    ''' year. It leaves out overall ratings and supplementary info, unmapped rows and repeated
    ''' mapping IDs. Species BfN codes are attached when the criterion has a species list. Always
    ''' returns True.
    ''' </summary>
    Private Function Add_Einzelbewertungen(GUID_Ort As String, Jahr As Integer) As Boolean
        Dim FFHDataSet As DataSet
        Dim FFHDataArtSet As DataSet
        Dim sql As New System.Text.StringBuilder

        Dim AutoBewertung As Integer = 0
        Dim AutoBewertung_Gutachter As Integer = 0
        Dim GutachterlicheBewertung_Begruendung As String = ""
        Dim ExportValue As String = ""
        Dim Bemerkung As String = ""
        Dim IDParam As Integer = 0

        Dim WrittenParamIDs As New List(Of Integer)
        Dim WrittenArtIDs As New List(Of String)

        sql.Clear()
        ' The joined columns supply the mapping ID, the data type, the Begruendung flag and
        ' whether the criterion has a species list.
        sql.Append("SELECT tblFFHLRTBewertung.*, tblFFHKBSLRT.ID_Mapping AS ID_Mapping, tblFFHKBSLRT.ID_DataType AS ID_DataType, tblFFHKBSLRT.Flag_Begruendung AS Flag_Begruendung, tblFFHKBSLRT.ID_LRTArtenliste AS ID_LRTArtenliste FROM tblFFHLRTBewertung ")
        sql.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
        sql.Append("WHERE tblFFHLRTBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
        sql.Append("tblFFHLRTBewertung.ID_LRT=" & Properties.ID_LRT & " AND tblFFHLRTBewertung.Jahr=" & Jahr & " AND ")
        sql.Append("tblFFHLRTBewertung.ID_KBSLRT NOT IN (")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Zusatzinfo_Bemerkungen) & ",")
        sql.Append(_App.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Zusatzinfo_Begang))
        ' The sort by group and ID_Sort decides which row is written when several rows share a
        ' mapping ID, because only the first one is kept.
        sql.Append(") ORDER BY tblFFHKBSLRT.ID_KBSLRTGruppe, tblFFHKBSLRT.ID_Sort")

        FFHDataSet = _App.Database.GetDataset(sql.ToString)
        ' No ListeWerte element is written when the year has no single ratings.
        If FFHDataSet.Tables(0).Rows.Count = 0 Then
            'Kein Fehler -> da Meldung bereits vorher erzeugt
            Return True
        Else
            _XMLobj.WriteStartElement("ListeWerte")

            If FFHDataSet.Tables(0).Rows.Count > 0 Then
                For Each RecordSet As DataRow In FFHDataSet.Tables(0).Rows
                    'Muss immer einen AutoWert geben...
                    AutoBewertung_Gutachter = CInt(NZ(RecordSet.Item("Bewertung_Gutachterlich"), 0))
                    'Immer die Autobewertung
                    AutoBewertung = CInt(NZ(RecordSet.Item("Bewertung"), 0))
                    ' Bemerkung comes from the Wert column.
                    GutachterlicheBewertung_Begruendung = CStr(NZ(RecordSet.Item("Gutachterlich_Begruendung"), ""))
                    Bemerkung = CStr(NZ(RecordSet.Item("Wert"), ""))

                    ' The mapping ID becomes ParamID; 0 means the criterion has no mapping and the
                    ' row is not exported.
                    IDParam = CInt(NZ(RecordSet.Item("ID_Mapping"), 0))

                    ' An expert rating of 0 falls back to the auto rating, so the check before the
                    ' Wert element finds no difference and writes no expert block.
                    If AutoBewertung_Gutachter = 0 Then AutoBewertung_Gutachter = AutoBewertung

                    If IDParam = 0 Then
                        'In der ListeWerte darf nur ein Tag vorkommen!
                        Continue For
                    Else
                        ' The data type picks the column that holds the raw value: Wert_String,
                        ' Wert_Double or Wert_Long. Any type not listed exports an empty
                        ' ParamWert.
                        Select Case CInt(NZ(RecordSet.Item("ID_DataType"), 0))
                            Case 5, 6, 7, 8, 21, 26
                                ExportValue = CStr(NZ(RecordSet.Item("Wert_String"), ""))
                            Case 2, 12, 13, 14, 19, 24
                                ExportValue = CStr(NZ(RecordSet.Item("Wert_Double"), ""))
                            Case 3, 15, 16, 17, 20, 25
                                ExportValue = CStr(NZ(RecordSet.Item("Wert_Double"), ""))
                            Case 1, 9, 10, 11, 18, 23
                                ExportValue = CStr(NZ(RecordSet.Item("Wert_Long"), ""))
                            Case 4
                                '   Nicht Ja oder True ankreuzen, sondern Begruendung oder eben nicht, keine True oder False
                                If CBool(NZ(RecordSet.Item("Flag_Begruendung"), 0)) Then
                                    ' For type 4, the text is exported only when the criterion is
                                    ' flagged for a Begruendung; otherwise the value stays empty
                                    ' instead of a yes or no.
                                    ExportValue = CStr(NZ(RecordSet.Item("Wert_String"), ""))
                                Else
                                    ExportValue = ""
                                End If
                            Case Else
                                ExportValue = ""
                        End Select
                    End If


                    ' The first row of a mapping ID wins, because the ID is recorded only after
                    ' its Werte element has been written.
                    If WrittenParamIDs.Contains(CInt(NZ(RecordSet.Item("ID_Mapping"), 0))) Then
                        Continue For
                    End If

                    WrittenArtIDs.Clear()
                    ' The species list is reset for every row and filled only for criteria with a
                    ' species list. The codes are read through the rating's GUID_Bewertung and
                    ' sorted by BfN code.
                    If NZ(RecordSet.Item("ID_LRTArtenliste"), 0) > 0 Then
                        sql.Clear()
                        sql.Append("SELECT BfN_Code AS BfN_Code FROM tblArten WHERE ID_Art IN (SELECT ID_Art FROM tblFFHLRTArten WHERE ID_LRTArt IN (")
                        sql.Append("SELECT ID_LRTArt FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung=" & FormatGUID(NZ(RecordSet.Item("GUID_Bewertung"), "").ToString, Application.Database.OLEDBConnection, ",", True) & ")) ")
                        sql.Append("ORDER BY BfN_Code")
                        FFHDataArtSet = Application.Database.GetDataset(sql.ToString)

                        For Each RecordArtSet As DataRow In FFHDataArtSet.Tables(0).Rows
                            If CStr(NZ(RecordArtSet.Item("BfN_Code"), "")).ToString.Trim = "" Then Continue For

                            ' Blank and repeated codes are skipped, so each code appears only once
                            ' in ListeArten.
                            If WrittenArtIDs.Contains(CStr(NZ(RecordArtSet.Item("BfN_Code"), ""))) Then Continue For

                            WrittenArtIDs.Add(CStr(NZ(RecordArtSet.Item("BfN_Code"), "")))
                        Next

                        '   Löschen pro UG/UF - achtung bei der Attributierung!
                        If WrittenArtIDs.Count = 0 AndAlso Properties.IsTestExport Then
                            ' Three filler IDs show the ListeArten structure in a test export when
                            ' no species is stored.
                            WrittenArtIDs.Add("...ID der Art 1...")
                            WrittenArtIDs.Add("...ID der Art 2...")
                            WrittenArtIDs.Add("...ID der Art 3...")
                        End If
                    End If

                    '   IDParam kommt aus dem Mapping...
                    _XMLobj.WriteStartElement("Werte")

                    ' The child order ParamID, ParamWert, AutoWert, then Wert and Grund when set,
                    ' then Bemerkung, is the order written into the file.
                    WriteXMLElement(_XMLobj, "ParamID", CStr(NZ(RecordSet.Item("ID_Mapping"), "")), "")
                    WriteXMLElement(_XMLobj, "ParamWert", ExportValue, "")
                    WriteXMLElement(_XMLobj, "AutoWert", _App.NetObjects.Functions.GetFFHBewertungText(AutoBewertung), "")
                    ' Expert value and reason follow only when they differ from a positive auto
                    ' rating. Example: auto 3 and expert 2 writes both, while auto 3 and expert 0
                    ' writes neither.
                    If AutoBewertung_Gutachter <> AutoBewertung AndAlso AutoBewertung_Gutachter > 0 Then
                        WriteXMLElement(_XMLobj, "Wert", _App.NetObjects.Functions.GetFFHBewertungText(AutoBewertung_Gutachter), "")
                        WriteXMLElement(_XMLobj, "Grund", GutachterlicheBewertung_Begruendung, "")
                    End If
                    WriteXMLElement(_XMLobj, "Bemerkung", Bemerkung, "")

                    ' Each species becomes an empty Art element carrying its code in the ID
                    ' attribute.
                    If WrittenArtIDs.Count > 0 Then
                        _XMLobj.WriteStartElement("ListeArten")
                        For Each toWriteArtID In WrittenArtIDs
                            _XMLobj.WriteStartElement("Art")
                            _XMLobj.WriteAttributeString("ID", toWriteArtID)
                            _XMLobj.WriteEndElement() '   </Art>
                        Next
                        _XMLobj.WriteEndElement() '   </ListeArten>
                    End If

                    _XMLobj.WriteEndElement() '   </Werte>
                    ' Recorded after writing, so later rows with the same mapping ID are skipped
                    ' by the check above.
                    WrittenParamIDs.Add(CInt(NZ(RecordSet.Item("ID_Mapping"), 0)))
                Next
            End If

            _XMLobj.WriteEndElement() '   </ListeWerte>
            ' Returns True after closing ListeWerte; no step inside this method reports a failure.
            Return True
        End If
    End Function

End Class
