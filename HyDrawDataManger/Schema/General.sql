-- General database: <DataPath>\HyDrawData.mdb
CREATE TABLE BasLibrary (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  LibraryName TEXT NOT NULL UNIQUE COLLATE NOCASE,
  DatabaseName TEXT NOT NULL,
  SymbolLibraryPath TEXT NOT NULL,
  IsUserData BIT NOT NULL DEFAULT 0,
  IsDefaultData BIT NOT NULL DEFAULT 0,
  IsSubSystem BIT NOT NULL DEFAULT 0,
  DataLibrary TEXT NOT NULL DEFAULT '',
  ParentLibraryID INT NOT NULL DEFAULT 0);
CREATE TABLE Applications (ApplicationID INT PRIMARY KEY, ApplicationName TEXT NOT NULL);
CREATE TABLE ComponentTypes (
  ComponentTypeID INTEGER PRIMARY KEY AUTOINCREMENT,
  ComponentType TEXT NOT NULL,
  ApplicationID INT NOT NULL DEFAULT 1,
  IsSubSystem BIT NOT NULL DEFAULT 0);
CREATE TABLE Manufacturers (ManufacturerID INTEGER PRIMARY KEY AUTOINCREMENT, ManufacturerName TEXT NOT NULL UNIQUE COLLATE NOCASE);
CREATE TABLE ModelCodes (
  ModelCodeID INTEGER PRIMARY KEY AUTOINCREMENT,
  ModelCode TEXT NOT NULL UNIQUE COLLATE NOCASE,
  Description TEXT NOT NULL DEFAULT '',
  ManufacturerID INT NOT NULL DEFAULT 0,
  ComponentTypeID INT NOT NULL DEFAULT 0,
  ApplicationID INT NOT NULL DEFAULT 1,
  IsSubSystem BIT NOT NULL DEFAULT 0);
CREATE TABLE ModelProperties (ModelCodeID INT NOT NULL, PropertyName TEXT NOT NULL, Value TEXT, PRIMARY KEY (ModelCodeID, PropertyName));
CREATE TABLE SymbolModelLinks (ModelCodeID INT NOT NULL, DrawingName TEXT NOT NULL COLLATE NOCASE, LibraryID INT NOT NULL, PRIMARY KEY (ModelCodeID, DrawingName, LibraryID));
CREATE TABLE Settings (Name TEXT PRIMARY KEY, Value TEXT);

INSERT INTO Applications VALUES (1, 'Hydraulic'), (2, 'Pneumatic'), (3, 'Electrical');
INSERT INTO ComponentTypes (ComponentTypeID, ComponentType, ApplicationID) VALUES (1, 'Valve', 1), (2, 'Pump', 1), (3, 'Cylinder', 1);
INSERT INTO ComponentTypes (ComponentTypeID, ComponentType, ApplicationID, IsSubSystem) VALUES (4, 'Power Unit', 1, 1);
INSERT INTO BasLibrary (LibraryName, DatabaseName, SymbolLibraryPath, IsDefaultData) VALUES ('Miscellaneous Symbols', 'Miscellaneous Symbols.mdb', 'Miscellaneous Symbols', 1);
INSERT INTO BasLibrary (LibraryName, DatabaseName, SymbolLibraryPath, IsSubSystem) VALUES ('SubSystems', 'SubsystemData.mdb', 'SubSystems', 1);
INSERT INTO Settings VALUES ('CurrentUnitType', '0'), ('DataMigrated', '1'), ('DataMigratedIn700', '1'), ('DataMigratedInCAD2018', '1');

-- The properties each component type's models carry; a model is not complete until its required ones have values.
CREATE TABLE ComponentTypeProperties (
  ComponentTypeID INT NOT NULL,
  PropertyName TEXT NOT NULL COLLATE NOCASE,
  IsRequired BIT NOT NULL DEFAULT 0,
  DisplayOrder INT NOT NULL DEFAULT 0,
  PRIMARY KEY (ComponentTypeID, PropertyName));
