-- Stand-in for the ERP's database (not to be had here): the ERP tables that ELBEREN reads, with
-- only the columns it reads, and a few sample rows to try the program with. MariaDB SQL.
CREATE TABLE Clientes (Codigo varchar(15) PRIMARY KEY, Nome varchar(80), Morada varchar(50), `Local` varchar(40),
  CdPostal varchar(8), NContrib varchar(20), eMail varchar(100), Telef varchar(20));
CREATE TABLE CLClie (Codigo varchar(15) PRIMARY KEY, CL01 varchar(100), CL02 varchar(100), CL03 varchar(100), CL04 varchar(100),
  CL05 varchar(100), CL06 varchar(100), CL07 varchar(100), CL08 varchar(100), CL09 varchar(100), CL10 varchar(100));
CREATE TABLE CodPost (Cod varchar(8) PRIMARY KEY, Descr varchar(50));
CREATE TABLE Artigos (Codigo varchar(15) PRIMARY KEY, Nome varchar(80), Abrev varchar(20), ArtouDes smallint, Inactivo smallint);
CREATE TABLE cBarras (Codigo varchar(30) PRIMARY KEY, Artigo varchar(15));
CREATE TABLE Fornec (Codigo varchar(15) PRIMARY KEY, Nome varchar(80), Inactivo smallint);
CREATE TABLE Armazens (Codigo varchar(6) PRIMARY KEY, Nome varchar(50));
CREATE TABLE ArtArm (Artigo varchar(15), Armazem varchar(6), Stock decimal(19,4), PRIMARY KEY (Artigo, Armazem));
CREATE TABLE Unid (Cod varchar(3) PRIMARY KEY, Descr varchar(30));
CREATE TABLE TercVDI (Ano int, TpDoc varchar(3), Serie varchar(10), NumDoc int, Nome varchar(80), Morada varchar(50),
  Localida varchar(40), CodPost varchar(8), PRIMARY KEY (Ano, TpDoc, Serie, NumDoc));
CREATE TABLE ParamApl (Empresa varchar(10), Nome varchar(80));
CREATE TABLE isi_sistema (Numero int PRIMARY KEY, VersaoCatalogo int);
CREATE TABLE isi_ELBEREN_ArquivoFicheiros (CodEntidade varchar(15), Ficheiro varchar(255));
-- the ERP SDK stand-in's commercial documents
CREATE TABLE isi_SDK_Documentos (TpDoc varchar(3), Serie varchar(10), Numero int, Setor varchar(3), Armazem varchar(6),
  Artigo varchar(15), Qtd decimal(19,4), PRIMARY KEY (TpDoc, Serie, Numero));
-- users, in the layout of cl_DataBaseUpdate.CriarTabelas; the password is as Geral.Base.Encripta leaves it
CREATE TABLE isi_Utilizadores (CodUtil varchar(10) NOT NULL PRIMARY KEY, Nome varchar(50), Password varchar(10), eMail varchar(50), CustoHora decimal(19,4));
CREATE TABLE isi_Utilizadores_EXT (CodUtil varchar(10) NOT NULL PRIMARY KEY, Nivel smallint);

INSERT INTO isi_sistema VALUES (69, 0);
INSERT INTO isi_Utilizadores VALUES ('admin', 'Administrador', 'hlvsy', '', 20);
INSERT INTO isi_Utilizadores_EXT VALUES ('admin', 2);
INSERT INTO ParamApl VALUES ('DEMO', 'Oficina Demonstração, Lda');
INSERT INTO CodPost VALUES ('1000-001', 'LISBOA'), ('4000-001', 'PORTO'), ('3000-001', 'COIMBRA');
INSERT INTO Clientes VALUES ('C001', 'Ana Sousa', 'Rua das Flores, 10', 'Lisboa', '1000-001', '123456789', 'ana@example.com', '210000001'),
  ('C002', 'Bruno Costa, Lda', 'Av. da Boavista, 200', 'Porto', '4000-001', '500000000', 'geral@example.com', '220000002'),
  ('CF', 'Consumidor Final', '', '', '', '', '', '');
INSERT INTO CLClie (Codigo, CL01, CL02) VALUES ('C001', 'ana.oficina@example.com', '910000001');
INSERT INTO Artigos VALUES ('MO', 'Mão de obra', 'M.O.', -1, 0), ('DESL', 'Deslocação', 'Desl.', -1, 0),
  ('FONTE500', 'Fonte de alimentação 500W', 'Fonte 500W', 0, 0), ('DISCO1T', 'Disco 1TB', 'Disco 1TB', 0, 0),
  ('CABO', 'Cabo de alimentação', 'Cabo', 0, 0);
INSERT INTO cBarras VALUES ('5600000000011', 'FONTE500'), ('5600000000028', 'DISCO1T');
INSERT INTO Fornec VALUES ('F001', 'Reparações Externas, Lda', 0), ('F002', 'Transportes Rápidos', 0);
INSERT INTO Armazens VALUES ('A1', 'Armazém Principal'), ('A2', 'Armazém Secundário');
INSERT INTO ArtArm VALUES ('FONTE500', 'A1', 5), ('DISCO1T', 'A1', 2), ('CABO', 'A1', 20), ('FONTE500', 'A2', 0);
INSERT INTO Unid VALUES ('UN', 'Unidade'), ('H', 'Hora'), ('M', 'Metro');
