' Queries the EOL web API with HTTP GET and turns the JSON replies, received as XmlDocument
' through Application.NetObjects.RESTFunctions, into lists and maps keyed by scientific name.
' Every public function follows the same path: it builds a request URL and retries the call up to
' five times while pumping window messages. On failure it returns an empty or partly filled
' result; otherwise it walks the XML nodes and skips entries with non-numeric IDs, empty names or
' duplicate keys. SearchTaxons pages through search results, GetTaxonConcepts and GetParentTaxa
' read one reply each, and GetChildTaxa sends one extra request per child while showing a
' cancellable progress window. The only shared state is the Application object given to the
' constructor.
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsREST_EOL

#Region "Public Structures and Classes"
    ''' <summary>
    ''' Result row of SearchTaxons: TaxonID holds the search hit's id, and Autor stays empty when no
    ''' author could be split off the title.
    ''' </summary>
    Public Structure udtTaxonData
        Dim Art_Wissenschaftlich As String
        Dim Autor As String
        Dim TaxonID As Integer
    End Structure
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Supplies the REST helper, the main window that owns the progress form, and the title used in
    ''' message boxes. It must be set before any function runs, since each one dereferences it.
    ''' </summary>
    Public Property Application As clsApplication
#End Region

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

#Region "Public Functions"
    ''' <summary>
    ''' Sucht nach Taxa unter Verwendung des angegebenen Suchdeklarationstextes
    ''' </summary>
    ''' <param name="TaxonName">Taxanname, nach dem gesucht werden soll.</param>
    ''' <param name="OnlyWithAutor">Es werden nur Einträge gesucht, für die eine Autorenangabe existiert.</param>
    ''' <returns>Liste mit gefundenen Einträgen.</returns>
    Public Function SearchTaxons(ByVal TaxonName As String, ByVal OnlyWithAutor As Boolean) As List(Of udtTaxonData)
        Dim xmlReturn As Xml.XmlDocument = Nothing
        Dim strRequest As String
        Dim intAnzahl As String = ""
        Dim intErgebnisse As Integer
        Dim intSeitenNummer As Integer
        Dim intErrorCounter As Integer = 0
        Dim xmlErgebnis As Xml.XmlNodeList
        Dim IDString As String
        Dim strName As String
        Dim strAutor As String
        Dim strPreferredName As String
        Dim strNames() As String
        Dim lstTaxonData As New List(Of udtTaxonData)
        Dim udtTaxon As udtTaxonData
        Dim bEOLTaxonIDAlreadyGot As Boolean

        ' Page 1 is requested first; later page URLs are built from intSeitenNummer.
        intSeitenNummer = 1
        intErgebnisse = 0
        bEOLTaxonIDAlreadyGot = False

        strRequest = "https://eol.org/api/search/1.0.json?q=" & TaxonName & "&page=1"
        ' Each failed call raises the counter and pumps pending window messages, and the fifth
        ' failure returns the still empty list. A call that does not throw leaves through Exit Do,
        ' even if it returned Nothing.
        Do
            Try
                xmlReturn = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(strRequest, "GET", "", 60000, "application/json", Nothing)
            Catch ex As Exception
                System.Windows.Forms.Application.DoEvents()
                intErrorCounter += 1
                If intErrorCounter > 4 Then
                    Return lstTaxonData
                End If
                Continue Do
            End Try
            Exit Do
        Loop
        If xmlReturn Is Nothing Then
            Return lstTaxonData
        End If
        ' A reply without a totalResults node, a non-numeric count or a count of zero ends the
        ' search with an empty list before any hit is read.
        If xmlReturn.SelectSingleNode("root/totalResults") Is Nothing Then
            Return lstTaxonData
        End If
        intAnzahl = NZ(xmlReturn.SelectSingleNode("root/totalResults").InnerXml, "")

        If Not IsNumber(intAnzahl.Trim) Then Return lstTaxonData
        intErgebnisse = CInt(intAnzahl.Trim)
        If intErgebnisse = 0 Then Return lstTaxonData
        xmlErgebnis = xmlReturn.SelectNodes("root/results")

        ' Paging stops when a page has no results nodes or the reply for the next page is Nothing.
        ' totalResults only serves as a non-zero guard, not as a page limit.
        Do Until xmlErgebnis.Count = 0
            For Each xmlElement As Xml.XmlNode In xmlErgebnis
                ' Hits with a non-numeric id or an empty title are dropped, because TaxonID must
                ' convert with CInt and the title is the key for duplicate checks.
                IDString = NZ(xmlElement.SelectSingleNode("id").InnerText, "").Trim
                If Not IsNumber(IDString) Then
                    Continue For
                End If
                strName = NZ(xmlElement.SelectSingleNode("title").InnerText, "").Trim
                If strName = "" Then
                    Continue For
                End If
                ' The author comes from the semicolon-separated content field: the first part that
                ' still has text after the title is removed becomes the author. Example: title
                ' "Quercus robur" and content "Quercus robur; Quercus robur L." give "" for the
                ' first part and "L." for the second, so Autor is "L.".
                strAutor = ""
                strPreferredName = NZ(xmlElement.SelectSingleNode("content").InnerText, "").Trim
                If strPreferredName <> "" Then
                    strNames = strPreferredName.Split(";"c)
                    For Each strBuffer As String In strNames
                        If strBuffer.Trim = "" Then Continue For
                        ' Parts that hold only the title, plus spaces, carry no author and are
                        ' skipped.
                        If strBuffer.Replace(strName, "").Trim = "" Then Continue For
                        strAutor = strBuffer.Replace(strName, "").Trim
                        Exit For
                    Next strBuffer
                End If
                ' With OnlyWithAutor set, hits without an author part are dropped entirely rather
                ' than returned with an empty author.
                If OnlyWithAutor = True Then
                    If strAutor.Trim = "" Then
                        Continue For
                    End If
                End If

                ' Duplicates are found by a trimmed, case-insensitive comparison of the title
                ' against every entry already kept, so the first hit for a name wins across all
                ' pages.
                bEOLTaxonIDAlreadyGot = False
                For Each udtExisting As udtTaxonData In lstTaxonData
                    If udtExisting.Art_Wissenschaftlich.Trim.ToUpper = strName.Trim.ToUpper Then
                        bEOLTaxonIDAlreadyGot = True
                        Exit For
                    End If
                Next udtExisting

                If bEOLTaxonIDAlreadyGot = True Then Continue For

                udtTaxon = New udtTaxonData
                udtTaxon.Art_Wissenschaftlich = strName
                udtTaxon.TaxonID = CInt(IDString)
                udtTaxon.Autor = strAutor

                lstTaxonData.Add(udtTaxon)

            Next xmlElement

            ' The error counter is reset so each page gets its own five attempts.
            intSeitenNummer += 1
            strRequest = "https://eol.org/api/search/1.0.json?q=" & TaxonName & "&page=" & intSeitenNummer
            intErrorCounter = 0
            Do
                Try
                    xmlReturn = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(strRequest, "GET", "", 60000, "application/json", Nothing)
                Catch ex As Exception
                    System.Windows.Forms.Application.DoEvents()
                    intErrorCounter += 1
                    ' Running out of retries on a later page returns the hits gathered from
                    ' earlier pages, not an empty list.
                    If intErrorCounter > 4 Then
                        Return lstTaxonData
                    End If
                    Continue Do
                End Try
                Exit Do
            Loop
            If xmlReturn Is Nothing Then
                Exit Do
            End If
            xmlErgebnis = xmlReturn.SelectNodes("root/results")
        Loop

        Return lstTaxonData

    End Function

    ''' <summary>
    ''' Returns the taxon concepts on the taxon's page, mapped from their nameAccordingTo source to
    ''' the concept identifier and sorted by source name. The request asks for taxonomy only, with
    ''' all media counts set to zero.
    ''' </summary>
    Public Function GetTaxonConcepts(ByVal TaxonID As Integer) As SortedList(Of String, Integer)
        Dim xmlReturn As Xml.XmlDocument = Nothing
        Dim strRequest As String
        Dim intErrorCounter As Integer = 0
        Dim ConceptList As New SortedList(Of String, Integer)
        Dim xmlErgebnis As Xml.XmlNodeList
        Dim IDString As String
        Dim strAuthor As String

        strRequest = "https://eol.org/api/pages/1.0/" & TaxonID & ".json?details=false&taxonomy=true&common_names=false&details=false&images_per_page=0&videos_per_page=0&sounds_per_page=0&maps_per_page=0&texts_per_page=0&language=de"
        ' Same five-attempt retry as in SearchTaxons; exhausted retries or a Nothing reply yield
        ' an empty list.
        Do
            Try
                xmlReturn = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(strRequest, "GET", "", 60000, "application/json", Nothing)
            Catch ex As Exception
                System.Windows.Forms.Application.DoEvents()
                intErrorCounter += 1
                If intErrorCounter > 4 Then
                    Return ConceptList
                End If
                Continue Do
            End Try
            Exit Do
        Loop
        If xmlReturn Is Nothing Then
            Return ConceptList
        End If
        xmlErgebnis = xmlReturn.SelectNodes("taxonConcept/taxonConcepts")
        ' Concepts with a non-numeric identifier or no source are skipped. When several concepts
        ' share a source, only the first one's identifier is kept.
        For Each xmlElement As Xml.XmlNode In xmlErgebnis
            IDString = NZ(xmlElement.SelectSingleNode("identifier").InnerText, "").Trim
            If Not IsNumber(IDString) Then
                Continue For
            End If
            strAuthor = NZ(xmlElement.SelectSingleNode("nameAccordingTo").InnerText, "").Trim
            If strAuthor = "" Then
                Continue For
            End If
            If ConceptList.ContainsKey(strAuthor) = True Then
                Continue For
            End If
            ConceptList.Add(strAuthor, CInt(IDString))
        Next xmlElement
        Return ConceptList

    End Function

    ''' <summary>
    ''' Reads the ancestors of a hierarchy entry and maps each ancestor's trimmed scientific name to
    ''' a numeric rank code from the table below. Rank names are compared case-insensitively.
    ''' </summary>
    Public Function GetParentTaxa(ByVal TaxonID As Integer) As Dictionary(Of String, Integer)
        Dim xmlReturn As Xml.XmlDocument = Nothing
        Dim strRequest As String
        Dim TaxaList As New Dictionary(Of String, Integer)
        Dim xmlErgebnis As Xml.XmlNodeList
        Dim strRank As String
        Dim strTaxon As String
        Dim intrank As Integer = 0
        Dim intErrorCounter As Integer = 0

        strRequest = "https://eol.org/api/hierarchy_entries/" & TaxonID & ".json"
        Do
            Try
                xmlReturn = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(strRequest, "GET", "", 60000, "application/json", Nothing)
            Catch ex As Exception
                System.Windows.Forms.Application.DoEvents()
                intErrorCounter += 1
                If intErrorCounter > 4 Then
                    Return TaxaList
                End If
                Continue Do
            End Try
            Exit Do
        Loop
        If xmlReturn Is Nothing Then
            Return TaxaList
        End If
        xmlErgebnis = xmlReturn.SelectNodes("root/ancestors")
        For Each xmlElement As Xml.XmlNode In xmlErgebnis
            strRank = NZ(xmlElement.SelectSingleNode("taxonRank").InnerText, "").Trim
            strTaxon = NZ(xmlElement.SelectSingleNode("scientificName").InnerText, "").Trim
            ' Codes grow from coarser to finer ranks, for example phylum 30, class 50, order 60,
            ' family 80, genus 120, subgenus 130, species 140, subspecies 150 and forma 165. A
            ' rank that is not listed, or an empty rank, maps to 0.
            Select Case strRank.Trim.ToLower
                Case "sectio".ToLower
                    intrank = 132
                Case "subsection".ToLower
                    intrank = 133
                Case "species".ToLower
                    intrank = 140
                Case "hybrid".ToLower
                    intrank = 145
                Case "subspecies".ToLower
                    intrank = 150
                Case "forma".ToLower
                    intrank = 165
                Case "subgenus".ToLower
                    intrank = 130
                Case "genus".ToLower
                    intrank = 120
                Case "subtribus".ToLower
                    intrank = 110
                Case "tribus".ToLower
                    intrank = 100
                Case "subfamily".ToLower
                    intrank = 90
                Case "family".ToLower
                    intrank = 80
                Case "superfamily".ToLower
                    intrank = 70
                Case "suborder".ToLower
                    intrank = 65
                Case "order".ToLower
                    intrank = 60
                Case "subclass".ToLower
                    intrank = 55
                Case "class".ToLower
                    intrank = 50
                Case "subphylum".ToLower
                    intrank = 40
                Case "phylum".ToLower
                    intrank = 30
                Case Else
                    intrank = 0
            End Select
            ' A name that occurs twice keeps the rank code of its first occurrence; an empty name
            ' is stored once under the empty key.
            If TaxaList.ContainsKey(strTaxon.Trim) = True Then
                Continue For
            Else
                TaxaList.Add(strTaxon.Trim, intrank)
            End If
        Next xmlElement
        Return TaxaList
    End Function

    ''' <summary>
    ''' Reads the children of a hierarchy entry and loads each child's taxon page to fill in its
    ''' author and preferred German name. Results are keyed by the child's scientific name as given
    ''' in the children list.
    ''' </summary>
    Public Function GetChildTaxa(ByVal TaxonID As Integer) As SortedList(Of String, clsREST_EOL_DataItem)
        Dim xmlReturn As Xml.XmlDocument = Nothing
        Dim strRequest As String
        Dim intErrorCounter As Integer = 0
        Dim ConceptList As New SortedList(Of String, clsREST_EOL_DataItem)
        Dim xmlErgebnis As Xml.XmlNodeList
        Dim IDString As String
        Dim ConceptIDString As String
        Dim strName As String
        Dim strBuffer As String
        Dim eolChild As clsREST_EOL_DataItem
        Dim xmlReturn_Concepts As Xml.XmlDocument

        strRequest = "https://eol.org/api/hierarchy_entries/" & TaxonID & ".json"
        Do
            Try
                xmlReturn = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(strRequest, "GET", "", 60000, "application/json", Nothing)
            Catch ex As Exception
                System.Windows.Forms.Application.DoEvents()
                intErrorCounter += 1
                If intErrorCounter > 4 Then
                    Return ConceptList
                End If
                Continue Do
            End Try
            Exit Do
        Loop
        If xmlReturn Is Nothing Then
            Return ConceptList
        End If
        xmlErgebnis = xmlReturn.SelectNodes("root/children")

        'Fortschrittsanzeige
        Dim frmProgress As New NORNERIO.Standard.Components.Forms.frmProgress(False)
        ' The bar runs from 0 to the number of child nodes and advances one step only for each
        ' child that is added, so skipped children leave it short of the maximum.
        With frmProgress
            .MinValue = 0
            .MaxValue = xmlErgebnis.Count
            .Value = 0
            .Increment = 1
            .AllowCancel = True
            .InfoText = "Zugehörige Taxa werden abgefragt... Bitte warten..."
            .Show(Application.System.MainWindow)
        End With

        ' Finally closes and disposes the progress window whether the loop ends normally, is
        ' cancelled or throws.
        Try
        For Each xmlElement As Xml.XmlNode In xmlErgebnis
            ' Cancel only takes effect after the user confirms; answering No clears the flag, and
            ' the current child is processed as usual.
            If frmProgress.IsCancelClicked = True Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Exit For
                Else
                    frmProgress.IsCancelClicked = False
                End If
            End If

            ' A child needs a numeric taxonConceptID, a numeric taxonID and a non-empty name.
            ' Names already seen are skipped before any request is made for them.
            ConceptIDString = NZ(xmlElement.SelectSingleNode("taxonConceptID").InnerText, "").Trim
            If Not IsNumber(ConceptIDString) Then
                Continue For
            End If
            IDString = NZ(xmlElement.SelectSingleNode("taxonID").InnerText, "").Trim
            If Not IsNumber(IDString) Then
                Continue For
            End If
            strName = NZ(xmlElement.SelectSingleNode("scientificName").InnerText, "").Trim
            If strName = "" Then
                Continue For
            End If
            If ConceptList.ContainsKey(strName) = True Then
                Continue For
            End If
            eolChild = New clsREST_EOL_DataItem
            With eolChild
                .Art_Wissenschaftlich = strName
                .TaxonID = CInt(IDString)
                .TaxonConceptID = CInt(ConceptIDString)
            End With

            ' A second request per child, this time with details and common names; its German
            ' language parameter matches the vernacular filter below.
            strRequest = "https://eol.org/api/pages/1.0/" & ConceptIDString & ".json?details=true&taxonomy=true&common_names=true&details=true&images_per_page=0&videos_per_page=0&sounds_per_page=0&maps_per_page=0&texts_per_page=0&language=de"
            intErrorCounter = 0
            ' Unlike the earlier retry loops, five failures here do not end the function: the
            ' child is still added with only its name and IDs set.
            Do
                Try
                    xmlReturn_Concepts = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(strRequest, "GET", "", 60000, "application/json", Nothing)
                    Exit Do
                Catch ex As Exception
                    System.Windows.Forms.Application.DoEvents()
                    intErrorCounter += 1
                    If intErrorCounter > 4 Then
                        xmlReturn_Concepts = Nothing
                        Exit Do
                    End If
                End Try
            Loop

            ' First source of the author: if the page's scientificName begins with the child's
            ' name, the remainder is the author. Example: name "Abies alba" and page name "Abies
            ' alba Mill." give Autor "Mill.".
            If xmlReturn_Concepts IsNot Nothing Then
                If xmlReturn_Concepts.SelectSingleNode("taxonConcept/scientificName") IsNot Nothing Then
                    strBuffer = NZ(xmlReturn_Concepts.SelectSingleNode("taxonConcept/scientificName").InnerXml, "")
                    If strBuffer.Trim <> "" Then
                        If strBuffer.Trim.ToLower.StartsWith(eolChild.Art_Wissenschaftlich.Trim.ToLower) = True Then
                            If eolChild.Art_Wissenschaftlich.Trim.ToLower <> strBuffer.Trim.ToLower Then
                                eolChild.Autor = strBuffer.Trim.Substring(eolChild.Art_Wissenschaftlich.Length).Trim
                                ' If the stored name itself ends with the derived author, that
                                ' trailing author is cut off, so name and author do not repeat
                                ' each other.
                                If eolChild.Art_Wissenschaftlich.Trim.ToLower.EndsWith(eolChild.Autor.Trim.ToLower) = True Then
                                    eolChild.Art_Wissenschaftlich = eolChild.Art_Wissenschaftlich.Trim.Substring(0, eolChild.Art_Wissenschaftlich.Trim.Length - eolChild.Autor.Trim.Length).Trim
                                End If
                            End If
                        End If
                    End If
                End If
                ' Fallback when the first step found nothing: each concept's canonicalForm, with
                ' italic tags removed, is matched against the start of the child name. Example:
                ' name "Abies alba Mill." and canonicalForm "<i>Abies alba</i>" give Autor
                ' "Mill.", and Art_Wissenschaftlich is trimmed to "Abies alba". The first match
                ' ends the search.
                If eolChild.Autor = "" Then
                    ' For Each took its enumerator from the children list when the loop started,
                    ' so reusing xmlErgebnis here does not change which children are visited.
                    xmlErgebnis = xmlReturn_Concepts.SelectNodes("taxonConcept/taxonConcepts")
                    For Each xmlElementConcept As Xml.XmlNode In xmlErgebnis
                        strBuffer = NZ(xmlElementConcept.SelectSingleNode("canonicalForm").InnerText, "").ToString.Replace("<i>", "").Replace("</i>", "").Trim
                        If strBuffer.Trim <> "" Then
                            If strName.Trim.ToLower.StartsWith(strBuffer.Trim.ToLower) = True Then
                                If strName.Trim.ToLower <> strBuffer.Trim.ToLower Then
                                    eolChild.Autor = strName.Trim.Substring(strBuffer.Length).Trim
                                    If eolChild.Art_Wissenschaftlich.Trim.ToLower.EndsWith(eolChild.Autor.Trim.ToLower) = True Then
                                        eolChild.Art_Wissenschaftlich = eolChild.Art_Wissenschaftlich.Trim.Substring(0, eolChild.Art_Wissenschaftlich.Trim.Length - eolChild.Autor.Trim.Length).Trim
                                    End If
                                    Exit For
                                End If

                            End If
                        End If
                    Next xmlElementConcept
                End If

                ' Only German vernacular names that are flagged eol_preferred and are not empty
                ' are used. If several qualify, the last one wins because the loop does not stop
                ' early.
                xmlErgebnis = xmlReturn_Concepts.SelectNodes("taxonConcept/vernacularNames")
                For Each xmlElement_Deutsch As Xml.XmlNode In xmlErgebnis
                    strBuffer = NZ(xmlElement_Deutsch.SelectSingleNode("language").InnerText, "").Trim
                    If strBuffer.Trim.ToLower <> "de" Then
                        Continue For
                    End If
                    strBuffer = NZ(xmlElement_Deutsch.SelectSingleNode("eol_preferred").InnerText, "").Trim
                    If strBuffer.Trim.ToLower <> "true" Then
                        Continue For
                    End If
                    strBuffer = NZ(xmlElement_Deutsch.SelectSingleNode("vernacularName").InnerText, "").Trim
                    If strBuffer.Trim = "" Then
                        Continue For
                    End If
                    eolChild.Art_Deutsch = strBuffer.Trim
                Next xmlElement_Deutsch
            End If

            ' The key is the name read from the children list, even when Art_Wissenschaftlich was
            ' shortened above, so a key and its stored name can differ.
            ConceptList.Add(strName, eolChild)
            frmProgress.PerformStep()
            ' Pumping messages keeps the progress window painted and its cancel button responsive
            ' during the long series of requests.
            System.Windows.Forms.Application.DoEvents()
        Next xmlElement
        Finally
        If frmProgress IsNot Nothing Then
            frmProgress.CloseProgress()
            frmProgress.Dispose()
            frmProgress = Nothing
        End If
        End Try

        Return ConceptList

    End Function
#End Region

End Class
