CREATE TABLE Scripts (
    ScriptID INTEGER IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ScriptName varchar(50) NOT NULL,
    Description varchar(200) NULL,
    AutoSave bit NOT NULL DEFAULT (0),
    OnErrorResumeNext bit NOT NULL DEFAULT (1),
    OptionExplicit bit NOT NULL DEFAULT (1),
    PrinterPath varchar(500) NULL,
    DrivePath varchar(500) NULL,
    CustomPath varchar(500) NULL,
    CombinedPath varchar(500) NULL,
    ScriptHeader text NULL,
    ScriptFooter text NULL,
    CustomScriptHeader text NULL,
    CustomScriptFooter text NULL
);

CREATE TABLE Criteria (
    CID INTEGER IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Data varchar(255) NOT NULL,
    Type int NOT NULL,
    Flag int NOT NULL DEFAULT (0),
    ScriptID INTEGER NOT NULL REFERENCES Scripts (ScriptID)
);

CREATE TABLE Printers (
    PrimaryKey uniqueidentifier NOT NULL DEFAULT (newid()) PRIMARY KEY,
    PrintServer varchar(255) NOT NULL,
    DefaultPrinter bit NOT NULL DEFAULT (0),
    LocalPrinter bit NOT NULL DEFAULT (0),
    CID INTEGER NOT NULL REFERENCES Criteria (CID)
);

CREATE TABLE MappedDrives (
    PrimaryKey uniqueidentifier NOT NULL DEFAULT (newid()) PRIMARY KEY,
    NetworkPath varchar(255) NOT NULL,
    Drive char(1) NOT NULL,
    CID INTEGER NOT NULL REFERENCES Criteria (CID),
    CONSTRAINT IX_MappedDrives UNIQUE (CID, Drive)
);

CREATE TABLE CustomFunctions (
    CodeID uniqueidentifier NOT NULL PRIMARY KEY,
    Description varchar(100) NOT NULL,
    Code text NULL,
    ScriptID int NULL
);

CREATE TABLE CustomScript (
    PrimaryKey uniqueidentifier NOT NULL DEFAULT (newid()) PRIMARY KEY,
    CID INTEGER NOT NULL REFERENCES Criteria (CID),
    CodeID uniqueidentifier NOT NULL REFERENCES CustomFunctions (CodeID)
);

CREATE TABLE Global (
    ID int NOT NULL PRIMARY KEY,
    GlobalHeader text NULL,
    GlobalFooter text NULL,
    GlobalCustomHeader text NULL,
    GlobalCustomFooter text NULL
);

CREATE TABLE Version (
    VersionID varchar(50) NOT NULL PRIMARY KEY
);

INSERT INTO Global (ID) VALUES (1);
INSERT INTO Version (VersionID) VALUES ('ScriptBuilder1');
