Imports System.Data.SqlClient

''' <summary>
''' Wraps four stored procedures for detail-area rows: a filtered read, an insert that returns the
''' new key, a full update and a status-only update. Each public method first runs its own private
''' validator, which returns an empty string when every argument passes or a run of
''' "&lt;br&gt;"-separated messages otherwise, and only an empty result lets the database call run.
''' The read and both updates build one procedure-call text with every argument inside single quotes
''' and pass it, with str_NombreDataBase, to MCC_MyFunciones, while the insert opens its own
''' SqlConnection with typed parameters. Failures come back as data, not exceptions: DataSet methods
''' wrap the message through FG_Validaciones.CreaDataSetError with code "0", and the insert returns
''' the message in place of the key. The SQL text and the last exception message go into
''' str_cadenaSQL and str_mensaje, which are not local to these methods, so they keep the values of
''' whichever call ran last.
''' </summary>
Public Class C_Tbl_DetalleAreas
    ''' <summary>
    ''' Reads detail areas through SP_GET_Tbl_DetalleAreas. Any of the five filter values may be
    ''' "T", which the validator skips entirely and which is then sent to the procedure as the
    ''' literal 'T'.
    ''' </summary>
    Public Function F_GET_Tbl_DetalleAreas(ByVal pID_DetalleAreas As String, ByVal pID_Areas As String, ByVal pCve_DetalleArea As String, ByVal pDA_Descripcion As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim ds_datos As New DataSet
        ' Validation happens before any SQL is built, so a bad filter never reaches the database;
        ' the returned text is empty only when every check passed.
        Dim str_mensaje_error As String = Validar_Datos_Get_Tbl_DetalleAreas(pID_DetalleAreas, pID_Areas, pCve_DetalleArea, pDA_Descripcion, pStatus)

        If str_mensaje_error = "" Then
            Try
                ' Each argument is wrapped in single quotes with embedded quotes doubled, so a
                ' description such as O'Brien becomes 'O''Brien' and stays one literal. The order
                ' of the five values must match the procedure's parameter order, because the call
                ' text is positional.
                str_cadenaSQL = "SP_GET_Tbl_DetalleAreas '" & Replace(pID_DetalleAreas, "'", "''") & "', '" & Replace(pID_Areas, "'", "''") & "', '" & Replace(pCve_DetalleArea, "'", "''") & "', '" & Replace(pDA_Descripcion, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "'"
                ' The DataSet returned by TraeDataSetSQL is passed back to the caller unchanged.
                ds_datos = MCC_MyFunciones.TraeDataSetSQL(str_cadenaSQL, str_NombreDataBase)
                Return ds_datos
            Catch ex As Exception
                ' The message is stored in str_mensaje, outside this method, before being wrapped,
                ' so that variable holds the last failure until another call overwrites it.
                str_mensaje = ex.Message
                ' Code "0" marks the error DataSet, so callers can tell it from a normal result
                ' only by inspecting its content.
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            ' Every validation message, joined by "<br>", goes into a single error DataSet rather
            ' than one entry per field.
            Return FG_Validaciones.CreaDataSetError("0", str_mensaje_error)
        End If
    End Function
    ''' <summary>
    ''' Inserts a detail area and returns its new key as text. Success and failure share the same
    ''' String return: a key such as "42", or a validation or exception message.
    ''' </summary>
    Public Function F_SET_INSERT_Tbl_DetalleAreas(ByVal pID_Areas As String, ByVal pCve_DetalleArea As String, ByVal pDA_Descripcion As String, ByVal pUsuario As String, ByVal str_NombreDataBase As String) As String
        ' pUsuario is checked here but pStatus is not taken at all; the status of a new row is
        ' left to the procedure.
        Dim str_mensaje_error As String = Validar_Datos_Insert_Tbl_DetalleAreas(pID_Areas, pCve_DetalleArea, pDA_Descripcion, pUsuario)

        ' These objects are created here so that objConn exists even when the Try block fails
        ' before the real connection is made, which lets the Catch call Close.
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand
        Dim objParams As New SqlParameter
        Dim ID_DetalleAreas As String

        If str_mensaje_error = "" Then
            Try
                ' str_NombreDataBase is handed directly to SqlConnection, so for this method it
                ' must be a complete connection string, not just a database name.
                objConn = New SqlConnection(str_NombreDataBase)
                objCmd = New SqlCommand("SP_SET_INSERT_Tbl_DetalleAreas ", objConn)
                objCmd.CommandType = CommandType.StoredProcedure
                ' The area ID arrives as a string and is stored in a Decimal parameter; SqlClient
                ' converts it when the command runs. Validation already required it to be numeric
                ' and integral unless it was "T", and a "T" here fails at execution and ends in
                ' the Catch.
                objParams = New SqlParameter("@PIN_ID_Areas", SqlDbType.Decimal, 100)
                objParams.Direction = ParameterDirection.Input
                objParams.Value = pID_Areas
                objCmd.Parameters.Add(objParams)

                objParams = New SqlParameter("@PIN_Cve_DetalleArea", SqlDbType.Decimal, 100)
                objParams.Direction = ParameterDirection.Input
                objParams.Value = pCve_DetalleArea
                objCmd.Parameters.Add(objParams)

                ' The declared size of 100 is wider than the 50 characters the validator allows,
                ' so the length limit is really set by the validator.
                objParams = New SqlParameter("@PIN_DA_Descripcion", SqlDbType.NVarChar, 100)
                objParams.Direction = ParameterDirection.Input
                objParams.Value = pDA_Descripcion
                objCmd.Parameters.Add(objParams)

                ' The validator caps the user at 20 characters and rejects purely numeric text, so
                ' "123" never gets this far.
                objParams = New SqlParameter("@PIN_Usuario", SqlDbType.NVarChar, 100)
                objParams.Direction = ParameterDirection.Input
                objParams.Value = pUsuario
                objCmd.Parameters.Add(objParams)

                ' The procedure writes the new row's key into this output parameter; no value is
                ' set beforehand.
                objParams = New SqlParameter("@POU_ID_DetalleAreas", SqlDbType.Decimal, 100)
                objParams.Direction = ParameterDirection.Output
                objCmd.Parameters.Add(objParams)

                objConn.Open()
                ' The call returns no rows; the only result is the output parameter, which is
                ' filled in once ExecuteNonQuery returns.
                objCmd.ExecuteNonQuery()
                objConn.Close()

                ' The output value is read after Close, which is allowed because the parameter
                ' keeps its value on the command. If the procedure left it NULL, Convert.ToString
                ' of DBNull gives "", so the caller gets an empty key with no error message.
                ID_DetalleAreas = Convert.ToString(objCmd.Parameters("@POU_ID_DetalleAreas").Value)
                Return ID_DetalleAreas
            Catch ex As Exception
                ' Closing a connection that never opened, for example when the constructor threw,
                ' does not raise, so the Catch can always run Close.
                objConn.Close()
                str_mensaje = ex.Message
                ' The exception text is returned as if it were a key, so callers must check
                ' whether the result is numeric before using it as an ID.
                Return str_mensaje
            End Try
        Else
            ' Validation failures come back in the same way, as the joined message text.
            Return str_mensaje_error
        End If
    End Function
    ''' <summary>
    ''' Full update of one detail area through SP_SET_UPDATE_Tbl_DetalleAreas. Every column value is
    ''' sent again, together with the user and status.
    ''' </summary>
    Public Function F_SET_UPDATE_Tbl_DetalleAreas(ByVal pID_DetalleAreas As String, ByVal pID_Areas As String, ByVal pCve_DetalleArea As String, ByVal pDA_Descripcion As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim ds_datos As New DataSet
        Dim str_mensaje_error As String = Validar_Datos_Update_Tbl_DetalleAreas(pID_DetalleAreas, pID_Areas, pCve_DetalleArea, pDA_Descripcion, pUsuario, pStatus)

        If str_mensaje_error = "" Then
            Try
                ' The six values are sent in the fixed order ID, area, key, description, user and
                ' status, each quoted with embedded single quotes doubled.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_DetalleAreas '" & Replace(pID_DetalleAreas, "'", "''") & "', '" & Replace(pID_Areas, "'", "''") & "', '" & Replace(pCve_DetalleArea, "'", "''") & "', '" & Replace(pDA_Descripcion, "'", "''") & "', '" & Replace(pUsuario, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "'"
                ' EjecutaQuerySQL's DataSet is returned as-is, so what the caller sees on success
                ' depends on what the procedure and that helper return.
                ds_datos = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return ds_datos
            Catch ex As Exception
                str_mensaje = ex.Message
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", str_mensaje_error)
        End If
    End Function
    ''' <summary>
    ''' Changes only the status of one detail area, recording the user, through
    ''' SP_SET_UPDATE_Tbl_DetalleAreas_STS.
    ''' </summary>
    Public Function F_SET_UPDATE_STS_Tbl_DetalleAreas(ByVal pID_DetalleAreas As String, pUsuario As String, pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim ds_datos As New DataSet
        Dim str_mensaje_error As String = Validar_Datos_Update_Sts_Tbl_DetalleAreas(pID_DetalleAreas, pUsuario, pStatus)

        If str_mensaje_error = "" Then
            Try
                ' The text carries three positional quoted values (ID, user, status); the trailing
                ' space after the last quote adds nothing.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_DetalleAreas_STS '" & Replace(pID_DetalleAreas, "'", "''") & "', '" & Replace(pUsuario, "'", "''") & "', '" & Replace(pStatus, "'", "''") & "' "
                ds_datos = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return ds_datos
            Catch ex As Exception
                str_mensaje = ex.Message
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", str_mensaje_error)
        End If
    End Function
    ''' <summary>
    ''' Checks the read filters one rule at a time and appends a message for each rule broken, so
    ''' one bad value can produce several messages. The text "T" switches off every check for that
    ''' one argument.
    ''' </summary>
    Private Function Validar_Datos_Get_Tbl_DetalleAreas(ByVal pID_DetalleAreas As String, ByVal pID_Areas As String, ByVal pCve_DetalleArea As String, ByVal pDA_Descripcion As String, ByVal pStatus As String) As String
        ' An empty accumulator means success; callers compare the result with "" and nothing else.
        Dim str_mensaje_error As String = ""
        Try
            ' Only "" and a single space count as blank; "  " with two spaces passes this test and
            ' is then caught by the numeric test below.
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            ' An empty string fails both this test and the blank test, so "" yields two messages.
            ' "abc" yields only this one, because Val("abc") is 0 and the text has no period.
            If pID_DetalleAreas <> "T" Then
                If Not IsNumeric(pID_DetalleAreas) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            ' The comparison is textual, so only the exact text "0" triggers it; "00" is numeric
            ' and passes.
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            ' Val reads the leading number, so "-5" gives -5 and adds the negative message, while
            ' "5" adds nothing here.
            If pID_DetalleAreas <> "T" Then
                If Val(pID_DetalleAreas) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            ' Any period counts, so "1.5" gets the decimal message, and "1." gets it too even
            ' though its value is whole.
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If
            ' The same five rules are repeated for the area ID, with its messages appended after
            ' those for the detail-area ID.
            If pID_Areas <> "T" Then
                If pID_Areas = "" Or pID_Areas = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Not IsNumeric(pID_Areas) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Val(pID_Areas) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no se aceptan valores decimales. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea = "" Or pCve_DetalleArea = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If Not IsNumeric(pCve_DetalleArea) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no acepta valor CERO (0). <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If Val(pCve_DetalleArea) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no se aceptan valores negativos. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no se aceptan valores decimales. <br>"
                End If
            End If
            ' The description is free text, so it gets no numeric test, only the blank, zero and
            ' length rules.
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion = "" Or pDA_Descripcion = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, no acepta valor CERO (0). <br>"
                End If
            End If
            ' A Nothing description would throw here at the latest, when Length is read; the Catch
            ' then replaces every message collected so far with the exception text.
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion.Length > 50 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            ' Status follows the same five numeric rules as the IDs, so "1" passes while "0",
            ' "-1", "1.0" and "x" are each rejected.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Not IsNumeric(pStatus) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If
            ' Message order follows check order: fields in parameter order, and within a field
            ' blank, numeric, zero, negative, then decimal.
            Return str_mensaje_error
        Catch ex As Exception
            ' Any exception, such as a Nothing argument reaching IndexOf or Length, discards the
            ' collected messages and returns only ex.Message, which is still non-empty and so
            ' still blocks the database call.
            str_mensaje_error = ex.Message
            Return str_mensaje_error
        End Try
    End Function
    ''' <summary>
    ''' Validates the insert inputs; there is no detail-area ID to check, because the new key comes
    ''' from the procedure's output parameter.
    ''' </summary>
    Private Function Validar_Datos_Insert_Tbl_DetalleAreas(ByVal pID_Areas As String, ByVal pCve_DetalleArea As String, ByVal pDA_Descripcion As String, ByVal pUsuario As String) As String
        Dim str_mensaje_error As String = ""
        Try
            If pID_Areas <> "T" Then
                If pID_Areas = "" Or pID_Areas = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Not IsNumeric(pID_Areas) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Val(pID_Areas) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no se aceptan valores decimales. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea = "" Or pCve_DetalleArea = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If Not IsNumeric(pCve_DetalleArea) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no acepta valor CERO (0). <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If Val(pCve_DetalleArea) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no se aceptan valores negativos. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no se aceptan valores decimales. <br>"
                End If
            End If
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion = "" Or pDA_Descripcion = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, no acepta valor CERO (0). <br>"
                End If
            End If
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion.Length > 50 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            ' The user is treated as text, so its rules differ from the ID rules: blank, not
            ' numeric, not "0" and at most 20 characters.
            If pUsuario <> "T" Then
                If pUsuario = "" Or pUsuario = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If
            ' The rule is inverted compared with the IDs: text that IsNumeric accepts, such as
            ' "123", is rejected as non-text.
            If pUsuario <> "T" Then
                If IsNumeric(pUsuario) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If
            ' "0" is numeric, so it has already received the text message above; this check adds a
            ' second message for the same value.
            If pUsuario <> "T" Then
                If pUsuario = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If
            If pUsuario <> "T" Then
                ' A 21-character user name fails here; exactly 20 passes. A Nothing user throws at
                ' this line and ends in the Catch.
                If pUsuario.Length > 20 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' A user of "T" skips all four user checks and reaches the procedure as the letter T.
            Return str_mensaje_error
        Catch ex As Exception
            str_mensaje_error = ex.Message
            Return str_mensaje_error
        End Try
    End Function
    ''' <summary>
    ''' Applies the same rules as the read validator to the ID, area, key, description and status,
    ''' but it receives pUsuario without checking it, so any user text, including blank, reaches the
    ''' update.
    ''' </summary>
    Private Function Validar_Datos_Update_Tbl_DetalleAreas(ByVal pID_DetalleAreas As String, ByVal pID_Areas As String, ByVal pCve_DetalleArea As String, ByVal pDA_Descripcion As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim str_mensaje_error As String = ""
        Try
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If Not IsNumeric(pID_DetalleAreas) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If Val(pID_DetalleAreas) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas = "" Or pID_Areas = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Not IsNumeric(pID_Areas) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If Val(pID_Areas) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_Areas <> "T" Then
                If pID_Areas.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_Areas, no se aceptan valores decimales. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea = "" Or pCve_DetalleArea = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If Not IsNumeric(pCve_DetalleArea) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no acepta valor CERO (0). <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If Val(pCve_DetalleArea) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no se aceptan valores negativos. <br>"
                End If
            End If
            If pCve_DetalleArea <> "T" Then
                If pCve_DetalleArea.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pCve_DetalleArea, no se aceptan valores decimales. <br>"
                End If
            End If
            ' Descriptions longer than 50 characters are rejected in the update just as in the
            ' insert, which keeps the two paths to the same limit.
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion = "" Or pDA_Descripcion = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, no acepta valor CERO (0). <br>"
                End If
            End If
            If pDA_Descripcion <> "T" Then
                If pDA_Descripcion.Length > 50 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pDA_Descripcion, supera la longitud permitida. Longitud Permitida: 50.<br>"
                End If
            End If
            ' Status must be a positive whole number here too, so an update cannot set it to 0
            ' through this path.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Not IsNumeric(pStatus) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If
            ' An empty result lets F_SET_UPDATE_Tbl_DetalleAreas build and run its SQL; anything
            ' else is wrapped in an error DataSet.
            Return str_mensaje_error
        Catch ex As Exception
            str_mensaje_error = ex.Message
            Return str_mensaje_error
        End Try
    End Function
    ''' <summary>
    ''' Validates the status-only change: the same ID rules as the other validators, the text rules
    ''' for the user, and the numeric rules for the status.
    ''' </summary>
    Private Function Validar_Datos_Update_Sts_Tbl_DetalleAreas(ByVal pID_DetalleAreas As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim str_mensaje_error As String = ""
        Try
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If Not IsNumeric(pID_DetalleAreas) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If Val(pID_DetalleAreas) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                End If
            End If
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                End If
            End If
            ' Unlike the full update, this path checks the user with the same text rules as the
            ' insert.
            If pUsuario <> "T" Then
                If pUsuario = "" Or pUsuario = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If IsNumeric(pUsuario) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pUsuario, solo se aceptan valores texto. <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pUsuario, no acepta valor CERO (0). <br>"
                End If
            End If
            If pUsuario <> "T" Then
                If pUsuario.Length > 20 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                End If
            End If
            ' A status of "T" skips every check and is sent to the procedure as the literal 'T'.
            If pStatus <> "T" Then
                If pStatus = "" Or pStatus = " " Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Not IsNumeric(pStatus) Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, solo se aceptan valores númericos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus = "0" Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no acepta valor CERO (0). <br>"
                End If
            End If
            If pStatus <> "T" Then
                If Val(pStatus) < 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no se aceptan valores negativos. <br>"
                End If
            End If
            If pStatus <> "T" Then
                If pStatus.IndexOf(".", 0) >= 0 Then
                    str_mensaje_error = str_mensaje_error + "El campo: pStatus, no se aceptan valores decimales. <br>"
                End If
            End If
            ' Message order follows the parameter order ID, user, status, each field's messages in
            ' the order its checks run.
            Return str_mensaje_error
        Catch ex As Exception
            ' As in the other validators, an exception replaces the collected messages with its
            ' own text instead of adding to them.
            str_mensaje_error = ex.Message
            Return str_mensaje_error
        End Try
    End Function
End Class
