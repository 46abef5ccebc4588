' Stand-in for SQL Server: starts the TDS listener of C_ServidorTDS on 127.0.0.1.
' Use: dotnet run --project stubs/SqlServer -- [puerto] [cadena de conexión de MariaDB]
Module Program

    Sub Main(ByVal args As String())
        Dim int_Puerto As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        Dim str_ConexionMariaDB As String = If(args.Length > 1, args(1), C_ServidorTDS.str_ConexionMariaDB_Defecto)
        Dim Srv_TDS As New C_ServidorTDS(int_Puerto, str_ConexionMariaDB)
        Srv_TDS.F_Inicia()
        Console.WriteLine("Sustituto de SQL Server escuchando en 127.0.0.1," & Srv_TDS.Puerto)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
