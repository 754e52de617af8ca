Imports System.Data.Common
Imports System.Data.SqlClient
Imports Npgsql
Imports MySql.Data.MySqlClient
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports Oracle.ManagedDataAccess.Client
Imports Oracle.ManagedDataAccess.Types
Imports System.Data.SQLite

Namespace Components
Partial Public Class clsAccess

#Region " Funktionen "

#Region " DataTable "

#Region " To... "

#Region " File "

#Region "DBF"
    ''' <summary>
    ''' Erzeugt aus einem DataTable Objekt eine DBF - Datei
    ''' </summary>
    ''' <param name="oDataTable">DataTable, welcher exportiert werden soll</param>
    ''' <param name="FilePath">Pfad, unter welchem die Datei erzeugt werden soll</param>
    ''' <param name="ExcludeColumns">Bestimmte Spalten, welche nicht exportiert werden sollen (optional)</param>
    ''' <param name="FieldLength">Verschiedene maximale Feldlängen der Dbase-Datei (optional)</param>
    ''' <param name="oProgress">Frmprogress-Objekt zur Anzeige des Progresses (optional)</param>
    ''' <param name="oEncoding">Encoding, welches verwendet werden soll (optional)</param>
    Public Sub DataTableToDBFFile(ByVal oDataTable As DataTable, _
                                ByVal FilePath As String, _
                                Optional ByVal ExcludeColumns As List(Of String) = Nothing, _
                                Optional ByVal FieldLength As Dictionary(Of String, Integer) = Nothing, _
                                Optional ByVal oProgress As Forms.frmProgress = Nothing, _
                                Optional ByVal oEncoding As System.Text.Encoding = Nothing)

        ' Encoding setzen
        If oEncoding Is Nothing Then oEncoding = System.Text.Encoding.GetEncoding(1252)

        ' Arbeitsobjekte
        Dim oFiles As New BaseClasses.clsFileFunctions
        ' This stays empty unless the target is on a network drive. The final Move only runs when
        ' it is set.
        Dim TempDestination As String = ""
        Dim TempSourceDirectory As String = ""

        ' Prüfen ob bereits vorhanden
        If System.IO.File.Exists(FilePath) Then System.IO.File.Delete(FilePath)

        ' Kann nicht erzeugt werden!
        If System.IO.File.Exists(FilePath) Then Throw New Exception("Die Ausgabedatei konnte nicht erzeugt werden.")

        ' Cancel
        If Not oProgress Is Nothing Then oProgress.AllowCancel = False

        ' Netzlaufwerk?
        If clsGlobalFunctions.IsOnNetworkDrive(FilePath) Then

            ' Zielpfad für spätere Verschiebung merken
            TempDestination = FilePath

            ' Temp-Datei erzeugen
            FilePath = oFiles.GetTempFileName(".dbf", TempSourceDirectory, False)

            ' Temp-Pfad prüfen
            If TempSourceDirectory.EndsWith("\") = False Then TempSourceDirectory += "\"

            ' Temp Source abschließen
            FilePath = TempSourceDirectory + FilePath

        End If


        ' Ausschlussliste init
        If ExcludeColumns Is Nothing Then ExcludeColumns = New List(Of String)

        ' Feldlängen init
        If FieldLength Is Nothing Then FieldLength = New Dictionary(Of String, Integer)

        ' DBF Header anlegen
        Dim oDbf As New dBASE.NET.Dbf(oEncoding)

        ' Fields are added in column order, skipping excluded columns. The row loop relies on the
        ' same order and skip rule to map ValueColumn to the field index.
        For Each oDataColumn As DataColumn In oDataTable.Columns

            ' Spalte fehlt?
            If ExcludeColumns.Contains(oDataColumn.ColumnName) = True Then

            Else

                ' DBF Feldzeichenfolge
                Dim dBASELabel As String = oDataColumn.ColumnName.ToUpper

                ' Nur 10 Zeichen in DBF erlaubt
                If dBASELabel.Length > 10 Then dBASELabel = dBASELabel.Substring(0, 10)

                ' Feldtypliste ermitteln
                Select Case oDataColumn.DataType.Name.ToLower

                    Case "guid"
                        ' GUID wird als Zeichenfolge gespeichert, Prüfung und entsprechendes Parsing bereits beim Füllen des DataTable!
                        Dim oField As New dBASE.NET.DbfField(dBASELabel, dBASE.NET.DbfFieldType.Character, 38, 0)
                        oDbf.Fields.Add(oField)

                    Case "int32"
                        ' Ten digits fit Int32.MaxValue, which is 2147483647.
                        Dim oField As New dBASE.NET.DbfField(dBASELabel, dBASE.NET.DbfFieldType.Numeric, 10, 0)
                        oDbf.Fields.Add(oField)

                    Case "int64"
                        ' Nineteen digits fit Int64.MaxValue, which is 9223372036854775807.
                        Dim oField As New dBASE.NET.DbfField(dBASELabel, dBASE.NET.DbfFieldType.Numeric, 19, 0)
                        oDbf.Fields.Add(oField)

                    Case "bit", "boolean"
                        Dim oField As New dBASE.NET.DbfField(dBASELabel, dBASE.NET.DbfFieldType.Logical, 1, 0)
                        oDbf.Fields.Add(oField)

                    Case "double"
                        ' A width of 20 with 8 decimals leaves 11 characters for the sign, the
                        ' integer digits and the decimal point. For example, -1234567890.12345678
                        ' fills all 20.
                        Dim oField As New dBASE.NET.DbfField(dBASELabel, dBASE.NET.DbfFieldType.Float, 20, 8)
                        oDbf.Fields.Add(oField)

                    Case "date", "datetime"
                        ' dBASE stores dates as 8 characters in the form YYYYMMDD, so any time of
                        ' day is lost.
                        Dim oField As New dBASE.NET.DbfField(dBASELabel, dBASE.NET.DbfFieldType.Date, 8, 0)
                        oDbf.Fields.Add(oField)

                    ' Every type not listed above, including Decimal and Int16, becomes a text
                    ' field. Its value is written as a string in the row loop.
                    Case Else
                        Dim FieldLen As Integer = 254
                        ' The key is the original column name, not the upper-cased, 10 character
                        ' label, so lookups are case-sensitive.
                        If FieldLength.ContainsKey(oDataColumn.ColumnName) Then FieldLen = FieldLength(oDataColumn.ColumnName)
                        ' CByte throws an OverflowException for lengths above 255 or below 0, so
                        ' every FieldLength entry must be between 0 and 255.
                        Dim oField As New dBASE.NET.DbfField(dBASELabel, dBASE.NET.DbfFieldType.Character, CByte(FieldLen), 0)
                        oDbf.Fields.Add(oField)

                End Select

            End If


        Next

        ' Zeilen prüfen, Schleife nur als Referenz, bei der Ermittlung des maximalen Feldwerts muss genauer hingeschaut werden
        For Each oDataRow As DataRow In oDataTable.Rows

            ' Zeile anlegen
            Dim dBaseRow As dBASE.NET.DbfRecord = oDbf.CreateRecord

            ' Index für dbase Zeile
            Dim ValueColumn As Integer = 0

            ' Spalten durchlaufen
            For Each oDataColumn As DataColumn In oDataTable.Columns

                ' Spalte fehlt?
                If ExcludeColumns.Contains(oDataColumn.ColumnName) = True Then
                Else

                    ' Wert gefunden?
                    If Not oDataRow.Item(oDataColumn.ColumnName) Is DBNull.Value Then

                        ' Feld ermitteln
                        Dim oValue As Object = oDataRow.Item(oDataColumn.ColumnName)

                        ' Prüfung über dotNET-Namen
                        Select Case oDataColumn.DataType.Name.ToLower

                            ' DBNull values are not written, so the field keeps the record's
                            ' default. ValueColumn still advances below, so later fields stay
                            ' aligned.
                            Case "guid"
                                dBaseRow.Data(ValueColumn) = clsGlobalFunctions.FormatGUID_Std(oValue.ToString)

                            Case "int32", "int64", "bit", "boolean", "double"
                                ' Keine Veränderungen notwendig, DbaseHeader weiß um Formate wie double und ebenso kann FoxPro mit float-Daten in dbf umgehen
                                dBaseRow.Data(ValueColumn) = oValue

                            ' Date fields hold only the date part, so the time of day is dropped
                            ' when the file is written.
                            Case "date", "datetime"
                                ' datetime in date konvertieren
                                dBaseRow.Data(ValueColumn) = CDate(oValue)

                            Case Else
                                ' Strings kürzen
                                Dim oString As String = clsGlobalFunctions.NZ(oValue, "").ToString
                                If FieldLength.ContainsKey(oDataColumn.ColumnName) Then
                                    ' Bestimmte Kürzung? Nur wenn länger als erlaubt
                                    If oString.Length > FieldLength(oDataColumn.ColumnName) Then oString = oString.Substring(0, FieldLength(oDataColumn.ColumnName))
                                Else
                                    ' Kürzung auf 254 Zeichen
                                    If oString.Length > 254 Then oString = oString.Substring(0, 254)
                                End If
                                ' Sicher nun einfügen
                                dBaseRow.Data(ValueColumn) = oString

                        End Select

                    End If

                    ' Index erhöhen
                    ValueColumn += 1

                End If

            Next

            ' Zeile nun hinzufügen
            oDbf.Records.Add(dBaseRow)

            ' Prozess erhöhen
            If Not oProgress Is Nothing Then oProgress.PerformStep()

        Next

        ' Datei wegschreiben, Version ist zwar Thema, aber es interessiert unsere Anwendung (noch) nicht
        oDbf.Write(FilePath, dBASE.NET.DbfVersion.Unknown)

        ' Umverteilung? Nur, wenn ein ursprünglicher Zielpfad existiert
        If TempDestination.Trim <> "" Then System.IO.File.Move(FilePath, TempDestination)

    End Sub

#End Region

#End Region

#End Region

#End Region

#End Region

End Class
End Namespace
