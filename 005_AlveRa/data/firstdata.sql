-- First data of a new database (one user to log in with, a team, lookups), read by the data server's stand-in after schema.sql.
INSERT INTO Teams (TeamId, TeamName, TeamCode, TeamManager) VALUES ('T1', 'Main', 'MAIN', 'Admin');
INSERT INTO Users (UserId, UserName, Password, ShortUser, Email, TeamId, UserStatus, Suspended, AllowMenuAccess, AllowExport, AllowDelete, AllowBulkEmail, SignaturesOnServer) VALUES ('U1', 'Admin', 'admin', 'Admin', 'admin@localhost', 'T1', 0, 0, 1, 1, 1, 1, 1);
INSERT INTO Services (ServiceId, ServiceName, ServiceType, SiteCode, ServiceProvider, ConnectionString, LogonName, Password, Description) VALUES ('S1', 'SMTP', 13, 'U1', 'Local', '127.0.0.1', '', '', 'Local mail server');
INSERT INTO Sectors (SectorId, Sector) VALUES ('SE1', 'Accountancy'), ('SE2', 'Engineering'), ('SE3', 'IT');
INSERT INTO Titles (TitleId, Title) VALUES ('TI1', 'Mr'), ('TI2', 'Mrs'), ('TI3', 'Ms'), ('TI4', 'Miss'), ('TI5', 'Dr');
INSERT INTO Countries (CountryId, Country) VALUES ('CO1', 'United Kingdom');
INSERT INTO Locations (LocationId, Location, Collation) VALUES ('L1', 'London', 0);
INSERT INTO Status (StatusId, StatusType, StatusValue) VALUES ('ST1', 1, 'Active'), ('ST2', 2, 'Available'), ('ST3', 2, 'Placed'), ('ST4', 3, 'Client'), ('ST5', 3, 'Prospect'), ('ST6', 4, 'Open'), ('ST7', 4, 'Filled'), ('ST8', 5, 'Arranged'), ('ST9', 6, 'British'), ('ST10', 7, 'Call back'), ('ST11', 10, 'Immediate');
INSERT INTO Types (TypeId, TypeIdentifier, TypeValue) VALUES ('TY1', 0, 'Permanent'), ('TY2', 0, 'Contract'), ('TY3', 0, 'Temporary'), ('TY4', 1, 'Client'), ('TY5', 4, 'Permanent'), ('TY6', 7, 'Website'), ('TY7', 8, 'GBP'), ('TY8', 11, 'Website');
