' The database tests share one PostgreSQL server and create functions in it: run them one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The PostgreSQL connection the database tests use (.ci/run starts the server).</summary>
Public Module TestDb
    Public ReadOnly Property ConnectionString As String
        Get
            Dim s = Environment.GetEnvironmentVariable("MBCS_PG")
            If String.IsNullOrEmpty(s) Then s = "Host=127.0.0.1;Port=5432;Username=postgres;Password=postgres;Database=mbcs_test"
            Return s
        End Get
    End Property
End Module
