' Stand-in for System.Data.SqlServerCe (part of the SQLite hand-on in SqlCeConnection.vb), written from the MBCS import
' in part 005, which filters exchange-file tables by key ("GUID_Daten IN ('...')"): SQL Server Compact compares a
' uniqueidentifier column with a string literal as a GUID; SQLite holds GUIDs bound as parameters as 16-byte blobs, so
' such literals are handed on as the same blob.
Namespace System.Data.SqlServerCe

    Partial Public Class SqlCeCommand
        Friend Shared Function GuidLiterals(sql As String) As String
            Return Text.RegularExpressions.Regex.Replace(sql, "'\{?([0-9A-Fa-f]{8}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{12})\}?'",
                Function(m) "X'" & BitConverter.ToString(Guid.Parse(m.Groups(1).Value).ToByteArray()).Replace("-", "") & "'")
        End Function
    End Class

End Namespace
