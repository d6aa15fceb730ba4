CREATE TABLE SiteLocations (SiteID INTEGER PRIMARY KEY, SiteLocation TEXT NOT NULL);
CREATE TABLE HostTypes (HostTypeID INTEGER PRIMARY KEY, HostType TEXT NOT NULL);
CREATE TABLE OperatingSystems (OperatingSystemID INTEGER PRIMARY KEY, OperatingSystem TEXT NOT NULL, HostTypeID INTEGER NOT NULL);
CREATE TABLE Hosts (HostID INTEGER PRIMARY KEY, IsFolder BIT NOT NULL, SiteID INTEGER NOT NULL DEFAULT 0, HostName TEXT NOT NULL,
  Description TEXT, Tag TEXT, HostTypeID INTEGER, OperatingSystem TEXT, DatabaseServerType TEXT,
  PropagatePermissions BIT NOT NULL DEFAULT 0, HostsFilter BIT NOT NULL DEFAULT 0, HostNameMatch TEXT, TagMatch TEXT,
  HostTypeMatch TEXT, OperatingSystemMatch TEXT, DatabaseServerTypeMatch TEXT, Guide TEXT, TreePath TEXT);
CREATE TABLE HostPermissions (HostID INTEGER NOT NULL, UserID TEXT NOT NULL, Permissions TEXT NOT NULL);
CREATE TABLE TreeViewState (HostID INTEGER NOT NULL, ParentHostID INTEGER NOT NULL, Expanded BIT NOT NULL DEFAULT 0);

INSERT INTO HostTypes (HostTypeID, HostType) VALUES (1, 'Linux'), (2, 'Windows'), (3, 'Network Device');
INSERT INTO OperatingSystems (OperatingSystem, HostTypeID) VALUES
  ('Debian', 1), ('Red Hat Enterprise Linux', 1), ('Ubuntu', 1),
  ('Windows 11', 2), ('Windows Server 2022', 2),
  ('Cisco IOS', 3), ('Other', 1), ('Other', 2), ('Other', 3);
