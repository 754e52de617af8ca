' Turns free-text references made of a capital column letter, a Roman row numeral and an optional
' lowercase sub-letter plus digit into udtMattfeldItem records, and adds small helpers for
' DotSpatial feature positions and coordinate keys. GetMattfeldItems strips spaces, rewrites each
' multi-letter Roman numeral as one marker letter, then reads the text one character at a time. It
' collects the column and row parts in four local strings and passes them to GetMattfeldItem
' whenever a new main column letter starts and once more at the end. GetMattfeldItem turns those
' parts into zero-based indices and a display string. GetFID, SelectionIndices and
' GetKoordinatesKey stand alone.
Imports NORNERIO.Standard.GIS.Symbole
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.GIS.SpatialReferenceHelper
Imports DotSpatial.NTSExtension
Imports DotSpatial.Data
Imports NORNERIO.Standard.GIS.Klassifizierung
Imports ICSharpCode.SharpZipLib.Zip
Imports DotSpatial.Controls
Imports NORNERIO.Standard.GIS.Projects
Imports NORNERIO.Standard.GIS.Enumerations
Imports NORNERIO.Standard.GIS.Symbole.Symbols.FlaechenSymbole
Imports DotSpatial.Symbology
Imports NORNERIO.Standard.GIS.SpatialReferenceHelper.AxisName
Imports DotSpatial.Projections
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Serialisierung.XmlSerialisierung
Imports NetTopologySuite.Operation.Overlay
Imports NORNERIO.Standard.Components.TimeFormatting
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports System.Device.Location
Imports System.Drawing.Drawing2D
Imports DotSpatial.Projections.GeographicCategories
Imports DotSpatial.Projections.ProjectedCategories
Imports System.Globalization

Partial Public Class clsFunctions

