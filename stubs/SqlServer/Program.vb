' This program stands in for SQL Server: a plain stand-in for local runs and tests. It keeps each
' database in a SQLite file of its data folder and speaks TDS on 127.0.0.1 to SqlClient.
'
' Usage: SqlServer --data <folder> [--port 1433] --sa-password <pw> [--script <schema.sql>]

Module Program

    Function Main(args As String()) As Integer
        Dim dataFolder As String = Nothing
        Dim port As Integer = 1433
        Dim saPassword As String = Nothing
        Dim script As String = Nothing
        Dim i As Integer = 0
        While i < args.Length - 1
            Select Case args(i).ToLowerInvariant()
                Case "--data" : dataFolder = args(i + 1)
                Case "--port" : port = Integer.Parse(args(i + 1))
                Case "--sa-password" : saPassword = args(i + 1)
                Case "--script" : script = args(i + 1)
                Case Else
                    Console.Error.WriteLine("unknown argument " & args(i))
                    Return 2
            End Select
            i += 2
        End While
        If i <> args.Length OrElse dataFolder Is Nothing OrElse saPassword Is Nothing Then
            Console.Error.WriteLine("usage: SqlServer --data <folder> [--port 1433] --sa-password <pw> [--script <schema.sql>]")
            Return 2
        End If

        ' varchar parameters arrive in the code page of the server collation.
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Directory.CreateDirectory(dataFolder)
        Dim sqlEngine As New Engine(dataFolder, saPassword)
        If script IsNot Nothing Then sqlEngine.RunScript(script)

        Dim server As New TdsServer(sqlEngine, port)
        server.Start()
        Console.WriteLine("ready")
        Console.Out.Flush()
        server.Run()
        Return 0
    End Function

End Module
