-- The site's database (SQLite). ./start creates App_Data/App.db from this file.
CREATE TABLE [ApplicationPhoto] (
    [ID] INTEGER PRIMARY KEY,
    [ApplicationID] INTEGER,
    [Name_AR] TEXT,
    [Name_EN] TEXT,
    [Sort] INTEGER,
    [Show] INTEGER CHECK ([Show] IN (0, 1))
);

CREATE TABLE [BookingClientsContacts] (
    [BookingClientID] INTEGER PRIMARY KEY,
    [BookingID] INTEGER,
    [ApplicationID] INTEGER,
    [CompanyID] INTEGER,
    [ClientName] TEXT,
    [ClientPhone] TEXT,
    [CliendAddress] TEXT,
    [CreateDate] DATETIME,
    [IsActive] INTEGER CHECK ([IsActive] IN (0, 1))
);

CREATE TABLE [CityDictionary] (
    [CityID] INTEGER NOT NULL,
    [LanguageID] INTEGER NOT NULL,
    [Name] TEXT,
    [Summary] TEXT,
    [Details] TEXT,
    [UserID_Add] INTEGER,
    [Date_Add] DATETIME,
    [UserID_Edit] INTEGER,
    [Date_Edit] DATETIME,
    PRIMARY KEY ([CityID], [LanguageID])
);

-- Permission bits: 1 add, 2 delete, 4 edit, 8 list, 16 view. User level -1 is the anonymous user.
CREATE TABLE [UserLevelPermissions] (
    [UserLevelID] INTEGER NOT NULL,
    [TableName] TEXT NOT NULL,
    [Permission] INTEGER NOT NULL,
    PRIMARY KEY ([UserLevelID], [TableName])
);

INSERT INTO [UserLevelPermissions] ([UserLevelID], [TableName], [Permission]) VALUES
    (-1, 'ApplicationPhoto', 31),
    (-1, 'BookingClientsContacts', 31),
    (-1, 'CityDictionary', 31);
