Imports System.Data.SqlClient
''' <summary>
''' Wraps four stored procedures that read, insert, update and change the status of image rows tied
''' to a detail-area record. Each public method first runs its matching private validator and only
''' reaches the database when that validator returns an empty string. Rejected input or exceptions
''' come back as an error DataSet from FG_Validaciones.CreaDataSetError with code "0". The insert
''' method is the exception: it returns plain text instead.
''' </summary>
Public Class C_Tbl_ImagenesDetalleAreas

#Region "Funcion Get"
    ''' <summary>
    ''' Returns the DataSet produced by SP_GET_Tbl_ImagenesDetalleAreas. Any argument may be "T",
    ''' which skips every check for that argument and is sent to the procedure unchanged as the
    ''' literal 'T'. str_NombreDataBase is passed straight through to
    ''' MCC_MyFunciones.TraeDataSetSQL.
    ''' </summary>
    Public Function F_GET_Tbl_ImagenesDetalleAreas(ByVal pID_ImagenesDetalleAreas As String, ByVal pID_DetalleAreas As String, ByVal pFDA_URLImagen As String, ByVal pStatus As String _
                                       , ByVal str_NombreDataBase As String) As DataSet
        Dim myResultSet As New DataSet
        ' The validator concatenates one "<br>"-terminated message per failed rule, so a non-empty
        ' result can hold several messages at once, and that whole text becomes the error DataSet.
        Dim Str_MensajeError As String = Validar_Datos_Get_Tbl_ImagenesDetalleAreas(pID_ImagenesDetalleAreas, pID_DetalleAreas, pFDA_URLImagen, pStatus)
        If Str_MensajeError = "" Then
            Try
                ' Only the URL has its single quotes doubled so it stays inside its quoted
                ' literal. The ID and status values have passed the numeric checks or are the
                ' fixed "T", so they hold no quote characters. The result is an EXEC-style text
                ' call with four quoted arguments, for example SP_GET_Tbl_ImagenesDetalleAreas
                ' '5', 'T', 'a''b.jpg', '1'.
                str_cadenaSQL = "SP_GET_Tbl_ImagenesDetalleAreas '" & pID_ImagenesDetalleAreas & "', '" & _
                                                                      pID_DetalleAreas & "', '" & _
                                                                      Replace(pFDA_URLImagen, "'", "''") & "', '" & _
                                                                      pStatus & "'"

                ' The DataSet from the helper is returned as is. This method adds no check of its
                ' contents.
                myResultSet = MCC_MyFunciones.TraeDataSetSQL(str_cadenaSQL, str_NombreDataBase)
                Return myResultSet
            Catch ex As Exception
                ' str_mensaje is a shared field outside this method, so the last exception text
                ' stays there after the call returns.
                str_mensaje = ex.Message
                ' Exceptions from the helper are turned into the same error-DataSet shape as
                ' validation failures, so callers see one result type in all cases.
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", Str_MensajeError)
        End If
    End Function
#End Region

#Region "Funcion Insert"
    ''' <summary>
    ''' Returns the new row's ID as text on success. On failure it returns the validation messages
    ''' or the exception message, also as text. Callers can only tell these apart by the content of
    ''' the string.
    ''' </summary>
    Public Function F_SET_INSERT_Tbl_ImagenesDetalleAreas(ByVal pID_DetalleAreas As String, ByVal pFDA_URLImagen As String, ByVal pUsuario As String, ByVal str_NombreDataBase As String) As String
        Dim Str_MensajeError As String = Validar_Datos_Insert_Tbl_ImagenesDetalleAreas(pID_DetalleAreas, pFDA_URLImagen, pUsuario)
        Dim Cnx_ImagenesDetalleAreas As SqlConnection = New SqlConnection
        If Str_MensajeError = "" Then
            Try
                Dim Str_ID_ImagenesDetalleAreas As String
                Dim Cmd_ImagenesDetalleAreas As SqlCommand = New SqlCommand
                Dim prm_Parametro As SqlParameter = New SqlParameter
                ' Here str_NombreDataBase is used directly as the SqlConnection connection string.
                ' The other methods instead hand it to the MCC_MyFunciones helpers.
                Cnx_ImagenesDetalleAreas = New SqlConnection(str_NombreDataBase)
                Cmd_ImagenesDetalleAreas = New SqlCommand("SP_SET_INSERT_Tbl_ImagenesDetalleAreas ", Cnx_ImagenesDetalleAreas)
                Cmd_ImagenesDetalleAreas.CommandType = CommandType.StoredProcedure

                ' The ID arrives as a string and is converted to Decimal when the command runs. A
                ' value of "T" passes the validator, fails this conversion inside ExecuteNonQuery,
                ' and comes back through the Catch as an exception message.
                prm_Parametro = New SqlParameter("@PIN_ID_DetalleAreas", SqlDbType.Decimal, 100)
                prm_Parametro.Direction = ParameterDirection.Input
                prm_Parametro.Value = pID_DetalleAreas
                Cmd_ImagenesDetalleAreas.Parameters.Add(prm_Parametro)

                ' The size of 100 matches the 100-character limit that
                ' Validar_Datos_Insert_Tbl_ImagenesDetalleAreas applies to the URL.
                prm_Parametro = New SqlParameter("@PIN_FDA_URLImagen", SqlDbType.NVarChar, 100)
                prm_Parametro.Direction = ParameterDirection.Input
                prm_Parametro.Value = pFDA_URLImagen
                Cmd_ImagenesDetalleAreas.Parameters.Add(prm_Parametro)

                ' The parameter allows 100 characters, but the validator already rejects user
                ' names longer than 20.
                prm_Parametro = New SqlParameter("@PIN_Usuario", SqlDbType.NVarChar, 100)
                prm_Parametro.Direction = ParameterDirection.Input
                prm_Parametro.Value = pUsuario
                Cmd_ImagenesDetalleAreas.Parameters.Add(prm_Parametro)

                ' The output parameter has no value set. The procedure fills it, and it is read
                ' back only after execution.
                prm_Parametro = New SqlParameter("@POU_ID_ImagenesDetalleAreas", SqlDbType.Decimal, 100)
                prm_Parametro.Direction = ParameterDirection.Output
                Cmd_ImagenesDetalleAreas.Parameters.Add(prm_Parametro)


                ' The connection stays open only for the single ExecuteNonQuery. Output parameter
                ' values remain readable on the command after Close.
                Cnx_ImagenesDetalleAreas.Open()
                Cmd_ImagenesDetalleAreas.ExecuteNonQuery()
                Cnx_ImagenesDetalleAreas.Close()

                ' Convert.ToString turns the Decimal output into text. If the procedure leaves the
                ' output as DBNull, the result is an empty string.
                Str_ID_ImagenesDetalleAreas = Convert.ToString(Cmd_ImagenesDetalleAreas.Parameters("@POU_ID_ImagenesDetalleAreas").Value)

                Return Str_ID_ImagenesDetalleAreas
            Catch ex As Exception
                ' str_mensaje receives the exception text here as well. The Close guards against
                ' leaving the connection open when Open succeeded but execution failed.
                Cnx_ImagenesDetalleAreas.Close()
                str_mensaje = ex.Message
                Return str_mensaje
            End Try
        Else
            Return Str_MensajeError
        End If
    End Function
