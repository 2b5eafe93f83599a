-- Stand-in for the maker's helper library: tables the extra tracking writes to (see stubs/Zalnevel/ExtraTracking.vb).

-- One row per use of the extra posted by ExtraTracking.PostExtraTrackingRecord.
CREATE TABLE ExtraTrackingRecord (
    ExtraTrackingRecordID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    BAMID INT NOT NULL,
    ExtraType INT NOT NULL,
    SchoolID INT NOT NULL,
    UserName VARCHAR(255) NOT NULL DEFAULT '',
    Data1 VARCHAR(4000) NOT NULL DEFAULT '',
    Data2 VARCHAR(4000) NOT NULL DEFAULT '',
    ProgramVersion VARCHAR(50) NOT NULL DEFAULT '',
    PostedDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- One row per line logged by ExtraTracking.LogToZalnevel.
CREATE TABLE ZalnevelLog (
    ZalnevelLogID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Severity INT NOT NULL,
    EventID INT NOT NULL DEFAULT 0,
    AppLink INT NOT NULL,
    ZalneVelUserID INT NOT NULL,
    SchoolID INT NOT NULL,
    Message TEXT NOT NULL,
    LogDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);
