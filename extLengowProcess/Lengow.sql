-- The module's own tables, with the first values of its options.
CREATE TABLE MS_TicketCmdInfo (cmdId NVARCHAR(50) PRIMARY KEY, idTicket INTEGER NOT NULL, marketplace INTEGER NOT NULL, status INTEGER NOT NULL, statusStr NVARCHAR(50), idFlux NVARCHAR(50), tracking NVARCHAR(100));
CREATE TABLE MS_Matiere (id INTEGER PRIMARY KEY AUTOINCREMENT, matiere NVARCHAR(100));
CREATE TABLE MS_Model (idMod INTEGER PRIMARY KEY, idMatiere INTEGER NOT NULL, description NVARCHAR(250));
CREATE TABLE MS_Option (nom NVARCHAR(50) PRIMARY KEY, valeur NVARCHAR(500));
INSERT INTO MS_Option (nom, valeur) VALUES ('Delais', '24'), ('Soldes', 'False'), ('PromoTexte', ''),
  ('DateDebutPromo', '2026-01-01'), ('DateFinPromo', '2026-01-31'), ('DescCodePromo', ''), ('CodePromo', ''),
  ('ShopInfo', ''), ('Poids', '0'), ('SecuriteStock', '0'),
  ('Desc1', ''), ('Desc2', ''), ('Desc3', ''), ('Desc4', ''), ('Desc5', '');
