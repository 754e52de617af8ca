Imports Microsoft.Win32

' The database tests share one PostgreSQL server and create functions in it: run them one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: ThreadExceptionHandler>
<Assembly: RegistryPutBack>

''' <summary>
''' During every test a window's exception goes to a handler, as in the program (003 clsStart): without one Mono closes
''' every window (Application.Exit). Mono's X drawing seldom fails in a file dialog's list (BadAlloc for its offscreen
''' picture, seen in runs); the dialog then stays open with a red cross there, as in the program.
''' </summary>
Public Class ThreadExceptionHandlerAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute
    Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
        AddHandler Application.ThreadException, AddressOf Show
    End Sub
    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        RemoveHandler Application.ThreadException, AddressOf Show
    End Sub
    Private Shared Sub Show(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Console.WriteLine(e.Exception)
    End Sub
End Class

''' <summary>
''' The program keeps its user's settings (a page's last choice, a grid's columns, the last paths) under HKEY_CURRENT_USER\Software
''' and its start flags under HKEY_LOCAL_MACHINE\Software\MultiBaseCS (with Mono files under $HOME and /etc/mono): after every
''' test both are put back as they were before it, so that no test finds another's settings, in any order and in a second run.
''' </summary>
Public Class RegistryPutBackAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute
    Private Shared ReadOnly Roots As (Hive As RegistryKey, Path As String)() = {(Registry.CurrentUser, "Software"), (Registry.LocalMachine, "Software\MultiBaseCS")}
    ' per root: every key (its path) with its values (name: value and kind)
    Private Shared Saved As Dictionary(Of String, Dictionary(Of String, Object()))()

    Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
        Saved = Roots.Select(Function(r) Read(r.Hive, r.Path)).ToArray
    End Sub

    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        ' A key the test made stays, without values: Mono keeps a handle of every key it opened, also under another spelling
        ' of its path (the program's "...\FormSettings\" for an empty form name), and writes through it after the key is gone.
        Dim None As New Dictionary(Of String, Object())
        For i = 0 To Roots.Length - 1
            Dim Hive = Roots(i).Hive, Before = Saved(i), Now = Read(Hive, Roots(i).Path)
            For Each Key In Now.Keys.Union(Before.Keys).Where(Function(k) Text(If(Now.ContainsKey(k), Now(k), None)) <> Text(If(Before.ContainsKey(k), Before(k), None))).ToList
                Using k = Hive.CreateSubKey(Key)
                    For Each Name In k.GetValueNames : k.DeleteValue(Name) : Next
                    If Before.ContainsKey(Key) Then
                        For Each v In Before(Key) : k.SetValue(v.Key, v.Value(0), CType(v.Value(1), RegistryValueKind)) : Next
                    End If
                End Using
            Next
        Next
    End Sub

    ''' <summary>Path (where it exists) and every key under it, with their values.</summary>
    Private Shared Function Read(Hive As RegistryKey, Path As String) As Dictionary(Of String, Dictionary(Of String, Object()))
        Dim Keys As New Dictionary(Of String, Dictionary(Of String, Object()))
        Using k = Hive.OpenSubKey(Path)
            If k Is Nothing Then Return Keys
            Keys(Path) = k.GetValueNames.ToDictionary(Function(n) n, Function(n) New Object() {k.GetValue(n, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames), k.GetValueKind(n)})
            For Each Name In k.GetSubKeyNames
                For Each Inner In Read(Hive, Path & "\" & Name) : Keys(Inner.Key) = Inner.Value : Next
            Next
        End Using
        Return Keys
    End Function

    ''' <summary>A key's values as one text, to compare.</summary>
    Private Shared Function Text(Values As Dictionary(Of String, Object())) As String
        Return String.Join(vbLf, Values.OrderBy(Function(v) v.Key).Select(Function(v) v.Key & "=" & v.Value(1).ToString & ":" &
                                     If(TypeOf v.Value(0) Is Array, String.Join(",", CType(v.Value(0), Array).Cast(Of Object)), Convert.ToString(v.Value(0), Globalization.CultureInfo.InvariantCulture))))
    End Function
