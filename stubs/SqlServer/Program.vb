' SQL Server stand-in: a small TDS 7.4 server on 127.0.0.1 that keeps each database (catalog) in a SQLite file
' and runs the program's T-SQL there after rewriting it. Not a SQL Server: only what the program and SqlClient use.
' Settings: argument 1 or IXRERA_SQL_PORT = port (default 1433); argument 2 or IXRERA_SQL_DATA = data folder
' (default ~/IXRERA-Daten); IXRERA_SQL_SCHEMA = folder of the schema/seed *.sql files (default Datenbank beside the exe).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace SqlServerStandIn
    Public Module Program
        Public Function Main(args As String()) As Integer
            Dim port = 1433
            If args.Length > 0 Then port = CInt(args(0)) Else If Environment.GetEnvironmentVariable("IXRERA_SQL_PORT") <> "" Then port = CInt(Environment.GetEnvironmentVariable("IXRERA_SQL_PORT"))
            Dim data = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "IXRERA-Daten")
            If args.Length > 1 Then data = args(1) Else If Environment.GetEnvironmentVariable("IXRERA_SQL_DATA") <> "" Then data = Environment.GetEnvironmentVariable("IXRERA_SQL_DATA")
            Dim srv As New TdsServer(port, data)
            srv.Start()
            Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & srv.Port & ", data folder " & data)
            Thread.Sleep(Timeout.Infinite)
            Return 0
        End Function
    End Module

    Public Class TdsServer
        Private ReadOnly listener As TcpListener
        Public ReadOnly DataFolder As String
        Public Property SchemaFolder As String

        Public Sub New(port As Integer, dataFolder As String)
            listener = New TcpListener(IPAddress.Loopback, port)
            Me.DataFolder = dataFolder
            SchemaFolder = Environment.GetEnvironmentVariable("IXRERA_SQL_SCHEMA")
            If String.IsNullOrEmpty(SchemaFolder) Then SchemaFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datenbank")
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Public Sub Start()
            Directory.CreateDirectory(DataFolder)
            Engine.RegisterFunctions()
            listener.Start()
            Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub [Stop]()
            listener.Stop()
        End Sub

        Private Sub AcceptLoop()
            Do
                Dim c As TcpClient
                Try
                    c = listener.AcceptTcpClient()
                Catch
                    Return
                End Try
                Dim s As New TdsSession(c, Me)
                Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
                t.Start()
            Loop
        End Sub

        ''' <summary>Path of the SQLite file of a catalog; creates the database from the schema and seed files when missing.</summary>
        Private Shared ReadOnly createLock As New Object
        Public Function DatabaseFile(catalog As String) As String
            If String.IsNullOrEmpty(catalog) Then catalog = "master"
            Dim f = Path.Combine(DataFolder, catalog & ".sqlite")
            SyncLock createLock
                If Not File.Exists(f) Then
                    Dim tmp = f & ".new"
                    If File.Exists(tmp) Then File.Delete(tmp)
                    Using e As New Engine(tmp, catalog, Me)
                        If Directory.Exists(SchemaFolder) Then
                            For Each sqlFile In Directory.GetFiles(SchemaFolder, "*.sql").OrderBy(Function(x) x, StringComparer.Ordinal)
                                e.ExecuteScript(File.ReadAllText(sqlFile))
                            Next
                        End If
                    End Using
                    File.Move(tmp, f)
                End If
            End SyncLock
            Return f
        End Function
    End Class
End Namespace
