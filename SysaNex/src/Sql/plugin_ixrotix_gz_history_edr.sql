CREATE TABLE `plugin_ixrotix_gz_history_edr` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `companyId` VARCHAR(50) NULL, `computerId` INT(11) NULL, `endpointId` VARCHAR(50) NULL,
  `computerIp` VARCHAR(50) NULL, `computerName` VARCHAR(250) NULL, `computerFqdn` VARCHAR(250) NULL,
  `incidentId` VARCHAR(50) NULL, `attackEntry` VARCHAR(250) NULL, `detectionName` VARCHAR(250) NULL,
  `attackTypes` TEXT NULL, `severity` VARCHAR(50) NULL, `severityScore` INT NULL, `mainAction` VARCHAR(50) NULL,
  `fileName` VARCHAR(250) NULL, `filePath` VARCHAR(1000) NULL, `fileHashMD5` VARCHAR(50) NULL,
  `fileHashSHA256` VARCHAR(100) NULL, `url` TEXT NULL, `port` INT NULL, `protocol` VARCHAR(50) NULL,
  `sourceIp` VARCHAR(50) NULL, `processPID` VARCHAR(1000) NULL, `processPath` VARCHAR(1000) NULL,
  `processCommandLine` TEXT NULL, `parentProcessPath` VARCHAR(1000) NULL, `parentProcessPID` INT NULL,
  `attCkId` TEXT NULL, `userName` VARCHAR(250) NULL, `userSID` VARCHAR(250) NULL, `timestamp` DATETIME NULL,
  PRIMARY KEY (`id`), INDEX `computerId` (`computerId`), INDEX `endpointId` (`endpointId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
