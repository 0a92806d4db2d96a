CREATE TABLE `plugin_ixrotix_gz_history_nad` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `companyId` VARCHAR(50) NULL, `computerId` INT(11) NULL, `endpointId` VARCHAR(50) NULL,
  `computerIp` VARCHAR(50) NULL, `computerName` VARCHAR(250) NULL, `computerFqdn` VARCHAR(250) NULL,
  `actionTaken` VARCHAR(50) NULL, `detectionName` VARCHAR(250) NULL, `detectionAttackTechnique` VARCHAR(250) NULL,
  `sourceIp` VARCHAR(50) NULL, `victimIp` VARCHAR(50) NULL, `localPort` VARCHAR(10) NULL, `timestamp` DATETIME NULL,
  PRIMARY KEY (`id`), INDEX `computerId` (`computerId`), INDEX `endpointId` (`endpointId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
