-- Stand-in for the ERP's SQL databases: the configuration database with its companies, and each
-- company's database with the tables that Form1 and the ERP stand-in (stubs/Optima) read.
-- Re-runnable: drops and creates all again. Load as a superuser: psql -f stubs/optima.sql
-- Years and dates are relative to the current date.
DROP DATABASE IF EXISTS cdn_konfiguracja WITH (FORCE);
DROP DATABASE IF EXISTS cdn_demo WITH (FORCE);
DROP DATABASE IF EXISTS cdn_produkcja WITH (FORCE);
DROP ROLE IF EXISTS jk_optima;
CREATE ROLE jk_optima LOGIN PASSWORD 'jk_optima';
CREATE DATABASE cdn_konfiguracja OWNER jk_optima;
CREATE DATABASE cdn_demo OWNER jk_optima;

\connect cdn_konfiguracja
SET ROLE jk_optima;
CREATE SCHEMA CDN;
CREATE TABLE CDN.Bazy (Baz_BazId serial PRIMARY KEY, Baz_Nazwa varchar(40) NOT NULL, Baz_NazwaBazy varchar(60) NOT NULL);
INSERT INTO CDN.Bazy (Baz_Nazwa, Baz_NazwaBazy) VALUES ('DEMO', 'cdn_demo'), ('PRODUKCJA', 'cdn_produkcja');

\connect cdn_demo
SET ROLE jk_optima;
CREATE SCHEMA CDN;
CREATE TABLE CDN.LimitNieobec (LNB_LnbId int PRIMARY KEY, LNB_Skrot varchar(20) NOT NULL, LNB_Nazwa varchar(100), LNB_Nieaktywny smallint);
CREATE TABLE CDN.TypNieobec (TNB_TnbId serial PRIMARY KEY, TNB_Nazwa varchar(100), TNB_LnbId int);
CREATE TABLE CDN.Pracownicy (PRA_PraId int PRIMARY KEY, PRA_Kod varchar(20), PRA_Imie varchar(40), PRA_Nazwisko varchar(60),
    PRA_ZatrudnionyOd date NOT NULL, PRA_ZatrudnionyDo date);
CREATE TABLE CDN.PracLimity (PLI_PliId serial PRIMARY KEY, PLI_PraId int NOT NULL, PLI_LnbId int NOT NULL, PLI_Rok int NOT NULL,
    PLI_Przeliczenia int NOT NULL DEFAULT 0);

INSERT INTO CDN.LimitNieobec VALUES
    (1, 'UW', 'Urlop wypoczynkowy', 0),
    (2, 'OP', 'Opieka nad dzieckiem', NULL),
    (3, 'ZW', 'Zwolnienie wycofane', 1),
    (4, 'UD''K', 'Urlop dodatkowy kombatanta', 0),
    (5, 'BT', 'Limit bez typu nieobecności', 0);
INSERT INTO CDN.TypNieobec (TNB_Nazwa, TNB_LnbId) VALUES
    ('Urlop wypoczynkowy', 1), ('Opieka nad dzieckiem', 2), ('Zwolnienie', 3), ('Urlop dodatkowy', 4);
INSERT INTO CDN.Pracownicy VALUES
    (1, 'P001', 'Jan', 'Kowalski', date '2015-03-01', NULL),
    (2, 'P002', 'Anna', 'Nowak', date_trunc('year', current_date)::date - 400, date_trunc('month', current_date)::date),
    (3, 'P003', 'Piotr', 'Zieliński', date '2018-01-01', date_trunc('month', current_date)::date - 1),
    (4, 'P004', 'Ewa', 'Wiśniewska', (date_trunc('month', current_date) + interval '1 month - 1 day')::date, NULL),
    (5, 'P005', 'Marek', 'Wójcik', (date_trunc('month', current_date) + interval '1 month')::date, NULL);
-- Every employee has an entry of every limit for this year and for last year.
INSERT INTO CDN.PracLimity (PLI_PraId, PLI_LnbId, PLI_Rok)
    SELECT PRA_PraId, LNB_LnbId, Rok FROM CDN.Pracownicy, CDN.LimitNieobec,
        (VALUES (extract(year FROM current_date)::int), (extract(year FROM current_date)::int - 1)) AS Lata (Rok);

-- The second company starts as a copy of the first, with a limit of its own.
\connect postgres
CREATE DATABASE cdn_produkcja OWNER jk_optima TEMPLATE cdn_demo;
\connect cdn_produkcja
SET ROLE jk_optima;
INSERT INTO CDN.LimitNieobec VALUES (6, 'SZ', 'Szkolenie', NULL);
INSERT INTO CDN.TypNieobec (TNB_Nazwa, TNB_LnbId) VALUES ('Szkolenie', 6);
INSERT INTO CDN.PracLimity (PLI_PraId, PLI_LnbId, PLI_Rok) SELECT PRA_PraId, 6, extract(year FROM current_date)::int FROM CDN.Pracownicy;