#End Region

#Region "Funcion Update"
    ''' <summary>
    ''' Sends all five values to SP_SET_UPDATE_Tbl_ImagenesDetalleAreas and returns the DataSet from
    ''' MCC_MyFunciones.EjecutaQuerySQL. Validation and error handling follow the same pattern as
    ''' the get method.
    ''' </summary>
    Public Function F_SET_UPDATE_Tbl_ImagenesDetalleAreas(ByVal pID_ImagenesDetalleAreas As String, ByVal pID_DetalleAreas As String, ByVal pFDA_URLImagen As String, ByVal pUsuario As String, ByVal pStatus As String _
                                              , ByVal str_NombreDataBase As String) As DataSet
        Dim myResultSet As New DataSet
        ' pUsuario is passed to the validator, but its checks cover the record ID, detail ID, URL
        ' and status. The user name only gets its quotes doubled when the query text is built.
        Dim Str_MensajeError As String = Validar_Datos_Update_Tbl_ImagenesDetalleAreas(pID_ImagenesDetalleAreas, pID_DetalleAreas, pFDA_URLImagen, pUsuario, pStatus)
        If Str_MensajeError = "" Then
            Try
                ' Both free-text values, the URL and the user name, have their single quotes
                ' doubled. The IDs and status are inserted as they are, so their order must match
                ' the procedure's parameter order exactly.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_ImagenesDetalleAreas '" & pID_ImagenesDetalleAreas & "', '" & _
                                                                           pID_DetalleAreas & "', '" & _
                                                                           Replace(pFDA_URLImagen, "'", "''") & "', '" & _
                                                                           Replace(pUsuario, "'", "''") & "', '" & _
                                                                           pStatus & "'"

                ' This uses EjecutaQuerySQL rather than TraeDataSetSQL, but the result is still
                ' treated as a DataSet and returned unchanged.
                myResultSet = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return myResultSet
            Catch ex As Exception
                str_mensaje = ex.Message
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", Str_MensajeError)
        End If
    End Function
#End Region

#Region "Funcion Update Sts"
    ''' <summary>
    ''' Changes only the status of one image row through SP_SET_UPDATE_Tbl_ImagenesDetalleAreas_STS.
    ''' The record ID, user name and status are checked by
    ''' Validar_Datos_Update_Sts_Tbl_ImagenesDetalleAreas first.
    ''' </summary>
    Public Function F_SET_UPDATE_STS_Tbl_ImagenesDetalleAreas(ByVal pID_ImagenesDetalleAreas As String, ByVal pUsuario As String, ByVal pStatus As String, ByVal str_NombreDataBase As String) As DataSet
        Dim myResultSet As New DataSet
        Dim Str_MensajeError As String = Validar_Datos_Update_Sts_Tbl_ImagenesDetalleAreas(pID_ImagenesDetalleAreas, pUsuario, pStatus)
        If Str_MensajeError = "" Then
            Try
                ' The trailing space after the last quote is harmless in the query text. The user
                ' name is the only argument with doubled quotes.
                str_cadenaSQL = "SP_SET_UPDATE_Tbl_ImagenesDetalleAreas_STS '" & pID_ImagenesDetalleAreas & "', '" & _
                                                                                 Replace(pUsuario, "'", "''") & "', '" & _
                                                                                 pStatus & "' "
                ' Any DataSet the helper returns, including one it builds itself to report a
                ' problem, is passed back without inspection.
                myResultSet = MCC_MyFunciones.EjecutaQuerySQL(str_cadenaSQL, str_NombreDataBase)
                Return myResultSet
            Catch ex As Exception
                str_mensaje = ex.Message
                Return FG_Validaciones.CreaDataSetError("0", str_mensaje)
            End Try
        Else
            Return FG_Validaciones.CreaDataSetError("0", Str_MensajeError)
        End If
    End Function
