' Scans the text columns of registered database tables and replaces or flags characters whose
' UTF-16 code is above MaxValidCharCode or on a list of codes marked as not valid. InitData fills
' that list with control ranges and a default replacement table. ReplaceChars decides for each
' character, using GetCharCode, whether to keep it, substitute it or drop it, and it also builds a
' marked copy of the text. DoWork reads each table registered through AddTable in key-ordered
' batches, sends every non-empty text value through ReplaceChars and writes changed values back
' with UPDATE statements, while a progress form shows one step per row. Changing Connection or
' ConnectionFile reruns InitData, which empties the table list, so AddTable must be called after
' the connection is set.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.Forms


Namespace Components
    Public Class clsReplaceUnicode

        ''' <summary>
        ''' Progress form for DoWork. It is created on demand, shown as a child of _hWndOwner, and
        ''' set back to Nothing whenever DoWork ends.
        ''' </summary>
        Private WithEvents _Progress As frmProgress = Nothing

        Private _Access As New clsAccess
        ''' <summary>
        ''' Lazily rebuilds the helper if the field was cleared, so callers never receive Nothing.
        ''' </summary>
        Private ReadOnly Property Access As clsAccess
            Get
                If _Access Is Nothing Then
                    _Access = New clsAccess
                End If
                Return _Access
            End Get
        End Property

        Private _Connection As Object = Nothing
        Private _ConnectionFile As String = ""
        Private _Tables As New Collections.Hashtable 'NAME der Tabelle, Key 1. Spalte
        ''' <summary>
        ''' ReplaceChars looks entries up with intCode.ToString, so keys must be plain decimal
        ''' strings such as "8211". A key in any other form is never matched.
        ''' </summary>
        Private _ReplaceTable As New Collections.Hashtable 'NAME der Zahl der Unicode in DEZIMAL, wert der Ersatzstring
        ''' <summary>
        ''' With the default empty string and IsUseStandardReplaceChar on, unknown flagged
        ''' characters are removed from the text.
        ''' </summary>
        Private _StdReplace As String = ""
        ''' <summary>
        ''' Codes up to this value count as valid unless they are on _NotValidCharCodes. The default
        ''' 255 lets 160 to 255 through, for example 196 for "Ä".
        ''' </summary>
        Private _MaxValidCharCode As Integer = 255
        ''' <summary>
        ''' Codes treated as not valid even when they are at or below _MaxValidCharCode.
        ''' AddReplaceCharCode adds every code it maps to this list.
        ''' </summary>
        Private _NotValidCharCodes As New System.Collections.Generic.List(Of Integer)

        Private _IsReplaceChars As Boolean = True
        Private _UseStdReplace As Boolean = True
        Private _IsMarkOnlyUnknown As Boolean = True

        Private _hWndOwner As Integer = 0
        Private _AppTitle As String = ""
        ''' <summary>
        ''' With no connection, AddTable and DoWork both return False until Connection or
        ''' ConnectionFile is set. Only the character tables are usable here.
        ''' </summary>
        Public Sub New()
            Try
                _Connection = Nothing
                _ConnectionFile = ""
                InitData()
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' If opening the file throws, the catch also skips InitData, which leaves the not-valid
        ''' list and the replace table empty.
        ''' </summary>
        Public Sub New(ByVal NewConnectionFile As String)
            Try
                _Connection = Access.ConnectDataBase_File(NewConnectionFile, "", False, False)
                _ConnectionFile = NewConnectionFile
                InitData()
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' The file name is derived from the given connection. If that call throws, InitData is
        ''' skipped and the default lists stay empty.
        ''' </summary>
        Public Sub New(ByVal NewConnection As Object)
            Try
                _Connection = NewConnection
                _ConnectionFile = Access.GetFileName(_Connection)
                InitData()
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Clears the registered tables but neither of the character collections. Codes added
        ''' earlier by the caller survive a reconnect, while the built-in codes below get their
        ''' default replacement strings back.
        ''' </summary>
        Private Sub InitData()
            Try
                ClearTables()
                Dim intI As Integer
                For intI = 0 To 31
                    ' Tab (9), line feed (10) and carriage return (13) stay valid, so line breaks
                    ' and tabs in text columns are kept.
                    If CType(intI, Integer) <> 9 And CType(intI, Integer) <> 10 And CType(intI, Integer) <> 13 Then
                        AddNotValidCharCode(CType(intI, Integer))
                    End If
                Next intI
                For intI = 127 To 159
                    AddNotValidCharCode(CType(intI, Integer))
                Next intI


                ' Each mapping also flags its code as not valid. This matters for 22 and 129–150,
                ' which are below 255 and would otherwise be copied unchanged. For example, 150
                ' becomes "-".
                AddReplaceCharCode(22, "")
                AddReplaceCharCode(129, "")
                AddReplaceCharCode(132, Chr(34))
                AddReplaceCharCode(133, "...")
                AddReplaceCharCode(147, Chr(34))
                AddReplaceCharCode(150, "-")
                AddReplaceCharCode(339, "oe")
                AddReplaceCharCode(352, "S")
                AddReplaceCharCode(353, "s")
                AddReplaceCharCode(381, "Z")
                AddReplaceCharCode(382, "z")
                AddReplaceCharCode(8211, "-")
                AddReplaceCharCode(8220, Chr(34))
                AddReplaceCharCode(8221, Chr(34))
                AddReplaceCharCode(8222, Chr(34))
                AddReplaceCharCode(8226, "-")
                AddReplaceCharCode(8230, "...")

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Total row count of all registered tables. DoWork uses it as the progress maximum, one
        ''' step per row. Any failure gives 0.
        ''' </summary>
        Public ReadOnly Property NumData As Integer
            Get
                Dim intResult As Integer
                Dim dicEntry As Collections.DictionaryEntry
                Dim strValueField As String
                Dim strTable As String

                Try
                    intResult = 0
                    For Each dicEntry In _Tables
                        strValueField = dicEntry.Value.ToString
                        strTable = dicEntry.Key.ToString
                        intResult += Access.DCount(_Connection, "*", strTable, "", 0, Nothing, True)
                    Next dicEntry

                    Return intResult

                Catch ex As Exception
                    Return 0
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Replacement text for flagged characters that have no entry in ReplaceTable. It is used
        ''' only while IsUseStandardReplaceChar is True.
        ''' </summary>
        Property StandardReplace As String

            Get
                Return _StdReplace
            End Get
            Set(ByVal Value As String)
                _StdReplace = Value
            End Set

        End Property

        Public Property AppTitle As String
            Get
                Return _AppTitle
            End Get
            Set(value As String)
                _AppTitle = value
            End Set
        End Property

        Public Property hWndOwner As Integer
            Get
                Return _hWndOwner
            End Get
            Set(value As Integer)
                _hWndOwner = value
            End Set
        End Property


        ''' <summary>
        ''' Raising this to 65535 turns off the range test, so only codes on the not-valid list are
        ''' then handled.
        ''' </summary>
        Public Property MaxValidCharCode As Integer
            Get
                Return _MaxValidCharCode
            End Get
            Set(value As Integer)
                _MaxValidCharCode = value
            End Set
        End Property

        ''' <summary>
        ''' true: nur unbekannte Unicode-Zeichen werden markiert
        ''' false: bekannte und unbekannte unicode werden ausgewiesen
        ''' </summary>
        Public Property IsMarkOnlyUnknown As Boolean
            Get
                Return _IsMarkOnlyUnknown
            End Get
            Set(value As Boolean)
                _IsMarkOnlyUnknown = value
            End Set
        End Property
        ''' <summary>
        ''' Wenn der Wert FALSE ist, wird keine Ersetzung 
        ''' vorgenommen, nur die Unicode-Zeichen ausgewiesen
        ''' </summary>
        Public Property IsReplaceChars As Boolean
            Get
                Return _IsReplaceChars
            End Get
            Set(value As Boolean)
                _IsReplaceChars = value
            End Set
        End Property

        ''' <summary>
        ''' When False, unknown flagged characters are still dropped from the result, but
        ''' ReplaceChars then reports HasChanges as False for that text, so DoWork does not write it
        ''' back.
        ''' </summary>
        Public Property IsUseStandardReplaceChar As Boolean
            Get
                Return _UseStdReplace
            End Get
            Set(value As Boolean)
                _UseStdReplace = value
            End Set
        End Property

        ''' <summary>
        ''' Entries added directly here are matched only for codes that are already flagged. Being
        ''' above MaxValidCharCode or on the not-valid list is the flag, and AddReplaceCharCode is
        ''' what sets the second one.
        ''' </summary>
        Public ReadOnly Property ReplaceTable As Collections.Hashtable
            Get
                Return _ReplaceTable
            End Get
        End Property

        ''' <summary>
        ''' The setter reruns InitData, so tables registered before must be added again.
        ''' </summary>
        Public Property Connection As Object
            Get
                Return _Connection
            End Get
            Set(ByVal Value As Object)
                _Connection = Value
                _ConnectionFile = Access.GetFileName(_Connection)
                InitData()
            End Set
        End Property

        ''' <summary>
        ''' Opens a new connection from the file and resets the table list through InitData.
        ''' </summary>
        Public Property ConnectionFile As String
            Get
                Return _ConnectionFile
            End Get
            Set(ByVal Value As String)
                _ConnectionFile = Value
                _Connection = Access.ConnectDataBase_File(_ConnectionFile, "", False, False)
                InitData()
            End Set
        End Property

        ''' <summary>
        ''' Registers a table to scan, keyed by table name, with its key column as the value. A
        ''' table already registered keeps its first key column.
        ''' </summary>
        Public Function AddTable(ByVal TableName As String, ByVal KeyFieldName As String) As Boolean
            Try

                If _Connection Is Nothing Then Return False
                If _Tables.Contains(TableName) = False Then
                    If Access.ExistTable(_Connection, TableName, Nothing, False) = True Then
                        If KeyFieldName <> "" Then
                            If Access.ExistField(_Connection, TableName, KeyFieldName, Nothing) = True Then
                                _Tables.Add(TableName, KeyFieldName)
                            End If
                        Else
                            _Tables.Add(TableName, KeyFieldName)
                        End If
                    End If
                End If
                ' True also covers a missing table or key column, where nothing is added. False
                ' only means no connection or an exception.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Duplicates are ignored, so the list holds each code once.
        ''' </summary>
        Public Function AddNotValidCharCode(ByVal CharCode As Integer) As Boolean
            Try
                If _NotValidCharCodes.Contains(CharCode) = False Then _NotValidCharCodes.Add(CharCode)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Adding an existing code overwrites its replacement string. The code is always flagged as
        ''' not valid, so even a code at or below MaxValidCharCode gets replaced.
        ''' </summary>
        Public Function AddReplaceCharCode(ByVal ReplaceCharCode As Integer, ByVal ReplaceString As String) As Boolean
            Try
                If _NotValidCharCodes.Contains(ReplaceCharCode) = False Then _NotValidCharCodes.Add(ReplaceCharCode)
                If _ReplaceTable.Contains(ReplaceCharCode.ToString) Then
                    _ReplaceTable.Remove(ReplaceCharCode.ToString)
                End If
                _ReplaceTable.Add(ReplaceCharCode.ToString, ReplaceString)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Removes a mapping and its not-valid flag, then restores the default control ranges.
        ''' Removing 133 therefore keeps it flagged as unknown. Removing 339 leaves it flagged only
        ''' because 339 exceeds the default MaxValidCharCode of 255.
        ''' </summary>
        Public Function RemoveReplaceCharCode(ByVal ReplaceCharCode As Integer) As Boolean
            Try
                If _ReplaceTable.Contains(ReplaceCharCode.ToString) Then
                    _ReplaceTable.Remove(ReplaceCharCode.ToString)
                    If _NotValidCharCodes.Contains(ReplaceCharCode) Then
                        _NotValidCharCodes.Remove(ReplaceCharCode)
                        Dim intI As Integer
                        For intI = 0 To 31
                            If CType(intI, Integer) <> 9 And CType(intI, Integer) <> 10 And CType(intI, Integer) <> 13 Then
                                AddNotValidCharCode(CType(intI, Integer))
                            End If
                        Next intI
                        For intI = 127 To 159
                            AddNotValidCharCode(CType(intI, Integer))
                        Next intI

                    End If
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Called by InitData, which is why every connection change forgets the registered tables.
        ''' </summary>
        Public Function ClearTables() As Boolean
            Try
                _Tables.Clear()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        Public Function ClearReplaceCharCodes() As Boolean
            Try
                _ReplaceTable.Clear()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' After this call, only codes above MaxValidCharCode are flagged, including codes that
        ''' still have replacement entries.
        ''' </summary>
        Public Function ClearNotValidCharCodes() As Boolean
            Try
                _NotValidCharCodes.Clear()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Returns the numeric UTF-16 code unit of the first character. An empty string throws on
        ''' b(0) and yields -1. Characters outside the BMP are split by the caller into two
        ''' surrogate halves, each above 255.
        ''' </summary>
        Public Function GetCharCode(ByVal sText As String) As Integer
            Try

                Dim enc = System.Text.Encoding.Unicode
                Dim b() As Byte
                Dim byHigh, byLow As Byte
                Dim dec As Integer
                b = enc.GetBytes(sText)
                byHigh = b(0)
                byLow = b(1)
                ' The formula equals b(1) * 256 + b(0). For "€" the bytes are 172 and 32, giving
                ' 32*255 + 172 + 32 = 8364.
                dec = byLow * 255 + byHigh + byLow

                Return dec

            Catch ex As Exception
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Reverses GetCharCode by building the two little-endian UTF-16 bytes for a code and
        ''' decoding them. Any failure returns an empty string.
        ''' </summary>
        Public Function GetChar(ByVal CharCode As Integer) As String
            Try
                Dim Zaehler1, Zaehler2 As Integer
                Dim bChars() As Char
                Dim enc = System.Text.Encoding.Unicode
                Dim b() As Byte = New Byte(1) {}
                Dim ByteHigh, ByteLow As Integer
                Dim intMaxAllInByte As Integer
                ByteHigh = 0
                ByteLow = 0
                Zaehler1 = 0
                ' Finds the smallest multiplier whose 256-wide block contains CharCode, which
                ' equals CharCode \ 256 for non-negative input.
                Do While 1 = 1
                    intMaxAllInByte = Zaehler1 * 256 + 255
                    If CharCode <= intMaxAllInByte Then
                        ByteHigh = Zaehler1
                        Exit Do
                    End If
                    Zaehler1 = Zaehler1 + 1
                Loop
                ' For 8211, ByteHigh is 32 and ByteLow is 8211 - 32 - 8160 = 19, so the bytes {19,
                ' 32} decode to U+2013.
                ByteLow = CharCode - ByteHigh - 255 * ByteHigh

                b(0) = ByteLow
                b(1) = ByteHigh
                bChars = enc.GetChars(b)
                Return bChars(0).ToString
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Walks the text one UTF-16 unit at a time and returns the rewritten text. The ByRef
        ''' outputs carry the distinct known and unknown flagged codes, a copy of the text with
        ''' flagged characters wrapped in UNICODE tags, and whether the result should be written
        ''' back. On any exception the input comes back unchanged.
        ''' </summary>
        Public Function ReplaceChars(ByVal sText As String, Optional ByRef KnownCharCodesUnicode As Collections.Generic.List(Of Integer) = Nothing,
                                     Optional ByRef UnknownCharCodesUnicode As Collections.Generic.List(Of Integer) = Nothing,
                                     Optional ByRef MarkedText As String = "",
                                     Optional ByRef HasChanges As Boolean = False) As String
            Try
                Dim intI, intCode As Integer
                Dim sResult As New System.Text.StringBuilder
                Dim sMarkedText As New System.Text.StringBuilder
                Dim sReplace, sOneChar As String
                Dim TextHasUnknownChars As Boolean = False
                HasChanges = False
                ' The lists are replaced on every call, so they describe only this text and never
                ' accumulate across calls.
                KnownCharCodesUnicode = New Collections.Generic.List(Of Integer)
                UnknownCharCodesUnicode = New Collections.Generic.List(Of Integer)
                For intI = 0 To sText.Length - 1
                    sOneChar = sText.Substring(intI, 1)
                    intCode = GetCharCode(sOneChar)
                    ' A character is flagged if it is above the range or listed. For "Ä–" with the
                    ' defaults, 196 passes, and 8211 is flagged and known, so it becomes "-".
                    If intCode > _MaxValidCharCode Or _NotValidCharCodes.Contains(intCode) = True Then
                        If _ReplaceTable.Contains(intCode.ToString) = True Then
                            If Not KnownCharCodesUnicode.Contains(intCode) Then KnownCharCodesUnicode.Add(intCode)
                        Else
                            TextHasUnknownChars = True
                            If Not UnknownCharCodesUnicode.Contains(intCode) Then UnknownCharCodesUnicode.Add(intCode)
                        End If
                        If _IsReplaceChars = True Then

                            If _ReplaceTable.Contains(intCode.ToString) = True Then
                                sReplace = _ReplaceTable(intCode.ToString).ToString
                                sResult.Append(sReplace)
                                HasChanges = True
                            ElseIf _UseStdReplace = True Then
                                sReplace = _StdReplace

                                sResult.Append(sReplace)
                                HasChanges = True
                            Else
                                ' Nothing is appended here, so the character is removed from the
                                ' result as well.
                                HasChanges = True
                            End If

                        Else
                            sResult.Append(sOneChar)
                        End If
                        ' By default only unknown codes get tags. For example, 8364 is marked as
                        ' <UNICODE CharCode=8364 Type=UnknownUnicode>€</UNICODE>, while known
                        ' codes appear plain.
                        If _IsMarkOnlyUnknown = False Or _ReplaceTable.Contains(intCode.ToString) = False Then
                            If _ReplaceTable.Contains(intCode.ToString) = True Then
                                sMarkedText.Append("<UNICODE CharCode=" & intCode.ToString & " Type=KnownUnicode>" & sOneChar & "</UNICODE>")
                            Else
                                sMarkedText.Append("<UNICODE CharCode=" & intCode.ToString & " Type=UnknownUnicode>" & sOneChar & "</UNICODE>")
                            End If
                        Else
                            sMarkedText.Append(sOneChar)
                        End If
                    Else
                        sResult.Append(sOneChar)
                        sMarkedText.Append(sOneChar)
                    End If
                Next

                ' If any unknown character was found without a standard replacement, the whole
                ' text is reported as unchanged. DoWork then skips the update, including any known
                ' replacements in that text.
                If TextHasUnknownChars = True And _UseStdReplace = False Then
                    HasChanges = False
                End If

                MarkedText = sMarkedText.ToString
                Return sResult.ToString
            Catch ex As Exception
                Return sText
            End Try
        End Function

        ''' <summary>
        ''' Runs the replacement over every registered table and returns True only if all tables
        ''' were processed. Each UPDATE runs immediately without a transaction in this method, so a
        ''' cancel or error leaves earlier rows already changed.
        ''' </summary>
        Public Function DoWork() As Boolean
            Dim strAktTable As String
            Dim strAktKeyField As String
            Dim colValueFields As Collection
            Dim strSQL As String = ""
            Dim dtaDataset As DataSet
            Dim dicEntry As Collections.DictionaryEntry
            Dim blnBeforeWasClosed As Boolean = False
            Dim strSBQNew As New Text.StringBuilder
            Dim strAktValue As String = ""
            Dim strNewValue As String = ""
            Dim blnHasChanges As Boolean = False
            Dim listKnownCharCodesUnicode As Generic.List(Of Integer) = Nothing  'Hier stehen *jetzt* die *Dezimal-Codes*
            Dim listUnknownCharCodesUnicode As Generic.List(Of Integer) = Nothing 'Hier stehen *jetzt* die *Dezimal-Codes*
            Dim listKnownCharCodes As New Generic.List(Of Integer) 'Hier stehen *jetzt* die *Dezimal-Codes*
            Dim intKeyValue As Integer = 0
            Dim strKeyValue As String = ""
            Dim strMarkedText As String = ""

            Try

                If _Connection Is Nothing Then Return False

                ' The connection is opened only when needed, and the Finally block closes it again
                ' only in that case.
                If Access.GetConnState(_Connection) <> ConnectionState.Open Then
                    blnBeforeWasClosed = True
                    Access.SetConnState(_Connection, ConnectionState.Open, False)
                End If


                If _Progress Is Nothing Then
                    _Progress = New frmProgress(False)
                End If
                With _Progress
                    .Title = _AppTitle
                    .MinValue = 0
                    ' NumData counts rows, and PerformStep is called once per row read.
                    .MaxValue = Me.NumData
                    .Increment = 1
                    .Value = 0
                    .InfoText = "Unicode-Zeichen werden gesucht und ersetzt... Bitte warten..."
                    .ShowAsChild(_hWndOwner)
                End With

                ' Only these DBMS values continue. Any other returns False, and the Finally block
                ' closes the progress form that is already shown.
                Select Case Access.DBMS(_Connection)
                    Case eDBMS.eAccess, eDBMS.eAccess, eDBMS.eOracle, eDBMS.eSQLServer

                    Case Else
                        Return False
                End Select


                For Each dicEntry In _Tables
                    strAktKeyField = dicEntry.Value.ToString
                    strAktTable = dicEntry.Key.ToString
                    colValueFields = Access.GetAllTextFieldNames(_Connection, strAktTable, Nothing)

                    If colValueFields.Count > 0 Then

                        ' Selects the key column plus every text column. For Access the batch is
                        ' capped with TOP 10000.
                        strSBQNew = New Text.StringBuilder
                        Select Case Access.DBMS(_Connection)
                            Case eDBMS.eAccess, eDBMS.eAccess
                                strSBQNew.Append("SELECT TOP 10000 " & strAktKeyField)
                            Case eDBMS.eSQLServerCompact
                                strSBQNew.Append("SELECT TOP (10000) " & strAktKeyField)
                            Case Else
                                strSBQNew.Append("SELECT " & strAktKeyField)
                        End Select
                        For intI As Integer = 1 To colValueFields.Count
                            strSBQNew.Append("," & colValueFields.Item(intI).ToString)
                        Next
                        strSBQNew.Append(" FROM " & strAktTable)
                        intKeyValue = 0
                        strKeyValue = ""
                        Do While 1 = 1
                            strSQL = strSBQNew.ToString
                            ' A key column whose name contains "GUID" (case-sensitive) is paged by
                            ' formatted GUID text. Any other key is compared as a number.
                            If strAktKeyField.Contains("GUID") Then
                                If strKeyValue.Trim <> "" Then
                                    strSQL = strSQL & " WHERE " & strAktKeyField & " > " & clsGlobalFunctions.FormatGUID(strKeyValue, _Connection, ",", True)
                                End If
                                Select Case Access.DBMS(_Connection)
                                    Case eDBMS.eAccess, eDBMS.eAccess
                                        strSQL = strSQL & " ORDER BY " & strAktKeyField
                                    Case eDBMS.eOracle
                                        If strKeyValue.Trim <> "" Then
                                            strSQL = strSQL & " AND ROWNUM < 10001 ORDER BY " & strAktKeyField
                                        Else
                                            strSQL = strSQL & " WHERE ROWNUM < 10001 ORDER BY " & strAktKeyField
                                        End If

                                End Select
                            Else
                                ' Numeric paging starts after 0, so rows whose key is 0 or less
                                ' are never read.
                                strSQL = strSQL & " WHERE " & strAktKeyField & " > " & intKeyValue
                                Select Case Access.DBMS(_Connection)
                                    Case eDBMS.eAccess, eDBMS.eAccess

                                        strSQL = strSQL & " ORDER BY " & strAktKeyField
                                    Case eDBMS.eOracle

                                        strSQL = strSQL & " AND ROWNUM < 10001 ORDER BY " & strAktKeyField

                                End Select

                            End If
                            ' Each pass continues after the last key of the previous batch. The
                            ' loop ends when a query returns no dataset or no rows.
                            dtaDataset = Access.GetDataSet(_Connection, strSQL, 0, False, Nothing, True, 0)

                            If dtaDataset Is Nothing Then
                                Exit Do
                            End If
                            If dtaDataset.Tables(0).Rows.Count = 0 Then
                                Exit Do
                            End If


                            For Each drwData As DataRow In dtaDataset.Tables(0).Rows

                                ' Cancel asks for confirmation per row. Answering No clears the
                                ' flag and continues, while Yes returns False with earlier updates
                                ' kept.
                                If _Progress.IsCancelClicked Then
                                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?",
                                                       _AppTitle,
                                                       MessageBoxButtons.YesNo,
                                                       MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                                        _Progress.CloseProgress()
                                        _Progress = Nothing

                                        Return False

                                    Else
                                        _Progress.IsCancelClicked = False
                                    End If
                                End If
                                If Not _Progress Is Nothing Then
                                    _Progress.PerformStep()
                                End If

                                ' The last row of a batch leaves its key here, which sets the
                                ' lower bound for the next query.
                                If strAktKeyField.Contains("GUID") Then
                                    strKeyValue = clsGlobalFunctions.NZ(drwData.Item(strAktKeyField), "").ToString
                                Else
                                    intKeyValue = clsGlobalFunctions.NZ(drwData.Item(strAktKeyField), -1)
                                End If

                                For intI As Integer = 1 To colValueFields.Count

                                    ' The value is trimmed before ReplaceChars, so any value that
                                    ' gets updated also loses its leading and trailing spaces.
                                    strAktValue = clsGlobalFunctions.NZ(drwData.Item(colValueFields.Item(intI).ToString), "").ToString.Trim
                                    If strAktValue <> "" Then
                                        strNewValue = ReplaceChars(strAktValue, listKnownCharCodesUnicode, listUnknownCharCodesUnicode, strMarkedText, blnHasChanges)
                                        If listUnknownCharCodesUnicode.Count > 0 Then

                                            For Each intNewCharCodeUnicode As Integer In listKnownCharCodesUnicode
                                                If Not listKnownCharCodes.Contains(intNewCharCodeUnicode) Then listKnownCharCodes.Add(intNewCharCodeUnicode)
                                            Next
                                        End If
                                        ' Writes one column of one row at a time. Single quotes
                                        ' are doubled so the new text stays a valid string
                                        ' literal.
                                        If blnHasChanges = True And _IsReplaceChars = True Then
                                            If strAktKeyField.Contains("GUID") Then
                                                strSQL = "UPDATE " & strAktTable & " SET " & colValueFields.Item(intI).ToString & _
                                            " = '" & strNewValue.Replace("'", "''") & "'" & _
                                            " WHERE " & strAktKeyField & " = " & clsGlobalFunctions.FormatGUID(strKeyValue, _Connection, ",", True)
                                            Else
                                                strSQL = "UPDATE " & strAktTable & " SET " & colValueFields.Item(intI).ToString & _
                                             " = '" & strNewValue.Replace("'", "''") & "'" & _
                                             " WHERE " & strAktKeyField & " = " & intKeyValue
                                            End If
                                            Access.Execute(_Connection, strSQL, 0, Nothing, True)
                                        End If

                                    End If

                                Next

                            Next
                        Loop

                    End If

                Next
                ' Cleared here so the Finally block does not close the form a second time.
                _Progress.CloseProgress()
                _Progress = Nothing
                Return True

            Catch ex As Exception
                Return False
            Finally
                ' Covers error and cancel paths, then restores the closed connection state if
                ' DoWork opened it.
                If Not _Progress Is Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                If blnBeforeWasClosed Then
                    Access.SetConnState(_Connection, ConnectionState.Closed, False)
                End If
            End Try


        End Function


    End Class
End Namespace
