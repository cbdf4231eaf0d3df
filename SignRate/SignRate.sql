-- SignRate local database: the tables that the program reads and writes, created when the database file is missing.
CREATE TABLE _ApplicationProperties (
    AdminUnitLicenseID   int,
    UploadStarted        bit,
    UploadKey            nvarchar(100)
);

CREATE TABLE RoadMaster (
    RoadID               int NOT NULL PRIMARY KEY,
    RoadNumber           int
);

CREATE TABLE Roadlog (
    RoadLogID            int NOT NULL PRIMARY KEY,
    RoadID               int,
    FromMilepost         numeric(6,3),
    ToMilepost           numeric(6,3),
    MaintenanceDistrict  int,
    JurisdictionTypeID   int
);

CREATE TABLE ReferencePointNode (
    ReferencePointNodeID int NOT NULL PRIMARY KEY,
    NodeName             nvarchar(100)
);

CREATE TABLE RoadReferencePointNode (
    ReferencePointNodeID int,
    RoadID               int,
    Milepost             numeric(6,3),
    RoadName             nvarchar(100),
    DirectionAhead       nvarchar(2),
    DirectionBack        nvarchar(2),
    Priority             int,
    X                    numeric(18,6),
    Y                    numeric(18,6),
    Z                    numeric(18,6),
    SpatialID            nvarchar(25)
);

CREATE TABLE SignLocation (
    SignLocationID       int,
    SignPostID           int,
    ReferencePointNodeID int
);

CREATE TABLE SignPosts (
    SignPostID                    int NOT NULL PRIMARY KEY,
    RoadID                        int,
    SignPostTypeID                int,
    Milepost                      numeric(6,3),
    NumberOfPosts                 int,
    SideOfRoad                    nvarchar(3),
    Offset                        numeric(9,2),
    PostLength                    int,
    SignPostTreatmentTypeID       int,
    ConditionPost                 tinyint,
    LastInspection                datetime,
    InspectionInterval            int,
    DateInstalled                 datetime,
    DateRemoved                   datetime,
    X                             numeric(18,6),
    Y                             numeric(18,6),
    Z                             numeric(18,6),
    SpatialID                     nvarchar(25),
    DistanceRequirement           nvarchar(20),
    Comment                       nvarchar(255),
    HistoricalRoadname            nvarchar(100),
    HistoricalLocation            nvarchar(100),

    UpdateSignPostTypeID          bit,
    UpdateMilepost                bit,
    UpdateNumberOfPosts           bit,
    UpdateSideOfRoad              bit,
    UpdateOffset                  bit,
    UpdatePostLength              bit,
    UpdateSignPostTreatmentTypeID bit,
    UpdateConditionPost           bit,
    UpdateLastInspection          bit,
    UpdateInspectionInterval      bit,
    UpdateDateInstalled           bit,
    UpdateX                       bit,
    UpdateY                       bit,
    UpdateZ                       bit,
    UpdateSpatialID               bit,
    UpdateDistanceRequirement     bit,
    UpdateComment                 bit,

    InsertFlag                    bit,
    UpdateFlag                    bit,
    DeleteFlag                    bit,

    syncInsertFinished            bit,
    syncUpdateFinished            bit,
    syncDeleteFinished            bit,
    syncInsertError               nvarchar(255),
    syncUpdateError               nvarchar(255),
    syncDeleteError               nvarchar(255)
);

CREATE TABLE SignPlates (
    SignPlateID                   int NOT NULL PRIMARY KEY,
    SignPostID                    int,
    SignPlateTypeID               int,
    SignColorTypeID               int,
    PlateMaterialTypeID           int,
    SheetingMaterialTypeID        int,
    SerialNumber                  nvarchar(25),
    MountPosition                 nvarchar(3),
    Height                        smallint,
    Orientation                   nvarchar(5),
    SignPlateBarCode              nvarchar(25),
    LegendDetail                  nvarchar(75),
    SignPlateSize                 nvarchar(20),
    ConditionPlate                tinyint,
    ConditionVisibility           tinyint,
    ConditionReflectivity         tinyint,
    ConditionOverall              tinyint,
    DateInstalled                 datetime,
    DateRemoved                   datetime,
    Comment                       nvarchar(255),
    Score1                        numeric(9,3),
    Score2                        numeric(9,3),
    Score3                        numeric(9,3),
    IsControlSign                 bit,
    HistoricalRoadName            nvarchar(100),
    HistoricalLocation            nvarchar(100),

    UpdateSignColorTypeID         bit,
    UpdatePlateMaterialTypeID     bit,
    UpdateSheetingMaterialTypeID  bit,
    UpdateSerialNumber            bit,
    UpdateMountPosition           bit,
    UpdateHeight                  bit,
    UpdateOrientation             bit,
    UpdateSignPlateBarCode        bit,
    UpdateLegendDetail            bit,
    UpdateSignPlateSize           bit,
    UpdateConditionPlate          bit,
    UpdateConditionVisibility     bit,
    UpdateConditionReflectivity   bit,
    UpdateConditionOverall        bit,
    UpdateDateInstalled           bit,
    UpdateComment                 bit,
    UpdateScore1                  bit,
    UpdateScore2                  bit,
    UpdateScore3                  bit,
    UpdateIsControlSign           bit,

    InsertFlag                    bit,
    UpdateFlag                    bit,
    DeleteFlag                    bit,

    syncInsertFinished            bit,
    syncUpdateFinished            bit,
    syncDeleteFinished            bit,
    syncInsertError               nvarchar(255),
    syncUpdateError               nvarchar(255),
    syncDeleteError               nvarchar(255)
);

