-- The host's tables that the module uses, with a small sample shop (store 48).
CREATE TABLE Categorie (id INTEGER PRIMARY KEY, nom NVARCHAR(50));
CREATE TABLE FournMag (id INTEGER PRIMARY KEY, type INTEGER NOT NULL, raison_sociale NVARCHAR(100));
CREATE TABLE Model (id INTEGER PRIMARY KEY, nom NVARCHAR(100), idCateg INTEGER NOT NULL, idSCateg INTEGER NOT NULL, idFourn INTEGER NOT NULL);
CREATE TABLE Couleur (id INTEGER PRIMARY KEY, nom NVARCHAR(50));
CREATE TABLE Taille (id INTEGER PRIMARY KEY, nom NVARCHAR(20));
CREATE TABLE Article (id INTEGER PRIMARY KEY, idModel INTEGER NOT NULL, idCouleur INTEGER NOT NULL, idTaille INTEGER NOT NULL, prixVente NUMERIC NOT NULL);
CREATE TABLE StockMag (idMag INTEGER NOT NULL, idArt INTEGER NOT NULL, quantite INTEGER NOT NULL, prixAchatMoy NUMERIC NOT NULL, PRIMARY KEY (idMag, idArt));
CREATE TABLE Caisse (id INTEGER PRIMARY KEY AUTOINCREMENT, idMag INTEGER NOT NULL, date DATETIME NOT NULL);
CREATE TABLE Ticket (id INTEGER PRIMARY KEY AUTOINCREMENT, idCaisse INTEGER NOT NULL, heure DATETIME NOT NULL, montant NUMERIC NOT NULL,
  idVendeur INTEGER NOT NULL, optionTicket INTEGER NOT NULL, idFidel INTEGER NOT NULL, nomClient NVARCHAR(100));
CREATE TABLE TicketLigne (id INTEGER PRIMARY KEY AUTOINCREMENT, idTicket INTEGER NOT NULL, idArticle INTEGER NOT NULL, quantite INTEGER NOT NULL,
  pAchat NUMERIC NOT NULL, pVente NUMERIC NOT NULL, remise NUMERIC NOT NULL, idAncienArticle INTEGER NOT NULL);
CREATE TABLE TicketReglement (id INTEGER PRIMARY KEY AUTOINCREMENT, idTicket INTEGER NOT NULL, idTypeRegl INTEGER NOT NULL, libelle NVARCHAR(50),
  montant NUMERIC NOT NULL, montantDevise NUMERIC NOT NULL);

INSERT INTO Categorie VALUES (0, ''), (1, 'Robes'), (2, 'Pulls'), (10, 'Eté'), (11, 'Hiver');
INSERT INTO FournMag VALUES (1, 1, 'Tissages du Nord'), (2, 1, 'Mailles et Cie'), (3, 2, 'Transports Martin');
INSERT INTO Model VALUES (1, 'Robe Lina', 1, 10, 1), (2, 'Robe Alba', 1, 10, 2), (3, 'Pull Nordique', 2, 11, 2), (99, 'Frais de port', 0, 0, 0);
INSERT INTO Couleur VALUES (0, ''), (1, 'Rouge'), (2, 'Bleu');
INSERT INTO Taille VALUES (0, ''), (1, 'S'), (2, 'M'), (3, 'L');
INSERT INTO Article VALUES (1001, 1, 1, 1, 49.9), (1002, 1, 1, 2, 49.9), (1003, 2, 2, 2, 59.9), (1004, 3, 2, 3, 79), (1005, 3, 1, 2, 79), (26759, 99, 0, 0, 0);
INSERT INTO StockMag VALUES (48, 1001, 5, 20), (48, 1002, 2, 20), (48, 1003, 1, 25), (48, 1004, 3, 30), (48, 1005, 0, 30), (12, 1001, 7, 20);
