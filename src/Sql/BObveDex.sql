-- BObveDex database for MariaDB: one table per data class and the four procedures that each
-- class calls. Every GET and UPDATE argument arrives as text; 'T' means "any row" in a GET and
-- "leave the column as it is" in an UPDATE.

-- ---------------------------------------------------------------------------------------------
-- Tbl_Areas
-- ---------------------------------------------------------------------------------------------
CREATE TABLE Tbl_Areas (
    ID_Areas      INT AUTO_INCREMENT PRIMARY KEY,
    Cve_Area      DECIMAL(18,0),
    A_Descripcion VARCHAR(50),
    Usuario       VARCHAR(20),
    Status        INT
);

DELIMITER //

CREATE PROCEDURE SP_GET_Tbl_Areas(IN pID_Areas VARCHAR(100), IN pCve_Area VARCHAR(100), IN pA_Descripcion VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    SELECT * FROM Tbl_Areas
     WHERE (pID_Areas = 'T' OR ID_Areas = pID_Areas)
       AND (pCve_Area = 'T' OR Cve_Area = pCve_Area)
       AND (pA_Descripcion = 'T' OR A_Descripcion = pA_Descripcion)
       AND (pStatus = 'T' OR Status = pStatus);
END //

CREATE PROCEDURE SP_SET_INSERT_Tbl_Areas(IN PIN_Cve_Area DECIMAL(18,0), IN PIN_A_Descripcion VARCHAR(50), IN PIN_Usuario VARCHAR(20), OUT POU_ID_Areas DECIMAL(18,0))
BEGIN
    INSERT INTO Tbl_Areas (Cve_Area, A_Descripcion, Usuario, Status)
    VALUES (PIN_Cve_Area, PIN_A_Descripcion, PIN_Usuario, 1);
    SET POU_ID_Areas = LAST_INSERT_ID();
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_Areas(IN pID_Areas VARCHAR(100), IN pCve_Area VARCHAR(100), IN pA_Descripcion VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_Areas
       SET Cve_Area      = IF(pCve_Area = 'T', Cve_Area, pCve_Area),
           A_Descripcion = IF(pA_Descripcion = 'T', A_Descripcion, pA_Descripcion),
           Usuario       = IF(pUsuario = 'T', Usuario, pUsuario),
           Status        = IF(pStatus = 'T', Status, pStatus)
     WHERE ID_Areas = pID_Areas;
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_Areas_STS(IN pID_Areas VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_Areas SET Status = pStatus, Usuario = pUsuario WHERE ID_Areas = pID_Areas;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Tbl_DetalleAreas
-- ---------------------------------------------------------------------------------------------
CREATE TABLE Tbl_DetalleAreas (
    ID_DetalleAreas INT AUTO_INCREMENT PRIMARY KEY,
    ID_Areas        DECIMAL(18,0),
    Cve_DetalleArea DECIMAL(18,0),
    DA_Descripcion  VARCHAR(50),
    Usuario         VARCHAR(20),
    Status          INT
);

DELIMITER //

CREATE PROCEDURE SP_GET_Tbl_DetalleAreas(IN pID_DetalleAreas VARCHAR(100), IN pID_Areas VARCHAR(100), IN pCve_DetalleArea VARCHAR(100), IN pDA_Descripcion VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    SELECT * FROM Tbl_DetalleAreas
     WHERE (pID_DetalleAreas = 'T' OR ID_DetalleAreas = pID_DetalleAreas)
       AND (pID_Areas = 'T' OR ID_Areas = pID_Areas)
       AND (pCve_DetalleArea = 'T' OR Cve_DetalleArea = pCve_DetalleArea)
       AND (pDA_Descripcion = 'T' OR DA_Descripcion = pDA_Descripcion)
       AND (pStatus = 'T' OR Status = pStatus);
END //

CREATE PROCEDURE SP_SET_INSERT_Tbl_DetalleAreas(IN PIN_ID_Areas DECIMAL(18,0), IN PIN_Cve_DetalleArea DECIMAL(18,0), IN PIN_DA_Descripcion VARCHAR(50), IN PIN_Usuario VARCHAR(20), OUT POU_ID_DetalleAreas DECIMAL(18,0))
BEGIN
    INSERT INTO Tbl_DetalleAreas (ID_Areas, Cve_DetalleArea, DA_Descripcion, Usuario, Status)
    VALUES (PIN_ID_Areas, PIN_Cve_DetalleArea, PIN_DA_Descripcion, PIN_Usuario, 1);
    SET POU_ID_DetalleAreas = LAST_INSERT_ID();
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_DetalleAreas(IN pID_DetalleAreas VARCHAR(100), IN pID_Areas VARCHAR(100), IN pCve_DetalleArea VARCHAR(100), IN pDA_Descripcion VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_DetalleAreas
       SET ID_Areas        = IF(pID_Areas = 'T', ID_Areas, pID_Areas),
           Cve_DetalleArea = IF(pCve_DetalleArea = 'T', Cve_DetalleArea, pCve_DetalleArea),
           DA_Descripcion  = IF(pDA_Descripcion = 'T', DA_Descripcion, pDA_Descripcion),
           Usuario         = IF(pUsuario = 'T', Usuario, pUsuario),
           Status          = IF(pStatus = 'T', Status, pStatus)
     WHERE ID_DetalleAreas = pID_DetalleAreas;
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_DetalleAreas_STS(IN pID_DetalleAreas VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_DetalleAreas SET Status = pStatus, Usuario = pUsuario WHERE ID_DetalleAreas = pID_DetalleAreas;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Tbl_ImagenesDetalleAreas
-- ---------------------------------------------------------------------------------------------
CREATE TABLE Tbl_ImagenesDetalleAreas (
    ID_ImagenesDetalleAreas INT AUTO_INCREMENT PRIMARY KEY,
    ID_DetalleAreas         DECIMAL(18,0),
    FDA_URLImagen           VARCHAR(100),
    Usuario                 VARCHAR(20),
    Status                  INT
);

DELIMITER //

CREATE PROCEDURE SP_GET_Tbl_ImagenesDetalleAreas(IN pID_ImagenesDetalleAreas VARCHAR(100), IN pID_DetalleAreas VARCHAR(100), IN pFDA_URLImagen VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    SELECT * FROM Tbl_ImagenesDetalleAreas
     WHERE (pID_ImagenesDetalleAreas = 'T' OR ID_ImagenesDetalleAreas = pID_ImagenesDetalleAreas)
       AND (pID_DetalleAreas = 'T' OR ID_DetalleAreas = pID_DetalleAreas)
       AND (pFDA_URLImagen = 'T' OR FDA_URLImagen = pFDA_URLImagen)
       AND (pStatus = 'T' OR Status = pStatus);
END //

CREATE PROCEDURE SP_SET_INSERT_Tbl_ImagenesDetalleAreas(IN PIN_ID_DetalleAreas DECIMAL(18,0), IN PIN_FDA_URLImagen VARCHAR(100), IN PIN_Usuario VARCHAR(20), OUT POU_ID_ImagenesDetalleAreas DECIMAL(18,0))
BEGIN
    INSERT INTO Tbl_ImagenesDetalleAreas (ID_DetalleAreas, FDA_URLImagen, Usuario, Status)
    VALUES (PIN_ID_DetalleAreas, PIN_FDA_URLImagen, PIN_Usuario, 1);
    SET POU_ID_ImagenesDetalleAreas = LAST_INSERT_ID();
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_ImagenesDetalleAreas(IN pID_ImagenesDetalleAreas VARCHAR(100), IN pID_DetalleAreas VARCHAR(100), IN pFDA_URLImagen VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_ImagenesDetalleAreas
       SET ID_DetalleAreas = IF(pID_DetalleAreas = 'T', ID_DetalleAreas, pID_DetalleAreas),
           FDA_URLImagen   = IF(pFDA_URLImagen = 'T', FDA_URLImagen, pFDA_URLImagen),
           Usuario         = IF(pUsuario = 'T', Usuario, pUsuario),
           Status          = IF(pStatus = 'T', Status, pStatus)
     WHERE ID_ImagenesDetalleAreas = pID_ImagenesDetalleAreas;
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_ImagenesDetalleAreas_STS(IN pID_ImagenesDetalleAreas VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_ImagenesDetalleAreas SET Status = pStatus, Usuario = pUsuario WHERE ID_ImagenesDetalleAreas = pID_ImagenesDetalleAreas;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Tbl_ImagenesHome
-- ---------------------------------------------------------------------------------------------
CREATE TABLE Tbl_ImagenesHome (
    ID_ImagenesHome INT AUTO_INCREMENT PRIMARY KEY,
    IH_URLImagen    VARCHAR(100),
    Usuario         VARCHAR(20),
    Status          INT
);

DELIMITER //

CREATE PROCEDURE SP_GET_Tbl_ImagenesHome(IN pID_ImagenesHome VARCHAR(100), IN pIH_URLImagen VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    SELECT * FROM Tbl_ImagenesHome
     WHERE (pID_ImagenesHome = 'T' OR ID_ImagenesHome = pID_ImagenesHome)
       AND (pIH_URLImagen = 'T' OR IH_URLImagen = pIH_URLImagen)
       AND (pStatus = 'T' OR Status = pStatus);
END //

CREATE PROCEDURE SP_SET_INSERT_Tbl_ImagenesHome(IN PIN_IH_URLImagen VARCHAR(100), IN PIN_Usuario VARCHAR(20), OUT POU_ID_ImagenesHome DECIMAL(18,0))
BEGIN
    INSERT INTO Tbl_ImagenesHome (IH_URLImagen, Usuario, Status)
    VALUES (PIN_IH_URLImagen, PIN_Usuario, 1);
    SET POU_ID_ImagenesHome = LAST_INSERT_ID();
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_ImagenesHome(IN pID_ImagenesHome VARCHAR(100), IN pIH_URLImagen VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_ImagenesHome
       SET IH_URLImagen = IF(pIH_URLImagen = 'T', IH_URLImagen, pIH_URLImagen),
           Usuario      = IF(pUsuario = 'T', Usuario, pUsuario),
           Status       = IF(pStatus = 'T', Status, pStatus)
     WHERE ID_ImagenesHome = pID_ImagenesHome;
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_ImagenesHome_STS(IN pID_ImagenesHome VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_ImagenesHome SET Status = pStatus, Usuario = pUsuario WHERE ID_ImagenesHome = pID_ImagenesHome;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Tbl_InfoDetalleAreas
-- ---------------------------------------------------------------------------------------------
CREATE TABLE Tbl_InfoDetalleAreas (
    ID_InfoDetalleAreas INT AUTO_INCREMENT PRIMARY KEY,
    ID_DetalleAreas     DECIMAL(18,0),
    IDA_Origen          VARCHAR(50),
    IDA_PatronaDe       VARCHAR(50),
    ID_FichaHistorica   DECIMAL(18,0),
    Usuario             VARCHAR(20),
    Status              INT
);

DELIMITER //

CREATE PROCEDURE SP_GET_Tbl_InfoDetalleAreas(IN pID_InfoDetalleAreas VARCHAR(100), IN pID_DetalleAreas VARCHAR(100), IN pIDA_Origen VARCHAR(100), IN pIDA_PatronaDe VARCHAR(100), IN pID_FichaHistorica VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    SELECT * FROM Tbl_InfoDetalleAreas
     WHERE (pID_InfoDetalleAreas = 'T' OR ID_InfoDetalleAreas = pID_InfoDetalleAreas)
       AND (pID_DetalleAreas = 'T' OR ID_DetalleAreas = pID_DetalleAreas)
       AND (pIDA_Origen = 'T' OR IDA_Origen = pIDA_Origen)
       AND (pIDA_PatronaDe = 'T' OR IDA_PatronaDe = pIDA_PatronaDe)
       AND (pID_FichaHistorica = 'T' OR ID_FichaHistorica = pID_FichaHistorica)
       AND (pStatus = 'T' OR Status = pStatus);
END //

CREATE PROCEDURE SP_SET_INSERT_Tbl_InfoDetalleAreas(IN PIN_ID_DetalleAreas DECIMAL(18,0), IN PIN_IDA_Origen VARCHAR(50), IN PIN_IDA_PatronaDe VARCHAR(50), IN PIN_ID_FichaHistorica DECIMAL(18,0), IN PIN_Usuario VARCHAR(20), OUT POU_ID_InfoDetalleAreas DECIMAL(18,0))
BEGIN
    INSERT INTO Tbl_InfoDetalleAreas (ID_DetalleAreas, IDA_Origen, IDA_PatronaDe, ID_FichaHistorica, Usuario, Status)
    VALUES (PIN_ID_DetalleAreas, PIN_IDA_Origen, PIN_IDA_PatronaDe, PIN_ID_FichaHistorica, PIN_Usuario, 1);
    SET POU_ID_InfoDetalleAreas = LAST_INSERT_ID();
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_InfoDetalleAreas(IN pID_InfoDetalleAreas VARCHAR(100), IN pID_DetalleAreas VARCHAR(100), IN pIDA_Origen VARCHAR(100), IN pIDA_PatronaDe VARCHAR(100), IN pID_FichaHistorica VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_InfoDetalleAreas
       SET ID_DetalleAreas   = IF(pID_DetalleAreas = 'T', ID_DetalleAreas, pID_DetalleAreas),
           IDA_Origen        = IF(pIDA_Origen = 'T', IDA_Origen, pIDA_Origen),
           IDA_PatronaDe     = IF(pIDA_PatronaDe = 'T', IDA_PatronaDe, pIDA_PatronaDe),
           ID_FichaHistorica = IF(pID_FichaHistorica = 'T', ID_FichaHistorica, pID_FichaHistorica),
           Usuario           = IF(pUsuario = 'T', Usuario, pUsuario),
           Status            = IF(pStatus = 'T', Status, pStatus)
     WHERE ID_InfoDetalleAreas = pID_InfoDetalleAreas;
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_InfoDetalleAreas_STS(IN pID_InfoDetalleAreas VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_InfoDetalleAreas SET Status = pStatus, Usuario = pUsuario WHERE ID_InfoDetalleAreas = pID_InfoDetalleAreas;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Tbl_Prospecto
-- ---------------------------------------------------------------------------------------------
CREATE TABLE Tbl_Prospecto (
    ID_Prospecto       INT AUTO_INCREMENT PRIMARY KEY,
    P_NumeroProspecto  DECIMAL(18,0),
    P_Nombre           VARCHAR(50),
    P_Paterno          VARCHAR(50),
    P_Materno          VARCHAR(50),
    P_Correo           VARCHAR(100),
    P_Lada             DECIMAL(18,0),
    P_Numero           DECIMAL(18,0),
    P_Area             VARCHAR(100),
    P_Tipo             VARCHAR(20),
    P_Nicho            VARCHAR(30),
    P_Pago             VARCHAR(20),
    P_Costo            DECIMAL(18,0),
    Usuario            VARCHAR(20),
    Status             INT
);

DELIMITER //

CREATE PROCEDURE SP_GET_Tbl_Prospecto(IN pID_Prospecto VARCHAR(100), IN pP_NumeroProspecto VARCHAR(100), IN pP_Nombre VARCHAR(100), IN pP_Paterno VARCHAR(100), IN pP_Materno VARCHAR(100), IN pP_Correo VARCHAR(100), IN pP_Lada VARCHAR(100), IN pP_Numero VARCHAR(100), IN pP_Area VARCHAR(100), IN pP_Tipo VARCHAR(100), IN pP_Nicho VARCHAR(100), IN pP_Pago VARCHAR(100), IN pP_Costo VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    SELECT * FROM Tbl_Prospecto
     WHERE (pID_Prospecto = 'T' OR ID_Prospecto = pID_Prospecto)
       AND (pP_NumeroProspecto = 'T' OR P_NumeroProspecto = pP_NumeroProspecto)
       AND (pP_Nombre = 'T' OR P_Nombre = pP_Nombre)
       AND (pP_Paterno = 'T' OR P_Paterno = pP_Paterno)
       AND (pP_Materno = 'T' OR P_Materno = pP_Materno)
       AND (pP_Correo = 'T' OR P_Correo = pP_Correo)
       AND (pP_Lada = 'T' OR P_Lada = pP_Lada)
       AND (pP_Numero = 'T' OR P_Numero = pP_Numero)
       AND (pP_Area = 'T' OR P_Area = pP_Area)
       AND (pP_Tipo = 'T' OR P_Tipo = pP_Tipo)
       AND (pP_Nicho = 'T' OR P_Nicho = pP_Nicho)
       AND (pP_Pago = 'T' OR P_Pago = pP_Pago)
       AND (pP_Costo = 'T' OR P_Costo = pP_Costo)
       AND (pStatus = 'T' OR Status = pStatus);
END //

CREATE PROCEDURE SP_SET_INSERT_Tbl_Prospecto(IN PIN_P_NumeroProspecto DECIMAL(18,0), IN PIN_P_Nombre VARCHAR(50), IN PIN_P_Paterno VARCHAR(50), IN PIN_P_Materno VARCHAR(50), IN PIN_P_Correo VARCHAR(100), IN PIN_P_Lada DECIMAL(18,0), IN PIN_P_Numero DECIMAL(18,0), IN PIN_P_Area VARCHAR(100), IN PIN_P_Tipo VARCHAR(20), IN PIN_P_Nicho VARCHAR(30), IN PIN_P_Pago VARCHAR(20), IN PIN_P_Costo DECIMAL(18,0), IN PIN_Usuario VARCHAR(20), OUT POU_ID_Prospecto DECIMAL(18,0))
BEGIN
    INSERT INTO Tbl_Prospecto (P_NumeroProspecto, P_Nombre, P_Paterno, P_Materno, P_Correo, P_Lada, P_Numero, P_Area, P_Tipo, P_Nicho, P_Pago, P_Costo, Usuario, Status)
    VALUES (PIN_P_NumeroProspecto, PIN_P_Nombre, PIN_P_Paterno, PIN_P_Materno, PIN_P_Correo, PIN_P_Lada, PIN_P_Numero, PIN_P_Area, PIN_P_Tipo, PIN_P_Nicho, PIN_P_Pago, PIN_P_Costo, PIN_Usuario, 1);
    SET POU_ID_Prospecto = LAST_INSERT_ID();
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_Prospecto(IN pID_Prospecto VARCHAR(100), IN pP_NumeroProspecto VARCHAR(100), IN pP_Nombre VARCHAR(100), IN pP_Paterno VARCHAR(100), IN pP_Materno VARCHAR(100), IN pP_Correo VARCHAR(100), IN pP_Lada VARCHAR(100), IN pP_Numero VARCHAR(100), IN pP_Area VARCHAR(100), IN pP_Tipo VARCHAR(100), IN pP_Nicho VARCHAR(100), IN pP_Pago VARCHAR(100), IN pP_Costo VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_Prospecto
       SET P_NumeroProspecto = IF(pP_NumeroProspecto = 'T', P_NumeroProspecto, pP_NumeroProspecto),
           P_Nombre          = IF(pP_Nombre = 'T', P_Nombre, pP_Nombre),
           P_Paterno         = IF(pP_Paterno = 'T', P_Paterno, pP_Paterno),
           P_Materno         = IF(pP_Materno = 'T', P_Materno, pP_Materno),
           P_Correo          = IF(pP_Correo = 'T', P_Correo, pP_Correo),
           P_Lada            = IF(pP_Lada = 'T', P_Lada, pP_Lada),
           P_Numero          = IF(pP_Numero = 'T', P_Numero, pP_Numero),
           P_Area            = IF(pP_Area = 'T', P_Area, pP_Area),
           P_Tipo            = IF(pP_Tipo = 'T', P_Tipo, pP_Tipo),
           P_Nicho           = IF(pP_Nicho = 'T', P_Nicho, pP_Nicho),
           P_Pago            = IF(pP_Pago = 'T', P_Pago, pP_Pago),
           P_Costo           = IF(pP_Costo = 'T', P_Costo, pP_Costo),
           Usuario           = IF(pUsuario = 'T', Usuario, pUsuario),
           Status            = IF(pStatus = 'T', Status, pStatus)
     WHERE ID_Prospecto = pID_Prospecto;
END //

CREATE PROCEDURE SP_SET_UPDATE_Tbl_Prospecto_STS(IN pID_Prospecto VARCHAR(100), IN pUsuario VARCHAR(100), IN pStatus VARCHAR(100))
BEGIN
    UPDATE Tbl_Prospecto SET Status = pStatus, Usuario = pUsuario WHERE ID_Prospecto = pID_Prospecto;
END //

DELIMITER ;
