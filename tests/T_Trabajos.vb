''' <summary>
''' One test per job, through the public methods as a caller uses them, against the SQL Server
''' stand-in (started here) and the MariaDB database of stubs/mariadb.sh.
''' </summary>
Public Class T_Trabajos
    Implements IClassFixture(Of C_Servidor)

    Private ReadOnly str_Conexion As String
    Private ReadOnly str_ConexionFallida As String

    ''' <summary>
    ''' xUnit builds one C_Servidor for the whole class and passes that same instance here, while
    ''' this constructor runs again for every test because xUnit creates a new T_Trabajos per test.
    ''' </summary>
    Public Sub New(ByVal Srv_Prueba As C_Servidor)
        str_Conexion = Srv_Prueba.str_Conexion
        str_ConexionFallida = Srv_Prueba.str_ConexionFallida
    End Sub

#Region "C_Tbl_Areas"
    ''' <summary>
    ''' Rebuilt for every test, since xUnit makes a new instance of this class for each one.
    ''' </summary>
    Private ReadOnly Areas As New C_Tbl_Areas()

    <Fact>
    Public Sub F_SET_INSERT_Tbl_Areas_Devuelve_Clave()
        ' The pattern accepts only a positive integer without a leading zero, so an insert that
        ' returns MariaDB's error text instead of a key fails here.
        Assert.Matches("^[1-9][0-9]*$", Areas.F_SET_INSERT_Tbl_Areas("7", "Ventas", "ana", str_Conexion))
        ' Runs the same insert against the failing server through F_LiberaConexion, whose unique
        ' Application Name gives each run a connection pool of its own, so earlier tests cannot
        ' leave that pool occupied.
        F_LiberaConexion(str_ConexionFallida, Function(str_Cnn) Areas.F_SET_INSERT_Tbl_Areas("7", "Ventas", "ana", str_Cnn))
    End Sub

    <Fact>
    Public Sub F_GET_Tbl_Areas_Devuelve_Fila()
        Dim str_ID As String = Areas.F_SET_INSERT_Tbl_Areas("7", "Ventas", "ana", str_Conexion)
        ' Every value, numeric columns too, is read back through CStr, so Cve_Area must print as
        ' "7", and Status shows that a new row starts at "1".
        F_Iguales(F_Fila(Areas.F_GET_Tbl_Areas(str_ID, "T", "T", "T", str_Conexion)), "ID_Areas", str_ID, "Cve_Area", "7", "A_Descripcion", "Ventas", "Usuario", "ana", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_Tbl_Areas_Cambia_Fila()
        Dim str_ID As String = Areas.F_SET_INSERT_Tbl_Areas("7", "Ventas", "ana", str_Conexion)
        ' F_UnaFila expects code "1" with "1" as the message, one row changed; the apostrophe in
        ' O'Brien checks that a quote in a value reaches MariaDB and comes back intact.
        F_UnaFila(Areas.F_SET_UPDATE_Tbl_Areas(str_ID, "8", "O'Brien", "luis", "T", str_Conexion))
        ' Status remains "1" after a full update, and the read still passes "T" in every filter
        ' position.
        F_Iguales(F_Fila(Areas.F_GET_Tbl_Areas(str_ID, "T", "T", "T", str_Conexion)), "Cve_Area", "8", "A_Descripcion", "O'Brien", "Usuario", "luis", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_STS_Tbl_Areas_Cambia_Status()
        Dim str_ID As String = Areas.F_SET_INSERT_Tbl_Areas("7", "Ventas", "ana", str_Conexion)
        F_UnaFila(Areas.F_SET_UPDATE_STS_Tbl_Areas(str_ID, "luis", "2", str_Conexion))
        ' The last filter now carries "2", the status just set, and the row is still found under
        ' it.
        F_Iguales(F_Fila(Areas.F_GET_Tbl_Areas(str_ID, "T", "T", "2", str_Conexion)), "Usuario", "luis", "Status", "2")
    End Sub

    <Fact>
    Public Sub Errores_De_La_Base_Vuelven_Como_Mensaje()
        ' Both values pass the validators; only MariaDB finds them out of range.
        Assert.StartsWith("Out of range value for column 'PIN_Cve_Area'", Areas.F_SET_INSERT_Tbl_Areas("12345678901234567890", "Ventas", "ana", str_Conexion))
        Dim str_ID As String = Areas.F_SET_INSERT_Tbl_Areas("7", "Ventas", "ana", str_Conexion)
        ' The status update instead puts the error into its one-row DataSet, with code "0" and
        ' MariaDB's text as Mensaje, rather than throwing.
        Dim Row As DataRow = F_Fila(Areas.F_SET_UPDATE_STS_Tbl_Areas(str_ID, "luis", "99999999999", str_Conexion))
        F_Iguales(Row, "Codigo", "0")
        Assert.StartsWith("Out of range value for column 'Status'", CStr(Row("Mensaje")))
    End Sub
#End Region

#Region "C_Tbl_DetalleAreas"
    Private ReadOnly DetalleAreas As New C_Tbl_DetalleAreas()

    <Fact>
    Public Sub F_SET_INSERT_Tbl_DetalleAreas_Devuelve_Clave()
        Assert.Matches("^[1-9][0-9]*$", DetalleAreas.F_SET_INSERT_Tbl_DetalleAreas("3", "4", "Cajas", "ana", str_Conexion))
        F_LiberaConexion(str_ConexionFallida, Function(str_Cnn) DetalleAreas.F_SET_INSERT_Tbl_DetalleAreas("3", "4", "Cajas", "ana", str_Cnn))
    End Sub

    <Fact>
    Public Sub F_GET_Tbl_DetalleAreas_Devuelve_Fila()
        Dim str_ID As String = DetalleAreas.F_SET_INSERT_Tbl_DetalleAreas("3", "4", "Cajas", "ana", str_Conexion)
        F_Iguales(F_Fila(DetalleAreas.F_GET_Tbl_DetalleAreas(str_ID, "T", "T", "T", "T", str_Conexion)), "ID_DetalleAreas", str_ID, "ID_Areas", "3", "Cve_DetalleArea", "4", "DA_Descripcion", "Cajas", "Usuario", "ana", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_Tbl_DetalleAreas_Cambia_Fila()
        Dim str_ID As String = DetalleAreas.F_SET_INSERT_Tbl_DetalleAreas("3", "4", "Cajas", "ana", str_Conexion)
        ' The update changes ID_Areas and Cve_DetalleArea from 3 and 4 to 5 and 6, and the read
        ' afterwards checks each of them along with the text and user.
        F_UnaFila(DetalleAreas.F_SET_UPDATE_Tbl_DetalleAreas(str_ID, "5", "6", "Bodega", "luis", "T", str_Conexion))
        F_Iguales(F_Fila(DetalleAreas.F_GET_Tbl_DetalleAreas(str_ID, "T", "T", "T", "T", str_Conexion)), "ID_Areas", "5", "Cve_DetalleArea", "6", "DA_Descripcion", "Bodega", "Usuario", "luis", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_STS_Tbl_DetalleAreas_Cambia_Status()
        Dim str_ID As String = DetalleAreas.F_SET_INSERT_Tbl_DetalleAreas("3", "4", "Cajas", "ana", str_Conexion)
        F_UnaFila(DetalleAreas.F_SET_UPDATE_STS_Tbl_DetalleAreas(str_ID, "luis", "2", str_Conexion))
        ' This GET takes three filters before the status one, and "2" in that last position finds
        ' the row after its change.
        F_Iguales(F_Fila(DetalleAreas.F_GET_Tbl_DetalleAreas(str_ID, "T", "T", "T", "2", str_Conexion)), "Usuario", "luis", "Status", "2")
    End Sub
#End Region

#Region "C_Tbl_ImagenesDetalleAreas"
    Private ReadOnly ImagenesDetalleAreas As New C_Tbl_ImagenesDetalleAreas()

    <Fact>
    Public Sub F_SET_INSERT_Tbl_ImagenesDetalleAreas_Devuelve_Clave()
        Assert.Matches("^[1-9][0-9]*$", ImagenesDetalleAreas.F_SET_INSERT_Tbl_ImagenesDetalleAreas("3", "http://img/a.png", "ana", str_Conexion))
        F_LiberaConexion(str_ConexionFallida, Function(str_Cnn) ImagenesDetalleAreas.F_SET_INSERT_Tbl_ImagenesDetalleAreas("3", "http://img/a.png", "ana", str_Cnn))
    End Sub

    <Fact>
    Public Sub F_GET_Tbl_ImagenesDetalleAreas_Devuelve_Fila()
        Dim str_ID As String = ImagenesDetalleAreas.F_SET_INSERT_Tbl_ImagenesDetalleAreas("3", "http://img/a.png", "ana", str_Conexion)
        F_Iguales(F_Fila(ImagenesDetalleAreas.F_GET_Tbl_ImagenesDetalleAreas(str_ID, "T", "T", "T", str_Conexion)), "ID_ImagenesDetalleAreas", str_ID, "ID_DetalleAreas", "3", "FDA_URLImagen", "http://img/a.png", "Usuario", "ana", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_Tbl_ImagenesDetalleAreas_Cambia_Fila()
        Dim str_ID As String = ImagenesDetalleAreas.F_SET_INSERT_Tbl_ImagenesDetalleAreas("3", "http://img/a.png", "ana", str_Conexion)
        ' The single quote inside this URL value checks quoting again, now for the image table's
        ' text column.
        F_UnaFila(ImagenesDetalleAreas.F_SET_UPDATE_Tbl_ImagenesDetalleAreas(str_ID, "5", "http://img/o'b.png", "luis", "T", str_Conexion))
        F_Iguales(F_Fila(ImagenesDetalleAreas.F_GET_Tbl_ImagenesDetalleAreas(str_ID, "T", "T", "T", str_Conexion)), "ID_DetalleAreas", "5", "FDA_URLImagen", "http://img/o'b.png", "Usuario", "luis", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_STS_Tbl_ImagenesDetalleAreas_Cambia_Status()
        Dim str_ID As String = ImagenesDetalleAreas.F_SET_INSERT_Tbl_ImagenesDetalleAreas("3", "http://img/a.png", "ana", str_Conexion)
        F_UnaFila(ImagenesDetalleAreas.F_SET_UPDATE_STS_Tbl_ImagenesDetalleAreas(str_ID, "luis", "2", str_Conexion))
        F_Iguales(F_Fila(ImagenesDetalleAreas.F_GET_Tbl_ImagenesDetalleAreas(str_ID, "T", "T", "2", str_Conexion)), "Usuario", "luis", "Status", "2")
    End Sub
#End Region

#Region "C_Tbl_ImagenesHome"
    Private ReadOnly ImagenesHome As New C_Tbl_ImagenesHome()

    <Fact>
    Public Sub F_SET_INSERT_Tbl_ImagenesHome_Devuelve_Clave()
        Assert.Matches("^[1-9][0-9]*$", ImagenesHome.F_SET_INSERT_Tbl_ImagenesHome("http://img/h.png", "ana", str_Conexion))
        F_LiberaConexion(str_ConexionFallida, Function(str_Cnn) ImagenesHome.F_SET_INSERT_Tbl_ImagenesHome("http://img/h.png", "ana", str_Cnn))
    End Sub

    <Fact>
    Public Sub F_GET_Tbl_ImagenesHome_Devuelve_Fila()
        Dim str_ID As String = ImagenesHome.F_SET_INSERT_Tbl_ImagenesHome("http://img/h.png", "ana", str_Conexion)
        ' This table's GET has one filter between the key and the status, so here it gets "T", "T"
        ' and in the status test "T", "2".
        F_Iguales(F_Fila(ImagenesHome.F_GET_Tbl_ImagenesHome(str_ID, "T", "T", str_Conexion)), "ID_ImagenesHome", str_ID, "IH_URLImagen", "http://img/h.png", "Usuario", "ana", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_Tbl_ImagenesHome_Cambia_Fila()
        Dim str_ID As String = ImagenesHome.F_SET_INSERT_Tbl_ImagenesHome("http://img/h.png", "ana", str_Conexion)
        F_UnaFila(ImagenesHome.F_SET_UPDATE_Tbl_ImagenesHome(str_ID, "http://img/i.png", "luis", "T", str_Conexion))
        F_Iguales(F_Fila(ImagenesHome.F_GET_Tbl_ImagenesHome(str_ID, "T", "T", str_Conexion)), "IH_URLImagen", "http://img/i.png", "Usuario", "luis", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_STS_Tbl_ImagenesHome_Cambia_Status()
        Dim str_ID As String = ImagenesHome.F_SET_INSERT_Tbl_ImagenesHome("http://img/h.png", "ana", str_Conexion)
        F_UnaFila(ImagenesHome.F_SET_UPDATE_STS_Tbl_ImagenesHome(str_ID, "luis", "2", str_Conexion))
        F_Iguales(F_Fila(ImagenesHome.F_GET_Tbl_ImagenesHome(str_ID, "T", "2", str_Conexion)), "Usuario", "luis", "Status", "2")
    End Sub
#End Region

#Region "C_Tbl_InfoDetalleAreas"
    Private ReadOnly InfoDetalleAreas As New C_Tbl_InfoDetalleAreas()

    <Fact>
    Public Sub F_SET_INSERT_Tbl_InfoDetalleAreas_Devuelve_Clave()
        Assert.Matches("^[1-9][0-9]*$", InfoDetalleAreas.F_SET_INSERT_Tbl_InfoDetalleAreas("3", "Puebla", "Santa Ana", "9", "ana", str_Conexion))
        F_LiberaConexion(str_ConexionFallida, Function(str_Cnn) InfoDetalleAreas.F_SET_INSERT_Tbl_InfoDetalleAreas("3", "Puebla", "Santa Ana", "9", "ana", str_Cnn))
    End Sub

    <Fact>
    Public Sub F_GET_Tbl_InfoDetalleAreas_Devuelve_Fila()
        Dim str_ID As String = InfoDetalleAreas.F_SET_INSERT_Tbl_InfoDetalleAreas("3", "Puebla", "Santa Ana", "9", "ana", str_Conexion)
        ' The values 3 and 9 come back under the two key columns ID_DetalleAreas and
        ' ID_FichaHistorica, both compared as text.
        F_Iguales(F_Fila(InfoDetalleAreas.F_GET_Tbl_InfoDetalleAreas(str_ID, "T", "T", "T", "T", "T", str_Conexion)), "ID_InfoDetalleAreas", str_ID, "ID_DetalleAreas", "3", "IDA_Origen", "Puebla", "IDA_PatronaDe", "Santa Ana", "ID_FichaHistorica", "9", "Usuario", "ana", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_Tbl_InfoDetalleAreas_Cambia_Fila()
        Dim str_ID As String = InfoDetalleAreas.F_SET_INSERT_Tbl_InfoDetalleAreas("3", "Puebla", "Santa Ana", "9", "ana", str_Conexion)
        F_UnaFila(InfoDetalleAreas.F_SET_UPDATE_Tbl_InfoDetalleAreas(str_ID, "5", "Cholula", "San Pedro", "10", "luis", "T", str_Conexion))
        F_Iguales(F_Fila(InfoDetalleAreas.F_GET_Tbl_InfoDetalleAreas(str_ID, "T", "T", "T", "T", "T", str_Conexion)), "ID_DetalleAreas", "5", "IDA_Origen", "Cholula", "IDA_PatronaDe", "San Pedro", "ID_FichaHistorica", "10", "Usuario", "luis", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_STS_Tbl_InfoDetalleAreas_Cambia_Status()
        Dim str_ID As String = InfoDetalleAreas.F_SET_INSERT_Tbl_InfoDetalleAreas("3", "Puebla", "Santa Ana", "9", "ana", str_Conexion)
        F_UnaFila(InfoDetalleAreas.F_SET_UPDATE_STS_Tbl_InfoDetalleAreas(str_ID, "luis", "2", str_Conexion))
        F_Iguales(F_Fila(InfoDetalleAreas.F_GET_Tbl_InfoDetalleAreas(str_ID, "T", "T", "T", "T", "2", str_Conexion)), "Usuario", "luis", "Status", "2")
    End Sub
#End Region

#Region "C_Tbl_Prospecto"
    Private ReadOnly Prospecto As New C_Tbl_Prospecto()

    ''' <summary>
    ''' Inserts a fixed prospect on the working server and returns the new key, so each test that
    ''' calls it gets a row of its own.
    ''' </summary>
    Private Function F_InsertaProspecto() As String
        Return Prospecto.F_SET_INSERT_Tbl_Prospecto("10", "Ana", "Lopez", "Diaz", "ana@correo.mx", "55", "12345678", "Ventas", "Nuevo", "Retail", "Tarjeta", "500", "ana", str_Conexion)
    End Function

    ''' <summary>
    ''' Passes twelve "T" filters and then the status, so str_Status chooses the last filter: "T"
    ''' for a fresh row, "2" after the status change.
    ''' </summary>
    Private Function F_LeeProspecto(ByVal str_ID As String, ByVal str_Status As String) As DataRow
        Return F_Fila(Prospecto.F_GET_Tbl_Prospecto(str_ID, "T", "T", "T", "T", "T", "T", "T", "T", "T", "T", "T", "T", str_Status, str_Conexion))
    End Function

    <Fact>
    Public Sub F_SET_INSERT_Tbl_Prospecto_Devuelve_Clave()
        Assert.Matches("^[1-9][0-9]*$", F_InsertaProspecto())
        ' The arguments are repeated here because F_InsertaProspecto always uses str_Conexion,
        ' while this call needs the connection string that F_LiberaConexion builds.
        F_LiberaConexion(str_ConexionFallida, Function(str_Cnn) Prospecto.F_SET_INSERT_Tbl_Prospecto("10", "Ana", "Lopez", "Diaz", "ana@correo.mx", "55", "12345678", "Ventas", "Nuevo", "Retail", "Tarjeta", "500", "ana", str_Cnn))
    End Sub

    <Fact>
    Public Sub F_GET_Tbl_Prospecto_Devuelve_Fila()
        Dim str_ID As String = F_InsertaProspecto()
        ' P_Costo must read back as "500": since every column goes through CStr, a decimal column
        ' holding 500.00 would print as "500.00" and fail.
        F_Iguales(F_LeeProspecto(str_ID, "T"), "ID_Prospecto", str_ID, "P_NumeroProspecto", "10", "P_Nombre", "Ana", "P_Paterno", "Lopez", "P_Materno", "Diaz", "P_Correo", "ana@correo.mx", "P_Lada", "55", "P_Numero", "12345678", "P_Area", "Ventas", "P_Tipo", "Nuevo", "P_Nicho", "Retail", "P_Pago", "Tarjeta", "P_Costo", "500", "Usuario", "ana", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_Tbl_Prospecto_Cambia_Fila()
        Dim str_ID As String = F_InsertaProspecto()
        ' Every one of the twelve data fields gets a new value, so the read after it confirms the
        ' update wrote each column rather than only some.
        F_UnaFila(Prospecto.F_SET_UPDATE_Tbl_Prospecto(str_ID, "11", "Bea", "Ruiz", "Paz", "bea@correo.mx", "33", "87654321", "Compras", "Cliente", "Mayoreo", "Efectivo", "700", "luis", "T", str_Conexion))
        F_Iguales(F_LeeProspecto(str_ID, "T"), "P_NumeroProspecto", "11", "P_Nombre", "Bea", "P_Paterno", "Ruiz", "P_Materno", "Paz", "P_Correo", "bea@correo.mx", "P_Lada", "33", "P_Numero", "87654321", "P_Area", "Compras", "P_Tipo", "Cliente", "P_Nicho", "Mayoreo", "P_Pago", "Efectivo", "P_Costo", "700", "Usuario", "luis", "Status", "1")
    End Sub

    <Fact>
    Public Sub F_SET_UPDATE_STS_Tbl_Prospecto_Cambia_Status()
        Dim str_ID As String = F_InsertaProspecto()
        ' As in every status test, setting "2" must answer with one changed row, the same shape as
        ' a full update's answer.
        F_UnaFila(Prospecto.F_SET_UPDATE_STS_Tbl_Prospecto(str_ID, "luis", "2", str_Conexion))
        F_Iguales(F_LeeProspecto(str_ID, "2"), "Usuario", "luis", "Status", "2")
    End Sub
#End Region

End Class
