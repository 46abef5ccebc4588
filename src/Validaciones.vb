Namespace Global.FuncionesGenerales10

    ''' <summary>
    ''' General helpers shared by the data classes.
    ''' </summary>
    Public Class Validaciones

        ''' <summary>
        ''' Returns one table with one row and the columns "Codigo" and "Mensaje".
        ''' </summary>
        Public Function CreaDataSetError(ByVal str_Codigo As String, ByVal str_Mensaje As String) As DataSet
            Dim Dts_Error As New DataSet
            Dim Dtt_Error As DataTable = Dts_Error.Tables.Add()
            Dtt_Error.Columns.Add("Codigo")
            Dtt_Error.Columns.Add("Mensaje")
            Dtt_Error.Rows.Add(str_Codigo, str_Mensaje)
            Return Dts_Error
        End Function

    End Class

End Namespace
