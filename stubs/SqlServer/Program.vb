' Stand-in for SQL Server, which does not run on these machines: a TDS server on 127.0.0.1 that
' speaks as much of the protocol as Mono's System.Data.SqlClient uses and hands every statement on to
' PostgreSQL through Npgsql. It rewrites only what T-SQL allows and PostgreSQL does not.
'
' Settings (environment): TDS_PORT, the port to listen on (1433); PG_CONNECTION, the PostgreSQL
' server behind it (Host=127.0.0.1;Port=5433;Username=postgres). The database the client logs in to
' is created there when it is missing.
'   SqlServer                      serve
'   SqlServer --load FILE DATABASE run FILE's batches (separated by GO lines) in DATABASE
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Npgsql

Module Program

    Function Setting(ByVal name As String, ByVal fallback As String) As String
        Dim value As String = Environment.GetEnvironmentVariable(name)
        Return If(String.IsNullOrEmpty(value), fallback, value)
    End Function

    ReadOnly BackingServer As String = Setting("PG_CONNECTION", "Host=127.0.0.1;Port=5433;Username=postgres")

    ''' <summary>Opens the backing database, creating it first when it is missing.</summary>
    Function OpenDatabase(ByVal database As String) As NpgsqlConnection
        Dim name As String = If(String.IsNullOrEmpty(database), "master", database).ToLowerInvariant()
        Dim builder As New NpgsqlConnectionStringBuilder(BackingServer) With {.Database = name}
        Try
            Dim connection As New NpgsqlConnection(builder.ConnectionString)
            connection.Open()
            Return connection
        Catch ex As PostgresException When ex.SqlState = "3D000"
            builder.Database = "postgres"
            Using server As New NpgsqlConnection(builder.ConnectionString)
                server.Open()
                Try
                    Using create As New NpgsqlCommand("CREATE DATABASE """ & name.Replace("""", """""") & """", server)
                        create.ExecuteNonQuery()
                    End Using
                Catch exists As PostgresException When exists.SqlState = "42P04"
                End Try
            End Using
            Return OpenDatabase(name)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites, outside string literals, quoted names and comments, what T-SQL accepts and PostgreSQL does
    ''' not: spaces inside comparison operators ("> =") and the type name datetime.
    ''' </summary>
    Function Rewrite(ByVal sql As String) As String
        Dim parts As String() = Regex.Split(sql, "('(?:[^']|'')*'|""[^""]*""|\[[^\]]*\]|--[^\n]*|/\*[\s\S]*?\*/)")
        For i As Integer = 0 To parts.Length - 1 Step 2
            parts(i) = Regex.Replace(parts(i), "([<>!])\s+=", "$1=")
            parts(i) = Regex.Replace(parts(i), "<\s+>", "<>")
            parts(i) = Regex.Replace(parts(i), "\bdatetime\b", "timestamp", RegexOptions.IgnoreCase)
        Next
        Return String.Concat(parts)
    End Function

    Function Main(ByVal args As String()) As Integer
        If args.Length = 3 AndAlso args(0) = "--load" Then Return Load(args(1), args(2))
        Dim port As Integer = CInt(Setting("TDS_PORT", "1433"))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim session As New TdsSession(listener.AcceptTcpClient())
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Function

    ''' <summary>Runs a T-SQL script's batches, each ended by a line holding GO, as the server would.</summary>
    Function Load(ByVal file As String, ByVal database As String) As Integer
        Using connection As NpgsqlConnection = OpenDatabase(database)
            For Each batch As String In Regex.Split(IO.File.ReadAllText(file), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                If batch.Trim() = "" Then Continue For
                Try
                    Using command As New NpgsqlCommand(Rewrite(batch), connection)
                        command.ExecuteNonQuery()
                    End Using
                Catch ex As PostgresException
                    Console.Error.WriteLine(file & ": " & ex.MessageText & vbLf & batch)
                    Return 1
                End Try
            Next
        End Using
        Return 0
    End Function

End Module
