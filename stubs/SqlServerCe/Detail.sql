-- Sample of the till's database (the tables that src/EDetaxe maps), for the SQL Server Compact
-- stand-in: sqlite3 Detail.sdf < Detail.sql. Amounts and quantities are REAL, so that a division
-- keeps its decimals.
CREATE TABLE Categorie (id INTEGER PRIMARY KEY, nom VARCHAR(50) NOT NULL);
CREATE TABLE SousCategorie (id INTEGER PRIMARY KEY, nom VARCHAR(50) NOT NULL, idCat INT NOT NULL REFERENCES Categorie);
CREATE TABLE Model (id INTEGER PRIMARY KEY, nom VARCHAR(50) NOT NULL, idSCat INT NOT NULL REFERENCES SousCategorie);
CREATE TABLE couleur (id INTEGER PRIMARY KEY, nom VARCHAR(25) NOT NULL);
CREATE TABLE Article (id INTEGER PRIMARY KEY, idModel INT NOT NULL REFERENCES Model, idCoul INT REFERENCES couleur);
CREATE TABLE Ticket (id INTEGER PRIMARY KEY, detaxe BIT NOT NULL, refDetaxe VARCHAR(50));
CREATE TABLE TicketLigne (id INTEGER PRIMARY KEY, idTicket INT NOT NULL REFERENCES Ticket, idArticle INT NOT NULL REFERENCES Article,
  pVente REAL NOT NULL, quantite REAL NOT NULL, TVA REAL NOT NULL);

INSERT INTO Categorie VALUES (1, 'Maroquinerie'), (2, 'Prêt-à-porter');
INSERT INTO SousCategorie VALUES (1, 'Sacs', 1), (2, 'Vestes', 2);
INSERT INTO Model VALUES (1, 'Sac cabas en cuir grainé grand format', 1), (2, 'Veste croisée', 2);
INSERT INTO couleur VALUES (1, 'Noir'), (2, 'Bleu marine');
INSERT INTO Article VALUES (1, 1, 1), (2, 2, 2);
-- Ticket 1: two lines, one of three articles. Ticket 2: no line. Both marked for refund.
INSERT INTO Ticket VALUES (1, 1, NULL), (2, 1, NULL);
INSERT INTO TicketLigne VALUES (1, 1, 1, 100.00, 3, 20), (2, 1, 2, 250.00, 1, 20);
