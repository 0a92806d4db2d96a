CREATE TABLE `plugin_ixrotix_gz_history_uc` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `companyId` VARCHAR(50) NULL, `computerId` INT(11) NULL, `endpointId` VARCHAR(50) NULL,
  `computerIp` VARCHAR(50) NULL, `computerName` VARCHAR(250) NULL, `computerFqdn` VARCHAR(250) NULL,
  `ucType` VARCHAR(50) NULL, `url` TEXT NULL, `blockType` VARCHAR(50) NULL, `categories` VARCHAR(250) NULL,
  `status` VARCHAR(50) NULL, `lastBlocked` DATETIME NULL, `count` INT NULL,
  PRIMARY KEY (`id`), INDEX `computerId` (`computerId`), INDEX `endpointId` (`endpointId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
