' Keeps a list of places in a DataTable with fixed columns and fills it either one clsDataOrt at a
' time or from an XML file. The constructor builds the columns first, and every later call relies
' on them. AddOrte reads the file, takes one PROJ4 text for the whole file, and turns each place
' element into a clsDataOrt that goes through AddOrt into the table.
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO

Public Class clsDataOrte

    Private _Orte As System.Data.DataTable
    ''' <summary>
    ''' Errors from building the table or loading are caught and dropped, so an instance can exist
    ''' with a partly built or empty table. AddOrte is called here with its default DataFile.
    ''' </summary>
    Public Sub New(ByVal UseGermanPlaces As Boolean)
        Try
            InitDataTable()
            If UseGermanPlaces Then
                AddOrte()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub InitDataTable()

        Try
            _Orte = New System.Data.DataTable
            Dim oDataColumn As System.Data.DataColumn
            oDataColumn = New System.Data.DataColumn
            oDataColumn.DataType = Type.GetType("System.Int32")
            oDataColumn.ColumnName = "ID"
            ' ID is the only unique column, so Rows.Add throws when two rows share an ID.
            oDataColumn.Unique = True
            _Orte.Columns.Add(oDataColumn)

            oDataColumn = New System.Data.DataColumn
            oDataColumn.DataType = Type.GetType("System.String")
            oDataColumn.ColumnName = "Landkreis"
            oDataColumn.Unique = False
            _Orte.Columns.Add(oDataColumn)

            oDataColumn = New System.Data.DataColumn
            oDataColumn.DataType = Type.GetType("System.String")
            oDataColumn.ColumnName = "Gemeinde"
            oDataColumn.Unique = False
            _Orte.Columns.Add(oDataColumn)

            oDataColumn = New System.Data.DataColumn
            oDataColumn.DataType = Type.GetType("System.String")
            oDataColumn.ColumnName = "PROJ4"
            oDataColumn.Unique = False
            _Orte.Columns.Add(oDataColumn)

            oDataColumn = New System.Data.DataColumn
            oDataColumn.DataType = Type.GetType("System.Double")
            oDataColumn.ColumnName = "Rechtswert"
            oDataColumn.Unique = False
            _Orte.Columns.Add(oDataColumn)

            oDataColumn = New System.Data.DataColumn
            oDataColumn.DataType = Type.GetType("System.Double")
            oDataColumn.ColumnName = "Hochwert"
            oDataColumn.Unique = False
            _Orte.Columns.Add(oDataColumn)

            oDataColumn = New System.Data.DataColumn
            oDataColumn.DataType = Type.GetType("System.Int32")
            oDataColumn.ColumnName = "Bundesland"
            oDataColumn.Unique = False
            _Orte.Columns.Add(oDataColumn)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The table itself is returned, so callers see and can change the same rows.
    ''' </summary>
    Public ReadOnly Property Orte() As System.Data.DataTable
        Get
            Return _Orte
        End Get
    End Property

    ''' <summary>
    ''' Removes the rows but keeps the columns, so the same object can be filled again.
    ''' </summary>
    Public Sub Clear()
        _Orte.Clear()
    End Sub


    Public Sub AddOrt(ByVal Ort As clsDataOrt)
        Dim oRow As System.Data.DataRow = _Orte.NewRow
        oRow("ID") = Ort.ID
        oRow("Landkreis") = Ort.Landkreis
        oRow("Gemeinde") = Ort.Name
        oRow("Rechtswert") = Ort.X
        oRow("Hochwert") = Ort.Y
        oRow("Bundesland") = Ort.Bundesland
        oRow("PROJ4") = Ort.PROJ4

        _Orte.Rows.Add(oRow)

    End Sub

    ''' <summary>
    ''' IDs restart at 1 on each call. A second call without Clear therefore breaks the unique ID
    ''' rule on its first place, the error is caught, and nothing from the second file is added.
    ''' </summary>
    Public Sub AddOrte(Optional ByVal DataFile As String = "")
        Dim x As Double
        Dim y As Double
        Dim count As Integer = 0
        Try

            If File.Exists(DataFile) = False Then Exit Sub

            Dim oSettings As New XmlReaderSettings
            ' DTDs are refused and no resolver is set, so the reader loads no outside entities or
            ' documents.
            oSettings.DtdProcessing = DtdProcessing.Prohibit
            oSettings.XmlResolver = Nothing
            Dim xDoc As XPathDocument
            Using oReader As XmlReader = XmlReader.Create(DataFile, oSettings)
                xDoc = New XPathDocument(oReader)
            End Using
            Dim nav As XPathNavigator = xDoc.CreateNavigator()
            Dim iter As XPathNodeIterator = nav.Select("//MBCSRegion/MBCSOrte")
            iter.MoveNext()
            ' The PROJ4 attribute of the first MBCSOrte element is given to every place loaded.
            Dim PROJ4 As String = iter.Current.GetAttribute("OrtePROJ4", "")
            iter = nav.Select("//MBCSRegion/MBCSOrte/MBCSOrt")
            While iter.MoveNext
                Dim Name As String = iter.Current.GetAttribute("OrtName", "")
                ' A missing or non-numeric OrtRW or OrtHW makes Double.Parse throw, which ends the
                ' loop but keeps the rows already added. InvariantCulture makes the dot the
                ' decimal sign, as in 3512345.5.
                x = Double.Parse(iter.Current.GetAttribute("OrtRW", ""), System.Globalization.CultureInfo.InvariantCulture)
                y = Double.Parse(iter.Current.GetAttribute("OrtHW", ""), System.Globalization.CultureInfo.InvariantCulture)
                count = count + 1
                ' The third MBCSOrt gets ID 3. Landkreis is empty and Bundesland is 0 for every
                ' place read from the file.
                AddOrt(New clsDataOrt(count, "", Name, x, y, 0, PROJ4))
            End While
        Catch ex As Exception
        End Try
    End Sub
End Class
