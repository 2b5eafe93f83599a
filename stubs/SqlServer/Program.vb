' Stand-in for Microsoft SQL Server (a TDS listener in front of MariaDB): the console program.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports MySqlConnector

''' <summary>
''' Usage: SqlServer.exe &lt;port&gt; "&lt;MariaDB connection string&gt;" [default database]
''' Listens on 127.0.0.1 only; each client's login database names the MariaDB database it uses.
''' </summary>
Module Program

	Function Main(args As String()) As Integer
		If args.Length < 2 Then
			Console.Error.WriteLine("usage: SqlServer.exe <port> ""<MariaDB connection string>"" [default database]")
			Return 2
		End If
		Dim port = Integer.Parse(args(0))
		Dim connectionString = args(1) & ";AllowUserVariables=True;ConvertZeroDateTime=True;GuidFormat=None;DefaultCommandTimeout=0"
		Dim defaultDatabase = If(args.Length > 2, args(2), "telmetia")
		Try
			Using connection As New MySqlConnection(connectionString)
				connection.Open()
			End Using
		Catch ex As Exception
			Console.Error.WriteLine("MariaDB cannot be reached: " & ex.Message)
			Return 1
		End Try
		Dim listener As New TcpListener(IPAddress.Loopback, port)
		listener.Start()
		Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:{0}", port)
		Do
			Dim client = listener.AcceptTcpClient()
			client.NoDelay = True
			Dim session As New TdsConnection(client, connectionString, defaultDatabase)
			Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
			worker.Start()
		Loop
	End Function

End Module
