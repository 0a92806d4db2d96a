-- Stand-in seed of the RMM host's database: the admin user and the host's own "root" (the database agent's), two clients with locations, a few
-- Windows/macOS/Linux computers, the config row, the plug-in registry rows and the script-folder root.
INSERT INTO `users` (`UserID`, `Name`) VALUES (1, 'admin'), (2, 'root');
INSERT INTO `clients` (`ClientID`, `Name`) VALUES (1, 'Northwind Dental'), (2, 'Fabrikam Legal');
INSERT INTO `locations` (`LocationID`, `ClientID`, `Name`) VALUES
  (1, 1, 'Main Office'), (2, 1, 'Branch Clinic'), (3, 2, 'Head Office');
INSERT INTO `computers` (`ComputerID`, `ClientID`, `LocationID`, `Name`, `OS`, `MAC`, `LastContact`) VALUES
  (1, 1, 1, 'NW-FRONTDESK', 'Microsoft Windows 10 Pro x64', '00-15-5D-01-0A-01', NOW()),
  (2, 1, 1, 'NW-SRV01', 'Microsoft Windows Server 2019 Standard x64', '00-15-5D-01-0A-02', NOW() - INTERVAL 2 MINUTE),
  (3, 1, 2, 'NW-MACBOOK', 'macOS 13.4 Ventura', 'A4-83-E7-10-22-03', NOW() - INTERVAL 3 DAY),
  (4, 2, 3, 'FL-LAPTOP07', 'Microsoft Windows 11 Pro x64', '3C-52-82-6B-11-04', NOW() - INTERVAL 1 MINUTE),
  (5, 2, 3, 'FL-UBUNTU01', 'Linux Ubuntu 22.04.3 LTS', '52-54-00-3E-7A-05', NOW() - INTERVAL 1 HOUR);
INSERT INTO `inv_operatingsystem` (`ComputerID`, `Name`, `64bit`)
  SELECT `ComputerID`, `OS`, IF(`OS` LIKE '%x64%' OR `OS` NOT LIKE '%Windows%', 1, 0) FROM `computers`;
INSERT INTO `usersec` (`UserID`, `ClientID`, `ComputerID`)
  SELECT `UserID`, `ClientID`, 0 FROM `users`, `clients` UNION ALL SELECT `UserID`, `ClientID`, `ComputerID` FROM `users`, `computers`;
INSERT INTO `remotecommands` (`ID`, `Name`) VALUES (123, 'Script Command'), (1070, 'Plugin: install endpoint'),
  (1071, 'Plugin: uninstall endpoint'), (1072, 'Plugin: endpoint task'), (1073, 'Plugin: remove features'),
  (1074, 'Plugin: set features'), (1075, 'Plugin: endpoint details');
INSERT INTO `config` (`LocalLTShare`, `RedirHostName`) VALUES ('/tmp/ltshare', 'ltweb.rmm.example:8443');
INSERT INTO `plugins` (`Name`, `Guid`, `Version`, `Enable`, `AgentLoaded`, `IISLoaded`) VALUES
  ('SysaNex', '238f519e-6778-4b28-985b-b594efd8d11b', '1.0.0.0', 1, 1, 1),
  ('PelnoVik', 'ec4aaaca-4a4a-468f-87b4-9d033a499d5e', '1.0.0.0', 1, 1, 1);
INSERT INTO `scriptfolders` (`FolderID`, `ParentID`, `Name`, `GUID`) VALUES (1, 0, 'Vendors', '8261b97d-eb72-4d61-8a76-827c805f4d29');
