Imports System.Data.SqlClient
''' <summary>
''' Each public method checks its string arguments with its own private Validar_Datos_ method and
''' reaches the database only when that method returns an empty string. The read, update and
''' status-change methods build a text call to a stored procedure, pass each value through
''' F_EscapaSQL, and hand the text to MCC_MyFunciones. The insert instead builds a SqlCommand with
''' typed parameters so that it can read an output value back. Every argument arrives as a String,
''' and the exact text "T" makes the validators skip every check for that argument.
''' </summary>
Public Class C_Tbl_Prospecto

    ''' <summary>
    ''' Returns the DataSet that MCC_MyFunciones.TraeDataSetSQL produces for SP_GET_Tbl_Prospecto.
    ''' When validation fails or the call throws, it returns a DataSet built by
    ''' FG_Validaciones.CreaDataSetError with code "0" instead, so query errors come back inside a
    ''' DataSet rather than as exceptions. Any argument may be "T" to pass the validator unchecked.
    ''' That "T" is still sent to the procedure as the quoted literal 'T'.
    ''' </summary>
    Public Function F_GET_Tbl_Prospecto(ByVal pID_Prospecto As String, ByVal pP_NumeroProspecto As String, ByVal pP_Nombre As String, ByVal pP_Paterno As String, ByVal pP_Materno As String, ByVal pP_Correo As String, ByVal pP_Lada As String, ByVal pP_Numero As String, ByVal pP_Area As String, ByVal pP_Tipo As String, ByVal pP_Nicho As String, ByVal pP_Pago As String, ByVal pP_Costo As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        'Creamos una variable tipo DataSet
        Dim DSR_Resultado As New DataSet
        'Creamos una variable tipo string
        Dim str_ValidaDatos As String
        'Validamos si los datos son correctos
        str_ValidaDatos = Validar_Datos_Get_Tbl_Prospecto(pID_Prospecto, pP_NumeroProspecto, pP_Nombre, pP_Paterno, pP_Materno, pP_Correo, pP_Lada, pP_Numero, pP_Area, pP_Tipo, pP_Nicho, pP_Pago, pP_Costo, pStatus)
        'Validamos el response de la funcion "Validar_Datos_Get_Tbl_Prospecto"
        If str_ValidaDatos = "" Then
            'Ejecutamos el SP "SP_GET_Tbl_Prospecto"
            Try
                'Hacemos una concatenacion de todos los parametros con comas (,) y se los asignamos a la variable "str_cadenaSQL"
                str_cadenaSQL = "SP_GET_Tbl_Prospecto '" & F_EscapaSQL(pID_Prospecto) & "', '" & F_EscapaSQL(pP_NumeroProspecto) & "', '" & F_EscapaSQL(pP_Nombre) & "', '" & F_EscapaSQL(pP_Paterno) & "', '" & F_EscapaSQL(pP_Materno) & "', '" & F_EscapaSQL(pP_Correo) & "', '" & F_EscapaSQL(pP_Lada) & "', '" & F_EscapaSQL(pP_Numero) & "', '" & F_EscapaSQL(pP_Area) & "', '" & F_EscapaSQL(pP_Tipo) & "', '" & F_EscapaSQL(pP_Nicho) & "', '" & F_EscapaSQL(pP_Pago) & "', '" & F_EscapaSQL(pP_Costo) & "', '" & F_EscapaSQL(pStatus) & "'"
                'Ejecutamos la funcion "TraeDataSetSQL". Esta funcion nos retorna informacion del SP que esta en la tabla
                DSR_Resultado = MCC_MyFunciones.TraeDataSetSQL(str_cadenaSQL, str_NombreDataBase)
                'Retornamos la informacion obtenida
                Return DSR_Resultado
            Catch ex As Exception
                ' Only the exception's message text is kept. Its type and stack trace are dropped
                ' before the text is wrapped with code "0".
                str_mensaje = ex.Message
                ' The error DataSet goes back through the same return path as a real result, so a
                ' caller tells the two apart by the DataSet's content, not by catching anything.
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            ' The validation text can hold several messages joined by <br>. For example,
            ' pID_Prospecto = "0" together with pStatus = "-1" yields the zero message for the ID
            ' and the negative message for the status, and both arrive in one error DataSet.
            Return FG_Validaciones.CreaDataSetError("0", str_ValidaDatos)
        End If
    End Function

    Public Function F_SET_INSERT_Tbl_Prospecto(ByVal pP_NumeroProspecto As String, ByVal pP_Nombre As String, ByVal pP_Paterno As String, ByVal pP_Materno As String, ByVal pP_Correo As String, ByVal pP_Lada As String, ByVal pP_Numero As String, ByVal pP_Area As String, ByVal pP_Tipo As String, ByVal pP_Nicho As String, ByVal pP_Pago As String, ByVal pP_Costo As String, ByVal pUsuario As String, ByVal str_NombreDataBase As String) As String

        Dim str_ValidaDatos As String
        Dim str_ID_DatoSalida As String
        ' The connection is created empty before the Try so that the Catch always has an object to
        ' Close, even when the connection-string constructor inside the Try throws. Calling Close
        ' on a connection that was never opened does not throw.
        Dim _ConexionSQLServer = New SqlConnection
        ' Both objects are placeholders that are replaced inside the Try. sParametros is reused:
        ' each New gives a fresh parameter object, and that object is added to the collection
        ' before the variable is reassigned.
        Dim _Comando = New SqlCommand
        Dim sParametros = New SqlParameter

        ' Validation runs before any connection object is built from str_NombreDataBase. A failed
        ' check therefore costs no database round trip and opens nothing.
        str_ValidaDatos = Validar_Datos_Insert_Tbl_Prospecto(pP_NumeroProspecto, pP_Nombre, pP_Paterno, pP_Materno, pP_Correo, pP_Lada, pP_Numero, pP_Area, pP_Tipo, pP_Nicho, pP_Pago, pP_Costo, pUsuario)

        ' An empty result is the only signal of success from the validator. Any message, including
        ' an exception message caught inside the validator, sends control to the Else branch.
        If str_ValidaDatos = "" Then
            Try
                ' A malformed connection string throws here. The Catch then closes the placeholder
                ' created in the Dim above and returns the exception text as the method's result.
                _ConexionSQLServer = New SqlConnection(str_NombreDataBase)
                ' Because CommandType is StoredProcedure, the command text is taken as a procedure
                ' name. The parameters below are matched to the procedure by name, so each name
                ' must agree with the procedure's own parameter list.
                _Comando = New SqlCommand("SP_SET_INSERT_Tbl_Prospecto ", _ConexionSQLServer)
                _Comando.CommandType = CommandType.StoredProcedure

                ' The String is not converted here. The declared SqlDbType tells SqlClient how to
                ' convert the value when the command executes. If pP_NumeroProspecto is "T",
                ' validation is skipped for it, the text cannot become a Decimal, and the
                ' resulting exception is reported by the Catch.
                sParametros = New SqlParameter("@PIN_P_NumeroProspecto", SqlDbType.Decimal, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_NumeroProspecto
                _Comando.Parameters.Add(sParametros)

                ' NVarChar is declared with size 100 for the name parts, while their validator
                ' already stops values longer than 50 characters before this point.
                sParametros = New SqlParameter("@PIN_P_Nombre", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Nombre
                _Comando.Parameters.Add(sParametros)

                sParametros = New SqlParameter("@PIN_P_Paterno", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Paterno
                _Comando.Parameters.Add(sParametros)

                sParametros = New SqlParameter("@PIN_P_Materno", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Materno
                _Comando.Parameters.Add(sParametros)

                ' The validator caps pP_Correo at 100 characters, matching this declared size, and
                ' applies no numeric test to it. Text such as "12345" therefore reaches this
                ' parameter unchanged.
                sParametros = New SqlParameter("@PIN_P_Correo", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Correo
                _Comando.Parameters.Add(sParametros)

                ' pP_Lada, pP_Numero and pP_Costo go out as Decimal, like the prospect number.
                ' Their validators accept only whole, positive numeric text: "55" passes, while
                ' "5.5" and "-55" are stopped before this method builds anything.
                sParametros = New SqlParameter("@PIN_P_Lada", SqlDbType.Decimal, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Lada
                _Comando.Parameters.Add(sParametros)

                sParametros = New SqlParameter("@PIN_P_Numero", SqlDbType.Decimal, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Numero
                _Comando.Parameters.Add(sParametros)

                sParametros = New SqlParameter("@PIN_P_Area", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Area
                _Comando.Parameters.Add(sParametros)

                sParametros = New SqlParameter("@PIN_P_Tipo", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Tipo
                _Comando.Parameters.Add(sParametros)

                sParametros = New SqlParameter("@PIN_P_Nicho", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Nicho
                _Comando.Parameters.Add(sParametros)

                ' pP_Pago is sent as text, and its validator rejects numeric strings. A value such
                ' as "100" never reaches this parameter, while "abc" does, provided it is at most
                ' 20 characters.
                sParametros = New SqlParameter("@PIN_P_Pago", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Pago
                _Comando.Parameters.Add(sParametros)

                sParametros = New SqlParameter("@PIN_P_Costo", SqlDbType.Decimal, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pP_Costo
                _Comando.Parameters.Add(sParametros)

                ' pUsuario is validated as non-numeric text of at most 20 characters, so the
                ' declared size of 100 is never approached by a value that passed validation.
                sParametros = New SqlParameter("@PIN_Usuario", SqlDbType.NVarChar, 100)
                sParametros.Direction = ParameterDirection.Input
                sParametros.Value = pUsuario
                _Comando.Parameters.Add(sParametros)

                ' This parameter is declared without a value. The procedure fills it during
                ' ExecuteNonQuery. If the procedure leaves it NULL, the value is DBNull, which
                ' Convert.ToString turns into an empty string, and that empty string becomes the
                ' method's result.
                sParametros = New SqlParameter("@POU_ID_Prospecto", SqlDbType.Decimal, 100)
                sParametros.Direction = ParameterDirection.Output
                _Comando.Parameters.Add(sParametros)

                ' The connection stays open only for this single ExecuteNonQuery call. If the call
                ' throws, the Close on the following line is skipped and the Catch closes the
                ' connection instead.
                _ConexionSQLServer.Open()
                _Comando.ExecuteNonQuery()
                ' Output parameter values remain on the command object after the connection
                ' closes, which is why the read of @POU_ID_Prospecto can come after Close.
                _ConexionSQLServer.Close()
                'Obtenemos el valor de la variable OUTPUT que viene del SP
                str_ID_DatoSalida = Convert.ToString(_Comando.Parameters.Item("@POU_ID_Prospecto").Value)
                ' On success the ID comes back as text. For example, a Decimal output of 57
                ' becomes "57". Nothing in the shown code checks that the value is positive or
                ' non-empty.
                Return str_ID_DatoSalida
            Catch ex As Exception
                ' This Close handles both an opened connection and one that was never opened, so
                ' the Catch needs no test of the connection's state.
                _ConexionSQLServer.Close()
                str_mensaje = ex.Message
                ' The exception text leaves through the same String that carries an ID on success.
                ' It contains no <br>, unlike validation messages.
                Return str_mensaje
            End Try
        Else
            ' Validation messages each end in <br>. For example, pUsuario = "" returns only the
            ' blank-value message for pUsuario, because IsNumeric("") is False and the length is
            ' 0.
            Return str_ValidaDatos
        End If

    End Function

    ''' <summary>
    ''' Sends every prospect field, plus pUsuario and pStatus, for the record named by pID_Prospecto
    ''' to SP_SET_UPDATE_Tbl_Prospecto. It returns the DataSet from MCC_MyFunciones.EjecutaQuerySQL.
    ''' Validation failures and exceptions come back as a DataSet from
    ''' FG_Validaciones.CreaDataSetError with code "0", the same shape that the read method uses.
    ''' </summary>
    Public Function F_SET_UPDATE_Tbl_Prospecto(ByVal pID_Prospecto As String, ByVal pP_NumeroProspecto As String, ByVal pP_Nombre As String, ByVal pP_Paterno As String, ByVal pP_Materno As String, ByVal pP_Correo As String, ByVal pP_Lada As String, ByVal pP_Numero As String, ByVal pP_Area As String, ByVal pP_Tipo As String, ByVal pP_Nicho As String, ByVal pP_Pago As String, ByVal pP_Costo As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet

        Dim DSR_Resultado As New DataSet
        Dim str_ValidaDatos As String

        ' The update validator runs the ID checks first, then the same prospect-field checks as
        ' the insert, and ends with the status checks. Its messages therefore come out in that
        ' order.
        str_ValidaDatos = Validar_Datos_Update_Tbl_Prospecto(pID_Prospecto, pP_NumeroProspecto, pP_Nombre, pP_Paterno, pP_Materno, pP_Correo, pP_Lada, pP_Numero, pP_Area, pP_Tipo, pP_Nicho, pP_Pago, pP_Costo, pUsuario, pStatus)
        ' Only an empty validation result lets the command text be built. Otherwise the collected
        ' messages go straight into an error DataSet.
        If str_ValidaDatos = "" Then
            Try
                ' Values are passed by position, so their order in this string must match the
                ' order of the procedure's parameters. Each value is wrapped in quotes after
                ' F_EscapaSQL doubles its single quotes. For example, pP_Nombre = "a'b" is written
                ' as 'a''b', which SQL Server reads back as a'b.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_Prospecto '" & F_EscapaSQL(pID_Prospecto) & "', '" & F_EscapaSQL(pP_NumeroProspecto) & "', '" & F_EscapaSQL(pP_Nombre) & "', '" & F_EscapaSQL(pP_Paterno) & "', '" & F_EscapaSQL(pP_Materno) & "', '" & F_EscapaSQL(pP_Correo) & "', '" & F_EscapaSQL(pP_Lada) & "', '" & F_EscapaSQL(pP_Numero) & "', '" & F_EscapaSQL(pP_Area) & "', '" & F_EscapaSQL(pP_Tipo) & "', '" & F_EscapaSQL(pP_Nicho) & "', '" & F_EscapaSQL(pP_Pago) & "', '" & F_EscapaSQL(pP_Costo) & "', '" & F_EscapaSQL(pUsuario) & "', '" & F_EscapaSQL(pStatus) & "'"

                ' The update uses EjecutaQuerySQL, while the read uses TraeDataSetSQL. Both take
                ' the command text and str_NombreDataBase and return a DataSet that is passed to
                ' the caller unchanged.
                DSR_Resultado = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return DSR_Resultado
            Catch ex As Exception
                ' As in the read method, only ex.Message survives, and it is wrapped with code "0"
                ' so the caller still receives a DataSet.
                str_mensaje = ex.Message
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            ' A field value of "T" never produces a message here, because every check is skipped
            ' for it. That value is still sent to the procedure as 'T'.
            Return FG_Validaciones.CreaDataSetError("0", str_ValidaDatos)
        End If

    End Function

    ''' <summary>
    ''' Changes the status of one prospect and passes pUsuario along with it through
    ''' SP_SET_UPDATE_Tbl_Prospecto_STS. Validation covers only these three arguments, and errors
    ''' come back as a DataSet with code "0", as in the other DataSet-returning methods.
    ''' </summary>
    Public Function F_SET_UPDATE_STS_Tbl_Prospecto(ByVal pID_Prospecto As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        'Creamos una variable tipo DataSet
        Dim DSR_Resultado As New DataSet
        'Creamos una variable tipo string
        Dim str_ValidaDatos As String
        'Validamos si los datos son correctos
        str_ValidaDatos = Validar_Datos_Update_Sts_Tbl_Prospecto(pID_Prospecto, pUsuario, pStatus)
        'Validamos el response de la funcion "Validar_Datos_Update_Sts_Tbl_Prospecto"
        If str_ValidaDatos = "" Then
            'Ejecutamos el SP "SP_SET_UPDATE_Tbl_Prospecto_STS "
            Try
                'Hacemos una concatenacion de todos los parametros con comas (,) y se los asignamos a la variable "str_cadenaSQL"
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_Prospecto_STS '" & F_EscapaSQL(pID_Prospecto) & "', '" & F_EscapaSQL(pUsuario) & "', '" & F_EscapaSQL(pStatus) & "' "
                'Ejecutamos la funcion "EjecutaQuerySQL". Esta funcion ejecuta el SP y nos retorna su resultado
                DSR_Resultado = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                'Retornamos la informacion obtenida
                Return DSR_Resultado
            Catch ex As Exception
                ' The exception text replaces any result, and the caller receives an error DataSet
                ' instead of the procedure's output.
                str_mensaje = ex.Message
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            ' Messages from the status validator can combine. For example, pStatus = "-0.5" adds
            ' both the negative message and the decimal message.
            Return FG_Validaciones.CreaDataSetError("0", str_ValidaDatos)
        End If
    End Function

    'Duplicamos las comillas simples para que el valor no rompa la cadena SQL
    Private Function F_EscapaSQL(ByVal pValor As String) As String
        ' Only single quotes are changed, and every other character passes through untouched. For
        ' example, "x'y" becomes "x''y", which stays inside the surrounding quotes of the command
        ' text built by the read and update methods. The insert does not use this function,
        ' because it passes values as typed parameters.
        Return Replace(pValor, "'", "''")
    End Function

    ''' <summary>
    ''' Runs every check for every argument and appends one message per failed check. The result
    ''' therefore lists all problems at once, in field order, and an empty string means everything
    ''' passed. Each check sits inside its own test against "T", so the exact text "T" skips all
    ''' checks for that argument.
    ''' </summary>
    Private Function Validar_Datos_Get_Tbl_Prospecto(ByVal pID_Prospecto As String, ByVal pP_NumeroProspecto As String, ByVal pP_Nombre As String, ByVal pP_Paterno As String, ByVal pP_Materno As String, ByVal pP_Correo As String, ByVal pP_Lada As String, ByVal pP_Numero As String, ByVal pP_Area As String, ByVal pP_Tipo As String, ByVal pP_Nicho As String, ByVal pP_Pago As String, ByVal pP_Costo As String, ByVal pStatus As String) As String
        ' The message starts empty, so a call in which every field passes returns "" and the
        ' caller's comparison with "" lets the query run.
        Dim str_Mensaje As String = ""
        ' A Nothing argument compares equal to "" in VB, so it first collects the blank message. A
        ' later step on the Nothing value then throws, and the Catch returns only the exception
        ' text, replacing the messages gathered so far.
        Try
            ' The ID checks run in this order: blank, non-numeric, the literal "0", negative by
            ' Val, and any "." in the text. Blank means exactly "" or a single space. Several
            ' checks can fire for one value: "" adds both the blank message and the numeric
            ' message, because IsNumeric("") is False.
            If pID_Prospecto <> "T" Then
                If pID_Prospecto = "" Or pID_Prospecto = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no acepta valor blanco o espacio. <br>"
                End If
            End If
            ' IsNumeric decides what counts as numeric here, while the later tests use Val and a
            ' plain search for ".". For example, "12" passes all five checks, and "-3" fails only
            ' the negative test.
            If pID_Prospecto <> "T" Then
                If IsNumeric(pID_Prospecto) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, solo se aceptan valores númericos. <br>"
                End If
            End If
            ' The text is compared exactly with "0". The negative and decimal tests that follow
            ' are separate, so "-0.5" fails both of those but not this one.
            If pID_Prospecto <> "T" Then
                If pID_Prospecto = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no acepta valor CERO (0). <br>"
                End If
            End If
            ' Val returns 0 for text it cannot read, such as "abc". Non-numeric input therefore
            ' adds only the numeric message, not a negative one as well.
            If pID_Prospecto <> "T" Then
                If Val(pID_Prospecto) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no se aceptan valores negativos. <br>"
                End If
            End If
            ' Any "." anywhere in the text rejects the value. For example, "7.0" gets the decimal
            ' message even though its value is whole.
            If pID_Prospecto <> "T" Then
                If pID_Prospecto.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pP_NumeroProspecto gets the same five checks as the ID, in the same order, so "12"
            ' passes and "0" adds only the zero message.
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto = "" Or pP_NumeroProspecto = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If IsNumeric(pP_NumeroProspecto) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If Val(pP_NumeroProspecto) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no se aceptan valores decimales. <br>"
                End If
            End If
            ' Name fields take the opposite numeric test to ID fields: numeric text is rejected,
            ' and there is a character limit of 50.
            If pP_Nombre <> "T" Then
                If pP_Nombre = "" Or pP_Nombre = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, no acepta valor blanco o espacio. <br>"
                End If
            End If
            ' Because "0" is numeric, pP_Nombre = "0" fails both this test and the zero test
            ' below, giving two messages for one value.
            If pP_Nombre <> "T" Then
                If IsNumeric(pP_Nombre) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Nombre <> "T" Then
                If pP_Nombre = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, no acepta valor CERO (0). <br>"
                End If
            End If
            ' Length counts the characters of the raw value, including any spaces. Exactly 50
            ' characters pass, and 51 characters add this message.
            If pP_Nombre <> "T" Then
                If pP_Nombre.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            ' pP_Paterno follows the same four text checks and the same 50-character limit as
            ' pP_Nombre.
            If pP_Paterno <> "T" Then
                If pP_Paterno = "" Or pP_Paterno = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If IsNumeric(pP_Paterno) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If pP_Paterno = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If pP_Paterno.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            ' pP_Materno repeats the pP_Paterno checks. Its messages name pP_Materno, so a caller
            ' can tell the two apart.
            If pP_Materno <> "T" Then
                If pP_Materno = "" Or pP_Materno = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If IsNumeric(pP_Materno) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If pP_Materno = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If pP_Materno.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            ' pP_Correo has no numeric test in either direction, so "12345" passes. Only blank,
            ' "0" and a length over 100 characters are rejected.
            If pP_Correo <> "T" Then
                If pP_Correo = "" Or pP_Correo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Correo <> "T" Then
                If pP_Correo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Correo <> "T" Then
                If pP_Correo.Length > 100 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If
            ' pP_Lada is checked as a whole positive number with the same five tests as the ID.
            ' For example, "55" passes, and " " adds both the blank message and the numeric
            ' message.
            If pP_Lada <> "T" Then
                If pP_Lada = "" Or pP_Lada = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If IsNumeric(pP_Lada) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If pP_Lada = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If Val(pP_Lada) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If pP_Lada.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pP_Numero uses the same five numeric tests. For example, "-12.5" adds both the
            ' negative message and the decimal message.
            If pP_Numero <> "T" Then
                If pP_Numero = "" Or pP_Numero = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If IsNumeric(pP_Numero) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If pP_Numero = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If Val(pP_Numero) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If pP_Numero.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pP_Area is text: numeric values are refused, and the limit is 100 characters. "A3"
            ' is not numeric and passes, while "3" adds the text message.
            If pP_Area <> "T" Then
                If pP_Area = "" Or pP_Area = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If IsNumeric(pP_Area) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If pP_Area = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If pP_Area.Length > 100 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If
            ' pP_Tipo is text limited to 20 characters, checked with the same four tests as the
            ' name fields.
            If pP_Tipo <> "T" Then
                If pP_Tipo = "" Or pP_Tipo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If IsNumeric(pP_Tipo) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If pP_Tipo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If pP_Tipo.Length > 20 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' pP_Nicho has no numeric test, so digits are accepted. Its limit is 30 characters,
            ' and blank and "0" are refused.
            If pP_Nicho <> "T" Then
                If pP_Nicho = "" Or pP_Nicho = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Nicho <> "T" Then
                If pP_Nicho = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Nicho <> "T" Then
                If pP_Nicho.Length > 30 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, supera la longitud permitida. Longitud Permitida: 30.<br>"
                End If
            End If
            ' pP_Pago is text limited to 20 characters. Numeric text such as "100" is rejected
            ' here.
            If pP_Pago <> "T" Then
                If pP_Pago = "" Or pP_Pago = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If IsNumeric(pP_Pago) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If pP_Pago = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If pP_Pago.Length > 20 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' pP_Costo must be whole and positive. "150" passes, "150.50" adds the decimal
            ' message, and "0" adds only the zero message.
            If pP_Costo <> "T" Then
                If pP_Costo = "" Or pP_Costo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If IsNumeric(pP_Costo) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If pP_Costo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If Val(pP_Costo) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If pP_Costo.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pStatus uses the five numeric tests. "1" passes, "0" is refused as zero, and "T"
            ' skips the checks like any other field.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            ' An empty string here means no check failed. Otherwise the text ends with "<br>"
            ' after the last message.
            Return str_Mensaje
        Catch ex As Exception
            ' An exception replaces the messages collected so far rather than adding to them. The
            ' caller still receives a non-empty string and treats it as a failure.
            str_Mensaje = ex.Message
            Return str_Mensaje
        End Try
    End Function

    ''' <summary>
    ''' Applies the read validator's checks to the prospect fields, without pID_Prospecto or
    ''' pStatus, and adds pUsuario as non-numeric text of at most 20 characters. "T" bypasses these
    ''' checks too, so a "T" in a field sent as Decimal passes here but fails conversion when the
    ''' insert executes.
    ''' </summary>
    Private Function Validar_Datos_Insert_Tbl_Prospecto(ByVal pP_NumeroProspecto As String, ByVal pP_Nombre As String, ByVal pP_Paterno As String, ByVal pP_Materno As String, ByVal pP_Correo As String, ByVal pP_Lada As String, ByVal pP_Numero As String, ByVal pP_Area As String, ByVal pP_Tipo As String, ByVal pP_Nicho As String, ByVal pP_Pago As String, ByVal pP_Costo As String, ByVal pUsuario As String) As String
        ' The message starts empty, so the insert proceeds only when every check below is skipped
        ' or passes.
        Dim str_Mensaje As String = ""
        Try
            ' The prospect number goes to a Decimal parameter, and these checks keep it to whole,
            ' positive numeric text such as "1024".
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto = "" Or pP_NumeroProspecto = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If IsNumeric(pP_NumeroProspecto) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If Val(pP_NumeroProspecto) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no se aceptan valores decimales. <br>"
                End If
            End If
            ' For pP_Nombre, "" adds only the blank message, because IsNumeric("") is False, while
            ' "123" adds the text message.
            If pP_Nombre <> "T" Then
                If pP_Nombre = "" Or pP_Nombre = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Nombre <> "T" Then
                If IsNumeric(pP_Nombre) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Nombre <> "T" Then
                If pP_Nombre = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Nombre <> "T" Then
                If pP_Nombre.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If pP_Paterno = "" Or pP_Paterno = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If IsNumeric(pP_Paterno) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If pP_Paterno = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If pP_Paterno.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If pP_Materno = "" Or pP_Materno = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If IsNumeric(pP_Materno) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If pP_Materno = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If pP_Materno.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            ' pP_Correo is checked for blank, "0" and a length over 100 characters only, matching
            ' the size of its NVarChar parameter.
            If pP_Correo <> "T" Then
                If pP_Correo = "" Or pP_Correo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Correo <> "T" Then
                If pP_Correo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Correo <> "T" Then
                If pP_Correo.Length > 100 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If
            ' pP_Lada is sent as a Decimal, so it must pass all five numeric checks unless it is
            ' "T".
            If pP_Lada <> "T" Then
                If pP_Lada = "" Or pP_Lada = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If IsNumeric(pP_Lada) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If pP_Lada = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If Val(pP_Lada) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If pP_Lada.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no se aceptan valores decimales. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If pP_Numero = "" Or pP_Numero = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If IsNumeric(pP_Numero) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If pP_Numero = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If Val(pP_Numero) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If pP_Numero.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pP_Area refuses numeric text, so "3" adds the text message, while "A3" passes within
            ' 100 characters.
            If pP_Area <> "T" Then
                If pP_Area = "" Or pP_Area = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If IsNumeric(pP_Area) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If pP_Area = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If pP_Area.Length > 100 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If pP_Tipo = "" Or pP_Tipo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If IsNumeric(pP_Tipo) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If pP_Tipo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If pP_Tipo.Length > 20 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' pP_Nicho gets no numeric test, so "2024" passes when the string has at most 30
            ' characters.
            If pP_Nicho <> "T" Then
                If pP_Nicho = "" Or pP_Nicho = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Nicho <> "T" Then
                If pP_Nicho = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Nicho <> "T" Then
                If pP_Nicho.Length > 30 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, supera la longitud permitida. Longitud Permitida: 30.<br>"
                End If
            End If
            ' pP_Pago is refused when numeric, so a value such as "100" adds the text message.
            If pP_Pago <> "T" Then
                If pP_Pago = "" Or pP_Pago = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If IsNumeric(pP_Pago) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If pP_Pago = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If pP_Pago.Length > 20 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' pP_Costo is sent as a Decimal, so the whole-number rule here means "99.9" is stopped
            ' by the decimal test before the insert runs.
            If pP_Costo <> "T" Then
                If pP_Costo = "" Or pP_Costo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If IsNumeric(pP_Costo) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If pP_Costo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If Val(pP_Costo) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If pP_Costo.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pUsuario is checked as non-numeric text. Blank means exactly "" or a single space,
            ' as for every other field.
            If pUsuario <> "T" Then
                If pUsuario = "" Or pUsuario = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If IsNumeric(pUsuario) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If
            ' A 21-character user name adds this message, while 20 characters are accepted.
            If pUsuario <> "T" Then
                If pUsuario.Length > 20 Then
                    str_Mensaje = str_Mensaje & "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If

            ' The insert method compares this value with "" to decide whether to open a
            ' connection.
            Return str_Mensaje
        Catch ex As Exception
            ' As in the read validator, an exception from a Nothing argument replaces the
            ' collected messages with the exception text.
            str_Mensaje = ex.Message
            Return str_Mensaje
        End Try
    End Function

    ''' <summary>
    ''' Runs the read validator's ID and prospect-field checks followed by its status checks, in the
    ''' same order. The same inputs therefore produce the same messages as they do for the read
    ''' method.
    ''' </summary>
    Private Function Validar_Datos_Update_Tbl_Prospecto(ByVal pID_Prospecto As String, ByVal pP_NumeroProspecto As String, ByVal pP_Nombre As String, ByVal pP_Paterno As String, ByVal pP_Materno As String, ByVal pP_Correo As String, ByVal pP_Lada As String, ByVal pP_Numero As String, ByVal pP_Area As String, ByVal pP_Tipo As String, ByVal pP_Nicho As String, ByVal pP_Pago As String, ByVal pP_Costo As String, ByVal pUsuario As String, ByVal pStatus As String) As String

        Dim str_Mensaje As String = ""
        Try

            ' For an update, the ID must pass all five numeric checks unless it is "T", in which
            ' case it is sent as 'T'.
            If pID_Prospecto <> "T" Then
                If pID_Prospecto = "" Or pID_Prospecto = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_Prospecto <> "T" Then
                If IsNumeric(pID_Prospecto) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_Prospecto <> "T" Then
                If pID_Prospecto = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_Prospecto <> "T" Then
                If Val(pID_Prospecto) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_Prospecto <> "T" Then
                If pID_Prospecto.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pP_NumeroProspecto repeats its whole-positive-number checks here exactly as in the
            ' read and insert validators.
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto = "" Or pP_NumeroProspecto = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If IsNumeric(pP_NumeroProspecto) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If Val(pP_NumeroProspecto) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_NumeroProspecto <> "T" Then
                If pP_NumeroProspecto.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_NumeroProspecto, no se aceptan valores decimales. <br>"
                End If
            End If
            ' The name fields keep the 50-character limit and the rule against numeric text used
            ' in the other validators.
            If pP_Nombre <> "T" Then
                If pP_Nombre = "" Or pP_Nombre = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Nombre <> "T" Then
                If IsNumeric(pP_Nombre) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Nombre <> "T" Then
                If pP_Nombre = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Nombre <> "T" Then
                If pP_Nombre.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nombre, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If pP_Paterno = "" Or pP_Paterno = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If IsNumeric(pP_Paterno) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If pP_Paterno = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Paterno <> "T" Then
                If pP_Paterno.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Paterno, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If pP_Materno = "" Or pP_Materno = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If IsNumeric(pP_Materno) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If pP_Materno = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Materno <> "T" Then
                If pP_Materno.Length > 50 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Materno, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            ' pP_Correo is checked only for blank, "0" and a length over 100 characters.
            If pP_Correo <> "T" Then
                If pP_Correo = "" Or pP_Correo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Correo <> "T" Then
                If pP_Correo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Correo <> "T" Then
                If pP_Correo.Length > 100 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Correo, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If
            ' pP_Lada and pP_Numero must each be whole, positive numeric text. For example, "0.0"
            ' adds only the decimal message, because it is not the literal "0" and its Val is 0.
            If pP_Lada <> "T" Then
                If pP_Lada = "" Or pP_Lada = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If IsNumeric(pP_Lada) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If pP_Lada = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If Val(pP_Lada) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Lada <> "T" Then
                If pP_Lada.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Lada, no se aceptan valores decimales. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If pP_Numero = "" Or pP_Numero = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If IsNumeric(pP_Numero) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If pP_Numero = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If Val(pP_Numero) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Numero <> "T" Then
                If pP_Numero.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Numero, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pP_Area, pP_Tipo and pP_Pago refuse numeric text, with limits of 100, 20 and 20
            ' characters respectively.
            If pP_Area <> "T" Then
                If pP_Area = "" Or pP_Area = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If IsNumeric(pP_Area) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If pP_Area = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Area <> "T" Then
                If pP_Area.Length > 100 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Area, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If pP_Tipo = "" Or pP_Tipo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If IsNumeric(pP_Tipo) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If pP_Tipo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Tipo <> "T" Then
                If pP_Tipo.Length > 20 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Tipo, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' pP_Nicho keeps its 30-character limit and has no numeric test, as in the other
            ' validators.
            If pP_Nicho <> "T" Then
                If pP_Nicho = "" Or pP_Nicho = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Nicho <> "T" Then
                If pP_Nicho = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Nicho <> "T" Then
                If pP_Nicho.Length > 30 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Nicho, supera la longitud permitida. Longitud Permitida: 30.<br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If pP_Pago = "" Or pP_Pago = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If IsNumeric(pP_Pago) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, solo se aceptan valores texto. <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If pP_Pago = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Pago <> "T" Then
                If pP_Pago.Length > 20 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Pago, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' pP_Costo must be whole and positive. "-5" adds only the negative message.
            If pP_Costo <> "T" Then
                If pP_Costo = "" Or pP_Costo = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If IsNumeric(pP_Costo) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If pP_Costo = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no acepta valor CERO (0). <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If Val(pP_Costo) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no se aceptan valores negativos. <br>"
                End If
            End If
            If pP_Costo <> "T" Then
                If pP_Costo.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pP_Costo, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pStatus goes through the same five numeric checks as in the read, so "2" passes and
            ' "-2" adds the negative message.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If
            ' An empty result lets the update method build its command text. Anything else is
            ' wrapped in the error DataSet with code "0".
            Return str_Mensaje
        Catch ex As Exception
            ' The exception text replaces the collected messages, just as in the other validators.
            str_Mensaje = ex.Message
            Return str_Mensaje
        End Try
    End Function

    ''' <summary>
    ''' Checks only the three arguments that the status change sends: the ID and the status as whole
    ''' positive numbers, and the user as non-numeric text of at most 20 characters.
    ''' </summary>
    Private Function Validar_Datos_Update_Sts_Tbl_Prospecto(ByVal pID_Prospecto As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim str_Mensaje As String = ""
        Try
            ' The ID checks mirror the other validators. For example, "3.0" adds the decimal
            ' message, and "abc" adds only the numeric message, because Val("abc") is 0.
            If pID_Prospecto <> "T" Then
                If pID_Prospecto = "" Or pID_Prospecto = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_Prospecto <> "T" Then
                If IsNumeric(pID_Prospecto) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_Prospecto <> "T" Then
                If pID_Prospecto = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_Prospecto <> "T" Then
                If Val(pID_Prospecto) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_Prospecto <> "T" Then
                If pID_Prospecto.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pID_Prospecto, no se aceptan valores decimales. <br>"
                End If
            End If
            ' pUsuario follows the insert validator's rules: not blank, not numeric, not "0", and
            ' at most 20 characters.
            If pUsuario <> "T" Then
                If pUsuario = "" Or pUsuario = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If
            ' A numeric user such as "15" adds the text message. The zero test below also fires
            ' for "0", giving two messages.
            If pUsuario <> "T" Then
                If IsNumeric(pUsuario) = True Then
                    str_Mensaje = str_Mensaje & "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If
            ' Exactly 20 characters pass, and 21 characters add this message.
            If pUsuario <> "T" Then
                If pUsuario.Length > 20 Then
                    str_Mensaje = str_Mensaje & "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' The status must be whole and positive. For example, " " adds both the blank message
            ' and the numeric message.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_Mensaje = str_Mensaje & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If
            ' An empty string lets the status-change procedure run. Otherwise the messages become
            ' the error DataSet.
            Return str_Mensaje
        Catch ex As Exception
            ' An exception here returns its message alone, dropping any messages gathered before
            ' it.
            str_Mensaje = ex.Message
            Return str_Mensaje
        End Try
    End Function

End Class
