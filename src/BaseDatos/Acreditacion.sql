-- Esquema de la base de datos Acreditacion.mdb (tablas y consultas guardadas).
-- Las fechas se guardan como el texto que escribe el programa.

-- passuser guarda la clave como la deja General.HashClave; la del usuario admin es admin.
CREATE TABLE Usuarios (iduser INTEGER PRIMARY KEY AUTOINCREMENT, nomuser TEXT, passuser TEXT);
INSERT INTO Usuarios (nomuser, passuser) VALUES ('admin', '8Tf+QLcs1uLtXIcHea+iTQ==:3vUoX7VSNLIwg367dXGf4HMek1HAgunIFIXfzCz4ycA=');

-- Catalogos (Recibir Codigos los inserta por posicion: el orden de las columnas cuenta).
CREATE TABLE anno_periodo (anno INTEGER, Periodo INTEGER);
CREATE TABLE Categoria (Cod_Categoria TEXT PRIMARY KEY, Categoria TEXT, cat_prioridad INTEGER);
CREATE TABLE Macroproceso (Cod_Macroproceso TEXT PRIMARY KEY, Macroproceso TEXT, mac_prioridad INTEGER);
CREATE TABLE Estandar (Cod_Estandar TEXT PRIMARY KEY, Estandar TEXT, Cod_Macroproceso TEXT);
CREATE TABLE Tipo_Criterio (Cod_Tipo TEXT PRIMARY KEY, Tipo TEXT);
CREATE TABLE Criterio (Cod_Criterio TEXT PRIMARY KEY, Criterio TEXT, Leyenda TEXT, Cod_Estandar TEXT, Cod_Categoria TEXT, Cod_Tipo TEXT);
CREATE TABLE Departamento (Id_Dpto TEXT PRIMARY KEY, Nom_Dpto TEXT);
CREATE TABLE Provincia (Id_Prov TEXT PRIMARY KEY, Nom_Prov TEXT, Id_Dpto TEXT);
CREATE TABLE Distrito (Id_Dist TEXT PRIMARY KEY, Nom_Dist TEXT, Id_Prov TEXT);
CREATE TABLE Tipo_Institucion (id_Tipo_Inst INTEGER PRIMARY KEY, Institucion TEXT);
CREATE TABLE Disas (id_Disa TEXT PRIMARY KEY, Des_Disa TEXT);
CREATE TABLE Red (Id_Red TEXT PRIMARY KEY, Des_Red TEXT, Id_Disa TEXT);
CREATE TABLE MicroRed (Id_MRed TEXT PRIMARY KEY, Des_MRed TEXT, Id_Red TEXT);
CREATE TABLE Fase (id_Fase TEXT PRIMARY KEY, Fase TEXT);
CREATE TABLE Establecimiento (IdMinsa_Est TEXT PRIMARY KEY, Des_Est TEXT, IdDisa_Est TEXT, cod_est TEXT, Id_MRed TEXT, Id_Dist TEXT);
CREATE TABLE Establecimiento_Tipo (Id_Test TEXT PRIMARY KEY, Des_Test TEXT);
CREATE TABLE Criterio_Tipo_Estabablecimiento (Id_Test TEXT, Cod_Criterio TEXT);
CREATE TABLE Estado_Eval (Estado TEXT PRIMARY KEY);

-- Evaluaciones en digitacion.
CREATE TABLE Evaluacion_Criterio (Cod_Estable TEXT, Des_Est TEXT, Tipo_Est TEXT, Des_Test TEXT, Id_fase TEXT, Fase TEXT,
  Ano INTEGER, Periodo INTEGER, Datesave TEXT, FechaInic TEXT, FechaFin TEXT, Director TEXT, Elaboro TEXT,
  Id_Tipo_Inst INTEGER, Institucion TEXT, Id_Disa TEXT, Des_Disa TEXT, Id_Red TEXT, Des_Red TEXT, Id_Mred TEXT, Des_Mred TEXT,
  Id_Dpto TEXT, Nom_Dpto TEXT, Id_Prov TEXT, Nom_Prov TEXT, Id_Dist TEXT, Nom_Dist TEXT,
  Cod_Criterio TEXT, Criterio TEXT, Leyenda TEXT, Cod_Categoria TEXT, Categoria TEXT, Cod_Macroproceso TEXT, Macroproceso TEXT,
  Cod_Estandar TEXT, Estandar TEXT, Estado TEXT, Respuesta DOUBLE);

