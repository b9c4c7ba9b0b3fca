-- Seed of the cloud stand-in: one company whose trial has ended and one whose use is stopped (so no
-- login passes the licence check), the first one's devices (the PC srv is the parent PC of the
-- share stand-in; a device not yet registered has no PC name) and its two toll-site accounts.
CREATE TABLE IDTable (
    [No] INTEGER PRIMARY KEY AUTOINCREMENT,
    CompanyCode TEXT, CompanyName TEXT, TrialFg BIT, TrialDate DATETIME, Fg INTEGER DEFAULT 0);
CREATE TABLE Device (
    [No] INTEGER PRIMARY KEY AUTOINCREMENT,
    CloudID INTEGER, DeviceCode TEXT, PCName TEXT, LoginTime DATETIME, ReadTime DATETIME, Fg INTEGER DEFAULT 0);
CREATE TABLE Nexco (
    [No] INTEGER PRIMARY KEY AUTOINCREMENT,
    CloudID INTEGER, UserID TEXT, PassWord TEXT, Fg INTEGER DEFAULT 0);

INSERT INTO IDTable (CompanyCode, CompanyName, TrialFg, TrialDate) VALUES ('C0001', 'テスト運輸', 1, '2020-03-31 00:00:00');
INSERT INTO Device (CloudID, DeviceCode) VALUES (1, 'D0001');
INSERT INTO IDTable (CompanyCode, CompanyName, TrialFg, TrialDate, Fg) VALUES ('C0002', '停止運輸', 0, '2020-03-31 00:00:00', 1);
INSERT INTO Device (CloudID, DeviceCode, PCName) VALUES (1, 'D0002', 'srv');
INSERT INTO Device (CloudID, DeviceCode) VALUES (1, 'D0003');
INSERT INTO Nexco (CloudID, UserID, PassWord) VALUES (1, 'corp01', 'pass01');
INSERT INTO Nexco (CloudID, UserID, PassWord) VALUES (1, 'credit01', 'pass02');
