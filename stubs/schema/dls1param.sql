-- Stand-in for dls1param.mdb, the Jet database beside the DLS1 database, as SQLite.
-- Make it with: sqlite3 FILE < dls1param.sql

CREATE TABLE [Settings] (
    [Setting_ID] TEXT NOT NULL DEFAULT '',
    [Setting_Value] TEXT NOT NULL DEFAULT ''
);

CREATE TABLE [PayDates] (
    [PayDate] TEXT NOT NULL
);