-- Evaluaciones finalizadas y sus resultados.
CREATE TABLE Rpta_Evaluacion_Criterio (datesave TEXT, FechaInic TEXT, FechaFin TEXT, Cod_Estable TEXT, Des_Est TEXT, Tipo_Est TEXT,
  Des_TEst TEXT, Id_fase TEXT, Fase TEXT, Ano INTEGER, Periodo INTEGER, Director TEXT, Elaboro TEXT, Estado TEXT, Enviado TEXT, Recibido TEXT,
  Cod_Criterio TEXT, Criterio TEXT, Leyenda TEXT, Respuesta DOUBLE, Cod_Categoria TEXT, Categoria TEXT, Cod_Macroproceso TEXT, Macroproceso TEXT,
  Cod_Estandar TEXT, Estandar TEXT, Id_Tipo_Inst INTEGER, Institucion TEXT, Id_Disa TEXT, Des_Disa TEXT, Id_Red TEXT, Des_Red TEXT,
  Id_MRed TEXT, Des_MRed TEXT, Id_Dpto TEXT, Nom_Dpto TEXT, Id_Prov TEXT, Nom_Prov TEXT, Id_Dist TEXT, Nom_Dist TEXT);
CREATE TABLE Rpta_Evaluacion_Categoria (Cod_Estable TEXT, Tipo_Est TEXT, Id_Fase TEXT, Ano INTEGER, Periodo INTEGER,
  Cod_Categoria TEXT, Categoria TEXT, Resultado DOUBLE, Porcentaje DOUBLE, Maximo DOUBLE);
CREATE TABLE Rpta_Evaluacion_Macroproceso (Cod_Estable TEXT, Tipo_Est TEXT, Id_Fase TEXT, Ano INTEGER, Periodo INTEGER,
  Cod_Macroproceso TEXT, Macroproceso TEXT, Resultado DOUBLE, Porcentaje DOUBLE);
CREATE TABLE Rpta_Evaluacion_Estandar (Cod_Estable TEXT, Tipo_Est TEXT, Id_Fase TEXT, Ano INTEGER, Periodo INTEGER,
  Cod_Estandar TEXT, Estandar TEXT, Resultado DOUBLE, Porcentaje DOUBLE);

-- Consultas guardadas.
CREATE VIEW Formato_Final AS
  SELECT T.Id_Test AS Id_tEst, C.Cod_Categoria, A.Categoria, M.Cod_Macroproceso, M.Macroproceso, S.Cod_Estandar, S.Estandar,
    C.Cod_Criterio, C.Criterio, C.Leyenda,
    CASE WHEN C.Cod_Tipo = 'E' THEN 'X' ELSE '' END AS E,
    CASE WHEN C.Cod_Tipo = 'P' THEN 'X' ELSE '' END AS P,
    CASE WHEN C.Cod_Tipo = 'R' THEN 'X' ELSE '' END AS R
  FROM Criterio_Tipo_Estabablecimiento AS T
    INNER JOIN Criterio AS C ON C.Cod_Criterio = T.Cod_Criterio
    INNER JOIN Categoria AS A ON A.Cod_Categoria = C.Cod_Categoria
    INNER JOIN Estandar AS S ON S.Cod_Estandar = C.Cod_Estandar
    INNER JOIN Macroproceso AS M ON M.Cod_Macroproceso = S.Cod_Macroproceso;

