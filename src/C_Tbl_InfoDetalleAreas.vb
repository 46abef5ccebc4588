' Validates string arguments for rows of Tbl_InfoDetalleAreas, then runs one of four stored
' procedures against the database given by str_NombreDataBase: a query, an insert, a full update
' and a status update. Each public method first calls its own private validator, which returns an
' empty string when every check passes, or the messages of all failed checks joined with "<br>".
' Only an empty result lets the database call run. The query and both updates build a call text
' with every argument in single quotes and hand it to MCC_MyFunciones, while the insert binds
' typed SqlCommand parameters and reads back an output id. Errors are returned rather than thrown:
' the DataSet methods wrap the message with FG_Validaciones.CreaDataSetError, and the insert
' returns the message text itself.
Imports System.Data.SqlClient

Public Class C_Tbl_InfoDetalleAreas

#Region "SELECT.Tbl_InfoDetalleAreas"
#Region "Ejecución Método/Función"
    ''' <summary>
    ''' Returns the rows the stored procedure SP_GET_Tbl_InfoDetalleAreas yields for six filter
    ''' values, all passed as strings. Any argument may be the literal "T", which skips every check
    ''' for that field and reaches the procedure as 'T'. When validation fails or the query throws,
    ''' the result is an error DataSet built from "0" and the message, so callers must inspect the
    ''' DataSet rather than catch exceptions.
    ''' </summary>
    Public Function F_GET_Tbl_InfoDetalleAreas(ByVal pID_InfoDetalleAreas As String,
                                               ByVal pID_DetalleAreas As String,
                                               ByVal pIDA_Origen As String,
                                               ByVal pIDA_PatronaDe As String,
                                               ByVal pID_FichaHistorica As String,
                                               ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet

        ' Starts as an empty DataSet, but every path replaces it or returns another DataSet, so
        ' callers never receive this empty instance.
        Dim DS_Resultado As New DataSet
        ' Validation runs before any SQL is built, so a rejected argument never reaches the
        ' database; the returned text holds every failed rule, not only the first.
        Dim str_ValidarResultado As String = Validar_Datos_Get_Tbl_InfoDetalleAreas(pID_InfoDetalleAreas,
                                                                                    pID_DetalleAreas,
                                                                                    pIDA_Origen,
                                                                                    pIDA_PatronaDe,
                                                                                    pID_FichaHistorica,
                                                                                    pStatus)

        ' Only an exactly empty validation string counts as success; even one message, or a caught
        ' exception message from the validator, sends control to the Else branch.
        If str_ValidarResultado = "" Then
            Try
                ' Each value is wrapped in single quotes, with any quote inside it doubled, and
                ' the six are joined by ", " in parameter order. For example, IDs 5 and 7, origin
                ' O'Brien, PatronaDe X, ficha 3 and status 1 give: SP_GET_Tbl_InfoDetalleAreas
                ' '5', '7', 'O''Brien', 'X', '3', '1'. Numeric IDs are sent quoted too, so the
                ' procedure receives text it must convert itself.
                str_cadenaSQL = "SP_GET_Tbl_InfoDetalleAreas '" & Replace(pID_InfoDetalleAreas, "'", "''") & "', '" &
                                                                  Replace(pID_DetalleAreas, "'", "''") & "', '" &
                                                                  Replace(pIDA_Origen, "'", "''") & "', '" &
                                                                  Replace(pIDA_PatronaDe, "'", "''") & "', '" &
                                                                  Replace(pID_FichaHistorica, "'", "''") & "', '" &
                                                                  Replace(pStatus, "'", "''") & "'"

                ' The composed call text and the database name go to
                ' MCC_MyFunciones.TraeDataSetSQL, and its DataSet is returned unchanged.
                DS_Resultado = MCC_MyFunciones.TraeDataSetSQL(str_cadenaSQL, str_NombreDataBase)
                F_GET_Tbl_InfoDetalleAreas = DS_Resultado

            Catch ex As Exception
                ' str_mensaje and str_cadenaSQL are not declared in this file; this method writes
                ' each one just before reading it, so it does not depend on earlier values in
                ' them.
                str_mensaje = ex.Message
                F_GET_Tbl_InfoDetalleAreas = FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            ' The validator's whole "<br>" separated list becomes the error DataSet's message, so
            ' several faults are reported in one reply.
            Return FG_Validaciones.CreaDataSetError("0", str_ValidarResultado)
        End If

    End Function

#End Region

#Region "Validar Datos"

    ''' <summary>
    ''' Applies per-field rules and appends one message per failed rule. A field equal to "T" is
    ''' exempt from all its rules. The numeric ID fields and pStatus must be non-blank and numeric,
    ''' must not be exactly "0", and must be neither negative nor contain '.'. The two text fields
    ''' must be non-blank, must not be "0" and must be at most 50 characters. Returns "" when
    ''' nothing failed.
    ''' </summary>
    Private Function Validar_Datos_Get_Tbl_InfoDetalleAreas(ByVal pID_InfoDetalleAreas As String,
                                               ByVal pID_DetalleAreas As String,
                                               ByVal pIDA_Origen As String,
                                               ByVal pIDA_PatronaDe As String,
                                               ByVal pID_FichaHistorica As String,
                                               ByVal pStatus As String) As String
        ' Declared locally, so the messages gathered here are kept apart from the str_mensaje that
        ' the public methods assign.
        Dim str_mensaje As String = ""
        Try

            '---------------------------------------------------------
            'pID_InfoDetalleAreas
            If pID_InfoDetalleAreas <> "T" Then
                ' Only "" and a single space count as blank; "  " (two spaces) passes this rule
                ' but still fails the IsNumeric rule below. A Nothing argument also compares equal
                ' to "" here, because Visual Basic string comparison treats Nothing as empty.
                If pID_InfoDetalleAreas = "" Or pID_InfoDetalleAreas = " " Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                ' Rules are not exclusive: an empty string collects both the blank message and
                ' this non-numeric message, because each rule has its own If.
                If IsNumeric(pID_InfoDetalleAreas) = False Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                ' Plain string equality, so only the exact text "0" is rejected; "00" passes this
                ' rule and every other one (numeric, Val 0 is not negative, no '.'), so it is
                ' accepted.
                If pID_InfoDetalleAreas = "0" Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                ' Val reads the leading number of the string, so "-3" gives -3 and is rejected
                ' here, while "3" gives 3 and passes.
                If Val(pID_InfoDetalleAreas) < 0 Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                ' Any '.' anywhere counts as a decimal, so "2.5" is rejected here even though it
                ' is numeric; "-1.5" collects both the negative and the decimal messages. On a
                ' Nothing argument this call throws, and the Catch returns the exception text as
                ' the validation result.
                If pID_InfoDetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If
            '---------------------------------------------------------
            'pID_DetalleAreas
            If pID_DetalleAreas <> "T" Then
                ' Same five rules as pID_InfoDetalleAreas, applied to pID_DetalleAreas with its
                ' own field name in each message.
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    str_mensaje += "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If IsNumeric(pID_DetalleAreas) = False Then
                    str_mensaje += "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "0" Then
                    str_mensaje += "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If Val(pID_DetalleAreas) < 0 Then
                    str_mensaje += "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If
            '---------------------------------------------------------
            'pIDA_Origen
            If pIDA_Origen <> "T" Then
                ' Text field: no numeric rule applies, so any non-blank text other than "0", up to
                ' 50 characters, is accepted.
                If pIDA_Origen = "" Or pIDA_Origen = " " Then
                    str_mensaje += "El campo: pIDA_Origen, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pIDA_Origen <> "T" Then
                If pIDA_Origen = "0" Then
                    str_mensaje += "El campo: pIDA_Origen, no acepta valor CERO (0). <br>"
                End If
            End If
            If pIDA_Origen <> "T" Then
                ' Length counts characters, so 51 characters fail and exactly 50 pass. A Nothing
                ' value throws here, and the Catch returns the exception text as the validation
                ' result.
                If pIDA_Origen.Length > 50 Then
                    str_mensaje += "El campo: pIDA_Origen, supera la longitud permitida. " +
                                   "Longitud Permitida: 50.<br>"
                End If
            End If
            '---------------------------------------------------------
            'pIDA_PatronaDe
            If pIDA_PatronaDe <> "T" Then
                ' pIDA_PatronaDe follows the same blank, "0" and 50-character rules as
                ' pIDA_Origen.
                If pIDA_PatronaDe = "" Or pIDA_PatronaDe = " " Then
                    str_mensaje += "El campo: pIDA_PatronaDe, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pIDA_PatronaDe <> "T" Then
                If pIDA_PatronaDe = "0" Then
                    str_mensaje += "El campo: pIDA_PatronaDe, no acepta valor CERO (0). <br>"
                End If
            End If
            If pIDA_PatronaDe <> "T" Then
                If pIDA_PatronaDe.Length > 50 Then
                    str_mensaje += "El campo: pIDA_PatronaDe, supera la longitud permitida. " +
                                   "Longitud Permitida: 50.<br>"
                End If
            End If
            '---------------------------------------------------------
            'pID_FichaHistorica
            If pID_FichaHistorica <> "T" Then
                ' pID_FichaHistorica has no IsNumeric rule, only blank, "0", negative Val and '.',
                ' so text that Val reads as zero or more, such as "abc" (Val gives 0), passes.
                If pID_FichaHistorica = "" Or pID_FichaHistorica = " " Then
                    str_mensaje += "El campo: pID_FichaHistorica, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If pID_FichaHistorica = "0" Then
                    str_mensaje += "El campo: pID_FichaHistorica, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If Val(pID_FichaHistorica) < 0 Then
                    str_mensaje += "El campo: pID_FichaHistorica, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If pID_FichaHistorica.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_FichaHistorica, no se aceptan valores decimales. <br>"
                End If
            End If
            '---------------------------------------------------------
            'pStatus
            If pStatus <> "T" Then
                ' pStatus gets the same five rules as the ID fields: non-blank, numeric, not "0",
                ' not negative and no '.'.
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje += "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_mensaje += "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje += "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje += "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            ' Assigning to the function name sets the return value; "" here means every field
            ' passed or was "T".
            Validar_Datos_Get_Tbl_InfoDetalleAreas = str_mensaje

        Catch ex As Exception
            ' Any exception during the checks becomes the return value. Because it is non-empty,
            ' the caller treats it as a validation failure and never queries.
            str_mensaje = ex.Message
            Return str_mensaje
        End Try

    End Function

