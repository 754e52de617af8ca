' Turns SQL text into a list of SqlLexem spans (start, length, kind) in one left-to-right scan in
' Zerlegen. Each branch recognises one construct, moves the single cursor past it and hands the
' span to Ablegen. The private readers take a start position and return the first position after
' their construct, so the main loop tracks only one index. WortEinordnen classifies words from the
' shared keyword and function sets, the optional schema and the lexemes already produced, so the
' result depends on what came before. GrossSchreiben reruns Zerlegen and uppercases only the
' keyword and function spans in place.
Imports System.Text

Namespace DevEx
''' <summary>
''' Zerlegt SQL-Text in Lexeme, nach denen der <see cref="SqlEditor"/> seinen Text einfärbt.
''' </summary>
Public Class SqlZerleger
    ''' <summary>
    ''' Die bekannten SQL-Schlüsselwörter – die Groß-/Kleinschreibung spielt keine Rolle.
    ''' </summary>
    Public Shared ReadOnly Schluesselwoerter As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "ABSOLUTE", "ACCESS", "ACTION", "ADD", "ALL", "ALTER", "ANALYZE", "AND", "ANY", "ARRAY",
        "AS", "ASC", "ASENSITIVE", "ASSERTION", "AT", "AUTHORIZATION", "AUTOINCREMENT",
        "AVG", "BACKUP", "BEFORE", "BEGIN", "BETWEEN", "BIGINT", "BINARY", "BIT", "BLOB",
        "BOOLEAN", "BOTH", "BREAK", "BROWSE", "BULK", "BY", "BYTE", "CALL", "CASCADE",
        "CASCADED", "CASE", "CAST", "CATALOG", "CHAR", "CHARACTER", "CHECK", "CHECKPOINT",
        "CLOSE", "CLUSTER", "CLUSTERED", "COALESCE", "COLLATE", "COLLATION", "COLUMN",
        "COMMENT", "COMMIT", "COMPUTE", "CONNECT", "CONNECTION", "CONSTRAINT", "CONSTRAINTS",
        "CONTAINS", "CONTINUE", "CONVERT", "CORRESPONDING", "COUNT", "COUNTER", "CREATE",
        "CROSS", "CUBE", "CURRENT", "CURRENT_DATE", "CURRENT_TIME", "CURRENT_TIMESTAMP",
        "CURRENT_USER", "CURSOR", "CYCLE", "DATABASE", "DATE", "DATETIME", "DAY", "DBCC",
        "DEALLOCATE", "DEC", "DECIMAL", "DECLARE", "DEFAULT", "DEFERRABLE", "DEFERRED",
        "DELETE", "DENY", "DESC", "DESCRIBE", "DIAGNOSTICS", "DISABLE", "DISALLOW", "DISCONNECT",
        "DISTINCT", "DISTINCTROW", "DISTRIBUTED", "DO", "DOMAIN", "DOUBLE", "DROP", "DUMP",
        "EACH", "ELSE", "ELSEIF", "ENABLE", "END", "ERRLVL", "ESCAPE", "EXCEPT", "EXCEPTION",
        "EXCLUDE", "EXEC", "EXECUTE", "EXISTS", "EXIT", "EXPLAIN", "EXTERNAL", "EXTRACT",
        "FALSE", "FETCH", "FILE", "FILLFACTOR", "FILTER", "FIRST", "FLOAT", "FOLLOWING",
        "FOR", "FORCE", "FOREIGN", "FREETEXT", "FROM", "FULL", "FUNCTION", "GENERAL", "GET",
        "GLOBAL", "GO", "GOTO", "GRANT", "GROUP", "GROUPING", "HAVING", "HOLDLOCK", "HOUR",
        "IDENTITY", "IF", "IGNORE", "ILIKE", "IMMEDIATE", "IN", "INCLUDE", "INDEX", "INITIALLY",
        "INNER", "INOUT", "INPUT", "INSENSITIVE", "INSERT", "INSTEAD", "INT", "INTEGER",
        "INTERSECT", "INTERVAL", "INTO", "IS", "ISNULL", "ISOLATION", "ITERATE", "JOIN", "KEY",
        "KILL", "LANGUAGE", "LAST", "LATERAL", "LEADING", "LEFT", "LEVEL", "LIKE", "LIMIT",
        "LINENO", "LOCAL", "LOCALTIME", "LOCALTIMESTAMP", "LOCK", "LONG", "LONGBINARY",
        "LONGTEXT", "LOOP", "LOWER", "MATCH", "MATERIALIZED", "MAX", "MEMO", "MERGE", "MIN",
        "MINUS", "MINUTE", "MOD", "MODIFY", "MODULE", "MONEY", "MONTH", "NAMES", "NATIONAL",
        "NATURAL", "NCHAR", "NEXT", "NO", "NOCHECK", "NONCLUSTERED", "NONE", "NORMALIZE",
        "NOT", "NOTNULL", "NOWAIT", "NULL", "NULLIF", "NULLS", "NUMBER", "NUMERIC", "NVARCHAR",
        "OF", "OFF", "OFFSET", "OFFSETS", "OLD", "ON", "ONLY", "OPEN", "OPENQUERY", "OPENROWSET",
        "OPTION", "OR", "ORDER", "OTHERS", "OUT", "OUTER", "OUTPUT", "OVER", "OVERLAPS", "OWNER",
        "PARAMETER", "PARTIAL", "PARTITION", "PASSWORD", "PERCENT", "PIVOT", "PLAN", "PRECEDING",
        "PRECISION", "PREPARE", "PRESERVE", "PRIMARY", "PRINT", "PRIOR", "PRIVILEGES", "PROC",
        "PROCEDURE", "PUBLIC", "PURGE", "QUERY", "QUOTA", "RAISERROR", "RANGE", "READ",
        "READTEXT", "REAL", "RECONFIGURE", "RECURSIVE", "REFERENCES", "REFRESH", "REGEXP",
        "RELATIVE", "RENAME", "REPEAT", "REPLACE", "REPLICATION", "RESTORE", "RESTRICT", "RESULT",
        "RETURN", "RETURNING", "RETURNS", "REVERT", "REVOKE", "RIGHT", "ROLE", "ROLLBACK", "ROLLUP",
        "ROW", "ROWCOUNT", "ROWGUIDCOL", "ROWNUM", "ROWS", "RULE", "SAVE", "SAVEPOINT", "SCHEMA",
        "SCROLL", "SEARCH", "SECOND", "SECTION", "SECURITY", "SELECT", "SENSITIVE", "SEQUENCE",
        "SESSION", "SESSION_USER", "SET", "SETS", "SETUSER", "SHARE", "SHORT", "SHUTDOWN", "SIMILAR",
        "SIMPLE", "SINGLE", "SIZE", "SMALLINT", "SOME", "SQL", "START", "STATISTICS", "STORAGE",
        "SUBSTRING", "SUM", "SYNONYM", "SYSTEM", "SYSTEM_USER", "TABLE", "TABLESAMPLE", "TEMP",
        "TEMPORARY", "TEXT", "TEXTSIZE", "THEN", "TIES", "TIME", "TIMESTAMP", "TINYINT", "TO",
        "TOP", "TRAILING", "TRAN", "TRANSACTION", "TRIGGER", "TRIM", "TRUE", "TRUNCATE", "TYPE",
        "UNBOUNDED", "UNION", "UNIQUE", "UNIQUEIDENTIFIER", "UNKNOWN", "UNLOCK", "UNPIVOT", "UNTIL",
        "UPDATE", "UPDATETEXT", "UPPER", "USAGE", "USE", "USER", "USING", "VALUE", "VALUES", "VARBINARY",
        "VARCHAR", "VARYING", "VIEW", "VIRTUAL", "WAITFOR", "WHEN", "WHENEVER", "WHERE", "WHILE", "WINDOW",
        "WITH", "WITHIN", "WITHOUT", "WORK", "WRITE", "WRITETEXT", "XML", "YEAR", "YESNO", "ZONE"}

    ''' <summary>
    ''' Die bekannten SQL-Funktionsnamen – folgt ihnen eine Klammer, liegt eine Funktion vor.
    ''' </summary>
    Public Shared ReadOnly Funktionen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
         "ABS", "ACOS", "ASCII", "ASIN", "ATAN", "ATN2", "AVG", "CAST", "CEILING", "CEIL",
         "CHAR", "CHARINDEX", "CHR", "COALESCE", "CONCAT", "CONVERT", "COS", "COT", "COUNT",
         "CURDATE", "CURRENT_DATE", "CURRENT_TIMESTAMP", "DATALENGTH", "DATE", "DATEADD",
         "DATEDIFF", "DATEPART", "DATENAME", "DATESERIAL", "DATEVALUE", "DAY", "DEGREES",
         "DIFFERENCE", "EXP", "EXTRACT", "FLOOR", "FORMAT", "FORMATNUMBER", "GETDATE",
         "GETUTCDATE", "GREATEST", "HOUR", "IIF", "INSTR", "ISDATE", "ISNULL", "ISNUMERIC",
         "LCASE", "LEAST", "LEFT", "LEN", "LENGTH", "LOG", "LOG10", "LOWER", "LPAD", "LTRIM",
         "MAX", "MID", "MIN", "MINUTE", "MOD", "MONTH", "MONTHNAME", "NOW", "NULLIF", "NVL",
         "PATINDEX", "PI", "POSITION", "POWER", "QUARTER", "QUOTENAME", "RADIANS", "RAND",
         "REPLACE", "REPLICATE", "REVERSE", "RIGHT", "ROUND", "RPAD", "RTRIM", "SECOND",
         "SIGN", "SIN", "SOUNDEX", "SPACE", "SQRT", "SQUARE", "STR", "STRING_AGG", "STUFF",
         "SUBSTR", "SUBSTRING", "SUM", "SYSDATE", "TAN", "TIMESERIAL", "TIMEVALUE", "TO_CHAR",
         "TO_DATE", "TO_NUMBER", "TRIM", "TRUNC", "UCASE", "UPPER", "VAL", "WEEKDAY", "YEAR"}

    ''' <summary>
    ''' Die mehrstelligen Operatoren, die unteilbar als ein Lexem gelten – die längeren zuerst.
    ''' </summary>
    Private Shared ReadOnly _MehrstelligeOperatoren As String() = {
        "<=>", "->>", "!<", "!>", "!=", "<>", "<=", ">=", "||", "::", "->", "<@", "@>", "**",
        "+=", "-=", "*=", "/=", "%="}

    Public Sub New()
        ' Passes Nothing as the schema, so only the built-in keyword and function sets are used
        ' for recognition.
        Me.New(Nothing)
    End Sub

    Public Sub New(Schema As SqlSchema)
        _Schema = Schema
    End Sub

    ''' <summary>
    ''' May be Nothing; WortEinordnen checks for that before each use. It is read during every
    ''' Zerlegen call, so assigning a new schema affects only later calls.
    ''' </summary>
    Private _Schema As SqlSchema

    ''' <summary>Optional – nur damit eigene Namen und Funktionen erkannt werden.</summary>
    Public Property Schema() As SqlSchema
        Get
            Return _Schema
        End Get
        Set(value As SqlSchema)
            _Schema = value
        End Set
    End Property

    ''' <summary>Zerlegt den Text in seine Lexeme.</summary>
    Public Function Zerlegen(Text As String) As List(Of SqlLexem)

        Dim Ergebnis As New List(Of SqlLexem)
        ' Nothing and the empty string both give an empty list rather than Nothing, so callers can
        ' iterate the result directly.
        If String.IsNullOrEmpty(Text) Then Return Ergebnis

        ' Stelle is the only cursor. Every branch below advances it by at least one character,
        ' which keeps the loop finite. Each lexem starts where the previous one ended, so the list
        ' covers the text in order without gaps.
        Dim Stelle As Integer = 0
        While Stelle < Text.Length
            Dim Anfang As Integer = Stelle
            Dim Zeichen As Char = Text(Stelle)

            ' Leerraum wird je Lauf als Normal abgelegt.
            If Char.IsWhiteSpace(Zeichen) Then
                ' A whole run of whitespace, line breaks included, becomes one Normal lexeme; "a
                ' \r\n b" gives three lexemes: the word, the whitespace run and the second word.
                While Stelle < Text.Length AndAlso Char.IsWhiteSpace(Text(Stelle))
                    Stelle += 1
                End While
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Normal)
                Continue While
            End If

            ' Zeilenkommentar – bis zum Zeilenende.
            If Zeichen = "-"c AndAlso Folgt(Text, Stelle + 1, "-"c) Then
                ' Stops before CR or LF, so the line break falls into the following whitespace
                ' lexeme, not into the comment.
                While Stelle < Text.Length AndAlso Text(Stelle) <> ChrW(13) AndAlso Text(Stelle) <> ChrW(10)
                    Stelle += 1
                End While
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Kommentar)
                Continue While
            End If

            ' Blockkommentar – beliebig verschachtelbar.
            If Zeichen = "/"c AndAlso Folgt(Text, Stelle + 1, "*"c) Then
                Dim Verschachtelung As Integer = 1
                Stelle += 2
                While Stelle < Text.Length AndAlso Verschachtelung > 0
                    If Text(Stelle) = "/"c AndAlso Folgt(Text, Stelle + 1, "*"c) Then
                        Verschachtelung += 1
                        Stelle += 2
                    ElseIf Text(Stelle) = "*"c AndAlso Folgt(Text, Stelle + 1, "/"c) Then
                        Verschachtelung -= 1
                        Stelle += 2
                    Else
                        Stelle += 1
                    End If
                End While
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Kommentar)
                Continue While
            End If

            ' Zeichenkette – die Verdoppelung ( '' ) ist ein maskiertes Hochkomma.
            If Zeichen = "'"c Then
                ' A plain quoted string never treats the backslash as an escape; only the E prefix
                ' in the word branch does.
                Stelle = ZeichenketteLesen(Text, Stelle, MitGegenschraegstrich:=False)
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Zeichenkette)
                Continue While
            End If

            ' Begrenzte Bezeichner – enden bei ihrem eigenen Begrenzer oder am Zeilenende.
            If Zeichen = """"c OrElse Zeichen = "["c OrElse Zeichen = "`"c Then
                ' Brackets close with ], quotes and backticks with themselves. A doubled closer is
                ' an escaped character and stays inside: "[a]]b]" is traced as one identifier of
                ' six characters.
                Dim Schlussbegrenzer As Char = If(Zeichen = "["c, "]"c, Zeichen)
                Stelle += 1
                ' Stops before a line break, so an unclosed identifier ends at the line end and
                ' the break remains whitespace.
                While Stelle < Text.Length AndAlso Text(Stelle) <> ChrW(13) AndAlso Text(Stelle) <> ChrW(10)
                    If Text(Stelle) = Schlussbegrenzer Then
                        If Folgt(Text, Stelle + 1, Schlussbegrenzer) Then
                            Stelle += 2
                            Continue While
                        Else
                            Stelle += 1
                            Exit While
                        End If
                    End If
                    Stelle += 1
                End While
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Bezeichner)
                Continue While
            End If

            ' Datumsliteral – eine einzelne Raute bleibt ein Operator.
            If Zeichen = "#"c AndAlso IstDatumsliteral(Text, Stelle) Then
                ' IstDatumsliteral has already found the closing # on this line, so the scan
                ' reaches it and the lexeme includes both rautes.
                Stelle += 1
                While Stelle < Text.Length AndAlso Text(Stelle) <> "#"c
                    Stelle += 1
                End While
                If Stelle < Text.Length Then Stelle += 1
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Datum)
                Continue While
            End If

            ' Fragezeichen als Parameter.
            If Zeichen = "?"c Then
                ' A question mark is always a one-character positional parameter.
                Stelle += 1
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Parameter)
                Continue While
            End If

            ' Mit @ oder @@ gekennzeichnete Variable – ein einzelnes @ bleibt ein Operator.
            If Zeichen = "@"c Then
                ' "@@x" gives a three-character parameter and "@x" a two-character one; a lone "@"
                ' has length 1 and is stored as an operator.
                Stelle += 1
                If Folgt(Text, Stelle, "@"c) Then Stelle += 1
                While Stelle < Text.Length AndAlso IstWortzeichen(Text(Stelle))
                    Stelle += 1
                End While
                Ablegen(Ergebnis, Anfang, Stelle, If(Stelle - Anfang > 1, eSqlLexem.Parameter, eSqlLexem.Operatorzeichen))
                Continue While
            End If

            ' Benannter Parameter – nur, wenn danach ein Wortanfang folgt. Ein folgender
            ' zweiter Doppelpunkt weist auf eine Typumwandlung hin, die ein Operator ist.
            If Zeichen = ":"c AndAlso Not Folgt(Text, Stelle + 1, ":"c) AndAlso Stelle + 1 < Text.Length AndAlso IstWortanfang(Text(Stelle + 1)) Then
                ' ":name" becomes a parameter. "x::int" is excluded by the second-colon test, so
                ' "::" reaches OperatorLesen. ":1" is not a parameter because a digit cannot start
                ' a word.
                Stelle += 1
                While Stelle < Text.Length AndAlso IstWortzeichen(Text(Stelle))
                    Stelle += 1
                End While
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Parameter)
                Continue While
            End If

            ' Nummerierter Parameter ($1) oder Dollar-Zeichenkette.
            If Zeichen = "$"c Then
                ' "$12" gives a parameter of all following digits. Otherwise a dollar-quoted
                ' string is tried.
                If Stelle + 1 < Text.Length AndAlso Char.IsDigit(Text(Stelle + 1)) Then
                    Stelle += 1
                    While Stelle < Text.Length AndAlso Char.IsDigit(Text(Stelle))
                        Stelle += 1
                    End While
                    Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Parameter)
                Else
                    Dim Ende As Integer = DollarZeichenketteLesen(Text, Stelle)
                    ' DollarZeichenketteLesen returns the start unchanged when no tag is closed by
                    ' "$", and then the lone "$" becomes a one-character operator.
                    If Ende > Stelle Then
                        Stelle = Ende
                        Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Zeichenkette)
                    Else
                        Stelle += 1
                        Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Operatorzeichen)
                    End If
                End If
                Continue While
            End If

            ' Zahl – ein führender Punkt gehört nur dazu, wenn davor kein Wert steht.
            If Char.IsDigit(Zeichen) OrElse (Zeichen = "."c AndAlso Stelle + 1 < Text.Length AndAlso Char.IsDigit(Text(Stelle + 1))) AndAlso (Not VorZeichenIstWert(Ergebnis) OrElse Char.IsWhiteSpace(Text(Stelle - 1))) Then
                ' AndAlso binds tighter than OrElse. A digit always starts a number; only the ".5"
                ' form depends on the previous lexeme. Whitespace is stored as Normal, so a dot
                ' after a space is checked against the text itself. Digits inside a word never reach here,
                ' because the word loop has already consumed them.
                Stelle = ZahlLesen(Text, Stelle)
                ' ZahlLesen returns the first position after the number, including a hex,
                ' fractional or exponent part.
                Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Zahl)
                Continue While
            End If

            ' Wort – Normal, Funktion, Schlüsselwort oder Präfix einer Zeichenkette.
            If IstWortanfang(Zeichen) Then
                ' Digits and underscores are allowed after the first character, so "col1_x" is one
                ' word.
                While Stelle < Text.Length AndAlso IstWortzeichen(Text(Stelle))
                    Stelle += 1
                End While
                Dim Wort As String = Text.Substring(Anfang, Stelle - Anfang)

                ' Ein Zeichenkettenpräfix gehört zur folgenden Zeichenkette.
                If Stelle < Text.Length AndAlso Text(Stelle) = "'"c AndAlso IstZeichenkettenPraefix(Wort) Then
                    Stelle = ZeichenketteLesen(Text, Stelle, MitGegenschraegstrich:=Wort.Equals("E", StringComparison.OrdinalIgnoreCase))
                    Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Zeichenkette)
                Else
                    ' Ergebnis does not yet contain this word, so its last element is the lexeme
                    ' directly before the word, which StehtHinterPunkt inspects.
                    Ablegen(Ergebnis, Anfang, Stelle, WortEinordnen(Wort, Text, Anfang, Stelle, Ergebnis))
                End If
                Continue While
            End If

            ' Sonstiger Operator – mehrstellig, wenn einer der mehrstelligen Operatoren trifft.
            Stelle = OperatorLesen(Text, Stelle)
            ' Everything not matched above ends here, such as commas, parentheses, dots and
            ' arithmetic signs. It becomes one operator lexeme of one or more characters.
            Ablegen(Ergebnis, Anfang, Stelle, eSqlLexem.Operatorzeichen)
        End While

        Return Ergebnis

    End Function

    ''' <summary>Zerlegt und schreibt die Schlüsselwörter und Funktionen groß.</summary>
    Public Function GrossSchreiben(Text As String) As String

        ' Nothing and "" are returned unchanged.
        If String.IsNullOrEmpty(Text) Then Return Text

        ' The buffer is overwritten character by character only inside keyword and function spans.
        ' Strings, comments and names keep their exact text and all positions stay valid.
        Dim Puffer As New StringBuilder(Text)
        Dim Geaendert As Boolean = False

        For Each Lexem As SqlLexem In Zerlegen(Text)
            If Lexem.Art <> eSqlLexem.Schluesselwort AndAlso Lexem.Art <> eSqlLexem.Funktion Then Continue For
            Dim Wort As String = Text.Substring(Lexem.Anfang, Lexem.Laenge)
            Dim Gross As String = Wort.ToUpperInvariant()
            If Wort = Gross Then Continue For
            For Stelle As Integer = 0 To Gross.Length - 1
                Puffer(Lexem.Anfang + Stelle) = Gross(Stelle)
            Next Stelle
            Geaendert = True
        Next Lexem

        ' When no span needed changing, the original string instance is returned instead of a new
        ' copy.
        If Not Geaendert Then Return Text
        Return Puffer.ToString()

    End Function

#Region "Lexing"

    ''' <summary>Liest eine Zeichenkette von ihrem öffnenden Hochkomma und liefert die erste Stelle danach.</summary>
    Private Shared Function ZeichenketteLesen(Text As String, Anfang As Integer, MitGegenschraegstrich As Boolean) As Integer

        ' Starts just past the opening quote. A line break ends the string without being consumed.
        ' In 'it''s' the doubled quote is skipped as a pair, and the final quote returns the
        ' position after it.
        Dim Stelle As Integer = Anfang + 1
        While Stelle < Text.Length
            If Text(Stelle) = ChrW(13) OrElse Text(Stelle) = ChrW(10) Then Exit While
            ' In backslash mode a backslash skips the next character, so \' does not close the
            ' string. This only happens when a next character exists.
            If MitGegenschraegstrich AndAlso Text(Stelle) = "\"c AndAlso Stelle + 1 < Text.Length Then
                Stelle += 2
            ElseIf Text(Stelle) = "'"c Then
                If Folgt(Text, Stelle + 1, "'"c) Then
                    Stelle += 2
                Else
                    Return Stelle + 1
                End If
            Else
                Stelle += 1
            End If
        End While

        Return Stelle

    End Function

    ''' <summary>Liest eine Dollar-Zeichenkette; liefert bei fehlender Kennung den Anfang zurück.</summary>
    Private Shared Function DollarZeichenketteLesen(Text As String, Anfang As Integer) As Integer

        ' Reads the tag characters after "$" and needs a closing "$" to form the tag. In "$tag$
        ' body $tag$" the tag "$tag$" is searched from index 5 and found at 11, giving 16. "$$" is
        ' an empty tag.
        Dim Stelle As Integer = Anfang + 1
        While Stelle < Text.Length AndAlso IstWortzeichen(Text(Stelle))
            Stelle += 1
        End While
        If Stelle >= Text.Length OrElse Text(Stelle) <> "$"c Then Return Anfang

        ' Die Kennung steht am Anfang und am Ende der Zeichenkette.
        Dim Kennung As String = Text.Substring(Anfang, Stelle - Anfang + 1)
        Dim Ende As Integer = Text.IndexOf(Kennung, Stelle + 1, StringComparison.Ordinal)
        ' An unclosed dollar string runs to the end of the text.
        If Ende < 0 Then Return Text.Length
        Return Ende + Kennung.Length

    End Function

    ''' <summary>Liest eine Zahl von ihrer ersten Stelle und liefert die erste Stelle danach.</summary>
    Private Shared Function ZahlLesen(Text As String, Anfang As Integer) As Integer

        ' "0x1F" returns start+4. "1.5e-3" is traced as integer "1", then ".5" because a digit
        ' follows the dot, then e, sign and digit, ending after the "3".
        Dim Stelle As Integer = Anfang

        ' Eine hexadezimale Zahl beginnt mit 0x.
        If Text(Stelle) = "0"c AndAlso Stelle + 1 < Text.Length AndAlso (Text(Stelle + 1) = "x"c OrElse Text(Stelle + 1) = "X"c) Then
            Stelle += 2
            While Stelle < Text.Length AndAlso Uri.IsHexDigit(Text(Stelle))
                Stelle += 1
            End While
            Return Stelle
        End If

        ' Ganzer Teil, ein Punkt und der gebrochene Teil.
        While Stelle < Text.Length AndAlso Char.IsDigit(Text(Stelle))
            Stelle += 1
        End While
        ' A dot counts only when a digit follows, so "1." ends after the "1" and the dot is lexed
        ' separately.
        If Stelle < Text.Length AndAlso Text(Stelle) = "."c AndAlso Stelle + 1 < Text.Length AndAlso Char.IsDigit(Text(Stelle + 1)) Then
            Stelle += 1
            While Stelle < Text.Length AndAlso Char.IsDigit(Text(Stelle))
                Stelle += 1
            End While
        ElseIf Stelle = Anfang AndAlso Stelle < Text.Length AndAlso Text(Stelle) = "."c Then
            Stelle += 1
            While Stelle < Text.Length AndAlso Char.IsDigit(Text(Stelle))
                Stelle += 1
            End While
        End If

        ' Hochzahl – nur, wenn nach dem optionalen Vorzeichen eine Ziffer folgt.
        If Stelle < Text.Length AndAlso (Text(Stelle) = "e"c OrElse Text(Stelle) = "E"c) Then
            Dim Stelle2 As Integer = Stelle + 1
            If Stelle2 < Text.Length AndAlso (Text(Stelle2) = "+"c OrElse Text(Stelle2) = "-"c) Then Stelle2 += 1
            If Stelle2 < Text.Length AndAlso Char.IsDigit(Text(Stelle2)) Then
                Stelle = Stelle2
                While Stelle < Text.Length AndAlso Char.IsDigit(Text(Stelle))
                    Stelle += 1
                End While
            End If
        End If

        Return Stelle

    End Function

    ''' <summary>Liest einen Operator von seiner ersten Stelle und liefert die erste Stelle danach.</summary>
    Private Shared Function OperatorLesen(Text As String, Anfang As Integer) As Integer

        ' The first match wins, so "<=>" and "->>" are listed before "<=" and "->", which share
        ' their prefixes.
        For Each [Operator] As String In _MehrstelligeOperatoren
            If Anfang + [Operator].Length <= Text.Length AndAlso String.CompareOrdinal(Text, Anfang, [Operator], 0, [Operator].Length) = 0 Then
                Return Anfang + [Operator].Length
            End If
        Next [Operator]

        ' With no multi-character match the operator is a single character.
        Return Anfang + 1

    End Function

    ''' <summary>Ordnet ein Wort nach der festen Rangfolge einer Lexem-Art zu.</summary>
    Private Function WortEinordnen(Wort As String, Text As String, WortAnfang As Integer, NachDemWort As Integer, Bisher As List(Of SqlLexem)) As eSqlLexem

        ' Order of checks: a known function name before "(" gives Funktion; a word right after a
        ' dot gives a member name; schema names and schema keywords come before the built-in
        ' keywords; any other word before "(" gives Funktion. "COUNT (" is a function, while "IN
        ' (" stays a keyword because step 566 is reached only after the keyword test.
        Dim BerufSiege As Boolean = KlammerFolgt(Text, NachDemWort)
        If BerufSiege Then
            If Funktionen.Contains(Wort) Then Return eSqlLexem.Funktion
            If _Schema IsNot Nothing AndAlso _Schema.IstEigeneFunktion(Wort) Then Return eSqlLexem.Funktion
        End If

        ' After a dot even a keyword such as "t.Order" is Normal, unless "(" follows, which makes
        ' it Funktion.
        If StehtHinterPunkt(Text, Bisher, WortAnfang) Then Return If(BerufSiege, eSqlLexem.Funktion, eSqlLexem.Normal)

        If _Schema IsNot Nothing Then
            ' A name the schema reports as known is Normal even when it also appears in the
            ' built-in keyword set.
            If _Schema.IstBekannterName(Wort) Then Return eSqlLexem.Normal
            If _Schema.IstEigenesSchluesselwort(Wort) Then Return eSqlLexem.Schluesselwort
        End If

        If Schluesselwoerter.Contains(Wort) Then Return eSqlLexem.Schluesselwort
        If BerufSiege Then Return eSqlLexem.Funktion
        Return eSqlLexem.Normal

    End Function

    ''' <summary>Prüft, ob das Wort ohne Zwischenraum hinter einem Punkt steht.</summary>
    Private Shared Function StehtHinterPunkt(Text As String, Bisher As List(Of SqlLexem), WortAnfang As Integer) As Boolean
        If Bisher.Count = 0 Then Return False
        Dim Letzte As SqlLexem = Bisher(Bisher.Count - 1)
        ' Only a one-character "." operator ending exactly where the word begins counts. In "t .
        ' x" the whitespace lexeme stands between them, so x is not treated as a member.
        Return Letzte.Art = eSqlLexem.Operatorzeichen AndAlso Letzte.Laenge = 1 AndAlso Letzte.Ende = WortAnfang AndAlso Text(Letzte.Anfang) = "."c
    End Function

    ''' <summary>Prüft, ob das nächste sichtbare Zeichen eine öffnende Klammer ist.</summary>
    Private Shared Function KlammerFolgt(Text As String, Stelle As Integer) As Boolean
        ' Only spaces and tabs are skipped. A line break between a name and "(" means no
        ' parenthesis follows.
        While Stelle < Text.Length AndAlso (Text(Stelle) = " "c OrElse Text(Stelle) = ChrW(9))
            Stelle += 1
        End While
        Return Stelle < Text.Length AndAlso Text(Stelle) = "("c
    End Function

    ''' <summary>Prüft, ob eine Raute ein Datumsliteral eröffnet.</summary>
    Private Shared Function IstDatumsliteral(Text As String, Anfang As Integer) As Boolean
        ' Accepts only digits and the characters . / - : space A P M a p m before the closing #,
        ' and needs at least one digit. "#12:30 PM#" passes, "#abc#" and "##" fail, and a line
        ' break first fails too.
        Dim Stelle As Integer = Anfang + 1
        Dim Ziffer As Boolean = False
        While Stelle < Text.Length
            Dim Zeichen As Char = Text(Stelle)
            If Zeichen = "#"c Then Return Ziffer AndAlso Stelle > Anfang + 1
            If Zeichen = ChrW(13) OrElse Zeichen = ChrW(10) Then Return False
            If Char.IsDigit(Zeichen) Then
                Ziffer = True
            ElseIf Zeichen <> "."c AndAlso Zeichen <> "/"c AndAlso Zeichen <> "-"c AndAlso Zeichen <> ":"c AndAlso Zeichen <> " "c AndAlso Zeichen <> "A"c AndAlso Zeichen <> "P"c AndAlso Zeichen <> "M"c AndAlso Zeichen <> "a"c AndAlso Zeichen <> "p"c AndAlso Zeichen <> "m"c Then
                Return False
            End If
            Stelle += 1
        End While
        Return False
    End Function

    ''' <summary>Prüft, ob ein Wort vor einer Zeichenkette ein Präfix ist.</summary>
    Private Shared Function IstZeichenkettenPraefix(Wort As String) As Boolean
        ' Only one letter counts, case-insensitive, so "nx'..'" is a word followed by a string,
        ' not a prefixed string.
        If Wort.Length <> 1 Then Return False
        Select Case Char.ToUpperInvariant(Wort(0))
            Case "N"c, "E"c, "B"c, "X"c, "U"c
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Prüft, ob das letzte Lexem einen Wert ergibt.</summary>
    Private Shared Function VorZeichenIstWert(Liste As List(Of SqlLexem)) As Boolean
        ' Used by the number branch to decide whether a leading dot starts a number. In "x.5" the
        ' word x counts as a value, so the dot becomes an operator and "5" a separate number.
        If Liste.Count = 0 Then Return False
        Dim Letzte As SqlLexem = Liste(Liste.Count - 1)
        If Letzte.Art = eSqlLexem.Normal OrElse Letzte.Art = eSqlLexem.Zahl OrElse Letzte.Art = eSqlLexem.Bezeichner Then Return True
        Return False
    End Function

    Private Shared Function IstWortanfang(Zeichen As Char) As Boolean
        ' Char.IsLetter accepts any Unicode letter, so umlauts start words too; digits can only
        ' follow.
        Return Char.IsLetter(Zeichen) OrElse Zeichen = "_"c
    End Function

    Private Shared Function IstWortzeichen(Zeichen As Char) As Boolean
        Return Char.IsLetterOrDigit(Zeichen) OrElse Zeichen = "_"c
    End Function

    Private Shared Function Folgt(Text As String, Stelle As Integer, Zeichen As Char) As Boolean
        ' Reading past the end gives False instead of an index error, so lookahead needs no
        ' separate bounds test.
        Return Stelle < Text.Length AndAlso Text(Stelle) = Zeichen
    End Function

    ''' <summary>Legt ein Lexem ab, sofern ihm Text entspricht.</summary>
    Private Shared Sub Ablegen(Liste As List(Of SqlLexem), Anfang As Integer, Ende As Integer, Art As eSqlLexem)
        ' Empty spans are dropped, so no lexeme has zero length.
        If Ende > Anfang Then Liste.Add(New SqlLexem With {.Anfang = Anfang, .Laenge = Ende - Anfang, .Art = Art})
    End Sub

#End Region

End Class

End Namespace
