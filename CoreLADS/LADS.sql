-- The download queue's tables in LADS.mdb. The build makes the database from this file.
CREATE TABLE FileList (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    FileName TEXT,
    Filesize INTEGER,
    CreatedDate TEXT,
    Purpose TEXT,
    Downloaded BOOLEAN NOT NULL DEFAULT 0,
    Unpacked BOOLEAN NOT NULL DEFAULT 0,
    ErrorCount INTEGER NOT NULL DEFAULT 0
);

CREATE TABLE ErrorLog (
    FileID INTEGER,
    ErrorCount INTEGER,
    Message TEXT
);
