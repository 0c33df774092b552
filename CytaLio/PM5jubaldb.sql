-- The library database's schema (PM5jubaldb.vdb5), run as one command text through the
-- database provider when the file does not exist yet. Column names are those the code uses:
-- Songs and ImportSongs carry one column for each parameter of dbConClass.addAllparams;
-- songImages keeps the column order of the AddSongImage procedure's INSERT.

CREATE TABLE Songs (
    SongID INTEGER PRIMARY KEY AUTOINCREMENT,
    Melody CHAR(50),
    SongKey NVARCHAR(10),
    Minor BIT,
    UseImage BIT,
    SongFile NTEXT,
    AudioPath NVARCHAR(260),
    Notes NVARCHAR(4000),
    FSize INT,
    ImgToPage INT,
    DefaultTitle NVARCHAR(200),
    Tempo INT,
    Measure INT,
    FirstLine NVARCHAR(200),
    Author NVARCHAR(200),
    CopyrightInfo NVARCHAR(500),
    LyricsFile NTEXT,
    keyFlat BIT,
    DefaultDisplay INT,
    SongType INT,
    CapoKey NVARCHAR(10),
    DisplayCapo BIT,
    TopicList NVARCHAR(500),
    Bibleref NTEXT,
    SBSong BIT,
    MaintDate DATETIME,
    songGUID NVARCHAR(50),
    publisherID INT,
    PMboxID INT,
    ChordSheet NTEXT,
    LyricsText NTEXT,
    CCLINumber NVARCHAR(50),
    [Language] INT,
    DisplayHorizontal BIT,
    ppsBoth SMALLINT,
    ppsChords SMALLINT,
    ppsMusic SMALLINT,
    musicKey NVARCHAR(10),
    songnumber NVARCHAR(50) NOT NULL DEFAULT '',
    disableprint BIT NOT NULL DEFAULT 0,
    disableupload BIT NOT NULL DEFAULT 0,
    CreateDate DATETIME
);

CREATE TABLE ImportSongs (
    SongID INTEGER PRIMARY KEY AUTOINCREMENT,
    Melody CHAR(50),
    SongKey NVARCHAR(10),
    Minor BIT,
    UseImage BIT,
    SongFile NTEXT,
    AudioPath NVARCHAR(260),
    Notes NVARCHAR(4000),
    FSize INT,
    ImgToPage INT,
    DefaultTitle NVARCHAR(200),
    Tempo INT,
    Measure INT,
    FirstLine NVARCHAR(200),
    Author NVARCHAR(200),
    CopyrightInfo NVARCHAR(500),
    LyricsFile NTEXT,
    keyFlat BIT,
    DefaultDisplay INT,
    SongType INT,
    CapoKey NVARCHAR(10),
    DisplayCapo BIT,
    TopicList NVARCHAR(500),
    Bibleref NTEXT,
    SBSong BIT,
    MaintDate DATETIME,
    songGUID NVARCHAR(50),
    publisherID INT,
    PMboxID INT,
    ChordSheet NTEXT,
    LyricsText NTEXT,
    CCLINumber NVARCHAR(50),
    [Language] INT,
    DisplayHorizontal BIT,
    ppsBoth SMALLINT,
    ppsChords SMALLINT,
    ppsMusic SMALLINT,
    musicKey NVARCHAR(10),
    songnumber NVARCHAR(50) NOT NULL DEFAULT '',
    disableprint BIT NOT NULL DEFAULT 0,
    disableupload BIT NOT NULL DEFAULT 0,
    CreateDate DATETIME
);

CREATE TABLE SongTitles (
    TitleID INTEGER PRIMARY KEY AUTOINCREMENT,
    SongID INT NOT NULL,
    Title NVARCHAR(200)
);

CREATE TABLE Author (
    AuthorID INTEGER PRIMARY KEY AUTOINCREMENT,
    Forename NVARCHAR(100),
    Surname NVARCHAR(100) NOT NULL
);

CREATE TABLE authorlink (
    AuthorID INT NOT NULL,
    SongID INT NOT NULL
);

CREATE TABLE songImages (
    SongID INT NOT NULL,
    ImgPath NVARCHAR(260),
    Posn SMALLINT,
    imgAnnot NVARCHAR(500),
    JumpMark NVARCHAR(50),
    JumpMarkType INT,
    musicKey NVARCHAR(10),
    PartID INT NOT NULL DEFAULT 0
);

CREATE TABLE SongUsage (
    UsageID INTEGER PRIMARY KEY AUTOINCREMENT,
    SongID INT NOT NULL,
    UsageDate DATETIME,
    UsageType INT,
    userID INT
);