CREATE TABLE Maintenance (
    MaintenanceID                         bigint NOT NULL PRIMARY KEY,
    MaintenanceActivityNumberID           int,
    MaintenanceActivityReasonTypeID       int,
    MaintenanceRequestDate                datetime,
    MaintenanceRequestByID                int,
    MaintenanceDate                       datetime,
    MaintenanceTime                       datetime,
    MaintenanceBy                         nvarchar(75),
    WorkOrder                             nvarchar(30),
    RequestComment                        nvarchar(200),
    ActivityComment                       nvarchar(200),
    Status                                tinyint,
    SignPlateID                           int,
    SignPostID                            int,

    InsertFlag                            bit,
    UpdateFlag                            bit,
    DeleteFlag                            bit,

    UpdateMaintenanceActivityNumberID     bit,
    UpdateMaintenanceActivityReasonTypeID bit,
    UpdateMaintenanceRequestDate          bit,
    UpdateMaintenanceRequestByID          bit,
    UpdateMaintenanceDate                 bit,
    UpdateMaintenanceTime                 bit,
    UpdateMaintenanceBy                   bit,
    UpdateWorkOrder                       bit,
    UpdateRequestComment                  bit,
    UpdateActivityComment                 bit,
    UpdateStatus                          bit,

    syncInsertFinished                    bit,
    syncUpdateFinished                    bit,
    syncDeleteFinished                    bit,
    syncInsertError                       nvarchar(255),
    syncUpdateError                       nvarchar(255),
    syncDeleteError                       nvarchar(255)
);

CREATE TABLE SignPostType (
    SignPostTypeID       int NOT NULL PRIMARY KEY,
    SignPostTypeCode     nvarchar(20),
    Description          nvarchar(100),
    InactiveDate         datetime,
    SortOrder            int
);

CREATE TABLE SignPostTreatmentType (
    SignPostTreatmentTypeID int NOT NULL PRIMARY KEY,
    Description          nvarchar(100),
    InactiveDate         datetime,
    SortOrder            int
);

CREATE TABLE SignPlateType (
    SignPlateTypeID      int NOT NULL PRIMARY KEY,
    SignCode             nvarchar(20),
    Legend               nvarchar(100),
    SignSizeTypeID       int,
    SignColorTypeID      int,
    PlateMaterialTypeID  int,
    SheetingMaterialTypeID int,
    InactiveDate         datetime,
    SortOrder            int
);

CREATE TABLE SignColorType (
    SignColorTypeID      int NOT NULL PRIMARY KEY,
    SignColorTypeCode    nvarchar(20),
    Description          nvarchar(100),
    InactiveDate         datetime,
    SortOrder            int
);

CREATE TABLE SignSizeType (
    SignSizeTypeID       int NOT NULL PRIMARY KEY,
    SignSizeTypeCode     nvarchar(20),
    Description          nvarchar(100),
    InactiveDate         datetime,
    SortOrder            int
);

CREATE TABLE PlateMaterialType (
    PlateMaterialTypeID  int NOT NULL PRIMARY KEY,
    Description          nvarchar(100),
    InactiveDate         datetime,
    SortOrder            int
);

CREATE TABLE SheetingMaterialType (
    SheetingMaterialTypeID int NOT NULL PRIMARY KEY,
    Description          nvarchar(100),
    ExpectedLife         int,
    InactiveDate         datetime,
    SortOrder            int
);

CREATE TABLE JurisdictionType (
    JurisdictionTypeID   int NOT NULL PRIMARY KEY,
    JurisdictionTypeCode nvarchar(20),
    Description          nvarchar(100)
);

CREATE TABLE StateBARSCodes (
    BARSCode             nvarchar(20),
    Description          nvarchar(100)
);

CREATE TABLE LocalBARSCodes (
    BARSCode             nvarchar(20),
    Description          nvarchar(100)
);

CREATE TABLE RequestByType (
    RequestByTypeID      int NOT NULL PRIMARY KEY,
    RequestByCode        nvarchar(20)
);

CREATE TABLE MaintenanceRequestBy (
    MaintenanceRequestByID int NOT NULL PRIMARY KEY,
    RequestByName        nvarchar(100),
    RequestByTypeID      int
);

CREATE TABLE MaintenanceActivityReasonType (
    MaintenanceActivityReasonTypeID   int NOT NULL PRIMARY KEY,
    MaintenanceActivityReasonTypeCode nvarchar(20),
    Description          nvarchar(100),
    InactiveDate         datetime,
    SortOrder            int
);

CREATE TABLE MaintenanceActivityNumbers (
    MaintenanceActivityNumberID int NOT NULL PRIMARY KEY,
    LocalActivityCode    nvarchar(20),
    Description          nvarchar(100),
    InstallFlag          bit,
    RemoveFlag           bit,
    InspectionFlag       bit,
    InactiveDate         datetime
);

CREATE TABLE ActivityNumbers_InventoryType (
    MaintenanceActivityNumberID int,
    InventoryCategoryTypeID     int
);
