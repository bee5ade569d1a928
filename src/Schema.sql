CREATE TABLE WaConPrMaster (
    ColFirmNo TEXT,
    ColFirmName TEXT,
    ColPrCode TEXT,
    ColPrName TEXT,
    ColPrCity TEXT,
    ColPrArea TEXT,
    ColPrMobNo TEXT,
    ColIsAuth TEXT
);

CREATE TABLE WaConSent (
    ColDID TEXT,
    ColFirmNo TEXT,
    ColFirmName TEXT,
    ColPrMobNo TEXT,
    ColFilePath TEXT,
    ColIsUploaded TEXT,
    ColUploadDateTime TEXT,
    ColIsDownloaded TEXT
);
