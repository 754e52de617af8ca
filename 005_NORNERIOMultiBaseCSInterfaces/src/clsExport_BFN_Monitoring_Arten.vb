Imports System.Text
Imports System.Xml
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>
''' Writes the species monitoring export as one XML file. Set Properties and FileName, call
''' StartExport, then DoExport. DoExport sets the state back to NoWork when it finishes or when the
''' user declines.
''' </summary>
Public Class clsExport_BFN_Monitoring_Arten

    '*************************************************************************************************
    'Verlängert die neuesten Daten des FFH - Monitoring Berichtes, die  sich in einer Multibase Anwendung
    'Befinden; die Informationen sind im XML Format zu liefern.
    'Die Daten stammen aus der Multibase Anwendung.
    '
    '*************************************************************************************************


    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
    Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

    Private _App As clsApplication = Nothing
    Private _Properties As clsExport_XML_BFN_Monitoring_Art_Properties = Nothing

    Private _Places As clsGUIDCollection


    Private _XMLobj As XmlTextWriter = Nothing
    Private _FileName As String = ""

    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0
    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Entries are place GUIDs in FormatGUID_Std form, added in CheckExportData and compared in
    ''' Add_Untersuchungsflaeche. A place can appear more than once.
    ''' </summary>
    Public Property GUIDs_Ort_Errors As New List(Of String)  'Enthält die BfN-ID der Orte, die nicht exportiert werden können, weil sie Fehler aufweisen
    Public Property FFHExportErrors As New List(Of clsFunctions.udtCheckFFHItems)  'Enthält die Einträge, die Export - Fehler enthalten


#Region "Dateieigenschaften"

    ''' <summary>
    ''' Created on first access, and only when an application is set. Otherwise Nothing is returned.
    ''' </summary>
    Public Property Places() As clsGUIDCollection
        Get
            If _Places Is Nothing Then
                If _App IsNot Nothing Then
                    _Places = New clsGUIDCollection(_App)
                End If
            End If

            Return _Places

        End Get
        Set(value As clsGUIDCollection)
            _Places = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property Properties() As clsExport_XML_BFN_Monitoring_Art_Properties
        Get
            Return _Properties
        End Get
        Set(value As clsExport_XML_BFN_Monitoring_Art_Properties)
            _Properties = value
        End Set
    End Property


    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eExportState)
            _WorkState = Value
        End Set
    End Property

    ''' <summary>
    ''' Only FFHExportErrors counts. GUIDs_Ort_Errors is never consulted here.
    ''' </summary>
    Public ReadOnly Property HasErrors As Boolean
        Get
            If FFHExportErrors.Count > 0 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property


#End Region

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        _App = Application

    End Sub


