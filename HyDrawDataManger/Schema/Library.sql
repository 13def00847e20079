-- A library's menu database: <SymbolLibraryPath>\<LibraryName>\MenuData\<DatabaseName>.
-- The same schema serves Templates\SymbolLibraryTemplate.mdb and <SubSystems>\MenuData\SubsystemData.mdb.
CREATE TABLE MenuData (
  NodeID INTEGER PRIMARY KEY AUTOINCREMENT,
  NodeName TEXT NOT NULL,
  ParentID INT NOT NULL DEFAULT 0,
  IsStackable BIT NOT NULL DEFAULT 0,
  SortOrder INT NOT NULL DEFAULT 0,
  FolderID TEXT DEFAULT (lower(hex(randomblob(16)))));
CREATE TABLE GN_PAGEDATA (
  DrawingName TEXT NOT NULL PRIMARY KEY COLLATE NOCASE,
  NodeID INT NOT NULL,
  Path TEXT NOT NULL DEFAULT '',
  ApplicationID INT NOT NULL DEFAULT 1,
  ComponentTypeID INT NOT NULL DEFAULT 0,
  IsStackable BIT NOT NULL DEFAULT 0,
  DateCreated DATETIME NOT NULL,
  DateModified DATETIME NOT NULL,
  DisplayOrder INT,
  ModifiedBy TEXT,
  VESTModified DATETIME);
CREATE TABLE LastUpdateInfo (Name TEXT PRIMARY KEY, LastUpdate DATETIME);
CREATE TABLE Settings (Name TEXT PRIMARY KEY, Value TEXT);
INSERT INTO Settings VALUES ('CurrentUnitType', '0');