End Class

''' <summary>The PostgreSQL connection the database tests use (.ci/run starts the server).</summary>
Public Module TestDb
    Public ReadOnly Property ConnectionString As String
        Get
            Dim s = Environment.GetEnvironmentVariable("MBCS_PG")
            If String.IsNullOrEmpty(s) Then s = "Host=127.0.0.1;Port=5432;Username=postgres;Password=postgres;Database=mbcs_test"
            ' DROP DATABASE waits for a checkpoint, which on a busy machine takes longer than the default 30 s
            Return New Npgsql.NpgsqlConnectionStringBuilder(s) With {.CommandTimeout = 300}.ConnectionString
        End Get
    End Property

    Private _ProjectTemplate As String

    ''' <summary>
    ''' A project database as UpdateDataBase builds it from an empty one, made once per test run; the tests' project
    ''' databases are its copies (CREATE DATABASE ... TEMPLATE) instead of each building the schema anew (about 8 s).
    ''' </summary>
    Public ReadOnly Property ProjectTemplate As String
        Get
            If _ProjectTemplate IsNot Nothing Then Return _ProjectTemplate
            Dim Name = "mbcs_tpl_" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Using c As New Npgsql.NpgsqlConnection(ConnectionString)
                c.Open()
                Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
            End Using
            Dim Cs = New Npgsql.NpgsqlConnectionStringBuilder(ConnectionString) With {.Database = Name}.ConnectionString
            Using c As New Npgsql.NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New Npgsql.NpgsqlCommand("CREATE TABLE MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
            End Using
            Dim ErrorMsg As String = ""
            Dim Db As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
            Db.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
            If Not Db.Database.Version.UpdateDataBase(False, ErrorMsg, False) Then Throw New InvalidOperationException(ErrorMsg)
            ' A database is copied only while no one else is connected to it.
            Using c As New Npgsql.NpgsqlConnection(ConnectionString)
                c.Open()
                Using cmd As New Npgsql.NpgsqlCommand("SELECT pg_terminate_backend(pid) FROM pg_stat_activity WHERE datname = @n AND pid <> pg_backend_pid()", c)
                    cmd.Parameters.AddWithValue("n", Name)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            _ProjectTemplate = Name
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' Mono's own file dialog: the name goes into its file name box, then its Open button. The dialog makes the folder's
    ''' thumbnails on a thread that holds a lock while it waits for the window, and closing takes that lock: the thumbnails
    ''' are stopped first (else both wait for ever; a user's click comes later).
    ''' </summary>
    Public Sub OpenInFileDialog(Dialog As FileDialog, FileName As String)
        Dim Flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        StopThumbnails(Dialog)
        CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dialog), ComboBox).Text = FileName
        CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Dialog), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Stops the thumbnails of Mono's file dialog (its window's owner) before it is answered or closed: as the dialog's own
    ''' Stop does, under the lock, but taken while the window's messages go on; the dialog then finds nothing to stop.
    ''' (The thread takes the lock again for every further picture: waiting once for a free lock was not enough.)
    ''' </summary>
    Public Sub StopThumbnails(Dialog As FileDialog)
        Dim Flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim View = GetType(FileDialog).GetField("mwfFileView", Flags).GetValue(Dialog)
        Dim CreatorField = View.GetType.GetField("thumbCreator", Flags)
        Dim Creator = CreatorField.GetValue(View)
        If Creator Is Nothing Then Return
        Dim Lock = Creator.GetType.GetField("lockobject", Flags).GetValue(Creator)
        While Not Threading.Monitor.TryEnter(Lock) : Application.DoEvents() : End While
        Creator.GetType.GetField("stopped", Flags).SetValue(Creator, True)
        CreatorField.SetValue(View, Nothing)
        Threading.Monitor.Exit(Lock)
        ' a picture that was already past the check is still handed to the window
        For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(10) : Next
    End Sub
End Module
