''' <summary>
''' Helpers shared by the tests.
''' </summary>
Public Module M_Pruebas

    ' Not a connection string: a call that gets past validation fails on it at once.
    Public Const str_SinServidor As String = "x"

#Region "VALIDACIONES"
    ''' <summary>
    ''' Splits "v1|v2|..." into arguments: "~N" stands for Nothing and "~51" for 51 letters.
    ''' </summary>
    Public Function F_Valores(ByVal str_Valores As String) As String()
        Return str_Valores.Split("|"c).Select(Function(str_Valor) If(str_Valor = "~N", Nothing, If(str_Valor.StartsWith("~"), New String("x"c, CInt(str_Valor.Substring(1))), str_Valor))).ToArray()
    End Function

    ''' <summary>
    ''' Builds the validators' text from "campo:reglas|..." and compares it with what the method
    ''' returned: the String of F_SET_INSERT_*, or the error DataSet of the others. "#" stands for
    ''' the text of a NullReferenceException, "!" for the error that str_SinServidor raises.
    ''' </summary>
    Public Sub F_Comprueba(ByVal str_Esperado As String, ByVal obj_Resultado As Object)
        Dim str_Mensaje As String = ""
        If str_Esperado = "#" Then
            str_Mensaje = New NullReferenceException().Message
        ElseIf str_Esperado = "!" Then
            Try
                Dim Cnn_Prueba As New SqlClient.SqlConnection(str_SinServidor)
            Catch ex As Exception
                str_Mensaje = ex.Message
            End Try
        Else
            For Each str_Campo As String In str_Esperado.Split("|"c)
                Dim str_Partes As String() = str_Campo.Split(":"c)
                Dim lst_Reglas As IEnumerable(Of String) = If(str_Partes(1).StartsWith("L"), {str_Partes(1)}, str_Partes(1).Select(Function(chr_Regla) CStr(chr_Regla)))
                For Each str_Regla As String In lst_Reglas
                    str_Mensaje &= "El campo: " & str_Partes(0) & ", " & F_Regla(str_Regla)
                Next
            Next
        End If

        If TypeOf obj_Resultado Is String Then
            Assert.Equal(str_Mensaje, CStr(obj_Resultado))
        Else
            Dim Row As DataRow = CType(obj_Resultado, DataSet).Tables(0).Rows(0)
            Assert.Equal("0", CStr(Row("Codigo")))
            Assert.Equal(str_Mensaje, CStr(Row("Mensaje")))
        End If
    End Sub

    Private Function F_Regla(ByVal str_Regla As String) As String
        Select Case str_Regla
            Case "B" : Return "no acepta valor blanco o espacio. <br>"
            Case "N" : Return "solo se aceptan valores númericos. <br>"
            Case "X" : Return "solo se aceptan valores texto. <br>"
            Case "0" : Return "no acepta valor CERO (0). <br>"
            Case "-" : Return "no se aceptan valores negativos. <br>"
            Case "." : Return "no se aceptan valores decimales. <br>"
            Case Else : Return "supera la longitud permitida. Longitud Permitida: " & str_Regla.Substring(1) & ".<br>"
        End Select
    End Function
#End Region

#Region "TRABAJOS"
    ''' <summary>
    ''' The only row of the only table of a DataSet.
    ''' </summary>
    Public Function F_Fila(ByVal Dts_Datos As DataSet) As DataRow
        Return Assert.Single(Assert.Single(Dts_Datos.Tables.Cast(Of DataTable)()).Rows.Cast(Of DataRow)())
    End Function

    ''' <summary>
    ''' Compares the columns of a row, as text, with "columna", "valor", ... pairs.
    ''' </summary>
    Public Sub F_Iguales(ByVal Row As DataRow, ByVal ParamArray str_Pares As String())
        For int_Par As Integer = 0 To str_Pares.Length - 1 Step 2
            Assert.Equal(str_Pares(int_Par + 1), CStr(Row(str_Pares(int_Par))))
        Next
    End Sub

    ''' <summary>
    ''' An update's answer: code "1" and one row affected.
    ''' </summary>
    Public Sub F_UnaFila(ByVal Dts_Datos As DataSet)
        F_Iguales(F_Fila(Dts_Datos), "Codigo", "1", "Mensaje", "1")
    End Sub

    ''' <summary>
    ''' Calls an insert twice through a pool of one connection, on a server where every call fails.
    ''' The second call gets the same error, not a pool time-out, only if the first gave its
    ''' connection back.
    ''' </summary>
    Public Sub F_LiberaConexion(ByVal str_ConexionFallida As String, ByVal F_Inserta As Func(Of String, String))
        Dim str_Conexion As String = str_ConexionFallida & ";Max Pool Size=1;Connect Timeout=2;Application Name=" & Guid.NewGuid().ToString()
        Assert.Equal(F_Inserta(str_Conexion), F_Inserta(str_Conexion))
    End Sub
#End Region

End Module

''' <summary>
''' Starts the SQL Server stand-in in-process on a free port, over the MariaDB database that
''' stubs/mariadb.sh sets up, and a second one over a database that does not exist, where every
''' procedure call fails.
''' </summary>
Public Class C_Servidor
    Public ReadOnly str_Conexion As String
    Public ReadOnly str_ConexionFallida As String

    Public Sub New()
        str_Conexion = F_Inicia(SqlServer.C_ServidorTDS.str_ConexionMariaDB_Defecto)
        str_ConexionFallida = F_Inicia(SqlServer.C_ServidorTDS.str_ConexionMariaDB_Defecto.Replace("Database=BObveDex", "Database=NoExiste"))
    End Sub

    Private Function F_Inicia(ByVal str_ConexionMariaDB As String) As String
        Dim Srv_TDS As New SqlServer.C_ServidorTDS(0, str_ConexionMariaDB)
        Srv_TDS.F_Inicia()
        Return "Data Source=127.0.0.1," & Srv_TDS.Puerto & ";User ID=sa;Password=x"
    End Function
End Class
