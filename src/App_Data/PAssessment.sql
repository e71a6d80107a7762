-- Schema and seed rows of the patient type to room category mapping screen (SQLite).
CREATE TABLE CostCenter (MH_CODE TEXT PRIMARY KEY, MHC_DESC TEXT NOT NULL);
CREATE TABLE PatientType (PT_CODE TEXT PRIMARY KEY, PT_DESC TEXT NOT NULL);
CREATE TABLE RoomCategory (RC_CODE TEXT PRIMARY KEY, RCC_DESC TEXT NOT NULL);
CREATE TABLE PatientRoomCategory (
    PT_CODE TEXT NOT NULL REFERENCES PatientType,
    RC_CODE TEXT NOT NULL REFERENCES RoomCategory,
    MH_CODE TEXT NOT NULL REFERENCES CostCenter,
    US_CODE TEXT NOT NULL
);

INSERT INTO CostCenter VALUES ('CC01', 'Main Hospital'), ('CC02', 'City Clinic'), ('CC03', 'North Wing');
INSERT INTO PatientType VALUES ('PT01', 'General'), ('PT02', 'Insured'), ('PT03', 'Corporate'), ('PT04', 'Staff');
INSERT INTO RoomCategory VALUES ('RC01', 'General Ward'), ('RC02', 'Semi Private'), ('RC03', 'Private Room'),
    ('RC04', 'Deluxe Suite'), ('RC05', 'Intensive Care');
INSERT INTO PatientRoomCategory VALUES ('PT01', 'RC01', 'CC02', 'U001'), ('PT01', 'RC02', 'CC02', 'U001'),
    ('PT01', 'RC03', 'CC02', 'U001');
