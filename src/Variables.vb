''' <summary>
''' Shares SQL text, a message string, and single helper instances across the program.
''' </summary>
Module Variables

    Public str_cadenaSQL As String
    Public str_mensaje As String

    Public MCC_MyFunciones As New MyClsConnection10.C_Funciones_SQL()

    Public FG_Validaciones As New FuncionesGenerales10.Validaciones()

End Module
