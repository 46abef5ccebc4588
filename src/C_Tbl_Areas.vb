' Validates string inputs for the areas table and then runs the matching stored procedure for a
' read, an insert, a full update or a status-only update. Each public F_ method first calls its
' own private Validar_Datos_ method. That method returns an empty string when every field passes,
' or a run of "<br>"-terminated messages otherwise, and only an empty result lets the database
' call happen. The read and both updates build EXEC text in the non-local str_cadenaSQL and hand
' it to MCC_MyFunciones, which returns a DataSet. The insert binds typed SqlParameters itself and
' returns its output parameter as a string. On failure the DataSet methods return
' FG_Validaciones.CreaDataSetError and the insert returns message text, so callers see errors as
' return values, not exceptions.
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Its methods write str_cadenaSQL and str_mensaje, which are not declared in this class, so those
''' writes reach a scope shared beyond a single call.
''' </summary>
Public Class C_Tbl_Areas

#Region "PROCEDIMIENTOS"
#Region "GET"
    ''' <summary>
    ''' Returns the rows the read procedure yields for the four filter values, or an error DataSet;
    ''' a field passed as "T" skips every validation rule and reaches the procedure unchanged.
    ''' </summary>
    Public Function F_GET_Tbl_Areas(ByVal pID_Areas As String, ByVal pCve_Area As String, ByVal pA_Descripcion As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim Dts_Datos As New DataSet
        Dim str_Mensaje_Validacion As String
        ' An empty string from the validator is the only signal that every field passed; any text,
        ' including an exception message from the validator's own catch, counts as failure.
        str_Mensaje_Validacion = Validar_Datos_Get_Tbl_Areas(pID_Areas, pCve_Area, pA_Descripcion, pStatus)
        If str_Mensaje_Validacion = "" Then
            Try
                ' Replace doubles each single quote inside a value before it is wrapped in quotes,
                ' so O'Neil becomes 'O''Neil' and stays one literal argument; the arguments follow
                ' the procedure name in the fixed order ID, key, description, status.
                str_cadenaSQL = "SP_GET_Tbl_Areas '" & Replace(pID_Areas, "'", "''") & "', '" & Replace(pCve_Area, "'", "''") & "', '" & Replace(pA_Descripcion, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "'"
                ' str_NombreDataBase is passed through unchanged; how it becomes a connection is
                ' decided inside the helper.
                Dts_Datos = MCC_MyFunciones.TraeDataSetSQL(str_cadenaSQL, str_NombreDataBase)
                Return Dts_Datos
            Catch ex As Exception
                ' str_mensaje is not local, so the last error text stays readable after this call
                ' returns.
                str_mensaje = ex.Message
                ' Failures come back as an ordinary DataSet built from "0" and the message, so a
                ' caller has to inspect the returned data to tell success from failure.
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            ' Validation failures use the same error DataSet shape as database failures, carrying
            ' the joined "<br>" messages.
            Return FG_Validaciones.CreaDataSetError("0", str_Mensaje_Validacion)
        End If
    End Function
#End Region

#Region "INSERT"
    Public Function F_SET_INSERT_Tbl_Areas(ByVal pCve_Area As String, ByVal pA_Descripcion As String, ByVal pUsuario As String, ByVal str_NombreDataBase As String) As String
        Dim str_Mensaje_Validacion As String
        Dim str_Mensaje_Retorno As String
        ' Created at declaration so the Close call in the catch block always has an object, even
        ' when the constructor that takes the real connection string throws.
        Dim SQL_Connection As New SqlConnection
        Dim SQL_Command As New SqlCommand
        Dim SQL_Parameter_Input As New SqlParameter

        str_Mensaje_Validacion = Validar_Datos_Insert_Tbl_Areas(pCve_Area, pA_Descripcion, pUsuario)
        If str_Mensaje_Validacion = "" Then
            Try
                ' Here str_NombreDataBase is used directly as the ADO.NET connection string, while
                ' the other public methods hand it to MCC_MyFunciones.
                SQL_Connection = New SqlConnection(str_NombreDataBase)
                SQL_Command = New SqlCommand("SP_SET_INSERT_Tbl_Areas ", SQL_Connection)
                SQL_Command.CommandType = CommandType.StoredProcedure

                ' The key arrives as a string and ADO.NET converts it to Decimal when the command
                ' runs; a value such as "T", which the validator lets through, makes
                ' ExecuteNonQuery throw and ends in the catch block.
                SQL_Parameter_Input = New SqlParameter("@PIN_Cve_Area", SqlDbType.Decimal, 100)
                SQL_Parameter_Input.Direction = ParameterDirection.Input
                SQL_Parameter_Input.Value = pCve_Area
                SQL_Command.Parameters.Add(SQL_Parameter_Input)

                SQL_Parameter_Input = New SqlParameter("@PIN_A_Descripcion", SqlDbType.NVarChar, 100)
                SQL_Parameter_Input.Direction = ParameterDirection.Input
                SQL_Parameter_Input.Value = pA_Descripcion
                SQL_Command.Parameters.Add(SQL_Parameter_Input)

                SQL_Parameter_Input = New SqlParameter("@PIN_Usuario", SqlDbType.NVarChar, 100)
                SQL_Parameter_Input.Direction = ParameterDirection.Input
                SQL_Parameter_Input.Value = pUsuario
                SQL_Command.Parameters.Add(SQL_Parameter_Input)

                ' Output-only parameter with no value set; the procedure fills it and it is read
                ' back after execution.
                SQL_Parameter_Input = New SqlParameter("@POU_ID_Areas", SqlDbType.Decimal, 100)
                SQL_Parameter_Input.Direction = ParameterDirection.Output
                SQL_Command.Parameters.Add(SQL_Parameter_Input)

                ' The connection opens only after all four parameters are bound and closes before
                ' the output is read, because output parameter values stay on the command after
                ' the connection closes.
                SQL_Connection.Open()
                SQL_Command.ExecuteNonQuery()
                SQL_Connection.Close()
                ' Convert.ToString turns a DBNull output into an empty string, so if the procedure
                ' leaves the ID unset the caller receives "" rather than a number.
                str_Mensaje_Retorno = Convert.ToString(SQL_Command.Parameters("@POU_ID_Areas").Value)

                Return str_Mensaje_Retorno
            Catch ex As Exception
                ' Close on a connection that never opened does nothing, so this line runs the same
                ' whether the failure came from the constructor, Open or the execution.
                SQL_Connection.Close()
                str_mensaje = ex.Message
                ' The raw exception text is returned through the same string result that carries a
                ' successful ID.
                Return str_mensaje
            End Try
        Else
            ' Returns the joined validation messages; no connection is opened on this branch.
            Return str_Mensaje_Validacion
        End If
    End Function
#End Region

#Region "UPDATE"
    ''' <summary>
    ''' Rewrites ID, key, description, user and status of one row through the update procedure and
    ''' returns the DataSet the helper gives back, or an error DataSet built as in the read.
    ''' </summary>
    Public Function F_SET_UPDATE_Tbl_Areas(ByVal pID_Areas As String, ByVal pCve_Area As String, ByVal pA_Descripcion As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim Dts_Datos As New DataSet
        Dim str_Mensaje_Validacion As String

        ' All checked rules must pass before any SQL text is built; a single message stops the
        ' update.
        str_Mensaje_Validacion = Validar_Datos_Update_Tbl_Areas(pID_Areas, pCve_Area, pA_Descripcion, pUsuario, pStatus)
        If str_Mensaje_Validacion = "" Then
            Try
                ' Same quoting scheme as the read, with five arguments in the order ID, key,
                ' description, user, status; reordering them here would send values to the wrong
                ' procedure parameters.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_Areas '" & Replace(pID_Areas, "'", "''") & "', '" & Replace(pCve_Area, "'", "''") & "', '" & Replace(pA_Descripcion, "'", "''") & "', '" & Replace(pUsuario, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "'"
                ' Uses EjecutaQuerySQL rather than TraeDataSetSQL, and its DataSet is returned as
                ' is.
                Dts_Datos = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return Dts_Datos
            Catch ex As Exception
                str_mensaje = ex.Message
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", str_Mensaje_Validacion)
        End If
    End Function
#End Region

#Region "UPDATE STS"
    ''' <summary>
    ''' Changes only the status of one row, together with the user, through a separate procedure
    ''' with three arguments.
    ''' </summary>
    Public Function F_SET_UPDATE_STS_Tbl_Areas(ByVal pID_Areas As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim Dts_Datos As New DataSet
        Dim str_Mensaje_Validacion As String

        str_Mensaje_Validacion = Validar_Datos_Update_Sts_Tbl_Areas(pID_Areas, pUsuario, pStatus)
        If str_Mensaje_Validacion = "" Then
            Try
                ' Arguments go in the order ID, user, status; the trailing space after the last
                ' quote is part of the text but adds no argument.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_Areas_STS '" & Replace(pID_Areas, "'", "''") & "', '" & Replace(pUsuario, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "' "
                Dts_Datos = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return Dts_Datos
            Catch ex As Exception
                str_mensaje = ex.Message
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            ' Invalid input never reaches the database; the caller gets the error DataSet with the
            ' joined messages.
            Return FG_Validaciones.CreaDataSetError("0", str_Mensaje_Validacion)
        End If
    End Function
#End Region

#End Region

#Region "VALIDACIONES"
    ''' <summary>
    ''' Checks each of the four filters independently and appends one message per failed rule, so
    ''' one bad value can produce several messages; "T" for a field skips every rule for that field.
    ''' </summary>
    Private Function Validar_Datos_Get_Tbl_Areas(ByVal pID_Areas As String, ByVal pCve_Area As String, ByVal pA_Descripcion As String, ByVal pStatus As String) As String
        Dim str_Mensaje_Retorno As String
        ' Starts empty so that a run with no failed rules returns "", the exact value the public
        ' methods test for.
        str_Mensaje_Retorno = ""
        ' If any member call throws, for example IndexOf on a Nothing value, the catch replaces
        ' everything gathered so far with the exception message, which is still non-empty and so
        ' still blocks the database call.
        Try
            ' Each rule repeats its own "T" test, so removing one guard affects only that rule.
            ' For "" this rule and the IsNumeric rule both fire, giving two messages; " " also
            ' gives two.
            If pID_Areas <> "T" Then
                If pID_Areas = "" Or pID_Areas = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Not IsNumeric(pID_Areas) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                ' Compares text exactly: "0" is rejected here, but "00" and "0.0" pass this rule,
                ' and "0.0" is then caught only by the decimal rule.
                If pID_Areas = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                ' Val reads the leading number, so "-1.5" gives -1.5 and adds this message; the
                ' decimal rule below adds a second message for the same value.
                If Val(pID_Areas) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                ' For "12.5" IndexOf returns 2 and for ".5" it returns 0, so both add the decimal
                ' message.
                If pID_Areas.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no se aceptan valores decimales. <br>"
                End If
            End If

            ' The key follows the same five rules as the ID, so "25" passes and "2.5" adds only
            ' the decimal message.
            If pCve_Area <> "T" Then
                If pCve_Area = "" Or pCve_Area = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If Not IsNumeric(pCve_Area) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If pCve_Area = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no acepta valor CERO (0). <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If Val(pCve_Area) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no se aceptan valores negativos. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If pCve_Area.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no se aceptan valores decimales. <br>"
                End If
            End If

            ' The description gets no numeric rule; only blank, the exact string "0" and length
            ' are checked.
            If pA_Descripcion <> "T" Then
                If pA_Descripcion = "" Or pA_Descripcion = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pA_Descripcion <> "T" Then
                If pA_Descripcion = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, no acepta valor CERO (0). <br>"
                End If
            End If
            ' Length counts characters: 50 passes, 51 adds the message.
            If pA_Descripcion <> "T" Then
                If pA_Descripcion.Length > 50 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If

            ' Status follows the same five numeric rules as the ID, so "1" passes while "1.0" and
            ' "-1" each add one message.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Not IsNumeric(pStatus) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            ' An empty return means every field either passed or was "T".
            Return str_Mensaje_Retorno
        Catch ex As Exception
            str_Mensaje_Retorno = ex.Message
            Return str_Mensaje_Retorno
        End Try
    End Function

    ''' <summary>
    ''' Same accumulate-and-join scheme for an insert; no ID is checked because the insert takes
    ''' none and receives it as output.
    ''' </summary>
    Private Function Validar_Datos_Insert_Tbl_Areas(ByVal pCve_Area As String, ByVal pA_Descripcion As String, ByVal pUsuario As String) As String
        Dim str_Mensaje_Retorno As String
        str_Mensaje_Retorno = ""
        Try
            If pCve_Area <> "T" Then
                If pCve_Area = "" Or pCve_Area = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If Not IsNumeric(pCve_Area) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If pCve_Area = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no acepta valor CERO (0). <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If Val(pCve_Area) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no se aceptan valores negativos. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If pCve_Area.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no se aceptan valores decimales. <br>"
                End If
            End If

            If pA_Descripcion <> "T" Then
                If pA_Descripcion = "" Or pA_Descripcion = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pA_Descripcion <> "T" Then
                If pA_Descripcion = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, no acepta valor CERO (0). <br>"
                End If
            End If
            If pA_Descripcion <> "T" Then
                If pA_Descripcion.Length > 50 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If

            ' The user is the only field here that must not be numeric.
            If pUsuario <> "T" Then
                If pUsuario = "" Or pUsuario = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' The inverse of the numeric rule used elsewhere: "123" is rejected and "ana"
                ' passes.
                If IsNumeric(pUsuario) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' For "0" both this rule and the one above fire, giving two messages for one
                ' value.
                If pUsuario = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' At most 20 characters, a tighter limit than the description's 50.
                If pUsuario.Length > 20 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' Empty only when key, description and user all passed or were "T".
            Return str_Mensaje_Retorno
        Catch ex As Exception
            ' Messages gathered before the exception are discarded; only the exception text is
            ' returned.
            str_Mensaje_Retorno = ex.Message
            Return str_Mensaje_Retorno
        End Try
    End Function

    ''' <summary>
    ''' Applies the ID, key, description and status rules in that order, so joined messages appear
    ''' in that order too.
    ''' </summary>
    Private Function Validar_Datos_Update_Tbl_Areas(ByVal pID_Areas As String, ByVal pCve_Area As String, ByVal pA_Descripcion As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim str_Mensaje_Retorno As String
        str_Mensaje_Retorno = ""
        Try
            ' ID rules are the same as in the read, so "7" passes and "0", "-7" and "7.5" each add
            ' one message.
            If pID_Areas <> "T" Then
                If pID_Areas = "" Or pID_Areas = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Not IsNumeric(pID_Areas) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Val(pID_Areas) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no se aceptan valores decimales. <br>"
                End If
            End If

            If pCve_Area <> "T" Then
                If pCve_Area = "" Or pCve_Area = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If Not IsNumeric(pCve_Area) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If pCve_Area = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no acepta valor CERO (0). <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If Val(pCve_Area) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no se aceptan valores negativos. <br>"
                End If
            End If
            If pCve_Area <> "T" Then
                If pCve_Area.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pCve_Area, no se aceptan valores decimales. <br>"
                End If
            End If

            ' Description rules match the read: blank, exact "0", and more than 50 characters.
            If pA_Descripcion <> "T" Then
                If pA_Descripcion = "" Or pA_Descripcion = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pA_Descripcion <> "T" Then
                If pA_Descripcion = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, no acepta valor CERO (0). <br>"
                End If
            End If
            If pA_Descripcion <> "T" Then
                If pA_Descripcion.Length > 50 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pA_Descripcion, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If

            ' Status rules match the read; "T" skips them all here as well.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Not IsNumeric(pStatus) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            ' The update runs only when this is "".
            Return str_Mensaje_Retorno
        Catch ex As Exception
            ' As in the other validators, the exception text alone is returned and still blocks
            ' the update.
            str_Mensaje_Retorno = ex.Message
            Return str_Mensaje_Retorno
        End Try
    End Function

    ''' <summary>
    ''' Validates the three inputs of the status change: ID and status with the numeric rules, and
    ''' the user with the text rules from the insert.
    ''' </summary>
    Private Function Validar_Datos_Update_Sts_Tbl_Areas(ByVal pID_Areas As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim str_Mensaje_Retorno As String
        str_Mensaje_Retorno = ""
        Try
            If pID_Areas <> "T" Then
                If pID_Areas = "" Or pID_Areas = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Not IsNumeric(pID_Areas) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Val(pID_Areas) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pID_Areas, no se aceptan valores decimales. <br>"
                End If
            End If

            ' A blank user adds this message; because IsNumeric("") is False, the text rule below
            ' adds nothing more for "".
            If pUsuario <> "T" Then
                If pUsuario = "" Or pUsuario = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' Numeric user names such as "42" are rejected here as in the insert.
                If IsNumeric(pUsuario) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario.Length > 20 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If

            ' Status "2" passes; "0", "-2" and "2.5" each add one message, and "" adds two.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Not IsNumeric(pStatus) Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_Mensaje_Retorno = str_Mensaje_Retorno & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            ' An empty result lets F_SET_UPDATE_STS_Tbl_Areas build and run its procedure text.
            Return str_Mensaje_Retorno
        Catch ex As Exception
            ' Replaces any gathered messages with the exception text, so the status change is
            ' still refused.
            str_Mensaje_Retorno = ex.Message
            Return str_Mensaje_Retorno
        End Try
    End Function
#End Region
End Class
