' Stand-in for SQL Server, which can't be had on these machines: it listens on 127.0.0.1 and
' speaks the part of TDS 7.4 that Mono's System.Data.SqlClient uses, and hands the SQL on to SQLite.
Imports System.IO
Imports System.Threading

Namespace SqlServerStandIn

    Module Program

        ''' <summary>Usage: SqlServer PORT [FILE.sql ...]. Runs the .sql files, then serves until stopped.</summary>
        Sub Main(ByVal args As String())
            Dim server As New TdsServer(Integer.Parse(args(0)))
            For Each script As String In args.Skip(1)
                server.Execute(File.ReadAllText(script))
            Next
            server.Start()
            Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0))
            Thread.Sleep(Timeout.Infinite)
        End Sub

    End Module

End Namespace