#End Region

#Region "Funciones de Validacion"
    ''' <summary>
    ''' Each argument other than "T" is checked by independent If blocks, so one bad value can add
    ''' several messages. The inner "&lt;&gt; T" tests repeat the outer condition and never change
    ''' the outcome.
    ''' </summary>
    Private Function Validar_Datos_Get_Tbl_ImagenesDetalleAreas(ByVal pID_ImagenesDetalleAreas As String, ByVal pID_DetalleAreas As String, ByVal pFDA_URLImagen As String, ByVal pStatus As String) As String
        Dim Str_Mensaje As String = ""
        Try

            'Validar Dato: pID_ImagenesDetalleAreas
            If pID_ImagenesDetalleAreas <> "T" Then
                ' Only exactly "" and a single space count as blank, so a value like "  " with two
                ' spaces skips this message. A value of "" also fails IsNumeric below, so it
                ' yields two messages.
                If pID_ImagenesDetalleAreas = "" Or pID_ImagenesDetalleAreas = " " Then
                    Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    ' IsNumeric accepts forms like " 12" or "1e3". The "1e3" case passes here and
                    ' also passes the later checks, because Val gives 1000 and there is no dot.
                    If IsNumeric(pID_ImagenesDetalleAreas) = False Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    ' This is a plain string comparison. "0" is rejected, but "00" is numeric,
                    ' differs from "0", and Val gives 0, which is not negative, so "00" passes
                    ' every ID check.
                    If pID_ImagenesDetalleAreas = "0" Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    ' Val reads the leading number, so "-3" adds this message. "abc" gives 0 and
                    ' adds nothing here, since the IsNumeric check already reported it.
                    If Val(pID_ImagenesDetalleAreas) < 0 Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    ' Any dot is rejected even when the value is whole. For example, "12.5" and
                    ' "12.0" each pass IsNumeric and the sign check but fail here. A Nothing
                    ' argument throws at this IndexOf call, and the Catch then replaces every
                    ' message gathered so far with the exception text.
                    If pID_ImagenesDetalleAreas.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            'Validar Dato: pID_DetalleAreas
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    Str_Mensaje &= "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
                If pID_DetalleAreas <> "T" Then
                    If IsNumeric(pID_DetalleAreas) = False Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If pID_DetalleAreas = "0" Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If Val(pID_DetalleAreas) < 0 Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            'Validar Dato: pFDA_URLImagen
            If pFDA_URLImagen <> "T" Then
                ' The URL only has to be non-blank, not exactly "0", and at most 100 characters
                ' long. Its content is not checked.
                If pFDA_URLImagen = "" Or pFDA_URLImagen = " " Then
                    Str_Mensaje &= "El campo: pFDA_URLImagen, no acepta valor blanco o espacio. <br>"
                End If
                If pFDA_URLImagen <> "T" Then
                    If pFDA_URLImagen = "0" Then
                        Str_Mensaje &= "El campo: pFDA_URLImagen, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pFDA_URLImagen <> "T" Then
                    ' A Nothing URL throws on Length. The Catch then returns only the exception
                    ' message, dropping the earlier messages.
                    If pFDA_URLImagen.Length > 100 Then
                        Str_Mensaje &= "El campo: pFDA_URLImagen, supera la longitud permitida. Longitud Permitida: 100.<br>"
                    End If
                End If
            End If

            'Validar Dato: pStatus
            If pStatus <> "T" Then
                ' Status follows the same rules as the IDs: non-blank, numeric, not "0", not
                ' negative and without a dot. So only positive whole-number text like "1" or "2"
                ' passes, apart from "T".
                If pStatus = "" Or pStatus = " " Then
                    Str_Mensaje &= "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
                If pStatus <> "T" Then
                    If IsNumeric(pStatus) = False Then
                        Str_Mensaje &= "El campo: pStatus, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If pStatus = "0" Then
                        Str_Mensaje &= "El campo: pStatus, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If Val(pStatus) < 0 Then
                        Str_Mensaje &= "El campo: pStatus, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If pStatus.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pStatus, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            ' An empty string means every supplied argument passed. Callers rely on this exact ""
            ' to decide whether to query the database.
            Return Str_Mensaje

        Catch ex As Exception
            ' Any exception during checking becomes the whole return value. That makes the result
            ' non-empty, so the caller treats it as a validation failure.
            Str_Mensaje = ex.Message
            Return Str_Mensaje
        End Try
    End Function
    ''' <summary>
    ''' Checks the three insert arguments in order: detail ID, URL and user name. Each failed rule
    ''' appends its own message, so a fully bad call returns messages for all three fields.
    ''' </summary>
    Private Function Validar_Datos_Insert_Tbl_ImagenesDetalleAreas(ByVal pID_DetalleAreas As String, ByVal pFDA_URLImagen As String, ByVal pUsuario As String) As String
        Dim Str_Mensaje As String = ""
        Try

            'Validar Dato: pID_DetalleAreas
            If pID_DetalleAreas <> "T" Then
                ' Same rules as the detail ID check in the get validator. A valid value is
                ' positive whole-number text without a dot.
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    Str_Mensaje &= "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
                If pID_DetalleAreas <> "T" Then
                    If IsNumeric(pID_DetalleAreas) = False Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If pID_DetalleAreas = "0" Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If Val(pID_DetalleAreas) < 0 Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            'Validar Dato: pFDA_URLImagen
            If pFDA_URLImagen <> "T" Then
                ' Same 100-character and non-blank rules as the get validator. The 100 matches the
                ' NVarChar size used for @PIN_FDA_URLImagen.
                If pFDA_URLImagen = "" Or pFDA_URLImagen = " " Then
                    Str_Mensaje &= "El campo: pFDA_URLImagen, no acepta valor blanco o espacio. <br>"
                End If
                If pFDA_URLImagen <> "T" Then
                    If pFDA_URLImagen = "0" Then
                        Str_Mensaje &= "El campo: pFDA_URLImagen, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pFDA_URLImagen <> "T" Then
                    If pFDA_URLImagen.Length > 100 Then
                        Str_Mensaje &= "El campo: pFDA_URLImagen, supera la longitud permitida. Longitud Permitida: 100.<br>"
                    End If
                End If
            End If

            'Validar Dato: pUsuario
            If pUsuario <> "T" Then
                ' The user name rules run the other way from the ID rules: the value must not be
                ' numeric and must be at most 20 characters.
                If pUsuario = "" Or pUsuario = " " Then
                    Str_Mensaje &= "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
                If pUsuario <> "T" Then
                    ' Any text IsNumeric accepts is refused. For example, "123" adds this message,
                    ' and "0" adds both this message and the zero message below.
                    If IsNumeric(pUsuario) = True Then
                        Str_Mensaje &= "El campo: pUsuario, solo se aceptan valores texto. <br>"
                    End If
                End If
                If pUsuario <> "T" Then
                    If pUsuario = "0" Then
                        Str_Mensaje &= "El campo: pUsuario, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pUsuario <> "T" Then
                    ' The 20-character limit is stricter than the 100 declared on @PIN_Usuario, so
                    ' longer names never reach the procedure.
                    If pUsuario.Length > 20 Then
                        Str_Mensaje &= "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                    End If
                End If
            End If

            Return Str_Mensaje

        Catch ex As Exception
            Str_Mensaje = ex.Message
            Return Str_Mensaje
        End Try
    End Function
    ''' <summary>
    ''' Repeats the get validator's rules for the record ID, detail ID, URL and status. It takes
    ''' pUsuario but applies no rule to it.
    ''' </summary>
    Private Function Validar_Datos_Update_Tbl_ImagenesDetalleAreas(ByVal pID_ImagenesDetalleAreas As String, ByVal pID_DetalleAreas As String, ByVal pFDA_URLImagen As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim Str_Mensaje As String = ""
        Try

            'Validar Dato: pID_ImagenesDetalleAreas
            If pID_ImagenesDetalleAreas <> "T" Then
                ' The record ID must be a positive whole number, or "T". With "T", every check is
                ' skipped and 'T' is written into the update text unchanged.
                If pID_ImagenesDetalleAreas = "" Or pID_ImagenesDetalleAreas = " " Then
                    Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    If IsNumeric(pID_ImagenesDetalleAreas) = False Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    If pID_ImagenesDetalleAreas = "0" Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    If Val(pID_ImagenesDetalleAreas) < 0 Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    If pID_ImagenesDetalleAreas.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            'Validar Dato: pID_DetalleAreas
            If pID_DetalleAreas <> "T" Then
                If pID_DetalleAreas = "" Or pID_DetalleAreas = " " Then
                    Str_Mensaje &= "El campo: pID_DetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
                If pID_DetalleAreas <> "T" Then
                    If IsNumeric(pID_DetalleAreas) = False Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If pID_DetalleAreas = "0" Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If Val(pID_DetalleAreas) < 0 Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pID_DetalleAreas <> "T" Then
                    If pID_DetalleAreas.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pID_DetalleAreas, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            'Validar Dato: pFDA_URLImagen
            If pFDA_URLImagen <> "T" Then
                ' The URL limit of 100 and the blank and "0" rules are the same as on insert, so a
                ' URL accepted there is accepted here too.
                If pFDA_URLImagen = "" Or pFDA_URLImagen = " " Then
                    Str_Mensaje &= "El campo: pFDA_URLImagen, no acepta valor blanco o espacio. <br>"
                End If
                If pFDA_URLImagen <> "T" Then
                    If pFDA_URLImagen = "0" Then
                        Str_Mensaje &= "El campo: pFDA_URLImagen, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pFDA_URLImagen <> "T" Then
                    If pFDA_URLImagen.Length > 100 Then
                        Str_Mensaje &= "El campo: pFDA_URLImagen, supera la longitud permitida. Longitud Permitida: 100.<br>"
                    End If
                End If
            End If

            'Validar Dato: pStatus
            If pStatus <> "T" Then
                ' Status must be positive whole-number text. "0", "-1", "1.5" and blank each add
                ' their own message.
                If pStatus = "" Or pStatus = " " Then
                    Str_Mensaje &= "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
                If pStatus <> "T" Then
                    If IsNumeric(pStatus) = False Then
                        Str_Mensaje &= "El campo: pStatus, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If pStatus = "0" Then
                        Str_Mensaje &= "El campo: pStatus, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If Val(pStatus) < 0 Then
                        Str_Mensaje &= "El campo: pStatus, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If pStatus.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pStatus, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            ' The returned text is used unchanged as the error message in
            ' F_SET_UPDATE_Tbl_ImagenesDetalleAreas when it is non-empty.
            Return Str_Mensaje

        Catch ex As Exception
            Str_Mensaje = ex.Message
            Return Str_Mensaje
        End Try
    End Function
    ''' <summary>
    ''' Validates the three arguments of the status change. The ID and status use the numeric rules,
    ''' and the user name uses the text rules from the insert validator.
    ''' </summary>
    Private Function Validar_Datos_Update_Sts_Tbl_ImagenesDetalleAreas(ByVal pID_ImagenesDetalleAreas As String, ByVal pUsuario As String, ByVal pStatus As String) As String
        Dim Str_Mensaje As String = ""
        Try

            'Validar Dato: pID_ImagenesDetalleAreas
            If pID_ImagenesDetalleAreas <> "T" Then
                ' Blank or single-space IDs are reported here. Either one also fails IsNumeric, so
                ' it produces at least two messages.
                If pID_ImagenesDetalleAreas = "" Or pID_ImagenesDetalleAreas = " " Then
                    Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no acepta valor blanco o espacio. <br>"
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    If IsNumeric(pID_ImagenesDetalleAreas) = False Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    If pID_ImagenesDetalleAreas = "0" Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    If Val(pID_ImagenesDetalleAreas) < 0 Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pID_ImagenesDetalleAreas <> "T" Then
                    If pID_ImagenesDetalleAreas.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pID_ImagenesDetalleAreas, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            'Validar Dato: pUsuario
            If pUsuario <> "T" Then
                ' Same non-numeric, not "0" and 20-character rules as on insert. "T" skips them,
                ' and the literal 'T' is then sent as the user name.
                If pUsuario = "" Or pUsuario = " " Then
                    Str_Mensaje &= "El campo: pUsuario, no acepta valor blanco o espacio. <br>"
                End If
                If pUsuario <> "T" Then
                    If IsNumeric(pUsuario) = True Then
                        Str_Mensaje &= "El campo: pUsuario, solo se aceptan valores texto. <br>"
                    End If
                End If
                If pUsuario <> "T" Then
                    If pUsuario = "0" Then
                        Str_Mensaje &= "El campo: pUsuario, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pUsuario <> "T" Then
                    ' A Nothing user name throws on Length. The Catch then returns only that
                    ' exception text.
                    If pUsuario.Length > 20 Then
                        Str_Mensaje &= "El campo: pUsuario, supera la longitud permitida. Longitud Permitida: 20.<br>"
                    End If
                End If
            End If

            'Validar Dato: pStatus
            If pStatus <> "T" Then
                ' The status rules here match the get and update validators, so a value like "2"
                ' is accepted by all three.
                If pStatus = "" Or pStatus = " " Then
                    Str_Mensaje &= "El campo: pStatus, no acepta valor blanco o espacio. <br>"
                End If
                If pStatus <> "T" Then
                    If IsNumeric(pStatus) = False Then
                        Str_Mensaje &= "El campo: pStatus, solo se aceptan valores númericos. <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If pStatus = "0" Then
                        Str_Mensaje &= "El campo: pStatus, no acepta valor CERO (0). <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If Val(pStatus) < 0 Then
                        Str_Mensaje &= "El campo: pStatus, no se aceptan valores negativos. <br>"
                    End If
                End If
                If pStatus <> "T" Then
                    If pStatus.IndexOf(".", 0) >= 0 Then
                        Str_Mensaje &= "El campo: pStatus, no se aceptan valores decimales. <br>"
                    End If
                End If
            End If

            ' An empty string lets F_SET_UPDATE_STS_Tbl_ImagenesDetalleAreas build and run the
            ' status query. Any other text is returned to the caller as the error DataSet message.
            Return Str_Mensaje

        Catch ex As Exception
            Str_Mensaje = ex.Message
            Return Str_Mensaje
        End Try
    End Function
#End Region

End Class
