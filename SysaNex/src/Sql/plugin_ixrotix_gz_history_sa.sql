CREATE TABLE `plugin_ixrotix_gz_history_sa` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `companyId` VARCHAR(50) NULL, `computerId` INT(11) NULL, `endpointId` VARCHAR(50) NULL,
  `computerIp` VARCHAR(50) NULL, `computerName` VARCHAR(250) NULL,
  `detectionTime` DATETIME NULL, `threatType` VARCHAR(250) NULL, `eventGuid` VARCHAR(50) NULL,
  PRIMARY KEY (`id`), INDEX `computerId` (`computerId`), INDEX `endpointId` (`endpointId`), INDEX `eventGuid` (`eventGuid`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
