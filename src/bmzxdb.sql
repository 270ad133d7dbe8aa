-- Schema of bmzxdb.MDB, the program's database, as SQLite SQL (the Jet file is stood in for by an
-- SQLite file of the same name). The build makes the database with: sqlite3 bmzxdb.MDB < bmzxdb.sql
-- Declared types are ones Mono.Data.Sqlite maps to the .NET types the program expects:
-- TEXT -> String, INTEGER -> Int64, DOUBLE -> Double, BIT -> Boolean.

-- The registry of sign-up tables: 表名 is the physical table (bmb1, bmb2, ...), 报名表名 the name
-- shown, 当前 = 1 on the table in use.
CREATE TABLE bmtb (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    表名 TEXT,
    报名表名 TEXT,
    当前 INTEGER NOT NULL DEFAULT 0
);

-- Photo settings per sign-up table (tam). savezpset(1) inserts only tam, sw and sh; the defaults
-- are what readzpset(0) then puts into the controls, so no column may come back NULL: text '',
-- check boxes 0 (unchecked), combo indexes -1 (no choice) except zpgs 0 (.jpg), sizes 0 (unset).
CREATE TABLE setable (
    tam TEXT,
    mr TEXT NOT NULL DEFAULT '',
    mra INTEGER NOT NULL DEFAULT -1,
    mrb INTEGER NOT NULL DEFAULT -1,
    mrac BIT NOT NULL DEFAULT 0,
    mrbc BIT NOT NULL DEFAULT 0,
    zpma INTEGER NOT NULL DEFAULT -1,
    zpmb INTEGER NOT NULL DEFAULT -1,
    zpmc BIT NOT NULL DEFAULT 0,
    zpmqc BIT NOT NULL DEFAULT 0,
    zpmq TEXT NOT NULL DEFAULT '',
    zpgs INTEGER NOT NULL DEFAULT 0,
    sw DOUBLE NOT NULL DEFAULT 0,
    sh DOUBLE NOT NULL DEFAULT 0
);
