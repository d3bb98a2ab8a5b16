-- XPA's tables and views for MariaDB, spelled as the data layer's SQL spells them.
CREATE TABLE Usuaris (idUsuari varchar(10) PRIMARY KEY, Password varchar(69), Nom varchar(45), Cognom1 varchar(45), Cognom2 varchar(45));
CREATE TABLE Empleat (idUsuari varchar(10) PRIMARY KEY);
CREATE TABLE Client (idUsuari varchar(10) PRIMARY KEY, NumHabitacio int, Data date);
CREATE TABLE Servei (idServei int AUTO_INCREMENT PRIMARY KEY, Descripcio varchar(150));
CREATE TABLE Recurs (idRecurs int AUTO_INCREMENT PRIMARY KEY, Descripcio varchar(150), NumPlaces int);
CREATE TABLE Activitat (idActivitat int AUTO_INCREMENT PRIMARY KEY, Descripcio varchar(150), NumPlaces int, Data date, Hora time);
CREATE TABLE ReservaRecurs (Recurs int, Client varchar(10), Data date, Hora time);
CREATE TABLE ReservaActivitat (Activitat int, Client varchar(10), Places int);
CREATE TABLE PeticioServei (Servei int, Client varchar(10), Data date, Hora time);

-- Every booking of every guest; Codi is the id of the service, resource or activity that Tipus names.
CREATE VIEW ConsultesAgenda AS
  SELECT U.idUsuari, U.Nom, U.Cognom1, U.Cognom2, P.Servei AS Codi, 'Peticio' AS Tipus, S.Descripcio, P.Data, P.Hora
    FROM PeticioServei P JOIN Usuaris U ON U.idUsuari = P.Client JOIN Servei S ON S.idServei = P.Servei
  UNION ALL
  SELECT U.idUsuari, U.Nom, U.Cognom1, U.Cognom2, R.Recurs, 'Recurs', T.Descripcio, R.Data, R.Hora
    FROM ReservaRecurs R JOIN Usuaris U ON U.idUsuari = R.Client JOIN Recurs T ON T.idRecurs = R.Recurs
  UNION ALL
  SELECT U.idUsuari, U.Nom, U.Cognom1, U.Cognom2, R.Activitat, 'Activitat', A.Descripcio, A.Data, A.Hora
    FROM ReservaActivitat R JOIN Usuaris U ON U.idUsuari = R.Client JOIN Activitat A ON A.idActivitat = R.Activitat;

CREATE VIEW vClients AS
  SELECT U.idUsuari, U.Nom, U.Cognom1, U.Cognom2, C.NumHabitacio, C.Data
    FROM Client C JOIN Usuaris U ON U.idUsuari = C.idUsuari;

-- The first employee, to log in to the staff screens with; change the password once in. The password,
-- admin, is kept as TaulaUsuaris.resumPassword keeps every password: a salt and its PBKDF2 key.
INSERT INTO Usuaris (idUsuari, Password, Nom, Cognom1, Cognom2) VALUES ('admin', 'qZr36QPsIaNUhHLezHm/jg==:mzsdJrnJw4iNAsWeKroh/tRSokHU7FhkJs0V33kgVso=', 'Administrador', '', '');
INSERT INTO Empleat (idUsuari) VALUES ('admin');
