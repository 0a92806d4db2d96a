CREATE TABLE `plugin_ixrotix_gz_history_rw` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `companyId` VARCHAR(50) NULL, `computerId` INT(11) NULL, `endpointId` VARCHAR(50) NULL,
  `computerIp` VARCHAR(50) NULL, `computerName` VARCHAR(250) NULL, `computerFqdn` VARCHAR(250) NULL,
  `attackType` VARCHAR(50) NULL, `attackSource` VARCHAR(250) NULL, `itemCount` VARCHAR(20) NULL, `detectedOn` DATETIME NULL,
  PRIMARY KEY (`id`), INDEX `computerId` (`computerId`), INDEX `endpointId` (`endpointId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
