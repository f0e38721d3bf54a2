CREATE TABLE tblUser (
    noteUser nvarchar(50) NOT NULL PRIMARY KEY,
    notePwd nvarchar(100) NOT NULL,
    lastDB nchar(50) NULL
);

CREATE TABLE tblTipName (
    noteTipName nchar(50) NOT NULL PRIMARY KEY,
    noteUser nvarchar(50) NOT NULL
);

CREATE TABLE tblNote (
    noteSeq int NOT NULL PRIMARY KEY,
    noteTipName nchar(50) NOT NULL,
    noteGroup nchar(50) NOT NULL,
    noteTitle nchar(100) NOT NULL,
    noteFile image NULL
);
