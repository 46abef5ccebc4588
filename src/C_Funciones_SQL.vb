Namespace Global.MyClsConnection10

    ''' <summary>
    ''' Runs SQL text on SQL Server. The second argument of each method is the connection string,
    ''' the same value that the insert methods hand to SqlConnection. Exceptions go up to the
    ''' caller, which wraps their message with CreaDataSetError.
    ''' </summary>
    Public Class C_Funciones_SQL

#Region "CONSULTA"
        ''' <summary>
        ''' Runs the text and returns a DataSet filled with every result set it returns.
        ''' </summary>
        Public Function TraeDataSetSQL(ByVal str_cadenaSQL As String, ByVal str_NombreDataBase As String) As DataSet
            Dim Dts_Datos As New DataSet
            Using SQL_Connection As New SqlClient.SqlConnection(str_NombreDataBase)
                Dim SQL_Adapter As New SqlClient.SqlDataAdapter(str_cadenaSQL, SQL_Connection)
                SQL_Adapter.Fill(Dts_Datos)
            End Using
            Return Dts_Datos
        End Function
#End Region

#Region "EJECUCION"
        ''' <summary>
        ''' Runs the text and returns code "1" with the number of rows affected as the message, in
        ''' the same shape as CreaDataSetError.
        ''' </summary>
        Public Function EjecutaQuerySQL(ByVal str_cadenaSQL As String, ByVal str_NombreDataBase As String) As DataSet
            Dim int_Filas As Integer
            Using SQL_Connection As New SqlClient.SqlConnection(str_NombreDataBase)
                Dim SQL_Command As New SqlClient.SqlCommand(str_cadenaSQL, SQL_Connection)
                SQL_Connection.Open()
                int_Filas = SQL_Command.ExecuteNonQuery()
            End Using
            Return New FuncionesGenerales10.Validaciones().CreaDataSetError("1", int_Filas.ToString())
        End Function
#End Region

    End Class

End Namespace
