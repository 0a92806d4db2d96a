CREATE TABLE `plugin_ixrotix_gz_history_hd` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `companyId` VARCHAR(50) NULL, `computerId` INT(11) NULL, `endpointId` VARCHAR(50) NULL,
  `computerIp` VARCHAR(50) NULL, `computerName` VARCHAR(250) NULL, `computerFqdn` VARCHAR(250) NULL,
  `malwareName` VARCHAR(250) NULL, `malwareType` VARCHAR(50) NULL, `attackType` VARCHAR(50) NULL,
  `fileless` VARCHAR(10) NULL, `filePath` VARCHAR(1000) NULL, `hash` VARCHAR(250) NULL, `commandLine` TEXT NULL,
  `processPath` VARCHAR(1000) NULL, `processPathCommandLine` TEXT NULL, `finalStatus` VARCHAR(50) NULL,
  `detectionLevel` VARCHAR(50) NULL, `detectionTime` DATETIME NULL, `userName` VARCHAR(250) NULL, `userSID` VARCHAR(250) NULL,
  PRIMARY KEY (`id`), INDEX `computerId` (`computerId`), INDEX `endpointId` (`endpointId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
