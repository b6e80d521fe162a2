-- Reference database TaltaNoKENNZ.accdb (bank codes with BIC, postal codes, dialling codes,
-- country codes), kept as text. The build (target KennzDatabase in CyviVan.vbproj) turns it with
-- sqlite3 into the SQLite file that stands in for the Jet database beside the exe.
-- Tables: Bank/Post/Tele + DE/AT/CH and ISO3166. TeleCH stays empty: the form offers no Swiss
-- dialling codes (it disables Schweiz for Tele and blocks editing TeleCH) but still reads TeleCH
-- when Schweiz was checked before Tele. Column order as frmAllg_Leitzahl reads it: ID, code,
-- (Bank,) Ort or Land, (BIC).
-- Bank codes as KontoFormat pads them: 8 digits DE, 5 digits AT and CH.

CREATE TABLE BankDE (ID INTEGER PRIMARY KEY, BLZ VARCHAR(8) NOT NULL, Bank VARCHAR(100), Ort VARCHAR(50), BIC VARCHAR(11));
CREATE TABLE BankAT (ID INTEGER PRIMARY KEY, BLZ VARCHAR(5) NOT NULL, Bank VARCHAR(100), Ort VARCHAR(50), BIC VARCHAR(11));
CREATE TABLE BankCH (ID INTEGER PRIMARY KEY, BLZ VARCHAR(5) NOT NULL, Bank VARCHAR(100), Ort VARCHAR(50), BIC VARCHAR(11));
CREATE TABLE PostDE (ID INTEGER PRIMARY KEY, PLZ VARCHAR(5) NOT NULL, Ort VARCHAR(50));
CREATE TABLE PostAT (ID INTEGER PRIMARY KEY, PLZ VARCHAR(4) NOT NULL, Ort VARCHAR(50));
CREATE TABLE PostCH (ID INTEGER PRIMARY KEY, PLZ VARCHAR(4) NOT NULL, Ort VARCHAR(50));
CREATE TABLE TeleDE (ID INTEGER PRIMARY KEY, TLZ VARCHAR(6) NOT NULL, Ort VARCHAR(50));
CREATE TABLE TeleAT (ID INTEGER PRIMARY KEY, TLZ VARCHAR(6) NOT NULL, Ort VARCHAR(50));
CREATE TABLE TeleCH (ID INTEGER PRIMARY KEY, TLZ VARCHAR(6) NOT NULL, Ort VARCHAR(50));
CREATE TABLE ISO3166 (ID INTEGER PRIMARY KEY, LCode VARCHAR(2) NOT NULL, Land VARCHAR(50));

INSERT INTO BankDE (BLZ, Bank, Ort, BIC) VALUES
 ('10000000', 'Deutsche Bundesbank', 'Berlin', 'MARKDEF1100'),
 ('10010010', 'Postbank', 'Berlin', 'PBNKDEFFXXX'),
 ('10050000', 'Berliner Sparkasse', 'Berlin', 'BELADEBEXXX'),
 ('20050550', 'Hamburger Sparkasse', 'Hamburg', 'HASPDEHHXXX'),
 ('37040044', 'Commerzbank', 'Köln', 'COBADEFFXXX'),
 ('37050198', 'Sparkasse KölnBonn', 'Köln', 'COLSDE33XXX'),
 ('50000000', 'Deutsche Bundesbank', 'Frankfurt am Main', 'MARKDEF1500'),
 ('50070010', 'Deutsche Bank', 'Frankfurt am Main', 'DEUTDEFFXXX'),
 ('70150000', 'Stadtsparkasse München', 'München', 'SSKMDEMMXXX');

INSERT INTO BankAT (BLZ, Bank, Ort, BIC) VALUES
 ('01000', 'Oesterreichische Nationalbank', 'Wien', 'NABAATWWXXX'),
 ('12000', 'UniCredit Bank Austria', 'Wien', 'BKAUATWWXXX'),
 ('14000', 'BAWAG P.S.K.', 'Wien', 'BAWAATWWXXX'),
 ('15000', 'Oberbank', 'Linz', 'OBKLAT2LXXX'),
 ('20111', 'Erste Bank der oesterreichischen Sparkassen', 'Wien', 'GIBAATWWXXX'),
 ('32000', 'Raiffeisenlandesbank Niederösterreich-Wien', 'Wien', 'RLNWATWWXXX');

INSERT INTO BankCH (BLZ, Bank, Ort, BIC) VALUES
 ('00700', 'Zürcher Kantonalbank', 'Zürich', 'ZKBKCHZZ80A'),
 ('00790', 'Berner Kantonalbank', 'Bern', 'KBBECH22XXX'),
 ('09000', 'PostFinance', 'Bern', 'POFICHBEXXX'),
 ('80808', 'Raiffeisen Schweiz', 'St. Gallen', 'RAIFCH22XXX');

INSERT INTO PostDE (PLZ, Ort) VALUES
 ('01067', 'Dresden'),
 ('10115', 'Berlin'),
 ('20095', 'Hamburg'),
 ('50667', 'Köln'),
 ('53111', 'Bonn'),
 ('60311', 'Frankfurt am Main'),
 ('80331', 'München');

INSERT INTO PostAT (PLZ, Ort) VALUES
 ('1010', 'Wien'),
 ('4020', 'Linz'),
 ('5020', 'Salzburg'),
 ('6020', 'Innsbruck'),
 ('8010', 'Graz'),
 ('9020', 'Klagenfurt am Wörthersee');

INSERT INTO PostCH (PLZ, Ort) VALUES
 ('1003', 'Lausanne'),
 ('1204', 'Genève'),
 ('3011', 'Bern'),
 ('4051', 'Basel'),
 ('6003', 'Luzern'),
 ('8001', 'Zürich');

INSERT INTO TeleDE (TLZ, Ort) VALUES
 ('030', 'Berlin'),
 ('040', 'Hamburg'),
 ('069', 'Frankfurt am Main'),
 ('089', 'München'),
 ('0221', 'Köln'),
 ('0228', 'Bonn'),
 ('0351', 'Dresden');

INSERT INTO TeleAT (TLZ, Ort) VALUES
 ('01', 'Wien'),
 ('0316', 'Graz'),
 ('0463', 'Klagenfurt am Wörthersee'),
 ('0512', 'Innsbruck'),
 ('0662', 'Salzburg'),
 ('0732', 'Linz');

INSERT INTO ISO3166 (LCode, Land) VALUES
 ('AT', 'Österreich'),
 ('BE', 'Belgien'),
 ('CH', 'Schweiz'),
 ('DE', 'Deutschland'),
 ('FR', 'Frankreich'),
 ('IT', 'Italien'),
 ('LI', 'Liechtenstein'),
 ('LU', 'Luxemburg'),
 ('NL', 'Niederlande');