#End Region

#End Region

#Region "INSERT.Tbl_InfoDetalleAreas"

#Region "Ejecución Método/Función"
    ''' <summary>
    ''' Inserts one row through SP_SET_INSERT_Tbl_InfoDetalleAreas using typed parameters, and
    ''' returns the new id read from the output parameter. The same String return also carries
    ''' failures: the validation messages, or the exception text when opening or executing fails. A
    ''' caller can only tell an id from an error by its content. str_NombreDataBase is used as the
    ''' SqlConnection connection string.
    ''' </summary>
    Public Function F_SET_INSERT_Tbl_InfoDetalleAreas(ByVal pID_DetalleAreas As String,
                                                      ByVal pIDA_Origen As String,
                                                      ByVal pIDA_PatronaDe As String,
                                                      ByVal pID_FichaHistorica As String,
                                                      ByVal pUsuario As String, ByVal str_NombreDataBase As String) As String

        ' Set only after a successful execute; the error paths return other text directly.
        Dim str_Valor_Retorno As String
        ' Created up front so the Catch block always has a connection to Close, even when the
        ' constructor with str_NombreDataBase throws before cnn is reassigned.
        Dim cnn As New System.Data.SqlClient.SqlConnection
        Dim cmd As New System.Data.SqlClient.SqlCommand
        Dim param As New System.Data.SqlClient.SqlParameter
        ' Unlike the query, this validator also checks pUsuario and has no pStatus or row-id
        ' field, because the insert sends neither.
        Dim str_ValidarResultado As String = Validar_Datos_Insert_Tbl_InfoDetalleAreas(pID_DetalleAreas,
                                                                                       pIDA_Origen,
                                                                                       pIDA_PatronaDe,
                                                                                       pID_FichaHistorica, pUsuario)

        ' Any validation message skips the database entirely and is returned as the method's
        ' string result.
        If str_ValidarResultado = "" Then
            Try
                ' str_NombreDataBase is passed as a connection string here, whereas the other
                ' methods hand it to MCC_MyFunciones.
                cnn = New System.Data.SqlClient.SqlConnection(str_NombreDataBase)
                cmd = New System.Data.SqlClient.SqlCommand("SP_SET_INSERT_Tbl_InfoDetalleAreas ", cnn)
                ' StoredProcedure makes the command text a procedure name, and the values travel
                ' as parameters instead of quoted text, so no quote doubling is needed here.
                cmd.CommandType = CommandType.StoredProcedure

                ' Decimal parameters receive the validated strings; the string is converted to
                ' decimal when the command executes, and a string that cannot convert raises an
                ' exception there, which the Catch returns as text.
                param = New System.Data.SqlClient.SqlParameter("@PIN_ID_DetalleAreas", SqlDbType.Decimal, 100)
                param.Direction = ParameterDirection.Input
                param.Value = pID_DetalleAreas
                cmd.Parameters.Add(param)

                ' The two text fields are declared as NVarChar with size 100, above the
                ' 50-character limit the validator already enforces.
                param = New System.Data.SqlClient.SqlParameter("@PIN_IDA_Origen", SqlDbType.NVarChar, 100)
                param.Direction = ParameterDirection.Input
                param.Value = pIDA_Origen
                cmd.Parameters.Add(param)

                param = New System.Data.SqlClient.SqlParameter("@PIN_IDA_PatronaDe", SqlDbType.NVarChar, 100)
                param.Direction = ParameterDirection.Input
                param.Value = pIDA_PatronaDe
                cmd.Parameters.Add(param)

                param = New System.Data.SqlClient.SqlParameter("@PIN_ID_FichaHistorica", SqlDbType.Decimal, 100)
                param.Direction = ParameterDirection.Input
                param.Value = pID_FichaHistorica
                cmd.Parameters.Add(param)

                ' pUsuario was checked to be non-numeric text of at most 20 characters before
                ' reaching this parameter.
                param = New System.Data.SqlClient.SqlParameter("@PIN_Usuario", SqlDbType.NVarChar, 100)
                param.Direction = ParameterDirection.Input
                param.Value = pUsuario
                cmd.Parameters.Add(param)

                ' Output parameter with no value; the procedure fills it with the id of the
                ' inserted row, which is read after execution.
                param = New System.Data.SqlClient.SqlParameter("@POU_ID_InfoDetalleAreas", SqlDbType.Decimal, 100)
                param.Direction = ParameterDirection.Output
                cmd.Parameters.Add(param)

                ' Open, execute and close happen in that order inside the Try; output parameter
                ' values stay readable on the command after the connection is closed.
                cnn.Open()
                cmd.ExecuteNonQuery()
                cnn.Close()
                ' Convert.ToString turns a DBNull output into "", so when the procedure leaves the
                ' id unset the method returns an empty string rather than throwing.
                str_Valor_Retorno = Convert.ToString(cmd.Parameters("@POU_ID_InfoDetalleAreas").Value)
                F_SET_INSERT_Tbl_InfoDetalleAreas = str_Valor_Retorno
            Catch ex As Exception
                ' Close is called even if Open never succeeded; closing a connection that is not
                ' open does not throw.
                cnn.Close()
                str_mensaje = ex.Message
                ' The exception text is returned in place of an id, so a caller expecting a number
                ' must check the result.
                F_SET_INSERT_Tbl_InfoDetalleAreas = str_mensaje
            End Try

        Else
            ' Returns the raw "<br>" separated message list, not a DataSet, matching this method's
            ' String return type.
            Return str_ValidarResultado
        End If


    End Function

#End Region

#Region "Validar Datos"

    ''' <summary>
    ''' Checks the insert arguments with the same per-field rules as the query validator, plus
    ''' pUsuario, which must be non-blank, non-numeric, not "0" and at most 20 characters. "T"
    ''' exempts a field from all its checks; any exception becomes the returned text.
    ''' </summary>
    Private Function Validar_Datos_Insert_Tbl_InfoDetalleAreas(ByVal pID_DetalleAreas As String,
                                                      ByVal pIDA_Origen As String,
                                                      ByVal pIDA_PatronaDe As String,
                                                      ByVal pID_FichaHistorica As String,
                                                      ByVal pUsuario As String) As String


        Dim str_mensaje As String = ""
        Try


            '---------------------------------------------------------
            'pID_DetalleAreas

            If pID_DetalleAreas <> "T" Then
                ' pID_DetalleAreas must be non-blank, numeric, not exactly "0", not negative and
                ' free of '.'; "00" still passes, as in the query rules.
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    str_mensaje += "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If IsNumeric(pID_DetalleAreas) = False Then
                    str_mensaje += "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "0" Then
                    str_mensaje += "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If Val(pID_DetalleAreas) < 0 Then
                    str_mensaje += "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If
            '---------------------------------------------------------
            'pIDA_Origen
            If pIDA_Origen <> "T" Then
                ' pIDA_Origen and pIDA_PatronaDe below are text fields: non-blank, not "0", at
                ' most 50 characters, with no numeric rule.
                If pIDA_Origen = "" Or pIDA_Origen = " " Then
                    str_mensaje += "El campo: pIDA_Origen, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pIDA_Origen <> "T" Then
                If pIDA_Origen = "0" Then
                    str_mensaje += "El campo: pIDA_Origen, no acepta valor CERO (0). <br>"
                End If
            End If
            If pIDA_Origen <> "T" Then
                If pIDA_Origen.Length > 50 Then
                    str_mensaje += "El campo: pIDA_Origen, supera la longitud permitida. " +
                                   "Longitud Permitida: 50.<br>"
                End If
            End If
            '---------------------------------------------------------
            'pIDA_PatronaDe
            If pIDA_PatronaDe <> "T" Then
                If pIDA_PatronaDe = "" Or pIDA_PatronaDe = " " Then
                    str_mensaje += "El campo: pIDA_PatronaDe, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pIDA_PatronaDe <> "T" Then
                If pIDA_PatronaDe = "0" Then
                    str_mensaje += "El campo: pIDA_PatronaDe, no acepta valor CERO (0). <br>"
                End If
            End If
            If pIDA_PatronaDe <> "T" Then
                If pIDA_PatronaDe.Length > 50 Then
                    str_mensaje += "El campo: pIDA_PatronaDe, supera la longitud permitida. " +
                                   "Longitud Permitida: 50.<br>"
                End If
            End If
            '---------------------------------------------------------
            'pID_FichaHistorica
            If pID_FichaHistorica <> "T" Then
                ' No IsNumeric rule for pID_FichaHistorica, so a value such as "abc" passes here
                ' and only fails later, when the Decimal parameter converts it.
                If pID_FichaHistorica = "" Or pID_FichaHistorica = " " Then
                    str_mensaje += "El campo: pID_FichaHistorica, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If pID_FichaHistorica = "0" Then
                    str_mensaje += "El campo: pID_FichaHistorica, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If Val(pID_FichaHistorica) < 0 Then
                    str_mensaje += "El campo: pID_FichaHistorica, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If pID_FichaHistorica.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_FichaHistorica, no se aceptan valores decimales. <br>"
                End If
            End If
            '---------------------------------------------------------

            'pUsuario
            If pUsuario <> "T" Then
                ' pUsuario uses the opposite type rule from the ID fields: numeric text is
                ' rejected.
                If pUsuario = "" Or pUsuario = " " Then
                    str_mensaje += "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' IsNumeric true means rejection, so "123" fails; "u123" passes because it is not
                ' numeric as a whole.
                If IsNumeric(pUsuario) Then
                    str_mensaje += "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' Since "0" is numeric, a pUsuario of "0" gets both this message and the "solo se
                ' aceptan valores texto" message.
                If pUsuario = "0" Then
                    str_mensaje += "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' The limit is 20 characters for pUsuario, unlike the 50 allowed for the origin
                ' fields.
                If pUsuario.Length > 20 Then
                    str_mensaje += "El campo: pUsuario, supera la longitud permitida. " +
                                   "Longitud Permitida: 20.<br>"
                End If
            End If

            ' An empty result lets F_SET_INSERT_Tbl_InfoDetalleAreas open the connection.
            Validar_Datos_Insert_Tbl_InfoDetalleAreas = str_mensaje

        Catch ex As Exception
            ' The exception message is non-empty, so the insert is skipped and this text is
            ' returned to the caller.
            str_mensaje = ex.Message
            Return str_mensaje
        End Try

    End Function

