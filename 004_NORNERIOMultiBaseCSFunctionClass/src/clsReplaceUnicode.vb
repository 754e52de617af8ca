' Feeds the shared Unicode-replacement component with the database, the tables to scan and the
' character pairs to swap, then runs it. Assigning Application registers the tables straight away.
' DoWork then loads replacement pairs from tblReplaceChar, hands over the window owner and title,
' and starts the run, so Application must be set first. The settings properties read and write the
' shared component directly.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Public Class clsReplaceUnicode
#Region "Declarations"

    Private _App As clsApplication

#End Region

#Region "Declarations - Members"

    Private _DoUpdate As Boolean
    Private _UseStdReplace As Boolean
    Private _StdReplaceString As String
    ''' <summary>
    ''' Created in the constructor and reused by every call. ConnectDatabase resets its table list,
    ''' but replacement pairs are only ever added.
    ''' </summary>
    Private WithEvents _Replace As Standard.Components.clsReplaceUnicode

#End Region

#Region "Constructor"

    Public Sub New()
        _App = Nothing
        _DoUpdate = True
        _UseStdReplace = False
        _StdReplaceString = ""
        _Replace = New Standard.Components.clsReplaceUnicode
    End Sub

#End Region

#Region "Properties"

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' The result of ConnectDatabase is ignored, so a failed setup is not reported to the
            ' caller here.
            _App = value
            ConnectDatabase()
        End Set
    End Property

    Public ReadOnly Property NumData As Integer
        Get
            Return _Replace.NumData
        End Get
    End Property

    Public Property StdReplaceString As String
        Get
            Return _Replace.StandardReplace
        End Get
        Set(value As String)
            _Replace.StandardReplace = value
        End Set
    End Property

    Public Property UseStdReplace As Boolean
        Get
            Return _Replace.IsUseStandardReplaceChar
        End Get
        Set(value As Boolean)
            _Replace.IsUseStandardReplaceChar = value
        End Set
    End Property

    Public Property DoUpdate As Boolean
        Get
            Return _Replace.IsReplaceChars
        End Get
        Set(value As Boolean)
            _Replace.IsReplaceChars = value
        End Set
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Any failure, including an Application of Nothing, returns False. The connection is opened
    ''' only around table registration and closed again afterwards.
    ''' </summary>
    Private Function ConnectDatabase() As Boolean

        Try
            'Replace Parameter lesen
            _Replace.ConnectionFile = _App.Database.DataBasePath

            'Name und GUID der einzularbeitenden Tabellen setzen
            _Replace.ClearTables()
            _App.NetObjects.Access.SetConnState(_Replace.Connection, ConnectionState.Open, False)

            ' Every member of eTables is tried. A table is registered only when CanCheckUnicode is
            ' set, using its key field or, if that is blank, its GUID field; a table with neither
            ' is skipped.
            For Each NewTable In [Enum].GetValues(GetType(clsTables.eTables))

                Dim oTable As New clsTable(NewTable)
                If oTable.CanCheckUnicode Then

                    Dim TableName As String = oTable.TableName
                    Dim KeyFieldName As String = oTable.KeyFieldName

                    If KeyFieldName.Trim = "" Then
                        KeyFieldName = oTable.GUIDFieldName
                    End If

                    If KeyFieldName.Trim <> "" Then
                        _Replace.AddTable(TableName, KeyFieldName)
                    End If
                End If
            Next
            _App.NetObjects.Access.SetConnState(_Replace.Connection, ConnectionState.Closed, True)
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Returns False if the component's run fails or anything throws, including when Application
    ''' was never set. Pairs are added on each call, and nothing here clears earlier ones.
    ''' </summary>
    Public Function DoWork() As Boolean

        Try
            'Replace Parameter lesen
            If _App.NetObjects.Access.ExistTable(_App.Database.OLEDBConnection, "tblReplaceChar", Nothing) = True Then

                Dim DataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblReplaceChar", 0, False, Nothing)

                For Each dRow As DataRow In DataSet.Tables(0).Rows
                    ' A row is taken only when both Chr_Old and Chr_New are non-empty. A missing
                    ' tblReplaceChar leaves only the pairs already added.
                    If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(dRow("Chr_Old").ToString, "") <> "" And NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(dRow("Chr_New").ToString, "") <> "" Then
                        _Replace.AddReplaceCharCode(dRow("Chr_Old"), dRow("Chr_New").ToString)
                    End If
                Next

            End If

            With _Replace
                .hWndOwner = _App.System.hwnd
                .AppTitle = _App.Version.AppTitle
            End With

            Return _Replace.DoWork

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

End Class
