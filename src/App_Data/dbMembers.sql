-- dbMembers: the tables that the DAOs read and write. Dates are kept as the text the DAOs write.

CREATE TABLE [Addresses] (
  [AddressID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [Address1] TEXT,
  [Address2] TEXT,
  [Address3] TEXT,
  [City] TEXT,
  [Fax1] TEXT,
  [Fax2] TEXT,
  [Phone1] TEXT,
  [Phone2] TEXT,
  [PostalCode] TEXT,
  [RegionID] INTEGER
);

CREATE TABLE [Communities] (
  [CommunityID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [AddressID] INTEGER,
  [DateStamp] TEXT,
  [Description] TEXT,
  [Email] TEXT,
  [Established] TEXT,
  [Extension] INTEGER,
  [History] TEXT,
  [LogoURL] TEXT,
  [Mission] TEXT,
  [Motto] TEXT,
  [Name] TEXT,
  [ParentID] INTEGER,
  [Phone] TEXT,
  [Purpose] TEXT,
  [Recurrence] TEXT,
  [Scripture] TEXT,
  [WebURL] TEXT
);

CREATE TABLE [Countries] (
  [CountryID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [Code] TEXT,
  [IsActive] BIT,
  [Name] TEXT,
  [UPSCode] TEXT
);

CREATE TABLE [MemberCommunities] (
  [MemberCommunityID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [CommunityID] INTEGER,
  [IsLeader] BIT,
  [MemberID] INTEGER
);

CREATE TABLE [Members] (
  [MemberID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [AddressID] INTEGER,
  [Answer] TEXT,
  [Biography] TEXT,
  [BirthDate] TEXT,
  [Comment] TEXT,
  [DateStamp] TEXT,
  [Email] TEXT,
  [Extension] INTEGER,
  [IsActive] BIT,
  [IsApproved] BIT,
  [IsLocked] BIT,
  [LastLoginDate] TEXT,
  [Name] TEXT,
  [Notes] TEXT,
  [Number] TEXT,
  [Password] TEXT,
  [Phone] TEXT,
  [PictureURL] TEXT,
  [Question] TEXT,
  [Title] TEXT,
  [UserID] INTEGER
);

CREATE TABLE [Regions] (
  [RegionID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [Abbreviation] TEXT,
  [CountryID] INTEGER,
  [Name] TEXT
);

CREATE TABLE [Roles] (
  [RoleID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [CommunityID] INTEGER,
  [Description] TEXT,
  [Expiration] TEXT,
  [IsManager] BIT,
  [Name] TEXT,
  [StartDate] TEXT
);

CREATE TABLE [UserInRoles] (
  [UserInRoleID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [RoleID] INTEGER,
  [UserID] INTEGER
);

CREATE TABLE [Users] (
  [UserID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [DateStamp] TEXT,
  [Name] TEXT
);

CREATE TABLE [Visitors] (
  [VisitorID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [AddressID] INTEGER,
  [DateStamp] TEXT,
  [Email] TEXT,
  [IsActive] BIT,
  [Name] TEXT,
  [Number] TEXT
);
