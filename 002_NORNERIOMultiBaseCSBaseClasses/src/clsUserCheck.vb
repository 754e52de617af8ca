' Reads user-defined checks from XML, either from a file or from text already in memory, and
' appends one clsUserCheck per UserCheck element to the shared _UserChecks list. LoadFromXML only
' reads the file and passes its text and path to LoadFromXMLContent. That method parses the text
' with XPath and fills each check from its child elements. It then forces Modus, ResultModus and
' SpecialFunction back to known values and builds the nested field and spatial filter lists.
' Spatial filters get their geometries from pipe-separated WKT or from shapefile features,
' projected to EPSG 3857 unless already given in it. The list is never cleared, so loading twice
' keeps the earlier checks and can hold duplicates.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>
''' Handelt für das MultiBase System devinierte Checks des Users.
''' </summary>
''' <remarks></remarks>
Public Class clsUserChecks

    ''' <summary>
    ''' Accumulates every check parsed by LoadFromXMLContent across all calls; the UserChecks
    ''' property hands out this same list instance, so changes made through it change the loaded
    ''' set.
    ''' </summary>
    Private _UserChecks As New List(Of clsUserCheck)

    ''' <summary>
    '''UserChecks
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UserChecks() As List(Of clsUserCheck)
        Get
            Return _UserChecks
        End Get
    End Property

    ''' <summary>
    ''' Lädt für das MultiBase-System devinierte Checks des Users aus einer xml-Datei
    ''' </summary>
    ''' <param name="FileName">FileName der Datei welche die devinierten User-checks beinhaltet</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadFromXML(ByVal FileName As String) As Boolean
        Dim Txt As String = ""

        ' A missing file returns False before any parsing and leaves UserChecks unchanged.
        If Not System.IO.File.Exists(FileName) Then Return False

        ' The whole file is read into one string using StreamReader's default encoding with byte
        ' order mark detection.
        Dim StreamReader As New System.IO.StreamReader(FileName)
        Txt = StreamReader.ReadToEnd()
        StreamReader.Dispose()
        StreamReader = Nothing

        ' The path is passed on only to be stored in each check's FileName; LoadFromXMLContent
        ' never opens it.
        Return LoadFromXMLContent(Txt, FileName)

    End Function

    ''' <summary>
    ''' Lädt für das MultiBase-System devinierte Checks des Users aus einem XML-Inhalt
    ''' </summary>
    ''' <param name="XMLContent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadFromXMLContent(ByVal XMLContent As String, ByVal FileName As String) As Boolean
        Dim Doc As System.Xml.XPath.XPathDocument
        Dim Navigator As System.Xml.XPath.XPathNavigator
        Dim nl As System.Xml.XPath.XPathNodeIterator
        Dim nlChilds As System.Xml.XPath.XPathNodeIterator
        Dim UserCheck As clsUserCheck
        Dim FieldValue As clsUserCheck_FieldValue
        Dim SpatialValue As clsUserCheck_SpatialValue
        Dim EPSG As Integer = 0
        Dim SpatialValueText As String = ""
        Dim Shapefile As String = ""
        Dim ShapeFileField As String = ""
        Dim ShapeFileValue As String = ""

        ' Empty or whitespace-only content returns False. Malformed XML is not caught here, so the
        ' exception from the XPathDocument constructor reaches the caller and nothing from that
        ' content is added.
        If XMLContent.Trim = "" Then Return False

        Doc = New System.Xml.XPath.XPathDocument(New System.IO.StringReader(XMLContent))
        Navigator = Doc.CreateNavigator()

        'Navigator in die Wurzel positionieren 
        Navigator.MoveToRoot()


        ' The descendant axis finds UserCheck elements at any depth and in document order, so the
        ' list order follows the file.
        nl = Navigator.Select("//UserCheck")

        Do While nl.MoveNext()
            ' Defaults are set before the child elements are read, so a check without Modus or
            ' ResultModus still carries Beobachtungen and All.
            UserCheck = New clsUserCheck
            UserCheck.FileName = FileName
            UserCheck.Modus = clsUserCheck.eModus.Beobachtungen
            UserCheck.ResultModus = clsUserCheck.eResultModus.All

            ' InnerXml keeps child markup and escaped entities as written, so a Caption of A &amp;
            ' B is stored with the escape; a missing element leaves the property at its empty
            ' default.
            If Not nl.Current.SelectSingleNode("Caption") Is Nothing Then UserCheck.Caption = nl.Current.SelectSingleNode("Caption").InnerXml().Trim
            If Not nl.Current.SelectSingleNode("Message") Is Nothing Then UserCheck.Message = nl.Current.SelectSingleNode("Message").InnerXml().Trim
            If Not nl.Current.SelectSingleNode("MessageShort") Is Nothing Then UserCheck.MessageShort = nl.Current.SelectSingleNode("MessageShort").InnerXml().Trim
            If Not nl.Current.SelectSingleNode("TableName") Is Nothing Then UserCheck.TableName = nl.Current.SelectSingleNode("TableName").InnerXml().Trim
            If Not nl.Current.SelectSingleNode("ErrorFieldName") Is Nothing Then UserCheck.ErrorFieldName = nl.Current.SelectSingleNode("ErrorFieldName").InnerXml().Trim
            If Not nl.Current.SelectSingleNode("ErrorFieldValue") Is Nothing Then UserCheck.ErrorFieldValue = nl.Current.SelectSingleNode("ErrorFieldValue").InnerXml().Trim
            If Not nl.Current.SelectSingleNode("ErrorFieldValueFieldName") Is Nothing Then UserCheck.ErrorFieldValueFieldName = nl.Current.SelectSingleNode("ErrorFieldValueFieldName").InnerXml().Trim
            ' The text is assigned only when IsNumber accepts it and is converted implicitly to
            ' the enum type, so any number gets through here and is checked by the Select Case
            ' blocks below; non-numeric text keeps the default.
            If Not nl.Current.SelectSingleNode("Modus") Is Nothing Then If IsNumber(nl.Current.SelectSingleNode("Modus").InnerXml().Trim) Then UserCheck.Modus = nl.Current.SelectSingleNode("Modus").InnerXml().Trim
            If Not nl.Current.SelectSingleNode("SpecialFunction") Is Nothing Then If IsNumber(nl.Current.SelectSingleNode("SpecialFunction").InnerXml().Trim) Then UserCheck.SpecialFunction = nl.Current.SelectSingleNode("SpecialFunction").InnerXml().Trim
            If Not nl.Current.SelectSingleNode("ResultModus") Is Nothing Then If IsNumber(nl.Current.SelectSingleNode("ResultModus").InnerXml().Trim) Then UserCheck.ResultModus = nl.Current.SelectSingleNode("ResultModus").InnerXml().Trim

            ' Out-of-range modes fall back to the defaults: a Modus of 5 becomes Beobachtungen,
            ' and a ResultModus of 0 becomes All.
            Select Case UserCheck.Modus
                Case clsUserCheck.eModus.Beobachtungen, clsUserCheck.eModus.Orte
                Case Else
                    UserCheck.Modus = clsUserCheck.eModus.Beobachtungen
            End Select

            Select Case UserCheck.ResultModus
                Case clsUserCheck.eResultModus.All, clsUserCheck.eResultModus.One
                Case Else
                    UserCheck.ResultModus = clsUserCheck.eResultModus.All
            End Select

            ' A SpecialFunction of 3, or the unset 0, ends up as 0, which matches no named member
            ' and marks a check without a special function.
            Select Case UserCheck.SpecialFunction
                Case clsUserCheck.eSpecialFunction.HLNUG_Orte_OrtstypHabitat, clsUserCheck.eSpecialFunction.HLNUG_Orte_UGsWerkvertrag

                Case Else
                    UserCheck.SpecialFunction = 0
            End Select

            ' GetAttribute returns an empty string for a missing attribute, so NullValue and
            ' Fieldname become empty and a missing DataValue passes an empty string to
            ' SetValueList.
            If Not nl.Current.SelectSingleNode("FieldValues_Beobachtungen") Is Nothing Then
                nlChilds = nl.Current.SelectSingleNode("FieldValues_Beobachtungen").Select("FieldValue")

                Do While nlChilds.MoveNext()
                    FieldValue = New clsUserCheck_FieldValue

                    With FieldValue
                        .DBNUllValue = CStr(NZ(nlChilds.Current.GetAttribute("NullValue", Navigator.NamespaceURI), ""))
                        .Fieldname = CStr(NZ(nlChilds.Current.GetAttribute("Fieldname", Navigator.NamespaceURI), ""))
                        ' Relation is written only for numeric text, so a missing or non-numeric
                        ' attribute leaves whatever value clsUserCheck_FieldValue starts with.
                        If IsNumber(NZ(nlChilds.Current.GetAttribute("Relation", Navigator.NamespaceURI), "")) Then .Relation = CInt(NZ(nlChilds.Current.GetAttribute("Relation", Navigator.NamespaceURI), ""))
                        .SetValueList(CStr(NZ(nlChilds.Current.GetAttribute("DataValue", Navigator.NamespaceURI), "")))
                    End With

                    ' Field values keep the order of their FieldValue elements.
                    UserCheck.FieldValues_Beobachtungen.Add(FieldValue)
                Loop
            End If

            ' Same parsing as the Beobachtungen block with a different target list; a change to
            ' one block needs the same change in the other.
            If Not nl.Current.SelectSingleNode("FieldValues_Orte") Is Nothing Then
                nlChilds = nl.Current.SelectSingleNode("FieldValues_Orte").Select("FieldValue")

                Do While nlChilds.MoveNext()
                    FieldValue = New clsUserCheck_FieldValue

                    With FieldValue
                        .DBNUllValue = CStr(NZ(nlChilds.Current.GetAttribute("NullValue", Navigator.NamespaceURI), ""))
                        .Fieldname = CStr(NZ(nlChilds.Current.GetAttribute("Fieldname", Navigator.NamespaceURI), ""))
                        If IsNumber(NZ(nlChilds.Current.GetAttribute("Relation", Navigator.NamespaceURI), "")) Then .Relation = CInt(NZ(nlChilds.Current.GetAttribute("Relation", Navigator.NamespaceURI), ""))
                        .SetValueList(CStr(NZ(nlChilds.Current.GetAttribute("DataValue", Navigator.NamespaceURI), "")))
                    End With

                    UserCheck.FieldValues_Orte.Add(FieldValue)
                Loop
            End If

            ' Spatial filters for observations; one SpatialValue element may name both a WKT value
            ' and a shapefile.
            If Not nl.Current.SelectSingleNode("SpatialValues_Beobachtungen") Is Nothing Then
                nlChilds = nl.Current.SelectSingleNode("SpatialValues_Beobachtungen").Select("SpatialValue")


                Do While nlChilds.MoveNext()
                    SpatialValue = New clsUserCheck_SpatialValue

                    With SpatialValue
                        ' EPSG is reset for each element so a value from the previous SpatialValue
                        ' element never carries over; without a numeric EPSG attribute the
                        ' coordinates are taken as 4326.
                        EPSG = 4326
                        If IsNumber(NZ(nlChilds.Current.GetAttribute("EPSG", Navigator.NamespaceURI), "")) Then EPSG = NZ(nlChilds.Current.GetAttribute("EPSG", Navigator.NamespaceURI), "")


                        ' Distances are set only from numeric text and otherwise stay at their
                        ' default of -1.
                        If IsNumber(NZ(nlChilds.Current.GetAttribute("MinDistance", Navigator.NamespaceURI), "")) Then .MinDistance = NZ(nlChilds.Current.GetAttribute("MinDistance", Navigator.NamespaceURI), "")
                        If IsNumber(NZ(nlChilds.Current.GetAttribute("MaxDistance", Navigator.NamespaceURI), "")) Then .MaxDistance = NZ(nlChilds.Current.GetAttribute("MaxDistance", Navigator.NamespaceURI), "")


                        SpatialValueText = CStr(NZ(nlChilds.Current.GetAttribute("SpatialValue", Navigator.NamespaceURI), ""))
                        ' Trimmed pipe-separated WKT text goes to SetGeometriesFromSpatialValue
                        ' together with the element's EPSG.
                        If SpatialValueText.Trim <> "" Then .SetGeometriesFromSpatialValue(SpatialValueText.Trim, EPSG)


                        Shapefile = CStr(NZ(nlChilds.Current.GetAttribute("ShapeFile", Navigator.NamespaceURI), ""))
                        ShapeFileField = CStr(NZ(nlChilds.Current.GetAttribute("ShapeFileField", Navigator.NamespaceURI), ""))
                        ShapeFileValue = CStr(NZ(nlChilds.Current.GetAttribute("ShapeFileValue", Navigator.NamespaceURI), ""))
                        ' Both geometry setters clear GeometrieList before filling it, so when an
                        ' element has SpatialValue and ShapeFile only the shapefile geometries
                        ' remain, and a missing shapefile then leaves the list empty.
                        If Shapefile.Trim <> "" Then .SetGeometriesFromShapeFile(Shapefile.Trim, EPSG, ShapeFileField.Trim, ShapeFileValue.Trim)

                    End With

                    ' The spatial value is added even when no geometry could be built, so its
                    ' GeometrieList can be empty.
                    UserCheck.SpatialValues_Beobachtungen.Add(SpatialValue)
                Loop
            End If


            ' Mirrors the Beobachtungen spatial block for locations; both blocks must be kept in
            ' step.
            If Not nl.Current.SelectSingleNode("SpatialValues_Orte") Is Nothing Then
                nlChilds = nl.Current.SelectSingleNode("SpatialValues_Orte").Select("SpatialValue")


                Do While nlChilds.MoveNext()
                    SpatialValue = New clsUserCheck_SpatialValue

                    With SpatialValue
                        EPSG = 4326
                        If IsNumber(NZ(nlChilds.Current.GetAttribute("EPSG", Navigator.NamespaceURI), "")) Then EPSG = NZ(nlChilds.Current.GetAttribute("EPSG", Navigator.NamespaceURI), "")


                        If IsNumber(NZ(nlChilds.Current.GetAttribute("MinDistance", Navigator.NamespaceURI), "")) Then .MinDistance = NZ(nlChilds.Current.GetAttribute("MinDistance", Navigator.NamespaceURI), "")
                        If IsNumber(NZ(nlChilds.Current.GetAttribute("MaxDistance", Navigator.NamespaceURI), "")) Then .MaxDistance = NZ(nlChilds.Current.GetAttribute("MaxDistance", Navigator.NamespaceURI), "")

                        SpatialValueText = CStr(NZ(nlChilds.Current.GetAttribute("SpatialValue", Navigator.NamespaceURI), ""))
                        If SpatialValueText.Trim <> "" Then .SetGeometriesFromSpatialValue(SpatialValueText.Trim, EPSG)


                        Shapefile = CStr(NZ(nlChilds.Current.GetAttribute("ShapeFile", Navigator.NamespaceURI), ""))
                        ShapeFileField = CStr(NZ(nlChilds.Current.GetAttribute("ShapeFileField", Navigator.NamespaceURI), ""))
                        ShapeFileValue = CStr(NZ(nlChilds.Current.GetAttribute("ShapeFileValue", Navigator.NamespaceURI), ""))
                        If Shapefile.Trim <> "" Then .SetGeometriesFromShapeFile(Shapefile.Trim, EPSG, ShapeFileField.Trim, ShapeFileValue.Trim)
                    End With

                    UserCheck.SpatialValues_Orte.Add(SpatialValue)
                Loop
            End If

            ' The check is added only after all its child lists are filled; a UserCheck element
            ' without children still yields a check carrying the defaults.
            _UserChecks.Add(UserCheck)
        Loop

        ' True means the content was non-empty and parsed, even when it held no UserCheck element
        ' at all.
        Return True
    End Function

