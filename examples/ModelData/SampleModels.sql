-- Sample models of two component types (valves and pumps) for a starter data folder:
--   sqlite3 <DataPath>/HyDrawData.mdb < examples/ModelData/SampleModels.sql
INSERT INTO Manufacturers (ManufacturerName) VALUES ('Hydrex'), ('Fluidco');
INSERT INTO ModelCodes (ModelCode, Description, ManufacturerID, ComponentTypeID, ApplicationID) VALUES
  ('DV-16-A', 'Directional valve NG16', 1, 1, 1), ('CV-10', 'Check valve NG10', 2, 1, 1),
  ('GP-12', 'Gear pump 12 cc', 1, 2, 1), ('AP-45', 'Axial piston pump 45 cc', 2, 2, 1);
INSERT INTO ModelProperties (ModelCodeID, PropertyName, Value) VALUES
  (1, 'Nominal Size', '16'), (1, 'Max Pressure', '315'), (1, 'Max Flow', '300'),
  (2, 'Nominal Size', '10'), (2, 'Max Pressure', '350'),
  (3, 'Displacement', '12'), (3, 'Max Pressure', '250'), (3, 'Speed', '1500'),
  (4, 'Displacement', '45'), (4, 'Max Pressure', '280');
