' One pass of C_Tbl_Areas: insert an area, query it, update it and change its status.
' Use: dotnet run --project example -- "Data Source=127.0.0.1,1433;User ID=sa;Password=x"
Module Program

    Sub Main(ByVal args As String())
        If args.Length = 0 Then
            Console.WriteLine("Uso: dotnet run --project example -- ""<cadena de conexión>""")
            Return
        End If
        ' Passed unchanged to every call below as the SQL Server connection string.
        Dim str_Conexion As String = args(0)
        Dim Areas As New B_ObveDex.C_Tbl_Areas()

        ' Returns the new row's key as text, which the three calls below use to find the row; on a
        ' database error it returns the message instead.
        Dim str_ID As String = Areas.F_SET_INSERT_Tbl_Areas("7", "Ventas", "ana", str_Conexion)
        Console.WriteLine("F_SET_INSERT_Tbl_Areas: " & str_ID)
        F_Muestra("F_GET_Tbl_Areas", Areas.F_GET_Tbl_Areas(str_ID, "T", "T", "T", str_Conexion))
        F_Muestra("F_SET_UPDATE_Tbl_Areas", Areas.F_SET_UPDATE_Tbl_Areas(str_ID, "T", "Compras", "luis", "T", str_Conexion))
        F_Muestra("F_SET_UPDATE_STS_Tbl_Areas", Areas.F_SET_UPDATE_STS_Tbl_Areas(str_ID, "luis", "2", str_Conexion))
    End Sub

    ''' <summary>
    ''' Prints only the first table, one line per row; on success an update's table holds Codigo "1"
    ''' and Mensaje "1" for one row changed, as the tests check.
    ''' </summary>
    Private Sub F_Muestra(ByVal str_Metodo As String, ByVal Dts_Datos As DataSet)
        Dim Dtt_Datos As DataTable = Dts_Datos.Tables(0)
        For Each Row As DataRow In Dtt_Datos.Rows
            Console.WriteLine(str_Metodo & ": " & String.Join(", ", Dtt_Datos.Columns.Cast(Of DataColumn).Select(Function(Col) Col.ColumnName & "=" & CStr(Row(Col)))))
        Next
    End Sub

End Module