#Region "Methoden"

    ''' <summary>
    ''' Opens the writer on FileName, overwriting an existing file, in UTF-8 without a byte-order
    ''' mark. Writes the XML declaration and the open root element with its schema attributes, then
    ''' fixes the places to export. Properties and the application must be set before the call.
    ''' </summary>
    Public Function StartExport() As Boolean
        '*************************************************************************************************
        'Die Verbindung zur Datenbank aufbauen und Pufferobjekt initialisieren; die GUID des Objektes 
        'übergeben, dessen Kartierdaten exportiert werden sollen.
        '*************************************************************************************************

        Dim Unicode As New UTF8Encoding(False)

        ' Starts only from NoWork. Otherwise it returns False before any file is opened.
        If _WorkState <> clsEnums.eExportState.NoWork Then
            Return False
        End If

        'Das erzeugte Dokument
        _XMLobj = New XmlTextWriter(_FileName, Unicode)

        'Schreiben des Dokumentes starten
        With _XMLobj

            .Formatting = Formatting.Indented
            .Indentation = 4

            .WriteStartDocument()

            'Schreiben des Wurzelelementes und Kopfdaten
            .WriteStartElement("FFH_Monitoring_Arten")

            'Dieser Schemapfad muss stimmen, das Schema ist unter
            '"Import von Daten der FFH-Monitoring (BfN)" zu finden.
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            .WriteAttributeString("xsi:noNamespaceSchemaLocation", "https://ffhbericht.bfn.de/FFH_Monitoring/Arten.xsd")

        End With

        ' A single place set in Properties.GUID_Ort replaces the whole Places collection, so only
        ' that place is exported.
        If Not clsGlobalFunctions.GUID_Empty(Me.Properties.GUID_Ort) Then
            Me.Places.Clear()
            Me.Places.Add(Me.Properties.GUID_Ort)
        End If

        ' With no places, a warning is shown (except in a test run) and StartExport returns False.
        _NumToWork = Me.Places.Count
        _NumWorkDone = 0
        If _NumToWork = 0 Then
            If Not _App.TestLauf Then
                MessageBox.Show(cMsgNoDataForExport, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            StopExport(True)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Ends only the root element, then closes the writer, so callers must have closed every nested
    ''' element. Returns False when no writer was opened. With DeleteFile the file is removed
    ''' afterwards.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        '*************************************************************************************************
        'Den geöffneten XML Stream und die Datei schließen, und alle benötigten Objekte freigeben (Set)
        '*************************************************************************************************

        If _XMLobj Is Nothing Then
            Return False
        End If

        'Abschlusstag schliesen und Dokument schließen
        _XMLobj.WriteEndElement()
        _XMLobj.Close()

        If DeleteFile Then
            'den 2. Test zugunsten O365 - Nutzer durchgeführt. Dort bleibt die Datei gesperrt und kann beim ersten Löschen nicht
            'gelöscht werden. Mit dem zweiten Versuch hatte eine Datei immer die Chance, die Sperre los zu werden...
            If File.Exists(_FileName) Then
                File.Delete(_FileName)
                If File.Exists(_FileName) Then
                    FileIO.FileSystem.DeleteFile(_FileName)
                End If
            End If
        End If

        Return True

    End Function


    ''' <summary>
    ''' Shows the collected errors and asks whether to continue. Returns True only for the OK
    ''' button, labelled Ja. Nein or closing the dialog returns False. The LRT code is always
    ''' hidden.
    ''' </summary>
    Public Function ShowFFHExportErrorsForm(IsShowArtCode As Boolean) As Boolean

        Dim fShowFFHExportErrors As New frmShowFFHExportErrors()
        With fShowFFHExportErrors
            .AppTitle = _App.Version.AppTitle
            .ErrorItems = Me.FFHExportErrors
            .IsShowArtCode = IsShowArtCode
            .IsShowLRTCode = False
            .FormFooterStyle.OKButtonText = "Ja"
            .FormFooterStyle.OKButtonVisible = True
            .FormFooterStyle.CancelButtonText = "Nein"
            .FormFooterStyle.CancelButtonVisible = True
            .FormFooterStyle.Refresh()
        End With
        fShowFFHExportErrors.Heading = "Es wurden Fehler festgestellt. Möchten Sie den Export trotzdem fortsetzen?"

        Dim Rslt As DialogResult = fShowFFHExportErrors.ShowDialog(_App.System.MainWindow)
        fShowFFHExportErrors.Dispose()
        If Rslt <> DialogResult.OK Then
        Else
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Requires a successful StartExport, because it writes into the open writer. Both error lists
    ''' are reset first, so without the check HasErrors is False and every place is written. Returns
    ''' True when the file was completed, and False when the user declined or a place returned
    ''' False.
    ''' </summary>
    Public Function DoExport(ByVal IsCheckExportData As Boolean) As Boolean
        '*************************************************************************************************
        'Die exportrrelevanten Daten in die XML Datei exportieren
        '*************************************************************************************************

        'Expoterrors resetten
        Me.FFHExportErrors.Clear()
        Me.GUIDs_Ort_Errors.Clear()

        'Die Daten checken, wenn gewünscht
        If IsCheckExportData Then
            Me.CheckExportData()
            If Me.HasErrors Then
                ' Continuing clears both lists. HasErrors is then False and
                ' Add_Untersuchungsflaeche skips no place, so places listed with errors are
                ' exported as well.
                If ShowFFHExportErrorsForm(True) Then
                    'Exporterrors resetten und Daten exportieren
                    Me.FFHExportErrors.Clear()
                    Me.GUIDs_Ort_Errors.Clear()
                Else
                    ' Declining ends the root element, deletes the file written so far and resets
                    ' the state to NoWork.
                    StopExport(True)
                    _WorkState = clsEnums.eExportState.NoWork
                    Return False
                End If
            End If

        End If


        If Not Me.HasErrors Then
            ' The element order in the file is the call order here: base data first, then
            ' ListeUntersuchungsflaeche.
            Add_BasisDaten()


            _XMLobj.WriteStartElement("ListeUntersuchungsflaeche")

            Dim AddOrtSuccess As Boolean
            For I As Integer = 0 To Places.Count - 1
                AddOrtSuccess = Me.Add_Untersuchungsflaeche(Places.Item(I))
                If Not AddOrtSuccess Then Return False
                _NumWorkDone += 1
            Next

            _XMLobj.WriteEndElement()

        End If


        ' Both branches close the writer, reset the state to NoWork and raise WorkDone. Only the
        ' error branch deletes the file.
        If Not Me.HasErrors Then
            'Daten abschliessen und freigeben
            StopExport()
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
        Else
            'Daten verwerfen und freigeben
            StopExport(True)
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
        End If

        Return (Not Me.HasErrors)

    End Function

    ''' <summary>
    ''' Fills FFHExportErrors and GUIDs_Ort_Errors for all places. Place-level problems (wrong place
    ''' type, CheckFFHOrt) list the place in GUIDs_Ort_Errors. Year-level problems only add error
    ''' entries. Places missing from the database, expired places and places without years skip the
    ''' year checks.
    ''' </summary>
    Public Sub CheckExportData()
        '*************************************************************************************************
        'Die Orte checken
        '*************************************************************************************************

        Dim Exporterrors As New List(Of clsFunctions.udtCheckFFHItems)
        Dim Exporterrors_Temp As List(Of clsFunctions.udtCheckFFHItems)
        Dim UntersuchungsJahre As New List(Of Integer)
        Dim SQL As New StringBuilder
        Dim DS As DataSet
        Dim OrtErloschen As Boolean = False
        Dim OrtsBez As String = ""
        Dim BfnId As String = ""
        Dim BfNIdArt As String = ""
        Dim UntersuchungsJahreErrors As New List(Of Integer)  'Enthält die Jahre, in denen keine Fehler - Einträge vorhanden sind

        '
        'Fehlerfelder leeren
        Me.FFHExportErrors.Clear()
        Me.GUIDs_Ort_Errors.Clear()

        'ID der Art besorgen
        BfNIdArt = _App.NetObjects.Functions.GetFFHBFNArtCode(_App, Me.Properties.ID_Art)

        '
        'Alle Orte checken 
        For I As Integer = 0 To Places.Count - 1

            'und dem array error items hinzufügen
            'der Ort muss ein Untersuchungsgebiet des FFH-Monitoring Programms sein - der Ortstyp muss 12 sein!
            If Not _App.NetObjects.Functions.Ortstyp_Contains(Places.Item(I), _App, CStr(12)) Then
                ' The type check does not end the loop. The place is also checked by CheckFFHOrt,
                ' so it can get several entries and appear twice in GUIDs_Ort_Errors.
                OrtsBez = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(Places.Item(I), _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "")
                BfnId = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ort_FFH_BFN", "tblGeometrie", "GUID_Ort=" & FormatGUID(Places.Item(I), _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "")
                BfnId = _App.NetObjects.Functions.GetFFHIDOrtBfN(BfnId) 'Formatiert die BfN-ID nach der Vorgabe des BfN
                Me.FFHExportErrors.Add(New clsFunctions.udtCheckFFHItems() With {.Ortsbezeichnung = OrtsBez, .ID_Ort_FFH_BfN = BfnId, .ErrorMessage = "Der Ort ist kein FFH-Monitoring Untersuchungsgebiet.", .Jahr = 0, .Kriterium = "", .Art_Code = BfNIdArt,
                             .LRT_Code = ""})
                Me.GUIDs_Ort_Errors.Add(clsGlobalFunctions.FormatGUID_Std(Places.Item(I)))
            End If

            'Die anderen checks durchführen
            Exporterrors_Temp = _App.NetObjects.Functions.CheckFFHOrt(_App, Places.Item(I))
            ' Each returned entry is stamped with the species code, the place GUID in standard
            ' form and the species ID before it is stored.
            If Exporterrors_Temp.Count > 0 Then
                For Each Exporterror As clsFunctions.udtCheckFFHItems In Exporterrors_Temp
                    Exporterror.Art_Code = BfNIdArt
                    Exporterror.LRT_Code = ""
                    Exporterror.GUID_Ort = clsGlobalFunctions.FormatGUID_Std(Places.Item(I))
                    Exporterror.ID_Art = Me.Properties.ID_Art
                    Me.FFHExportErrors.Add(Exporterror)
                Next

                Me.GUIDs_Ort_Errors.Add(clsGlobalFunctions.FormatGUID_Std(Places.Item(I)))

            End If

            '
            'Erloschene Orte ausschließen
            SQL.Clear()
            ' The left join keeps one row for an existing place even without an Erloschen detail.
            ' Zero rows means the GUID is not in tblGeometrie.
            SQL.Append("SELECT ")
            SQL.Append("tblDetails_Erloschen.ID_Referenz AS Erloschen ")

            SQL.Append("FROM tblGeometrie ")
            SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Erloschen ON tblGeometrie.GUID_Ort = tblDetails_Erloschen.GUID_Ort AND tblDetails_Erloschen.ID_Zusatzinfo=87 ")

            SQL.Append("WHERE tblGeometrie.GUID_Ort=" & FormatGUID(Places.Item(I), _App.Database.OLEDBConnection, ",", True))

            DS = _App.Database.GetDataset(SQL.ToString())
            If DS.Tables(0).Rows.Count = 0 Then
                'Dieser Ort ist nicht in der Datenbank vorhanden und muss übersprungen werden
                Continue For
            End If

            OrtErloschen = False
            ' Only the value 1 marks an expired place. A NULL detail counts as 0.
            If CInt(NZ(DS.Tables(0).Rows(0)("Erloschen"), "0").ToString.Trim) = 1 Then
                OrtErloschen = True
            End If
            If OrtErloschen Then
                'Erloschene Orte nicht prüfen
                Continue For
            End If

            '
            'Alle Untersuchungsdaten des Ortes finden
            UntersuchungsJahre = Me.GetJahre(Places.Item(I))
            If UntersuchungsJahre.Count = 0 Then
                'dieser Ort hat keine Daten, die exportiert werden können
                Continue For
            End If

            '
            'Zuerst alle Jahre checken, ob die wichtigen Werte eingetragen sind. Das geht schneller, denn die Bewertungen haben so viele
            'werte, dass eine Bewertungensfunktion (macht viel) ewig Ausführungszeit braucht
            For Each UntersuchungsJahr As Integer In UntersuchungsJahre
                _App.NetObjects.Functions.CheckFFHBewertungen(_App, Me.Properties.ID_Art, Places.Item(I), UntersuchungsJahr, Me.Properties.Bundesland, False)
            Next

            '
            'Alle Untersuchungsdaten des Ortes finden, die Fehler behalten...
            UntersuchungsJahre = Me.GetJahre(Places.Item(I))
            ' The years were read again after the rating calls above. If the list is now empty,
            ' the place gets no feature checks.
            If UntersuchungsJahre.Count = 0 Then
                'dieser Ort hat keine Daten, die exportiert werden können
                Continue For
            End If

            '
            'Jedes Untersuchungsjahr prüfen (erster Test). Wenn erfolgreich gecheckt wurde, wird alles gelöscht und die Daten gecheckt. wenn
            'die Überprüfung Untersuchungsjahrbezogen mehrfach Fehler produziert, werden alle Fehler geloggt...
            UntersuchungsJahreErrors.Clear()
            Exporterrors.Clear()
            For Each Jahr As Integer In UntersuchungsJahre
                ' Errors are gathered per place in Exporterrors and not stored yet. The decision
                ' waits until every year has been checked.
                Exporterrors_Temp = _App.NetObjects.Functions.CheckFFHMerkmale(_App, Me.Properties.ID_Art, Places.Item(I), Jahr, Me.Properties.Bundesland)
                If Exporterrors_Temp.Count > 0 Then
                    'Einen eindeutigen Eintrag in den Erroritems löschen und und dann den ganzen Errorsammler mit allen items anhängen...
                    For Each Exporterror As clsFunctions.udtCheckFFHItems In Exporterrors_Temp
                        Exporterror.GUID_Ort = clsGlobalFunctions.FormatGUID_Std(Places.Item(I))
                        Exporterror.ID_Art = Me.Properties.ID_Art
                        Exporterrors.Add(Exporterror)
                    Next
                Else
                    UntersuchungsJahreErrors.Add(Jahr)  'Dieses Jahr enthält keine Fehler
                End If
            Next

            ' Year errors are stored only when no year of the place passed CheckFFHMerkmale.
            ' Example: with years 2019, 2020 and 2021 and only 2021 clean, nothing is reported. If
            ' all three fail, the errors of all three are added. These entries never put the place
            ' into GUIDs_Ort_Errors, but they do make HasErrors True.
            If UntersuchungsJahreErrors.Count = 0 Then
                For Each Exporterror As clsFunctions.udtCheckFFHItems In Exporterrors
                    Exporterror.Art_Code = BfNIdArt
                    Exporterror.LRT_Code = ""
                    Exporterror.GUID_Ort = clsGlobalFunctions.FormatGUID_Std(Places.Item(I))
                    Exporterror.ID_Art = Me.Properties.ID_Art
                    Me.FFHExportErrors.Add(Exporterror)
                Next
            Else
                'Nicht alle Jahre sind fehlerhaft...
            End If
        Next

    End Sub


#End Region

#Region "Private Methoden"

    ''' <summary>
    ''' Returns the distinct years with rating rows for the place, for species 0 or the selected
    ''' species. Rows must lie outside the seven excluded KBS groups, inside the reporting period of
    ''' Properties.Jahr, and not be flagged deleted. The order is whatever the database returns, and
    ''' a NULL year becomes 0.
    ''' </summary>
    Private Function GetJahre(ByVal GUID_Ort As String) As List(Of Integer)

        Dim SQL As New StringBuilder
        Dim Years As New List(Of Integer)
        Dim DS As DataSet

        SQL.Clear()
        SQL.Append("SELECT DISTINCT(Jahr) AS Jahr FROM tblFFHBewertung ")
        SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        SQL.Append("WHERE GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                       " AND tblFFHBewertung.ID_Art IN (0," & Me.Properties.ID_Art & ") AND NOT tblFFHBewertung.ID_KBS IN (")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Begang) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Bemerkungen) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Habitat_Flaeche) & ") AND ")
        SQL.Append("Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Me.Properties.Jahr) & ") AND Flag_Deleted=0")

        DS = _App.Database.GetDataset(SQL.ToString())

        Years.Clear()
        If DS.Tables(0).Rows.Count > 0 Then
            For Each R As DataRow In DS.Tables(0).Rows
                Years.Add(CInt(NZ(R("Jahr"), 0)))
            Next
        End If

        Return Years

    End Function


    ''' <summary>
    ''' Writes BiogeografischeRegion, Taxtyp, Art and Ansprechpartner_Personenkennzeichen, in this
    ''' order, before the place list. Always returns True.
    ''' </summary>
    Private Function Add_BasisDaten() As Boolean
        '*************************************************************************************************
        'Neben den fixen Grunddaten immer anfügen:
        'Feldname     DB Feldname             Daten             Exporttext
        '
        'Bundesland   tblOrt.ID_Bundesland    Integer Feld      1-16
        'Ansprechpartner                                                    Kopfdaten
        '*************************************************************************************************

        Dim Res As String = ""
        Dim Bioreg As String = ""


        '
        'Bioregion
        '
        'Darf ausschliesslich 3 Zeilen enthalten! 
        '<xs:element name="BiogeografischeRegion">
        '    <xs:complexType mixed="true">
        '        <xs:attribute name="Bundesland" type="Bundesland"/>
        '    </xs:complexType>
        '</xs:element>
        _XMLobj.WriteStartElement("BiogeografischeRegion")
        ' An unmatched region leaves the region text empty unless the state below sets it.
        Select Case Properties.BioReg
            Case BaseClasses.clsEnums.eBioGeogrRegion.Alpin
                Bioreg = "ALP"
            Case BaseClasses.clsEnums.eBioGeogrRegion.Atlantisch
                Bioreg = "ATL"
            Case BaseClasses.clsEnums.eBioGeogrRegion.Kontinental
                Bioreg = "KON"
        End Select

        ' Bremen and Hamburg are always written as ATL, and Hessen, Sachsen and Thüringen as KON,
        ' overriding Properties.BioReg. The other states keep the region chosen above. An
        ' unmatched state writes an empty Bundesland attribute.
        Select Case Properties.Bundesland
            Case Standard.BaseClasses.Enums.eBundeslaender.Baden_Wuerttemberg
                Res = "BW"
            Case Standard.BaseClasses.Enums.eBundeslaender.Bayern
                Res = "BY"
            Case Standard.BaseClasses.Enums.eBundeslaender.Berlin
                Res = "BE"
            Case Standard.BaseClasses.Enums.eBundeslaender.Brandenburg
                Res = "BB"
            Case Standard.BaseClasses.Enums.eBundeslaender.Bremen
                Res = "HB"
                Bioreg = "ATL"
            Case Standard.BaseClasses.Enums.eBundeslaender.Hessen
                Res = "HE"
                Bioreg = "KON"
            Case Standard.BaseClasses.Enums.eBundeslaender.Hamburg
                Res = "HH"
                Bioreg = "ATL"
            Case Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
                Res = "MV"
            Case Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen
                Res = "NI"
            Case Standard.BaseClasses.Enums.eBundeslaender.Nordrhein_Westfalen
                Res = "NW"
            Case Standard.BaseClasses.Enums.eBundeslaender.Rheinland_Pfalz
                Res = "RP"
            Case Standard.BaseClasses.Enums.eBundeslaender.Schleswig_Holstein
                Res = "SH"
            Case Standard.BaseClasses.Enums.eBundeslaender.Saarland
                Res = "SL"
            Case Standard.BaseClasses.Enums.eBundeslaender.Sachsen
                Res = "SN"
                Bioreg = "KON"
            Case Standard.BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt
                Res = "ST"
            Case Standard.BaseClasses.Enums.eBundeslaender.Thüringen
                Res = "TH"
                Bioreg = "KON"
            Case Standard.BaseClasses.Enums.eBundeslaender.AWZone
                Res = "AW"
        End Select

        _XMLobj.WriteAttributeString("Bundesland", Res)
        ' The region code is the text content of the element, and the state code is its attribute.
        _XMLobj.WriteString(Bioreg)
        _XMLobj.WriteEndElement()


        '
        'Taxon- und Artinfos
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Taxtyp", _App.NetObjects.Functions.GetFFHBFNTaxTyp(_App.NetObjects.Functions.GetFFHBFNArtCode(_App, Me.Properties.ID_Art)), "")
        Res = _App.NetObjects.Functions.GetFFHBFNArtCode(_App, Properties.ID_Art)

        ' The comparison ignores case and surrounding blanks. Every other code is written as
        ' returned.
        Select Case Res.Trim.ToUpper
            Case "GRAPBILI" 'Code im FFH - Monitoring
                Res = "GRAPBIL" 'Code für Export
            Case Else
        End Select

        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Art", Res, "")

        '
        'Personenkennzeichen des Autors
        '
        'Darf in den Einstellungen des Exports angegeben werden!!!
        'Entweder als spezielles TextBox im Dialog oder als spezielles Eingabefeld im Userdialog...

        '<xs:element name="Ansprechpartner">
        '    <xs:complexType>
        '        <xs:simpleContent>
        '            <xs:extension base="Personenkennzeichen">
        '                <!-- wird nur in Einzelfällen bei Nachmeldungen o.ä. genutzt -->
        '                <xs:attribute name="Name"/>
        '            </xs:extension>
        '        </xs:simpleContent>
        '    </xs:complexType>
        '</xs:element>

        'Darf in den Einstellungen des Exports angegeben werden!!!
        'Entweder als spezielles TextBox im Dialog oder als spezielles Eingabefeld im Userdialog...
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Ansprechpartner_Personenkennzeichen", Me.Properties.Personenkennzeichen.Trim(), CStr(IIf(Me.Properties.IsTestExport, "...Anspechpartner: Personenkennzeichen...", "")))

        Return True

    End Function

    ''' <summary>
    ''' Writes one Untersuchungsflaeche element for the place. A place whose GUID, in FormatGUID_Std
    ''' form, is in GUIDs_Ort_Errors is skipped and counts as success. Expired places get the loss
    ''' block and no year data. Active places get year data, and the loss block only in a test
    ''' export.
    ''' </summary>
    Private Function Add_Untersuchungsflaeche(ByVal GUID_Ort As String) As Boolean
        '*************************************************************************************************
        'Den angegebenen Ort und did GUIDs der Nachkommen in das XML Dokument eintragen.
        '*************************************************************************************************

        Dim r As Boolean = True

        '
        'Exportdaten reseten wenn der Ort einmal erfolgreich exportiert wurde...
        If Me.GUIDs_Ort_Errors.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Ort)) Then Return True


        Dim DS As DataSet
        Dim DSErsatz As DataSet
        Dim SQL As New StringBuilder

        Dim BfnId As String = ""
        Dim Land_ID As String = ""
        Dim Y As Double = 0
        Dim X As Double = 0
        Dim Bemerkungen As String = ""
        Dim Lagebeschreibung As String = ""
        Dim UntersuchungsJahre As New List(Of Integer)
        Dim Verlustzeitpunkt As Nullable(Of Date) = Nothing
        Dim Verlustgrund As Integer = 0
        Dim VerlustgrundText As String = ""
        Dim Ersatzzeitpunkt As Nullable(Of Date) = Nothing
        Dim ErsatzflaechenList As List(Of String)
        Dim VerlustZusatz As String = ""
        Dim GroesseUG As Long = 0
        Dim GroesseUF As Long = 0
        Dim GrundAenderung As String = ""
        Dim Temp2 As String = ""
        Dim BlattNr As Integer = 0


        SQL.Clear()
        SQL.Append("SELECT MTB AS MTB, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, xWGS84 AS xWGS84, yWGS84 AS yWGS84, Ortsbezeichnung AS Ortsbezeichnung, ")
        SQL.Append("tblDetails_Erloschen.ID_Referenz AS Erloschen, tblDetails_Lage.Wert AS Lagebeschreibung, Bemerkung AS Bemerkung, ID_LageFFHGebiet AS ID_LageFFHGebiet, ID_Ort_FFH_Land AS ID_Ort_FFH_Land, ")

        SQL.Append("tblDetails_Verlustgruende.ID_Referenz AS Verlustgrund, tblDetails_VerlustZusatz.Wert AS VerlustZusatz, tblDetails_Ersatzflaeche.Wert AS Ersatzflaeche, tblDetails_Verlustzeitpunkt.Wert AS Verlustzeitpunkt, tblDetails_Ersatzzeitpunkt.Wert AS Ersatzzeitpunkt, ")
        SQL.Append("tblDetails_Grund_Ortskennung.Wert AS Grund_Ortskennung, tblDetails_Groesse_UG.Wert AS Groesse_UG, tblDetails_Groesse_UF.Wert AS Groesse_UF ")

        SQL.Append("FROM tblGeometrie ")

        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Erloschen ON tblGeometrie.GUID_Ort = tblDetails_Erloschen.GUID_Ort AND tblDetails_Erloschen.ID_Zusatzinfo=87 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Verlustgruende ON tblGeometrie.GUID_Ort = tblDetails_Verlustgruende.GUID_Ort AND tblDetails_Verlustgruende.ID_Zusatzinfo=123 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_VerlustZusatz ON tblGeometrie.GUID_Ort = tblDetails_VerlustZusatz.GUID_Ort AND tblDetails_VerlustZusatz.ID_Zusatzinfo=84 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Ersatzflaeche ON tblGeometrie.GUID_Ort = tblDetails_Ersatzflaeche.GUID_Ort AND tblDetails_Ersatzflaeche.ID_Zusatzinfo=85 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Verlustzeitpunkt ON tblGeometrie.GUID_Ort = tblDetails_Verlustzeitpunkt.GUID_Ort AND tblDetails_Verlustzeitpunkt.ID_Zusatzinfo=86 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Ersatzzeitpunkt ON tblGeometrie.GUID_Ort = tblDetails_Ersatzzeitpunkt.GUID_Ort AND tblDetails_Ersatzzeitpunkt.ID_Zusatzinfo=88 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Grund_Ortskennung ON tblGeometrie.GUID_Ort = tblDetails_Grund_Ortskennung.GUID_Ort AND tblDetails_Grund_Ortskennung.ID_Zusatzinfo=125 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Groesse_UG ON tblGeometrie.GUID_Ort = tblDetails_Groesse_UG.GUID_Ort AND tblDetails_Groesse_UG.ID_Zusatzinfo=126 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Groesse_UF ON tblGeometrie.GUID_Ort = tblDetails_Groesse_UF.GUID_Ort AND tblDetails_Groesse_UF.ID_Zusatzinfo=127 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Lage ON tblGeometrie.GUID_Ort = tblDetails_Lage.GUID_Ort AND tblDetails_Lage.ID_Zusatzinfo=128 ")

        SQL.Append("WHERE tblGeometrie.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True))

        DS = _App.Database.GetDataset(SQL.ToString())
        ' A GUID without a row writes nothing and returns True, so the export goes on with the
        ' next place.
        If DS.Tables(0).Rows.Count = 0 Then
            '
            'GUID_Ort ist nicht in der DB.... Datenkorruption?
            Return True
        End If

        Dim OrtErloschen As Boolean
        ' A missing Erloschen detail gives NULL through the left join and counts as 0, meaning not
        ' expired.
        Select Case CInt(NZ(DS.Tables(0).Rows(0)("Erloschen"), "0"))
            Case 1
                OrtErloschen = True
            Case Else
                OrtErloschen = False
        End Select

        ' A missing loss reason becomes 0. Its text is looked up as a German shortcut for that
        ' number.
        Verlustgrund = CInt(NZ(DS.Tables(0).Rows(0)("Verlustgrund"), "0").ToString.Trim())
        VerlustgrundText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieReferenzen, CStr(Verlustgrund), BaseClasses.clsEnums.eSprache.German)
        VerlustZusatz = NZ(DS.Tables(0).Rows(0)("VerlustZusatz"), "").ToString.Trim()
        GrundAenderung = NZ(DS.Tables(0).Rows(0)("Grund_Ortskennung"), "").ToString.Trim()
        Lagebeschreibung = NZ(DS.Tables(0).Rows(0)("Lagebeschreibung"), "").ToString.Trim()
        Temp2 = NZ(DS.Tables(0).Rows(0)("Verlustzeitpunkt"), "").ToString.Trim()
        ' Dates and numbers are taken only when they parse, and IsDate follows the current
        ' culture. Otherwise the variable keeps Nothing or 0, which later suppresses the element
        ' outside a test export.
        If IsDate(Temp2) Then Verlustzeitpunkt = CDate(Temp2)
        Temp2 = NZ(DS.Tables(0).Rows(0)("Ersatzzeitpunkt"), "").ToString.Trim()
        If IsDate(Temp2) Then Ersatzzeitpunkt = CDate(Temp2)
        Temp2 = NZ(DS.Tables(0).Rows(0)("Groesse_UG"), "").ToString.Trim()
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp2) Then GroesseUG = CLng(Temp2)
        Temp2 = NZ(DS.Tables(0).Rows(0)("Groesse_UF"), "").ToString.Trim()
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp2) Then GroesseUF = CLng(Temp2)
        Temp2 = NZ(DS.Tables(0).Rows(0)("MTB"), "").ToString.Trim()
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp2) Then BlattNr = CInt(Temp2)
        BfnId = NZ(DS.Tables(0).Rows(0)("ID_Ort_FFH_BFN"), "").ToString.Trim()
        BfnId = _App.NetObjects.Functions.GetFFHIDOrtBfN(BfnId)  'Formatiert die BfN-ID nach der Vorgabe des BfN
        Land_ID = NZ(DS.Tables(0).Rows(0)("ID_Ort_FFH_Land"), "").ToString.Trim()
        X = CDbl(NZ(DS.Tables(0).Rows(0)("xWGS84"), 0))
        Y = CDbl(NZ(DS.Tables(0).Rows(0)("yWGS84"), 0))
        Bemerkungen = NZ(DS.Tables(0).Rows(0)("Bemerkung"), "").ToString.Trim()

        'Ersatzflächen sammeln, vorgeschlagen in der Konferenz ist,  dass  die neue(n) Fläche(n) beim neuen Ort als Erweiterung angegeben werden, die bereits bestehenden Flächen werden zugeschrieben und die eigene ID zurückgegeben.
        ErsatzflaechenList = New List(Of String)

        'Im Falle eines Direkten Ersatz - Ortes ist der ein Untersuchungs - Ort des FFH - Monitoring
        'ID_Ort  	    FFHBfN_ID   Bezeihung	Art	        Jahr
        'EFH39027	    00026-1-1   Ersatzort	VERKATINO	2013
        'DENW            00026-1-2   Untergebiet VERKATINO	2013
        'EFH39027	    00026-1-3   Ersatzort	VERKATINO	2010
        'EFH39027	    00026-1-4   Ersatzort	VERKATINO	2016
        'EFH39027	    00026-1-5   Ersatzort	LYCAALCO	2020


        If Verlustgrund = 2249 Then
            ' For loss reason 2249 the replacement sites are found in reverse: every place whose
            ' detail 124 holds this place's formatted BfN-ID. On Oracle both sides are
            ' upper-cased, so the match ignores case. Otherwise the value is compared as stored.
            ' Quotes in the ID are doubled for the SQL literal.
            If _App.Database.DBMS = Standard.BaseClasses.Enums.eDBMS.eOracle Then
                DSErsatz = _App.Database.GetDataset("SELECT ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Zusatzinfo=124 AND UPPER(CAST(Wert AS VARCHAR(MAX)))='" & BfnId.Trim.ToUpper.Replace("'", "''") & "')")
            Else
                DSErsatz = _App.Database.GetDataset("SELECT ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Zusatzinfo=124 AND Wert='" & BfnId.Trim.Replace("'", "''") & "')")
            End If

            'Und den Wechsel finden
            For Each RSuche As DataRow In DSErsatz.Tables(0).Rows
                'Der neue Ort ist ein Untersuchungsgebiet der FFH-Monitorings.... die Bedingung gilt weiter oben...
                If NZ(RSuche("ID_Ort_FFH_BFN"), "").ToString.Trim = "" Then
                    ' Places without a BfN-ID cannot be listed and are skipped. The others get the
                    ' same BfN formatting as this place's own ID.
                    Continue For
                End If
                ErsatzflaechenList.Add(_App.NetObjects.Functions.GetFFHIDOrtBfN(NZ(RSuche("ID_Ort_FFH_BFN"), "").ToString.Trim()))  'Formatiert die BfN-ID nach der Vorgabe des BfN
            Next

            ' A test export shows two placeholder IDs when no replacement was found.
            If ErsatzflaechenList.Count = 0 AndAlso Me.Properties.IsTestExport Then
                ErsatzflaechenList.Add("...ID der Ersatzfläche 1...")
                ErsatzflaechenList.Add("...ID der Ersatzfläche 2...")
            End If
        Else
            'Es gibt Orte ohne ID Ort Gebiet FFH-Bfn, hier muss dann der Feldwert herangezogen werden.

            'Ersatzfläche als Feldwert, war ursprünglich im Dialog nicht als Herausfinder für die Bezeihung Ort-Ort zum späteren Selectieren der Ortsbezeichnung vorgesehen.
            'Inzwischen soll es auch manuell abgefragt werden können, wenn die Bielziehung in der Datenbank (derzeit Direkte Ersatzfläche) hier auch eingetragen wird.
            'Mehrfacheinträge sind nicht vorgesehen, auch wenn der Datenkpmpromiss, 500 Zeichen mit b, c,d, etc. definitiert mehrere Flächen zu haben anstrebt.
            If NZ(DS.Tables(0).Rows(0)("Ersatzflaeche"), "").ToString.Trim <> "" Then
                ' The field value is taken as entered, without BfN formatting, and as one single
                ' entry.
                ErsatzflaechenList.Add(NZ(DS.Tables(0).Rows(0)("Ersatzflaeche"), "").ToString.Trim)
            End If

            If ErsatzflaechenList.Count = 0 AndAlso Me.Properties.IsTestExport Then
                ErsatzflaechenList.Add("...ID der Ersatzfläche...")
            End If

        End If


        '
        'BFN - ID
        _XMLobj.WriteStartElement("Untersuchungsflaeche")
        ' The Erloschen attribute is always written, as true or false.
        If OrtErloschen Then
            _XMLobj.WriteAttributeString("Erloschen", "true")
        Else
            _XMLobj.WriteAttributeString("Erloschen", "false")
        End If
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "BfN-ID", BfnId, CStr(IIf(Me.Properties.IsTestExport, "...ID-Nummer des BfN...", "")))
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Land-ID", Land_ID, CStr(IIf(Me.Properties.IsTestExport, "...ID-Nummer des Landes...", "")))

        ' Sheet numbers below 1000 get one leading zero: 3624 stays "3624", 123 becomes "0123", 45
        ' becomes "045". A value of 0, from a missing or non-numeric MTB, omits the element.
        If BlattNr > 0 Then
            If BlattNr > 999 Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "TK-25-Blattnummer", BlattNr.ToString(), "")
            Else
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "TK-25-Blattnummer", "0" & BlattNr.ToString, "")
            End If
        End If

        ' A coordinate of exactly 0 on either axis counts as missing. If ProjectPoint reports
        ' failure, both are zeroed so the Koordinaten block is left out.
        If X <> 0 AndAlso Y <> 0 Then
            If Not _App.NetObjects.Projection.ProjectPoint(X, Y, 4326, 25832) Then
                X = 0 : Y = 0
            End If
        End If

        If X <> 0 AndAlso Y <> 0 Then
            _XMLobj.WriteStartElement("Koordinaten")
            ' Double.ToString follows the current culture. Replacing the comma gives a point
            ' decimal, e.g. 512345,67 becomes 512345.67.
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "X-Koordinate", X.ToString.Replace(",", "."), "")
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "Y-Koordinate", Y.ToString.Replace(",", "."), "")
            _XMLobj.WriteEndElement()
        End If

        'Immer, auch wenn 0.... Dieses Feld muss immer angegeben werden...
        Select Case NZ(DS.Tables(0).Rows(0)("ID_LageFFHGebiet"), "0")
            ' Only the values 1, 2 and 3 write a Lage element. Any other value, including the
            ' default 0, writes none.
            Case "1"
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Lage", "1", "")
            Case "2"
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Lage", "2", "")
            Case "3"
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Lage", "3", "")
        End Select
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Lagebeschreibung", Lagebeschreibung, CStr(IIf(Me.Properties.IsTestExport, "...Lagebeschreibung...", "")))

        '
        ' 2020-04 als Kompromis kann mit der Ortskennung noch ein Text - Kommentar angehängt werden. Quasi Infotext für die Leser...
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "AenderungOrtskennungGrund", GrundAenderung, CStr(IIf(Me.Properties.IsTestExport, "...Grund für die Änderung der Ortskennung...", "")))

        'Immer
        If GroesseUG > 0 Then
            ' Sizes are written only when positive. A test export writes 0 instead, so the element
            ' still appears.
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "GroesseFlaecheUG", GroesseUG.ToString, "")
        ElseIf Me.Properties.IsTestExport Then
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "GroesseFlaecheUG", "0", "")
        End If

        If GroesseUF > 0 Then
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "GroesseFlaecheUF", GroesseUF.ToString, "")
        ElseIf Me.Properties.IsTestExport Then
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "GroesseFlaecheUF", "0", "")
        End If

        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Bemerkungen", Bemerkungen, CStr(IIf(Me.Properties.IsTestExport, "...Bemerkungen zum Ort...", "")))

        'Muss (etwas seltsam, da es zb. auch ohne Werte geht) exportiert werden, wenn ein Ort erloschen ist und in der "Beschreibung" ein anderer Ort "vererbt wird".
        'Zb. 'Im Falle e. Direkten Ersatzortes, e. Erweiterung, ... Verschmelzung von Objekten, etc....
        'siehe auch weiter oben ein Beispiel in dieser Datei!
        If OrtErloschen OrElse Me.Properties.IsTestExport Then

            ' The loss block is written for expired places and in every test export. A test export
            ' without a date uses 1900-01-01.
            If Verlustzeitpunkt IsNot Nothing Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Verlustzeitpunkt", CDate(Verlustzeitpunkt).ToString("yyyy-MM-dd"), "")
            ElseIf Me.Properties.IsTestExport Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Verlustzeitpunkt", "1900-01-01", "")
            End If

            'Korrektes XML Tag
            If Ersatzzeitpunkt IsNot Nothing Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Ersatzzeitpunkt", CDate(Ersatzzeitpunkt).ToString("yyyy-MM-dd"), "")
            ElseIf Me.Properties.IsTestExport Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Ersatzzeitpunkt", "1900-01-01", "")
            End If

            ''Laut Vorgabe  des BfN Bemerkung: <xs:element name="Ersatzflaeche" type="nachkommaleer" minOccurs="0" maxOccurs="unbounded"/>
            ' 'Angegeben werden nur die neue ID der hinzugefügten, veränderten Fläche ...
            If ErsatzflaechenList.Count > 0 Then
                ' ListeErsatzflaechen is written only with at least one entry.
                _XMLobj.WriteStartElement("ListeErsatzflaechen")
                For Each ErsatzFlaeche As String In ErsatzflaechenList
                    clsGlobalFunctions.WriteXMLElement(_XMLobj, "Ersatzflaeche", ErsatzFlaeche, "")
                Next
                _XMLobj.WriteEndElement()
            End If

            clsGlobalFunctions.WriteXMLElement(_XMLobj, "ErloschenGrund", VerlustgrundText, CStr(IIf(Me.Properties.IsTestExport, "...Verlustgrund...", "")))
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "ErloschenGrundZusatz", VerlustZusatz, CStr(IIf(Me.Properties.IsTestExport, "...Zusätzliche Infos zum Verlust...", "")))
        End If

        '
        'Alle Untersuchungsdaten des Ortes finden und die standard - Pflichtfelder exportieren, wenn die Fläche nicht erloschen ist...
        'ID_Ort	    FFHBfn_ID	Bezeichnung	    Art	        Jahr
        'EFH39027	00026-1-3	SCHÖNINGEN	    VERKATINO	2010
        'ERFN//00026-1-5    Schöningen	        LYCAALCO	2020
        If Not OrtErloschen Then
            ' Year data is written only for places that are not expired. The years come from
            ' GetJahre, the same query CheckExportData uses.
            UntersuchungsJahre = Me.GetJahre(GUID_Ort)
            If UntersuchungsJahre.Count > 0 Then
                _XMLobj.WriteStartElement("ListeJahresdaten")
                For Each UntersuchungsJahr As Integer In UntersuchungsJahre
                    r = r AndAlso Me.Add_Jahresdaten(GUID_Ort, UntersuchungsJahr)
                    If Not r Then Return False
                Next
                _XMLobj.WriteEndElement()
            End If
        End If

        ' Closes Untersuchungsflaeche. Every element opened above must already be closed at this
        ' point.
        _XMLobj.WriteEndElement()

        If DS IsNot Nothing Then
            DS.Dispose()
            DS = Nothing
        End If

        Return r

    End Function

    ''' <summary>
    ''' True when at least one non-period row (Flag_Zeitraum=0) exists for the exact species and
    ''' year in the ART, HABITAT or BEEINTRAECHTIGUNGEN group. Unlike GetJahre, species 0 does not
    ''' count here.
    ''' </summary>
    Private Function Has_Gesamtbewertungen(ByVal GUID_Ort As String, Jahr As Integer) As Boolean
        '*************************************************************************************************
        'Ermittel, ob der Ort bewertet ist; dies ist durch vorhandensein der Gesamtwerte festgelegt.
        '*************************************************************************************************

        Dim SQL As New StringBuilder

        SQL.Clear()
        SQL.Append("SELECT * FROM tblFFHBewertung ")
        SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")

        SQL.Append("ID_Art=" & Me.Properties.ID_Art & " AND Jahr=" & Jahr & " AND Flag_Zeitraum=0 AND ")
        SQL.Append("ID_KBS IN (")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen))
        SQL.Append(")")

        Dim DS As DataSet = _App.Database.GetDataset(SQL.ToString())
        If DS Is Nothing Then
            Return False
        ElseIf DS.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' True when a non-period row with ID_Mapping above 0 exists outside the seven excluded groups.
    ''' Add_Einzelbewertungen selects the same rows but without the mapping filter.
    ''' </summary>
    Private Function Has_Einzelbewertungen(ByVal GUID_Ort As String, Jahr As Integer) As Boolean
        '*************************************************************************************************
        'Ermittel, ob der Ort bewertet ist; dies ist durch vorhandensein der Einzelwerte festgelegt.
        '*************************************************************************************************

        'Standardbewertungen laut BfN:
        'ID     ID_KBS	Code_KBS    Bezeichnung_KBS	                    Beschreibung
        '482	2210	artid	    Art-/Aggregatart/Lebensraumtyp	    ID der Art
        '483	2220	begang	    Begangsdatum  	                    (Mehrere Begangsdaten sind durch , oder ; oder | voneinander zu trennen. Reihenfolge => Chronologisch )
        '484	2230	beaentra	Beeinträchtigungen und Gefährdungen	Siehe Kriterienliste
        'Gesamtbewertungen laut BfN:
        '485	2310	artpopbw	Artpopulation - Habitatqualität	    Bewertung A=Sehr gut; B=Gut; C=Mittel
        '486	2510	habqual	    Habitatqualität	                    Bewertung A=Sehr gut; B=Gut; C=Mittel
        '487	2710	beeintr	    Beeinträchtigungen und Gefährdungen	Bewertung A=Sehr gut; B=Gut; C=Mittel
        '611	9000	gesamt	    Gesamtbewertung	                    Bewertung A=Sehr gut; B=Gut; C=Mittel

        Dim SQL As New StringBuilder

        SQL.Clear()
        SQL.Append("SELECT tblFFHBewertung.*, tblFFHKBS.ID_Mapping AS ID_Mapping, tblFFHKBS.ID_DataType AS ID_DataType FROM tblFFHBewertung ")
        SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")

        SQL.Append("tblFFHBewertung.ID_Art=" & Me.Properties.ID_Art & " AND tblFFHBewertung.Jahr=" & Jahr & " AND tblFFHBewertung.Flag_Zeitraum=0 AND tblFFHKBS.ID_Mapping > 0 AND ")
        SQL.Append("tblFFHBewertung.ID_KBS NOT IN (")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Begang) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Bemerkungen) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Habitat_Flaeche))
        SQL.Append(") ORDER BY tblFFHKBS.ID_KBSGruppe, tblFFHKBS.ID_Sort")

        Dim DS As DataSet = _App.Database.GetDataset(SQL.ToString())
        If DS Is Nothing Then
            Return False
        ElseIf DS.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Both kinds of ratings are required. The detail query runs only when summary ratings exist.
    ''' </summary>
    Private Function Has_Jahresdaten(ByVal GUID_Ort As String, Jahr As Integer) As Boolean
        '*************************************************************************************************
        'Ermittel, ob der Ort Monitoring - Daten hat; dies ist durch vorhandensein der Bewertungswerte festgelegt.
        '*************************************************************************************************

        If Not Has_Gesamtbewertungen(GUID_Ort, Jahr) Then Return False
        If Not Has_Einzelbewertungen(GUID_Ort, Jahr) Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Writes one Jahresdaten element holding Kartierungsjahr, ListeKartierdatum, Habitatgroesse,
    ''' ABC_Bewertungen and ListeWerte, in that order. The helper functions called here all return
    ''' True, so r stays True.
    ''' </summary>
    Private Function Add_Jahresdaten(ByVal GUID_Ort As String, Jahr As Integer) As Boolean
        '*************************************************************************************************
        '     Feldname                DB Feldname     Exporttext
        'Jahresdaten

        ' Pflichtfeldname:                  
        '   Kartierjahr                                 'entnimmt die datei aus dem header (BfN)
        '   Berichtsperiode                             'entnimmt die datei aus dem header (BfN)

        ' Redundanzfeld (optional):
        '   Kartierdaten                                'siehe eigene prozedur
        '       Datum       tblDaten.Datum
        '   Trend je pop. / Fläche/Dez. 'optional wenn kein habitatgröße erfasst werden darf 
        '   Auto Wert           tblDaten.Bewertung (nur bei Fällen von Habitatgröße immer notwendig)
        '***                                         'entnimmt die datei aus der neuen Auswertung - tritt nur dann auf, wenn eine neue erstellt wird
        '       Wert            tblDaten.Bewertung_Manuell
        '       Grund                                   'wert kommt wohl auch aus dem auto wert heraus....

        'Trend (wenn vorhanden) je Fläche
        '   Auto-Wert           tblDaten.Bewertung ( Beispiel: exportierte XMLs USE_Arioni.xml Zeile 185 / 410 / 1288 / 1376 / 1530...)
        '   Wert                tblDaten.Bewertung_Manuell
        '   Grund               Grund_Bewertung_Manuell

        '
        'Version für die Monitorung von Arten und Lebensraumtypen

        Dim SQL As New StringBuilder
        Dim DS As DataSet

        'Je Kbs Gruppe werden die Schlüsseldaten 1=Population, 2=Habitat, 3=Beeinträchtigungen aufbereitet
        Dim Pop_Auto_ABC As Integer = 0
        Dim Pop_ABC As Integer = 0
        Dim Pop_Begruendung As String = ""
        Dim Hab_Auto_ABC As Integer = 0
        Dim Hab_ABC As Integer = 0
        Dim Hab_Begruendung As String = ""
        Dim Bee_Auto_ABC As Integer = 0
        Dim Bee_ABC As Integer = 0
        Dim Bee_Begruendung As String = ""
        Dim Ges_Auto_ABC As Integer = 0
        Dim Ges_ABC As Integer = 0
        Dim Ges_Begruendung As String = ""
        Dim r As Boolean = True


        _XMLobj.WriteStartElement("Jahresdaten")
        _XMLobj.WriteStartElement("Kartierungsjahr")
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Jahr", Jahr.ToString(), "")
        ' The period number is derived from the given year, not from Properties.Jahr.
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Berichtszeitraum", _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr).ToString(), "")
        _XMLobj.WriteEndElement()


        '
        'Je Kbs Gruppe werden die Schlüsseldaten 1=Population, 2=Habitat, 3=Beeinträchtigungen aufbereitet
        SQL.Clear()
        SQL.Append("SELECT * FROM tblFFHBewertung ")
        SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
        SQL.Append("ID_Art=" & Me.Properties.ID_Art & " AND Jahr=" & Jahr & " AND Flag_Zeitraum=0 AND ")
        SQL.Append("ID_KBS IN (")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Jahr))
        SQL.Append(")")

        ' The query has no ORDER BY. When a group has several rows, the last one read sets the
        ' values. The TOPSZENARIA group supplies the Gesamt values.
        DS = _App.Database.GetDataset(SQL.ToString())
        If DS.Tables(0).Rows.Count > 0 Then
            For Each Row As DataRow In DS.Tables(0).Rows
                If NZ(Row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) Then
                    Pop_Auto_ABC = CInt(NZ(Row("Bewertung"), 0))
                    Pop_ABC = CInt(NZ(Row("Bewertung_Gutachterlich"), 0))
                    Pop_Begruendung = CStr(NZ(Row("Gutachterlich_Begruendung"), ""))
                End If
                If NZ(Row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) Then
                    Hab_Auto_ABC = CInt(NZ(Row("Bewertung"), 0))
                    Hab_ABC = CInt(NZ(Row("Bewertung_Gutachterlich"), 0))
                    Hab_Begruendung = CStr(NZ(Row("Gutachterlich_Begruendung"), ""))
                End If
                If NZ(Row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) Then
                    Bee_Auto_ABC = CInt(NZ(Row("Bewertung"), 0))
                    Bee_ABC = CInt(NZ(Row("Bewertung_Gutachterlich"), 0))
                    Bee_Begruendung = CStr(NZ(Row("Gutachterlich_Begruendung"), ""))
                End If
                If NZ(Row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) Then
                    Ges_Auto_ABC = CInt(NZ(Row("Bewertung"), 0))
                    Ges_ABC = CInt(NZ(Row("Bewertung_Gutachterlich"), 0))
                    Ges_Begruendung = CStr(NZ(Row("Gutachterlich_Begruendung"), ""))
                End If
            Next
        End If


        '
        'Kartierdaten (Kartierdatum) ausgeben
        If r Then r = r AndAlso Add_Kartierdaten(GUID_Ort, Jahr)

        '
        '
        'Habitatgröße ausgeben
        If r Then r = r AndAlso Add_HabitatGroesse(GUID_Ort, Jahr)

        '
        'Als erstes die Gesamtbewertungen eintragen
        'Wenn die Gutachterliphe Bewertung != Automatische Bewertung ist, so wird die Gutachterliche Bewertung exportiert,
        'ansonsten die Automatische, die gutachterliche steht dann als Zusatzinfo bereit..
        _XMLobj.WriteStartElement("ABC_Bewertungen")

        '
        'Population
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Pop_ABC_Auto", _App.NetObjects.Functions.GetFFHBewertungText(Pop_Auto_ABC), "")
        ' A manual rating is written with its reason only when it is above 0 and differs from the
        ' automatic one. Example: auto 2 and manual 3 writes both plus the reason. A manual 0, or
        ' a manual value equal to the automatic one, writes only the automatic value. The Auto
        ' element is always written, also as 0 when no row was found.
        If Pop_Auto_ABC <> Pop_ABC Then
            If Pop_ABC > 0 Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Pop_ABC", _App.NetObjects.Functions.GetFFHBewertungText(Pop_ABC), "")
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Pop_ABC_Grund", Pop_Begruendung, "")
            End If
        End If

        '
        'Habitat
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Habitat_ABC_Auto", _App.NetObjects.Functions.GetFFHBewertungText(Hab_Auto_ABC), "")
        If Hab_Auto_ABC <> Hab_ABC Then
            If Hab_ABC > 0 Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Habitat_ABC", _App.NetObjects.Functions.GetFFHBewertungText(Hab_ABC), "")
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Habitat_ABC_Grund", Hab_Begruendung, "")
            End If
        End If

        '
        'Beeinträchtigungen
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Beeintraechtigungen_ABC_Auto", _App.NetObjects.Functions.GetFFHBewertungText(Bee_Auto_ABC), "")
        If Bee_Auto_ABC <> Bee_ABC Then
            If Bee_ABC > 0 Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Beeintraechtigungen_ABC", _App.NetObjects.Functions.GetFFHBewertungText(Bee_ABC), "")
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Beeintraechtigungen_ABC_Grund", Bee_Begruendung, "")
            End If
        End If

        '
        'Gesamtwert
        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Gesamt_ABC_Auto", _App.NetObjects.Functions.GetFFHBewertungText(Ges_Auto_ABC), "")
        If Ges_Auto_ABC <> Ges_ABC Then
            If Ges_ABC > 0 Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Gesamt_ABC", _App.NetObjects.Functions.GetFFHBewertungText(Ges_ABC), "")
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Gesamt_ABC_Grund", Ges_Begruendung, "")
            End If
        End If

        _XMLobj.WriteEndElement()


        '
        'Dann die einzelnen Bewertungen eintragen
        If r Then r = r AndAlso Add_Einzelbewertungen(GUID_Ort, Jahr)

        _XMLobj.WriteEndElement()

        Return r

    End Function

    ''' <summary>
    ''' Reads the first row of the GUTACHT_KARTIEREINHEIT group for place, species and year.
    ''' Wert_Double is preferred when positive, otherwise Wert_Long. Example: Double 0 and Long 350
    ''' writes 350. A Double of 1.5 printed as 1,5 by a comma-decimal culture is written as 1.5.
    ''' Always returns True.
    ''' </summary>
    Private Function Add_HabitatGroesse(ByVal GUID_Ort As String, Jahr As Integer) As Boolean
        '*************************************************************************************************
        'Die Habitatgroesse wird hier ausgegeben
        'Innerhalb des XML Daturms wird der Cursor verwendet
        '*************************************************************************************************

        Dim SQL As New StringBuilder
        Dim DS As DataSet
        Dim Groesse As Double = 0

        SQL.Clear()
        SQL.Append("SELECT Wert_Long AS Groesse_Long, Wert_Double AS Groesse_Double FROM tblFFHBewertung ")
        SQL.Append("WHERE GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
        SQL.Append("ID_KBS=" & _App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Habitat_Flaeche) & " AND ")
        SQL.Append("ID_Art=" & Me.Properties.ID_Art & " AND Jahr=" & Jahr)

        DS = _App.Database.GetDataset(SQL.ToString())

        If DS.Tables(0).Rows.Count > 0 Then
            If Groesse = 0 AndAlso clsGlobalFunctions.DBValueToDouble(DS.Tables(0).Rows(0)("Groesse_Double")) > 0 Then
                Groesse = clsGlobalFunctions.DBValueToDouble(DS.Tables(0).Rows(0)("Groesse_Double"))
            End If
            If Groesse = 0 AndAlso clsGlobalFunctions.DBValueToInteger(DS.Tables(0).Rows(0)("Groesse_Long")) > 0 Then
                Groesse = clsGlobalFunctions.DBValueToInteger(DS.Tables(0).Rows(0)("Groesse_Long"))
            End If
        End If

        ' Without a positive size, the element is written only in a test export, as 0.
        If Groesse > 0 Then
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "Habitatgroesse", Groesse.ToString.Replace(",", "."), "")
        Else
            If Me.Properties.IsTestExport Then
                clsGlobalFunctions.WriteXMLElement(_XMLobj, "Habitatgroesse", "0", "")
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Collects the mapping dates of the year from three sources and writes each once, in ascending
    ''' order. ListeKartierdatum is always written, empty when no date was found. Always returns
    ''' True.
    ''' </summary>
    Private Function Add_Kartierdaten(ByVal GUID_Ort As String, Jahr As Integer) As Boolean
        '*************************************************************************************************
        'Die bewerteten objekte als autowert, ggf. überschriebener ABC Wert ohne begründung für pop., habitat und beeinträchtigungen 
        'je Fläche angeben (ggf. kann das nur ein g.ABC werden, wenn vorhanden)wie folgt:
        'Feldname                 DB Feldname
        'ListeWertTrends(optional)
        'Trend                       tblDaten.Datum 
        '        <xs:element name="ListeKartierdatum" type="Kartierdatum" minOccurs="0" >
        '    <xs:element name="Kartierdatum" type="Kartierdatum">
        '    <xs:complexType name="Kartierdatum">
        ' Feldname                         DB Feldname     Exporttext
        ' Datum                                              tblDaten.Datum??? 
        '       Ist die Summe der Datumswerte empfangener Daten??? (Zahlen im Text)
        ''       Wie sind die Werte in welchem Format einzutragen? Voller Monat und Jahr?
        '   Berichtszeitraum                                                  'entnimmt die datei aus dem header (BfN)
        '*************************************************************************************************

        Dim SQL As New StringBuilder
        Dim DS As DataSet
        ' Keys are yyyy-MM-dd strings, so the SortedList orders them chronologically and holds
        ' each day once. Add throws on an existing key, which is why every source checks
        ' ContainsKey first.
        Dim SortDates As New SortedList(Of String, String)

        '
        'Zuerst das Feld  tblFFHBewertung.Wert_String (Fall Moorwiese / Moorkartierdatum). BfNId = 00026-2-3
        SQL.Clear()
        SQL.Append("SELECT DISTINCT(Wert_String) AS Begang FROM tblFFHBewertung ")
        SQL.Append("WHERE GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
        SQL.Append("ID_KBS=" & _App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Begang) & " AND ")
        SQL.Append("ID_Art=" & Me.Properties.ID_Art & " AND Jahr=" & Jahr)
        DS = _App.Database.GetDataset(SQL.ToString())

        If DS.Tables(0).Rows.Count > 0 Then
            ' Only the first row of the ZEIT group is read. If the whole text is a date in the
            ' year, it is taken. Otherwise the text is split at comma, semicolon or bar, and each
            ' date of the year is taken. Example for 2020 under a culture that reads dd.MM.yyyy:
            ' "12.05.2020; 03.06.2020|x" gives 2020-05-12 and 2020-06-03. A text that is no date
            ' and has no separator yields nothing.
            Dim dd As String = NZ(DS.Tables(0).Rows(0)("Begang"), "").ToString.Trim()

            If IsDate(dd) Then
                If CDate(dd).Year = Jahr Then
                    SortDates.Add(CDate(dd).ToString("yyyy-MM-dd"), CDate(dd).ToString("yyyy-MM-dd"))
                End If
            Else
                dd = dd.Replace(",", "|")
                dd = dd.Replace(";", "|")
                If dd.Contains("|") Then
                    Dim arr As String() = dd.Split("|"c)
                    For Each item As String In arr
                        If item.Trim = "" Then Continue For
                        If Not IsDate(item.Trim) Then Continue For
                        If SortDates.ContainsKey(CDate(item.Trim).ToString("yyyy-MM-dd")) Then Continue For
                        If Not CDate(item.Trim).Year = Jahr Then Continue For

                        SortDates.Add(CDate(item.Trim).ToString("yyyy-MM-dd"), CDate(item.Trim).ToString("yyyy-MM-dd"))
                    Next
                End If
            End If
        End If


        '
        'tblDaten.Datum bei Kartiervorhaben
        SQL.Clear()
        SQL.Append("SELECT DISTINCT(tblDaten.Datum) AS Datum FROM tblDaten ")
        SQL.Append("INNER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
        ' Dates of the place and of its direct children count. The query limits them to the year
        ' and to records whose ID_Art, ID_Art_Negativnachweis or ID_Art_NichtKartiert is the
        ' species.
        SQL.Append("WHERE (tblGeometrie.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR " &
                         "tblGeometrie.GUID_Parent=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") AND ")
        SQL.Append("(ID_Art=" & Me.Properties.ID_Art & " OR ID_Art_Negativnachweis=" & Me.Properties.ID_Art & " OR ID_Art_NichtKartiert=" & Me.Properties.ID_Art & ") AND Jahr=" & Jahr & " ")
        SQL.Append("ORDER BY Datum")
        DS = _App.Database.GetDataset(SQL.ToString())
        If DS.Tables(0).Rows.Count > 0 Then
            For Each R As DataRow In DS.Tables(0).Rows

                If IsDate(NZ(R("Datum"), "")) Then
                    'Daten vorhanden, aber der Schlüssel a.d. Nachstellen ist schon vorhanden...
                    If SortDates.ContainsKey(CDate(NZ(R("Datum"), "")).ToString("yyyy-MM-dd")) Then
                        Continue For
                    End If

                    SortDates.Add(CDate(NZ(R("Datum"), "")).ToString("yyyy-MM-dd"), CDate(NZ(R("Datum"), "")).ToString("yyyy-MM-dd"))
                End If
            Next
        End If

        '
        'tblGeometrieTimeLine.Datum bei Ortsdaten
        SQL.Clear()
        ' Timeline entries of type 860 for the place and its direct children. This query has no
        ' year filter, so the year is checked in code below.
        SQL.Append("SELECT DISTINCT(tblGeometrieTimeLine.Datum) AS Datum FROM tblGeometrieTimeLine ")
        SQL.Append("INNER JOIN tblGeometrie ON tblGeometrieTimeLine.GUID_Ort=tblGeometrie.GUID_Ort ")
        SQL.Append("WHERE (tblGeometrie.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR " &
                         "tblGeometrie.GUID_Parent=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") AND ")
        SQL.Append("ID_TimeLineTyp=860 ")
        SQL.Append("ORDER BY Datum")

        DS = _App.Database.GetDataset(SQL.ToString())
        If DS.Tables(0).Rows.Count > 0 Then
            For Each R As DataRow In DS.Tables(0).Rows

                If IsDate(NZ(R("Datum"), "")) Then
                    'Daten vorhanden, aber der Schlüssel a.d. Nachstellen ist schon vorhanden...
                    If SortDates.ContainsKey(CDate(NZ(R("Datum"), "")).ToString("yyyy-MM-dd")) Then
                        Continue For
                    End If

                    'Nur Daten des Untersuchungsjahres
                    If Not CDate(NZ(R("Datum"), "")).Year = Jahr Then
                        Continue For
                    End If

                    SortDates.Add(CDate(NZ(R("Datum"), "")).ToString("yyyy-MM-dd"), CDate(NZ(R("Datum"), "")).ToString("yyyy-MM-dd"))
                End If
            Next
        End If

        _XMLobj.WriteStartElement("ListeKartierdatum")

        For Each Zeit As String In SortDates.Keys
            _XMLobj.WriteStartElement("Kartierdatum")
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "Datum", Zeit, "")
            ' Each Kartierdatum repeats the period number of the year.
            clsGlobalFunctions.WriteXMLElement(_XMLobj, "Berichtszeitraum", _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr).ToString(), "")
            _XMLobj.WriteEndElement()
        Next

        _XMLobj.WriteEndElement()

        Return True

    End Function

    ''' <summary>
    ''' Writes one Werte element per ID_Mapping for the place, species and year, from rows outside
    ''' the seven excluded groups. With no rows, nothing is written, not even ListeWerte, and True
    ''' is returned.
    ''' </summary>
    Private Function Add_Einzelbewertungen(ByVal GUID_Ort As String, Jahr As Integer) As Boolean
        '*************************************************************************************************
        'Ausgeben der Wertdaten, die als Bewertungen ausgegeben werden müssen.
        'speziell PopEinheiten, Habitatdetailberichte, Teilbewertungen.
        '*************************************************************************************************

        'Standardbewertungen laut BfN:
        'ID     ID_KBS	Code_KBS    Bezeichnung_KBS	                    Beschreibung
        '482	2210	artid	    Art-/Aggregatart/Lebensraumtyp	    ID der Art
        '483	2220	begang	    Begangsdatum  	                    (Mehrere Begangsdaten sind durch , oder ; oder | voneinander zu trennen. Reihenfolge => Chronologisch )
        '484	2230	beaentra	Beeinträchtigungen und Gefährdungen	Siehe Kriterienliste
        'Gesamtbewertungen laut BfN:
        '485	2310	artpopbw	Artpopulation - Habitatqualität	    Bewertung A=Sehr gut; B=Gut; C=Mittel
        '486	2510	habqual	    Habitatqualität	                    Bewertung A=Sehr gut; B=Gut; C=Mittel
        '487	2710	beeintr	    Beeinträchtigungen und Gefährdungen	Bewertung A=Sehr gut; B=Gut; C=Mittel
        '611	9000	gesamt	    Gesamtbewertung	                    Bewertung A=Sehr gut; B=Gut; C=Mittel

        Dim SQL As New StringBuilder
        Dim DS As DataSet
        Dim Group_ABC_Aut, Group_ABC_Man As Integer
        Dim Group_Grund As String
        Dim Mapping As Integer = 0
        Dim Wert As String
        Dim Bemerkung As String = ""
        Dim ImportMappinglist As New List(Of Integer)

        SQL.Clear()
        SQL.Append("SELECT tblFFHBewertung.*, tblFFHKBS.ID_Mapping AS ID_Mapping, tblFFHKBS.ID_DataType AS ID_DataType, tblFFHKBS.Flag_Begruendung AS Flag_Begruendung FROM tblFFHBewertung ")
        SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
        SQL.Append("tblFFHBewertung.ID_Art=" & Me.Properties.ID_Art & " AND tblFFHBewertung.Jahr=" & Jahr & " AND tblFFHBewertung.Flag_Zeitraum=0 AND ")
        SQL.Append("tblFFHBewertung.ID_KBS NOT IN (")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Begang) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Bemerkungen) & ",")
        SQL.Append(_App.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Zusatzinfo_Habitat_Flaeche))
        SQL.Append(") ORDER BY tblFFHKBS.ID_KBSGruppe, tblFFHKBS.ID_Sort")

        DS = _App.Database.GetDataset(SQL.ToString())
        If DS.Tables(0).Rows.Count = 0 Then
            Return True
        End If

        _XMLobj.WriteStartElement("ListeWerte")

        If DS.Tables(0).Rows.Count > 0 Then
            For Each R As DataRow In DS.Tables(0).Rows

                Group_ABC_Man = CInt(NZ(R("Bewertung_Gutachterlich"), 0))
                Group_ABC_Aut = CInt(NZ(R("Bewertung"), 0))
                Group_Grund = CStr(NZ(R("Gutachterlich_Begruendung"), ""))
                Bemerkung = CStr(NZ(R("Wert"), ""))
                Mapping = CInt(NZ(R("ID_Mapping"), 0))

                ' A missing manual rating falls back to the automatic one, so no Wert element is
                ' written for that row.
                If Group_ABC_Man = 0 Then Group_ABC_Man = Group_ABC_Aut

                ' Rows with mapping 0 write nothing and are not added to ImportMappinglist.
                If Mapping = 0 Then
                    'Sollte sich nicht ereignen
                Else
                    ' The data type picks the value column. Text and choice types read Wert_String,
                    ' double and percent types read Wert_Double, and integer types read Wert_Long.
                    ' Other types give an empty value.
                    Select Case CType(CInt(NZ(R("ID_DataType"), 0)), BaseClasses.clsEnums.eFFHDataType)
                        Case BaseClasses.clsEnums.eFFHDataType.DT_Text, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_Wert_Optional,
                            BaseClasses.clsEnums.eFFHDataType.DT_Auswahl, BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo To BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo_TG

                            Wert = CStr(NZ(R("Wert_String"), ""))

                        Case BaseClasses.clsEnums.eFFHDataType.DT_Double, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_Wert_Optional,
                            BaseClasses.clsEnums.eFFHDataType.DT_Prozent, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_Wert_Optional,
                            BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo_Double To BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_TG

                            Wert = CStr(NZ(R("Wert_Double"), ""))

                        Case BaseClasses.clsEnums.eFFHDataType.DT_Integer, BaseClasses.clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Integer_Wert_Optional,
                            BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo_Integer To BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_TG

                            Wert = CStr(NZ(R("Wert_Long"), ""))

                        ' set aside: eFFHDataType declares no long/coordinate/remark kinds (another version): Case paraTypKartiercode, paraTypLange, paraTypExtension_Long, paraTypXY, paraTypEinzelZahl, AutoFieldBewertung_Long: Wert = Wert_Long
                        ' set aside: Case paraTypeBemerkung: Wert = Wert_String when Flag_Begruendung, else ""
                        Case Else
                            Wert = ""
                    End Select

                    ' Only the first row per ID_Mapping is written, in the ORDER BY sequence of
                    ' KBS group and sort order. Later rows with the same mapping are skipped.
                    If ImportMappinglist.Contains(CInt(NZ(R("ID_Mapping"), 0))) Then
                        'Bei offsichtlichen Fehlern der Beschriftung können doppelte Timelines vorhanden sein - Mehrfachimport ergibt kein Ergebnis...
                        'Daher soll die zweite Version einfach ignoriert werden... Die Daten sind exakt doppelt...
                        Continue For
                    End If

                    _XMLobj.WriteStartElement("Werte")
                    clsGlobalFunctions.WriteXMLElement(_XMLobj, "ParamID", CStr(NZ(R("ID_Mapping"), "")), "")
                    clsGlobalFunctions.WriteXMLElement(_XMLobj, "ParamWert", Wert, "")
                    clsGlobalFunctions.WriteXMLElement(_XMLobj, "AutoWert", _App.NetObjects.Functions.GetFFHBewertungText(Group_ABC_Aut), "")

                    'Der Manuelle Wert muss geschrieben werden, auch wenn nur der Auto - Wert bewertungen durchgeführt hat.
                    'Dann wäre auch der Grund zu schreiben, derzeit ist der Grund nur dann vorhanden, wenn auch der Manuelle wert gesrt wurde
                    If Group_ABC_Man <> Group_ABC_Aut AndAlso Group_ABC_Man > 0 Then
                        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Wert", _App.NetObjects.Functions.GetFFHBewertungText(Group_ABC_Man), "")
                        clsGlobalFunctions.WriteXMLElement(_XMLobj, "Grund", Group_Grund, "")
                    End If
                    ' Bemerkung carries the column Wert, not the typed value chosen above.
                    clsGlobalFunctions.WriteXMLElement(_XMLobj, "Bemerkung", Bemerkung, "")

                    _XMLobj.WriteEndElement()

                    ImportMappinglist.Add(CInt(NZ(R("ID_Mapping"), 0)))

                End If
            Next
        End If

        _XMLobj.WriteEndElement()

        Return True

    End Function


#End Region

End Class
