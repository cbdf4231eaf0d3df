-- What only the server keeps, beside the tables of the program's local schema: the users of each county (admin unit), the roads and maintenance districts of each county, and the upload batches with the ids they gave to the rows a client created.
CREATE TABLE Users (
    AdminUnitLicenseID   int NOT NULL,
    UserID               nvarchar(50) NOT NULL,
    Password             nvarchar(50) NOT NULL
);

CREATE TABLE CountyRoads (
    AdminUnitLicenseID   int NOT NULL,
    RoadID               int NOT NULL
);

CREATE TABLE MaintenanceDistricts (
    AdminUnitLicenseID   int NOT NULL,
    MaintenanceDistrict  int NOT NULL
);

CREATE TABLE ImportBatches (
    AdminUnitLicenseID   int NOT NULL,
    ImportNumber         nvarchar(100) NOT NULL
);

CREATE TABLE ImportedIDs (
    ImportNumber         nvarchar(100) NOT NULL,
    Entity               nvarchar(20) NOT NULL,
    ClientID             int NOT NULL,
    ServerID             int NOT NULL
);
