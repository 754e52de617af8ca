' Stores per-user string settings as byte blobs in a tblSystemParameter table, one row per pair of
' property number and user name. GetKMProperty and SetKMProperty pass the enum's number to
' GetPropertyInt and SetPropertyInt. Both of those first call CheckPropertyTable, which creates
' the table if it is absent and confirms its four columns. Values go through EncodeValue on the
' way in and DecodeValue on the way out. A method that opens a closed connection closes it again
' in its Finally block, so a connection that a caller opened stays open.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components

Namespace Components

    Public Class clsProperties

#Region "Collectingsverwaltung"

        ''' <summary>
        ''' These numbers are stored in ID_Property, so changing one orphans the rows already saved
        ''' under it. The gaps are deliberate: the implicit members run 1 to 8,
        ''' eExtension_WordExport restarts at 11 and eWordTemplatePath follows as 12.
        ''' </summary>
        Public Enum eKontaktManagerProperties
            eTableVersion = 1
            eGridVersion
            eUser
            ePass
            eServerURL
            eServerDatabase
            eAllowSync
            eSQL_Eingabe
            eExtension_WordExport = 11
            eWordTemplatePath
            eFunc_FillOrtFromPLZ = 17
        End Enum

#End Region

#Region "private Methoden"
        ''' <summary>
        ''' The text is first passed through the ToBase64 helper and then turned into UTF-32 bytes,
        ''' four per character, so a 3-character result gives 12 bytes. DecodeValue must be called
        ''' with the same bBase64 flag to reverse it.
        ''' </summary>
        Private Shadows Function EncodeValue(sData As String, Optional bBase64 As Boolean = True) As Byte()

            If bBase64 = True Then
                sData = clsGlobalFunctions.ToBase64(sData)
            End If
            Return System.Text.Encoding.UTF32.GetBytes(sData)

        End Function

        Private Shadows Function DecodeValue(vData As Byte(), Optional bBase64 As Boolean = True) As String

            ' Reverses EncodeValue in the opposite order: the UTF-32 bytes are turned back into
            ' text first, and only then is the FromBase64 helper applied.
            Dim sValue As String = System.Text.Encoding.UTF32.GetString(vData)

            If bBase64 = True Then
                sValue = clsGlobalFunctions.FromBase64(sValue)
            End If
            Return sValue

        End Function

        ''' <summary>
        ''' Returns True only when the table exists, or was just created, and has all four columns.
        ''' A missing connection, a failed CREATE or any exception gives False.
        ''' </summary>
        Private Function CheckPropertyTable(ByRef oConn As Object) As Boolean

            Dim lngRet As Integer
            Dim myAccess As New clsAccess()
            Dim sSql As New Text.StringBuilder
            Dim bConnOpened As Boolean = False

            Try
                If oConn Is Nothing Then
                    Return False
                Else
                    ' The method records that it opened the connection itself, so the Finally
                    ' block closes only a connection it opened and leaves a caller's open one
                    ' alone.
                    If myAccess.GetConnState(oConn) <> ConnectionState.Open Then
                        bConnOpened = True
                        myAccess.SetConnState(oConn, ConnectionState.Open)
                    End If
                    If myAccess.ExistTable(oConn, "tblSystemParameter") = False Then
                        sSql.Append("CREATE TABLE tblSystemParameter (")
                        ' Column types are chosen per database system by GetSQLDataType. Property
                        ' is mapped from System.Object because it holds the encoded byte array.
                        sSql.Append("ID " & myAccess.GetSQLDataType(System.Type.GetType("System.Int32"), myAccess.DBMS(oConn)) & " PRIMARY KEY, ")
                        sSql.Append("ID_Property " & myAccess.GetSQLDataType(System.Type.GetType("System.Int32"), myAccess.DBMS(oConn)) & ", ")
                        sSql.Append("Property " & myAccess.GetSQLDataType(System.Type.GetType("System.Object"), myAccess.DBMS(oConn)) & ", ")
                        sSql.Append("PropertyUser " & myAccess.GetSQLDataType(System.Type.GetType("System.String"), myAccess.DBMS(oConn)) & ")")
                        lngRet = myAccess.Execute(oConn, sSql.ToString)
                    End If
                    ' lngRet keeps its initial 0 when the table already existed, so only a CREATE
                    ' that returned -1 stops the method before the column check.
                    If lngRet = -1 Then
                        Return False
                    Else
                        If myAccess.ExistField(oConn, "tblSystemParameter", "ID") = False Or _
                           myAccess.ExistField(oConn, "tblSystemParameter", "ID_Property") = False Or _
                           myAccess.ExistField(oConn, "tblSystemParameter", "Property") = False Or _
                           myAccess.ExistField(oConn, "tblSystemParameter", "PropertyUser") = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                End If
            Catch ex As Exception
                Return False
            Finally
                If bConnOpened = True Then
                    myAccess.SetConnState(oConn, ConnectionState.Closed)
                End If
            End Try

        End Function

        ''' <summary>
        ''' Upserts one value. It looks up the row ID for the property number and user name, then
        ''' updates that row or inserts a new one. The user name has its quotes doubled for the
        ''' literal, and the value is always sent as a binary parameter.
        ''' </summary>
        Private Function SetPropertyInt(oConn As Object, nProperties As Integer, sValue As String, Optional ByVal sUserName As String = "") As Boolean

            Dim vData As Byte()
            Dim sSql As String
            Dim lngID As Object
            Dim myAccess As New clsAccess()
            Dim bConnOpened As Boolean = False

            Try
                If oConn Is Nothing Then
                    Return False
                Else
                    If myAccess.GetConnState(oConn) <> ConnectionState.Open Then
                        bConnOpened = True
                        myAccess.SetConnState(oConn, ConnectionState.Open)
                    End If
                    ' CheckPropertyTable sees the connection already open from the step above, so
                    ' it does not close it on return.
                    If CheckPropertyTable(oConn) = True Then
                        vData = EncodeValue(sValue)
                        lngID = myAccess.DLookup(oConn, "ID", "tblSystemParameter", "ID_Property=" & nProperties & " AND " & _
                                                                                    "PropertyUser='" & Replace(sUserName, "'", "''") & "'")
                        ' A missing row gets the next ID after the current maximum: with a largest
                        ' ID of 7 the new row gets 8, and an empty table, where DMax yields
                        ' DBNull, starts at 1.
                        If lngID Is Nothing Then
                            lngID = myAccess.DMax(oConn, "ID", "tblSystemParameter")
                            If lngID Is DBNull.Value Then
                                lngID = 1
                            Else
                                lngID = CLng(lngID) + 1
                            End If
                            ' Each provider needs its own command class and binary parameter type.
                            ' Only OleDb, SqlClient and SqlServerCe connections get a command in
                            ' this branch or in the update branch.
                            If TypeOf oConn Is OleDb.OleDbConnection Then
                                Dim cn As OleDb.OleDbConnection = DirectCast(oConn, OleDb.OleDbConnection)
                                sSql = "INSERT INTO tblSystemParameter (ID,ID_Property,Property,PropertyUser) VALUES (" & lngID.ToString & "," & nProperties & ",@Property,'" & Replace(sUserName, "'", "''") & "')"
                                Using Cmd As New OleDb.OleDbCommand(sSql, cn)
                                    Cmd.Parameters.Add("@Property", OleDb.OleDbType.Binary, Integer.MaxValue - 1)
                                    Cmd.Parameters("@Property").Value = vData
                                    Cmd.ExecuteNonQuery()
                                End Using
                            ElseIf TypeOf oConn Is SqlClient.SqlConnection Then
                                Dim cn As SqlClient.SqlConnection = DirectCast(oConn, SqlClient.SqlConnection)
                                Dim eState As ConnectionState = cn.State

                                If eState = ConnectionState.Closed Then cn.Open()

                                sSql = "INSERT INTO tblSystemParameter (ID,ID_Property,Property,PropertyUser) VALUES (" & lngID.ToString & "," & nProperties & ",@Property,'" & Replace(sUserName, "'", "''") & "')"
                                Using Cmd As New SqlClient.SqlCommand(sSql, cn)
                                    Cmd.Parameters.Add("@Property", SqlDbType.Image, Integer.MaxValue - 1)
                                    Cmd.Parameters("@Property").Value = vData
                                    Cmd.ExecuteNonQuery()
                                End Using
                            ElseIf TypeOf oConn Is SqlServerCe.SqlCeConnection Then
                                Dim cn As SqlServerCe.SqlCeConnection = CType(oConn, SqlServerCe.SqlCeConnection)
                                sSql = "INSERT INTO tblSystemParameter (ID,ID_Property,Property,PropertyUser) VALUES (" & lngID.ToString & "," & nProperties & ",@Property,'" & Replace(sUserName, "'", "''") & "')"
                                Using Cmd As New SqlServerCe.SqlCeCommand(sSql, cn)
                                    Cmd.Parameters.Add("@Property", SqlDbType.Image, Integer.MaxValue - 1)
                                    Cmd.Parameters("@Property").Value = vData
                                    Cmd.ExecuteNonQuery()
                                End Using
                            End If
                        Else
                            ' The existing row is found by ID alone; ID_Property and PropertyUser
                            ' already match, so only the Property blob is rewritten.
                            If TypeOf oConn Is OleDb.OleDbConnection Then
                                Dim cn As OleDb.OleDbConnection = DirectCast(oConn, OleDb.OleDbConnection)
                                sSql = "UPDATE tblSystemParameter SET Property=@Property WHERE ID=" & lngID.ToString
                                Using Cmd As New OleDb.OleDbCommand(sSql, cn)
                                    Cmd.Parameters.Add("@Property", OleDb.OleDbType.Binary, Integer.MaxValue - 1)
                                    Cmd.Parameters("@Property").Value = vData
                                    Cmd.ExecuteNonQuery()
                                End Using
                            ElseIf TypeOf oConn Is SqlClient.SqlConnection Then
                                Dim cn As SqlClient.SqlConnection = DirectCast(oConn, SqlClient.SqlConnection)
                                sSql = "UPDATE tblSystemParameter SET Property=@Property WHERE ID=" & lngID.ToString
                                Using Cmd As New SqlClient.SqlCommand(sSql, cn)
                                    Cmd.Parameters.Add("@Property", SqlDbType.Image, Integer.MaxValue - 1)
                                    Cmd.Parameters("@Property").Value = vData
                                    Cmd.ExecuteNonQuery()
                                End Using
                            ElseIf TypeOf oConn Is SqlServerCe.SqlCeConnection Then
                                Dim cn As SqlServerCe.SqlCeConnection = CType(oConn, SqlServerCe.SqlCeConnection)
                                sSql = "UPDATE tblSystemParameter SET Property=@Property WHERE ID=" & lngID.ToString
                                Using Cmd As New SqlServerCe.SqlCeCommand(sSql, cn)
                                    Cmd.Parameters.Add("@Property", SqlDbType.Image, Integer.MaxValue - 1)
                                    Cmd.Parameters("@Property").Value = vData
                                    Cmd.ExecuteNonQuery()
                                End Using
                            End If
                        End If
                        Return True
                    Else
                        Return False
                    End If
                End If
            Catch ex As Exception
                ' Any exception from the lookup or the command yields False, and the Finally block
                ' still closes a connection opened here.
                Return False
            Finally
                If bConnOpened = True Then
                    myAccess.SetConnState(oConn, ConnectionState.Closed)
                End If
            End Try

        End Function

        ''' <summary>
        ''' A stored row is decoded and returned. When no row exists and a default is given, the
        ''' default is written through SetPropertyInt and returned only if that write succeeds. An
        ''' empty default, a failed write or any exception gives an empty string, so callers cannot
        ''' tell a stored empty value from a failure.
        ''' </summary>
        Public Function GetPropertyInt(oConn As Object, nProperties As Integer, Optional ByVal sDefaultValue As String = "", Optional ByVal sUserName As String = "") As String

            Dim myAccess As New clsAccess()

            Try
                ' The result is ignored. The call only makes sure the table exists before the
                ' lookup, and it opens and closes the connection itself if the connection is
                ' closed.
                Call CheckPropertyTable(oConn)
                Dim vData As Byte() = myAccess.DLookup(oConn, "Property", "tblSystemParameter", "ID_Property=" & nProperties & " AND PropertyUser='" & Replace(sUserName, "'", "''") & "'")
                If vData Is Nothing Then
                    If sDefaultValue <> "" Then
                        If SetPropertyInt(oConn, nProperties, sDefaultValue, sUserName) = True Then
                            Return sDefaultValue
                        Else
                            Return ""
                        End If
                    Else
                        Return ""
                    End If
                Else
                    Dim sValue As String = DecodeValue(vData)
                    Return sValue
                End If
            Catch ex As Exception
                Return ""
            End Try

        End Function

#End Region

#Region "Kontakt-Manager-Properties"

        ''' <summary>
        ''' The enum member is passed on as its integer value, which becomes ID_Property. An empty
        ''' user name addresses the shared row for that property.
        ''' </summary>
        Public Function SetKMProperty(ByVal oConn As Object, ByVal nProperties As eKontaktManagerProperties, ByVal sValue As String, Optional ByVal sUserName As String = "") As Boolean
            Return SetPropertyInt(oConn, nProperties, sValue, sUserName)
        End Function

        ''' <summary>
        ''' Same lookup and default handling as GetPropertyInt, keyed by the enum's number.
        ''' </summary>
        Public Function GetKMProperty(ByVal oConn As Object, ByVal nProperties As eKontaktManagerProperties, Optional ByVal sDefaultValue As String = "", Optional ByVal sUserName As String = "") As String
            GetKMProperty = GetPropertyInt(oConn, nProperties, sDefaultValue, sUserName)
        End Function

#End Region

    End Class

End Namespace
