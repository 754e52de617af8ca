' Queries a public red-list REST service. GetRedLists fetches all assessment cycles and merges the
' red lists of each cycle into one DataTable. GetRedListItems fetches the taxa of one list,
' converted from JSON to XML, and builds a dictionary keyed by taxon ID. In a first pass it fills
' in names, and in a second pass over the assessments it adds the category. That second pass
' relies on the first having created the entry.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsREST_RoteListe

  ''' <summary>
  ''' Only the cycles request uses this constant; the later URLs repeat the same address literally,
  ''' so changing the address needs both places updated.
  ''' </summary>
  Private Const cAPI_URL As String = "https://roteliste.doctronic.de/api/public/1/"

  Public Structure udtRedListItem
    Dim Art_Wissenschaftlich As String
    Dim Art_Deutsch As String
    Dim RoteListe As String
  End Structure

  Public Property Application As clsApplication
  Public Property Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
  Public Property CancelRequested As Boolean = False

  Public Sub New(ByVal Application As clsApplication)

    Me.Application = Application

  End Sub

  Public Function GetRedLists() As DataTable

    Dim URL As String
    Dim Result1 As DataTable
    Dim Result2 As DataTable
    Dim Result As DataTable = Nothing

    '//Schritt 1: Zyklen abrufen um cycle_id zu identifizieren
    URL = cAPI_URL & "cycles"
    Result1 = Application.NetObjects.RESTFunctions.GetResponse_JSON(URL, "", "GET", "", 60000, "application/json", Nothing, False)

    '//Schritt 2: für ausgewählten Zyklus die verfügbaren Roten Listen abrufen
    '//cycle_id aus dem Abruf oben verwenden
    For Each oRow As DataRow In Result1.Rows
      If NZ(oRow("ID"), "").ToString.Trim = "" Then Continue For
      URL = "https://roteliste.doctronic.de/api/public/1/redlists_by_cycle?cycle_id=" & NZ(oRow("ID"), "")
      Result2 = Application.NetObjects.RESTFunctions.GetResponse_JSON(URL, "", "GET", "", 60000, "application/json", Nothing, False)
      ' The first table is copied and later ones are merged into it, so Result2 stays unchanged.
      ' Result stays Nothing when no cycle row has an ID.
      If Result Is Nothing Then
        Result = Result2.Copy
      Else
        Result.Merge(Result2)
      End If
    Next

    Return Result

  End Function

  Public Function GetRedListItems(ID As Integer) As Dictionary(Of Integer, udtRedListItem)

    Dim oResult As New Dictionary(Of Integer, udtRedListItem)
    Dim Item As udtRedListItem

    Dim URL As String
    Dim Result As Xml.XmlDocument
    Dim Nodes As Xml.XmlNodeList
    Dim Node As Xml.XmlNode
    Dim sKey As String

    Dim Sb As New System.Text.StringBuilder


    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID) Then Return Nothing

    ' The %3F is an escaped question mark that belongs to the parameter names asking for
    ' assessments and parsed names.
    URL = "https://roteliste.doctronic.de/api/public/1/taxa_by_redlist?redlist_id=" & ID & "&output_assessments%3F=true&apply_name_parser%3F=true"
    Result = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(URL, "GET", "", 60000, "application/json", Nothing)

    Nodes = Result.SelectNodes("//taxa")

    For Each Node1 As Xml.XmlNode In Nodes

      Node = Node1.SelectSingleNode("id")
      If Node Is Nothing Then Continue For

      sKey = Node.InnerText.Trim

      If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey) Then Continue For

      ID = sKey

      ' A repeated taxon ID replaces the earlier entry: it is removed here and re-added below with
      ' the new name.
      If Not oResult.ContainsKey(ID) Then
        Item = New udtRedListItem
        Item.Art_Wissenschaftlich = ""
        Item.RoteListe = ""
      Else
        Item = oResult(ID)
        oResult.Remove(ID)
      End If

      Sb.Clear()
      ' Joins namepart1 to namepart5 with spaces and stops at the first missing part, so two parts
      ' give "Genus species". With no parts the taxon is skipped, and a repeated ID is then
      ' dropped because it was already removed.
      For i1 As Integer = 1 To 5
        Node = Node1.SelectSingleNode("parsed_name/namepart" & i1)
        If Node Is Nothing Then Exit For
        If Sb.Length > 0 Then Sb.Append(" ")
        Sb.Append(Node.InnerText)
      Next
      If Sb.ToString = "" Then Continue For

      Item.Art_Wissenschaftlich = Sb.ToString

      sKey = ""
      Node = Node1.SelectSingleNode("german_name")
      If Node IsNot Nothing Then sKey = Node.InnerText.Trim
      Item.Art_Deutsch = sKey.Trim

      oResult.Add(ID, Item)

    Next

    ' Assessments are matched by taxon_id. Unknown taxa are ignored, and entries without a
    ' category value are put back unchanged.
    Nodes = Result.SelectNodes("//assessments")

    For Each Node1 As Xml.XmlNode In Nodes

      Node = Node1.SelectSingleNode("taxon_id")
      If Node Is Nothing Then Continue For

      sKey = Node.InnerText.Trim

      If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey) Then Continue For

      ID = sKey

      If Not oResult.ContainsKey(ID) Then Continue For

      Item = oResult(ID)

      oResult.Remove(ID)

      Node = Node1.SelectSingleNode("values/rlkategorie/value")

      If Node Is Nothing Then
        oResult.Add(ID, Item)
        Continue For
      End If

      sKey = Node.InnerText

      ' "*" is stored as u and "♦" as nB. Any other value is stored as read, without trimming.
      Select Case sKey.Trim
        Case "*"
          sKey = "u"
        Case "♦"
          sKey = "nB"
      End Select

      Item.RoteListe = sKey

      oResult.Add(ID, Item)

    Next

    Return oResult

  End Function

End Class