CREATE VIEW Localizacion_Est AS
  SELECT E.IdMinsa_Est, D.id_Disa AS Id_Disa, D.Des_Disa, R.Id_Red, R.Des_Red, MR.Id_MRed, MR.Des_MRed,
    DP.Id_Dpto, DP.Nom_Dpto, P.Id_Prov, P.Nom_Prov, DI.Id_Dist, DI.Nom_Dist
  FROM Establecimiento AS E
    INNER JOIN Disas AS D ON D.id_Disa = E.IdDisa_Est
    INNER JOIN MicroRed AS MR ON MR.Id_MRed = E.Id_MRed
    INNER JOIN Red AS R ON R.Id_Red = MR.Id_Red
    INNER JOIN Distrito AS DI ON DI.Id_Dist = E.Id_Dist
    INNER JOIN Provincia AS P ON P.Id_Prov = DI.Id_Prov
    INNER JOIN Departamento AS DP ON DP.Id_Dpto = P.Id_Dpto;

CREATE VIEW Rpta_Evaluaciones_Generadas AS
  SELECT DISTINCT C.datesave, C.Cod_Estable, C.Des_Est, C.Tipo_Est, C.Des_TEst, C.Id_fase AS id_Fase, C.Fase, C.Ano, C.Periodo,
    C.FechaInic, C.FechaFin, C.Director, C.Elaboro, C.Id_Tipo_Inst, C.Institucion
  FROM Rpta_Evaluacion_Criterio AS C
  WHERE C.Estado <> 'Finalizada' AND EXISTS (SELECT 1 FROM Rpta_Evaluacion_Categoria AS G
    WHERE G.Cod_Estable = C.Cod_Estable AND G.Tipo_Est = C.Tipo_Est AND G.Id_Fase = C.Id_fase AND G.Ano = C.Ano AND G.Periodo = C.Periodo);

CREATE VIEW ResultadosGenerales AS
  SELECT Cod_Estable, Tipo_Est, Id_Fase AS id_fase, Ano, Periodo, SUM(Resultado) AS Resultado,
    SUM(Resultado) * 100.0 / SUM(Maximo) AS Porcentaje
  FROM Rpta_Evaluacion_Categoria
  GROUP BY Cod_Estable, Tipo_Est, Id_Fase, Ano, Periodo;

CREATE VIEW Rpta_Categoria_Envio AS
  SELECT R.*, T.Id_Tipo_Inst FROM Rpta_Evaluacion_Categoria AS R INNER JOIN
    (SELECT DISTINCT Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo, Id_Tipo_Inst FROM Rpta_Evaluacion_Criterio) AS T
    ON T.Cod_Estable = R.Cod_Estable AND T.Tipo_Est = R.Tipo_Est AND T.Id_fase = R.Id_Fase AND T.Ano = R.Ano AND T.Periodo = R.Periodo;

CREATE VIEW Rpta_Macroproceso_Envio AS
  SELECT R.*, T.Id_Tipo_Inst FROM Rpta_Evaluacion_Macroproceso AS R INNER JOIN
    (SELECT DISTINCT Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo, Id_Tipo_Inst FROM Rpta_Evaluacion_Criterio) AS T
    ON T.Cod_Estable = R.Cod_Estable AND T.Tipo_Est = R.Tipo_Est AND T.Id_fase = R.Id_Fase AND T.Ano = R.Ano AND T.Periodo = R.Periodo;

CREATE VIEW Rpta_Estandar_Envio AS
  SELECT R.*, T.Id_Tipo_Inst FROM Rpta_Evaluacion_Estandar AS R INNER JOIN
    (SELECT DISTINCT Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo, Id_Tipo_Inst FROM Rpta_Evaluacion_Criterio) AS T
    ON T.Cod_Estable = R.Cod_Estable AND T.Tipo_Est = R.Tipo_Est AND T.Id_fase = R.Id_Fase AND T.Ano = R.Ano AND T.Periodo = R.Periodo;