#Region "Public classes"

    ''' <summary>
    ''' Worked example: "B iv a 3" becomes "Biva3", then "BQa3". B starts a column, Q sets row IV, a
    ''' becomes the child column and 3 the child row. The final flush gives IndexSpalte 1,
    ''' IndexZeile 3, IndexSpalteChild 0, IndexZeileChild 2 and Value "B IV a 3". Characters that
    ''' match no Case are skipped without error.
    ''' </summary>
    Public Function GetMattfeldItems(InputText As String) As List(Of udtMattfeldItem)
        Dim l_Result As New List(Of udtMattfeldItem)
        Dim l_ItemMain As udtMattfeldItem

        Dim l_TextItem_Spalte_Main As String = ""
        Dim l_TextItem_Spalte_Child As String = ""
        Dim l_TextItem_Zeile_Main As String = ""
        Dim l_TextItem_Zeile_Child As String = ""

        InputText = InputText.Replace(" ", "").Trim
        ' Empty or all-space input returns an empty list rather than Nothing.
        If InputText.Length = 0 Then Return l_Result

        Dim l_InputText As String = InputText

        'Ausnahme
        If l_InputText.ToLower.StartsWith("i") Then l_InputText = "J" + l_InputText.Substring(1)

        ' Longer numerals are replaced before their prefixes, so VIII becomes U instead of VI plus
        ' II, giving "SO". The same holds for XII before XI and III before II. A capital O, P, Q,
        ' R, S, T, U, W or Y typed directly is read the same way as the numeral it replaces.
        l_InputText = l_InputText.Replace("VIII", "U")
        l_InputText = l_InputText.Replace("XII", "Y")
        l_InputText = l_InputText.Replace("III", "P")
        l_InputText = l_InputText.Replace("VII", "T")
        l_InputText = l_InputText.Replace("XI", "W")
        l_InputText = l_InputText.Replace("IX", "R")
        l_InputText = l_InputText.Replace("II", "O")
        l_InputText = l_InputText.Replace("VI", "S")
        l_InputText = l_InputText.Replace("IV", "Q")

        ' The same replacements for lowercase numerals. A lone i, v or x left over is uppercased
        ' in the loop and read as row I, V or X.
        l_InputText = l_InputText.Replace("VIII".ToLower, "U")
        l_InputText = l_InputText.Replace("XII".ToLower, "Y")
        l_InputText = l_InputText.Replace("III".ToLower, "P")
        l_InputText = l_InputText.Replace("VII".ToLower, "T")
        l_InputText = l_InputText.Replace("XI".ToLower, "W")
        l_InputText = l_InputText.Replace("IX".ToLower, "R")
        l_InputText = l_InputText.Replace("II".ToLower, "O")
        l_InputText = l_InputText.Replace("VI".ToLower, "S")
        l_InputText = l_InputText.Replace("IV".ToLower, "Q")


        Do
            ' Spaces were already removed, so the loop ends only when every character has been
            ' read.
            If l_InputText.Trim = "" Then Exit Do

            Dim l_Buchstabe As String = l_InputText.Substring(0, 1)
            l_InputText = l_InputText.Substring(1)

            Select Case l_Buchstabe
                ' These letters are uppercased so that lowercase input reaches the main column or
                ' numeral cases. a to d stay lowercase because case decides their role.
                Case "e", "f", "g", "h", "i", "k", "l", "m", "v", "x"
                    l_Buchstabe = l_Buchstabe.ToUpper
            End Select

            Select Case l_Buchstabe
                Case "1", "2", "3", "4"
                    ' A digit counts only after a child column letter, and a later digit replaces
                    ' an earlier one. Digits outside 1 to 4 are ignored.
                    If l_TextItem_Spalte_Child = "" Then
                        Continue Do
                    Else
                        l_TextItem_Zeile_Child = l_Buchstabe
                    End If


                Case "a", "b", "c", "d"
                    ' A lowercase a to d with no main column pending becomes the main column
                    ' itself, so "aII" gives A II. Otherwise it becomes the child column,
                    ' replacing any earlier one.
                    If l_TextItem_Spalte_Main = "" Then
                        l_TextItem_Spalte_Main = l_Buchstabe.ToUpper
                    Else
                        l_TextItem_Spalte_Child = l_Buchstabe
                    End If


                Case "A", "B", "C", "D", "E", "F", "G", "H", "K", "L", "M", "J"
                    ' Passes on the reference collected so far before starting a new one. On the
                    ' first main letter the parts are empty, so the result is invalid and is
                    ' dropped. A column with no row, as A in "AB II", is dropped the same way.
                    l_ItemMain = GetMattfeldItem(l_TextItem_Spalte_Main, l_TextItem_Zeile_Main, l_TextItem_Spalte_Child, l_TextItem_Zeile_Child)
                    If l_ItemMain.IsValid Then l_Result.Add(l_ItemMain)

                    ' Child parts are cleared here so they cannot carry over to the next
                    ' reference.
                    l_TextItem_Spalte_Main = l_Buchstabe
                    l_TextItem_Zeile_Main = ""
                    l_TextItem_Spalte_Child = ""
                    l_TextItem_Zeile_Child = ""

                Case "O"
                    l_TextItem_Zeile_Main = "II"

                Case "P"
                    l_TextItem_Zeile_Main = "III"

                Case "Q"
                    l_TextItem_Zeile_Main = "IV"

                Case "S"
                    l_TextItem_Zeile_Main = "VI"

                Case "T"
                    l_TextItem_Zeile_Main = "VII"

                Case "U"
                    l_TextItem_Zeile_Main = "VIII"

                Case "R"
                    l_TextItem_Zeile_Main = "IX"

                Case "W"
                    l_TextItem_Zeile_Main = "XI"

                Case "Y"
                    l_TextItem_Zeile_Main = "XII"

                Case "X"
                    l_TextItem_Zeile_Main = "X"

                Case "I"
                    l_TextItem_Zeile_Main = "I"

                Case "V"
                    l_TextItem_Zeile_Main = "V"
            End Select
        Loop

        ' Passes on the last reference, which no following main letter would trigger.
        l_ItemMain = GetMattfeldItem(l_TextItem_Spalte_Main, l_TextItem_Zeile_Main, l_TextItem_Spalte_Child, l_TextItem_Zeile_Child)
        If l_ItemMain.IsValid Then l_Result.Add(l_ItemMain)

        Return l_Result
    End Function

    ''' <summary>
    ''' Each index starts at -1, meaning not set. IsValid depends only on the main column and main
    ''' row. A missing or unknown child part leaves its index at -1 and adds nothing to Value.
    ''' </summary>
    Private Function GetMattfeldItem(TextItem_Spalte_Main As String, TextItem_Zeile_Main As String, TextItem_Spalte_Child As String, TextItem_Zeile_Child As String) As udtMattfeldItem
        Dim l_Result As New udtMattfeldItem
        l_Result.IndexSpalte = -1
        l_Result.IndexZeile = -1
        l_Result.IndexSpalteChild = -1
        l_Result.IndexZeileChild = -1
        l_Result.IsValid = False

        If TextItem_Spalte_Main.Trim = "" Then Return l_Result
        If TextItem_Zeile_Main.Trim = "" Then Return l_Result

        Select Case TextItem_Spalte_Main
            Case "A"
                l_Result.IndexSpalte = 0
                l_Result.Value = "A"


            Case "B"
                l_Result.IndexSpalte = 1
                l_Result.Value = "B"

            Case "C"
                l_Result.IndexSpalte = 2
                l_Result.Value = "C"

            Case "D"
                l_Result.IndexSpalte = 3
                l_Result.Value = "D"

            Case "E"
                l_Result.IndexSpalte = 4
                l_Result.Value = "E"

            Case "F"
                l_Result.IndexSpalte = 5
                l_Result.Value = "F"

            Case "G"
                l_Result.IndexSpalte = 6
                l_Result.Value = "G"

            Case "H"
                l_Result.IndexSpalte = 7
                l_Result.Value = "H"

            Case "I"
                l_Result.IndexSpalte = 8
                l_Result.Value = "I"

            Case "J"
                l_Result.IndexSpalte = 8
                l_Result.Value = "I"

            Case "K"
                l_Result.IndexSpalte = 9
                l_Result.Value = "K"

            Case "L"
                l_Result.IndexSpalte = 10
                l_Result.Value = "L"

            Case "M"
                l_Result.IndexSpalte = 11
                l_Result.Value = "M"

        End Select

        Select Case TextItem_Zeile_Main
            Case "I"
                l_Result.IndexZeile = 0
                l_Result.Value = l_Result.Value & " I"

            Case "II"
                l_Result.IndexZeile = 1
                l_Result.Value = l_Result.Value & " II"

            Case "III"
                l_Result.IndexZeile = 2
                l_Result.Value = l_Result.Value & " III"

            Case "IV"
                l_Result.IndexZeile = 3
                l_Result.Value = l_Result.Value & " IV"

            Case "V"
                l_Result.IndexZeile = 4
                l_Result.Value = l_Result.Value & " V"

            Case "VI"
                l_Result.IndexZeile = 5
                l_Result.Value = l_Result.Value & " VI"

            Case "VII"
                l_Result.IndexZeile = 6
                l_Result.Value = l_Result.Value & " VII"

            Case "VIII"
                l_Result.IndexZeile = 7
                l_Result.Value = l_Result.Value & " VIII"

            Case "IX"
                l_Result.IndexZeile = 8
                l_Result.Value = l_Result.Value & " IX"

            Case "X"
                l_Result.IndexZeile = 9
                l_Result.Value = l_Result.Value & " X"

            Case "XI"
                l_Result.IndexZeile = 10
                l_Result.Value = l_Result.Value & " XI"

            Case "XII"
                l_Result.IndexZeile = 11
                l_Result.Value = l_Result.Value & " XII"

        End Select

        ' Only these two main parts decide validity. The child checks below can extend Value but
        ' never invalidate the item.
        If l_Result.IndexSpalte > -1 And l_Result.IndexZeile > -1 Then
            l_Result.IsValid = True
        End If

        Select Case TextItem_Spalte_Child
            Case "a"
                l_Result.IndexSpalteChild = 0
                l_Result.Value = l_Result.Value & " a"

            Case "b"
                l_Result.IndexSpalteChild = 1
                l_Result.Value = l_Result.Value & " b"

            Case "c"
                l_Result.IndexSpalteChild = 2
                l_Result.Value = l_Result.Value & " c"

            Case "d"
                l_Result.IndexSpalteChild = 3
                l_Result.Value = l_Result.Value & " d"
        End Select

        Select Case TextItem_Zeile_Child
            Case "1"
                l_Result.IndexZeileChild = 0
                l_Result.Value = l_Result.Value & " 1"

            Case "2"
                l_Result.IndexZeileChild = 1
                l_Result.Value = l_Result.Value & " 2"

            Case "3"
                l_Result.IndexZeileChild = 2
                l_Result.Value = l_Result.Value & " 3"

            Case "4"
                l_Result.IndexZeileChild = 3
                l_Result.Value = l_Result.Value & " 4"

        End Select

        Return l_Result
    End Function

    ''' <summary>
    ''' Gibt der FID einer Datenzeile des AttributeStores zurück
    ''' </summary>
    ''' <param name="oFeatureSet"></param>
    ''' <param name="oFeature"></param>
    ''' <returns></returns>
    Public Function GetFID(oFeatureSet As FeatureSet, oFeature As Feature) As Integer
        ' Returns -1 when either argument is Nothing. It also returns -1 when the feature's
        ' ShapeIndex is not in the set's ShapeIndices list, because that is what IndexOf gives for
        ' a missing item.
        If oFeatureSet Is Nothing Then Return -1
        If oFeature Is Nothing Then Return -1

        Dim indShape As Integer = oFeatureSet.ShapeIndices.IndexOf(oFeature.ShapeIndex)
        Return indShape

    End Function


    ''' <summary>
    ''' Gibt eine Liste mit den Indices des AttributeStores zurück
    ''' </summary>
    ''' <param name="oSelection"></param>
    ''' <returns></returns>
    Public Function SelectionIndices(oSelection As ISelection) As List(Of Integer)
        Dim l_UniqueIndices As New SortedList(Of Integer, Integer)
        Dim l_List As List(Of IFeature)

        Dim l_ListofRowindices As New List(Of Integer)

        l_List = oSelection.ToFeatureList

        For Each l_Feature As IFeature In l_List

            ' The index is the position of the feature's DataRow within its parent set's
            ' DataTable. DataRowCollection.IndexOf gives -1 for a row not in that table, which
            ' would then be the first key returned.
            Dim l_Index As Integer = l_Feature.ParentFeatureSet.DataTable.Rows.IndexOf(l_Feature.DataRow)

            ' Setting by key keeps one entry per row index when two features resolve to the
            ' same row index. The keys come out in ascending order.
            l_UniqueIndices(l_Index) = l_Index

        Next

        ' Copies the sorted, distinct row positions into a plain list. An empty selection returns
        ' an empty list.
        For Each l_Key As Integer In l_UniqueIndices.Keys
            l_ListofRowindices.Add(l_Key)
        Next

        Return l_ListofRowindices

    End Function

    ''' <summary>
    ''' Erstellt einen Key für einen Koordinatenpunkt (Gerundet auf 5 Nachkommastellen)
    ''' </summary>
    ''' <param name="xWGS84"></param>
    ''' <param name="yWGS84"></param>
    ''' <returns></returns>
    Public Function GetKoordinatesKey(xWGS84 As Double, yWGS84 As Double) As String
        ' The invariant culture forces a decimal point in any locale. The format rounds to five
        ' decimals, so (8.1234567, 50.5) gives "8.12346_50.50000", and points that differ only
        ' beyond the fifth decimal share a key.
        Return xWGS84.ToString("0.00000", System.Globalization.CultureInfo.InvariantCulture) + "_" + yWGS84.ToString("0.00000", System.Globalization.CultureInfo.InvariantCulture)

    End Function

#End Region

End Class
