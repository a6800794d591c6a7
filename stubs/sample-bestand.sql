-- A small sample Bestand for the SQLite stand-in of the Access engine (stubs/OleDb):
-- sqlite3 sample.accdb < stubs/sample-bestand.sql
-- Only the tables and columns that the export reads; Stichtag 31.12.2024.
CREATE TABLE Syspar (Code TEXT PRIMARY KEY, Wert TEXT);
INSERT INTO Syspar VALUES ('Release', '150'), ('Stichtag', '31.12.2024'), ('AnzTeilwertZeilen', '5');

CREATE TABLE RechengrundlagenAllgemein (id INTEGER PRIMARY KEY, Stichtag DATETIME, RUFaktor DOUBLE, rente45DJ BIT);
INSERT INTO RechengrundlagenAllgemein VALUES (1, '2024-12-31 00:00:00', 2, 0);

CREATE TABLE Mandant (id INTEGER PRIMARY KEY, MandantName TEXT, Mitglied TEXT, OrgEinheit TEXT);
INSERT INTO Mandant VALUES
    (1, 'Gemeinde Süderstadt', 'Süderstadt', 'Hauptverwaltung'),
    (2, 'Stadtwerke Nordhafen GmbH', 'Nordhafen', 'Werke'),
    (3, 'Zweckverband Westtal', 'Westtal', NULL);

CREATE TABLE Person (id INTEGER PRIMARY KEY, persnr TEXT, personengruppe TEXT, gebdat DATETIME, renteab DOUBLE, mid INTEGER);
INSERT INTO Person VALUES
    (1, '1001', 'Aktive(r)', '1959-01-01 00:00:00', 67, 1),
    (2, '1002', 'ehem. Aktive(r)', '1975-06-01 00:00:00', 67, 1),
    (3, '2001', 'Rentner(in)', '1950-03-15 00:00:00', 65, 2),
    (4, '2002', 'Witwe(r)', '1948-05-20 00:00:00', 65, 2),
    (5, '3001', 'Aktive(r)', '1980-07-01 00:00:00', 67, 3);

CREATE TABLE PersErg (id INTEGER PRIMARY KEY, persid INTEGER, ergstichtag DATETIME, ergrenteab DOUBLE, ergRichttafel TEXT);
INSERT INTO PersErg VALUES
    (1, 1, '2024-12-31 00:00:00', 67, 'Heubeck2018G'),
    (2, 2, '2024-12-31 00:00:00', 67, 'Heubeck2018G'),
    (3, 3, '2024-12-31 00:00:00', 65, 'Heubeck2005G'),
    (4, 4, '2024-12-31 00:00:00', 65, 'Heubeck2005G'),
    (5, 5, '2024-12-31 00:00:00', 67, 'Heubeck2018G');

CREATE TABLE PersTW (id INTEGER PRIMARY KEY, persid INTEGER, bwg DOUBLE, twg DOUBLE, stichtag DATETIME, alteramst DOUBLE);
INSERT INTO PersTW (persid, bwg, twg, stichtag, alteramst) VALUES
    (1, 50000, 48000, '2024-12-31 00:00:00', 65),
    (1, 52000, 50000, '2025-12-31 00:00:00', 66),
    (1, 150000, 0, '2026-12-31 00:00:00', 67),
    (2, 20000, 0, '2025-12-31 00:00:00', 50),
    (2, 21000, 0, '2026-12-31 00:00:00', 51),
    (3, 90000, 0, '2025-12-31 00:00:00', 75),
    (3, 88000, 0, '2026-12-31 00:00:00', 76),
    (4, 40000, 0, '2025-12-31 00:00:00', 77),
    (4, 39000, 0, '2026-12-31 00:00:00', 78),
    (5, 10000, 12000, '2025-12-31 00:00:00', 45),
    (5, 11000, 0, '2026-12-31 00:00:00', 46),
    (5, 30000, 0, '2046-12-31 00:00:00', 66);
