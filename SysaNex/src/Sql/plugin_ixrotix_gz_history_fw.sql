CREATE TABLE `plugin_ixrotix_gz_history_fw` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `companyId` VARCHAR(50) NULL, `computerId` INT(11) NULL,
  `computerIp` VARCHAR(50) NULL, `computerName` VARCHAR(250) NULL, `computerFqdn` VARCHAR(250) NULL,
  `status` VARCHAR(50) NULL, `applicationPath` VARCHAR(1000) NULL, `sourceIp` VARCHAR(50) NULL,
  `localPort` VARCHAR(10) NULL, `protocolId` VARCHAR(10) NULL, `lastBlocked` DATETIME NULL, `count` INT NULL,
  PRIMARY KEY (`id`), INDEX `computerId` (`computerId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
