CREATE TABLE `plugin_ixrotix_gz_history_ae` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `companyId` VARCHAR(50) NULL, `computerId` INT(11) NULL, `endpointId` VARCHAR(50) NULL,
  `computerIp` VARCHAR(50) NULL, `computerName` VARCHAR(250) NULL, `computerFqdn` VARCHAR(250) NULL,
  `action` VARCHAR(50) NULL, `threatName` VARCHAR(250) NULL, `pid` VARCHAR(50) NULL,
  `exploitTechnique` VARCHAR(250) NULL, `parentPID` VARCHAR(50) NULL, `path` VARCHAR(1000) NULL,
  `parentPath` VARCHAR(1000) NULL, `cve` VARCHAR(250) NULL, `payload` TEXT NULL, `username` VARCHAR(250) NULL,
  `timestamp` DATETIME NULL,
  PRIMARY KEY (`id`), INDEX `computerId` (`computerId`), INDEX `endpointId` (`endpointId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
