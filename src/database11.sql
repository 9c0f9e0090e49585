-- The program's database, database11.mdb beside the program: the build makes it with sqlite3.
CREATE TABLE Contas (ID INTEGER PRIMARY KEY, banco_associado INTEGER, utilizador_principal INTEGER, nib VARCHAR(50) DEFAULT '', descrição VARCHAR(50), [password] VARCHAR(30) DEFAULT '');
CREATE TABLE Movimentos (ID INTEGER PRIMARY KEY, conta INTEGER, data DATETIME, descrição VARCHAR(80) DEFAULT '', tipo INTEGER, utilizador INTEGER, credito CURRENCY DEFAULT 0, debito CURRENCY DEFAULT 0, saldo CURRENCY DEFAULT 0, categoria VARCHAR(160));
CREATE TABLE Utilizadores (ID INTEGER PRIMARY KEY, conta INTEGER, login VARCHAR(10), nome VARCHAR(100));
CREATE TABLE Tipos (ID INTEGER PRIMARY KEY, conta INTEGER, nivel0 VARCHAR(50) DEFAULT '', nivel1 VARCHAR(50) DEFAULT '', nivel2 VARCHAR(50) DEFAULT '');
CREATE TABLE opcoes (bd VARCHAR(10), obs VARCHAR(50));
CREATE TABLE Importacoes (id INTEGER PRIMARY KEY, banco VARCHAR(50), data SMALLINT, descricao SMALLINT, receita SMALLINT, despesa SMALLINT, formato_data VARCHAR(20));
INSERT INTO opcoes (bd, obs) VALUES ('2.0.0', '');
-- Rows with conta = -1 are the templates that every new account copies.
INSERT INTO Tipos (conta, nivel0, nivel1, nivel2) VALUES (-1, 'Food', '', '');
INSERT INTO Tipos (conta, nivel0, nivel1, nivel2) VALUES (-1, 'Home', 'Rent', '');
INSERT INTO Tipos (conta, nivel0, nivel1, nivel2) VALUES (-1, 'Home', 'Bills', 'Electricity');
INSERT INTO Tipos (conta, nivel0, nivel1, nivel2) VALUES (-1, 'Home', 'Bills', 'Water');
INSERT INTO Tipos (conta, nivel0, nivel1, nivel2) VALUES (-1, 'Salary', '', '');
INSERT INTO Tipos (conta, nivel0, nivel1, nivel2) VALUES (-1, 'Transport', 'Fuel', '');
INSERT INTO Utilizadores (conta, login, nome) VALUES (-1, 'owner', 'Account owner');
-- The first row of Importacoes has no bank: it is the blank choice of the import wizard's bank list.
INSERT INTO Importacoes (banco) VALUES (NULL);
