-- The site database views that SCCM Quick Lookup reads, as tables with only the columns it reads.
-- Text compares ignore case, as under SQL Server's default collation.
CREATE TABLE v_R_System (ResourceID INTEGER, Name0 TEXT COLLATE NOCASE, Netbios_Name0 TEXT COLLATE NOCASE,
    Operating_System_Name_and0 TEXT COLLATE NOCASE, Build01 TEXT COLLATE NOCASE, Client_Version0 TEXT COLLATE NOCASE);
CREATE TABLE v_R_User (ResourceID INTEGER, Name0 TEXT COLLATE NOCASE, User_Name0 TEXT COLLATE NOCASE,
    Unique_User_Name0 TEXT COLLATE NOCASE, Distinguished_Name0 TEXT COLLATE NOCASE);
CREATE TABLE v_UsersPrimaryMachines (UserResourceID INTEGER, MachineID INTEGER);
CREATE TABLE v_GS_PC_BIOS (ResourceID INTEGER, SerialNumber0 TEXT COLLATE NOCASE, SMBIOSBIOSVersion0 TEXT COLLATE NOCASE);
CREATE TABLE v_GS_COMPUTER_SYSTEM_PRODUCT (ResourceID INTEGER, Version0 TEXT COLLATE NOCASE);

INSERT INTO v_R_System VALUES
    (16777201, 'PC001', 'PC001', 'Microsoft Windows NT Workstation 10.0', '10.0.19045', '5.00.9106.1000'),
    (16777202, 'PC002', 'PC002', 'Microsoft Windows NT Workstation 10.0', '10.0.22631', '5.00.9106.1000'),
    (16777203, 'LT003', 'LT003', 'Microsoft Windows NT Workstation 10.0', '10.0.22631', '5.00.9122.1000'),
    (16777204, 'LT004', 'LT004', 'Microsoft Windows NT Workstation 10.0', '10.0.19045', '5.00.9088.1000'),
    (16777205, 'KIOSK05', 'KIOSK05', 'Microsoft Windows NT Workstation 10.0', '10.0.19045', '5.00.9106.1000');
INSERT INTO v_R_User VALUES
    (2063597601, 'CORP\jdoe (John Doe)', 'jdoe', 'CORP\jdoe', 'CN=John Doe,OU=Users,DC=corp,DC=example'),
    (2063597602, 'CORP\asmith (Anna Smith)', 'asmith', 'CORP\asmith', 'CN=Anna Smith,OU=Users,DC=corp,DC=example'),
    (2063597603, 'CORP\d''arcy (Dan D''Arcy)', 'd''arcy', 'CORP\d''arcy', 'CN=Dan D''Arcy,OU=Users,DC=corp,DC=example');
INSERT INTO v_UsersPrimaryMachines VALUES
    (2063597601, 16777201), (2063597601, 16777203), (2063597602, 16777202), (2063597603, 16777204);
INSERT INTO v_GS_PC_BIOS VALUES
    (16777201, 'CZC1234ABC', 'N01 Ver. 1.20'), (16777202, 'CZC5678DEF', 'N01 Ver. 1.31'),
    (16777203, '5CG9876XYZ', 'R92 Ver. 01.04.00'), (16777204, '5CG5432UVW', 'R92 Ver. 01.02.01'),
    (16777205, 'CZC0000KSK', 'N01 Ver. 1.20');
INSERT INTO v_GS_COMPUTER_SYSTEM_PRODUCT VALUES
    (16777201, 'HP EliteDesk 800 G6'), (16777202, 'HP EliteDesk 800 G8'), (16777203, 'HP EliteBook 840 G7'),
    (16777204, 'HP EliteBook 840 G5'), (16777205, 'HP ProDesk 400 G5');
