' Runs four stored-procedure operations on home-image records: read, insert, full update and
' status-only update. Each public method first calls its matching private validator, which returns
' an empty string when every check passes and otherwise a concatenation of messages ending in
' <br>. Only an empty result lets the database call run. Any argument equal to exactly "T" skips
' all of its checks. The read and the two updates build a command string of the procedure name
' followed by quoted arguments, send it through MCC_MyFunciones and return a DataSet. The insert
' uses a parameterized SqlCommand and returns the new ID as text. Failures come back as an
' FG_Validaciones.CreaDataSetError DataSet with code "0", or, for the insert, as the message
' string itself.
Imports System.Data.SqlClient
Public Class C_Tbl_ImagenesHome

    ''' <summary>
    ''' Returns the rows the procedure selects for the given ID, URL and status. On a validation
    ''' failure or an exception, the caller gets an error DataSet instead of rows, so the result
    ''' must be inspected rather than relying on exceptions.
    ''' </summary>
    Public Function F_GET_Tbl_ImagenesHome(ByVal pID_ImagenesHome As String, ByVal pIH_URLImagen As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet

        Dim mds_DataSet As New DataSet
        Dim str_mensajeValidacion As String

        'VALIDAMOS QUE LOS DATOS SEAN CORRECTOS
        str_mensajeValidacion = Validar_Datos_Get_Tbl_ImagenesHome(pID_ImagenesHome, pIH_URLImagen, pStatus)

        ' An empty string is the validator's success signal, and any accumulated text blocks the
        ' query, even a single message.
        If str_mensajeValidacion = "" Then
            Try
                ' Each argument is wrapped in single quotes with embedded quotes doubled, so an
                ' input of a'b becomes 'a''b' and stays one literal. The procedure receives all
                ' three values as strings, numeric ones included.
                str_cadenaSQL = "SP_GET_Tbl_ImagenesHome '" & Replace(pID_ImagenesHome, "'", "''") & "', '" & Replace(pIH_URLImagen, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "'"
                ' The command string and str_NombreDataBase are handed to TraeDataSetSQL, and its
                ' DataSet goes back to the caller unchanged.
                mds_DataSet = MCC_MyFunciones.TraeDataSetSQL(str_cadenaSQL, str_NombreDataBase)
                Return mds_DataSet
            Catch ex As Exception
                ' Exceptions from the helper are turned into the same error-DataSet shape as
                ' validation failures, carrying the exception message as text.
                str_mensaje = ex.Message : Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", str_mensajeValidacion)
        End If

    End Function

    ''' <summary>
    ''' Inserts one record and returns the new ID as a string. On a validation failure or an
    ''' exception, the same return value carries the message instead, so callers tell success from
    ''' failure only by the content of the string.
    ''' </summary>
    Public Function F_SET_INSERT_Tbl_ImagenesHome(ByVal pIH_URLImagen As String, ByVal pUsuario As String, ByVal str_NombreDataBase As String) As String

        Dim str_mensajeValidacion As String
        ' The connection is created here, before the Try, so the Catch block can call Close on
        ' MyConnection even when the failure happens before it is reassigned with the real
        ' connection string.
        Dim MyConnection As New SqlClient.SqlConnection()
        Dim MyCommand As New SqlCommand
        Dim MyParameter As New SqlParameter

        'VALIDAMOS QUE LOS DATOS SEAN CORRECTOS
        str_mensajeValidacion = Validar_Datos_Insert_Tbl_ImagenesHome(pIH_URLImagen, pUsuario)

        If str_mensajeValidacion = "" Then
            Try

                ' Here str_NombreDataBase is given directly to SqlConnection as its connection
                ' string, unlike the other methods, which pass it to a helper.
                MyConnection = New SqlClient.SqlConnection(str_NombreDataBase)
                MyCommand = New SqlCommand("SP_SET_INSERT_Tbl_ImagenesHome ", MyConnection)
                ' StoredProcedure mode treats the command text as the procedure name and sends the
                ' values as typed parameters, so no quote doubling is needed in this method.
                MyCommand.CommandType = CommandType.StoredProcedure

                ' The 100-character size matches the URL length limit that the insert validator
                ' enforces.
                MyParameter = New SqlParameter("@PIN_IH_URLImagen", SqlDbType.NVarChar, 100)
                MyParameter.Direction = ParameterDirection.Input
                MyParameter.Value = pIH_URLImagen
                MyCommand.Parameters.Add(MyParameter)

                ' The parameter allows 100 characters, but the validator has already limited the
                ' user value to 20.
                MyParameter = New SqlParameter("@PIN_Usuario", SqlDbType.NVarChar, 100)
                MyParameter.Direction = ParameterDirection.Input
                MyParameter.Value = pUsuario
                MyCommand.Parameters.Add(MyParameter)

                ' The procedure writes the new record's ID into this output parameter. It is added
                ' with no value and read back after execution.
                MyParameter = New SqlParameter("@POU_ID_ImagenesHome", SqlDbType.Decimal, 100)
                MyParameter.Direction = ParameterDirection.Output
                MyCommand.Parameters.Add(MyParameter)

                MyConnection.Open()
                MyCommand.ExecuteNonQuery()
                ' Output parameter values are filled in when ExecuteNonQuery completes, so reading
                ' them after the connection is closed still works.
                MyConnection.Close()

                ' The decimal ID is converted to text so it fits the method's String return, the
                ' same type used for error messages.
                Dim str_ID_ImagenesHome As String = Convert.ToString(MyCommand.Parameters("@POU_ID_ImagenesHome").Value)

                Return str_ID_ImagenesHome
            Catch ex As Exception
                ' SqlConnection.Close does not throw on a connection that was never opened. This
                ' line therefore works whether the exception came from building the command, from
                ' Open or from execution.
                MyConnection.Close()
                str_mensaje = ex.Message
                Return str_mensaje
            End Try
        Else
            Return str_mensajeValidacion
        End If

    End Function

    ''' <summary>
    ''' Sends the ID, URL, user and status to the update procedure. Results and failures follow the
    ''' same DataSet convention as the read.
    ''' </summary>
    Public Function F_SET_UPDATE_Tbl_ImagenesHome(ByVal pID_ImagenesHome As String, ByVal pIH_URLImagen As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet

        Dim mds_DataSet As New DataSet
        Dim str_mensajeValidacion As String

        'VALIDAMOS QUE LOS DATOS SEAN CORRECTOS
        str_mensajeValidacion = Validar_Datos_Update_Tbl_ImagenesHome(pID_ImagenesHome, pIH_URLImagen, pUsuario, pStatus)

        If str_mensajeValidacion = "" Then
            Try
                ' The values are passed by position, so their order here (ID, URL, user, status)
                ' must match the procedure's parameter order.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_ImagenesHome '" & Replace(pID_ImagenesHome, "'", "''") & "', '" & Replace(pIH_URLImagen, "'", "''") & "', '" & Replace(pUsuario, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "'"
                ' EjecutaQuerySQL is used here rather than TraeDataSetSQL, and its DataSet is
                ' returned unchanged.
                mds_DataSet = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return mds_DataSet
            Catch ex As Exception
                str_mensaje = ex.Message : Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", str_mensajeValidacion)
        End If

    End Function

    ''' <summary>
    ''' Sends only the ID, user and status, following the same sequence of validating, building the
    ''' string, executing and returning an error DataSet as the full update.
    ''' </summary>
    Public Function F_SET_UPDATE_STS_Tbl_ImagenesHome(ByVal pID_ImagenesHome As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet

        Dim mds_DataSet As New DataSet
        Dim str_mensajeValidacion As String

        'VALIDAMOS QUE LOS DATOS SEAN CORRECTOS
        str_mensajeValidacion = Validar_Datos_Update_Sts_Tbl_ImagenesHome(pID_ImagenesHome, pUsuario, pStatus)

        If str_mensajeValidacion = "" Then
            Try
                ' The positional order is ID, user, status, which matches the _STS procedure and
                ' not the full update procedure.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_ImagenesHome_STS '" & Replace(pID_ImagenesHome, "'", "''") & "', '" & Replace(pUsuario, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "' "
                mds_DataSet = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return mds_DataSet
            Catch ex As Exception
                str_mensaje = ex.Message : Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", str_mensajeValidacion)
        End If

    End Function


    ''' <summary>
    ''' Runs every check even after earlier ones fail, so one field can collect several messages.
    ''' For example, a pStatus of "" yields both the blank message and the numeric message, because
    ''' IsNumeric("") is False.
    ''' </summary>
    Private Function Validar_Datos_Get_Tbl_ImagenesHome(ByVal pID_ImagenesHome As String, ByVal pIH_URLImagen As String, ByVal pStatus As String) As String
        Dim str_mensaje As String = ""
        Try
            ' Each check is guarded by a test for exactly "T", the value that exempts a field from
            ' validation. That value is then passed through to the procedure unchanged.
            If pID_ImagenesHome <> "T" Then
                If pID_ImagenesHome = "" Or pID_ImagenesHome = " " Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                ' IsNumeric accepts signs and decimal points, so values such as "-2" or "1.5" are
                ' rejected only by the negative and decimal checks below.
                If IsNumeric(pID_ImagenesHome) = False Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, solo se aceptan valores númericos. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                ' This zero test compares text, so it matches only the exact string "0". The sign
                ' test below uses Val instead.
                If pID_ImagenesHome = "0" Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no acepta valor CERO (0). <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                ' Val reads the leading number, so "-2.5" is caught here and again by the decimal
                ' check, producing two messages.
                If Val(pID_ImagenesHome) < 0 Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no se aceptan valores negativos. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                ' A period anywhere in the text counts as a decimal. IndexOf searches from
                ' position 0.
                If pID_ImagenesHome.IndexOf(".", 0) >= 0 Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no se aceptan valores decimales. <br>"
                End If
            End If
            ' The URL gets no numeric check, only the blank, zero and length checks. Its
            ' 100-character limit matches the insert parameter size.
            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen = "" Or pIH_URLImagen = " " Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen = "0" Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, no acepta valor CERO (0). <br>"
                End If
            End If

            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen.Length > 100 Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If
            ' Status follows the same five rules as the ID: not blank, numeric, not zero, not
            ' negative, and no decimal point.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_mensaje = str_mensaje & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If

            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            Return str_mensaje
        Catch ex As Exception
            ' A Nothing argument passes the "T" and blank tests, because VB string comparison
            ' treats Nothing as empty. It then throws when IndexOf or Length is called on it, and
            ' this Catch returns only that exception's text, dropping any messages already
            ' gathered.
            str_mensaje = ex.Message
            Return str_mensaje
        End Try
    End Function

    ''' <summary>
    ''' Insert validation covers only the URL and the user, since no ID or status is sent to the
    ''' insert procedure.
    ''' </summary>
    Private Function Validar_Datos_Insert_Tbl_ImagenesHome(ByVal pIH_URLImagen As String, ByVal pUsuario As String) As String
        Dim str_mensaje As String = ""
        Try
            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen = "" Or pIH_URLImagen = " " Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen = "0" Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, no acepta valor CERO (0). <br>"
                End If
            End If

            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen.Length > 100 Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario = "" Or pUsuario = " " Then
                    str_mensaje = str_mensaje & "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pUsuario <> "T" Then
                ' User values must not be numeric. "123" is rejected here, while "abc1" passes,
                ' because IsNumeric needs the whole string to be a number.
                If IsNumeric(pUsuario) = True Then
                    str_mensaje = str_mensaje & "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If

            If pUsuario <> "T" Then
                ' This test can only add a second message, since "0" has already been rejected as
                ' numeric just above.
                If pUsuario = "0" Then
                    str_mensaje = str_mensaje & "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If

            If pUsuario <> "T" Then
                ' The 20-character limit is stricter than the 100-character parameter size used by
                ' the insert command.
                If pUsuario.Length > 20 Then
                    str_mensaje = str_mensaje & "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If

            Return str_mensaje
        Catch ex As Exception
            str_mensaje = ex.Message
            Return str_mensaje
        End Try
    End Function

    ''' <summary>
    ''' Applies the same ID, URL and status checks as the read validator. A "T" here also skips a
    ''' field's checks, so the literal "T" can reach the update procedure as a value.
    ''' </summary>
    Private Function Validar_Datos_Update_Tbl_ImagenesHome(ByVal pID_ImagenesHome As String, ByVal pIH_URLImagen As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim str_mensaje As String = ""
        Try
            If pID_ImagenesHome <> "T" Then
                If pID_ImagenesHome = "" Or pID_ImagenesHome = " " Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                If IsNumeric(pID_ImagenesHome) = False Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, solo se aceptan valores númericos. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                If pID_ImagenesHome = "0" Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no acepta valor CERO (0). <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                If Val(pID_ImagenesHome) < 0 Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no se aceptan valores negativos. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                If pID_ImagenesHome.IndexOf(".", 0) >= 0 Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no se aceptan valores decimales. <br>"
                End If
            End If

            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen = "" Or pIH_URLImagen = " " Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen = "0" Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, no acepta valor CERO (0). <br>"
                End If
            End If

            If pIH_URLImagen <> "T" Then
                If pIH_URLImagen.Length > 100 Then
                    str_mensaje = str_mensaje & "El campo: pIH_URLImagen, supera la longitud permitida. Longitud Permitida: 100.<br>"
                End If
            End If

            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_mensaje = str_mensaje & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If

            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            Return str_mensaje
        Catch ex As Exception
            str_mensaje = ex.Message
            Return str_mensaje
        End Try
    End Function

    ''' <summary>
    ''' Combines the ID and status rules with the user rules from the insert validator, including
    ''' the 20-character user limit.
    ''' </summary>
    Private Function Validar_Datos_Update_Sts_Tbl_ImagenesHome(ByVal pID_ImagenesHome As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim str_mensaje As String = ""
        Try
            If pID_ImagenesHome <> "T" Then
                If pID_ImagenesHome = "" Or pID_ImagenesHome = " " Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                If IsNumeric(pID_ImagenesHome) = False Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, solo se aceptan valores númericos. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                If pID_ImagenesHome = "0" Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no acepta valor CERO (0). <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                If Val(pID_ImagenesHome) < 0 Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no se aceptan valores negativos. <br>"
                End If
            End If

            If pID_ImagenesHome <> "T" Then
                If pID_ImagenesHome.IndexOf(".", 0) >= 0 Then
                    str_mensaje = str_mensaje & "El campo: pID_ImagenesHome, no se aceptan valores decimales. <br>"
                End If
            End If

            If pUsuario <> "T" Then
                If pUsuario = "" Or pUsuario = " " Then
                    str_mensaje = str_mensaje & "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pUsuario <> "T" Then
                ' As in the insert validator, a user of "0" gets both this message and the zero
                ' message below.
                If IsNumeric(pUsuario) = True Then
                    str_mensaje = str_mensaje & "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If

            If pUsuario <> "T" Then
                If pUsuario = "0" Then
                    str_mensaje = str_mensaje & "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If

            If pUsuario <> "T" Then
                If pUsuario.Length > 20 Then
                    str_mensaje = str_mensaje & "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If

            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If IsNumeric(pStatus) = False Then
                    str_mensaje = str_mensaje & "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If

            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If

            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje = str_mensaje & "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If

            ' An empty return here is what lets F_SET_UPDATE_STS_Tbl_ImagenesHome build and run
            ' its command.
            Return str_mensaje
        Catch ex As Exception
            str_mensaje = ex.Message
            Return str_mensaje
        End Try
    End Function

End Class