#End Region

#End Region

#Region "UPDATE.Tbl_InfoDetalleAreas"

#Region "Ejecución Método/Función"

    ''' <summary>
    ''' Rewrites one row through SP_SET_UPDATE_Tbl_InfoDetalleAreas with seven values passed in a
    ''' fixed order: row id, DetalleAreas id, origin, PatronaDe, ficha, user and status. The call
    ''' text is built like the query's, but it runs through MCC_MyFunciones.EjecutaQuerySQL.
    ''' Validation failures and exceptions come back as an error DataSet with "0".
    ''' </summary>
    Public Function F_SET_UPDATE_Tbl_InfoDetalleAreas(pID_InfoDetalleAreas As String,
                                                      ByVal pID_DetalleAreas As String,
                                                      ByVal pIDA_Origen As String,
                                                      ByVal pIDA_PatronaDe As String,
                                                      ByVal pID_FichaHistorica As String,
                                                      ByVal pUsuario As String,
                                                      ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim DS_Resultado As New DataSet
        ' The update validator combines the query rules for the row id and pStatus with the insert
        ' rules for pUsuario.
        Dim str_ValidarResultado As String = Validar_Datos_Update_Tbl_InfoDetalleAreas(pID_InfoDetalleAreas,
                                                                                       pID_DetalleAreas,
                                                                                       pIDA_Origen,
                                                                                       pIDA_PatronaDe,
                                                                                       pID_FichaHistorica,
                                                                                       pUsuario,
                                                                                       pStatus)

        If str_ValidarResultado = "" Then
            Try
                ' The argument order must match the procedure's parameter order, since the values
                ' are positional. For example, row 9 with user ana and status 1 ends with ...,
                ' 'ana', '1'. Each quote inside a value is doubled so it stays inside its quoted
                ' literal.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_InfoDetalleAreas '" & Replace(pID_InfoDetalleAreas, "'", "''") & "', '" &
                                                                         Replace(pID_DetalleAreas, "'", "''") & "', '" &
                                                                         Replace(pIDA_Origen, "'", "''") & "', '" &
                                                                         Replace(pIDA_PatronaDe, "'", "''") & "', '" &
                                                                         Replace(pID_FichaHistorica, "'", "''") & "', '" &
                                                                         Replace(pUsuario, "'", "''") & "', '" &
                                                                         Replace(pStatus, "'", "''") & "'"

                ' EjecutaQuerySQL is used here, instead of TraeDataSetSQL as in the query, and its
                ' DataSet is returned unchanged.
                DS_Resultado = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                F_SET_UPDATE_Tbl_InfoDetalleAreas = DS_Resultado

            Catch ex As Exception
                str_mensaje = ex.Message
                ' Any exception becomes an error DataSet with "0", so this method returns a
                ' DataSet on every path.
                F_SET_UPDATE_Tbl_InfoDetalleAreas = FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", str_ValidarResultado)
        End If

    End Function


#End Region


#Region "Validar Datos"
    ''' <summary>
    ''' Runs the per-field rules for all seven update arguments and returns "" or the joined
    ''' messages. The row id, DetalleAreas id and status need non-blank numeric text that is not
    ''' "0", not negative and has no '.'. The ficha id skips the numeric rule, the text fields allow
    ''' up to 50 characters, and "T" exempts a field.
    ''' </summary>
    Private Function Validar_Datos_Update_Tbl_InfoDetalleAreas(ByVal pID_InfoDetalleAreas As String,
                                                               ByVal pID_DetalleAreas As String,
                                                               ByVal pIDA_Origen As String,
                                                               ByVal pIDA_PatronaDe As String,
                                                               ByVal pID_FichaHistorica As String,
                                                               ByVal pUsuario As String,
                                                               ByVal pStatus As String) As String
        Dim str_mensaje As String = ""
        Try

            '---------------------------------------------------------
            'pID_InfoDetalleAreas
            If pID_InfoDetalleAreas <> "T" Then
                ' For an update, the row id gets the same five rules as in the query, so "T" is
                ' the only non-numeric value that gets through.
                If pID_InfoDetalleAreas = "" Or pID_InfoDetalleAreas = " " Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                If IsNumeric(pID_InfoDetalleAreas) = False Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                If pID_InfoDetalleAreas = "0" Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                If Val(pID_InfoDetalleAreas) < 0 Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                If pID_InfoDetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If


            '---------------------------------------------------------
            'pID_DetalleAreas
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    str_mensaje += "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If IsNumeric(pID_DetalleAreas) = False Then
                    str_mensaje += "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "0" Then
                    str_mensaje += "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If Val(pID_DetalleAreas) < 0 Then
                    str_mensaje += "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If
            '---------------------------------------------------------
            'pIDA_Origen
            If pIDA_Origen <> "T" Then
                ' pIDA_Origen and pIDA_PatronaDe keep the 50-character text rules used by insert
                ' and query.
                If pIDA_Origen = "" Or pIDA_Origen = " " Then
                    str_mensaje += "El campo: pIDA_Origen, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pIDA_Origen <> "T" Then
                If pIDA_Origen = "0" Then
                    str_mensaje += "El campo: pIDA_Origen, no acepta valor CERO (0). <br>"
                End If
            End If
            If pIDA_Origen <> "T" Then
                If pIDA_Origen.Length > 50 Then
                    str_mensaje += "El campo: pIDA_Origen, supera la longitud permitida. " +
                                   "Longitud Permitida: 50.<br>"
                End If
            End If
            '---------------------------------------------------------
            'pIDA_PatronaDe
            If pIDA_PatronaDe <> "T" Then
                If pIDA_PatronaDe = "" Or pIDA_PatronaDe = " " Then
                    str_mensaje += "El campo: pIDA_PatronaDe, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pIDA_PatronaDe <> "T" Then
                If pIDA_PatronaDe = "0" Then
                    str_mensaje += "El campo: pIDA_PatronaDe, no acepta valor CERO (0). <br>"
                End If
            End If
            If pIDA_PatronaDe <> "T" Then
                If pIDA_PatronaDe.Length > 50 Then
                    str_mensaje += "El campo: pIDA_PatronaDe, supera la longitud permitida. " +
                                   "Longitud Permitida: 50.<br>"
                End If
            End If
            '---------------------------------------------------------
            'pID_FichaHistorica
            If pID_FichaHistorica <> "T" Then
                ' As in the other validators, pID_FichaHistorica gets no IsNumeric rule.
                If pID_FichaHistorica = "" Or pID_FichaHistorica = " " Then
                    str_mensaje += "El campo: pID_FichaHistorica, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If pID_FichaHistorica = "0" Then
                    str_mensaje += "El campo: pID_FichaHistorica, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If Val(pID_FichaHistorica) < 0 Then
                    str_mensaje += "El campo: pID_FichaHistorica, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_FichaHistorica <> "T" Then
                If pID_FichaHistorica.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_FichaHistorica, no se aceptan valores decimales. <br>"
                End If
            End If
            '---------------------------------------------------------
            'pStatus
            If pStatus <> "T" Then
                ' pStatus must be a positive whole number in text form, unless it is "T"; "0",
                ' "-1" and "1.0" are each rejected.
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje += "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_mensaje += "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje += "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje += "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            ' pUsuario is a parameter here but has no rules in this validator, so any user text,
            ' including blank, reaches the procedure.
            Validar_Datos_Update_Tbl_InfoDetalleAreas = str_mensaje
        Catch ex As Exception
            ' An exception message counts as a failure, so F_SET_UPDATE_Tbl_InfoDetalleAreas
            ' returns an error DataSet and runs no SQL.
            str_mensaje = ex.Message
            Return str_mensaje
        End Try
    End Function

#End Region


#End Region

#Region "UPDATE.Tbl_InfoDetalleAreas_STS"
#Region "Ejecución Método/Función"


    ''' <summary>
    ''' Changes only the status of one row, through SP_SET_UPDATE_Tbl_InfoDetalleAreas_STS with row
    ''' id, user and status. Like the full update, it quotes each value, doubles inner quotes, runs
    ''' through EjecutaQuerySQL and reports every failure as an error DataSet with "0".
    ''' </summary>
    Public Function F_SET_UPDATE_STS_Tbl_InfoDetalleAreas(pID_InfoDetalleAreas As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim DS_Resultado As New DataSet
        Dim str_ValidarResultado As String = Validar_Datos_Update_Sts_Tbl_InfoDetalleAreas(pID_InfoDetalleAreas, pUsuario, pStatus)

        If str_ValidarResultado = "" Then
            Try
                ' Three quoted values in procedure order. For example, row 4, user ana and status
                ' 2 give SP_SET_UPDATE_Tbl_InfoDetalleAreas_STS '4', 'ana', '2' followed by a
                ' trailing space.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_InfoDetalleAreas_STS '" & Replace(pID_InfoDetalleAreas, "'", "''") & "', '" & Replace(pUsuario, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "' "

                ' The DataSet from EjecutaQuerySQL is returned unchanged on success.
                DS_Resultado = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                F_SET_UPDATE_STS_Tbl_InfoDetalleAreas = DS_Resultado

            Catch ex As Exception
                str_mensaje = ex.Message
                F_SET_UPDATE_STS_Tbl_InfoDetalleAreas = FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            ' The joined validation messages are wrapped the same way as in the other DataSet
            ' methods.
            Return FG_Validaciones.CreaDataSetError("0", str_ValidarResultado)
        End If

    End Function

#End Region

#Region "Validar Datos"

    ''' <summary>
    ''' Validates the three status-update arguments: the row id and pStatus follow the numeric
    ''' rules, while pUsuario must be non-blank, non-numeric, not "0" and at most 20 characters. "T"
    ''' exempts a field, and any exception becomes the returned text.
    ''' </summary>
    Private Function Validar_Datos_Update_Sts_Tbl_InfoDetalleAreas(pID_InfoDetalleAreas As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim str_mensaje As String = ""

        Try


            '---------------------------------------------------------
            'pID_InfoDetalleAreas
            If pID_InfoDetalleAreas <> "T" Then
                ' Row id rules match the query and update validators: non-blank, numeric, not "0",
                ' not negative, no '.'.
                If pID_InfoDetalleAreas = "" Or pID_InfoDetalleAreas = " " Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                If IsNumeric(pID_InfoDetalleAreas) = False Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                If pID_InfoDetalleAreas = "0" Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                If Val(pID_InfoDetalleAreas) < 0 Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_InfoDetalleAreas <> "T" Then
                If pID_InfoDetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pID_InfoDetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If
            '---------------------------------------------------------

            'pUsuario
            If pUsuario <> "T" Then
                ' Unlike the full update validator, this one does check pUsuario, with the same
                ' rules as the insert.
                If pUsuario = "" Or pUsuario = " " Then
                    str_mensaje += "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' Numeric user text such as "42" is rejected; "0" collects this message and the
                ' zero message below.
                If IsNumeric(pUsuario) Then
                    str_mensaje += "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario = "0" Then
                    str_mensaje += "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario.Length > 20 Then
                    str_mensaje += "El campo: pUsuario, supera la longitud permitida. " +
                                   "Longitud Permitida: 20.<br>"
                End If
            End If

            'pStatus
            If pStatus <> "T" Then
                ' pStatus needs non-blank numeric text that is not "0", not negative and has no
                ' '.', so "1" passes and "1.0" does not.
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje += "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_mensaje += "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje += "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje += "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje += "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            ' Returning "" lets F_SET_UPDATE_STS_Tbl_InfoDetalleAreas build and run its call text.
            Validar_Datos_Update_Sts_Tbl_InfoDetalleAreas = str_mensaje
        Catch ex As Exception
            ' An exception during the checks, such as from Length or IndexOf on a Nothing
            ' argument, becomes the returned message, so the caller returns an error DataSet
            ' instead of updating.
            str_mensaje = ex.Message
            Return str_mensaje
        End Try
    End Function

#End Region


#End Region

End Class
