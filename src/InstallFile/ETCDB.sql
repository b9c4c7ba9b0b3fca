-- Schema of the local database ETCDB.mdb (the installed template, Common.INSTALL_FILE).
-- On Mono the build makes InstallFile/ETCDB.mdb from this file with sqlite3.
CREATE TABLE ETCData (
    [No] INTEGER PRIMARY KEY AUTOINCREMENT,
    VehicleNo TEXT,
    DriverName TEXT,
    CardNo TEXT,
    DepartDate TEXT,
    DepartTime TEXT,
    Departure TEXT,
    LandingDate TEXT,
    LandingTime TEXT,
    Landing TEXT,
    VehicleType INTEGER,
    ChargeOriginal REAL DEFAULT 0,
    ChargeDiscount REAL DEFAULT 0,
    ChargeToll REAL DEFAULT 0,
    Remarks TEXT,
    CertificateNo TEXT,
    NexcoID TEXT,
    NewRead BOOLEAN DEFAULT FALSE,
    DemandType INTEGER DEFAULT 0,
    PaymentType INTEGER DEFAULT 0,
    DepartDateTime DATETIME,
    LandingDateTime DATETIME,
    RequiredTime TEXT,
    ReadSyncFg BOOLEAN DEFAULT FALSE,
    IndicationTime TEXT,
    IndicationDistance TEXT,
    Fg INTEGER DEFAULT 0
);

CREATE TABLE Driver (
    [No] INTEGER PRIMARY KEY AUTOINCREMENT,
    DriverName TEXT,
    VehicleNo TEXT,
    CardNo TEXT,
    Fg INTEGER DEFAULT 0
);

CREATE TABLE VehicleType (
    [No] INTEGER PRIMARY KEY,
    VehicleName TEXT
);

INSERT INTO VehicleType VALUES (1, '普通車');
INSERT INTO VehicleType VALUES (2, '大型車');
INSERT INTO VehicleType VALUES (3, '特大車');
INSERT INTO VehicleType VALUES (4, '中型車');
INSERT INTO VehicleType VALUES (5, '軽自動車');