INSERT INTO ComponentTypeProperties VALUES (1, 'Nominal Size', 1, 1), (1, 'Max Pressure', 1, 2), (1, 'Max Flow', 0, 3),
  (2, 'Displacement', 1, 1), (2, 'Max Pressure', 1, 2), (2, 'Speed', 0, 3),
  (3, 'Bore', 1, 1), (3, 'Rod', 0, 2), (3, 'Stroke', 1, 3), (4, 'Tank Volume', 1, 1);
-- Units: the unit chosen for each category in each unit system (UnitType 0 = Metric, 1 = English),
-- and the units a category may be given.
CREATE TABLE UnitCategories (UnitCategory TEXT NOT NULL, UnitType INT NOT NULL, Unit TEXT NOT NULL, PRIMARY KEY (UnitCategory, UnitType));
CREATE TABLE Units (UnitCategory TEXT NOT NULL, UnitType INT NOT NULL, Unit TEXT NOT NULL, PRIMARY KEY (UnitCategory, UnitType, Unit));
INSERT INTO Units VALUES ('Pressure', 0, 'bar'), ('Pressure', 0, 'MPa'), ('Pressure', 0, 'kPa'), ('Pressure', 1, 'psi'), ('Pressure', 1, 'ksi'),
  ('Flow', 0, 'l/min'), ('Flow', 0, 'm3/h'), ('Flow', 1, 'gpm'), ('Flow', 1, 'cfm'),
  ('Length', 0, 'mm'), ('Length', 0, 'cm'), ('Length', 0, 'm'), ('Length', 1, 'in'), ('Length', 1, 'ft'),
  ('Force', 0, 'N'), ('Force', 0, 'kN'), ('Force', 1, 'lbf'), ('Force', 1, 'kip'),
  ('Temperature', 0, 'degC'), ('Temperature', 1, 'degF'),
  ('Volume', 0, 'l'), ('Volume', 0, 'cm3'), ('Volume', 1, 'gal'), ('Volume', 1, 'in3');
INSERT INTO UnitCategories VALUES ('Pressure', 0, 'bar'), ('Pressure', 1, 'psi'), ('Flow', 0, 'l/min'), ('Flow', 1, 'gpm'),
  ('Length', 0, 'mm'), ('Length', 1, 'in'), ('Force', 0, 'kN'), ('Force', 1, 'lbf'),
  ('Temperature', 0, 'degC'), ('Temperature', 1, 'degF'), ('Volume', 0, 'l'), ('Volume', 1, 'gal');
-- Connection lines: LineWeight is in the unit system of Settings' CurrentUnitType (mm for Metric,
-- inches for English). IsoLinePattern is the pattern a line takes when the data is updated to ISO
-- (1 solid, 2 dashed, 4 dash-dot); the ConnectionLinesISO setting records that update.
CREATE TABLE ConnectionLines (
  InternalName TEXT PRIMARY KEY,
  ConnectionType TEXT NOT NULL,
  Color TEXT NOT NULL,
  LinePattern TEXT NOT NULL,
  LineWeight REAL NOT NULL,
  ApplicationID INT NOT NULL,
  IsoLinePattern TEXT);
INSERT INTO ConnectionLines VALUES ('HydPressure', 'Pressure line', 'Black', '1', 0.5, 1, '1'), ('HydReturn', 'Return line', 'Blue', '1', 0.5, 1, '1'),
  ('HydPilot', 'Pilot line', 'Black', '2', 0.35, 1, '2'), ('HydDrain', 'Drain line', 'Black', '2', 0.35, 1, '2'),
  ('HydEnclosure', 'Enclosure line', 'Black', '4', 0.25, 1, '4'),
  ('PneSupply', 'Supply line', 'Black', '1', 0.5, 2, '1'), ('PnePilot', 'Pilot line', 'Black', '2', 0.35, 2, '2');
INSERT INTO Settings VALUES ('ConnectionLinesISO', '1');
