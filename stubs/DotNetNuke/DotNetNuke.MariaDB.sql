-- Stand-in for DotNetNuke: the DNN core tables the stand-in library uses, with seed data.
-- MariaDB 10.11. Loaded after the module's schema into the same database; safe to run again
-- (tables are created only when missing; seeded rows are put back to their seeded values, other rows
-- are left alone).
--
-- Seeded users (no passwords; SignIn.aspx?user=<username> picks the current user):
--   1 host   SuperUser (in every role)
--   2 admin  Administrators, Registered Users
--   3 user1, 4 user2, 5 user3, 6 user4   Registered Users
-- The MightyLMS roles are not seeded: the module creates them (SysAdminDashboard's initializer).

SET NAMES utf8mb4;

CREATE TABLE IF NOT EXISTS Users (
  UserID        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Username      VARCHAR(100) NOT NULL,
  FirstName     VARCHAR(50)  NULL,
  LastName      VARCHAR(50)  NULL,
  DisplayName   VARCHAR(128) NULL,
  Email         VARCHAR(256) NULL,
  IsSuperUser   TINYINT(1)   NOT NULL DEFAULT 0,
  CreatedOnDate DATETIME     NULL,
  UNIQUE KEY UX_Users_Username (Username)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS Roles (
  RoleID          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PortalID        INT NOT NULL DEFAULT 0,
  RoleName        VARCHAR(50) NOT NULL,
  Description     VARCHAR(1000) NULL,
  RoleGroupID     INT NULL,
  IsPublic        TINYINT(1) NOT NULL DEFAULT 0,
  AutoAssignment  TINYINT(1) NOT NULL DEFAULT 0,
  Status          INT NOT NULL DEFAULT 1,
  CreatedByUserID INT NULL,
  CreatedOnDate   DATETIME NULL,
  UNIQUE KEY UX_Roles_Portal_Name (PortalID, RoleName)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS UserRoles (
  UserRoleID    INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserID        INT NOT NULL,
  RoleID        INT NOT NULL,
  EffectiveDate DATETIME NULL,
  ExpiryDate    DATETIME NULL,
  CreatedOnDate DATETIME NULL,
  UNIQUE KEY UX_UserRoles_User_Role (UserID, RoleID),
  KEY IX_UserRoles_Role (RoleID),
  CONSTRAINT FK_UserRoles_Users FOREIGN KEY (UserID) REFERENCES Users (UserID) ON DELETE CASCADE,
  CONSTRAINT FK_UserRoles_Roles FOREIGN KEY (RoleID) REFERENCES Roles (RoleID) ON DELETE CASCADE
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS UserProfile (
  ProfileID       INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserID          INT NOT NULL,
  PropertyName    VARCHAR(50) NOT NULL,
  PropertyValue   TEXT NULL,
  LastUpdatedDate DATETIME NULL,
  UNIQUE KEY UX_UserProfile_User_Name (UserID, PropertyName),
  CONSTRAINT FK_UserProfile_Users FOREIGN KEY (UserID) REFERENCES Users (UserID) ON DELETE CASCADE
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS TabModuleSettings (
  TabModuleID          INT NOT NULL,
  SettingName          VARCHAR(100) NOT NULL,
  SettingValue         TEXT NULL,
  LastModifiedByUserID INT NULL,
  LastModifiedOnDate   DATETIME NULL,
  PRIMARY KEY (TabModuleID, SettingName)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EventLog (
  LogEventID    INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  LogTypeID     INT NOT NULL,
  LogTypeName   VARCHAR(50) NULL,
  PortalID      INT NULL,
  UserID        INT NULL,
  PropertyName  TEXT NULL,
  PropertyValue MEDIUMTEXT NULL,
  ServerName    VARCHAR(100) NULL,
  RequestUrl    VARCHAR(2000) NULL,
  LogCreateDate DATETIME NOT NULL,
  KEY IX_EventLog_Date (LogCreateDate)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS HostSettings (
  SettingName  VARCHAR(50) NOT NULL PRIMARY KEY,
  SettingValue TEXT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS Lists (
  EntryID   INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ListName  VARCHAR(50)  NOT NULL,
  `Value`   VARCHAR(100) NOT NULL,
  `Text`    VARCHAR(150) NOT NULL,
  ParentKey VARCHAR(150) NOT NULL DEFAULT '',
  PortalID  INT NOT NULL DEFAULT -1,
  SortOrder INT NOT NULL DEFAULT 0,
  UNIQUE KEY UX_Lists_Entry (ListName, ParentKey, `Value`, PortalID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

INSERT INTO Users (UserID, Username, FirstName, LastName, DisplayName, Email, IsSuperUser, CreatedOnDate) VALUES
  (1, 'host',  'Host',  'Account', 'SuperUser Account', 'host@example.com',  1, NOW()),
  (2, 'admin', 'Admin', 'Account', 'Administrator Account', 'admin@example.com', 0, NOW()),
  (3, 'user1', 'Alice', 'Anders',  'Alice Anders', 'user1@example.com', 0, NOW()),
  (4, 'user2', 'Bob',   'Brown',   'Bob Brown',    'user2@example.com', 0, NOW()),
  (5, 'user3', 'Carol', 'Chen',    'Carol Chen',   'user3@example.com', 0, NOW()),
  (6, 'user4', 'Dan',   'Diaz',    'Dan Diaz',     'user4@example.com', 0, NOW())
ON DUPLICATE KEY UPDATE Username = VALUES(Username), FirstName = VALUES(FirstName), LastName = VALUES(LastName),
  DisplayName = VALUES(DisplayName), Email = VALUES(Email), IsSuperUser = VALUES(IsSuperUser);

INSERT INTO Roles (RoleID, PortalID, RoleName, Description, RoleGroupID, IsPublic, AutoAssignment, Status, CreatedOnDate) VALUES
  (1, 0, 'Administrators',   'Portal administrators', NULL, 0, 0, 1, NOW()),
  (2, 0, 'Registered Users', 'Registered users',      NULL, 0, 1, 1, NOW())
ON DUPLICATE KEY UPDATE RoleName = VALUES(RoleName), Description = VALUES(Description), Status = VALUES(Status);

INSERT INTO UserRoles (UserID, RoleID, EffectiveDate, ExpiryDate, CreatedOnDate) VALUES
  (2, 1, NULL, NULL, NOW()),
  (2, 2, NULL, NULL, NOW()),
  (3, 2, NULL, NULL, NOW()),
  (4, 2, NULL, NULL, NOW()),
  (5, 2, NULL, NULL, NOW()),
  (6, 2, NULL, NULL, NOW())
ON DUPLICATE KEY UPDATE EffectiveDate = NULL, ExpiryDate = NULL;

-- Read by the module's sendMailHelper (all four must exist). Mail.SendMail writes .eml files into
-- the appSetting MailPickupFolder and does not connect to this server.
INSERT INTO HostSettings (SettingName, SettingValue) VALUES
  ('SMTPServer', 'localhost'),
  ('SMTPAuthentication', '0'),
  ('SMTPUsername', ''),
  ('SMTPPassword', '')
ON DUPLICATE KEY UPDATE SettingValue = VALUES(SettingValue);

-- Countries, and regions keyed by their country as ParentKey 'Country.<code>'.
INSERT INTO Lists (ListName, `Value`, `Text`, ParentKey, PortalID, SortOrder) VALUES
  ('Country', 'US', 'United States', '', -1, 0),
  ('Country', 'CA', 'Canada', '', -1, 1),
  ('Country', 'GB', 'United Kingdom', '', -1, 2),
  ('Country', 'IE', 'Ireland', '', -1, 3),
  ('Country', 'AU', 'Australia', '', -1, 4),
  ('Country', 'MX', 'Mexico', '', -1, 5),
  ('Country', 'DE', 'Germany', '', -1, 6),
  ('Country', 'FR', 'France', '', -1, 7),
  ('Region', 'AL', 'Alabama', 'Country.US', -1, 0),
  ('Region', 'AK', 'Alaska', 'Country.US', -1, 1),
  ('Region', 'AZ', 'Arizona', 'Country.US', -1, 2),
  ('Region', 'AR', 'Arkansas', 'Country.US', -1, 3),
  ('Region', 'CA', 'California', 'Country.US', -1, 4),
  ('Region', 'CO', 'Colorado', 'Country.US', -1, 5),
  ('Region', 'CT', 'Connecticut', 'Country.US', -1, 6),
  ('Region', 'DE', 'Delaware', 'Country.US', -1, 7),
  ('Region', 'DC', 'District of Columbia', 'Country.US', -1, 8),
  ('Region', 'FL', 'Florida', 'Country.US', -1, 9),
  ('Region', 'GA', 'Georgia', 'Country.US', -1, 10),
  ('Region', 'HI', 'Hawaii', 'Country.US', -1, 11),
  ('Region', 'ID', 'Idaho', 'Country.US', -1, 12),
  ('Region', 'IL', 'Illinois', 'Country.US', -1, 13),
  ('Region', 'IN', 'Indiana', 'Country.US', -1, 14),
  ('Region', 'IA', 'Iowa', 'Country.US', -1, 15),
  ('Region', 'KS', 'Kansas', 'Country.US', -1, 16),
  ('Region', 'KY', 'Kentucky', 'Country.US', -1, 17),
  ('Region', 'LA', 'Louisiana', 'Country.US', -1, 18),
  ('Region', 'ME', 'Maine', 'Country.US', -1, 19),
  ('Region', 'MD', 'Maryland', 'Country.US', -1, 20),
  ('Region', 'MA', 'Massachusetts', 'Country.US', -1, 21),
  ('Region', 'MI', 'Michigan', 'Country.US', -1, 22),
  ('Region', 'MN', 'Minnesota', 'Country.US', -1, 23),
  ('Region', 'MS', 'Mississippi', 'Country.US', -1, 24),
  ('Region', 'MO', 'Missouri', 'Country.US', -1, 25),
  ('Region', 'MT', 'Montana', 'Country.US', -1, 26),
  ('Region', 'NE', 'Nebraska', 'Country.US', -1, 27),
  ('Region', 'NV', 'Nevada', 'Country.US', -1, 28),
  ('Region', 'NH', 'New Hampshire', 'Country.US', -1, 29),
  ('Region', 'NJ', 'New Jersey', 'Country.US', -1, 30),
  ('Region', 'NM', 'New Mexico', 'Country.US', -1, 31),
  ('Region', 'NY', 'New York', 'Country.US', -1, 32),
  ('Region', 'NC', 'North Carolina', 'Country.US', -1, 33),
  ('Region', 'ND', 'North Dakota', 'Country.US', -1, 34),
  ('Region', 'OH', 'Ohio', 'Country.US', -1, 35),
  ('Region', 'OK', 'Oklahoma', 'Country.US', -1, 36),
  ('Region', 'OR', 'Oregon', 'Country.US', -1, 37),
  ('Region', 'PA', 'Pennsylvania', 'Country.US', -1, 38),
  ('Region', 'RI', 'Rhode Island', 'Country.US', -1, 39),
  ('Region', 'SC', 'South Carolina', 'Country.US', -1, 40),
  ('Region', 'SD', 'South Dakota', 'Country.US', -1, 41),
  ('Region', 'TN', 'Tennessee', 'Country.US', -1, 42),
  ('Region', 'TX', 'Texas', 'Country.US', -1, 43),
  ('Region', 'UT', 'Utah', 'Country.US', -1, 44),
  ('Region', 'VT', 'Vermont', 'Country.US', -1, 45),
  ('Region', 'VA', 'Virginia', 'Country.US', -1, 46),
  ('Region', 'WA', 'Washington', 'Country.US', -1, 47),
  ('Region', 'WV', 'West Virginia', 'Country.US', -1, 48),
  ('Region', 'WI', 'Wisconsin', 'Country.US', -1, 49),
  ('Region', 'WY', 'Wyoming', 'Country.US', -1, 50),
  ('Region', 'AB', 'Alberta', 'Country.CA', -1, 0),
  ('Region', 'BC', 'British Columbia', 'Country.CA', -1, 1),
  ('Region', 'MB', 'Manitoba', 'Country.CA', -1, 2),
  ('Region', 'NB', 'New Brunswick', 'Country.CA', -1, 3),
  ('Region', 'NL', 'Newfoundland and Labrador', 'Country.CA', -1, 4),
  ('Region', 'NT', 'Northwest Territories', 'Country.CA', -1, 5),
  ('Region', 'NS', 'Nova Scotia', 'Country.CA', -1, 6),
  ('Region', 'NU', 'Nunavut', 'Country.CA', -1, 7),
  ('Region', 'ON', 'Ontario', 'Country.CA', -1, 8),
  ('Region', 'PE', 'Prince Edward Island', 'Country.CA', -1, 9),
  ('Region', 'QC', 'Quebec', 'Country.CA', -1, 10),
  ('Region', 'SK', 'Saskatchewan', 'Country.CA', -1, 11),
  ('Region', 'YT', 'Yukon', 'Country.CA', -1, 12)
ON DUPLICATE KEY UPDATE `Text` = VALUES(`Text`), SortOrder = VALUES(SortOrder);