End Class

''' <summary>
''' Handelt für das MultiBase-System deviniterte Abfragen des Users (Filter in der xml)
''' </summary>
''' <remarks></remarks>
Public Class clsUserCheck

    ''' <summary>
    ''' All starting values come from the property initializers.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The loader replaces any ResultModus other than these two members with All.
    ''' </summary>
    Public Enum eResultModus
        All = 1
        One = 2
    End Enum

    ''' <summary>
    ''' The loader resets any Modus outside these members to Beobachtungen.
    ''' </summary>
    Public Enum eModus
        Beobachtungen = 1
        Orte = 2
    End Enum

    ''' <summary>
    ''' Only these two members survive loading; every other number becomes 0.
    ''' </summary>
    Public Enum eSpecialFunction
        HLNUG_Orte_OrtstypHabitat = 1
        HLNUG_Orte_UGsWerkvertrag = 2
    End Enum

    ''' <summary>
    ''' Modus
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Modus As eModus = eModus.Beobachtungen

    ''' <summary>
    ''' Caption
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Caption As String = ""

    ''' <summary>
    ''' Message
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Message As String = ""

    ''' <summary>
    ''' MessageShort
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MessageShort As String = ""

    ''' <summary>
    ''' TableName
    ''' </summary>
    ''' <remarks></remarks>
    Public Property TableName As String = ""

    ''' <summary>
    ''' Hier kann ein ID-Feld benannt werden, welches dann zu den Filterergebnissen im Resultat übernommen wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ErrorFieldName As String = ""

    ''' <summary>
    ''' Hier kann ein Wert benannt werden, welches dann zu den Filterergebnissen im Resultat übernommen wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ErrorFieldValue As String = ""

    ''' <summary>
    ''' Hier kann ein Wert benannt werden, welches dann zu den Filterergebnissen im Resultat übernommen wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ErrorFieldValueFieldName As String = ""

    ''' <summary>
    ''' gibt den Pfad der Datei an aus der der Check stammt
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FileName As String = ""

    ''' <summary>
    ''' FieldValues_Orte
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FieldValues_Orte As New List(Of clsUserCheck_FieldValue)

    ''' <summary>
    ''' FieldValues_Beobachtungen
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FieldValues_Beobachtungen As New List(Of clsUserCheck_FieldValue)

    ''' <summary>
    ''' SpatialValues_Beobachtungen
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SpatialValues_Beobachtungen As New List(Of clsUserCheck_SpatialValue)

    ''' <summary>
    ''' SpatialValues_Orte
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SpatialValues_Orte As New List(Of clsUserCheck_SpatialValue)

    ''' <summary>
    ''' Hier kann eine bestimmtes Ergebnis welches nicht durch die Filter der xml-DAtei realisierbar ist erzeugt werden
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SpecialFunction As eSpecialFunction = 0

    ''' <summary>
    ''' Ergebnis-Modus der als Filterung nachgeschalltet wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ResultModus As eResultModus = eResultModus.All

End Class

''' <summary>
''' Handelt einen für das MultiBase-System deviniterten räumlichen Wert in einer Abfragen des Users (Filter in der xml)
''' </summary>
''' <remarks></remarks>
Public Class clsUserCheck_SpatialValue

    ''' <summary>
    ''' GeometrieList starts empty and both distances start at -1; the loader overwrites them only
    ''' from numeric attributes and non-empty geometry sources.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' GeometrieList
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GeometrieList As New List(Of NetTopologySuite.Geometries.Geometry)

    ''' <summary>
    ''' Als Filter wird die Minimalschwelle festgelegt mit der gefiltert wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MinDistance As Integer = -1

    ''' <summary>
    ''' Als Filter wird die Maximalschwelle festgelegt mit der gefiltert wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MaxDistance As Integer = -1

    ''' <summary>
    ''' Parses pipe-separated WKT into geometries meant for EPSG 3857. For example, POINT(8
    ''' 50)|POINT(9 51) with EPSG 4326 gives two points, each passed to ProjectGeometry from 4326 to
    ''' 3857; with EPSG 3857 they are added without projection.
    ''' </summary>
    Public Sub SetGeometriesFromSpatialValue(ByVal SpatialValue As String, ByVal EPSG As Integer)
        Dim Fct As New NORNERIO.Standard.GIS.clsFunctions
        Dim ProjectionFunc As New NORNERIO.Standard.GIS.clsProjection
        Dim Geometrien() As String
        Dim Geometrie As NetTopologySuite.Geometries.Geometry

        ' Clearing first makes each call replace the previous geometries instead of appending,
        ' even when the input turns out empty.
        GeometrieList.Clear()

        If SpatialValue.Trim = "" Then Return

        ' Empty pieces from leading, trailing or doubled separators are skipped by the check
        ' below.
        Geometrien = SpatialValue.Split(CChar("|"))

        For Each t As String In Geometrien
            If t.Trim = "" Then Continue For

            Geometrie = Fct.WKTToGeometry(t.Trim)

            ' Pieces that WKTToGeometry cannot turn into a geometry are dropped silently, so one
            ' bad piece does not stop the rest.
            If Geometrie Is Nothing Then Continue For

            If EPSG <> 3857 Then
                ' A failed projection drops only that piece.
                If Not ProjectionFunc.ProjectGeometry(Geometrie, EPSG, 3857) Then Continue For
            End If

            GeometrieList.Add(Geometrie)
        Next
    End Sub

    ''' <summary>
    ''' Fills GeometrieList from a shapefile's features, optionally only those whose ShapeFileField
    ''' value equals ShapeFileValue, and sends each through projection from EPSG to 3857.
    ''' </summary>
    Public Sub SetGeometriesFromShapeFile(ByVal ShapeFile As String, ByVal EPSG As Integer, Optional ByVal ShapeFileField As String = "", Optional ByVal ShapeFileValue As String = "")
        Dim ProjectionFunc As New NORNERIO.Standard.GIS.clsProjection
        Dim Shp As DotSpatial.Data.Shapefile
        Dim ShapeFileFieldValue As String
        Dim OK As Boolean
        Dim GeometrieText As String
        Dim Geometrie As NetTopologySuite.Geometries.Geometry

        ' The list is cleared even when the file turns out missing, unreadable or empty, so those
        ' cases leave no geometries.
        GeometrieList.Clear()

        If Not System.IO.File.Exists(ShapeFile) Then Return

        Shp = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(ShapeFile.Trim)
        If Shp Is Nothing Then Return

        ' A shapefile without rows is released right away and adds nothing.
        If Shp.NumRows = 0 Then
            Shp.Dispose()
            Return
        End If


        For Each Feat As DotSpatial.Data.Feature In Shp.Features
            OK = False


            ' Filtering applies only when a field name is given and the table has that column; a
            ' name with no matching column takes every feature. Both sides are trimmed and
            ' lower-cased, so a field value of " Wald " matches a ShapeFileValue of WALD, and an
            ' empty ShapeFileValue matches only features whose value is empty.
            If ShapeFileField.Trim <> "" And Shp.DataTable.Columns.Contains(ShapeFileField.Trim) Then
                ShapeFileFieldValue = Feat.DataRow(ShapeFileField.Trim).ToString
                If ShapeFileFieldValue.Trim.ToLower = ShapeFileValue.Trim.ToLower Then OK = True
            Else
                OK = True
            End If

            If Not OK Then Continue For

            ' The feature geometry is written to text and parsed back, giving the NetTopologySuite
            ' geometry that projection and GeometrieList work with.
            GeometrieText = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(Feat.Geometry)
            Geometrie = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(GeometrieText)


            ' Shapefile geometries are stored in EPSG 3857, like the WKT geometries. A failed
            ' projection skips only that feature.
            If EPSG <> 3857 Then
                If Not ProjectionFunc.ProjectGeometry(Geometrie, EPSG, 3857) Then Continue For
            End If

            GeometrieList.Add(Geometrie)


        Next

        If Shp Is Nothing Then Return

        ' Close and Dispose run only after every feature has been read, releasing the shapefile
        ' opened above.
        Shp.Close()

        If Shp Is Nothing Then Return
        Shp.Dispose()
        Shp = Nothing

    End Sub


End Class
