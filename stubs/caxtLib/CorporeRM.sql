-- Stand-in for the RM ERP's SQL Server "CorporeRM" database, as SQLite: the parking invoices that
-- caxtLib.clConn reads (TMOV) and their export flag (TMOVCOMPL.EXP). Sample data only.
DROP TABLE IF EXISTS TMOV;
DROP TABLE IF EXISTS TMOVCOMPL;
CREATE TABLE TMOV (
    CODCOLIGADA INTEGER NOT NULL, IDMOV INTEGER NOT NULL, im TEXT NOT NULL, NumeroNota TEXT NOT NULL,
    DataEmissao DATETIME NOT NULL, NomeTomador TEXT NOT NULL, tipoDocTomador TEXT NOT NULL,
    documentoTomador TEXT NOT NULL, InscricaoEstadualTomador TEXT NOT NULL, logradouroTomador TEXT NOT NULL,
    numeroTomador TEXT NOT NULL, complementoTomador TEXT NOT NULL, bairroTomador TEXT NOT NULL,
    cidadeTomador TEXT NOT NULL, ufTomador TEXT NOT NULL, PAISTomador TEXT NOT NULL, emailTomador TEXT NOT NULL,
    CEPTomador TEXT NOT NULL, logradouroServico TEXT NOT NULL, numeroServico TEXT NOT NULL,
    complementoServico TEXT NOT NULL, bairroServico TEXT NOT NULL, cidadeServico TEXT NOT NULL,
    ufServico TEXT NOT NULL, issRetido TEXT NOT NULL, devidoNoLocal DECIMAL NOT NULL, observacao TEXT NOT NULL,
    INSS DECIMAL NOT NULL, IRPJ DECIMAL NOT NULL, CSLL DECIMAL NOT NULL, COFINS DECIMAL NOT NULL,
    PISPASEP DECIMAL NOT NULL, CEPServico TEXT NOT NULL, PAISServico TEXT NOT NULL, descricao TEXT NOT NULL,
    atividade TEXT NOT NULL, valor DECIMAL NOT NULL, aliquota DECIMAL NOT NULL, deducaoMaterial DECIMAL NOT NULL,
    descontoCondicional DECIMAL NOT NULL, valorDeducao DECIMAL NOT NULL, baseCalculo DECIMAL NOT NULL,
    valorTotalNota DECIMAL NOT NULL, tipoEnquadramento TEXT NOT NULL, tipoIss TEXT NOT NULL,
    PRIMARY KEY (CODCOLIGADA, IDMOV));
CREATE TABLE TMOVCOMPL (CODCOLIGADA INTEGER NOT NULL, IDMOV INTEGER NOT NULL, EXP INTEGER NOT NULL DEFAULT 0,
    PRIMARY KEY (CODCOLIGADA, IDMOV));
INSERT INTO TMOV VALUES
 (3, 101, '123456', '101', '2026-12-01', 'Transportes Alfa Ltda', 'CNPJ', '12.345.678/0001-90', 'ISENTO',
  'Rua das Flores', '100', 'Sala 2', 'Centro', 'Zennotia', 'SP', 'Brasil', 'financeiro@alfa.example', '01001000',
  'Avenida Central', '500', 'Estacionamento', 'Centro', 'Zennotia', 'SP', '2', 1, 'Mensalidade dezembro',
  0, 0, 0, 0, 0, '01002000', 'Brasil', 'Estacionamento rotativo', '7712', 250.00, 4, 0, 0, 0, 250.00, 250.00, '1', '1'),
 (3, 102, '123456', '102', '2026-12-02', 'Maria Souza', 'CPF', '123.456.789-09', '',
  'Rua Beta', '25', '', 'Jardim', 'Zennotia', 'SP', 'Brasil', 'maria@mail.example', '01003000',
  'Avenida Central', '500', 'Estacionamento', 'Centro', 'Zennotia', 'SP', '2', 1, '',
  0, 0, 0, 0, 0, '01002000', 'Brasil', 'Estacionamento avulso', '7712', 180.50, 4, 0, 0, 0, 180.50, 180.50, '1', '1'),
 (3, 103, '123456', '103', '2026-12-03', 'Comercial Gama S.A.', 'CNPJ', '98.765.432/0001-10', '123.456.789.110',
  'Rua Gama', '7', 'Bloco B', 'Industrial', 'Zennotia', 'SP', 'Brasil', 'contas@gama.example', '01004000',
  'Avenida Central', '500', 'Estacionamento', 'Centro', 'Zennotia', 'SP', '2', 1, 'Frota',
  0, 0, 0, 0, 0, '01002000', 'Brasil', 'Estacionamento de frota', '7712', 120.00, 2, 0, 0, 0, 120.00, 120.00, '1', '1'),
 (3, 100, '123456', '100', '2026-11-28', 'Transportes Alfa Ltda', 'CNPJ', '12.345.678/0001-90', 'ISENTO',
  'Rua das Flores', '100', 'Sala 2', 'Centro', 'Zennotia', 'SP', 'Brasil', 'financeiro@alfa.example', '01001000',
  'Avenida Central', '500', 'Estacionamento', 'Centro', 'Zennotia', 'SP', '2', 1, 'Mensalidade novembro',
  0, 0, 0, 0, 0, '01002000', 'Brasil', 'Estacionamento rotativo', '7712', 250.00, 4, 0, 0, 0, 250.00, 250.00, '1', '1');
INSERT INTO TMOVCOMPL VALUES (3, 100, 1), (3, 101, 0), (3, 102, 0), (3, 103, 0);
